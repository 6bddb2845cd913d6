' Two status indicators drawn on the owner's Task control through DrawGraphic. Internet writes its
' text centred horizontally, in white when the text is exactly "ONLINE" and in yellow otherwise.
' Signal draws six bars of rising height and fills them according to Value. Both start in a
' no-data state: "Offline" text and a strength of -99.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Tasks.Components
Public Class Internet
    Inherits Graphic

    Private V As String = "Offline"
    Public Font As New Font("Arial", 8, FontStyle.Bold)

    Public Sub New(ByVal Owner As MainFrm)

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

    Private Sub Internet_DrawGraphic() Handles Me.DrawGraphic
        If Value = String.Empty Then Exit Sub

        If Len(Value) = 0 Then Exit Sub

        Dim G As Graphics = Owner.Task.CreateGraphics
        Dim s As SizeF = G.MeasureString(Value, Me.Font)
        Dim pY As Integer = Me.Height / 2 - (s.Height / 2)
        Dim pX As Integer = Me.Width / 2 - (s.Width / 2)

        If s.Width > Me.Width Then Me.Width = s.Width + pY

        Me.Left = CInt((Me.Owner.ClientRectangle.Width() / 2) - (s.Width / 2))

        If Value = "ONLINE" Then
            G.DrawString(Value, Me.Font, New SolidBrush(Color.White), Me.Left + pX, Me.Top + pY)
        Else
            G.DrawString(Value, Me.Font, New SolidBrush(Color.Yellow), Me.Left + pX, Me.Top + pY)
        End If

        G.Dispose()

    End Sub

End Class

Public Class Signal
    Inherits Graphic
    Public Font As New Font("Arial", 8, FontStyle.Bold)

    Private _Value As Integer
    Public Sub New(ByVal Owner As MainFrm)
        MyBase.New(Owner)

        _Value = -99

    End Sub
    Public Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal Value As Integer)
            ' Values of 255 or more are stored as 100, which fills all six bars; anything else is
            ' stored unchanged.
            _Value = Value
            If _Value >= 255 Then _Value = 100
        End Set
    End Property

    Private Sub Signal_DrawGraphic() Handles Me.DrawGraphic
        Dim iHeight As Integer

        iHeight = Me.Height
        Dim iTop As Integer
        Dim iLeft As Integer
        Dim G As Graphics = Owner.Task.CreateGraphics
        Dim iHgt As Integer
        Dim iBarHgt As Integer
        Dim iEndCapTop As Integer = 2

        iLeft = Me.Left

        Dim iWidth As Integer
        ' Bar sizes come from Height alone. With Height 36, each bar is CInt(26/6) = 4 pixels
        ' wide, the heights grow by 6 - 1 = 5 to give 5, 10 ... 30, and all the bars share a
        ' bottom edge at Top + 33.
        iWidth = CInt((iHeight - (iEndCapTop * 5)) / 6)

        iTop += iEndCapTop
        iLeft += iEndCapTop
        iHgt = CInt((Me.Height / 6))

        iTop = Me.Top + (iHeight - iEndCapTop - iHgt)

        For iVal = 1 To 6
            iBarHgt = CInt(iBarHgt + iHgt - (iEndCapTop / 2))

            If Value = 255 Then Value = 100
            ' Bar n is filled when Value is at least n, so any strength of 6 or more fills all
            ' six. For -1 and -99 every bar is instead outlined in red, and for 0 nothing is
            ' drawn.
            If Value >= iVal And Value <> -1 And Value <> -99 Then G.FillRectangle(New System.Drawing.SolidBrush(Color.White), New Rectangle(iLeft, iTop, iWidth, iBarHgt))
            If Value = -1 Or Value = -99 Then G.DrawRectangle(New System.Drawing.Pen(Color.Red, 1), New Rectangle(iLeft, iTop, iWidth, iBarHgt))

            iLeft = iLeft + iWidth + iEndCapTop
            iTop = CInt(iTop - (iHgt - (iEndCapTop / 2)))
        Next
        G.Dispose()
    End Sub

End Class
End Namespace
