' Stands in for the third-party CoolPrintPreviewDialog (a print-preview form), not served by NuGet: a Form
' on WinForms' PrintPreviewControl with the members the program touches (PrintPreviewRout).
Imports System.Drawing.Printing
Imports System.Windows.Forms

''' <summary>
''' Controls(0) is the preview, Controls(1) the tool strip, whose items are: 0 Print, 1 Page Setup, 2 |, 3 Zoom, 4 |,
''' 5 First, 6 Previous, 7 page number, 8 Next, 9 Last, 10 |, 11 Close.
''' </summary>
Public Class CoolPrintPreviewDialog
    Inherits Form
    Public _preview As PrintPreviewControl = New PreviewControl With {.Dock = DockStyle.Fill}
    Private ReadOnly lblPage As New ToolStripLabel("Page 1")
    Private DocumentPrintController As PrintController

    Public Sub New()
        Dim cmdZoom As New ToolStripDropDownButton("Zoom")
        cmdZoom.DropDownItems.Add("Whole page", Nothing, Sub() _preview.AutoZoom = True)
        For Each Percent As Integer In {50, 75, 100, 150, 200}
            Dim Zoom As Double = Percent / 100
            cmdZoom.DropDownItems.Add(Percent & "%", Nothing, Sub() _preview.Zoom = Zoom)
        Next
        Dim ToolStrip1 As New ToolStrip()
        ToolStrip1.Items.AddRange(New ToolStripItem() {
            New ToolStripButton("&Print", Nothing, AddressOf PrintToPrinter),
            New ToolStripButton("Page &Setup", Nothing, AddressOf PageSetup),
            New ToolStripSeparator(), cmdZoom, New ToolStripSeparator(),
            New ToolStripButton("|<", Nothing, Sub() GoToPage(0)),
            New ToolStripButton("<", Nothing, Sub() GoToPage(_preview.StartPage - 1)),
            lblPage,
            New ToolStripButton(">", Nothing, Sub() GoToPage(_preview.StartPage + 1)),
            New ToolStripButton(">|", Nothing, Sub() GoToPage(Integer.MaxValue)),
            New ToolStripSeparator(),
            New ToolStripButton("&Close", Nothing, Sub() Close())})
        Controls.Add(_preview)
        Controls.Add(ToolStrip1)
    End Sub

    Public Property Document As PrintDocument
        Get
            Return _preview.Document
        End Get
        Set(ByVal value As PrintDocument)
            DocumentPrintController = value.PrintController
            _preview.Document = value
        End Set
    End Property

    ''' <summary>
    ''' The control keeps StartPage within the pages it has made, so Integer.MaxValue goes to the last one.
    ''' </summary>
    Private Sub GoToPage(ByVal PageIndex As Integer)
        _preview.StartPage = Math.Max(0, PageIndex)
        lblPage.Text = "Page " & (_preview.StartPage + 1)
    End Sub

    ''' <summary>
    ''' Mono's preview leaves its own controller on the document, so the document's first one is put back to print.
    ''' </summary>
    Private Sub PrintToPrinter(ByVal sender As Object, ByVal e As EventArgs)
        Document.PrintController = DocumentPrintController
        Document.Print()
    End Sub

    ''' <summary>
    ''' Mono's PrintPreviewControl makes its pages in its first paint. A PrintPage handler that pumps messages would
    ''' paint it again and start a second pass over the same document inside the first, so a paint during a pass is
    ''' left out and made once the pass is done.
    ''' </summary>
    Private Class PreviewControl
        Inherits PrintPreviewControl
        Private Painting, PaintLeftOut As Boolean

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Painting Then
                PaintLeftOut = True
                Return
            End If
            Painting = True
            Try
                MyBase.OnPaint(e)
            Finally
                Painting = False
            End Try
            If PaintLeftOut Then
                PaintLeftOut = False
                Invalidate()
            End If
        End Sub
    End Class

    Private Sub PageSetup(ByVal sender As Object, ByVal e As EventArgs)
        Using dlg As New PageSetupDialog With {.Document = Document}
            If dlg.ShowDialog(Me) = DialogResult.OK Then _preview.InvalidatePreview()
        End Using
    End Sub
End Class
