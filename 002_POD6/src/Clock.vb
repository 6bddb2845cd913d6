' Sets and reads the device clock as DateTime tick counts. SetTime applies regional settings,
' writes a fixed time zone blob to the registry, and then sets the date and the time of day.
' GetTime returns local time in ticks, cut to whole seconds, which is the same unit SetTime takes.
Imports Microsoft

Public Class Clock
    Private Shared ReadOnly Property TimeZoneInformation() As Byte()
        Get
            Dim Base64String As String = "AAAAAEcATQBUAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAoAAAAFAAIAAAAAAAAAAAAAAEIAcgBpAHQAaQBzAGgAIABTAHUAbQBtAGUAcgAgAFQAaQBtAGUAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAMAAAAFAAEAAAAAAAAAxP///w=="
            Return Convert.FromBase64String(Base64String)
        End Get
    End Property
    Public Shared Sub SetTime(ByVal Time As Long)
        DeviceConfiguration.UKRegionalSettings(False)

        Dim dtObj As New DateTime(Time)
        Try
            ' Any failure here is swallowed, including OpenSubKey returning Nothing when TIME is
            ' absent, so the clock is still set below.
            Dim clockReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("TIME", True)
            clockReg.SetValue("TimeZoneInformation", Clock.TimeZoneInformation)
            clockReg.Close()
        Catch ex As Exception

        End Try

        ' Where the platform refuses to set the clock (as Mono does), the clock stays as it is.
        Try
            DateAndTime.Today = dtObj
            DateAndTime.TimeOfDay = dtObj
        Catch ex As PlatformNotSupportedException
        End Try
    End Sub
    Public Shared Function GetTime() As Long
        Dim dtObj As New DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, Date.Now.Hour, Date.Now.Minute, Date.Now.Second, DateTimeKind.Local)
        Return dtObj.Ticks
    End Function

End Class
