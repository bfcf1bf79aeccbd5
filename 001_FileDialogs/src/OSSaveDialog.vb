Imports System.ComponentModel
Public Class OSSaveDialog
	Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyClass.New()

		'Required for Windows.Forms Class Composition Designer support
		Container.Add(Me)
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()

		'This call is required by the Component Designer.
		InitializeComponent()

	End Sub

	'Component overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Component Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Component Designer
	'It can be modified using the Component Designer.  Do not modify it
	'using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

	End Sub

#End Region
    <DefaultValue("Save File")> _
    Public Property Title() As String
        Get
            Title = SaveDialogForm.Text
        End Get
        Set(ByVal Value As String)
            SaveDialogForm.Text = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            FileName = SaveDialogForm.FileNameValue
        End Get
        Set(ByVal Value As String)
            SaveDialogForm.FileNameValue = Value
            '	if the fileName contains a path, set current directory
            Dim s As String = System.IO.Path.GetDirectoryName(Value)
            If s <> "" Then CurrentFolder = s.Replace("/", "\")
            '	show the file name without its path in the text box
            s = System.IO.Path.GetFileName(Value)
            If Not s Is Nothing Then
                SaveDialogForm.FileNameTextBox.Text = s
            End If
        End Set
    End Property

    <DefaultValue("All files|*.*")> _
    Public Property Filter() As String
        Get
            Filter = SaveDialogForm.FilterValue
        End Get
        Set(ByVal Value As String)
            SaveDialogForm.FilterValue = Value
            SaveDialogForm.RefreshFilterComboBox()
        End Set
    End Property

    <DefaultValue(0)> _
    Public Property FilterIndex() As Integer
        Get
            FilterIndex = SaveDialogForm.FilterComboBox.SelectedIndex
        End Get
        Set(ByVal Value As Integer)
            If Value > SaveDialogForm.FilterComboBox.Items.Count - 1 And Value >= 0 Then
            Else
                SaveDialogForm.FilterComboBox.SelectedIndex = Value
                SaveDialogForm.RefreshItems()
            End If
        End Set
    End Property

    <DefaultValue("\")> _
    Public Property CurrentFolder() As String
        Get
            Return SaveDialogForm.CurrentFolderValue
        End Get
        Set(ByVal Value As String)
            SaveDialogForm.CurrentFolderValue = Value
            SaveDialogForm.RefreshItems()
        End Set
    End Property
    '========Open======
    Public ReadOnly Property DialogResult() As System.Windows.Forms.DialogResult
        Get
            Return SaveDialogForm.DialogResult
        End Get
    End Property

    Public Sub Show()
        SaveDialogForm.ShowDialog()
    End Sub

    <DefaultValue(True)> _
    Public Property ConfirmOverwrite() As Boolean
        Get
            Return SaveDialogForm.ConfirmOverwriteValue
        End Get
        Set(ByVal Value As Boolean)
            SaveDialogForm.ConfirmOverwriteValue = Value
        End Set
    End Property


    <DefaultValue(True)> _
    Public Property ConfirmDelete() As Boolean
        Get
            Return SaveDialogForm.ConfirmDeleteValue
        End Get
        Set(ByVal Value As Boolean)
            SaveDialogForm.ConfirmDeleteValue = Value
        End Set
    End Property

    Public Property DefaultExtension() As String
        Get
            Return SaveDialogForm.DefaultExtensionValue
        End Get
        Set(ByVal Value As String)
            Const Period As String = "."
            If Left(Value, 1) <> Period Then Value = Period & Value
            SaveDialogForm.DefaultExtensionValue = Value
        End Set
    End Property
End Class
