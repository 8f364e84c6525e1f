' Handles the rotation form's menu actions for deleting or adding a square in a tip, showing the
' current tip, opening a tip, and bringing dancer statuses up to date after a tip is shown or
' undone. Square delete and add each take their input from modal dialogs and edit the in-memory
' NameTipRec and TipDataRec arrays for one tip. They then rewrite all tip data for the rotation,
' reload the grid with the user's selection kept, and report to master mode. Both are bracketed by
' ScannerDropPush and ScannerDropPop. TipOpen stores the chosen caption in the shared
' TipOpenSelectedPhrase, which TipOpenWindowShow reads and which can lead on to generating the
' next tip. UpdateAfterTipDisplay either rolls back the last tip or advances statuses after a new
' one.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid

Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes one square from a chosen tip. Its dancers get the status picked in the dialog, and
    ''' higher-numbered squares in that tip shift down by one so set numbers stay contiguous.
    ''' </summary>
    Private Sub MeSquareDelete()
        Dim Answer As Integer
        Dim Choice, CountInSet, Set_Renamed As Integer
        Dim T As String
        Dim NewSet, SelectedDancerId(8) As Integer
        Dim OldStatus(8) As Integer
        Dim Selection() As Integer
        Dim I, MaxSet As Integer

        ' Paired with ScannerDropPop after the Try block, so the pop runs on every path out of the
        ' block, including Exit Try and a caught exception.
        ScannerDropPush()

        Try
            Dim DeleteSquareForm As New frmSquareDelete
            DeleteSquareForm.PassedRotationRec = CurRotationRec
            DeleteSquareForm.SelectedTip = NumberOfTips
            DeleteSquareForm.SelectedSet = 1
            DeleteSquareForm.ShowDialog()
            Answer = DeleteSquareForm.ReturnValue
            If Answer = 1 Then
                Choice = DeleteSquareForm.SelectedTip
                Set_Renamed = DeleteSquareForm.SelectedSet
                ' Status and SelectedId are read as 1-based, eight entries, one per member of the
                ' square.
                For I = 1 To 8
                    OldStatus(I) = DeleteSquareForm.Status(I)
                    SelectedDancerId(I) = DeleteSquareForm.SelectedId(I)
                Next I
            End If
            DeleteSquareForm = Nothing
            ' Only a confirmed dialog (ReturnValue 1) goes on; any other answer leaves all data
            ' unchanged.
            If Answer <> 1 Then Exit Try

            ' The tip number shown is TipOffset plus the in-memory index. For example, offset 10
            ' with Choice 3 displays tip 13.
            T = "Delete square " & CStr(Set_Renamed) & " from tip " & CurRotationRec.TipOffset + Choice & " ?"
            T = T & vbNewLine
            I = 0
            ' Pairing is positional: the I-th member of the square met in ascending dancer order
            ' is shown with OldStatus(I).
            For K = 1 To NumberOfDancers
                NewSet = NameTipRec(K, Choice).SetNumber
                Select Case NewSet
                    Case Is = Set_Renamed
                        I += 1
                        T = T & vbNewLine & Space(5) & DancerInfoRec(K).LongName & "  -->  " & StatusStr(OldStatus(I))
                End Select
            Next K

            If ConfirmDeleteOwner(Me, T, MyMsgBox2X.MMB2.ME, 514, "Square", 0, "") = False Then Exit Try

            MousePush(Me, True)

            ' The grid selection is captured before LoadData rebuilds the grid and is restored
            ' after it.
            Selection = MeGetSelection()

            I = 0
            MaxSet = 0
            For K = 1 To NumberOfDancers
                NewSet = NameTipRec(K, Choice).SetNumber
                If NewSet > MaxSet Then MaxSet = NewSet
                Select Case NewSet
                    Case Is = Set_Renamed
                        I += 1
                        ' The removed dancer's SetNumber takes the chosen status code. Codes -7,
                        ' -5 and -2 are also kept as PriorStatus; any other code clears
                        ' PriorStatus to 0.
                        NameTipRec(K, Choice).SetNumber = OldStatus(I)
                        Select Case OldStatus(I)
                            Case -7, -5, -2
                                TipDataRec(Choice).PriorStatus(K) = OldStatus(I)
                            Case Else
                                TipDataRec(Choice).PriorStatus(K) = 0
                        End Select
                    ' Squares above the deleted one move down. For example, deleting square 2 of 4
                    ' turns squares 3 and 4 into 2 and 3.
                    Case Is > Set_Renamed
                        NameTipRec(K, Choice).SetNumber = NewSet - 1
                End Select
            Next K
            Call TipDataWriteAll(CurRotationRec.RotationId)

            LoadData(3)

            MeRestoreSelection(Selection)
            ' Grouped views are rebuilt from the reloaded data only when their grouping flags are
            ' on.
            If GroupByCoupleOneFlag Then Call GroupByCoupleName(5, True)
            If GroupByCoupleTwoFlag Then Call Grid2Reload()
            If MasterModeFlag Then Call MasterDataChanged(-1, enumMS.TipUndo, "")
            MousePop(Me)

            T = "Square " & CStr(Set_Renamed) & " tip " & CurRotationRec.TipOffset + Choice & " deleted."
            ' The renumbering note is added only when some square numbered above the deleted one
            ' existed (MaxSet is greater than the deleted set).
            If Set_Renamed < MaxSet Then T = T & vbNewLine & vbNewLine & "Subsequent squares have been re-numbered."
            MyMsgBox2OwnerNoReturn(Me, T, vbInformation, "", MyMsgBox2X.MMB2.ME, 0, 0, 0, "", "", "")
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

        ScannerDropPop()

    End Sub

    ''' <summary>
    ''' Adds a square of eight dancers to a chosen tip. It assigns each dancer a role, pairs the
    ''' dancers into mutual couples, and gives all eight the next set number after the tip's
    ''' highest.
    ''' </summary>
    Private Sub MeSquareAdd()
        Dim Answer As Integer
        Dim Choice As Integer
        Dim Selection() As Integer
        Dim I, J, K As Integer
        Dim DancerArray(8), PartnerArray(8), RoleArray(8) As Integer
        Dim TwoDancerId, NonZeroSet As Integer
        Dim T As String

        ScannerDropPush()

        Try
            Dim SelectTip As New frmTipSelect
            SelectTip.ActionInd = 2
            SelectTip.PassedRotationRec = CurRotationRec
            SelectTip.SelectedTip = NumberOfTips
            SelectTip.ShowDialog()
            Answer = SelectTip.ReturnValue
            If Answer = 1 Then Choice = SelectTip.SelectedTip
            SelectTip = Nothing
            If Answer <> 1 Then Exit Try

            Dim AddSquareForm As New frmAddSquare
            AddSquareForm.Tip = Choice
            AddSquareForm.TipOffset = CurRotationRec.TipOffset
            AddSquareForm.ShowDialog(Me)
            Answer = AddSquareForm.ReturnValue
            ' DancerArray entries 1 to 8 hold indexes into DancerInfoRec, one per member of the
            ' new square.
            If Answer = 1 Then DancerArray = AddSquareForm.DancerArray
            AddSquareForm = Nothing
            If Answer <> 1 Then Exit Try

            ' The ReDim resets both arrays, and the loop marks every slot -1, meaning unassigned,
            ' before the role and pairing passes.
            ReDim RoleArray(8)
            ReDim PartnerArray(8)

            For I = 1 To 8
                RoleArray(I) = -1
                PartnerArray(I) = -1
            Next I

            Dim BoyCount As Integer = 0
            Dim GirlCount As Integer = 0
            ' First pass: a fixed Role of 1 (boy) or 2 (girl) is always honoured. These counts can
            ' exceed four if more than four members share a fixed role.
            For I = 1 To 8
                RoleArray(I) = -1
                J = DancerArray(I)
                Select Case DancerInfoRec(J).Role
                    Case Is = 1
                        RoleArray(I) = 1 ' Boy
                        BoyCount += 1
                    Case Is = 2
                        RoleArray(I) = 2 ' Girl
                        GirlCount += 1
                    Case Else
                End Select
            Next I

            ' Second, check Preferred roles
            For I = 1 To 8
                ' Second pass: a preferred role is taken only while that side has fewer than four.
                ' For example, with four fixed boys, a boy-preferring dancer is left for the next
                ' pass.
                If RoleArray(I) = -1 Then
                    J = DancerArray(I)
                    Select Case DancerInfoRec(J).PreferredRole
                        Case Is = 1 ' Boy 
                            If BoyCount < 4 Then
                                RoleArray(I) = 1
                                BoyCount += 1
                            End If
                        Case Is = 2 ' Girl
                            If GirlCount < 4 Then
                                RoleArray(I) = 2
                                GirlCount += 1
                            End If
                    End Select
                End If
            Next I

            ' Third, any gender to fill empty positions
            For I = 1 To 8
                ' Third pass: boys are filled first, then girls, each up to four. If fixed roles
                ' already pushed one side past four, a dancer can stay at -1.
                If RoleArray(I) = -1 Then
                    J = DancerArray(I)
                    If BoyCount < 4 Then
                        RoleArray(I) = 1
                        BoyCount += 1
                    ElseIf GirlCount < 4 Then
                        RoleArray(I) = 2
                        GirlCount += 1
                    End If
                End If
            Next I

            ' A total other than 8 means some role is still -1. The message shows the counts, but
            ' processing continues.
            If BoyCount + GirlCount <> 8 Then
                MsgBox("BoyCount =  " & CStr(BoyCount
                       ) & vbNewLine & "GirlCount = " & CStr(GirlCount))
            End If

            ' First pairing honours DesiredPartnerId, matched by DancerId against the other
            ' members. A pair is made only if both members are unpaired and their roles differ,
            ' and it is written both ways.
            For I = 1 To 8
                If PartnerArray(I) = -1 Then
                    J = DancerArray(I)
                    Dim FirstId As Integer = DancerInfoRec(J).DancerId
                    Dim SecondId As Integer = DancerInfoRec(J).DesiredPartnerId
                    If SecondId > 0 Then
                        For K = 1 To 8
                            If I <> K Then
                                TwoDancerId = DancerArray(K)
                                If DancerInfoRec(TwoDancerId).DancerId = SecondId Then
                                    If PartnerArray(I) = -1 And
                                       PartnerArray(K) = -1 Then
                                        If RoleArray(I) <> RoleArray(K) Then
                                            PartnerArray(I) = K
                                            PartnerArray(K) = I
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Next K
                    End If
                End If
            Next I

            ' Second pairing links each unpaired dancer with the first unpaired dancer of a
            ' different role. A role of -1 differs from both 1 and 2.
            For I = 1 To 8
                If PartnerArray(I) = -1 Then
                    For K = 1 To 8
                        If I <> K Then
                            If PartnerArray(K) = -1 Then
                                If RoleArray(I) <> RoleArray(K) Then
                                    PartnerArray(I) = K
                                    PartnerArray(K) = I
                                    Exit For
                                End If
                            End If
                        End If
                    Next K
                End If
            Next I

            'As a fail-safe, just pair 1-2, 3-4, 5-6, 7-8
            For I = 1 To 8
                ' Last pairing ignores roles. Pairs are always made two at a time and there are
                ' eight slots, so after this pass every PartnerArray entry is set.
                If PartnerArray(I) = -1 Then
                    For K = 1 To 8
                        If I <> K Then
                            If PartnerArray(K) = -1 Then
                                PartnerArray(I) = K
                                PartnerArray(K) = I
                                Exit For
                            End If
                        End If
                    Next K
                End If
            Next I

            ' Handle cases when couples chosen do not match roles selected above
            For I = 1 To 8
                K = PartnerArray(I)
                If RoleArray(I) = RoleArray(K) Then
                    RoleArray(I) = 1
                    RoleArray(K) = 2
                End If
            Next I

            MousePush(Me, True)

            Dim MaxSet As Integer = 0
            ' The new set number is one above the highest SetNumber any dancer has in this tip.
            ' For example, squares 1 to 3 in use give square 4.
            For I = 1 To NumberOfDancers

                NonZeroSet = NameTipRec(I, Choice).SetNumber
                If NonZeroSet > MaxSet Then MaxSet = NonZeroSet

            Next I

            Selection = MeGetSelection()

            NonZeroSet = MaxSet + 1

            ' K is reused here as the partner's dancer index. Role and partner DancerId are
            ' written to both NameTipRec and TipDataRec, indexed by dancer index J.
            For I = 1 To 8
                J = DancerArray(I)
                K = DancerArray(PartnerArray(I))
                TwoDancerId = DancerInfoRec(K).DancerId
                NameTipRec(J, Choice).SetNumber = NonZeroSet
                NameTipRec(J, Choice).Role = RoleArray(I)
                NameTipRec(J, Choice).PartnerId = TwoDancerId
                TipDataRec(Choice).PartnerIdThisTip(J) = TwoDancerId
                TipDataRec(Choice).RoleThisTip(J) = RoleArray(I)
            Next I

            Call TipDataWriteAll(CurRotationRec.RotationId)

            LoadData(3)

            MeRestoreSelection(Selection)
            If GroupByCoupleOneFlag Then Call GroupByCoupleName(5, True)
            If GroupByCoupleTwoFlag Then Call Grid2Reload()
            If MasterModeFlag Then Call MasterDataChanged(-1, enumMS.TipUndo, "")
            MousePop(Me)

            T = "Square " & CStr(NonZeroSet) & " added to Tip # " & CurRotationRec.TipOffset + Choice & "."
            ' Each couple is listed once by starting only from its role-1 member, with that
            ' member's name first and the partner's second.
            For I = 1 To 8
                If RoleArray(I) = 1 Then
                    J = DancerArray(I)
                    K = DancerArray(PartnerArray(I))
                    Dim JK As Integer = 0
                    For IJ = 1 To 8
                        If DancerArray(IJ) = K Then
                            JK = IJ
                            Exit For
                        End If
                    Next IJ
                    T = T & vbNewLine & vbNewLine & CleanName(DancerInfoRec(J).LongName) & vbNewLine & CleanName(DancerInfoRec(K).LongName)
                End If
            Next I
            MyMsgBox2OwnerNoReturn(Me, T, vbInformation, "Success", MyMsgBox2X.MMB2.ME, 2, 0, 0, "", "", "")

            ' Only when the square went into the last tip are members with status -5 or -2
            ' gathered into a warning, since those are not StatusStr(0).
            If Choice = CurRotationRec.NumTips Then
                T = ""
                For I = 1 To 8
                    J = DancerArray(I)
                    Select Case DancerInfoRec(J).Status
                        Case -5, -2
                            If T.Length > 0 Then T = T & vbNewLine
                            T = T & CleanName(DancerInfoRec(J).LongName) & "  -->  " & StatusStr(DancerInfoRec(J).Status)
                    End Select
                Next I
                If T.Length > 0 Then
                    T = "Warning: some dancers in the last tip are not marked as " & StatusStr(0) & vbNewLine & vbNewLine & T
                    MyMsgBox2OwnerNoReturn(Me, T, vbExclamation, "Warning", MyMsgBox2X.MMB2.ME, 2, 0, 0, "", "", "")
                End If
            End If

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

        ScannerDropPop()

    End Sub

    Private Sub mnuTipCurrent_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuTipCurrent.Click
        Call MeDisplayCurrentTip()
    End Sub

    Private Sub MeDisplayCurrentTip()

        ' Nothing is shown while the rotation has no tips.
        If NumberOfTips <= 0 Then Exit Sub

        ' The static flag stops a second call that arrives while the remote update and display are
        ' running. The flag is cleared once both finish.
        Static InProgressFlag As Boolean = False
        If InProgressFlag Then Exit Sub
        InProgressFlag = True

        GenNextTipWrapperX.RemoteUpdateTip(Me, CurRotationRec, NumberOfTips)
        Call DisplayGivenTip(NumberOfTips, False)

        InProgressFlag = False

    End Sub

    Private Sub mnuTipGenerate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTipGenerate.Click
        Call MeGenerateNextTip(0)
    End Sub

    Private Sub mnuTipOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTipOpen.Click
        Call MeTipOpen()
    End Sub

    Private Sub MeTipOpen()
        ' Both ByRef arguments are passed as literals, so the cancel result is discarded, and bit
        ' 1 of the mask is clear, so the window is shown.
        TipOpen(0, 0)
    End Sub
    Public Sub TipOpen(ByRef CancelledFlag As Boolean, ByRef OptionMask As Short)

        ' CancelledFlag starts True, so a dismissed caption dialog or a caught exception reports
        ' cancellation. It becomes False only after the remote update succeeds.
        CancelledFlag = True
        Dim OkFromDialogFlag As Boolean
        Try
            ' The last phrase is read from the registry with "Open Tip" as the default. It is kept
            ' in TipOpenSelectedPhrase for TipOpenWindowShow.
            TipOpenSelectedPhrase = RegistryReadString("OpenTipPhrase", "Open Tip")

            OpenTipGetCaption(Me, TipOpenSelectedPhrase, OkFromDialogFlag)
            If Not OkFromDialogFlag Then Exit Sub

            GenNextTipWrapperX.RemoteUpdateOpenTip(Me, CurRotationRec, TipOpenSelectedPhrase)

            CancelledFlag = False

            ' With bit 1 of OptionMask set, the caption and remote update are done but the window
            ' is not shown.
            If (OptionMask And 1) Then Exit Sub
            TipOpenWindowShow()
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub
    Private Sub TipOpenWindowShow()

        Dim GenerateNextTipFlag As Boolean
        Dim OptionMask As Integer

        Try

            ' Master mode is told of the open before the modal window and of the close after it,
            ' bracketing the dialog.
            If MasterModeFlag Then Call MasterDataChanged(-1, enumMS.OpenTipOpen, TipOpenSelectedPhrase)

            FormTipOpen = New frmTipOpen
            With FormTipOpen
                .PassedRotationRec = CurRotationRec
                .TitleStr = TipOpenSelectedPhrase

                .ShowDialog()

                ' The dialog's result is read before FormTipOpen is cleared. The next tip is
                ' generated only after the form is shown and focused again.
                GenerateNextTipFlag = .GenerateNextTipFlag
                OptionMask = .GenerateNextTipType

            End With
            FormTipOpen = Nothing

            TaskbarShow(Me, True, 1)
            Me.Show()

            FormSetFocus(Me)
            If MasterModeFlag Then Call MasterDataChanged(-1, enumMS.OpenTipClose, "")

            If GenerateNextTipFlag Then
                MeGenerateNextTip(OptionMask)
            End If

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub mnuTipUndoAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTipUndoAll.Click
        Call TipUndoAll()
    End Sub

    Private Sub mnuTipUndoLast_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTipUndoLast.Click
        Call TipUndoCurrent(0)
    End Sub

    ''' <summary>
    ''' Brings dancer statuses up to date after a tip display. When undoing, it restores the last
    ''' tip's prior statuses and drops that tip. After a fresh tip, it advances statuses but keeps
    ''' those of dancers scanned since the display. In every case it then refreshes the grid and
    ''' counters.
    ''' </summary>
    Public Sub UpdateAfterTipDisplay(ByVal UndoLastTipFlag As Boolean, ByVal JustGeneratedFlag As Boolean)

        Try

            Dim SQL, TT As String
            Dim I, J As Integer
            Dim OldStatus As Integer
            Dim Selection() As Integer = MeGetSelection()
            Dim GridVisibleFlag As Boolean
            Dim NewStatus(), K As Integer

            If UndoLastTipFlag Then

                MousePush(Me, True)

                ' The grid is hidden during per-dancer updates and then returned to its earlier
                ' visibility.
                GridVisibleFlag = GridControl2.Visible
                GridControl2.Visible = False

                ' Saved prior statuses are restored exactly. Dancers with index up to NDanXXX who
                ' were scanned after the display keep their current status.
                If TipDataRec(NumberOfTips).PriorStatusValidFlag Then

                    For I = 1 To NumberOfDancers
                        If (I <= NDanXXX) AndAlso DancerScannedAfterTipDisplay(I) Then
                            GoTo UpdateNext
                        End If
                        OldStatus = TipDataRec(NumberOfTips).PriorStatus(I)
                        MeUpdateStatusByDancerId(DancerInfoRec(I).DancerId, OldStatus)
UpdateNext:
                    Next I

                Else

                    For I = 1 To NumberOfDancers
                        If (I <= NDanXXX) AndAlso DancerScannedAfterTipDisplay(I) Then
                            GoTo UpdateNext2
                        End If
                        ' Without saved statuses, the status is derived from SetNumber: -7 or -2
                        ' gives -2, and anything else gives 0.
                        Select Case NameTipRec(I, NumberOfTips).SetNumber
                            Case Is = -7, -2
                                OldStatus = -2
                            Case Else
                                OldStatus = 0
                        End Select
                        MeUpdateStatusByDancerId(DancerInfoRec(I).DancerId, OldStatus)
UpdateNext2:
                    Next I

                End If

                GridControl2.Visible = GridVisibleFlag
                MousePop(Me)
                ' The tip count drops by one and the rotation is saved. Rows for tips above the
                ' new count are deleted from both tables before a second save.
                NumberOfTips = NumberOfTips - 1
                CurRotationRec.NumTips = NumberOfTips
                Call MeRotationSave()
                SQL = "DELETE FROM NameTipRecTable WHERE RotationId = " & CurRotationRec.RotationId & " AND TipNumber > " & NumberOfTips
                Call SqlExecute(RotationDatabase, SQL, 0)
                SQL = "DELETE FROM TipDataTable WHERE RotationId = " & CurRotationRec.RotationId & " AND TipNumber > " & NumberOfTips
                Call SqlExecute(RotationDatabase, SQL, 0)
                Call MeRotationSave()

            ElseIf JustGeneratedFlag Then

                MousePush(Me, True)

                ' Statuses are snapshotted before AdvanceSitoutAndMustDanceToReady. Dancers
                ' scanned after the display then get their snapshot status back, so the scan
                ' outranks the advance.
                Dim DancerStatusArray(NDanXXX) As Integer
                For I = 1 To NDanXXX
                    DancerStatusArray(I) = DancerInfoRec(I).Status
                Next I
                Call AdvanceSitoutAndMustDanceToReady(CurRotationRec.RotationId)
                For I = 1 To NDanXXX
                    If DancerScannedAfterTipDisplay(I) Then
                        MeUpdateStatusByDancerId(DancerInfoRec(I).DancerId, DancerStatusArray(I))
                    End If
                Next I

                MousePop(Me)

            End If

            ' These refreshes run in both modes and also when neither flag is set.
            LvAllUpdateGrid()
            MeRestoreSelection(Selection)
            UpdateButtons()
            UpdateTipNumber()
            StatusBarUpdateCounts()

            If ScannerOnFlag Then ScannerReset(False)

            ' NameTipRecTable is trimmed to NumTips on every call, not only after an undo.
            SQL = "DELETE FROM NameTipRecTable WHERE RotationId = " & CurRotationRec.RotationId & " AND TipNumber > " & CurRotationRec.NumTips
            Call SqlExecute(RotationDatabase, SQL, 0)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

End Class
End Namespace
