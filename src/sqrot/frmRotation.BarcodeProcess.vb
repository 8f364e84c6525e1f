' Handles barcode-scanner actions and adding dancers to the current rotation, and keeps the
' rotation grid, trace log, history menu and saved rotation record in step with the database.
' BarcodeProcess dispatches on the scanned action. Each dancer-level action reads the dancer's
' rotation record, changes a status, role, category, pairing or attribute bit, writes the record
' back, refreshes the grid dataset and appends a trace entry. It then reaches a shared tail that
' refreshes buttons and sends master/slave change messages. AddDancerById copies a dancer's
' DancerTable fields into a new rotation row through a recordset the caller supplies, and raises
' the shared dancer count. The remaining routines reset grid columns, prune and rebuild the
' history menu, switch the currency icon and save the current rotation.
#Region "Imports"
Imports System.IO
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base


#End Region

Namespace sqrot
Partial Class frmRotation
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Routines for Inifile Write and Read "

#End Region

#Region "Public Objects"
#End Region

#Region "Grid Column Data Structures"
#End Region

#Region "Lists of Grid Column Data Access Constants"
#End Region

#Region "Add Dancer to Rotation - Routine to add a dancer to the rotation"
    ''' <summary>
    ''' Adds one dancer to the current rotation (CurRotationRec) and reports the outcome through
    ''' SuccessFlag, which starts False. SuccessFlag becomes True in only two cases: a new rotation
    ''' row was written, or an existing row whose status was -7 was reset to
    ''' SQROTX.StatusOnAddToRotation. An existing row with any other status leaves SuccessFlag False
    ''' and changes nothing. RsRotDancer must be an open, updatable recordset that accepts the
    ''' fields written below; it stays open for the caller.
    ''' </summary>
    Public Sub AddDancerById(ByRef RsRotDancer As dao.Recordset, ByVal DancerId As Integer, ByVal FromBarcodeProcessFlag As Boolean, ByVal SendMasterSlaveMessageFlag As Boolean, ByRef SuccessFlag As Boolean)
        SuccessFlag = False

        ' Nothing is done while MeCloseIpFlag is set, so SuccessFlag stays False.
        If MeCloseIpFlag Then Exit Sub

        Try
            Dim SqlStmt As String
            Dim CoupleName As String
            Dim SingleName As String
            Dim DisplayName As String
            Dim Tag As String
            Dim Category As Integer
            Dim Role As Integer
            Dim PreferredRole As Integer
            Dim PartnerDancerId As Integer
            Dim WillDanceWithSingle As Boolean
            Dim Status As Short
            Dim ErrMsg As String
            Dim FoundFlag As Boolean
            Dim ErrorFlag As Boolean

            CoupleName = String.Empty
            SingleName = String.Empty
            DisplayName = String.Empty
            Tag = String.Empty

            ' The dancer must exist in DancerTable as exactly one row; any other record count is
            ' treated as not found.
            SqlStmt = "SELECT * FROM DancerTable WHERE DancerId = " & DancerId
            Dim RsDancer As dao.Recordset = DatabaseRout2X.RecordsetOpenSql(RotationDatabaseX.RotationDatabase, SqlStmt, ErrorFlag, 0)
            ' If the recordset cannot be opened, the routine leaves without a message and
            ' SuccessFlag stays False.
            If ErrorFlag Then Exit Sub

            With RsDancer
                FoundFlag = (.RecordCount = 1)
                If FoundFlag Then
                    .MoveFirst()
                    ' The RsGet helpers substitute defaults for missing values: -1 for the partner
                    ' id, False, empty text or zero. A null column therefore never raises an error
                    ' here.
                    PartnerDancerId = DatabaseRoutX.RsGet_Int32OrNegOne(RsDancer, "PartnerDancerId")
                    WillDanceWithSingle = DatabaseRoutX.RsGet_BooleanOrFalse(RsDancer, "WillDanceWithSingle")
                    CoupleName = DatabaseRoutX.RsGet_TextOrEmpty(RsDancer, FIELDNAME_COUPLE_NAME)
                    SingleName = DatabaseRoutX.RsGet_TextOrEmpty(RsDancer, "SingleName")
                    DisplayName = DatabaseRoutX.RsGet_TextOrEmpty(RsDancer, FIELDNAME_SHORT_NAME)
                    Tag = DatabaseRoutX.RsGet_TextOrEmpty(RsDancer, FIELDNAME_TAG)
                    Category = DatabaseRoutX.RsGet_Int32OrZero(RsDancer, FIELDNAME_CATEGORY)
                    Role = DatabaseRoutX.RsGet_Int32OrZero(RsDancer, FIELDNAME_ROLE)
                    PreferredRole = DatabaseRoutX.RsGet_Int32OrZero(RsDancer, FIELDNAME_PREFERRED_ROLE)
                    ' The dancer's AttributeMask is read into Status and later written back to the
                    ' rotation row's AttributeMask column, not to its status field.
                    Status = DatabaseRoutX.RsGet_Int16OrZero(RsDancer, "AttributeMask")
                Else
                    ' When the call comes from barcode processing, a missing dancer produces no
                    ' message here; interactive calls get a message box with the id and the record
                    ' count.
                    If FromBarcodeProcessFlag Then
                    Else
                        ErrMsg = "MeDancersAdd, DancerId=" _
                            & CStr(DancerId) _
                            & "  RecordCount=" _
                            & CStr(RsDancer.RecordCount)
                        MyMsgBox2X.MyMsgBox2NoReturn(ErrMsg, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                    End If
                End If
            End With
            ' The dancer recordset is closed before FoundFlag is reused for the rotation lookup
            ' below.
            DatabaseRout2X.RecordsetClose(RsDancer)

            If FoundFlag Then
                ' Second lookup: whether this dancer is already on the current rotation. One
                ' matching row counts as present; no row leads to the insert branch.
                SqlStmt = "SELECT * FROM RotDancerTable WHERE RotationId = " & CurRotationRec.RotationId _
                                                    & " AND DancerId = " & DancerId
                Dim RsRot As dao.Recordset = DatabaseRout2X.RecordsetOpenSql(RotationDatabaseX.RotationDatabase, SqlStmt, ErrorFlag, 0)
                If ErrorFlag Then Exit Sub

                FoundFlag = ((RsRot.RecordCount = 1))
                DatabaseRout2X.RecordsetClose(RsRot)

                If FoundFlag Then
                    'Dancer was already in database
                    Dim PreviousStatus As Integer = SqrotDatabaseX.DancerGetStatus(CurRotationRec.RotationId, DancerId)
                    ' A repeated add restores only a dancer whose stored status is -7. The record
                    ' is re-read, given the add-time status and written back, without touching the
                    ' dancer count or sending master/slave messages.
                    If PreviousStatus = -7 Then
                        Dim RotDancerRecX As DataStructuresX.RotDancerRecord = DataStructuresX.RotDancerRecRead(13, CurRotationRec.RotationId, DancerId, 0)
                        RotDancerRecX.Status = SQROTX.StatusOnAddToRotation
                        DataStructuresX.RotDancerRecWrite(RotDancerRecX)
                        SuccessFlag = True
                    End If
                Else

                    ' The rotation holds at most 600 dancers; at 600 the add is refused with a
                    ' message before any row is created.
                    If SQROTX.NumberOfDancers >= 600 Then
                        MyMsgBox2X.MyMsgBox2NoReturn("NumberOfDancers too large (C): " & CStr(SQROTX.NumberOfDancers), MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                        Exit Sub
                    End If

                    'Dancer not in database, add to database

                    With RsRotDancer
                        ' In the new row, identity and dancer data come from DancerTable, while
                        ' the star-tip flags and PaidFlag always start False for this rotation.
                        .AddNew()
                        DatabaseRoutX.RsUpdate_Int32(RsRotDancer, "RotationId", CurRotationRec.RotationId)
                        DatabaseRoutX.RsUpdate_Int32(RsRotDancer, "DancerId", DancerId)
                        DatabaseRoutX.RsUpdate_Int32(RsRotDancer, FIELDNAME_STATUS, SQROTX.StatusOnAddToRotation)
                        DatabaseRoutX.RsUpdate_Int32(RsRotDancer, "PartnerDancerId", PartnerDancerId)
                        DatabaseRoutX.RsUpdate_Text(RsRotDancer, FIELDNAME_COUPLE_NAME, CoupleName)
                        DatabaseRoutX.RsUpdate_Text(RsRotDancer, "SingleName", SingleName)
                        DatabaseRoutX.RsUpdate_Text(RsRotDancer, FIELDNAME_SHORT_NAME, DisplayName)
                        DatabaseRoutX.RsUpdate_Boolean(RsRotDancer, "WillDanceWithSingle", WillDanceWithSingle)
                        DatabaseRoutX.RsUpdate_Boolean(RsRotDancer, "DancesStarTipA", False)
                        DatabaseRoutX.RsUpdate_Boolean(RsRotDancer, "DancesStarTipB", False)
                        DatabaseRoutX.RsUpdate_Text(RsRotDancer, FIELDNAME_TAG, Tag)
                        DatabaseRoutX.RsUpdate_Boolean(RsRotDancer, "PaidFlag", False)
                        DatabaseRoutX.RsUpdate_Int32(RsRotDancer, FIELDNAME_CATEGORY, Category)
                        DatabaseRoutX.RsUpdate_Int32(RsRotDancer, FIELDNAME_ROLE, Role)
                        DatabaseRoutX.RsUpdate_Int32(RsRotDancer, FIELDNAME_PREFERRED_ROLE, PreferredRole)
                        DatabaseRoutX.RsUpdate_Int32(RsRotDancer, "AttributeMask", Status)
                        ' The row is committed before the count is raised, so an exception from
                        ' Update reaches the Catch with the count unchanged.
                        .Update(1, False)
                    End With
                    ' The global dancer count and the rotation record's NumDancers are kept equal;
                    ' for example, 41 dancers before the add gives 42 in both.
                    SQROTX.NumberOfDancers += 1
                    CurRotationRec.NumDancers = SQROTX.NumberOfDancers
                    If SQROTX.RemoteAccessOnFlag Then TimerRemoteAccessUpload.Start()

                    ' Callers pass False to suppress these messages. Otherwise the add is sent
                    ' through SlaveDataChanged, MasterDataChanged or both, depending on which mode
                    ' flags are set.
                    If SendMasterSlaveMessageFlag Then
                        If SlaveX.SlaveModeFlag Then
                            SlaveX.SlaveDataChanged(DancerId, SlaveX.enumMS.DancerAdd, "")
                        End If
                        If SlaveX.MasterModeFlag Then
                            SlaveX.MasterDataChanged(DancerId, SlaveX.enumMS.DancerAdd, "")
                        End If
                    End If

                    ' With remote access on, the upload timer is started and the remote dancer
                    ' list is refreshed at once.
                    If SQROTX.RemoteAccessOnFlag Then RemoteUpdateDancers("AddDancerById", True, False)

                    SuccessFlag = True
                End If
            End If

        Catch ex As Exception
            ' Any exception is reported and not rethrown. SuccessFlag is False at that point
            ' because each success path sets it only as its last step.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Carries out one scanned barcode action. DancerIdOne and DancerIdTwo default to -1, which
    ''' means no dancer for actions that need none and keeps the closing master/slave notifications
    ''' from firing. A dancer-level action that cannot find its dancer on the current rotation exits
    ''' early, which also skips UpdateButtons and those notifications.
    ''' </summary>
    Public Sub BarcodeProcess(Action As FunctionBarCodeDataRout.BarcodeAction, Optional DancerIdOne As Integer = -1, Optional DancerIdTwo As Integer = -1)
        ' Set DisplayTrace to True to show each action and its ids in a message box before
        ' processing.
        Dim DisplayTrace As Boolean = False
        If DisplayTrace Then MsgBox("Action = " & Action.ToString() _
                                        & vbCrLf & "IdOne = " & DancerIdOne _
                                        & vbCrLf & "IdTwo = " & DancerIdTwo)

        Try

            'Action is a enumeration specifying the type of action that is to happen
            'DancerIdOne represents a dancer Id for the primary dancer depending on the action
            'DancerIdTwo represents a dancer Id for the secondary dancer depending on the action
            '               that requires two dancers

            Dim Result As Integer
            Dim RotDancerRecX As DataStructuresX.RotDancerRecord
            Dim MeSlaveChangeNeeded As Boolean
            Dim NewStatus As Integer

            Select Case Action
                Case FunctionBarCodeDataRout.BarcodeAction.TOGGLE_STATUS
                    'The "Add" barcode acts as a toggle
                    '   if the dancer is not on the rotation, then they will be
                    '      added to it
                    '   if the dancer is on the rotation, then the status of the dancer
                    '      will be changed and a trace entry will be saved

                    'First check if dancer is already on the rotation

                    RotDancerRecX = DataStructuresX.RotDancerRecRead(20, CurRotationRec.RotationId, DancerIdOne, 1)

                    ' A DancerId of zero or less in the returned record means the dancer has no
                    ' row on the current rotation, so the scan becomes an add.
                    If RotDancerRecX.DancerId <= 0 Then

                        'Dancer is not on the rotation
                        'See if the dancer exists in the dancer database
                        Dim IdArray(1) As Integer
                        ' IdArray is filled from index 1, with a count of 1. A Result of zero or
                        ' less means nothing was added, which the trace reports as the dancer
                        ' being missing from DancerTable.
                        IdArray(1) = DancerIdOne
                        Dim IdArrayCount As Integer = 1

                        AddFromArrayUniqueId(IdArray, IdArrayCount, True, Result)
                        If Result <= 0 Then

                            'The dancer does not exist in the dancer table
                            TraceRoutX.TraceAppend("ID: " & DancerIdOne & " - dancer not found in Dancer Table", -100, "", 1)

                        Else

                            'The dancer exists in the dancer table 
                            'Add the dancer to the current rotation
                            RotDancerRecX = GetRotDancerRecForBarcode(DancerIdOne)
                            ' The record is re-read after the add so the trace entry carries the
                            ' dancer's name and data. If it still cannot be found, the routine
                            ' leaves without running the common tail.
                            If RotDancerRecX.DancerId <= 0 Then
                                Exit Sub
                            Else
                                TraceRoutX.TraceAppend(RotDancerRecX.LongName & "  -->  " & "Added to Rotation",
                                                       0,
                                                       DancerTraceData(RotDancerRecX, 0), 0)
                            End If
                        End If
                    Else

                        'Dancer is on the rotation

                        Dim SuppressDancerAbsentFlag As Boolean = False
                        ' These Static locals keep the last toggled dancer and the scan time
                        ' between calls, so a quick repeat scan of the same dancer can be
                        ' recognised. ScanDancerId starts at -1, so the first scan never matches.
                        Static ScanDancerId As Integer = -1
                        Static ScanDancerTime As DateTime = Now
                        ' This is captured before the status changes. A dancer leaving status -7
                        ' needs a full grid refresh and a master/slave message with id -1, sent
                        ' below.
                        MeSlaveChangeNeeded = (RotDancerRecX.Status = -7)
                        ' The repeat-scan window applies only when ScannerActionInd is 2. Example:
                        ' with a 5-second fade-out, a scan at t = 0 s and a repeat at t = 3 s give
                        ' 5 >= 3, so the repeat takes the cycle branch; a repeat at t = 6 s does
                        ' not.
                        If SQROTX.ScannerActionInd = 2 Then

                            'Check if the same dancer was scanned again within the popup fade-out time
                            If DancerIdOne = ScanDancerId Then
                                If (CDate(ScanDancerTime.AddSeconds(SQROTX.ScannerPopupFadeOutNumberOfSeconds)) >= CDate(Now)) Then
                                    SuppressDancerAbsentFlag = True
                                End If
                            End If
                        End If
                        ' Repeat scans step through a three-way cycle: 0 becomes -5, -5 becomes
                        ' -2, and anything else becomes 0. Example: a dancer at 0 scanned four
                        ' times in quick succession goes -2, 0, -5, -2, because only the first
                        ' scan uses the normal toggle.
                        If SuppressDancerAbsentFlag Then
                            Select Case RotDancerRecX.Status
                                Case 0
                                    NewStatus = -5
                                Case -5
                                    NewStatus = -2
                                Case Else
                                    NewStatus = 0
                            End Select
                        Else
                            ' Normal toggle: statuses -4, -1 and 0 become -2, and every other
                            ' status, -2 included, becomes 0. Two slow scans of a dancer at 0
                            ' therefore give -2 and then 0.
                            Select Case RotDancerRecX.Status
                                Case -4, -1, 0
                                    NewStatus = -2
                                Case Else
                                    NewStatus = 0
                            End Select
                        End If

                        ' The new status is applied through StatusUpdateOneDancer, and the trace
                        ' entry shows its text from GenNextTipWrapperX.StatusStr.
                        StatusUpdateOneDancer(DancerIdOne, NewStatus)
                        TraceRoutX.TraceAppend(RotDancerRecX.LongName & "  -->  " &
                                               GenNextTipWrapperX.StatusStr(NewStatus),
                                               NewStatus,
                                               DancerTraceData(RotDancerRecX, 0), 0)

                        'Save data for displaying of popup message if scan occurs again within the fade-out time
                        ScanDancerId = DancerIdOne
                        ' The time stamp is refreshed on every toggle, so each quick rescan
                        ' restarts the fade-out window for the next one.
                        ScanDancerTime = Now

                        ' After LvAllUpdateGrid reloads the grid, the id -1 is sent here rather
                        ' than the dancer's own id.
                        If MeSlaveChangeNeeded Then
                            LvAllUpdateGrid()
                            If SlaveX.SlaveModeFlag Then
                                SlaveX.SlaveDataChanged(-1, SlaveX.enumMS.StatusChanged, "")
                            End If
                            If SlaveX.MasterModeFlag Then
                                SlaveX.MasterDataChanged(-1, SlaveX.enumMS.StatusChanged, "")
                            End If
                        End If
                    End If

                ' Both actions require the dancer to be on the rotation and set a fixed status, -5
                ' for sit-out and -4 for must-dance, whatever the current status is.
                Case FunctionBarCodeDataRout.BarcodeAction.SITOUT, FunctionBarCodeDataRout.BarcodeAction.MUST_DANCE

                    'Dancer is on this rotation

                    RotDancerRecX = GetRotDancerRecForBarcode(DancerIdOne)
                    If RotDancerRecX.DancerId <= 0 Then
                        Exit Sub
                    End If

                    Select Case Action
                        Case FunctionBarCodeDataRout.BarcodeAction.SITOUT
                            NewStatus = -5
                        Case FunctionBarCodeDataRout.BarcodeAction.MUST_DANCE
                            NewStatus = -4
                    End Select

                    StatusUpdateOneDancer(DancerIdOne, NewStatus)

                    TraceRoutX.TraceAppend(RotDancerRecX.LongName & "  -->  " _
                                           & GenNextTipWrapperX.StatusStr(NewStatus) _
                                           , NewStatus _
                                           , DancerTraceData(RotDancerRecX, 0), 0)

                ' The flag is changed on the rotation record only, written to the database, then
                ' pushed into the grid dataset by MeDatasetRecordUpdate. The trace keeps the
                ' unchanged status and adds the flag data. The upload timer is started here
                ' regardless of RemoteAccessOnFlag.
                Case FunctionBarCodeDataRout.BarcodeAction.OK_WITH_SINGLE,
                     FunctionBarCodeDataRout.BarcodeAction.NOT_OK_WITH_SINGLE

                    'Dancer is on this rotation

                    RotDancerRecX = GetRotDancerRecForBarcode(DancerIdOne)
                    If RotDancerRecX.DancerId <= 0 Then
                        Exit Sub
                    End If

                    Select Case Action
                        Case FunctionBarCodeDataRout.BarcodeAction.OK_WITH_SINGLE
                            RotDancerRecX.OkWithSingleFlag = True
                        Case FunctionBarCodeDataRout.BarcodeAction.NOT_OK_WITH_SINGLE
                            RotDancerRecX.OkWithSingleFlag = False
                        Case Else
                            Exit Sub
                    End Select

                    'save record in the rotation dancer database
                    DataStructuresX.RotDancerRecWrite(RotDancerRecX)
                    MeDatasetRecordUpdate(False, RotDancerRecX, 4)

                    TraceRoutX.TraceAppend(RotDancerRecX.LongName & "  -->  " _
                                           & GenNextTipWrapperX.StatusStr(RotDancerRecX.Status) _
                                           , RotDancerRecX.Status _
                                           , DancerTraceData(RotDancerRecX, 8), 0)

                    'Calculations/displays will take place on reload of tips database
                    TimerRemoteAccessUpload.Start()

                ' When the tip display form is loaded, generation is handed to it. Otherwise
                ' NextTipType is set to 0 and TimerNextTip does the work on a later tick, after
                ' this routine has returned.
                Case FunctionBarCodeDataRout.BarcodeAction.GENERATE_NEXT_TIP
                    If SQROTX.TipDisplayLoadedFlag Then
                        FormTipDisplay.TipDispGenerateNextTip(0)
                    Else
                        NextTipType = 0
                        TimerNextTip.Start()
                    End If

                ' When the tip display form is loaded, this action does nothing here; without that
                ' form, MeDisplayCurrentTip shows the current tip.
                Case FunctionBarCodeDataRout.BarcodeAction.VIEW_CURRENT_TIP
                    If SQROTX.TipDisplayLoadedFlag Then
                    Else
                        MeDisplayCurrentTip()
                    End If

                ' The star-tip barcodes map to MeGenerateNextTip types 1, 2 and 5 for A, B and C.
                Case FunctionBarCodeDataRout.BarcodeAction.STAR_TIP_A
                    MeGenerateNextTip(1)

                Case FunctionBarCodeDataRout.BarcodeAction.STAR_TIP_B
                    MeGenerateNextTip(2)

                Case FunctionBarCodeDataRout.BarcodeAction.STAR_TIP_C
                    MeGenerateNextTip(5)

                Case FunctionBarCodeDataRout.BarcodeAction.UNDO_ONE
                    TipUndoCurrent(1)

                Case FunctionBarCodeDataRout.BarcodeAction.UNDO_ALL
                    TipUndoAll()

                ' Bulk actions change every dancer through MarkAllWithStatus and log one summary
                ' entry. The closing notifications fire only if the caller also passed a positive
                ' id.
                Case FunctionBarCodeDataRout.BarcodeAction.SET_ALL_TO_ABSENT
                    MarkAllWithStatus(-2)
                    TraceRoutX.TraceAppend("All --> Absent", -2, "", 0)

                Case FunctionBarCodeDataRout.BarcodeAction.SET_ALL_TO_READY
                    MarkAllWithStatus(0)
                    TraceRoutX.TraceAppend("All --> Ready", 0, "", 0)

                ' Role codes used here are 1 for boy and 2 for girl, written to the rotation
                ' record and then refreshed in the grid.
                Case FunctionBarCodeDataRout.BarcodeAction.ROLE_BOY,
                    FunctionBarCodeDataRout.BarcodeAction.ROLE_GIRL

                    'Dancer is on this rotation

                    RotDancerRecX = GetRotDancerRecForBarcode(DancerIdOne)
                    If RotDancerRecX.DancerId <= 0 Then
                        Exit Sub
                    End If

                    Select Case Action
                        Case FunctionBarCodeDataRout.BarcodeAction.ROLE_BOY
                            RotDancerRecX.Role = 1
                        Case FunctionBarCodeDataRout.BarcodeAction.ROLE_GIRL
                            RotDancerRecX.Role = 2
                    End Select

                    'save record in the rotation dancer database
                    DataStructuresX.RotDancerRecWrite(RotDancerRecX)
                    MeDatasetRecordUpdate(False, RotDancerRecX, 5)

                    TraceRoutX.TraceAppend(RotDancerRecX.LongName & "  -->  " _
                                           & GenNextTipWrapperX.StatusStr(RotDancerRecX.Status) _
                                           , RotDancerRecX.Status _
                                           , DancerTraceData(RotDancerRecX, 16), 0)

                ' Any-role actions set Role to 3 and record the preference separately:
                ' PreferredRole 1 for boy, 2 for girl, 3 for no preference.
                Case FunctionBarCodeDataRout.BarcodeAction.ROLE_ANY_PREFER_BOY,
                     FunctionBarCodeDataRout.BarcodeAction.ROLE_ANY_PREFER_GIRL,
                     FunctionBarCodeDataRout.BarcodeAction.ROLE_ANY_NO_PREFERENCE
                    'Dancer is on this rotation

                    RotDancerRecX = GetRotDancerRecForBarcode(DancerIdOne)
                    If RotDancerRecX.DancerId <= 0 Then
                        Exit Sub
                    End If

                    RotDancerRecX.Role = 3
                    Select Case Action
                        Case FunctionBarCodeDataRout.BarcodeAction.ROLE_ANY_PREFER_BOY
                            RotDancerRecX.PreferredRole = 1
                        Case FunctionBarCodeDataRout.BarcodeAction.ROLE_ANY_PREFER_GIRL
                            RotDancerRecX.PreferredRole = 2
                        Case FunctionBarCodeDataRout.BarcodeAction.ROLE_ANY_NO_PREFERENCE
                            RotDancerRecX.PreferredRole = 3
                    End Select

                    'save record in the rotation dancer database
                    DataStructuresX.RotDancerRecWrite(RotDancerRecX)
                    MeDatasetRecordUpdate(False, RotDancerRecX, 6)

                    TraceRoutX.TraceAppend(RotDancerRecX.LongName & "  -->  " _
                                           & GenNextTipWrapperX.StatusStr(RotDancerRecX.Status) _
                                           , RotDancerRecX.Status _
                                           , DancerTraceData(RotDancerRecX, 16), 0)

                ' The category is written from named constants; the record is saved, the grid
                ' dataset refreshed, and the trace gets the category data.
                Case FunctionBarCodeDataRout.BarcodeAction.CATEGORY_NORMAL,
                     FunctionBarCodeDataRout.BarcodeAction.CATEGORY_ANGEL,
                     FunctionBarCodeDataRout.BarcodeAction.CATEGORY_STUDENT

                    'Dancer is on this rotation

                    RotDancerRecX = GetRotDancerRecForBarcode(DancerIdOne)
                    If RotDancerRecX.DancerId <= 0 Then
                        Exit Sub
                    End If

                    ' The category values are: Normal 0, Angel 1, Student -1.
                    Select Case Action
                        Case FunctionBarCodeDataRout.BarcodeAction.CATEGORY_NORMAL
                            RotDancerRecX.Category = CATEGORY_NORMAL
                        Case FunctionBarCodeDataRout.BarcodeAction.CATEGORY_ANGEL
                            RotDancerRecX.Category = CATEGORY_ANGEL
                        Case FunctionBarCodeDataRout.BarcodeAction.CATEGORY_STUDENT
                            RotDancerRecX.Category = CATEGORY_STUDENT
                    End Select

                    'save record in the rotation dancer database
                    DataStructuresX.RotDancerRecWrite(RotDancerRecX)
                    MeDatasetRecordUpdate(False, RotDancerRecX, 7)

                    TraceRoutX.TraceAppend(RotDancerRecX.LongName & "  -->  " _
                                           & GenNextTipWrapperX.StatusStr(RotDancerRecX.Status) _
                                           , RotDancerRecX.Status _
                                           , DancerTraceData(RotDancerRecX, 32), 0)

                ' A split needs the dancer and a partner who is also on this rotation. If either
                ' is missing, this is logged with code -100 and nothing is changed.
                Case FunctionBarCodeDataRout.BarcodeAction.SPLIT

                    'Dancer is on this rotation

                    RotDancerRecX = GetRotDancerRecForBarcode(DancerIdOne)
                    If RotDancerRecX.DancerId <= 0 Then
                        Exit Sub
                    End If

                    Dim PartnerId As Integer = RotDancerRecX.PartnerId
                    If PartnerId <= 0 Then
                        TraceRoutX.TraceAppend(RotDancerRecX.LongName & " has no partner", -100, DancerTraceData(RotDancerRecX, 0), 1)
                        Exit Sub
                    End If
                    Dim RotDancerRecY As DataStructuresX.RotDancerRecord = DataStructuresX.RotDancerRecRead(21, CurRotationRec.RotationId, PartnerId, 1)
                    If RotDancerRecY.DancerId <= 0 Then
                        TraceRoutX.TraceAppend(RotDancerRecX.LongName & " has no partner", -100, DancerTraceData(RotDancerRecX, 0), 1)
                        Exit Sub
                    End If

                    ' Both sides are cleared to PartnerId -1 and an empty CoupleName, and each is
                    ' written and refreshed separately, so neither record is left pointing at the
                    ' other.
                    RotDancerRecX.PartnerId = -1
                    RotDancerRecX.CoupleName = String.Empty
                    DataStructuresX.RotDancerRecWrite(RotDancerRecX)
                    MeDatasetRecordUpdate(False, RotDancerRecX, 8)

                    RotDancerRecY.PartnerId = -1
                    RotDancerRecY.CoupleName = String.Empty
                    DataStructuresX.RotDancerRecWrite(RotDancerRecY)
                    MeDatasetRecordUpdate(False, RotDancerRecY, 9)

                    TraceRoutX.TraceAppend("Now Singles:" _
                                           & vbCrLf & "    " & RotDancerRecX.LongName _
                                           & vbCrLf & "    " & RotDancerRecY.LongName _
                                           , -100, "", 0)

                ' JoinNew does the joining with both ids; the closing tail then notifies for each
                ' positive id.
                Case FunctionBarCodeDataRout.BarcodeAction.Join
                    JoinNew(DancerIdOne, DancerIdTwo)

                Case FunctionBarCodeDataRout.BarcodeAction.AttributeFlag
                    'Toggle current attribute flag
                    RotDancerRecX = GetRotDancerRecForBarcode(DancerIdOne)
                    If RotDancerRecX.DancerId <= 0 Then
                        Exit Sub
                    End If

                    ' This toggles bit &H1. &HFFFES is the Short -2, all bits set except bit 0, so
                    ' the And clears only that bit. Example: a mask of &H0B becomes &H0A, and the
                    ' Or turns &H0A back into &H0B.
                    If (RotDancerRecX.AttributeMask And &H1) <> 0 Then
                        RotDancerRecX.AttributeMask = RotDancerRecX.AttributeMask And &HFFFES
                    Else
                        RotDancerRecX.AttributeMask = RotDancerRecX.AttributeMask Or &H1
                    End If
                    DataStructuresX.RotDancerRecWrite(RotDancerRecX)
                    MeDatasetRecordUpdate(False, RotDancerRecX, 111)

                    TraceRoutX.TraceAppend(RotDancerRecX.LongName & "  -->  " _
                                           & GenNextTipWrapperX.StatusStr(RotDancerRecX.Status) _
                                           , RotDancerRecX.Status _
                                           , DancerTraceData(RotDancerRecX, 64), 0)

                Case FunctionBarCodeDataRout.BarcodeAction.AttributeNone,
                        FunctionBarCodeDataRout.BarcodeAction.AttributeOne,
                        FunctionBarCodeDataRout.BarcodeAction.AttributeTwo,
                        FunctionBarCodeDataRout.BarcodeAction.AttributeThree,
                        FunctionBarCodeDataRout.BarcodeAction.AttributeFour,
                        FunctionBarCodeDataRout.BarcodeAction.AttributeFive,
                        FunctionBarCodeDataRout.BarcodeAction.AttributeSix

                    RotDancerRecX = GetRotDancerRecForBarcode(DancerIdOne)
                    If RotDancerRecX.DancerId <= 0 Then
                        Exit Sub
                    End If

                    'Remove current Number attribute
                    Dim RemoveMask As Int16 = &H2 Or &H4 Or &H8 Or &H10 Or &H20 Or &H40
                    ' RemoveMask is &H7E, bits 1 to 6. Clearing these leaves bit 0 and any higher
                    ' bits alone, so after this action at most one numbered attribute is set.
                    ' Example: &H09 scanned with AttributeFive becomes &H01, then &H21.
                    RotDancerRecX.AttributeMask = RotDancerRecX.AttributeMask And (Not RemoveMask)

                    'Turn on attribute based on which character was scanned
                    Select Case Action
                        Case FunctionBarCodeDataRout.BarcodeAction.AttributeOne
                            RotDancerRecX.AttributeMask = RotDancerRecX.AttributeMask Or &H2
                        Case FunctionBarCodeDataRout.BarcodeAction.AttributeTwo
                            RotDancerRecX.AttributeMask = RotDancerRecX.AttributeMask Or &H4
                        Case FunctionBarCodeDataRout.BarcodeAction.AttributeThree
                            RotDancerRecX.AttributeMask = RotDancerRecX.AttributeMask Or &H8
                        Case FunctionBarCodeDataRout.BarcodeAction.AttributeFour
                            RotDancerRecX.AttributeMask = RotDancerRecX.AttributeMask Or &H10
                        Case FunctionBarCodeDataRout.BarcodeAction.AttributeFive
                            RotDancerRecX.AttributeMask = RotDancerRecX.AttributeMask Or &H20
                        Case FunctionBarCodeDataRout.BarcodeAction.AttributeSix
                            RotDancerRecX.AttributeMask = RotDancerRecX.AttributeMask Or &H40
                        Case FunctionBarCodeDataRout.BarcodeAction.AttributeNone
                            'leave Number attribute removed
                        Case Else
                            'Should never happen
                            Exit Sub
                    End Select

                    'save record in the rotation dancer database
                    DataStructuresX.RotDancerRecWrite(RotDancerRecX)

                    'Display new TypeNumber in button group(s)
                    MeDatasetRecordUpdate(False, RotDancerRecX, 112)

                    TraceRoutX.TraceAppend(RotDancerRecX.LongName & "  -->  " _
                                           & GenNextTipWrapperX.StatusStr(RotDancerRecX.Status) _
                                           , RotDancerRecX.Status _
                                           , DancerTraceData(RotDancerRecX, 128), 0)

                ' An unknown action is only logged, with code -100; the shared tail below still
                ' runs.
                Case Else
                    TraceRoutX.TraceAppend("Unexpected barcode action: " _
                                           & Action.ToString(), -100, "", 1)
            End Select

            ' Common tail for every action that did not exit early. It refreshes the buttons, then
            ' sends a status-changed message for each positive dancer id in whichever master/slave
            ' modes are on.
            UpdateButtons()

            If DancerIdOne > 0 Then
                If SlaveX.SlaveModeFlag Then
                    SlaveX.SlaveDataChanged(DancerIdOne, SlaveX.enumMS.StatusChanged, "")
                End If
                If SlaveX.MasterModeFlag Then
                    SlaveX.MasterDataChanged(DancerIdOne, SlaveX.enumMS.StatusChanged, "")
                End If
            End If

            If DancerIdTwo > 0 Then
                If SlaveX.SlaveModeFlag Then
                    SlaveX.SlaveDataChanged(DancerIdTwo, SlaveX.enumMS.StatusChanged, "")
                End If
                If SlaveX.MasterModeFlag Then
                    SlaveX.MasterDataChanged(DancerIdTwo, SlaveX.enumMS.StatusChanged, "")
                End If
            End If

        Catch ex As Exception
            ' Exceptions are reported and not rethrown. Steps already completed, such as a record
            ' write, are not rolled back.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' Restores the grid's default column set and then best-fits all columns, so widths match the
    ''' restored layout. UpdateAfterModifyVisibleColumns then reacts to the new set of visible
    ''' columns.
    ''' </summary>
    Private Sub mnuStandardColumnsDefault_Click_Click(sender As System.Object, e As System.EventArgs) Handles mnuStandardColumnsDefault.Click
        XtraGridColumnsX.XtraGridColumnsDefaultAll(Me, GridControl1, MeGridInfo)
        XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl1)
        UpdateAfterModifyVisibleColumns()
    End Sub

    ''' <summary>
    ''' Keeps only history entries whose ItemData matches a RotationId in RotationTable, updates
    ''' their display text from that rotation's Description, and rebuilds the history menu.
    ''' </summary>
    Private Sub MeHistoryMenuUpdate()
        Try
            ' The history list and menu are not maintained while the form runs in master or slave
            ' mode.
            If (SlaveX.MasterModeFlag Or SlaveX.SlaveModeFlag) Then Exit Sub

            ' Duplicates are removed first, so NHistory and the indexes below refer to the final
            ' list.
            RotationHistory.RemoveDuplicatesByItemData()
            Dim NHistory As Integer = RotationHistory.NHistory

            'Delete any old history database name that have been deleted by another
            'process; that is, history db names for files that no longer exist
            'First create a boolean array that has a flag for each current history
            'database name.  Initialize to false.

            Dim DbNameExists(NHistory) As Boolean
            ' DbNameExists is indexed 1 to NHistory, in step with the history list, and every flag
            ' starts False.
            For i As Integer = 1 To NHistory
                DbNameExists(i) = False
            Next

            'Next load all history database names to the first solution table with a
            'file name matching a current RotationHistory.ItemData name set the
            'DbNameExists flag to true if we found a match, reset the RotationHistory.Item
            'name to match the solution table name

            Dim CheckRotationRec As New DataStructuresX.RotationRecord
            Dim RsFile As dao.Recordset
            Dim FoundFlag As Boolean
            ' RotationTable is opened in full, and every rotation row is compared against every
            ' history entry.
            RsFile = DatabaseRout2X.RecordsetOpenTable(RotationDatabaseX.RotationDatabase, "RotationTable", FoundFlag)
            ' FoundFlag is RecordsetOpenTable's error flag: True when RotationTable cannot be opened,
            ' and the history list and menu are then left unchanged.
            If FoundFlag Then Exit Sub

            With RsFile
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do Until .EOF
                        CheckRotationRec = DataStructuresX.RotationRecFromRecordset(RsFile)
                        ' History entries store the rotation id as text, so the id is converted
                        ' before comparing. The first matching entry takes the rotation's
                        ' Description as its display text.
                        Dim FileName As String = CheckRotationRec.RotationId.ToString()
                        For i As Integer = 1 To NHistory
                            If (RotationHistory.ItemData(i) = FileName) Then
                                DbNameExists(i) = True
                                RotationHistory(i) = CheckRotationRec.Description
                                Exit For
                            End If
                        Next i
                        .MoveNext()
                    Loop
                End If
            End With
            DatabaseRout2X.RecordsetClose(RsFile)

            'Finally delete any database names that do not exist from the history list

            For i As Integer = NHistory To 1 Step -1
                ' Deleting from the highest index down keeps the indexes still to be visited
                ' valid. Example: with three entries where 1 and 3 are stale, entry 3 is removed
                ' first, so entry 1 is still at index 1 when its turn comes.
                If Not DbNameExists(i) Then
                    RotationHistory.DeleteByIndex(i)
                End If
            Next i

            ' mnuFileHistory holds the history menu items that History2X.HistoryMenuUpdate fills beside
            ' mnuDashFileHistory.
            History2X.HistoryMenuUpdate(RotationHistory, mnuFileHistory, mnuDashFileHistory)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the paid column's icon to SQROTX.GifCurrency both in the stored column info MeGridInfo
    ''' and on the live grid column, so the two agree.
    ''' </summary>
    Public Sub UpdateCurrency()
        Try
            MeGridInfo.SetGifIndexByFieldName(FIELDNAME_PAID, SQROTX.GifCurrency)
            XtraGridRout1X.XtraGridColumnSetGifIndex(GridControl1, FIELDNAME_PAID, SQROTX.GifCurrency)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the dancer id returned by XtraGridGetUniqueIdOfOnlySelectedRow in SaveDancerId, then
    ''' writes the whole current rotation record.
    ''' </summary>
    Private Sub MeRotationSave()
        Try
            CurRotationRec.SaveDancerId = XtraGridRout1X.XtraGridGetUniqueIdOfOnlySelectedRow(GridControl1)
            DataStructuresX.RotationRecWrite(CurRotationRec)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

End Class
End Namespace
