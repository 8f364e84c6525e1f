' Stands in for the third-party GenCode128 library (Code128Rendering.MakeBarcodeImage), which is not
' served by NuGet; the Code 128 encoding is handed to ZXing.Net.
Imports System.Collections.Generic
Imports System.Drawing
Imports ZXing

Namespace GenCode128
    Public NotInheritable Class Code128Rendering
        ''' <summary>
        ''' Bar height in pixels: the program draws the image at y=24 and its id line at y=90, 4 below the bars.
        ''' </summary>
        Private Const BarHeight As Integer = 62
        Private Const QuietModules As Integer = 10

        ''' <summary>
        ''' Black bars on white, barWeight pixels per module, with a 10-module white margin each side if addQuietZone.
        ''' </summary>
        Public Shared Function MakeBarcodeImage(ByVal text As String, ByVal barWeight As Integer, ByVal addQuietZone As Boolean) As Image
            Dim Hints As New Dictionary(Of EncodeHintType, Object) From {{EncodeHintType.MARGIN, 0}}
            Dim Modules As Common.BitMatrix = New OneD.Code128Writer().encode(text, BarcodeFormat.CODE_128, 0, 1, Hints)
            Dim Quiet As Integer = If(addQuietZone, QuietModules * barWeight, 0)
            Dim Bmp As New Bitmap(Modules.Width * barWeight + 2 * Quiet, BarHeight)
            Using G As Graphics = Graphics.FromImage(Bmp)
                G.Clear(Color.White)
                For X As Integer = 0 To Modules.Width - 1
                    If Modules(X, 0) Then G.FillRectangle(Brushes.Black, Quiet + X * barWeight, 0, barWeight, BarHeight)
                Next
            End Using
            Return Bmp
        End Function
    End Class
End Namespace
