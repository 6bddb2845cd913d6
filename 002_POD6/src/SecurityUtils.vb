''**
''* Static utility class to provide some basic obfuscation and encryption 
''*
''* @package	Utilities
''*/
Public Class SecurityUtils
    Private Sub New() : End Sub
    Private Shared msKeyEncrypt As String = "CHANGE_ME_ENCRYPTION_KEY"
    ''' <summary>
    ''' Encrypt mode XORs sMessage and returns two hex digits per character. Decrypt mode turns the
    ''' hex pairs back into characters and repeats the same XOR passes, which undoes them because
    ''' XOR is its own inverse. An empty message or an empty key returns an empty string.
    ''' </summary>
    Public Shared Function EncryptXOR(ByVal sMessage As String, ByVal bEncrypt As Boolean) As String
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '' Routine : EncryptXOR()
        '' Input   : String to encrypt or to decrypt
        '' Output  : Results of XOR that is applied to the input 
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim sTemp As String = String.Empty
        Dim sResults As String
        Dim sWork As String = String.Empty
        Dim nStringOffset As Integer
        Dim nKeyOffset As Integer
        Dim nCycle As Integer
        Dim nCycleLength As Integer
        Dim sKey As String = Nothing

        sResults = String.Empty

        If Len(msKeyEncrypt) = 0 Then sKey = sMessage

        If (Len(sMessage) = 0) Or Len(msKeyEncrypt) = 0 Then
            sKey = String.Empty
        Else
            If Not bEncrypt Then
                For nStringOffset = 1 To Len(sMessage) Step 2
                    sWork += ChrW(CInt("&H" & Mid(sMessage, nStringOffset, 2)))
                Next
            Else
                sWork = sMessage
            End If

            ' multiple Key by 2 because input length is idoubled after converting to Hex when mode = 1
            nCycleLength = (Len(msKeyEncrypt) \ (Len(sWork) * 2))
            ' The key slice shrinks as the message grows: a 24-character key and a 3-character
            ' message give 24 \ 6 = 4. Once Len(sWork)*2 exceeds the key length, the slice is
            ' empty and DoXor returns sWork unchanged.
            sWork = DoXor(sWork, Mid(msKeyEncrypt, 1, nCycleLength))

            If nCycleLength > 1 Then
                ' Later passes start at nCycleLength * nCycle, so a slice length of 4 reads key
                ' characters 8-11, 12-15 and 16-19.
                For nCycle = 2 To nCycleLength
                    sWork = DoXor(sWork, Mid(msKeyEncrypt, nCycleLength * nCycle, nCycleLength))
                Next
            End If

            If bEncrypt Then
                For nKeyOffset = 1 To Len(sWork)
                    sTemp = Hex(AscW(Mid(sWork, nKeyOffset, 1)))
                    ' Hex does not pad, hence the leading zero. Codes of 256 or more give more
                    ' than two digits, which decryption cannot split back by pairs.
                    If Len(sTemp) = 1 Then sTemp = "0" + sTemp
                    sResults += sTemp
                Next
            Else
                sResults = sWork
            End If
            sKey = sResults
        End If
        Return sKey
    End Function

    ''' <summary>
    ''' Cycles sKey over sMessage, but after wrapping the first key character is used twice: key
    ''' "AB" gives A, B, A, A, B, A. An empty key returns the message untouched.
    ''' </summary>
    Private Shared Function DoXor(ByVal sMessage As String, ByVal sKey As String) As String
        Dim nStringOffset As Integer
        Dim nKeyOffset As Integer
        Dim sTemp As String
        Dim sKeyOffset As String
        Dim sResult As String = String.Empty

        nKeyOffset = 1
        If Len(sKey) = 0 Then
            Return sMessage
        Else
            For nStringOffset = 1 To Len(sMessage)
                sKeyOffset = Mid(sKey, nKeyOffset, 1)
                If Len(sKeyOffset) = 0 Then
                    nKeyOffset = 1
                    sKeyOffset = Mid(sKey, nKeyOffset, 1)
                Else
                    nKeyOffset += 1
                End If
                sTemp = ChrW(AscW(Mid(sMessage, nStringOffset, 1)) Xor AscW(sKeyOffset))
                sResult += sTemp
            Next
            Return sResult
        End If
    End Function
End Class
