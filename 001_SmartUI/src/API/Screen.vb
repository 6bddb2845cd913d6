' Switches a form between a borderless, maximized full-screen state and a normal sizable window,
' and shows or hides the input panel button, by passing the form's own handle to the shell's
' SHFullScreen call. FullScreen's getter reports full screen by comparing the form's size with the
' primary screen bounds, and by default it disposes the form's menu before doing so.
Namespace API
Class Screen

#Region "API Elements"

    Private Declare Function SHFullScreen Lib "aygshell.dll" ( _
        ByVal hwndRequester As IntPtr, _
        ByVal dwState As Integer) As Integer

    ' -- All values to pass through to the SHFullScreen function

    Const SHFS_SHOWTASKBAR = &H1
    ''' <summary>
    ''' Each flag is a single bit, so several states can be combined with Or in one SHFullScreen
    ''' call.
    ''' </summary>
    Const SHFS_HIDETASKBAR = &H2
    Const SHFS_SHOWSIPBUTTON = &H4
    Const SHFS_HIDESIPBUTTON = &H8
    Const SHFS_SHOWSTARTICON = &H10
    Const SHFS_HIDESTARTICON = &H20

#End Region

    Public Shared Property FullScreen(ByVal Frm As System.Windows.Forms.Form, Optional ByVal DisposeMenu As Boolean = True) As Boolean
        Get
            ' Reading the property with the default DisposeMenu of True removes the form's menu as
            ' a side effect, even when the answer is False.
            If DisposeMenu And Not IsNothing(Frm.Menu) Then Frm.Menu.Dispose()
            ' The taskbar state is not checked, only size: on a 240x320 screen the result is True
            ' only for a form exactly 240 wide and 320 tall.
            If (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height = Frm.Height) AndAlso (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width = Frm.Width) Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            On Error GoTo NoScreen
            ' SHFullScreen receives the form's own window. Any error skips the remaining steps
            ' without notice.
            Dim hOwner As IntPtr = Frm.Handle
            If value Then
                ' The taskbar is hidden before the border is removed and the window maximized, and
                ' Top and Left are then pinned to the screen origin.
                SHFullScreen(hOwner, SHFS_HIDETASKBAR)
                Frm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
                Frm.WindowState = System.Windows.Forms.FormWindowState.Maximized
                Frm.Top = 0
                Frm.Left = 0
                Frm.BringToFront()
                Frm.Focus()
            Else
                SHFullScreen(hOwner, SHFS_SHOWTASKBAR)
                ' Restoring always sets Sizable and Normal, whatever border and window state the
                ' form had before going full screen.
                Frm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                Frm.WindowState = System.Windows.Forms.FormWindowState.Normal
                Frm.Focus()
            End If
            Exit Property
NoScreen:
        End Set

    End Property

    ''' <summary>
    ''' Write-only, so the current state of the input panel button cannot be read back through this
    ''' class.
    ''' </summary>
    Public Shared WriteOnly Property InputPanel(ByVal Frm As System.Windows.Forms.Form) As Boolean
        Set(ByVal value As Boolean)
            If value Then
                SHFullScreen(Frm.Handle, SHFS_SHOWSIPBUTTON)
            Else
                SHFullScreen(Frm.Handle, SHFS_HIDESIPBUTTON)
            End If
        End Set
    End Property

End Class
End Namespace
