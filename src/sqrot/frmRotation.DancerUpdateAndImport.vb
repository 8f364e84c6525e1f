' Form-side handling for changing dancers' status, editing a dancer, and importing another
' rotation's dancer list into the current rotation. Status changes and edits are first written
' through DataStructuresX. MeDatasetRecordUpdate then copies the record into the grid's DataTable
' row and into the matching SQROTX.DancerInfoRec entry, so the grid and the in-memory dancer array
' stay in step. Imports find which dancers of a chosen rotation are not yet in this one and pass
' those ids to AddFromArrayUniqueId. That method adds them through one shared recordset, then
' saves and reloads the grids. Linked slave or master instances are notified after each kind of
' change, and the remote-access upload timer is restarted.
#Region "Imports"
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.ComponentModel.DataObjectAttribute
Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraEditors.Controls
#End Region

Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------
    'data members
    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    'constants
    '-------------------------------------------------------------------------------


#Region "MeDancerTable, StatusDescribe"
    '-----------------------------------------------------------------------------------------------
    Public Sub StatusUpdateByArray(ByRef ArrayUniqueId() As Integer, ByVal NArrayUniqueId As Integer, ByVal NewStatus As Integer)
        'this is called for dropping a list of dancers into the Dance or Sitout lists, or into absent state
        Dim RecRotDancer As RotDancerRecord
        ' Arrays in this method are 1-based: indices 1 to NArrayUniqueId are read and slot 0 is
        ' ignored.
        Dim DancerIndex As Integer
        '................................................................................
        Try
            ' The hourglass is pushed here and popped only at the end of the Try block, so the
            ' whole batch runs under one busy cursor.
            MousePointerX.MousePush(Me, True)

            ' Each dancer is read, given the new status, written back, and then mirrored into the
            ' grid row and DancerInfoRec by MeDatasetRecordUpdate.
            For DancerIndex = 1 To NArrayUniqueId
                RecRotDancer = DataStructuresX.RotDancerRecRead(13, CurRotationRec.RotationId, ArrayUniqueId(DancerIndex), 0)
                RecRotDancer.Status = NewStatus
                DataStructuresX.RotDancerRecWrite(RecRotDancer)
                MeDatasetRecordUpdate(cFalse, RecRotDancer, 26)
                ' For one or two dancers, linked instances get one StatusChanged message per
                ' dancer id. Larger drops are reported once after the loop instead.
                If NArrayUniqueId <= 2 Then
                    If SlaveX.SlaveModeFlag Then
                        SlaveX.SlaveDataChanged(ArrayUniqueId(DancerIndex), SlaveX.enumMS.StatusChanged, "")
                    End If
                    If SlaveX.MasterModeFlag Then
                        SlaveX.MasterDataChanged(ArrayUniqueId(DancerIndex), SlaveX.enumMS.StatusChanged, "")
                    End If
                End If
            Next

            ' Button state, status bar counts and the second grid are refreshed once after the
            ' loop, not once per dancer.
            UpdateButtons()          'may need to update button status after drop
            StatusBarUpdateCounts()
            GridView2.Invalidate()
            ' For more than two dancers a single StatusChanged message with id -1 replaces the
            ' per-dancer messages. For example, dropping 5 dancers sends one message, while
            ' dropping 2 sends two.
            If NArrayUniqueId > 2 Then
                If SlaveX.SlaveModeFlag Then
                    SlaveX.SlaveDataChanged(-1, SlaveX.enumMS.StatusChanged, "")
                End If
                If SlaveX.MasterModeFlag Then
                    SlaveX.MasterDataChanged(-1, SlaveX.enumMS.StatusChanged, "")
                End If
            End If
            ' Status -4 is shown with the DisplayStatusMustDance text, so the status column is
            ' best-fitted again when dancers are given that status.
            If NewStatus = -4 Then
                XtraGridRout1X.XtraGridApplyBestFitByFieldName(GridControl1, FIELDNAME_STATUS)
            End If
            ' Restarting the timer pushes the new statuses to remote access after the changes are
            ' in place.
            TimerRemoteAccessUpload.Start()
            MousePointerX.MousePop(Me)
        Catch exc As Exception
            ExceptionRout.ExceptionMessage(exc, "")
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------------
    Private Sub MeDatasetRecordUpdate(ByVal NewRecordFlag As Boolean, ByRef RotDancerRec As RotDancerRecord, ByVal FromWhere As Integer)
        'updates the dataset record with new data
        Dim row As DataRow
        ' The name variables start empty and are passed ByRef to FirstAndLastNameFromDancerId,
        ' which fills them.
        Dim FirstName As String = String.Empty
        Dim LastName As String = String.Empty
        Dim DancerIndex As Integer
        Dim ErrorString1 As String
        Dim exc As Exception
        Dim ds As DataTable
        '................................................................................
        Try
            'find the data source, find dancer row
            ds = GridDataTable

            ' NewRecordFlag decides between creating a fresh row, which is added to the table at
            ' the end, and editing the existing row found by DancerId.
            If NewRecordFlag Then
                row = ds.NewRow()     'new row to table
            Else
                ' Rows.Find looks up the table's primary key, so DancerId must be that key.
                ' Nothing is returned if the dancer has no row yet.
                row = ds.Rows.Find(RotDancerRec.DancerId)
                If row Is Nothing Then
                    ' A missing row is passed over silently while SlaveLostCount is above zero.
                    ' Otherwise a message names the DancerId and the caller's FromWhere code, so
                    ' the calling site can be identified. In both cases nothing is updated.
                    If SlaveLostCount > 0 Then
                    Else
                        ErrorString1 = "MeDatasetRecordUpdate, Dancer ID not found" & vbCrLf & vbCrLf & "DancerId=" & RotDancerRec.DancerId & vbCrLf & vbCrLf & "FromWhere = " & FromWhere
                        MyMsgBox2X.MyMsgBox2NoReturn(ErrorString1, vbOKOnly, "", MyMsgBox2X.MMB2.ME, 0, 16, 0, "", "", "")
                    End If
                    Exit Sub
                End If
                ' BeginEdit and the later EndEdit bracket the field changes on an existing row, so
                ' they are committed together.
                row.BeginEdit()      'make modifiable
            End If

            row(FIELDNAME_DANCERID) = RotDancerRec.DancerId

            ' LastThenFirstFlag decides the name format, and the same flag is passed when
            ' resolving the partner's name further down.
            If LastThenFirstFlag Then
                row(FIELDNAME_NAME) = (RotDancerRec.LastName & ", " & RotDancerRec.FirstName).Trim       'need some space in case name is only last or first
            Else
                row(FIELDNAME_NAME) = RotDancerRec.LongName
            End If
            row(FIELDNAME_SHORT_NAME) = RotDancerRec.ShortName
            ' Role 3 shows the "any" text and also fills the preferred-role cell (1 is Boy, 2 is
            ' Girl, anything else is null). Roles 1 and 2 clear the preferred role. Any other role
            ' value leaves both cells as they were.
            Select Case RotDancerRec.Role
                Case 3
                    row(FIELDNAME_ROLE) = DisplayRoleAny
                    Select Case RotDancerRec.PreferredRole
                        Case 1
                            row(FIELDNAME_PREFERRED_ROLE) = "Boy"
                        Case 2
                            row(FIELDNAME_PREFERRED_ROLE) = "Girl"
                        Case Else
                            row(FIELDNAME_PREFERRED_ROLE) = DBNull.Value

                    End Select
                Case 1
                    row(FIELDNAME_ROLE) = DisplayRoleBoy
                    row(FIELDNAME_PREFERRED_ROLE) = DBNull.Value
                Case 2
                    row(FIELDNAME_ROLE) = DisplayRoleGirl
                    row(FIELDNAME_PREFERRED_ROLE) = DBNull.Value
            End Select
            ' Category codes map as 0 normal, -1 student, 1 angel. Other values leave the cell
            ' unchanged.
            Select Case RotDancerRec.Category
                Case 0
                    row(FIELDNAME_CATEGORY) = DisplayCategoryNormal
                Case -1
                    row(FIELDNAME_CATEGORY) = DisplayCategoryStudent
                Case 1
                    row(FIELDNAME_CATEGORY) = DisplayCategoryAngel
            End Select
            ' Several status codes share one display text: -6, -5 and -1 all show as sitout. Codes
            ' not listed here leave the cell unchanged.
            Select Case RotDancerRec.Status
                Case -4
                    row(FIELDNAME_STATUS) = DisplayStatusMustDance
                Case 0
                    row(FIELDNAME_STATUS) = DisplayStatusReady
                Case -6, -5, -1
                    row(FIELDNAME_STATUS) = DisplayStatusSitout
                Case -2
                    row(FIELDNAME_STATUS) = DisplayStatusAbsent
                Case -7
                    row(FIELDNAME_STATUS) = DisplayStatusAbsentAndHidden
            End Select

            ' The paid cell is written only when PaidFlag equals cFalse or cTrue.
            If RotDancerRec.PaidFlag = cFalse Then
                row(FIELDNAME_PAID) = DisplayPaidNo
            ElseIf RotDancerRec.PaidFlag = cTrue Then
                row(FIELDNAME_PAID) = DisplayPaidYes
            End If
            row(FIELDNAME_TAG) = RotDancerRec.TagStr
            ' The attribute text is built from the mask and the rotation's SquareN.
            row(FIELDNAME_ATTRIBUTES) = SQROTX.AttributeMaskStr(RotDancerRec.AttributeMask, CurRotationRec.SquareN, 0)
            row(FIELDNAME_STAR_TIP_A) = BooleanToStrYesOrEmpty(RotDancerRec.DancesStarTipAFlag)
            row(FIELDNAME_STAR_TIP_B) = BooleanToStrYesOrEmpty(RotDancerRec.DancesStarTipBFlag)
            row(FIELDNAME_STAR_TIP_C) = BooleanToStrYesOrEmpty(RotDancerRec.DancesStarTipCFlag)
            row(FIELDNAME_WITH_SINGLE) = BooleanToStrYesOrEmpty(RotDancerRec.OkWithSingleFlag)

            ' The partner's display name is resolved from PartnerId rather than stored in the
            ' record.
            row(FIELDNAME_PARTNER_NAME) = RotationPartnerNameFromPartnerId(RotDancerRec.PartnerId, LastThenFirstFlag)
            row(FIELDNAME_COUPLE_NAME) = RotDancerRec.CoupleName
            ' The partner-id cell is written only when PartnerId is not -1. For a new row it then
            ' keeps the table's default.
            If RotDancerRec.PartnerId <> -1 Then
                row(FIELDNAME_PARTNER_ID) = RotDancerRec.PartnerId
            End If
            SqrotDatabaseX.FirstAndLastNameFromDancerId(RotDancerRec.DancerId, FirstName, LastName)    'need this to handle the null entries
            row(FIELDNAME_FIRST_NAME) = FirstName
            row(FIELDNAME_LAST_NAME) = LastName
            ' A new row joins the table only after all of its fields are set.
            If NewRecordFlag Then   'add row to data source
                ds.Rows.Add(row)      'new row to table
            Else
                row.EndEdit()         'was modifiable
            End If

            '....also need to update DancerInfoRec
            DancerIndex = SQROTX.DancerIdToDancerIndex(RotDancerRec.DancerId)
            ' DancerIdToDancerIndex returns zero or less when the dancer is not in the
            ' DancerInfoRec array. In that case a message is shown and the array is not touched,
            ' although the grid row has already been updated.
            If DancerIndex <= 0 Then
                ErrorString1 = "MeDatasetRecordUpdate, DancerId= " & RotDancerRec.DancerId & " not found"
                MyMsgBox2X.MyMsgBox2NoReturn(ErrorString1, vbOKOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
            Else
                ' These fields mirror the record into the in-memory dancer array used by SQROTX.
                ' PartnerId goes into DesiredPartnerId.
                With SQROTX.DancerInfoRec(DancerIndex)
                    .DesiredPartnerId = RotDancerRec.PartnerId
                    .CoupleName = RotDancerRec.CoupleName
                    .LongName = RotDancerRec.LongName
                    .ShortName = RotDancerRec.ShortName
                    .Role = RotDancerRec.Role
                    .PreferredRole = RotDancerRec.PreferredRole
                    .Status = RotDancerRec.Status
                    .PaidFlag = RotDancerRec.PaidFlag
                    .Category = RotDancerRec.Category
                    .AttributeMask = RotDancerRec.AttributeMask
                    .OkWithSingleFlag = RotDancerRec.OkWithSingleFlag
                    .TagStr = RotDancerRec.TagStr
                    ' SitoutByInNOutMFlag is cleared on every update, not copied from the record.
                    .SitoutByInNOutMFlag = False     'need for compact squares too
                End With
            End If

            ds = Nothing

            ' Every row update restarts the remote-access upload timer.
            TimerRemoteAccessUpload.Start()

        Catch exc
            ExceptionRout.ExceptionMessage(exc, "")
        End Try
    End Sub

#End Region
    '-------------------------------------------------------------------------------
    Private Sub mnuDancerTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDancerTable.Click
        ' The menu click only forwards to MeDancerTable.
        MeDancerTable()
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub MeDancerTable()
        'the entry point to all the editing and selection of partners
        Dim Ia() As Integer
        '................................................................................
        Try
            ' The dancer table is shown first. The grid is then reloaded with LoadData(3) because
            ' details such as a temporary partner's name may have changed there.
            SQROTX.DancerTableShow()
            'some user information, such as temp partner name, might have been changed
            Ia = MeGetSelection()       'get back selection
            ' The selection is captured before the reload and restored after it, so the selected
            ' dancers stay selected.
            LoadData(3)
            MeRestoreSelection(Ia)

            ' Couple grouping in grid one and the second grid are rebuilt only when their flags
            ' are set.
            If GroupByCoupleOneFlag Then
                GroupByCoupleName(6, True)
            End If
            If GroupByCoupleTwoFlag Then
                Grid2Reload()
            End If
        Catch exc As Exception
            ExceptionRout.ExceptionMessage(exc, "")
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Private Sub AfterDisplayChange()
        'a display item was changed (from the status bar menu), do other routs and update
        '................................................................................
        Try
            ' The changed CurDynamicRec is saved for the current rotation before the status bar
            ' and columns are redrawn from it.
            DataStructuresX.DynamicRecWrite(CurDynamicRec, CurRotationRec.RotationId)
            StatusBarUpdateCounts()
            UpdateDisplayedColumns()
        Catch exc As Exception
            ExceptionRout.ExceptionMessage(exc, "")
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------------
    Private Sub mnuStatusBarSingles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStatusBarSingles.Click
        ' StatusBarType 1 is set for the singles view; the couples handler below uses 2.
        CurDynamicRec.StatusBarType = 1
        AfterDisplayChange()
    End Sub
    '-----------------------------------------------------------------------------------------------
    Private Sub mnuStatusBarCouples_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStatusBarCouples.Click
        CurDynamicRec.StatusBarType = 2
        AfterDisplayChange()
    End Sub
    '-----------------------------------------------------------------------------------------------
    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        'current row changed
        GridView1.Invalidate()
        ' Button enablement depends on the focused row, so the buttons are recomputed on each
        ' focus change.
        UpdateButtons()
    End Sub

    ''' <summary>
    ''' Row-count changes and selection changes, handled below, trigger the same repaint and button
    ''' refresh as focus changes.
    ''' </summary>
    Private Sub GridView1_RowCountChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridView1.RowCountChanged
        GridView1.Invalidate()
        UpdateButtons()
    End Sub

    ''' <summary>
    ''' A selection change also repaints grid one and refreshes the buttons.
    ''' </summary>
    Private Sub GridView1_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        GridView1.Invalidate()
        UpdateButtons()
    End Sub
#Region "Edit Dancer"
    ''' <summary>
    ''' Edits one selected dancer in a modal dialog, then refreshes the grid rows of the dancer and
    ''' of the old and new partners.
    ''' </summary>
    Public Sub OperatorEditInRotationDatabase()
        Dim DancerId As Integer
        Dim ModifiedFlag As Boolean
        Dim OrigPartnerId As Integer
        Dim RecDancer As RotDancerRecord

        Try
            ' GetOneDancerId returns zero or less when no single dancer is chosen, and then
            ' nothing happens.
            DancerId = GetOneDancerId("Edit")
            If DancerId <= 0 Then Exit Sub
            ' The record is read before the dialog opens so that the partner before the edit is
            ' known to UpdateAfterEdit.
            RecDancer = DataStructuresX.RotDancerRecRead(12, CurRotationRec.RotationId, DancerId, 0)
            OrigPartnerId = RecDancer.PartnerId
            ' QrTempShow is switched off while the edit dialog is open and back on after it
            ' closes.
            SQROTX.QrTempShow(cFalse)
            Dim frm As New frmDancerTableItemEdit()
            frm.IsNewFlag = False
            frm.DancerId = DancerId
            frm.ShowDialog()
            ModifiedFlag = frm.ModifiedFlag
            frm = Nothing
            SQROTX.QrTempShow(cTrue)

            ' Grid updates and notifications to linked instances happen only if the dialog reports
            ' a change.
            If ModifiedFlag Then
                UpdateAfterEdit(DancerId, OrigPartnerId)
                If SlaveX.SlaveModeFlag Then
                    SlaveX.SlaveDataChanged(DancerId, SlaveX.enumMS.StatusChanged, "")
                End If
                If SlaveX.MasterModeFlag Then
                    SlaveX.MasterDataChanged(DancerId, SlaveX.enumMS.StatusChanged, "")
                End If
            End If


        Catch exc As Exception
            ExceptionRout.ExceptionMessage(exc, "")
        End Try
    End Sub

    ''' <summary>
    ''' The menu click only forwards to OperatorEditInRotationDatabase.
    ''' </summary>
    Private Sub mnuEditDancerInDancerDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditDancerInDancerDatabase.Click
        OperatorEditInRotationDatabase()
    End Sub

#End Region
    '------------------------------------------------------------------------------------------------
    Private Sub UpdateAfterEdit(ByVal DancerId As Integer, ByVal OrigPartnerId As Integer)
        Dim Ia() As Integer
        Dim NewPartnerId As Integer
        Dim RecDancer As RotDancerRecord
        '................................................................................
        Try
            ' The selection is saved first because LoadData(2) below rebuilds the grid.
            Ia = MeGetSelection()
            ' The edited dancer is read again so the row shows what the dialog saved.
            RecDancer = DataStructuresX.RotDancerRecRead(16, CurRotationRec.RotationId, DancerId, 0)
            MeDatasetRecordUpdate(cFalse, RecDancer, 1)
            NewPartnerId = RecDancer.PartnerId

            ' The old partner's row is refreshed too, since its partner fields can change when the
            ' pairing changes. Read mode 1 is used, and a DancerId of zero or less means the
            ' record was not found.
            If OrigPartnerId > 0 Then
                RecDancer = DataStructuresX.RotDancerRecRead(17, CurRotationRec.RotationId, OrigPartnerId, 1)
                If RecDancer.DancerId > 0 Then    'might have been a temp that disappeared
                    MeDatasetRecordUpdate(cFalse, RecDancer, 2)
                End If
            End If

            ' The new partner is refreshed only if there is one and it differs from the old one.
            ' For example, a change from partner 12 to 20 refreshes the rows for the dancer, 12
            ' and 20. Keeping 12 refreshes only the dancer and 12.
            If NewPartnerId > 0 And NewPartnerId <> OrigPartnerId Then
                RecDancer = DataStructuresX.RotDancerRecRead(15, CurRotationRec.RotationId, NewPartnerId, 0)
                MeDatasetRecordUpdate(cFalse, RecDancer, 3)
            End If

            GridControl1.Invalidate()
            ' The selection is put back only while the second grid is visible.
            LoadData(2)

            If GridControl2.Visible Then
                MeRestoreSelection(Ia)
            End If
            StatusBarUpdateCounts()
            Me.Refresh()
        Catch exc As Exception
            ExceptionRout.ExceptionMessage(exc, "")
        End Try

    End Sub
    '------------------------------------------------------------------------------------------
    Private Sub mnuImportDancerListFromExistingRotation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportDancerListFromExistingRotation.Click
        MeImportDancerListFromExistingRotation()
    End Sub

    ''' <summary>
    ''' Imports the dancers of another rotation that are not yet in the current one, then reports
    ''' how many were added and how many were skipped.
    ''' </summary>
    Private Sub MeImportDancerListFromExistingRotation()
        Dim ErrorFlag As Boolean
        Dim DanceProgramListPrevious() As Integer
        Dim III As Integer
        Dim NoLongerInRotationFlag As Boolean
        Dim Msg As String
        Dim DancerId As Integer
        Dim III2 As Integer
        Dim RotationIdPrevious As Integer
        Dim NDanceProgramListPrevious As Integer
        Dim NDanceProgramListCurrent As Integer
        Dim NEmpty As Integer
        Dim NewStatus As Integer
        Dim MsgCaption As String
        Dim NAdded As Integer
        '..............................................................................
        NAdded = 0
        ' Scanner drops are held off for the whole import. ExitLabel pops this on every path,
        ' including early exits and exceptions.
        ScannerDropPush()

        Try
            '#1 fetch previous rotation
            RotationIdPrevious = -1
            ' RotationSelect returns the chosen rotation id in RotationIdPrevious, which starts at
            ' -1. A value of zero or less means no rotation was chosen.
            SQROTX.RotationSelect(RotationIdPrevious, CurRotationRec.RotationId, NoLongerInRotationFlag, 1)     'just find Id of selected Rotation
            If NoLongerInRotationFlag Then
                AfterEditInfo()
            End If
            If RotationIdPrevious <= 0 Then
                GoTo ExitLabel
            End If

            ' Both queries return DancerId values in order, one for the chosen rotation and one
            ' for the current rotation.
            MsgCaption = "SELECT DancerId FROM RotDancerTable WHERE RotationId = " & RotationIdPrevious & " ORDER BY DancerId"
            Dim rs1 As dao.Recordset = DatabaseRout2X.RecordsetOpenSql(RotationDatabaseX.RotationDatabase, MsgCaption, ErrorFlag, 0)
            If ErrorFlag Then GoTo ExitLabel
            MousePointerX.MousePush(Me, True)
            NEmpty = 0
            NDanceProgramListPrevious = rs1.RecordCount            'more forgiving if duplicates (just push up) 
            ' The array has RecordCount+1 slots and is filled from index 1, matching the 1-based
            ' arrays used elsewhere in this class.
            ReDim DanceProgramListPrevious(NDanceProgramListPrevious)
            With rs1
                If NDanceProgramListPrevious >= 1 Then
                    .MoveFirst()
                    Do While Not .EOF
                        NEmpty = NEmpty + 1
                        ' RsGet_Int32OrNegOne gives -1 for a missing DancerId.
                        DanceProgramListPrevious(NEmpty) = RsGet_Int32OrNegOne(rs1, "DancerId")
                        .MoveNext()
                    Loop
                End If
            End With
            DatabaseRout2X.RecordsetClose(rs1)
            MousePointerX.MousePop(Me)

            '#2 get current rotation
            MsgCaption = "SELECT DancerId FROM RotDancerTable WHERE RotationId = " & CurRotationRec.RotationId & " ORDER BY DancerId"
            ' The recordset variable is reused for the current rotation's dancers.
            rs1 = DatabaseRout2X.RecordsetOpenSql(RotationDatabaseX.RotationDatabase, MsgCaption, ErrorFlag, 0)
            If ErrorFlag Then GoTo ExitLabel
            MousePointerX.MousePush(Me, True)
            With rs1
                If .RecordCount > 0 Then
                    .MoveFirst()
                    While Not .EOF
                        NEmpty = NEmpty + 1
                        DancerId = RsGet_Int32OrNegOne(rs1, "DancerId")
                        ' Each current dancer is searched for in entries 1 to
                        ' NDanceProgramListPrevious. A result of -1 means the dancer is not in the
                        ' previous list.
                        III = ArraySearchX.IndexOfValueInInt32Array(DancerId, DanceProgramListPrevious, 1, NDanceProgramListPrevious)
                        ' A match is overwritten with -1 so the compaction below drops it. Here
                        ' NAdded counts dancers already present, not dancers added.
                        If III <> -1 Then             'if in both lists, flag as processed and increment counter
                            DanceProgramListPrevious(III) = -1
                            NAdded = NAdded + 1
                        End If
                        .MoveNext()
                    End While
                End If
            End With
            DatabaseRout2X.RecordsetClose(rs1)


            ' Entries still above zero are moved to the front in place. For example, previous
            ' [5,7,9] with current [7] gives [5,9] and a count of 2. When nothing matched, the
            ' list is used as read.
            If NAdded > 0 Then
                NDanceProgramListCurrent = 0  'this is what was NOT in the current list, these are new additions to the rotation
                For III2 = 1 To NDanceProgramListPrevious
                    If DanceProgramListPrevious(III2) > 0 Then
                        NDanceProgramListCurrent = NDanceProgramListCurrent + 1
                        DanceProgramListPrevious(NDanceProgramListCurrent) = DanceProgramListPrevious(III2)
                    End If
                Next
                ' Only the compacted count is passed on, so stale entries beyond it are ignored.
                NDanceProgramListPrevious = NDanceProgramListCurrent
            End If

            ' The last argument receives the number actually added. NewStatus therefore holds a
            ' count here.
            AddFromArrayUniqueId(DanceProgramListPrevious, NDanceProgramListPrevious, cFalse, NewStatus)

            ' This pops the cursor pushed before the current-rotation query.
            MousePointerX.MousePop(Me)      'pop mouse 

            'now update the program grid
            If GroupByCoupleOneFlag Then
                GroupByCoupleName(11, True)
            End If
            If GroupByCoupleTwoFlag Then
                Grid2Reload()
            End If
            ' Remote dancers are updated only when at least one dancer was added and remote access
            ' is on.
            If NewStatus > 0 Then
                If SQROTX.RemoteAccessOnFlag Then
                    RemoteUpdateDancers("MeImportDancerListFromExistingRotation", cTrue, cFalse)
                End If
            End If

            ' The count shown is the number of dancers actually added.
            Msg = PluralX.Plural(NewStatus, "dancer", 513) & "added"
            ' The second line of the message reports the already-present dancers counted earlier.
            If NAdded > 0 Then
                Msg = Msg & vbCrLf & vbCrLf & NAdded & " not added (already in rotation)"
            End If

            MyMsgBox2OwnerNoReturn(Me, Msg, vbOKOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")

        Catch exc As Exception
            ExceptionRout.ExceptionMessage(exc, "")
        End Try
' Early exits jump here so the scanner-drop push is always balanced.
ExitLabel:
        ScannerDropPop()

    End Sub

#Region " Add operator routs"
    '------------------------------------------------------------------------------------
    Private Sub AddFromArrayUniqueId(ByRef ArrayUniqueId() As Integer, ByVal NUniqueId As Integer, ByVal FromBarcodeProcessFlag As Boolean, ByRef NAdded As Integer)

        'NUniqueId is the number of additions to be made

        '............................................................................
        NAdded = 0
        ' AddIpFlag blocks re-entry. A nested call returns at once, with NAdded already set to
        ' zero.
        If AddIpFlag Then Exit Sub   're-entry flag
        Dim AddIp As clsInProgress
        Dim rs3 As dao.Recordset
        Dim III As Integer
        Dim Ok As Boolean
        '........................................................................................
        AddIpFlag = True
        ' One RotDancerTable recordset is opened and shared by every AddDancerById call in the
        ' loop.
        Try
            rs3 = DatabaseRout2X.RecordsetOpenTable(RotationDatabaseX.RotationDatabase, "RotDancerTable", False, 0)

            AddIp = New clsInProgress
            With AddIp
                .SetCallingForm(Me)
                .FormCaption = CurRotationRec.Description
                .IpMsgFontSize = 10
                .IpMessage = "Adding dancer(s) to rotation..."
                .CancelButtonVisible = cFalse
                .ParentHourglassCursor = True
                ' The gauge runs from 0 to NUniqueId and is set to the loop index after each
                ' dancer.
                .GaugeMaxValue = NUniqueId
                .GaugeVisible = True
                .BeginForm()       'main entry point
            End With

            ' The ids are read from indices 1 to NUniqueId. Events are pumped before and after
            ' each add so the progress form stays responsive.
            For III = 1 To NUniqueId
                AddIp.TryDoEvents()
                AddDancerById(rs3, ArrayUniqueId(III), FromBarcodeProcessFlag, False, Ok)
                If Ok Then
                    NAdded = NAdded + 1
                Else
                    ' When adding from a barcode file, the first dancer that cannot be added ends
                    ' the whole batch. The form and recordset are closed and control jumps to
                    ' ExitLabel, skipping the notifications and the grid refresh. In other cases a
                    ' failed add is only left out of the count.
                    If FromBarcodeProcessFlag Then  'processing a list of dancers (from a barcode file), if not found, looking for new unknown dancer
                        AddIp.EndForm()
                        DatabaseRout2X.RecordsetClose(rs3)
                        GoTo ExitLabel
                    End If

                End If

                AddIp.GaugeValue = III
                AddIp.TryDoEvents()
            Next
            DatabaseRout2X.RecordsetClose(rs3)

            ' Linked instances get one DancerAdd message with id -1 for the whole batch.
            If SlaveX.SlaveModeFlag Then
                SlaveX.SlaveDataChanged(-1, SlaveX.enumMS.DancerAdd, "")
            End If
            If SlaveX.MasterModeFlag Then
                SlaveX.MasterDataChanged(-1, SlaveX.enumMS.DancerAdd, "")
            End If

            AddIp.EndForm()

            ' The same progress object is reused for a second "Refreshing grid" phase, which runs
            ' only when something was added.
            If NAdded > 0 Then
                With AddIp
                    .FormCaption = CurRotationRec.Description
                    .IpMsgFontSize = 10
                    .IpMessage = "Refreshing grid..."
                    .CancelButtonVisible = cFalse
                    .ParentHourglassCursor = True
                    .GaugeVisible = cFalse
                    .SetCallingForm(Me)
                    .BeginForm()       'main entry point
                End With
                ' The rotation is saved before DancerInfoRec and the tip data are rebuilt from the
                ' database, and only then is the grid reloaded.
                MeRotationSave()
                UpdateDancerInfoRecFromDatabase(cFalse)        'recreates DancerInfoRecord array
                SqrotDatabaseX.TipDataReadAll(CurRotationRec.RotationId, "AddFromArrayUniqueId")
                StatusBarUpdateCounts()
                LoadData(3)

                XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl1)
                ' Every id in the input array is selected in both grids, including ids that were
                ' not added.
                XtraGridRout1X.XtraGridSelectByArrayUniqueId(GridControl1, ArrayUniqueId, 1, 1, NUniqueId)
                GridTwoSelectByArrayUniqueId(ArrayUniqueId, 1, NUniqueId)
                AddIp.EndForm()
                DancerTableEditedFlag = True
                ' The scanner is reset after a successful add when it is on.
                If SQROTX.ScannerOnFlag Then
                    ScannerReset(False)
                End If
            End If
            AddIp = Nothing

        Catch exc As Exception
            ExceptionRout.ExceptionMessage(exc, "")
        End Try

ExitLabel:
        ' The re-entry flag is cleared and the buttons refreshed on every path, including the
        ' barcode early exit and after an exception.
        AddIpFlag = False
        UpdateButtons()


    End Sub

#End Region

#Region " grid1 context menu column selection "

#End Region

End Class
End Namespace
