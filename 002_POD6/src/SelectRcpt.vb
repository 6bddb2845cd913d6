''' <summary>
''' Lets a user pick a recipient from a grid, optionally filtered by first or last name, and returns
''' that recipient's RecipientID. Init loads the recipient table into IncomingView.NewRecipients
''' only when that shared field is empty, then binds a copy of its visible rows to the grid. The
''' caller shows the control and calls waitForSelection, which loops until Next or Cancel hides it.
''' Next stores the chosen row's ID and raises RcptSelected; Cancel raises RcptCancelled and leaves
''' -1.
''' </summary>
Public Class SelectRcpt
    Inherits System.Windows.Forms.UserControl
    Dim tblSystem As DataTable
    Dim Couriers As DataTable
    Dim PackageTypes As DataTable
    Dim ServiceLevels As DataTable
    Dim Senders As DataTable
    Dim MRPS As DataTable
    Dim NewRecipients As DataTable
    ''' <summary>
    ''' Indexes rows of the table bound to Grid, not NewRecipients; -1 makes Next fail and do
    ''' nothing.
    ''' </summary>
    Dim CurrentRowIndex As Integer = -1
    Private RcptID As Integer = -1
    ''' <summary>
    ''' Blocks the caller by pumping messages until a button hides the control, or its window
    ''' goes; returns -1 when cancelled.
    ''' </summary>
    Public Function waitForSelection() As Integer
        ' Reset so a cancel returns -1 rather than an earlier choice.
        RcptID = -1
        While Me.Visible = True AndAlso Not IsDisposed
            System.Windows.Forms.Application.DoEvents()
            ' Sleep keeps the pump loop from spinning a core at full speed.
            System.Threading.Thread.Sleep(1)
        End While
        Return RcptID
    End Function
    Public Function Init() As Boolean
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            System.Windows.Forms.Cursor.Show()
            If IsNothing(IncomingView.NewRecipients) Then
                ' Only recipients of offices the current user may access are loaded.
                IncomingView.NewRecipients = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select LastName,FirstName,Location,Phone,Email,LocationCode,RecipientID from tblRecipient where  tblRecipient.OfficeID IN (Select OfficeID FROM tblPDAUserAccess WHERE UserID = @UserID)", New System.Data.SQLite.SQLiteParameter("@UserID", CurrentUser.UserID))
            End If


            NewRecipients = IncomingView.NewRecipients
            ' Incoming may have left a RowFilter on the shared table: a copy of the rows shown keeps
            ' grid row indexes equal to table row indexes, as Search does.
            Grid.DataSource = NewRecipients.DefaultView.ToTable()
            Windows.Forms.Cursor.Current = Cursors.Default
            System.Windows.Forms.Cursor.Hide()
            Return True
        Catch ex As Exception
            System.Windows.Forms.Cursor.Hide()
            ' Disposing also ends a running waitForSelection loop through IsDisposed.
            Me.Dispose()
            Return False
        End Try
    End Function

    Private Sub CancelCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        RaiseEvent RcptCancelled(Me)
        Me.Visible = False
    End Sub

    Private Sub NextCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextCmd.Click
        Try
            ' Any failure, such as no row chosen or a non-numeric ID, leaves the control open and
            ' raises nothing.
            RcptID = Integer.Parse(CStr(CType(Grid.DataSource, DataTable).Rows(CurrentRowIndex).Item("RecipientID")))
        Catch ex As Exception
            Exit Sub
        End Try
        RaiseEvent RcptSelected(Me)
        Me.Visible = False
    End Sub
    Public Event RcptSelected(ByVal sender As SelectRcpt)
    Public Event RcptCancelled(ByVal sender As SelectRcpt)
    Private Sub SearchCmd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SearchCmd.Click
        CurrentRowIndex = -1
        ' Escapes text for a RowFilter LIKE: quotes doubled, and [, * and % bracketed to match
        ' literally, so "O'Ne%" becomes "O''Ne[%]".
        Dim searchText As String = SearchTx.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
        ' The filter stays on the shared table's default view after this control closes.
        NewRecipients.DefaultView.RowFilter = "[FirstName] LIKE '%" & searchText & "%' OR [LastName] LIKE '%" & searchText & "%'"
        Grid.DataSource = NewRecipients.DefaultView.ToTable()
    End Sub

    Private Sub Grid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentCellChanged
        Grid.Select(Grid.CurrentRowIndex)
        CurrentRowIndex = Grid.CurrentRowIndex
    End Sub

    Private Sub Grid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid.MouseUp
        ' A tap on the current row changes no cell, yet chooses that row.
        If Grid.HitTest(e.X, e.Y).Type = DataGrid.HitTestType.Cell Then Grid_CurrentCellChanged(sender, e)
    End Sub

End Class
