''' <summary>
''' A user control that shows its text and alignment through the inner TextLabel, keeping a copy of
''' the text in a field that starts empty. InitBit and the Paint handler are empty, so the control
''' draws nothing itself.
''' </summary>
Public Class SlidingText
    Inherits System.Windows.Forms.UserControl
    ' Empty rather than Nothing before the first Text: Mono cannot create a window without text.
    Private Tx As String = String.Empty

    Public Overrides Property Text() As String
        Get
            Text = Tx

        End Get
        Set(ByVal value As String)
            Tx = value
            TextLabel.Text = Tx
        End Set
    End Property
    Public Property Alignment() As HorizontalAlignment
        Get
            Alignment = TextLabel.TextAlign
        End Get
        Set(ByVal value As HorizontalAlignment)
            TextLabel.TextAlign = value
        End Set
    End Property

    Private Sub InitBit()


    End Sub

    Private Sub SlidingText_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub
End Class
