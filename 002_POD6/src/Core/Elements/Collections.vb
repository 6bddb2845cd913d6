Namespace Core.Elements

    ''' <summary>
    ''' Serialized list of collections booked on the device.
    ''' </summary>
    <Serializable()> Public Class Collections : Inherits SerialBase(Of Collections)

        Public Items As New List(Of CollectionItem) ' The item barcodes

        ''' <summary>
        ''' CollectionItem is a value type, so an item taken from Items is a copy. Changes must be
        ''' written back to the list by index.
        ''' </summary>
        Public Structure CollectionItem
            Public CallType As String             ' The method in which the collection was booked
            Public LocationBarcode As String      ' The Barcode for the collection point
            Public ResolveLocationName As String     ' The collection location
            Public Barcodes As String             ' The item barcodes
            Public LoggedBy As String             ' The person who has logged the items to be collected

            Public DateEntered As Date            ' The date on which the item was entered
            Public TimeEntered As Date            ' The exact time on which the item was entered

            Public Signature As String            ' The signature image location
            Public SignatureInital As String

            Public isBadge As Boolean
            Public TransGUID As Long
            Public Courier As String
            Public LocationID As Integer
            Public ServiceLevels As String
        End Structure
    End Class

End Namespace
