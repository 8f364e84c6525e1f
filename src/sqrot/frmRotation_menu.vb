' Loads a rotation into the form and keeps its two dancer grids, menus, toolbar, status bar and
' tip label in step with the rotation's data. MeInitRotation reads the rotation, dynamic,
' tip-display and tip records into shared state (CurRotationRec, CurDynamicRec, the SQROTX counts
' and dancer records), clamps the counts, then runs the display update routines in a fixed order.
' LoadData refills the standard grid when asked and always rebuilds the condensed grid from a
' sorted linked order of the dancers. UpdateButtons, MeUpdateDisplayMenu, StatusBarUpdateCounts
' and UpdateTipNumber derive enablement and text from those shared counts, so they only give
' correct results after the records are read. The in-progress flags make UpdateButtons return
' early while other work runs.
Option Strict Off
Option Explicit On

Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches the form to the rotation PassedRotationId. FromLoadFlag distinguishes the first
    ''' load from a later switch; only a switch touches the remote-access state before reading.
    ''' </summary>
    Private Sub MeInitRotation(ByVal PassedRotationId As Integer, ByVal FromLoadFlag As Boolean)

        Dim CoupleNameFlag As Boolean
        Dim iProgress As New clsInProgress

        Try
            ' While InitIpFlag is set, UpdateButtons returns at once, so the call further down at
            ' the UpdateButtons line does nothing and the real refresh comes after the flag is
            ' cleared.
            InitIpFlag = True

            If Not FromLoadFlag Then
                ' On a switch, the current remote-access state is written to the registry before
                ' remote access is turned off for the changeover.
                RegistryX.RegistryWriteBoolean(REG_REMOTE_ACCESS_FLAG, SQROTX.RemoteAccessOnFlag)
                If SQROTX.RemoteAccessOnFlag Then
                    RemoteAccessOnOff(False, False, False)
                End If
            End If

            ' CurRotationRec must be read first: its Description titles the progress form and its
            ' counts and ids feed everything below.
            CurRotationRec = DataStructuresX.RotationRecRead(PassedRotationId, 0)

            ' Progress form with no cancel button and no gauge; it is closed after the Try block,
            ' so it also closes when an exception is caught.
            With iProgress
                .FormCaption = CurRotationRec.Description
                .IpMsgFontSize = 10
                .IpMessage = "Reading rotation..."
                .CancelButtonVisible = False
                .ParentHourglassCursor = True
                .GaugeVisible = False
                .SetCallingForm(Me)
                .BeginForm()
                .ShowFormIcon(True, SQROTX.MasterImageList, 35)
            End With

            Me.Refresh()

            ' The status strip and tip panel stay hidden while the records load and are shown
            ' again once the counts are refreshed.
            StatusStrip1.Visible = False
            panelTip.Visible = False

            'get the DYNAMIC record
            DataStructuresX.DynamicRecRead(CurDynamicRec, PassedRotationId)
            DataStructuresX.TipDisplayRecRead(CurTipDisplayRec, PassedRotationId)

            ' Dancer records are refreshed from the database before the tip data, and before
            ' NumberOfDancers is taken from the rotation record.
            UpdateDancerInfoRecFromDatabase(False)
            SqrotDatabaseX.TipDataReadAll(PassedRotationId, "MeInitRotation")

            SQROTX.NumberOfDancers = CurRotationRec.NumDancers
            SQROTX.NumberOfTips = CurRotationRec.NumTips
            ' Dancers are capped at 600, the same limit UpdateButtons uses to disable adding a new
            ' dancer; the message is shown and loading continues with the clamped value.
            If SQROTX.NumberOfDancers > 600 Then
                MyMsgBox2X.MyMsgBox2NoReturn("NumberOfDancers too large (B): " & SQROTX.NumberOfDancers, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                SQROTX.NumberOfDancers = 600
            End If
            ' The tip count is clamped to the same MAX_NUMBER_OF_TIPS limit that disables tip
            ' generation in UpdateButtons.
            If SQROTX.NumberOfTips > MAX_NUMBER_OF_TIPS Then
                MyMsgBox2X.MyMsgBox2NoReturn("NumberOfTips too large: " & SQROTX.NumberOfTips, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                SQROTX.NumberOfTips = MAX_NUMBER_OF_TIPS
            End If

            ' Fills in a missing couple name for each dancer whose desired partner maps to an
            ' index above zero; a dancer with no partner in this rotation, or one that already has
            ' a couple name, is left as it is.
            Dim dancerid As Integer
            Dim R As Integer
            For R = 1 To SQROTX.NumberOfDancers
                dancerid = SQROTX.DancerInfoRec(R).DesiredPartnerId
                If SQROTX.DancerIdToDancerIndex(dancerid) > 0 Then
                    If SQROTX.DancerInfoRec(R).CoupleName.Length <= 0 Then
                        CoupleNameUpdate(R, CoupleNameFlag)
                    End If
                End If
            Next R

            MeUpdateCaption()
            UpdateDisplayedColumns()
            StatusBarUpdateCounts()
            StatusStrip1.Visible = True
            panelTip.Visible = True
            panelTip.BringToFront()

            ' The history entry added here is paired with the rotation id through ItemData(1)
            ' before the history menu is rebuilt.
            RotationHistory.Add(CurRotationRec.Description, String.Empty, String.Empty)
            RotationHistory.ItemData(1) = CurRotationRec.RotationId.ToString
            MeHistoryMenuUpdate()
            UpdateTipNumber()
            UpdateRotationInfo()

            UpdateButtons()

            'display tip stuff
            UpdateAfterStarTipNameChange()

            ' Column best fit is applied here and again after SetDisplay and the optional couple
            ' grouping, since both can change what the grid shows.
            XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl1)

            XtraGridRout1X.XtraGridSelectByFocusedRow(GridControl1)

            ' Clearing the flag must come before the next UpdateButtons call or that call would
            ' return without updating anything.
            InitIpFlag = False

            UpdateButtons() 'so "remove" button is updated
            If GroupByCoupleOneFlag Then GroupByCoupleName(2, True)

            XtraGridRout1X.XtraGridSelectedRowMakeVisible(GridControl1)
            SetDisplay(CurDynamicRec.DisplayType)
            XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl1)

            ' Remote access is set up again for the new rotation; if it is still on, the current
            ' tip count is sent out at once.
            RemoteAccessInit()
            If SQROTX.RemoteAccessOnFlag Then
                GenNextTipWrapperX.RemoteUpdateTip(Me, CurRotationRec, SQROTX.NumberOfTips)
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

        iProgress.EndForm()
        iProgress = Nothing

    End Sub
    ''' <summary>
    ''' Rebuilds the dancer grids. Bit 1 of OptionMask repopulates the standard grid from the
    ''' database; the condensed grid is rebuilt on every call. LoadDataIpFlag marks the rebuild as
    ''' in progress and is cleared after the Try block, even after a caught exception.
    ''' </summary>
    Public Sub LoadData(ByVal OptionMask As Short)

        LoadDataIpFlag = True

        Dim I As Integer
        Dim Fptr As Integer
        Dim GridName As String
        Dim TempName As String
        Dim dr As DataRow

        Dim FirstName As String
        Dim LastName As String

        Try

            SQROTX.RequestedOutStr = RegistryX.RegistryReadString("RequestedOutStr", "Out ®")

            ' After repopulating, the row for CurRotationRec.SaveDancerId is reselected, and if
            ' nothing ends up selected a row is selected anyway.
            If (OptionMask And 1) <> 0 Then
                XtraGridRout1X.XtraGridPopulateBefore(GridControl1, GridDataTable)
                UpdateDancerInfoRecFromDatabase(True)
                XtraGridRout1X.XtraGridPopulateAfter(GridControl1, GridDataTable)
                GridOneSelectByDancerId(CurRotationRec.SaveDancerId)
                XtraGridRout1X.XtraGridSelectNodeIfNoneSelected(GridControl1)
            End If

            FirstName = String.Empty
            LastName = String.Empty

            ' Builds one sort key per dancer in tempArray(1..NumberOfDancers); index 0 is not
            ' used. In couple mode the key is the couple name plus a space plus the dancer name,
            ' so partners sort next to each other.
            If GroupByCoupleTwoFlag Then
                Dim tempArray(0 To SQROTX.NumberOfDancers) As String
                For I = 1 To SQROTX.NumberOfDancers
                    Dim DesiredPartnerId As Integer = SQROTX.DancerInfoRec(I).DesiredPartnerId
                    ' A dancer with no partner in this rotation, or with an empty couple name,
                    ' gets the shared prefix ZZZ, so all such dancers share the same key prefix.
                    If SQROTX.DancerIdToDancerIndex(DesiredPartnerId) <= 0 Then
                        GridName = "ZZZ"
                    Else
                        GridName = SQROTX.DancerInfoRec(I).CoupleName
                        If GridName.Length <= 0 Then
                            GridName = "ZZZ"
                        End If
                    End If
                    If LastThenFirstFlag Then
                        SqrotDatabaseX.FirstAndLastNameFromDancerId(SQROTX.DancerInfoRec(I).DancerId, FirstName, LastName)
                        ' Trim removes only the outer spaces: a dancer with an empty first name
                        ' gives "Last," and one with both names empty gives ",".
                        TempName = (LastName & ", " & FirstName).Trim
                        tempArray(I) = GridName & " " & TempName
                    Else
                        TempName = SQROTX.DancerInfoRec(I).LongName
                        tempArray(I) = GridName & " " & TempName
                    End If
                Next I
                ' QSSort fills Grid2Fptr and Grid2Bptr instead of reordering tempArray. The loop
                ' below walks Grid2Fptr as a forward list that starts at Grid2Fptr(0).
                QSSORTX.QSSort(tempArray, SQROTX.NumberOfDancers, Grid2Fptr, Grid2Bptr, False)
            Else
                Dim tempArray(0 To SQROTX.NumberOfDancers) As String
                For I = 1 To SQROTX.NumberOfDancers
                    If LastThenFirstFlag Then
                        SqrotDatabaseX.FirstAndLastNameFromDancerId(SQROTX.DancerInfoRec(I).DancerId, FirstName, LastName)
                        tempArray(I) = (LastName & ", " & FirstName).Trim
                    Else
                        tempArray(I) = SQROTX.DancerInfoRec(I).LongName
                    End If
                Next I
                QSSORTX.QSSort(tempArray, SQROTX.NumberOfDancers, Grid2Fptr, Grid2Bptr, False)
            End If

            ' Grid2 layout is one hidden key column followed by Grid2NCol name columns with no
            ' headers.
            Grid2Info = New clsGridDataInformation

            With Grid2Info
                .ColumnAdd(FIELDNAME_DANCERID, 0, -1, String.Empty, 129, "") 'hidden

                For I = 1 To Grid2NCol
                    .ColumnAdd(GRID2_COLUMN_PREFIX & CStr(I), 200, -1, String.Empty, 2, "")
                Next I
            End With

            'setup flags
            XtraGridRout1X.XtraGridInitGridView(GridControl2, "", 513, 260)
            Grid2DataTable = XtraGridRout1X.XtraGridCreateFromGridInfo(GridControl2, Grid2Info, SQROTX.GifImageList, FIELDNAME_DANCERID)
            XtraGridRout1X.XtraGridColumnHeadersVisiblePut(GridControl2, False)
            XtraGridRout1X.XtraGridInitSingleCellInit(GridControl2, 1)
            XtraGridRout1X.XtraGridFontSizePut(GridControl2, Grid2FontSize)
            XtraGridRout1X.XtraGridGroupPanelVisiblePut(GridControl2, False)

            ' Ceiling division gives enough rows for every dancer; for example, 17 dancers in 3
            ' columns gives (17 + 2) \ 3 = 6 rows.
            Grid2NRow = (SQROTX.NumberOfDancers + Grid2NCol - 1) \ Grid2NCol
            ' Grid2DancerId maps a cell (Row, Col) to the dancer shown there. Row 0 and column 0
            ' are not used.
            ReDim Grid2DancerId(0 To Grid2NRow, 0 To Grid2NCol)

            XtraGridRout1X.XtraGridPopulateBefore(GridControl2, Grid2DataTable)

            ' Empty rows are created first. The hidden key column holds the row number, which lets
            ' CellPutByUniqueId_String address a row by Row below.
            For Fptr = 1 To Grid2NRow
                dr = Grid2DataTable.NewRow
                dr.Item(FIELDNAME_DANCERID) = Fptr
                For I = 1 To Grid2NCol
                    dr.Item(GRID2_COLUMN_PREFIX & CStr(I)) = String.Empty
                Next I
                Grid2DataTable.Rows.Add(dr)
            Next Fptr

            ' TwoTop and TwoBottom collect comma-separated dancer ids. Each time two dancers next
            ' to each other in sorted order share a couple name, the earlier id goes into TwoTop
            ' and the later one into TwoBottom.
            TwoTop = String.Empty
            TwoBottom = String.Empty
            Dim LastName1 As String = "<none>"
            Dim LastDancerId As Integer = -1
            Dim CurFptr As Integer = Grid2Fptr(0)
            Dim Row As Integer = 0
            Dim Col As Integer = 1

            ' Cells fill down each column before moving right. With 6 rows, the 7th placed dancer
            ' goes to row 1 of column 2.
            For I = 1 To SQROTX.NumberOfDancers
                Dim DancerId As Integer
                Dim LongName As String
                Dim CoupleName As String
                With SQROTX.DancerInfoRec(CurFptr)
                    DancerId = .DancerId
                    LongName = .LongName
                    CoupleName = .CoupleName

                    Dim Status As Integer = SqrotDatabaseX.DancerGetStatus(CurRotationRec.RotationId, DancerId)

                    'allow user to edit guest dancer info! December 27, 2006
                    If Status = -7 Then GoTo Loop1End
                    Row = Row + 1
                    If Row > Grid2NRow Then
                        Col = Col + 1
                        Row = 1
                    End If
                    Grid2DancerId(Row, Col) = DancerId
                    If GroupByCoupleTwoFlag Then 'new code 12/03/2004
                        If CoupleName.Length > 0 Then
                            If CoupleName = LastName1 Then
                                TwoTop = TwoTop & "," & LastDancerId
                                TwoBottom = TwoBottom & "," & DancerId
                            End If
                        End If
                    End If
                    clsDataTable.CellPutByUniqueId_String(Grid2DataTable, Row, GRID2_COLUMN_PREFIX & CStr(Col), LongName, 0)
                End With

' The pointer advance must stay after the label; otherwise a skipped dancer would stop the walk
' from reaching the next dancer in sorted order.
Loop1End:
                CurFptr = Grid2Fptr(CurFptr)
                LastName1 = CoupleName
                LastDancerId = DancerId
            Next I

            ' The closing comma means every id in the lists has a comma on both sides, for example
            ' ",12,40,". With no matches each list is just ",".
            TwoTop &= ","
            TwoBottom &= ","

            XtraGridRout1X.XtraGridPopulateAfter(GridControl2, Grid2DataTable)
            XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl2)

            ' Reselects the saved dancer in the condensed grid after it is rebuilt.
            GridTwoSelectByDancerId(CurRotationRec.SaveDancerId)


        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

        LoadDataIpFlag = False

    End Sub

    ''' <summary>
    ''' Recomputes visibility and enablement of menus and toolbar buttons from the dancer and tip
    ''' counts, the slave mode and the current selection.
    ''' </summary>
    Private Sub UpdateButtons()

        Dim OkFlag As Boolean
        Dim NumDancers As Integer
        Dim RotDancerRec As DataStructuresX.RotDancerRecord

        ' DoingFlag is Static, so it blocks a nested call that starts while this one is still
        ' running. The Try catches exceptions, so the window unlock and the reset of DoingFlag at
        ' the end still run after a failure.
        Static DoingFlag As Boolean = False

        Dim ButtonEnable As Boolean

        Dim SelectedCount As Integer

        If ThisFormFtt Then Exit Sub
        If MeCloseIpFlag Then Exit Sub
        If RemoveIpFlag Then Exit Sub
        If AddIpFlag Then Exit Sub
        If InitIpFlag Then Exit Sub

        If DoingFlag Then Exit Sub
        DoingFlag = True
        WindowLockRout.WindowLock(ToolbarTop.Handle)

        Try

            GridOneVisibleFlag = GridControl1.Visible
            chkNormalGroupByCouple.Visible = GridOneVisibleFlag
            chkNormalHideAbsentDancers.Visible = GridOneVisibleFlag

            chkCondensedGroupByCouple.Visible = Not GridOneVisibleFlag

            chkCondensedShowPartner.Visible = Not GroupByCoupleTwoFlag And Not GridOneVisibleFlag

            If GridOneVisibleFlag Then
                XtraGridGroupButtons.XtraGridGroupButtonsResize(GridControl1, cmdGridExpandAll, cmdGridCollapseAll, ToolTip1)
            Else
                cmdGridExpandAll.Visible = False
                cmdGridCollapseAll.Visible = False
            End If

            NumDancers = CurRotationRec.NumDancers

            ' Tip actions need at least eight dancers and are off in slave mode. New tips also
            ' need room below MAX_NUMBER_OF_TIPS, while acting on existing tips needs at least one
            ' tip.
            Dim TipEnable1 As Boolean = NumDancers >= 8 And SQROTX.NumberOfTips < MAX_NUMBER_OF_TIPS And Not SlaveX.SlaveModeFlag
            Dim TipEnable2 As Boolean = NumDancers >= 8 And SQROTX.NumberOfTips > 0 And Not SlaveX.SlaveModeFlag

            mnuTipGenerate.Enabled = TipEnable1
            mnuTipCurrent.Enabled = TipEnable2
            mnuPopupTipCurrent.Enabled = TipEnable2

            ' Button BB(4) is shown only in slave mode, and it uses the same dancer and tip test
            ' without the slave exclusion.
            ToolbarRoutX.TbButtonSetVisible(ToolbarTop, BB(4), SlaveX.SlaveModeFlag)
            If SlaveX.SlaveModeFlag Then
                ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(4), NumDancers >= 8 And SQROTX.NumberOfTips > 0)
            End If

            mnuTipDelete.Enabled = TipEnable2
            mnuTipDeleteSquareFromTip.Enabled = TipEnable2
            mnuAddASquareToATip.Enabled = TipEnable2

            ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(1), TipEnable1) 'tip generate with options
            mnuGenerateStarTipA.Enabled = TipEnable1
            mnuGenerateStarTipB.Enabled = TipEnable1
            mnuGenerateStarTipC.Enabled = TipEnable1
            mnuGenerateNTips.Enabled = TipEnable1

            ' Adding a dancer is blocked at the 600 dancer cap that MeInitRotation enforces.
            ButtonEnable = SQROTX.NumberOfDancers < 600
            ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(0), ButtonEnable)
            mnuEditNew.Enabled = ButtonEnable 'new dancer

            'these make sure only if there are dancers.

            ButtonEnable = SQROTX.NumberOfDancers > 0
            mnuStatusTop.Enabled = ButtonEnable
            mnuStatisticsTop.Enabled = ButtonEnable
            mnuToolsTop.Enabled = ButtonEnable
            mnuRemove.Enabled = ButtonEnable 'remove a dancer
            mnuAllAbsent.Enabled = ButtonEnable 'all absent
            mnuAllReady.Enabled = ButtonEnable 'all ready

            mnuAllNotPaid.Enabled = ButtonEnable

            mnuReady.Enabled = ButtonEnable
            mnuSitout.Enabled = ButtonEnable

            mnuAbsent.Enabled = ButtonEnable
            mnuMustDance.Enabled = ButtonEnable

            mnuEditBoy.Enabled = ButtonEnable 'boy
            mnuEditGirl.Enabled = ButtonEnable 'girl
            mnuEditAny.Enabled = ButtonEnable 'any
            mnuEditNormal.Enabled = ButtonEnable 'normal
            mnuEditStudent.Enabled = ButtonEnable 'student
            mnuEditAngel.Enabled = ButtonEnable 'angel

            mnuEditPaidNo.Enabled = ButtonEnable
            mnuEditPaidYes.Enabled = ButtonEnable

            mnuEditOkWithSingle.Enabled = ButtonEnable
            mnuEditNotOkWithSingle.Enabled = ButtonEnable

            mnuToolsSplitAll.Enabled = ButtonEnable 'Split all
            mnuToolsJoinAll.Enabled = ButtonEnable 'join all
            mnuRemoveAlwaysAbsentDancers.Enabled = ButtonEnable
            mnuToolsOptimizeNames.Enabled = ButtonEnable
            mnuToolsUnOptimizeNames.Enabled = ButtonEnable

            ButtonEnable = SQROTX.NumberOfTips >= 1
            mnuTipUndoLast.Enabled = ButtonEnable
            mnuPopupTipUndoLast.Enabled = ButtonEnable
            ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(3), ButtonEnable)

            mnuTipUndoAll.Enabled = ButtonEnable

            ' The selection count comes from whichever grid is visible, and the selection-based
            ' buttons below depend on it.
            If GridControl2.Visible Then
                SelectedCount = XtraGridRout1X.XtraGridSelectedCount(GridControl2)
            Else
                SelectedCount = XtraGridRout1X.XtraGridSelectedCount(GridControl1)
            End If

            ' This assignment replaces the earlier setting of mnuAllNotPaid, which also requires
            ' the paid column to be displayed. Moving it above the first assignment would change
            ' the result.
            ButtonEnable = CurDynamicRec.DisplayPaidFlag And SQROTX.NumberOfDancers > 0
            mnuAllNotPaid.Enabled = ButtonEnable

            ButtonEnable = (SelectedCount = 1)
            ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(12), ButtonEnable)
            mnuEditDancerInThisRotation.Enabled = ButtonEnable

            mnuEditDancerInDancerDatabase.Enabled = ButtonEnable

            ButtonEnable = (SelectedCount >= 1)
            ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(5), ButtonEnable) 'clipboard
            ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(7), ButtonEnable) 'clipboard
            ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(6), ButtonEnable) '2 printing

            ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(8), ButtonEnable) '2 printing
            mnuToolsPrintBarcode.Enabled = ButtonEnable

            ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(11), ButtonEnable) 'information
            mnuEditDancerInfo.Enabled = ButtonEnable

            'partner

            OkFlag = (SelectedCount = 1)
            ' With exactly one selection, clearing partners is allowed only if that dancer's
            ' rotation record has PartnerId above zero. With more than one selected it is always
            ' allowed.
            If OkFlag Then
                Dim SelectedIds() As Integer
                Dim SelectedCount2 As Integer
                SelectedIds = GetSelectedIds(SelectedCount2)
                If SelectedCount2 <= 0 Then
                    OkFlag = False
                Else
                    RotDancerRec = DataStructuresX.RotDancerRecRead(2, CurRotationRec.RotationId, SelectedIds(1), 1)
                    OkFlag = (RotDancerRec.PartnerId > 0)
                End If
            End If
            ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(9), OkFlag Or SelectedCount > 1) 'clear partners
            ToolbarRoutX.TbButtonEnable(ToolbarTop, BB(10), (SelectedCount = 1) Or (SelectedCount = 2)) 'swap

            ButtonEnable = (SQROTX.NumberOfTips >= 1) And (SelectedCount = 1)
            mnuStatisticsByDancer.Enabled = ButtonEnable

            'condensed or full
            If GridOneVisibleFlag Then
                ' The two style values swap between the standard and condensed buttons, so their
                ' appearance follows whichever grid is visible.
                ToolbarRoutX.TbButtonStyle(ToolbarTop, BB(14), CAPTION_STANDARD, 64)
                ToolbarRoutX.TbButtonStyle(ToolbarTop, BB(15), CAPTION_CONDENSED, 128)
            Else
                ToolbarRoutX.TbButtonStyle(ToolbarTop, BB(14), CAPTION_STANDARD, 128)
                ToolbarRoutX.TbButtonStyle(ToolbarTop, BB(15), CAPTION_CONDENSED, 64)
            End If

            MeUpdateDisplayMenu()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

        WindowLockRout.WindowUnlock()

        DoingFlag = False

    End Sub

    ''' <summary>
    ''' DisplayType 1 enables the standard-grid menu items and 2 enables the condensed ones; any
    ''' other value disables both groups.
    ''' </summary>
    Private Sub MeUpdateDisplayMenu()

        Try

            Dim TipEnable As Boolean
            TipEnable = (CurDynamicRec.DisplayType = 1)
            mnuStandardColumnsAll.Enabled = TipEnable
            mnuStandardColumnsDefault.Enabled = TipEnable
            mnuStandardColumnsMinimal.Enabled = TipEnable

            mnuStandardSelectFields.Enabled = TipEnable
            mnuStandardBestFit.Enabled = TipEnable
            mnuStandardCustomize.Enabled = TipEnable
            mnuStandardFontSize.Enabled = TipEnable
            mnuStandardGroupByCouple.Enabled = TipEnable

            TipEnable = (CurDynamicRec.DisplayType = 2)

            mnuCondensedFontSize.Enabled = TipEnable
            mnuCondensedNumberOfColumns.Enabled = TipEnable
            mnuCondensedShowPartnerNames.Enabled = TipEnable
            mnuCondensedPartnerNameFontSize.Enabled = TipEnable
            mnuCondensedPartnerNameColor.Enabled = TipEnable
            mnuCondensedStyleMinimal.Enabled = TipEnable

            Me.MainMenu1.Invalidate()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the dancer counts to the status strip. StatusBarType 1 shows single dancers plus a
    ''' Next Tip breakdown; any other value shows couples.
    ''' </summary>
    Private Sub StatusBarUpdateCounts()

        Dim AbsentCount As Integer
        Dim MustDanceCount As Integer
        Dim NotWorkingCount As Integer
        Dim SitoutCount As Integer
        Dim ReadyCount As Integer
        Dim NumBoy As Integer
        Dim NumGirl As Integer

        Dim NumDancersTwo As Single
        Dim AbsentTwo As Single
        Dim MustDanceTwo As Single
        Dim SitoutTwo As Single
        Dim ReadyTwo As Single
        Dim NumAny As Integer

        Dim TotalLocal As Integer

        Dim NextTipString As String = String.Empty

        Dim PrefixLength As Integer
        Dim CoupleWord As String
        ' While the form is closing, the counts are not recomputed and the upload timer is not
        ' started.
        If MeCloseIpFlag Then GoTo StatusBarUpdateCountsExit
        Try
            DancerAllCounts(TotalLocal, MustDanceCount, ReadyCount, SitoutCount,
                            AbsentCount, NotWorkingCount, NumAny, NumBoy, NumGirl)

            ' Dancers counted as not working are left out of the total.
            NumDancersTwo = TotalLocal - NotWorkingCount
            AbsentTwo = AbsentCount
            MustDanceTwo = MustDanceCount
            ReadyTwo = ReadyCount
            SitoutTwo = SitoutCount

            If CurDynamicRec.StatusBarType = 1 Then
                If NumDancersTwo = 1 Then
                    CoupleWord = "dancer"
                Else
                    CoupleWord = "dancers"
                End If

                NextTipString = "   --   "
                PrefixLength = NextTipString.Length

                ' A separator is added only when the string is already longer than its prefix, so
                ' the first item follows the dashes directly. If no Any, Boy or Girl counts exist,
                ' the string is cleared and the panel shows just Next Tip.
                If NumAny > 0 Then
                    If NextTipString.Length > PrefixLength Then
                        NextTipString = NextTipString & ",   "
                    End If
                    NextTipString = NextTipString & CStr(NumAny) & " Any"
                End If
                If NumBoy > 0 Then
                    If NextTipString.Length > PrefixLength Then
                        NextTipString = NextTipString & ",   "
                    End If
                    NextTipString = NextTipString & PluralX.Plural(NumBoy, "Boy", 1)
                End If
                If NumGirl > 0 Then
                    If NextTipString.Length > PrefixLength Then
                        NextTipString = NextTipString & ",   "
                    End If
                    NextTipString = NextTipString & PluralX.Plural(NumGirl, "Girl", 1)
                End If
                If NextTipString.Length <= PrefixLength Then
                    NextTipString = String.Empty
                End If
            Else
                ' In couple mode every count is halved as a Single, so odd counts show a half; for
                ' example, 9 dancers shows as 4.5 couples, which takes the plural word.
                NumDancersTwo *= 0.5F
                AbsentTwo *= 0.5F
                MustDanceTwo *= 0.5F
                ReadyTwo *= 0.5F
                SitoutTwo *= 0.5F

                If NumDancersTwo = 1 Then
                    CoupleWord = "couple"
                Else
                    CoupleWord = "couples"
                End If
            End If

            ' The Next Tip item is shown only in single-dancer mode.
            StatusStripRout.StatusStripItemVisible(StatusStrip1, SB_NEXT_TIP, CurDynamicRec.StatusBarType = 1)

            StatusStripRout.StatusStripItemText(StatusStrip1, SB_TOTAL, " " & NumDancersTwo & " " & CoupleWord & " ")
            StatusStripRout.StatusStripItemText(StatusStrip1, SB_READY, " " & ReadyTwo & " ready")
            StatusStripRout.StatusStripItemText(StatusStrip1, SB_MUST_DANCE, " " & MustDanceTwo & " must dance ")
            StatusStripRout.StatusStripItemText(StatusStrip1, SB_SITOUT, " " & SitoutTwo & " sitout ")
            StatusStripRout.StatusStripItemText(StatusStrip1, SB_ABSENT, " " & AbsentTwo & " absent ")
            StatusStripRout.StatusStripItemText(StatusStrip1, SB_NEXT_TIP, " " & "Next Tip" & NextTipString & " ")

            mnuStatusBarSingles.Checked = CurDynamicRec.StatusBarType = 1
            mnuStatusBarCouples.Checked = CurDynamicRec.StatusBarType = 2

            ' Each refresh of the counts starts the remote-access upload timer.
            TimerRemoteAccessUpload.Start()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

StatusBarUpdateCountsExit:

    End Sub

    ''' <summary>
    ''' Shows the next tip number and places the tip panel at the right edge. The number is
    ''' TipOffset + NumberOfTips + 1; for example, offset 10 with 4 tips shows "Next Tip is # 15".
    ''' </summary>
    Private Sub UpdateTipNumber()
        Try
            lblTip.Text = " Next Tip is # " & CurRotationRec.TipOffset + SQROTX.NumberOfTips + 1 & " "
            With panelTip
                .Left = MeScaleWidth - lblTip.Width - 8
                .Width = lblTip.Width
                .Height = lblTip.Height + 4
                ' The panel is disabled once the tip count reaches MAX_NUMBER_OF_TIPS.
                Dim TipEnable As Boolean = SQROTX.NumberOfTips < MAX_NUMBER_OF_TIPS
                .Visible = True
                .Enabled = TipEnable
                .BringToFront()
            End With
            CenterRout.LabelMove(lblTip, 0, 0, -1)
            ' After MeResize, PanelTipPosition applies the same right-edge formula again, 8 pixels
            ' in from MeScaleWidth.
            MeResize()
            PanelTipPosition()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the tip panel right-aligned and in front of the other controls; it is used by
    ''' UpdateTipNumber after a resize.
    ''' </summary>
    Private Sub PanelTipPosition()
        Try
            Dim targetPosition As Integer
            targetPosition = MeScaleWidth - lblTip.Width - 8
            panelTip.Left = targetPosition
            panelTip.BringToFront()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the condensed grid; SetDisplay is also what MeInitRotation uses to apply the
    ''' saved display type.
    ''' </summary>
    Private Sub mnuViewGridCondensed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewGridCondensed.Click
        SetDisplay(DT_CONDENSED)
    End Sub

    ''' <summary>
    ''' Switches back to the standard grid through the same SetDisplay path.
    ''' </summary>
    Private Sub mnuViewGridStandard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewGridStandard.Click
        SetDisplay(DT_NORMAL)
    End Sub

End Class
End Namespace
