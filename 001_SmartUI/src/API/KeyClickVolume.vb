Namespace API
''' <summary>
''' Key click levels. CEAudio indexes its registry values by these numbers, so they stay 0, 1, 2.
''' </summary>
Enum KeyClickVolume
    Off = 0
    Soft = 1
    Loud = 2
End Enum
End Namespace
