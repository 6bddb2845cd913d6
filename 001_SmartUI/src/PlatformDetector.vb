''' <summary>
''' Tells a Windows CE device apart from any other platform the library runs on.
''' </summary>
Friend Class PlatformDetector
    Public Enum Platform
        WindowsCE
        Other
    End Enum

    Public Shared Function GetPlatform() As Platform
        If Environment.OSVersion.Platform = PlatformID.WinCE Then Return Platform.WindowsCE
        Return Platform.Other
    End Function
End Class
