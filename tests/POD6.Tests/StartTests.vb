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

<CollectionDefinition("Device", DisableParallelization:=True)>
Public Class DeviceCollection
End Class
