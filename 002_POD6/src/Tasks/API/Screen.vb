' Switches a form into or out of full-screen mode through SHFullScreen in aygshell.dll, which
' hides or shows the task bar and the input-panel button for that form's window. FullScreen's
' setter either hides the task bar and maximizes the form without a border, or shows the task bar
' and restores a bordered normal window. Its getter reports whether the form matches the primary
' screen's size.
Namespace Tasks.API
Friend Class Screen
    Private Declare Function SHFullScreen Lib "aygshell.dll" (ByVal hwndRequester As IntPtr, ByVal dwState As Integer) As Integer

    Private Const SHFS_SHOWTASKBAR As Integer = &H1
    Private Const SHFS_HIDETASKBAR As Integer = &H2
    Private Const SHFS_SHOWSIPBUTTON As Integer = &H4
    Private Const SHFS_HIDESIPBUTTON As Integer = &H8
    Private Const SHFS_SHOWSTARTICON As Integer = &H10
    Private Const SHFS_HIDESTARTICON As Integer = &H20

    Public Shared Property FullScreen(ByVal Frm As System.Windows.Forms.Form, Optional ByVal DisposeMenu As Boolean = True) As Boolean
        Get
            ' Reading FullScreen has a side effect: by default it disposes the form's menu before
            ' comparing sizes, so pass DisposeMenu False to query only.
            If DisposeMenu And Not IsNothing(Frm.Menu) Then Frm.Menu.Dispose()
            Dim Rect As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
            If Rect.Height() = Frm.Height Then
                If Rect.Width = Frm.Width Then Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' Any error jumps straight to errHandler, leaving in place whatever steps before it
            ' already ran, such as a hidden task bar with the border unchanged.
            On Error GoTo errHandler
            ' The task bar call targets the form's own window.
            Dim fhWnd As IntPtr = Frm.Handle

            If Value Then
                Dim Result As Integer = SHFullScreen(fhWnd, SHFS_HIDETASKBAR)
                Frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                Frm.WindowState = FormWindowState.Maximized
                Frm.Top = 0
                Frm.Left = 0
                Frm.BringToFront()
                Frm.Focus()
            Else
                Dim lResult As Integer
                lResult = SHFullScreen(fhWnd, SHFS_SHOWTASKBAR)
                Frm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
                Frm.WindowState = FormWindowState.Normal
                Frm.Focus()
            End If
errHandler:
        End Set
    End Property
    Public Shared WriteOnly Property InputPanel(ByVal Frm As System.Windows.Forms.Form) As Boolean
        Set(ByVal Value As Boolean)
            If Value Then
                Dim Result As Integer = SHFullScreen(Frm.Handle, SHFS_SHOWSIPBUTTON)
            Else
                Dim Result As Integer = SHFullScreen(Frm.Handle, SHFS_HIDESIPBUTTON)
            End If
        End Set
    End Property

End Class

End Namespace
