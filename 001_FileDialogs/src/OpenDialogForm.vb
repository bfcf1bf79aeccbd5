''' <summary>
''' Folder-and-file picker. An item's ImageIndex tells its kind: icoUp is the ".." entry, indexes
''' below icoFile are folders, and icoFile or above is a file.
''' </summary>
Public Class OpenDialogForm

#Region " Private const and variables "
    'Declare the icons to use
    Const icoUp = 0
    Const icoFolder = 1
    Const icoOpenFolder = 2
    Const icoCard = 3
    Const icoOpenCard = 4
    Const icoPDA = 5
    Const icoFile = 6

    'Declare internal const and variables
    Private copyonly As Boolean = True
    Private copyFileName As String
    Private copyFullFileName As String
    'A variable to control the loading of larger folder
    Private IconExtracted As Integer
    ''' <summary>
    ''' Goes into ImageList2 at index icoFile, so files show it until the timer extracts their own
    ''' icon.
    ''' </summary>
    Private DefaultIcon As Icon = GetIcon("\Windows\Coredll.dll", True)
#End Region

#Region " Public variables "
    'Declare properties variable
    Public FileNameValue As String
    Public CurrentFolderValue As String = "\"
    ''' <summary>
    ''' Pairs of "description|patterns". Patterns within a pair are separated by ";", e.g. "Sound
    ''' (*.wav;*.mp3)|*.wav;*.mp3".
    ''' </summary>
    Public FilterValue As String = "All Files (*.*)|*.*"
    Public ConfirmDeleteValue As Boolean = True
#End Region

