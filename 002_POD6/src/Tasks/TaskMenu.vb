' Draws a 26-pixel status strip holding battery, signal, internet and clock indicators. The
' constructor builds the four components and an EventWatcher, and Init shows the control and
' starts the watcher. Paint redraws only after Init has run. Each CurrentStateChanged from the
' watcher copies the new values into the components, stores the state in a shared property and
' redraws the strip.
Imports POD6.Tasks.Events
Imports POD6.Tasks.Components

Namespace Tasks
Public Class TaskMenu
    Inherits UserControl
    Private Owner As MainFrm
    Private HasInit As Boolean
    Public Components As New List(Of Graphic)
    Private Battery As Battery
    Private Clock As Components.Clock
    Private Signal As Signal
    Private Internet As Internet

    Public WithEvents EventWatch As EventWatcher

    ''' <summary>
    ''' Shared, so it holds the last state reported by any TaskMenu instance and can be read without
    ''' a reference to one.
    ''' </summary>
    Private Shared _CurrentState As EventWatcher.CurrentState
    Public Sub New(ByVal sOwner As MainFrm)
        MyBase.New()
        Owner = sOwner
        Battery = New Battery(Owner)
        Signal = New Signal(Owner)
        Clock = New Components.Clock(Owner)
        Internet = New Internet(Owner)

        Components.Add(Battery)
        Components.Add(Signal)
        Components.Add(Internet)
        Components.Add(Clock)

        Me.Height = 26
        EventWatch = New EventWatcher(Owner)
        API.Screen.FullScreen(Owner, True) = True
    End Sub

    Public Sub Init()
        Me.Show()
        ' Lets the show be processed before the watcher starts; HasInit is still False here, so
        ' any Paint raised now skips Draw.
        Application.DoEvents()
        EventWatch.StartMonitor()
        HasInit = True
    End Sub

    Private Sub TaskMenu_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If HasInit Then Draw()
    End Sub

    Public Sub Draw()
        ' A graphics object is created here instead of using the paint arguments, so Draw can also
        ' run from the state-change handler.
        ' Each resource read makes a new bitmap, so each is read once and let go after drawing.
        Dim Gr As Graphics = Me.CreateGraphics
        Dim Bg As Bitmap = My.Resources.bg3, Blue As Bitmap = My.Resources.bluebg
        ' The destination is 30 pixels wider than the client area, and the source rectangle takes
        ' its size from bluebg while the pixels come from bg3.
        Gr.DrawImage(Bg, New Rectangle(0, 0, Me.ClientRectangle.Width + 30, Me.ClientRectangle.Height), New Rectangle(0, 0, Blue.Width, Blue.Height), GraphicsUnit.Pixel)
        Gr.Dispose()
        Bg.Dispose() : Blue.Dispose()

        ' Components are matched by runtime type name, so renaming a component class drops its
        ' sizing; every component is still drawn, in the order it was added, whether or not a case
        ' matched.
        For Each g As Graphic In Components
            Select Case g.GetType.Name
                Case "Internet"
                    g.Width = 80
                    g.Height = Me.Height
                Case "Clock"
                    g.Width = 30
                    g.Height = Me.Height
                Case "Signal"
                    ' On a 240x302 working area the signal bar sits at Left 45, Top 2, Width 10,
                    ' so with the 26-pixel strip its Height is 26 - 2*2 = 22.
                    If Screen.PrimaryScreen.WorkingArea.Width = 240 AndAlso Screen.PrimaryScreen.WorkingArea.Height = 302 Then
                        g.Left = 45
                        g.Width = 10
                        g.Top = 2
                        g.Height = Me.Height - (g.Top * 2)
                    Else
                        Select Case CStr(Screen.PrimaryScreen.WorkingArea.Width) & "x" & CStr(Screen.PrimaryScreen.WorkingArea.Height)
                            Case "240x294"
                                g.Left = 55
                                g.Width = 15
                                g.Top = 2
                                g.Height = Me.Height - (g.Top * 2)
                            ' Other screen sizes give Left 70, Width 6 and Top 8, so Height is 26
                            ' - 16 = 10.
                            Case Else
                                g.Left = 70
                                g.Width = 6
                                g.Top = 8
                                g.Height = Me.Height - (g.Top * 2)
                        End Select
                        
                    End If

                Case "Battery"
                    Select Case CStr(Screen.PrimaryScreen.WorkingArea.Width) & "x" & CStr(Screen.PrimaryScreen.WorkingArea.Height)
                        ' The battery is 50 pixels wide on a 240x294 working area and 66
                        ' elsewhere, and its height follows the strip in both cases.
                        Case "240x294"
                            g.Height = Me.Height
                            g.Width = 50
                        Case Else
                            g.Height = Me.Height
                            g.Width = 66
                    End Select
            End Select
            g.Draw()
        Next
    End Sub

    Public Shared ReadOnly Property CurrentState As EventWatcher.CurrentState
        Get
            Return _CurrentState
        End Get
    End Property

    Private Sub EventWatch_CurrentStateChanged(ByVal State As EventWatcher.CurrentState) Handles EventWatch.CurrentStateChanged
        _CurrentState = State
        Clock.Value = State.Clock
        Battery.Value = State.BatteryLevel
        Battery.AC = State.ACPower
        Signal.Value = State.Signal
        Internet.Value = State.Online
        Draw()
    End Sub
End Class
End Namespace
