Module Routines
    Private Declare Function SHGetFileInfo Lib "coredll.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
    Private Declare Function DestroyIcon Lib "coredll.dll" (ByVal hIcon As IntPtr) As Boolean

    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_LARGEICON As Integer = &H0

    Private nIndex As Integer

    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer

        Public dwAttributes As Integer

        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String

        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure

#Region "FileSystem Functions"

    Public Function stripExtraSlash(ByVal str As String) As String
        'Strip Starting backslashes to prevent navigational issues
        If str.Length > 1 And Mid(str, 1, 1) = "\" Then
            Return Mid(str, 2, str.Length - 1)
        Else
            Return str
        End If
    End Function

    Private Function StripBackSlash(ByRef Path As String) As String
        '	Strips beginning backslash
        If Left(Path, 1) = "\" Then
            Return Right(Path, Path.Length - 1)
        End If
        Return Path
    End Function
    Public Function GetIcon(ByVal fName As String, Optional ByVal small As Boolean = True) As Icon
        'Get the shell icon of a file
        Dim sfi As New SHFILEINFO
        If Not IO.File.Exists(fName) Then Return Nothing
        If small Then
            SHGetFileInfo(fName, 0, sfi, System.Runtime.InteropServices.Marshal.SizeOf(sfi), SHGFI_ICON Or SHGFI_SMALLICON)
        Else
            SHGetFileInfo(fName, 0, sfi, System.Runtime.InteropServices.Marshal.SizeOf(sfi), SHGFI_ICON)
        End If
        Dim fileIcon As Icon = Nothing
        Try
            fileIcon = Icon.FromHandle(sfi.hIcon).Clone()
        Catch ex As Exception

        End Try
        DestroyIcon(sfi.hIcon)
        Return fileIcon
    End Function

    Class SortWrapper
        Friend sortItem As ListViewItem
        Friend sortColumn As Integer
        Public Sub New(ByVal Item As ListViewItem, ByVal iColumn As Integer)
            sortItem = Item
            sortColumn = iColumn
        End Sub
        Public ReadOnly Property Text() As String
            Get
                Return sortItem.SubItems.Item(sortColumn).Text
            End Get
        End Property
        Class SortComparer
            Implements System.Collections.IComparer
            Dim ascending As Boolean
            Public Sub New(ByVal asc As Boolean)

                ascending = asc
            End Sub
            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

                Dim xSort As SortWrapper = CType(x, SortWrapper)
                Dim xText As String = xSort.sortItem.SubItems.Item(xSort.sortColumn).Text
                Dim ySort As SortWrapper = CType(y, SortWrapper)
                Dim yText As String = ySort.sortItem.SubItems.Item(ySort.sortColumn).Text
                Return xText.CompareTo(yText) * IIf(ascending, 1, -1)

            End Function
        End Class
    End Class

    Class SortWrapperTree
        Friend sortItem As TreeNode
        Public Sub New(ByVal Node As TreeNode)
            sortItem = Node
        End Sub
        Public ReadOnly Property Text() As String
            Get
                Return sortItem.Text
            End Get
        End Property
        Class SortComparer
            Implements System.Collections.IComparer
            Dim ascending As Boolean
            Public Sub New(ByVal asc As Boolean)

                ascending = asc
            End Sub
            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

                Dim xSort As SortWrapperTree = CType(x, SortWrapperTree)
                Dim xText As String = xSort.sortItem.Text
                Dim ySort As SortWrapperTree = CType(y, SortWrapperTree)
                Dim yText As String = ySort.sortItem.Text
                Return xText.CompareTo(yText) * IIf(ascending, 1, -1)

            End Function
        End Class
    End Class


#End Region
End Module
