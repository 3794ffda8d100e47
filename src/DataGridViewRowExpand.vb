''' <summary>
''' A grid row of JsonUIEditor, carrying the raw name of the item it shows.
''' </summary>
Public Class DataGridViewRowExpand
    Inherits DataGridViewRow

    Public Sign As String
End Class
