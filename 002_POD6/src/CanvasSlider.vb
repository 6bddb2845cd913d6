' Scrolls a bitmap vertically inside a panel by touch drag, arrow keys and animated slides, and
' turns short taps into RegionClicked with coordinates in content space. The mouse handlers,
' KeyPressApi and SetContent pick a target offset, SlideCap clamps it to the content's bounds, and
' SlideTo steps CurrentY toward it by SlideSpeed, redrawing _Canvas into the PictureBox and
' rescheduling itself through Thread.setTimeout until the target is reached. CurrentY is the
' shared state: 0 shows the top of the content and negative values scroll further down.
Imports Microsoft.WindowsCE.Forms
Imports System.Drawing.Imaging

Partial Public Class CanvasSlider
    Inherits Panel

    Private StartPoint As Point
    ''' <summary>
    ''' Vertical offset at which _Content is drawn; SlideCap keeps release and key targets between
    ''' the computed bottom and 0.
    ''' </summary>
    Public CurrentY As Integer
    ''' <summary>
    ''' CurrentY at the moment of the press, so a drag moves the content relative to where it was,
    ''' not from 0.
    ''' </summary>
    Private StartY As Integer
    Private WithEvents PB As New PictureBox
    Private Thread As New Core.Threading.Thread
    Public Event RegionClicked(ByVal Sender As CanvasSlider, ByVal X As Integer, ByVal Y As Integer)
    Private _Canvas As Bitmap
    ''' <summary>
    ''' Holds the caller's bitmap by reference; SlideTo draws it at (0, CurrentY) on every step.
    ''' </summary>
    Private _Content As Bitmap

    Public Sub New()
        Me.Controls.Add(PB)
        PB.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Each step ignores errors so a field that is still Nothing does not stop the later disposals
    ''' or the base call.
    ''' </summary>
    Public Sub Dispose()
        On Error Resume Next : _Content.Dispose()
        On Error Resume Next : _Canvas.Dispose()
        On Error Resume Next : PB.Dispose()
        On Error Resume Next : StartPoint = Nothing
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Up raises the offset by 100 and so moves the content down toward its top; both keys go
    ''' through SlideCap, so they stop at the bounds.
    ''' </summary>
    Private Sub KeyPressApi(ByVal Key As Integer)
        Select Case Key
            Case System.Windows.Forms.Keys.Up
                Thread.CancelTimers()
                SlideCap(CurrentY + 100)

            Case System.Windows.Forms.Keys.Down
                Thread.CancelTimers()
                SlideCap(CurrentY - 100)
        End Select
    End Sub


    Private Sub PB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB.MouseDown
        ' A press is where a tap or drag starts: MouseMove and MouseUp measure from here.
        StartPoint = New Point(e.X, e.Y)
        StartY = CurrentY
    End Sub

    Private Sub PB_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB.MouseMove
        ' A touch screen reports moves only while pressed; a mouse reports them while hovering too.
        If e.Button = MouseButtons.None Then Exit Sub

        ' Both branches come to StartY + (e.Y - StartPoint.Y): pressing at y 200 with StartY -40
        ' and dragging to y 150 gives a target of -90.
        Dim NewY As Integer
        If StartPoint.Y > e.Y Then
            NewY = StartY - (StartPoint.Y - e.Y)
        Else
            NewY = StartY + (e.Y - StartPoint.Y)
        End If
        ' Drag targets go to SlideTo without SlideCap, so the content follows the finger past the
        ' ends; the bounds are applied on release.
        Thread.CancelTimers()
        Thread.setTimeout(Me, AddressOf SlideTo, NewY, 1)

    End Sub

    Private Sub PB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB.MouseUp

        Dim NewY As Integer
        If StartPoint.Y > e.Y Then
            NewY = StartY - (StartPoint.Y - e.Y)
        Else
            NewY = StartY + (e.Y - StartPoint.Y)
        End If

        ' Vertical movement under 30 px either way is a tap. Its y is moved into content space: a
        ' tap at y 50 while CurrentY is -200 reports 250.
        If StartPoint.Y > e.Y Then
            If StartPoint.Y - e.Y < 30 Then
                RaiseEvent RegionClicked(Me, e.X, e.Y + CurrentY * -1)
                Exit Sub
            End If
        Else
            If e.Y - StartPoint.Y < 30 Then
                ' Guessing it was haphazard
                RaiseEvent RegionClicked(Me, e.X, e.Y + CurrentY * -1)
                Exit Sub
            End If
        End If

        ' Longer movements are drags; the release target is clamped, so content dragged past an
        ' end slides back.
        SlideCap(NewY)

    End Sub

    ''' <summary>
    ''' Redraws at the current offset right away so the new content shows without waiting for a
    ''' drag.
    ''' </summary>
    Public Sub SetContent(ByRef Value As Bitmap)
        _Content = Value
        Thread.CancelTimers()
        Thread.setTimeout(Me, AddressOf SlideTo, CurrentY, 1)
    End Sub

    ''' <summary>
    ''' Reading Width is the probe: an exception from it is taken as disposed, while a canvas that
    ''' is Nothing reports False.
    ''' </summary>
    Public Function CanvasIsDisposed() As Boolean
        Try
            If Not IsNothing(_Canvas) Then
                Dim Tag As Integer = _Canvas.Width
                Return False
            End If
            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Keeps _Canvas the size of the client area, disposing and replacing it when the size changes;
    ''' a zero or negative height leaves it untouched.
    ''' </summary>
    Private Sub CreateCanvas()
        Try
            If Me.ClientRectangle.Height <= 0 Then Exit Sub
            If IsNothing(_Canvas) Then
                ' Do ... Loop While 1 = 0 runs its body exactly once.
                Do
                    ' Try to create the canvas if it is not allocated
                    _Canvas = New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height)
                Loop While 1 = 0
            Else
                ' See if the red sake that is the canvas needs to be emptyed
                If _Canvas.Width <> Me.ClientRectangle.Width Or _Canvas.Height <> Me.ClientRectangle.Height Then
                    _Canvas.Dispose()
                    Do
                        ' Try to create the canvas if it is not allocated
                        _Canvas = New Bitmap(Me.ClientRectangle.Width, Me.ClientRectangle.Height)
                    Loop While 1 = 0
                End If
            End If
        Catch ex As Exception
            MsgBoxControllerExtender.MsgBox(Me.TopLevelControl, ex.Message, "Create Canvas Failed", Nothing, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Pixels CurrentY moves per SlideTo step.
    ''' </summary>
    Private _SlideSpeed As Integer = 60
    Public Property SlideSpeed() As Integer
        Get
            Return _SlideSpeed
        End Get
        Set(ByVal value As Integer)
            _SlideSpeed = value
        End Set
    End Property
    ''' <summary>
    ''' Moves CurrentY one step toward NewY, never past it, redraws, and schedules itself again
    ''' while it moved. From 0 toward -150 at speed 60 the steps are -60, -120, -150, then one more
    ''' call finds them equal and stops.
    ''' </summary>
    Public Sub SlideTo(ByVal NewY As Integer)

        Try
            ' Cap the slide
            Dim Slides As Boolean = True

            If NewY > CurrentY Then
                CurrentY += SlideSpeed
                If CurrentY > NewY Then CurrentY = NewY
            ElseIf NewY < CurrentY Then
                CurrentY -= SlideSpeed
                If CurrentY < NewY Then CurrentY = NewY
            Else
                Slides = False
            End If

            ' The canvas is resized before drawing so it always matches the control after layout
            ' changes.
            CreateCanvas()

            If IsNothing(_Canvas) Then Exit Sub

            ' Content shorter than the view, or none yet, is pinned to the top and stops sliding.
            If IsNothing(_Content) OrElse _Content.Height < PB.ClientRectangle.Height Then
                CurrentY = 0
                Slides = False
            End If

            ' Each frame clears to the panel's back colour, so areas the content does not cover
            ' show that colour.
            Dim g As Graphics = Graphics.FromImage(_Canvas)
            g.Clear(Me.BackColor)
            If Not IsNothing(_Content) Then g.DrawImage(_Content, 0, CurrentY)
            g.Dispose()

            PB.Image = _Canvas

            ' When the final step lands on NewY, Slides is still True, so one more call runs,
            ' redraws unchanged and ends the chain.
            If Slides Then
                Thread.setTimeout(Me, AddressOf SlideTo, NewY, 1)
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Clamps NewY to between bottom and 0 and starts a slide; nothing happens until both content
    ''' and canvas exist.
    ''' </summary>
    Private Sub SlideCap(ByVal NewY As Integer)
        If Not IsNothing(_Content) And Not IsNothing(_Canvas) Then
            If NewY > 0 Then
                NewY = 0
                Thread.CancelTimers()
                Thread.setTimeout(Me, AddressOf SlideTo, NewY, 1)
            Else
                Dim bottom As Integer
                ' With content 500 high and canvas 300 high, bottom is -200; shorter content gives
                ' a bottom below 0 too, but SlideTo pins such content to 0 anyway.
                If _Content.Height > _Canvas.Height Then
                    bottom = 0 - (_Content.Height - _Canvas.Height)
                Else
                    bottom = 0 - (_Canvas.Height - _Content.Height)
                End If

                If NewY < bottom Then
                    NewY = bottom
                    Thread.CancelTimers()
                    Thread.setTimeout(Me, AddressOf SlideTo, NewY, 1)
                Else
                    Thread.setTimeout(Me, AddressOf SlideTo, NewY, 1)
                End If
            End If
        End If
    End Sub

End Class
