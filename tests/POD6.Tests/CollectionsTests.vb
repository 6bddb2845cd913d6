Imports POD6.Core.Elements

<Collection("Device")>
Public Class CollectionsTests

    ''' <summary>
    ''' Readies the device, forgets any saved Collections.xml, opens Collections and taps the given
    ''' choice in the view's MenuView1. The later Items.Single() checks hold only if this Forget
    ''' leaves no collection from an earlier test.
    ''' </summary>
    Private Function OpenCollections(ByVal Choice As String) As Control
        Device.Ready()
        Device.Forget("Collections.xml")
        Device.TapMenu("Collections")
        Dim View As Control = Device.View("CollectionsView")
        Device.TapMenu(Choice, CType(Device.Field(View, "MenuView1"), POD6.MenuView))
        Return View
    End Function

    <Fact>
    Public Sub CollectionFromTheGroupChecksTheLocationAndSavesTheBarcodes()
        Dim View As Control = OpenCollections("From Post Room")
        Device.Enter(View, "LocationTx", "LOC99")
        ' An unknown location such as LOC99 is refused with a message starting "Invalid location".
        ' LOC3 then passes without a prompt, so the scans that follow go against it.
        Assert.StartsWith("Invalid location", Device.Answer("OK"))
        Device.Enter(View, "LocationTx", "LOC3")
        Device.Enter(View, "ScanTx", "C1")
        Device.Enter(View, "ScanTx", "C2")
        ' A file that cannot be read is not saved over, and the collection stays on screen.
        Dim Spoilt As String = Device.Spoil("Collections.xml")
        Device.Press(View, "DoneCmd")
        Device.Answer("OK")
        ' Spoil returns the unreadable text it wrote. The file still equals that text after Done,
        ' so the save left it alone and the collection stayed open for a second Done.
        Assert.Equal(Spoilt, IO.File.ReadAllText(Device.AppDir & "Transactions/Collections.xml"))
        Device.Forget("Collections.xml")
        Device.Press(View, "DoneCmd")
        ' Once the file is forgotten, the second Done gets through, and its Finish prompt counts
        ' the two scans.
        Assert.Contains("2 Items Scanned", Device.Answer("Finish"))
        ' Waits for the view to close before reading the saved collection.
        Device.WaitFor(Function() View.IsDisposed)

        Dim Item As Collections.CollectionItem = Device.Saved(Of Collections)("Collections.xml").Items.Single()
        Assert.Equal("BYGROUP", Item.CallType)
        Assert.Equal("LOC3", Item.LocationBarcode)
        ' Barcodes are joined into one string with a semicolon after each, so C1 then C2 gives
        ' "C1;C2;". No signature is asked for on the post-room path, so Signature stays null.
        Assert.Equal("C1;C2;", Item.Barcodes)
        Assert.Null(Item.Signature)
    End Sub

    <Fact>
    Public Sub CollectionByCourierTakesCourierServiceLevelsAndASignature()
        Dim View As Control = OpenCollections("By Courier")
        ' The courier is picked from the InputController list before any scan. The service level
        ' is picked after the scan, from the list shown for it.
        Device.TapListItem(Device.Find("GDIListBox", Device.View("InputController")), "UPS")
        Device.Enter(View, "ScanTx", "CC1")
        Device.TapListItem(Device.Find("GDIListBox", Device.View("InputController")), "Next Day")
        Device.Press(View, "DoneCmd")
        Assert.Equal("Do you require a signature?", Device.Answer("Yes"))
        Device.Sign(Device.View("SignatureController"), "Amy Lee")
        Device.Answer("Finish")
        Device.WaitFor(Function() View.IsDisposed)

        Dim Item As Collections.CollectionItem = Device.Saved(Of Collections)("Collections.xml").Items.Single()
        Assert.Equal("BYCOURIER", Item.CallType)
        Assert.Equal("UPS", Item.Courier)
        Assert.Equal("CC1;", Item.Barcodes)
        ' ServiceLevels uses the same trailing-semicolon form as Barcodes. The signed name is
        ' stored as SignatureInital. Signature names a file under Attachments, which Inked checks
        ' for drawn strokes.
        Assert.Equal("Next Day;", Item.ServiceLevels)
        Assert.Equal("Amy Lee", Item.SignatureInital)
        Assert.True(Device.Inked(Device.AppDir & "Attachments/" & Item.Signature))
    End Sub

End Class
