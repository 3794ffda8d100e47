''' <summary>
''' Checks Json on literal texts: unchanged round trips, how name lookups add missing entries, when
''' edited values stay bare, how escapes round-trip and where malformed text is refused. Expected
''' strings are exact ToString output, which writes no whitespace.
''' </summary>
Public Class JsonTests

    <Fact>
    Public Sub ReadsAndWritesADocumentUnchanged()
        Const text As String = "{""s"":""a\""b"",""n"":-1.5e+3,""t"":true,""f"":false,""z"":null," &
            """o"":{""e"":{},""a"":[]},""m"":[1,{""k"":""v""},""x"",[2]],""last"":0}"
        Dim doc As New Json(text)
        Assert.Equal(text, doc.ToString())
        Assert.Equal("a""b", doc.Object.Items("s").Value)
        ' Items holds only plain values, so index 1 is "n", not an object member, and the number
        ' keeps its text.
        Assert.Equal("-1.5e+3", doc.Object.Items(1).Value)
        Assert.Equal(2, doc.Object.Objects("m").Items.Count)
        Assert.Equal("", doc.Object.Objects("m").Items(0).Name)
        Assert.Equal(text, New Json(" " & vbLf & doc.ToString() & vbTab).ToString())
    End Sub

    <Fact>
    Public Sub LookingUpAMissingNameAddsItLast()
        Dim doc As New Json("{""b"":{""x"":1},""a"":""1""}")
        Assert.False(doc.Object.Items.Exist("c"))
        Assert.False(doc.Object.Objects("b").Items.Exist("y"))
        Assert.Equal("", doc.Object.Items("c").Value)
        doc.Objects("Strings").Items("k").Value = "K"
        Assert.True(doc.Object.Items.Exist("c"))
        ' Exist added nothing, while the name lookups appended "c" after "a" and then "Strings",
        ' each empty until set.
        Assert.Equal("{""b"":{""x"":1},""a"":""1"",""c"":"""",""Strings"":{""k"":""K""}}", doc.ToString())
    End Sub

    <Fact>
    Public Sub WritesValuesReadBareAsBareOnlyWhileTheyStillAreOne()
        Dim doc As New Json("{""n"":1,""t"":true,""z"":null,""s"":""2""}")
        doc.Object.Items("n").Value = "2.5E-1"
        doc.Object.Items("t").Value = "yes"
        ' The leading zero makes "01" fail IsBare, so it is quoted though the item was read bare.
        doc.Object.Items("z").Value = "01"
        doc.Object.Items("s").Value = "3"
        doc.Object.Items("new").Value = "4"
        Assert.Equal("{""n"":2.5E-1,""t"":""yes"",""z"":""01"",""s"":""3"",""new"":""4""}", doc.ToString())
    End Sub

    <Fact>
    Public Sub ReadsAndWritesEveryEscape()
        Dim doc As New Json("[""\""\\\/\b\f\n\r\t\u00e9\u0001\uD83D\uDE00""]")
        Dim value As String = """\/" & vbBack & vbFormFeed & vbLf & vbCr & vbTab & "é" & ChrW(1) & ChrW(&HD83D) & ChrW(&HDE00)
        Assert.Equal(value, doc.Object.Items(0).Value)
        Assert.Equal("[""\""\\/\b\f\n\r\t" & "é\u0001" & ChrW(&HD83D) & ChrW(&HDE00) & """]", doc.ToString())
        Assert.Equal(value, New Json(doc.ToString()).Object.Items(0).Value)
    End Sub

    ''' <summary>
    ''' Each position is where reading stopped: the text end when truncated, the offending
    ''' character, or for "yes" the value's start, where Pos is reset.
    ''' </summary>
    <Theory>
    <InlineData("{""a"":1", 6)>
    <InlineData("{""a"":1,}", 7)>
    <InlineData("{""a"":yes}", 5)>
    <InlineData("{""a"" 1}", 5)>
    <InlineData("[""\x""]", 3)>
    <InlineData("[""\u12g4""]", 3)>
    <InlineData("[""abc", 5)>
    <InlineData("[1] 2", 4)>
    <InlineData("""text""", 0)>
    Public Sub RefusesMalformedTextSayingWhere(ByVal text As String, ByVal position As Integer)
        Dim e As FormatException = Assert.Throws(Of FormatException)(Function() New Json(text))
        Assert.Equal("Invalid JSON at position " & position & ".", e.Message)
    End Sub
End Class
