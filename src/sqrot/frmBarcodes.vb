Namespace sqrot
''' <summary>
''' The barcode job: label sheets of the current rotation (all or selected dancers), of dancers
''' picked from the Dancer Table or the Global Database, of a list of Global IDs, or of all function
''' codes, each printed by SqrotBarcode on the chosen label layout (BarcodeConfiguationTable, edited
''' in frmBarcodeConfiguration); selections can go to a TSV file instead. The current rotation is
''' the one whose id the rotation window left in the registry (DynamicRotationId).
''' </summary>
Partial Friend Class frmBarcodes

    Friend Const REG_BARCODE_TYPE As String = "BarcodeType"
    Const REG_GRID_LINES As String = "BarcodeGridLinesFlag"
    Const REG_CONFIGURATION_ID As String = "BarcodeConfigurationId"
    Const REG_EXTRA_LINE As String = "BarcodeExtraLine"

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormSetIcon(Me, MIL.BARCODE)
            Dim RotationId As Integer = RegistryReadInt32("DynamicRotationId", -1)
            If RotationId > 0 Then
                lblRotation.Text = "Current rotation: " & RotationDescriptionFromRotationId(RotationId, 0)
            Else
                lblRotation.Text = "No current rotation"
            End If
            cmdRotationAll.Enabled = (RotationId > 0)
            cmdRotationSelected.Enabled = (RotationId > 0)

            ComboBoxAddItem(comboType, "Code 39", BC_39)
            ComboBoxAddItem(comboType, "Code 128", BC_128)
            ComboBoxSetListIndexByItemData(comboType, RegistryReadInt32(REG_BARCODE_TYPE, BC_128))
            ' The values of SQROTX.IdNumberPosition, as SqrotBarcode draws them.
            ComboBoxAddItem(comboIdPosition, "None", 0)
            ComboBoxAddItem(comboIdPosition, "Below the barcode", 1)
            ComboBoxAddItem(comboIdPosition, "Upper right", 2)
            ComboBoxSetListIndexByItemData(comboIdPosition, IdNumberPosition)
            chkWideBars.Checked = (Bar128Width > 1)
            chkGridLines.Checked = RegistryReadBoolean(REG_GRID_LINES, True)
            txtExtraLine.Text = RegistryReadString(REG_EXTRA_LINE, "")
            LayoutListLoad(RegistryReadInt32(REG_CONFIGURATION_ID, -1))

            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MeSaveSettings()
    End Sub

    ''' <summary>
    ''' Lists the default layout (id -1) and every stored layout, and selects SelectId.
    ''' </summary>
    Private Sub LayoutListLoad(ByVal SelectId As Integer)
        Dim ErrFlag As Boolean
        Try
            ComboBoxClear(comboLayout)
            ComboBoxAddItem(comboLayout, "Default: 8 rows of 3 labels", -1)
            Dim Rs As dao.Recordset = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, "SELECT BarcodeConfiguationId, Description FROM BarcodeConfiguationTable ORDER BY BarcodeConfiguationId", ErrFlag, 0)
            If Not ErrFlag Then
                If Rs.RecordCount > 0 Then Rs.MoveFirst()
                Do While Not Rs.EOF
                    Dim Id As Integer = RsGet_Int32OrNegOne(Rs, "BarcodeConfiguationId")
                    ComboBoxAddItem(comboLayout, Id & ": " & RsGet_TextOrEmpty(Rs, "Description"), Id)
                    Rs.MoveNext()
                Loop
                DatabaseRout2X.RecordsetClose(Rs)
            End If
            ComboBoxSetListIndexByItemData(comboLayout, SelectId)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the program-wide ID position and Code 128 bar width, which SqrotBarcode reads, and keeps
    ''' every choice in the registry.
    ''' </summary>
    Private Sub MeSaveSettings()
        Try
            IdNumberPosition = ComboBoxGetSelectedItemId(comboIdPosition)
            Bar128Width = If(chkWideBars.Checked, 2, 1)
            RegistryWriteInt32(REG_BAR_ID_NUMBER_POSITION, IdNumberPosition)
            RegistryWriteInt32(REG_BAR_128_WIDTH, Bar128Width)
            RegistryWriteInt32(REG_BARCODE_TYPE, ComboBoxGetSelectedItemId(comboType))
            RegistryWriteBoolean(REG_GRID_LINES, chkGridLines.Checked)
            RegistryWriteInt32(REG_CONFIGURATION_ID, ComboBoxGetSelectedItemId(comboLayout))
            RegistryWriteString(REG_EXTRA_LINE, txtExtraLine.Text)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Prints SelectedStr, the tab-separated "id:..." entries a SqrotBarcode selector returns, as
    ''' What, or writes them to a TSV file. An empty selection (cancelled) does nothing.
    ''' </summary>
    Private Sub MePrint(ByVal SelectedStr As String, ByVal What As SqrotBarcode.EnumWhat)
        If SelectedStr.Length <= 0 Then Exit Sub
        MeSaveSettings()
        If chkTsv.Checked Then
            BarDoMultipleToTsv(SelectedStr, What)
        Else
            BarDoMultiple(SelectedStr, What, ComboBoxGetSelectedItemId(comboType), chkGridLines.Checked, chkSkipLabels.Checked, _
                          ComboBoxGetSelectedItemId(comboLayout), IdNumberPosition, txtExtraLine.Text)
        End If
    End Sub

    Private Sub comboLayout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboLayout.SelectedIndexChanged
        ' SqrotBarcode prints the extra line only on a stored layout.
        txtExtraLine.Enabled = (ComboBoxGetSelectedItemId(comboLayout) > 0)
    End Sub

    Private Sub cmdLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLayout.Click
        Try
            ' With the default layout chosen, the editor starts a new layout from the default.
            Dim Frm As New frmBarcodeConfiguration
            Frm.ConfigurationId = ComboBoxGetSelectedItemId(comboLayout)
            Frm.ShowDialog(Me)
            If Frm.ModifiedFlag Then LayoutListLoad(Frm.ConfigurationId)
            Frm.Dispose()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdRotationAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRotationAll.Click
        MeSaveSettings()
        BarCurrentRotationAll(ComboBoxGetSelectedItemId(comboType), chkGridLines.Checked, chkSkipLabels.Checked, _
                              ComboBoxGetSelectedItemId(comboLayout), txtExtraLine.Text, chkTsv.Checked)
    End Sub

    Private Sub cmdRotationSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRotationSelected.Click
        MePrint(BarCurrentRotationSelected(), SqrotBarcode.EnumWhat.DancerTable)
    End Sub

    Private Sub cmdDancerTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDancerTable.Click
        MePrint(BarDancerTableSelected(), SqrotBarcode.EnumWhat.DancerTable)
    End Sub

    Private Sub cmdGlobalDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGlobalDatabase.Click
        MePrint(BarGlobalDatabaseSelected(), SqrotBarcode.EnumWhat.GlobalDatabase)
    End Sub

    Private Sub cmdGlobalIdList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGlobalIdList.Click
        MePrint(BarGlobalIdList(), SqrotBarcode.EnumWhat.GlobalDatabase)
    End Sub

    Private Sub cmdFunctionCodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFunctionCodes.Click
        MeSaveSettings()
        BarFunctionCodesAll(ComboBoxGetSelectedItemId(comboType), chkGridLines.Checked, chkSkipLabels.Checked, _
                            ComboBoxGetSelectedItemId(comboLayout), IdNumberPosition, txtExtraLine.Text, False)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
