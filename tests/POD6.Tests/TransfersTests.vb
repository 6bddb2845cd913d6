Imports POD6.Core.Elements

<Collection("Device")>
Public Class TransfersTests

    <Fact>
    Public Sub TransferSavesTheBatchAndNextBatchStartsAnotherTransfer()
        Device.Ready()
        ' The file starts forgotten because Single below requires exactly one saved transfer item.
        Device.Forget("Transfers.xml")
        Device.TapMenu("Transfers")
        Dim View As Control = Device.View("TransfersView")
        Device.Enter(View, "LocationTx", "LOC3")
        Device.Enter(View, "ScanTx", "T1")
        Device.Enter(View, "ScanTx", "T2")
        Device.Enter(View, "ScanTx", "T1")
        ' Scanning T1 again asks to remove it; Yes removes it, which leaves only T2 in the batch.
        Assert.Equal("Item Re-scanned. Would you like to remove this item?", Device.AnswerMsgBox("Yes"))
        Device.Press(View, "DoneCmd")
        ' Next Batch saves the transfer and opens a new TransfersView on its first page.
        Assert.StartsWith("Confirm Transfer", Device.Answer("Next Batch"))
        Device.WaitFor(Function() View.IsDisposed)

        Dim Item As Transfers.TransferItem = Device.Saved(Of Transfers)("Transfers.xml").Items.Single()
        ' The location scanned as LOC3 is saved as ID 3.
        Assert.Equal("3", Item.LocationID)
        Assert.Equal(New Object() {"T2"}, Item.Barcodes.ToArray())
        Dim NextBatch As Control = Device.View("TransfersView")
        Assert.Equal("Transfers", Device.TextOf(NextBatch, "TitleTx"))
        Assert.True(Device.OnUI(Function() Device.Named(NextBatch, "Page1").Visible))
        Device.Press(NextBatch, "CancelCmd")
    End Sub

    <Fact>
    Public Sub AllocateTransfersToTheUsersOwnLocationAndRecommendsASync()
        Device.Ready()
        Device.Forget("Transfers.xml")
        Device.TapMenu("Postman")
        Device.TapMenu("Allocate")
        Dim View As Control = Device.View("TransfersView")
        Assert.Equal("Allocate", Device.TextOf(View, "TitleTx"))
        Assert.Equal("Postman Pat", Device.TextOf(View, "LocTx"))
        Device.Enter(View, "ScanTx", "A1")
        ' A file that cannot be read is not saved over, and the batch stays on screen.
        Dim Spoilt As String = Device.Spoil("Transfers.xml")
        Device.Press(View, "DoneCmd")
        Device.Answer("Finish")
        Device.Answer("OK")
        ' These three answers take the Done through its prompts while the file cannot be read; the
        ' file's spoilt text must be unchanged afterwards.
        Device.Answer("No")
        Assert.Equal(Spoilt, IO.File.ReadAllText(Device.AppDir & "Transactions/Transfers.xml"))
        Device.Forget("Transfers.xml")
        Device.Press(View, "DoneCmd")
        Assert.StartsWith("Confirm Allocate", Device.Answer("Finish"))
        ' After Finish, a full sync is offered, and No declines it.
        Assert.Equal("A full sync is recommended. Sync device now?", Device.Answer("No"))

        Dim Item As Transfers.TransferItem = Device.Saved(Of Transfers)("Transfers.xml").Items.Single()
        ' The allocation goes to the user's own location, shown as Postman Pat and saved as ID 6.
        Assert.Equal("6", Item.LocationID)
        Assert.Equal(New Object() {"A1"}, Item.Barcodes.ToArray())
        Device.TapMenu("Back")
    End Sub

    <Fact>
    Public Sub AllocateWithoutAUserLocationSaysSo()
        ' The clerk user has no location barcode, so Allocate stops with a message.
        Device.Ready("clerk", "5678")
        Device.TapMenu("Postman")
        Device.TapMenu("Allocate")
        Assert.StartsWith("The current user does not have a valid location barcode", Device.AnswerMsgBox("OK"))
        Device.TapMenu("Back")
    End Sub

End Class
