Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Namespace sqrot
''' <summary>
''' Container is typed as Object, so every member call on it is late-bound and compiles only with
''' Option Strict Off. A missing member fails at run time and is reported by the Catch below.
''' </summary>
Public Module FormScreenshot

''' <summary>
''' SuccessFlag is cleared first and set True only after the file is written, so every early exit or
''' exception leaves it False.
''' </summary>
Public Sub FormScreenshotSave(ByVal Container As Object, ByVal OutputFilePathname As String, ByRef SuccessFlag As Boolean, ByVal OptionMask As Short)

' **********************************************************************************
'   FormScreenshotSave
'
'   Parameters:
'       Container		Any object, with its Hwnd attribute available
'       OutputFilePathname  File path and filename
'       SuccessFlag     Boolean variable to set to True for success, False for failure
'       OptionMask		Significant values are:
'                         &H1 (bit 1) = Include (do not exclude) borders if set
'                         &H2 (bit 2) = Don't display message box if set
'                         &H4 (bit 3) = Set if the screen is to be captured from the screen
'                                         and not from printing to a bit map
'
'   9/8/13 Changed "If window is Form1 Then ..." to "If Container Is Form1 Then ..."
'           because I was getting error if Option Strict set when using My.Forms.FORM1.
' **********************************************************************************

    Dim OutputFileExt As String

    Dim SrcX As Integer, SrcY As Integer
    Dim DestX As Integer, DestY As Integer
    Dim FormWidth As Integer, FormHeight As Integer
    Dim FmtImage As System.Drawing.Imaging.ImageFormat
    Dim MsgText As String

    Try
        SuccessFlag = False

        ' This message box and the unknown-extension one below appear even when bit &H2 is set.
        ' That bit suppresses only the final notice.
        If VdcMisc.ExistFile(OutputFilePathname) Then
            MsgText = OutputFilePathname & vbCrLf & vbCrLf & "Output file must not already exist."
            MsgBox(MsgText)
            Exit Sub
        End If

        OutputFileExt = FileRoutX.GetFileExtension(OutputFilePathname, True)
        ' The cases match upper-case extensions with a leading dot. Any other extension, ".TIF"
        ' included, ends at Case Else without writing a file.
        Select Case OutputFileExt
            Case ".BMP"
                FmtImage = System.Drawing.Imaging.ImageFormat.Bmp
            Case ".GIF" '= Does not seem to work (# the GIF format proved problematic)
                FmtImage = System.Drawing.Imaging.ImageFormat.Gif
            Case ".JPG", ".JPEG" ' Good quality, but small size - low contrast, denuded background
                FmtImage = System.Drawing.Imaging.ImageFormat.Jpeg
            Case ".PNG" 'Good quality, large file
                FmtImage = System.Drawing.Imaging.ImageFormat.Png
            Case ".TIFF" 'Good quality, large file
                FmtImage = System.Drawing.Imaging.ImageFormat.Tiff
            Case Else
                MsgBox("FormSaveScreenshot - Unknown file extension: " & OutputFileExt)
                Exit Sub
        End Select

        'The default is to include borders
        '(# 4/12/16 Problem with internal dialog boxes - only exclude ... see option mask, below)
        If (OptionMask And 1) = 0 Then
            'Get the dimensions of the border
            With Container.Bounds
                ' Bounds is the outer rectangle, including the border and title bar.
                SrcX = CInt((.Location.X))
                SrcY = CInt((.Location.Y))
                FormWidth = CInt(.Width)
                FormHeight = CInt(.Height)
            End With

            'MY.FORM1 can be +8 from a given form's screen boundary - yet other forms may be +9, +10, etc.
            ' Container.pointtoscreen takes the borders into account but loses the top position of the mouse cursor
            With Container.PointToScreen(New Point(0, 0))
                ' DestX and DestY give the outer corner relative to the client origin, so they are
                ' negative for a bordered form. For example, Bounds.X 100 with the client origin
                ' at screen X 108 gives DestX -8. The BitBlt below reads the window DC from its
                ' outer corner instead.
                DestX = CInt(SrcX - .X)
                DestY = CInt(SrcY - .Y)
            End With
        Else
            ' Client area only: CopyFromScreen starts at the client origin on screen, and BitBlt
            ' starts at 0,0 of the client DC.
            With Container.ClientRectangle
                FormWidth = CInt(.Width)
                FormHeight = CInt(.Height)
            End With
            With Container.PointToScreen(New Point(0, 0))
                SrcX = CInt(.X)
                SrcY = CInt(.Y)
            End With
            DestX = 0
            DestY = 0
        End If

        '# 7/2/12
        'SCREEN COPY
        Dim bmpScreenshot As Bitmap = New Bitmap(FormWidth, FormHeight, PixelFormat.Format24bppRgb)

        'Make a new graphics object to draw the image to
        Using g As Graphics = Graphics.FromImage(bmpScreenshot)
            'Copy the screen image to the window
            'It doesn't make sense to use all-screen capture if you are looking at a specific form
            '   because the form may be covered by other forms. - Use only for the Main Form.
            If ((OptionMask And 4) <> 0) Then
                g.CopyFromScreen(SrcX, SrcY, 0, 0, bmpScreenshot.Size)
                g.Dispose()
            Else

                'Invalidate window, update, and force call to its Paint event
                Container.Invalidate(True)
                Container.Update()
                NetMisc.DoEvents()
                ' While the HDC is held, g must not be drawn through. ReleaseHdc below must run
                ' before the Using ends.
                Dim ParentHDC As IntPtr = g.GetHdc()

                If (OptionMask And 1) = 0 Then
                    ' The window DC starts at the outer corner, so the borders are included.
                    Dim WindowHDC As IntPtr = NativeMethods.GetWindowDC(Container.Handle)
                    NativeMethods.BitBlt(ParentHDC, 0, 0, FormWidth, FormHeight, WindowHDC, 0, 0, CopyPixelOperation.SourceCopy)
                    NativeMethods.ReleaseDC(Container.Handle, WindowHDC)
                Else
                    'Get a graphics object for the form
                    Using gr As Graphics = Graphics.FromHwnd(Container.handle)
                        Dim FormHDC As IntPtr = gr.GetHdc()
                        ' Copies exactly the bitmap's width and height, unchanged, from the form's DC
                        ' into the bitmap's DC.
                        NativeMethods.BitBlt(ParentHDC, 0, 0, FormWidth, FormHeight, FormHDC, DestX, DestY, CopyPixelOperation.SourceCopy)
                        gr.ReleaseHdc()
                    End Using
                End If

                g.ReleaseHdc()
            End If
        End Using

        ' The bitmap is 24bpp RGB, so the saved file has no alpha channel in any format.
        Try
            bmpScreenshot.Save(OutputFilePathname, FmtImage)
        Finally
            bmpScreenshot.Dispose()
        End Try
        bmpScreenshot = Nothing
        SuccessFlag = True
        If (OptionMask And 2) = 0 Then
            Call OutputFileCreated("Screenshot saved", Container.Text, OutputFilePathname, 0)
        End If

    Catch ex As Exception
        ' Exceptions are reported here and not rethrown, and SuccessFlag stays False.
        ExceptionMessage(ex, "")
    End Try

