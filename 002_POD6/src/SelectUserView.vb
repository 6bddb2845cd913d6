' Lets the user pick a stored username from the TBLUSER table and copies it into a login text box
' supplied by the caller. The caller must call Init with the username and password boxes. Init
' shows the form and fills the list. Selecting a list item stores its username and enables Done,
' which writes the username back and moves focus to the password box.
Imports System.Data.SQLite

Public Class SelectUserView
    Private UsernameTx As TextBox
    Private PasswordTx As TextBox
    Private DT As New DataTable
    Private SelectedItem As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Init(ByVal UsernameTx As TextBox, ByVal PasswordTx As TextBox)
        Me.PasswordTx = PasswordTx
        Me.UsernameTx = UsernameTx
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Me.Show()
        ' DoEvents lets the form paint under the wait cursor before the database read blocks the
        ' UI thread.
        System.Windows.Forms.Application.DoEvents()
        LoadData()

    End Sub

    Private Sub LoadData()
        Try

            UserList.Items.Clear()

            Dim DT As DataTable = POD6.Database.SQLiteInterop.ExecuteReader(POD6.Paths.DatabasePath, "SELECT * FROM TBLUSER")
            For Each DR As DataRow In DT.Rows
                Dim GridItem As New GDIListBox.ItemGridItem
                GridItem.LeftImg = My.Resources.user
                ' Appending an empty string turns a DBNull password into "", so users with no
                ' stored password get no lock icon.
                If Len(DR.Item("Password") & "") > 0 Then
                    GridItem.RightImg = My.Resources.lock
                End If

                GridItem.Text = DR.Item("Username") & ""
                GridItem.Tag = DR.Item("Username") & ""

                UserList.Items.Add(GridItem)
            Next

            UserList.Draw()
            System.Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Any load error is swallowed, and only the cursor is restored.
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub CancelCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        ' Closes without writing to either text box.
        Me.Dispose()
    End Sub

    Private Sub DoneCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneCmd.Click
        Me.UsernameTx.Text = Me.SelectedItem
        System.Windows.Forms.Application.DoEvents()
        Me.Dispose()

        ' Focus goes to the password box so the login can continue there.
        Me.PasswordTx.Focus()
    End Sub

    Private Sub UserList_ItemSelected(ByVal Sender As POD6.GDIListBox, ByVal Item As POD6.GDIListBox.ItemGridItem) Handles UserList.ItemSelected
        SelectedItem = Item.Tag
        DoneCmd.Enabled = True
    End Sub
End Class
