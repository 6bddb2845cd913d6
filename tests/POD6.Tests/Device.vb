Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' POD6 running in this process as its own start runs it (My.MyApplication's Main), on a UI
''' thread of its own. Tests act on it as a user would, through the form's message loop: menu
''' taps, text and Enter in fields, button presses and answers to its dialogs. Actions that may
''' open a dialog are posted, so the test thread stays free to answer it.
''' </summary>
Public Class Device
    Public Shared Main As Form
    ''' <summary>
    ''' The menu as the program first showed it.
    ''' </summary>
    Public Shared StartMenu As String()
    Public Shared ReadOnly AppDir As String = Path.GetDirectoryName(New Uri(GetType(POD6.MainFrm).Assembly.CodeBase).LocalPath) & "/"
    Public Const ConfigFile As String = "/Program Files/pod6/config2.xml"

    Private Shared ReadOnly Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ''' <summary>
    ''' Starts the program once per test run on a device with no data and no one logged in. The
    ''' settings file points it at the back end on this machine; auto sync is off unless a test
    ''' starts it. Not Fresh keeps the device as it is.
    ''' </summary>
    Public Shared Sub Start(Optional ByVal Fresh As Boolean = True)
        If Main IsNot Nothing Then Exit Sub
        If Fresh Then
            For Each Folder As String In {"Transactions", "Attachments"}
                If Directory.Exists(AppDir & Folder) Then Directory.Delete(AppDir & Folder, True)
            Next
            Wipe()
            File.WriteAllText(AppDir & "Config.txt", Backend.Customer)
        End If

        Dim UI As New Thread(AddressOf RunProgram)
        UI.SetApartmentState(ApartmentState.STA)
        UI.IsBackground = True
        UI.Start()
        Dim Until As Date = Date.Now.AddSeconds(60)
        Do While Main Is Nothing
            If Date.Now > Until OrElse Not UI.IsAlive Then Throw New TimeoutException("POD6 did not start: " & Convert.ToString(Failure))
            Thread.Sleep(200)
            For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray()
                ' Under Mono, Invoke runs on the caller's thread until the form's thread owns it.
                If TypeOf F Is POD6.MainFrm AndAlso F.IsHandleCreated AndAlso F.InvokeRequired Then Main = F
            Next
        Loop
        WaitFor(Function() MainMenu().Items.MenuItems.Count > 0)
        StartMenu = MenuCaptions()
    End Sub

    ''' <summary>
    ''' A device that has never synced: no database, and settings that only name the back end.
    ''' </summary>
    Public Shared Sub Wipe()
        If File.Exists(AppDir & "elrolor.sql") Then File.Delete(AppDir & "elrolor.sql")
        Directory.CreateDirectory(Path.GetDirectoryName(ConfigFile))
        File.WriteAllText(ConfigFile, "<Configuration><ServiceURL>" & Backend.ServiceUrl & "</ServiceURL>" & _
                          "<EnableAutoSync>false</EnableAutoSync></Configuration>")
    End Sub

    ''' <summary>
    ''' The program at its main menu, synced once with the back end and with User logged in.
    ''' </summary>
    Public Shared Sub Ready(Optional ByVal User As String = "postman", Optional ByVal Password As String = "1234")
        Backend.Start()
        Start()
        ClearLeftovers()
        If MenuCaptions().Contains("Back") Then TapMenu("Back")
        ' A start without data leaves an empty database behind.
        If Not File.Exists(AppDir & "elrolor.sql") OrElse New FileInfo(AppDir & "elrolor.sql").Length = 0 Then Press(Sync("Sync Device"), "DoneCmd")
        If POD6.Globals.CurrentUser.Username <> User Then
            If MenuCaptions().Contains("Logout") Then Logout()
            Login(User, Password)
        End If
    End Sub

    ''' <summary>
    ''' What a failed test left open (views, dialogs) is closed, so the next starts at the menu.
    ''' </summary>
    Private Shared Sub ClearLeftovers()
        OnUI(Sub()
                 For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) F.GetType.Name = "MessageBoxForm").ToArray()
                     Box.Close()
                 Next
                 Dim Base As Control = Named(Main, "Base")
                 For Each Left As Control In Main.Controls.Cast(Of Control).Concat(Base.Controls.Cast(Of Control)).ToArray()
                     If Left IsNot Base AndAlso Left.Name <> "Header" AndAlso Left.Name <> "MenuPane" AndAlso Left.GetType.Name <> "KeyBoardPanel" Then Left.Dispose()
                 Next
             End Sub)
    End Sub

    ''' <summary>
    ''' Starts the program in a driver process of its own (tests/ExitDriver) for a job that ends
    ''' its process or begins with its start; what it says comes on its standard output.
    ''' </summary>
    Public Shared Function Drive(ByVal Job As String) As Process
        Dim Start As New ProcessStartInfo("mono", """" & AppDir & "ExitDriver.exe"" " & Job)
        Start.UseShellExecute = False
        Start.RedirectStandardOutput = True
        Return Process.Start(Start)
    End Function

    Private Shared Sub RunProgram()
        Dim Start As Type = GetType(POD6.MainFrm).Assembly.GetType("POD6.My.MyApplication")
        Try
            Start.GetMethod("Main", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(Nothing, New Object() {New String() {}})
        Catch ex As Exception
            Failure = ex
        End Try
    End Sub

#Region "Message loop"
    Public Shared Function OnUI(Of T)(ByVal Work As Func(Of T)) As T
        Return CType(Main.Invoke(Work), T)
    End Function

    ''' <summary>
    ''' Runs Work on the UI thread and waits, as a user would, until it is through or has left
    ''' a dialog waiting for an answer. What it throws comes out of the next wait.
    ''' </summary>
    Public Shared Sub Post(ByVal Work As Action)
        Settle()
        Dim Before As Object() = OnUI(Function() Dialogs())
        Dim Finished As Boolean = False
        Main.BeginInvoke(New Action(Sub()
                                        Try
                                            Work()
                                        Catch ex As Exception
                                            Failure = ex
                                        End Try
                                        Finished = True
                                    End Sub))
        WaitFor(Function() Finished OrElse Dialogs().Except(Before).Any())
    End Sub
    Private Shared Failure As Exception

    ''' <summary>
    ''' Waits until the program waits for the user, as a user waits to see the screen settle:
    ''' the UI thread at its message loop or in a dialog's wait for an answer, not inside a
    ''' handler or Init that pumps messages while it works.
    ''' </summary>
    Public Shared Sub Settle()
        WaitFor(Function() WaitingForUser())
    End Sub

    Private Shared Function WaitingForUser() As Boolean
        For Each Frame As StackFrame In New StackTrace().GetFrames()
            Dim Method As MethodBase = Frame.GetMethod()
            If Method Is Nothing OrElse Method.DeclaringType Is Nothing Then Continue For
            Dim Owner As Type = Method.DeclaringType
            If Owner.FullName.StartsWith("System.Windows.Forms.MessageBox") Then
                Return Application.OpenForms.Cast(Of Form).Any(Function(F) F.GetType.Name = "MessageBoxForm")
            End If
            If Owner.Assembly Is GetType(POD6.MainFrm).Assembly Then
                Return Owner.Name = "MyApplication" OrElse (Method.Name = "ShowDialog" AndAlso Owner.Name.EndsWith("Controller")) _
                       OrElse Method.Name = "waitForSelection"
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The dialogs now waiting for an answer: the program's message and input boxes, its
    ''' recipient picker and VB's MsgBox.
    ''' </summary>
    Private Shared Function Dialogs() As Object()
        Dim Open As New List(Of Object)
        For Each Name As String In {"MessageBoxController", "InputController", "SelectRcpt"}
            Dim Box As Control = Find(Name)
            If Box IsNot Nothing Then Open.Add(Box)
        Next
        Open.AddRange(Application.OpenForms.Cast(Of Form).Where(Function(F) F.GetType.Name = "MessageBoxForm"))
        Return Open.ToArray()
    End Function

    ''' <summary>
    ''' Polls Check on the UI thread until it gives something other than Nothing or False.
    ''' </summary>
    Public Shared Function WaitFor(Of T)(ByVal Check As Func(Of T), Optional ByVal Seconds As Integer = 30) As T
        Dim Until As Date = Date.Now.AddSeconds(Seconds)
        Do
            If Failure IsNot Nothing Then
                Dim Thrown As Exception = Failure
                Failure = Nothing
                Throw New InvalidOperationException("The program failed: " & Thrown.ToString(), Thrown)
            End If
            Dim Found As T = OnUI(Check)
            If Found IsNot Nothing AndAlso Not Found.Equals(False) Then Return Found
            If Date.Now > Until Then Throw New TimeoutException("Waited in vain; on screen: " & OnUI(Function() Tree(Main)))
            Thread.Sleep(100)
        Loop
    End Function
#End Region

#Region "Finding controls"
    ''' <summary>
    ''' The first visible control of that type name, front-most first.
    ''' </summary>
    Public Shared Function Find(ByVal TypeName As String, Optional ByVal Root As Control = Nothing) As Control
        If Root Is Nothing Then Root = Main
        For Each C As Control In Root.Controls
            If Not C.Visible OrElse C.IsDisposed Then Continue For
            If C.GetType.Name = TypeName Then Return C
            Dim Inner As Control = Find(TypeName, C)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' What is on screen, as nested type names, for a failure's message.
    ''' </summary>
    Public Shared Function Tree(ByVal C As Control) As String
        Return C.GetType.Name & If(C.Visible, "", "(hidden)") & "[" & String.Join(",", C.Controls.Cast(Of Control).Where(Function(X) Not TypeOf X Is Label).Select(Function(X) Tree(X))) & "]"
    End Function
    Public Shared Function Named(ByVal Root As Control, ByVal Name As String) As Control
        Return Root.Controls.Find(Name, True).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Waits for the view of that type at the front of the main form, and for the program to settle.
    ''' </summary>
    Public Shared Function View(ByVal TypeName As String) As Control
        Dim Found As Control = WaitFor(Function() Find(TypeName))
        Settle()
        Return Found
    End Function

    Public Shared Function Field(ByVal Owner As Control, ByVal Name As String) As Control
        Return OnUI(Function() Named(Owner, Name))
    End Function

    Public Shared Function TextOf(ByVal Owner As Control, ByVal Name As String) As String
        Return OnUI(Function() Named(Owner, Name).Text)
    End Function

    Public Shared Function MainMenu() As POD6.MenuView
        Return CType(Named(Main, "MenuView1"), POD6.MenuView)
    End Function

    Public Shared Function MenuCaptions(Optional ByVal Menu As POD6.MenuView = Nothing) As String()
        Return OnUI(Function() If(Menu, MainMenu()).Items.MenuItems.Select(Function(I) I.Text).ToArray())
    End Function
