' Builds a label bitmap with a barcode, a bold prose line above it and, if asked, a readable id
' line, taking its text from a function index, dancer id or global id according to bits in
' OptionMask. It draws a Code 39 barcode through BarcodeRoutX or a Code 128 barcode through
' Code128Rendering. Both paths use one module-level PictureBox as the barcode source. PBoxInit
' creates that box once and resets its height before each use. The barcode is then copied onto a
' larger white bitmap where the text is added, and any exception is reported and turned into a
' Nothing result.
Option Strict Off
Option Explicit On
Imports System.Drawing.Imaging
Imports System.Drawing
Imports GenCode128

Namespace sqrot
Module BarcodeImageRout
    ''' <summary>
    ''' Equals the highest type constant, BC_128.
    ''' </summary>
    Public Const MAX_BC_TYPE As Integer = 2

    Public Const BC_39 As Integer = 1
    Public Const BC_128 As Integer = 2

    ''' <summary>
    ''' Kept between calls, so the Code 128 path can dispose the image left from the last call when
    ''' it assigns a new one.
    ''' </summary>
    Private PBox As PictureBox
    Private Const PBOX_HEIGHT As Integer = 90

    ''' <summary>
    ''' Height is reset to 90 even when the box already exists, because the Code 128 path resizes it
    ''' to fit its image.
    ''' </summary>
    Private Sub PBoxInit()
        If (PBox Is Nothing) Then
            PBox = New PictureBox
        End If
        PBox.Height = PBOX_HEIGHT
    End Sub

    ''' <summary>
    ''' Option bits are tested in order 1, 2, 4, so with a mask of 3 only the function index is
    ''' used. PassedIdNumberPosition 0 draws no id line, 1 puts it at the bottom and 2 right-aligns
    ''' it against LabelWidthForUpperRight.
    ''' </summary>
    Function BarcodeGetImage(ByVal BarcodeType As Integer, ByVal PassedIndex As Integer, ByVal OptionMask As Short, PassedIdNumberPosition As Integer, ByVal LabelWidthForUpperRight As Integer) As Image
        Try
            Dim BarcodeText As String = String.Empty
            Dim BarcodeProseText As String = String.Empty
            Dim BarcodeReadableText As String = String.Empty

            ' With Option Strict Off, the masked Short counts as True when it is nonzero.
            If (OptionMask And 1) Then
                ' Function indexes are 1-based, and any index outside 1..N_FUNCTION_BAR_CODE
                ' returns Nothing before anything is drawn.
                If (PassedIndex >= 1) And (PassedIndex <= FunctionBarCodeDataRout.N_FUNCTION_BAR_CODE) Then
                    BarcodeText = FunctionBarCodeDataRout.BarCodeTextFromFunctionIndex(PassedIndex)
                    BarcodeProseText = FunctionBarCodeDataRout.FunctionBarCodeData(PassedIndex).Prose
                    BarcodeReadableText = FunctionBarCodeDataRout.BarCodeTextFromFunctionIndex(PassedIndex)
                Else
                    Return Nothing
                End If
            ElseIf (OptionMask And 2) Then ' dancer id passed
                Dim DisplayId As Short = 0
                If (OptionMask And 8) Then
                    DisplayId = 1
                End If
                ' BarcodeText is tested after this call, so an empty result here means no image.
                ' Bit 8 also clears the prose line below.
                Call FunctionBarCodeDataRout.GetBarcodeInfoFromDancerId(PassedIndex, BarcodeText, BarcodeProseText, BarcodeReadableText, DisplayId)
                If (BarcodeText.Length <= 0) Then
                    Return Nothing
                End If
                If (OptionMask And 8) <> 0 Then
                    BarcodeProseText = ""
                End If
            ElseIf (OptionMask And 4) Then ' gid passed
                BarcodeText = FunctionBarCodeDataRout.BarCodeTextFromGlobalId(PassedIndex)
                BarcodeProseText = GlobalDatabaseX.GlobalFullNameFromGlobalId(PassedIndex)
                BarcodeReadableText = "GID: " + PassedIndex.ToString
                If (BarcodeText.Length <= 0) Then
                    Return Nothing
                End If
            Else ' no option passed
                Return Nothing
            End If

            ' Both fonts are disposed when the Using block ends, including on the Return
            ' statements inside it.
            Using ProseFont As Font = New Font("Arial", 12, FontStyle.Bold), IdNumberFont As Font = New Font("Courier New", 8, FontStyle.Regular)

            ' Any BarcodeType other than BC_39 or BC_128 skips both cases and reaches Return
            ' Nothing.
            Select Case BarcodeType
                Case BC_39
                    PBoxInit()
                    Call BarcodeRoutX.Barcode39Draw(BarcodeText, PBox, IdNumberFont, 1)
                    Dim BarcodeImage As Bitmap = PBox.Image
                    Dim ImageWidth As Integer = 120 ' width of draw area
                    Dim ImageHeight As Integer = 30 ' height
                    ' The canvas adds 120 px of width and 30 px of height to the barcode. For
                    ' example, a 200x60 barcode gives a 320x90 canvas, with the barcode at (4,24)
                    ' below the prose line.
                    Dim GifImage As Bitmap = New Bitmap(BarcodeImage.Width + ImageWidth, BarcodeImage.Height + ImageHeight)
                    Dim g As Graphics = Graphics.FromImage(GifImage)
                    g.Clear(Color.White)
                    g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
                    Dim BarcodeXoff As Integer = 4
                    Dim BarcodeYoff As Integer = 24
                    g.DrawImageUnscaled(BarcodeImage, BarcodeXoff, BarcodeYoff)
                    Dim brush As Brush = Brushes.Black
                    Dim x, y, SizeX, SizeY As Single
                    x = 4
                    y = 4
                    SizeX = 1000
                    SizeY = 50
                    Call g.DrawString(BarcodeProseText, ProseFont, brush, New RectangleF(x, y, SizeX, SizeY)) ' write the top line
                    ' Position 1 draws at the fixed y of 102 whatever the barcode height. Position
                    ' 2 keeps y at 4 and sets x to LabelWidthForUpperRight minus 10 minus the
                    ' measured text width. Any other nonzero value draws at (4,4) over the prose.
                    If (PassedIdNumberPosition <> 0) Then
                        Select Case PassedIdNumberPosition
                            Case 1 ' id on bottom
                                y = BarcodeYoff + BarcodeImage.Height + 4
                                y = 102
                                x = 4
                                SizeY = 16
                            Case 2 ' id on upper right
                                x = LabelWidthForUpperRight - 10
                                Dim d As SizeF = g.MeasureString(BarcodeReadableText, IdNumberFont)
                                x -= d.Width
                                SizeY = 16
                        End Select
                        Call g.DrawString(BarcodeReadableText, IdNumberFont, brush, New RectangleF(x, y, SizeX, SizeY))
                    End If
                    ' Only the Graphics object is released here, because the caller receives
                    ' GifImage.
                    g.Dispose()
                    Return GifImage
                Case BC_128
                    PBoxInit()
                    ' The old image is disposed only after the new one is assigned, so the box
                    ' never holds a disposed image.
                    Dim OldPBoxImage As Image = PBox.Image
                    PBox.Image = Code128Rendering.MakeBarcodeImage(BarcodeText, SQROTX.Bar128Width, True)
                    If (OldPBoxImage IsNot Nothing) Then
                        OldPBoxImage.Dispose()
                    End If

                    ' The box is sized to the rendered barcode, and PBoxInit restores the height
                    ' on the next call.
                    PBox.Height = PBox.Image.Height
                    PBox.Width = PBox.Image.Width

                    Dim BarcodeImage As Bitmap = PBox.Image
                    Dim ImageWidth As Integer = 120
                    ' Allows 44 px of extra height, where the Code 39 path allows 30.
                    Dim ImageHeight As Integer = 44
                    Dim GifImage As Bitmap = New Bitmap(BarcodeImage.Width + ImageWidth, BarcodeImage.Height + ImageHeight)
                    Dim g As Graphics = Graphics.FromImage(GifImage)
                    g.Clear(Color.White)
                    g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

                    Dim BarcodeXoff As Integer = 4
                    Dim BarcodeYoff As Integer = 24

                    ' With bars wider than 1 px, the barcode is drawn flush left at x 0 instead of
                    ' 4.
                    If (SQROTX.Bar128Width > 1) Then
                        BarcodeXoff = 0
                    End If
                    g.DrawImageUnscaled(BarcodeImage, BarcodeXoff, BarcodeYoff)

                    Dim brush As Brush = Brushes.Black
                    Dim x, y, SizeX, SizeY As Single
                    x = 4
                    y = 4
                    SizeX = 1000
                    SizeY = 50
                    Call g.DrawString(BarcodeProseText, ProseFont, brush, New RectangleF(x, y, SizeX, SizeY)) ' write the top line
                    If (PassedIdNumberPosition <> 0) Then
                        ' Same placement rules as the Code 39 path, except the bottom id line sits
                        ' at the fixed y of 90.
                        Select Case PassedIdNumberPosition
                            Case 1 ' id on bottom
                                y = BarcodeYoff + BarcodeImage.Height + 4
                                y = 90
                                x = 4
                                SizeY = 16
                            Case 2 ' id on upper right
                                x = LabelWidthForUpperRight - 10
                                Dim d As SizeF = g.MeasureString(BarcodeReadableText, IdNumberFont)
                                x -= d.Width
                                SizeY = 16
                        End Select
                        Call g.DrawString(BarcodeReadableText, IdNumberFont, brush, New RectangleF(x, y, SizeX, SizeY))
                    End If
                    g.Dispose()
                    Return GifImage
            End Select
            End Using
        Catch ex As Exception
            ' After the exception is reported, control falls through to Return Nothing.
            Call ExceptionMessage(ex, "")
        End Try
        Return Nothing
    End Function
End Module
End Namespace
