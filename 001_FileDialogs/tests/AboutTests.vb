''' <summary>
''' Opens each dialog's About box from its menu, records the name the About box shows, and expects
''' the open dialog's name and then the save dialog's name.
''' </summary>
Public Class AboutTests
    Inherits FolderTest

    <Fact>
    Public Sub EachDialogsAboutMenuNamesItInTheAboutBox()
        Dim Shown As New List(Of String)
        Dim NoteAbout As Action = Sub() Shown.Add(FileDialogs.My.MyProject.Forms.AboutForm.ApplicationNameLabel.Text)

        Dim OpenDialog As New OSOpenDialog
        OpenDialog.CurrentFolder = Folder
        ' The click blocks until Answer(OK) closes the About box, and Answer(Cancel) then closes
        ' the dialog itself.
        Run(AddressOf OpenDialog.Show, Sub() OpenForm.mnuAbout.PerformClick(), NoteAbout, Answer(DialogResult.OK), Answer(DialogResult.Cancel))
        Dim SaveDialog As New OSSaveDialog
        SaveDialog.CurrentFolder = Folder
        Run(AddressOf SaveDialog.Show, Sub() SaveForm.mnuAbout.PerformClick(), NoteAbout, Answer(DialogResult.OK), Answer(DialogResult.Cancel))

        Assert.Equal({"OSOpenDialog", "OSSaveDialog"}, Shown)
    End Sub
End Class
