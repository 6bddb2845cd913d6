Namespace Security
Friend Class PersonalEncryption

    ''' <summary>
    ''' Reads ProductID as a serialized MAC (see SerializeMac), sums its hex bytes, then sums the
    ''' decimal digits of that total and returns the result as at least two digits. Example: a
    ''' ProductID that deserializes to "0A:0B" gives 10+11=21, then 2+1=3, returned as "03".
    ''' </summary>
    Public Function GetHexTotal(ByVal ProductID As String) As String
        Dim lngHexTotal As Integer
        Dim strMac As String
        strMac = DeSerializeMac(ProductID)

        Dim SubTotal As Long
        For Each HexVal As String In strMac.Split(":")
            SubTotal += Val("&H" & HexVal)
        Next
        For Each ch As Char In SubTotal.ToString
            lngHexTotal += Integer.Parse(ch)
        Next
        Return lngHexTotal.ToString("00")
    End Function

    ''' <summary>
    ''' Reverses GenerateProductKey: each hyphen-separated group of four hex digits becomes two
    ''' characters, rebuilding the Base64 text, which is decrypted with the hyphen-free ProductID as
    ''' password and compared with GetHexTotal. A key that does not decode gives an empty or
    ''' different string and so False.
    ''' </summary>
    Public Function VerifyProductKey(ByVal ProductID As String, ByVal ProductKey As String) As Boolean
        Dim mEnc As New PersonalEncryption
        Dim strHexTotal As String
        Dim strDecrypt As String
        Dim strHex1 As String
        Dim strHex2 As String
        Dim strHexKEY As String = String.Empty
        Dim strHexKEY2 As String = ""
        Dim strctrlClick As String = ""
        For Each strVal As String In ProductKey.Split("-")
            ' Mid(strVal, 3, 4) takes the rest of the group from its third character, so a
            ' four-digit group "4D54" yields Chr(&H4D) and Chr(&H54).
            strHex1 = Mid(strVal, 1, 2)
            strHex2 = Mid(strVal, 3, 4)
            strHexKEY = strHexKEY & Chr(Val("&H" & strHex1)) & Chr(Val("&H" & strHex2))

            strctrlClick = strctrlClick & Val("&H" & strHex1) & "" & Val("&H" & strHex2) & " "
        Next

        strDecrypt = mEnc.Decrypt(strHexKEY, Replace(ProductID, "-", ""))

        strHexTotal = GetHexTotal(ProductID)

        If strDecrypt = strHexTotal Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Encrypts the two-digit GetHexTotal value with the hyphen-free ProductID as password, then
    ''' writes each character of the Base64 result as its hex code with a hyphen after every second
    ''' one, so "QT" becomes "5154-".
    ''' </summary>
    Public Function GenerateProductKey(ByVal ProductID As String) As String

        Dim strHexTotal As String
        Dim strRetVal As String
        Dim mEnc As New PersonalEncryption
        Dim intHypnCnt As Integer

        strHexTotal = mEnc.Encrypt(GetHexTotal(ProductID), Replace(ProductID, "-", ""))
        strRetVal = ""
        intHypnCnt = 1
        ' Base64 characters have codes from 0x2B to 0x7A, so each one yields exactly two hex
        ' digits and every group has four.
        For Each ch As Char In strHexTotal
            strRetVal = strRetVal + Hex(Asc(ch))
            If intHypnCnt = 2 Then
                strRetVal = strRetVal + "-"
                intHypnCnt = 1
            Else
                intHypnCnt += 1
            End If
        Next

        ' Base64 length is a multiple of four, so the character count is even and the string
        ' always ends with a hyphen, which this drops.
        strRetVal = Mid(strRetVal, 1, Len(strRetVal) - 1)

        Return strRetVal

    End Function

    ''' <summary>
    ''' Turns a colon-separated hex MAC into decimal groups: each byte gets a fixed offset picked by
    ''' its position (positions 0 to 7 have one), groups are joined with hyphens and the whole
    ''' string is reversed. Example: "0A:0B" gives 1453 and 1243, joined "1453-1243", returned
    ''' "3421-3541". Any exception returns an empty string.
    ''' </summary>
    Public Function SerializeMac(ByVal Mac As String) As String
        Try
            Mac = UCase(Mac)
            Dim intIndex As Integer
            Dim returnMac As String = String.Empty
            Dim dblVal As Double
            For Each HexVal As String In Mac.Split(":")
                If Len(HexVal) > 0 Then
                    dblVal = Val("&H" & HexVal)
                    Select Case intIndex
                        Case 0
                            dblVal += 1443
                        Case 1
                            dblVal += 1232
                        Case 2
                            dblVal += 1111
                        Case 3
                            dblVal += 1223
                        Case 4
                            dblVal += 1022
                        Case 5
                            dblVal += 1209
                        Case 6
                            dblVal += 1132
                        Case 7
                            dblVal += 1213
                    End Select
                    ' Every offset is at least 1022, so each group has four digits and the "00"
                    ' format never pads.
                    returnMac += dblVal.ToString("00") & "-"
                End If
                ' The index advances even for empty segments, so offsets stay tied to segment
                ' position; DeSerializeMac counts the same way.
                intIndex += 1
            Next
            returnMac = StrReverse(Mid(returnMac, 1, Len(returnMac) - 1))
            Return returnMac
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Inverse of SerializeMac: reverses the string back, subtracts the same positional offsets and
    ''' writes each value as two-digit uppercase hex joined by colons, so "3421-3541" returns
    ''' "0A:0B". A non-numeric group makes Integer.Parse throw, and the caller gets an empty string.
    ''' </summary>
    Public Function DeSerializeMac(ByVal SerialMac As String) As String
        Try
            Dim intIndex As Integer
            Dim returnMac As String = String.Empty
            Dim retVal As Integer
            Dim hexVal As String
            SerialMac = StrReverse(SerialMac)
            For Each secVal As String In SerialMac.Split("-")
                If Len(secVal) > 0 And secVal <> "-" Then
                    retVal = Integer.Parse(secVal)
                    Select Case intIndex
                        Case 0
                            retVal -= 1443
                        Case 1
                            retVal -= 1232
                        Case 2
                            retVal -= 1111
                        Case 3
                            retVal -= 1223
                        Case 4
                            retVal -= 1022
                        Case 5
                            retVal -= 1209
                        Case 6
                            retVal -= 1132
                        Case 7
                            retVal -= 1213
                    End Select
                    hexVal = Hex(retVal).ToString
                    ' Hex drops leading zeros, so values below 16 are padded to keep two digits
                    ' per byte.
                    If Len(hexVal) = 1 Then
                        returnMac += "0" + hexVal + ":"
                    Else
                        returnMac += hexVal + ":"
                    End If
                End If
                intIndex += 1
            Next
            returnMac = Mid(returnMac, 1, Len(returnMac) - 1)
            Return returnMac
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Public Function Encrypt(ByVal Tx As String, ByVal Password As String, Optional ByVal SpiltStr As Integer = 0) As String
        Tx = BaseEncrypt(Tx, Password)
        Return Tx
    End Function

    Public Function Decrypt(ByVal Tx As String, ByVal Password As String, Optional ByVal SpiltStr As Integer = 0) As String
        Tx = BaseDecrypt(Tx, Password)
        Return Tx
    End Function


#Region "Encrypt with Password"

    Private Function EncryptString(ByVal texti As String, ByVal salasana As String) As String
        Dim a, char_a, positio, char_i, ar0 As Long
        Dim enc As String
        ar0 = 0
        EncryptString = ""
        On Error Resume Next
        For a = 1 To Len(salasana)
            char_a = Asc(Mid(salasana, a, 1))
            ar0 = ar0 + char_a
        Next
        ar0 = Int((ar0 * 0.1) / (Len(salasana)))
        salasana = CStr(ar0)
        positio = 0
        For char_i = 1 To Len(texti)
            char_a = Asc(Mid(texti, char_i, 1))
            positio = positio + 1
            If positio = 6 Then
                positio = 0
            End If
            ar0 = 0
            If positio = 0 Then
                ar0 = char_a - (salasana - 2)
            End If
            If positio = 1 Then

                ar0 = char_a + (salasana - 5)
            End If
            If positio = 2 Then
                ar0 = char_a - (salasana - 4)
            End If
            If positio = 3 Then
                ar0 = char_a + (salasana - 2)
            End If
            If positio = 4 Then
                ar0 = char_a - (salasana - 3)
            End If
            If positio = 5 Then
                ar0 = char_a + (salasana - 5)
            End If
            ar0 = ar0 + positio
            EncryptString = EncryptString & Chr(ar0)
        Next
    End Function

    Private Function DecryptString(ByVal texti As String, ByVal salasana As String) As String
        Dim a, char_a, positio, char_i, ar0 As Long
        Dim enc As String
        ar0 = 0
        DecryptString = ""
        On Error Resume Next
        For a = 1 To Len(salasana)
            char_a = Asc(Mid(salasana, a, 1))
            ar0 = ar0 + char_a
        Next
        ar0 = Int((ar0 * 0.1) / (Len(salasana)))
        salasana = CStr(ar0)
        positio = 0
        For char_i = 1 To Len(texti)
            char_a = Asc(Mid(texti, char_i, 1))
            positio = positio + 1
            If positio = 6 Then
                positio = 0
            End If
            ar0 = 0
            If positio = 0 Then
                ar0 = char_a + (salasana - 2)
            End If
            If positio = 1 Then
                ar0 = char_a - (salasana - 5)
            End If
            If positio = 2 Then
                ar0 = char_a + (salasana - 4)
            End If
            If positio = 3 Then
                ar0 = char_a - (salasana - 2)
            End If
            If positio = 4 Then
                ar0 = char_a + (salasana - 3)
            End If
            If positio = 5 Then
                ar0 = char_a - (salasana - 5)
            End If
            ar0 = ar0 - positio
            DecryptString = DecryptString & Chr(ar0)
        Next
    End Function

    ''' <summary>
    ''' Derives a multiplier from the password, multiplies each character code by it, separates the
    ''' products with null characters, reverses the whole text and Base64-encodes its ASCII bytes.
    ''' Empty text or password comes back unchanged, not encoded.
    ''' </summary>
    Private Function BaseEncrypt(ByVal Tx As String, ByVal Password As String) As String

        If Tx = "" Then Return Tx
        If Password = "" Then Return Tx

        Dim testing As Byte()
        Dim varEncrypt As String = ""
        Dim PSum As Long
        ' Asc gives a number, StrReverse turns its decimal digits around and the result converts
        ' back to a number: "A" (65) adds 56.
        For Each ch As Char In Password
            PSum = PSum + StrReverse(Asc(ch))
        Next
        ' Average plus 15, rounded to a Long. For password "AB": (56+66)/2+15 = 76, and the
        ' multiplier used below is its digit reversal, 67, so "0" (48) is written as 3216.
        PSum = ((PSum / Len(Password)) + 15)
        For x As Integer = 0 To Tx.Length - 1
            varEncrypt += (Asc(Tx(x)) * StrReverse(PSum)) & vbNullChar
        Next
        ' Mid from the last position returns the final character, so only the trailing separator
        ' is cut and nulls remain only between products.
        If Mid(varEncrypt, Len(varEncrypt), Len(varEncrypt)) = vbNullChar Then
            varEncrypt = Mid(varEncrypt, 1, Len(varEncrypt) - 1)
        End If
        varEncrypt = StrReverse(varEncrypt)
        testing = System.Text.ASCIIEncoding.ASCII.GetBytes(varEncrypt)
        varEncrypt = Convert.ToBase64String(testing)
        Return varEncrypt

    End Function

    ''' <summary>
    ''' Undoes BaseEncrypt: Base64 and ASCII decode, reverse, then read the digit runs between nulls
    ''' and divide each by the same reversed multiplier. Any runtime error, such as invalid Base64,
    ''' jumps to L0 and returns an empty string.
    ''' </summary>
    Private Function BaseDecrypt(ByVal Tx As String, ByVal Password As String) As String
        On Error GoTo L0
        Dim testing As Byte()
        Dim varDecrypt As String = ""
        Dim strLook As String = ""
        Dim PSum As Long
        Dim d As Long
        Dim chTx As Char
        testing = System.Convert.FromBase64String(Tx)
        Tx = System.Text.ASCIIEncoding.ASCII.GetString(testing, 0, testing.Length)
        For Each ch As Char In Password
            PSum = PSum + StrReverse(Asc(ch))
        Next
        PSum = ((PSum / Len(Password)) + 15)

        Tx = StrReverse(Tx)
        ' A closing null makes the loop flush the last digit run, since a run is only converted
        ' when a null follows it.
        Tx = Tx & vbNullChar
        For Each chTx In Tx
            Dim n As Char = chTx
            Select Case n
                Case vbNullChar
                    ' With multiplier 67, the run 3216 gives 3216/67 = 48, the character "0".
                    d = CLng(strLook) / StrReverse(PSum)
                    varDecrypt = varDecrypt & Chr(d)
                    strLook = ""
                Case Else
                    strLook = strLook + CStr(n)
            End Select
        Next
        Return varDecrypt
L0:
        varDecrypt = ""
        Return varDecrypt
    End Function
#End Region

End Class
End Namespace
