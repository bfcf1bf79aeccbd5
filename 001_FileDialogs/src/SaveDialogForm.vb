' A Windows Forms save-file dialog that browses folders, filters files by pattern, and returns a
' full target path in FileNameValue. DisplaySubItems is the single routine that rebuilds the list.
' Folders go first and files after them, each group sorted on its own. Timer1 then replaces the
' generic file icons one item per tick, starting at the index held in IconExtracted. A folder
' tree, shown by clicking PictureBox1, is filled lazily and navigates by writing
' CurrentFolderValue and calling RefreshItems. Copy, cut, paste and delete act on the file items,
' and the Closing handler validates the name and confirms overwrites before the dialog may close.
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class SaveDialogForm

    ''' <summary>
    ''' Clipboard state shared by the copy, cut and paste handlers: the source's full path, its bare
    ''' name, and whether paste keeps the source (True) or deletes it afterwards (False).
    ''' </summary>
    Dim copyonly As Boolean = True
    Dim copyFileName As String
    Dim copyFullFileName As String

    ''' <summary>
    ''' Set by the Closing handler to the current folder combined with the typed name; callers read
    ''' it after the dialog returns OK.
    ''' </summary>
    Public FileNameValue As String
    ''' <summary>
    ''' Paths start with a backslash and have no trailing slash except the root itself, "\"; the
    ''' up-path and tag-building code rely on this shape.
    ''' </summary>
    Public CurrentFolderValue As String = "\"
    ''' <summary>
    ''' Label/pattern pairs separated by "|", so even elements are combo labels and odd elements are
    ''' patterns; a pattern may hold several masks joined by ";".
    ''' </summary>
    Public FilterValue As String = "All Files (*.*)|*.*"

    Public ConfirmOverwriteValue As Boolean = True
    Public ConfirmDeleteValue As Boolean = True
    Public DefaultExtensionValue As String

    ''' <summary>
    ''' Number of leading list items (".." plus folders) in the current listing, then the next list
    ''' index whose icon Timer1 will extract.
    ''' </summary>
    Private IconExtracted As Integer

    ' Icon List
    Const icoUp As Integer = 0
    Const icoFolder As Integer = 1
    Const icoOpenFolder As Integer = 2
    Const icoCard As Integer = 3
    Const icoOpenCard As Integer = 4
    Const icoPDA As Integer = 5
    ''' <summary>
    ''' Equals the slot where DefaultIcon lands in ImageList2 after the six ImageList1 images, so
    ''' every file item starts with the generic icon. Extracted icons get higher indices, which is
    ''' why file items are recognised by ImageIndex &gt;= icoFile.
    ''' </summary>
    Const icoFile As Integer = 6

    ''' <summary>
    ''' Generic icon shown for files until Timer1 extracts each file's own icon.
    ''' </summary>
    Dim DefaultIcon As Icon = GetIcon("\Windows\Coredll.dll", True)

    Private Sub SaveDialogForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Filling the filter combo selects index 0, which raises SelectedIndexChanged and so
        ' performs the first listing of CurrentFolderValue.
        If FilterComboBox.SelectedIndex = -1 Then RefreshFilterComboBox()
    End Sub

    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate
        ' ".." goes up one level. Indices below icoFile are folders or cards, whose Tag holds the
        ' full path. Anything else is a file, which accepts the dialog.
        If SelectedItem.ImageIndex = icoUp Then
            DisplaySubItems(GetUpPath)
        ElseIf SelectedItem.ImageIndex < icoFile Then
            DisplaySubItems(SelectedItem.Tag)
        Else
            FileNameTextBox.Text = SelectedItem.Text
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the whole list for Folder. It updates the header picture and path history, then
    ''' lists ".." and the subfolders, then the files matching the selected filter. It restarts
    ''' background icon extraction at the first file.
    ''' </summary>
    Private Sub DisplaySubItems(ByVal Folder As String)
        ' Stops icon extraction so the timer does not write into a list that is being cleared and
        ' refilled.
        Timer1.Enabled = False
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        CurrentFolderValue = Folder
        If Folder = "\Storage Card" Then
            PictureBox1.Image = ImageList1.Images(icoCard)
            PictureBox1.Refresh()
        ElseIf Folder = "\" Then
            PictureBox1.Image = ImageList1.Images(icoPDA)
            PictureBox1.Refresh()
        Else
            PictureBox1.Image = ImageList1.Images(icoFolder)
            PictureBox1.Refresh()
        End If
        ' Keeps a history of visited folders. Setting SelectedIndex here does not navigate again
        ' because the combo handler only acts while the combo has focus.
        If Not PathComboBox.Items.Contains(Folder) Then
            PathComboBox.SelectedIndex = PathComboBox.Items.Add(Folder)
        Else
            PathComboBox.SelectedIndex = PathComboBox.Items.IndexOf(Folder)
        End If
        ListView1.BeginUpdate()
        Dim allFileTypes() As String
        Dim filterFiles As String

        Dim counter As Integer

        Dim subDirectories() As String
        Dim subFiles() As String
        Dim extractedFiles() As String
        Dim Files As New List(Of ListViewItem)

        ' ImageList2 is rebuilt each time: slots 0–5 copy ImageList1, and slot 6 is DefaultIcon,
        ' so the ico constants index both lists alike.
        ImageList2.Images.Clear()

        For counter = icoUp To icoPDA
            ImageList2.Images.Add(ImageList1.Images(counter))
        Next
        ImageList2.Images.Add(DefaultIcon)

        ' The root has no parent, so it gets no ".." item and Up is disabled there.
        If Folder <> "\" Then
            mnuUP.Enabled = True
            Dim item As New ListViewItem
            item.Text = ".."
            item.ImageIndex = icoUp
            Files.Add(item)
        Else
            mnuUP.Enabled = False
        End If

        subDirectories = System.IO.Directory.GetDirectories(Folder)
        Dim dCounter As Integer
        Dim subDirItem As ListViewItem
        For dCounter = 0 To subDirectories.Count - 1
            subDirItem = New ListViewItem
            subDirItem.Text = System.IO.Path.GetFileName(subDirectories(dCounter))
            ' Avoids a double slash at the root: child "Windows" of "\" gets Tag "\Windows", while
            ' child "Fonts" of "\Windows" gets "\Windows\Fonts".
            subDirItem.Tag = IIf(Folder = "\", "", Folder) & "\" & subDirItem.Text
            If subDirItem.Text = "Storage Card" Then
                subDirItem.ImageIndex = icoCard
            Else
                subDirItem.ImageIndex = icoFolder
            End If
            Files.Add(subDirItem)
        Next
        ' Everything added so far is ".." or a folder, so this count marks where file items begin,
        ' both in Files and later in ListView1.
        IconExtracted = Files.Count

        allFileTypes = FilterValue.Split("|")
        ' Picks the pattern paired with the selected label: with "Text (*.txt;*.log)|*.txt;*.log",
        ' index 0 gives element 1, "*.txt;*.log".
        filterFiles = allFileTypes(FilterComboBox.SelectedIndex * 2 + 1)
        Dim singleFilter() As String
        ' Each mask is searched separately and the results are appended. A file matching two masks
        ' would therefore be listed twice.
        singleFilter = filterFiles.Split(";")

        For counter = 0 To singleFilter.Count - 1
            extractedFiles = System.IO.Directory.GetFiles(Folder, Trim(singleFilter(counter)))
            If Not subFiles Is Nothing Then
                If extractedFiles.Count > 0 Then
                    ' Grows the array by the new matches and copies them to the tail. For example,
                    ' 3 existing plus 2 new gives length 5, and the copy starts at 5 − 2 = 3.
                    ReDim Preserve subFiles(subFiles.Length + extractedFiles.Length - 1)
                    Array.Copy(extractedFiles, 0, subFiles, subFiles.Length - extractedFiles.Length, extractedFiles.Length)
                End If
            Else
                subFiles = extractedFiles
            End If
        Next

        Dim fCounter As Integer
        Dim subFileItem As ListViewItem
        For fCounter = 0 To subFiles.Count - 1
            subFileItem = New ListViewItem
            subFileItem.Text = System.IO.Path.GetFileName(subFiles(fCounter))
            subFileItem.Tag = IIf(Folder = "\", "", Folder) & "\" & subFileItem.Text
            subFileItem.ImageIndex = icoFile
            Files.Add(subFileItem)
        Next

        ' Sorts and displays ONLY icoUp, icoFolder, icoOpenFolder, icoCard, icoOpenCard, icoPDA
        Dim sortWrap As New ArrayList
        Dim sCounter As Integer
        ' The folder group is sorted and added first so folders always precede files, whatever the
        ' comparer does.
        For sCounter = 0 To IconExtracted - 1
            sortWrap.Add(New SortWrapper(Files(sCounter), 0))
        Next
        sortWrap.Sort(0, sortWrap.Count, New SortWrapper.SortComparer(True))
        ListView1.Items.Clear()
        For sCounter = 0 To IconExtracted - 1
            ListView1.Items.Add(CType(sortWrap(sCounter), SortWrapper).sortItem)
        Next

        ' Sorts and displays ONLY icoFile
        sortWrap.Clear()
        ' Files occupy Files from IconExtracted onward and are sorted on their own, so they follow
        ' the folders in ListView1 at the same indices.
        For sCounter = IconExtracted To Files.Count - 1
            sortWrap.Add(New SortWrapper(Files(sCounter), 0))
        Next
        sortWrap.Sort(0, sortWrap.Count, New SortWrapper.SortComparer(True))
        For sCounter = 0 To subFiles.Count - 1
            ListView1.Items.Add(CType(sortWrap(sCounter), SortWrapper).sortItem)
        Next

        ListView1.EndUpdate()

        ' Restarts extraction; the first tick handles the item at index IconExtracted, the first
        ' file.
        Timer1.Enabled = True
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Points item i at the newest image in ImageList2.
    ''' </summary>
    Public Sub AddListItemMethod(ByRef i As Integer)
        ListView1.Items(i).ImageIndex = ImageList2.Images.Count - 1
    End Sub

    Private Function SelectedItem() As ListViewItem
        If ListView1.SelectedIndices.Count > 0 Then
            Return ListView1.Items(ListView1.SelectedIndices(0))
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Drops the last segment of CurrentFolderValue. "\Windows\Fonts" splits to "", "Windows",
    ''' "Fonts" and yields "\Windows". "\Windows" splits to "", "Windows", the loop does not run,
    ''' and the result is "\".
    ''' </summary>
    Private Function GetUpPath() As String
        Dim UpPath As String = "\"
        Dim Pathitems() As String
        Dim PathCounter As Integer

        Pathitems = Me.CurrentFolderValue.Split("\")

        ' Starts at 1 to skip the empty piece before the leading slash, and stops one short of the
        ' end to drop the last folder.
        For PathCounter = 1 To Pathitems.Count - 2
            If PathCounter > 1 Then UpPath = UpPath & "\"
            UpPath = UpPath & Pathitems(PathCounter)
        Next
        Return UpPath
    End Function

    Private Sub PathComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PathComboBox.SelectedIndexChanged
        ' Only user choices navigate; the programmatic selection made inside DisplaySubItems would
        ' otherwise re-enter it.
        If PathComboBox.Focused Then
            DisplaySubItems(PathComboBox.Items(PathComboBox.SelectedIndex))
        End If
    End Sub

    Public Sub RefreshItems()
        If FilterComboBox.SelectedIndex > -1 Then
            DisplaySubItems(CurrentFolderValue)
        End If
    End Sub

    ''' <summary>
    ''' Must be called again whenever FilterValue changes. It reselects index 0, which relists the
    ''' current folder through the combo's change handler.
    ''' </summary>
    Public Sub RefreshFilterComboBox()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        FilterComboBox.BeginUpdate()
        FilterComboBox.Items.Clear()
        Dim FilterHelper As String() = FilterValue.Split("|")
        Dim counter As Integer

        ' Labels sit at even positions of the split filter string, and their patterns follow at
        ' the next odd position.
        For counter = 0 To FilterHelper.Count - 1 Step 2
            FilterComboBox.Items.Add(FilterHelper(counter))
        Next
        FilterComboBox.EndUpdate()
        FilterComboBox.SelectedIndex = 0
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub FilterComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterComboBox.SelectedIndexChanged
        RefreshItems()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' One icon per tick keeps the form responsive. Folder items before IconExtracted keep
        ' their fixed icons, and the timer switches itself off after the last item.
        If IconExtracted < ListView1.Items.Count Then
            ImageList2.Images.Add(GetIcon(ListView1.Items(IconExtracted).Tag, True))
            ListView1.Items(IconExtracted).ImageIndex = ImageList2.Images.Count - 1
            IconExtracted += 1
        Else
            Timer1.Enabled = False
        End If
    End Sub

    Private Sub SaveDialogForm_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        ' Cancel closes without validation, and FileNameValue is left untouched.
        If DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' A blank or extension-only name keeps the dialog open.
        If System.IO.Path.GetFileNameWithoutExtension(FileNameTextBox.Text) = "" Then
            e.Cancel = True
            Exit Sub
        End If
        ' DefaultExtensionValue is appended as is, so it must include its dot: "notes" with ".txt"
        ' gives "notes.txt".
        If Not System.IO.Path.HasExtension(FileNameTextBox.Text) Then FileNameTextBox.Text = FileNameTextBox.Text & DefaultExtensionValue
        FileNameValue = System.IO.Path.Combine(CurrentFolderValue, FileNameTextBox.Text)

        ' Answering No cancels the close, so the user can pick another name.
        If DialogResult = Windows.Forms.DialogResult.OK And System.IO.File.Exists(FileNameValue) And ConfirmOverwriteValue Then
            If MessageBox.Show("The file '" & FileNameTextBox.Text & "' already exists." & Chr(13) & "Do you want to replace it?", "File exists", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        ' Clipboard actions apply only to file items, so folders and ".." disable them.
        If Not SelectedItem() Is Nothing AndAlso SelectedItem.ImageIndex >= icoFile Then
            ContextualCopy.Enabled = True
            ContextualCut.Enabled = True
            ContextualDelete.Enabled = True
        Else
            ContextualCopy.Enabled = False
            ContextualCut.Enabled = False
            ContextualDelete.Enabled = False
        End If
    End Sub

    Private Sub mnuCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub mnuUP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUP.Click
        DisplaySubItems(GetUpPath)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        AboutForm.ApplicationNameLabel.Text = "OSSaveDialog"
        AboutForm.ShowDialog()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        If Not SelectedItem() Is Nothing AndAlso SelectedItem.ImageIndex >= icoFile Then
            FileNameTextBox.Text = SelectedItem.Text
        End If
    End Sub

    ''' <summary>
    ''' Creates the root node on first use, then selects the node for the current folder.
    ''' </summary>
    Private Sub UpdateTree()
        TreeView1.BeginUpdate()
        If TreeView1.Nodes.Count = 0 Then
            TreeView1.Nodes.Add("\")
            TreeView1.Nodes(0).ImageIndex = icoPDA
            TreeView1.Nodes(0).SelectedImageIndex = icoPDA
            ' An empty child is a placeholder that makes the node expandable. BeforeExpand
            ' recognises it by its empty text and replaces it with real subfolders.
            TreeView1.Nodes(0).Nodes.Add("")
            TreeView1.SelectedNode = TreeView1.Nodes(0)
        End If
        EnsureSelectNode(CurrentFolderValue)
        TreeView1.Focus()
        TreeView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Searches only the children of the currently selected node, so callers must move the
    ''' selection one level at a time.
    ''' </summary>
    Private Function GetNode(ByVal Path As String) As TreeNode
        Dim CurrentItem As Integer
        For CurrentItem = 0 To TreeView1.SelectedNode.Nodes.Count - 1
            If TreeView1.SelectedNode.Nodes(CurrentItem).Text = Path Then
                Return TreeView1.SelectedNode.Nodes(CurrentItem)
            End If
        Next CurrentItem
        Return Nothing
    End Function

    ''' <summary>
    ''' Walks the tree along Path. "\Windows\Fonts" gives tokens "", "Windows", "Fonts". Each step
    ''' selects the matching child, and every node except the last is expanded so its children exist
    ''' for the next lookup.
    ''' </summary>
    Private Sub EnsureSelectNode(ByVal Path As String)
        Dim PathToken As String()
        Dim CurrentPath As Integer
        Dim CurrentNode As TreeNode

        TreeView1.SelectedNode = TreeView1.Nodes(0)
        If Path <> "\" Then
            TreeView1.Nodes(0).Expand()
            PathToken = Path.Split("\")
            ' Expansion triggers BeforeExpand, which loads children. Without it, GetNode would
            ' find nothing at the next level.
            For CurrentPath = 1 To PathToken.Count - 1
                CurrentNode = GetNode(PathToken(CurrentPath))
                TreeView1.SelectedNode = CurrentNode
                If CurrentPath < PathToken.Count - 1 Then TreeView1.SelectedNode.Expand()
            Next CurrentPath
        End If
        TreeView1.SelectedNode.EnsureVisible()
    End Sub

    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        Dim subDirectories() As String
        Dim sCounter As Integer
        Dim subSubDirectories() As String

        ' Children are already loaded when the first child is a real folder name rather than the
        ' placeholder.
        If e.Node.Nodes(0).Text <> "" Then Exit Sub
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        TreeView1.BeginUpdate()
        e.Node.Nodes.Clear()

        Dim unsortedNodes As New ArrayList
        subDirectories = System.IO.Directory.GetDirectories(stripExtraSlash(e.Node.FullPath))
        For sCounter = 0 To subDirectories.Count - 1
            Dim treeNode As New TreeNode
            treeNode.Text = System.IO.Path.GetFileName(subDirectories(sCounter))
            If treeNode.Text = "Storage Card" Then
                treeNode.ImageIndex = icoCard
                treeNode.SelectedImageIndex = icoOpenCard
            End If
            ' A child gets a placeholder only if it has subfolders of its own, so empty folders
            ' show no expand mark.
            subSubDirectories = System.IO.Directory.GetDirectories(stripExtraSlash(e.Node.FullPath & "\" & treeNode.Text))
            If subSubDirectories.Count > 0 Then
                treeNode.Nodes.Add("")
            End If
            unsortedNodes.Add(New SortWrapperTree(treeNode))
        Next
        unsortedNodes.Sort(0, unsortedNodes.Count, New SortWrapperTree.SortComparer(True))
        For sCounter = 0 To unsortedNodes.Count - 1
            e.Node.Nodes.Add(CType(unsortedNodes(sCounter), SortWrapperTree).sortItem)
        Next
        TreeView1.EndUpdate()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Only mouse selections navigate; programmatic selection from EnsureSelectNode must not
        ' close the tree.
        If e.Action = TreeViewAction.ByMouse Then
            ChangeFolderAndExitTree(e.Node)
        End If
    End Sub

    ''' <summary>
    ''' Sets the folder from the node path, hides the tree, and relists through RefreshItems, which
    ''' restores the list panel.
    ''' </summary>
    Private Sub ChangeFolderAndExitTree(ByVal node As TreeNode)
        CurrentFolderValue = stripExtraSlash(node.FullPath)
        TreeVisible(False)
        RefreshItems()
    End Sub

    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChangeFolderAndExitTree(TreeView1.SelectedNode)
        End If
    End Sub

    Private Sub mnuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Popup
        If Not SelectedItem() Is Nothing AndAlso SelectedItem.ImageIndex >= icoFile Then
            mnuCopy.Enabled = True
            mnuCut.Enabled = True
            mnuDelete.Enabled = True
        Else
            mnuCopy.Enabled = False
            mnuCut.Enabled = False
            mnuDelete.Enabled = False
        End If
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click, ContextualDelete.Click
        If System.IO.File.Exists(SelectedItem.Tag) Then
            If ConfirmDeleteValue Then
                If MessageBox.Show("Do you want to delete the file '" & SelectedItem.Text & "'?", "Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
            End If
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            System.IO.File.Delete(SelectedItem.Tag)
            ListView1.Items.Remove(SelectedItem)
            Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCut.Click, ContextualCut.Click
        ' Cut records the same source as copy but marks it for deletion after paste and greys the
        ' item out.
        copyFullFileName = SelectedItem.Tag
        copyFileName = SelectedItem.Text
        copyonly = False
        mnuPaste.Enabled = True
        ContextualPaste.Enabled = True
        SelectedItem.ForeColor = Drawing.Color.Silver
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click, ContextualCopy.Click
        copyFullFileName = SelectedItem.Tag
        copyFileName = SelectedItem.Text
        copyonly = True
        mnuPaste.Enabled = True
        ContextualPaste.Enabled = True
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click, ContextualPaste.Click
        Dim DestinationName As String
        Dim itemAlreadyExists As Boolean

        ' Avoids a double slash at the root, as the listing code does for tags.
        If CurrentFolderValue = "\" Then
            DestinationName = CurrentFolderValue & copyFileName
        Else
            DestinationName = CurrentFolderValue & "\" & copyFileName
        End If
        ' A file pasted into its own folder stays as it is.
        If String.Compare(copyFullFileName, DestinationName, True) = 0 Then Exit Sub

        If System.IO.File.Exists(DestinationName) Then
            If MessageBox.Show("The file '" & copyFileName & "' already exists." & Chr(13) & "Do you want to replace it?", "File exists", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
        End If

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Overwrites the destination; the user has already confirmed if it existed.
        System.IO.File.Copy(copyFullFileName, DestinationName, True)

        itemAlreadyExists = False
        Dim i As Integer
        Dim newItem As ListViewItem
        For i = 0 To ListView1.Items.Count - 1
            ' Matching by name within the displayed folder avoids a second entry when an existing
            ' file was replaced.
            If ListView1.Items(i).Text = copyFileName Then
                itemAlreadyExists = True
                Exit For
            End If
        Next

        If Not itemAlreadyExists Then
            newItem = New ListViewItem
            newItem.Text = copyFileName
            newItem.Tag = DestinationName
            ' Extracts the icon at once, because the item is appended after the timer's range may
            ' already have finished.
            ImageList2.Images.Add(GetIcon(newItem.Tag, True))
            newItem.ImageIndex = ImageList2.Images.Count - 1
            ListView1.Items.Add(newItem)
        End If

        ' For a cut, the source is deleted only after the copy succeeded.
        If Not copyonly Then
            System.IO.File.Delete(copyFullFileName)
        End If
        ' One paste per copy or cut; the user must copy or cut again to paste once more.
        mnuPaste.Enabled = False
        ContextualPaste.Enabled = False
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        TreeVisible(Not TreeView1.Visible)
    End Sub

    ''' <summary>
    ''' Tree and list panel are shown alternately. Up and Edit are disabled while the tree is
    ''' showing, because they act on the list.
    ''' </summary>
    Private Sub TreeVisible(ByVal Visible As Boolean)
        TreeView1.Visible = Visible
        If TreeView1.Visible Then
            UpdateTree()
            Panel1.Visible = False
            mnuUP.Enabled = False
            mnuEdit.Enabled = False
        Else
            Panel1.Visible = True
            mnuUP.Enabled = True
            mnuEdit.Enabled = True
        End If
    End Sub
End Class