#End Region

#Region "Acting"
    Private Shared Sub Raise(ByVal Target As Control, ByVal Handler As String, ByVal Args As EventArgs)
        GetType(Control).GetMethod(Handler, Hidden).Invoke(Target, New Object() {Args})
    End Sub

    ''' <summary>
    ''' A tap on a button or key: posted, since it may open a dialog that waits for an answer.
    ''' </summary>
    Public Shared Sub Press(ByVal Target As Control)
        WaitFor(Function() Target.Enabled AndAlso Target.Visible)
        Post(Sub() Raise(Target, "OnClick", EventArgs.Empty))
    End Sub

    Public Shared Sub Press(ByVal Owner As Control, ByVal Name As String)
        Press(Field(Owner, Name))
    End Sub

    Public Shared Sub SetText(ByVal Owner As Control, ByVal Name As String, ByVal Text As String)
        OnUI(Sub() Named(Owner, Name).Text = Text)
    End Sub

    Public Shared Sub OnUI(ByVal Work As Action)
        Main.Invoke(Work)
    End Sub

    ''' <summary>
    ''' What a scanner or the hardware keys do: the text, then Enter as KeyDown and KeyPress of
    ''' the field's text box.
    ''' </summary>
    Public Shared Sub Enter(ByVal Owner As Control, ByVal Name As String, ByVal Text As String)
        Dim Target As Control = Field(Owner, Name)
        WaitFor(Function() Target.Enabled AndAlso Target.Visible)
        Post(Sub()
                 Target.Text = Text
                 Dim Box As Control = If(TypeOf Target Is System.Windows.Forms.TextBox, Target, Target.Controls.OfType(Of System.Windows.Forms.TextBox).First())
                 Raise(Box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                 Raise(Box, "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Enter)))
             End Sub)
    End Sub

    Public Shared Sub Mouse(ByVal Target As Control, ByVal Handler As String, ByVal X As Integer, ByVal Y As Integer)
        OnUI(Sub() Raise(Target, Handler, New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0)))
    End Sub

    Public Shared Sub Tap(ByVal Target As Control, ByVal X As Integer, ByVal Y As Integer)
        Mouse(Target, "OnMouseDown", X, Y)
        Mouse(Target, "OnMouseUp", X, Y)
    End Sub

    ''' <summary>
    ''' Taps the row with that text in one of the program's lists; rows are as tall as the list
    ''' draws them for this screen.
    ''' </summary>
    Public Shared Sub TapListItem(ByVal List As Control, ByVal Text As String)
        Dim Rows As POD6.GDIListBox = CType(List, POD6.GDIListBox)
        Dim Index As Integer = WaitFor(Function() Rows.Items.FindIndex(Function(I) I.Text = Text) + 1) - 1
        Dim Area As Rectangle = Screen.PrimaryScreen.WorkingArea
        Dim Row As Integer = 60
        If Area.Width = 240 AndAlso Area.Height = 294 Then Row = 30
        If Area.Width = 240 AndAlso Area.Height = 302 Then Row = 34
        Tap(List, OnUI(Function() List.Width) \ 2, Index * Row + Row \ 2)
    End Sub

    Public Shared Sub TapGridRow(ByVal Grid As Control, ByVal Row As Integer)
        Dim Cell As Rectangle = OnUI(Function() CType(Grid, DataGrid).GetCellBounds(Row, 0))
        Click(Grid, Cell.X + Cell.Width \ 2, Cell.Y + Cell.Height \ 2)
    End Sub

    ''' <summary>
    ''' Signs on the program's signature pad with a stroke of the pen and the signatory's name.
    ''' </summary>
    Public Shared Sub Sign(ByVal Pad As Control, ByVal Signatory As String)
        Dim Ink As Control = Field(Pad, "PB")
        WaitFor(Function() CType(Ink, PictureBox).Image IsNot Nothing)
        Mouse(Ink, "OnMouseDown", 30, 30)
        Mouse(Ink, "OnMouseMove", 90, 50)
        Mouse(Ink, "OnMouseMove", 150, 30)
        Mouse(Ink, "OnMouseUp", 150, 30)
        SetText(Pad, "SignatoryTx", Signatory)
        Press(Pad, "DoneCmd")
    End Sub

    ''' <summary>
    ''' Whether a saved signature shows Sign's ink, the pen's red, along the stroke it drew.
    ''' </summary>
    Public Shared Function Inked(ByVal Signature As String) As Boolean
        Using Image As New Bitmap(New MemoryStream(File.ReadAllBytes(Signature)))
            Return {105, 120, 135}.Select(Function(X) Image.GetPixel(X, 50 - (X - 90) \ 3)).All(Function(Ink) Ink.R - Ink.G > 60)
        End Using
    End Function

    ''' <summary>
    ''' A transaction file of the device, read with the program's own record class; Nothing when
    ''' there is none.
    ''' </summary>
    Public Shared Function Saved(Of T As {POD6.Helpers.SerialBase(Of T), New})(ByVal Name As String) As T
        If Not File.Exists(AppDir & "Transactions/" & Name) Then Return Nothing
        Return New T().Load(AppDir & "Transactions/" & Name)
    End Function

    ''' <summary>
    ''' Leaves a transaction file that cannot be read, as a write cut short leaves it, and
    ''' returns what it holds.
    ''' </summary>
    Public Shared Function Spoil(ByVal Name As String) As String
        File.WriteAllText(AppDir & "Transactions/" & Name, "<Items><Item>")
        Return File.ReadAllText(AppDir & "Transactions/" & Name)
    End Function

    Public Shared Sub Forget(ByVal Name As String)
        If File.Exists(AppDir & "Transactions/" & Name) Then File.Delete(AppDir & "Transactions/" & Name)
    End Sub

    ''' <summary>
    ''' Taps the menu item with that caption, dragging the menu first when the item is out of
    ''' sight, as a finger would.
    ''' </summary>
    Public Shared Sub TapMenu(ByVal Caption As String, Optional ByVal Menu As POD6.MenuView = Nothing)
        If Menu Is Nothing Then Menu = OnUI(Function() MainMenu())
        Dim Slider As POD6.CanvasSlider = CType(Field(Menu, "Slider"), POD6.CanvasSlider)
        Dim Screen As Control = OnUI(Function() Slider.Controls(0))
        WaitFor(Function() Menu.Items.MenuItems.Any(Function(I) I.Text = Caption AndAlso I.HitRegion IsNot Nothing))
        Dim Item As POD6.MenuView.MenuItem = OnUI(Function() Menu.Items.MenuItems.First(Function(I) I.Text = Caption))
        Dim X As Integer = Item.Dest.X + Item.Dest.Width \ 2
        Dim Middle As Integer = OnUI(Function() Screen.Height) \ 2
        Dim Y As Integer = Item.Dest.Y + Item.Dest.Height \ 2 + OnUI(Function() Slider.CurrentY)
        If Y < 10 OrElse Y > Middle * 2 - 10 Then
            Y = Item.Dest.Y + Item.Dest.Height \ 2 + Slide(Menu, X, Middle, Middle * 2 - Y)
        End If
        Tap(Screen, X, Y)
        ' The menu reports the choice from a 100 ms timer, after its highlight.
        Thread.Sleep(400)
        Settle()
    End Sub

    ''' <summary>
    ''' Drags the menu with a finger from one height to another, and returns where its content
    ''' stands once it has stopped sliding.
    ''' </summary>
    Public Shared Function Slide(ByVal Menu As POD6.MenuView, ByVal X As Integer, ByVal FromY As Integer, ByVal ToY As Integer) As Integer
        Dim Slider As POD6.CanvasSlider = CType(Field(Menu, "Slider"), POD6.CanvasSlider)
        Dim Screen As Control = OnUI(Function() Slider.Controls(0))
        Mouse(Screen, "OnMouseDown", X, FromY)
        Mouse(Screen, "OnMouseMove", X, ToY)
        Mouse(Screen, "OnMouseUp", X, ToY)
        Dim Last As Integer = Integer.MinValue
        Do Until OnUI(Function() Slider.CurrentY) = Last
            Last = OnUI(Function() Slider.CurrentY)
            Thread.Sleep(300)
        Loop
        Return Last
    End Function

    ''' <summary>
    ''' Waits for the program's own message box, presses the button with that caption and returns
    ''' the message it showed.
    ''' </summary>
    Public Shared Function Answer(ByVal Caption As String) As String
        Dim Box As Control = WaitFor(Function() Find("MessageBoxController"))
        Dim Body As String = TextOf(Box, "BodyTx")
        Press(OnUI(Function() Named(Box, "Footer").Controls.Cast(Of Control).First(Function(B) B.Text.Split("$"c)(0) = Caption)))
        WaitFor(Function() Box.IsDisposed)
        Settle()
        Return Body
    End Function

    ''' <summary>
    ''' Waits for VB's own MsgBox (Mono's MessageBox form), presses the button with that caption
    ''' and returns its message.
    ''' </summary>
    Public Shared Function AnswerMsgBox(ByVal Caption As String) As String
        Dim Box As Form = WaitFor(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.GetType.Name = "MessageBoxForm"))
        Dim Message As String = OnUI(Function() CStr(Box.GetType.GetField("msgbox_text", Hidden).GetValue(Box)))
        Dim Choice As Button = OnUI(Function() CType(Box.GetType.GetField("buttons", Hidden).GetValue(Box), Button()).First(Function(B) B IsNot Nothing AndAlso B.Text.Replace("&", "") = Caption))
        ' The box runs on the thread that asked, which may be a worker of the program's.
        Box.BeginInvoke(New Action(AddressOf Choice.PerformClick))
        WaitFor(Function() Not Application.OpenForms.Cast(Of Form).Contains(Box))
        Settle()
        Return Message
    End Function

    ''' <summary>
    ''' Runs Sync Device or Quick Sync from the menu until it ends, and leaves its view open.
    ''' </summary>
    Public Shared Function Sync(ByVal Caption As String) As Control
        TapMenu(Caption)
        Return SyncEnd(View("SyncDevice"))
    End Function

    Public Shared Function SyncEnd(ByVal View As Control) As Control
        WaitFor(Function() Named(View, "StatusTx").Text = "Sync Completed" OrElse Named(View, "StatusTx").Text = "Sync Failed", 120)
        Return View
    End Function

    Public Shared Sub Login(ByVal User As String, ByVal Password As String)
        TapMenu("Login")
        Press(View("SelectUserView"), "CancelCmd")
        Dim Login As Control = View("UserLogin")
        SetText(Login, "UsernameTx", User)
        Enter(Login, "PasswordTx", Password)
        WaitFor(Function() Login.IsDisposed)
    End Sub

    Public Shared Sub Logout()
        TapMenu("Logout")
        Answer("Yes")
        WaitFor(Function() MainMenu().Items.MenuItems.Any(Function(I) I.Text = "Login"))
    End Sub

    Public Shared Function Status() As String
        Return TextOf(Main, "StatusTx")
    End Function

    ''' <summary>
    ''' Waits for a window of another process with that title and presses Enter in it, as a user
    ''' answers a message box with OK.
    ''' </summary>
    Public Shared Sub AnswerWindow(ByVal Title As String)
        Xdotool("search --sync --name ""^" & Title & "$"" windowfocus --sync key Return")
    End Sub

    ''' <summary>
    ''' A tap of the X server's own pointer in the control, in its middle unless told, as the
    ''' user's pen lands: through the program's message loop, with the mouse capture that a press
    ''' takes. The control's own X window places it, as Mono's screen positions allow for a window
    ''' frame that no window manager draws here.
    ''' </summary>
    Public Shared Sub Click(ByVal Target As Control, Optional ByVal X As Integer = -1, Optional ByVal Y As Integer = -1)
        Settle()
        Dim Window As String = OnUI(Function() Target.Handle.ToInt64() & " " & If(X < 0, Target.Width \ 2, X) & " " & If(Y < 0, Target.Height \ 2, Y))
        Xdotool("mousemove --window " & Window & " click 1")
        ' The next tap at the same spot of another key would otherwise make a double click.
        Thread.Sleep(SystemInformation.DoubleClickTime)
    End Sub

    Private Shared Sub Xdotool(ByVal Args As String)
        Dim Start As New ProcessStartInfo("xdotool", Args)
        Start.UseShellExecute = False
        If Not Process.Start(Start).WaitForExit(60000) Then Throw New TimeoutException("xdotool " & Args)
    End Sub

    ''' <summary>
    ''' Answers the program's input box as Answer does its message box: the text goes into its field first.
    ''' </summary>
    Public Shared Sub AnswerInput(ByVal Text As String, Optional ByVal Caption As String = "OK")
        Dim Box As Control = WaitFor(Function() Find("InputController"))
        OnUI(Sub() Named(Box, "InputBase").Controls(0).Text = Text)
        Press(OnUI(Function() Named(Box, "Footer").Controls.Cast(Of Control).First(Function(B) B.Text.Split("$"c)(0) = Caption)))
        WaitFor(Function() Box.IsDisposed)
        Settle()
    End Sub
#End Region
End Class
