Imports System.Text

Namespace API.Network
''' <summary>
''' A native structure held as raw bytes. Every offset is counted from baseOffset, so a structure
''' embedded in a larger buffer is read and written in place.
''' </summary>
Friend Class SelfMarshalledStruct
    Public Data As Byte()
    Public baseOffset As Integer

    Public Sub New(ByVal size As Integer)
        Me.New(New Byte(size - 1) {}, 0)
    End Sub

    Public Sub New(ByVal data As Byte(), ByVal offset As Integer)
        Me.Data = data
        Me.baseOffset = offset
    End Sub

    Public Function GetInt32(ByVal offset As Integer) As Integer
        Return BitConverter.ToInt32(Data, baseOffset + offset)
    End Function

    Public Function GetUInt32(ByVal offset As Integer) As UInteger
        Return BitConverter.ToUInt32(Data, baseOffset + offset)
    End Function

    Public Function GetSlice(ByVal offset As Integer, ByVal length As Integer) As Byte()
        Dim Slice(length - 1) As Byte
        Array.Copy(Data, baseOffset + offset, Slice, 0, length)
        Return Slice
    End Function

    ''' <summary>
    ''' Reads at most length bytes and stops at the first null.
    ''' </summary>
    Public Function GetStringAscii(ByVal offset As Integer, ByVal length As Integer) As String
        Dim Text As String = Encoding.ASCII.GetString(Data, baseOffset + offset, length)
        Dim NullAt As Integer = Text.IndexOf(ChrW(0))
        If NullAt >= 0 Then Text = Text.Substring(0, NullAt)
        Return Text
    End Function

    ''' <summary>
    ''' Writes Value as the given field type: Int16 as two bytes, Integer as four, String as ASCII
    ''' with a closing null.
    ''' </summary>
    Public Sub [Set](ByVal FieldType As Type, ByVal offset As Integer, ByVal Value As Object)
        Dim Bytes As Byte()
        If FieldType Is GetType(String) Then
            Bytes = Encoding.ASCII.GetBytes(CStr(Value) & ChrW(0))
        ElseIf FieldType Is GetType(Int16) Then
            Bytes = BitConverter.GetBytes(CShort(Value))
        Else
            Bytes = BitConverter.GetBytes(CInt(Value))
        End If
        Array.Copy(Bytes, 0, Data, baseOffset + offset, Bytes.Length)
    End Sub
End Class
End Namespace
