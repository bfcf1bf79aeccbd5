''' <summary>
''' Shows a dialog as its caller does, and does the steps a user would in it, one a timer tick.
''' A step that opens a message box or the About box returns when a later step closes it.
''' </summary>
Module Drive
    Public ReadOnly Property OpenForm() As OpenDialogForm
        Get
            Return FileDialogs.My.MyProject.Forms.OpenDialogForm
        End Get
    End Property

    Public ReadOnly Property SaveForm() As SaveDialogForm
        Get
            Return FileDialogs.My.MyProject.Forms.SaveDialogForm
        End Get
    End Property

    Public Function Names(ByVal List As ListView) As String()
        Return List.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text).ToArray()
    End Function

    Public Sub Pick(ByVal List As ListView, ByVal Name As String)
        List.SelectedItems.Clear()
        List.Items.Cast(Of ListViewItem).First(Function(Item) Item.Text = Name).Selected = True
    End Sub

    ''' <summary>A tap on the named item: the list activates on one click.</summary>
    Public Sub Activate(ByVal List As ListView, ByVal Name As String)
        Pick(List, Name)
        Raise(List, "OnItemActivate", EventArgs.Empty)
    End Sub

    ''' <summary>Raises an event that only the control itself raises, such as a click or a popup.</summary>
    Public Sub Raise(ByVal Target As Object, ByVal OnEvent As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod(OnEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, {Args})
    End Sub

    ''' <summary>Lets the dialog's timer give each listed file its icon, the next step waiting.</summary>
    Public Sub WaitForIcons(ByVal Icons As Timer)
        Dim Until As Date = Now.AddSeconds(5)
        Ticker.Stop()
        Do While Icons.Enabled And Now < Until
            Application.DoEvents()
        Loop
        Ticker.Start()
    End Sub

    Private Pending As Queue(Of Action)
    Private Failure As Exception
    Private Ticker As Timer
    Private Waited As Boolean

    Public Sub Run(ByVal Show As Action, ByVal ParamArray Steps() As Action)
        Pending = New Queue(Of Action)(Steps)
        Failure = Nothing
        Waited = False
        NextStep()
        Show()
        Ticker.Dispose()
        ' A hidden dialog keeps its listing, whose folder goes with the test: no icon is looked for.
        OpenForm.Timer1.Enabled = False
        SaveForm.Timer1.Enabled = False
        If Failure Is Nothing And Pending.Count > 0 Then Failure = New Exception("The dialog closed with steps left.")
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Sub

    ' Each step has a timer of its own, started before the step runs: a timer does not tick again
    ' while its own Tick runs, and a step that shows a message box runs until a later step answers.
    Private Sub NextStep()
        Ticker = New Timer With {.Interval = 20}
        AddHandler Ticker.Tick, AddressOf DoStep
        Ticker.Start()
    End Sub

    Private Sub DoStep(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, Timer).Dispose()
        If Pending.Count = 0 And Not Waited Then
            ' A timer that fell due while the last step ran ticks before the dialog sees its result.
            Waited = True
            NextStep()
            Exit Sub
        ElseIf Pending.Count = 0 Then
            If Failure Is Nothing Then Failure = New Exception("The dialog is still showing after the last step.")
            CloseAll()
            Exit Sub
        End If
        Dim [Step] As Action = Pending.Dequeue()
        NextStep()
        Try
            [Step]()
        Catch ex As Exception
            If Failure Is Nothing Then Failure = ex
            Pending.Clear()
            CloseAll()
        End Try
    End Sub

    Private Sub CloseAll()
        For Each Shown As Form In Application.OpenForms.Cast(Of Form).ToArray()
            Shown.DialogResult = DialogResult.Cancel
        Next
    End Sub

    ''' <summary>The top message box or About box, answered with Result.</summary>
    Public Function Answer(ByVal Result As DialogResult) As Action
        Return Sub() Application.OpenForms(Application.OpenForms.Count - 1).DialogResult = Result
    End Function
End Module

''' <summary>A test with a folder of its own, by its device path: a.wav, b.mp3, c.txt and a subfolder Sub.</summary>
Public MustInherit Class FolderTest
    Implements IDisposable

    Protected ReadOnly Folder As String = "\tmp\" & Guid.NewGuid().ToString("N")

    Public Sub New()
        Directory.CreateDirectory(Folder & "\Sub")
        For Each Name As String In {"a.wav", "b.mp3", "c.txt"}
            File.WriteAllText(Folder & "\" & Name, Name)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class
