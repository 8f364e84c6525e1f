' Maps scanned barcode text to program actions and runs a small scan state machine: a function
' barcode picks an action, and the next one or two dancer barcodes supply the dancers it applies
' to. BarCodeInitData fills the FunctionBarCodeData table, which BarcodeFunctionFromText and the
' index getters read. BarcodeFunctionScanned either hands an immediate action to
' BarcodeCallingForm, or parks it in DelayedAction and NeedState and shows the popup;
' BarcodeDancerScanned consumes that state. BarcodeGlobalScanned turns a global id into a local
' dancer before passing it on. The module also builds barcode text and reads and writes sheet
' layout records, and needs BarCodeInitData run and BarcodeCallingForm set before scans arrive.
Imports VB = Microsoft.VisualBasic

Namespace sqrot
Public Module FunctionBarCodeDataRout
    ''' <summary>
    ''' Every printed barcode begins with this character. The stored function texts leave it out,
    ''' and BarCodeTextFromFunctionIndex adds it back, so FunctionBarCodeData(1) prints as "/Z115".
    ''' </summary>
    Public Const BARCODE_START_ONE As String = "/"            'Specific Scanner Barcode preamble
    Public Const BARCODE_START_TWO As String = "Z"            'Specified by Program
    ''' <summary>
    ''' The three prefixes "Z1", "Z2" and "Z3" tell function, local dancer and global dancer
    ''' barcodes apart once the leading "/" is gone.
    ''' </summary>
    Public Const BARCODE_PREFIX_FUNCTION = BARCODE_START_TWO & "1"
    Public Const BARCODE_PREFIX_DANCER_ID = BARCODE_START_TWO & "2"
    Public Const BARCODE_PREFIX_GLOBAL_ID = BARCODE_START_TWO & "3"
    ''' <summary>
    ''' Values run from 0 in declaration order, as the trailing comments show.
    ''' BarcodeFunctionScanned sorts these actions into immediate ones, a two-dancer one (JOIN) and
    ''' one-dancer ones, and BarcodeDancerScanned sends TOGGLE_STATUS when no action is pending.
    ''' </summary>
    Public Enum BarcodeAction
        TOGGLE_STATUS           '0
        SITOUT                  '1
        MUST_DANCE              '2
        OK_WITH_SINGLE          '3
        NOT_OK_WITH_SINGLE      '4
        ROLE_BOY                '5
        ROLE_GIRL               '6
        ROLE_ANY_NO_PREFERENCE  '7
        ROLE_ANY_PREFER_BOY     '8
        ROLE_ANY_PREFER_GIRL    '9
        CATEGORY_NORMAL         '10
        CATEGORY_ANGEL          '11
        CATEGORY_STUDENT        '12
        SPLIT                   '13
        JOIN                    '14
        GENERATE_NEXT_TIP       '15
        STAR_TIP_A              '16
        STAR_TIP_B              '17
        STAR_TIP_C              '18
        UNDO_ONE                '19
        UNDO_ALL                '20
        CANCEL                  '21
        INVALID                 '22
        SET_ALL_TO_ABSENT       '23
        SET_ALL_TO_READY        '24
        VIEW_CURRENT_TIP        '25
        TOGGLE_ALWAYS_SQR_N     '26
        ALWAYS_AVAILABLE        '27
        IN_1_OUT_1              '28
        IN_2_OUT_1              '29
        IN_3_OUT_1              '30
        IN_1_OUT_2              '31
        IN_1_OUT_3              '32
        IN_2_OUT_2              '33
        ''' <summary>
        ''' The attribute actions and the ten SqrotBarcode "top ten" names have no function barcode
        ''' in FunctionBarCodeData, so no scan sends them.
        ''' </summary>
        AttributeFlag = 34
        AttributeNone                   '35
        AttributeOne                    '36
        AttributeTwo                    '37
        AttributeThree                  '38
        AttributeFour                   '39
        AttributeFive                   '40
        AttributeSix                    '41
        HN                              '42
        MGOB                            '43
        REC                             '44
        RM                              '45
        SCUR                            '46
        SPECIAL                         '47
        R                               '48
        HR                              '49
        SCRD                            '50
        HR2Unison                       '51
    End Enum

    ''' <summary>
    ''' Tracks how many dancer scans the pending DelayedAction still needs. SECOND_OF_TWO is
    ''' negative so it stays apart from the positive counts. BarcodePopupDone and BarcodePopupClose
    ''' reset it to NOTHING.
    ''' </summary>
    Public Enum Need
        [NOTHING] = 0
        ONE = 1
        FIRST_OF_TWO = 2
        SECOND_OF_TWO = -2
    End Enum

    ''' <summary>
    ''' Holds one table row. Text is the scanned code without the "/" preamble, Prose is the
    ''' readable label for the code, and Action is what a match returns.
    ''' </summary>
    Public Structure FunctionBarCodeStruct
        Dim Text As String
        Dim Prose As String
        Dim Action As BarcodeAction
    End Structure

    ''' <summary>
    ''' Describes how dancer barcodes are laid out on a printed sheet. All fields except CellHeight
    ''' and CellWidth map to columns of the configuration table. A ConfigurationId of zero or less
    ''' means the record has not been stored yet.
    ''' </summary>
    Public Structure BarcodeConfigurationRecord
        Dim ConfigurationId As Integer '-1
        Dim NRow As Integer 'Not Null
        Dim NCol As Integer 'Not Null
        Dim XUpperLeft As Integer 'Null Valid
        Dim YUpperLeft As Integer 'Null Valid
        Dim XIndent As Integer  'Null Valid
        Dim YIndent As Integer  'Null Valid
        Dim XDelta As Integer   'Not Null
        Dim YDelta As Integer   'Not Null
        Dim Pad1 As Integer '0
        Dim Pad2 As Integer '0
        Dim Pad3 As Integer '0
        Dim BarcodeHeight As Integer '90
        Dim Description As String '""
        Dim Notes As String '""
        Dim FontForName As Font
        Dim FontForId As Font
        Dim FontForExtraLine As Font
        Dim ColorForName As System.Drawing.Color
        Dim ColorForId As System.Drawing.Color
        Dim ColorForExtraLine As System.Drawing.Color
        ''' <summary>
        ''' BarcodeConfigurationDefault leaves CellHeight and CellWidth at 0. Only
        ''' BarcodeConfigurationReadById, when it finds a row, copies them from YDelta and XDelta.
        ''' </summary>
        Dim CellHeight As Integer 'No Database Entry
        Dim CellWidth As Integer 'No Database Entry
    End Structure

    ''' <summary>
    ''' These labels go into FunctionBarCodeStruct.Prose, one for each function barcode that
    ''' BarCodeInitData fills.
    ''' </summary>
    Public Const BC_PROSE_SITOUT = "Sitout"
    Public Const BC_PROSE_MUST_DANCE = "Must Dance"
    Public Const BC_PROSE_OK_WITH_SINGLE = "OK w/Single"
    Public Const BC_PROSE_NOT_OK_WITH_SINGLE = "Not OK w/Single"
    Public Const BC_PROSE_ROLE_BOY = "Role: Boy"
    Public Const BC_PROSE_ROLE_GIRL = "Role: Girl"
    Public Const BC_PROSE_ROLE_ANY_NO_PREFERENCE = "Role: Any"
    Public Const BC_PROSE_ROLE_ANY_PREFER_BOY = "Role: Any, Pref Boy"
    Public Const BC_PROSE_ROLE_ANY_PREFER_GIRL = "Role: Any, Pref Girl"
    Public Const BC_PROSE_CATEGORY_NORMAL = "Category: Normal"
    Public Const BC_PROSE_CATEGORY_ANGEL = "Category: Angel"
    Public Const BC_PROSE_CATEGORY_STUDENT = "Category: Student"
    Public Const BC_PROSE_SPLIT = "Split Couple"
    Public Const BC_PROSE_JOIN = "Join Two Dancers"
    Public Const BC_PROSE_GENERATE_NEXT_TIP = "Generate Next Tip"
    Public Const BC_PROSE_STAR_TIP_A = "Generate Star Tip A"
    Public Const BC_PROSE_STAR_TIP_B = "Generate Star Tip B"
    Public Const BC_PROSE_STAR_TIP_C = "Generate Star Tip C"
    Public Const BC_PROSE_UNDO_ONE = "Undo Last Tip"
    Public Const BC_PROSE_UNDO_ALL = "Undo All Tips"
    Public Const BC_PROSE_CANCEL = "Cancel"
    Public Const BC_PROSE_SET_ALL_TO_ABSENT = "Set All to Absent"
    Public Const BC_PROSE_SET_ALL_TO_READY = "Set All to Ready"
    Public Const BC_PROSE_VIEW_CURRENT_TIP = "View Current Tip"
    Public Const BC_PROSE_TOGGLE_ALWAYS_SQR_N = "Toggle Always Sqr N"
    Public Const BC_PROSE_ALWAYS_AVAILABLE = "Cancel In N, Out M"
    Public Const BC_PROSE_IN_1_OUT_1 = "In 1, Out 1"
    Public Const BC_PROSE_IN_2_OUT_1 = "In 2, Out 1"
    Public Const BC_PROSE_IN_3_OUT_1 = "In 3, Out 1"
    Public Const BC_PROSE_IN_1_OUT_2 = "In 1, Out 2"
    Public Const BC_PROSE_IN_1_OUT_3 = "In 1, Out 3"
    Public Const BC_PROSE_IN_2_OUT_2 = "In 2, Out 2"

    ''' <summary>
    ''' The array below is sized with this starting value, giving slots 0 to 37. BarCodeInitData
    ''' then overwrites it with the last filled index (32), and the lookups loop from 1 to this
    ''' value. Slot 0 is never filled.
    ''' </summary>
    Public N_FUNCTION_BAR_CODE As Integer = 37

    Public FunctionBarCodeData(N_FUNCTION_BAR_CODE) As FunctionBarCodeStruct

    ''' <summary>
    ''' Fills slots 1 to 32 in this order. A function index is a slot position, and the codes are
    ''' not in enum order; for example ROLE_ANY_NO_PREFERENCE is "Z120" ahead of ROLE_BOY, and
    ''' STAR_TIP_C comes last as "Z147". Codes must stay unique because the lookup returns the first
    ''' match. More than 37 entries would throw on the array bound before the count below is stored.
    ''' </summary>
    Public Sub BarCodeInitData()
        Dim I As Integer
        Try
            I = 0
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "15"
                .Prose = BC_PROSE_SITOUT
                .Action = BarcodeAction.SITOUT
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "17"
                .Prose = BC_PROSE_MUST_DANCE
                .Action = BarcodeAction.MUST_DANCE
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "18"
                .Prose = BC_PROSE_OK_WITH_SINGLE
                .Action = BarcodeAction.OK_WITH_SINGLE
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "19"
                .Prose = BC_PROSE_NOT_OK_WITH_SINGLE
                .Action = BarcodeAction.NOT_OK_WITH_SINGLE
            End With

            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "20"
                .Prose = BC_PROSE_ROLE_ANY_NO_PREFERENCE
                .Action = BarcodeAction.ROLE_ANY_NO_PREFERENCE
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "21"
                .Prose = BC_PROSE_ROLE_BOY
                .Action = BarcodeAction.ROLE_BOY
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "22"
                .Prose = BC_PROSE_ROLE_GIRL
                .Action = BarcodeAction.ROLE_GIRL
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "23"
                .Prose = BC_PROSE_ROLE_ANY_PREFER_BOY
                .Action = BarcodeAction.ROLE_ANY_PREFER_BOY
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "24"
                .Prose = BC_PROSE_ROLE_ANY_PREFER_GIRL
                .Action = BarcodeAction.ROLE_ANY_PREFER_GIRL
            End With

            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "25"
                .Prose = BC_PROSE_CATEGORY_NORMAL
                .Action = BarcodeAction.CATEGORY_NORMAL
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "26"
                .Prose = BC_PROSE_CATEGORY_ANGEL
                .Action = BarcodeAction.CATEGORY_ANGEL
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "27"
                .Prose = BC_PROSE_CATEGORY_STUDENT
                .Action = BarcodeAction.CATEGORY_STUDENT
            End With

            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "28"
                .Prose = BC_PROSE_SPLIT
                .Action = BarcodeAction.SPLIT
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "29"
                .Prose = BC_PROSE_JOIN
                .Action = BarcodeAction.JOIN
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "30"
                .Prose = BC_PROSE_GENERATE_NEXT_TIP
                .Action = BarcodeAction.GENERATE_NEXT_TIP
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "31"
                .Prose = BC_PROSE_STAR_TIP_A
                .Action = BarcodeAction.STAR_TIP_A
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "32"
                .Prose = BC_PROSE_STAR_TIP_B
                .Action = BarcodeAction.STAR_TIP_B
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "33"
                .Prose = BC_PROSE_UNDO_ONE
                .Action = BarcodeAction.UNDO_ONE
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "34"
                .Prose = BC_PROSE_UNDO_ALL
                .Action = BarcodeAction.UNDO_ALL
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "35"
                .Prose = BC_PROSE_CANCEL
                .Action = BarcodeAction.CANCEL
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "36"
                .Prose = BC_PROSE_SET_ALL_TO_ABSENT
                .Action = BarcodeAction.SET_ALL_TO_ABSENT
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "37"
                .Prose = BC_PROSE_SET_ALL_TO_READY
                .Action = BarcodeAction.SET_ALL_TO_READY
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "38"
                .Prose = BC_PROSE_VIEW_CURRENT_TIP
                .Action = BarcodeAction.VIEW_CURRENT_TIP
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "39"
                .Prose = BC_PROSE_TOGGLE_ALWAYS_SQR_N
                .Action = BarcodeAction.TOGGLE_ALWAYS_SQR_N
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "40"
                .Prose = BC_PROSE_ALWAYS_AVAILABLE
                .Action = BarcodeAction.ALWAYS_AVAILABLE
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "41"
                .Prose = BC_PROSE_IN_1_OUT_1
                .Action = BarcodeAction.IN_1_OUT_1
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "42"
                .Prose = BC_PROSE_IN_2_OUT_1
                .Action = BarcodeAction.IN_2_OUT_1
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "43"
                .Prose = BC_PROSE_IN_3_OUT_1
                .Action = BarcodeAction.IN_3_OUT_1
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "44"
                .Prose = BC_PROSE_IN_1_OUT_2
                .Action = BarcodeAction.IN_1_OUT_2
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "45"
                .Prose = BC_PROSE_IN_1_OUT_3
                .Action = BarcodeAction.IN_1_OUT_3
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "46"
                .Prose = BC_PROSE_IN_2_OUT_2
                .Action = BarcodeAction.IN_2_OUT_2
            End With
            I += 1
            With FunctionBarCodeData(I)
                .Text = BARCODE_PREFIX_FUNCTION & "47"
                .Prose = BC_PROSE_STAR_TIP_C
                .Action = BarcodeAction.STAR_TIP_C
            End With
            ' The count is stored only after every slot is written, so the lookup never scans
            ' unfilled slots after a successful run.
            N_FUNCTION_BAR_CODE = I
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does a linear search of the filled slots and returns the first Action whose Text equals the
    ''' input. The input must not carry the "/" preamble, because the stored texts leave it out. Any
    ''' text with no match returns INVALID; for example "Z129" returns JOIN.
    ''' </summary>
    Public Function BarcodeFunctionFromText(ByVal Text As String) As BarcodeAction
        Dim I As Integer
        Try
            For I = 1 To N_FUNCTION_BAR_CODE
                If Text = FunctionBarCodeData(I).Text Then
                    Return FunctionBarCodeData(I).Action
                End If
            Next
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
        Return BarcodeAction.INVALID
    End Function

    ''' <summary>
    ''' BarcodeProcess is called on this form for every action, so it must be set before any
    ''' function or dancer scan.
    ''' </summary>
    Friend BarcodeCallingForm As frmRotation
    ''' <summary>
    ''' Holds the action chosen by the last function scan until the dancer scans it needs arrive.
    ''' </summary>
    Private DelayedAction As BarcodeAction
    Private NeedState As Need = Need.NOTHING
    ''' <summary>
    ''' The popup is created on first use and created again once disposed. BarcodePopupClose sets it
    ''' back to Nothing.
    ''' </summary>
    Private FormBarcodePopup As frmBarcodePopupPrompt

    ''' <summary>
    ''' Splits actions three ways. Immediate actions go straight to BarcodeProcess with no dancer
    ''' ids (-1, -1). CANCEL closes the prompt. Every other action, INVALID included, becomes
    ''' pending and needs one dancer, or two for JOIN. Any earlier pending action is replaced
    ''' without notice.
    ''' </summary>
    Public Sub BarcodeFunctionScanned(ByVal NewAction As BarcodeAction)
        Try
            Select Case NewAction
                Case BarcodeAction.GENERATE_NEXT_TIP, _
                BarcodeAction.STAR_TIP_A, _
                BarcodeAction.STAR_TIP_B, _
                BarcodeAction.STAR_TIP_C, _
                BarcodeAction.UNDO_ONE, _
                BarcodeAction.UNDO_ALL, _
                BarcodeAction.SET_ALL_TO_ABSENT, _
                BarcodeAction.SET_ALL_TO_READY, _
                BarcodeAction.VIEW_CURRENT_TIP
                    ' These returns skip the code below, so an immediate action leaves
                    ' DelayedAction and NeedState untouched, and a half-finished JOIN still waits
                    ' for its dancer.
                    BarcodeCallingForm.BarcodeProcess(NewAction, -1, -1)
                    Exit Sub
                Case BarcodeAction.CANCEL
                    BarcodePopupClose()
                    Exit Sub
                Case BarcodeAction.JOIN
                    NeedState = Need.FIRST_OF_TWO
                Case Else
                    NeedState = Need.ONE
            End Select

            ' BarcodeDancerScanned reads DelayedAction after this point, so it must be set before
            ' the prompt invites a dancer scan.
            DelayedAction = NewAction
            If (FormBarcodePopup Is Nothing) OrElse FormBarcodePopup.IsDisposed Then
                FormBarcodePopup = New frmBarcodePopupPrompt
            End If
            ' The last argument is 0 here because no dancer has been scanned yet.
            ' BarcodeDancerScanned sends 1 after the first dancer of a JOIN.
            FormBarcodePopup.ActionUpdate(NewAction, NeedState, 0)

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Resets only the scan state and leaves the popup and DelayedAction alone. The next dancer
    ''' scan is then treated as a status toggle.
    ''' </summary>
    Public Sub BarcodePopupDone()
        NeedState = Need.NOTHING
    End Sub
    ''' <summary>
    ''' NeedState is reset after the Try block, so the state machine still returns to NOTHING if
    ''' closing the form throws.
    ''' </summary>
    Public Sub BarcodePopupClose()
        Try
            If Not (FormBarcodePopup Is Nothing) Then
                FormBarcodePopup.Close()
                FormBarcodePopup = Nothing
            End If
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
        NeedState = Need.NOTHING
    End Sub

    ''' <summary>
    ''' OptionMask bits work as follows. Bit 1 skips the scanner drop check. Bit 2 adds the dancer
    ''' to the open rotation through FormRotation instead of treating it as a scan. Bit 4 downloads
    ''' the whole global database before asking the user about an unknown id.
    ''' NeedToUpdateDancerCombosFlag comes back True only when this call copied a new dancer into
    ''' DancerTable.
    ''' </summary>
    Public Sub BarcodeGlobalScanned(ByVal GlobalId As Integer, ByRef NeedToUpdateDancerCombosFlag As Boolean, Optional ByVal OptionMask As Int16 = 0S)
        Dim DancerId As Integer
        Dim ChangeFlag As Boolean
        Try
            ' The flag is cleared first, so every early exit below reports no change to the dancer
            ' lists.
            NeedToUpdateDancerCombosFlag = False

            ' While the drop semaphore is raised, the scan is thrown away and only the indicator
            ' blinks.
            If ((OptionMask And 1S) = 0S) AndAlso (ScannerDropDataSemaphore > 0) Then
                ScannerDropBlink()
                Exit Sub
            End If

            DancerId = GlobalDatabaseX.GlobalIdToDancerId(GlobalId)
            ' A value of zero or less means no local dancer is linked to this global id yet. This
            ' branch makes sure the global record exists, then copies it into DancerTable.
            If DancerId <= 0 Then
                If Not GlobalDatabaseX.GlobalIdExists(GlobalId) Then
                    If (OptionMask And 4S) Then   'No Ask Local Search, just do the Web Lookup
                        GlobalDatabaseX.GlobalDatabaseUpdateFromWeb(-1, "", 1)
                    End If
                End If
                ' The prompt loop below repeats until the id shows up in the global data or the
                ' user closes the box (a return of 0 or less), which ends the whole call.
                If Not GlobalDatabaseX.GlobalIdExists(GlobalId) Then
                    Dim ButtonText As String
                    Dim ButtonRetVal As Integer
                    Dim MsgText As String
                    Dim Title As String
                    Dim NButton As Integer

                    NButton = 3
                    Dim ButtonArray(NButton) As String
                    ButtonArray(1) = "Download This Dancer's Data From Web"
                    ButtonArray(2) = "Manually Add This Dancer"
                    ButtonArray(3) = "Download Entire Global Database"
                    ButtonRetVal = NButton
                    Title = "Global dancer not found"
                    ChangeFlag = True
                    MsgText = "Dancer not found in Global Database" & vbCrLf & vbCrLf & "Select action for Global ID: " & GlobalId
                    Do While ChangeFlag = True
                        ChangeFlag = False
                        Call ButtonBox(Nothing, Title, MsgText, NButton, ButtonArray, ButtonRetVal, MMB2.[ME], 851S, 0S)
                        If ButtonRetVal <= 0 Then
                            Exit Sub
                        End If
                        Select Case ButtonRetVal
                            Case 1
                                GlobalDatabaseX.GlobalDatabaseUpdateFromWeb(GlobalId, "", 0)

                            Case 2
                                Dim Frm As New frmGlobalNew
                                Frm.GlobalId = GlobalId
                                Frm.ShowDialog()
                                Frm = Nothing

                            Case 3
                                GlobalDatabaseX.GlobalDatabaseUpdateFromWeb(-1, "", 0)

                        End Select
                        ' Each choice is checked again after it runs, so a failed download or a
                        ' cancelled manual add shows the same three choices again.
                        ChangeFlag = Not GlobalDatabaseX.GlobalIdExists(GlobalId)
                    Loop
                End If

                'Dancer does not exist in Dancer table but does exist in Global, automatically copy to Dancer Table
                Dim Nsel As Integer = 1
                ' Slot 0 is unused. GlobalAddSelectedToDancerTable gets a one-based list with one
                ' entry (Nsel = 1), the scanned global id.
                Dim GsIdSel(1) As Integer
                Dim Rs As dao.Recordset
                Dim NoFile As Boolean
                Dim NErr As Integer
                Dim NWarn As Integer
                Dim NInfo As Integer

                GsIdSel(1) = GlobalId
                Rs = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "DancerTable", NoFile, 0)
                If NoFile Then Exit Sub
                GlobalDatabaseX.GlobalAddSelectedToDancerTable(Rs, GsIdSel, Nsel, NErr, NWarn, NInfo)
                DatabaseRout2X.RecordsetClose(Rs)
                ' The id list is refreshed before mapping the global id again, so the new
                ' DancerTable row can be found. If it still cannot be found, the user gets a
                ' message and nothing else happens.
                GlobalDatabaseX.GlobalIdListUpdate()
                DancerId = GlobalDatabaseX.GlobalIdToDancerId(GlobalId)
                If DancerId <= 0 Then
                    MyMsgBox2NoReturn("Global ID " & GlobalId & " not found in Dancer Table", MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
                    Exit Sub
                End If
                NeedToUpdateDancerCombosFlag = True

            End If


            If (OptionMask And 2S) = 0S Then
                ' Passes option 1 so BarcodeDancerScanned does not check the drop semaphore a
                ' second time; the check above already ran or was skipped on purpose. The dancer
                ' then completes any pending action or toggles status.
                BarcodeDancerScanned(DancerId, 1)
            ElseIf FormRotation IsNot Nothing Then        'Option to add Dancer to the open Rotation - used by frmGlobal when Global Dancer is Selected for Rotation
                Dim Rot As dao.Recordset
                Dim NoFile As Boolean
                Dim DancerChangeFlag As Boolean
                Rot = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "RotDancerTable", NoFile, 0)
                If Not NoFile Then
                    ' If the open fails, this is skipped without a message.
                    FormRotation.AddDancerById(Rot, DancerId, False, True, DancerChangeFlag)
                    DatabaseRout2X.RecordsetClose(Rot)
                End If
            End If

            ' If RemoteAccessOnFlag is set, this runs on every path that reaches the end,
            ' including bit 2 when FormRotation is Nothing.
            If RemoteAccessOnFlag Then
                FormRotation.RemoteUpdateDancers("BarcodeGlobalScanned", True, False)
            End If
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Completes the pending action. With nothing pending, it toggles the dancer's status. With one
    ''' dancer needed, it processes and then closes the prompt. For JOIN, it keeps the first dancer
    ''' and waits. On the second dancer, it closes the prompt and then processes, so NeedState is
    ''' already NOTHING while BarcodeProcess runs. Example: JOIN, then dancer 12, then dancer 40
    ''' calls BarcodeProcess(JOIN, 12, 40).
    ''' </summary>
    Public Sub BarcodeDancerScanned(ByVal DancerId As Integer, Optional ByVal OptionMask As Int16 = 0S)
        ' Static, so the first dancer of a JOIN survives between the two scan calls. It is
        ' overwritten, not cleared, by the next first scan.
        Static FirstDancerId As Integer = -1

        If (OptionMask And 1S) = 0S Then    'No Check for DuplicateData, Reset on Done
            If ScannerDropDataSemaphore > 0 Then
                ScannerDropBlink()
                Exit Sub
            End If
        End If

        Select Case NeedState
            Case Need.NOTHING
                BarcodeCallingForm.BarcodeProcess(BarcodeAction.TOGGLE_STATUS, DancerId, -1)
            Case Need.ONE
                BarcodeCallingForm.BarcodeProcess(DelayedAction, DancerId, -1)
                BarcodePopupClose()
            Case Need.FIRST_OF_TWO
                FirstDancerId = DancerId
                NeedState = Need.SECOND_OF_TWO
                If (FormBarcodePopup Is Nothing) OrElse FormBarcodePopup.IsDisposed Then
                    FormBarcodePopup = New frmBarcodePopupPrompt
                End If
                ' INVALID is sent with step 1 to move the existing prompt to asking for the second
                ' dancer. DelayedAction still holds JOIN.
                FormBarcodePopup.ActionUpdate(BarcodeAction.INVALID, NeedState, 1)
            Case Need.SECOND_OF_TWO
                BarcodePopupClose()
                BarcodeCallingForm.BarcodeProcess(DelayedAction, FirstDancerId, DancerId)
        End Select
    End Sub

    ''' <summary>
    ''' OptionMask bit 1 forces the local dancer barcode even when a global id is linked. Otherwise
    ''' a linked global id greater than 0 gives the global code, the global full name and "GID: n".
    ''' Without one, you get the local code, the local name and "ID: n". All three ByRef outputs are
    ''' set on both paths.
    ''' </summary>
    Public Sub GetBarcodeInfoFromDancerId(ByVal DancerId As Integer, ByRef CodeText As String, ByRef UpperText As String, ByRef LowerText As String, Optional ByVal OptionMask As Int16 = 0S)
        Dim GlobalId As Integer = 0
        If (OptionMask And 1S) = 0S Then
            GlobalId = GlobalDatabaseX.DancerIdToGlobalId(DancerId)
        End If
        If GlobalId > 0 Then
            CodeText = BarCodeTextFromGlobalId(GlobalId)
            UpperText = GlobalDatabaseX.GlobalFullNameFromGlobalId(GlobalId)
            LowerText = "GID: " & GlobalId.ToString
        Else
            CodeText = BarCodeTextFromDancerId(DancerId)
            UpperText = SqrotDatabaseX.DancerNameFromDancerId(DancerId)
            LowerText = "ID: " & DancerId.ToString
        End If
    End Sub

    ''' <summary>
    ''' Builds "/Z3", then the id in hex padded to at least 4 digits, then the decimal id padded to
    ''' at least 5. Example: 300 gives "012C" and "00300", so "/Z3012C00300". PadLeft never
    ''' truncates, so ids above 0xFFFF or 99999 make the text longer.
    ''' </summary>
    Public Function BarCodeTextFromGlobalId(ByVal GlobalId As Integer) As String
        Dim CodeText As String = BARCODE_START_ONE & BARCODE_PREFIX_GLOBAL_ID
        'Convert to Dance Docs ID number as zero padded in hex 0000<GID>
        'Convert to S-funDance GID as zero padded decimal number 00000<GID>
        CodeText &= Hex(GlobalId).PadLeft(4, "0"c) & GlobalId.ToString.PadLeft(5, "0"c)

        Return CodeText
    End Function


    ''' <summary>
    ''' Builds "/Z2" plus the decimal dancer id padded to at least 8 digits; for example 57 gives
    ''' "/Z200000057".
    ''' </summary>
    Private Function BarCodeTextFromDancerId(ByVal DancerId As Integer) As String
        Return BARCODE_START_ONE & BARCODE_PREFIX_DANCER_ID & DancerId.ToString.PadLeft(8, "0"c)
    End Function

    ''' <summary>
    ''' A valid index runs from 1 to N_FUNCTION_BAR_CODE after BarCodeInitData. Slot 0 and slots
    ''' past the count hold no Text.
    ''' </summary>
    Public Function BarCodeTextFromFunctionIndex(ByVal FunctionIndex As Integer) As String
        Return BARCODE_START_ONE & FunctionBarCodeData(FunctionIndex).Text
    End Function

    Public Function BarCodeActionFromFunctionIndex(ByVal FunctionIndex As Integer) As BarcodeAction
        Return FunctionBarCodeData(FunctionIndex).Action
    End Function


    ''' <summary>
    ''' Builds a 3 by 8 layout with ConfigurationId -1, so BarcodeConfigurationWriteById inserts it
    ''' as a new row. Each call creates new Font objects that belong to the caller.
    ''' BarcodeConfigurationReadById disposes them when it replaces them.
    ''' </summary>
    Public Function BarcodeConfigurationDefault() As BarcodeConfigurationRecord
        Dim BarcodeConfigurationDefaultRec As BarcodeConfigurationRecord
        With BarcodeConfigurationDefaultRec
            .ConfigurationId = -1
            Try
                .NRow = 8
                .NCol = 3
                .XIndent = 16
                .YIndent = 8
                .XUpperLeft = 0
                .YUpperLeft = 0
                .XDelta = 283
                .YDelta = 130
                .Pad1 = 0
                .Pad2 = 0
                .Pad3 = 0
                .BarcodeHeight = 90
                .Description = ""
                .Notes = ""
                .FontForName = New Font("Arial", 14, FontStyle.Bold)
                .FontForId = New Font("Courier New", 8, FontStyle.Regular)
                .FontForExtraLine = New Font("Arial", 12, FontStyle.Regular)
                .ColorForName = Color.Black
                .ColorForId = Color.Black
                .ColorForExtraLine = Color.Black
            Catch ex As Exception
                ExceptionMessage(ex)
            End Try
        End With
        Return BarcodeConfigurationDefaultRec
    End Function

    ''' <summary>
    ''' Starts from the default record, so an id of zero or less, a missing file or a missing row
    ''' all return the defaults. Integer columns that allow null come back as -1, the pad columns as
    ''' 0, and a stored height of 10 or less (a null reads as 0) becomes 90.
    ''' </summary>
    Public Function BarcodeConfigurationReadById(ByVal BarcodeConfigurationId As Integer) As BarcodeConfigurationRecord
        Dim BarcodeConfigurationWorkingRec As BarcodeConfigurationRecord = BarcodeConfigurationDefault()
        Dim Rs As dao.Recordset
        Dim NoFile As Boolean
        Dim SqlStmnt As String
        Try
            If BarcodeConfigurationId > 0 Then
                SqlStmnt = "SELECT * FROM BarcodeConfiguationTable WHERE BarcodeConfiguationId = " & BarcodeConfigurationId
                Rs = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, SqlStmnt, NoFile, 0)
                If NoFile Then Exit Try
                With Rs
                    If .RecordCount > 0 Then
                        With BarcodeConfigurationWorkingRec
                            .ConfigurationId = RsGet_Int32OrNegOne(Rs, "BarcodeConfiguationId")
                            .NRow = RsGet_Int32OrNegOne(Rs, "NRow")
                            .NCol = RsGet_Int32OrNegOne(Rs, "NCol")
                            .XUpperLeft = RsGet_Int32OrNegOne(Rs, "XUpperLeft")
                            .YUpperLeft = RsGet_Int32OrNegOne(Rs, "YUpperLeft")
                            .XIndent = RsGet_Int32OrNegOne(Rs, "XIndent")
                            .YIndent = RsGet_Int32OrNegOne(Rs, "YIndent")
                            .XDelta = RsGet_Int32OrNegOne(Rs, "XDelta")
                            .YDelta = RsGet_Int32OrNegOne(Rs, "YDelta")
                            .Pad1 = RsGet_Int32OrZero(Rs, "PadOne")
                            .Pad2 = RsGet_Int32OrZero(Rs, "PadTwo")
                            .Pad3 = RsGet_Int32OrZero(Rs, "PadThree")
                            .BarcodeHeight = RsGet_Int32OrZero(Rs, "BarcodeHeight")
                            If .BarcodeHeight <= 10 Then
                                .BarcodeHeight = 90
                            End If
                            .Description = RsGet_TextOrEmpty(Rs, "Description")
                            .Notes = RsGet_TextOrEmpty(Rs, "Notes")
                            ' The default fonts are kept aside and disposed only after the stored
                            ' fonts have been read in, so the record never points at a disposed
                            ' font.
                            Dim OldFonts() As Font = {.FontForName, .FontForId, .FontForExtraLine}
                            .FontForName = RsGet_Font(Rs, "FontForName")
                            .FontForId = RsGet_Font(Rs, "FontForId")
                            .FontForExtraLine = RsGet_Font(Rs, "FontForExtraLine")
                            For Each OldFont As Font In OldFonts
                                If OldFont IsNot Nothing Then OldFont.Dispose()
                            Next
                            .ColorForName = RsGet_ColorOrBlack(Rs, "ColorForName")
                            .ColorForId = RsGet_ColorOrBlack(Rs, "ColorForId")
                            .ColorForExtraLine = RsGet_ColorOrBlack(Rs, "ColorForExtraLine")
                            ' Cell size is derived from the row and column spacing, not stored.
                            ' XDelta 283 and YDelta 130 give 283 by 130 cells.
                            .CellHeight = .YDelta
                            .CellWidth = .XDelta
                        End With
                    End If
                End With
                DatabaseRout2X.RecordsetClose(Rs)
            End If
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
        Return BarcodeConfigurationWorkingRec
    End Function

    ''' <summary>
    ''' A ConfigurationId of zero or less inserts a new row and writes the new auto-increment id
    ''' back into the ByRef record, so saving the same record again updates that row instead of
    ''' adding another. Otherwise it edits the existing row, and a missing row only gets a message
    ''' box. CellHeight and CellWidth are never written.
    ''' </summary>
    Public Sub BarcodeConfigurationWriteById(ByRef BarcodeConfigurationRec As BarcodeConfigurationRecord)
        Dim Rs As dao.Recordset
        Dim SqlStmnt As String
        Dim NoFile As Boolean
        Dim Result As dao.Recordset
        Try
            If BarcodeConfigurationRec.ConfigurationId <= 0 Then
                Rs = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "BarcodeConfiguationTable", NoFile, 0)
                If NoFile Then Exit Sub
                With Rs
                    .AddNew()
                    RsUpdate_Int32(Rs, "NRow", BarcodeConfigurationRec.NRow)
                    RsUpdate_Int32(Rs, "NCol", BarcodeConfigurationRec.NCol)
                    RsUpdate_Int32(Rs, "XUpperLeft", BarcodeConfigurationRec.XUpperLeft)
                    RsUpdate_Int32(Rs, "YUpperLeft", BarcodeConfigurationRec.YUpperLeft)
                    RsUpdate_Int32(Rs, "XIndent", BarcodeConfigurationRec.XIndent)
                    RsUpdate_Int32(Rs, "YIndent", BarcodeConfigurationRec.YIndent)
                    RsUpdate_Int32(Rs, "XDelta", BarcodeConfigurationRec.XDelta)
                    RsUpdate_Int32(Rs, "YDelta", BarcodeConfigurationRec.YDelta)
                    RsUpdate_Int32(Rs, "PadOne", BarcodeConfigurationRec.Pad1)
                    RsUpdate_Int32(Rs, "PadTwo", BarcodeConfigurationRec.Pad2)
                    RsUpdate_Int32(Rs, "PadThree", BarcodeConfigurationRec.Pad3)
                    RsUpdate_Int32(Rs, "BarcodeHeight", BarcodeConfigurationRec.BarcodeHeight)
                    RsUpdate_Text(Rs, "Description", BarcodeConfigurationRec.Description)
                    RsUpdate_Text(Rs, "Notes", BarcodeConfigurationRec.Notes)
                    RsUpdate_Font(Rs, "FontForName", BarcodeConfigurationRec.FontForName)
                    RsUpdate_Font(Rs, "FontForId", BarcodeConfigurationRec.FontForId)
                    RsUpdate_Font(Rs, "FontForExtraLine", BarcodeConfigurationRec.FontForExtraLine)
                    RsUpdate_Color(Rs, "ColorForName", BarcodeConfigurationRec.ColorForName)
                    RsUpdate_Color(Rs, "ColorForId", BarcodeConfigurationRec.ColorForId)
                    RsUpdate_Color(Rs, "ColorForExtraLine", BarcodeConfigurationRec.ColorForExtraLine)
                    .Update(1, False)
                End With
                DatabaseRout2X.RecordsetClose(Rs)
                ' The id is read back only after the recordset is closed.
                BarcodeConfigurationRec.ConfigurationId = DatabaseRout2X.DbLastAutoIncrementValue(RotationDatabase, "BarcodeConfiguationTable", "BarcodeConfiguationId")
            Else
                SqlStmnt = "SELECT * FROM BarcodeConfiguationTable" & " WHERE BarcodeConfiguationId = " & BarcodeConfigurationRec.ConfigurationId
                Rs = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, SqlStmnt, NoFile, 0)
                If NoFile Then Exit Sub
                Result = Rs
                ' Result refers to the same recordset as Rs, so the Edit and Update calls below
                ' and the field writes through Rs act on one row.
                If Result.RecordCount <= 0 Then
                    MsgBox("ConfigurationId = " & BarcodeConfigurationRec.ConfigurationId & " was not found")
                    Result = Nothing
                    DatabaseRout2X.RecordsetClose(Rs)
                    Exit Sub
                End If
                Result.Edit()
                RsUpdate_Int32(Rs, "NRow", BarcodeConfigurationRec.NRow)
                RsUpdate_Int32(Rs, "NCol", BarcodeConfigurationRec.NCol)
                RsUpdate_Int32(Rs, "XUpperLeft", BarcodeConfigurationRec.XUpperLeft)
                RsUpdate_Int32(Rs, "YUpperLeft", BarcodeConfigurationRec.YUpperLeft)
                RsUpdate_Int32(Rs, "XIndent", BarcodeConfigurationRec.XIndent)
                RsUpdate_Int32(Rs, "YIndent", BarcodeConfigurationRec.YIndent)
                RsUpdate_Int32(Rs, "XDelta", BarcodeConfigurationRec.XDelta)
                RsUpdate_Int32(Rs, "YDelta", BarcodeConfigurationRec.YDelta)
                RsUpdate_Int32(Rs, "PadOne", BarcodeConfigurationRec.Pad1)
                RsUpdate_Int32(Rs, "PadTwo", BarcodeConfigurationRec.Pad2)
                RsUpdate_Int32(Rs, "PadThree", BarcodeConfigurationRec.Pad3)

                RsUpdate_Int32(Rs, "BarcodeHeight", BarcodeConfigurationRec.BarcodeHeight)
                RsUpdate_Text(Rs, "Description", BarcodeConfigurationRec.Description)
                RsUpdate_Text(Rs, "Notes", BarcodeConfigurationRec.Notes)
                RsUpdate_Font(Rs, "FontForName", BarcodeConfigurationRec.FontForName)
                RsUpdate_Font(Rs, "FontForId", BarcodeConfigurationRec.FontForId)
                RsUpdate_Font(Rs, "FontForExtraLine", BarcodeConfigurationRec.FontForExtraLine)
                RsUpdate_Color(Rs, "ColorForName", BarcodeConfigurationRec.ColorForName)
                RsUpdate_Color(Rs, "ColorForId", BarcodeConfigurationRec.ColorForId)
                RsUpdate_Color(Rs, "ColorForExtraLine", BarcodeConfigurationRec.ColorForExtraLine)

                ' Writes the edited row back before the recordset is closed.
                Result.Update(1, False)
                Result = Nothing
                DatabaseRout2X.RecordsetClose(Rs)
            End If
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub

End Module
End Namespace
