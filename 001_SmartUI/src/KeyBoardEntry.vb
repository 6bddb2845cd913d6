''' <summary>
''' A text field with an on-screen keyboard. InputBox is the real text box and fills the control;
''' its KeyDown, KeyPress and TextChanged are raised again as this control's own, so handlers see
''' the same keys whether they come from hardware or from the keyboard.
''' </summary>
Public Class KeyBoardEntry
    Inherits UserControl

    Protected WithEvents InputBox As New System.Windows.Forms.TextBox
    Private WithEvents KeyButton As New Label
    Private _NumericOnly As Boolean = False
    Private _ActivationByButton As Boolean = True

    ''' <summary>
    ''' Set once the registration gate has let a keyboard open in this process. InGate is set
    ''' while RegForm is up, so its own key field opens the keyboard without asking again.
    ''' </summary>
    Private Shared GatePassed As Boolean = False
    Private Shared InGate As Boolean = False

    Public Sub New()
        InputBox.Dock = DockStyle.Fill
        KeyButton.Dock = DockStyle.Right
        KeyButton.Width = 30
        KeyButton.Text = "kb"
        KeyButton.TextAlign = ContentAlignment.MiddleCenter
        KeyButton.BorderStyle = BorderStyle.FixedSingle
        Controls.Add(InputBox)
        Controls.Add(KeyButton)
    End Sub

    Public Overrides Property Text() As String
        Get
            Return InputBox.Text
        End Get
        Set(ByVal value As String)
            InputBox.Text = value
        End Set
    End Property

    Public Property SelectionStart() As Integer
        Get
            Return InputBox.SelectionStart
        End Get
        Set(ByVal value As Integer)
            InputBox.SelectionStart = value
        End Set
    End Property

    Public Property SelectionLength() As Integer
        Get
            Return InputBox.SelectionLength
        End Get
        Set(ByVal value As Integer)
            InputBox.SelectionLength = value
        End Set
    End Property

    Public Property PasswordChar() As Char
        Get
            Return InputBox.PasswordChar
        End Get
        Set(ByVal value As Char)
            InputBox.PasswordChar = value
        End Set
    End Property

    Public Property MultiLine() As Boolean
        Get
            Return InputBox.Multiline
        End Get
        Set(ByVal value As Boolean)
            InputBox.Multiline = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps typed letters out and shows only digit keys. Text set in code is left as it is.
    ''' </summary>
    Public Property NumericOnly() As Boolean
        Get
            Return _NumericOnly
        End Get
        Set(ByVal value As Boolean)
            _NumericOnly = value
        End Set
    End Property

    ''' <summary>
    ''' True shows a button beside the field that opens the keyboard. False hides it, and a tap
    ''' on the field opens the keyboard instead.
    ''' </summary>
    Public Property ActivationByButton() As Boolean
        Get
            Return _ActivationByButton
        End Get
        Set(ByVal value As Boolean)
            _ActivationByButton = value
            KeyButton.Visible = value
        End Set
    End Property

    Public Shadows Function Focus() As Boolean
        Return InputBox.Focus()
    End Function

    ''' <summary>
    ''' Opens the keyboard for this field. The first opening in a process checks the product key,
    ''' and an unregistered copy shows RegForm first; the keyboard opens only if it reports True.
    ''' </summary>
    Public Sub ShowKeyboard()
        If Not GatePassed AndAlso Not InGate Then
            If RegCheck.Validate() Then
                GatePassed = True
            Else
                InGate = True
                Dim Reg As New RegForm
                Reg.ShowDialog(String.Empty)
                InGate = False
                GatePassed = Reg.RegResult
                Reg.Dispose()
                If Not GatePassed Then Exit Sub
            End If
        End If
        KeyBoardPanel.Open(Me)
        InputBox.Focus()
    End Sub

    ''' <summary>
    ''' One key from the on-screen keyboard, passed through as a hardware key would be: KeyDown,
    ''' then KeyPress, then the edit at the caret unless a handler took the key.
    ''' </summary>
    Friend Sub Press(ByVal KeyChar As Char, ByVal KeyCode As Keys)
        Dim Down As New KeyEventArgs(KeyCode)
        OnKeyDown(Down)
        If Down.Handled Then Exit Sub
        Dim Typed As New KeyPressEventArgs(KeyChar)
        InputBox_KeyPress(InputBox, Typed)
        If Typed.Handled Or IsDisposed Then Exit Sub
        Select Case KeyChar
            Case ChrW(Keys.Back)
                If InputBox.SelectionLength = 0 AndAlso InputBox.SelectionStart > 0 Then
                    InputBox.SelectionStart -= 1
                    InputBox.SelectionLength = 1
                End If
                InputBox.SelectedText = String.Empty
            Case ChrW(Keys.Enter)
                If MultiLine Then InputBox.SelectedText = vbCrLf
            Case Else
                InputBox.SelectedText = KeyChar
        End Select
    End Sub

    Private Sub InputBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles InputBox.KeyDown
        OnKeyDown(e)
    End Sub

    Private Sub InputBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles InputBox.KeyPress
        If NumericOnly AndAlso Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
            Exit Sub
        End If
        OnKeyPress(e)
    End Sub

    Private Sub InputBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles InputBox.TextChanged
        OnTextChanged(e)
    End Sub

    Private Sub InputBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles InputBox.GotFocus
        KeyBoardPanel.Follow(Me)
    End Sub

    Private Sub InputBox_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles InputBox.MouseUp
        If Not ActivationByButton Then ShowKeyboard()
    End Sub

    Private Sub KeyButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KeyButton.Click
        ShowKeyboard()
    End Sub
End Class

''' <summary>
''' The product-key field of RegForm.
''' </summary>
Friend Class KeyBoardTextBox
    Inherits KeyBoardEntry
End Class
