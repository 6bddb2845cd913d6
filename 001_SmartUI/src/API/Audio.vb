' Wraps the device's native sound-playing call and reads manifest resources from the running
' assembly into byte arrays. Play passes the file name straight to the native call and returns
' that call's result.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Media
Imports System.IO

Namespace API
Class Audio


    <DllImport("coredll")> _
    Private Shared Function PlaySound(ByVal szSound As String, ByVal hModule As IntPtr, ByVal flags As Integer) As Integer
    End Function

    <DllImport("coredll")> _
    Private Shared Function PlaySound(ByVal szSound As Byte(), ByVal hMod As IntPtr, ByVal flags As Integer) As Integer
    End Function

    Public Shared Function Play(ByVal Filename As String) As Integer
        Return PlaySound(Filename, 0, 1)
    End Function

    Public Shared Function PlayResourceStream(ByVal ResourceName As String) As Integer

    End Function

    Public Shared Function GetEmbeddedResource(ByVal FullResourceName As String) As Byte()
        Dim stream As Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(FullResourceName)
        ' The buffer is sized from the stream's length and filled by one Read call. An unknown
        ' resource name gives a null stream, so the length lookup throws.
        Dim data() As Byte = New Byte(CInt(stream.Length) - 1) {}
        stream.Read(data, 0, data.Length)
        stream.Close()
        Return data
    End Function
End Class
End Namespace
