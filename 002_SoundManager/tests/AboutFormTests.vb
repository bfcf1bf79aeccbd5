''' <summary>
''' Shows the Sound Manager About box and checks its name, the stubbed WinCEGeneric platform and the
''' running OS version.
''' </summary>
Public Class AboutFormTests
    <Fact>
    Public Sub StartShowsTheNameThePlatformAndTheOSVersion()
        Using About As New Sound_Manager.AboutForm
            About.Show()
            Assert.Equal("Sound Manager v1.5", About.Label3.Text)
            Assert.Equal("Platform: WinCEGeneric", About.Label1.Text)
            Assert.Equal(Environment.OSVersion.ToString(), About.Label4.Text)
        End Using
    End Sub
End Class
