Namespace sqrot
''' <summary>
''' An on-screen barcode scanner. Each button types a barcode's text the way the scanner does: key
''' by key, as key-down messages through the program's message filters, where frmRotation's
''' KeysHook collects a scan from "/" and "Z" to the terminator of the scanner preferences (Ctrl+J,
''' Enter or Tab) and TimerScannerBuffer then acts on it. Nothing happens while the scanner is off.
''' </summary>
Partial Friend Class frmScannerEmulator

    Private Const WM_KEYDOWN As Integer = &H100

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ScannerEmulatorLoadedFlag = True
            FormSetIcon(Me, MIL.SCANNER)
            For I As Integer = 1 To N_FUNCTION_BAR_CODE
                ComboBoxAddItem(comboFunction, FunctionBarCodeData(I).Prose, I)
            Next I
            If comboFunction.Items.Count > 0 Then comboFunction.SelectedIndex = 0
            comboDancer_DropDown(comboDancer, EventArgs.Empty)
            lblLastScan.Text = String.Empty
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ScannerEmulatorLoadedFlag = False
    End Sub

    ''' <summary>
    ''' Lists the dancers of the rotation in memory, again each time the list opens, as dancers come
    ''' and go.
    ''' </summary>
    Private Sub comboDancer_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboDancer.DropDown
        Try
            Dim DancerId As Integer = ComboBoxGetSelectedItemId(comboDancer)
            ComboBoxClear(comboDancer)
            For I As Integer = 1 To NumberOfDancers
                ComboBoxAddItem(comboDancer, CleanName(DancerInfoRec(I).LongName), DancerInfoRec(I).DancerId)
            Next I
            ComboBoxSetListIndexByItemData(comboDancer, DancerId)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The dancer's printed label: the Global ID code when the dancer has one, else the dancer id.
    ''' </summary>
    Private Sub cmdScanDancer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScanDancer.Click
        Dim CodeText As String = String.Empty
        If ComboBoxGetSelectedItemId(comboDancer) <= 0 Then Exit Sub
        GetBarcodeInfoFromDancerId(ComboBoxGetSelectedItemId(comboDancer), CodeText, String.Empty, String.Empty)
        ScanSend(CodeText)
    End Sub

    Private Sub cmdScanFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScanFunction.Click
        If ComboBoxGetSelectedItemId(comboFunction) <= 0 Then Exit Sub
        ScanSend(BarCodeTextFromFunctionIndex(ComboBoxGetSelectedItemId(comboFunction)))
    End Sub

    ''' <summary>
    ''' The code is typed without its "/": while the scanner is on, a "/" typed into the box would
    ''' start a scan of its own.
    ''' </summary>
    Private Sub cmdScanCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScanCode.Click
        ScanSend(BARCODE_START_ONE & txtCode.Text.Trim.TrimStart("/"c))
    End Sub

    ''' <summary>
    ''' Types CodeText, such as "/Z200000042", then the terminator. Only "/", letters (with Shift,
    ''' as capitals come from the scanner) and digits are typed.
    ''' </summary>
    Private Sub ScanSend(ByVal CodeText As String)
        Try
            Dim KeyList As New List(Of Keys)
            For Each C As Char In CodeText.ToUpper()
                Select Case C
                    Case "/"c
                        KeyList.Add(Keys.OemQuestion)
                    Case "A"c To "Z"c
                        KeyList.Add(Keys.ShiftKey)
                        KeyList.Add(CType(AscW(C), Keys))
                    Case "0"c To "9"c
                        KeyList.Add(CType(AscW(C), Keys))
                End Select
            Next C
            Select Case ScannerTerminatorInd
                Case 1
                    KeyList.Add(Keys.ControlKey)
                    KeyList.Add(Keys.J)
                Case 2
                    KeyList.Add(Keys.Enter)
                Case 3
                    KeyList.Add(Keys.Tab)
            End Select

            For Each K As Keys In KeyList
                Dim Msg As Message = Message.Create(Me.Handle, WM_KEYDOWN, New IntPtr(CInt(K)), IntPtr.Zero)
                Application.FilterMessage(Msg)
            Next K
            lblLastScan.Text = "Last scan: " & CodeText & If(ScannerOnFlag, "", "   (the scanner is off)")
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Class
End Namespace
