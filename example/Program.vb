''' <summary>
''' Opens JsonUIEditor on the JSON file and the language JSON file named as arguments,
''' and writes both back when the window closes.
''' </summary>
Module Program
    <STAThread()>
    Sub Main(ByVal Args() As String)
        Dim json As New Json(File.ReadAllText(Args(0)))
        Dim lanJson As New Json(File.ReadAllText(Args(1)))
        Dim editor As New JsonUIEditor
        editor.Init(json, lanJson)
        Application.Run(editor)
        File.WriteAllText(Args(0), json.ToString())
        File.WriteAllText(Args(1), lanJson.ToString())
    End Sub
End Module
