' A numeric-only keyboard entry field whose Text is read and written as a Decimal capped at
' Maximum. Text that does not parse reads as 0.
Imports SmartUI

Public Class NumericUpDown
    Inherits KeyBoardEntry
    Private MaximumVal As Decimal = Decimal.MaxValue

    Sub New()
        NumericOnly = True
    End Sub

    Public Property Value() As Decimal
        Get
            Dim ret As Decimal = 0
            Try
                ret = Decimal.Parse(Text)
            Catch
            End Try
            If ret > MaximumVal Then ret = MaximumVal
            Return ret
        End Get
        Set(ByVal Value As Decimal)
            If Value > MaximumVal Then Value = MaximumVal
            Text = Value
        End Set
    End Property

    Public Property Maximum() As Decimal
        Get
            Maximum = MaximumVal
        End Get
        Set(ByVal Value As Decimal)
            MaximumVal = Value
            ' Lowering Maximum rewrites Text when the current value is above it; for example, 150
            ' becomes 100 when Maximum is set to 100.
            If Me.Value > MaximumVal Then Me.Value = MaximumVal
        End Set
    End Property

End Class
