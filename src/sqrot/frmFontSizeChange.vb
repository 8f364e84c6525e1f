' Dialog that lets the user pick a font size from a fixed list while previewing FontName at that
' size. The caller fills FormCaption, PromptStr, FontName and FontSize before showing it, then
' reads ModifiedFlag and FontSize afterwards. Only MeOk sets ModifiedFlag and stores the chosen
' size, while Cancel just closes without changing them.
Namespace sqrot
Friend Class frmFontSizeChange
    Public FormCaption As String = ""
    Public ModifiedFlag As Boolean = False
    Public FontName As String = ""
    Public FontSize As Integer
    Public PromptStr As String = ""
    Private Const DEFAULT_FONT_SIZE As Integer = 8
    ''' <summary>
    ''' True until the first activation, so focus is moved to the list only once rather than every
    ''' time the form is reactivated.
    ''' </summary>
    Private ThisFormFtt As Boolean = True
    Private SampleFont As System.Drawing.Font = Nothing

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Call MeOk()
    End Sub

    Private Sub MeOk()
        ' Double-click and Enter reach here even while cmdOK is disabled, so ModifiedFlag can be
        ' True with the size unchanged.
        FontSize = ValInt32(ListBoxGetSelectedItemText(ListBox1))
        ModifiedFlag = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub Me_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If ThisFormFtt Then
            ThisFormFtt = False
            Call SetFocusTo(ListBox1)
        End If
    End Sub

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ThisFormFtt = True
            ModifiedFlag = False
            Me.Text = FormCaption
            lblPrompt.Text = PromptStr

            Dim i As Integer
            ' The list must be filled before MeReset, which selects the entry matching FontSize.
            Dim Vals() As Integer = New Integer() {6, 7, 8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48}

            Call ListBoxClear(ListBox1)
            For i = 0 To Vals.Length - 1
                Call ListBoxAddItemInteger(ListBox1, Vals(i))
            Next i

            Call MeReset()
            ToolTip1.SetToolTip(cmdReset, "Reset Size to " & FontSize)

            Call CenterRout.ButtonConsistentSpacing(True, Me.ClientRectangle.Width - 16, cmdOK, cmdCancel, Nothing, Nothing)

            Call CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        Call MeReset()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Call MeOk()
    End Sub

    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Call MeOk()
        End Select
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim Val As Integer
        Dim bTemp As Boolean

        Val = ValInt32(ListBoxGetSelectedItemText(ListBox1))

        ' Each new sample font replaces the old one, which is disposed only after the label has
        ' switched to the new font.
        Dim oldFont As System.Drawing.Font = SampleFont
        SampleFont = New System.Drawing.Font(FontName, Val, System.Drawing.FontStyle.Regular)
        lblSample.Font = SampleFont
        If oldFont IsNot Nothing Then oldFont.Dispose()

        ' Reset and OK stay disabled while the selection equals the starting size, so the OK
        ' button is only clickable after a different size is chosen.
        bTemp = (Val <> FontSize)
        cmdReset.Enabled = bTemp
        cmdOK.Enabled = bTemp
    End Sub

    Private Sub MeReset()

        Dim bFound As Boolean

        Try
            Call ListBoxSetListIndexByItemData(ListBox1, FontSize, bFound, 1)
            ' A FontSize absent from the list, such as 13, selects 8 instead.
            If bFound = False Then
                Call ListBoxSetListIndexByItemData(ListBox1, DEFAULT_FONT_SIZE, 1)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub


End Class
End Namespace
