''' <summary>
''' Tests the program's start: first the logged-out menu captions in their order and a Login tap
''' through the user picker and the login view, both cancelled, then that MsgBox and InputBox return
''' an empty string once the panel hosting them is disposed. DeviceCollection puts every Device
''' class into one non-parallel collection sharing a StopBackend fixture, whose Dispose stops the
''' back end and deletes Backend.Data recursively when it exists.
''' </summary>
<Collection("Device")>
Public Class StartTests

    <Fact>
    Public Sub StartShowsLoggedOutMenuAndATapOpensItsView()
        Device.Start()
        Assert.Equal(New String() {"Login", "Sync Device", "Quick Sync", "Exit", "Settings"}, Device.StartMenu)

        If Device.MenuCaptions().Contains("Logout") Then Device.Logout()
        Device.TapMenu("Login")
        Dim Picker As Control = Device.View("SelectUserView")
        Device.Press(Picker, "CancelCmd")
        Dim Login As Control = Device.View("UserLogin")
        Device.Press(Login, "CancelCmd")
        Device.WaitFor(Function() Login.IsDisposed)
    End Sub

    <Fact>
    Public Sub AMessageOrInputBoxStopsWaitingWhenItsWindowGoesAway()
        Device.Start()
        Dim Answers As New List(Of String)
        Dim Host As Panel = Nothing
        Dim Boxes As New List(Of Action) From {
            Sub() Answers.Add(POD6.MsgBoxControllerExtender.MsgBox(Host, "Waiting")),
            Sub() Answers.Add(POD6.InputControllerExtender.InputBox(Host, New System.Windows.Forms.TextBox, "Waiting"))}
        For Each Box As Action In Boxes
            ' Host is reassigned before each post; the posted lambdas read it when they run, so
            ' each box gets the new panel.
            Device.OnUI(Sub()
                            Host = New Panel With {.Dock = DockStyle.Fill}
                            Device.Main.Controls.Add(Host)
                            Host.BringToFront()
                        End Sub)
            Device.Post(Box)
            Device.OnUI(Sub() Host.Dispose())
            ' Waiting for the answer count to reach the box's position plus one keeps the next box
            ' from starting early.
            Device.WaitFor(Function() Answers.Count = Boxes.IndexOf(Box) + 1)
        Next
        Assert.Equal(New String() {"", ""}, Answers.ToArray())
    End Sub

End Class

''' <summary>
''' The device's tests run one at a time; the back end stops when they are through, and its
''' copy of the data goes.
''' </summary>
<CollectionDefinition("Device", DisableParallelization:=True)>
Public Class DeviceCollection
    Implements ICollectionFixture(Of StopBackend)
End Class

Public Class StopBackend
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        Backend.Stop()
        If IO.Directory.Exists(Backend.Data) Then IO.Directory.Delete(Backend.Data, True)
    End Sub
End Class
