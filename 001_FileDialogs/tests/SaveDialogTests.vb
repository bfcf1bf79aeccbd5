''' <summary>
''' Drives OSSaveDialog over the FolderTest folder through Drive.Run. It checks the name the dialog
''' returns, how FileName and CurrentFolder set each other, and the edit menus. FileName may come
''' back with forward slashes, so it is normalized before comparing.
''' </summary>
Public Class SaveDialogTests
    Inherits FolderTest

    <Fact>
    Public Sub ATypedNameGetsTheDefaultExtensionInTheCurrentFolder()
        Dim Dialog As New OSSaveDialog
        Dialog.CurrentFolder = Folder
        Dialog.DefaultExtension = "txt"
        ' A typed name without an extension gets DefaultExtension and is joined to the current
        ' folder, so "notes" becomes Folder\notes.txt.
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
        ' Each typed step first checks that the dialog is still showing, which is how an earlier
        ' refused OK shows up.
        Dim Typed As Func(Of String, Action) =
            Function(Name) Sub()
                                Assert.True(SaveForm.Visible)
                                SaveForm.FileNameTextBox.Text = Name
                                SaveForm.DialogResult = DialogResult.OK
                            End Sub
        ' Empty and bare ".txt" names are refused. "c" becomes c.txt, which exists, so OK asks
        ' before replacing it: No keeps the dialog open, and Yes closes it with OK.
        Run(AddressOf Dialog.Show, Typed(""), Typed(".txt"), Typed("c"), Answer(DialogResult.No), Typed("c"), Answer(DialogResult.Yes))
        Assert.Equal(DialogResult.OK, Dialog.DialogResult)
        Assert.Equal(Folder & "\c.txt", Dialog.FileName.Replace("/", "\"))
    End Sub

    <Fact>
    Public Sub FileNameWithAFolderOpensItAndABareNameOnlyFillsTheNameBox()
        Dim Dialog As New OSSaveDialog
        Dialog.CurrentFolder = Folder
        Dialog.FileName = "notes.txt"
        ' A bare name keeps the folder and only fills the name box, which the shared SaveForm
        ' shows before Show is called.
        Assert.Equal(Folder, Dialog.CurrentFolder)
        Assert.Equal("notes.txt", SaveForm.FileNameTextBox.Text)
        ' A name with a folder opens that folder, Sub, and puts x.txt in the name box.
        Dialog.FileName = Folder & "\Sub\x.txt"
        Run(AddressOf Dialog.Show,
            Sub()
                Assert.Equal("x.txt", SaveForm.FileNameTextBox.Text)
                Activate(SaveForm.ListView1, "..")
                ' Dialog.CurrentFolder follows the form's browsing while the dialog shows.
                Assert.Equal(Folder, Dialog.CurrentFolder)
                Raise(SaveForm.PictureBox1, "OnClick", EventArgs.Empty)
                Assert.Equal(Folder, "\" & SaveForm.TreeView1.SelectedNode.FullPath.TrimStart(CChar("\")))
                SaveForm.TreeView1.SelectedNode = SaveForm.TreeView1.Nodes(0)
                ' Enter on the root node, Nodes(0), opens the root folder, where the next step
                ' finds UP disabled.
                Raise(SaveForm.TreeView1, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                Assert.Equal("\", Dialog.CurrentFolder)
            End Sub,
            Sub()
                WaitForIcons(SaveForm.Timer1)
                Assert.False(SaveForm.mnuUP.Enabled)
                SaveForm.mnuCancel.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub EditIsOffForAFolderAndAPasteIntoItsOwnFolderOrOverAFileAnsweredNoChangesNothing()
        File.WriteAllText(Folder & "\Sub\a.wav", "other")
        Dim Dialog As New OSSaveDialog
        Dialog.CurrentFolder = Folder
        Run(AddressOf Dialog.Show,
            Sub()
                Pick(SaveForm.ListView1, "Sub")
                Raise(SaveForm.mnuEdit, "OnPopup", EventArgs.Empty)
                Raise(SaveForm.ContextMenu1, "OnPopup", EventArgs.Empty)
                ' For a folder, copy, cut and delete are off in both the main menu and the context
                ' menu.
                Assert.False(SaveForm.mnuCopy.Enabled Or SaveForm.mnuCut.Enabled Or SaveForm.mnuDelete.Enabled)
                Assert.False(SaveForm.ContextualCopy.Enabled Or SaveForm.ContextualCut.Enabled Or SaveForm.ContextualDelete.Enabled)
                Pick(SaveForm.ListView1, "a.wav")
                SaveForm.mnuCut.PerformClick()
                SaveForm.mnuPaste.PerformClick()
                Activate(SaveForm.ListView1, "Sub")
                ' This paste into Sub meets the existing a.wav there, and the next step answers
                ' its box with No.
                SaveForm.mnuPaste.PerformClick()
            End Sub,
            Answer(DialogResult.No),
            Sub()
                Activate(SaveForm.ListView1, "..")
                Assert.Equal(Folder, SaveForm.CurrentFolderValue)
                SaveForm.mnuCancel.PerformClick()
            End Sub)
        ' Neither the paste into a.wav's own folder nor the refused paste moved or overwrote
        ' anything.
        Assert.Equal("a.wav", File.ReadAllText(Folder & "\a.wav"))
        Assert.Equal("other", File.ReadAllText(Folder & "\Sub\a.wav"))
    End Sub
End Class
