Imports System.Data.SQLite
''' <summary>
''' Login screen that checks a typed username and password against TBLUSER in the SQLite database
''' and, on success, fills CurrentUser with the user's ID, name and office list. Init opens a
''' user-picker view over the top-level control, handing it both text boxes, then shows the form.
''' Enter in the username box moves to the password box, and Enter there runs the same check as
''' Done. Success or Cancel disposes the form; any other outcome clears the password and shows a
''' rejection message.
''' </summary>
Public Class UserLogin

    Public Sub Init()
        SelUserCmd_Click(Nothing, Nothing)
        UsernameTx.Text = String.Empty
        versionTx.Text = Globals.Version
        Show()
        Application.DoEvents()
    End Sub

    Private Sub CancelCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        Dispose()
    End Sub

    Private Sub DoneCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneCmd.Click

        Try
            Dim offices As DataTable
            ' The query matches on lowercased username, and the loop rechecks case-insensitively,
            ' so "Admin" and "ADMIN" find the same row.
            Dim users As DataTable = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, _
            "SELECT * FROM TBLUSER WHERE lower(Username)=@username", New SQLiteParameter("@username", LCase(UsernameTx.Text)))
            For Each row As DataRow In users.Rows
                If UCase(row("Username").ToString) = UCase(UsernameTx.Text) Then
                    ' The password must match exactly; a wrong one exits the loop and falls
                    ' through to the rejection below.
                    If row("Password") = PasswordTx.Text Then
                        CurrentUser.UserID = CInt(row("UserID").ToString)
                        CurrentUser.Username = row("Username").ToString
                        CurrentUser.PersonName = row("Username").ToString
                        Try
                            Cursor.Current = Cursors.WaitCursor
                            Cursor.Show()
                            Application.DoEvents()
                            offices = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, _
                            "select * from tblPDAUserAccess where UserID=" & CStr(CurrentUser.UserID))
                            Dim officeid As Integer
                            CurrentUser.Offices.Clear()
                            ' Office 0 is always in the list first, and repeated OfficeIDs are
                            ' skipped, so rows 3, 3, 5 give {0, 3, 5}.
                            CurrentUser.Offices.Add(0)
                            For Each o As DataRow In offices.Rows
                                officeid = CInt(o("OfficeID"))
                                If CurrentUser.Offices.Contains(officeid) = False Then CurrentUser.Offices.Add(officeid)
                            Next
                        Catch ex As Exception
                        End Try
                        Cursor.Current = Cursors.Default
                        Cursor.Hide()
                        ' Return skips the rejection message, so it is reached only when no row
                        ' logged in or the query threw.
                        Dispose()
                        Return
                    Else
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        PasswordTx.Text = String.Empty
        MsgBox(TopLevelControl, "Invalid username or password", "Login Rejected", Nothing, Nothing)

    End Sub

    Private Sub SelUserCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelUserCmd.Click
        Dim view As New SelectUserView
        view.Dock = DockStyle.Fill
        TopLevelControl.Controls.Add(view)
        view.BringToFront()
        view.Init(UsernameTx, PasswordTx)
    End Sub

    Private Sub UsernameTx_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UsernameTx.KeyPress
        If e.KeyChar = vbCr Then
            PasswordTx.Focus()
        End If
    End Sub

    Private Sub PasswordTx_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PasswordTx.KeyPress
        If e.KeyChar = vbCr Then
            DoneCmd_Click(Nothing, Nothing)
        End If
    End Sub
End Class
