' Holds transfer records in a serializable list; each record's Barcodes ArrayList is Nothing until
' assigned, and receipt date and time sit in separate fields.
Namespace Core.Elements
<Serializable()> Public Class Transfers
    Inherits SerialBase(Of Transfers)
    Public Items As New List(Of TransferItem)
    Public Structure TransferItem
        Public LocationID As String
        Public Barcodes As ArrayList
        Public DeliveredBy As String
        Public DateReceived As DateTime
        Public TimeReceived As DateTime
        Public LoggedBy As String
        Public TransitID As String
    End Structure
End Class
End Namespace
