' Holds system-wide settings in one serializable object: package number counters, integer
' settings, ID badge length limits, a retention value, a group name, lookup lists for couriers,
' service levels and collection data, and two feature switches.
Namespace Core.Elements
<Serializable()> Public Class SystemClass
    Inherits SerialBase(Of SystemClass)
    ''' <summary>
    ''' Both counters start at 0 on a new instance, and nothing in this class advances them.
    ''' </summary>
    Public NextPackageNo As Integer = 0
    Public NextMultiPackageNo As Integer = 0
    Public Sig_Location As Integer
    Public Sig_Individual As Integer
    Public Sig_TenantLocation As Integer
    Public Sig_Courier As Integer
    Public IDBadgeMinLength As Integer
    Public IDBadgeMaxLength As Integer
    Public RetainDataFor As Integer
    Public GroupName As String
    Public CollectionData As New List(Of CollectData)
    Public Couriers As New List(Of CourierData)
    Public ServiceLevels As New List(Of ServiceLevel)
    ''' <summary>
    ''' Both switches default to True, so a new instance has them on until they are set otherwise.
    ''' </summary>
    Public EnableOutgoing As Boolean = True
    Public EnableRelevant As Boolean = True
    Public Structure CollectData
        Public Barcode As String
        Public Courier As String
        Public ServiceLevel As String
    End Structure

    Public Structure CourierData
        Public CourierID As Integer
        Public CourierName As String
    End Structure

    Public Structure ServiceLevel
        Public ServiceLevelID As Integer
        Public ServiceLevelName As String
        ''' <summary>
        ''' Deadline values are stored as strings, not dates.
        ''' </summary>
        Public FixedDeadline As String
        Public DeadLineTime As String
    End Structure

End Class
End Namespace
