' Draws the time text right-aligned on the owner's Task control. While Globals.NewMessageCount is
' above zero, it also draws a boxed cross to its left with the count in brackets beside it. Width
' resets to 40 on every draw and grows to fit the text, and then Left is recomputed from the
' owner's client width.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Tasks.Components
Public Class Clock
    Inherits Graphic

    Private V As String = "00:00"
    Public Font As New Font("Arial", 8, FontStyle.Bold)

    Public Sub New(ByVal Owner As Form)
        MyBase.New(Owner)
    End Sub
    Public Property Value() As String
        Get
            Return V
        End Get
        Set(ByVal Value As String)
            V = Value
        End Set
    End Property
    Private Sub Clock_DrawGraphic() Handles Me.DrawGraphic
        If Value = String.Empty Then Exit Sub

        Me.Width = 40

        Dim G As Graphics = Owner.Task.CreateGraphics
        Dim s As SizeF = G.MeasureString(Value, Me.Font)
        Dim pY As Integer = Me.Height / 2 - (s.Height / 2)
        Dim pX As Integer = Me.Width / 2 - (s.Width / 2)

        If s.Width > Me.Width Then Me.Width = s.Width + pY
        ' This leaves Left + Width equal to the client width plus 10, except at 240x294, where the
        ' box ends exactly at the client edge.
        Me.Left = Me.Owner.ClientRectangle.Width() - Me.Width + 10

        Select Case System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width & "x" & System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height()
            Case "240x294"
                Me.Left = Me.Owner.ClientRectangle.Width() - Me.Width
        End Select

        G.DrawString(Value, Me.Font, New SolidBrush(Color.White), Me.Left + pX, Me.Top + pY)

        If Globals.NewMessageCount > 0 Then
            ' The indicator sits at a fixed 125 pixels left of the working area's right edge and
            ' 14 pixels down, with a height of Height minus 28.
            Dim iPX As Integer = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 125
            Dim iPen As New Pen(Color.DarkGray, 2)
            Dim iPY As Integer = 14
            Dim iPW As Integer = 40
            Dim iPH As Integer = Me.Height - (iPY * 2)
            G.FillRectangle(New System.Drawing.SolidBrush(Color.LightGray), iPX, iPY, iPW, iPH)
            G.DrawRectangle(iPen, iPX, iPY, iPW, iPH)
            G.DrawLine(iPen, iPX + 1, iPY + 1, iPX + iPW - 1, iPY + iPH - 1)
            G.DrawLine(iPen, iPX - 1, iPY + iPH - 1, iPX + iPW + 1, iPY + 1)

            Dim ks As SizeF = G.MeasureString("(" & Globals.NewMessageCount & ")", Me.Font)
            G.DrawString("(" & Globals.NewMessageCount & ")", Me.Font, New SolidBrush(Color.White), iPX - ks.Width - 3, iPY + (iPH / 2 - (ks.Height / 2)))
        End If

        G.Dispose()
    End Sub
End Class
End Namespace
