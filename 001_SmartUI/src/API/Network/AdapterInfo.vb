' Asks the IP helper for the adapter list in a native buffer, then reads that buffer through
' classes that mirror the native structures at fixed byte offsets. GetSerialMac formats the first
' adapter's six address bytes as colon-separated hex and turns them into a reversed,
' dash-separated string of decimal numbers, and DeSerializeMac undoes that transformation.
' GetAdapters walks the whole adapter chain and shows each adapter in a message box. Each record
' is copied out of the buffer, but its Next pointer still points into that buffer, so the buffer
' is freed only after the walk.
Imports System.Runtime.InteropServices
Imports System.Globalization


Namespace API.Network
Class AdapterInfo

    '  BOOL GetAdaptersInfo(
    '  ____   PIP_ADAPTER_INFO pAdapterInfo,
    '  ____   PULONG pOutBufLen
    ');
    <DllImport("iphlpapi")> Public Shared Function GetAdaptersInfo(ByVal p As IntPtr, ByRef cb As Int32) As Int32

    End Function

    '  HLOCAL LocalAlloc(
    '  ____   UINT uFlags,
    '	 SIZE_T uBytes
    ');
    <DllImport("coredll")> Public Shared Function LocalAlloc(
        ByVal flags As Int32,
        ByVal cb As Int32) As IntPtr
    End Function

    '  HLOCAL LocalFree(
    '  ____   HLOCAL hMem
    ');
    <DllImport("coredll")> Public Shared Function LocalFree(ByVal p As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Returns the serialized address of the first adapter only, because the loop exits after one
    ''' pass. When the adapter query fails it returns an empty string.
    ''' </summary>
    Public Shared Function GetSerialMac() As String
        Dim HasSerialMac As String = String.Empty
        Dim cb As Int32
        cb = 1
        ' The first call passes no buffer and a size that is too small, so the API writes the
        ' needed byte count into cb. The second call fills a buffer allocated with that size, and
        ' only a zero result means success.
        Dim ret As Int32 = GetAdaptersInfo(IntPtr.Zero, cb)
        Dim p As IntPtr
        p = LocalAlloc(&H40, cb)
        ret = GetAdaptersInfo(p, cb)
        If ret = 0 Then
            Dim ai As IP_ADAPTER_INFO
            ai = New IP_ADAPTER_INFO(p, 0)
            Do While (Not (ai) Is Nothing)
                Dim dasURL As IP_ADDR_STRING = ai.IpAddressList
                ' Only the first six bytes of Address are formatted, each as two uppercase hex
                ' digits, e.g. 00:1A:2B:3C:4D:5E.
                Dim Mac As String = ai.Address(0).ToString("X2", CultureInfo.InvariantCulture) + ":" + _
                ai.Address(1).ToString("X2", CultureInfo.InvariantCulture) + ":" + _
                ai.Address(2).ToString("X2", CultureInfo.InvariantCulture) + ":" + _
                ai.Address(3).ToString("X2", CultureInfo.InvariantCulture) + ":" + _
                ai.Address(4).ToString("X2", CultureInfo.InvariantCulture) + ":" + _
                ai.Address(5).ToString("X2", CultureInfo.InvariantCulture)
                HasSerialMac = SerializeMac(Mac)
                Exit Do
            Loop
        End If
        ' The buffer is freed on both the success and failure paths. The record read earlier
        ' already holds its own copy of the bytes.
        LocalFree(p)
        Return HasSerialMac
    End Function

    ''' <summary>
    ''' Each colon-separated part is read as hex and shifted by a fixed offset chosen by its
    ''' position; parts past position 7 get no offset. The result is written as a decimal number of
    ''' at least two digits followed by a dash, then the last dash is dropped and the whole string
    ''' is reversed character by character. Any failure gives an empty string, including an empty
    ''' input that leaves nothing to trim.
    ''' </summary>
    Public Shared Function SerializeMac(ByVal Mac As String) As String
        Dim Serialized As String
        Try
            Mac = UCase(Mac)
            Dim OneChar As Integer
            Dim retSerializedMac As String = String.Empty
            Dim retNewMacChar As Double
            ' OneChar counts every part, empty ones included, so an empty part moves the offsets
            ' of the parts after it.
            For Each strMacChar As String In Mac.Split(":")
                If Len(strMacChar) > 0 Then
                    retNewMacChar = Val("&H" & strMacChar)
                    Select Case OneChar
                        Case 0
                            retNewMacChar = retNewMacChar + &H5A3S
                        Case 1
                            retNewMacChar = retNewMacChar + &H4D0S
                        Case 2
                            retNewMacChar = retNewMacChar + &H457S
                        Case 3
                            retNewMacChar = retNewMacChar + &H4C7S
                        Case 4
                            retNewMacChar = retNewMacChar + &H3FES
                        Case 5
                            retNewMacChar = retNewMacChar + &H4B9S
                        Case 6
                            retNewMacChar = retNewMacChar + &H46CS
                        Case 7
                            retNewMacChar = retNewMacChar + &H4BDS
                    End Select
                    retSerializedMac &= retNewMacChar.ToString("00") & "-"
                End If
                OneChar += 1
            Next strMacChar
            ' Reversal flips both the digits inside each number and the order of the numbers, e.g.
            ' 1234-5678 becomes 8765-4321. DeSerializeMac reverses first to undo this.
            retSerializedMac = StrReverse(Mid(retSerializedMac, 1, Len(retSerializedMac) - 1))
            Serialized = retSerializedMac
        Catch ex As Exception
            Serialized = String.Empty
        End Try
        Return Serialized
    End Function

    ''' <summary>
    ''' Reverses the input and parses each dash-separated part as a decimal integer. It then
    ''' subtracts the same positional offset that SerializeMac added and writes the result as
    ''' uppercase hex, joined by colons. A non-numeric part or an input with no parts gives an empty
    ''' string.
    ''' </summary>
    Public Shared Function DeSerializeMac(ByVal SerialMac As String) As String
        Dim DeSerialized As String
        Try
            Dim OneChar As Integer
            Dim retSerializedMac As String = String.Empty
            Dim retNewMacChar As String
            Dim retHexMac As Integer
            SerialMac = StrReverse(SerialMac)
            For Each strMacChar As String In SerialMac.Split("-")
                If Len(strMacChar) > 0 And strMacChar <> "-" Then
                    retHexMac = Int32.Parse(strMacChar)
                    Select Case OneChar
                        Case 0
                            retHexMac = retHexMac - &H5A3S
                        Case 1
                            retHexMac = retHexMac - &H4D0S
                        Case 2
                            retHexMac = retHexMac - &H457S
                        Case 3
                            retHexMac = retHexMac - &H4C7S
                        Case 4
                            retHexMac = retHexMac - &H3FES
                        Case 5
                            retHexMac = retHexMac - &H4B9S
                        Case 6
                            retHexMac = retHexMac - &H46CS
                        Case 7
                            retHexMac = retHexMac - &H4BDS
                    End Select
                    retNewMacChar = Hex(retHexMac).ToString()
                    ' Hex drops leading zeros, so a single digit is padded to keep the two-digit
                    ' form, e.g. 5 becomes 05.
                    If Len(retNewMacChar) = 1 Then
                        retSerializedMac &= "0" & retNewMacChar & ":"
                    Else
                        retSerializedMac &= retNewMacChar & ":"
                    End If
                End If
                OneChar += 1
            Next strMacChar
            retSerializedMac = Mid(retSerializedMac, 1, Len(retSerializedMac) - 1)
            DeSerialized = retSerializedMac
        Catch ex As Exception
            DeSerialized = String.Empty
        End Try
        Return DeSerialized
    End Function

    ''' <summary>
    ''' Uses the same two-call size query as GetSerialMac, but starts cb at zero. It then shows one
    ''' message box per adapter with its index, address and current IP, and follows Next until a
    ''' null pointer ends the chain.
    ''' </summary>
    Public Sub GetAdapters()
        Dim cb As Int32
        cb = 0
        Dim ret As Int32 = GetAdaptersInfo(IntPtr.Zero, cb)
        Dim p As IntPtr
        p = LocalAlloc(&H40, cb)
        ret = GetAdaptersInfo(p, cb)
        If 0 = ret Then
            Dim ai As IP_ADAPTER_INFO
            ai = New IP_ADAPTER_INFO(p, 0)
            Do While ai IsNot Nothing

                Dim macStr As String = ai.Address(0).ToString("X2", CultureInfo.InvariantCulture) + ":" + _
                ai.Address(1).ToString("X2", CultureInfo.InvariantCulture) + ":" + _
                ai.Address(2).ToString("X2", CultureInfo.InvariantCulture) + ":" + _
                ai.Address(3).ToString("X2", CultureInfo.InvariantCulture) + ":" + _
                ai.Address(4).ToString("X2", CultureInfo.InvariantCulture) + ":" + _
                ai.Address(5).ToString("X2", CultureInfo.InvariantCulture)
                ' An adapter with no current address shows none.
                MessageBox.Show(ai.Index & " @MAC=" & macStr & " " & If(IsNothing(ai.CurrentIpAddress), String.Empty, ai.CurrentIpAddress.IpAddress.String))

                ' Next copies the following record out of the native buffer, so p must stay
                ' allocated until the loop ends.
                ai = ai.Next
            Loop
        End If
        LocalFree(p)
    End Sub

End Class

''' <summary>
''' Holds a 640-byte copy of one native adapter record, and each property reads or writes the field
''' at its offset in that copy. The name is at 8 for 260 bytes and the description at 268 for 132.
''' The address length is at 400 and the address bytes at 404. The embedded address lists sit at
''' 428, 468, 508, 552 and 592, each 40 bytes long.
''' </summary>
Friend Class IP_ADAPTER_INFO
    Inherits SelfMarshalledStruct
    '  typedef struct _IP_ADAPTER_INFO {
    '    struct _IP_ADAPTER_INFO* Next;
    '    DWORD ComboIndex;
    '    char AdapterName[MAX_ADAPTER_NAME_LENGTH + 4];
    '    char Description[MAX_ADAPTER_DESCRIPTION_LENGTH + 4];
    '    UINT AddressLength;
    '    BYTE Address[MAX_ADAPTER_ADDRESS_LENGTH];
    '    DWORD Index;
    '    UINT Type;
    '    UINT DhcpEnabled;
    '    PIP_ADDR_STRING CurrentIpAddress;
    '    IP_ADDR_STRING IpAddressList;
    '    IP_ADDR_STRING GatewayList;
    '    IP_ADDR_STRING DhcpServer;
    '    BOOL HaveWins;
    '    IP_ADDR_STRING PrimaryWinsServer;
    '    IP_ADDR_STRING SecondaryWinsServer;
    '    time_t LeaseObtained;
    '    time_t LeaseExpires;
    '  } IP_ADAPTER_INFO, *PIP_ADAPTER_INFO;

    Public Sub New()
        ' "For CE, the default is 640"
        MyBase.New(640)
    End Sub

    Public Sub New(ByVal data As Byte(), ByVal offset As Integer)
        MyBase.New(data, offset)
    End Sub

    Public Sub New(ByVal pData As IntPtr, ByVal offset As Integer)
        MyBase.New(640)
        ' Copies 640 bytes starting at the pointer plus the offset, and treats the address as a
        ' 32-bit value.
        Dim CopyAt As New IntPtr(pData.ToInt32() + offset)
        Marshal.Copy(CopyAt, Me.Data, 0, 640)
    End Sub

    Public ReadOnly Property [Next]() As IP_ADAPTER_INFO
        Get
            ' A zero in the first four bytes is the null Next pointer that ends the chain. Any
            ' other value is used as the address to copy the following record from.
            If (GetInt32(0) = 0) Then
                Return Nothing
            End If
            Dim pData As New IntPtr(GetInt32(0))
            Return New IP_ADAPTER_INFO(pData, 0)
        End Get
    End Property

    Public Property ComboIndex() As Int16
        Get
            Return CType(GetUInt32(4), Int16)
        End Get
        Set(ByVal Value As Int16)
            [Set](GetType(Int16), 4, Value)
        End Set
    End Property

    Public Property AdapterName() As String
        Get
            Return GetStringAscii(8, 260)
        End Get
        Set(ByVal Value As String)
            [Set](GetType(String), 8, Value)
        End Set
    End Property

    Public Property Description() As String
        Get
            Return GetStringAscii(268, 132)
        End Get
        Set(ByVal Value As String)
            [Set](GetType(String), 268, Value)
        End Set
    End Property

    Public Property AddressLength() As Int16
        Get
            Return CType(GetUInt32(400), Int16)
        End Get
        Set(ByVal Value As Int16)
            [Set](GetType(Int16), 400, Value)
        End Set
    End Property

    Public ReadOnly Property Address() As Byte()
        Get
            ' The slice length comes from AddressLength, so the six-byte formatting in this file
            ' expects that length to be at least 6.
            Return GetSlice(404, AddressLength)
        End Get
    End Property

    Public Property Index() As Integer
        Get
            Return GetUInt32(412)
        End Get
        Set(ByVal Value As Integer)
            [Set](GetType(Integer), 412, Value)
        End Set
    End Property

    Public Property [Type]() As Int16
        Get
            Return CType(GetUInt32(416), Int16)
        End Get
        Set(ByVal Value As Int16)
            [Set](GetType(Int16), 416, Value)
        End Set
    End Property

    Public Property DhcpEnabled() As Int16
        Get
            Return CType(GetUInt32(420), Int16)
        End Get
        Set(ByVal Value As Int16)
            [Set](GetType(Int16), 420, Value)
        End Set
    End Property

    Public ReadOnly Property CurrentIpAddress() As IP_ADDR_STRING
        Get
            ' This field holds a pointer rather than an embedded list. A zero pointer returns
            ' Nothing, and any other value copies 40 bytes from the memory it points to.
            Dim pData As New IntPtr(GetInt32(424))
            If pData = IntPtr.Zero Then
                Return Nothing
            End If
            Return New IP_ADDR_STRING(pData, 0)
        End Get
    End Property

    Public ReadOnly Property IpAddressList() As IP_ADDR_STRING
        Get
            ' The list heads are embedded in the record itself, so they are built from its byte
            ' array at fixed offsets instead of by following a pointer.
            Return New IP_ADDR_STRING(Me.Data, 428)
        End Get
    End Property

    Public ReadOnly Property GatewayList() As IP_ADDR_STRING
        Get
            Return New IP_ADDR_STRING(Me.Data, 468)
        End Get
    End Property

    Public ReadOnly Property DhcpServer() As IP_ADDR_STRING
        Get
            Return New IP_ADDR_STRING(Me.Data, 508)
        End Get
    End Property

    Public Property HaveWins() As Integer
        Get
            Return GetInt32(548)
        End Get
        Set(ByVal Value As Integer)
            [Set](GetType(Integer), 548, Value)
        End Set
    End Property

    Public ReadOnly Property PrimaryWinsServer() As IP_ADDR_STRING
        Get
            Return New IP_ADDR_STRING(Me.Data, 552)
        End Get
    End Property

    Public ReadOnly Property SecondaryWinsServer() As IP_ADDR_STRING
        Get
            Return New IP_ADDR_STRING(Me.Data, 592)
        End Get
    End Property

    Public Property LeaseObtained() As Int16
        Get
            Return CType(GetUInt32(632), Int16)
        End Get
        Set(ByVal Value As Int16)
            [Set](GetType(Int16), 632, Value)
        End Set
    End Property

    Public Property LeaseExpires() As Int16
        Get
            Return CType(GetUInt32(636), Int16)
        End Get
        Set(ByVal Value As Int16)
            [Set](GetType(Int16), 636, Value)
        End Set
    End Property

End Class

''' <summary>
''' Mirrors one 40-byte node of a native address list: the Next pointer at 0, the address text at 4,
''' the mask text at 20 and the context at 36.
''' </summary>
Friend Class IP_ADDR_STRING
    Inherits SelfMarshalledStruct
    '  typedef struct _IP_ADDR_STRING {
    '   struct _IP_ADDR_STRING* Next;
    '   IP_ADDRESS_STRING IpAddress;
    '   IP_ADDRESS_STRING IpMask;
    '   DWORD Context;
    '  } IP_ADDR_STRING, *PIP_ADDR_STRING;
    Public Sub New()
        MyBase.New(40)
    End Sub

    Public Sub New(ByVal data As Byte(), ByVal offset As Integer)
        MyBase.New(data, offset)
    End Sub

    Public Sub New(ByVal pData As IntPtr, ByVal offset As Integer)
        MyBase.New(40)
        Dim CopyAt As New IntPtr(pData.ToInt32() + offset)
        Marshal.Copy(CopyAt, Me.Data, 0, 40)
    End Sub

    Public ReadOnly Property [Next]() As IP_ADDR_STRING
        Get
            If (GetInt32(0) = 0) Then
                Return Nothing
            End If
            Dim pData As New IntPtr(GetInt32(0))
            Return New IP_ADDR_STRING(pData, 0)
        End Get
    End Property

    Public ReadOnly Property IpAddress() As IP_ADDRESS_STRING
        Get
            ' The 16-byte address text starts 4 bytes after baseOffset, right after the Next
            ' pointer, and the mask follows at 20.
            Return New IP_ADDRESS_STRING(Me.Data, Me.baseOffset + 4)
        End Get
    End Property

    Public ReadOnly Property IpMask() As IP_ADDRESS_STRING
        Get
            Return New IP_ADDRESS_STRING(Me.Data, Me.baseOffset + 20)
        End Get
    End Property

    Public Property Context() As Int16
        Get
            Return CType(GetUInt32(36), Int16)
        End Get
        Set(ByVal Value As Int16)
            [Set](GetType(Int16), 36, Value)
        End Set
    End Property

End Class

''' <summary>
''' Holds the 16-byte text form of one address or mask. The getter reads at most 15 characters,
''' which is enough for a dotted address such as 255.255.255.255.
''' </summary>
Friend Class IP_ADDRESS_STRING
    Inherits SelfMarshalledStruct
    'typedef struct {
    '    char String[4 * 4];
    '}IP_ADDRESS_STRING, *PIP_ADDRESS_STRING, IP_MASK_STRING, *PIP_MASK_STRING;
    Public Sub New()
        MyBase.New(16)
    End Sub

    Public Sub New(ByVal data As Byte(), ByVal offset As Integer)
        MyBase.New(data, offset)
    End Sub

    Public Sub New(ByVal pData As IntPtr, ByVal offset As Integer)
        MyBase.New(16)
        Dim CopyAt As New IntPtr(pData.ToInt32() + offset)
        Marshal.Copy(CopyAt, Me.Data, 0, 16)
    End Sub

    Public Property [String]() As String
        Get
            Return GetStringAscii(0, 15)
        End Get
        Set(ByVal Value As String)
            [Set](GetType(String), 0, Value)
        End Set
    End Property

End Class

End Namespace
