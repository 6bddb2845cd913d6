Imports System.IO
Imports System.Xml

<Collection("Device")>
Public Class LoginTests

    <Fact>
    Public Sub LoginChecksThePasswordOfThePickedUserAndLogoutAsksFirst()
        Device.Ready()
        ' The test starts logged out, so the menu offers Login; the last Logout below shows that
        ' this state is the start menu.
        Device.Logout()
        Device.TapMenu("Login")
        Dim Picker As Control = Device.View("SelectUserView")
        ' Picking postman in the user list and pressing Done fills UsernameTx of the login view
        ' that follows, as the next assertion checks.
        Device.TapListItem(Device.Field(Picker, "UserList"), "postman")
        Device.Press(Picker, "DoneCmd")
        Dim Login As Control = Device.View("UserLogin")
        Assert.Equal("postman", Device.TextOf(Login, "UsernameTx"))

        Device.Enter(Login, "PasswordTx", "4321")
        ' A wrong password brings a message box whose text Answer returns after pressing OK, and
        ' the login view stays open for the next try.
        Assert.Equal("Invalid username or password", Device.Answer("OK"))
        Device.Enter(Login, "PasswordTx", "1234")
        ' The login view is disposed before the status shows the user in brackets, so the menu
        ' checks below see the logged-in menu.
        Device.WaitFor(Function() Login.IsDisposed)
        Device.WaitFor(Function() Device.Status().Contains("[postman]"))
        Assert.Contains("Deliveries", Device.MenuCaptions())
        ' The longer menu slides down as far as its last caption, drawn 10 pixels below its icon.
        Dim Menu As POD6.MenuView = Device.OnUI(Function() Device.MainMenu())
        Dim Screen As Control = Device.OnUI(Function() Device.Named(Menu, "Slider").Controls(0))
        Dim Shown As Integer = Device.Slide(Menu, 100, 250, -1000)
        Dim Last As POD6.MenuView.MenuItem = Device.OnUI(Function() Menu.Items.MenuItems.Last())
        ' With Dest.Bottom at 400 and a 13-pixel font, the last caption ends at 400 + 10 + 13 =
        ' 423; a returned slide of -150 places it at 273, which must lie between 0 and the
        ' screen's height.
        Assert.InRange(Last.Dest.Bottom + 10 + Device.OnUI(Function() Menu.Font.Height) + Shown, 0, Device.OnUI(Function() Screen.Height))

        Device.TapMenu("Logout")
        ' Answering No keeps the user logged in, so Logout is still on the menu.
        Assert.Equal("Are you sure you want to logout?", Device.Answer("No"))
        Assert.Contains("Logout", Device.MenuCaptions())
        Device.Logout()
        Assert.Equal(Device.StartMenu, Device.MenuCaptions())
    End Sub

    <Fact>
    Public Sub TheOnScreenEnterLeavesAWrongPasswordsMessageClosableAndLogsInWithTheRightOne()
        Device.Ready()
        Device.Logout()
        Device.TapMenu("Login")
        ' Cancelling the user picker still opens the login view, so the username is typed in
        ' directly.
        Device.Press(Device.View("SelectUserView"), "CancelCmd")
        Dim Login As Control = Device.View("UserLogin")
        Device.SetText(Login, "UsernameTx", "postman")
        Dim Password As Control = Device.Field(Login, "PasswordTx")
        ' Clicking the label inside the password field opens the on-screen keyboard.
        Device.Click(Device.OnUI(Function() Password.Controls.OfType(Of Label).First()))
        ' The first keyboard of a process passes the registration gate's countdown first.
        Dim Keys As Control = Device.WaitFor(Function() Device.Find("KeyBoardPanel"))
        ' Each token clicks the key whose Tag equals it; First throws when no key matches, which
        ' fails the test.
        Dim Type As Action(Of String()) = Sub(Tokens) Array.ForEach(Tokens, Sub(Typed) Device.Click(Device.OnUI(Function() Keys.Controls.Cast(Of Control).First(Function(K) CStr(K.Tag) = Typed))))
        Type({"9", "Enter"})
        Dim Box As Control = Device.WaitFor(Function() Device.Find("MessageBoxController"))
        Assert.Equal("Invalid username or password", Device.TextOf(Box, "BodyTx"))
        ' The first control in the box's Footer closes the box, and the wait for its disposal
        ' requires that.
        Device.Click(Device.OnUI(Function() Device.Named(Box, "Footer").Controls(0)))
        Device.WaitFor(Function() Box.IsDisposed)

        ' The keyboard follows the field the user taps.
        Device.Click(Device.OnUI(Function() Password.Controls.OfType(Of System.Windows.Forms.TextBox).First()))
        Type({"1", "2", "3", "4", "Enter"})
        Device.WaitFor(Function() Login.IsDisposed)
        Assert.Contains("Logout", Device.MenuCaptions())
    End Sub

    <Fact>
    Public Sub SettingsAskTheExitPasswordThenSaveTheCustomerAndOptions()
        Device.Ready()
        Device.Logout()
        Device.TapMenu("Settings")
        ' The wrong exit password is refused, and SettingsPage never opens.
        Device.AnswerInput("guess")
        Assert.Equal("Invalid Password.", Device.Answer("OK"))
        Assert.Null(Device.OnUI(Function() Device.Find("SettingsPage")))

        ' Config.txt receives only the customer ID, while proxy, port and the incoming flag
        ' (written in lowercase) go to the XML configuration file.
        ChangeSettings("DEMO02", "proxy.example", "3128", False)
        Assert.Equal("DEMO02", File.ReadAllText(Device.AppDir & "Config.txt"))
        Dim Saved As New XmlDocument
        Saved.Load(Device.ConfigFile)
        Assert.Equal("proxy.example", Saved.SelectSingleNode("/Configuration/proxy").InnerText)
        Assert.Equal("3128", Saved.SelectSingleNode("/Configuration/proxyPort").InnerText)
        Assert.Equal("false", Saved.SelectSingleNode("/Configuration/AllowIncomingDelivies").InnerText)

        ' Setting the customer back to Backend.Customer lets later tests keep reaching the back
        ' end.
        ChangeSettings(Backend.Customer, "", "8083", True)
        Assert.Equal(Backend.Customer, File.ReadAllText(Device.AppDir & "Config.txt"))
    End Sub

    <Fact>
    Public Sub QuickSyncGoesThroughTheProxyUnlessItIsOnlyForTheCradle()
        Device.Ready()
        Device.Logout()
        Dim Settings As String = File.ReadAllText(Device.ConfigFile)
        ' A back end named by a host that only the proxy, the back end itself, reaches.
        File.WriteAllText(Device.ConfigFile, Settings.Replace("127.0.0.1", "elrolor.invalid"))
        Try
            ChangeSettings(Backend.Customer, "127.0.0.1", CStr(Backend.Port), True, False)
            Dim View As Control = Device.Sync("Quick Sync")
            Assert.Equal("Sync Completed", Device.TextOf(View, "StatusTx"))
            Device.Press(View, "DoneCmd")

            ' With ProxyDock checked, the proxy is kept for the cradle, so the sync reaches for
            ' the unreachable host and fails.
            ChangeSettings(Backend.Customer, "127.0.0.1", CStr(Backend.Port), True, True)
            View = Device.Sync("Quick Sync")
            Assert.Equal("Sync Failed", Device.TextOf(View, "StatusTx"))
            Device.Press(View, "CancelCmd")
        Finally
            ' The configuration is restored even when an assertion fails, so the replaced host
            ' name never reaches later tests.
            File.WriteAllText(Device.ConfigFile, Settings)
        End Try
    End Sub

    ''' <summary>
    ''' Opens Settings with the real exit password, fills the page and presses Done; OnlyDocked
    ''' defaults to True.
    ''' </summary>
    Private Sub ChangeSettings(ByVal Customer As String, ByVal Proxy As String, ByVal Port As String, ByVal Incoming As Boolean, Optional ByVal OnlyDocked As Boolean = True)
        Device.TapMenu("Settings")
        Device.AnswerInput(POD6.Globals.Config.ExitPassword)
        Dim Page As Control = Device.View("SettingsPage")
        Device.SetText(Page, "CustomerID", Customer)
        Device.SetText(Page, "ProxyTx", Proxy)
        Device.SetText(Page, "ProxyPort", Port)
        ' Check boxes are set through OnUI because the page's controls belong to the UI thread.
        Device.OnUI(Sub() CType(Device.Named(Page, "CheckBox1"), CheckBox).Checked = Incoming)
        Device.OnUI(Sub() CType(Device.Named(Page, "ProxyDock"), CheckBox).Checked = OnlyDocked)
        Device.Press(Page, "DoneCmd")
        ' Waiting for the page's disposal makes sure the settings are saved before the caller
        ' reads the files.
        Device.WaitFor(Function() Page.IsDisposed)
    End Sub

End Class
