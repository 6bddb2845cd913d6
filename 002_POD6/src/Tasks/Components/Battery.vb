' Draws a battery gauge onto the owner's Task control each time Draw raises DrawGraphic. The gauge
' is an outlined body, a fill proportional to Value, the percentage centred inside it, and a small
' pole on the right. A Value of -99 means no reading, and nothing is drawn. Below 20 the outline
' and fill are red; otherwise the fill is grey inside a white outline. On AC the fill becomes
' green at exactly 100 and blue at any other level.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Tasks.Components
Public Class Battery
    Inherits Graphic
    Public Font As New Font("Arial", 5, FontStyle.Bold)

    Private V As Integer = -99
    Private _AC As Boolean = False

    Public Sub New(ByVal Owner As MainFrm)

        MyBase.New(Owner)

    End Sub

    Public Property Value() As Integer
        Get
            Return V
        End Get
        Set(ByVal Value As Integer)
            ' Only values above 100 are clamped; negative values are stored as given.
            If Value > 100 Then Value = 100
            V = Value
        End Set
    End Property

    Public Property AC() As Boolean
        Get
            Return _AC
        End Get
        Set(ByVal Value As Boolean)
            _AC = Value
        End Set
    End Property

    Private Sub Battery_DrawGraphic() Handles Me.DrawGraphic
        If Value = -99 Then Exit Sub

        Dim G As Graphics = Owner.Task.CreateGraphics

        Dim PadY As Integer = 10
        Dim EndCapTop As Integer = 2

        ' Two working-area sizes, 240x294 and 240x302, get a fixed 40-pixel width and 4-pixel
        ' padding. Every other size keeps the Width already set and 10-pixel padding.
        Select Case System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width & "x" & System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
            Case "240x294"
                Me.Width = 40
                PadY = 4
                EndCapTop = 2
        End Select
        If System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width = 240 Then
            If System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height = 302 Then
                Me.Width = 40
                PadY = 4
                EndCapTop = 2
            End If
        End If

        Dim pX As Integer = Me.Left + PadY
        Dim pY As Integer = Me.Top + PadY
        Dim pW As Integer = Me.Width - (PadY * 2)
        Dim pH As Integer = Me.Height - (PadY * 2)
        Dim BaseColor As Color = Color.White
        Dim bColor As Color
        Dim bTextColor As Color
        If Me.Value >= 20 Then
            bColor = Color.Gray
            bTextColor = Color.White
        Else
            bColor = Color.Red
            bTextColor = Color.White
            BaseColor = Color.Red
        End If
        If _AC Then
            If Value = 100 Then
                bColor = Color.Green
                bTextColor = Color.White
            Else
                bColor = Color.Blue
                bTextColor = Color.White
            End If
        End If

        G.DrawRectangle(New System.Drawing.Pen(BaseColor, EndCapTop), pX, pY, pW, pH)
        '' Inner
        Dim cW As Integer = pW - EndCapTop * 2

        ' The inner width scales by percent. For example, Width 60 with padding 10 gives pW 40 and
        ' cW 36, so at 50% the fill is 18 pixels wide.
        cW = cW * Me.Value / 100

        G.FillRectangle(New System.Drawing.SolidBrush(bColor), pX + EndCapTop, pY + EndCapTop, cW, pH - EndCapTop * 2)

        Dim s As SizeF = G.MeasureString(Me.Value & "%", Me.Font)
        G.DrawString(Me.Value & "%", Me.Font, New SolidBrush(bTextColor), pX + (pW / 2 - (s.Width / 2)), pY + (pH / 2 - (s.Height / 2)))
        '' Pole
        G.FillRectangle(New System.Drawing.SolidBrush(BaseColor), pX + pW, CInt(pY + (pH / 2 - EndCapTop * 4)), CInt(PadY / 2), EndCapTop * 8)


        G.Dispose()
    End Sub

End Class
End Namespace
