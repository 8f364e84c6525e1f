Namespace sqrot
Module RtfImageRoutX
    ''' <summary>
    ''' An RTF document holding Bmp as a PNG picture, ready for RichTextBox.SelectedRtf. The
    ''' picture keeps its pixel size (15 twips a pixel at 96 dpi).
    ''' </summary>
    Public Function RtfGetImageStringFromBitmap(ByVal Bmp As Bitmap) As String
        Try
            Using Ms As New IO.MemoryStream
                Bmp.Save(Ms, System.Drawing.Imaging.ImageFormat.Png)
                Return "{\rtf1{\pict\pngblip\picw" & Bmp.Width & "\pich" & Bmp.Height & _
                    "\picwgoal" & (Bmp.Width * 15) & "\pichgoal" & (Bmp.Height * 15) & vbCrLf & _
                    BitConverter.ToString(Ms.ToArray()).Replace("-", "") & "}}"
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Puts Img into Box in place of the current selection.
    ''' </summary>
    Public Sub RtfImageInsert(ByVal Box As RichTextBox, ByVal Img As Image)
        Try
            Box.SelectedRtf = RtfGetImageStringFromBitmap(New Bitmap(Img))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