#Region " Dialog displaying "
    ''' <summary>
    ''' SelectedIndex is -1 only on the first showing. Filling the filter list selects index 0,
    ''' which fires FilterComboBox_SelectedIndexChanged and lists CurrentFolderValue. Later showings
    ''' keep the old filters and listing.
    ''' </summary>
    Private Sub OpenDialogForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Avoid to reinitialize the dialog if it was opened before
        If Me.FilterComboBox.SelectedIndex = -1 Then
            'Refill the filter Combo
            RefreshFilterComboBox()
        End If
    End Sub
#End Region

#Region " ListView and Buttons management "
    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate
        If SelectedItem.ImageIndex = icoUp Then
            'Up one level
            DisplaySubItems(GetUpPath)
        ElseIf SelectedItem.ImageIndex < icoFile Then
            '2nd-6th icon type represent folder
            DisplaySubItems(SelectedItem.Tag)
        Else
            'For a file, do nothing except informing main dialog to close
            FileNameValue = SelectedItem.Tag
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Lists Folder as: optional "..", then sorted folders, then sorted files matching the selected
    ''' filter. Needs FilterComboBox.SelectedIndex &gt;= 0, or the filter lookup below indexes -1.
    ''' </summary>
    Private Sub DisplaySubItems(ByVal Folder As String)

        'Stop extracting icon
        Timer1.Enabled = False

        'Shows an hourglass
        Cursor.Current = Cursors.WaitCursor

        'Display in the cb and store the current folder content
        CurrentFolderValue = Folder

        'Shows pertinent icon for current folder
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

        'If combobox not contains current folder path as item
        If Not PathComboBox.Items.Contains(Folder) Then
            'add current folder path to combobox list
            PathComboBox.SelectedIndex = PathComboBox.Items.Add(Folder)
        Else
            PathComboBox.SelectedIndex = PathComboBox.Items.IndexOf(Folder)
        End If

        'prepare listview
        ListView1.BeginUpdate()
        Dim Items As New Collections.Generic.List(Of ListViewItem)

        'Insert from list of system icons list
        ImageList2.Images.Clear()
        ' The first six images are copied so the ico* constants index ImageList2 too. Clearing the
        ' list each time keeps extracted icons from piling up across folders.
        For Cpt = icoUp To icoPDA
            ImageList2.Images.Add(ImageList1.Images(Cpt))
        Next
        ImageList2.Images.Add(DefaultIcon)


        'Inserts the parent folder option
        If Folder <> "\" Then
            'see if path has parent folder
            mnuUP.Enabled = True
            'prepare up level item
            Dim LvItem As New ListViewItem
            ' No Tag. Activation recognises this item by icoUp alone.
            LvItem.Text = ".."
            LvItem.ImageIndex = icoUp
            'addup level listitemto collection
            Items.Add(LvItem)
        Else
            'root can't ascend more
            mnuUP.Enabled = False
        End If

        'enumerate folders
        Dim folders() As String = IO.Directory.GetDirectories(Folder)

        'show folders
        For Cpt = 0 To folders.Count - 1
            'show contained folders
            Dim LvItem As New ListViewItem
            'Adds its name in the listview with it known type of icon
            LvItem.Text = IO.Path.GetFileName(folders(Cpt))
            'full path
            LvItem.Tag = IIf(Folder = "\", "", Folder) & "\" & LvItem.Text
            'If subdirectory is "Storage Card" mark it
            If LvItem.Text = "Storage Card" Then
                LvItem.ImageIndex = icoCard
            Else
                'Set the default icon 
                LvItem.ImageIndex = icoFolder
            End If
            Items.Add(LvItem)

        Next
        'Folder icons are known and extracted before
        IconExtracted = Items.Count

        'Get next filter figures
        Dim FilterPieces() As String = FilterValue.Split(CChar("|"))
        ' Filter choice n uses piece 2n+1. With "All Files (*.*)|*.*", choice 0 gives piece 1,
        ' "*.*".
        Dim FilterParts, FilterCurrentPart() As String

        'keep only part embed in brackets
        FilterParts = FilterPieces(FilterComboBox.SelectedIndex * 2 + 1)

        'Split string in filterparts
        FilterCurrentPart = FilterParts.Split(CChar(";"))

        'enumerate files
        Dim files(), FilterFiles() As String

        'loop on filterparts
        For CptWildcard = 0 To FilterCurrentPart.Count - 1
            ' Trim lets patterns be written "*.wav; *.mp3". Split always yields at least one
            ' pattern, so files is never Nothing after this loop.
            FilterFiles = IO.Directory.GetFiles(Folder, Trim(FilterCurrentPart(CptWildcard)))

            'Adding the file result in a single array
            If files IsNot Nothing Then
                If FilterFiles.Count > 0 Then
                    ' Grow, then copy the new batch into the tail. Example: 3 files plus 2 new
                    ' gives length 5, copied starting at index 3.
                    ReDim Preserve files(0 To files.Length + FilterFiles.Length - 1)
                    Array.Copy(FilterFiles, 0, files, files.Length - FilterFiles.Length, FilterFiles.Length)
                End If
            Else
                'Copy first batch of items found
                files = FilterFiles
            End If
        Next

        For Cpt = 0 To files.Count - 1
            'Adds its name in the listview with it known type of icon
            Dim LvItem As New ListViewItem
            LvItem.Text = IO.Path.GetFileName(files(Cpt))
            'full path
            LvItem.Tag = IIf(Folder = "\", "", Folder) & "\" & LvItem.Text
            LvItem.ImageIndex = icoFile
            Items.Add(LvItem)
        Next


        'Sort Items fo files
        Dim SortedItems As New ArrayList
        ' The first IconExtracted items (".." and folders) are sorted apart from the files, so
        ' folders always come before files.
        For Cpt = 0 To IconExtracted - 1
            SortedItems.Add(New SortWrapper(Items(Cpt), 0))
        Next
        SortedItems.Sort(0, SortedItems.Count, New SortWrapper.SortComparer(True))

        'Add sorted folders to listbox
        ListView1.Items.Clear()
        For Cpt = 0 To IconExtracted - 1
            ListView1.Items.Add(CType(SortedItems(Cpt), SortWrapper).sortItem)
        Next

        'Sort the remaining items
        SortedItems.Clear()
        For Cpt = IconExtracted To Items.Count - 1
            SortedItems.Add(New SortWrapper(Items(Cpt), 0))
        Next
        SortedItems.Sort(0, SortedItems.Count, New SortWrapper.SortComparer(True))

        'Add sorted items to listbox
        For Cpt = 0 To files.Count - 1
            ' Items past IconExtracted are exactly the files, so files.Count matches
            ' SortedItems.Count here.
            ListView1.Items.Add(CType(SortedItems(Cpt), SortWrapper).sortItem)
        Next

        ListView1.EndUpdate()

        'Start extracting icons
        Timer1.Enabled = True

        'Reset cursor
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Points item i at the last image in ImageList2. That is the newest extracted icon, or
    ''' DefaultIcon if none has been extracted since the last listing.
    ''' </summary>
    Public Sub AddListItemMethod(ByRef i As Integer)
        ListView1.Items(i).ImageIndex = ImageList2.Images.Count - 1
    End Sub

    Private Function SelectedItem() As ListViewItem
        'Return selected item
        If ListView1.SelectedIndices.Count > 0 Then
            Return ListView1.Items.Item(ListView1.SelectedIndices.Item(0))
        Else
            Return Nothing
        End If
    End Function

    Private Function GetUpPath() As String
        'If root item currently selected, return same path as backuplevel
        Dim NewPath As String = "\"
        ' Drops the last path segment. "\Storage Card\Music" splits into "", "Storage Card",
        ' "Music", giving "\Storage Card". "\Temp" and "\" both give "\".
        For Cpt = 1 To CurrentFolderValue.Split(CChar("\")).Count - 2
            If Cpt > 1 Then NewPath &= "\"
            NewPath &= (CurrentFolderValue.Split(CChar("\")))(Cpt)
        Next
        Return NewPath
    End Function

#Region " Menu select an existing folder "
    Private Sub PathComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PathComboBox.SelectedIndexChanged
        'when a path is selected from the box, change current listview content
        If PathComboBox.Focused Then
            DisplaySubItems(CType(PathComboBox.Items(PathComboBox.SelectedIndex), String))
        End If
    End Sub

    Public Sub RefreshItems()
        'Refresh the last item displayed (typically called after data changes)
        If FilterComboBox.SelectedIndex > -1 Then DisplaySubItems(CurrentFolderValue)
    End Sub

    Public Sub RefreshFilterComboBox()
        'Refill and reselect item "0" in combobox filters
        Cursor.Current = Cursors.WaitCursor
        FilterComboBox.BeginUpdate()
        FilterComboBox.Items.Clear()
        Dim FilterPieces() As String = FilterValue.Split(CChar("|"))
        ' Even pieces are the display names, odd pieces the patterns.
        For Cpt = 0 To FilterPieces.Count - 1 Step 2
            FilterComboBox.Items.Add(FilterPieces(Cpt)) 'For exemple: "All supported files (*.wav,*.mp3)"
        Next
        FilterComboBox.EndUpdate()
        ' Selecting the filter raises SelectedIndexChanged, which lists the current folder.
        FilterComboBox.SelectedIndex = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub FilterComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterComboBox.SelectedIndexChanged
        'A new filter has been selected, show existing folders
        RefreshItems()
    End Sub
#End Region

#Region " Retrieving icone when big folder selected "
    ''' <summary>
    ''' Extracts one icon per tick (interval 1 ms), so large folders show at once and icons fill in
    ''' afterwards. Starts after the ".." and folder entries, which keep their built-in icons.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Loop to display items one by one waiting the timer to elapse
        If IconExtracted < ListView1.Items.Count Then
            'Extract the icon of the item by its path
            ImageList2.Images.Add(GetIcon(CType(ListView1.Items(IconExtracted).Tag, String), True))
            ListView1.Items(IconExtracted).ImageIndex = ImageList2.Images.Count - 1

            'Next item
            IconExtracted += 1
        Else
            'no more item to show, stop timer
            Timer1.Enabled = False
        End If
    End Sub
