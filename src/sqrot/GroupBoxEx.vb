Namespace sqrot
''' <summary>
''' A GroupBox drawn as a filled panel (GroupPanelColor, with BackgroundPanelImage over it when
''' set) in the GroupPanelShape, an optional border in GroupBorderColor, and the caption in a
''' small box of its own (TextBackColor, TextBorderColor, ForeColor) on the top edge.
''' </summary>
Public Class GroupBoxEx
    Inherits System.Windows.Forms.GroupBox

    Public Enum PanelType
        Rectangle
        Rounded
    End Enum

    Public Property BackgroundPanelImage As Image = Nothing
    Public Property DrawGroupBorder As Boolean = True
    Public Property GroupBorderColor As Color = Color.Black
    Public Property GroupPanelShape As PanelType = PanelType.Rounded
    Public Property TextBackColor As Color = Color.White
    Public Property TextBorderColor As Color = Color.Black

    Private Const CORNER_DIAMETER As Integer = 16

    ''' <summary>
    ''' Kept as the BackColor, so the controls on the panel take the panel's colour.
    ''' </summary>
    Public Property GroupPanelColor() As Color
        Get
            Return BackColor
        End Get
        Set(ByVal Value As Color)
            BackColor = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        Me.ResizeRedraw = True
        Me.DoubleBuffered = True
    End Sub

    ''' <summary>
    ''' Outside the panel (its corners, above its top edge) the parent's colour shows.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        If Parent Is Nothing Then
            MyBase.OnPaintBackground(e)
        Else
            e.Graphics.Clear(Parent.BackColor)
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Try
            Dim G As Graphics = e.Graphics
            G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim TextSize As Size = TextRenderer.MeasureText(Text, Font)
            ' The panel starts halfway down the caption box, so the caption sits on its top edge.
            Dim PanelTop As Integer = TextSize.Height \ 2
            Dim PanelRect As New Rectangle(0, PanelTop, Width - 1, Height - PanelTop - 1)
            Using Path As Drawing2D.GraphicsPath = PanelPath(PanelRect)
                Using B As New SolidBrush(GroupPanelColor)
                    G.FillPath(B, Path)
                End Using
                If BackgroundPanelImage IsNot Nothing Then
                    G.SetClip(Path)
                    G.DrawImage(BackgroundPanelImage, PanelRect)
                    G.ResetClip()
                End If
                If DrawGroupBorder Then
                    Using P As New Pen(GroupBorderColor)
                        G.DrawPath(P, Path)
                    End Using
                End If
            End Using
            If Text.Length > 0 Then
                Dim TextRect As New Rectangle(CORNER_DIAMETER, 0, TextSize.Width + 6, TextSize.Height - 1)
                Using B As New SolidBrush(TextBackColor)
                    G.FillRectangle(B, TextRect)
                End Using
                Using P As New Pen(TextBorderColor)
                    G.DrawRectangle(P, TextRect)
                End Using
                TextRenderer.DrawText(G, Text, Font, TextRect, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Function PanelPath(ByVal R As Rectangle) As Drawing2D.GraphicsPath
        Dim Path As New Drawing2D.GraphicsPath
        If GroupPanelShape = PanelType.Rounded Then
            Dim D As Integer = CORNER_DIAMETER
            Path.AddArc(R.X, R.Y, D, D, 180, 90)
            Path.AddArc(R.Right - D, R.Y, D, D, 270, 90)
            Path.AddArc(R.Right - D, R.Bottom - D, D, D, 0, 90)
            Path.AddArc(R.X, R.Bottom - D, D, D, 90, 90)
            Path.CloseFigure()
        Else
            Path.AddRectangle(R)
        End If
        Return Path
    End Function

End Class
End Namespace
