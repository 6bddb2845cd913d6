' A keyboard entry field that exposes the alignment, read-only state and scroll bars of its inner
' InputBox. ReadOnly and ScrollBars use Shadows to hide the base class members of the same name.
Imports Microsoft.WindowsCE.Forms
Imports SmartUI
Public Class TextBox
    Inherits KeyBoardEntry

    Public Property TextAlign() As HorizontalAlignment
        Get
            Return InputBox.TextAlign
        End Get
        Set(ByVal Value As HorizontalAlignment)
            InputBox.TextAlign = Value
        End Set
    End Property

    Public Shadows Property [ReadOnly]() As Boolean
        Get
            Return InputBox.ReadOnly
        End Get
        Set(ByVal Value As Boolean)
            InputBox.ReadOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' Any nonzero ScrollBars value reads as True. Setting False gives None, and True gives
    ''' Vertical.
    ''' </summary>
    Public Shadows Property ScrollBars() As Boolean
        Get
            Return CType(CInt(InputBox.ScrollBars), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            ' A box with both scroll bars reads True, and writing True back leaves only the
            ' vertical bar.
            InputBox.ScrollBars = If(Value, System.Windows.Forms.ScrollBars.Vertical, System.Windows.Forms.ScrollBars.None)
        End Set
    End Property

End Class
