Imports System.IO
Imports System.Reflection
Imports POD6.Core.Elements

<Collection("Device")>
Public Class DamagesTests

    ''' <summary>
    ''' Scanning a barcode in DamagesView opens the CameraController. That view is returned for the
    ''' photo and Done presses.
    ''' </summary>
    Private Function OpenCamera(ByVal Barcode As String) As Control
        Device.Ready()
        Device.Forget("Damages.xml")
        Device.TapMenu("Damages")
        Device.Enter(Device.View("DamagesView"), "ScanTx", Barcode)
        Return Device.View("CameraController")
    End Function

    ''' <summary>
    ''' Whether the camera view's camera has a live feed.
    ''' </summary>
    Private Function Running(ByVal Camera As Control) As Boolean
        ' Reads the controller's private Cam field and then that object's private NativeCam field,
        ' on the UI thread through OnUI. A non-null NativeCam counts as a live feed.
        Dim Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Return Device.OnUI(Function() GetType(POD6.Camera).GetField("NativeCam", Hidden).GetValue(GetType(POD6.CameraController).GetField("Cam", Hidden).GetValue(Camera)) IsNot Nothing)
    End Function

    <Fact>
    Public Sub DamageRecordKeepsTheBarcodeAndItsPhotoInAttachments()
        Dim Camera As Control = OpenCamera("D1")
        Device.Press(Camera, "TakePhotoCmd")
        ' Waits until the label shows one image, so Done sees the photo as collected.
        Device.WaitFor(Function() Device.Named(Camera, "ImageCountLbl").Text = "Images Collected: 1")
        Device.Press(Camera, "DoneCmd")
        Assert.Contains("Review Photos?", Device.Answer("No"))
        Assert.Contains("1 Photos Attached", Device.Answer("Finish"))

        Dim Item As Damages.DamagePhoto = Device.Saved(Of Damages)("Damages.xml").Items.Single()
        Assert.Equal("D1", Item.Barcode)
        ' ImagesPath is cast to Object before Single, which requires exactly one photo name. That
        ' name must exist as a file under Attachments.
        Dim Photo As String = CStr(Item.ImagesPath.Cast(Of Object).Single())
        Assert.True(File.Exists(Device.AppDir & "Attachments/" & Photo))

        ' A damages file that cannot be read is not saved over.
        Camera = OpenCamera("D3")
        ' The file is spoilt after OpenCamera, whose Forget would otherwise clear it. The check
        ' below shows the second damage record did not overwrite it.
        Dim Spoilt As String = Device.Spoil("Damages.xml")
        Device.Press(Camera, "TakePhotoCmd")
        Device.WaitFor(Function() Device.Named(Camera, "ImageCountLbl").Text = "Images Collected: 1")
        Device.Press(Camera, "DoneCmd")
        Device.Answer("No")
        Device.Answer("OK")
        Assert.Equal(Spoilt, File.ReadAllText(Device.AppDir & "Transactions/Damages.xml"))
        ' Forgets the spoilt file before the test ends.
        Device.Forget("Damages.xml")
    End Sub

    <Fact>
    Public Sub DamageWithoutAPhotoIsAborted()
        Device.Ready()
        Device.Forget("Damages.xml")
        Device.TapMenu("Damages")
        Dim View As Control = Device.View("DamagesView")
        ' Enter with no barcode starts no camera, and a second Enter no second camera.
        Device.Enter(View, "ScanTx", "")
        Assert.Null(Device.OnUI(Function() Device.Find("CameraController")))
        Device.Enter(View, "ScanTx", "D2")
        Dim Camera As Control = Device.View("CameraController")
        Device.Enter(View, "ScanTx", "D2")
        ' Exactly one CameraController sits under Base after D2 is entered twice.
        Assert.Equal(1, Device.OnUI(Function() Device.Named(Device.Main, "Base").Controls.OfType(Of POD6.CameraController).Count()))

        ' Not going on stops the camera for the empty review; Take Again starts it again.
        Device.Press(Camera, "DoneCmd")
        Device.Answer("No")
        ' Answering No to the review leaves NativeCam null. Pressing Take Again from the retake
        ' screen makes it live again.
        Assert.False(Running(Camera))
        Device.Press(Camera, "ReTakeCmd")
        Device.Press(Camera, "TakeAgainCmd")
        Assert.True(Running(Camera))

        Device.Press(Camera, "DoneCmd")
        ' With zero photos, answering Yes to proceed leads to the abort message, and no damages
        ' file is saved at all.
        Assert.Equal("No photos where taken do you wish to Proceed?", Device.Answer("Yes"))
        Assert.Equal("No damage photos were captured for the damage record.", Device.Answer("OK"))
        Assert.Null(Device.Saved(Of Damages)("Damages.xml"))
    End Sub

End Class
