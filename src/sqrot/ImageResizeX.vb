' Crops, resizes, rotates and flips bitmaps, and paints an image or a filled rectangle onto a
' PictureBox's image. The bitmap functions each build a new Bitmap and do not change their source;
' if an exception occurs they report it through ExceptionMessage and return a 1x1 bitmap in place
' of a result. The rotate and flip routines copy one pixel at a time with GetPixel and SetPixel,
' mapping each source (x, y) to a destination coordinate. The two PictureBox routines draw on a
' copy of the box's current Image, then assign that copy back and repaint the box.
Namespace sqrot
Module ImageResizeX
    Public Function BitmapCrop(ByVal source As Bitmap,
                               ByVal section As Rectangle) As Bitmap
        Try
            ' An empty bitmap which will hold the cropped image
            Dim bmp As New Bitmap(section.Width, section.Height)

            Using g As Graphics = Graphics.FromImage(bmp)
                ' Draw the given area (section) of the source image
                ' at location 0,0 on the empty bitmap (bmp)
                g.DrawImage(source, 0, 0, section, GraphicsUnit.Pixel)
            End Using

            Return bmp
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        Return New Bitmap(1, 1)
    End Function

    ' Resize a Bitmap 
    '
    ' -- Return Values: --- 
    '    Bitmap with specific size
    '
    ' ---Arguments: ---
    '    1. Image (Image) - Image object to be resized 
    '    2. Size (Size) - Size of the resulting image 
    '    3. PreserveAspectRatioFlag - Specifies whether the aspect should be maintained (Optional, default = True) 
    '
    Function ImageResize(Image As Image,
                         Size As Size,
                         Optional PreserveAspectRatioFlag As Boolean = True) As Image
        Try
            Dim newSize As System.Drawing.Size
            ' The smaller of the two scale factors is used so the result fits inside Size. For
            ' example, 400x200 into 100x100 gives a width factor of 0.25 and a height factor of
            ' 0.5, so 0.25 is chosen and the result is 100x50.
            If (PreserveAspectRatioFlag) Then
                Dim OriginalWidth, OriginalHeight As Integer
                Dim PercentWidth, PercentHeight As Single
                OriginalWidth = Image.Width
                OriginalHeight = Image.Height
                PercentWidth = CSng(Size.Width) / CSng(OriginalWidth)
                PercentHeight = CSng(Size.Height) / CSng(OriginalHeight)
                Dim percent As Single
                percent = If(PercentHeight < PercentWidth, PercentHeight, PercentWidth)
                ' CInt rounds, so a very thin image scaled far down can give a side of 0, which
                ' makes the Bitmap constructor throw and the 1x1 fallback is returned.
                newSize = New Size(CInt(OriginalWidth * percent), CInt(OriginalHeight * percent))
            Else
                newSize = Size
            End If

            Dim newImage = New System.Drawing.Bitmap(newSize.Width, newSize.Height)

            Using newGraphic As Graphics = Graphics.FromImage(newImage)
                ' Bicubic interpolation is set before drawing so the stretched or shrunk image is
                ' smoothed rather than sampled at the nearest pixel.
                newGraphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                newGraphic.DrawImage(Image, 0, 0, newSize.Width, newSize.Height)
            End Using

            Return newImage
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        Return New Bitmap(1, 1)
    End Function

    Function BitmapRotateRight90(ByVal source As Bitmap) As Bitmap
        Try
            Dim width As Integer
            Dim height As Integer

            width = source.Width
            height = source.Height

            ' A quarter turn swaps the dimensions, so the result is height wide and width tall.
            Dim newBitmap As New Bitmap(height, width)

            For x As Integer = 0 To width - 1
                For y As Integer = 0 To height - 1
                    ' In a 4x2 source, pixel (0,0) goes to (1,0), the top-right of the 2x4 result,
                    ' and pixel (3,1) goes to (0,3).
                    newBitmap.SetPixel(height - y - 1, x, source.GetPixel(x, y))
                Next
            Next
            Return newBitmap
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        Return New Bitmap(1, 1)
    End Function

    Function BitmapRotate180(ByVal source As Bitmap) As Bitmap
        Try
            Dim width As Integer
            Dim height As Integer

            width = source.Width
            height = source.Height

            Dim newBitmap As New Bitmap(width, height)

            For x As Integer = 0 To width - 1
                For y As Integer = 0 To height - 1
                    ' Each pixel is mirrored across both axes, so in a 3x2 image pixel (0,0) goes
                    ' to (2,1).
                    newBitmap.SetPixel(width - x - 1, height - y - 1, source.GetPixel(x, y))
                Next
            Next
            Return newBitmap
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        Return New Bitmap(1, 1)
    End Function

    Function BitmapRotateLeft90(ByVal source As Bitmap) As Bitmap
        Try
            Dim width As Integer
            Dim height As Integer

            width = source.Width
            height = source.Height

            Dim newBitmap As New Bitmap(height, width)

            For x As Integer = 0 To width - 1
                For y As Integer = 0 To height - 1
                    ' In a 4x2 source, pixel (0,0) goes to (0,3), the bottom-left of the 2x4
                    ' result, which turns the image counterclockwise.
                    newBitmap.SetPixel(y, width - x - 1, source.GetPixel(x, y))
                Next
            Next
            Return newBitmap
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        Return New Bitmap(1, 1)
    End Function

    Function BitmapFlipVertical(ByVal source As Bitmap) As Bitmap
        Try
            Dim width As Integer
            Dim height As Integer

            width = source.Width
            height = source.Height

            Dim newBitmap As New Bitmap(width, height)

            For x As Integer = 0 To width - 1
                For y As Integer = 0 To height - 1
                    ' Rows are reversed and columns kept, turning the image upside down.
                    newBitmap.SetPixel(x, height - y - 1, source.GetPixel(x, y))
                Next
            Next
            Return newBitmap
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        Return New Bitmap(1, 1)
    End Function

    Function BitmapFlipHorizontal(ByVal source As Bitmap) As Bitmap
        Try
            Dim width As Integer
            Dim height As Integer

            width = source.Width
            height = source.Height

            Dim newBitmap As New Bitmap(width, height)

            For x As Integer = 0 To width - 1
                For y As Integer = 0 To height - 1
                    ' Columns are reversed and rows kept, giving a mirror image.
                    newBitmap.SetPixel(width - x - 1, y, source.GetPixel(x, y))
                Next
            Next
            Return newBitmap
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        Return New Bitmap(1, 1)
    End Function
    Public Sub PictureBoxInsertImage(ByRef DestPictureBox As PictureBox,
                                     ByVal DestX As Integer,
                                     ByVal DestY As Integer,
                                     ByRef SourcePictureBox As PictureBox)
        Try
            Dim I, J As Integer

            ' The whole source image is drawn at its own size with its top-left at DestX, DestY,
            ' and any part beyond the destination's edges is clipped.
            I = SourcePictureBox.Image.Width
            J = SourcePictureBox.Image.Height
            ' Both boxes must hold an image; otherwise an exception is reported and the
            ' destination box keeps its old image.
            Dim SourceBitmap As New Bitmap(SourcePictureBox.Image)
            Dim DestBitmap As New Bitmap(DestPictureBox.Image)

            Dim DestinationGraphics As Graphics
            DestinationGraphics = Graphics.FromImage(DestBitmap)
            Dim SourceRect As New Rectangle(0, 0, I, J)
            Dim DestRect As New Rectangle(DestX, DestY, I, J)
            DestinationGraphics.DrawImage(SourceBitmap, DestRect, SourceRect, GraphicsUnit.Pixel)
            DestinationGraphics.Dispose()

            ' The destination box gets a new image object, so a reference to its previous Image no
            ' longer shows the change.
            DestPictureBox.Image = DestBitmap
            DestPictureBox.Update()
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub
    Public Sub PictureBoxFillRectangle(ByRef DestPictureBox As PictureBox,
                                       ByVal ILeft As Integer,
                                       ByVal ITop As Integer,
                                       ByVal IWidth As Integer,
                                       ByVal IHeight As Integer,
                                       ByVal FillColor As Color)
        Try
            Dim DestBitmap As New Bitmap(DestPictureBox.Image)
            Dim DestinationGraphics As Graphics
            DestinationGraphics = Graphics.FromImage(DestBitmap)
            ' The rectangle is given in pixels of the destination image, not in control
            ' coordinates.
            Dim DestRect As New Rectangle(ILeft, ITop, IWidth, IHeight)
            DestinationGraphics.FillRectangle(New SolidBrush(FillColor), DestRect)
            DestinationGraphics.Dispose()

            DestPictureBox.Image = DestBitmap
            DestPictureBox.Update()
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
