' Exposes device-level switches for the handheld: dock state and GPS, phone and WiFi power go
' through the Datalogic Device API. ActiveSync, Bluetooth, camera and email policy are set by
' building WAP provisioning XML as text, parsing it into an XmlDocument and passing it to
' PushConfig, which submits it to the Windows Mobile ConfigurationManager. UKRegionalSettings
' writes locale and timezone values into the registry and can warm-reset the device so they apply.
' Most failures are swallowed rather than reported to callers.
Imports System.Text.RegularExpressions

Imports System.Runtime.InteropServices
Imports Microsoft.WindowsMobile.Configuration
Imports Microsoft.Win32
Imports Datalogic.API

Public Class DeviceConfiguration

    Public Shared ReadOnly Property isDocked() As Boolean
        Get
            Try
                ' Any exception from the device query is reported as not docked, so AutoSync's
                ' proxy selection treats a failed query as undocked.
                Return Device.GetIsInCradle
            Catch ex As Exception
                Return false
            End Try
        End Get
    End Property

    Public Shared WriteOnly Property GPS() As Boolean
        Set(ByVal Value As Boolean)
            ' Errors from the device call are ignored, so setting this property never throws; the
            ' same holds for Phone and WIFI.
            On Error Resume Next
            Device.SetGPSPowerState( Value )
        End Set
    End Property

    Public Shared WriteOnly Property Phone() As Boolean
        Set(ByVal Value As Boolean)
            On Error Resume Next
            Device.SetPhonePowerState( Value )
        End Set
    End Property

    Public Shared WriteOnly Property WIFI() As Boolean
        Set(ByVal Value As Boolean)
            On Error Resume Next
            
            Device.SetWiFiPowerState( Value )
        End Set
    End Property

    Public Shared WriteOnly Property ActiveSync() As Boolean
        Set(ByVal Value As Boolean)
            Dim x As New Xml.xmlDocument
            Dim s As New Text.StringBuilder
            s.AppendLine("<!-- DenyRAPI.xml !-->")
            s.AppendLine("<wap-provisioningdoc>")
            s.AppendLine("<characteristic type=" & Chr(34) + "SecurityPolicy" + Chr(34) + ">")

            ' True writes 1 and False writes 0 for this SecurityPolicy parm.
            s.AppendLine("<parm name=" & Chr(34) + "4097" + Chr(34) + "  value=" & Chr(34) & IIf( Value, "1", "0") & Chr(34) & "/>")

            s.AppendLine("</characteristic>")
            s.AppendLine("</wap-provisioningdoc>")
            ' The document is built as text and parsed here before PushConfig sends it.
            x.LoadXml(s.ToString)
            PushConfig(x)
        End Set
    End Property

    Public Shared WriteOnly Property Bluetooth() As Boolean
        Set(ByVal Value As Boolean)
            Dim x As New Xml.xmlDocument
            Dim s As New Text.StringBuilder
            s.AppendLine("<wap-provisioningdoc>")
            s.AppendLine("<characteristic type=" & Chr(34) + "NetworkPolicy" + Chr(34) + ">")   'write 2 wap registry
            s.AppendLine("<characteristic type=" & Chr(34) + "Bluetooth" + Chr(34) + ">")   'bluetooth group
            s.AppendLine("<characteristic type=" & Chr(34) + "Settings" + Chr(34) + ">")   'settings group
            ' The parm is a Disabled flag, so the value is inverted: True writes 0 and False
            ' writes 1.
            s.AppendLine("<parm name=" & Chr(34) + "Disabled" + Chr(34) + "  value=" & Chr(34) & IIf( Not Value, "1", "0") & Chr(34) & "/>")

            s.AppendLine("</characteristic>")
            s.AppendLine("</characteristic>")
            s.AppendLine("</characteristic>")
            s.AppendLine("</wap-provisioningdoc>")
            x.LoadXml(s.ToString)
            PushConfig(x)

        End Set
    End Property

    Public Shared WriteOnly Property Camera() As Boolean
        Set(ByVal Value As Boolean)
            Dim x As New Xml.xmlDocument
            Dim s As New Text.StringBuilder
            s.AppendLine("<wap-provisioningdoc>")
            s.AppendLine("<characteristic type=" & Chr(34) + "Camera" + Chr(34) + ">")   'camera group
            ' Inverted like Bluetooth, but disabling writes -1 rather than 1: True gives 0, False
            ' gives -1.
            s.AppendLine("<parm name=" & Chr(34) + "Disabled" + Chr(34) + "  value=" & Chr(34) & IIf( Value, "0", "-1") & Chr(34) & "/>")
            s.AppendLine("</characteristic>")
            s.AppendLine("</wap-provisioningdoc>")
            x.LoadXml(s.ToString)
            PushConfig(x)

        End Set
    End Property

    Public Shared WriteOnly Property Email() As Boolean
        Set(ByVal Value As Boolean)
            Dim x As New Xml.xmlDocument
            Dim s As New Text.StringBuilder
            s.AppendLine("<wap-provisioningdoc>")
            s.AppendLine("<characteristic type=" & Chr(34) + "SecurityPolicy" + Chr(34) + ">")



            ' Same pattern as ActiveSync: True writes 1, False writes 0.
            s.AppendLine("<parm name=" & Chr(34) + "4148" + Chr(34) + "  value=" & Chr(34) & IIf( Value, "1", "0") & Chr(34) & "/>")


            s.AppendLine("</characteristic>")
            s.AppendLine("</wap-provisioningdoc>")
            x.LoadXml(s.ToString)
            PushConfig(x)

        End Set
    End Property

    ' Binary data for timezone info
    Private Shared ReadOnly Property TimeZoneInformation() As Byte()
        Get
            ' UK (GMT/BST)
            Dim data As String
            data = "AAAAAEcATQBUAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAoAAAAFAAIAAAAAAAAAAAAAAEIAcgBpAHQAaQBzAGgAIABTAHUAbQBtAGUAcgAgAFQAaQBtAGUAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAMAAAAFAAEAAAAAAAAAxP///w=="

            ' The Base64 text is decoded into the raw byte array that is stored as the registry
            ' value.
            Return Convert.FromBase64String( data )
        End Get
    End Property

    ' Reconfigure this device's Regional Settings to be the same as That of the UK,
    ' if it isnt already. Needs a reboot to take effect.
    Public Shared Sub UKRegionalSettings( Optional ByVal Reset As Boolean = true )
        Dim regKey As RegistryKey
        ' One outer Try covers every write, so if OpenSubKey returns Nothing for a missing key,
        ' the next SetValue throws and the remaining writes and the reset are skipped without
        ' notice.
        Try
            regKey = Registry.LocalMachine
            regKey = regKey.OpenSubKey( "nls", true )
            regKey.SetValue( "DefaultOCP", 850, RegistryValueKind.DWord )
            regKey.SetValue( "DefaultACP", 1252, RegistryValueKind.DWord )
            regKey.SetValue( "DefaultLCID", 2057, RegistryValueKind.DWord )
            regKey.SetValue( "LangCodeID", 0, RegistryValueKind.DWord )
            regKey.SetValue( "SystemLCID", 2057, RegistryValueKind.DWord )
            regKey.SetValue( "LegacyLocaleMode", 1, RegistryValueKind.DWord )
            ' regKey is reused, so overrides is opened beneath nls, not beneath LocalMachine.
            regKey = regKey.OpenSubKey( "overrides", true )
            regKey.SetValue( "LCID", 2057, RegistryValueKind.DWord )

            ' Set the timezone information.
            ' Note that in CE the key name is case sensitive
            Try
                Dim timezoneKey As RegistryKey
                timezoneKey = Registry.LocalMachine.OpenSubKey( "TIME", true )
                timezoneKey.SetValue( "TimeZoneInformation", TimeZoneInformation )
            Catch ex As Exception
            End Try

            ' Reset defaults to True; passing False stores the values but leaves them unapplied
            ' until the next reboot.
            If Reset Then
                Device.Reset( Device.BootType.Warm )
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Sub PushConfig(ByVal Config As Xml.XmlDocument)
        ' Failures from ProcessConfiguration are ignored, so a rejected provisioning document
        ' leaves the setting unchanged with no error to the caller.
        On Error Resume Next
        ConfigurationManager.ProcessConfiguration(Config, true)
    End Sub

End Class
