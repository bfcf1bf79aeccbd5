''' <summary>
''' Drives OSOpenDialog over the FolderTest folder, which holds a.wav, b.mp3, c.txt and Sub, through
''' Drive.Run. Each lambda is one step on a timer tick while Show blocks, and the asserts after Run
''' read the dialog's result or the files left on disk. The Sound filter's first entry lists only
''' .wav and .mp3 files, and its second lists every file.
''' </summary>
Public Class OpenDialogTests
    Inherits FolderTest

    Private Const Sound As String = "Sound (*.wav;*.mp3)|*.wav;*.mp3|All Files (*.*)|*.*"

    <Fact>
    Public Sub ListsFoldersThenMatchingFilesAndClosesWithTheActivatedFile()
        Dim Dialog As New OSOpenDialog
        Dialog.CurrentFolder = Folder
        Dialog.Filter = Sound
        ' The expected order is "..", then folders, then files, and the filter leaves c.txt out.
        ' Activating a file closes the dialog with OK and its full path.
        Run(AddressOf Dialog.Show,
            Sub() Assert.Equal({"..", "Sub", "a.wav", "b.mp3"}, Names(OpenForm.ListView1)),
            Sub() Activate(OpenForm.ListView1, "b.mp3"))
        Assert.Equal(DialogResult.OK, Dialog.DialogResult)
        Assert.Equal(Folder & "\b.mp3", Dialog.FileName)
    End Sub

    <Fact>
    Public Sub OkNeedsAnExistingFileAndAnotherFilterListsAgain()
        Dim Dialog As New OSOpenDialog
        Dialog.CurrentFolder = Folder
        Dialog.FileName = "a.wav"
        Dialog.Filter = Sound
        ' An OK with only the preset FileName leaves the dialog up. An OK on a.wav after the file
        ' is deleted also leaves it up. The third step switches to All Files, where a.wav is gone
        ' and c.txt appears.
        Run(AddressOf Dialog.Show,
            Sub() OpenForm.DialogResult = DialogResult.OK,
            Sub()
                Assert.True(OpenForm.Visible)
                ' All icons are assigned before a.wav is deleted from under the listing.
                WaitForIcons(OpenForm.Timer1)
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
                WaitForIcons(OpenForm.Timer1)
                ' WaitForIcons returns once the icon timer stops. The two files get indexes 7 and
                ' 8 in a list of 9 images, so each file's icon was added as a new image.
                Assert.Equal({0, 1, 7, 8}, OpenForm.ListView1.Items.Cast(Of ListViewItem).Select(Function(Item) Item.ImageIndex))
                Assert.Equal(9, OpenForm.ImageList2.Images.Count)
                OpenForm.mnuCancel.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub BrowsesIntoAFolderUpToTheRootBackThroughThePathBoxAndThroughTheTree()
        Dim Dialog As New OSOpenDialog
        ' No CurrentFolder is set, so the folder comes from FileName's directory, which step two
        ' checks.
        Dialog.FileName = Folder & "\b.mp3"
        Dialog.Filter = "All Files (*.*)|*.*"
        Run(AddressOf Dialog.Show,
            Sub() Activate(OpenForm.ListView1, "Sub"),
            Sub()
                Assert.Equal(Folder & "\Sub", OpenForm.CurrentFolderValue)
                Activate(OpenForm.ListView1, "..")
                Assert.Equal(Folder, OpenForm.CurrentFolderValue)
                OpenForm.mnuUP.PerformClick()
                Assert.Equal("\tmp", OpenForm.CurrentFolderValue)
                OpenForm.mnuUP.PerformClick()
                Assert.Equal("\", OpenForm.CurrentFolderValue)
                WaitForIcons(OpenForm.Timer1)
                Assert.False(OpenForm.mnuUP.Enabled)
                Assert.DoesNotContain("..", Names(OpenForm.ListView1))
                OpenForm.PathComboBox.Focus()
            End Sub,
            Sub()
                ' Choosing Folder from the path box's entries relists with All Files, so all five
                ' names show.
                OpenForm.PathComboBox.SelectedIndex = OpenForm.PathComboBox.Items.IndexOf(Folder)
                Assert.Equal({"..", "Sub", "a.wav", "b.mp3", "c.txt"}, Names(OpenForm.ListView1))
                Raise(OpenForm.PictureBox1, "OnClick", EventArgs.Empty)
                ' Any leading backslashes of FullPath are trimmed and one is put back, so the
                ' selected node's path compares with Folder.
                Assert.Equal(Folder, "\" & OpenForm.TreeView1.SelectedNode.FullPath.TrimStart(CChar("\")))
                Assert.False(OpenForm.mnuUP.Enabled Or OpenForm.mnuEdit.Enabled)
                OpenForm.TreeView1.SelectedNode.Expand()
                ' Sub is the folder's only subfolder, so it is the expanded node's first child;
                ' selecting it by mouse hides the tree and opens it.
                Raise(OpenForm.TreeView1, "OnAfterSelect", New TreeViewEventArgs(OpenForm.TreeView1.SelectedNode.Nodes(0), TreeViewAction.ByMouse))
                Assert.False(OpenForm.TreeView1.Visible)
                Assert.Equal(Folder & "\Sub", OpenForm.CurrentFolderValue)
                OpenForm.mnuCancel.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub CopiesCutsPastesAndDeletesFiles()
        Dim Dialog As New OSOpenDialog
        Dialog.CurrentFolder = Folder
        ' With confirmation off, the delete below opens no box and the whole step runs at once.
        Dialog.ConfirmDelete = False
        Run(AddressOf Dialog.Show,
            Sub()
                Pick(OpenForm.ListView1, "a.wav")
                ' The popup event is raised by reflection before Enabled is read, as a user
                ' opening the menu would.
                Raise(OpenForm.mnuEdit, "OnPopup", EventArgs.Empty)
                Assert.True(OpenForm.mnuCopy.Enabled)
                OpenForm.mnuCopy.PerformClick()
                Activate(OpenForm.ListView1, "Sub")
                OpenForm.mnuPaste.PerformClick()
                Assert.Contains("a.wav", Names(OpenForm.ListView1))
                Assert.False(OpenForm.mnuPaste.Enabled)
                Activate(OpenForm.ListView1, "..")
                Pick(OpenForm.ListView1, "b.mp3")
                Raise(OpenForm.ContextMenu1, "OnPopup", EventArgs.Empty)
                OpenForm.ContextualCut.PerformClick()
                OpenForm.ContextualPaste.PerformClick()
                Activate(OpenForm.ListView1, "Sub")
                OpenForm.ContextualPaste.PerformClick()
                Pick(OpenForm.ListView1, "a.wav")
                OpenForm.mnuDelete.PerformClick()
                Assert.Equal({"..", "b.mp3"}, Names(OpenForm.ListView1))
                OpenForm.mnuCancel.PerformClick()
            End Sub)
        ' The copy left a.wav in place, the cut moved b.mp3 into Sub, and the copy there was
        ' deleted. GetFiles order is not fixed, hence the OrderBy.
        Assert.Equal({"a.wav", "c.txt"}, Directory.GetFiles(Folder).Select(AddressOf Path.GetFileName).OrderBy(Function(Name) Name))
        Assert.Equal({"b.mp3"}, Directory.GetFiles(Folder & "\Sub").Select(AddressOf Path.GetFileName))
    End Sub
End Class
