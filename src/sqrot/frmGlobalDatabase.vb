' Shows every record of the global table in a grid, with role, partner, group, country and state
' columns, and offers barcode printing, jumping to a partner's row, refresh from the web, and TSV
' export and import. Load builds the grid columns and restores the saved layout, and the first
' Activated event then fills the grid through LoadData, which reads a self-joined query row by row
' into the grid's DataTable. AfterNavigate runs after each load and on every focus, selection or
' row-count change, and sets the menus that need exactly one selected row. LoadData and
' FormClosing share LoadDataIpFlag, so a load can neither be re-entered nor cut short by closing
' the form. On close, the grid layout is saved under the same key it was read from.
Option Explicit On

Namespace sqrot
Public Class frmGlobalDatabase

    ''' <summary>
    ''' Key under which GridInit reads the grid layout and FormClosed writes it; both must use the
    ''' same value or the saved layout is not found again.
    ''' </summary>
    Private Const GRID_SAVE As String = "GlobalDatabase"

    ''' <summary>
    ''' True while LoadData runs. LoadData pumps events during its loop, so this flag stops a second
    ''' load from starting and makes FormClosing refuse to close.
    ''' </summary>
    Private LoadDataIpFlag As Boolean = False
    ''' <summary>
    ''' First-time flag, set in Load and cleared on the first Activated, so the data loads once
    ''' after the form is shown rather than on every reactivation.
    ''' </summary>
    Private ThisFormFtt As Boolean = True

    ''' <summary>
    ''' Open results of LoadData's self-joined query. It stays open between loads and is closed
    ''' before each reload and when the form closes.
    ''' </summary>
    Private GlobalRecordSet As dao.Recordset

    ''' <summary>
    ''' Grid column names. Most also match recordset fields, but ID is filled from GlobalId,
    ''' OkWithSingle from OkayWithSingleFlag, and PartnerName is built from the joined FN and LN
    ''' fields.
    ''' </summary>
    Private Const FIELDNAME_GLOBAL_ID As String = "ID"
    Private Const FIELDNAME_FIRST_NAME As String = "FirstName"
    Private Const FIELDNAME_LAST_NAME As String = "LastName"
    Private Const FIELDNAME_SHORT_NAME As String = "ShortName"
    Private Const FIELDNAME_ROLE As String = "Role"
    Private Const FIELDNAME_PREF_ROLE As String = "PrefRole"
    Private Const FIELDNAME_OK_WITH_SINGLE As String = "OkWithSingle"
    Private Const FIELDNAME_PARTNER_NAME As String = "PartnerName"
    Private Const FIELDNAME_PARTNER_GLOBAL_ID As String = "PartnerGlobalId"
    Private Const FIELDNAME_GROUP_MASK As String = "GroupMask"
    Private Const FIELDNAME_TLM As String = "Tlm"
    Private Const FIELDNAME_TAG As String = "Tag"
    Private Const FIELDNAME_COUNTRY As String = "Country"
    Private Const FIELDNAME_STATE As String = "State"


    ''' <summary>
    ''' Column layout built in GridInit; the grid-customize menu uses it again.
    ''' </summary>
    Private MeGridInfo As clsGridDataInformation
    ''' <summary>
    ''' DataTable behind the grid, created once in GridInit and refilled by each LoadData.
    ''' </summary>
    Private GridDataTable As DataTable

    ' *****************************************************************
    ' ** STANDARD BASIC FORM ROUTINES
    ' *****************************************************************

    Private Sub Me_Activated(ByVal eventSender As System.Object, _
                             ByVal eventArgs As System.EventArgs) _
                              Handles Me.Activated
        ' Load has already run GridInit, which creates GridDataTable, so the first load can safely
        ' happen here.
        If ThisFormFtt Then
            ThisFormFtt = False
            LoadData(-1)
            ' Syncs the selection with the focused row before AfterNavigate reads the selection
            ' count to set the menu states.
            XtraGridRout1X.XtraGridSelectByFocusedRow(GridControl1)
            AfterNavigate()
        End If
    End Sub

    Private Sub Me_Load(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                         Handles MyBase.Load

        Try
            ThisFormFtt = True
            '
            'pictures
            '
            SetPictureRout.FormSetIcon(Me, 136)
            SetPictureRout.MenuSetIcon(mnuUpdateFromWeb, 107)
            SetPictureRout.MenuSetIcon(mnuClose, 32)
            SetPictureRout.MenuSetIcon(mnuViewOnWeb, 117)
            SetPictureRout.MenuSetIcon(mnuPrintBarcode, 100)
            SetPictureRout.MenuSetIcon(mnuPrintBarcode2, 100)
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
            SetPictureRout.MenuSetIcon(mnuGridCustomize, 46)
            '
            'caption
            '
            MeUpdateCaption()
            '
            'context menu
            '
            mnuViewOnWeb.Visible = AdministratorModeFlag
            ' The view-on-web item and its separator appear only in administrator mode.
            spacerBeforeViewOnWeb.Visible = AdministratorModeFlag
            '
            'grid
            '
            GridInit()
            '
            'form properties
            '
            FormPropertiesNewX.FormPropertiesRestoreNew(Me, Me.Name, 0)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeUpdateCaption()
        Dim Caption As String
        Dim TableNotLoadedFlag As Boolean
        Dim rs As dao.Recordset


        Try

            Caption = "Global Database"
            ' If MiscTable cannot be opened, TableNotLoadedFlag is set, the caption stays plain
            ' "Global Database" and there is nothing to close.
            rs = RecordsetOpenTable(RotationDatabase, "MiscTable", TableNotLoadedFlag, 0)
            If Not TableNotLoadedFlag Then
                With rs
                    ' Only the first row's GlobalTlm is used. An empty table also leaves the
                    ' caption without a date.
                    If .RecordCount > 0 Then
                        .MoveFirst()
                        Caption = Caption & " as of " & _
                            Format(RsGet_Date(rs, "GlobalTlm"), DateFormatGrid)
                    End If
                End With
                RecordsetClose(rs)
            End If

            Me.Text = Caption

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub        ' MeUpdateCaption
    '
    Private Sub Me_FormClosing(ByVal eventSender As System.Object, _
                               ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) _
                                Handles MyBase.FormClosing

        ' Closing is refused while the form is disabled or a load is running. LoadData pumps
        ' events mid-loop, and FormClosed would otherwise close GlobalRecordSet while the loop
        ' still reads it.
        If Me.Enabled = False Then
            'closing disabled
            eventArgs.Cancel = True
        ElseIf LoadDataIpFlag Then
            'closing disabled
            eventArgs.Cancel = True
        Else
            'closing allowed
        End If

    End Sub        ' Me_FormClosing

    Private Sub Me_Resize(ByVal eventSender As System.Object, _
           ByVal eventArgs As System.EventArgs) _
            Handles Me.Resize

        MeResize()
    End Sub


    Private Sub MeResize()
        Dim xPos As Integer
        Dim xWid As Integer
        Dim yPos As Integer
        Dim yHit As Integer
        Dim ScaleWidth As Integer
        Dim ScaleHeight As Integer

        Try
            ' The grid fills the client area below the menu with an 8-pixel margin on every side.
            ' For example, with a scale of 800 by 600 and a menu at top 0, height 24, yPos is 32,
            ' the width is 784 and the height is 600-32-8 = 560.
            Misc.GetScaleWidthHeight(Me, ScaleWidth, 220, ScaleHeight, 133)
            '
            'grid
            '
            yPos = MenuStrip1.Top + MenuStrip1.Height + 8
            xWid = ScaleWidth - (2 * 8)
            yHit = ScaleHeight - yPos - 8
            xPos = 8 + xWid
            Call GridControl1.SetBounds(8, yPos, xWid, yHit)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    Private Sub Me_FormClosed(ByVal eventSender As System.Object, _
                             ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) _
                              Handles Me.FormClosed

        Try
            ' Saves the form position, releases the recordset and writes the grid layout under
            ' GRID_SAVE for GridInit to read next time.
            FormPropertiesSaveNew(Me, Me.Name)
            RecordsetClose(GlobalRecordSet)
            XtraGridRout1X.XtraGridRegistryWriteSettings(GridControl1, GRID_SAVE)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub        ' Me.FormClosed


    Private Sub AfterNavigate()
        Dim cSelected As Integer
        Dim PartnerId As Int32
        Dim rotid As Int32

        Try
            ' The barcode and jump-to-partner menus, each with two copies, act only on a single
            ' selected row, so any other count disables all four.
            cSelected = XtraGridRout1X.XtraGridSelectedCount(GridControl1)
            If cSelected = 1 Then
                rotid = XtraGridRout1X.XtraGridGetCellValueIntegerFromFirstSelectedRow(GridControl1, FIELDNAME_GLOBAL_ID)
                mnuPrintBarcode.Enabled = True
                mnuPrintBarcode2.Enabled = True
                '
                'jump to partner
                '
                PartnerId = XtraGridRout1X.XtraGridGetCellValueIntegerFromFirstSelectedRow(GridControl1, FIELDNAME_PARTNER_GLOBAL_ID)
                ' The partner ID comes back as -1 or 0 when there is no partner. Only a positive
                ' ID enables the jump menus.
                mnuJumpToPartner.Enabled = PartnerId > 0
                mnuJumpToPartner2.Enabled = PartnerId > 0
            Else
                mnuPrintBarcode.Enabled = False
                mnuPrintBarcode2.Enabled = False
                mnuJumpToPartner.Enabled = False
                mnuJumpToPartner2.Enabled = False
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub GridInit()

        Try
            ' Columns are declared in display order with their widths and captions; the last
            ' argument overrides the caption, such as "GID" for the ID column.
            MeGridInfo = New clsGridDataInformation

            With MeGridInfo
                .ColumnAdd(FIELDNAME_FIRST_NAME, 82, 1, "", 66, "")
                .ColumnAdd(FIELDNAME_LAST_NAME, 130, 1, "", 66, "")
                .ColumnAdd(FIELDNAME_ROLE, 80, -1, "", 66, "")
                .ColumnAdd(FIELDNAME_PREF_ROLE, 80, -1, "", 66, "")
                .ColumnAdd(FIELDNAME_TAG, 86, 18, "", 2, "")
                .ColumnAdd(FIELDNAME_SHORT_NAME, 130, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_OK_WITH_SINGLE, 66, -1, "", 2, "OK w/Single")
                .ColumnAdd(FIELDNAME_PARTNER_NAME, 130, 1, "", 2, "")
                .ColumnAdd(FIELDNAME_GROUP_MASK, 50, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_TLM, 0, -1, DateFormatGrid, 4, "last modified")
                .ColumnAdd(FIELDNAME_COUNTRY, 40, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_STATE, 40, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_GLOBAL_ID, 20, -1, "", 129, "GID")
                .ColumnAdd(FIELDNAME_PARTNER_GLOBAL_ID, 50, -1, "", 129, "Ptr GID")
            End With

            XtraGridInitGridView(Me.GridControl1, GRID_SAVE, 69, 129)

            ' The ID column is passed as the key field; MeJumpToPartner selects rows by these
            ' global IDs.
            GridDataTable = XtraGridCreateFromGridInfo( _
                            Me.GridControl1, MeGridInfo, GifImageList, FIELDNAME_GLOBAL_ID)

            ' Restores the layout saved in FormClosed, with ascending LastName given as the
            ' default sort.
            XtraGridRegistryReadSettings(GridControl1, GRID_SAVE, FIELDNAME_LAST_NAME, XtraGridRout1X.XtraGridSort.Ascending)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub LoadData(ByVal PassedDesiredId As Integer)
        Dim TableNotLoadedFlag As Boolean
        Dim row As DataRow
        Dim GlobalRole As Integer
        Dim Role As Integer
        Dim PreferredRole As Integer
        Dim sql As String
        Dim PartnerId As Int32
        Dim cRows As Integer

        ' Re-entry guard. A click that reaches here during the event pumping in the load loop
        ' returns at once instead of rebuilding the grid underneath it.
        If LoadDataIpFlag Then
            Exit Sub
        Else
            LoadDataIpFlag = True
        End If

        Try
            ' Releases the previous load's recordset before it is replaced.
            RecordsetClose(GlobalRecordSet)
            '
            'get recordset
            '
            sql = "SELECT A.*, B.FirstName AS FN, B.LastName AS LN FROM GlobalTable AS A LEFT JOIN GlobalTable AS B ON A.PartnerGlobalId = B.GlobalId"
            GlobalRecordSet = RecordsetOpenSql(RotationDatabase, sql, TableNotLoadedFlag, 0)
            ' The count first sets the gauge maximum. It is then reset to 0 and reused as the
            ' progress counter.
            cRows = GlobalRecordSet.RecordCount
            '
            'clean-up grid re: bc count
            '
            XtraGridPopulateBefore(GridControl1, GridDataTable)

            ' The progress window is closed in the Finally below, so an exception during the loop
            ' still dismisses it.
            With New clsInProgress
                .SetCallingForm(Me)
                .FormCaption = Me.Text
                .IpMsgFontSize = 10
                .IpMessage = "Loading data..."
                .CancelButtonVisible = False
                .ParentHourglassCursor = True
                .GaugeVisible = True
                .GaugeMaxValue = cRows
                .BeginForm()
                Try
                Me.Refresh()            ' force a repaint so all trace of prior report is erased from the screen
                '
                'move to first data record if there is one
                '
                If cRows > 0 Then
                    GlobalRecordSet.MoveFirst()
                End If
                cRows = 0
                '
                'loop thru all data records
                '
                Do Until GlobalRecordSet.EOF
                    ' Keeps the progress window responsive. This event pumping is why
                    ' LoadDataIpFlag and the FormClosing check exist.
                    .TryDoEvents()
                    '
                    With GridDataTable
                        row = .NewRow
                        '
                        row(FIELDNAME_GLOBAL_ID) = RsGet_Int32OrNegOne(GlobalRecordSet, "GlobalId")
                        row(FIELDNAME_FIRST_NAME) = RsGet_TextOrEmpty(GlobalRecordSet, FIELDNAME_FIRST_NAME)
                        row(FIELDNAME_LAST_NAME) = RsGet_TextOrEmpty(GlobalRecordSet, FIELDNAME_LAST_NAME)
                        GlobalRole = RsGet_Int32OrNegOne(GlobalRecordSet, FIELDNAME_ROLE)
                        ' The stored role is split into a role and a preferred role. For example,
                        ' stored 4 gives Role 3 with PreferredRole 1, and stored 5 gives Role 3
                        ' with PreferredRole 2. Values 1 to 3 pass through with no preference, and
                        ' anything else, including a missing value read as -1, gives -1 for both.
                        Select Case GlobalRole
                            Case 1
                                Role = 1
                                PreferredRole = -1
                            Case 2
                                Role = 2
                                PreferredRole = -1
                            Case 3
                                Role = 3
                                PreferredRole = -1
                            Case 4
                                Role = 3
                                PreferredRole = 1
                            Case 5
                                Role = 3
                                PreferredRole = 2
                            Case Else
                                Role = -1
                                PreferredRole = -1
                        End Select
                        row(FIELDNAME_ROLE) = RoleStr(Role)
                        row(FIELDNAME_PREF_ROLE) = PreferredRoleStr(PreferredRole)
                        row(FIELDNAME_SHORT_NAME) = RsGet_TextOrEmpty(GlobalRecordSet, FIELDNAME_SHORT_NAME)
                        ' True shows as a yes value and False as an empty cell, so the column
                        ' lists only the flagged records.
                        row(FIELDNAME_OK_WITH_SINGLE) = Y_Or_N.BooleanToStrYesOrEmpty( _
                                RsGet_BooleanOrFalse(GlobalRecordSet, "OkayWithSingleFlag"))
                        row(FIELDNAME_TAG) = RsGet_TextOrEmpty(GlobalRecordSet, FIELDNAME_TAG)
                        '
                        'if there is a partner (i.e., a gid that is not only different from the row to which it belongs, but > 0)
                        '
                        PartnerId = RsGet_Int32OrNegOne(GlobalRecordSet, FIELDNAME_PARTNER_GLOBAL_ID)
                        ' When the partner ID is not positive, both partner cells stay unset. When
                        ' it is positive, the name is the partner's first and last name joined by
                        ' one space, taken from the joined row.
                        If PartnerId > 0 Then
                            row(FIELDNAME_PARTNER_GLOBAL_ID) = PartnerId
                            row(FIELDNAME_PARTNER_NAME) = RsGet_TextOrEmpty(GlobalRecordSet, "FN") & _
                                                            " " & RsGet_TextOrEmpty(GlobalRecordSet, "LN")
                        End If
                        '
                        row(FIELDNAME_GROUP_MASK) = GlobalDatabaseX.GroupMaskToGroupMaskStr(RsGet_Int32OrZero(GlobalRecordSet, FIELDNAME_GROUP_MASK))
                        row(FIELDNAME_TLM) = RsGet_Date(GlobalRecordSet, FIELDNAME_TLM)               ' needs a value else ListAfterLoadmsg
                        ' Country and state are stored as IDs and shown as a code and an
                        ' abbreviation; a missing ID is passed on as -1.
                        row(FIELDNAME_COUNTRY) = CountryCodeFromCountryId(RsGet_Int32OrNegOne(GlobalRecordSet, "CountryId"))
                        row(FIELDNAME_STATE) = StateAbbreviationFromStateId(RsGet_Int32OrNegOne(GlobalRecordSet, "StateId"))
                        '
                        .Rows.Add(row)
                    End With
                    '
                    'progress
                    '
                    cRows = cRows + 1
                    ' The gauge advances once per record, up to the maximum set from the record
                    ' count.
                    .GaugeValue = cRows
                    GlobalRecordSet.MoveNext()
                Loop


                DoEvents()
                ' Pairs with XtraGridPopulateBefore above and finishes the refill of
                ' GridDataTable.
                XtraGridPopulateAfter(Me.GridControl1, GridDataTable)
                '
                Finally
                    .EndForm()
                End Try
            End With

        Catch ex As Exception
            ' The exception is reported and swallowed, so the steps below, including clearing
            ' LoadDataIpFlag, still run after a failed load.
            ExceptionMessage(ex, "")
        End Try

        ' Column widths are refitted to the new contents, and the selected row is scrolled into
        ' view.
        XtraGridApplyBestFitAllColumns(GridControl1)
        XtraGridSelectedRowMakeVisible(GridControl1)
        '
        AfterNavigate()
        ' The flag is cleared only after AfterNavigate, so menu states are set before another load
        ' or a close is allowed.
        LoadDataIpFlag = False

        GridControl1.Invalidate()
    End Sub


    ''' <summary>
    ''' Each change of focus, row count or selection sets the menu states again.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        AfterNavigate()
    End Sub

    Private Sub GridView1_RowCountChanged(sender As Object, e As EventArgs) Handles GridView1.RowCountChanged
        AfterNavigate()
    End Sub

    Private Sub GridView1_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        AfterNavigate()
    End Sub

    Private Sub mnuGridCustomize_Click(sender As System.Object, e As System.EventArgs) Handles mnuGridCustomize.Click
        ' Opens grid customization with the column layout from GridInit and "Global Database" as
        ' its title.
        XtraGridCustomize(GridControl1, MeGridInfo, "Global Database", OutputFolder)
    End Sub

    Private Sub mnuUpdateFromWeb_Click(sender As System.Object, e As System.EventArgs) Handles mnuUpdateFromWeb.Click

        Try
            Dim ReportStr As String = String.Empty
            '
            'update
            '
            GlobalDatabaseUpdateFromWeb(-1, ReportStr, 1)
            '
            'refresh grid and caption and show report
            '
            LoadData(-1)
            ' The caption is rebuilt after the reload because it comes from GlobalTlm in
            ' MiscTable, which the update may have changed.
            MeUpdateCaption()
            MyMsgBox2NoReturn(ReportStr, MsgBoxStyle.OkOnly, "Success", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuLocalIDsToGlobalIDs_Click(sender As System.Object, e As System.EventArgs) Handles mnuLocalIDsToGlobalIDs.Click
        GlobalResolveLocalIds(Me)
    End Sub

    Private Sub mnuClose_Click(sender As System.Object, e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuViewOnWeb_Click(sender As System.Object, e As System.EventArgs) Handles mnuViewOnWeb.Click
        ShellOpenUrl("https://www.rotation-site.example/rotation/private/global_table.php")
    End Sub

    Private Sub mnuPrintBarcode_Click(sender As System.Object, e As System.EventArgs) Handles mnuPrintBarcode.Click
        MePrintBarCode()
    End Sub

    Private Sub mnuJumpToPartner_Click(sender As System.Object, e As System.EventArgs) Handles mnuJumpToPartner.Click
        MeJumpToPartner()
    End Sub


    ''' <summary>
    ''' Does nothing unless exactly one row is selected, the same rule AfterNavigate uses to enable
    ''' the menu.
    ''' </summary>
    Private Sub MePrintBarCode()
        Dim cSelected As Integer
        Dim GlobalId As Integer

        Try
            cSelected = XtraGridRout1X.XtraGridSelectedCount(GridControl1)
            If cSelected = 1 Then
                GlobalId = XtraGridRout1X.XtraGridGetCellValueIntegerFromFirstSelectedRow(GridControl1, FIELDNAME_GLOBAL_ID)
                IndividualBarCode(Me, -2, -1, GlobalId)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Selects the partner's row by its global ID. If the selected row afterwards is not the
    ''' partner, for instance because a grid filter hides it, the filters are cleared and the
    ''' selection is tried again.
    ''' </summary>
    Private Sub MeJumpToPartner()
        Dim cSelected As Integer
        Dim PartnerGid As Integer
        Dim rotid As Integer

        Try
            cSelected = XtraGridRout1X.XtraGridSelectedCount(GridControl1)
            If cSelected = 1 Then
                PartnerGid = XtraGridRout1X.XtraGridGetCellValueIntegerFromFirstSelectedRow(GridControl1, FIELDNAME_PARTNER_GLOBAL_ID)
                XtraGridRout1X.XtraGridSelectByUniqueId(GridControl1, PartnerGid, 0)
                rotid = XtraGridRout1X.XtraGridGetCellValueIntegerFromFirstSelectedRow(GridControl1, FIELDNAME_GLOBAL_ID)
                ' Comparing the selected row's ID with the partner ID is how a failed first
                ' selection is detected.
                If rotid <> PartnerGid Then
                    Call XtraGridRout1X.XtraGridFiltersClear(GridControl1, True)
                    Call XtraGridRout1X.XtraGridSelectByUniqueId(GridControl1, PartnerGid, 0)
                End If
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuPrintBarcode2_Click(sender As System.Object, e As System.EventArgs) Handles mnuPrintBarcode2.Click
        MePrintBarCode()
    End Sub

    Private Sub mnuJumpToPartner2_Click(sender As System.Object, e As System.EventArgs) Handles mnuJumpToPartner2.Click
        MeJumpToPartner()
    End Sub

    Private Sub mnuExportTsv_Click(sender As System.Object, e As System.EventArgs) Handles mnuExportTsv.Click

        Dim returnPathname As String
        Dim boolData As Boolean
        ' Single-element placeholder array; with idSelected at 0, the whole GlobalTable is
        ' exported.
        Dim OneItemOnlyGuid(0) As Integer
        Dim idSelected As Integer
        Dim BackupHasBeenMadeFlag As Boolean

        Try
            returnPathname = ""
            boolData = False
            idSelected = 0
            '
            'export file
            '
            TableExportWrapper(RotationDatabase, "GlobalTable", TableExportTypeEnum.TSV, _
                                        returnPathname, boolData, OneItemOnlyGuid, idSelected, BackupHasBeenMadeFlag)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuToolsImportTsv_Click(sender As System.Object, e As System.EventArgs) Handles mnuToolsImportTsv.Click

        Dim returnPathname As String = ""
        Dim BackupHasBeenMadeFlag As Boolean
        Dim ReadonlyFlag As Boolean
        Dim PathOkFlag As Boolean
        Dim filter As String
        Try

            ' The file dialog offers only .csv and .tsv files. If no usable path is chosen,
            ' nothing is changed.
            filter = "CSV and TSV Files (*.csv;*.tsv)|*.csv;*.tsv"
            GetPathX.GetInputPathname("CSV or TSV File", returnPathname, filter, 1, PathOkFlag, ReadonlyFlag, 0)
            If Not PathOkFlag Then Exit Sub

            '
            'Clear existing data, keeping a copy until the import has succeeded
            '
            DatabaseRout2X.TableCopy(RotationDatabase, "GlobalTable", "GlobalTableBeforeImport", 1)
            DatabaseRout2X.TableClearContents(RotationDatabase, "GlobalTable")
            '
            'Import
            '
            TableImport(RotationDatabase, returnPathname, BackupHasBeenMadeFlag)
            ' A file that fails to import leaves the table as it was before.
            If Not BackupHasBeenMadeFlag Then
                ' The partly imported contents are removed first, so the restored rows are not
                ' mixed with them.
                DatabaseRout2X.TableClearContents(RotationDatabase, "GlobalTable")
                DatabaseRout2X.SqlExecute(RotationDatabase, "INSERT INTO GlobalTable SELECT * FROM GlobalTableBeforeImport")
            End If
            ' The temporary copy is dropped on both paths, success and restore.
            DatabaseRout2X.TableDelete(RotationDatabase, "GlobalTableBeforeImport")

            '
            'refresh grid
            '
            LoadData(0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Class
End Namespace
