' Stand-in for the Compact Framework's Microsoft.WindowsCE.Forms: the screen's rotation setting.
' A desktop screen does not turn; the setting is kept so that it reads back as set.
Namespace Microsoft.WindowsCE.Forms
    Public Enum ScreenOrientation
        Angle0 = 0
        Angle180 = 180
    End Enum

    Public Class SystemSettings
        Public Shared Property ScreenOrientation As ScreenOrientation = ScreenOrientation.Angle0
    End Class
End Namespace
