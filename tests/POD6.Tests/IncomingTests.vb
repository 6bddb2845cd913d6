Imports System.IO
Imports POD6.Core.Elements

<Collection("Device")>
Public Class IncomingTests

    <Fact>
    Public Sub IncomingAsksForRequiredChoicesAndABarcodeThenSavesTheItem()
        Device.Ready()
        ' Clears any Incoming.xml left by an earlier run, so the single item read at the end comes
        ' from this test alone.
        Device.Forget("Incoming.xml")
        Device.TapMenu("Incoming")
        Dim View As Control = Device.View("IncomingView")
        ' Searching only once the grid has its data makes the Enter below act on a loaded list.
        Device.WaitFor(Function() CType(Device.Named(View, "Grid"), DataGrid).DataSource IsNot Nothing)
        Device.Enter(View, "SearchTx", "Smith")
        ' The caption turning to Confirm shows the search settled on one recipient, whose name
        ' fields are checked next.
        Device.WaitFor(Function() Device.Named(View, "NextCmd").Text = "Confirm")
        Assert.Equal("Jane", Device.TextOf(View, "FirstNameTx"))
        Assert.Equal("Smith", Device.TextOf(View, "LastNameTx"))
        ' The first press confirms the recipient; the second tries to move on with no courier
        ' chosen, which brings up the MsgBox answered below.
        Device.Press(View, "NextCmd")
        Device.Press(View, "NextCmd")
        Assert.Equal("Please select a Courier", Device.AnswerMsgBox("OK"))
        Choose(View, "CourierTx", "UPS")
        Device.Press(View, "NextCmd")
        Assert.Equal("Please select a Package Type", Device.AnswerMsgBox("OK"))
        Choose(View, "PackageTypeTx", "Parcel")
        Device.Press(View, "NextCmd")

        Device.WaitFor(Function() Device.Named(View, "ScanTx").Visible)
        Device.Press(View, "NextCmd")
        Assert.Equal("Please scan at least one barcode.", Device.AnswerMsgBox("OK"))
        Device.Enter(View, "ScanTx", "in1")
        Device.Enter(View, "ScanTx", "in2")
        ' Scanning in1 a second time raises the duplicate prompt, and Yes removes it, so only in2
        ' is left.
        Device.Enter(View, "ScanTx", "in1")
        Assert.Equal("The barcode has already been scanned. Remove Barcode?", Device.AnswerMsgBox("Yes"))
        Device.Press(View, "NextCmd")
        Device.SetText(View, "TextBox1", "Left at reception")
        Device.Press(View, "NextCmd")
        Device.WaitFor(Function() Device.Named(View, "NextCmd").Text = "Finish")
        ' A file that cannot be read is not saved over, and the item stays on screen.
        Dim Spoilt As String = Device.Spoil("Incoming.xml")
        ' With the file spoilt, Finish brings up a message, the file is left as it was and the
        ' view stays open.
        Device.Press(View, "NextCmd")
        Device.Answer("OK")
        Assert.Equal(Spoilt, File.ReadAllText(Device.AppDir & "Transactions/Incoming.xml"))
        ' With the spoilt file gone, the next Finish saves afresh and the view closes.
        Device.Forget("Incoming.xml")
        Device.Press(View, "NextCmd")
        Device.WaitFor(Function() View.IsDisposed)

        Dim Item As IncomingClass.IncomingItem = Device.Saved(Of IncomingClass)("Incoming.xml").Items.Single()
        Assert.Equal("Jane Smith", Item.RecipientName)
        Assert.Equal("UPS", Item.Courier)
        Assert.Equal(2, Item.CourierID)
        Assert.Equal("Parcel", Item.PackageType)
        ' The one barcode left is stored in upper case.
        Assert.Equal(New String() {"IN2"}, Item.Barcodes.ToArray())
        Assert.Equal("Left at reception", Item.Remarks)
        Assert.Equal("postman", Item.AddedBy)
    End Sub

    ''' <summary>
    ''' Selects by caption without a tap; a caption not in the list gives index -1, which leaves
    ''' nothing selected.
    ''' </summary>
    Private Sub Choose(ByVal View As Control, ByVal Name As String, ByVal Choice As String)
        Device.OnUI(Sub()
                        Dim Box As ComboBox = CType(Device.Named(View, Name), ComboBox)
                        Box.SelectedIndex = Box.Items.IndexOf(Choice)
                    End Sub)
    End Sub

End Class
