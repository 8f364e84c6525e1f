Imports System.Drawing.Printing

Namespace sqrot
''' <summary>
''' One barcode label: the function code FunctionIndex when that is 1 or more, else the Global ID
''' GlobalId when that is above 0, else dancer DancerId's label (which carries the Global ID code
''' when the dancer has one). The label can be copied or printed, as Code 39 or Code 128.
''' </summary>
Partial Friend Class frmBarcodeIndividual

    Public DancerId As Integer = -1
    Public FunctionIndex As Integer = -1
    Public GlobalId As Integer = -1

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormSetIcon(Me, MIL.BARCODE)
            If FunctionIndex >= 1 Then
                Me.Text = FunctionBarCodeData(FunctionIndex).Prose
            ElseIf GlobalId > 0 Then
                Me.Text = GlobalDatabaseX.GlobalFullNameFromGlobalId(GlobalId)
            Else
                Me.Text = DancerNameFromDancerId(DancerId)
            End If
            Me.Text = "Barcode - " & Me.Text

            ComboBoxAddItem(comboType, "Code 39", BC_39)
            ComboBoxAddItem(comboType, "Code 128", BC_128)
            ' Selecting raises SelectedIndexChanged, which draws the label.
            ComboBoxSetListIndexByItemData(comboType, RegistryReadInt32(frmBarcodes.REG_BARCODE_TYPE, BC_128))

            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub comboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboType.SelectedIndexChanged
        Try
            ' BarcodeGetImage option bits: 1 function index, 4 Global ID, 2 dancer id.
            Dim Index As Integer = DancerId
            Dim Mask As Short = 2
            If FunctionIndex >= 1 Then
                Index = FunctionIndex
                Mask = 1
            ElseIf GlobalId > 0 Then
                Index = GlobalId
                Mask = 4
            End If
            Dim BarcodeType As Integer = ComboBoxGetSelectedItemId(comboType)
            picBarcode.Image = BarcodeGetImage(BarcodeType, Index, Mask, IdNumberPosition, 0)
            ' An ID at the upper right is placed from the label's width, known after a first drawing.
            If IdNumberPosition = 2 AndAlso picBarcode.Image IsNot Nothing Then
                picBarcode.Image = BarcodeGetImage(BarcodeType, Index, Mask, IdNumberPosition, picBarcode.Image.Width)
            End If
            cmdCopy.Enabled = (picBarcode.Image IsNot Nothing)
            cmdPrint.Enabled = cmdCopy.Enabled
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        ClipboardImageSetFromPictureBox(picBarcode)
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            Using Pd As New PrintDocument
                Dim PrinterValidFlag As Boolean
                PdUseGlobalPrinterName(Pd, PrinterValidFlag)
                If Not PrinterValidFlag Then Exit Sub
                AddHandler Pd.PrintPage, AddressOf Pd_PrintPage
                PrintPreviewWithPageSetup(Pd, Me.Text)
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The label goes at the top left of the margins, one page.
    ''' </summary>
    Private Sub Pd_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        e.Graphics.DrawImage(picBarcode.Image, e.MarginBounds.Location)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
