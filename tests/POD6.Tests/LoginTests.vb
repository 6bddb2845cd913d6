Imports System.IO
Imports System.Xml

<Collection("Device")>
Public Class LoginTests

    <Fact>
    Public Sub LoginChecksThePasswordOfThePickedUserAndLogoutAsksFirst()
        Device.Ready()
        Device.Logout()
        Device.TapMenu("Login")
        Dim Picker As Control = Device.View("SelectUserView")
        Device.TapListItem(Device.Field(Picker, "UserList"), "postman")
        Device.Press(Picker, "DoneCmd")
        Dim Login As Control = Device.View("UserLogin")
        Assert.Equal("postman", Device.TextOf(Login, "UsernameTx"))

        Device.Enter(Login, "PasswordTx", "4321")
        Assert.Equal("Invalid username or password", Device.Answer("OK"))
        Device.Enter(Login, "PasswordTx", "1234")
        Device.WaitFor(Function() Login.IsDisposed)
        Device.WaitFor(Function() Device.Status().Contains("[postman]"))
        Assert.Contains("Deliveries", Device.MenuCaptions())

        Device.TapMenu("Logout")
        Assert.Equal("Are you sure you want to logout?", Device.Answer("No"))
        Assert.Contains("Logout", Device.MenuCaptions())
        Device.Logout()
        Assert.Equal(Device.StartMenu, Device.MenuCaptions())
    End Sub

    <Fact>
    Public Sub SettingsAskTheExitPasswordThenSaveTheCustomerAndOptions()
        Device.Ready()
        Device.Logout()
        Device.TapMenu("Settings")
        Device.AnswerInput("guess")
        Assert.Equal("Invalid Password.", Device.Answer("OK"))
        Assert.Null(Device.OnUI(Function() Device.Find("SettingsPage")))

        ChangeSettings("DEMO02", "proxy.example", "3128", False)
        Assert.Equal("DEMO02", File.ReadAllText(Device.AppDir & "Config.txt"))
        Dim Saved As New XmlDocument
        Saved.Load(Device.ConfigFile)
        Assert.Equal("proxy.example", Saved.SelectSingleNode("/Configuration/proxy").InnerText)
        Assert.Equal("3128", Saved.SelectSingleNode("/Configuration/proxyPort").InnerText)
        Assert.Equal("false", Saved.SelectSingleNode("/Configuration/AllowIncomingDelivies").InnerText)

        ChangeSettings(Backend.Customer, "", "8083", True)
        Assert.Equal(Backend.Customer, File.ReadAllText(Device.AppDir & "Config.txt"))
    End Sub

    Private Sub ChangeSettings(ByVal Customer As String, ByVal Proxy As String, ByVal Port As String, ByVal Incoming As Boolean)
        Device.TapMenu("Settings")
        Device.AnswerInput(POD6.Globals.Config.ExitPassword)
        Dim Page As Control = Device.View("SettingsPage")
        Device.SetText(Page, "CustomerID", Customer)
        Device.SetText(Page, "ProxyTx", Proxy)
        Device.SetText(Page, "ProxyPort", Port)
        Device.OnUI(Sub() CType(Device.Named(Page, "CheckBox1"), CheckBox).Checked = Incoming)
        Device.Press(Page, "DoneCmd")
        Device.WaitFor(Function() Page.IsDisposed)
    End Sub

End Class
