' Holds a serializable list of incoming item records, each pairing IDs with display names for
' recipient, receipt point, courier, package type and service level.
Namespace Core.Elements
<Serializable()> Public Class IncomingClass
    Inherits SerialBase(Of IncomingClass)
    Public Items As New List(Of IncomingItem)
    ''' <summary>
    ''' This is a class rather than a structure, so list items can be edited in place, and each new
    ''' item gets its own empty Barcodes list.
    ''' </summary>
    Public Class IncomingItem
        Public RecipientID As Integer
        Public RecipientName As String
        Public RecipientLocation As String
        Public RecipientLocationCode As String
        Public Tenant As String
        Public RectAt As String
        Public RectAtID As Integer
        Public Courier As String
        Public CourierID As Integer
        Public PackageTypeID As Integer
        Public PackageType As String
        Public ServiceLevelID As Integer
        Public ServiceLevel As String

        Public SenderName As String
        Public AddedByID As Integer
        Public AddedBy As String


        Public Barcodes As New List(Of String)
        Public Dated As Date


        Public CollectOnly As Boolean

        Public Remarks As String
    End Class
End Class
End Namespace
