''' <summary>
''' Runs the device's main menu form, which builds its list of entries from login state and profile
''' settings and opens each chosen task as a docked view on top of the Base panel. Each view's
''' Disposed event, a quick sync's SyncComplete and the background sync's file-count event all lead
''' back to DrawMenu, which recounts pending files and rebuilds the menu. When started from the
''' updates folder, the constructor installs the update and relaunches instead of showing the menu.
''' Load must read configuration before the first draw, because DrawMenu and the starters read
''' Config. MenuLevel is the only menu state and chooses between the main list and the postman
''' submenu.
''' </summary>
Public Class MainFrm
    ''' <summary>
    ''' The task bar sits in Header, filling it, and is set up in Load after configuration is read.
    ''' </summary>
    Public WithEvents Task As Tasks.TaskMenu
    ''' <summary>
    ''' Only a sync started by "Quick Sync" is stored here, so only that one raises
    ''' Sync_SyncComplete; StartSync's view relies on its Disposed event instead.
    ''' </summary>
    Private WithEvents Sync As SyncDevice
    ''' <summary>
    ''' 0 shows the main list and 1 shows the postman submenu; the selection handler sets it before
    ''' each redraw.
    ''' </summary>
    Private MenuLevel As Integer = 0
    Public Sub New()
        InitializeComponent()
        Task = New Tasks.TaskMenu(Me)
        Me.Header.Controls.Add(Task)
        Task.Dock = DockStyle.Fill
        ' A copy of the program running from the updates folder acts as the updater. The path is
        ' lowercased and its slashes are turned into backslashes before the compare, so "/Program
        ' Files/PODUpdates/" also matches.
        If LCase(Replace(Paths.ExecutablePath, "/", "\")) = "\program files\podupdates\" Then 'do the update thingo
            Try
                ' Set only after Extract returns, so the success message never follows a failed
                ' extraction.
                Dim Success As Boolean = False
                Try
                    Dim Archive As New FileArchive(Paths.UpdateZifPath)
                    Archive.Extract("\program files\pod6\")
                    Success = True
                Catch ex As Exception
                    MsgBox("Error Extracting Update", MsgBoxStyle.Exclamation)
                End Try
                ' An extraction error was already reported by the inner Catch, so the outer Catch
                ' only sees errors from this message.
                If Success Then MsgBox("Software Updated " & Globals.Version, MsgBoxStyle.Information)
            Catch ex As Exception
                MsgBox("Software Update Failed: " & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            End Try
            ' Named as the build names it, and with the platform's separator: Mono tells case apart
            ' and starts a program named with backslashes from the wrong folder.
            Process.Start(Replace("\program files\pod6\POD6.exe", "\", IO.Path.DirectorySeparatorChar), "")
            ' Ends the updater at once, whatever the update's outcome, so only the relaunched
            ' installed program goes on to show a menu.
            Process.GetCurrentProcess.Kill()
        Else
            ' In a normal run, a leftover update folder is removed, and any error in doing so is
            ' ignored so that startup carries on.
            Try
                If IO.Directory.Exists(Paths.UpdateZifDir) Then
                    IO.Directory.Delete(Paths.UpdateZifDir, True)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the menu, the status colour and the status text from scratch, and then brings the
    ''' form forward maximized; every child view's disposal and every sync event ends up here.
    ''' </summary>
    Private Sub DrawMenu()
        MenuView1.Items.Clear()
        Dim PendingCount As Integer = 0
        Dim Files() As String
        Dim Msg As String
        Try
            ' Pending work is the number of files in the transactions folder plus the attachments
            ' folder. If a folder can't be read it adds nothing, so a failure on both leaves 0.
            Files = IO.Directory.GetFiles(Paths.Transactions)
            PendingCount = Files.Length
        Catch ex As Exception
        End Try
        Try
            Files = IO.Directory.GetFiles(Paths.Attachments)
            PendingCount += Files.Length
        Catch ex As Exception
        End Try
        If MenuLevel = 0 Then
            ' An empty Username means no one is logged in. That gives the short list with Login,
            ' Exit and Settings, while a logged-in user gets the task entries and Logout.
            If Len(CurrentUser.Username) > 0 Then
                If Config.AllowIncomingDelivies Then
                    MenuView1.Items.Add("Incoming", My.Resources.OmniDesigner_Transfer1)
                End If
                If Config.tblSystem.EnableRelevant Then
                    MenuView1.Items.Add("Postman", My.Resources.OmniDesigner_ByGroup)
                End If
                MenuView1.Items.Add("Deliveries", My.Resources.OmniDesigner_Deliver)
                If Config.tblSystem.EnableOutgoing Then
                    MenuView1.Items.Add("Collections", My.Resources.OmniDesigner_Collect)
                End If
                MenuView1.Items.Add("Transfers", My.Resources.OmniDesigner_Transfer)
                ' The sync icon carries a badge only when work is pending; RenderBitCount returns
                ' the plain icon for 0.
                MenuView1.Items.Add("Sync Device", RenderBitCount(My.Resources.OmniDesigner_SyncDevice, PendingCount))
                MenuView1.Items.Add("Quick Sync", My.Resources.OmniDesigner_SyncDevice)
                MenuView1.Items.Add("Logout", My.Resources.OmniDesigner_Logoff)
                MenuView1.Items.Add("Damages", My.Resources.OmniDesigner_Damage)

            Else
                MenuView1.Items.Add("Login", My.Resources.OmniDesigner_Logon)
                MenuView1.Items.Add("Sync Device", RenderBitCount(My.Resources.OmniDesigner_SyncDevice, PendingCount))
                MenuView1.Items.Add("Quick Sync", My.Resources.OmniDesigner_SyncDevice)
                MenuView1.Items.Add("Exit", My.Resources.OmniDesigner_Exit)
                MenuView1.Items.Add("Settings", My.Resources.OmniDesigner_Settings)
            End If
        Else
            Select Case MenuLevel
                Case 1
                    MenuView1.Items.Add("My Deliveries", My.Resources.OmniDesigner_Deliver)
                    If Config.tblSystem.EnableRelevant Then
                        MenuView1.Items.Add("Allocate", My.Resources.OmniDesigner_Allocate)
                    End If
                    MenuView1.Items.Add("Back", My.Resources.OmniDesigner_Logoff)
            End Select

        End If

        ' Red warns of unsynced files. With 2 transactions and 1 attachment the count is 3, so the
        ' panel turns red.
        If PendingCount > 0 Then
            Panel2.BackColor = Color.Red
        Else
            Panel2.BackColor = Color.Blue
        End If
        Msg = String.Empty

        ' A LastSync of 0 means the device has never synced, so the sync time is left out of the
        ' status text.
        If Config.LastSync = 0 Then
            If Len(CurrentUser.Username) > 0 Then
                Msg &= "[" & CurrentUser.PersonName & "]" & vbCrLf
            Else
                Msg &= "[Not logged In]" & vbCrLf
            End If
            Msg &= "Pending: " & PendingCount
        Else
            If Len(CurrentUser.Username) > 0 Then
                Msg &= "[" & CurrentUser.PersonName & "]" & vbCrLf
            Else
                Msg &= "[Not logged In]" & vbCrLf
            End If
            ' LastSync holds ticks, so the Date constructor turns it back into a date and time for
            ' display.
            Dim LastSync As New Date(Config.LastSync)
            Msg &= "Pending: " & PendingCount & ", Sync: " & FormatDateTime(LastSync, DateFormat.ShortDate) & " " & FormatDateTime(LastSync, DateFormat.ShortTime)
        End If
        StatusTx.Text = Msg

        MenuView1.DrawMenu()
        Me.Focus()
        Me.BringToFront()
        Me.Show()
        Me.Activate()
        Me.WindowState = FormWindowState.Maximized

    End Sub

    ''' <summary>
    ''' Dispatches on the item's display text, so each Case string must match the text added in
    ''' DrawMenu exactly.
    ''' </summary>
    Private Sub MenuView1_MenuItemSelected(ByVal Sender As MenuView, ByVal Item As MenuView.MenuItem) Handles MenuView1.MenuItemSelected
        Select Case Item.Text
            Case "Incoming"
                StartIncoming()
            Case "Back"
                ' Switching MenuLevel and redrawing is the only navigation between the main list
                ' and the postman submenu.
                MenuLevel = 0
                DrawMenu()
            Case "Postman"
                MenuLevel = 1
                DrawMenu()
            Case "Collections"
                StartCollections()
            Case "My Deliveries"
                ' An empty location with Postman set to True opens deliveries in postman mode.
                StartDelivery("", True)
            Case "Deliveries"
                StartDelivery()
            Case "Transfers"
                StartTransfers()
            Case "Allocate"
                StartAllocate()
            Case "Damages"
                StartDamage()
            Case "Login"
                Dim Login As New UserLogin
                AddHandler Login.Disposed, AddressOf ChildDisposal
                Login.Dock = DockStyle.Fill
                Base.Controls.Add(Login)
                Login.BringToFront()
                ' DrawMenu runs after Init, so the list is rebuilt straight away; the login view's
                ' disposal triggers another redraw.
                Login.Init()
                DrawMenu()
            Case "Logout"
                ' The button text comes back as the answer. Any answer other than "No" logs the
                ' user out, and the "$" suffix carries a colour value for the Yes button.
                If MsgBox(Base, "Are you sure you want to logout?", "", New String() {"Yes$" & Color.LightPink.ToArgb(), "No"}) = "No" Then
                    DrawMenu()
                    Exit Sub
                End If
                ' Clearing Username is what makes the next DrawMenu show the logged-out list.
                CurrentUser.Username = String.Empty
                CurrentUser.UserID = 0
                DrawMenu()
            Case "Sync Device", "Full Sync"
                StartSync()
            Case "Quick Sync"
                Sync = New SyncDevice
                AddHandler Sync.Disposed, AddressOf ChildDisposal
                Base.Controls.Add(Sync)
                Sync.Dock = DockStyle.Fill
                Sync.BringToFront()
                Sync.Init(True)
            Case "About"
                Dim Sb As New Text.StringBuilder
                Sb.AppendLine("Software Version:" & vbCrLf & Globals.Version & vbCrLf)
                Sb.AppendLine("Customer:" & vbCrLf & CustomerID & vbCrLf)
                Dim Name As String = System.Net.Dns.GetHostName()
                Sb.AppendLine("Device Name:" & vbCrLf & Name & vbCrLf)
                If Config.LastSync > 0 Then
                    ' LastSync is shown with the long time format here, so seconds appear, unlike
                    ' the short time format used on the status line.
                    Sb.AppendLine("Last Sync:" & vbCrLf & New Date(Config.LastSync).ToShortDateString & " " & New Date(Config.LastSync).ToLongTimeString & vbCrLf)
                Else
                    Sb.AppendLine("Last Sync:" & vbCrLf & " Never" & vbCrLf)
                End If
                MsgBox(Base, Sb.ToString, "About", , My.Resources.Info)
                DrawMenu()
            Case "Settings"
                ' Settings opens only after the system password is entered; the menu is redrawn in
                ' either case.
                If RequestSystemPassword() Then
                    Dim settings = New SettingsPage()
                    settings.Dock = DockStyle.Fill
                    Base.Controls.Add(settings)
                    settings.BringToFront()
                    settings.Init()
                End If
                DrawMenu()
            Case "Exit"
                ' Leaving the program needs both a confirmation and the system password. A wrong
                ' password is handled inside RequestSystemPassword, which also redraws.
                If MsgBox(Base, "Are you sure you want to exit to windows?", "Exit ElroLor", {"Cancel", "Exit" & "$" & Color.LightPink.ToArgb()}) = "Exit" Then
                    If RequestSystemPassword() = True Then
                        Application.Exit()
                        Process.GetCurrentProcess.Kill()
                    End If
                Else
                    DrawMenu()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The count argument arrives as a string; any value other than "0" is replaced by "*", so the
    ''' badge marks that work is pending without showing the number.
    ''' </summary>
    Private Function RenderBitCount(ByVal Src As Bitmap, ByVal Val As String) As Bitmap
        If Val = "0" Then Return Src
        Val = "*"
        ' The badge is drawn on a new bitmap, leaving the shared resource image unchanged.
        Dim Dst As New Bitmap(Src.Width, Src.Height)
        Dim Surface As Graphics = Graphics.FromImage(Dst)
        Surface.DrawImage(Src, 0, 0)
        ' The badge is a white 20-pixel square in the top-right corner with a black border.
        Surface.FillRectangle(New SolidBrush(Color.White), Dst.Width - 20, 0, 20, 20)
        Surface.DrawRectangle(New Pen(Color.Black), Dst.Width - 20, 0, 19, 20)
        Dim Font As Font
        ' The font size follows the primary screen's working area, so the badge text fits each
        ' known screen size, with 6 point for any other size.
        Select Case Screen.PrimaryScreen.WorkingArea.Width & "x" & Screen.PrimaryScreen.WorkingArea.Height
            Case "240x382" 'iMobile
                Font = New Font("Verdana", 8, FontStyle.Bold)
            Case "240x302"
                Font = New Font("Verdana", 11, FontStyle.Bold)
            Case Else
                Font = New Font("Verdana", 6, FontStyle.Bold)
        End Select
        Dim Size As SizeF = Surface.MeasureString(Val, Font)
        ' This centres the text in the badge square. For a 64-pixel-wide icon and text 6 wide and
        ' 10 high, x = 44 + (10 - 3) = 51 and y = 10 - 5 = 5.
        Surface.DrawString(Val, Font, New SolidBrush(Color.Red), Dst.Width - 20 + (10 - Size.Width / 2), 10 - Size.Height / 2)
        Surface.Dispose()
        Return Dst
    End Function
    ''' <summary>
    ''' Copies scanner configuration files from the install folder into the device's configuration
    ''' folder, overwriting any existing files, but only when that folder is already present.
    ''' </summary>
    Private Sub InstallMC55()
        Dim Src As String = "\program files\POD6\MC55\"
        Dim Dest As String = "\Program Files\DataWedge\Config\"
        If IO.Directory.Exists(Dest) Then
            IO.Directory.CreateDirectory(Dest)
            IO.File.Copy(Src & "DWConfig.xml", Dest & "DWConfig.xml", True)
            IO.File.Copy(Src & "DWConfigDfn.xml", Dest & "DWConfigDfn.xml", True)
            IO.File.Copy(Src & "dwui_menu.xml", Dest & "dwui_menu.xml", True)
            IO.File.Copy(Src & "PROFILES\Default.xml", Dest & "PROFILES\Default.xml", True)
        End If
    End Sub
    Private Sub MainFrm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            InstallMC55()
        Catch ex As Exception

        End Try
        ' Configuration has to be loaded before Task.Init and DrawMenu, because both read it.
        LoadConfig()
        Task.Init()
        CreateShortCut()
        ' Showing the form and pumping messages paints it before the menu is built.
        Me.Show()
        Application.DoEvents()
        DrawMenu()
        StartAutoSync()
        ' The handler is attached after the first draw, so file-count changes from the background
        ' sync redraw the menu from then on.
        AddHandler AutoSync.FileCountChanged, AddressOf AutoSyncFileCountChange
    End Sub

    Private Sub AutoSyncFileCountChange(ByVal FileCount As Integer)
        Try
            ' Invoke runs the redraw on the thread that owns the form. The reported count is
            ' ignored, because DrawMenu recounts the files itself.
            Me.Invoke(CType(AddressOf SelfAutoSync, Action))
        Catch ex As Exception

        End Try
    End Sub
    Private Sub SelfAutoSync()
        Try
            Application.DoEvents()
            DrawMenu()
        Catch ex As Exception

        End Try
    End Sub
#Region " Shortcut Creation "


    ''' <summary>
    ''' If the first shortcut can't be written, the exception skips the second one, and both
    ''' failures are ignored.
    ''' </summary>
    Private Sub CreateShortCut()
        Try
            Dim Path As String = "\WINDOWS\PROGRAMS\ElroLor.lnk"
            Dim Path2 As String = "\WINDOWS\START MENU\PROGRAMS\ElroLor.lnk"
            CreateShortCutAtPath(Path2)
            CreateShortCutAtPath(Path)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each call replaces the file at Path with a fresh ASCII shortcut, then copies it to the
    ''' desktop when that folder exists and to the startup folder, ignoring errors from either copy.
    ''' </summary>
    Private Sub CreateShortCutAtPath(ByVal Path As String)
        Dim Buffer As String = "94#""\Program Files\POD6\POD6.exe"" POD6?\Program Files\POD6\POD6.exe,0"

        If IO.File.Exists(Path) Then
            IO.File.Delete(Path)
        End If
        Dim Handle As IO.FileStream = IO.File.OpenWrite(Path)
        ' Truncating after OpenWrite makes sure no bytes from an older file remain past the new
        ' contents.
        Handle.SetLength(0)
        Dim Bytes() As Byte
        Bytes = System.Text.Encoding.ASCII.GetBytes(Buffer)
        Handle.Write(Bytes, 0, Bytes.Length)
        Handle.Close()
        Handle.Dispose()
        If IO.Directory.Exists("\WINDOWS\DESKTOP\") Then
            Try
                IO.File.Copy(Path, "\WINDOWS\DESKTOP\POD6.lnk", True)
            Catch ex As Exception
            End Try
        End If
        Try
            IO.File.Copy(Path, "\WINDOWS\STARTUP\POD6.lnk", True)
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region " Starters "
    ''' <summary>
    ''' Opens the transfers view for the current user. Init decides PersonMode, so the check has to
    ''' come after Init.
    ''' </summary>
    Public Sub StartAllocate()
        Dim Form As New TransfersView
        AddHandler Form.Disposed, AddressOf ChildDisposal
        AddHandler Form.RaiseSync, AddressOf RaiseSync
        Base.Controls.Add(Form)
        Form.Dock = DockStyle.Fill
        Form.BringToFront()
        DrawMenu()
        Form.Init()
        If Form.PersonMode = False Then
            ' Disposing raises ChildDisposal, which redraws the menu before the message is shown.
            Form.Dispose()
            MsgBox("The current user does not have a valid location barcode assigned. e.g. USR01", MsgBoxStyle.Exclamation)
        End If
    End Sub
    Public Sub StartTransfers()
        Dim Form As New TransfersView
        AddHandler Form.Disposed, AddressOf ChildDisposal
        AddHandler Form.RaiseSync, AddressOf RaiseSync
        Base.Controls.Add(Form)
        Form.Dock = DockStyle.Fill
        Form.BringToFront()
        DrawMenu()
        Form.Init()
    End Sub
    ''' <summary>
    ''' Raised by a transfers view to suggest a full sync. The menu is redrawn whichever answer is
    ''' given, and "Yes" goes on to open the sync view.
    ''' </summary>
    Private Sub RaiseSync()
        If MsgBox(Base, "A full sync is recommended. Sync device now?", "Sync Device", {"No", "Yes" & "$" & Color.LightPink.ToArgb()}) = "Yes" Then
            DrawMenu()
            StartSync()
        Else
            DrawMenu()
        End If
    End Sub
    Public Sub StartIncoming()
        Dim Form As New IncomingView
        AddHandler Form.Disposed, AddressOf ChildDisposal
        Base.Controls.Add(Form)
        Form.Dock = DockStyle.Fill
        Form.BringToFront()
        DrawMenu()
        Form.Init()
    End Sub
    Public Sub StartDamage()
        Dim Form As New DamagesView
        AddHandler Form.Disposed, AddressOf ChildDisposal
        Base.Controls.Add(Form)
        Form.Dock = DockStyle.Fill
        Form.BringToFront()
        DrawMenu()
        Form.Init()
    End Sub
    ''' <summary>
    ''' Holds the most recent deliveries view, so only one stays alive at a time.
    ''' </summary>
    Dim LastDeliver As DeliveriesView
    Public Sub StartDelivery(Optional ByVal LocationID As String = "", Optional ByVal Postman As Boolean = False)
        Try
            If Not IsNothing(LastDeliver) Then
                Try
                    ' The old view is disposed, and DoEvents lets its removal finish before the
                    ' new view is added; errors from this are ignored.
                    LastDeliver.Dispose()
                    Application.DoEvents()
                Catch ex As Exception

                End Try
            End If
            Dim Form As New DeliveriesView
            LastDeliver = Form
            AddHandler Form.Disposed, AddressOf ChildDisposal
            Base.Controls.Add(Form)
            Form.Dock = DockStyle.Fill
            Form.BringToFront()
            DrawMenu()
            ' Any failure while building or initialising the view is swallowed, so the menu stays
            ' as it is.
            Form.Init(LocationID, Postman)
        Catch ex As Exception

        End Try

    End Sub
    Public Sub StartCollections()
        ' The same profile switch that hides the Collections entry is checked again here, because
        ' this method is public.
        If Config.tblSystem.EnableOutgoing = False Then
            MsgBox(Me, "Collections is disabled by profile", "Collections", {"OK"})
            Exit Sub
        End If
        Dim Form As New CollectionsView
        AddHandler Form.Disposed, AddressOf ChildDisposal
        Base.Controls.Add(Form)
        Form.Dock = DockStyle.Fill
        Form.BringToFront()
        DrawMenu()
        Application.DoEvents()
        Form.Init()
    End Sub
    ''' <summary>
    ''' A full sync needs a customer ID. Without one, the user is taken to the settings page
    ''' instead.
    ''' </summary>
    Public Sub StartSync()
        If Len(CustomerID) = 0 Then 'lets check the id is correct!
            MsgBox(Me, "The Customer ID is Invalid for this device. You will now be redirected to the settings page.", "Config Missing", {"OK"})
            Dim s = New SettingsPage()
            s.Dock = DockStyle.Fill
            Base.Controls.Add(s)
            s.BringToFront()
            s.Init()
            Exit Sub
        End If
        Dim Form As New SyncDevice
        AddHandler Form.Disposed, AddressOf ChildDisposal
        Base.Controls.Add(Form)
        Form.Dock = DockStyle.Fill
        Form.BringToFront()
        ' False marks a full sync, whereas Quick Sync passes True.
        Form.Init(False)
    End Sub
#End Region
    ''' <summary>
    ''' Asks for the password in a masked text box and compares it with Config.ExitPassword. A
    ''' mismatch shows a message, redraws and returns False, the function's default value.
    ''' </summary>
    Function RequestSystemPassword() As Boolean
        Dim p As New Windows.Forms.TextBox
        p.PasswordChar = "*"
        p.Height = 40
        InputBox(Base, p, "Password Required:", "Password Protected", , My.Resources.lock, "OK")
        Dim s As String = p.Text
        p.Dispose()
        If s = Config.ExitPassword Then
            RequestSystemPassword = True
        Else
            MsgBox(Base, "Invalid Password.")
            DrawMenu()
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Attached to every child view's Disposed event, so closing any view refreshes the pending
    ''' count and the menu.
    ''' </summary>
    Private Sub ChildDisposal(ByVal Sender As Object, ByVal e As EventArgs)
        DrawMenu()
    End Sub

    ''' <summary>
    ''' Fires only for the quick sync stored in the Sync field.
    ''' </summary>
    Private Sub Sync_SyncComplete(ByVal Sender As SyncDevice) Handles Sync.SyncComplete
        DrawMenu()
    End Sub
End Class
