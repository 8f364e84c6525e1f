Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Defines the standard grid's columns; GridDataTable is keyed on the dancer id, which
    ''' MeDatasetRecordUpdate finds rows by.
    ''' </summary>
    Private Sub GridOneInit()
        Try
            ' MeGridInfo is replaced on every call. MeGridCustomize later hands this same object
            ' to the customize dialog, so the columns added here are the ones offered there.
            MeGridInfo = New clsGridDataInformation
            With MeGridInfo
                ' The dancer id column comes first and is the field later named as the unique key
                ' in XtraGridCreateFromGridInfo. GridOneSelectByDancerId and GetSelectedIds depend
                ' on that key.
                .ColumnAdd(FIELDNAME_DANCERID, 0, 14, "", 129, "")
                .ColumnAdd(FIELDNAME_NAME, 160, -1, "", 66, "")
                .ColumnAdd(FIELDNAME_STATUS, 110, -1, "", 66, "")
                .ColumnAdd(FIELDNAME_ROLE, 80, -1, "", 2, "")
                ' Captions split with vbCrLf show on two lines only because
                ' XtraGridColumnHeadersMultiLine is called after the grid is built.
                .ColumnAdd(FIELDNAME_PREFERRED_ROLE, 80, -1, "", 2, "Preferred" & vbCrLf & "Role")
                .ColumnAdd(FIELDNAME_CATEGORY, 80, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_PAID, 70, SQROTX.GifCurrency, "", 2, "")
                .ColumnAdd(FIELDNAME_PARTNER_NAME, 130, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_COUPLE_NAME, 130, -1, "", 2, "Couple" & vbCrLf & "Name")
                .ColumnAdd(FIELDNAME_SHORT_NAME, 90, -1, "", 2, "Short" & vbCrLf & "Name")
                .ColumnAdd(FIELDNAME_FIRST_NAME, 90, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_LAST_NAME, 90, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_TAG, 60, 18, "", 2, "")
                .ColumnAdd(FIELDNAME_ATTRIBUTES, 90, 31, "", 2, "")
                .ColumnAdd(FIELDNAME_WITH_SINGLE, 66, -1, "", 2, "OK" & vbCrLf & "w/Single")
                .ColumnAdd(FIELDNAME_STAR_TIP_A, 60, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_STAR_TIP_B, 60, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_STAR_TIP_C, 60, -1, "", 2, "")
                ' The partner id column is added with width 0. UpdateDisplayedColumns always
                ' passes False for it, so it stays hidden whatever CurDynamicRec holds.
                .ColumnAdd(FIELDNAME_PARTNER_ID, 0, -1, "", 129, "")
            End With
            ' The view is set up before the columns are created, and the saved settings under
            ' GRID_SAVE are read last so that they apply to columns that already exist.
            ' FIELDNAME_NAME ascending is the sort passed with them.
            XtraGridRout1X.XtraGridInitGridView(GridControl1, GRID_SAVE, 6, 3)
            ' GridDataTable is assigned only here. While it is Nothing,
            ' UpdateDancerInfoRecFromDatabase skips rebuilding rows even with ReloadFlag set.
            GridDataTable = XtraGridRout1X.XtraGridCreateFromGridInfo(GridControl1, MeGridInfo, SQROTX.GifImageList, FIELDNAME_DANCERID)
            XtraGridRout1X.XtraGridColumnHeadersMultiLine(GridControl1)
            XtraGridRout1X.XtraGridRegistryReadSettings(GridControl1, GRID_SAVE, FIELDNAME_NAME, XtraGridRout1X.XtraGridSort.Ascending)
        Catch ex As Exception
            ' Errors are reported and swallowed, so a failure partway through can leave MeGridInfo
            ' with only some of its columns.
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the rotation's dancers into DancerInfoRec (1 to NumberOfDancers, in the order they
    ''' joined, which the tip data relies on). With ReloadFlag the standard grid's rows are built
    ''' again as well; the caller brackets that with XtraGridPopulateBefore/After.
    ''' </summary>
    Friend Sub UpdateDancerInfoRecFromDatabase(ByVal ReloadFlag As Boolean)
        Dim ErrFlag As Boolean
        Dim N As Integer = 0
        Dim Recs As New List(Of DataStructuresX.RotDancerRecord)
        Try
            ' When the table cannot be opened, ErrFlag leaves the Try at once, and DancerInfoRec,
            ' NumberOfDancers and the grid all keep their previous contents.
            Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, "RotDancerTable", ErrFlag, 0)
            If ErrFlag Then Exit Try
            With Rs
                ' The RecordCount check keeps MoveFirst off an empty table. With no rows, N stays
                ' 0 and NumberOfDancers becomes 0.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        ' The whole table is scanned and filtered by rotation here. Once N reaches
                        ' MAX_NUMBER_OF_DANCERS, further matching rows are skipped but the loop
                        ' still runs to EOF. If the limit were 100 and 105 rows matched, the first
                        ' 100 in recordset order would be kept.
                        If RsGet_Int32OrNegOne(Rs, "RotationId") = CurRotationRec.RotationId AndAlso N < MAX_NUMBER_OF_DANCERS Then
                            N += 1
                            Recs.Add(DataStructuresX.RotDancerRecordFromRecordSet(Rs))
                        End If
                        .MoveNext()
                    Loop
                End If
            End With
            ' Recs already holds every matching record, so the recordset is closed before
            ' DancerInfoRec is touched.
            RecordsetClose(Rs)

            ' DancerInfoRec is 1-based: Recs(I - 1) fills DancerInfoRec(I). Only the fields listed
            ' are overwritten, so others such as SitoutByInNOutMFlag keep their values. Entries
            ' above N are not cleared, but loops bounded by NumberOfDancers never reach them.
            For I As Integer = 1 To N
                With DancerInfoRec(I)
                    .DancerId = Recs(I - 1).DancerId
                    .DesiredPartnerId = Recs(I - 1).PartnerId
                    .CoupleName = Recs(I - 1).CoupleName
                    .LongName = Recs(I - 1).LongName
                    .ShortName = Recs(I - 1).ShortName
                    .Role = Recs(I - 1).Role
                    .PreferredRole = Recs(I - 1).PreferredRole
                    .Status = Recs(I - 1).Status
                    .PaidFlag = Recs(I - 1).PaidFlag
                    .Category = Recs(I - 1).Category
                    .AttributeMask = Recs(I - 1).AttributeMask
                    .OkWithSingleFlag = Recs(I - 1).OkWithSingleFlag
                    .TagStr = Recs(I - 1).TagStr
                End With
            Next
            ' Both counts are set together, so the form and the rotation record agree on the
            ' dancer total.
            NumberOfDancers = N
            CurRotationRec.NumDancers = N

            ' Rows are rebuilt from Recs, not from DancerInfoRec. Each record goes to
            ' MeDatasetRecordUpdate with True and code 0, whereas status edits elsewhere pass
            ' False with a change code.
            If ReloadFlag AndAlso GridDataTable IsNot Nothing Then
                GridDataTable.Rows.Clear()
                For Each Rec As DataStructuresX.RotDancerRecord In Recs
                    MeDatasetRecordUpdate(True, Rec, 0)
                Next
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' After statuses were changed in the database in bulk: reread them and refill both grids.
    ''' </summary>
    Private Sub LvAllUpdateGrid()
        LoadData(3)
        ' GridView1 is repainted explicitly after the reload. MeGenerateNextTip calls this after
        ' its bulk UPDATE and again after restoring statuses.
        GridView1.Invalidate()
    End Sub

    ''' <summary>
    ''' Shows the standard grid's optional columns as CurDynamicRec says; the inverse of
    ''' UpdateAfterModifyVisibleColumns.
    ''' </summary>
    Private Sub UpdateDisplayedColumns()
        Try
            With CurDynamicRec
                Dim FieldNames() As String = {FIELDNAME_PAID, FIELDNAME_CATEGORY, FIELDNAME_ATTRIBUTES, FIELDNAME_TAG, FIELDNAME_DANCERID,
                    FIELDNAME_STAR_TIP_A, FIELDNAME_STAR_TIP_B, FIELDNAME_STAR_TIP_C, FIELDNAME_WITH_SINGLE, FIELDNAME_COUPLE_NAME,
                    FIELDNAME_SHORT_NAME, FIELDNAME_FIRST_NAME, FIELDNAME_LAST_NAME, FIELDNAME_PARTNER_ID}
                Dim Flags() As Boolean = {.DisplayPaidFlag, .DisplayCategoryFlag, .DisplayAttributesFlag, .DisplayTagFlag, .DisplayDancerIdFlag,
                    .DisplayStarTipsFlag, .DisplayStarTipsFlag, .DisplayStarTipsFlag, .DisplayOkWithSingleFlag, .DisplayCoupleNameFlag,
                    .DisplayShortNameFlag, .DisplayFirstNameFlag, .DisplayLastNameFlag, False}
                For I As Integer = 0 To FieldNames.Length - 1
                    XtraGridRout1X.XtraGridColumnVisiblePut(GridControl1, FieldNames(I), Flags(I))
                Next
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Switches between the standard grid (DT_NORMAL) and the condensed grid (DT_CONDENSED), keeping
    ''' the selected dancers, and stores the choice with the rotation.
    ''' </summary>
    Private Sub SetDisplay(ByVal DisplayType As Integer)
        Try
            ' Any value other than DT_CONDENSED is treated as DT_NORMAL, so exactly one of the two
            ' grids ends up visible.
            If DisplayType <> DT_CONDENSED Then DisplayType = DT_NORMAL
            ' The selection is read before the grids swap visibility and passed back to
            ' MeRestoreSelection afterwards.
            Dim Selection() As Integer = MeGetSelection()
            GridControl1.Visible = (DisplayType = DT_NORMAL)
            GridControl2.Visible = (DisplayType = DT_CONDENSED)
            panelCondensed.Visible = (DisplayType = DT_CONDENSED)
            MeRestoreSelection(Selection)
            ' The dynamic record is written only when the type actually changes, so repeated calls
            ' with the same type do not touch storage.
            If CurDynamicRec.DisplayType <> DisplayType Then
                CurDynamicRec.DisplayType = DisplayType
                DataStructuresX.DynamicRecWrite(CurDynamicRec, CurRotationRec.RotationId)
            End If
            MenuCheckItem(mnuViewGridStandard, DisplayType = DT_NORMAL)
            MenuCheckItem(mnuViewGridCondensed, DisplayType = DT_CONDENSED)
            UpdateButtons()
            MeResize()
            ' Only the standard grid is scrolled to bring its selected row into view.
            If DisplayType = DT_NORMAL Then XtraGridRout1X.XtraGridSelectedRowMakeVisible(GridControl1)
            SetFocusToGrid()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Focuses and selects only the row of DancerId in the standard grid; twin of
    ''' GridTwoSelectByDancerId.
    ''' </summary>
    Private Sub GridOneSelectByDancerId(ByVal DancerId As Integer)
        Try
            If MeCloseIpFlag Or DancerId <= 0 Then Exit Try
            ' Clearing the selection first makes DancerId the only selected row. The row is then
            ' focused and selected through the focused row.
            XtraGridRout1X.XtraGridSelectNone(GridControl1)
            XtraGridRout1X.XtraGridSetRowFocusByUniqueId(GridControl1, DancerId)
            XtraGridRout1X.XtraGridSelectByFocusedRow(GridControl1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles ready (0) and sitout by request (-5): the focused cell in the condensed grid, the
    ''' selected dancers in the standard grid.
    ''' </summary>
    Private Sub GridOneCycleStatus()
        Try
            ' When the condensed grid is visible, only its focused cell is toggled by
            ' GridTwoCycleStatus, which does not call AFterStatusUpdates.
            If GridControl2.Visible Then
                GridTwoCycleStatus()
                Exit Try
            End If
            Dim NSelected As Integer
            ' GetSelectedIds returns a 1-based array with the count in NSelected. On failure
            ' NSelected is -1, so the loop does not run and the exit after it is taken.
            Dim SelectedIds() As Integer = GetSelectedIds(NSelected)
            For I As Integer = 1 To NSelected
                Dim Rec As DataStructuresX.RotDancerRecord = RotDancerRecRead(22, CurRotationRec.RotationId, SelectedIds(I), 0)
                ' Any status other than ready becomes ready. Ready goes to sitout by request,
                ' sitout by request goes back to ready, and must dance also becomes ready.
                Rec.Status = If(Rec.Status = STATUS_READY, STATUS_SITOUT_BY_REQUEST, STATUS_READY)
                RotDancerRecWrite(Rec)
                ' Each dancer is read fresh from the database, written, then updated in the
                ' dataset. The repaint, counts and AFterStatusUpdates run once, after the loop.
                MeDatasetRecordUpdate(False, Rec, datasetchange_code.STATUS_CHANGED)
            Next
            If NSelected <= 0 Then Exit Try
            GridView1.Invalidate()
            StatusBarUpdateCounts()
            AFterStatusUpdates(SelectedIds, NSelected)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' After the customize dialog, UpdateAfterModifyVisibleColumns reads the column visibility back
    ''' into CurDynamicRec and stores it for this rotation.
    ''' </summary>
    Private Sub MeGridCustomize()
        XtraGridCustomizeX.XtraGridCustomize(GridControl1, MeGridInfo, "Rotation", OutputFolder)
        UpdateAfterModifyVisibleColumns()
    End Sub

    ''' <summary>
    ''' The condensed grid draws each name on its status colour, the partner's name after it when
    ''' asked, and, when grouped by couple, a bracket on the left joining the two cells of a couple
    ''' (TwoTop and TwoBottom, filled by LoadData).
    ''' </summary>
    Private Sub GridView2_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles GridView2.CustomDrawCell
        ' Cells are left to default drawing while LoadData runs and for negative row handles.
        If LoadDataIpFlag Or e.RowHandle < 0 Then Exit Sub
        Try
            ' Grid2DancerId rows are 1-based, so row handle 0 maps to row 1. The column handle is
            ' used unchanged, so handle 0 fails the Col < 1 test. Row handle 2 in column handle 3
            ' reads Grid2DancerId(3, 3).
            Dim Row As Integer = e.RowHandle + 1
            Dim Col As Integer = e.Column.ColumnHandle
            If Row > Grid2NRow Or Col < 1 Or Col > Grid2NCol Then Exit Try
            Dim DancerId As Integer = Grid2DancerId(Row, Col)
            Dim Idx As Integer = DancerIdToDancerIndex(DancerId)
            ' An empty cell, or an id not found in DancerInfoRec, falls back to default drawing.
            If DancerId <= 0 Or Idx <= 0 Then Exit Try

            Dim Back As Color
            With DancerInfoRec(Idx)
                ' Ready dancers flagged as out next get SiColorOutNext. All three sitout kinds
                ' share SiColorSitout, and every other status, absent-and-hidden included, gets
                ' SiColorAbsent.
                Select Case .Status
                    Case STATUS_READY : Back = If(.SitoutByInNOutMFlag, SiColorOutNext, SiColorReady)
                    Case STATUS_MUST_DANCE : Back = SiColorMustDance
                    Case STATUS_SITOUT_BY_PROGRAM, STATUS_SITOUT_BY_REQUEST, STATUS_SITOUT_BY_STARTIP : Back = SiColorSitout
                    Case Else : Back = SiColorAbsent
                End Select
            End With
            Dim SelectedFlag As Boolean = GridView2.IsCellSelected(e.RowHandle, e.Column)
            Dim Text As String = e.DisplayText
            With e.Graphics
                ' A selected cell uses the system highlight whatever the dancer's status.
                .FillRectangle(If(SelectedFlag, SystemBrushes.Highlight, New SolidBrush(Back)), e.Bounds)
                .DrawString(Text, Grid2Font, If(SelectedFlag, Grid2SelectedBrush, Grid2Brush), e.Bounds.X + 4, e.Bounds.Y + 1)
                ' The partner name is drawn only when not grouped by couple. It starts at the
                ' measured width of the name, after two spaces, one pixel lower and in its own
                ' font and brush.
                If Grid2ShowPartnerNamesFlag And Not GroupByCoupleTwoFlag Then
                    Dim Partner As String = RotationPartnerNameFromPartnerId(DancerInfoRec(Idx).DesiredPartnerId, LastThenFirstFlag)
                    If Partner.Length > 0 Then
                        .DrawString("  " & Partner, Grid2PartnerFont, Grid2PartnerBrush, e.Bounds.X + 4 + .MeasureString(Text, Grid2Font).Width, e.Bounds.Y + 2)
                    End If
                End If
                If GroupByCoupleTwoFlag Then
                    ' Wrapping the id in commas makes Contains match whole ids only: ",12," is not
                    ' found inside ",112,".
                    Dim Key As String = "," & DancerId & ","
                    Dim Mid As Integer = e.Bounds.Y + e.Bounds.Height \ 2
                    ' TwoTop draws from the middle of the cell down to its bottom edge, and
                    ' TwoBottom from the top edge down to the middle. Two adjacent cells therefore
                    ' form one bracket.
                    If TwoTop.Contains(Key) Then .DrawLine(Pens.Black, e.Bounds.X + 1, Mid, e.Bounds.X + 1, e.Bounds.Bottom)
                    If TwoBottom.Contains(Key) Then .DrawLine(Pens.Black, e.Bounds.X + 1, e.Bounds.Y, e.Bounds.X + 1, Mid)
                End If
            End With
            ' Handled stops the grid from drawing its default content over this painting.
            e.Handled = True
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Counts of the dancers in DancerInfoRec. Absent-and-hidden dancers (-7) count as not working
    ''' only. NumAny/NumBoy/NumGirl are the roles of the dancers available for the next tip (ready
    ''' or must dance, not out next).
    ''' </summary>
    Private Sub DancerAllCounts(ByRef Total As Integer, ByRef MustDance As Integer, ByRef Ready As Integer, ByRef Sitout As Integer,
                                ByRef Absent As Integer, ByRef NotWorking As Integer, ByRef NumAny As Integer, ByRef NumBoy As Integer, ByRef NumGirl As Integer)
        ' All outputs are zeroed first, so after an exception they hold the counts reached so far.
        Total = 0 : MustDance = 0 : Ready = 0 : Sitout = 0 : Absent = 0 : NotWorking = 0 : NumAny = 0 : NumBoy = 0 : NumGirl = 0
        Try
            ' Every status falls into exactly one case, so Total equals MustDance + Ready + Sitout
            ' + Absent + NotWorking.
            For I As Integer = 1 To NumberOfDancers
                Total += 1
                With DancerInfoRec(I)
                    Select Case .Status
                        Case STATUS_READY : Ready += 1
                        Case STATUS_MUST_DANCE : MustDance += 1
                        Case STATUS_SITOUT_BY_PROGRAM, STATUS_SITOUT_BY_REQUEST, STATUS_SITOUT_BY_STARTIP : Sitout += 1
                        Case STATUS_ABSENT_AND_HIDDEN : NotWorking += 1
                        Case Else : Absent += 1
                    End Select
                    ' Roles are counted only for ready or must-dance dancers not out next, and a
                    ' role other than boy or girl counts as any. With three ready boys, one of
                    ' them out next, and two must-dance girls, NumBoy is 2, NumGirl is 2, Ready is
                    ' 3 and MustDance is 2.
                    If (.Status = STATUS_READY Or .Status = STATUS_MUST_DANCE) And Not .SitoutByInNOutMFlag Then
                        Select Case .Role
                            Case ROLE_BOY : NumBoy += 1
                            Case ROLE_GIRL : NumGirl += 1
                            Case Else : NumAny += 1
                        End Select
                    End If
                End With
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuStandardColumnsAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStandardColumnsAll.Click
        MeStandardColumnsSet(True)
    End Sub

    Private Sub mnuStandardColumnsMinimal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStandardColumnsMinimal.Click
        MeStandardColumnsSet(False)
    End Sub

    ''' <summary>
    ''' Shows every optional column (True) or none of them (False).
    ''' </summary>
    Private Sub MeStandardColumnsSet(ByVal ShowFlag As Boolean)
        With CurDynamicRec
            ' DisplayStarTipsFlag alone governs all three star tip columns.
            .DisplayPaidFlag = ShowFlag : .DisplayCategoryFlag = ShowFlag : .DisplayAttributesFlag = ShowFlag
            .DisplayTagFlag = ShowFlag : .DisplayDancerIdFlag = ShowFlag : .DisplayStarTipsFlag = ShowFlag
            .DisplayOkWithSingleFlag = ShowFlag : .DisplayCoupleNameFlag = ShowFlag : .DisplayShortNameFlag = ShowFlag
            .DisplayFirstNameFlag = ShowFlag : .DisplayLastNameFlag = ShowFlag
        End With
        AfterDisplayChange()
        UpdateAfterStarTipNameChange()
        ' Column widths are best-fitted last, after the display has been updated from the new
        ' flags.
        XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl1)
    End Sub

    Private Sub mnuStandardBestFit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStandardBestFit.Click
        XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl1)
    End Sub

    Private Sub mnuStandardGroupByCouple_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStandardGroupByCouple.Click
        ' The check box's CheckedChanged does the grouping.
        chkNormalGroupByCouple.Checked = Not GroupByCoupleOneFlag
    End Sub

    Private Sub mnuCondensedShowPartnerNames_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCondensedShowPartnerNames.Click
        ' The check box handler does the work: it stores the flag, writes the registry, ticks the
        ' menu item and repaints.
        chkCondensedShowPartner.Checked = Not Grid2ShowPartnerNamesFlag
    End Sub

    Private Sub chkCondensedShowPartner_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkCondensedShowPartner.CheckedChanged
        ' While LoadIpFlag is set, the change is ignored and neither the flag nor the registry is
        ' touched.
        If LoadIpFlag Then Exit Sub
        Grid2ShowPartnerNamesFlag = chkCondensedShowPartner.Checked
        RegistryWriteBoolean(REG_CONDENSED_SHOW_PARTNER_NAMES, Grid2ShowPartnerNamesFlag)
        MenuCheckItem(mnuCondensedShowPartnerNames, Grid2ShowPartnerNamesFlag)
        GridView2.Invalidate()
    End Sub

    Private Sub mnuCondensedPartnerNameFontSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCondensedPartnerNameFontSize.Click
        Dim OkFlag As Boolean
        ' The size is limited to 6 through 24. When OkFlag is False, the font and registry stay as
        ' they were.
        AskIntNewX.AskInt32("Condensed Grid", "Partner name font size", Grid2PartnerNameFontSize, OkFlag, 6, 24, 6, AskIntNewX.Ask2IconIndex.NONE)
        If Not OkFlag Then Exit Sub
        Grid2PartnerFont = New Font(Grid2PartnerNameFontName, Grid2PartnerNameFontSize)
        RegistryWriteInt32(REG_CONDENSED_PARTNER_NAME_FONT_SIZE, Grid2PartnerNameFontSize)
        GridView2.Invalidate()
    End Sub

    Private Sub mnuCondensedPartnerNameColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCondensedPartnerNameColor.Click
        Dim NewColor As Color = Grid2PartnerNameColor
        ColorDialogX.ColorDialog(NewColor, True)
        ' An unchanged colour skips the brush rebuild, the registry write and the repaint.
        If NewColor = Grid2PartnerNameColor Then Exit Sub
        Grid2PartnerNameColor = NewColor
        Grid2PartnerBrush = New SolidBrush(NewColor)
        RegistryWriteColor(REG_CONDENSED_PARTNER_NAME_COLOR, NewColor)
        GridView2.Invalidate()
    End Sub

    ''' <summary>
    ''' Steps the condensed font through CondensedFontSizes, from the size now in use.
    ''' </summary>
    Private Sub cmdCondensedFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCondensedFontMinus.Click, cmdCondensedFontPlus.Click
        Try
            Dim I As Integer = 0
            Do While I < CondensedFontSizes.Length - 1 AndAlso CondensedFontSizes(I) < Grid2FontSize
                I += 1
            Loop
            I += If(sender Is cmdCondensedFontPlus, 1, -1)
            ' Stepping past either end of CondensedFontSizes changes nothing.
            If I < 0 Or I >= CondensedFontSizes.Length Then Exit Try
            XtraGridRout1X.XtraGridFontSizePut(GridControl2, CondensedFontSizes(I))
            ' Grid2FontAfterChange reads the new size back from the grid, stores it and rebuilds
            ' Grid2Font.
            Grid2FontAfterChange()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCondensedColumns_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCondensedColumnsMinus.Click, cmdCondensedColumnsPlus.Click
        ' The bounds are checked before Grid2NCol changes, and the registry is written only after
        ' the reload and best fit.
        Dim NewNCol As Integer = Grid2NCol + If(sender Is cmdCondensedColumnsPlus, 1, -1)
        If NewNCol < CONDENSED_NCOL_MIN Or NewNCol > CONDENSED_NCOL_MAX Then Exit Sub
        Grid2NCol = NewNCol
        LoadData(LoadDataX.LOAD_CODE.COND2)
        XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl2)
        RegistryWriteInt32(REG_CONDENSED_NCOL, Grid2NCol)
    End Sub

End Class
End Namespace
