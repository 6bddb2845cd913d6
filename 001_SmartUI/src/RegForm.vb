' Runs a product registration screen: ShowDialog either accepts a key it is given at once or shows
' the form full screen with a product ID derived from the device. A black overlay panel paints a
' countdown, and tapping it hides the overlay to expose key entry, while Cancel brings it back and
' restarts the countdown. RegResult becomes True through a matching ShowDialog key, a verified key
' entered with OK, or a countdown that reaches zero.
Imports SmartUI.Security
Imports SmartUI.Drawing

Friend Class RegForm
    Dim Thread As New SmartUI.Threading.Thread
    Dim Pe As New Security.PersonalEncryption

    Public Sub New()
        InitializeComponent()
    End Sub

    Private _RegResult As Boolean

    ''' <summary>
    ''' On a match the form closes without being shown; otherwise it runs modally and callers read
    ''' RegResult afterwards.
    ''' </summary>
    Public Overloads Sub ShowDialog(Optional ByVal PrivateKey As String = "")
        If Pe.Decrypt(PrivateKey, "TormeVex", 0) = "Northwind Input Devices Ltd" Then
            _RegResult = True
            Me.Close()
        Else

            MyBase.ShowDialog()
        End If

    End Sub

    ReadOnly Property RegResult() As Boolean
        Get
            Return _RegResult
        End Get
    End Property

    Private Sub RegForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Base.Dock = DockStyle.Fill
        Base.Visible = True
        Base.BackColor = Color.Black
        ProdID.Text = Pe.SerializeMac(DeviceID.GetDeviceID)
        API.Screen.FullScreen(Me, True) = True
        Application.DoEvents()
        Show()
    End Sub


    Private Sub OKCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKCmd.Click
        ' The entered key is checked against the displayed product ID; on success it is saved so a
        ' later run can pass it to ShowDialog.
        If Not Pe.VerifyProductKey(ProdID.Text, Serialtx.Text) = True Then
            MsgBox("Invalid Product Key", MsgBoxStyle.Exclamation, "Product Registration")
            _RegResult = False
        Else
            RegCheck.SaveKey(Serialtx.Text)
            MsgBox("Registration Successful. Thank you for purchasing this product.", MsgBoxStyle.Information, "Product Registration")
            Base.Visible = False
            _RegResult = True
            Me.Close()
        End If

    End Sub

    Private Sub CancelCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelCmd.Click
        ' Invalidate makes Base_Paint run again, restarting the countdown from 5.
        Base.Visible = True
        Base.Invalidate()
    End Sub

    Private Sub Base_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Base.Click
        ' Hiding Base stops a running countdown at its next check, because Wait pumps messages and
        ' lets this click be handled in the middle of Base_Paint.
        Base.Visible = False
    End Sub

    Public Sub [Wait](ByVal S As Integer)
        Dim WaitTime As DateTime
        WaitTime = DateTime.Now.AddSeconds(S)
        ' Busy-waits S seconds while DoEvents keeps the form processing input.
        Do While DateTime.Now.Ticks < WaitTime.Ticks
            Application.DoEvents()
        Loop
    End Sub

    Private Sub Base_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Base.Paint
        If Base.Visible = False Then
            Exit Sub
        End If

        Dim Bmp As Bitmap
        Dim Counter As Integer
        Bmp = New Bitmap(Base.ClientRectangle.Width, Base.ClientRectangle.Height)
        Dim Gra As Graphics = Graphics.FromImage(Bmp, Color.Black)

        Graphics.LoadPng("TormevexLogo.png", "SmartUI", False)

        ' Draws six frames (5 down to 0) about a second apart; Exit Sub leaves the form open for
        ' key entry.
        For Counter = 5 To 0 Step -1
            If Base.Visible = True Then
                Gra.Clear(Color.Black)
                Gra.DrawPng("TormevexLogo.png", New Rectangle(0, 0, Base.ClientRectangle.Width, Base.ClientRectangle.Width / 2))
                Gra.DrawString("OnScreen Keyboard: Unregistered" & vbCrLf & vbCrLf & "Tap the screen now to register" & vbCrLf & "this product" & vbCrLf & vbCrLf & "Starting Demo.. " & Counter & vbCrLf & vbCrLf & " ", New Font("Arial", 10, FontStyle.Regular), Color.White, New Rectangle(0, 0, Me.Width, Me.Height), Graphics.TextAlignment.BottomCenter, 0)
                e.Graphics.DrawImage(Bmp, 0, 0)
                [Wait](1)
            Else
                Exit Sub
            End If
        Next
        Gra.Dispose()
        Bmp.Dispose()
        Base.Visible = False
        _RegResult = True
        Me.Close()
    End Sub
End Class
