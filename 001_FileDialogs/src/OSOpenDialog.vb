Imports System.ComponentModel
Public Class OSOpenDialog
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


    <DefaultValue("Open File")> _
    Public Property Title() As String
        Get
            Title = OpenDialogForm.Text
        End Get
        Set(ByVal Value As String)
            OpenDialogForm.Text = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            FileName = OpenDialogForm.FileNameValue
        End Get
        Set(ByVal Value As String)
            OpenDialogForm.FileNameValue = Value
            '	if the fileName contains a path, set current directory
            Dim s As String = IO.Path.GetDirectoryName(Value)
            If s <> "" Then CurrentFolder = s.Replace("/", "\")
        End Set
    End Property

    <DefaultValue("All files|*.*")> _
    Public Property Filter() As String
        Get
            Filter = OpenDialogForm.FilterValue
        End Get
        Set(ByVal Value As String)
            OpenDialogForm.FilterValue = Value
            OpenDialogForm.RefreshFilterComboBox()
        End Set
    End Property

    <DefaultValue(0)> _
    Public Property FilterIndex() As Integer
        Get
            FilterIndex = OpenDialogForm.FilterComboBox.SelectedIndex
        End Get
        Set(ByVal Value As Integer)
            If Value > OpenDialogForm.FilterComboBox.Items.Count - 1 And Value >= 0 Then
            Else
                OpenDialogForm.FilterComboBox.SelectedIndex = Value
                OpenDialogForm.RefreshItems()
            End If
        End Set
    End Property

    <DefaultValue("\")> _
    Public Property CurrentFolder() As String
        Get
            Return OpenDialogForm.CurrentFolderValue
        End Get
        Set(ByVal Value As String)
            OpenDialogForm.CurrentFolderValue = Value
            OpenDialogForm.RefreshItems()
        End Set
    End Property
    '========Open======
    <DefaultValue("True")> _
    Public Property ConfirmDelete() As Boolean
        Get
            Return OpenDialogForm.ConfirmDeleteValue
        End Get
        Set(ByVal Value As Boolean)
            OpenDialogForm.ConfirmDeleteValue = Value
        End Set
    End Property


    Public ReadOnly Property DialogResult() As System.Windows.Forms.DialogResult
        Get
            Return OpenDialogForm.DialogResult
        End Get
    End Property

    Public Sub Show()
        OpenDialogForm.ShowDialog()
    End Sub
End Class
