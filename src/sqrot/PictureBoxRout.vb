Imports System.Drawing.Imaging

Namespace sqrot
Module PictureBoxRout
    ''' <summary>
    ''' Gives Pb a new image of its own size filled with BackColor, to draw on.
    ''' </summary>
    Public Sub PictureBoxClear2(ByRef Pb As PictureBox, ByVal BackColor As Color)
        Try
            Dim Bmp As New Bitmap(Math.Max(1, Pb.Width), Math.Max(1, Pb.Height))
            Using G As Graphics = Graphics.FromImage(Bmp)
                G.Clear(BackColor)
            End Using
            Pb.Image = Bmp
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Draws the rectangle from (X1, Y1) to (X2, Y2) on Pb's image: filled with C when OptionMask
    ''' has bit 64, otherwise as a one-pixel outline.
    ''' </summary>
    Public Sub PictureBoxDrawRectangle(ByRef Pb As PictureBox, ByVal C As Color, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer, ByVal OptionMask As Integer)
        Try
            Using G As Graphics = Graphics.FromImage(Pb.Image)
                If (OptionMask And 64) <> 0 Then
                    Using B As New SolidBrush(C)
                        G.FillRectangle(B, X1, Y1, X2 - X1, Y2 - Y1)
                    End Using
                Else
                    Using P As New Pen(C)
                        G.DrawRectangle(P, X1, Y1, X2 - X1, Y2 - Y1)
                    End Using
                End If
            End Using
            Pb.Invalidate()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Draws Text on Pb's image with its top left corner at (X, Y).
    ''' </summary>
    Public Sub PictureBoxDrawText(ByRef Pb As PictureBox, ByVal Text As String, ByVal X As Integer, ByVal Y As Integer, ByVal F As Font, ByVal C As Color, ByVal OptionMask As Integer)
        Try
            Using G As Graphics = Graphics.FromImage(Pb.Image)
                Using B As New SolidBrush(C)
                    G.DrawString(Text, F, B, X, Y)
                End Using
            End Using
            Pb.Invalidate()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves Pb's image to Pathname in the format its extension names (PNG when unknown). With no
    ''' Pathname, or with PromptFlag, the user picks the file first; cancelling saves nothing.
    ''' </summary>
    Public Sub PictureBoxSaveImage(ByVal Pb As PictureBox, ByVal Pathname As String, ByVal PromptFlag As Boolean)
        Try
            If PromptFlag OrElse String.IsNullOrEmpty(Pathname) Then
                Using Dlg As New SaveFileDialog
                    Dlg.Filter = "PNG (*.png)|*.png|JPEG (*.jpg)|*.jpg|Bitmap (*.bmp)|*.bmp|GIF (*.gif)|*.gif"
                    Dlg.FileName = Pathname
                    If Dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                    Pathname = Dlg.FileName
                End Using
            End If
            Dim Format As ImageFormat
            Select Case IO.Path.GetExtension(Pathname).ToLower
                Case ".jpg", ".jpeg" : Format = ImageFormat.Jpeg
                Case ".bmp" : Format = ImageFormat.Bmp
                Case ".gif" : Format = ImageFormat.Gif
                Case Else : Format = ImageFormat.Png
            End Select
            Pb.Image.Save(Pathname, Format)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
