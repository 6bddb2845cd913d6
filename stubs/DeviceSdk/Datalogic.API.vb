' Stand-in for the Datalogic handheld SDK (Datalogic.API): the device's cradle, radios and
' reboot. Off the device there is no cradle and nothing to power or reboot.
Namespace Datalogic.API
    Public Class Device
        Public Enum BootType
            Warm
        End Enum

        Public Shared Function GetIsInCradle() As Boolean
            Return False
        End Function

        Public Shared Sub SetGPSPowerState(ByVal State As Boolean)
        End Sub

        Public Shared Sub SetPhonePowerState(ByVal State As Boolean)
        End Sub

        Public Shared Sub SetWiFiPowerState(ByVal State As Boolean)
        End Sub

        Public Shared Sub Reset(ByVal Boot As BootType)
        End Sub
    End Class
End Namespace