#End Region

#End Region

#Region " Form closing "
    Private Sub OpenDialogForm_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' OK only closes when FileNameValue names an existing file. File.Exists is false for
        ' Nothing, so a missing selection also keeps the dialog open.
        If (Me.DialogResult = Windows.Forms.DialogResult.OK) And (Not IO.File.Exists(FileNameValue) Or IO.Path.GetFileName(FileNameValue) Is Nothing) Then
            'Impossible to close if the file doesn't really exists
            e.Cancel = True
        End If
    End Sub
#End Region

#Region " Menu "
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        'Allow file operations only if file selected
        If SelectedItem IsNot Nothing Then
            ' Extracted icons are appended after icoFile, so every file has an index >= icoFile.
            If SelectedItem.ImageIndex >= icoFile Then
                ContextualCopy.Enabled = True
                ContextualCut.Enabled = True
                ContextualDelete.Enabled = True
            Else
                ContextualCopy.Enabled = False
                ContextualCut.Enabled = False
                ContextualDelete.Enabled = False
            End If
        Else
            ContextualCopy.Enabled = False
            ContextualCut.Enabled = False
            ContextualDelete.Enabled = False
        End If
    End Sub

    Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub mnuUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUP.Click
        DisplaySubItems(GetUpPath)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        AboutForm.ApplicationNameLabel.Text = "OSOpenDialog"
        AboutForm.ShowDialog()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.SelectedIndexChanged
        'A file is selected, allow it to be found by the main program
        If SelectedItem IsNot Nothing Then
            If SelectedItem.ImageIndex >= icoFile Then
                FileNameValue = SelectedItem.Tag
            End If
        End If
    End Sub

