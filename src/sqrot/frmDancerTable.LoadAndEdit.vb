' Loads the dancer table from the rotation database into a grid and a list view, and handles
' adding, editing and bulk-updating dancers. LoadData reopens MainRecordSet and hides dancers
' already active in the rotation given by IgnoreRotationId. It feeds each remaining record through
' MeDatasetRecordUpdate into the GridDataTable built by GridInit, then restores the selection.
' MeAddDancer saves a placeholder record, selects it and hands it to MeEditItem, which opens the
' edit dialog and then refreshes the row or deletes it. MeDatasetRecordUpdate is always called
' after MainRecordSet has been positioned on the dancer, either by MoveNext or by a locate.
' LoadDataIpFlag, EditIpFlag and SkipAfterNavigateFlag guard re-entry and navigation while these
' run.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace sqrot
Partial Friend Class frmDancerTable
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each pass of the loop saves one placeholder dancer, shows it in the grid and opens the
    ''' editor on it. The loop repeats only while the edit dialog sets AddAnotherFlag.
    ''' </summary>
    Private Sub MeAddDancer()
        '====================================================================================================
        ' Add a new dancer to the database and possibly to the current rotation.
        ' Avoids simultaneous database entry from two separate locations.
        '====================================================================================================

        Static InProgress As Boolean = False

        ' The Static flag keeps its value across calls, so a second call made while a pass is
        ' running returns at once.
        If InProgress Then
            ' Already in progress. Exit immediately.
            Exit Sub
        End If

        ' Not already in progress. Make sure it stays this way until we exit.
        InProgress = True

        ' An exception anywhere in the loop is reported and ends the loop. Because it is caught,
        ' InProgress is still reset below.
        Try

            '-----------------------------------------
            ' Add to dancer database if directed.
            '-----------------------------------------

            Dim AddAnotherFlag As Boolean = True
            Dim FlagData As String
            Dim DancerId As Integer
            Dim RsFoundFlag As Boolean

            ' AddAnotherFlag starts True so the loop runs at least once. It is cleared at the top
            ' of each pass and set again only by MeEditItem through its ByRef argument.
            Do While AddAnotherFlag

                AddAnotherFlag = False

                ' Dancer(s) actually added. posssibly more than one.
                ' Save flag info, it will be same for all.
                FlagData = RegistryX.RegistryReadString("DancerDatabaseAddDancerFlagData", "")

                ' Every field gets a value before the first Update, so the saved row is complete
                ' even if the user cancels. Names read "<new>", and the Ids use -1 where no
                ' partner, country, state or global record is linked.
                With MainRecordSet
                    .AddNew()

                    ' Initialize dancer data in case user cancels edit.
                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_FIRST_NAME, "<new>")
                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_LAST_NAME, "<new>")
                    ' Partner links are treated as real only when greater than zero, as in
                    ' MeEditItem, so -1 leaves the dancer unpartnered.
                    DatabaseRoutX.RsUpdate_Int32(MainRecordSet, "PartnerDancerId", -1)
                    DatabaseRoutX.RsUpdate_Int32(MainRecordSet, FIELDNAME_ROLE, 3)
                    DatabaseRoutX.RsUpdate_Int32(MainRecordSet, FIELDNAME_PREFERRED_ROLE, 3)
                    DatabaseRoutX.RsUpdate_Int16(MainRecordSet, FIELDNAME_CATEGORY, 0)
                    DatabaseRoutX.RsUpdate_Boolean(MainRecordSet, "WillDanceWithSingle", True)
                    DatabaseRoutX.RsUpdate_Int16(MainRecordSet, FIELDNAME_TIP_ATTRIBUTE_MASK, 0)
                    ' The flags default comes from the registry value read above. If that value is
                    ' missing, the flags are empty.
                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, "FlagsString", FlagData)
                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_TAG, "")

                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_PHONE1, "")
                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_PHONE2, "")
                    DatabaseRoutX.RsUpdate_Int16(MainRecordSet, "Phone1Type", 0)
                    DatabaseRoutX.RsUpdate_Int16(MainRecordSet, "Phone2Type", 0)

                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_EMAIL1, "")
                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_EMAIL2, "")
                    DatabaseRoutX.RsUpdate_Int16(MainRecordSet, "Email1Type", 0)
                    DatabaseRoutX.RsUpdate_Int16(MainRecordSet, "Email2Type", 0)

                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_ADDRESS, "")
                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_CITY, "")
                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_POSTAL_CODE, "")
                    DatabaseRoutX.RsUpdate_Int32(MainRecordSet, "CountryId", -1)
                    DatabaseRoutX.RsUpdate_Int32(MainRecordSet, "StateId", -1)
                    DatabaseRoutX.RsUpdate_Int32(MainRecordSet, FIELDNAME_GLOBAL_ID, -1)
                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_NOTES, "")

                    ' The last-modified stamp is written here so the TLM column has a value for
                    ' the new row.
                    DatabaseRoutX.RsUpdate_Text(MainRecordSet, "TLM", DateTimeRoutX.GetTlmStr())
                    ' The order matters. Update saves the row, DbLastAutoIncrementValue reads the
                    ' Id it was given, and the locate moves MainRecordSet onto that row so
                    ' MeDatasetRecordUpdate reads the new dancer.
                    .Update(1, False)

                    ' Get its Id.
                    DancerId = DatabaseRout2X.DbLastAutoIncrementValue(RotationDatabaseX.RotationDatabase, "DancerTable", "DancerId")

                    ' Now get this dancer record.
                    RsFoundFlag = DatabaseRoutX.RecordsetLocateByFieldAndInt32(MainRecordSet, "DancerId", DancerId, 1)
                End With

                ' Updates the grid with changes.
                XtraGridRout1X.XtraGridFiltersClear(GridControl1, True)
                ' Filters are cleared first so the new row cannot be hidden. True is passed, as
                ' LoadData passes when building rows.
                MeDatasetRecordUpdate(True, DancerId, FlagData)
                ' Selecting the new row is required because MeEditItem reads the current selection
                ' and edits only when exactly one Id is selected.
                XtraGridRout1X.XtraGridSelectByUniqueId(GridControl1, DancerId, 1)

                ' Edit (or Edit Again) the new record.
                MeEditItem(True, AddAnotherFlag, FlagData)

            Loop

        Catch ex As Exception
            ' The error is reported, and control falls through to reset InProgress.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

        ' Don't permit any more until current is complete.
        InProgress = False

    End Sub

    ''' <summary>
    ''' Acts on the grid when MeDisplayType is 1 and on the list view otherwise. AfterNavigate and
    ''' UpdateToolbar then refresh the state that depends on the selection.
    ''' </summary>
    Private Sub MeSelectAll()
        '================================================================
        ' Select all items.
        '================================================================

        If MeDisplayType = 1 Then
            XtraGridRout1X.XtraGridSelectAll(GridControl1)
        Else
            ListViewRout.ListViewSelectAll(ListView1)
        End If
        AfterNavigate()
        UpdateToolbar()
    End Sub

    ''' <summary>
    ''' Same pattern as MeSelectAll, clearing the selection in whichever view is active.
    ''' </summary>
    Private Sub MeSelectNone()
        '================================================================
        ' Select no items.
        '================================================================

        If MeDisplayType = 1 Then
            XtraGridRout1X.XtraGridSelectNone(GridControl1)
        Else
            ListViewRout.ListViewSelectNone(ListView1)
        End If
        AfterNavigate()
        UpdateToolbar()
    End Sub

    ''' <summary>
    ''' Same pattern as MeSelectAll. Selected rows become unselected and the rest become selected.
    ''' </summary>
    Private Sub MeSelectInvert()
        '================================================================
        ' Invert the item selection.
        '================================================================

        If MeDisplayType = 1 Then
            XtraGridRout1X.XtraGridSelectInvert(GridControl1)
        Else
            ListViewRout.ListViewSelectInvert(ListView1)
        End If
        AfterNavigate()
        UpdateToolbar()
    End Sub

    ''' <summary>
    ''' Every change of the check box passes straight to ToggleChangeNotes, which reads the new
    ''' Checked state.
    ''' </summary>
    Private Sub chkShowNotes_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowNotes.CheckStateChanged
        ToggleChangeNotes()
    End Sub

    ''' <summary>
    ''' Buttons appear in the order of the TbAdd calls, with TbSep between groups. Each
    ''' TbAddWithCaptionAndMenu call ties its button to a menu item. The icons for the remaining
    ''' menu items are set after the toolbar layout resumes.
    ''' </summary>
    Private Sub ToolbarInitialize()
        '================================================================
        ' Initialize the toolbar by id, caption, and quick help.
        '================================================================

        Try
            ' Layout is suspended while buttons are added and resumed once after TbMinimizeWidth,
            ' so sizing happens once.
            Toolbar1.SuspendLayout()

            ToolbarRoutX.TbInit(Toolbar1, SQROTX.MasterImageList, TB)
            ToolbarRoutX.TbAddWithCaption(Toolbar1, TB(IM.ADD), MIL.[NEW], "Add one or more dancers to this table", "Add Dancer(s)" & ControlChars.CrLf & "to This Table")
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithCaptionAndMenu(Toolbar1, TB(IM.EDIT), MIL.DATABASE_EDIT, "Edit selected dancer(s)", "Edit" & ControlChars.CrLf & "Dancer(s)", mnuEditItem)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithCaptionAndMenu(Toolbar1, TB(IM.FLAGS), MIL.FLAGS, "Flags for selected dancer", "Flags", mnuEditFlags)
            ToolbarRoutX.TbAddWithCaptionAndMenu(Toolbar1, TB(IM.NOTES), MIL.NOTES, "Notes for selected dancer", FIELDNAME_NOTES, mnuEditNotes)
            ToolbarRoutX.TbAddWithCaptionAndMenu(Toolbar1, TB(IM.TAG), MIL.TAG, "Tag for selected dancer", FIELDNAME_TAG, mnuEditTag)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithCaptionAndMenu(Toolbar1, TB(IM.DELETE), MIL.DELETE, "Delete selected dancer(s)  (Del)", "Delete", mnuDeleteItems)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithCaptionAndMenu(Toolbar1, TB(IM.GRID_CUSTOMIZE), MIL.GRID, "Customize grid", "Grid", mnuGridCustomize)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithCaptionAndMenu(Toolbar1, TB(IM.HELP), MIL.HELP_DATABASE, "Help - Database", "Help", mnuHelpDancerTable)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithCaptionAndMenu(Toolbar1, TB(IM.SHOW_STANDARD), MIL.SHOW_BY_ROW, "Grid Display", CAPTION_STANDARD, mnuViewGridStandard)
            ToolbarRoutX.TbAddWithCaptionAndMenu(Toolbar1, TB(IM.SHOW_CONDENSED), MIL.SHOW_BY_ARRAY, "List Display", CAPTION_CONDENSED, mnuViewGridCondensed)

            ' Widths are reduced only after all buttons exist, so every caption is measured.
            ToolbarRoutX.TbMinimizeWidth(Toolbar1, False)

            Toolbar1.ResumeLayout()

            ' Menu icons.
            SetPictureRout.MenuSetIcon(mnuFlagTable, 70)
            SetPictureRout.MenuSetIcon(mnuFileClose, 32)
            SetPictureRout.MenuSetIcon(mnuClearContents, 54)

            SetPictureRout.MenuSetIcon(mnuSeltedorAddCoupleByNumber, 120)
            SetPictureRout.MenuSetIcon(mnuSeltedorAddSeveralCouplesByNumber, 120)
            SetPictureRout.MenuSetIcon(mnuBarcodeForSelectedDancer, 100)

            SetPictureRout.MenuSetIcon(mnuGlobalDatabaseUpdateFromWeb, 107)
            SetPictureRout.MenuSetIcon(mnuUploadToGlobalDatabase, 128)
            SetPictureRout.MenuSetIcon(mnuUploadToGlobalDatabase2, 128)

            SetPictureRout.MenuSetIcon(mnuSelectAll, 75)
            SetPictureRout.MenuSetIcon(mnuSelectNone, 76)
            SetPictureRout.MenuSetIcon(mnuSelectInvert, 77)

            SetPictureRout.MenuSetIcon(mnuEditItem2, 97)
            SetPictureRout.MenuSetIcon(mnuEditFlags2, 88)
            SetPictureRout.MenuSetIcon(mnuEditNotes2, 84)
            SetPictureRout.MenuSetIcon(mnuEditTag2, 115)

            SetPictureRout.MenuSetIcon(mnuDeleteItems2, 31)
            SetPictureRout.MenuSetIcon(mnuBarcodeForSelectedDancer2, 100)

            SetPictureRout.MenuSetIcon(mnuAddDancer, 0)
            SetPictureRout.MenuSetIcon(mnuAddCoupleByName, 101)
            SetPictureRout.MenuSetIcon(mnuAddCoupleByNumber, 98)
            SetPictureRout.MenuSetIcon(mnuAddSeveralCouples, 99)
            SetPictureRout.MenuSetIcon(mnuAddFromGlobalDatabase, 125)


            SetPictureRout.MenuSetIcon(mnuAddDancer2, 0)
            SetPictureRout.MenuSetIcon(mnuAddCoupleByName2, 101)
            SetPictureRout.MenuSetIcon(mnuAddCoupleByNumber2, 98)
            SetPictureRout.MenuSetIcon(mnuAddSeveralCouples2, 99)
            SetPictureRout.MenuSetIcon(mnuAddFromGlobalDatabase2, 125)
            SetPictureRout.MenuSetIcon(mnuGlobalAddDancersFromGlobalDatabaseToDancerTable,
                125)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the column list in MeGridInfo, sets up the view, and creates GridDataTable from that
    ''' list. LoadData later fills GridDataTable. The notes preview takes its starting state from
    ''' chkShowNotes, and saved sort settings default to last name ascending.
    ''' </summary>
    Private Sub GridInit()
        '================================================================
        ' Initialize the XtraGrid.
        '================================================================

        Try
            ' A new column list is built on each call, so columns are never added twice.
            MeGridInfo = New clsGridDataInformation

            With MeGridInfo
                .ColumnAdd(FIELDNAME_DANCER_ID, 0, 14, "", 129, "")
                .ColumnAdd(FIELDNAME_FIRST_NAME, 82, 1, "", 66, "")
                .ColumnAdd(FIELDNAME_LAST_NAME, 130, 1, "", 66, "")
                .ColumnAdd(FIELDNAME_ROLE, 80, -1, "", 66, "")
                .ColumnAdd(FIELDNAME_DANCER_FLAGS, 106, 17, "", 2, "Flags")
                .ColumnAdd(FIELDNAME_TAG, 86, 18, "", 2, "")
                .ColumnAdd(FIELDNAME_PREFERRED_ROLE, 80, -1, "", 2, "Preferred" & ControlChars.CrLf & "Role")
                .ColumnAdd(FIELDNAME_CATEGORY, 80, -1, "", 66, "")
                .ColumnAdd(FIELDNAME_PARTNER_NAME, 117, -1, "", 2, "Partner")
                .ColumnAdd(FIELDNAME_COUPLE_NAME, 82, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_SINGLE_NAME, 130, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_SHORT_NAME, 130, -1, "", 2, "Short" & ControlChars.CrLf & "Name")
                .ColumnAdd(FIELDNAME_OK_WITH_SINGLE, 66, -1, "", 2, "Okay" & ControlChars.CrLf & "w/Single")
                .ColumnAdd(FIELDNAME_TIP_ATTRIBUTE_MASK, 66, 31, "", 2, "Attributes")

                ' if adding from global datagrid, don't bother with these other fields
                ' to make selection easier.
                If Not SelectForAddFlag Then
                    ' Notes is still added as a column here so the preview set up below has a
                    ' field to show. It is absent when SelectForAddFlag is set.
                    .ColumnAdd(FIELDNAME_NOTES, 0, 5, "", 1024, "")
                    .ColumnAdd(FIELDNAME_PHONE1, 90, 2, "", 2, "")
                    .ColumnAdd(FIELDNAME_PHONE2, 90, 2, "", 2, "")
                    .ColumnAdd(FIELDNAME_EMAIL1, 90, 33, "", 2, "")
                    .ColumnAdd(FIELDNAME_EMAIL2, 90, 33, "", 2, "")
                    .ColumnAdd(FIELDNAME_ADDRESS, 90, 3, "", 2, "")
                    .ColumnAdd(FIELDNAME_POSTAL_CODE, 90, -1, "", 2, "")
                    .ColumnAdd(FIELDNAME_CITY, 90, -1, "", 2, "")
                    .ColumnAdd(FIELDNAME_STATE, 90, -1, "", 2, "")
                    .ColumnAdd(FIELDNAME_COUNTRY, 90, -1, "", 2, "")
                    .ColumnAdd(FIELDNAME_TLM, 133, 6, SQROTX.DateFormatGrid & " " & SQROTX.TimeFormatGrid, 4, "Last" & ControlChars.CrLf & "modified")
                End If
                ' Global ID is added whether or not SelectForAddFlag is set, after any contact
                ' columns.
                .ColumnAdd(FIELDNAME_GLOBAL_ID, 90, -1, "", 129, "Global ID")

            End With

            ' This gets at the defined columns.
            XtraGridRout1X.XtraGridInitGridView(GridControl1, GridSave, 70, 67)

            ' Populate with that definition.
            GridDataTable = XtraGridRout1X.XtraGridCreateFromGridInfo(GridControl1, MeGridInfo, SQROTX.GifImageList, FIELDNAME_DANCER_ID)

            ' Allow multitime gridview titles.
            XtraGridRout1X.XtraGridColumnHeadersMultiLine(GridControl1)

            ' Initialize the Preview column.
            XtraGridRout1X.XtraGridPreviewInit(GridControl1, FIELDNAME_NOTES, CheckBoxRoutX.CheckBoxIsChecked(chkShowNotes), 0)

            ' Get display options on sort column and direction.
            XtraGridRout1X.XtraGridRegistryReadSettings(GridControl1, GridSave, FIELDNAME_LAST_NAME, XtraGridRout1X.XtraGridSort.Ascending)

        Catch ex As Exception
            ' On error the grid may be left partly set up. The error is reported, not rethrown.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' PassedDesiredId chooses the row to select after loading. A value of -2 selects the range
    ''' HighlightBegin to HighlightEnd instead, and zero or less falls back to the focused row.
    ''' </summary>
    Private Sub LoadData(ByVal PassedDesiredId As Integer)
        '=============================================================================================================================
        ' Load a data file list into listview box.
        ' Create any database files not already present.
        ' PassedDesiredId can be linked to another database, so just return the same
        ' 	For add dancer and delete items, return to same relative screen position.
        '=============================================================================================================================

        ' Re-entrance can occur when a form overlays this one and asks this one to reload.
        If LoadDataIpFlag Then Exit Sub

        ' The flag is cleared only after the Try block, so a caught exception cannot leave it
        ' stuck. Toolbar commands stay disabled until loading ends.
        LoadDataIpFlag = True
        EnableMenus(False)

        Dim OpenErrorFlag As Boolean
        Dim ShowDancerFlag As Boolean
        Dim DancerId As Integer
        Dim FlagData As String = String.Empty
        Dim DesiredId As Integer
        Dim NRec As Integer
        Dim SqlQuery As String
        Dim IgnoreDancerIds() As Integer
        Dim IpClass As clsInProgress = Nothing
        Dim ListUpdateFlag As Boolean = False

        Try
            NRec = 0
            ' The array exists even with no ignore list. NRec stays 0, so the search in the main
            ' loop is skipped.
            ReDim IgnoreDancerIds(0)

            ' Only a positive IgnoreRotationId builds the ignore list. Rows with Status -7 are
            ' excluded from it, so those dancers stay visible.
            If IgnoreRotationId > 0 Then
                ' If caller passed a rotation ID, show those dancers not already selected in current rotation
                ' as identified by the ignore rotation Id.
                SqlQuery = "SELECT * FROM RotDancerTable WHERE RotationId = " & IgnoreRotationId & " AND Status <> " & -7
                Dim Rs As dao.Recordset = DatabaseRout2X.RecordsetOpenSql(RotationDatabaseX.RotationDatabase, SqlQuery, OpenErrorFlag, 0)
                If Not OpenErrorFlag Then
                    NRec = Rs.RecordCount
                    If NRec > 0 Then
                        ' ReDim to NRec gives indexes 0 to NRec. Ids fill 1 to NRec to match the
                        ' search bounds used later. For example, 3 rows fill indexes 1, 2 and 3,
                        ' and index 0 stays unused.
                        ReDim IgnoreDancerIds(NRec)
                        Dim idr As Integer = 0
                        Rs.MoveFirst()
                        ' The idr bound stops filling at NRec even if the recordset has more rows.
                        ' A missing DancerId is stored as -1.
                        Do While Not Rs.EOF And idr < NRec
                            idr += 1
                            IgnoreDancerIds(idr) = DatabaseRoutX.RsGet_Int32OrNegOne(Rs, "DancerId")
                            Rs.MoveNext()
                        Loop
                    End If
                    DatabaseRout2X.RecordsetClose(Rs)
                End If
            End If

            ' Flush the old, open up the table.
            DatabaseRout2X.RecordsetClose(MainRecordSet)
            ' The old recordset is closed before the table is reopened, so the loop below reads
            ' the table's current rows.
            MainRecordSet = DatabaseRout2X.RecordsetOpenTable(RotationDatabaseX.RotationDatabase, "DancerTable", OpenErrorFlag, 0)

            ' Desired Id from what's passed, or current highlight.
            DesiredId = PassedDesiredId
            ' For example, a PassedDesiredId of 0 with the focused row at DancerId 42 gives 42. A
            ' value of -2 also takes the focused row here, but the range branch below ignores
            ' DesiredId.
            If DesiredId <= 0 Then
                If Not XtraGridRout1X.XtraGridNothingIsSelected(GridControl1) Then
                    DesiredId = XtraGridRout1X.XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_DANCER_ID, 0)
                End If
            End If

            ' PopulateBefore is paired with PopulateAfter after the loop. If an exception occurs,
            ' only the list view update is closed in the Catch.
            XtraGridRout1X.XtraGridPopulateBefore(GridControl1, GridDataTable)

            With ListView1
                .Items.Clear()
                .View = View.List
                .Font = FontRout.FontChangeSize(.Font, 10.0F)
                .BeginUpdate()
                ' ListUpdateFlag records that BeginUpdate ran, so the Catch calls EndUpdate only
                ' when the list view is still suspended.
                ListUpdateFlag = True
            End With

            DataArrayPopulate()

            ' The progress form stays up during the record loop. It is closed both on the normal
            ' path and in the Catch.
            IpClass = New clsInProgress
            With IpClass
                .SetCallingForm(Me)
                .FormCaption = Me.Text
                .IpMsgFontSize = 10
                .IpMessage = "Loading data..."
                .CancelButtonVisible = False
                .ParentHourglassCursor = True
                .GaugeVisible = True
                .GaugeMaxValue = DataArrayNRec
                .BeginForm()
            End With

            Refresh()

            ' Navigation handling is suppressed while rows are added and selected. The flag is
            ' cleared on both paths, and AfterNavigate runs once after loading.
            SkipAfterNavigateFlag = True

            Dim NRecProcessed As Integer = 0
            DataArrayNRec = MainRecordSet.RecordCount
            ' MoveFirst is called only when records exist. An empty table starts at EOF, so the
            ' loop body never runs.
            If DataArrayNRec > 0 Then MainRecordSet.MoveFirst()
            Dim nri As Integer
            ' UnloadMeFlag can be set while TryDoEvents lets other events run. Loading then stops
            ' early, and the form is closed at the end.
            Do While Not MainRecordSet.EOF And Not UnloadMeFlag
                IpClass.TryDoEvents()

                DancerId = DatabaseRoutX.RsGet_Int32OrNegOne(MainRecordSet, "DancerId")
                ShowDancerFlag = True

                If NRec > 0 Then
                    ' A result greater than 0 means the Id is in slots 1 to NRec. For example,
                    ' with ignore Ids 5 and 9, DancerId 9 returns 2 and is hidden.
                    nri = ArraySearchX.IndexOfValueInInt32Array(DancerId, IgnoreDancerIds, 1, NRec)
                    If nri > 0 Then ShowDancerFlag = False
                End If

                If ShowDancerFlag Then
                    MeDatasetRecordUpdate(True, DancerId, FlagData)
                End If
                ' The gauge counts every record read, including hidden ones.
                NRecProcessed += 1
                IpClass.GaugeValue = NRecProcessed
                MainRecordSet.MoveNext()
            Loop

            NetMisc.DoEvents()
            ' Rows are committed to the grid only after every record is read.
            XtraGridRout1X.XtraGridPopulateAfter(GridControl1, GridDataTable)
            ListView1.EndUpdate()
            ListUpdateFlag = False

            If MeDisplayType = 1 Then
                ' In grid mode, -2 selects the stored Id range, and any other value selects
                ' DesiredId alone.
                If PassedDesiredId = -2 Then
                    XtraGridRout1X.XtraGridSelectByRangeUniqueId(GridControl1, HighlightBegin, HighlightEnd, 1)
                Else
                    XtraGridRout1X.XtraGridSelectByUniqueId(GridControl1, DesiredId, 1)
                End If
            Else
                If PassedDesiredId = -2 Then
                    ' The list view needs an explicit array of Ids, built 1-based. For example,
                    ' HighlightBegin 10 and HighlightEnd 12 give NInRange 3 and IdArray(1 to 3) =
                    ' 10, 11, 12.
                    Dim NInRange As Integer = HighlightEnd - HighlightBegin + 1
                    Dim IdArray(NInRange) As Integer
                    Dim hli As Integer = HighlightBegin
                    For xxi As Integer = 1 To NInRange
                        IdArray(xxi) = hli
                        hli += 1
                    Next xxi
                    ListViewRout.ListViewSelectedArrayUniqueIdPut(ListView1, IdArray)
                Else
                    ' A DesiredId that matches no visible dancer leaves the list view without that
                    ' selection.
                    ListViewRout.ListViewSelectAndShow(ListView1, DesiredId, 0)
                End If
            End If

            SkipAfterNavigateFlag = False
            IpClass.EndForm()
            IpClass = Nothing

        Catch ex As Exception
            ' The Catch repeats the cleanup of the normal path for any step that had already
            ' started.
            SkipAfterNavigateFlag = False
            If ListUpdateFlag Then ListView1.EndUpdate()
            If IpClass IsNot Nothing Then IpClass.EndForm()
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

        ' These steps run whether or not loading failed, which returns the form to a usable state.
        EnableMenus(True)
        XtraGridRout1X.XtraGridSelectedRowMakeVisible(GridControl1)
        AfterNavigate()

        SetFocusToGrid()
        LoadDataIpFlag = False

        GridControl1.Invalidate()

        ' Possible to unload during loaddata, in which case we'll just bail out here.
        If UnloadMeFlag Then
            ' The close is put off until loading has finished and LoadDataIpFlag is cleared.
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Sets the preview from the current check box state, not by flipping its previous value, so
    ''' repeated calls agree with the check box.
    ''' </summary>
    Private Sub ToggleChangeNotes()
        '================================================================
        ' Toggle Notes Column Visible property.
        ' Used at Preview column creation and column sort.
        '	Control set from toolbar or menu.
        '	Control state maintained in toolbar and menu routines.
        '================================================================

        MousePointerX.MousePush(Me, True)

        ' The mouse push and pop are paired around the change, so every path between them must
        ' reach MousePop.
        Dim ColumnVisibleFlag As Boolean = chkShowNotes.Checked

        XtraGridRout1X.XtraGridPreviewVisiblePut(GridControl1, ColumnVisibleFlag)
        SetFocusToGrid()

        MousePointerX.MousePop(Me)

    End Sub

    ''' <summary>
    ''' Only the toolbar is enabled or disabled. Menu items are not changed here.
    ''' </summary>
    Private Sub EnableMenus(ByVal BoolVal As Boolean)
        '=========================================================================
        '	Enable/Disable Toolbar Items.
        '	Avoids activation of commands during the data load processing and other
        '	events processing when we don't want it.
        '=========================================================================

        Toolbar1.Enabled = BoolVal

    End Sub

    ''' <summary>
    ''' Acts only when exactly one Id is selected. Otherwise it does nothing. When the dialog
    ''' returns a partner Id, the loop edits that partner next as an existing record. A new record
    ''' left unmodified is deleted. Otherwise the last edited dancer is refreshed, along with its
    ''' old and new partners.
    ''' </summary>
    Private Sub MeEditItem(ByVal IsNewFlag As Boolean, ByRef AddAnotherFlag As Boolean, ByRef FlagData As String)
        '========================================================================
        ' Edit the currently selected database record.  Called from Edit Item(s).
        ' Includes multiple selected items.
        ' Adding a dancer always acts on one dancer at a time.  
        ' It's how we know which line to start the editing at.
        ' After an edit sequence, we update the grid for that item or delete it
        ' from the listview if it was a new record and the user canceled.
        '========================================================================

        Dim CancelFlag As Boolean          ' Result of edit.
        Dim Modified As Boolean
        Dim ChangedDancerId As Integer
        Dim MultipleSelectFlag As Boolean
        Dim RsFoundFlag As Boolean
        Dim Msg As String
        Dim EditPartnerId As Integer
        Dim PartnerDancerId As Integer
        Dim FullName As String = String.Empty
        Dim DancerId As Integer
        Dim EditIsNewFlag As Boolean
        Dim ok As MsgBoxResult           ' Reply code

        Try
            EditIpFlag = True

            ' The caller's FlagData is cleared through ByRef on every call.
            FlagData = String.Empty
            GetSelectedIds()

            If NArraySelectedUniqueId = 1 Then
                DancerId = ArraySelectedUniqueId(1)
                ' The partner is captured before editing, so the old partner's row can still be
                ' refreshed if the partner changes.
                EditPartnerId = PartnerIdFromUniqueId(DancerId)
                MultipleSelectFlag = True
                EditIsNewFlag = IsNewFlag

                Do While MultipleSelectFlag
                    MultipleSelectFlag = False      ' End multiple entry to this sub.

                    CancelFlag = False               ' Default to not cancel edit.

                    ' Edit the item.
                    With New frmDancerTableItemEdit
                        ' Only the first pass can treat the record as new, because EditIsNewFlag
                        ' is cleared at the end of every pass.
                        .IsNewFlag = EditIsNewFlag
                        .DancerId = DancerId
                        .ShowDialog()
                        Modified = .ModifiedFlag
                        PartnerDancerId = .EditPartnerId
                        AddAnotherFlag = .AddAnotherFlag
                        FullName = .NewFullName
                        ' The dialog's results are copied out before Dispose.
                        .Dispose()
                    End With

                    ' Change of partner initiated from the edit form.
                    If PartnerDancerId > 0 Then
                        ' DancerId moves to the partner, so the code after the loop locates and
                        ' refreshes the last dancer edited.
                        DancerId = PartnerDancerId
                        MultipleSelectFlag = True
                    End If

                    ' Some setups.  Note that new Ids weren't actually added to the arrays at this point.
                    If Not Modified Then
                        ' The placeholder saved by MeAddDancer is removed with MeDelete(3), and
                        ' CancelFlag skips the refresh. Both CancelFlag and Modified hold the last
                        ' pass only.
                        If EditIsNewFlag Then
                            MeDelete(3)
                            CancelFlag = True
                        End If
                    End If
                    EditIsNewFlag = False
                Loop

                If Not CancelFlag Then

                    ' Update the item in the grid.
                    RsFoundFlag = DatabaseRoutX.RecordsetLocateByFieldAndInt32(MainRecordSet, "DancerId", DancerId, 1)

                    MeDatasetRecordUpdate(False, DancerId, FlagData)

                    ' The partner now stored on the record is read after the refresh, so it
                    ' reflects any change made in the dialog.
                    ChangedDancerId = DatabaseRoutX.RsGet_Int32OrNegOne(MainRecordSet, "PartnerDancerId")

                    ' For example, an old partner 7 and a new partner 9 refresh both rows. If the
                    ' partner stays 7, it is refreshed once.
                    If EditPartnerId > 0 Then RefreshById(EditPartnerId)
                    If ChangedDancerId > 0 AndAlso ChangedDancerId <> EditPartnerId Then
                        RefreshById(ChangedDancerId)
                    End If

                    ' Names built from partner links can change on either side, so the data array
                    ' is rebuilt whenever a partner is involved.
                    If EditPartnerId > 0 Or ChangedDancerId > 0 Then
                        DataArrayPopulate()       ' Partner, Couple Name, and Single Name have probably changed.
                    End If
                End If

                If Modified Then
                    ' Modified or New item added. Asked user if he wants to add to the current rotation.
                    If IsNewFlag And SelectForAddFlag Then
                        Msg = FullName & ControlChars.CrLf & ControlChars.CrLf & "Add dancer to the current rotation?"
                        ' The No button is the default.
                        ok = MyMsgBox2X.MyMsgBox2(Msg, vbYesNo + vbDefaultButton2, "Confirm Add to Rotation", MyMsgBox2X.MMB2.ME, 8194, 0, 0, "", "", "")
                        If ok = MsgBoxResult.Yes Then
                            MeAddToRotation()
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

        ' EditIpFlag is reset outside the Try, so it clears even after an error.
        EditIpFlag = False
        GridControl1.Invalidate()

    End Sub

    ''' <summary>
    ''' Uses the selection counts already in NArraySelectedUniqueId and does not reread them. It
    ''' does nothing when none are selected. Several selections go to a bulk dialog, and only the
    ''' fields it marks as changed are written to each dancer.
    ''' </summary>
    Private Sub MeEditExisting()
        '=======================================================
        ' Updates the attributes for the selected dancers.
        '=======================================================

        Dim AddAnotherFlag As Boolean
        Dim OpenErrorFlag As Boolean

        Try
            If NArraySelectedUniqueId = 1 Then
                Dim FlagData As String = String.Empty
                MeEditItem(False, AddAnotherFlag, FlagData)
            Else
                If NArraySelectedUniqueId > 1 Then
                    ' One dialog covers all selected dancers, and its choices apply to each of
                    ' them alike.
                    Dim UpdateSeveralForm As New frmDancerTableUpdateSeveral()      ' Several selected items.
                    With UpdateSeveralForm
                        .NSelected = NArraySelectedUniqueId
                        .ShowDialog(Me)

                        If .ModifiedFlag Then
                            ' One or more were changed.
                            Dim Msg As String = String.Empty
                            ' Each dancer is opened as its own one-row recordset, written, closed,
                            ' then refreshed in the grid through MainRecordSet.
                            For ii As Integer = 1 To NArraySelectedUniqueId
                                Dim DancerId As Integer = ArraySelectedUniqueId(ii)
                                Dim SqlQuery As String = "SELECT * FROM DancerTable WHERE DancerId = " & DancerId
                                Dim Rs As dao.Recordset = DatabaseRout2X.RecordsetOpenSql(RotationDatabaseX.RotationDatabase, SqlQuery, OpenErrorFlag, 0)
                                ' Exit Sub ends the whole method. Dancers written before the
                                ' failed open stay changed, and later ones are neither written nor
                                ' refreshed.
                                If OpenErrorFlag Then Exit Sub
                                ' The write happens only when the query returns exactly one row.
                                ' Otherwise the grid row is refreshed unchanged.
                                If Rs.RecordCount = 1 Then
                                    Rs.MoveFirst()
                                    Rs.Edit()
                                    If .ChangeRole Then
                                        DatabaseRoutX.RsUpdate_Int32(Rs, FIELDNAME_ROLE, .ValueRole)
                                    End If
                                    If .ChangePreferredRole Then
                                        DatabaseRoutX.RsUpdate_Int32(Rs, FIELDNAME_PREFERRED_ROLE, .ValuePreferredRole)
                                    End If
                                    If .ChangeCategory Then
                                        DatabaseRoutX.RsUpdate_Int32(Rs, FIELDNAME_CATEGORY, .ValueCategory)
                                    End If
                                    If .ChangeOkWithSingleFlag Then
                                        DatabaseRoutX.RsUpdate_Boolean(Rs, "WillDanceWithSingle", .ValueOkWithSingleFlag)
                                    End If
                                    If .ChangeTag Then
                                        DatabaseRoutX.RsUpdate_Text(Rs, FIELDNAME_TAG, .ValueTag)
                                    End If
                                    If .ChangeCountryId Then
                                        DatabaseRoutX.RsUpdate_Int32(Rs, "CountryId", .ValueCountryId)
                                    End If
                                    If .ChangeStateId Then
                                        DatabaseRoutX.RsUpdate_Int32(Rs, "StateId", .ValueStateId)
                                    End If
                                    ' Saved with the same Update arguments MeAddDancer uses.
                                    Rs.Update(1, False)
                                End If
                                DatabaseRout2X.RecordsetClose(Rs)


                                ' MainRecordSet must be moved onto the dancer before the refresh,
                                ' because the changes were made through a separate recordset.
                                Dim RsFoundFlag As Boolean = DatabaseRoutX.RecordsetLocateByFieldAndInt32(MainRecordSet, "DancerId", DancerId, 1)
                                MeDatasetRecordUpdate(False, DancerId, Msg)
                            Next ii
                        End If
                    End With
                End If
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

End Class
End Namespace
