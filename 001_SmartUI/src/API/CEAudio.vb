' Reads and writes the key-click volume, which is kept as a DWORD named Key under the current
' user's volume registry key. After each write it asks the audio driver to reload its settings
' from the registry.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Namespace API
Class CEAudio

    '// Force the audio driver to update it's values from the registry.
    <DllImport("coredll.dll")> Public Shared Sub AudioUpdateFromRegistry()
    End Sub

    Private Shared ReadOnly KeyVolRegKey As String = "HKEY_CURRENT_USER\ControlPanel\Volume"
    Public Shared Property KeyClickVolume() As SmartUI.API.KeyClickVolume
        Get
            ' When the value is absent, the default &H10002 is used, and it maps to Loud just as
            ' any value other than 0 or 1 does.
            Dim uVal As UInteger = CType(Registry.GetValue(KeyVolRegKey, "Key", CUInt(&H10002)), UInteger)
            Select Case uVal
                Case 0
                    Return SmartUI.API.KeyClickVolume.Off
                Case 1
                    Return SmartUI.API.KeyClickVolume.Soft
                Case Else
                    Return SmartUI.API.KeyClickVolume.Loud
            End Select
        End Get
        Set(ByVal Value As SmartUI.API.KeyClickVolume)
            ' The enum's numeric value indexes this array, so Off, Soft and Loud must be 0, 1 and
            ' 2 in that order.
            Dim V As UInteger() = {0, 1, &H10002}
            Registry.SetValue(KeyVolRegKey, "Key", V(Value), RegistryValueKind.DWord)
            AudioUpdateFromRegistry()
        End Set
    End Property

End Class
End Namespace
