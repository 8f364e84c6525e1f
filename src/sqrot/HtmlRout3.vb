Namespace sqrot
Module HtmlRout3
    ''' <summary>
    ''' These are the subtype after "image/" in the data source. MimeType must match one of them or
    ''' nothing is encoded.
    ''' </summary>
    Const MIMETYPE_JPEG = "jpeg"
    Const MIMETYPE_PNG = "png"
    Const MIMETYPE_GIF = "gif"
    Const MIMETYPE_BMP = "bmp"
    Const MIMETYPE_ICON = "x-icon"

    ' ****************************************************
    '     Convert To An Image Format Suffix. Typically jpeg, png, gif, or even bmp 
    '
    '   PassedImage - The image you want converted 
    '   MimeType - The MimeType to convert it To. 
    '
    ' *****************************************************
    Public Function ImageToHtmlImageSrc(ByVal PassedImage As Image,
                                        ByVal MimeType As String) As String

        Try
            Dim ImageResults As Byte()

            ' Create A MemoryStream To Put The Image. 
            Using JpegStream As New System.IO.MemoryStream()

                'Or Some Other Format 
                Select Case MimeType
                    ' Each accepted type picks its encoder. An unknown type shows a message box
                    ' and returns an empty string without throwing.
                    Case MIMETYPE_JPEG
                        PassedImage.Save(JpegStream, System.Drawing.Imaging.ImageFormat.Jpeg)
                    Case MIMETYPE_PNG
                        PassedImage.Save(JpegStream, System.Drawing.Imaging.ImageFormat.Png)
                    Case MIMETYPE_GIF
                        PassedImage.Save(JpegStream, System.Drawing.Imaging.ImageFormat.Gif)
                    Case MIMETYPE_BMP
                        PassedImage.Save(JpegStream, System.Drawing.Imaging.ImageFormat.Bmp)
                    Case MIMETYPE_ICON
                        PassedImage.Save(JpegStream, System.Drawing.Imaging.ImageFormat.Png)
                        MimeType = MIMETYPE_PNG
                    Case Else
                        MsgBox("ImageToHtmlImageSrc, MimeType=" & MimeType)
                        Return String.Empty
                End Select
                ImageResults = JpegStream.ToArray()
            End Using

            ' MimeType is inserted as given, except that an icon request is encoded and labelled
            ' as png. For example, "png" yields "data:image/png;base64,"
            ' followed by the encoded bytes.
            Return "data:image/" & MimeType & ";base64," & Convert.ToBase64String(ImageResults)
        Catch Ex As Exception
            ' Any failure, such as a Nothing image or an encoder error, is reported here and the
            ' caller gets an empty string, so test for it.
            ExceptionMessage(Ex, "")
        End Try
        Return String.Empty
    End Function
    ' ****************************************************
    '     Convert To An Image Format Suffix. Typically jpeg, png, gif, or even bmp 
    '
    '   ByteArray - The image bytes you want converted 
    '   MimeType - The MimeType to convert it To. 
    '
    ' *****************************************************
    Public Function ByteArrayToHtmlImageSrc(ByRef ByteArray() As Byte,
                                            ByVal MimeType As String) As String

        Try
            ' The bytes are not checked against MimeType. Nothing makes the Base64 conversion
            ' throw, which is caught and gives an empty string.
            Return "data:image/" & MimeType & ";base64," & Convert.ToBase64String(ByteArray)
        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
        Return String.Empty
    End Function

    ' ****************************************************
    '     Convert To An Image Format Suffix. Typically jpeg, png, gif, or even bmp 
    '
    '   PassedImage - The image you want converted 
    '   MimeType - The MimeType to convert it To. 
    '
    ' *****************************************************
    Public Function ImageToHtmlImageSrcToFile(ByVal PassedImage As Image,
                                            ByVal MimeType As String,
                                            ByVal OutputPathname As String) As String
        Try
            Dim ImageResults As Byte()

            ' Create A MemoryStream To Put The Image. 
            Using JpegStream As New System.IO.MemoryStream()

                'Or Some Other Format 
                Select Case MimeType
                    Case MIMETYPE_JPEG
                        PassedImage.Save(JpegStream, System.Drawing.Imaging.ImageFormat.Jpeg)
                    Case MIMETYPE_PNG
                        PassedImage.Save(JpegStream, System.Drawing.Imaging.ImageFormat.Png)
                    Case MIMETYPE_GIF
                        PassedImage.Save(JpegStream, System.Drawing.Imaging.ImageFormat.Gif)
                    Case MIMETYPE_BMP
                        PassedImage.Save(JpegStream, System.Drawing.Imaging.ImageFormat.Bmp)
                    Case MIMETYPE_ICON
                        PassedImage.Save(JpegStream, System.Drawing.Imaging.ImageFormat.Icon)
                    Case Else
                        ' An unknown type returns before anything is written to disk.
                        MsgBox("ImageToHtmlImageSrcToFile, MimeType=" & MimeType)
                        Return String.Empty
                End Select
                ImageResults = JpegStream.ToArray()
            End Using

            ByteArrayToFile(ImageResults, OutputPathname, -1)
            Return "file://" & OutputPathname
        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
        Return String.Empty
    End Function
    ' ****************************************************
    '     Write the image bytes to a file and return its file:// source
    '
    '   ByteArray - The image bytes you want written 
    '   OutputPathname - The file to write them To. 
    '
    ' *****************************************************
    Public Function ByteArrayToHtmlImageSrcToFile(ByRef ByteArray() As Byte,
                                    ByVal OutputPathname As String) As String
        Try
            ' Write errors are reported and give an empty string instead of a source.
            ByteArrayToFile(ByteArray, OutputPathname, -1)
            Return "file://" & OutputPathname
        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
        Return String.Empty
    End Function

End Module
End Namespace
