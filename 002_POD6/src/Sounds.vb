' Wraps the native PlaySound function from coredll.dll so that a file path can be played with one
' call. PlaySoundFlags lists the bit values that function accepts, and they can be combined
' because the enum is marked as flags.
Imports System.Runtime.InteropServices
Public Class Sounds

    ''' <summary>
    ''' Returns nonzero on success; Play discards the result.
    ''' </summary>
    <DllImport("coredll.dll")> _
Public Shared Function PlaySound(ByVal szSound As String, _
 ByVal hModule As IntPtr, ByVal flags As Integer) As Integer
    End Function


    <FlagsAttribute()> _
    Private Enum PlaySoundFlags

        SND_SYNC = &H0
        SND_ASYNC = &H1
        SND_NODEFAULT = &H2
        SND_MEMORY = &H4
        SND_LOOP = &H8
        SND_NOSTOP = &H10
        SND_NOWAIT = &H2000
        SND_ALIAS = &H10000
        SND_ALIAS_ID = &H110000
        SND_FILENAME = &H20000
        SND_RESOURCE = 262148

    End Enum

    Public Shared Sub Play(ByVal fileName As String)

        Try
            ' SND_FILENAME: fileName is a file path. Without SND_ASYNC the call
            ' blocks until playback ends. Exceptions are swallowed.
            PlaySound(fileName, IntPtr.Zero, PlaySoundFlags.SND_FILENAME)
        Catch ex As Exception

        End Try

    End Sub
End Class
