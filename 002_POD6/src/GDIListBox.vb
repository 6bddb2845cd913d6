' Draws a scrollable list of fixed-height rows into an offscreen bitmap (BaseImg) and copies it
' onto the control, raising selection events on taps. A drag changes OffsetY and redraws; a
' release that moved 30 px or less records the tap point and sets isDown, and the next Draw finds
' the row under that point, marks it selected and raises ItemSelected plus ItemSelectedLeft or
' ItemSelectedRight for taps near the edges. Row height and icon padding come from the screen's
' working area, and Paint only recopies BaseImg without redrawing.
Imports System.Drawing.Imaging

Public Class GDIListBox
    Inherits UserControl

#Region "Members"
    ''' <summary>
    ''' Public, so code can change the list directly; Draw reads it each time, and Index is only set
    ''' by AddItem.
    ''' </summary>
    Public Items As New List(Of ItemGridItem)
    Private ImgAttr As New ImageAttributes
    Private BaseImg As Bitmap
    ''' <summary>
    ''' Scroll offset of the first row, 0 at the top and negative when scrolled; Draw clamps it on
    ''' every pass.
    ''' </summary>
    Private OffsetY As Integer
    Private myFont As New Font("Arial", 8, FontStyle.Bold)

    ' Events
    Public Event ItemSelected(ByVal Sender As GDIListBox, ByVal Item As ItemGridItem)
    Public Event ItemSelectedLeft(ByVal Sender As GDIListBox, ByVal Item As ItemGridItem)
    Public Event ItemSelectedRight(ByVal Sender As GDIListBox, ByVal Item As ItemGridItem)

    ' Interactive Selection Functors
    Private StartY As Integer
    ''' <summary>
    ''' Tap point recorded on release; Draw matches rows against it while isDown is set.
    ''' </summary>
    Private SelectedY, SelectedX As Integer
    Private SelectedIndex As Integer = -1
    ''' <summary>
    ''' Set by a tap and cleared by the Draw that consumes it, so each tap raises events for one row
    ''' at most.
    ''' </summary>
    Private isDown As Boolean = False
    Private hitY As Integer = 0

    Public Class ItemGridItem
        Public LeftImg As Bitmap
        Public RightImg As Bitmap
        Public Index As Integer
        Public Text As String
        Public SubText As String
        Public TagIndex As Integer
        Public Tag As String
        Public isMaster As Boolean
    End Class
#End Region

    Public Sub New()
        BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        ' White pixels in the row icons are drawn transparent.
        ImgAttr.SetColorKey(Color.White, Color.White)
    End Sub

    Public Function AddItem(ByVal Text As String, Optional ByVal LeftImg As Bitmap = Nothing, Optional ByVal RightImg As Bitmap = Nothing) As ItemGridItem
        Dim NewItem As New ItemGridItem
        ' Index is the item's position when added.
        NewItem.Index = Items.Count
        NewItem.Text = Text
        NewItem.RightImg = RightImg
        NewItem.LeftImg = LeftImg
        Items.Add(NewItem)
        Return NewItem
    End Function

    Property Font() As Font
        Get
            Return myFont
        End Get
        Set(ByVal value As Font)
            myFont = value
        End Set
    End Property

    ''' <summary>
    ''' Resets the selection and empties the list. Show and DoEvents come first so the control has
    ''' its final size before BaseImg is rebuilt at that size.
    ''' </summary>
    Sub Clear()
        SelectedIndex = -1
        Me.Show()
        Application.DoEvents()
        Try
            BaseImg = New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height)
        Catch ex As Exception
        End Try
        Items.Clear()
        Draw()
    End Sub


    ''' <summary>
    ''' Renders all visible rows into BaseImg, resolves a pending tap, then copies the result to the
    ''' screen; any drawing error is swallowed and DrawBase still runs.
    ''' </summary>
    Sub Draw()
        Try
            Dim LeadIn As Integer = 30
            Dim Pad As Integer = 5

            ' Row height (LeadIn) and icon padding (Pad) depend on the working area; unknown sizes
            ' use 60 and 15.
            Select Case Screen.PrimaryScreen.WorkingArea.Width & "x" & Screen.PrimaryScreen.WorkingArea.Height
                Case "240x294" : LeadIn = 30 : Pad = 5
                Case "240x382" : LeadIn = 60 : Pad = 15
                Case "240x302" : LeadIn = 34 : Pad = 3
                Case Else
                    LeadIn = 60 : Pad = 15
            End Select

            Dim PageWidth As Integer = Me.ClientRectangle.Width

            ' Keeps OffsetY between 0 and -(rows × LeadIn − height): 20 rows of 30 in a 294-high
            ' view allow down to -306.
            If OffsetY > 0 Then OffsetY = 0
            If OffsetY < 0 - ((Items.Count * LeadIn) - (Me.ClientRectangle.Height)) Then
                OffsetY = 0 - ((Items.Count * LeadIn) - (Me.ClientRectangle.Height))
            End If

            Dim g As Graphics = Graphics.FromImage(BaseImg)
            g.Clear(Color.LightGray)

            Dim AllVisible As Boolean = False
            ' When every row fits, scrolling is disabled and all rows are drawn.
            If Items.Count * LeadIn <= Me.ClientRectangle.Height Then
                OffsetY = 0
                AllVisible = True
            End If

            Dim PosY As Integer = OffsetY
            Dim PosX As Integer = 0
            Dim Line1 As String = String.Empty

            Dim PageCount As Integer = 0
            For i As Integer = 0 To Items.Count - 1

                ' Rows up to one LeadIn outside the view are still drawn, so partly visible rows
                ' appear at both edges.
                If PosY >= (0 - LeadIn) And PosY <= Me.ClientRectangle.Height + LeadIn Or AllVisible Then

                    ' Matches the row whose top lies within LeadIn above the tap: with LeadIn 30
                    ' and no offset, a tap at y 75 picks the row starting at 60. A tap exactly on
                    ' a boundary fits two rows, and the upper one wins because isDown is cleared
                    ' there.
                    If PosY >= SelectedY - LeadIn And PosY <= SelectedY Then
                        If isDown Then
                            isDown = False
                            SelectedIndex = i
                            RaiseEvent ItemSelected(Me, Items(i))
                            If SelectedX <= LeadIn Then RaiseEvent ItemSelectedLeft(Me, Items(i))
                            If SelectedX >= (PageWidth - LeadIn) Then RaiseEvent ItemSelectedRight(Me, Items(i))
                        End If
                    End If

                    ' Draw the box
                    If SelectedIndex = i Then
                        g.FillRectangle(New SolidBrush(Color.LightBlue), PosX, PosY, PageWidth, LeadIn)
                    Else
                        g.FillRectangle(New SolidBrush(Color.White), PosX, PosY, PageWidth, LeadIn)
                    End If

                    ' Make sure the text fits
                    Line1 = Items(i).Text
                    Dim MySize As SizeF = g.MeasureString(Line1, Font)

                    ' Text too wide for the space between the icon columns is cut to its first 20
                    ' characters plus "..", then measured again for centring.
                    If MySize.Width > PageWidth - (LeadIn * 2) Then
                        Line1 = Mid(Line1, 1, 20) & ".."
                        MySize = g.MeasureString(Line1, Font)
                    End If

                    g.DrawString(Line1, Font, New SolidBrush(Color.Black), CSng(PosX + ((PageWidth / 2) - (MySize.Width / 2))), CSng(PosY + ((LeadIn / 2) - (MySize.Height / 2))))

                    If Not IsNothing(Items(i).LeftImg) Then
                        ' Icons are scaled into a square LeadIn − 2 × Pad wide, inset by Pad from
                        ' the row's left or right edge.
                        g.DrawImage(Items(i).LeftImg, New Rectangle(PosX + Pad, PosY + Pad, LeadIn - (Pad * 2), LeadIn - (Pad * 2)), 0, 0, Items(i).LeftImg.Width, Items(i).LeftImg.Height, GraphicsUnit.Pixel, ImgAttr)
                    End If

                    If Not IsNothing(Items(i).RightImg) Then
                        g.DrawImage(Items(i).RightImg, New Rectangle(PageWidth - (LeadIn - Pad), PosY + Pad, LeadIn - (Pad * 2), LeadIn - (Pad * 2)), 0, 0, Items(i).RightImg.Width, Items(i).RightImg.Height, GraphicsUnit.Pixel, ImgAttr)
                    End If

                    ' One-pixel separator along the bottom of each row.
                    g.FillRectangle(New SolidBrush(Color.DimGray), PosX, PosY + LeadIn - 1, PageWidth, 1)
                    PageCount += 1
                End If
                PosY += LeadIn
                ' Drawing stops once rows are a full LeadIn below the view.
                If PosY >= Me.ClientRectangle.Height + LeadIn Then Exit For
            Next
            g.Dispose()

        Catch ex As Exception
        End Try

        DrawBase()
    End Sub

    ''' <summary>
    ''' Copies BaseImg onto the control without redrawing the rows.
    ''' </summary>
    Private Sub DrawBase()
        If Me.IsDisposed Then Exit Sub

        If Not IsNothing(BaseImg) Then
            Dim g As Graphics = Me.CreateGraphics
            Try
                g.DrawImage(BaseImg, 0, 0)
            Catch ex As Exception
            End Try
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' A press while a tap is still pending resets the selection to this point. StartY stores the
    ''' press in content space: pressing at y 40 with OffsetY -90 gives 130.
    ''' </summary>
    Private Sub ItemGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If isDown Then
            SelectedIndex = -1
            SelectedY = e.Y
            SelectedX = e.X
        End If
        StartY = 0 - OffsetY + e.Y
        hitY = e.Y
    End Sub

    Private Sub ItemGrid_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' A touch screen reports moves only while pressed; a mouse reports them while hovering too.
        If e.Button = MouseButtons.None Then Exit Sub
        ' Keeps the pressed point under the finger: moving from that press to y 20 sets OffsetY to
        ' -110.
        OffsetY = 0 - StartY + e.Y
        Draw()
    End Sub

    ''' <summary>
    ''' Measures vertical travel since the press; more than 30 px is a drag, otherwise a tap to be
    ''' resolved by the following Draw.
    ''' </summary>
    Private Sub GDIListBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Dim diff As Integer
        If hitY > e.Y Then
            diff = hitY - e.Y
        Else
            diff = e.Y - hitY
        End If

        If diff > 30 Then
            isDown = False
        Else
            SelectedIndex = -1
            isDown = True
            SelectedY = e.Y
            SelectedX = e.X
        End If
        Draw()
    End Sub

    ''' <summary>
    ''' Repaints from the cached bitmap; rows are only rebuilt by Draw.
    ''' </summary>
    Private Sub ItemGrid_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        DrawBase()
    End Sub

    ''' <summary>
    ''' Rebuilds BaseImg at the new client size only when the size differs, then redraws into it.
    ''' </summary>
    Private Sub ItemGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If IsNothing(BaseImg) Then
                BaseImg = New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height)
                Draw()
            Else
                If BaseImg.Width <> Me.ClientRectangle.Width Or BaseImg.Height <> Me.ClientRectangle.Height Then
                    BaseImg = New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height)
                    Draw()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
