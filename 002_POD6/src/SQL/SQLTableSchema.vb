' Describes a table as a name and an ordered column list. FindColumn scans that list and returns
' the first column whose name equals the argument, or Nothing.
Namespace SQL
Public Class SQLTableSchema
    Public TableName As String
    Public Columns As New List(Of SQLColumnSchema)

    Public Class SQLColumnSchema
        Public ColumnName As String
        Public DataType As String
        Public isNullable As Boolean
        Public isPrimaryKey As Boolean
        Public Sub New()
        End Sub
        ''' <summary>
        ''' A column given only a name defaults to nvarchar(50). The parameterless form leaves
        ''' DataType Nothing, and both flags start False.
        ''' </summary>
        Public Sub New(sColumnName As String)
            ColumnName = sColumnName
            DataType = "nvarchar(50)"
        End Sub
        Public Sub New(sColumnName As String, sDataType As String)
            ColumnName = sColumnName
            DataType = sDataType
        End Sub
    End Class

    Public Function FindColumn(ColumnName As String) As SQLColumnSchema
        For nCol As Integer = 0 To Columns.Count - 1
            If Columns.Item(nCol).ColumnName = ColumnName Then Return Columns.Item(nCol)
        Next
        Return Nothing
    End Function
End Class
End Namespace
