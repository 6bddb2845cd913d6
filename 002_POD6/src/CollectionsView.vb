' Runs the collection workflow on the device, in one of two modes picked from a menu: by group
' location or by courier. In group mode, a location or ID-badge code is entered and checked, then
' barcodes are scanned. In courier mode, a courier is chosen first, and each barcode then needs a
' service level. The mode (isCourier), the resolved location, the per-barcode service levels and
' the signature details are held in fields and read when the batch is saved. On finishing, an
' optional signature is taken, one record for the whole batch is added to the collections XML
' file, and the user picks whether to start another batch.
Imports POD6.Core

Public Class CollectionsView

    ''' <summary>
    ''' Set by the menu choice and read by nearly every handler to pick between courier and group
    ''' behaviour.
    ''' </summary>
    Private isCourier As Boolean = False
    ''' <summary>
    ''' WithEvents means assigning a new SignatureController re-attaches Sign_SignatureReady, so
    ''' each new signature screen still reports back here.
    ''' </summary>
    Private WithEvents Sign As New SignatureController
    Private ActiveLocation As service.Location
    Private SignatureFileName As String
    Private Signatory As String
    ''' <summary>
    ''' Overwritten by GetCourier before courier mode uses it.
    ''' </summary>
    Private CourierName As String = "DHL"
    ''' <summary>
    ''' Maps each scanned barcode to the service level chosen for it; only courier mode adds
    ''' entries, and a barcode is removed here when it is removed from the list.
    ''' </summary>
    Private ServiceLevels As New System.Collections.Specialized.ListDictionary

    Public Sub Init()
        ReTakeCmdSeperator.Visible = False
        DoneCmd.Visible = False
        Page0.Dock = DockStyle.Fill
        ' Clearing first means calling Init again does not duplicate the two mode entries.
        MenuView1.Items.Clear()
        MenuView1.Items.Add("From " & Globals.Config.tblSystem.GroupName, My.Resources.OmniDesigner_ByGroup)
        MenuView1.Items.Add("By Courier", My.Resources.OmniDesigner_Courier)
        Application.DoEvents()
        MenuView1.DrawMenu()
    End Sub

    Private Sub CancelCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        ' The caption is "Back" only after the group-mode location step has moved to the scan
        ' page; otherwise this button closes the whole view.
        If CancelCmd.Text = "Back" Then

            If Not isCourier Then
                Page0.Visible = False
                Page1.Visible = True
                Page2.Visible = False
                Page1.Dock = DockStyle.Fill
                Page1.BringToFront()
                CancelCmd.Text = "Cancel"
                DoneCmd.Text = "Next"
                LocationTx.Focus()
            End If

        Else
            Dispose()
        End If

    End Sub

    Private Sub MenuView1_MenuItemSelected(ByVal Sender As MenuView, ByVal Item As MenuView.MenuItem) Handles MenuView1.MenuItemSelected
        ' The mode is taken from the item caption, so this literal must match the caption added in
        ' Init; the other entry's caption depends on the configured group name.
        isCourier = (Item.Text = "By Courier")
        ReTakeCmdSeperator.Visible = True
        DoneCmd.Visible = True
        CancelCmd.Invalidate()
        If isCourier Then
            CourierName = GetCourier()
            ' GetCourier returns Nothing on cancel, and Len(Nothing) is 0, so cancelling the
            ' courier prompt closes the view.
            If Len(CourierName) = 0 Then
                Me.Dispose()
                Exit Sub
            End If
            LocTx.Text = CourierName
            Page0.Visible = False
            Page1.Visible = False
            Page2.Visible = True
            Page2.Dock = DockStyle.Fill
            Page2.BringToFront()
            ScanTx.Focus()
            DoneCmd.Text = "Finish"
            CancelCmd.Text = "Cancel"
        Else
            Page0.Visible = False
            Page1.Visible = True
            Page2.Visible = False
            Page1.Dock = DockStyle.Fill
            Page1.BringToFront()
            LocationTx.Focus()
            DoneCmd.Text = "Next"
        End If
        ' Stays disabled until a location is accepted or a barcode is scanned.
        DoneCmd.Enabled = False
        MenuView1.DrawMenu()
    End Sub

    Private Sub LocationTx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LocationTx.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            If Len(LocationTx.Text) > 0 Then
                ' Enter from a scanner or keyboard acts like pressing Next, but only when
                ' something was entered.
                DoneCmd_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub BrowseCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseCmd.Click
        LocationBrowser.ShowDialog(LocationTx, LocTx, New List(Of String), AddressOf LocationCallBack, False, False)
    End Sub

    Private Sub LocationCallBack()
        ' Called by the location browser once a choice is made; it then advances straight to the
        ' scan page.
        DoneCmd.Enabled = Len(LocTx.Text) > 0
        DoneCmd_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' One button with two modes, chosen by its caption: "Next" validates the location and moves to
    ''' the scan page, and "Finish" completes the batch.
    ''' </summary>
    Private Sub DoneCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoneCmd.Click
        If DoneCmd.Text = "Finish" Then
            ' Text left in the scan box is added as a barcode first, so a second press is needed
            ' to finish.
            If Len(ScanTx.Text) > 0 Then
                AddBarcode()
            Else
                'Check Signature
                If isCourier Then
                    ' Only courier mode ever asks for a signature: 0 means none, 1 means always,
                    ' and any other value asks the user; a pending signature ends this handler,
                    ' and completion then comes from Sign_SignatureReady.
                    Select Case Globals.Config.tblSystem.Sig_Courier
                        Case 0
                        Case 1 '1 Signature Always
                            Sign = New SignatureController
                            Sign.Dock = DockStyle.Fill
                            MainFrm.Base.Controls.Add(Sign)
                            Sign.BringToFront()
                            Sign.Init("Please sign for " & ItemsScanned.Items.Count & " item(s)", New List(Of String), False, ItemsScanned.Items.Count & " item(s)")
                            Exit Sub
                        Case Else 'Prompt
                            If MsgBox(Me.TopLevelControl, "Do you require a signature?", "Collection Signature", {"No", "Yes"}, My.Resources.OmniDesigner_Collect) = "Yes" Then
                                Sign = New SignatureController
                                Sign.Dock = DockStyle.Fill
                                MainFrm.Base.Controls.Add(Sign)
                                Sign.BringToFront()
                                Sign.Init("Please sign for " & ItemsScanned.Items.Count & " item(s)", New List(Of String), False, ItemsScanned.Items.Count & " item(s)")
                                Exit Sub
                            End If
                    End Select
                End If

                CompleteCollection()
            End If
        Else
            If Not isCourier Then

                Dim Code As String = LocationTx.Text
                ' Each Replace removes only the first match of one prefix, case-insensitively
                ' because of LCase, e.g. "LOC123" becomes "123" and "MRP42" becomes "42", before
                ' parsing as an integer.
                Code = Replace(LCase(Code), "mrp", "", 1, 1)
                Code = Replace(LCase(Code), "loc", "", 1, 1)
                Code = Replace(LCase(Code), "ten", "", 1, 1)

                Dim LocationID As Integer
                Dim LocationItem As service.Location = Nothing
                Try
                    LocationID = Integer.Parse(Code)
                    ' A location matches only if its office is one of the current user's offices,
                    ' so the same ID in another office is not found.
                    For Each L As service.Location In Globals.Config.Locations
                        If Globals.CurrentUser.Offices.Contains(L.OfficeID) Then
                            If L.LocationID = LocationID Then
                                LocationItem = L
                                Exit For
                            End If
                        End If
                    Next
                Catch ex As Exception
                    ' A code that does not parse as an integer skips the search and leaves
                    ' LocationItem as Nothing, so it then falls through to the badge check.
                    LocationID = -1
                End Try


                If IsNothing(LocationItem) Then
                    ' A code that is not a known location is taken as an ID badge when its length
                    ' is within the configured limits, both ends included; e.g. with limits 6 and
                    ' 10, "AB1234" (length 6) is accepted.
                    If Len(LocationTx.Text) >= Globals.Config.tblSystem.IDBadgeMinLength And Len(LocationTx.Text) <= Globals.Config.tblSystem.IDBadgeMaxLength Then
                        LocationItem = New service.Location
                        ' Type "B" is what SaveTransaction later reads to set isBadge.
                        LocationItem.LocationType = "B"
                        Dim Str As String = UCase(LocationTx.Text)
                        For x As Integer = 65 To 90
                            Str = Replace(Str, Chr(x), String.Empty)
                        Next
                        Try
                            LocationItem.LocationID = -146763
                            LocationItem.LocationName = LocationTx.Text
                            LocationItem.FullPath = "[Badge] " & LocationTx.Text
                        Catch ex As Exception
                            LocationItem = Nothing
                        End Try
                    End If
                End If

                If IsNothing(LocationItem) Then  'Invalid
                    ' The entry box is disabled during the message and the one-second pause, so
                    ' input arriving then is not taken as a new location.
                    LocationTx.Enabled = False
                    Application.DoEvents()
                    MsgBox(Me.TopLevelControl, "Invalid location, please scan the location barcode. If the location does not exist try syncronising the device.", "Scan Location")
                    System.Threading.Thread.Sleep(1000)
                    LocationTx.Enabled = True
                    Application.DoEvents()
                    LocationTx.Focus()
                    Exit Sub
                Else
                    ActiveLocation = LocationItem
                    ' The resolved path goes into LocTx, which is shown again in the confirmation
                    ' message at the end.
                    LocTx.Text = LocationItem.FullPath
                End If

            End If

            CancelCmd.Text = "Back"
            Page1.Visible = False
            Page2.Visible = True
            Page2.Dock = DockStyle.Fill
            Page2.BringToFront()
            Application.DoEvents()
            ScanTx.Focus()
            DoneCmd.Text = "Finish"
            ' Coming back via Back keeps earlier scans, so Finish may be enabled at once.
            DoneCmd.Enabled = ItemsScanned.Items.Count > 0
        End If
    End Sub

    Private Sub ScanTx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ScanTx.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            If Len(ScanTx.Text) > 0 Then
                AddBarcode()
            End If
        End If
    End Sub

    Private Sub AddBarcode()
        If Len(ScanTx.Text) = 0 Then Exit Sub
        ' Scanning a barcode already in the list does not add it twice; the user may remove it
        ' instead, and its service level goes with it.
        If ItemsScanned.Items.Contains(ScanTx.Text) Then
            ItemsScanned.SelectedIndex = ItemsScanned.Items.IndexOf(ScanTx.Text)
            Dim RS As MsgBoxResult = MsgBox("Item Re-scanned. Would you like to remove this item?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Transfer Item")
            If RS = MsgBoxResult.Yes Then
                ItemsScanned.Items.RemoveAt(ItemsScanned.SelectedIndex)
                If ServiceLevels.Contains(ScanTx.Text) Then
                    ServiceLevels.Remove(ScanTx.Text)
                End If
            End If
            ScanTx.Text = String.Empty
            BottomTx.Text = ItemsScanned.Items.Count & " Items Scanned"
            DoneCmd.Enabled = ItemsScanned.Items.Count > 0
        Else

            ' In courier mode a barcode is added only with a service level; cancelling the level
            ' prompt exits early and leaves the scanned text in the box.
            If isCourier Then
                Dim Level As String = GetServiceLevel()
                If Len(Level) = 0 Then
                    Exit Sub
                Else
                    ' ListDictionary.Add throws on an existing key; the duplicate check above and
                    ' the removal on re-scan keep each barcode in here at most once.
                    ServiceLevels.Add(ScanTx.Text, Level)
                End If
            End If

            ItemsScanned.Items.Add(ScanTx.Text)
            ItemsScanned.SelectedIndex = ItemsScanned.Items.Count - 1
            BottomTx.Text = ItemsScanned.Items.Count & " Items Scanned"
            ScanTx.Text = String.Empty
            DoneCmd.Enabled = ItemsScanned.Items.Count > 0
            ScanTx.Focus()
        End If

    End Sub

    Private Sub Sign_SignatureReady(ByVal Sender As SignatureController, ByVal Body As String, ByVal SignedBy As String, ByVal ImagePath As String) Handles Sign.SignatureReady
        ' An empty image path does nothing, so the collection is not completed and the view stays
        ' open.
        If Len(ImagePath) > 0 Then
            SignatureFileName = Paths.Attachments & System.IO.Path.GetFileName(ImagePath)
            Signatory = SignedBy
            ' The signature image is moved into the attachments folder under the same file name;
            ' only that file name is stored in the record later.
            System.IO.File.Move(ImagePath, SignatureFileName)
            CompleteCollection()
        End If
    End Sub

    Private Sub CompleteCollection()
        ' Saving happens before the confirmation, and both answers close this view; "Next Batch"
        ' starts a new one first. A failed save leaves the view open.
        If Not SaveTransaction() Then Exit Sub
        Dim Answer As String = MsgBox(Me.TopLevelControl, "Confirm Collections" & vbCrLf & vbCrLf & BottomTx.Text & vbCrLf & vbCrLf & LocTx.Text, "Collections", {"Next Batch", "Finish"}, My.Resources.OmniDesigner_Collect)
        If Answer = "Next Batch" Then
            MainFrm.StartCollections()
        ElseIf Answer = "Finish" Then
        End If
        Me.Dispose()
    End Sub

    Private Function SaveTransaction() As Boolean
        ' One record stands for the whole batch: barcodes and service levels are packed into
        ' ';'-separated strings rather than one record per item.
        Dim Collections As Core.Elements.Collections, Barcode As String, Level As String
        Collections = New Core.Elements.Collections
        Dim Item As Core.Elements.Collections.CollectionItem = Nothing
        ' New items are appended to the existing file; if loading fails, nothing is saved, so the
        ' stored collections are kept.
        If System.IO.File.Exists(Paths.Transactions & "Collections.xml") Then
            Try
                Collections = Collections.Load(Paths.Transactions & "Collections.xml")
            Catch ex As Exception
                MsgBox(Me.TopLevelControl, ex.Message, "Exception")
                Return False
            End Try
        End If

        Item.DateEntered = Date.Now
        Item.TimeEntered = Date.Now
        Item.LoggedBy = Globals.CurrentUser.PersonName
        If isCourier Then
            Item.CallType = "BYCOURIER"
            Item.Courier = CourierName
        Else
            Item.CallType = "BYGROUP"
            ' Badge entries were built with LocationType "B" in DoneCmd_Click; real locations
            ' carry their own type.
            Item.isBadge = ActiveLocation.LocationType = "B"
            ' The raw scanned text is stored, not the parsed location ID.
            Item.LocationBarcode = LocationTx.Text
        End If

        For x As Integer = 0 To ItemsScanned.Items.Count - 1
            Barcode = ItemsScanned.Items.Item(x) & String.Empty
            ' Stray ';' at either end is trimmed so the separator stays unambiguous, e.g. items
            ' "A1" and ";B2;" give "A1;B2;".
            Item.Barcodes &= Barcode.Trim(";"c) & ";"
            ' Only barcodes with a service level add to ServiceLevels, so in group mode that
            ' string stays empty.
            If ServiceLevels.Contains(Barcode) Then
                Level = ServiceLevels(Barcode)
                Item.ServiceLevels &= Level & ";"
            End If
        Next

        ' Signatory is set only by Sign_SignatureReady, so unsigned batches leave both signature
        ' fields unset.
        If Len(Signatory) > 0 Then
            Item.SignatureInital = Signatory
            Item.Signature = System.IO.Path.GetFileName(SignatureFileName)
        End If

        Collections.Items.Add(Item)
        Try
            Collections.Save(Paths.Transactions & "Collections.xml")
            Return True
        Catch ex As Exception
            MsgBox(Me.TopLevelControl, ex.Message, "Exception")
        End Try
        ' Returns True only when the file was written; any save error is shown and returns False,
        ' which keeps the view open.
        Return False
    End Function

    Private selectedCourier As String

    Private Function GetCourier() As String

        ' Cleared first so a pick from an earlier prompt cannot be returned again.
        selectedCourier = String.Empty
        Dim pnl As New GDIListBox
        pnl.Dock = DockStyle.Fill
        For Each c As Core.Elements.SystemClass.CourierData In Globals.Config.tblSystem.Couriers
            ' Couriers with empty names are left off the list.
            If Len(c.CourierName) > 0 Then
                Dim newItem As New GDIListBox.ItemGridItem
                newItem.Text = c.CourierName
                newItem.Tag = c.CourierID
                pnl.Items.Add(newItem)
            End If
        Next
        AddHandler pnl.ItemSelected, AddressOf Courier_ItemSelected
        pnl.Draw()
        ' The prompt is shown again until the user cancels, the view is disposed, or an item click
        ' sets selectedCourier; pressing OK without picking just shows it again.
        While True
            Dim Ans As String
            Ans = InputBox(Me.TopLevelControl, pnl, "Select Courier:", "Collections, Courier", {"Cancel"}, , "OK")
            If Ans = "Cancel" OrElse IsDisposed Then
                pnl.Dispose()
                Return Nothing
            ElseIf Len(selectedCourier) > 0 Then
                pnl.Dispose()
                Return selectedCourier
            End If
        End While

    End Function

    Private Sub Courier_ItemSelected(ByVal Sender As GDIListBox, ByVal Item As GDIListBox.ItemGridItem)
        selectedCourier = Item.Text
        ' Walks three parents up from the list to the InputController that hosts it and sets its
        ' Result to close the prompt; the DirectCast fails if the list is nested any other way.
        DirectCast(Sender.Parent.Parent.Parent, InputController).Result = "OK"
    End Sub

    Private selectedServiceLevel As String

    ''' <summary>
    ''' Works the same way as GetCourier, but lists service levels; it returns the level's name, or
    ''' Nothing on cancel.
    ''' </summary>
    Private Function GetServiceLevel() As String

        selectedServiceLevel = String.Empty
        Dim pnl As New GDIListBox
        pnl.Dock = DockStyle.Fill
        For Each c As Core.Elements.SystemClass.ServiceLevel In Globals.Config.tblSystem.ServiceLevels
            If Len(c.ServiceLevelName) > 0 Then
                Dim newItem As New GDIListBox.ItemGridItem
                newItem.Text = c.ServiceLevelName
                newItem.Tag = c.ServiceLevelID
                pnl.Items.Add(newItem)
            End If
        Next
        AddHandler pnl.ItemSelected, AddressOf ServiceLevel_ItemSelected
        pnl.Draw()
        While True
            Dim Ans As String
            Ans = InputBox(Me.TopLevelControl, pnl, "Select Service Level:", "Collections, Service", {"Cancel"}, , "OK")
            If Ans = "Cancel" OrElse IsDisposed Then
                pnl.Dispose()
                Return Nothing
            ElseIf Len(selectedServiceLevel) > 0 Then
                pnl.Dispose()
                Return selectedServiceLevel
            End If
        End While

    End Function

    Private Sub ServiceLevel_ItemSelected(ByVal Sender As GDIListBox, ByVal Item As GDIListBox.ItemGridItem)
        selectedServiceLevel = Item.Text
        ' The same three-level parent walk as Courier_ItemSelected, with the same dependency on
        ' how the prompt nests the list.
        DirectCast(Sender.Parent.Parent.Parent, InputController).Result = "OK"
    End Sub

End Class
