''' <summary>
''' Runs a step-by-step wizard that books in received packages. The user picks a recipient, confirms
''' them, chooses a courier, service level, package type and sender, scans barcodes, reviews, and
''' then the record is appended to an XML transaction file. Init loads the lookup tables from the
''' local SQLite database into shared fields and combos, then shows step 0. DoStep shows only the
''' Base controls whose Tag equals the step number, and NextCmd and CancelCmd move forward and back
''' through the steps. The shared fields outlive a form instance, and CurrentRowIndex ties every
''' later step to the chosen recipient row.
''' </summary>
Public Class IncomingView


    ''' <summary>
    ''' Only row 0 is read, and it holds the required and is-used flags. Init refuses to go on when
    ''' the table has no rows.
    ''' </summary>
    Public Shared tblSystem As DataTable

    Public Shared Couriers As DataTable
    Public Shared PackageTypes As DataTable
    Public Shared ServiceLevels As DataTable
    Public Shared Senders As DataTable
    Public Shared MRPS As DataTable

    ''' <summary>
    ''' Cached across form instances, because Init queries only while this is Nothing. The column
    ''' order LastName, FirstName, Location, Phone, Email is what the Grid(row, 0..4) reads depend
    ''' on. The search sets its DefaultView filter.
    ''' </summary>
    Public Shared NewRecipients As DataTable

    ''' <summary>
    ''' These stay True unless tblSystem has the matching column. UpdateStatus then copies the
    ''' setting in, and DoStep(3) drops the requirement for any field that is not used.
    ''' </summary>
    Public PackageTypeIsUsed As Boolean = True
    Public SenderIsUsed As Boolean = True
    Public ServiceLevelIsUsed As Boolean = True
    Public CourierIsUsed As Boolean = True

    Public Sub Init()

        ' Step 0 is set up before Show, and DoEvents lets the form paint before the blocking
        ' database reads below.
        DoStep(0)
        Me.Show()
        Application.DoEvents()
        Try
            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()

            tblSystem = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select * from tblSystem")

            If IsNothing(tblSystem) Then Throw New Exception("tblSystem not found")
            ' Both checks go to the catch below, which asks the user to sync and disposes the
            ' form. Any other load failure ends the same way.
            If tblSystem.Rows.Count = 0 Then Throw New Exception("tblSystem not found")

            Couriers = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select * from tblCourier")
            CourierTx.Items.Clear()
            ' Only rows with a non-empty name become items. SaveTransaction maps SelectedIndex
            ' back to Couriers' rows with a name.
            For Each Row As DataRow In Couriers.Rows
                If Len(Row("CourierName") & "") > 0 Then
                    CourierTx.Items.Add(Row("CourierName") & "")
                End If
            Next

            PackageTypes = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select * from tblPackageType")
            PackageTypeTx.Items.Clear()
            For Each Row As DataRow In PackageTypes.Rows
                If Len(Row("PackageType") & "") > 0 Then
                    PackageTypeTx.Items.Add(Row("PackageType") & "")
                End If
            Next

            ServiceLevels = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select * from tblServiceLevel")
            ServiceLevelTx.Items.Clear()
            For Each Row As DataRow In ServiceLevels.Rows
                If Len(Row("ServiceLevelName") & "") > 0 Then
                    ServiceLevelTx.Items.Add(Row("ServiceLevelName") & "")
                End If
            Next


            Senders = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select * from tblSender")
            SenderTx.Items.Clear()
            For Each Row As DataRow In Senders.Rows
                If Len(Row("SenderName") & "") > 0 Then
                    SenderTx.Items.Add(Row("SenderName") & "")
                End If
            Next


            MRPS = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select * from tblMrp")
            RecvAt.Items.Clear()
            For Each Row As DataRow In MRPS.Rows
                If Len(Row("LocationName") & "") > 0 Then
                    RecvAt.Items.Add(Row("LocationName") & "")
                End If
            Next
            ' The receiving location is preselected to the first named one, so a saved record has
            ' a location unless tblMrp has no named rows.
            If RecvAt.Items.Count > 0 Then
                RecvAt.SelectedIndex = 0
            End If


            If IsNothing(NewRecipients) Then
                ' Limited to recipients in offices that the current user may access, according to
                ' tblPDAUserAccess.
                NewRecipients = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select LastName,FirstName,Location,Phone,Email,LocationCode,RecipientID from tblRecipient where  tblRecipient.OfficeID IN (Select OfficeID FROM tblPDAUserAccess WHERE UserID = " & CurrentUser.UserID & ")")
            End If

            RecptPanel.Dock = DockStyle.Fill
            RecptPanel.BringToFront()

            Grid.DataSource = NewRecipients

            Cursor.Current = Cursors.Default
            Cursor.Hide()
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Cursor.Hide()
            MsgBox("Error Loading: Please Sync The Device First.", MsgBoxStyle.Exclamation, Nothing)
            Me.Dispose()
        End Try
    End Sub

    Private Sub UpdateStatus()

        ' Reads the four required flags and, where present, the four is-used flags. It hides
        ' unused panels and shows amber for optional fields. The selection handlers turn a light
        ' green once a choice is made, and required fields with no choice keep the image they
        ' already had.
        If tblSystem.Rows.Count > 0 Then

            Dim CourierRequired As Boolean = tblSystem.Rows(0)("CourierRequired") = True
            Dim ServiceLevelRequired As Boolean = tblSystem.Rows(0)("ServiceLevelRequired") = True
            Dim PackageTypeRequired As Boolean = tblSystem.Rows(0)("PackageTypeRequired") = True
            Dim SenderRequired As Boolean = tblSystem.Rows(0)("SenderRequired") = True

            ' The is-used columns are optional, so a database without them keeps every field shown
            ' and in use.
            If tblSystem.Columns.Contains("CourierIsUsed") Then
                CourierIsUsed = tblSystem.Rows(0)("CourierIsUsed")
                CourierPanel.Visible = CourierIsUsed
            End If
            If tblSystem.Columns.Contains("PackageTypeIsUsed") Then
                PackageTypeIsUsed = tblSystem.Rows(0)("PackageTypeIsUsed")
                PackageTypePanel.Visible = PackageTypeIsUsed
            End If
            If tblSystem.Columns.Contains("SenderIsUsed") Then
                SenderIsUsed = tblSystem.Rows(0)("SenderIsUsed")
                SenderPanel.Visible = SenderIsUsed
            End If
            If tblSystem.Columns.Contains("ServiceLevelIsUsed") Then
                ServiceLevelIsUsed = tblSystem.Rows(0)("ServiceLevelIsUsed")
                ServiceLevelPanel.Visible = ServiceLevelIsUsed
            End If

            If CourierRequired = False Then
                CourierPB.Image = My.Resources.amberlight
            End If
            If ServiceLevelRequired = False Then
                ServiceLevelPB.Image = My.Resources.amberlight
            End If
            If PackageTypeRequired = False Then
                PackagePB.Image = My.Resources.amberlight
            End If
            If SenderRequired = False Then
                SenderPB.Image = My.Resources.amberlight
            End If
        End If
    End Sub

    ''' <summary>
    ''' CurrentIndex is the step on show, and is -1 before the first DoStep. CurrentRowIndex is the
    ''' chosen row in the grid's current data source, and is -1 when no row is chosen.
    ''' </summary>
    Private CurrentIndex As Integer = -1
    Private CurrentRowIndex As Integer = -1
    ''' <summary>
    ''' Shows step Index once its checks pass. A failed check exits before CurrentIndex changes, so
    ''' the wizard stays on the previous step. The steps are: 0 recipient search, 1 confirm
    ''' recipient, 2 lookups, 3 scanning, 4 summary with Save, 5 Add More or Finish.
    ''' </summary>
    Public Sub DoStep(ByVal Index As Integer)

        If Index = 1 Then
            If CurrentRowIndex = -1 Then
                MsgBox("Please select a recipient from the list.", MsgBoxStyle.Exclamation, Nothing)
                Exit Sub
            End If
        End If

        If Index = 0 Then
            CancelCmd.Text = "Cancel"
            NextCmd.Text = "Next"
        ElseIf Index = 1 Then
            ' Grid columns follow the recipient query order: 0 LastName, 1 FirstName, 2 Location,
            ' 3 Phone, 4 Email.
            FirstNameTx.Text = Grid(CurrentRowIndex, 1) & ""
            LastNameTx.Text = Grid(CurrentRowIndex, 0) & ""
            LocationLblTx.Text = Grid(CurrentRowIndex, 2) & ""
            PhoneLbl.Text = Grid(CurrentRowIndex, 3) & ""
            EmailLbl.Text = Grid(CurrentRowIndex, 4) & ""
            CancelCmd.Text = "Back"
            NextCmd.Text = "Confirm"
        ElseIf Index = 3 Then
            ' Entering step 3 validates the choices made on step 2. A field needs a selection only
            ' when tblSystem requires it and it is in use. For example, CourierRequired True with
            ' CourierIsUsed False needs no courier.
            UpdateStatus()

            Dim CourierRequired As Boolean = tblSystem.Rows(0)("CourierRequired") = True
            Dim ServiceLevelRequired As Boolean = tblSystem.Rows(0)("ServiceLevelRequired") = True
            Dim PackageTypeRequired As Boolean = tblSystem.Rows(0)("PackageTypeRequired") = True
            Dim SenderRequired As Boolean = tblSystem.Rows(0)("SenderRequired") = True

            If CourierIsUsed = False Then CourierRequired = False
            If ServiceLevelIsUsed = False Then ServiceLevelRequired = False
            If PackageTypeIsUsed = False Then PackageTypeRequired = False
            If SenderIsUsed = False Then SenderRequired = False

            CourierTx.BackColor = Color.White
            ServiceLevelTx.BackColor = Color.White
            PackageTypeTx.BackColor = Color.White
            SenderTx.BackColor = Color.White

            ' Only the first missing field is flagged pink and reported, checked in the order
            ' courier, service level, package type, sender. The white backgrounds set above clear
            ' any pink left from an earlier attempt.
            If CourierTx.SelectedIndex = -1 And CourierRequired Then
                CourierTx.BackColor = Color.Pink
                MsgBox("Please select a Courier", MsgBoxStyle.Exclamation, Nothing)
                Exit Sub
            ElseIf ServiceLevelTx.SelectedIndex = -1 And ServiceLevelRequired Then
                ServiceLevelTx.BackColor = Color.Pink
                MsgBox("Please select a Service Level", MsgBoxStyle.Exclamation, Nothing)
                Exit Sub
            ElseIf PackageTypeTx.SelectedIndex = -1 And PackageTypeRequired Then
                PackageTypeTx.BackColor = Color.Pink
                MsgBox("Please select a Package Type", MsgBoxStyle.Exclamation, Nothing)
                Exit Sub
            ElseIf SenderTx.SelectedIndex = -1 And SenderRequired Then
                SenderTx.BackColor = Color.Pink
                MsgBox("Please select a Sender", MsgBoxStyle.Exclamation, Nothing)
                Exit Sub
            End If
            ScanTx.Focus()
            CancelCmd.Text = "Back"
            NextCmd.Text = "Next"


        ElseIf Index = 4 Then
            CancelCmd.Text = "Back"
            NextCmd.Text = "Save"
        ElseIf Index = 5 Then
            CancelCmd.Text = "Add More"
            NextCmd.Text = "Finish"
        End If

        CurrentIndex = Index

        ' Every Base control is hidden, then only those whose Tag equals Index are shown. The step
        ' 0 and step 3 panels are also docked to fill the area.
        Me.SuspendLayout()
        Dim c As Control
        For Each c In Base.Controls
            c.Visible = False
        Next
        For Each c In Base.Controls
            If c.Tag & "" = Index Then
                If Index = 0 Or Index = 3 Then
                    c.Dock = DockStyle.Fill
                End If
                c.Visible = True
            Else
                c.Visible = False
            End If
        Next
        ' Step 2 holds the fields the settings may mark unused or optional.
        If Index = 2 Then UpdateStatus()
        Me.ResumeLayout()
    End Sub


    Private Sub CancelCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        ' At step 0, Cancel closes the form. At step 5 it reads Add More: it saves, then opens a
        ' fresh incoming form. On other steps it goes back one step without running the forward
        ' checks.
        If CurrentIndex = 0 Then
            Me.Dispose()
            Exit Sub
        ElseIf CurrentIndex = 5 Then
            If SaveTransaction() Then
                Me.Dispose()
                MainFrm.StartIncoming()
            End If
            Exit Sub

        Else
            DoStep(CurrentIndex - 1)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after Incoming.xml is written. When the file is missing, an empty store is
    ''' used. An existing file is loaded and the new item appended, so earlier records are kept.
    ''' </summary>
    Private Function SaveTransaction() As Boolean

        Dim Store As New Core.Elements.IncomingClass
        Dim NewRec As New Core.Elements.IncomingClass.IncomingItem
        If System.IO.File.Exists(Paths.Transactions & "Incoming.xml") Then
            Try
                Store = Store.Load(Paths.Transactions & "Incoming.xml")
            Catch ex As Exception
                ' Nothing is saved over a file that could not be read.
                MsgBoxControllerExtender.MsgBox(Me.TopLevelControl, ex.Message, "Exception", Nothing, Nothing)
                Return False
            End Try

        End If

        NewRec.Dated = Date.Now
        NewRec.AddedBy = CurrentUser.PersonName
        NewRec.AddedByID = CurrentUser.UserID

        If CheckBox1.Checked = True Then
            NewRec.CollectOnly = True
        Else
            NewRec.CollectOnly = False
        End If
        NewRec.Remarks = TextBox1.Text

        Dim RecipientTable As DataTable
        ' CurrentRowIndex counts rows of the filtered view, which matches the table the search
        ' gave the grid. The recipient is then re-read by RecipientID to get columns such as
        ' Tenant that the cached list lacks.
        RecipientTable = NewRecipients.DefaultView.ToTable()
        RecipientTable = Database.SQLiteInterop.ExecuteReader(Paths.DatabasePath, "select * from tblRecipient where RecipientID=" & RecipientTable.Rows(CurrentRowIndex)("RecipientID"))
        NewRec.RecipientID = RecipientTable.Rows(0)("RecipientID")

        ' Stored as the first name, a space, then the last name.
        NewRec.RecipientName = RecipientTable.Rows(0)("FirstName") & " " & RecipientTable.Rows(0)("LastName")
        NewRec.RecipientLocation = RecipientTable.Rows(0)("Location")
        NewRec.Tenant = RecipientTable.Rows(0)("Tenant") & ""
        NewRec.RecipientLocationCode = RecipientTable.Rows(0)("LocationCode") & ""
        If CourierTx.SelectedIndex <> -1 Then
            NewRec.Courier = CourierTx.Text
            ' The combo index counts only the rows with a name, as Init filled the combo. The same
            ' holds for the package type, service level and location lookups below.
            NewRec.CourierID = NamedRow(Couriers, "CourierName", CourierTx.SelectedIndex)("CourierID")
        End If
        If PackageTypeTx.SelectedIndex <> -1 Then
            NewRec.PackageType = PackageTypeTx.Text
            NewRec.PackageTypeID = NamedRow(PackageTypes, "PackageType", PackageTypeTx.SelectedIndex)("PackageTypeID")
        End If

        If ServiceLevelTx.SelectedIndex <> -1 Then
            NewRec.ServiceLevel = ServiceLevelTx.Text
            NewRec.ServiceLevelID = NamedRow(ServiceLevels, "ServiceLevelName", ServiceLevelTx.SelectedIndex)("ServiceLevelID")
        End If
        If RecvAt.SelectedIndex <> -1 Then
            NewRec.RectAt = RecvAt.Text
            NewRec.RectAtID = NamedRow(MRPS, "LocationName", RecvAt.SelectedIndex)("LocationID")
        End If

        ' Only the sender's name is stored; no ID is looked up.
        If SenderTx.SelectedIndex <> -1 Then
            NewRec.SenderName = SenderTx.Text
        End If

        ' Barcodes are stored in scan order, and empty entries are skipped.
        For Each Bc As String In ScanListTx.Items
            If Len(Bc) > 0 Then
                NewRec.Barcodes.Add(Bc)
            End If
        Next
        Store.Items.Add(NewRec)
        Try
            Store.Save(Paths.Transactions & "Incoming.xml")
            Return True
        Catch ex As Exception
            MsgBoxControllerExtender.MsgBox(Me.TopLevelControl, ex.Message, "Exception", Nothing, Nothing)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The row behind a combo's index: Init lists only the rows whose NameColumn is not empty, in
    ''' table order.
    ''' </summary>
    Private Shared Function NamedRow(ByVal Table As DataTable, ByVal NameColumn As String, ByVal Index As Integer) As DataRowView
        ' Worked example: names A, empty, B in table order give combo items A and B, so index 1
        ' picks the third table row. IsNull treats DBNull as empty, just as the & "" does in Init.
        Return New DataView(Table, "Len(IsNull([" & NameColumn & "], '')) > 0", "", DataViewRowState.CurrentRows).Item(Index)
    End Function

    ''' <summary>
    ''' At step 3, Next fills the summary labels and requires at least one barcode before moving to
    ''' step 4. At step 5 it saves and closes. Other steps go to DoStep(CurrentIndex + 1), which
    ''' runs that step's own checks.
    ''' </summary>
    Private Sub NextCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextCmd.Click
        If CurrentIndex = 3 Then

            PacksLbl.Text = ScanListTx.Items.Count

            FirstNameLbl.Text = Grid(CurrentRowIndex, 1) & ""
            lastNameLbl.Text = Grid(CurrentRowIndex, 0) & ""
            LocationTx.Text = Grid(CurrentRowIndex, 2) & ""
            PhoneNumLbl.Text = Grid(CurrentRowIndex, 3) & ""
            EmailAddrLbl.Text = Grid(CurrentRowIndex, 4) & ""
            ' The location shown is the one copied at step 1, and it replaces the grid value just
            ' set.
            LocationTx.Text = LocationLblTx.Text

            If ScanListTx.Items.Count = 0 Then
                MsgBox("Please scan at least one barcode.", MsgBoxStyle.Exclamation, Nothing)
                ScanTx.Focus()
                Exit Sub
            End If

        ElseIf CurrentIndex = 5 Then

            If SaveTransaction() Then
                Me.Dispose()
            End If
            Exit Sub
        End If
        DoStep(CurrentIndex + 1)
    End Sub

    Private Sub ScanTx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ScanTx.KeyDown
        ' Scans are upper-cased, so duplicates are found regardless of case.
        If e.KeyCode = Keys.Enter And ScanTx.Text.Length > 0 Then PushScan(UCase(ScanTx.Text))
    End Sub


    Private Sub PushScan(ByVal Barcode As String)
        ScanTx.Text = String.Empty
        ' Scanning a barcode already in the list selects it and offers to remove it, so a repeated
        ' scan can undo a wrong one. Either way the count label is refreshed.
        If ScanListTx.Items.Contains(Barcode) Then
            ScanListTx.SelectedIndex = ScanListTx.Items.IndexOf(Barcode)
            If MsgBox("The barcode has already been scanned. Remove Barcode?", MsgBoxStyle.YesNo, "Remove Item") = MsgBoxResult.Yes Then

                ScanListTx.Items.RemoveAt(ScanListTx.SelectedIndex)
                ScanTx.Focus()
            End If
            ScanLbl.Text = "Scan Consignments (" & ScanListTx.Items.Count & ")"
        Else
            ScanListTx.Items.Add(Barcode)
            ScanLbl.Text = "Scan Consignments (" & ScanListTx.Items.Count & ")"
            ScanTx.Focus()
        End If

    End Sub

    Private Sub Grid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentCellChanged
        ' Selects the whole row and records its index for the later steps.
        Grid.Select(Grid.CurrentRowIndex)
        CurrentRowIndex = Grid.CurrentRowIndex
    End Sub

    Private Sub Grid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid.MouseUp
        ' A tap on the current row changes no cell, yet chooses that row.
        If Grid.HitTest(e.X, e.Y).Type = DataGrid.HitTestType.Cell Then Grid_CurrentCellChanged(sender, e)
    End Sub

    Private Sub CourierTx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CourierTx.SelectedIndexChanged
        If CourierTx.SelectedIndex > -1 Then
            CourierPB.Image = My.Resources.greenlight
        End If
    End Sub

    Private Sub RecvAt_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecvAt.SelectedIndexChanged
        If RecvAt.SelectedIndex > -1 Then
            RecvPB.Image = My.Resources.greenlight
        End If
    End Sub

    Private Sub ServiceLevelTx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ServiceLevelTx.SelectedIndexChanged
        If ServiceLevelTx.SelectedIndex > -1 Then
            ServiceLevelPB.Image = My.Resources.greenlight
        End If
    End Sub

    Private Sub PackageTypeTx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PackageTypeTx.SelectedIndexChanged
        If PackageTypeTx.SelectedIndex > -1 Then
            PackagePB.Image = My.Resources.greenlight
        End If
    End Sub

    Private Sub SenderTx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SenderTx.SelectedIndexChanged
        If SenderTx.SelectedIndex > -1 Then
            SenderPB.Image = My.Resources.greenlight
        End If
    End Sub


    Private Sub SearchCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchCmd.Click

        ' The old choice is cleared because the grid's rows change below.
        CurrentRowIndex = -1



        Dim SearchTerm As String

        ' When the text has a space, only the first two words are used. The first must end a first
        ' name and the second must end a last name, and either match is enough. For example, "Ann
        ' Lee" gives FirstName LIKE '%Ann' OR LastName LIKE '%Lee'. Without a space, the text may
        ' appear anywhere in the last name. Single quotes are doubled for the filter expression.
        If InStr(SearchTx.Text, " ") > 0 Then
            Dim FirstName As String = SearchTx.Text.Split(" ")(0)
            SearchTerm = SearchTx.Text.Split(" ")(1)
            NewRecipients.DefaultView.RowFilter = "[FirstName] LIKE '%" & FirstName.Replace("'", "''") & "' OR [LastName] LIKE '%" & SearchTerm.Replace("'", "''") & "'"
        Else


            SearchTerm = SearchTx.Text
            NewRecipients.DefaultView.RowFilter = "[LastName] LIKE '%" & SearchTerm.Replace("'", "''") & "%'"

        End If
        ' The grid gets a copy of the filtered rows, so grid row indexes match
        ' DefaultView.ToTable() in SaveTransaction.
        Grid.DataSource = NewRecipients.DefaultView.ToTable

        ' A single match is chosen at once and advanced to the confirm step through NextCmd.
        If NewRecipients.DefaultView.ToTable.Rows.Count = 1 Then
            CurrentRowIndex = 0
            NextCmd_Click(Nothing, Nothing)
        End If


    End Sub

    Private Sub SearchTx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SearchTx.KeyDown
        If e.KeyCode = Keys.Enter Then
            SearchCmd_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Downloads incoming data from the web service and writes it, with its schema, to
    ''' Paths.IncomingDS. A failed download only shows a message. The recipient cache is then
    ''' cleared and Init rerun, so the list is re-read from the database.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            TitleTx.Text = "Refreshing.."
            Me.Enabled = False

            Application.DoEvents()
            Dim ds As DataSet
            Try
                ds = wService.GetIncomingData(CustomerID)
                ds.WriteXml(Paths.IncomingDS, XmlWriteMode.WriteSchema)
            Catch ex As Exception
                MsgBox("Connection Failed. Cannot refresh.", MsgBoxStyle.Exclamation, Nothing)
            End Try

        Catch ex As Exception

        End Try

        NewRecipients = Nothing

        Init()
        Me.Enabled = True
        TitleTx.Text = "Receive Incoming Item"

    End Sub

End Class
