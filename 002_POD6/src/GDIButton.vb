' An owner-drawn button that paints itself with GDI.FillRoundedRectangle in a pressed, enabled or
' disabled look. Mouse down and mouse up flip isMouseDown and repaint at once through DoPaint.
' Property setters call Invalidate so that the Paint handler repaints later. The text may carry a
' colour after a dollar sign, and an optional image is drawn in a white rounded square on the
' left.
Imports System.Windows.Forms
Imports System.Drawing
Partial Public Class GDIButton
    Inherits Control

    Private isMouseDown As Boolean = False

    Private _LeftImg As Image

    Public Property LeftImg As Image
        Get
            Return _LeftImg
        End Get
        Set(value As Image)
            _LeftImg = value

        End Set
    End Property

    Private Sub GDIButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' Mono raises Click while the button still holds the mouse, so the dialogs the program
        ' opens from a Click (waiting in DoEvents) would get no taps: the button does not hold it.
        Capture = False
        isMouseDown = True
        DoPaint()
    End Sub

    Private Sub GDIButton_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

    End Sub

    Private Sub GDIButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        isMouseDown = False
        DoPaint()
    End Sub

    Public Overloads Property Enabled() As Boolean

        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
            Invalidate()
        End Set
    End Property

    Private myFont As Drawing.Font = New Drawing.Font("Arial", 9, FontStyle.Bold)

    Public Overrides Property Font As Drawing.Font
        Get
            Return myFont
        End Get
        Set(value As Drawing.Font)
            myFont = value
            Invalidate()
        End Set
    End Property

    Private _ButtonColor As Color = Color.LightBlue

    ''' <summary>
    ''' Setting ButtonColor does not invalidate the control, so the new colour shows only on the
    ''' next repaint.
    ''' </summary>
    Public Property ButtonColor As Color
        Get
            Return _ButtonColor
        End Get
        Set(value As Color)
            _ButtonColor = value
        End Set
    End Property


    ''' <summary>
    ''' Draws on a Graphics from CreateGraphics rather than the one from the Paint event, so the
    ''' mouse handlers can repaint outside a Paint event. The IsDisposed check keeps it from drawing
    ''' on a disposed control.
    ''' </summary>
    Private Sub DoPaint()
        If IsDisposed Then Exit Sub

        Dim G As Graphics = CreateGraphics()
        G.Clear(BackColor)

        Dim sText As String = Text
        Dim BtnColour As Color = ButtonColor

        ' Text of the form label$number shows the label on a button filled with
        ' Color.FromArgb(number), so Save$123 shows Save. Parts after a second $ are dropped, and
        ' a colour part that is not numeric leaves the whole text, $ included, on the button.
        If InStr(sText, "$") > 0 Then
            Dim sButtonColor As String = sText.Split("$")(1)
            If IsNumeric(sButtonColor) Then
                Dim iButtonColor As Integer = Integer.Parse(sButtonColor)
                BtnColour = Color.FromArgb(iButtonColor)
                sText = sText.Split("$")(0)
            End If

        End If

        ' The measured size centres the text: on a button 100 wide, text 40 wide is drawn at x 30.
        Dim S As SizeF = G.MeasureString(sText, Font)
        ' The pressed look applies only while the button is enabled, and it uses black and white
        ' instead of the button colour.
        If isMouseDown And Enabled Then
            GDI.FillRoundedRectangle(G, New SolidBrush(Color.Black), New Rectangle(0, 0, ClientRectangle.Width, ClientRectangle.Height), 40, 0, Color.DimGray)
            G.DrawString(sText, Font, New SolidBrush(Color.White), CSng(ClientRectangle.Width / 2 - S.Width / 2), CSng(ClientRectangle.Height / 2 - S.Height / 2))
        Else
            If Enabled Then
                GDI.FillRoundedRectangle(G, New SolidBrush(BtnColour), New Rectangle(0, 0, ClientRectangle.Width, ClientRectangle.Height), 40, 0, Color.LightGray)
                G.DrawString(sText, Font, New SolidBrush(Color.Black), CSng(ClientRectangle.Width / 2 - S.Width / 2), CSng(ClientRectangle.Height / 2 - S.Height / 2))
            Else
                GDI.FillRoundedRectangle(G, New SolidBrush(Color.Gray), New Rectangle(0, 0, ClientRectangle.Width, ClientRectangle.Height), 40, 0, Color.LightGray)
                G.DrawString(sText, Font, New SolidBrush(Color.LightGray), CSng(ClientRectangle.Width / 2 - S.Width / 2), CSng(ClientRectangle.Height / 2 - S.Height / 2))
            End If
        End If

        If Not IsNothing(LeftImg) Then
            Dim iMargin As Integer = 10
            ' On a button 50 high, the white square is 40x40 at 5,5 and the image is scaled into
            ' 30x30 at 10,10, whatever its own size.
            GDI.FillRoundedRectangle(G, New SolidBrush(Color.White), New Rectangle(CInt(iMargin / 2), CInt(iMargin / 2), ClientRectangle.Height - iMargin, ClientRectangle.Height - iMargin), 40, 0, Color.White)

            G.DrawImage(LeftImg, New Rectangle(iMargin, iMargin, ClientRectangle.Height - iMargin * 2, ClientRectangle.Height - iMargin * 2), New Rectangle(0, 0, LeftImg.Width, LeftImg.Height), GraphicsUnit.Pixel)
        End If

        G.Dispose()
    End Sub

    Dim myText As String


    ''' <summary>
    ''' The text is kept in myText and not passed to the base control. The setter repaints.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return myText
        End Get
        Set(value As String)
            myText = value
            Invalidate()
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub GDIButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        DoPaint()
    End Sub

End Class
