''' <summary>
''' Drives JsonUIEditor as the example does; all tests that open the form stay in this class.
''' </summary>
Public Class JsonUIEditorTests

    ''' <summary>
    ''' These are instance fields, and xUnit builds a new test-class instance for each test, so
    ''' every test starts from these texts whatever an earlier test edited.
    ''' </summary>
    Private ReadOnly Doc As New Json("{""win"":{""title"":""T"",""width"":640},""v"":1,""list"":[""x"",{""k"":1}],""user"":{""name"":""Ann""}}")
    ''' <summary>
    ''' Captions cover win, title and user only; width, name and list have none, which the
    ''' expectations below rely on.
    ''' </summary>
    Private ReadOnly Lan As New Json("{""Strings"":{""win"":""Window"",""title"":""Title"",""user"":""User""}}")

    ''' <summary>
    ''' After the form is shown, the controls are looked up by their names, searching nested
    ''' containers too.
    ''' </summary>
    Private Function Open(ByRef tree As TreeView, ByRef grid As DataGridView) As JsonUIEditor
        Dim editor As New JsonUIEditor
        editor.Init(Doc, Lan)
        editor.Show()
        tree = editor.Controls.Find("TreeView1", True)(0)
        grid = editor.Controls.Find("DataGridView1", True)(0)
        Return editor
    End Function

    Private Shared Function Cells(ByVal grid As DataGridView) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & "=" & r.Cells(1).Value)).ToArray()
    End Function

    <Fact>
    Public Sub InitListsTheTopLevelObjectsAndFillsTheGridWithTheFirst()
        Dim tree As TreeView = Nothing, grid As DataGridView = Nothing
        Using Open(tree, grid)
            ' Only object or array members become nodes, so "v" is absent; "list" has no caption
            ' and shows its raw name.
            Assert.Equal({"Window", "list", "User"}, tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            Assert.Same(tree.Nodes(0), tree.SelectedNode)
            Assert.Equal({"Title=T", "width=640"}, Cells(grid))
        End Using
    End Sub

    <Fact>
    Public Sub SelectingANodeShowsItsNamedValuesAndAddsMissingCaptions()
        Dim tree As TreeView = Nothing, grid As DataGridView = Nothing
        Using Open(tree, grid)
            tree.SelectedNode = tree.Nodes(2)
            Assert.Equal({"name=Ann"}, Cells(grid))
            tree.SelectedNode = tree.Nodes(1)
            Assert.Empty(Cells(grid))
            ' Uncaptioned names shown in the grid were appended to Strings with themselves as
            ' caption, in the order they were first shown; list, a tree node, was not.
            Assert.Equal("{""Strings"":{""win"":""Window"",""title"":""Title"",""user"":""User"",""width"":""width"",""name"":""name""}}", Lan.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub EditingAValueCellWritesTheItemOfTheRowsRawName()
        Dim tree As TreeView = Nothing, grid As DataGridView = Nothing
        Using Open(tree, grid)
            grid.CurrentCell = grid.Rows(0).Cells(1)
            grid.EditingControl.Text = "New title"
            ' The edit lands on the raw name "title" kept by the row, not on its caption, and
            ' ToString keeps the member in its place.
            Assert.Equal("New title", Doc.Object.Objects("win").Items("title").Value)
            Assert.StartsWith("{""win"":{""title"":""New title"",""width"":640}", Doc.ToString())
            Assert.False(Doc.Object.Objects("win").Items.Exist("Title"))
        End Using
    End Sub
End Class
