Public Class SaveDialogTests
    Private ReadOnly Folder As String = SoundFolder()

    <Fact>
    Public Sub ATypedNameGetsTheDefaultExtensionInTheCurrentFolder()
        Dim Dialog As New OSSaveDialog
        Dialog.CurrentFolder = Folder
        Dialog.DefaultExtension = "txt"
        Run(AddressOf Dialog.Show,
            Sub()
                SaveForm.FileNameTextBox.Text = "notes"
                SaveForm.DialogResult = DialogResult.OK
            End Sub)
        Assert.Equal(DialogResult.OK, Dialog.DialogResult)
        Assert.Equal(Folder & "\notes.txt", Dialog.FileName.Replace("/", "\"))
    End Sub

    <Fact>
    Public Sub OkNeedsANameAndAnExistingOneIsReplacedOnlyOnYes()
        Dim Dialog As New OSSaveDialog
        Dialog.CurrentFolder = Folder
        Dialog.DefaultExtension = "txt"
        Dim Typed As Func(Of String, Action) =
            Function(Name) Sub()
                                Assert.True(SaveForm.Visible)
                                SaveForm.FileNameTextBox.Text = Name
                                SaveForm.DialogResult = DialogResult.OK
                            End Sub
        Run(AddressOf Dialog.Show, Typed(""), Typed(".txt"), Typed("c"), Answer(DialogResult.No), Typed("c"), Answer(DialogResult.Yes))
        Assert.Equal(DialogResult.OK, Dialog.DialogResult)
        Assert.Equal(Folder & "\c.txt", Dialog.FileName.Replace("/", "\"))
    End Sub
End Class
