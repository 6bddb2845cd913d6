' Builds a short colon-separated hexadecimal text that identifies the device. GetDeviceID first
' requests a 20-byte application-specific ID through GetDeviceUniqueID. If that throws, it falls
' back to the HAL device ID ioctl through KernelIoControl. If both fail, it returns an empty
' string. The raw bytes are folded into six bytes, and each is written in unpadded hex.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace Security

Friend Class DeviceID
    Private Shared METHOD_BUFFERED As Integer
    Private Shared FILE_ANY_ACCESS As Integer
    Private Const ERROR_NOT_SUPPORTED As Integer = 50
    Private Const ERROR_INSUFFICIENT_BUFFER As Integer = 122

    Public Declare Function KernelIoControl Lib "CoreDll.dll" (ByVal dwIoControlCode As Integer, ByVal lpInBuf As IntPtr, ByVal nInBufSize As Integer, ByVal lpOutBuf() As Byte, ByVal nOutBufSize As Integer, ByRef lpBytesReturned As Integer) As Boolean

    <DllImport("coredll.dll", EntryPoint:="GetDeviceUniqueID")> _
    Private Shared Function GetDeviceUniqueID(<[In](), Out()> ByVal appdata As Byte(), ByVal cbApplictionData As Integer, ByVal dwDeviceIDVersion As Integer, <[In](), Out()> ByVal deviceIDOuput As Byte(), ByRef pcbDeviceIDOutput As UInteger) As Integer
    End Function

    Private Shared FILE_DEVICE_HAL As Integer = 257
    Private Shared IOCTL_HAL_GET_DEVICEID As Integer = ((65536 * FILE_DEVICE_HAL) Or (16384 * FILE_ANY_ACCESS)) Or 84 Or METHOD_BUFFERED

    Public Shared Function GetDeviceID() As String
        Dim Sum, Value As Integer
        Dim RawID As Byte()
        Dim Result As String
        Dim Mac As Byte()
        Dim Index As Integer

        Try
            ' A throw here, for example from a missing entry point or a character above 255 making
            ' CByte overflow, sends control to the ioctl route.
            RawID = WMGetDeviceID("SmartUICore")
        Catch ex As Exception
            Try
                RawID = CEGetDeviceID()
            Catch ex2 As Exception
                Return String.Empty
            End Try
        End Try

        ' CEGetDeviceID returns Nothing when the ioctl reports it is not supported.
        If RawID Is Nothing Then
            Return String.Empty
        End If

        Mac = New Byte(5) {}
        Index = 0
        ' Only nonzero bytes advance the output slot, which cycles 0 to 5, so longer input adds
        ' onto earlier slots.
        For Counter As Integer = 0 To RawID.Length - 1
            If RawID(Counter) <> 0 Then
                Sum = Mac(Index)
                Value = RawID(Index)
                Sum = Sum + Value
                ' A zero sum becomes 77, and a sum of 200 + 100 = 300 wraps to 46.
                If Sum = 0 Then Sum = 77
                If Sum > 254 Then Sum = Sum - 254
                Mac(Index) = CByte(Sum)
                Index = Index + 1
                If Index = 6 Then Index = 0
            End If
        Next

        Result = String.Empty
        For Counter As Integer = 0 To Mac.Length - 1
            ' Hex adds no leading zero, so the bytes 10 and 171 give "A:AB:" before the final
            ' colon is trimmed.
            Result = Result & Hex(Mac(Counter)) & ":"
        Next
        If Len(Result) > 0 Then Result = Mid(Result, 1, Len(Result) - 1)
        Return Result
    End Function

    Private Shared Function WMGetDeviceID(ByVal AppString As String) As Byte()
        Dim AppData(AppString.Length - 1) As Byte
        Dim AppDataSize As Integer
        Dim DeviceOutput As Byte()
        Dim OutputSize As UInteger

        For Counter As Integer = 0 To AppString.Length - 1
            AppData(Counter) = CByte(AscW(AppString(Counter)))
        Next

        AppDataSize = AppData.Length
        DeviceOutput = New Byte(19) {}
        OutputSize = 20
        ' The return value is not checked; the 20-byte buffer is returned with whatever the call
        ' wrote into it.
        GetDeviceUniqueID(AppData, AppDataSize, 1, DeviceOutput, OutputSize)
        Return DeviceOutput
    End Function

    Private Shared Function CEGetDeviceID() As Byte()
        Dim Done As Boolean
        Dim BytesReturned, PlatformIDOffset, PlatformIDSize, PresetIDOffset, PresetIDSize, BufferSize As Integer
        Dim OutputBuffer(19) As Byte

        Done = False
        BufferSize = OutputBuffer.Length
        ' The buffer's first four bytes carry its size into the ioctl call.
        BitConverter.GetBytes(BufferSize).CopyTo(OutputBuffer, 0)
        BytesReturned = 0

        While Not Done
            If KernelIoControl(IOCTL_HAL_GET_DEVICEID, IntPtr.Zero, 0, OutputBuffer, BufferSize, BytesReturned) Then
                Done = True
            Else
                Dim ErrorNum As Integer = Marshal.GetLastWin32Error()
                Select Case ErrorNum
                    Case ERROR_NOT_SUPPORTED
                        Return Nothing
                    Case ERROR_INSUFFICIENT_BUFFER
                        ' The required size is read back from the header. The new array holds
                        ' BufferSize + 1 bytes because VB bounds are inclusive. The size is
                        ' written back into its header, and the loop retries.
                        BufferSize = BitConverter.ToInt32(OutputBuffer, 0)
                        OutputBuffer = New Byte(BufferSize) {}
                        BitConverter.GetBytes(BufferSize).CopyTo(OutputBuffer, 0)
                    Case Else
                        ' Any other error throws, and GetDeviceID catches it and returns an empty
                        ' string.
                        Throw New Win32Exception(ErrorNum, "Unexpected  Error")
                End Select
            End If
        End While

        PresetIDOffset = BitConverter.ToInt32(OutputBuffer, 4)
        PresetIDSize = BitConverter.ToInt32(OutputBuffer, 8)
        PlatformIDOffset = BitConverter.ToInt32(OutputBuffer, 12)
        PlatformIDSize = BitConverter.ToInt32(OutputBuffer, 16)
        Return OutputBuffer
    End Function

End Class
End Namespace
