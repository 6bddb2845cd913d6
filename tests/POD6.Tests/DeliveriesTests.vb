Imports POD6.Core.Elements

<Collection("Device")>
Public Class DeliveriesTests

    ''' <summary>
    ''' Readies the device, forgets any saved Deliveries.xml so each test's Items.Single() sees only
    ''' its own delivery, and opens the Deliveries view.
    ''' </summary>
    Private Function OpenDeliveries() As Control
        Device.Ready()
        Device.Forget("Deliveries.xml")
        Device.TapMenu("Deliveries")
        Return Device.View("DeliveriesView")
    End Function

    <Fact>
    Public Sub DeliveryChecksLocationAndItemsThenSavesIt()
        Dim View As Control = OpenDeliveries()
        Device.Enter(View, "LocationTx", "LOC99")
        Assert.StartsWith("Invalid location", Device.Answer("OK"))
        Device.Enter(View, "LocationTx", "LOC3")
        Device.Press(View, "DoneCmd")
        ' Done with a location but no barcode is refused before any signature prompt.
        Assert.Equal("Please scan at least one barcode.", Device.Answer("OK"))
        Device.Enter(View, "ScanTx", "PKG1001")
        ' A file that cannot be read is not saved over, and the delivery stays on screen.
        Dim Spoilt As String = Device.Spoil("Deliveries.xml")
        Device.Press(View, "DoneCmd")
        Device.Answer("No")
        Device.Answer("OK")
        ' With the file spoilt, Done asks about a signature (No) and then reports an error (OK).
        ' The file is left as Spoil wrote it, and the second Done after Forget goes through.
        Assert.Equal(Spoilt, IO.File.ReadAllText(Device.AppDir & "Transactions/Deliveries.xml"))
        Device.Forget("Deliveries.xml")
        Device.Press(View, "DoneCmd")
        Assert.Equal("Do you require a signature?", Device.Answer("No"))
        Assert.StartsWith("Confirm Deliveries", Device.Answer("Finish"))
        Device.WaitFor(Function() View.IsDisposed)

        Dim Item As Deliveries.Delivery = Device.Saved(Of Deliveries)("Deliveries.xml").Items.Single()
        ' LOC3 is stored as LocationID "3" and resolves to "Floor 1". PKG1001 adds no recipient
        ' ID, so RcptIDs is empty. Barcodes and RcptIDs are compared as Object arrays.
        Assert.Equal("3", Item.LocationID)
        Assert.Equal("Floor 1", Item.ResolveLocationName)
        Assert.Equal(New Object() {"PKG1001"}, Item.Barcodes.ToArray())
        Assert.Empty(Item.RcptIDs)
        Assert.Equal("postman", Item.DeliveredBy)
        Assert.Null(Item.SignatureFileName)
        Assert.False(String.IsNullOrEmpty(Item.TransactionGUID))
    End Sub

    <Fact>
    Public Sub MyDeliveriesBrowsesThePostmansLocationsAndTakesASignature()
        Device.Ready()
        Device.Forget("Deliveries.xml")
        Device.TapMenu("Postman")
        Device.TapMenu("My Deliveries")
        Dim View As Control = Device.View("DeliveriesView")
        Assert.Equal("My Deliveries", Device.TextOf(View, "TitleTx"))
        Device.Press(View, "BrowseCmd")
        Dim Browser As Control = Device.View("LocationBrowser")
        ' Browse lists the postman's locations, each with a count in parentheses, in this exact
        ' order. Picking Floor 1 gives location 3, as checked below.
        Dim Shown As String() = Device.OnUI(Function() CType(Device.Named(Browser, "LocationList"), POD6.GDIListBox).Items.Select(Function(I) I.Text).ToArray())
        Assert.Equal(New String() {"Floor 1 (1)", "Reception (1)"}, Shown)
        Device.TapListItem(Device.Field(Browser, "LocationList"), "Floor 1 (1)")
        Device.Press(Browser, "DoneCmd")
        Device.Enter(View, "ScanTx", "PKG1001")
        Device.Press(View, "DoneCmd")
        Device.Answer("Yes")
        Device.Sign(Device.View("SignatureController"), "Jane Smith")
        Device.Answer("Finish")
        ' Leaves the postman menu before the saved file is read.
        Device.TapMenu("Back")

        Dim Item As Deliveries.Delivery = Device.Saved(Of Deliveries)("Deliveries.xml").Items.Single()
        Assert.Equal("3", Item.LocationID)
        Assert.Equal("Jane Smith", Item.Signatory)
        Assert.True(Device.Inked(Device.AppDir & "Attachments/" & Item.SignatureFileName))
    End Sub

    <Fact>
    Public Sub ASignatoryIsFoundByABadgeOfTheProfilesLength()
        Device.Ready()
        Dim Profile As String = IO.Path.Combine(Backend.CustomerData, "system.xml")
        Dim Shipped As String = IO.File.ReadAllText(Profile)
        ' Adds badge length limits of 6 to the server's profile, just before GroupName, and Quick
        ' Sync brings that profile to the device.
        IO.File.WriteAllText(Profile, Shipped.Replace("<GroupName>", "<IDBadgeMinLength>6</IDBadgeMinLength><IDBadgeMaxLength>6</IDBadgeMaxLength><GroupName>"))
        Try
            Device.Press(Device.Sync("Quick Sync"), "DoneCmd")
            Dim View As Control = OpenDeliveries()
            Device.Enter(View, "LocationTx", "LOC3")
            Device.Enter(View, "ScanTx", "PKG1001")
            Device.Press(View, "DoneCmd")
            Device.Answer("Yes")
            Dim Pad As Control = Device.View("SignatureController")
            Device.Enter(Pad, "ScanBadgeTx", "B100011")
            ' B100011 has seven characters, so it is outside the 6 to 6 range and is refused.
            Assert.Equal("Invalid Badge ID", Device.AnswerMsgBox("OK"))
            ' B10001 has six characters and finds Jane Smith as the signatory.
            Device.Enter(Pad, "ScanBadgeTx", "B10001")
            Assert.Equal("Jane Smith", Device.TextOf(Pad, "SignatoryTx"))
            Device.Press(Pad, "CancelCmd")
            Device.Press(View, "CancelCmd")
            Device.Press(View, "CancelCmd")
            Device.WaitFor(Function() View.IsDisposed)
        Finally
            ' Puts back the shipped profile even when an assert above fails. The sync after
            ' Finally then returns the device to it.
            IO.File.WriteAllText(Profile, Shipped)
        End Try
        Device.Press(Device.Sync("Quick Sync"), "DoneCmd")
    End Sub

    <Fact>
    Public Sub AnUnknownBarcodeNeedsARecipientAndCancelDropsIt()
        Dim View As Control = OpenDeliveries()
        Device.Enter(View, "LocationTx", "LOC5")
        ' NEW1 is not a known barcode, so the recipient picker opens. Searching "Brown" and taking
        ' row 0 adds one item.
        Device.Enter(View, "ScanTx", "NEW1")
        Dim Picker As Control = Device.View("SelectRcpt")
        Device.SetText(Picker, "SearchTx", "Brown")
        Device.Press(Picker, "SearchCmd")
        Device.TapGridRow(Device.Field(Picker, "Grid"), 0)
        Device.Press(Picker, "NextCmd")
        Device.WaitFor(Function() Device.Named(View, "BottomTx").Text = "1 Items Scanned")
        Device.Enter(View, "ScanTx", "NEW2")
        ' Cancelling the picker for NEW2 drops that scan, so the count stays at one.
        Device.Press(Device.View("SelectRcpt"), "CancelCmd")
        Assert.Equal("1 Items Scanned", Device.TextOf(View, "BottomTx"))
        Device.Press(View, "DoneCmd")
        Device.Answer("No")
        Device.Answer("Finish")

        Dim Item As Deliveries.Delivery = Device.Saved(Of Deliveries)("Deliveries.xml").Items.Single()
        Assert.Equal(New Object() {"NEW1"}, Item.Barcodes.ToArray())
        ' Only NEW1 is saved, with recipient ID 2 from the row chosen in the Brown search.
        Assert.Equal(New Object() {2}, Item.RcptIDs.ToArray())
    End Sub

    <Fact>
    Public Sub ThePickerAfterAnIncomingSearchRecordsTheTappedRecipientEvenOnItsFirstRow()
        Device.Ready()
        Device.TapMenu("Incoming")
        Dim Incoming As Control = Device.View("IncomingView")
        ' Waits for the Incoming grid to be bound before searching it.
        Device.WaitFor(Function() CType(Device.Named(Incoming, "Grid"), DataGrid).DataSource IsNot Nothing)
        Device.Enter(Incoming, "SearchTx", "Jane Lee")
        Device.Press(Incoming, "CancelCmd")
        Dim View As Control = OpenDeliveries()
        Device.Enter(View, "LocationTx", "LOC5")
        ' The picker lists Smith Jane (1) and Lee Amy (3), the rows Incoming's search left.
        For Each Row As Integer In {1, 0}
            Device.Enter(View, "ScanTx", "NEW" & Row)
            Dim Picker As Control = Device.View("SelectRcpt")
            Device.TapGridRow(Device.Field(Picker, "Grid"), Row)
            Device.Press(Picker, "NextCmd")
            ' Waits for this picker to close, so the next pass's View("SelectRcpt") finds the new
            ' picker.
            Device.WaitFor(Function() Picker.IsDisposed)
        Next
        Device.Press(View, "DoneCmd")
        Device.Answer("No")
        Device.Answer("Finish")

        ' NEW1 took row 1 (Lee Amy, ID 3) and NEW0 took row 0 (Smith Jane, ID 1), giving {3, 1}.
        ' The row-0 tap is recorded as well.
        Assert.Equal(New Object() {3, 1}, Device.Saved(Of Deliveries)("Deliveries.xml").Items.Single().RcptIDs.ToArray())
    End Sub

End Class
