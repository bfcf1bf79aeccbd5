Public Class OpenDialogTests
    Private Const Sound As String = "Sound (*.wav;*.mp3)|*.wav;*.mp3|All Files (*.*)|*.*"
    Private ReadOnly Folder As String = SoundFolder()

    <Fact>
    Public Sub ListsFoldersThenMatchingFilesAndClosesWithTheActivatedFile()
        Dim Dialog As New OSOpenDialog
        Dialog.CurrentFolder = Folder
        Dialog.Filter = Sound
        Run(AddressOf Dialog.Show,
            Sub() Assert.Equal({"..", "Sub", "a.wav", "b.mp3"}, Names(OpenForm.ListView1)),
            Sub() Activate(OpenForm.ListView1, "b.mp3"))
        Assert.Equal(DialogResult.OK, Dialog.DialogResult)
        Assert.Equal(Folder & "\b.mp3", Dialog.FileName.Replace("/", "\"))
    End Sub

    <Fact>
    Public Sub OkNeedsAnExistingFileAndAnotherFilterListsAgain()
        Dim Dialog As New OSOpenDialog
        Dialog.FileName = Nothing
        Dialog.CurrentFolder = Folder
        Dialog.Filter = Sound
        Run(AddressOf Dialog.Show,
            Sub() OpenForm.DialogResult = DialogResult.OK,
            Sub()
                Assert.True(OpenForm.Visible)
                Pick(OpenForm.ListView1, "a.wav")
                File.Delete(Folder & "\a.wav")
                OpenForm.DialogResult = DialogResult.OK
            End Sub,
            Sub()
                Assert.True(OpenForm.Visible)
                OpenForm.FilterComboBox.SelectedIndex = 1
                Assert.Equal({"..", "Sub", "b.mp3", "c.txt"}, Names(OpenForm.ListView1))
                OpenForm.mnuCancel.PerformClick()
            End Sub)
        Assert.Equal(DialogResult.Cancel, Dialog.DialogResult)
    End Sub

    <Fact>
    Public Sub EachListedFileGetsItsShellIconOneATick()
        Dim Dialog As New OSOpenDialog
        Dialog.CurrentFolder = Folder
        Dialog.Filter = Sound
        Run(AddressOf Dialog.Show,
            Sub()
                Dim Until As Date = Now.AddSeconds(5)
                Do While OpenForm.Timer1.Enabled And Now < Until
                    Application.DoEvents()
                Loop
                Assert.Equal({0, 1, 7, 8}, OpenForm.ListView1.Items.Cast(Of ListViewItem).Select(Function(Item) Item.ImageIndex))
                Assert.Equal(9, OpenForm.ImageList2.Images.Count)
                OpenForm.mnuCancel.PerformClick()
            End Sub)
    End Sub
End Class
