Imports System.Xml.Serialization

Namespace service

    ''' <summary>
    ''' A row of tbllocation as the service and config2.xml carry it. LocationType is L, M, T or U
    ''' (location, mail room, tenant, user), or B for a badge typed in place of a location.
    ''' </summary>
    <XmlType([Namespace]:="http://elrolor.example/ElroLor/")> _
    Public Class Location
        Public LocationID As Integer
        Public FullPath As String
        Public LocationName As String
        Public LocationType As String
        Public ParentID As Integer
        Public OfficeID As Integer
        Public Map As String
        Public UserID As String
        Public MasterDeliveryPoint As Boolean
    End Class

    ''' <summary>
    ''' A device user as the service lists them.
    ''' </summary>
    <XmlType([Namespace]:="http://elrolor.example/ElroLor/")> _
    Public Class User
        Public UserID As Integer
        Public Username As String
    End Class

    ''' <summary>
    ''' The answer to an upload: Result says whether the server stored it.
    ''' </summary>
    <XmlType([Namespace]:="http://elrolor.example/ElroLor/")> _
    Public Class XmlResult
        Public Result As Boolean
    End Class

End Namespace