#Region " TreeView folders "

    Private Sub UpdateTree()
        'Fill folders in the treeview
        TreeView1.BeginUpdate()
        ' The tree is built once. The empty child gives the root an expand button, and
        ' BeforeExpand replaces it with real folders.
        If TreeView1.Nodes.Count = 0 Then

            'create root node
            TreeView1.Nodes.Add("\")
            'add icon
            TreeView1.Nodes(0).ImageIndex = icoPDA
            TreeView1.Nodes(0).SelectedImageIndex = icoPDA
            'add a child node so that the treeview knows to supply the expand/collapse button 
            TreeView1.Nodes(0).Nodes.Add("")
            'set selected node 
            TreeView1.SelectedNode = TreeView1.Nodes(0)
        End If
        EnsureSelectNode(CurrentFolderValue)
        TreeView1.Focus()

        TreeView1.EndUpdate()
    End Sub

    Private Function GetNode(ByVal Path As String) As TreeNode
        'search the children of the selected node for the one with the given name and return it 
        For CptNode As Integer = 0 To TreeView1.SelectedNode.Nodes.Count - 1
            If TreeView1.SelectedNode.Nodes(CptNode).Text = Path Then
                Return TreeView1.SelectedNode.Nodes(CptNode)
            End If
        Next
        Return Nothing
    End Function

    Private Sub EnsureSelectNode(ByVal Path As String)
        'get the "tree" 

        Dim CurNode As TreeNode
        ' GetNode searches only the children of SelectedNode, so the selection must move down one
        ' level per path part. Expanding each level fills its children through BeforeExpand.
        TreeView1.SelectedNode = TreeView1.Nodes(0) 'start at the root node 
        'if we're not already at the root, navigate to the selected node 
        If Path <> "\" Then
            'expand the root node 
            TreeView1.Nodes(0).Expand()
            'navigate down into the tree, expanding each node 
            Dim PathParts() As String = Path.Split(CChar("\"))
            For Cpt = 1 To PathParts.Count - 1
                'get the right child node 
                CurNode = GetNode(PathParts(Cpt))
                'it is no longer current, so select it 
                TreeView1.SelectedNode = CurNode

                'make sure the selected node is expanded enough that the next node 
                ' is available (no need if it's the last node 
                If Cpt < PathParts.Count - 1 Then
                    TreeView1.SelectedNode.Expand()
                End If
            Next
        End If
        'ensure that the selected node is visible 
        TreeView1.SelectedNode.EnsureVisible()
    End Sub

    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        'This handles the expansion of the treenodes 
        If e.Node.Nodes(0).Text <> "" Then
            'this node has already been expanded (i.e. its the place-holder node is gone) 
            Exit Sub
        End If

        'always put up the hourglass cursor when we do this, as it can take a while... 
        Cursor.Current = Cursors.WaitCursor
        TreeView1.BeginUpdate()
        'have the treeview control being updated.  get rid of the existing (dummy) subnode first. 
        Dim Dirs() As String
        Dim CurDirs() As String
        Dim CurDir As String
        Dim Nodes As New ArrayList

        e.Node.Nodes.Clear()

        'enumerate subfolders and add the new child nodes with a dummy child 
        Dirs = IO.Directory.GetDirectories(StripExtraSlash(e.Node.FullPath))

        For Each CurDir In Dirs
            Dim noDir As New TreeNode
            noDir.Text = IO.Path.GetFileName(CurDir)

            ' Other nodes use the tree's default folder and open-folder images.
            If noDir.Text = "Storage Card" Then
                noDir.ImageIndex = icoCard
                noDir.SelectedImageIndex = icoOpenCard
            End If

            'see if there are any subdirectories for the current one  
            'if there are, have it fill in when it is expanded  
            CurDirs = IO.Directory.GetDirectories(StripExtraSlash(e.Node.FullPath & "\" & noDir.Text))
            If CurDirs.Count > 0 Then
                noDir.Nodes.Add("")
            End If
            Nodes.Add(New SortWrapperTree(noDir))

        Next
        Nodes.Sort(0, Nodes.Count, New SortWrapperTree.SortComparer(True))
        'Adds sorted nodes to treeview node
        For Cpt = 0 To Nodes.Count - 1
            e.Node.Nodes.Add(CType(Nodes(Cpt), SortWrapperTree).sortItem)
        Next

        TreeView1.EndUpdate() 'the treeview can now redraw itself 
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        'user has changed the folder using the mouse 
        If e.Action = TreeViewAction.ByMouse Then ChangeFolderAndExitTree(e.Node)
    End Sub

    Private Sub ChangeFolderAndExitTree(ByVal node As TreeNode)
        'tree-view code 
        'change folder 
        Me.CurrentFolderValue = StripExtraSlash(node.FullPath)
        ' Must run before RefreshItems. Hiding the tree enables Up, and DisplaySubItems then
        ' disables it again at the root.
        TreeVisible(False)

        'Display new folder
        RefreshItems()
    End Sub

    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        'user hit enter in the tree-view 
        If e.KeyCode = Keys.Enter Then
            ChangeFolderAndExitTree(TreeView1.SelectedNode)
        End If
    End Sub
#End Region

#End Region

#Region " Menu "
    Private Sub mnuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Popup
        'Allow file operations only if file selected
        If SelectedItem IsNot Nothing Then
            If SelectedItem.ImageIndex >= icoFile Then
                mnuCopy.Enabled = True
                mnuCut.Enabled = True
                mnuDelete.Enabled = True
            Else
                mnuCopy.Enabled = False
                mnuCut.Enabled = False
                mnuDelete.Enabled = False
            End If
        Else
            mnuCopy.Enabled = False
            mnuCut.Enabled = False
            mnuDelete.Enabled = False
        End If
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click, ContextualDelete.Click
        ' Only existing files are deleted. The confirmation defaults to No.
        If IO.File.Exists(SelectedItem.Tag) Then
            If ConfirmDeleteValue Then
                If MessageBox.Show("Do you want to delete the file '" & SelectedItem.Text & "'?", "Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            IO.File.Delete(SelectedItem.Tag)
            'remove from listview the deleted file
            ListView1.Items.Remove(SelectedItem)
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCut.Click, ContextualCut.Click
        'Copy the file
        copyFullFileName = SelectedItem.Tag
        copyFileName = SelectedItem.Text
        'Mark the mode cut and allow paste method
        copyonly = False
        ' Paste stays off until something is cut or copied.
        mnuPaste.Enabled = True
        ContextualPaste.Enabled = True
        'grey the item 
        SelectedItem.ForeColor = Color.Silver
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click, ContextualCopy.Click
        'Copy the file
        copyFullFileName = SelectedItem.Tag
        copyFileName = SelectedItem.Text
        'Mark the mode copy and allow paste method
        copyonly = True
        mnuPaste.Enabled = True
        ContextualPaste.Enabled = True
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click, ContextualPaste.Click

        'Set the destination
        Dim DestinationFileName As String
        ' Avoids a doubled backslash at the root.
        If Me.CurrentFolderValue = "\" Then
            DestinationFileName = Me.CurrentFolderValue & copyFileName
        Else
            DestinationFileName = Me.CurrentFolderValue & "\" & copyFileName
        End If
        ' A file pasted into its own folder stays as it is.
        If String.Compare(copyFullFileName, DestinationFileName, True) = 0 Then Exit Sub

        'Ask confirmation is file exists
        If IO.File.Exists(DestinationFileName) Then
            'Ask confirmation
            If MessageBox.Show("The file '" & copyFileName & "' already exists." & Chr(13) & "Do you want to replace it?", "File exists", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
        End If

        'Shows an hourglass
        Cursor.Current = Cursors.WaitCursor

        'Copy the file
        IO.File.Copy(copyFullFileName, DestinationFileName, True)

        'detect if file is already known in listview
        Dim AlreadyInList As Boolean = False
        ' Matched by name. An overwritten file keeps its existing item and icon.
        For ItemCpt = 0 To ListView1.Items.Count - 1
            If ListView1.Items(ItemCpt).Text = copyFileName Then
                AlreadyInList = True
                Exit For
            End If
        Next

        'if file is not already in listview
        If Not AlreadyInList Then
            'adds its name in the listview
            Dim NewItem As New ListViewItem
            NewItem.Text = copyFileName
            NewItem.Tag = DestinationFileName
            ' The icon is extracted at once, and the item is appended at the end, outside the
            ' sorted order.
            ImageList2.Images.Add(GetIcon(CType(NewItem.Tag, String), True))
            NewItem.ImageIndex = ImageList2.Images.Count - 1
            ListView1.Items.Add(NewItem)
        End If

        ' A cut deletes the source only after the copy has succeeded.
        If copyonly = False Then
            'Delete the original file 
            IO.File.Delete(copyFullFileName)
        End If

        'Disable pasting
        Me.mnuPaste.Enabled = False
        ' Paste is disabled after one use, so a cut source is never deleted twice.
        Me.ContextualPaste.Enabled = False
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region " TreeView "
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        TreeVisible(Not TreeView1.Visible)
    End Sub

    ''' <summary>
    ''' While the tree is shown, the path bar, Up and Edit are unavailable.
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

#End Region

End Class
