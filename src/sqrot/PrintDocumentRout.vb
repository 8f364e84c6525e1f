' Printing helpers for a PrintDocument. PdGetPageInfo reads the page size and margins from the
' document's default page settings into a PdPageInfo. Inside a PrintPage handler,
' PdDrawCaptionOnMargin uses that PdPageInfo to centre text in one of the four margins. The other
' draw routines wrap Graphics calls and create and dispose their own pen or brush on each call.
' PdPageSetup and PdPrintConfirm show the page setup and print dialogs. Every routine catches its
' own exceptions and passes them to ExceptionMessage, so callers get no exception back.
Option Strict On
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Drawing.Printing
Namespace sqrot
Module PrintDocumentRout
    ''' <summary>
    ''' Page geometry in the units of the PageSettings values, which are hundredths of an inch, the
    ''' same units as the default print Graphics. Width and height already account for the page
    ''' orientation.
    ''' </summary>
    Structure PdPageInfo
        Dim MarginLeft As Integer
        Dim MarginRight As Integer
        Dim MarginTop As Integer
        Dim MarginBottom As Integer
        Dim PageWidth As Integer
        Dim PageHeight As Integer
        ''' <summary>
        ''' PrintWidth and PrintHeight are derived values: the page size minus two margins, which
        ''' gives the printable area.
        ''' </summary>
        Dim PrintWidth As Integer
        Dim PrintHeight As Integer
    End Structure
    ''' <summary>
    ''' Builds a PdPageInfo from PrintDocument1.DefaultPageSettings. Margins are copied as they are,
    ''' and the paper size is swapped for landscape pages.
    ''' </summary>
    Function PdGetPageInfo(ByVal PrintDocument1 As PrintDocument) As PdPageInfo
        'Return Page Margin, Page Size, for the printer defined in PrintDocument1
        Dim PageSet As PageSettings
        Dim PgSize As System.Drawing.Printing.PaperSize
        Dim PrintMargins As System.Drawing.Printing.Margins
        Dim P As PdPageInfo
        Try

            PageSet = PrintDocument1.DefaultPageSettings
            PrintMargins = PageSet.Margins
            P.MarginLeft = PrintMargins.Left
            P.MarginRight = PrintMargins.Right
            P.MarginTop = PrintMargins.Top
            P.MarginBottom = PrintMargins.Bottom
            PrintMargins = Nothing

            If PageSet.Landscape = True Then
                'If Orientation is Landscape, reverse sizes
                PgSize = PageSet.PaperSize
                P.PageWidth = PgSize.Height
                P.PageHeight = PgSize.Width
                PgSize = Nothing
                ' In landscape, width and height come from the paper's height and width, and
                ' PrintWidth subtracts the top and bottom margins. Example: 850x1100 paper with
                ' 100 on every margin gives PageWidth 1100, PageHeight 850, PrintWidth 900 and
                ' PrintHeight 650.
                P.PrintWidth = P.PageWidth - P.MarginTop - P.MarginBottom
                P.PrintHeight = P.PageHeight - P.MarginLeft - P.MarginRight
            Else
                'If Orientation is Portrait, don't reverse sizes
                PgSize = PageSet.PaperSize
                P.PageWidth = PgSize.Width
                P.PageHeight = PgSize.Height
                PgSize = Nothing
                ' Portrait example: 850x1100 paper with 100 on every margin gives PrintWidth 650
                ' and PrintHeight 900.
                P.PrintWidth = P.PageWidth - P.MarginLeft - P.MarginRight
                P.PrintHeight = P.PageHeight - P.MarginTop - P.MarginBottom
            End If

            PageSet = Nothing

        Catch ex As System.Exception
            ' After an exception, the fields set before the failure keep their values and the rest
            ' stay at zero.
            ExceptionMessage(ex, "")
        End Try
        Return P
    End Function
    ''' <summary>
    ''' Draws StrToOutput centred in the chosen margin, rotated so that it reads along that edge.
    ''' Each case moves the origin to the text's anchor point, rotates, and then draws at (0,0).
    ''' </summary>
    Sub PdDrawCaptionOnMargin(ByVal e As System.Drawing.Printing.PrintPageEventArgs, PageInfo As PdPageInfo, MarginId As Integer, FontToUse As Font, ColorToUse As Color, StrToOutput As String)
        'Margin, 1=top, 2=right, 3=bottom, 4=left
        Dim MyBrush As SolidBrush
        Dim StrSize As SizeF
        Dim StrWidth, StrHeight As Single
        Dim X, Y As Single
        Try

            MyBrush = New SolidBrush(ColorToUse)
            Select Case MarginId
                Case 1  'Top Margin
                    StrSize = e.Graphics.MeasureString(StrToOutput, FontToUse)
                    StrWidth = StrSize.Width
                    StrSize = e.Graphics.MeasureString(StrToOutput, FontToUse)
                    StrHeight = StrSize.Height
                    ' The text is centred across the printable width and vertically within the top
                    ' margin. Example: MarginLeft 100, PrintWidth 650, StrWidth 150 gives X 350;
                    ' MarginTop 100, StrHeight 20 gives Y 40.
                    X = PageInfo.MarginLeft + (PageInfo.PrintWidth - StrWidth) * 0.5!
                    Y = (PageInfo.MarginTop - StrHeight) * 0.5!
                    With e.Graphics
                        .TranslateTransform(X, Y)
                        .DrawString(StrToOutput, FontToUse, MyBrush, 0, 0)
                    End With
                Case 2  'Right Margin
                    StrSize = e.Graphics.MeasureString(StrToOutput, FontToUse)
                    StrWidth = StrSize.Width
                    StrSize = e.Graphics.MeasureString(StrToOutput, FontToUse)
                    StrHeight = StrSize.Height
                    ' After a 90 degree turn the text runs downward and its height extends toward
                    ' smaller X, so the anchor is the right edge of the text. Example: PageWidth
                    ' 850, MarginRight 100, StrHeight 20 gives X 810, so the text spans 790 to
                    ' 810, centred in the 750 to 850 margin.
                    X = PageInfo.PageWidth - (PageInfo.MarginRight - StrHeight) * 0.5!
                    Y = PageInfo.MarginTop + (PageInfo.PrintHeight - StrWidth) * 0.5!
                    With e.Graphics
                        .ResetTransform()
                        .TranslateTransform(X, Y)
                        .RotateTransform(90.0!)
                        .DrawString(StrToOutput, FontToUse, MyBrush, 0, 0)
                    End With
                Case 3  'Bottom Margin
                    e.Graphics.ResetTransform()
                    StrSize = e.Graphics.MeasureString(StrToOutput, FontToUse)
                    StrWidth = StrSize.Width
                    StrSize = e.Graphics.MeasureString(StrToOutput, FontToUse)
                    StrHeight = StrSize.Height
                    ' At 180 degrees the text extends left and up from its anchor. Example:
                    ' 850-wide page, MarginRight 100, PrintWidth 650, StrWidth 150 gives X 500, so
                    ' the text covers 350 to 500. PageHeight 1100, MarginBottom 100, StrHeight 20
                    ' gives Y 1060.
                    X = PageInfo.PageWidth - PageInfo.MarginRight - (PageInfo.PrintWidth - StrWidth) * 0.5!
                    Y = PageInfo.PageHeight - (PageInfo.MarginBottom - StrHeight) * 0.5!
                    With e.Graphics
                        .TranslateTransform(X, Y)
                        .RotateTransform(180.0!)
                        .DrawString(StrToOutput, FontToUse, MyBrush, 0, 0)
                    End With
                Case 4  'Left Margin
                    e.Graphics.ResetTransform()
                    StrSize = e.Graphics.MeasureString(StrToOutput, FontToUse)
                    StrWidth = StrSize.Width
                    StrSize = e.Graphics.MeasureString(StrToOutput, FontToUse)
                    StrHeight = StrSize.Height

                    ' At -90 degrees the text runs upward from Y, and its height extends toward
                    ' larger X. Example: MarginLeft 100, StrHeight 20 gives X 40. MarginTop 100,
                    ' PrintHeight 900, StrWidth 150 gives Y 625, so the text spans 475 to 625.
                    X = (PageInfo.MarginLeft - StrHeight) * 0.5!
                    Y = PageInfo.MarginTop + (PageInfo.PrintHeight + StrWidth) * 0.5!
                    With e.Graphics
                        .TranslateTransform(X, Y)
                        .RotateTransform(-90.0!)
                        .DrawString(StrToOutput, FontToUse, MyBrush, 0, 0)
                    End With
                Case Else
                    ' A MarginId outside 1 to 4 draws nothing and shows the value in a message
                    ' box.
                    MsgBox("PdDrawCaptionOnMargin, MarginId = " & MarginId)
            End Select
            ' Clears the translation and rotation so that later drawing on this page uses plain
            ' page coordinates again.
            e.Graphics.ResetTransform()
            MyBrush.Dispose()
            MyBrush = Nothing
        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    'Handle Page Setup
    Sub PdPageSetup(ByVal PrintDocument1 As PrintDocument)
        Try
            Dim PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
            ' The dialog edits the document's default page settings. They are assigned back only
            ' when the user presses OK.
            PageSetupDialog1.PageSettings = PrintDocument1.DefaultPageSettings
            If PageSetupDialog1.ShowDialog() = DialogResult.OK Then
                PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            End If
            PageSetupDialog1 = Nothing
        Catch ex As System.Exception

            ExceptionMessage(ex, "")

        End Try
    End Sub
    Sub PdPrintConfirm(ByVal PrintDocument1 As PrintDocument, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Dim PrintDialog1 As PrintDialog
        Try
            ' Skipped during preview, so rendering a preview never opens the print dialog.
            If PrintDocument1.PrintController.IsPreview = False Then
                PrintDialog1 = New PrintDialog
                PrintDialog1.Document = PrintDocument1

                PrintDialog1.AllowPrintToFile = False

                ' Setting e.Cancel stops the print job when the user closes the dialog without OK.
                ' An exception below also cancels the job.
                If PrintDialog1.ShowDialog <> DialogResult.OK Then
                    e.Cancel = True
                End If
                PrintDialog1 = Nothing
            End If
        Catch ex As System.Exception

            ExceptionMessage(ex, "")
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Draws text at (X, Y) with a brush made for this call only and disposed afterwards.
    ''' </summary>
    Sub PdDrawString(ByVal e As System.Drawing.Printing.PrintPageEventArgs, FontToUse As Font, ColorToUse As Color, X As Single, Y As Single, StrToOutput As String)
        Dim MyBrush As SolidBrush
        Try
            MyBrush = New SolidBrush(ColorToUse)
            e.Graphics.DrawString(StrToOutput, FontToUse, MyBrush, X, Y)
            MyBrush.Dispose()
            MyBrush = Nothing
        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Sub PdDrawRect(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, PenColor As Color, PenWidth As Integer, OptionMask As Int16)
        ' Option Mask: 0 = unfilled, 1 = filled
        Dim Left, Top, Width, Height As Integer
        Dim MyRect As Rectangle
        Dim MyPen As System.Drawing.Pen
        Dim MyBrush As SolidBrush
        Try
            ' Normalises the two corners so that Width and Height are never negative. Example: X1
            ' 300, X2 100 gives Left 100, Width 200. CInt rounds each value to the nearest
            ' integer.
            If X1 < X2 Then
                Left = CInt(X1)
                Width = CInt(X2 - X1)
            Else
                Left = CInt(X2)
                Width = CInt(X1 - X2)
            End If
            If Y1 < Y2 Then
                Top = CInt(Y1)
                Height = CInt(Y2 - Y1)
            Else
                Top = CInt(Y2)
                Height = CInt(Y1 - Y2)
            End If
            MyRect = New Rectangle(Left, Top, Width, Height)
            ' Only bit 0 of OptionMask is tested. When it is clear the outline is drawn with a pen
            ' of PenWidth; when it is set the rectangle is filled in PenColor.
            If (OptionMask And 1) = 0 Then 'If not filled, draw rectangle
                MyPen = New Pen(PenColor, PenWidth)
                e.Graphics.DrawRectangle(MyPen, MyRect)
                MyPen.Dispose()
                MyPen = Nothing
            Else 'Else, Fill Rectangle
                MyBrush = New SolidBrush(PenColor)
                e.Graphics.FillRectangle(MyBrush, MyRect)
                MyBrush.Dispose()
                MyBrush = Nothing
            End If
        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Sub PdDrawLine(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, PenColor As Color, PenWidth As Integer)
        Dim MyPen As System.Drawing.Pen
        Try
            MyPen = New Pen(PenColor, PenWidth)
            e.Graphics.DrawLine(MyPen, X1, Y1, X2, Y2)
            MyPen.Dispose()
            MyPen = Nothing
        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Sub PdDrawImage(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal X As Single, ByVal Y As Single, image As Image, ScaleFactor As Single)
        Dim Top, Left, Width, Height As Integer
        Try
            Left = CInt(X)
            Top = CInt(Y)
            ' The target size is the image size times ScaleFactor. Example: a 200x100 image at 0.5
            ' is drawn into a 100x50 rectangle at (X, Y).
            Width = CInt(image.Width * ScaleFactor)
            Height = CInt(image.Height * ScaleFactor)
            Dim MyRect As Rectangle
            MyRect = New Rectangle(Left, Top, Width, Height)
            e.Graphics.DrawImage(image, MyRect)
        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Sub PdDrawCircle(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal XCenter As Single, ByVal YCenter As Single, ByVal XRadius As Single, ByVal YRadius As Single, PenColor As Color, PenWidth As Integer, OptionMask As Int16)
        Dim Top, Left, Width, Height As Integer
        Dim MyPen As System.Drawing.Pen
        Dim MyBrush As SolidBrush
        Try
            ' Converts the centre and radii to a bounding box. Different radii give an ellipse.
            ' Example: centre (400,300) with radii 50 and 30 gives Left 350, Top 270, Width 100,
            ' Height 60.
            Left = CInt(XCenter - XRadius)
            Top = CInt(YCenter - YRadius)
            Width = CInt(XRadius * 2.0!)
            Height = CInt(YRadius * 2.0!)
            If (OptionMask And 1) = 0 Then 'If not filled, draw circle
                MyPen = New Pen(PenColor, PenWidth)
                e.Graphics.DrawEllipse(MyPen, Left, Top, Width, Height)
                MyPen.Dispose()
                MyPen = Nothing
            Else 'Else, Fill Circle
                MyBrush = New SolidBrush(PenColor)
                e.Graphics.FillEllipse(MyBrush, Left, Top, Width, Height)
                MyBrush.Dispose()
                MyBrush = Nothing
            End If
        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
