Imports POD6.Core.Elements

''' <summary>
''' Two pages as in TransfersView: Page1 takes the delivery location, Page2 the item barcodes.
''' Finish takes a signature as the profile asks for that kind of location, then appends the
''' delivery to Deliveries.xml. Postman mode (My Deliveries) browses the postman's own locations.
''' </summary>
Public Class DeliveriesView

    ''' <summary>
    ''' Passed on to LocationBrowser and to MainFrm.StartDelivery, so the next batch opens in the
    ''' same mode.
    ''' </summary>
    Private Postman As Boolean = False
    ''' <summary>
    ''' Created for each signature by RequestSignature; its result arrives in Sign_SignatureReady.
    ''' </summary>
    Private WithEvents Sign As SignatureController
    ''' <summary>
    ''' Set by a valid Page1 entry, then read by SignatureSetting and SaveTransaction.
    ''' </summary>
    Private ActiveLocation As service.Location
    ''' <summary>
    ''' Empty until a signature is taken; only then does SaveTransaction record a file name.
    ''' </summary>
    Private SignatureFileName As String
    Private Signatory As String
    ''' <summary>
    ''' Recipients picked for barcodes the device does not know, keyed by barcode.
    ''' </summary>
    Private RcptIDs As New System.Collections.Specialized.ListDictionary

    ''' <summary>
    ''' The view is shown and messages are pumped before focusing. A non-empty LocationID is
    ''' submitted as if Next were pressed, so a valid one opens Page2 at once.
    ''' </summary>
    Public Sub Init(ByVal LocationID As String, ByVal Postman As Boolean)
        Me.Postman = Postman
        If Postman Then TitleTx.Text = "My Deliveries"
        Me.Show()
        Application.DoEvents()
        LocationTx.Focus()
        If Len(LocationID) > 0 Then
            LocationTx.Text = LocationID
            DoneCmd_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' A location barcode (LOC, MRP, TEN or USR and the ID) of one of the user's offices, read as
    ''' TransfersView reads it; anything else gives Nothing.
    ''' </summary>
    Private Function FindLocation(ByVal Code As String) As service.Location
        ' Each Replace lower-cases the code and drops the first occurrence of one prefix, so
        ' "LOC123" becomes "123". Text left non-numeric, or empty, makes Int32.Parse throw, and
        ' the result is Nothing.
        Code = Replace(LCase(Code), "mrp", "", 1, 1)
        Code = Replace(LCase(Code), "loc", "", 1, 1)
        Code = Replace(LCase(Code), "ten", "", 1, 1)
        Code = Replace(LCase(Code), "usr", "", 1, 1)
        Try
            Dim ID As Integer = Int32.Parse(Code)
            ' First match wins, and only locations of the current user's offices count.
            For Each L As service.Location In Globals.Config.Locations
                If Globals.CurrentUser.Offices.Contains(L.OfficeID) AndAlso L.LocationID = ID Then Return L
            Next
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The outcome depends on state: Page1 checks the location; on Page2 pending scan text is added
    ''' instead of finishing; an empty list warns; otherwise the delivery completes.
    ''' </summary>
    Private Sub DoneCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DoneCmd.Click
        If Page1.Visible Then
            ActiveLocation = FindLocation(LocationTx.Text)
            If IsNothing(ActiveLocation) Then
                LocationTx.Enabled = False
                Application.DoEvents()
                MsgBox(Me.TopLevelControl, "Invalid location, please scan or enter the correct location barcode. If the location does not exist try syncronising the device.", "Scan Location")
                LocationTx.Enabled = True
                LocationTx.Focus()
                Exit Sub
            End If
            LocTx.Text = ActiveLocation.LocationName
            Page1.Visible = False
            Page2.Visible = True
            DoneCmd.Text = "Finish"
            CancelCmd.Text = "Back"
            ScanTx.Focus()
        ElseIf Len(ScanTx.Text) > 0 Then
            AddBarcode()
        ElseIf ItemsScanned.Items.Count = 0 Then
            MsgBox(Me.TopLevelControl, "Please scan at least one barcode.", "Deliveries")
            ScanTx.Focus()
        Else
            ' As with Sig_Courier in CollectionsView: 0 no signature, 1 always, otherwise ask.
            Select Case SignatureSetting()
                Case 0
                    CompleteDelivery()
                Case 1
                    RequestSignature()
                Case Else
                    If MsgBox(Me.TopLevelControl, "Do you require a signature?", "Delivery Signature", {"No", "Yes"}, My.Resources.OmniDesigner_Deliver) = "Yes" Then
                        RequestSignature()
                    Else
                        CompleteDelivery()
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Compared upper-cased: "T" and "t" read Sig_TenantLocation, "U" reads Sig_Individual, and any
    ''' other type, "B" included, reads Sig_Location.
    ''' </summary>
    Private Function SignatureSetting() As Integer
        Select Case UCase(ActiveLocation.LocationType)
            Case "T"
                Return Globals.Config.tblSystem.Sig_TenantLocation
            Case "U"
                Return Globals.Config.tblSystem.Sig_Individual
            Case Else
                Return Globals.Config.tblSystem.Sig_Location
        End Select
    End Function

    ''' <summary>
    ''' The signature pad is laid over MainFrm.Base and this method returns at once. Completion
    ''' continues in Sign_SignatureReady.
    ''' </summary>
    Private Sub RequestSignature()
        Sign = New SignatureController
        Sign.Dock = DockStyle.Fill
        MainFrm.Base.Controls.Add(Sign)
        Sign.BringToFront()
        Sign.Init("Please sign for " & ItemsScanned.Items.Count & " item(s)", New List(Of String), False, ItemsScanned.Items.Count & " item(s)")
    End Sub

    Private Sub Sign_SignatureReady(ByVal Sender As SignatureController, ByVal Body As String, ByVal SignedBy As String, ByVal ImagePath As String) Handles Sign.SignatureReady
        ' Without an image (signing cancelled) the delivery stays open.
        If Len(ImagePath) > 0 Then
            ' The image moves into Attachments under its own file name. File.Move throws if that
            ' name already exists there, and the delivery is then not completed.
            SignatureFileName = Paths.Attachments & System.IO.Path.GetFileName(ImagePath)
            Signatory = SignedBy
            System.IO.File.Move(ImagePath, SignatureFileName)
            CompleteDelivery()
        End If
    End Sub

    Private Sub CompleteDelivery()
        ' After a failed save the view stays open with its items, so Finish can be tried again.
        If Not SaveTransaction() Then Exit Sub
        Dim Answer As String = MsgBox(Me.TopLevelControl, "Confirm Deliveries" & vbCrLf & vbCrLf & BottomTx.Text & vbCrLf & vbCrLf & LocTx.Text, "Deliveries", {"Next Batch", "Finish"}, My.Resources.OmniDesigner_Deliver)
        ' Next Batch starts a fresh view with no location, in the same mode, before this one is
        ' disposed.
        If Answer = "Next Batch" Then MainFrm.StartDelivery("", Postman)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The whole file is read, one delivery appended, and the whole file rewritten; a missing file
    ''' starts an empty store.
    ''' </summary>
    Private Function SaveTransaction() As Boolean
        Dim Store As New Deliveries
        If System.IO.File.Exists(Paths.Transactions & "Deliveries.xml") Then
            Try
                Store = Store.Load(Paths.Transactions & "Deliveries.xml")
            Catch ex As Exception
                ' Nothing is saved over a file that could not be read.
                MsgBox(Me.TopLevelControl, ex.Message, "Exception")
                Return False
            End Try
        End If

        Dim Item As New Deliveries.Delivery
        Item.LocationID = CStr(ActiveLocation.LocationID)
        Item.ResolveLocationName = ActiveLocation.LocationName
        ' Only an exact upper-case "B" marks a badge location.
        Item.isBadge = ActiveLocation.LocationType = "B"
        Item.Barcodes = New ArrayList
        Item.RcptIDs = New ArrayList
        For Each Barcode As String In ItemsScanned.Items
            Item.Barcodes.Add(Barcode)
            ' Only barcodes that went through the picker add an entry: three barcodes with one
            ' picked recipient give three Barcodes and one RcptIDs.
            If RcptIDs.Contains(Barcode) Then Item.RcptIDs.Add(RcptIDs(Barcode))
        Next
        Item.DeliveredBy = Globals.CurrentUser.PersonName
        ' One timestamp feeds all three date fields, so they agree.
        Item.DeliveredAt = Date.Now
        Item.DateDelivered = Item.DeliveredAt
        Item.TimeDelivered = Item.DeliveredAt
        Item.Signatory = Signatory
        ' Only the file name is stored; the file itself lies in Attachments.
        If Len(SignatureFileName) > 0 Then Item.SignatureFileName = System.IO.Path.GetFileName(SignatureFileName)
        Item.TransactionGUID = Guid.NewGuid.ToString
        Store.Items.Add(Item)

        Try
            Store.Save(Paths.Transactions & "Deliveries.xml")
            Return True
        Catch ex As Exception
            MsgBox(Me.TopLevelControl, ex.Message, "Exception")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' A re-scan offers to remove the item. A barcode the device does not know needs its
    ''' recipient picked first; cancelling the picker drops the barcode.
    ''' </summary>
    Private Sub AddBarcode()
        Dim Barcode As String = ScanTx.Text
        ScanTx.Text = String.Empty
        ' Re-scan detection compares exact text, while IsKnownBarcode ignores case.
        If ItemsScanned.Items.Contains(Barcode) Then
            ItemsScanned.SelectedIndex = ItemsScanned.Items.IndexOf(Barcode)
            If MsgBox("Item Re-scanned. Would you like to remove this item?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Delivery Item") = MsgBoxResult.Yes Then
                ItemsScanned.Items.Remove(Barcode)
                RcptIDs.Remove(Barcode)
            End If
        ElseIf IsKnownBarcode(Barcode) OrElse PickRecipient(Barcode) Then
            ItemsScanned.Items.Add(Barcode)
            ItemsScanned.SelectedIndex = ItemsScanned.Items.Count - 1
        End If
        ' Recounted on every path: add, removal, declined removal or cancelled picker.
        BottomTx.Text = ItemsScanned.Items.Count & " Items Scanned"
        ScanTx.Focus()
    End Sub

    Private Function IsKnownBarcode(ByVal Barcode As String) As Boolean
        For Each B As Configuration.BarcodeLoc In Globals.Config.BarcodeLocations
            If UCase(B.Barcode) = UCase(Barcode) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' SelectRcpt overlays the view, and waitForSelection gives the picked ID or -1. A barcode
    ''' reaches this point only when it is not in the list, and removal also drops its RcptIDs
    ''' entry, so Add never meets an existing key.
    ''' </summary>
    Private Function PickRecipient(ByVal Barcode As String) As Boolean
        Dim Picker As New SelectRcpt
        Picker.Dock = DockStyle.Fill
        MainFrm.Base.Controls.Add(Picker)
        Picker.BringToFront()
        If Not Picker.Init() Then Return False
        Dim RcptID As Integer = Picker.waitForSelection()
        Picker.Dispose()
        If RcptID = -1 Then Return False
        RcptIDs.Add(Barcode, RcptID)
        Return True
    End Function

    Private Sub CancelCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        ' The caption tells which page is up. "Back" returns to Page1 and keeps the scanned items;
        ' "Cancel" disposes the view.
        If CancelCmd.Text = "Back" Then
            Page1.Visible = True
            Page2.Visible = False
            DoneCmd.Text = "Next"
            CancelCmd.Text = "Cancel"
            LocationTx.Focus()
        Else
            Me.Dispose()
        End If
    End Sub

    Private Sub LocationTx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LocationTx.KeyPress
        ' Enter with text acts as Next; Enter on an empty field does nothing.
        If e.KeyChar = Chr(Keys.Enter) AndAlso Len(LocationTx.Text) > 0 Then DoneCmd_Click(Nothing, Nothing)
    End Sub

    Private Sub ScanTx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ScanTx.KeyPress
        If e.KeyChar = Chr(Keys.Enter) AndAlso Len(ScanTx.Text) > 0 Then AddBarcode()
    End Sub

    Private Sub BrowseCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseCmd.Click
        ' LocationCallBack submits Page1 as if Next were pressed.
        LocationBrowser.ShowDialog(LocationTx, LocTx, New List(Of String), AddressOf LocationCallBack, False, Postman)
    End Sub

    Private Sub LocationCallBack()
        DoneCmd_Click(Nothing, Nothing)
    End Sub

End Class
