' Moves DataTables into and out of SQLite database files. ExecuteReader is the single path to the
' database: each call opens its own connection and fills a DataTable, and it also runs the CREATE
' and ALTER statements. ExportData builds a TableSchema from the source table and has CreateTable
' create the target table or add missing columns. It then writes the rows through a command
' builder inside one transaction. GetTableSchema reads an existing table's columns with a zero-row
' query, and ImportData loads every table listed in sqlite_master into a DataSet.
Imports System.Data.SQLite
Imports System.Text
Namespace Database

Public Class SQLiteInterop

    Public Shared Function GetTableSchema(ByVal FileName As String, ByVal TableName As String) As Database.TableSchema

        Dim dt As System.Data.DataTable

        Try
            ' Doubling ] keeps the name quoted, so a]b becomes [a]]b]. LIMIT 0 returns the columns
            ' without any rows. Any failure, such as a missing table, returns Nothing, which
            ' CreateTable takes to mean the table does not exist.
            dt = ExecuteReader(FileName, "select * from [" & Replace(TableName, "]", "]]") & "] LIMIT 0")
        Catch ex As Exception
            Return Nothing
        End Try

        Return Database.GetDataTableSchema(dt)


    End Function

    Public Shared Function ImportData(ByVal FileName As String) As DataSet

        Dim tables As System.Data.DataTable = ExecuteReader(FileName, "SELECT tbl_name FROM sqlite_master WHERE type='table';")
        Dim ds As New DataSet
        Dim sTableName As String = String.Empty
        For Each dr As DataRow In tables.Rows
            sTableName = dr("tbl_name") & ""
            ' Each table is read in full over its own connection and named after its sqlite_master
            ' entry.
            Dim dt As System.Data.DataTable = ExecuteReader(FileName, "select * from [" & Replace(sTableName, "]", "]]") & "]")
            dt.TableName = sTableName
            ds.Tables.Add(dt)

        Next

        Return ds
    End Function

    ''' <summary>
    ''' Returns the adapter's affected-row count, or -1 with the exception message placed in
    ''' ErrorRef. The caller's table is changed: TimeSpan columns are removed and, on success, its
    ''' changes are accepted.
    ''' </summary>
    Public Shared Function ExportData(ByVal SourceTable As DataTable, ByVal DestinationFileName As String, Optional ByRef ErrorRef As String = "", Optional InsertOnly As Boolean = False) As Integer

Retry:                                                                                                                       ' UseSOFS errors are caused by including a TimeSpan field. So exclude those fields
        ' Removing a column invalidates the For Each enumerator, so after each removal the scan
        ' restarts from the first column.
        For Each c As DataColumn In SourceTable.Columns
            If c.DataType.Name = "TimeSpan" Then
                SourceTable.Columns.Remove(c)
                GoTo Retry
            End If
        Next

        Dim Schema As Database.TableSchema = Database.GetDataTableSchema(SourceTable)

        Dim connectionString As String
        connectionString = "Data Source=" & DestinationFileName

        Dim sqlite_conn As SQLiteConnection = Nothing
        Dim trans As SQLiteTransaction = Nothing
        Dim da As SQLiteDataAdapter = Nothing
        Dim cb As SQLiteCommandBuilder = Nothing
        Try
            CreateTable(DestinationFileName, Schema) ' Create table if it doesn't exist

            sqlite_conn = New SQLiteConnection(connectionString)
            sqlite_conn.Open()

            ' The one-row select only supplies column metadata, from which the command builder
            ' derives its INSERT and UPDATE commands.
            da = New SQLiteDataAdapter("select * from [" & Replace(SourceTable.TableName, "]", "]]") & "] limit 1", sqlite_conn)
            cb = New SQLiteCommandBuilder(da)

            da.InsertCommand = cb.GetInsertCommand

            ' With InsertOnly no UpdateCommand is set, so the source may hold only Added or
            ' Unchanged rows. A Modified row makes Update fail and the method return -1.
            If Not InsertOnly Then
                da.UpdateCommand = cb.GetUpdateCommand
            End If

            trans = sqlite_conn.BeginTransaction
            cb.GetInsertCommand().Transaction = trans
            If Not InsertOnly Then
                cb.GetUpdateCommand().Transaction = trans
            End If

            da.AcceptChangesDuringFill = True
            ' Row states are left alone during Update and are accepted only after Commit. If a row
            ' fails, the table keeps its Added and Modified marks for another attempt.
            da.AcceptChangesDuringUpdate = False
            ' Select() with no filter passes the current rows. Added rows are inserted, Modified
            ' rows are updated and Unchanged rows are skipped. MakeTableDirty_Added and
            ' MakeTableDirty_Modified set these states.
            Dim i As Integer = da.Update(SourceTable.Select())
            trans.Commit()
            SourceTable.AcceptChanges()

            ExportData = i

        Catch ex As Exception
            ErrorRef = ex.Message
            For Each e As DataRow In SourceTable.GetErrors
            Next
            ExportData = -1

        Finally
            If Not IsNothing(sqlite_conn) Then sqlite_conn.Close()

            If Not IsNothing(sqlite_conn) Then sqlite_conn.Dispose()
            If Not IsNothing(cb) Then cb.Dispose()
            If Not IsNothing(da) Then da.Dispose()

        End Try

    End Function

    Public Shared Function ExecuteReader(ByVal Filename As String, ByVal Query As String, ParamArray Params As SQLiteParameter()) As DataTable
        Return ExecuteReader(Filename, Query, -1, Params)
    End Function

    ''' <summary>
    ''' Any exception is held until the adapter, connection and command are released in Finally, and
    ''' is then thrown to the caller.
    ''' </summary>
    Public Shared Function ExecuteReader(ByVal Filename As String, ByVal Query As String, ByVal MaxRows As Integer, ParamArray Params As SQLiteParameter()) As DataTable

        Dim sqlite_conn As SQLiteConnection = Nothing
        Dim cmd As SQLiteCommand = Nothing
        Dim da As SQLiteDataAdapter = Nothing
        Dim dt As New DataTable
        Dim ThrowError As Exception = Nothing
        Dim lParams As New List(Of SQLiteParameter)


        Dim sd As SQLiteDataReader = Nothing

        If Not IsNothing(Params) Then
            lParams.AddRange(Params)
        End If

        Try

            sqlite_conn = New SQLiteConnection("Data Source=" & Filename)
            sqlite_conn.DefaultTimeout = 5
            cmd = New SQLiteCommand(Query, sqlite_conn)
            If lParams.Count > 0 Then cmd.Parameters.AddRange(lParams.ToArray)
            sqlite_conn.Open()

            da = New SQLiteDataAdapter(cmd)

            ' Fill takes a maximum record count, so -1 becomes Integer.MaxValue, and reading
            ' starts at the first row.
            If MaxRows = -1 Then MaxRows = Integer.MaxValue
            da.Fill(0, MaxRows, dt)

        Catch ex As Exception
            ThrowError = ex

        Finally

            If Not IsNothing(sd) Then sd.Close()
            If Not IsNothing(da) Then da.Dispose()

            If Not IsNothing(sqlite_conn) Then sqlite_conn.Close()
            If Not IsNothing(cmd) Then cmd.Dispose()

        End Try

        If Not IsNothing(ThrowError) Then Throw ThrowError

        Return dt

    End Function


    ''' <summary>
    ''' Creates the table when GetTableSchema finds none. Otherwise it adds each source column that
    ''' the file's table lacks, and leaves existing columns and their types as they are.
    ''' </summary>
    Public Shared Sub CreateTable(ByVal Filename As String, ByVal NewTable As TableSchema)
        Dim cs As Database.TableSchema.ColumnSchema
        Dim sb As New StringBuilder

        Dim TargetSchema As TableSchema = Nothing

        ' An error here leaves TargetSchema as Nothing, which leads to the CREATE TABLE branch.
        Try
            TargetSchema = GetTableSchema(Filename, NewTable.TableName)
        Catch ex As Exception

        End Try

        If IsNothing(TargetSchema) Then
            sb.AppendLine("CREATE TABLE [" & Replace(NewTable.TableName, "]", "]]") & "]")

            sb.Append("(")
            ' Example: a key column Id of type INT and a column Name of type nvarchar(50) give
            ' CREATE TABLE [T] followed by ([Id] INT NOT NULL PRIMARY KEY,[Name] CHAR(50)); with a
            ' comma after every column except the last.
            For i As Integer = 0 To NewTable.Columns.Count - 1
                If NewTable.Columns(i).isPrimaryKey Then
                    sb.Append("[" & Replace(NewTable.Columns(i).ColumnName, "]", "]]") & "] " & NewTable.Columns(i).DataTypeSqLite & " NOT NULL PRIMARY KEY")
                    If i <> NewTable.Columns.Count - 1 Then
                        sb.Append(",")
                    End If
                Else
                    sb.Append("[" & Replace(NewTable.Columns(i).ColumnName, "]", "]]") & "] " & NewTable.Columns(i).DataTypeSqLite)
                    If i <> NewTable.Columns.Count - 1 Then
                        sb.AppendLine(",")
                    End If
                End If

            Next
            sb.AppendLine(");")
            ExecuteReader(Filename, sb.ToString)
        Else
            For i As Integer = 0 To NewTable.Columns.Count - 1

                ' FindColumn is case-sensitive, so a column is added only when no column of
                ' exactly that name exists.
                cs = TargetSchema.FindColumn(NewTable.Columns(i).ColumnName)
                If IsNothing(cs) Then
                    ' SQLite adds no PRIMARY KEY or NOT NULL column without a default, so a key
                    ' column missing from an existing table is added as a plain column.
                    If NewTable.Columns(i).isPrimaryKey Then
                        sb.AppendLine("ALTER TABLE [" & Replace(NewTable.TableName, "]", "]]") & "] ")
                        sb.AppendLine("ADD COLUMN [" & Replace(NewTable.Columns(i).ColumnName, "]", "]]") & "] " & NewTable.Columns(i).DataTypeSqLite & " ")
                    Else
                        sb.AppendLine("ALTER TABLE [" & Replace(NewTable.TableName, "]", "]]") & "] ")
                        sb.AppendLine("ADD COLUMN  [" & Replace(NewTable.Columns(i).ColumnName, "]", "]]") & "] " & NewTable.Columns(i).DataTypeSqLite & " ")
                    End If
                    ' Each ALTER runs as its own statement, and the builder is reset so that
                    ' statements do not pile up.
                    ExecuteReader(Filename, sb.ToString)
                    sb = New StringBuilder
                End If
            Next
        End If

    End Sub

End Class
End Namespace
