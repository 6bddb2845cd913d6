Imports System.IO
Imports POD6.Core.Elements

<Collection("Device")>
Public Class DamagesTests

    Private Function OpenCamera(ByVal Barcode As String) As Control
        Device.Ready()
        Device.Forget("Damages.xml")
        Device.TapMenu("Damages")
        Device.Enter(Device.View("DamagesView"), "ScanTx", Barcode)
        Return Device.View("CameraController")
    End Function

    <Fact>
    Public Sub DamageRecordKeepsTheBarcodeAndItsPhotoInAttachments()
        Dim Camera As Control = OpenCamera("D1")
        Device.Press(Camera, "TakePhotoCmd")
        Device.WaitFor(Function() Device.Named(Camera, "ImageCountLbl").Text = "Images Collected: 1")
        Device.Press(Camera, "DoneCmd")
        Assert.Contains("Review Photos?", Device.Answer("No"))
        Assert.Contains("1 Photos Attached", Device.Answer("Finish"))

        Dim Item As Damages.DamagePhoto = Device.Saved(Of Damages)("Damages.xml").Items.Single()
        Assert.Equal("D1", Item.Barcode)
        Dim Photo As String = CStr(Item.ImagesPath.Cast(Of Object).Single())
        Assert.True(File.Exists(Device.AppDir & "Attachments/" & Photo))
    End Sub

    <Fact>
    Public Sub DamageWithoutAPhotoIsAborted()
        Dim Camera As Control = OpenCamera("D2")
        Device.Press(Camera, "DoneCmd")
        Assert.Equal("No photos where taken do you wish to Proceed?", Device.Answer("Yes"))
        Assert.Equal("No damage photos were captured for the damage record.", Device.Answer("OK"))
        Assert.Null(Device.Saved(Of Damages)("Damages.xml"))
    End Sub

End Class
