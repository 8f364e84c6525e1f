' Form logic for a dance rotation: generating the next tip (with a separate path for star tips),
' driving the condensed second grid, editing couple names and star-tip flags, and applying
' preference and display changes. Star-tip generation writes statuses straight to RotDancerTable
' and snapshots prior statuses in the next TipDataRec slot so that a cancel can restore them. It
' then hands off to GenNextTipWrapperX and saves the rotation. The condensed grid maps 1-based row
' and column positions to dancers through Grid2DancerId, so focus, selection and status cycling
' all go through that table. Selected ids come from GetSelectedIds, which reads whichever grid is
' visible, and feed the single-dancer and bulk star-tip operations.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.Data.Filtering.Helpers

Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu entry for generating the next tip; MeUpdateHotKey sets the shortcut text it displays.
    ''' </summary>
    Public WithEvents mnuTipGenerate As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Generates the next tip of the given type. For the three star-tip types it first narrows the
    ''' ready pool: every dancer in this rotation whose status is 0 or -4 and whose flag for that
    ''' star tip is FALSE is moved to -6. The user is then shown how many 0/-4 dancers remain, and
    ''' Cancel puts each dancer back to the status saved beforehand. Other tip types go straight to
    ''' generation.
    ''' </summary>
    Private Sub MeGenerateNextTip(ByVal TipType As Integer)
        ' Slave mode refuses the action before the busy guard is touched, so Busy keeps its value.
        If (SlaveX.SlaveModeFlag = True) Then
            SlaveFunctionNotAllowed()
            Exit Sub
        End If

        ' Static, so it persists across calls: a request arriving while another is still running
        ' is dropped, not queued. Busy is cleared after the Try block on every path that reaches
        ' it, including Exit Try and caught exceptions.
        Static Busy As Boolean = False

        If (Busy = True) Then
            Exit Sub
        End If

        Busy = True

        Try

            Select Case (TipType)
                Case GenNextTipWrapperX.TIPTYPE.STAR_TIP_A,
                     GenNextTipWrapperX.TIPTYPE.STAR_TIP_B,
                     GenNextTipWrapperX.TIPTYPE.STAR_TIP_C

                    Dim Status As Integer
                    Dim DancesStarTipTypeStr As String

                    DancesStarTipTypeStr = String.Empty

                    Dim TipStr As String = String.Empty

                    ' Each star tip maps to its own Boolean column in RotDancerTable and to its
                    ' caption text from the current rotation record.
                    Select Case (TipType)
                        Case GenNextTipWrapperX.TIPTYPE.STAR_TIP_A : DancesStarTipTypeStr = "DancesStarTipA" : TipStr = CurRotationRec.StarTipAText
                        Case GenNextTipWrapperX.TIPTYPE.STAR_TIP_B : DancesStarTipTypeStr = "DancesStarTipB" : TipStr = CurRotationRec.StarTipBText
                        Case GenNextTipWrapperX.TIPTYPE.STAR_TIP_C : DancesStarTipTypeStr = "DancesStarTipC" : TipStr = CurRotationRec.StarTipCText
                    End Select

                    ' The snapshot goes into the slot for the tip about to be created
                    ' (NumberOfTips + 1). The cancel branch reads PriorStatus from that same slot,
                    ' so this must run before the UPDATE.
                    GenNextTipWrapperX.SavePriorStatusForTip(SQROTX.NumberOfTips + 1)

                    Dim SqlCmdStr As String
                    ' Only rows already at 0 or -4 are touched; dancers at any other status keep
                    ' it. Values are concatenated directly into the SQL text.
                    SqlCmdStr = "UPDATE RotDancerTable SET Status = " & (-6) & " WHERE RotationId = " & CurRotationRec.RotationId & " AND (" & DancesStarTipTypeStr & " = FALSE) AND ((Status = " & 0 & ") OR (Status = " & (-4) & "))"
                    DatabaseRout2X.SqlExecute(RotationDatabase, SqlCmdStr, 0)

                    ' Refreshes before the prompt so the grid shows which dancers were excluded.
                    LvAllUpdateGrid()

                    Dim DancerCount As Integer

                    ' Counts the dancers still at status 0 or -4 after the exclusion, which are
                    ' the ones left for this tip.
                    DancerCount = DatabaseRout2X.DbTableRecordCount(RotationDatabase, "RotDancerTable", "RotDancerId", " WHERE RotationId = " & CurRotationRec.RotationId & " AND ((Status = " & 0 & ") OR (Status = " & (-4) & "))")

                    Dim Msg2 As String = "Only '" & TipStr & "' dancers" & vbCrLf & "are now ready or must dance." & vbCrLf & vbCrLf & PluralX.Plural(DancerCount, "dancer", 529) & "available for this tip"

                    Dim ButtonCaption(2) As String
                    ButtonCaption(1) = "Generate  '" & TipStr & "'  Tip"
                    ButtonCaption(2) = "Cancel  -  Restore Status for All"
                    ' Defaults to the Generate choice; any value other than 1 after the dialog is
                    ' handled as Cancel.
                    Dim Selection As Integer = 1
                    ButtonBoxWithIcon(SQROTX.MasterImageList, 5, "Generate  '" & TipStr & "'  Tip", Msg2, 2, ButtonCaption, Selection, 848, 0)

                    Select Case (Selection)
                        Case 1 'Generate  (TipStr)  Tip

                        Case Else 'Cancel  -  Restore Status for All

                            ' PriorStatus is indexed by dataset position 1..NumberOfDancers,
                            ' matching DancerInfoRec, and each dancer is written back through
                            ' MeUpdateStatusByDancerId.
                            With SQROTX.TipDataRec(SQROTX.NumberOfTips + 1)
                                For DatasetId As Integer = 1 To SQROTX.NumberOfDancers
                                    MeUpdateStatusByDancerId(SQROTX.DancerInfoRec(DatasetId).DancerId, .PriorStatus(DatasetId))
                                Next DatasetId
                            End With

                            LvAllUpdateGrid()

                            ' Leaves the Try without generating or saving; execution resumes at
                            ' Busy = False.
                            Exit Try
                    End Select
            End Select

            ' Pending dancer edits are pushed to the remote side before the tip is built.
            If (SQROTX.RemoteAccessOnFlag = True) AndAlso (DancerTableEditedFlag = True) Then
                RemoteUpdateDancers("MeGenerateNextTip", True, True)
            End If

            Dim TipCreatedFlag As Boolean

            ' TipCreatedFlag reports whether a tip was actually produced. The grid is refreshed
            ' only in that case, but the rotation is saved either way.
            GenNextTipWrapperX.GenerateTipOne(Me, CurRotationRec, TipCreatedFlag, TipType, 0)
            If (TipCreatedFlag = True) Then
                LvAllUpdateGrid()
            End If

            MeRotationSave()

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

        Busy = False

    End Sub

    ''' <summary>
    ''' Opens the global preferences, then refreshes the display-dependent parts and the scanner
    ''' popup.
    ''' </summary>
    Private Sub MePreferencesGlobal()

        SQROTX.ShowPreferencesGlobal(0, True)

        AfterDisplayChange()

        RefreshScannerPopup()

    End Sub

    ''' <summary>
    ''' Runs after global preferences change. The hot key display is always refreshed. When the
    ''' couple delimiter changed, stored couple names are rebuilt first, then dancer info and the
    ''' grids are reloaded from the database, in that order.
    ''' </summary>
    Public Sub AfterPreferencesGlobal(ByVal CoupleDelimiterChangedFlag As Boolean)

        Try

            MeUpdateHotKey()

            If (CoupleDelimiterChangedFlag = True) Then

                GlobalUpdateCoupleNames()

                UpdateDancerInfoRecFromDatabase(False)

                LoadData(LoadDataX.LOAD_CODE.DONT_KNOW)

            End If

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub

    Private Sub MeUpdateHotKey()

        Try

            Dim HotKeyStr As String
            Dim TipText As String

            If (DynamicHotKeyEnabledFlag = True) Then
                ' Maps the hot key value to a letter counting from A: a value of 1 gives Ctrl+A
                ' and 14 gives Ctrl+N.
                HotKeyStr = "Ctrl+" & Chr(Asc("A") + HotKeyValNextTip - 1)
                TipText = "Generate next tip  (" & HotKeyStr & ")"
            Else
                HotKeyStr = String.Empty
                TipText = "Generate next tip"
            End If

            mnuTipGenerate.ShortcutKeyDisplayString = HotKeyStr
            ' The toolbar tooltip for BB(1) and the menu shortcut text are kept in step; when
            ' dynamic hot keys are off, both drop the shortcut.
            ToolbarRoutX.TbButtonSetTooltip(ToolbarTop, BB(1), TipText)

            UpdateMenus()

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Double-click cycles the selected dancers only when XtraGridDoubleClickOkay accepts the
    ''' click.
    ''' </summary>
    Private Sub GridView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView2.DoubleClick

        Try
            If (XtraGridDoubleClickOkay(GridControl2) = True) Then
                CycleSelected()
            End If

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Right-click opens the popup at the mouse position, gated by the same check as double-click.
    ''' </summary>
    Private Sub GridView2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridView2.MouseUp

        If (e.Button = Windows.Forms.MouseButtons.Right) Then
            Try
                If (XtraGridDoubleClickOkay(GridControl2) = True) Then
                    PopupShow(GridControl2, e.Location)
                End If
            Catch Ex As Exception
                ExceptionRout.ExceptionMessage(Ex, "")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Toggles the focused condensed-grid dancer between status 0 and -5; any non-zero status, not
    ''' only -5, goes back to 0. The change is written to the database and mirrored into the
    ''' dataset, then the grid is repainted and the status bar counts are refreshed.
    ''' </summary>
    Private Sub GridTwoCycleStatus()

        Try

            Dim DancerId As Integer = GridTwoFocusedDancerId()
            ' A non-positive id means no dancer is focused, and nothing is changed.
            If (DancerId <= 0) Then Exit Sub

            Dim RotDancerRec As DataStructuresX.RotDancerRecord = RotDancerRecRead(22, CurRotationRec.RotationId, DancerId, 0)

            Dim Status As Integer
            Status = RotDancerRec.Status
            If (Status = 0) Then
                RotDancerRec.Status = -5
            Else
                RotDancerRec.Status = 0
            End If

            RotDancerRecWrite(RotDancerRec)

            MeDatasetRecordUpdate(False, RotDancerRec, datasetchange_code.STATUS_CHANGED)

            GridView2.Invalidate()

            StatusBarUpdateCounts()

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the dancer in the focused condensed-grid cell. It returns -1 while the form is
    ''' closing, when the focus position is negative, or on an exception.
    ''' </summary>
    Private Function GridTwoFocusedDancerId() As Integer

        Try

            Dim RowIndex As Integer
            Dim ColIndex As Integer
            Dim ColView As DevExpress.XtraGrid.Views.Base.ColumnView

            If (MeCloseIpFlag = True) Then
                GridTwoFocusedDancerId = -1
                Exit Function
            End If

            ColView = GridControl2.MainView
            ' Row handles are 0-based while Grid2DancerId rows start at 1, so the handle is
            ' shifted by one; the column handle is used as is.
            RowIndex = ColView.FocusedRowHandle + 1
            ColIndex = ColView.FocusedColumn.ColumnHandle
            ColView = Nothing

            If (RowIndex < 0) Or (ColIndex < 0) Then
                GridTwoFocusedDancerId = -1
                Exit Function
            End If

            GridTwoFocusedDancerId = Grid2DancerId(RowIndex, ColIndex)

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
            GridTwoFocusedDancerId = -1
        End Try

    End Function

    ''' <summary>
    ''' Returns a 1-based array of selected dancer ids and sets the count through the ByRef
    ''' parameter: 0 when nothing is selected and -1 if an exception occurred. The condensed grid is
    ''' the source when it is shown; otherwise the standard grid is used.
    ''' </summary>
    Private Function GetSelectedIds(ByRef NArraySelectedUniqueId As Integer) As Integer()

        NArraySelectedUniqueId = 0

        Dim ArraySelectedUniqueId(1) As Integer

        Try

            Dim I As Integer
            Dim J As Integer

            If (GridControl2.Visible = True) Then
                If (XtraGridNothingIsSelected(GridControl2) = True) Then
                    Exit Try
                End If

                ArraySelectedUniqueId = GridTwoGetSelectedArrayUniqueId(GridControl2)
                NArraySelectedUniqueId = UBound(ArraySelectedUniqueId)

                ' A single entry of 0 means the selection holds no dancer, so the count is reset.
                If (NArraySelectedUniqueId = 1) Then
                    If (ArraySelectedUniqueId(1) = 0) Then
                        NArraySelectedUniqueId = 0
                    End If
                End If

                ' Compacts the array in place, keeping only positive ids in their original order.
                ' For example, entries 5, 0, 7 become 5, 7 with a count of 2; slots after the new
                ' count keep stale values.
                I = 0
                For J = 1 To NArraySelectedUniqueId
                    If (ArraySelectedUniqueId(J) > 0) Then
                        I += 1
                        If (J <> I) Then
                            ArraySelectedUniqueId(I) = ArraySelectedUniqueId(J)
                        End If
                    End If
                Next J
                NArraySelectedUniqueId = I

            Else
                If (XtraGridNothingIsSelected(GridControl1) = True) Then
                    Exit Try
                End If

                ' The standard grid's ids are taken as returned, without the positive-id filter.
                ArraySelectedUniqueId = XtraGridGetSelectedArrayUniqueId(GridControl1, FIELDNAME_DANCERID)
                NArraySelectedUniqueId = UBound(ArraySelectedUniqueId)
            End If

        Catch Ex As Exception
            NArraySelectedUniqueId = -1
        End Try

        Return ArraySelectedUniqueId

    End Function

    ''' <summary>
    ''' Focuses and selects the condensed-grid cell holding the dancer. The table is scanned row by
    ''' row over 1..Grid2NRow and 1..Grid2NCol, and the first match wins. If the id is absent, the
    ''' focus is left unchanged.
    ''' </summary>
    Private Sub GridTwoSelectByDancerId(ByVal DancerId As Integer)
        Try

            If (MeCloseIpFlag = True) Then Exit Sub

            Dim RowIndex As Integer
            Dim ColIndex As Integer
            Dim ColView As DevExpress.XtraGrid.Views.Base.ColumnView
            Dim GridView As DevExpress.XtraGrid.Views.Grid.GridView

            For RowIndex = 1 To Grid2NRow
                For ColIndex = 1 To Grid2NCol

                    If (Grid2DancerId(RowIndex, ColIndex) = DancerId) Then
                        ColView = GridControl2.MainView
                        ' The 1-based table row becomes a 0-based row handle, and the column is
                        ' found by GRID2_COLUMN_PREFIX plus its 1-based index. For example, row 3,
                        ' column 2 gives handle 2 and the column whose name ends in 2.
                        ColView.FocusedRowHandle = RowIndex - 1
                        ColView.FocusedColumn = ColView.Columns(GRID2_COLUMN_PREFIX & ColIndex.ToString)
                        ColView = Nothing

                        GridView = GridControl2.MainView
                        GridView.SelectCell(RowIndex - 1, GridView.Columns(GRID2_COLUMN_PREFIX & ColIndex.ToString))
                        GridView = Nothing

                        Exit Sub

                    End If

                Next ColIndex
            Next RowIndex

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Clears the condensed-grid selection, then selects each id in ArrayUniqueId(IBegin..IEnd) in
    ''' turn; the focus ends on the last id found.
    ''' </summary>
    Private Sub GridTwoSelectByArrayUniqueId(ByVal ArrayUniqueId() As Integer, ByVal IBegin As Integer, ByVal IEnd As Integer)
        Try
            XtraGridSelectNone(GridControl2)

            Dim I As Integer
            For I = IBegin To IEnd
                GridTwoSelectByDancerId(ArrayUniqueId(I))
            Next I

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try
    End Sub

    Private Sub mnuCondensedFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCondensedFontSize.Click
        Try
            XtraGridFontsizeX.XtraGridFontsizeSelect(Me, GridControl2)
            Grid2FontAfterChange()

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a font size change: it refits the columns, reads the size back from the grid,
    ''' persists it to the registry and rebuilds Grid2Font with the unchanged font name.
    ''' </summary>
    Private Sub Grid2FontAfterChange()

        Try
            XtraGridApplyBestFitAllColumns(GridControl2)

            Grid2FontSize = XtraGridFontSizeGet(GridControl2)
            RegistryX.RegistryWriteSingle(REG_CONDENSED_FONTSIZE, Grid2FontSize)

            Grid2Font = New Font(Grid2FontName, Grid2FontSize)

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub

    Private Sub mnuCondensedNumberOfColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCondensedNumberOfColumns.Click
        Dim ItemModifiedFlag As Boolean

        Try

            ' The prompt limits the value to CONDENSED_NCOL_MIN..CONDENSED_NCOL_MAX.
            AskIntNewX.AskInt32("Condensed Grid", "Number of Columns", Grid2NCol, ItemModifiedFlag, CONDENSED_NCOL_MIN, CONDENSED_NCOL_MAX, 6, AskIntNewX.Ask2IconIndex.NONE)

            ' Only a reported change reloads the condensed layout, refits it and stores the count.
            If (ItemModifiedFlag = True) Then
                LoadData(LoadDataX.LOAD_CODE.COND2)
                XtraGridApplyBestFitAllColumns(GridControl2)

                RegistryX.RegistryWriteInt32(REG_CONDENSED_NCOL, Grid2NCol)
            End If

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the selection to a single dancer id for the action named by ActionStr, or returns
    ''' -1. With several rows selected in the standard grid, the user is asked to confirm the
    ''' focused row if it is part of the selection; otherwise they are told to select one dancer. In
    ''' the condensed grid, or with a single selection, the first id is returned without asking.
    ''' </summary>
    Private Function GetOneDancerId(ByVal ActionStr As String) As Integer

        Dim NArraySelectedUniqueId As Integer
        Dim ArraySelectedUniqueId() As Integer
        Dim Msg As String

        Try

            ArraySelectedUniqueId = GetSelectedIds(NArraySelectedUniqueId)
            If (NArraySelectedUniqueId <= 0) Then
                GetOneDancerId = -1
                Exit Function
            End If

            If (GridControl1.Visible = True) AndAlso (NArraySelectedUniqueId > 1) Then
                If (XtraGridFocusedRowIsSelected(GridControl1) = True) Then

                    Dim DancerId As Integer
                    Dim DancerName As String

                    DancerId = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
                    DancerName = XtraGridGetCellValueStringFromFocusedRow(GridControl1, FIELDNAME_NAME)

                    Msg = "'" & DancerName & "' was the last selected dancer." & vbCrLf & vbCrLf & ActionStr & " this dancer?"

                    Dim Answer As MsgBoxResult = MyMsgBox2(Msg, MsgBoxStyle.OkCancel, "Several dancers selected", MyMsgBox2X.MMB2.NONE, 2, 0, 0, "", "", "")

                    If (Answer <> MsgBoxResult.Ok) Then
                        GetOneDancerId = -1
                        Exit Function
                    Else
                        GetOneDancerId = DancerId
                        Exit Function
                    End If
                Else
                    Msg = "Please select one dancer only, then try again."
                    MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "Several dancers selected", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")

                    GetOneDancerId = -1
                    Exit Function
                End If
            Else
                GetOneDancerId = ArraySelectedUniqueId(1)
                Exit Function
            End If

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

        GetOneDancerId = -1

    End Function

    Private Sub mnuShowToolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowToolbar.Click

        ' The menu check mark follows the flag, and MeResize re-lays out the form for the
        ' toolbar's new state.
        ShowToolbarFlag = Not ShowToolbarFlag
        mnuShowToolbar.Checked = ShowToolbarFlag

        MeResize()

    End Sub

    ''' <summary>
    ''' Copies the visibility of the standard grid's optional columns into the rotation's dynamic
    ''' record and stores it for this rotation, then reapplies the displayed columns.
    ''' </summary>
    Private Sub UpdateAfterModifyVisibleColumns()

        Try

            CurDynamicRec.DisplayPaidFlag = XtraGridColumnIsVisible(GridControl1, FIELDNAME_PAID)
            CurDynamicRec.DisplayCategoryFlag = XtraGridColumnIsVisible(GridControl1, FIELDNAME_CATEGORY)
            CurDynamicRec.DisplayAttributesFlag = XtraGridColumnIsVisible(GridControl1, FIELDNAME_ATTRIBUTES)
            CurDynamicRec.DisplayTagFlag = XtraGridColumnIsVisible(GridControl1, FIELDNAME_TAG)
            CurDynamicRec.DisplayDancerIdFlag = XtraGridColumnIsVisible(GridControl1, FIELDNAME_DANCERID)

            ' One flag covers all three star-tip columns: it is true if any of them is visible.
            CurDynamicRec.DisplayStarTipsFlag = (XtraGridColumnIsVisible(GridControl1, FIELDNAME_STAR_TIP_A) = True) OrElse (XtraGridColumnIsVisible(GridControl1, FIELDNAME_STAR_TIP_B) = True) OrElse (XtraGridColumnIsVisible(GridControl1, FIELDNAME_STAR_TIP_C) = True)
            CurDynamicRec.DisplayOkWithSingleFlag = XtraGridColumnIsVisible(GridControl1, FIELDNAME_WITH_SINGLE)

            CurDynamicRec.DisplayCoupleNameFlag = XtraGridColumnIsVisible(GridControl1, FIELDNAME_COUPLE_NAME)
            CurDynamicRec.DisplayShortNameFlag = XtraGridColumnIsVisible(GridControl1, FIELDNAME_SHORT_NAME)
            CurDynamicRec.DisplayFirstNameFlag = XtraGridColumnIsVisible(GridControl1, FIELDNAME_FIRST_NAME)
            CurDynamicRec.DisplayLastNameFlag = XtraGridColumnIsVisible(GridControl1, FIELDNAME_LAST_NAME)

            DataStructuresX.DynamicRecWrite(CurDynamicRec, CurRotationRec.RotationId)

            UpdateDisplayedColumns()

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub

    Private Sub mnuPreferencesThisRotation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPreferencesThisRotation.Click
        MePreferencesThisRotation()
    End Sub

    ''' <summary>
    ''' Edits the couple name for the popup's dancer and partner. On a change, both dancers are
    ''' refreshed, the grouped views are rebuilt, and slave or master instances are notified.
    ''' </summary>
    Public Sub OperatorCoupleNameEdit()

        Try
            Dim DancerOneId As Integer
            Dim DancerTwoId As Integer

            DancerOneId = FormRotation.PopupData.DancerId
            DancerTwoId = FormRotation.PopupData.PartnerId

            Dim CoupleNameChangedFlag As Boolean

            CoupleNameEditTwo(DancerOneId, DancerTwoId, CoupleNameChangedFlag)

            If (CoupleNameChangedFlag = True) Then
                UpdateAfterEdit(DancerOneId, -1)
                UpdateAfterEdit(DancerTwoId, -1)

                If (GroupByCoupleOneFlag = True) Then
                    GroupByCoupleName(TableId.RotDancer, True)     'Need to re-group
                End If
                If (GroupByCoupleTwoFlag = True) Then
                    Grid2Reload()       'Need to regenerate grid
                End If

                If (SlaveX.SlaveModeFlag = True) Then
                    SlaveX.SlaveDataChanged(-1, SlaveX.enumMS.StatusChanged, "")
                End If

                If (SlaveX.MasterModeFlag = True) Then
                    SlaveX.MasterDataChanged(-1, SlaveX.enumMS.StatusChanged, "")
                End If
            End If

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the couple name editor modally; ModifiedFlag is read from the form after it closes.
    ''' </summary>
    Public Sub CoupleNameEditTwo(ByVal DancerOneId As Integer, ByVal DancerTwoId As Integer, ByRef ModifiedFlag As Boolean)

        Try

            Dim ThisForm As New frmCoupleNameEdit

            ThisForm.DancerOneId = DancerOneId
            ThisForm.DancerTwoId = DancerTwoId

            ThisForm.ShowDialog(Me)

            ModifiedFlag = ThisForm.ModifiedFlag

            ThisForm = Nothing

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Sets or clears one star-tip flag on every selected dancer, writing each record and updating
    ''' its dataset row. It then runs AFterStatusUpdates once for the whole selection.
    ''' </summary>
    Public Sub OperatorUpdateStarTip(ByVal Param As Integer, ByVal YesFlag As Boolean)

        Dim NArraySelectedUniqueId As Integer
        Dim ArraySelectedUniqueId() As Integer
        Dim Dataset As Integer

        Try

            ArraySelectedUniqueId = GetSelectedIds(NArraySelectedUniqueId)
            If (NArraySelectedUniqueId <= 0) Then
                Exit Sub
            End If

            Dim RotDancerRec As DataStructuresX.RotDancerRecord

            For Dataset = 1 To NArraySelectedUniqueId
                RotDancerRec = RotDancerRecRead(23, CurRotationRec.RotationId, ArraySelectedUniqueId(Dataset), 0)

                ' A Param outside the three star-tip cases leaves the record unchanged, but the
                ' record is still written.
                Select Case (Param)
                    Case GenNextTipWrapperX.TIPTYPE.STAR_TIP_A : RotDancerRec.DancesStarTipAFlag = YesFlag
                    Case GenNextTipWrapperX.TIPTYPE.STAR_TIP_B : RotDancerRec.DancesStarTipBFlag = YesFlag
                    Case 3 : RotDancerRec.DancesStarTipCFlag = YesFlag
                End Select

                RotDancerRecWrite(RotDancerRec)
                MeDatasetRecordUpdate(False, RotDancerRec, datasetchange_code.STAR_TIP_CHANGED)

            Next Dataset

            AFterStatusUpdates(ArraySelectedUniqueId, NArraySelectedUniqueId)

        Catch Ex As Exception
            ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub

    Private Sub mnuGenerateStarTipA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGenerateStarTipA.Click
        MeGenerateNextTip(GenNextTipWrapperX.TIPTYPE.STAR_TIP_A)
    End Sub

    Private Sub mnuGenerateStarTipB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGenerateStarTipB.Click
        MeGenerateNextTip(GenNextTipWrapperX.TIPTYPE.STAR_TIP_B)
    End Sub

    Private Sub mnuGenerateStarTipC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGenerateStarTipC.Click
        MeGenerateNextTip(GenNextTipWrapperX.TIPTYPE.STAR_TIP_C)
    End Sub

    Private Sub mnuBarcodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBarcodes.Click
        ' Stores the current rotation id in the registry before the barcode window is shown.
        RegistryX.RegistryWriteInt32("DynamicRotationId", CurRotationRec.RotationId)
        BarcodesShow()
    End Sub

    Private Sub mnuStandardCustomize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStandardCustomize.Click
        MeGridCustomize()
    End Sub

End Class
End Namespace
