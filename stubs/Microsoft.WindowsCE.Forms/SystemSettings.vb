' Stand-in for the device's own Microsoft.WindowsCE.Forms assembly, which no registry serves:
' only what the About boxes call. This machine is no Pocket PC, so it reports WinCEGeneric.

Public Enum WinCEPlatform
    WinCEGeneric
End Enum

Public Class SystemSettings
    Public Shared ReadOnly Property Platform() As WinCEPlatform
        Get
            Return WinCEPlatform.WinCEGeneric
        End Get
    End Property
End Class