End Sub

Friend NotInheritable Class NativeMethods

 Private Sub New()
  MyBase.New()
 End Sub

 <DllImport("user32.dll", EntryPoint:="FindWindow", CharSet:=CharSet.Auto, SetLastError:=True)> _
 Friend Shared Function FindWindow(ByVal lpClassName As String, _
     ByVal lpWindowName As String) _
     As IntPtr
 End Function

 <DllImport("user32.dll", EntryPoint:="GetWindowDC")> _
 Friend Shared Function GetWindowDC(ByVal hWnd As IntPtr) As IntPtr
 End Function

 <DllImport("user32.dll", EntryPoint:="ReleaseDC")> _
 Friend Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
 End Function

 <DllImport("gdi32.dll", EntryPoint:="BitBlt")> _
 Friend Shared Function BitBlt(ByVal hdc As IntPtr, _
         ByVal nXDest As Integer, _
         ByVal nYDest As Integer, _
         ByVal nWidth As Integer, _
         ByVal nHeight As Integer, _
         ByVal hdcSrc As IntPtr, _
         ByVal nXSrc As Integer, _
         ByVal nYSrc As Integer, _
         ByVal dwRop As CopyPixelOperation) _
         As Boolean
 End Function
End Class

''' <summary>
''' DrawToBitmap renders the control itself rather than the screen, so parts covered by other
''' windows still appear. On any exception a 1x1 bitmap is returned instead of Nothing.
''' </summary>
Public Function ContainerGetImage(ByVal Container As Object, ByVal IncludeBordersFlag As Boolean) As Bitmap

'******************************************************************
' ContainerGetImage
'
' Parameters:
'   Container - Form or object
'
' Returns image of selected container
'
' 9/8/13 Changed "If container is Form1 Then ..." to "If Container is MyForm1 Then ..."
'   because I was getting error if Option Strict set when using My.Forms.FORM1.
'******************************************************************

    Dim ReturnBitMap As Bitmap
    Dim CompositeBitmap As Bitmap
    Dim Width As Integer
    Dim Height As Integer
    Dim X As Integer
    Dim Y As Integer
    Dim PtBorder As Point
    Dim g As Graphics

    Try

        'All controls have a Width and Height
        Width = CInt(Container.Width)
        Height = CInt(Container.Height)

        ReturnBitMap = New Bitmap(Width, Height)
        Container.DrawToBitmap(ReturnBitMap, New Rectangle(0, 0, Width, Height))

        If IncludeBordersFlag Then
            Return ReturnBitMap
        End If

        'The following is for elements other than forms (such as pictureboxes)
        'Get the width and height of the client area
        Width = CInt(Container.ClientSize.Width)
        Height = CInt(Container.ClientSize.Height)

        'All controls, forms, etc., have a Width and Height
        CompositeBitmap = New Bitmap(Width, Height)

        'Figure out where the left of the client area is on the screen relative to the Bitmap
        PtBorder = New Point(0, 0)
        PtBorder = CType(Container.PointToScreen(PtBorder), Point)

        'Get the location of the client area's upper left corner relative to Container.Left
        Dim OuterBounds As Rectangle = CType(Container.Bounds, Rectangle)
        If Container.Parent IsNot Nothing Then OuterBounds = CType(Container.Parent.RectangleToScreen(OuterBounds), Rectangle)
        X = PtBorder.X - OuterBounds.X
        'Get the location of the client area's upper left corner relative to Container.Top
        Y = PtBorder.Y - OuterBounds.Y

        g = Graphics.FromImage(CompositeBitmap)
        Try
            ' Crops the client rectangle at X,Y out of the full image and draws it at 0,0 of the
            ' client-sized bitmap.
            g.DrawImage(ReturnBitMap, 0, 0, New Rectangle(X, Y, Width, Height), GraphicsUnit.Pixel)
        Finally
            g.Dispose()
            ReturnBitMap.Dispose()
        End Try

        Return CompositeBitmap

    Catch ex As Exception
        ExceptionMessage(ex, "")
        Return New Bitmap(1, 1)
    End Try

End Function

End Module
End Namespace
