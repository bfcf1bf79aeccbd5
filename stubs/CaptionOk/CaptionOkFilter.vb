' Stand-in for the Pocket PC's caption ok button: a form whose MinimizeBox is False shows ok in
' its caption there, and ok closes it with DialogResult.OK. Mono draws no such button, so F12
' does it: the form that receives the key is closed with DialogResult.OK.
Public Class CaptionOkFilter
    Implements IMessageFilter

    Private Const WM_KEYDOWN As Integer = &H100

    Public Shared Sub Install()
        Application.AddMessageFilter(New CaptionOkFilter)
    End Sub

    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If m.Msg <> WM_KEYDOWN OrElse m.WParam.ToInt32() <> Keys.F12 Then Return False
        ' Without a window manager Form.ActiveForm is Nothing, so the form comes from the window.
        Dim Target As Control = Control.FromHandle(m.HWnd)
        If Target Is Nothing Then Return False
        Target.FindForm().DialogResult = DialogResult.OK
        Return True
    End Function
End Class
