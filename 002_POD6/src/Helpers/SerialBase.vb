Imports System.IO
Imports System.Xml.Serialization

Namespace Helpers
''' <summary>
''' XML serialization of T, the record class that inherits this, to and from files and bytes.
''' SerialBase(Of Object) serves as a plain file helper through ReadAllBytes and WriteAllBytes.
''' </summary>
<Serializable()> Public Class SerialBase(Of T)

    ''' <summary>
    ''' Returns a new instance read from the file; this instance is left as it is.
    ''' </summary>
    Public Function Load(ByVal FileName As String) As T
        Return DeSerialize(ReadAllBytes(FileName))
    End Function

    ''' <summary>
    ''' Writes this instance over the file, replacing what was there.
    ''' </summary>
    Public Sub Save(ByVal FileName As String)
        Dim Buffer As New MemoryStream
        Dim Serializer As New XmlSerializer(GetType(T))
        Serializer.Serialize(Buffer, Me)
        WriteAllBytes(FileName, Buffer.ToArray)
    End Sub

    Public Function DeSerialize(ByVal Data As Byte()) As T
        Dim Serializer As New XmlSerializer(GetType(T))
        Return CType(Serializer.Deserialize(New MemoryStream(Data)), T)
    End Function

    Public Function ReadAllBytes(ByVal FileName As String) As Byte()
        Return File.ReadAllBytes(FileName)
    End Function

    Public Sub WriteAllBytes(ByVal FileName As String, ByVal Data As Byte())
        File.WriteAllBytes(FileName, Data)
    End Sub
End Class
End Namespace
