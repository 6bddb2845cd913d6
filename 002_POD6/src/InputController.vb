''' <summary>
''' Hosts a caller-supplied input control above a footer of generated buttons and waits for an
''' answer. ShowDialog fills in the title, body and icon, docks the control into InputBase and adds
''' one GDIButton per label. It then blocks until Btn_Click, or an Enter press in the control,
''' writes Result. Resize spreads the buttons evenly across the footer. The returned answer is
''' Result up to its first "$", so a label "Save$1" returns "Save".
''' </summary>
Public Class InputController

    Public Result As String = String.Empty
    Private myDefaultButton As String = String.Empty
    Public Function ShowDialog(ByRef InputControl As Control, ByVal Body As String, ByVal Title As String, _
    Optional ByVal Buttons() As String = Nothing, _
    Optional ByVal SetIcon As Image = Nothing, _
    Optional ByVal DefaultButton As String = "OK" _
    ) As String

        ' Stored so Control_KeyPress can report it when Enter is pressed; it does not have to
        ' match any button label.
        myDefaultButton = DefaultButton

        BodyTx.Text = Body
        TitleTx.Text = Title
        ' Cleared before the wait because the loop stops as soon as Result is non-empty, and a
        ' reused instance would otherwise return its previous answer at once.
        Result = String.Empty

        If Not IsNothing(SetIcon) Then IconBox.Image = SetIcon

        Dim mButtons As New List(Of String)
        ' With no labels a single "OK" button is made, but an empty array makes no buttons,
        ' leaving Enter as the only way to answer.
        If IsNothing(Buttons) Then mButtons.Add("OK") Else mButtons.AddRange(Buttons)
        Dim Btn As GDIButton

        AddHandler InputControl.KeyPress, AddressOf Control_KeyPress

        ' Only an undocked control is pinned to the top of InputBase; any docking it already has
        ' is kept.
        If InputControl.Dock = DockStyle.None Then InputControl.Dock = DockStyle.Top

        InputBase.Controls.Add(InputControl)

        For i = 0 To mButtons.Count - 1
            Btn = New GDIButton
            Btn.Text = mButtons(i)
            Footer.Controls.Add(Btn)
            AddHandler Btn.Click, AddressOf Btn_Click
        Next

        Me.Show()
        ' Lets the newly shown form lay itself out before the footer is measured for the buttons.
        Application.DoEvents()

        ' Called directly because the buttons were added after any earlier resize and still have
        ' their default size and position.
        InputController_Resize(Nothing, Nothing)
        InputControl.Focus()
        ' Pumps messages until a button click or Enter sets Result, so the call blocks like a
        ' modal dialog. A dialog disposed with its window ends the wait with no answer.
        Do While Len(Result) <= 0 AndAlso Not IsDisposed
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        Loop

        ' Detached so the same control can be used again without this dialog still reacting to its
        ' Enter key.
        RemoveHandler InputControl.KeyPress, AddressOf Control_KeyPress

        ' When the wait ended by disposal Result is empty, and Split yields one empty item, so an
        ' empty string is returned.
        Return Result.Split("$"c)(0)

    End Function

    Private Sub Footer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Footer.Paint
        e.Graphics.Clear(Footer.BackColor)
        Using Line As New Pen(Color.DimGray, 2)
            e.Graphics.DrawLine(Line, 0, 0, Me.ClientRectangle.Width, 0)
        End Using
    End Sub
    Private Sub Btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mBtn As GDIButton = CType(sender, GDIButton)
        Result = mBtn.Text
    End Sub
    Private Sub Control_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Result = myDefaultButton
        End If
    End Sub
    Private Sub InputController_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Footer.Controls.Count = 0 Then Exit Sub
        Dim mOffset As Integer = 5
        Dim mLeft As Integer = mOffset
        ' The footer is shared among the buttons with 5-pixel gaps at both ends and between them:
        ' 300 pixels and 2 buttons give (300 - 15) / 2 = 142.5, which CInt rounds to 142, placing
        ' the buttons at left 5 and 152.
        Dim mWidth As Integer = CInt((Footer.ClientRectangle.Width - mOffset * (1 + Footer.Controls.Count)) / Footer.Controls.Count)

        For i = 0 To Footer.Controls.Count - 1
            Dim mBTN As GDIButton = CType(Footer.Controls(i), GDIButton)
            mBTN.Width = mWidth
            mBTN.Top = mOffset
            mBTN.Left = mLeft
            mBTN.Height = Footer.Height - (mOffset * 2)
            mLeft += mWidth + mOffset
        Next


    End Sub

End Class
