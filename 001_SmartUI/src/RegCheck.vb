' Checks and stores a product key kept in a fixed file at the root of the file system. Validate
' turns the device ID into a serialized form through PersonalEncryption and checks it against the
' file's ASCII text with VerifyProductKey. SaveKey writes the key that Validate later reads. Both
' return False instead of throwing on any error.
Imports System.IO
Imports SmartUI.Security

Class RegCheck

    Private Shared KeyFile As String = "\KeyboardSerial.pkey"

    Shared Function Validate() As Boolean
        Try
            Dim DeviceMac As String
            Dim Enc As New PersonalEncryption
            DeviceMac = DeviceID.GetDeviceID
            DeviceMac = Enc.SerializeMac(DeviceMac)
            If File.Exists(KeyFile) Then
                Dim KeyBuffer() As Byte
                Dim myFile As FileStream = File.OpenRead(KeyFile)
                ReDim KeyBuffer(myFile.Length - 1)
                myFile.Read(KeyBuffer, 0, KeyBuffer.Length)
                myFile.Close()
                ' A missing file, an unreadable file or any exception all give False.
                Dim Key As String = System.Text.Encoding.ASCII.GetString(KeyBuffer, 0, KeyBuffer.Length)
                Return Enc.VerifyProductKey(DeviceMac, Key)
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    Shared Function SaveKey(ByVal Key As String) As Boolean
        Try
            If File.Exists(KeyFile) Then
                ' The file is deleted first because OpenWrite on an existing file overwrites from
                ' the start without truncating, so a shorter key would leave old trailing bytes.
                File.Delete(KeyFile)
            End If
            Dim myFile As FileStream = File.OpenWrite(KeyFile)
            Dim KeyBuffer() As Byte = System.Text.Encoding.ASCII.GetBytes(Key)
            myFile.Write(KeyBuffer, 0, KeyBuffer.Length)
            myFile.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
