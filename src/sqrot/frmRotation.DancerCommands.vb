Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The dancer's record in the current rotation. When the dancer is not on it, the record's
    ''' DancerId is -1 and the miss goes to the trace.
    ''' </summary>
    Private Function GetRotDancerRecForBarcode(ByVal DancerId As Integer) As DataStructuresX.RotDancerRecord
        Dim Rec As DataStructuresX.RotDancerRecord = RotDancerRecRead(40, CurRotationRec.RotationId, DancerId, 1)
        If Rec.DancerId <= 0 Then TraceAppend("ID: " & DancerId & " - dancer not in this rotation", -100, "", 1)
        Return Rec
    End Function

    ''' <summary>
    ''' Sets one dancer's status (a scan or a web change) and shows it everywhere. A dancer changed
    ''' while the tip display is open keeps the new status when the display closes.
    ''' </summary>
    Private Sub StatusUpdateOneDancer(ByVal DancerId As Integer, ByVal NewStatus As Integer)
        Try
            ' The record carries the miss instead of an exception: a DancerId of zero or less
            ' means the dancer is not on this rotation, and the trace entry has already been
            ' written by GetRotDancerRecForBarcode.
            Dim Rec As DataStructuresX.RotDancerRecord = GetRotDancerRecForBarcode(DancerId)
            ' Exit Try skips the write and every refresh below, so a scan of an unknown dancer
            ' changes nothing on screen or in the database.
            If Rec.DancerId <= 0 Then Exit Try
            Rec.Status = NewStatus
            ' The database is written before the dataset row is updated, so the grid never shows a
            ' status the database lacks.
            RotDancerRecWrite(Rec)
            MeDatasetRecordUpdate(False, Rec, datasetchange_code.STATUS_CHANGED)
            Dim Idx As Integer = DancerIdToDancerIndex(DancerId)
            ' The index is range-checked against NDanXXX before it is used in
            ' DancerScannedAfterTipDisplay. A dancer whose index is 0, or past the end of that
            ' array, still gets the new status but is not flagged.
            If TipDisplayLoadedFlag AndAlso Idx > 0 AndAlso Idx <= NDanXXX Then DancerScannedAfterTipDisplay(Idx) = True
            GridView2.Invalidate()
            StatusBarUpdateCounts()
            ' Only a change to must-dance refits the status column of GridControl1; any other
            ' status keeps the current column width.
            If NewStatus = STATUS_MUST_DANCE Then XtraGridRout1X.XtraGridApplyBestFitByFieldName(GridControl1, FIELDNAME_STATUS)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes one dancer's status to the database and DancerInfoRec only; callers refresh the grids
    ''' once after a batch (LvAllUpdateGrid or LoadData).
    ''' </summary>
    Private Sub MeUpdateStatusByDancerId(ByVal DancerId As Integer, ByVal NewStatus As Integer)
        Try
            ' This reads the record directly, unlike StatusUpdateOneDancer, so a dancer missing
            ' from the rotation leaves no trace entry and is skipped silently.
            Dim Rec As DataStructuresX.RotDancerRecord = RotDancerRecRead(41, CurRotationRec.RotationId, DancerId, 1)
            ' Nothing is written for a missing dancer, and neither is the in-memory copy changed.
            If Rec.DancerId <= 0 Then Exit Try
            Rec.Status = NewStatus
            RotDancerRecWrite(Rec)
            Dim Idx As Integer = DancerIdToDancerIndex(DancerId)
            ' Only a lower bound is checked here. The dataset and grids stay stale until the
            ' caller refreshes them after the whole batch.
            If Idx > 0 Then DancerInfoRec(Idx).Status = NewStatus
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Every dancer except the hidden ones (-7) gets NewStatus.
    ''' </summary>
    Private Sub MarkAllWithStatus(ByVal NewStatus As Integer)
        Try
            ' One database call sets the status for the whole rotation. The choice of which
            ' dancers to leave out is made there, not in this loop-free method.
            SqrotDatabaseX.UpdateAllStatus(CurRotationRec.RotationId, NewStatus)
            ' The selection is captured before LvAllUpdateGrid rebuilds the grid and is restored
            ' right after. Without this pair, the rebuild would lose the operator's selected rows.
            Dim Selection() As Integer = MeGetSelection()
            LvAllUpdateGrid()
            MeRestoreSelection(Selection)
            StatusBarUpdateCounts()
            UpdateButtons()
            ' Slave mode and master mode are checked separately, so if both flags were set, both
            ' notifications would run.
            If SlaveModeFlag Then SlaveDataChanged(-1, enumMS.StatusChanged, "")
            If MasterModeFlag Then MasterDataChanged(-1, enumMS.StatusChanged, "")
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub OperatorUpdateStatus(ByVal NewStatus As Integer)
        Dim NSelected As Integer
        ' GetSelectedIds returns the count through NSelected. The ids sit at indices 1 to
        ' NSelected, which is the layout StatusUpdateByArray and the loops in this file expect.
        Dim SelectedIds() As Integer = GetSelectedIds(NSelected)
        ' With no selection nothing is called, so the menu item does nothing.
        If NSelected > 0 Then StatusUpdateByArray(SelectedIds, NSelected, NewStatus)
    End Sub

    ''' <summary>
    ''' Role Mode (1 boy, 2 girl, 3 any) with preferred role NewRole for the selected dancers.
    ''' </summary>
    Private Sub OperatorUpdateRole(ByVal Mode As Integer, ByVal NewRole As Integer)
        ' Mode becomes the role (Value) and NewRole the preferred role (Value2) in
        ' OperatorUpdateField's field code 1.
        OperatorUpdateField(1, Mode, NewRole)
    End Sub

    ''' <summary>
    ''' One field of every selected dancer: 1 role (Value) and preferred role (Value2), 2 category,
    ''' 3 paid, 4 OK with single.
    ''' </summary>
    Private Sub OperatorUpdateField(ByVal FieldCode As Integer, ByVal Value As Integer, Optional ByVal Value2 As Integer = 0)
        Try
            Dim NSelected As Integer
            Dim SelectedIds() As Integer = GetSelectedIds(NSelected)
            ' An empty selection leaves before anything is read, so no refresh runs.
            If NSelected <= 0 Then Exit Try
            For I As Integer = 1 To NSelected
                ' Each selected dancer is read, changed and written one at a time. The refreshes
                ' wait until after the loop.
                Dim Rec As DataStructuresX.RotDancerRecord = RotDancerRecRead(42, CurRotationRec.RotationId, SelectedIds(I), 0)
                ' A FieldCode outside 1 to 4 matches no case, so the record is written back
                ' unchanged.
                Select Case FieldCode
                    Case 1 : Rec.Role = Value : Rec.PreferredRole = Value2
                    Case 2 : Rec.Category = Value
                    ' Any nonzero Value counts as true; for example 1 sets PaidFlag and 0 clears
                    ' it.
                    Case 3 : Rec.PaidFlag = (Value <> 0)
                    Case 4 : Rec.OkWithSingleFlag = (Value <> 0)
                End Select
                RotDancerRecWrite(Rec)
                MeDatasetRecordUpdate(False, Rec, 42)
            Next
            ' AFterStatusUpdates runs once for the whole batch, after every record has been
            ' written.
            AFterStatusUpdates(SelectedIds, NSelected)
            StatusBarUpdateCounts()
            GridView2.Invalidate()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuReady_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReady.Click
        OperatorUpdateStatus(STATUS_READY)
    End Sub
    Private Sub mnuSitout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSitout.Click
        OperatorUpdateStatus(STATUS_SITOUT_BY_REQUEST)
    End Sub
    Private Sub mnuAbsent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAbsent.Click
        OperatorUpdateStatus(STATUS_ABSENT)
    End Sub
    Private Sub mnuMustDance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMustDance.Click
        OperatorUpdateStatus(STATUS_MUST_DANCE)
    End Sub
    Private Sub mnuEditBoy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditBoy.Click
        OperatorUpdateRole(ROLE_BOY, ROLE_BOY)
    End Sub
    Private Sub mnuEditGirl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditGirl.Click
        OperatorUpdateRole(ROLE_GIRL, ROLE_GIRL)
    End Sub
    Private Sub mnuEditNormal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditNormal.Click
        OperatorUpdateField(2, CATEGORY_NORMAL)
    End Sub
    Private Sub mnuEditAngel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditAngel.Click
        OperatorUpdateField(2, CATEGORY_ANGEL)
    End Sub
    Private Sub mnuEditStudent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditStudent.Click
        OperatorUpdateField(2, CATEGORY_STUDENT)
    End Sub
    Private Sub mnuEditPaid_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditPaidYes.Click, mnuEditPaidNo.Click
        ' One handler serves both menu items. The identity of sender picks 1 for Yes and 0 for No.
        OperatorUpdateField(3, If(sender Is mnuEditPaidYes, 1, 0))
    End Sub
    Private Sub mnuEditOkWithSingle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditOkWithSingle.Click, mnuEditNotOkWithSingle.Click
        OperatorUpdateField(4, If(sender Is mnuEditOkWithSingle, 1, 0))
    End Sub
    Private Sub mnuEditStarTip_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditStarTipAYes.Click, mnuEditStarTipANo.Click,
            mnuEditStarTipBYes.Click, mnuEditStarTipBNo.Click, mnuEditStarTipCYes.Click, mnuEditStarTipCNo.Click
        ' The items alternate Yes and No for tips A, B and C, and that order drives the arithmetic
        ' below.
        Dim Items() As Object = {mnuEditStarTipAYes, mnuEditStarTipANo, mnuEditStarTipBYes, mnuEditStarTipBNo, mnuEditStarTipCYes, mnuEditStarTipCNo}
        ' The Handles clause limits sender to these six items, so IndexOf finds a position from 0
        ' to 5.
        Dim I As Integer = Array.IndexOf(Items, sender)
        ' OperatorUpdateStarTip takes star tip C as 3.
        Dim Params() As Integer = {GenNextTipWrapperX.TIPTYPE.STAR_TIP_A, GenNextTipWrapperX.TIPTYPE.STAR_TIP_B, 3}
        ' I \ 2 picks the tip and I Mod 2 = 0 means Yes. For example, mnuEditStarTipBNo is at
        ' index 3: 3 \ 2 = 1 picks STAR_TIP_B, and 3 Mod 2 = 1 makes the flag False.
        OperatorUpdateStarTip(Params(I \ 2), I Mod 2 = 0)
    End Sub

    Private Sub mnuAllStatus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAllReady.Click, mnuAllAbsent.Click
        ' Both menu items share this handler, and sender decides between ready and absent.
        Dim NewStatus As Integer = If(sender Is mnuAllReady, STATUS_READY, STATUS_ABSENT)
        ' DefaultButton2 makes No the default, so pressing Enter at the prompt leaves every status
        ' as it was.
        If MyMsgBox2Owner(Me, "Set all dancers to " & StatusStr(NewStatus) & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm", MMB2.NONE, 514, 0, 0, "", "", "") <> MsgBoxResult.Yes Then Exit Sub
        ' Only a Yes answer reaches the bulk update.
        MarkAllWithStatus(NewStatus)
    End Sub

    Private Sub mnuAllNotPaid_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAllNotPaid.Click
        If MyMsgBox2Owner(Me, "Set all dancers to Not Paid?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm", MMB2.NONE, 514, 0, 0, "", "", "") <> MsgBoxResult.Yes Then Exit Sub
        ' Paid is cleared for the whole rotation in one database call.
        SqrotDatabaseX.UpdateAllPaid(CurRotationRec.RotationId, False)
        ' Only the grid is rebuilt here. The selection is not saved and restored as in
        ' MarkAllWithStatus, and the status bar counts are not refreshed.
        LvAllUpdateGrid()
        ' The peer is told with the same StatusChanged code that the status paths use.
        If SlaveModeFlag Then SlaveDataChanged(-1, enumMS.StatusChanged, "")
        If MasterModeFlag Then MasterDataChanged(-1, enumMS.StatusChanged, "")
    End Sub

    ''' <summary>
    ''' Splits the selected dancers from their partners.
    ''' </summary>
    Private Sub OperatorSplit()
        Try
            Dim NSelected As Integer
            Dim SelectedIds() As Integer = GetSelectedIds(NSelected)
            ' With no selection the loop body never runs, and the guard after the loop skips the
            ' refresh.
            For I As Integer = 1 To NSelected
                Dim Rec As DataStructuresX.RotDancerRecord = RotDancerRecRead(43, CurRotationRec.RotationId, SelectedIds(I), 1)
                ' A dancer without a partner (PartnerId zero or less) is left as is.
                If Rec.PartnerId <= 0 Then Continue For
                Dim PartnerRec As DataStructuresX.RotDancerRecord = RotDancerRecRead(44, CurRotationRec.RotationId, Rec.PartnerId, 1)
                ' When the partner is on this rotation, SplitUpDancers receives both records.
                ' Otherwise only this dancer's side of the link is cleared.
                If PartnerRec.DancerId > 0 Then
                    SplitUpDancers(Rec, PartnerRec)
                Else
                    ' -1 and an empty couple name are the unpartnered values written when the
                    ' partner's record cannot be found.
                    Rec.PartnerId = -1
                    Rec.CoupleName = String.Empty
                    RotDancerRecWrite(Rec)
                    MeDatasetRecordUpdate(False, Rec, 43)
                End If
            Next
            ' One refresh covers every selected dancer, including those that were skipped.
            If NSelected > 0 Then AFterStatusUpdates(SelectedIds, NSelected)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Partners one selected dancer (or the first of two) in frmJoinTwoSingles.
    ''' </summary>
    Private Sub OperatorJoin()
        ' ScannerDropPush here is paired with ScannerDropPop after the Try block, so the pop runs
        ' on every path: an early Exit Try, a cancelled dialog or a caught exception.
        ScannerDropPush()
        Try
            Dim NSelected As Integer
            Dim SelectedIds() As Integer = GetSelectedIds(NSelected)
            ' Only one or two selected dancers are accepted; any other count does nothing.
            If NSelected < 1 Or NSelected > 2 Then Exit Try
            Dim F As New frmJoinTwoSingles
            F.PassedRotationRec = CurRotationRec
            F.DancerOneId = SelectedIds(1)
            ' -1 tells the join dialog that there is no second dancer, so with one selected the
            ' partner is chosen in the dialog.
            F.DancerTwoId = If(NSelected = 2, SelectedIds(2), -1)
            F.ShowDialog(Me)
            ' A cancelled or unchanged dialog skips every refresh below.
            If Not F.ModifiedFlag Then Exit Try
            ' The in-memory dancer records are reread before LoadData rebuilds the grid, so the
            ' grid is built from the joined state.
            UpdateDancerInfoRecFromDatabase(False)
            Dim Selection() As Integer = MeGetSelection()
            ' The selection is saved before LoadData and restored after it, so the operator's rows
            ' stay selected across the rebuild.
            LoadData(3)
            MeRestoreSelection(Selection)
            ' Regrouping by couple name runs only when that grouping is on, because the new
            ' partnership changes the groups.
            If GroupByCoupleOneFlag Then GroupByCoupleName(10, True)
            AFterStatusUpdates(SelectedIds, NSelected)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
    End Sub

    Private Sub mnuEditDancerInThisRotation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditDancerInThisRotation.Click
        OperatorEditInThisRotation()
    End Sub

    ''' <summary>
    ''' Edits the dancer's settings for this rotation only (frmRotationItemEdit).
    ''' </summary>
    Private Sub OperatorEditInThisRotation()
        ScannerDropPush()
        Try
            Dim DancerId As Integer = GetOneDancerId("Edit")
            If DancerId <= 0 Then Exit Try
            ' The partner before the edit is captured before the dialog opens, so UpdateAfterEdit
            ' can compare it with the partner the edit leaves behind.
            Dim OrigPartnerId As Integer = RotDancerRecRead(45, CurRotationRec.RotationId, DancerId, 0).PartnerId
            Dim F As New frmRotationItemEdit
            F.ShowDancerInfoButtonFlag = False
            F.PassedRotationRec = CurRotationRec
            F.DancerId = DancerId
            F.ShowDialog(Me)
            ' Nothing is refreshed unless the dialog reports a change.
            If Not F.ModifiedFlag Then Exit Try
            UpdateAfterEdit(DancerId, OrigPartnerId)
            If GroupByCoupleOneFlag Then GroupByCoupleName(9, True)
            ' Element 0 is a placeholder. The id goes at index 1 to match the 1-based layout that
            ' AFterStatusUpdates reads from GetSelectedIds.
            Dim Ids() As Integer = {0, DancerId}
            AFterStatusUpdates(Ids, 1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
    End Sub

    Private Sub mnuEditDancerInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditDancerInfo.Click
        MeDancerInfo()
    End Sub

    Private Sub MeDancerInfo()
        ' The popup opens over GridControl2 when it is visible, and over GridControl1 otherwise.
        ' The mouse position is converted to this form's client coordinates.
        PopupShow(If(GridControl2.Visible, GridControl2, GridControl1), PointToClient(MousePosition))
    End Sub

    Private Sub mnuRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRemove.Click
        OperatorRemove()
    End Sub

    ''' <summary>
    ''' Removes the selected dancers. Those who have danced a tip stay in the tips and are hidden
    ''' (absent and hidden) instead.
    ''' </summary>
    Private Sub OperatorRemove()
        ScannerDropPush()
        Try
            Dim NSelected As Integer
            Dim SelectedIds() As Integer = GetSelectedIds(NSelected)
            ' With nothing selected, no prompt is shown.
            If NSelected <= 0 Then Exit Try
            Dim Msg As String = "Remove " & Plural(NSelected, "selected dancer", 1) & " from this rotation?" & vbCrLf & vbCrLf & "Dancers who have danced a tip are hidden instead."
            If MyMsgBox2Owner(Me, Msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Remove", MMB2.DELETE_RED_X, 514, 0, 0, "", "", "") <> MsgBoxResult.Yes Then Exit Try
            ' RemoveIpFlag is raised only for the duration of the removal. It is cleared after the
            ' Try block, so it ends False even if the removal throws.
            RemoveIpFlag = True
            OperatorRemoveTwo(SelectedIds, NSelected, True, False, True)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        RemoveIpFlag = False
        ' UpdateButtons runs on every path, including a declined prompt.
        UpdateButtons()
        ScannerDropPop()
    End Sub

    Private Sub mnuEditNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditNew.Click
        MeAddDancers()
    End Sub

    ''' <summary>
    ''' Opens the dancer table in select-for-add mode; the dancers it adds are then selected here.
    ''' </summary>
    Private Sub MeAddDancers()
        ScannerDropPush()
        Try
            Dim F As New frmDancerTable
            ' The table opens without a preselected dancer, in add mode, and skips the dancers
            ' already on this rotation (IgnoreRotationId).
            F.DesiredSelectId = -1
            F.SelectForAddFlag = True
            F.IgnoreRotationId = CurRotationRec.RotationId
            WindowShowAsDialog(F, Me)
            ' The rotation is reread only when the dialog reports that dancers were added.
            If F.DancersAddedToRotationFlag Then
                MeAfterDancersAdded()
                ' The added dancers are selected by unique id only after MeAfterDancersAdded has
                ' rebuilt the grid. Selecting earlier would be undone by the rebuild.
                If F.NUniqueId > 0 Then XtraGridRout1X.XtraGridSelectByArrayUniqueId(GridControl1, GetListIntArray(F.UniqueIdList), 1, 1, -1)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
    End Sub

    ''' <summary>
    ''' Rereads the dancers after some were added to RotDancerTable from outside this window.
    ''' </summary>
    Private Sub MeAfterDancersAdded()
        Try
            ' The order matters: the dancer records are refreshed first, then the rotation is
            ' saved, then the tips are reread, and only then is the grid rebuilt from that data.
            UpdateDancerInfoRecFromDatabase(False)
            MeRotationSave()
            TipDataReadAll(CurRotationRec.RotationId, "MeAfterDancersAdded")
            StatusBarUpdateCounts()
            LoadData(3)
            XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl1)
            If GroupByCoupleOneFlag Then GroupByCoupleName(11, True)
            ' DancerTableEditedFlag records that the dancer set changed in this window.
            DancerTableEditedFlag = True
            UpdateButtons()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuEditAddDancerByGlobalID_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditAddDancerByGlobalID.Click
        Dim GlobalId As Integer = 0
        Dim OkFlag As Boolean
        ' AskInt32Owner limits the entry to 1 through 1,000,000, and OkFlag reports whether it was
        ' accepted.
        AskIntNewX.AskInt32Owner(Me, "Add dancer by Global ID", "Enter Global ID:", GlobalId, OkFlag, 1, 1000000, 0, AskIntNewX.Ask2IconIndex.NONE)
        ' A single id is turned into a string so that it goes through the same list path as the
        ' multi-id menu item.
        If OkFlag Then MeAddByGlobalIds(CStr(GlobalId))
    End Sub

    Private Sub mnuEditAddDancersByListOfGlobalIDs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditAddDancersByListOfGlobalIDs.Click
        Dim IdList As String = String.Empty
        Dim OkFlag As Boolean
        ' The entry box starts empty, and OkFlag is False when it is cancelled.
        BigEditX.BigEditString("Add dancers by list of Global IDs", IdList, -1, BigEditX.EnumBigEditIconIndex.PENCIL, OkFlag, 10832, "Enter Global IDs, separated by commas:")
        If OkFlag Then MeAddByGlobalIds(IdList)
    End Sub

    ''' <summary>
    ''' Adds the dancers of a comma list of Global IDs to the rotation, copying them from the Global
    ''' Database into the dancer table first where needed.
    ''' </summary>
    Private Sub MeAddByGlobalIds(ByVal IdList As String)
        ScannerDropPush()
        Try
            ' GetListIntArray returns the ids from index 1, leaving index 0 unused. For example,
            ' "12,34" yields an array of length 3, and the loop runs for I = 1 and 2.
            Dim GlobalIds() As Integer = GetListIntArray(IdList)
            ' A length of 1 or less means no id was parsed, so nothing is added.
            If GlobalIds.Length <= 1 Then Exit Try
            ' The global id list is updated once, before any of the ids are processed.
            GlobalDatabaseX.GlobalIdListUpdate()
            Dim AllRowsFlag As Boolean
            For I As Integer = 1 To GlobalIds.Length - 1
                ' Each id is handled as if its barcode had been scanned. AllRowsFlag is filled by
                ' reference but not read afterwards.
                FunctionBarCodeDataRout.BarcodeGlobalScanned(GlobalIds(I), AllRowsFlag, 3)
            Next
            ' One reread after the loop covers every dancer that was added.
            MeAfterDancersAdded()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
    End Sub

    Private Sub MeQuickUpdate()
        ScannerDropPush()
        Try
            Dim F As New frmQuickUpdate
            F.ShowDialog(Me)
            ' Only the counts and the buttons are refreshed after a quick update; the grid is not
            ' rebuilt here.
            If F.ModifiedFlag Then
                StatusBarUpdateCounts()
                UpdateButtons()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
    End Sub

    Private Sub mnuStatisticsByDancer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStatisticsByDancer.Click
        Dim DancerId As Integer = GetOneDancerId("Statistics for")
        ' A result of zero or less means no dancer was chosen, so no statistics are shown.
        If DancerId > 0 Then StatisticsRout.StatisticsByDancer(DancerId, CurRotationRec)
    End Sub

    ''' <summary>
    ''' One barcode window for each selected dancer, to print from.
    ''' </summary>
    Private Sub OperatorShowBarcode()
        Try
            Dim NSelected As Integer
            Dim SelectedIds() As Integer = GetSelectedIds(NSelected)
            For I As Integer = 1 To NSelected
                ' One barcode window opens for each selected dancer. Each gets the dancer's id and
                ' its global id.
                IndividualBarCode(Me, SelectedIds(I), -1, DancerIdToGlobalId(SelectedIds(I)))
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeOptimizeNames()
        Dim Msg As String = "Shorten the dancers' names in this rotation to the first name," & vbCrLf &
            "adding the last name's initial, or the whole last name, only where two dancers would share a name?"
        ' OkCancel makes OK the only answer that rewrites names.
        If MyMsgBox2Owner(Me, Msg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Optimize Names", MMB2.NONE, 0, 0, 0, "", "", "") <> MsgBoxResult.Ok Then Exit Sub
        ' True asks for the shortest unique form.
        MeNamesRewrite(True)
    End Sub

    Private Sub MeUnOptimizeNames()
        If MyMsgBox2Owner(Me, "Give the dancers in this rotation their full names again?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Un-Optimize Names", MMB2.NONE, 0, 0, 0, "", "", "") <> MsgBoxResult.Ok Then Exit Sub
        ' False keeps every dancer at the full-name candidate.
        MeNamesRewrite(False)
    End Sub

    ''' <summary>
    ''' Rewrites each dancer's name in this rotation: the full name, or (OptimizeFlag) the shortest of
    ''' "First", "First L." and "First Last" that no other dancer of the rotation gets at that length.
    ''' </summary>
    Private Sub MeNamesRewrite(ByVal OptimizeFlag As Boolean)
        Try
            Dim N As Integer = NumberOfDancers
            ' The array is sized (N, 2), so rows 0 to N and columns 0 to 2 exist. Row 0 is unused,
            ' and the columns hold first name (0), first name with initial (1) and full name (2).
            Dim Candidate(N, 2) As String
            For I As Integer = 1 To N
                Dim FirstName As String = String.Empty, LastName As String = String.Empty
                FirstAndLastNameFromDancerId(DancerInfoRec(I).DancerId, FirstName, LastName)
                Candidate(I, 2) = LongNameFromFirstAndLast(FirstName, LastName)
                ' If() evaluates only the branch it picks, so Substring runs only when the last
                ' name is non-empty. A missing first or last name falls back to the full name.
                Candidate(I, 1) = If(FirstName.Length > 0 And LastName.Length > 0, FirstName & " " & LastName.Substring(0, 1) & ".", Candidate(I, 2))
                ' Without a first name, level 0 also becomes the full name.
                Candidate(I, 0) = If(FirstName.Length > 0, FirstName, Candidate(I, 2))
            Next
            Dim ChangeCount As Integer = 0
            For I As Integer = 1 To N
                ' Without optimizing, Level starts at 2 and the loop is skipped, so every dancer
                ' gets the full name.
                Dim Level As Integer = If(OptimizeFlag, 0, 2)
                ' Level 2 is accepted without a uniqueness check.
                Do While Level < 2
                    Dim UniqueFlag As Boolean = True
                    For J As Integer = 1 To N
                        ' Another dancer's candidate at the same level, compared ignoring case,
                        ' blocks this level. For example, Ann Lee and Ann Low collide at "Ann" and
                        ' again at "Ann L.", so both end at level 2 with their full names, while a
                        ' lone Bob Ray becomes "Bob".
                        If J <> I AndAlso String.Equals(Candidate(J, Level), Candidate(I, Level), StringComparison.OrdinalIgnoreCase) Then UniqueFlag = False
                    Next
                    If UniqueFlag Then Exit Do
                    Level += 1
                Loop
                ' Empty names, and names equal to the current LongName, are skipped. ChangeCount
                ' therefore counts only real rewrites.
                If Candidate(I, Level).Length = 0 Or Candidate(I, Level) = DancerInfoRec(I).LongName Then Continue For
                Dim Rec As DataStructuresX.RotDancerRecord = RotDancerRecRead(46, CurRotationRec.RotationId, DancerInfoRec(I).DancerId, 1)
                ' A dancer whose rotation record cannot be read is skipped and not counted.
                If Rec.DancerId <= 0 Then Continue For
                Rec.LongName = Candidate(I, Level)
                RotDancerRecWrite(Rec)
                ChangeCount += 1
            Next
            ' All the refreshes and the peer notification run only when at least one name changed.
            If ChangeCount > 0 Then
                UpdateDancerInfoRecFromDatabase(False)
                LoadData(3)
                DancerTableEditedFlag = True
                If SlaveModeFlag Then SlaveDataChanged(-1, enumMS.StatusChanged, "")
                If MasterModeFlag Then MasterDataChanged(-1, enumMS.StatusChanged, "")
            End If
            ' The notification appears even when no name changed, and then reports the count of
            ' zero.
            Notification(Me, "", Plural(ChangeCount, "name", 513) & "changed.", 12, 10, 0)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Turns barcode reading (through KeysHook) on or off and shows the state in the menus and the
    ''' status bar.
    ''' </summary>
    Private Sub ScannerOnOff(ByVal OnFlag As Boolean)
        Try
            ScannerOnFlag = OnFlag
            ' Off tells KeysHook_KeyDown at once, so a reset (off, then on) drops a half-read scan.
            If Not OnFlag Then KeysHook_KeyDown(Keys.None, False)
            ' The on/off state is kept in the registry.
            RegistryWriteBoolean(REG_SCANNER_ON_FLAG, OnFlag)
            ' Setting both ring indices to the same value marks the scan buffer as empty, so
            ' nothing buffered before the switch is processed.
            ScannerBufferLastFilled = 0
            ScannerBufferLastProcessed = 0
            ' The buffer timer runs only while the scanner is on.
            If OnFlag Then TimerScannerBuffer.Start() Else TimerScannerBuffer.Stop()
            MenuCheckItem(mnuScannerOn, OnFlag)
            MenuCheckItem(mnuScannerOff, Not OnFlag)
            MenuCheckItem(PopupScannerOn, OnFlag)
            MenuCheckItem(PopupScannerOff, Not OnFlag)
            ' Reset is offered only while the scanner is on.
            mnuScannerReset.Enabled = OnFlag
            StatusStripRout.StatusStripItemText(StatusStrip1, SB_SCANNER, If(OnFlag, " Scanner On ", " Scanner Off "))
            StatusStripRout.StatusStripItemColor(StatusStrip1, SB_SCANNER, Color.Black, If(OnFlag, Color.LightGreen, Color.LightPink))
            RefreshScannerPopup()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' What a scan of a dancer on the rotation does: 1 toggles ready/absent, 2 cycles
    ''' ready/sitout/absent (see BarcodeProcess).
    ''' </summary>
    Private Sub ScannerDefaultAction(ByVal ActionIndex As Integer)
        ScannerActionInd = ActionIndex
        ' Any index other than 1 or 2 leaves both menu items unchecked.
        MenuCheckItem(mnuScannerReadyAbsent, ActionIndex = 1)
        MenuCheckItem(mnuScannerReadySitoutAbsent, ActionIndex = 2)
    End Sub

    ''' <summary>
    ''' The key that ends a scan: 1 Ctrl+J, 2 Enter, 3 Tab (see KeysHook_KeyDown).
    ''' </summary>
    Private Sub ScannerTerminationCode(ByVal Code As Integer)
        ScannerTerminatorInd = Code
        ' Exactly one of the three terminator items ends up checked for codes 1 to 3; any other
        ' code checks none.
        MenuCheckItem(mnuScanCodeCtrlJ, Code = 1)
        MenuCheckItem(mnuScanCodeCR, Code = 2)
        MenuCheckItem(mnuScanCodeTab, Code = 3)
    End Sub

    Private Sub mnuScanCodeCR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuScanCodeCR.Click
        ScannerTerminationCode(2)
    End Sub

    Private Sub mnuScanCodeTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuScanCodeTab.Click
        ScannerTerminationCode(3)
    End Sub

    ''' <summary>
    ''' Shows in the scanner debugger the keys KeysHook_KeyDown stored in the KeyDebug ring.
    ''' </summary>
    Private Sub TimerKeyDebug_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerKeyDebug.Tick
        ' Equal indices mean the ring is empty, so the loop drains every key stored since the last
        ' tick.
        Do While KeyDebugLastProcessed <> KeyDebugLastFilled
            ' The index wraps from MAX_N_KEY_DEBUG to 0, so the ring has MAX_N_KEY_DEBUG + 1
            ' slots. It is advanced before the read, so KeyDebugLastProcessed always names the
            ' last slot shown; for example, from MAX_N_KEY_DEBUG with KeyDebugLastFilled at 1,
            ' slots 0 and then 1 are shown.
            KeyDebugLastProcessed = If(KeyDebugLastProcessed = MAX_N_KEY_DEBUG, 0, KeyDebugLastProcessed + 1)
            ScannerDebugAppend(KeyDebug(KeyDebugLastProcessed).ToString & " ", False, 0)
        Loop
    End Sub

    Private Sub mnuHelpScanner2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpScanner2.Click,
            mnuHelpHowToUseScanner.Click, mnuHelpHowToUseScanner2.Click, mnuHelpHowToUseScanner3.Click
        HelpDatabase.ShowUniqueId(EnumHelpId.HLP_SCANNER, 0)
    End Sub

    Private Sub mnuHelpLastScan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpLastScan.Click
        HelpDatabase.ShowUniqueId(HelpDatabaseX.CustomMsgId.HELP_LAST_SCAN, 0)
    End Sub

    ''' <summary>
    ''' Turns Remote Access on for this rotation when it was on when this or the previous rotation
    ''' was left (REG_REMOTE_ACCESS_FLAG), with the rotation's stored password.
    ''' </summary>
    Private Sub RemoteAccessInit()
        Try
            mnuRemoteAccessHandyPage.Text = "Web Page - Handy Page"
            mnuRemoteAccessHandyPage2.Text = mnuRemoteAccessHandyPage.Text
            ' Remote Access is turned on only when the registry flag is set and this instance is
            ' not in slave mode. The second argument is True only when the rotation has a stored
            ' web password.
            If RegistryReadBoolean(REG_REMOTE_ACCESS_FLAG, False) And Not SlaveModeFlag Then
                RemoteAccessOnOff(True, Len(CurRotationRec.WebPassword) > 0, True)
            Else
                ' Every other case, including slave mode, explicitly turns Remote Access off.
                RemoteAccessOnOff(False)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuRemoteAccessOnWithPassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRemoteAccessOnWithPassword.Click, PopupRemoteAccessOnWithPassword.Click
        ' A click while Remote Access is already on is ignored.
        If RemoteAccessOnFlag Then Exit Sub
        RemoteAccessOnOff(True, True, False)
    End Sub

    ''' <summary>
    ''' Opens the dancers' web page of this rotation (the address the QR code carries).
    ''' </summary>
    Private Sub mnuRemoteAccessOpenWebRotation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRemoteAccessOpenWebRotation.Click, PopupRemoteAccessOpenWebRotation.Click
        ' The rotation's WebRotationId is placed in the page address as its r parameter.
        Dim Url As String = WebHostMap("https://www.ellavan.net/rotation/dancer.php?r=" & CurRotationRec.WebRotationId)
        ' The password is appended, URL-encoded, only when one is stored; a rotation without a
        ' password gets the bare address.
        If Len(CurRotationRec.WebPassword) > 0 Then Url &= "&pw=" & HtmlUrlEncode(CurRotationRec.WebPassword)
        ShellRoutX.ShellOpenUrl(Url)
    End Sub

    ''' <summary>
    ''' Forgets the web copy of this rotation; with Remote Access on a new one is made at once.
    ''' </summary>
    Private Sub mnuRemoteAccessResetWebRotationId_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRemoteAccessResetWebRotationId.Click
        If MyMsgBox2Owner(Me, "Reset the Web Rotation ID of this rotation?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Remote Access", MMB2.NONE, 514, 0, 0, "", "", "") <> MsgBoxResult.Yes Then Exit Sub
        ' -1 replaces the web rotation id and is written to the rotation record before any remote
        ' update runs.
        CurRotationRec.WebRotationId = -1
        DataStructuresX.RotationRecWrite(CurRotationRec)
        ' When Remote Access is off, only the stored id changes; nothing is sent until Remote
        ' Access is next turned on.
        If RemoteAccessOnFlag Then RemoteUpdateRotation()
    End Sub

    Private Sub mnuRemoteAccessHandyPage2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRemoteAccessHandyPage2.Click
        ShellRoutX.ShellOpenUrl("https://www.rotation-service.example/rotation")
    End Sub

    Private Sub mnuPopupRemoteAccessRotationList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPopupRemoteAccessRotationList.Click
        ShowRemoteAccessRotationList()
    End Sub

    Private Sub mnuHelpRemoteAccess2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpRemoteAccess2.Click
        HelpDatabase.ShowUniqueId(EnumHelpId.HLP_REMOTE_ACCESS, 0)
    End Sub

End Class
End Namespace
