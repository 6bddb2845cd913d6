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
