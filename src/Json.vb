''' <summary>
''' A JSON document: read from text, edited through its objects and items, written back by ToString.
''' </summary>
Public Class Json

    ' The escape letters and the characters they stand for, at the same index.
    Private Const EscapeLetters As String = """\/bfnrt"
    Private Const EscapeChars As String = """\/" & vbBack & vbFormFeed & vbLf & vbCr & vbTab

    Public [Object] As ObjectIntegrated
    Private ReadOnly Text As String
    Private Pos As Integer

    ''' <summary>
    ''' Reads JSON text whose root is an object or an array; malformed text throws a FormatException.
    ''' </summary>
    Public Sub New(ByVal Text As String)
        Me.Text = Text
        SkipSpace()
        If Peek() <> "{"c AndAlso Peek() <> "["c Then Throw Fail()
        [Object] = New ObjectIntegrated
        ReadContainer([Object])
        SkipSpace()
        If Pos < Text.Length Then Throw Fail()
    End Sub

    ''' <summary>
    ''' The root's nested object of that name, added empty when missing.
    ''' </summary>
    Public Function Objects(ByVal Name As String) As ObjectIntegrated
        Return [Object].Objects(Name)
    End Function

    Public Overrides Function ToString() As String
        Dim sb As New StringBuilder
        [Object].Write(sb)
        Return sb.ToString()
    End Function

    Private Function Peek() As Char
        If Pos < Text.Length Then Return Text(Pos)
        Return ChrW(0)
    End Function

    Private Sub SkipSpace()
        While Pos < Text.Length AndAlso (" " & vbTab & vbCr & vbLf).Contains(Text(Pos))
            Pos += 1
        End While
    End Sub

    Private Sub Expect(ByVal c As Char)
        SkipSpace()
        If Peek() <> c Then Throw Fail()
        Pos += 1
    End Sub

    Private Function Fail() As Exception
        Return New FormatException("Invalid JSON at position " & Pos & ".")
    End Function

    ' Reads the object or array at Pos into o, each member or element in its order.
    Private Sub ReadContainer(ByVal o As ObjectIntegrated)
        o.IsArray = Text(Pos) = "["c
        Dim close As Char = If(o.IsArray, "]"c, "}"c)
        Pos += 1
        SkipSpace()
        If Peek() = close Then Pos += 1 : Return
        Do
            Dim name As String = ""
            If Not o.IsArray Then
                name = ReadString()
                Expect(":"c)
            End If
            ReadValue(o, name)
            SkipSpace()
            If Peek() = close Then Pos += 1 : Return
            Expect(","c)
        Loop
    End Sub

    ' An object or array goes into Parent.Objects, any other value into Parent.Items.
    Private Sub ReadValue(ByVal Parent As ObjectIntegrated, ByVal Name As String)
        SkipSpace()
        Select Case Peek()
            Case "{"c, "["c
                Dim o As New ObjectIntegrated With {.Name = Name}
                ReadContainer(o)
                Parent.Objects.Add(o)
            Case """"c
                Parent.Items.Add(New Item With {.Name = Name, .Value = ReadString()})
            Case Else
                Dim start As Integer = Pos
                While Pos < Text.Length AndAlso "+-.0123456789Eaeflnrstu".Contains(Text(Pos))
                    Pos += 1
                End While
                Dim v As String = Text.Substring(start, Pos - start)
                If Not IsBare(v) Then
                    Pos = start
                    Throw Fail()
                End If
                Parent.Items.Add(New Item With {.Name = Name, .Value = v, .Bare = True})
        End Select
    End Sub

    Private Function ReadString() As String
        Expect(""""c)
        Dim sb As New StringBuilder
        Do
            If Pos >= Text.Length Then Throw Fail()
            Dim c As Char = Text(Pos)
            Pos += 1
            If c = """"c Then Return sb.ToString()
            If c = "\"c Then
                Dim k As Integer = EscapeLetters.IndexOf(Peek())
                Dim code As Integer
                If k >= 0 Then
                    sb.Append(EscapeChars(k))
                    Pos += 1
                ElseIf Peek() = "u"c AndAlso Pos + 5 <= Text.Length AndAlso Integer.TryParse(Text.Substring(Pos + 1, 4), Globalization.NumberStyles.AllowHexSpecifier, Nothing, code) Then
                    sb.Append(ChrW(code))
                    Pos += 5
                Else
                    Throw Fail()
                End If
            Else
                sb.Append(c)
            End If
        Loop
    End Function

    ''' <summary>
    ''' Whether the text is a JSON number, true, false or null.
    ''' </summary>
    Private Shared Function IsBare(ByVal v As String) As Boolean
        Return RegularExpressions.Regex.IsMatch(v, "^(-?(0|[1-9][0-9]*)(\.[0-9]+)?([eE][+-]?[0-9]+)?|true|false|null)$")
    End Function

    Private Shared Sub WriteString(ByVal sb As StringBuilder, ByVal s As String)
        sb.Append(""""c)
        For Each c As Char In s
            Dim k As Integer = EscapeChars.IndexOf(c)
            If k >= 0 AndAlso c <> "/"c Then
                sb.Append("\"c).Append(EscapeLetters(k))
            ElseIf c < " "c Then
                sb.Append("\u").Append(AscW(c).ToString("x4"))
            Else
                sb.Append(c)
            End If
        Next
        sb.Append(""""c)
    End Sub

    ''' <summary>
    ''' A member of an object or an element of an array; elements have an empty name.
    ''' </summary>
    Public MustInherit Class Entry
        Public Name As String = ""
        Friend MustOverride Sub Write(ByVal sb As StringBuilder)
    End Class

    ''' <summary>
    ''' A plain value: a string, or the text of a number, true, false or null.
    ''' </summary>
    Public Class Item
        Inherits Entry

        Public Value As String = ""
        ' Read as a number, true, false or null: written bare while it still is one.
        Friend Bare As Boolean

        Friend Overrides Sub Write(ByVal sb As StringBuilder)
            If Bare AndAlso IsBare(Value) Then sb.Append(Value) Else WriteString(sb, Value)
        End Sub
    End Class

    ''' <summary>
    ''' An object or an array, with its nested objects and its plain values.
    ''' </summary>
    Public Class ObjectIntegrated
        Inherits Entry

        Public IsArray As Boolean
        Public ReadOnly Objects As New Entries(Of ObjectIntegrated)(Me)
        Public ReadOnly Items As New Entries(Of Item)(Me)
        ' Objects and items together, in the order they were read or added.
        Friend ReadOnly Order As New List(Of Entry)

        Friend Overrides Sub Write(ByVal sb As StringBuilder)
            sb.Append(If(IsArray, "["c, "{"c))
            For i As Integer = 0 To Order.Count - 1
                If i > 0 Then sb.Append(","c)
                If Not IsArray Then
                    WriteString(sb, Order(i).Name)
                    sb.Append(":"c)
                End If
                Order(i).Write(sb)
            Next
            sb.Append(If(IsArray, "]"c, "}"c))
        End Sub
    End Class

    ''' <summary>
    ''' The objects or the items of an ObjectIntegrated, by index or by name.
    ''' </summary>
    Public Class Entries(Of T As {Entry, New})
        Private ReadOnly Owner As ObjectIntegrated
        Private ReadOnly List As New List(Of T)

        Friend Sub New(ByVal Owner As ObjectIntegrated)
            Me.Owner = Owner
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As T
            Get
                Return List(Index)
            End Get
        End Property

        ''' <summary>
        ''' The first entry of that name; a missing one is added, empty, after all others.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Name As String) As T
            Get
                Dim e As T = List.Find(Function(x) x.Name = Name)
                If e Is Nothing Then
                    e = New T With {.Name = Name}
                    Add(e)
                End If
                Return e
            End Get
        End Property

        Public Function Exist(ByVal Name As String) As Boolean
            Return List.Exists(Function(x) x.Name = Name)
        End Function

        Friend Sub Add(ByVal e As T)
            List.Add(e)
            Owner.Order.Add(e)
        End Sub
    End Class
End Class
