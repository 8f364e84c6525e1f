' Turns barcode scans typed in by a keyboard-wedge scanner into dancer, global-ID and function
' actions, and holds a group of menu handlers for the rotation form. KeysHook_KeyDown sees every
' key. It waits for the "/" then "Z" prefix, collects the barcode characters until the configured
' terminator, and then places the finished string in the ScannerBuffer ring by advancing
' ScannerBufferLastFilled. TimerScannerBuffer_Tick drains that ring from
' ScannerBufferLastProcessed, one scan per tick, and dispatches on the "Z1", "Z2" or "Z3" prefix,
' optionally echoing to the scanner debug window. The remaining handlers set dancer status bits,
' toggle the condensed grid style and name order, and switch remote access or tip commands.
Imports System.Text
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Registrator

Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    '##############################################################################################################################################################

    Private Enum BM
        ''' <summary>
        ''' The values count up from zero, so dimension comes out as 16, one more than
        ''' SHOW_CONDENSED at 15.
        ''' </summary>
        ADD_DANCERS = 0
        TIP_GENERATE
        TIP_OPEN
        TIP_UNDO
        TIP_CURRENT
        READY
        MUST_DANCE
        SITOUT
        ABSENT
        SPLIT
        JOIN
        DANCER_INFO
        EDIT_DANCER_THIS_ROTATION
        PREFERENCES_THIS_ROTATION
        SHOW_STANDARD
        SHOW_CONDENSED
        dimension   '    end marker == size of the array
    End Enum 'BM

    ''' <summary>
    ''' Holds the values gathered for one dancer popup: the header, the selection count, partner and
    ''' couple names, and ids. Each choice is a separate Boolean, with one flag per option (for
    ''' example RoleAny, RoleBoy and RoleGirl), plus three star-tip texts.
    ''' </summary>
    Structure PopUpDataRecord
        Dim Header As String
        Dim NSelected As Integer
        Dim HasPartnerFlag As Boolean
        Dim PartnerId As Integer
        Dim PartnerName As String
        Dim CoupleName As String
        Dim StatusReady As Boolean
        Dim StatusSitout As Boolean
        Dim StatusAbsent As Boolean
        Dim StatusMustDance As Boolean
        Dim RoleAny As Boolean
        Dim RoleBoy As Boolean
        Dim RoleGirl As Boolean
        Dim PreferredRole As Integer
        Dim CategoryNormal As Boolean
        Dim CategoryAngel As Boolean
        Dim CategoryStudent As Boolean
        Dim PaidNo As Boolean
        Dim PaidYes As Boolean
        Dim VaccinatedNo As Boolean
        Dim VaccinatedYes As Boolean
        Dim OkWithSingle As Boolean
        Dim NotOkWithSingle As Boolean
        Dim StarTipAYes As Boolean
        Dim StarTipANo As Boolean
        Dim StarTipBYes As Boolean
        Dim StarTipBNo As Boolean
        Dim StarTipCYes As Boolean
        Dim StarTipCNo As Boolean
        Dim StarTipAText As String
        Dim StarTipBText As String
        Dim StarTipCText As String
        Dim DisplayPaidFlag As Boolean
        Dim DisplayVaccinatedFlag As Boolean
        Dim DancerId As Integer
        Dim GlobalId As Integer
    End Structure




    ''' <summary>
    ''' Applies one status bit to every selected dancer. For each dancer it reads the record, clears
    ''' the six selectable bits, sets the bit named by Param, writes the record back and refreshes
    ''' the dataset row. It then calls AFterStatusUpdates once for the whole selection, so master or
    ''' slave copies hear of the change a single time.
    ''' </summary>
    Public Sub OperatorInMOutN(ByVal Param As Short)
        Try

            '* get selected dancers
            Dim NArraySelectedUniqueId As Integer
            ' The loop below reads entries 1 through the count, so the returned array is used from
            ' index 1; a count of zero or less leaves nothing to do.
            Dim ArraySelectedUniqueId() As Integer = GetSelectedIds(NArraySelectedUniqueId)
            If NArraySelectedUniqueId <= 0 Then
                Exit Sub
            End If

            '* in vs out
            For Pos As Integer = 1 To NArraySelectedUniqueId

                '* get this dancer record
                Dim D As DataStructuresX.RotDancerRecord = DataStructuresX.RotDancerRecRead(23, CurRotationRec.RotationId, ArraySelectedUniqueId(Pos), 0)

                ' Ids of zero or less are skipped without writing, so a failed read changes
                ' nothing.
                If D.DancerId > 0 Then

                    '* reset selected bits
                    Dim SelectedBitMask As Short = 126

                    ' 126 is 2+4+8+16+32+64, so this clears exactly those six bits and keeps bit 1
                    ' and everything from 128 upward.
                    D.AttributeMask = D.AttributeMask And (Not SelectedBitMask)

                    '* member selection
                    Select Case Param
                        ' Only these six values set a bit, which leaves at most one of the six
                        ' set. Any other Param only clears them. Example: mask 138 (128+8+2) with
                        ' Param 16 becomes 128 after clearing, then 144.
                        Case 2 : D.AttributeMask = D.AttributeMask Or 2S
                        Case 16 : D.AttributeMask = D.AttributeMask Or 16S
                        Case 32 : D.AttributeMask = D.AttributeMask Or 32S
                        Case 4 : D.AttributeMask = D.AttributeMask Or 4S
                        Case 64 : D.AttributeMask = D.AttributeMask Or 64S
                        Case 8 : D.AttributeMask = D.AttributeMask Or 8S

                    End Select

                    '* update dancer record
                    DataStructuresX.RotDancerRecWrite(D)

                    '* update dataset 
                    MeDatasetRecordUpdate(False, D, 213)

                End If

            Next 'Pos

            '* warm restart
            AFterStatusUpdates(ArraySelectedUniqueId, NArraySelectedUniqueId)

        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Sub 'OperatorInMOutN

    ''' <summary>
    ''' Passes a status change on to the linked instance. Slave mode is tested first, so a form that
    ''' has both flags set reports only as a slave; with neither flag set nothing is sent.
    ''' </summary>
    Private Sub AFterStatusUpdates(ByRef ArraySelectedUniqueId() As Integer,
                                   ByVal NArraySelectedUniqueId As Integer)
        Try

            '* if in slave mode and 1 dancer is selected, pass the selection to the slave
            If SlaveModeFlag Then
                ' Only a single selection is passed by id, read from index 1 of the array; zero or
                ' several selected dancers are sent as -1.
                If NArraySelectedUniqueId = 1 Then
                    SlaveDataChanged(ArraySelectedUniqueId(1), enumMS.StatusChanged, "")
                Else
                    SlaveDataChanged(-1, enumMS.StatusChanged, "")
                End If

            ElseIf MasterModeFlag Then
                If NArraySelectedUniqueId = 1 Then
                    MasterDataChanged(ArraySelectedUniqueId(1), enumMS.StatusChanged, "")
                Else
                    MasterDataChanged(-1, enumMS.StatusChanged, "")
                End If

            End If

        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Sub 'AFterStatusUpdates

    ''' <summary>
    ''' The flag flips first, so the helper below saves, checks and draws the new value.
    ''' </summary>
    Private Sub mnuCondensedStyleMinimal_Click(sender As Object, e As System.EventArgs) Handles mnuCondensedStyleMinimal.Click

        Grid2StyleMinimalFlag = Not (Grid2StyleMinimalFlag)

        '* save flag, checkmark, show/no-show grid lines
        AfterCondensedStyleMinimalToggle()

    End Sub 'mnuCondensedStyleMinimal

    ''' <summary>
    ''' Saves the condensed-style flag, matches the menu check mark to it and repaints the condensed
    ''' grid. This keeps the registry, the menu and the display in step after every toggle.
    ''' </summary>
    Private Sub AfterCondensedStyleMinimalToggle()
        Try

            RegistryWriteBoolean(REG_CONDENSED_STYLE_MINIMAL, Grid2StyleMinimalFlag)

            MenuCheckItem(mnuCondensedStyleMinimal, Grid2StyleMinimalFlag)

            ' The grid lines are shown only when the minimal style is off.
            XtraGridShowGridLines(GridControl2, Not (Grid2StyleMinimalFlag))

            ' Invalidate forces GridView2 to repaint with the new line setting.
            GridView2.Invalidate()

        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Sub 'AfterCondensedStyleMinimalToggle


    ''' <summary>
    ''' Appends text to the scanner debug window. The window is created and shown, owned by this
    ''' form, on first use, and created again if the user has closed it.
    ''' </summary>
    Public Sub ScannerDebugAppend(ByVal TextToAppend As String, _
                                  Optional ByVal CrlfFlag As Boolean = False, _
                                  Optional ByVal ColorInd As Integer = 0)
        Try

            ' A closed form is disposed, so the IsDisposed test recreates the window instead of
            ' writing to a dead one.
            If (FormScannerDebug Is Nothing) OrElse FormScannerDebug.IsDisposed Then
                FormScannerDebug = New frmScannerDebug()
                With FormScannerDebug
                    .Owner = Me
                    .Show()
                End With
            End If
            ' When CrlfFlag is set, the line break is written in colour 0 whatever ColorInd the
            ' text used.
            FormScannerDebug.AppendText(TextToAppend, ColorInd)
            If CrlfFlag Then
                FormScannerDebug.AppendText(vbCrLf, 0)
            End If

        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Sub 'ScannerDebugAppend

    ''' <summary>
    ''' The consumer side of the scanner ring buffer. Each tick it takes at most one new scan and
    ''' dispatches it by prefix; scans still in the buffer wait for later ticks.
    ''' </summary>
    Private Sub TimerScannerBuffer_Tick(sender As System.Object, e As System.EventArgs) Handles TimerScannerBuffer.Tick
        ' The static Running flag blocks a second tick from entering while one is still
        ' processing. This matters because the handlers called below can raise events or show
        ' windows.
        Static Running As Boolean = False

        If Running Then Exit Sub
        Running = True

        Try

            Dim GlobalScanned As Boolean
            Dim ScanValue As Integer
            Dim ScanFlag As Boolean

            '* any scanned barcodes to process?
            If ScannerBufferLastFilled = ScannerBufferLastProcessed Then Exit Try

            Dim I As Integer = ScannerBufferLastFilled
            Do While I <> ScannerBufferLastProcessed

                '* get next barcode from buffer
                ScannerBufferLastProcessed += 1
                ' Slots run from 0 to MAX_N_SCANNER_BUFFER inclusive, the same wrap that
                ' KeysHook_KeyDown uses when filling.
                If ScannerBufferLastProcessed > MAX_N_SCANNER_BUFFER Then
                    ScannerBufferLastProcessed = 0
                End If
                Dim ProcessString As String = ScannerBuffer(ScannerBufferLastProcessed)

                '* global ID
                '*
                '* Global scanned will be Z3GGGGNNNNNN
                '* G digits = global
                '* N digits = int
                If ProcessString.StartsWith("Z3") _
                Then

                    '* extract value
                    GlobalScanned = True

                    '* parse string into global ID and checksum
                    If (ProcessString.Length >= 8) AndAlso (ProcessString.Substring(2, 4) <> "0000") Then
                        '* barcode has a checksum
                        '* verify the checksum

                        '* get the global ID and its checksum
                        Dim GidString As String = ProcessString.Substring(2, 4)
                        ' The checksum is everything from position 6 to the end, whatever its
                        ' length.
                        Dim ChecksumString As String = ProcessString.Substring(6)

                        '* calculate the checksum from the global ID
                        Dim GidChecksum As Integer = CInt("&H" & GidString)
                        ' Example: "Z3001A26" gives hex "001A" = 26 and checksum "26" = 26. They
                        ' match, so ScanValue 26 is used as the global ID. Non-hex characters make
                        ' CInt throw, which is caught below.
                        ScanValue = ValInt32(ChecksumString)

                        '* verify
                        GlobalScanned = (GidChecksum = ScanValue)
                        ' On a mismatch the scan is only reported, to the debug window when
                        ' debugging or to the trace otherwise, and it is never processed.
                        If Not (GlobalScanned) Then
                            If SQROTX.ScannerDebugFlag Then
                                Dim Temp As String
                                Temp = "   GID Checksum Failure" & _
                                    vbCrLf & "   Check Value = " & GidChecksum & _
                                    vbCrLf & "    Scan Value = " & ScanValue
                                ScannerDebugAppend(Temp, True, 0)
                            Else
                                TraceAppend("Checksum Failure - Global ID" & vbCrLf & vbCrLf & _
                                            "Check Value = " & GidChecksum & vbCrLf & _
                                            " Scan Value = " & ScanValue & vbCrLf & vbCrLf & _
                                            "BARCODE NOT PROCESSED", -100, "", 0)
                            End If
                        End If
                    Else
                        '* no checksum

                        ScanValue = ValInt32(ProcessString.Substring(2))
                    End If

                    ' ScanFlag is passed in unset, and its value is not used afterwards in this
                    ' handler.
                    If GlobalScanned Then

                        '* save the scan in the most recently scanned list
                        BarcodeGlobalScanned(ScanValue, ScanFlag, 0)

                        '* scannerdebug only
                        If SQROTX.ScannerDebugFlag Then
                            ScannerDebugAppend(vbCrLf & "GID=" & ScanValue & " -- " & GlobalIdToDancerName(ScanValue), True, 1)
                        End If

                    End If

                ElseIf ProcessString.StartsWith("Z2") Then
                    '*
                    '* if it is z2rrrr, an idcard barcode
                    '*
                    Dim NumberScanned As Integer = ValInt32(ProcessString.Substring(2))
                    ' The digits after "Z2" are taken as a dancer id and handed on whether or not
                    ' that dancer is known; only the debug echo looks up the name.
                    BarcodeDancerScanned(NumberScanned, 0)

                    '* scannerdebug only
                    If SQROTX.ScannerDebugFlag Then
                        Dim Index As Integer = DancerIdToDancerIndex(NumberScanned)
                        Dim DancerName As String

                        ' An index of zero or less means the id is not in DancerInfoRec.
                        If Index <= 0 Then
                            DancerName = "unknown dancer"
                        Else
                            DancerName = DancerInfoRec(Index).LongName
                        End If
                        ScannerDebugAppend(vbCrLf & "ID=" & NumberScanned & " -- " & DancerName, True)
                    End If

                ElseIf ProcessString.StartsWith("Z1") Then
                    '*
                    '* if it is a function barcode
                    '*
                    Dim FID As FunctionBarCodeDataRout.BarcodeAction = BarcodeFunctionFromText(ProcessString)

                    ' Unrecognised function codes are dropped with no trace message, unlike scans
                    ' with an unknown prefix.
                    If FID <> BarcodeAction.INVALID Then

                        BarcodeFunctionScanned(FID)

                        '* scannerdebug only
                        If SQROTX.ScannerDebugFlag Then
                            ScannerDebugAppend(vbCrLf & "FID=" & CInt(FID) & " -- " & FunctionBarCodeData(FID).Text, True, 0)
                        End If
                    End If

                Else
                    '* unexpected scan
                    TraceAppend("Unexpected scan: " & ProcessString, -100, "", 1)

                End If

                ' This makes the loop a single pass, so each tick handles one scan.
                If True Then Exit Do

            Loop

            ' Jumps past the Catch so that Running is cleared on the normal path as well.
            Exit Try

        Catch ex As Exception
            ' After an exception Running is still released below, so later ticks keep draining the
            ' buffer.
            TraceAppend("EXCEPTION in TimerScannerDebug" & vbCrLf & ex.ToString, -100, "", 1)
        End Try

        '* release the running flag
        Running = False

    End Sub 'TimerScannerBuffer_Tick

    Private Sub cmdTestScannerDebug_Click(sender As System.Object, e As System.EventArgs) Handles cmdTestScannerDebug.Click

        ' The focus goes back to the grid before the test line is written.
        SetFocusToGrid()

        ' Writes a timestamped marker to the scanner debug window so it can be checked by itself.
        ScannerDebugAppend(Format(Now(), "HH:mm:ss") & " *** TEST SCANNER DEBUG ***", True)

    End Sub 'cmdTestScannerDebug_Click

    Private Sub cmdTestTraceAppend_Click(sender As System.Object, e As System.EventArgs) Handles cmdTestTraceAppend.Click

        SetFocusToGrid()

        ' Writes the same kind of marker to the trace output.
        TraceAppend(Format(Now(), "HH:mm:ss") & " *** TEST TRACE APPEND ***", -100, "", 0)

    End Sub 'cmdTestTraceAppend_Click


    ''' <summary>
    ''' The producer side of the scanner buffer, run for each key the hook sees. Static state
    ''' carries a scan across calls: the prefix state, the partial string, and whether the previous
    ''' key was left Control. A finished scan lands in the ring only when the configured terminator
    ''' arrives. Example: "/", "Z", "2", "5", Enter with terminator 2 buffers "Z25".
    ''' </summary>
    Private Sub KeysHook_KeyDown(CurKey As System.Windows.Forms.Keys, ByRef CancelFlag As Boolean) Handles KeysHook.KeyDown
        '* barcode prefix state: 1 = wait for slash, 2 = wait for Z, 3 = reading barcode
        Static KeyDebugState As Integer = 1
        Static ScannerBufferString As New StringBuilder()
        Static CtrlJCountReady As Boolean = False
        Static ControlKeyHook As Boolean = False

        ' Keys pass through unless a branch below claims them. Every barcode character, prefix
        ' slash and terminator sets CancelFlag.
        CancelFlag = False

        Try
            ' Resetting to state 1 means the next key must begin a new "/" prefix. The partial
            ' string is cleared when the next slash arrives.
            If Not (SQROTX.ScannerOnFlag) Then
                ' A half-read scan is dropped while the scanner is off, and so by Scanner > Reset.
                KeyDebugState = 1
                Exit Try
            End If

            If SQROTX.ScannerDebugFlag Then
                ' KeyDebug is a ring with slots 0 to MAX_N_KEY_DEBUG, and KeyDebugLastFilled
                ' always points at the newest key.
                If KeyDebugLastFilled = MAX_N_KEY_DEBUG Then
                    KeyDebug(0) = CurKey
                    KeyDebugLastFilled = 0
                Else
                    KeyDebug(KeyDebugLastFilled + 1) = CurKey
                    KeyDebugLastFilled += 1
                End If
            End If

            '* state machine for getting barcode
            Select Case KeyDebugState

                Case 1
                    ' The slash is consumed and never stored. Any other key in this state passes
                    ' through to the application.
                    If (CurKey = Keys.OemQuestion) OrElse (CurKey.ToString() = "/") Then
                        KeyDebugState = 2
                        CancelFlag = True
                    End If
                    ' Each key seen in state 1 empties the partial string, so a scan always starts
                    ' fresh after its slash.
                    ScannerBufferString.Length = 0
                    Exit Sub

                Case 2
                    ' The Z does not exit here. It moves on to the character filter below, which
                    ' appends "Z", so every buffered scan begins with "Z". A left Shift keeps
                    ' waiting in state 2, and any other key abandons the prefix.
                    If (CurKey = Keys.Z) OrElse (CurKey.ToString() = "Z") Then
                        KeyDebugState = 3
                    ElseIf CurKey = Keys.LShiftKey Then
                    Else
                        KeyDebugState = 1
                        ScannerBufferString.Length = 0
                        Exit Sub
                    End If
            End Select

            '* a J after the control key clears the control prefix
            If CtrlJCountReady Then
                ' With the Control-J terminator, J after Control ends the scan instead of being
                ' treated as a hot key.
                If SQROTX.ScannerTerminatorInd = 1 Then
                    If CurKey = Keys.J Then
                        CtrlJCountReady = False
                    End If
                End If
            End If

            '* process the rest of the scanned symbol
            '* first get the hot key
            If CtrlJCountReady Then
                ' Hot keys work only after the barcode prefix, when a letter, F11 or F12 follows
                ' left Control. HotKeyVal counts from A: A=1, Z=26, and F11 (122) gives 122-65+1 =
                ' 58.
                If (((CurKey >= Keys.A) And (CurKey <= Keys.Z)) Or _
                    (CurKey = Keys.F11) Or _
                    (CurKey = Keys.F12) _
                    ) Then

                    '*  this is <control><key>
                    '*
                    '*  if the dynamic hot key is enabled, this handler
                    '*  fires the defined hot key function
                    '*
                    '*  otherwise the key is saved and a timer
                    '*  does the work

                    CtrlJCountReady = False

                    '* get hotkey value
                    Dim HotKeyVal As Integer = CInt(CurKey) - CInt(Keys.A) + 1

                    '* process
                    If SQROTX.DynamicHotKeyEnabledFlag Then
                        '* process the actual hot key
                        If HotKeyVal = SQROTX.HotKeyValNextTip Then
                            '* next tip
                            CancelFlag = True
                            ' NextTipType tells TimerNextTip which kind of tip to generate. The
                            ' key is cancelled and the timer does the work outside the hook.
                            NextTipType = 0
                            TimerNextTip.Start()
                            Exit Sub

                        ElseIf HotKeyVal = SQROTX.HotKeyValStarTipA Then
                            '* star tip A
                            CancelFlag = True
                            NextTipType = 1
                            TimerNextTip.Start()
                            Exit Sub

                        ElseIf HotKeyVal = SQROTX.HotKeyValStarTipB Then
                            '* star tip B
                            CancelFlag = True
                            NextTipType = 2
                            TimerNextTip.Start()
                            Exit Sub

                        ElseIf HotKeyVal = SQROTX.HotKeyValStarTipC Then
                            '* star tip C
                            CancelFlag = True
                            NextTipType = 5
                            TimerNextTip.Start()
                            Exit Sub

                        End If

                    End If

                    '* if it is not a hot key, handle it as a function key is handled
                    '* when the dynamic hot key is disabled

                    '* if scanned control key save the control key
                    ScannedControlKey = CurKey

                    '* cancel this key
                    CancelFlag = True

                    '* start timer
                    TimerControlKey.Start()

                    Exit Sub

                End If  ' If ((CurKey >= Keys.A) and ...

            End If  ' If CtrlJCountReady

            ' This remembers whether this key was left Control, for the hot-key and Control-J
            ' tests on the next key.
            CtrlJCountReady = (CurKey = Keys.LControlKey)

            '* NOTE 5.94.3 there are 3 terminator states.
            '* NOTE do not save scans to buffer until end-of-scan received indicator
            Dim EndOfBarCodeScan As Boolean = False

            ' Only terminator settings 1 to 3 collect characters. With any other value keys pass
            ' through and nothing is buffered.
            Select Case SQROTX.ScannerTerminatorInd

                Case 1

                    '* control-J is the terminator

                    If CurKey = Keys.LControlKey Then
                        ' Control is swallowed and remembered so that a following J can close the
                        ' scan. The Exit Sub skips the reset of ControlKeyHook below.
                        ControlKeyHook = True
                        '* cancel this key
                        CancelFlag = True
                        Exit Sub

                    ElseIf CurKey = Keys.J Then
                        ' A J without a preceding Control is not a terminator, and the filter
                        ' below does not append it.
                        If ControlKeyHook Then
                            EndOfBarCodeScan = True
                        End If
                    End If

                Case 2

                    If CurKey = Keys.Enter Then
                        EndOfBarCodeScan = True
                    End If

                Case 3

                    If CurKey = Keys.Tab Then
                        EndOfBarCodeScan = True
                    End If

                Case Else
                    Exit Try

            End Select
            ' Every key that reaches here breaks a Control-J pair, so Control must be immediately
            ' followed by J.
            ControlKeyHook = False  'Clear the flag.
            If EndOfBarCodeScan Then

                '* sanity check transmission has at least 3 chars
                If (ScannerBufferString.Length > 2) Then
                    ' Scans of two characters or fewer, such as a bare "Z2", are dropped. Longer
                    ' scans advance the fill index, with the same wrap at MAX_N_SCANNER_BUFFER,
                    ' before being stored.
                    ScannerBufferLastFilled += 1
                    If ScannerBufferLastFilled > MAX_N_SCANNER_BUFFER Then
                        ScannerBufferLastFilled = 0
                    End If
                    ScannerBuffer(ScannerBufferLastFilled) = ScannerBufferString.ToString()
                End If

                ' The terminator is consumed, and the next scan must again start with "/".
                ScannerBufferString.Length = 0
                CancelFlag = True
                KeyDebugState = 1
                Exit Sub

            Else

                '* below filters non-token characters
                Select Case CurKey

                    ' Only the top-row digits, Z and A to F are kept and consumed. Every other
                    ' key, including numeric-keypad digits, is neither stored nor cancelled here.
                    Case Keys.D0
                        ScannerBufferString.Append("0")
                        CancelFlag = True
                    Case Keys.D1
                        ScannerBufferString.Append("1")
                        CancelFlag = True
                    Case Keys.D2
                        ScannerBufferString.Append("2")
                        CancelFlag = True
                    Case Keys.D3
                        ScannerBufferString.Append("3")
                        CancelFlag = True
                    Case Keys.D4
                        ScannerBufferString.Append("4")
                        CancelFlag = True
                    Case Keys.D5
                        ScannerBufferString.Append("5")
                        CancelFlag = True
                    Case Keys.D6
                        ScannerBufferString.Append("6")
                        CancelFlag = True
                    Case Keys.D7
                        ScannerBufferString.Append("7")
                        CancelFlag = True
                    Case Keys.D8
                        ScannerBufferString.Append("8")
                        CancelFlag = True
                    Case Keys.D9
                        ScannerBufferString.Append("9")
                        CancelFlag = True

                    Case Keys.Z
                        ScannerBufferString.Append("Z")
                        CancelFlag = True

                    Case Keys.A
                        ScannerBufferString.Append("A")
                        CancelFlag = True
                    Case Keys.B
                        ScannerBufferString.Append("B")
                        CancelFlag = True
                    Case Keys.C
                        ScannerBufferString.Append("C")
                        CancelFlag = True
                    Case Keys.D
                        ScannerBufferString.Append("D")
                        CancelFlag = True
                    Case Keys.E
                        ScannerBufferString.Append("E")
                        CancelFlag = True
                    Case Keys.F
                        ScannerBufferString.Append("F")
                        CancelFlag = True
                End Select
            End If

        Catch ex As Exception

            '* sanity check error report
            ScannerDebugAppend("Error " & Err.Number & " - " & ex.Message, True)
            ' After any error the partial scan is discarded and the prefix state goes back to
            ' waiting for "/".
            TraceAppend("Error " & Err.Number & " - " & ex.Message, -100, "", 0)

            '* cancel entire scan string
            ScannerBufferString.Length = 0
            CancelFlag = True
            KeyDebugState = 1

        End Try

    End Sub 'KeysHook_KeyDown()

    Private Sub cmdScannerReset_Click(sender As System.Object, e As System.EventArgs) Handles cmdScannerReset.Click

        ' Resets the scanner state through ScannerReset; as the note in the key hook says, a
        ' half-read scan is dropped.
        ScannerReset(True)

    End Sub 'cmdScannerReset_Click

    Private Sub mnuPopupViewCurrentTip_Click(sender As System.Object, e As System.EventArgs) Handles mnuPopupTipCurrent.Click

        '* display tip
        MeDisplayCurrentTip()


    End Sub 'mnuPopupViewCurrentTip_Click

    ''' <summary>
    ''' Runs only when remote access is on. Remote access is switched off first, and then the
    ''' rotation is deleted from the web by its web id and description. The menu and popup handlers
    ''' below share this routine.
    ''' </summary>
    Private Sub RemoteAccessOffAndDelete()
        Try

            If SQROTX.RemoteAccessOnFlag Then

                RemoteAccessOnOff(False, False, False)

                SQROTX.RemoteAccessDeleteFromWeb(CurRotationRec.WebRotationId, CurRotationRec.Description)

            End If

        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Sub 'RemoteAccessOffAndDelete

    Private Sub mnuRemoteAccessOffAndDelete_Click(sender As System.Object, e As System.EventArgs) Handles mnuRemoteAccessOffAndDelete.Click

        RemoteAccessOffAndDelete()

    End Sub

    Private Sub PopupRemoteAccessOffAndDelete_Click(sender As System.Object, e As System.EventArgs) Handles PopupRemoteAccessOffAndDelete.Click

        RemoteAccessOffAndDelete()

    End Sub

    Private Sub mnuPopupTipUndoLast_Click(sender As System.Object, e As System.EventArgs) Handles mnuPopupTipUndoLast.Click

        TipUndoCurrent(0)
    End Sub 'mnuPopupTipUndoLast_Click


    Private Sub mnuLastThenFirst_Click(sender As System.Object, e As System.EventArgs) Handles mnuLastThenFirst.Click
        Try
            '* ignore event if check mark changed by program as opposed to a user click
            If LoadIpFlag Then Exit Try

            '* new last then first flag
            LastThenFirstFlag = Not (LastThenFirstFlag)

            '* reset the check mark to the value of the flag
            MenuCheckItem(mnuLastThenFirst, LastThenFirstFlag)

            '* save the current selection
            Dim SelectRowId() As Integer
            ' The selection is saved before the grid is refilled and restored after it, so the
            ' same rows stay selected under the new name order.
            SelectRowId = MeGetSelection()

            '* update
            LvAllUpdateGrid()

            '* reselect
            MeRestoreSelection(SelectRowId)

        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Sub 'mnuLastThenFirst_Click

    ''' <summary>
    ''' Returns the partner name in the requested order, or an empty string when there is no partner
    ''' id, the partner is unknown, or an error occurs.
    ''' </summary>
    Private Function RotationPartnerNameFromPartnerId(ByVal PartnerId As Integer, ByVal LastThenFirstFlag As Boolean) As String

        RotationPartnerNameFromPartnerId = String.Empty
        Try

            '* check for no partner
            If PartnerId <= 0 Then Exit Try

            '* check for no partner index
            Dim PartnerIndex As Integer = DancerIdToDancerIndex(PartnerId)
            If PartnerIndex <= 0 Then Exit Try

            '* get Partner Name
            If LastThenFirstFlag Then
                Dim FirstName As String = String.Empty
                Dim LastName As String = String.Empty
                SqrotDatabaseX.FirstAndLastNameFromDancerId(PartnerId, FirstName, LastName)
                ' If both names are empty, ", " trims to ",", which has length 1, so the check
                ' below returns an empty string instead.
                RotationPartnerNameFromPartnerId = (LastName & ", " & FirstName).Trim()
                If RotationPartnerNameFromPartnerId.Length = 1 Then
                    RotationPartnerNameFromPartnerId = ""
                End If
            Else
                ' The long name is looked up for the current rotation, not passed through from the
                ' dancer index.
                RotationPartnerNameFromPartnerId = SqrotDatabaseX.LongNameFromDancerId(CurRotationRec.RotationId, PartnerId)
            End If

        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Function 'RotationPartnerNameFromPartnerId

    Private Sub mnuPopupScannerDebuggerOn_Click(sender As System.Object, _
                                                e As System.EventArgs) Handles mnuPopupScannerDebuggerOn.Click
        ' Turning the debugger on when it is already on does nothing, and the Off handler below
        ' does the same for off, so ScannerDebugOnOff runs only on a real change.
        If SQROTX.ScannerDebugFlag Then
            Exit Sub
        End If

        ScannerDebugOnOff(True)

    End Sub 'mnuPopupScannerDebuggerOn_Click

    Private Sub mnuPopupScannerDebuggerOff_Click(sender As System.Object, _
                                                 e As System.EventArgs) Handles mnuPopupScannerDebuggerOff.Click
        If Not (SQROTX.ScannerDebugFlag) Then
            Exit Sub
        End If

        ScannerDebugOnOff(False)

    End Sub 'mnuPopupScannerDebuggerOff_Click


    Private Sub mnuTipGenerateIgnorePreferPreferences_Click(sender As System.Object, e As System.EventArgs) Handles mnuTipGenerateIgnorePreferPreferences.Click
        ' MeGenerateNextTip receives the code 6 for this menu choice.
        MeGenerateNextTip(6)
    End Sub 'mnuTipGenerateIgnorePreferPreferences_Click
End Class

End Namespace
