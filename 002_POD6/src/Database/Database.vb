' Turns an ADO.NET DataTable into a TableSchema of column names, SQL type strings and key flags,
' and sets row states so that a data adapter will insert or update the rows. GetDataTableSchema
' maps each column's .NET type and MaxLength to a generic type string. ColumnSchema then rewrites
' that string for each target through DataTypeSqLite and DataTypeMySql. FindColumn lets
' CreateTable compare a built schema with one read back from a database file.
Namespace Database

Public Module ConversionInterop
    ''' <summary>
    ''' AcceptChanges first makes every remaining row Unchanged, because SetAdded only works on
    ''' Unchanged rows. Every row then reads as new, so an adapter Update inserts them all. If
    ''' SetAdded throws, the method returns and the later rows keep their state.
    ''' </summary>
    Public Sub MakeTableDirty_Added(ByRef SourceTable As DataTable)
        SourceTable.AcceptChanges()
        For Each dr As DataRow In SourceTable.Rows
            Try
                dr.SetAdded()
            Catch ex As Exception
                Exit Sub
            End Try
        Next
    End Sub

    ''' <summary>
    ''' There is no AcceptChanges here, so a row that is already Added or Modified makes SetModified
    ''' throw. That row is skipped and keeps its state while the loop goes on.
    ''' </summary>
    Public Sub MakeTableDirty_Modified(ByRef SourceTable As DataTable)

        For Each dr As DataRow In SourceTable.Rows
            Try
                dr.SetModified()
            Catch ex As Exception

            End Try
        Next
    End Sub


    ''' <summary>
    ''' Returns an empty TableSchema for Nothing. PrimaryKey is matched to column names without
    ''' regard to case, and autoIncrement is applied only to that column.
    ''' </summary>
    Public Function GetDataTableSchema(ByVal SourceTable As DataTable, Optional ByVal PrimaryKey As String = "", Optional ByVal autoIncrement As Boolean = False) As TableSchema
        If IsNothing(SourceTable) Then Return New TableSchema


        Dim sDatatype As String = "nvarchar(50)"
        Dim ColSchema As TableSchema.ColumnSchema
        Dim ts As New TableSchema
        ts.TableName = SourceTable.TableName
        For Each dc As DataColumn In SourceTable.Columns

            dc.ColumnName = Replace(dc.ColumnName, "ï»¿", "") ' use this to remove start location in case of csv file bom

            Select Case dc.DataType.Name
                Case "MySqlDateTime"
                    sDatatype = "DATE"

                Case GetType(String).Name

                    ' Example: a MaxLength of -1 (no limit) gives nvarchar(50), 5000 gives
                    ' nvarchar(4000) and 100 gives nvarchar(100).
                    If dc.MaxLength = -1 Then
                        sDatatype = "nvarchar(50)"
                    ElseIf dc.MaxLength > 4000 Then
                        sDatatype = "nvarchar(4000)"
                    Else
                        sDatatype = "nvarchar(" & dc.MaxLength & ")"
                    End If
                Case GetType(DateTime).Name

                    sDatatype = "date"


                Case GetType(Boolean).Name

                    sDatatype = "bit"

                Case GetType(Integer).Name, GetType(Long).Name

                    ' An Integer or Long column with MaxLength 10 becomes INT(10), and -1 gives a
                    ' plain INT.
                    If dc.MaxLength = -1 Then
                        sDatatype = "INT"
                    Else
                        sDatatype = "INT(" & dc.MaxLength & ")"
                    End If
                Case GetType(Object).Name
                    sDatatype = "int"
                Case GetType(Decimal).Name, GetType(Double).Name
                    sDatatype = "decimal"
                ' Unlisted types get the default, not the type of the previous column.
                Case Else
                    sDatatype = "nvarchar(50)"
            End Select
            ColSchema = New TableSchema.ColumnSchema(dc.ColumnName, sDatatype, IIf(UCase(PrimaryKey) = UCase(dc.ColumnName), autoIncrement, False))

            ' A Unique column is flagged as key even when PrimaryKey names another column, so more
            ' than one column can end up flagged.
            If dc.Unique Then
                ColSchema.isPrimaryKey = dc.Unique
            Else
                ColSchema.isPrimaryKey = (LCase(dc.ColumnName) = LCase(PrimaryKey))
            End If
            ts.Columns.Add(ColSchema)
        Next
        Return ts
    End Function

End Module
Public Class TableSchema

    Public TableName As String
    Public Columns As New List(Of ColumnSchema)
    Public AutoIncrement As Boolean

    Public Class ColumnSchema
        Public ColumnName As String
        Public DataType As String
        Public isNullable As Boolean
        Public AutoIncrement As Boolean
        Public isPrimaryKey As Boolean
        Public MaxLength As Integer


        Public Sub New()

        End Sub

        ''' <summary>
        ''' Defaults the type to nvarchar(255) and leaves every flag False.
        ''' </summary>
        Public Sub New(sColumnName As String)
            ColumnName = sColumnName
            DataType = "nvarchar(255)"
        End Sub
        Public Sub New(sColumnName As String, sDataType As String, AutoIncrement As Boolean)
            Me.AutoIncrement = AutoIncrement
            ColumnName = sColumnName
            DataType = sDataType
        End Sub

        ''' <summary>
        ''' Replace is case-sensitive, so nvarchar(100) becomes CHAR(100), while types such as date
        ''' or decimal are only upper-cased.
        ''' </summary>
        Public ReadOnly Property DataTypeSqLite() As String
            Get
                Return UCase(Replace(DataType, "nvarchar", "char"))
            End Get
        End Property

        Public ReadOnly Property DataTypeMySql() As String
            Get
                ' The 4000 cap set in GetDataTableSchema maps to TEXT. Any other nvarchar(n)
                ' becomes VARCHAR(n).
                If DataType = "nvarchar(4000)" Then
                    Return "TEXT"
                End If
                Return UCase(Replace(DataType, "nvarchar", "varchar"))
            End Get
        End Property

    End Class


    ''' <summary>
    ''' Matches names exactly and case-sensitively, and returns Nothing when no column matches.
    ''' </summary>
    Public Function FindColumn(ByVal ColumnName As String) As ColumnSchema

        For i As Integer = 0 To Me.Columns.Count - 1
            If Me.Columns(i).ColumnName = ColumnName Then Return Me.Columns(i)
        Next
        Return Nothing

    End Function
End Class
End Namespace
