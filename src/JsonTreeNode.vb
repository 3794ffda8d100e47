''' <summary>
''' A tree node of JsonUIEditor, carrying the object it shows.
''' </summary>
Public Class JsonTreeNode
    Inherits TreeNode

    Public JsonIntegrated As Json.ObjectIntegrated
End Class
