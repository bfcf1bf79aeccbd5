' The FileDialogs library's caller: opens a file, then saves one, in the folder given.
Module Example
    ''' <summary>
    ''' Windows Forms dialogs need a single-threaded apartment on the thread that shows them.
    ''' </summary>
    <STAThread()> _
    Sub Main(ByVal Args() As String)
        ' The filter is installed first, so that F12 can close either dialog with OK.
        CaptionOk.CaptionOkFilter.Install()

        Dim OpenDialog As New FileDialogs.OSOpenDialog
        ' Args(0) is required, and both dialogs start in that folder.
        OpenDialog.CurrentFolder = Args(0)
        OpenDialog.Filter = "Sound (*.wav;*.mp3)|*.wav;*.mp3|All Files (*.*)|*.*"
        OpenDialog.Show()
        Console.WriteLine("Open: " & OpenDialog.DialogResult.ToString() & " " & OpenDialog.FileName)

        Dim SaveDialog As New FileDialogs.OSSaveDialog
        SaveDialog.CurrentFolder = Args(0)
        SaveDialog.DefaultExtension = "txt"
        SaveDialog.Show()
        Console.WriteLine("Save: " & SaveDialog.DialogResult.ToString() & " " & SaveDialog.FileName)
    End Sub
End Module
