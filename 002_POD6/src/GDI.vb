' Fills a rounded rectangle from four corner circles and two overlapping rectangles, with an
' optional solid border.
Imports System.Drawing.Drawing2D
Public Class GDI

    Public Shared Sub FillRoundedRectangle(ByVal G As Graphics, ByVal Brush As SolidBrush, ByVal Rect As Rectangle, ByVal RoundFactor As Integer, ByVal Border As Integer, ByVal BorderColour As Color)
        ' RoundFactor is the diameter of each corner circle and is halved to fit small rectangles:
        ' a height of 30 with a RoundFactor of 40 gives 15.
        If Rect.Height < RoundFactor Then RoundFactor = CInt(Rect.Height / 2)
        If Rect.Width < RoundFactor Then RoundFactor = CInt(Rect.Width / 2)

        If Border > 0 Then
            ' The border is the whole shape filled in BorderColour, and the inner shape is then
            ' drawn Border pixels in from each side: 100x40 at 0,0 with a Border of 2 leaves 96x36
            ' at 2,2.
            GDI.FillRoundedRectangle(G, New SolidBrush(BorderColour), Rect, RoundFactor, 0, BorderColour)
            Rect = New Rectangle(Rect.X + Border, Rect.Y + Border, Rect.Width - (Border * 2), Rect.Height - (Border * 2))
        End If
        G.FillEllipse(Brush, New Rectangle(Rect.X, Rect.Y, RoundFactor, RoundFactor))
        G.FillEllipse(Brush, New Rectangle(Rect.X, Rect.Y + Rect.Height - RoundFactor, RoundFactor, RoundFactor))
        G.FillEllipse(Brush, New Rectangle(Rect.X + Rect.Width - RoundFactor, Rect.Y + Rect.Height - RoundFactor, RoundFactor, RoundFactor))
        G.FillEllipse(Brush, New Rectangle(Rect.X + Rect.Width - RoundFactor, Rect.Y, RoundFactor, RoundFactor))
        G.FillRectangle(Brush, Rect.X, CInt(Rect.Y + RoundFactor / 2), Rect.Width + 1, Rect.Height - RoundFactor)
        G.FillRectangle(Brush, CInt(Rect.X + RoundFactor / 2), Rect.Y, Rect.Width - RoundFactor, Rect.Height + 1)

    End Sub

End Class
