' Shows the Windows CE device platform and operating system version in the About form's labels
' when it loads.
Imports Microsoft.WindowsCE.Forms
Public Class AboutForm

    Private Sub AboutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Label1.Text = "Platform: " + SystemSettings.Platform.ToString
        Me.Label4.Text = System.Environment.OSVersion.ToString
    End Sub
End Class
