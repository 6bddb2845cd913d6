''' <summary>
''' Shows a blocking message box as a control laid over an owner control. The module's first MsgBox
''' docks a new box to fill the owner, calls ShowDialog, then disposes the box once an answer comes
''' back. ShowDialog fills the body and title, adds one button per caption to Footer, and pumps
''' messages until Btn_Click writes a caption into the shared Result field. Resize spreads the
''' buttons across Footer in equal widths. The other MsgBox overload hands VB-style calls on to
''' Interaction.MsgBox.
''' </summary>
Public Class MessageBoxController

    Private Result As String = String.Empty

    Public Function ShowDialog(ByVal Body As String, ByVal Title As String, _
                               Optional ByVal Buttons() As String = Nothing, _
                               Optional ByVal SetIcon As Image = Nothing) As String
        Me.BodyTx.Text = Body
        Me.TitleTx.Text = Title
        ' Clearing Result is what makes the wait loop below block until a fresh click.
        Result = String.Empty
        If Not IsNothing(SetIcon) Then
            Me.IconBox.Image = SetIcon
        End If
        Dim Btn As GDIButton
        Dim ButtonsList As New List(Of String)
        ' With no captions given, a single OK button is shown.
        If IsNothing(Buttons) Then
            ButtonsList.Add("OK")
        Else
            ButtonsList.AddRange(Buttons)
        End If

        For i As Integer = 0 To ButtonsList.Count - 1 Step 1
            Btn = New GDIButton
            Btn.Text = ButtonsList(i)
            Me.Footer.Controls.Add(Btn)
            ' Buttons go into Footer in caption order, and the layout step keeps that order from
            ' left to right.
            AddHandler Btn.Click, AddressOf Btn_Click
        Next

        Me.Show()
        Application.DoEvents()
        ' The layout step is called directly so the buttons are sized once the box is shown,
        ' whether or not a Resize event has fired.
        MessageBoxController_Resize(Nothing, Nothing)

        ' Pumping messages here lets button clicks run while this call blocks; Sleep(1) keeps the
        ' wait from spinning the CPU. A box disposed with its window ends the wait with no answer.
        While Len(Result) <= 0 AndAlso Not IsDisposed
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        End While

        ' Only the text before the first "$" is returned, so a caption "Yes$1" yields "Yes". An
        ' empty Result yields an empty string.
        Return Result.Split("$"c)(0)
    End Function

    Private Sub Footer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Footer.Paint
        e.Graphics.Clear(Me.Footer.BackColor)
        Using Line As New Pen(System.Drawing.Color.DimGray, 2)
            ' Draws a 2-pixel separator along the top edge of the footer.
            e.Graphics.DrawLine(Line, 0, 0, Me.ClientRectangle.Width, 0)
        End Using
    End Sub

    Private Sub Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Btn As GDIButton = CType(sender, GDIButton)
        ' A button with empty text leaves Result empty, so it cannot end the wait.
        Result = Btn.Text
    End Sub

    Private Sub MessageBoxController_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Leaving when there are no buttons also keeps the width calculation from dividing by
        ' zero.
        If Footer.Controls.Count = 0 Then
            Exit Sub
        End If
        Dim spacing As Integer = 5
        Dim prevLeft As Integer = spacing
        ' Example: a footer 320 wide with 3 buttons gives (320 - 5*4) / 3 = 100, placing the
        ' buttons at lefts 5, 110 and 215.
        Dim btnWidth As Integer = CInt((Footer.ClientRectangle.Width - (spacing * (1 + Footer.Controls.Count))) / Footer.Controls.Count)
        Dim Btn As GDIButton
        For i As Integer = 0 To Footer.Controls.Count - 1 Step 1
            ' Every control in Footer must be a GDIButton, or this cast throws.
            Btn = CType(Footer.Controls(i), GDIButton)
            Btn.Width = btnWidth
            Btn.Top = spacing
            Btn.Left = prevLeft
            Btn.Height = Footer.Height - (spacing * 2)
            prevLeft = prevLeft + btnWidth + spacing
        Next
    End Sub
End Class

Public Module MsgBoxControllerExtender

    Public Function MsgBox(ByVal Owner As Control, _
                           ByVal Body As String, _
                           Optional ByVal Title As String = "", _
                           Optional ByVal Buttons() As String = Nothing, _
                           Optional ByVal SetIcon As Image = Nothing) As String
        ' With no owner, nothing is shown and an empty string is returned.
        If IsNothing(Owner) Then
            Return String.Empty
        End If
        If Len(Title) = 0 Then
            Title = "ElroLor"
        End If


        Dim frm As New MessageBoxController
        frm.Dock = DockStyle.Fill
        Owner.Controls.Add(frm)
        frm.BringToFront()
        Dim result As String = frm.ShowDialog(Body, Title, Buttons, SetIcon)
        ' Disposing the box after ShowDialog returns also takes it off the owner.
        frm.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Calls in the form of VB's own MsgBox (prompt, style, title) are handed on to it.
    ''' </summary>
    Public Function MsgBox(ByVal Prompt As String, ByVal Buttons As MsgBoxStyle, Optional ByVal Title As Object = Nothing) As MsgBoxResult
        Return Interaction.MsgBox(Prompt, Buttons, Title)
    End Function

End Module
