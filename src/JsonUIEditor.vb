''' <summary>
''' Lists a Json document's top-level objects as tree nodes. For the selected node, it shows each
''' named item as a grid row of label and value, and writes typed text back into that item. Labels
''' come from the "Strings" object of the second Json, falling back to the item's own name. Init
''' must run first, because both tree loading and selection read the stored Json fields.
''' CellBeginEdit records the row's Sign, which TextChanged then uses to pick the item on the
''' selected node to update.
''' </summary>
Public Class JsonUIEditor

    Dim MyJson As Json
    Dim MyLanJson As Json
    Dim MyObj As JsonTreeNode
    Dim MyRowSign As String = ""
    Public Sub Init(ByVal Json As Json, ByVal lanJson As Json)
        MyJson = Json
        MyLanJson = lanJson
        LoadTree()
    End Sub
    Private Sub LoadTree()
        Me.TreeView1.Nodes.Clear()
        Dim StringsDic As Json.ObjectIntegrated = MyLanJson.Objects("Strings")
        For i As Integer = 0 To MyJson.Object.Objects.Count - 1
            Dim cjNode As New JsonTreeNode
            With cjNode
                .JsonIntegrated = MyJson.Object.Objects(i)
                Dim t As String = .JsonIntegrated.Name
                ' The node text is the Strings entry keyed by the object's name when one exists,
                ' otherwise the name itself.
                If StringsDic.Items.Exist(t) Then t = StringsDic.Items(t).Value
                .Text = t
            End With
            TreeView1.Nodes.Add(cjNode)
        Next
        ' Setting SelectedNode raises AfterSelect, so the grid fills right after loading.
        If TreeView1.Nodes.Count > 0 Then TreeView1.SelectedNode = TreeView1.Nodes(0)
    End Sub

    Private Sub JsonUIEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' TextChanged later writes into this node's items, so it must be set before any edit.
        MyObj = e.Node
        DataGridView1.Rows.Clear()
        Dim StringsDic As Json.ObjectIntegrated = MyLanJson.Objects("Strings")
        For i As Integer = 0 To MyObj.JsonIntegrated.Items.Count - 1
            ' Items with an empty name get no row.
            If MyObj.JsonIntegrated.Items(i).Name <> "" Then
                Dim MyRowExpand As New DataGridViewRowExpand
                With MyRowExpand
                    .Sign = MyObj.JsonIntegrated.Items(i).Name
                    ' When Strings has no entry for the name, the name is assigned as its value
                    ' before the label is read.
                    If Not StringsDic.Items.Exist(.Sign) Then
                        StringsDic.Items(.Sign).Value = .Sign
                    End If
                    ' The first cell shows the label and the second shows the item's raw value.
                    .Cells.Add(GetDataGridViewTextCellBox(StringsDic.Items(.Sign).Value))
                    .Cells.Add(GetDataGridViewTextCellBox(MyObj.JsonIntegrated.Items(i).Value))
                End With
                DataGridView1.Rows.Add(MyRowExpand)
            End If
        Next

    End Sub
    Public Function GetDataGridViewTextCellBox(ByVal Value As String) As DataGridViewTextBoxCell
        Dim c As New DataGridViewTextBoxCell
        c.Value = Value
        Return c
    End Function

    Private Sub DataGridView1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        ' The cast relies on AfterSelect adding every row as a DataGridViewRowExpand.
        Dim myRow As DataGridViewRowExpand = DataGridView1.Rows(e.RowIndex)
        MyRowSign = myRow.Sign
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub

    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

    End Sub

    Private Sub DataGridView1_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating

    End Sub

    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        ' Removing before adding keeps one subscription if the grid reuses its editing control, so
        ' each keystroke updates only once.
        RemoveHandler DataGridView1.EditingControl.TextChanged, AddressOf EditingControl_TextChanged
        AddHandler DataGridView1.EditingControl.TextChanged, AddressOf EditingControl_TextChanged
    End Sub
    ''' <summary>
    ''' This also runs on Load, where EditingControl is Nothing and the guard skips the update.
    ''' </summary>
    Private Sub EditingControl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DataGridView1.EditingControl IsNot Nothing Then
            ' An empty MyRowSign means no cell edit has begun yet.
            If MyRowSign <> "" Then
                MyObj.JsonIntegrated.Items(MyRowSign).Value = DataGridView1.EditingControl.Text
            End If
        End If
    End Sub
End Class
