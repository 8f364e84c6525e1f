' Replaces the grid paint helper's focus rectangle with a solid black frame two pixels thick,
' drawn as four filled bars inside the rectangle.
Imports DevExpress.Utils.Paint
Imports DevExpress.XtraEditors
Imports System.Drawing


Namespace sqrot
Public Class MyXPaint : Inherits XPaint

    Public Overrides Sub DrawFocusRectangle(ByVal g As Graphics, ByVal r As Rectangle, ByVal foreColor As System.Drawing.Color, ByVal backColor As System.Drawing.Color)
        If Not CanDraw(r) Then Exit Sub
        If g Is Nothing Then Exit Sub

        Dim brForeground As Brush
        brForeground = Brushes.Black

        ' The bars overlap at the corners: for r = (0,0,10,10) the side bars cover rows 0–7 and
        ' the bottom bar covers rows 8–9 across all 10 columns, which closes the frame.
        g.FillRectangle(brForeground, New Rectangle(r.X, r.Y, 2, r.Height - 2))
        g.FillRectangle(brForeground, New Rectangle(r.X, r.Y, r.Width - 2, 2))
        g.FillRectangle(brForeground, New Rectangle(r.Right - 2, r.Y, 2, r.Height - 2))
        g.FillRectangle(brForeground, New Rectangle(r.X, r.Bottom - 2, r.Width, 2))

    End Sub

End Class
End Namespace
