' Keeps delivery records, last delivery locations and visits as three independent lists of
' structures in one serializable container. Reading a structure from a list yields a copy, so any
' change must be written back by replacing the element.
Namespace Core.Elements
<Serializable()> Public Class Deliveries
    Inherits SerialBase(Of Deliveries)
    Public Items As New List(Of Delivery)
    Public DeliverLocations As New List(Of DeliveryLocation)
    Public Visits As New List(Of Visit)

    Public Structure Delivery
        Public LocationID As String
        Public isBadge As Boolean
        ''' <summary>
        ''' These three ArrayLists are Nothing in a new Delivery and must be assigned before items
        ''' are added.
        ''' </summary>
        Public RcptIDs As ArrayList
        Public Barcodes As ArrayList
        Public ScanDeliveries As ArrayList
        Public DeliveredBy As String
        Public DeliveredAt As Date
        Public Signatory As String
        Public DateDelivered As Date
        Public TimeDelivered As Date
        Public SignatureFileName As String
        Public TransactionGUID As String
        Public ResolveLocationName As String
    End Structure
    Public Structure DeliveryLocation
        Public LastLocationID As String
        Public LastLocation As String
        Public DelivererName As String
        Public DeliveryDate As Date
    End Structure
    Public Structure Visit
        Public VisitDate As Date
        Public VisitedByID As String
        Public VisitedByName As String
        Public VisitedLocationID As String
        Public VisitedLocationName As String
        ''' <summary>
        ''' The count is held as text, so numeric use needs parsing.
        ''' </summary>
        Public VisitedDeliveryCount As String
        Public VisitedBarcodes As String
    End Structure
End Class
End Namespace
