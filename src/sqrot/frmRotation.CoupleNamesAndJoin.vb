' Handles a group of rotation-form menu and control events. The larger ones rewrite couple names
' to the default format, edit the generate-tip debug flags, pick the standard display fields,
' reset the scanner, restore dancers with a given status, and join two dancers as partners. The
' rest forward to other form methods. The code works on shared state: the 1-based DancerInfoRec
' array (1..NumberOfDancers), CurRotationRec and CurDynamicRec. After database writes it reloads
' the grid with LoadData, and where the user's selection matters it captures the selected dancer
' ids first and restores them afterwards.
Imports System.Data.OleDb

Imports DevExpress.Data
Imports DevExpress.XtraEditors

Imports System.ComponentModel

Imports DataStructuresX

Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Asks for confirmation, then runs CoupleNameUpdate for every dancer index and reloads only if
    ''' at least one name changed. ChangeCount is counted per dancer visited. CoupleNameUpdate only
    ''' refreshes the in-memory name of the dancer it was called for, so both members of one couple
    ''' can each add one to the count.
    ''' </summary>
    Private Sub SetAllCoupleNamesToTheirDefaultToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuToolsSetAllCoupleNamesToTheirDefault.Click

        Dim r, n, ChangeCount As Integer
        Dim Txt As String
        Dim Rc As MsgBoxResult
        Dim ChangedFlag As Boolean

        Try
            ' Chr(34) wraps the sample name in double quotes, and the sample uses the currently
            ' configured CoupleDelimiter.
            Txt = "Set all Couple Names to  " & Chr(34) & "A " & CoupleDelimiter & "B" & Chr(34) & "  format?" & vbCrLf & vbCrLf
            Txt = Txt & "Warning:  this function can not be un-done." & vbCrLf & vbCrLf
            Txt = Txt & "The Couple name delimiter (+, &, and)" & vbCrLf
            Txt = Txt & "can be changed via Preferences - Global"
            Rc = MyMsgBox2X.MyMsgBox2(Txt, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Confirm Default Couple Names",
                                      MyMsgBox2X.MMB2.CLEAR, 514, 0, 0, "", "", "")
            ' Any answer other than Yes aborts before anything is written, and DefaultButton2
            ' makes No the default button.
            If Rc <> MsgBoxResult.Yes Then Exit Sub

            ChangeCount = 0
            For n = 1 To NumberOfDancers
                ' CoupleNameUpdate resets ChangedFlag to False at the start of each call, so a
                ' True from the previous dancer cannot be counted again.
                CoupleNameUpdate(n, ChangedFlag)
                If ChangedFlag Then ChangeCount = ChangeCount + 1
            Next n

            ' DancerInfoRec is refreshed from the database before LoadData(3) rebuilds the
            ' display, so the grid sees the new names; the master-mode notice is sent last.
            If ChangeCount > 0 Then
                UpdateDancerInfoRecFromDatabase(False)
                LoadData(3)
                If MasterModeFlag Then MasterDataChanged(-1, enumMS.StatusChanged, "")
            End If

            Txt = PluralX.Plural(ChangeCount, "change", 513) & " made."
            Notification(Me, "", Txt, 12, 10, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the default couple name for the dancer at index IDancer and that dancer's desired
    ''' partner, putting the names in order by role. When the result differs from IDancer's
    ''' in-memory name, it is written to both dancers' rows for the current rotation. Dancers with
    ''' no desired partner, or whose partner id has no index in DancerInfoRec, are left unchanged
    ''' with ChangedFlag False.
    ''' </summary>
    Private Sub CoupleNameUpdate(IDancer As Integer, ByRef ChangedFlag As Boolean)

        Dim Ira As Integer
        Dim DancerIdAle As Integer = 0
        Dim CoupleNameAle As String = ""
        Dim DancerIndexLena As Integer = 0
        Dim CoupleNameNew As String = ""
        Dim FirstNameAle As String = ""
        Dim LastNameAle As String = ""
        Dim FirstNameLena As String = ""
        Dim LastNameLena As String = ""
        Dim DancerIdLena As Integer = 0
        Dim RoleAle As Integer
        Dim PreferredRoleAle As Integer
        Dim RoleLena As Integer
        Dim PreferredRoleLena As Integer
        Dim SqlStr As String

        Try
            ChangedFlag = False
            With DancerInfoRec(IDancer)
                DancerIdAle = .DancerId
                DancerIdLena = .DesiredPartnerId
                ' A non-positive DesiredPartnerId means there is no desired partner, so there is
                ' nothing to name.
                If DancerIdLena <= 0 Then Exit Sub
                DancerIndexLena = DancerIdToDancerIndex(DancerIdLena)
                ' A non-positive index from the lookup is treated as "partner not found", and the
                ' dancer is skipped.
                If DancerIndexLena <= 0 Then Exit Sub

                ' First and last names are read from the database by dancer id, not from
                ' DancerInfoRec.
                SqrotDatabaseX.FirstAndLastNameFromDancerId(DancerIdAle, FirstNameAle, LastNameAle)

                With DancerInfoRec(IDancer)
                    CoupleNameAle = .CoupleName
                    RoleAle = ValidRole(.Role)
                    PreferredRoleAle = ValidRole(.PreferredRole)
                End With

                SqrotDatabaseX.FirstAndLastNameFromDancerId(DancerIdLena, FirstNameLena, LastNameLena)
                With DancerInfoRec(DancerIndexLena)
                    RoleLena = ValidRole(.Role)
                    PreferredRoleLena = ValidRole(.PreferredRole)
                End With

                ' Ira chooses the name order: 0 puts Ale first and 1 puts Lena first. The tests
                ' run in priority order: actual roles favouring Ale first, then preferred roles
                ' favouring Ale first, then actual and preferred roles favouring Lena first.
                ' Example: RoleAle is GIRL but PreferredRoleAle is BOY. The first test fails, the
                ' second succeeds, and Ira stays 0, so the preferred role outranks the actual girl
                ' role.
                Ira = 0

                If RoleAle = ROLE_BOY Or RoleLena = ROLE_GIRL Then
                Else
                    If PreferredRoleAle = ROLE_BOY Or PreferredRoleLena = ROLE_GIRL Then
                    Else
                        If RoleAle = ROLE_GIRL Or RoleLena = ROLE_BOY Then
                            Ira = 1
                        ElseIf PreferredRoleAle = ROLE_GIRL Or PreferredRoleLena = ROLE_BOY Then
                            Ira = 1
                        End If
                    End If
                End If

                ' Ira is an Integer tested as a Boolean, so any nonzero value selects the
                ' Lena-first order.
                If Ira Then
                    CoupleNameNew = DefaultCoupleNameX.DefaultCoupleName(FirstNameLena, LastNameLena, FirstNameAle, LastNameAle)
                Else
                    CoupleNameNew = DefaultCoupleNameX.DefaultCoupleName(FirstNameAle, LastNameAle, FirstNameLena, LastNameLena)
                End If

                ' Only IDancer's in-memory name is compared and updated; the partner's
                ' DancerInfoRec entry keeps its old value until it is visited itself.
                If CoupleNameAle <> CoupleNameNew Then
                    DancerInfoRec(IDancer).CoupleName = CoupleNameNew
                    ' Single quotes are doubled so the name is a valid SQL string literal. The IN
                    ' list updates both dancers' rows, limited to the current rotation.
                    SqlStr = "UPDATE RotDancerTable SET CoupleName = '" & Replace(CoupleNameNew, "'", "''") & "' WHERE DancerId IN (" & CStr(DancerIdAle) &
                                   "," & CStr(DancerIdLena) & ") AND RotationId = " & CStr(CurRotationRec.RotationId)
                    DatabaseRout2X.SqlExecute(RotationDatabase, SqlStr, 0)
                    ChangedFlag = True
                End If
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub mnuToolsGenerateTipDebug_Click(sender As Object, e As EventArgs) Handles mnuToolsGenerateTipDebug.Click

        Dim n As Integer
        Dim FlagStr As String
        Dim ChangedFlag As Boolean

        Try
            ' The flags are kept as a comma-wrapped list such as ",2,12,". Searching for ",n,"
            ' then matches whole numbers only, so flag 1 is not found inside 12.
            FlagStr = ","
            For n = 1 To N_GEN_DEBUG
                If GenDebugFlag(n) Then FlagStr = FlagStr & CStr(n) & ","
            Next n

            Dim frm As New frmFlagEditByDancer
            frm.IsDebugFlag = True
            frm.DancerName = "Debug Generate Tip"
            frm.NGenre = N_GEN_DEBUG
            frm.GenreIdArray = GenDebugIdArray
            frm.GenreNameArray = GenDebugNameArray
            frm.FlagsString = FlagStr
            frm.ShowDialog()
            ' The flags are read back either when the dialog returns OK or when it reports that
            ' its flag table was edited.
            ChangedFlag = If(frm.ReturnValue = MsgBoxResult.Ok OrElse frm.FlagTableWasEditedFlag, True, False)
            If ChangedFlag Then FlagStr = frm.FlagsString
            frm = Nothing

            If ChangedFlag Then
                For n = 1 To N_GEN_DEBUG
                    ' Every flag from 1 to N_GEN_DEBUG is rewritten, so any number missing from
                    ' the returned string is cleared.
                    GenDebugFlag(n) = FlagStr.Contains("," & CStr(n) & ",")
                Next n
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub mnuAddASquareToATip_Click(sender As Object, e As EventArgs) Handles mnuAddASquareToATip.Click
        MeSquareAdd()
    End Sub

    Private Sub mnuToolsSplitAll_Click(sender As Object, e As EventArgs) Handles mnuToolsSplitAll.Click
        MeSplitAllCouples()
    End Sub

    Private Sub mnuToolsJoinAll_Click(sender As Object, e As EventArgs) Handles mnuToolsJoinAll.Click
        MeJoinAllCouples()
    End Sub

    Private Sub mnuScannerReadyAbsent_Click(sender As Object, e As EventArgs) Handles mnuScannerReadyAbsent.Click
        ScannerDefaultAction(1)
    End Sub

    Private Sub mnuScannerReadySitoutAbsent_Click(sender As Object, e As EventArgs) Handles mnuScannerReadySitoutAbsent.Click
        ScannerDefaultAction(2)
    End Sub

    ''' <summary>
    ''' Each time the pointer enters this menu item, the stored ScannerActionInd is passed to
    ''' ScannerDefaultAction again.
    ''' </summary>
    Private Sub mnuScannerDefaultAction_MouseEnter(sender As Object, e As EventArgs) Handles mnuScannerDefaultAction.MouseEnter
        ScannerDefaultAction(ScannerActionInd)
    End Sub

    Private Sub mnuStandardSelectFields_Click(sender As Object, e As EventArgs) Handles mnuStandardSelectFields.Click
        StandardSelectFields()
    End Sub

    ''' <summary>
    ''' Fills 1-based label and value arrays from the CurDynamicRec display flags and opens the
    ''' multiple-checkbox dialog with UseCallBackFlag set. Nothing is applied here after ShowDialog
    ''' returns, even on OK.
    ''' </summary>
    Private Sub StandardSelectFields()

        Dim ListBoxText() As String
        Dim CheckValue() As Boolean
        Dim MaxN As Integer
        Dim n As Integer
        Dim Rc As MsgBoxResult

        Try
            ' The arrays have upper bound 12 and slot 0 is unused. Only 11 entries are filled, so
            ' NBox is 11 and CheckValue(12) keeps its default False.
            MaxN = 12
            ReDim ListBoxText(MaxN)
            ReDim CheckValue(MaxN)

            n = 0
            ' The order of these entries fixes the index-to-flag mapping that
            ' StandardSelectFieldsUpdate relies on. Reordering here needs the same change there.
            n = n + 1 : ListBoxText(n) = FIELDNAME_CATEGORY : CheckValue(n) = CurDynamicRec.DisplayCategoryFlag
            n = n + 1 : ListBoxText(n) = FIELDNAME_ATTRIBUTES : CheckValue(n) = CurDynamicRec.DisplayAttributesFlag
            n = n + 1 : ListBoxText(n) = FIELDNAME_DANCERID : CheckValue(n) = CurDynamicRec.DisplayDancerIdFlag
            n = n + 1 : ListBoxText(n) = FIELDNAME_PAID : CheckValue(n) = CurDynamicRec.DisplayPaidFlag
            n = n + 1 : ListBoxText(n) = "Star Tips" : CheckValue(n) = CurDynamicRec.DisplayStarTipsFlag
            n = n + 1 : ListBoxText(n) = FIELDNAME_TAG : CheckValue(n) = CurDynamicRec.DisplayTagFlag
            n = n + 1 : ListBoxText(n) = "OK w/Single" : CheckValue(n) = CurDynamicRec.DisplayOkWithSingleFlag
            n = n + 1 : ListBoxText(n) = "Couple Name" : CheckValue(n) = CurDynamicRec.DisplayCoupleNameFlag
            n = n + 1 : ListBoxText(n) = "Short Name" : CheckValue(n) = CurDynamicRec.DisplayShortNameFlag
            n = n + 1 : ListBoxText(n) = "First Name" : CheckValue(n) = CurDynamicRec.DisplayFirstNameFlag
            n = n + 1 : ListBoxText(n) = "Last Name" : CheckValue(n) = CurDynamicRec.DisplayLastNameFlag

            Dim frm As New frmMultipleCheckbox
            frm.InitializeFormIcon(MasterImageList, MIL.SHOW_BY_ROW)

            frm.NBox = n
            frm.FormCaption = "Standard Display - Select Fields"
            frm.CheckText = ListBoxText
            frm.CheckValue = CheckValue
            frm.UseCallBackFlag = True
            frm.ShowDialog()
            Rc = frm.ReturnValue
            If Rc = MsgBoxResult.Ok Then
            End If

            frm = Nothing

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Copies checkbox positions 1 through 12 into the display flags by fixed index, then refreshes
    ''' the display. The array needs an upper bound of at least 12; a shorter one raises an index
    ''' error, which the handler below reports.
    ''' </summary>
    Public Sub StandardSelectFieldsUpdate(ByRef CheckValue() As Boolean)

        Try
            CurDynamicRec.DisplayCategoryFlag = CheckValue(1)
            CurDynamicRec.DisplayAttributesFlag = CheckValue(2)
            CurDynamicRec.DisplayDancerIdFlag = CheckValue(3)
            CurDynamicRec.DisplayPaidFlag = CheckValue(4)
            CurDynamicRec.DisplayStarTipsFlag = CheckValue(5)
            CurDynamicRec.DisplayTagFlag = CheckValue(6)
            CurDynamicRec.DisplayOkWithSingleFlag = CheckValue(7)
            CurDynamicRec.DisplayCoupleNameFlag = CheckValue(8)
            CurDynamicRec.DisplayShortNameFlag = CheckValue(9)
            CurDynamicRec.DisplayFirstNameFlag = CheckValue(10)
            CurDynamicRec.DisplayLastNameFlag = CheckValue(11)
            CurDynamicRec.DisplayVaccinatedFlag = CheckValue(12)
            AfterDisplayChange()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub mnuScanCodeLF_Click(sender As Object, e As EventArgs) Handles mnuScanCodeCtrlJ.Click
        ScannerTerminationCode(1)
    End Sub

    ''' <summary>
    ''' The reset entries are enabled and visible only while the scanner is on.
    ''' </summary>
    Private Sub popupScanner_Opening(sender As Object, e As CancelEventArgs) Handles popupScanner.Opening
        mnuScannerReset.Enabled = ScannerOnFlag
        popupScannerReset.Visible = ScannerOnFlag
        DashPopScannerReset.Visible = ScannerOnFlag
    End Sub

    Private Sub popupScannerReset_Click(sender As Object, e As EventArgs) Handles popupScannerReset.Click
        ScannerReset(True)
    End Sub

    ''' <summary>
    ''' Turns the scanner off and back on. OutputMessageFlag lets callers reset without showing a
    ''' notification, while the debug log entry depends only on ScannerDebugFlag.
    ''' </summary>
    Private Sub ScannerReset(OutputMessageFlag As Boolean)

        Try
            ScannerOnOff(False)
            ScannerOnOff(True)
            If OutputMessageFlag Then Notification(Me, "Success", "Scanner has been reset", 12, 5, 3)
            If ScannerDebugFlag Then ScannerDebugAppend(vbCrLf & "Scanner Reset", True, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub mnuUnHideHiddenDancers_Click(sender As Object, e As EventArgs) Handles mnuUnHideHiddenDancers.Click
        MeUnhideHiddenDancers()
    End Sub

    ''' <summary>
    ''' Queries each loaded dancer's status for the current rotation from the database. Every dancer
    ''' with status -7 gets status -2 written to its rotation record. When any dancer changed, the
    ''' grid is reloaded and those dancers are selected.
    ''' </summary>
    Private Sub MeUnhideHiddenDancers()

        Dim n, DancerId, DancerCt As Integer
        Dim DancerIdArray() As Integer
        Dim RotDancerRec As RotDancerRecord
        Dim Status, Ir As Integer

        Try
            DancerCt = 0
            ' The array is sized to the dancer count so every match fits; slot 0 is unused.
            ReDim DancerIdArray(NumberOfDancers)
            For Ir = 1 To NumberOfDancers
                DancerId = DancerInfoRec(Ir).DancerId
                Status = SqrotDatabaseX.DancerGetStatus(CurRotationRec.RotationId, DancerId)
                If Status = -7 Then
                    DancerCt = DancerCt + 1
                    ' The full rotation record is read, only Status is changed, and the record is
                    ' written back, so its other fields keep their stored values.
                    RotDancerRec = RotDancerRecRead(555, CurRotationRec.RotationId, DancerId, 0)
                    RotDancerRec.Status = -2
                    RotDancerRecWrite(RotDancerRec)
                    DancerIdArray(DancerCt) = DancerId
                End If
            Next Ir

            ' When no dancer matched, there is no reload and the current selection is untouched.
            If DancerCt > 0 Then
                LoadData(3)
                ' Trimming to DancerCt passes only the changed dancers' ids to MeRestoreSelection.
                ReDim Preserve DancerIdArray(DancerCt)
                MeRestoreSelection(DancerIdArray)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub chkCondensedGroupByCouple_CheckedChanged(sender As Object, e As EventArgs) Handles chkCondensedGroupByCouple.CheckedChanged

        ' Ignored while LoadIpFlag is set, so setting the checkbox during loading does not trigger
        ' a reload.
        If LoadIpFlag Then Exit Sub

        GroupByCoupleTwoFlag = CheckBoxRoutX.CheckBoxIsChecked(chkCondensedGroupByCouple)
        ' The show-partner checkbox is visible only when couple grouping is off and grid one is
        ' not visible.
        chkCondensedShowPartner.Visible = Not GroupByCoupleTwoFlag And Not GridOneVisibleFlag
        Grid2Reload()

    End Sub

    ''' <summary>
    ''' The selected dancer ids are captured before LoadData(2) rebuilds the grid and reapplied
    ''' afterwards, so a reload does not lose the user's selection.
    ''' </summary>
    Private Sub Grid2Reload()

        Dim DancerIdArray() As Integer

        DancerIdArray = MeGetSelection()
        LoadData(2)
        MeRestoreSelection(DancerIdArray)

    End Sub

    ''' <summary>
    ''' Makes two dancers partners. It first checks that both records exist, that they are different
    ''' dancers, that they do not share a definite role, and that they are not already partnered.
    ''' Any existing partnership of either dancer is split through BarcodeProcess. Both records are
    ''' then written with each other's id and one shared couple name. Every refusal is reported
    ''' through TraceAppend, and the method exits without writing the new pairing.
    ''' </summary>
    Private Sub JoinNew(DancerIdOne As Integer, DancerIdTwo As Integer)

        Dim RemovedPartnerName As String
        Dim RotDancerOneRec, RotDancerTwoRec As RotDancerRecord
        Dim CoupleName, BoyName, GirlName As String
        Dim p As Integer

        Try
            RotDancerOneRec = GetRotDancerRecForBarcode(DancerIdOne)
            ' A DancerId of zero or less means no record was found for that id.
            If (RotDancerOneRec.DancerId <= 0) Then Exit Sub
            RotDancerTwoRec = GetRotDancerRecForBarcode(DancerIdTwo)
            If (RotDancerTwoRec.DancerId <= 0) Then Exit Sub

            If RotDancerOneRec.DancerId = RotDancerTwoRec.DancerId Then
                TraceAppend(RotDancerOneRec.LongName & " can not be partnered with themselves.", -100, "", 1)
                Exit Sub
            End If

            ' The same-role refusal applies only when dancer one has a definite boy or girl role;
            ' any other role value allows the pairing.
            Select Case RotDancerOneRec.Role
                Case SQROTX.ROLE_GIRL, SQROTX.ROLE_BOY
                    If RotDancerTwoRec.Role = RotDancerOneRec.Role Then
                        TraceAppend("Unable to join " & RotDancerOneRec.LongName & " and  " & RotDancerTwoRec.LongName _
                                         & " into a couple.  Both are " & RoleStr(RotDancerOneRec.Role) & "s", -100, "", 1)
                        Exit Sub
                    End If
            End Select

            ' Counts as already partnered only when each record points at the other. A one-sided
            ' link falls through to the split steps.
            If RotDancerOneRec.PartnerId = RotDancerTwoRec.DancerId _
                       AndAlso RotDancerOneRec.DancerId = RotDancerTwoRec.PartnerId Then
                TraceAppend("Dancers are already partners" & vbCrLf & _
                           "    " & RotDancerOneRec.LongName & vbCrLf & "    " & RotDancerTwoRec.LongName, -100, "", 1)
                Exit Sub
            End If

            ' The old partner is split only if its long name lookup returns text. After the split
            ' the record is read again. If it still shows a named partner, the join is refused.
            If RotDancerOneRec.PartnerId > 0 Then
                RemovedPartnerName = SqrotDatabaseX.LongNameFromDancerId(CurRotationRec.RotationId, RotDancerOneRec.PartnerId)
                If RemovedPartnerName.Length > 0 Then
                    BarcodeProcess(FunctionBarCodeDataRout.BarcodeAction.SPLIT, RotDancerOneRec.DancerId, RotDancerOneRec.PartnerId)
                    RotDancerOneRec = GetRotDancerRecForBarcode(DancerIdOne)
                    If (RotDancerOneRec.PartnerId > 0) Then
                        RemovedPartnerName = SqrotDatabaseX.LongNameFromDancerId(CurRotationRec.RotationId, RotDancerOneRec.PartnerId)
                        If RemovedPartnerName.Length > 0 Then
                            TraceAppend(RotDancerOneRec.LongName & " is partnered with " & RemovedPartnerName, -100, "", 1)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' If this second split check refuses the join, any split already done for dancer one
            ' stays in effect.
            If RotDancerTwoRec.PartnerId > 0 Then
                RemovedPartnerName = SqrotDatabaseX.LongNameFromDancerId(CurRotationRec.RotationId, RotDancerTwoRec.PartnerId)
                If RemovedPartnerName.Length > 0 Then
                    BarcodeProcess(FunctionBarCodeDataRout.BarcodeAction.SPLIT, RotDancerTwoRec.DancerId, RotDancerTwoRec.PartnerId)
                    RotDancerTwoRec = GetRotDancerRecForBarcode(DancerIdTwo)
                    If (RotDancerTwoRec.PartnerId > 0) Then
                        RemovedPartnerName = SqrotDatabaseX.LongNameFromDancerId(CurRotationRec.RotationId, RotDancerTwoRec.PartnerId)
                        If RemovedPartnerName.Length > 0 Then
                            TraceAppend(RotDancerTwoRec.LongName & " is partnered with " & RemovedPartnerName, -100, "", 1)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Dancer two's name comes first when dancer one is a girl or dancer two is a boy.
            ' Example: one is a girl named Ann, so the result is dancer two's name, then the
            ' delimiter, then Ann.
            If RotDancerOneRec.Role = SQROTX.ROLE_GIRL Or RotDancerTwoRec.Role = SQROTX.ROLE_BOY Then
                CoupleName = RotDancerTwoRec.LongName & CoupleDelimiter & RotDancerOneRec.LongName
            Else
                CoupleName = RotDancerOneRec.LongName & CoupleDelimiter & RotDancerTwoRec.LongName
            End If
            ' Collapses matching placeholder names into one. With delimiter " + ", "Boy 12 + Girl
            ' 12" gives BoyName "12" (text after "Boy " up to the delimiter). It gives GirlName
            ' "Girl 12" (text after the delimiter), which becomes "12". The two match, so the
            ' result is "Couple 12".
            If CoupleName.Length > 12 Then
                If Mid(CoupleName, 1, 4) = "Boy " Then
                    BoyName = Mid(CoupleName, 5)
                    BoyName = Mid(BoyName, 1, InStr(BoyName, CoupleDelimiter) - 1)
                    GirlName = Mid(CoupleName, InStr(CoupleName, CoupleDelimiter) + CoupleDelimiter.Length)
                    If GirlName.Length > 5 Then
                        If Mid(GirlName, 1, 5) = "Girl " Then
                            GirlName = Mid(GirlName, 6)
                            If BoyName = GirlName Then CoupleName = "Couple " & BoyName
                        End If
                    End If
                End If
            End If

            ' Each record gets the other dancer's id and the same couple name. It is written to
            ' the database first, and the in-memory dataset row is updated next.
            RotDancerOneRec.PartnerId = DancerIdTwo
            RotDancerOneRec.CoupleName = CoupleName
            DataStructuresX.RotDancerRecWrite(RotDancerOneRec)
            MeDatasetRecordUpdate(False, RotDancerOneRec, 10)

            RotDancerTwoRec.PartnerId = DancerIdOne
            RotDancerTwoRec.CoupleName = CoupleName
            DataStructuresX.RotDancerRecWrite(RotDancerTwoRec)
            MeDatasetRecordUpdate(False, RotDancerTwoRec, 11)

            ' Regrouping and the grid-two reload happen only when the matching grouping option is
            ' on.
            If GroupByCoupleOneFlag Then GroupByCoupleName(10, True)
            If GroupByCoupleTwoFlag Then Grid2Reload()

            TraceAppend("Now Partners:" & vbCrLf & "    " & RotDancerOneRec.LongName & vbCrLf & "    " & RotDancerTwoRec.LongName, -100, "", 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub mnuGenerateAllSinglesTip_Click(sender As Object, e As EventArgs) Handles mnuGenerateAllSinglesTip.Click
        MeGenerateNextTip(4)
    End Sub

    Private Sub ShowPaidToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowPaidToolStripMenuItem.Click
        ' Toggles the flag and persists the rotation record immediately.
        CurRotationRec.ShowPaidFlag = Not CurRotationRec.ShowPaidFlag
        RotationRecWrite(CurRotationRec)
    End Sub

    Private Sub ShowVaccinatedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowVaccinatedToolStripMenuItem.Click
        CurRotationRec.ShowVaccinatedFlag = Not CurRotationRec.ShowVaccinatedFlag
        RotationRecWrite(CurRotationRec)
    End Sub

    ''' <summary>
    ''' Check marks are set from the stored rotation flags each time the drop-down opens, so they
    ''' cannot drift from the saved values.
    ''' </summary>
    Private Sub DancerInfoFlagsToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles DancerInfoFlagsToolStripMenuItem.DropDownOpening
        MenuCheckItem(ShowPaidToolStripMenuItem, CurRotationRec.ShowPaidFlag)
        MenuCheckItem(ShowVaccinatedToolStripMenuItem, CurRotationRec.ShowVaccinatedFlag)
    End Sub

    Private Sub mnuHelpLastScan2_Click(sender As Object, e As EventArgs) Handles mnuHelpLastScan2.Click
        HelpDatabase.ShowUniqueId(HelpDatabaseX.CustomMsgId.HELP_LAST_SCAN, 0)
    End Sub

    Private Sub mnuScannerPreferences_Click(sender As Object, e As EventArgs) Handles mnuScannerPreferences.Click
        ScannerPreferences()
    End Sub

    ''' <summary>
    ''' After the global preferences dialog closes on its scanner page, the display and the scanner
    ''' popup are always refreshed, whether or not anything changed.
    ''' </summary>
    Public Sub ScannerPreferences()
        SQROTX.ShowPreferencesGlobal(SqrotDatabaseX.PrefDialogPage.SCANNER, False)
        AfterDisplayChange()
        SQROTX.RefreshScannerPopup()
    End Sub

    Private Sub mnuPopupScannerPreferences_Click(sender As Object, e As EventArgs) Handles mnuPopupScannerPreferences.Click
        ScannerPreferences()
    End Sub

    Private Sub mnuToolsUploadSelectedDancersToGlobalDb_Click(sender As Object, e As EventArgs) Handles mnuToolsUploadSelectedDancersToGlobalDb.Click
        UploadFromRotationToGlobalDatabase()
    End Sub

End Class
End Namespace
