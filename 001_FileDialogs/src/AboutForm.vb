' When the form loads, sets two labels to the device's Windows CE platform and operating system
' version.
Imports Microsoft.WindowsCE.Forms

Public Class AboutForm

	Private Sub AboutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Label1.Text = "Platform: " + SystemSettings.Platform.ToString()

		Label4.Text = System.Environment.OSVersion.ToString()
	End Sub
End Class
