' Chooses which dancers sit out the next tip by clearing their InTipFlag until the requested
' number of boys and girls have been removed. Each outer pass gathers the ready in-tip dancers
' that share the highest StatVal and removes them at random. A desired partner can be removed with
' the dancer as a boy-and-girl pair, and a dancer with Role Any can swap tip roles with a
' lower-ranked Role Any dancer. When a pass does not finish the job, the top StatVal is lowered to
' the next level so the following pass sees more candidates. The counts and StatVal are ByRef, so
' the caller sees the updated values, and AbortFlag reports whether the selection finished.
Namespace sqrot
Partial Module GenNextX

    ''' <summary>
    ''' The caller passes how many boys and girls are ready and how many of each must sit out. On
    ''' return the removal counts are zero and the ready counts have dropped by the same amounts.
    ''' StatVal is also changed in place when levels are merged. AbortFlag comes back True when the
    ''' 40-pass limit is hit or an exception occurs.
    ''' </summary>
    Private Sub DetermineSitoutsForNextTip(ByVal TipType As Integer, ByRef StatVal() As Single, ByRef NumReadyBoy As Integer, _
                                           ByRef NumReadyGirl As Integer, ByRef NumToRemoveBoys As Integer, _
                                           ByRef NumToRemoveGirls As Integer, ByRef AbortFlag As Boolean)
        Dim DBG As Boolean
        Dim MsgStr As String
        ' Holds the dancer indexes that can be removed in the current pass, in slots 1 to
        ' NCanRemove. Slot 0 is unused. Entries are taken out by moving the last live entry into
        ' the freed slot, so their order is not kept.
        Dim NCanRemoveList(NumberOfDancers) As Integer
        Dim DancerPtr As Integer
        Dim PartnerPtr As Integer
        Dim IDancer As Integer
        Dim NextMin As Single
        Dim NextMinNext As Single
        Dim X As Integer
        Dim I As Integer
        Dim N As Integer
        Dim EqualValue As Boolean
        Dim PartnerId As Integer
        Dim NCanRemove As Integer

        Dim XtraMsgStr As String
        Dim DanStr As String
        Dim PartStr As String
        Dim PreferredRoleIsNotAny As Boolean
        Dim DidPartnerRemoval As Boolean
        Dim Cnt As Integer
        Dim DidOneRemoval As Boolean
        Dim NothingRemoved As Boolean
        Dim DidSuccessfulRemoval As Boolean

        ' Stays True on every early exit, both the pass-limit message and the Catch. It is cleared
        ' only after the sanity check at the end.
        AbortFlag = True

        Try
            ' Because DBG is fixed at False, none of the debug listings below run. Setting it to
            ' True shows the before, after and per-step dialogs.
            DBG = False
            MsgStr = "Debug - DetermineSitoutsForNextTip"

            If DBG Then

                XtraMsgStr = "BEFORE DetermineSitoutsForNextTip" + vbCrLf + vbCrLf + _
                          "NumReadyBoy = " & NumReadyBoy & vbCrLf & "NumReadyGirl = " & NumReadyGirl & vbCrLf + _
                           vbCrLf + "NumToRemoveBoys = " & NumToRemoveBoys & vbCrLf & _
                          "NumToRemoveGirls = " & NumToRemoveGirls & _
                          vbCrLf + vbCrLf + "Ind    Any   MustDnc   Role    Ok/sngl  StatVal  Name" & vbCrLf

                Dim SortedDancerArray(NumberOfDancers) As Integer
                Dim InverseSortedArray(NumberOfDancers) As Integer
                Dim X0 As Integer

                QRSort(StatVal, NumberOfDancers, SortedDancerArray, InverseSortedArray)

                ' The listing walks InverseSortedArray as a chain: it starts from entry 0 and each
                ' visited entry gives the next index. QRSort builds that chain from StatVal, so
                ' the rows come out in that order instead of by index.
                X0 = InverseSortedArray(0)

                For X = 1 To NumberOfDancers
                    DancerPtr = X0
                    If ThisTipRec(DancerPtr).InTipFlag Then
                        If DancerInfoRec(DancerPtr).Status = STATUS_MUST_DANCE Then
                            DanStr = "Yes"
                        Else
                            DanStr = "   "
                        End If

                        PartnerId = DancerInfoRec(DancerPtr).DesiredPartnerId
                        If PartnerId > 0 Then
                            PartnerPtr = DancerIdToDancerIndex(PartnerId)
                            If PartnerPtr <= 0 Then
                                PartStr = "  (PartnerId " & PartnerId & " not found)"
                            Else
                                PartStr = "  (ptr = " & DancerInfoRec(PartnerPtr).LongName & ")"
                            End If
                        Else
                            PartStr = ""
                        End If

                        ' True only when the dancer's own Role is ROLE_ANY and its PreferredRole
                        ' is boy, girl or any. The same test is repeated in the role-swap block
                        ' and in the closing listing.
                        PreferredRoleIsNotAny = False
                        If DancerInfoRec(DancerPtr).Role = ROLE_ANY Then
                            Select Case DancerInfoRec(DancerPtr).PreferredRole
                                Case ROLE_BOY, ROLE_GIRL, ROLE_ANY
                                    PreferredRoleIsNotAny = True
                            End Select
                        End If

                        XtraMsgStr = XtraMsgStr & DancerPtr.ToString.PadLeft(3) & Space(4) & _
                                     BooleanToStrYesOrEmpty(PreferredRoleIsNotAny).PadRight(3) & Space(4) & _
                                     DanStr & "  " & Space(4) & RoleStr(ThisTipRec(DancerPtr).Role).PadRight(4) & _
                                     Space(4) & DancerInfoRec(DancerPtr).OkWithSingleFlag.ToString.PadRight(5) & _
                                     Space(4) & StatVal(DancerPtr).ToString.PadLeft(5) & _
                                     Space(4) & DancerInfoRec(DancerPtr).LongName & _
                                     PartStr & vbCrLf
                    End If

                    ' Advances along the chain even for dancers not in the tip, so skipped rows do
                    ' not break the walk.
                    X0 = InverseSortedArray(X0)
                Next X

                MyMsgBox2NoReturn(XtraMsgStr, MsgBoxStyle.OkOnly, MsgStr, MMB2.NONE, 8, 16, 0, "", "", "")

            End If

            '/////////////////////////////////////////////////////////////

            DidSuccessfulRemoval = False
            ' Counts outer passes that did not end in a pair removal by the partner rules. Each
            ' such pair removal gives back one pass, and reaching 40 aborts the selection.
            Cnt = 0

            ' Each pass works only on the dancers at the current top StatVal. It then merges that
            ' level down if dancers still have to be removed.
            Do While NumToRemoveBoys > 0 Or NumToRemoveGirls > 0
                Cnt = Cnt + 1

                ' These starting values act as floors. If every in-tip dancer has the same
                ' StatVal, say 3, NextMin becomes 3 and NextMinNext keeps the first floor, -5000.
                NextMin = -5000
                NextMinNext = -10000

                ' NextMin ends as the highest StatVal in the tip. NextMinNext ends as the next
                ' lower StatVal, whatever the scan order. Scanning 3, 7,
                ' 5, 9 gives NextMin = 9 and NextMinNext = 7.
                For DancerPtr = 1 To NumberOfDancers
                    If ThisTipRec(DancerPtr).InTipFlag Then
                        If StatVal(DancerPtr) > NextMin Then
                            NextMinNext = NextMin
                            NextMin = StatVal(DancerPtr)
                        ElseIf StatVal(DancerPtr) < NextMin And StatVal(DancerPtr) > NextMinNext Then
                            NextMinNext = StatVal(DancerPtr)
                        End If
                    End If
                Next DancerPtr

                ' Only STATUS_READY dancers can become candidates, so a Must Dance dancer is never
                ' removed here. With ready values 9, 9 and 7, only the two dancers at 9 are
                ' listed.
                NCanRemove = 0
                For DancerPtr = 1 To NumberOfDancers
                    If ThisTipRec(DancerPtr).InTipFlag Then
                        If DancerInfoRec(DancerPtr).Status = STATUS_READY Then
                            EqualValue = (StatVal(DancerPtr) = NextMin)
                            If EqualValue Then
                                NCanRemove = NCanRemove + 1
                                NCanRemoveList(NCanRemove) = DancerPtr
                            End If
                        End If
                    End If
                Next DancerPtr

                ' Cleared by any removal in this pass. It is read after the inner loop to decide
                ' whether the top level must be merged down.
                NothingRemoved = True
                ' Ends when the candidates run out or both quotas are met. A pair removal by the
                ' partner rules also ends it by setting NCanRemove to 0, which forces a fresh scan
                ' on the next pass.
                Do While NCanRemove > 0 And (NumToRemoveBoys > 0 Or NumToRemoveGirls > 0)
                    If DBG Then
                        XtraMsgStr = "NumToRemoveBoys = " & NumToRemoveBoys & vbCrLf & "NumToRemoveGirls = " & NumToRemoveGirls & vbCrLf + vbCrLf + _
                                          "NCanRemoveList = " & NCanRemove & vbCrLf + vbCrLf + _
                          "Possible dancers to remove:" & vbCrLf + vbCrLf + "Ind   Role   StatVal   Name" & vbCrLf

                        For X = 1 To NCanRemove
                            DancerPtr = NCanRemoveList(X)
                            XtraMsgStr = XtraMsgStr & DancerPtr.ToString.PadLeft(3) & Space(3) & RoleStr(ThisTipRec(DancerPtr).Role).PadRight(4) & Space(4) & StatVal(DancerPtr).ToString.PadLeft(5) & _
                                              Space(4) & DancerInfoRec(DancerPtr).LongName & vbCrLf
                        Next X

                        MyMsgBox2NoReturn(XtraMsgStr, MsgBoxStyle.OkOnly, MsgStr, MMB2.NONE, 8, 0, 0, "", "", "")
                    End If
                    DidPartnerRemoval = False

                    ' Random.Next excludes its upper bound. N runs from 1 to NCanRemove.
                    N = RandomClass.Next(1, NCanRemove + 1)

                    ' N is kept because the bottom of this loop uses it to drop the picked dancer
                    ' from the list, whether or not the dancer was removed.
                    DancerPtr = NCanRemoveList(N)

                    ' A dancer can be removed only if its tip role still has an open quota. The
                    ' Case Else branch shows a message but leaves DidOneRemoval as it was.
                    Select Case ThisTipRec(DancerPtr).Role
                        Case ROLE_GIRL
                            DidOneRemoval = (NumToRemoveGirls > 0)
                        Case ROLE_BOY
                            DidOneRemoval = (NumToRemoveBoys > 0)
                        Case Else
                            Dim ErrStr As String = "DetermineSitousForNextTip - Unexpected Dancer Role = " & ThisTipRec(DancerPtr).Role & " for IDancer = " & DancerPtr
                            MsgBox(ErrStr)
                    End Select

                    ' The picked dancer's role is already full. When the dancer is flexible, the
                    ' code tries to swap its tip role with another dancer so it can fill the open
                    ' role.
                    If Not DidOneRemoval Then

                        If (NumToRemoveGirls = 0) Or (NumToRemoveBoys = 0) Then
                            PreferredRoleIsNotAny = False
                            If DancerInfoRec(DancerPtr).Role = ROLE_ANY Then
                                Select Case DancerInfoRec(DancerPtr).PreferredRole
                                    Case ROLE_BOY, ROLE_GIRL, ROLE_ANY
                                        PreferredRoleIsNotAny = True
                                End Select
                            End If

                            If PreferredRoleIsNotAny Then
                                Dim Role As Integer = ThisTipRec(DancerPtr).Role

                                ' The swap is tried only when no other candidate at this level
                                ' already holds the opposite role. Such a candidate could be
                                ' picked directly on a later iteration.
                                Dim OppositeRoleWithNoDestFound As Boolean = False
                                For IBoyOrGirl = 1 To NCanRemove
                                    IDancer = NCanRemoveList(IBoyOrGirl)
                                    If IDancer <> DancerPtr Then
                                        If ThisTipRec(IDancer).Role <> Role Then
                                            'This is a dancer that could potentially switch roles with DancerPtr.
                                            OppositeRoleWithNoDestFound = True
                                        End If
                                    End If
                                Next

                                If Not OppositeRoleWithNoDestFound Then
                                    ' The search looks for a ready, in-tip dancer ranked below
                                    ' NextMin whose own Role is ROLE_ANY and whose tip role
                                    ' differs. Only the first match is used.
                                    For IDancer = 1 To NumberOfDancers
                                        If IDancer <> DancerPtr Then
                                            If ThisTipRec(IDancer).InTipFlag Then
                                                If DancerInfoRec(IDancer).Status = STATUS_READY Then
                                                    'this dancer is in the tip and can be scheduled to dance
                                                    If (StatVal(IDancer) < NextMin) Then
                                                        If DancerInfoRec(IDancer).Role = ROLE_ANY Then
                                                            If ThisTipRec(IDancer).Role <> Role Then
                                                                ' Example: boys are full, one girl is still needed,
                                                                ' and the picked Role Any dancer is dancing as a
                                                                ' boy. It trades places with a lower-ranked Role Any
                                                                ' dancer now dancing as a girl, so the picked dancer
                                                                ' sits out as a girl and the other dances as a boy.
                                                                ThisTipRec(DancerPtr).Role = ThisTipRec(IDancer).Role
                                                                ThisTipRec(IDancer).Role = Role 'This dancer is a keeper
                                                                DidOneRemoval = True
                                                                Exit For
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If

                    ' Desired partners are looked at only outside A_MIX tips. The partner must be
                    ' in the tip, and it is found by comparing DancerId values.
                    If DidOneRemoval Then
                        If TipType <> GenNextTipWrapperX.TIPTYPE.A_MIX Then
                            PartnerId = DancerInfoRec(DancerPtr).DesiredPartnerId
                            If PartnerId > 0 Then
                                For IDancer = 1 To NumberOfDancers
                                    If ThisTipRec(IDancer).InTipFlag Then
                                        If DancerInfoRec(IDancer).DancerId = PartnerId Then
                                            ' How many of the pair are not OK with dancing single: 0,
                                            ' 1 or 2.
                                            Dim DancerNotOkWithSingleCount As Integer = 0

                                            If Not DancerInfoRec(DancerPtr).OkWithSingleFlag Then
                                                DancerNotOkWithSingleCount = DancerNotOkWithSingleCount + 1
                                            End If
                                            If Not DancerInfoRec(IDancer).OkWithSingleFlag Then
                                                DancerNotOkWithSingleCount = DancerNotOkWithSingleCount + 1
                                            End If

                                            ' With 0, neither dancer needs the partner, so
                                            ' DidOneRemoval stays True and the later block
                                            ' decides. With 2, both must leave together or both
                                            ' stay. With 1, the pair leaves together only if the
                                            ' partner is also at the top level.
                                            Select Case DancerNotOkWithSingleCount
                                                ' The partner must be ready but does not have to
                                                ' share the top StatVal. Removing the pair needs one
                                                ' open slot in each role and opposite tip roles.
                                                Case 2
                                                    'Make sure that there is still one more boy and one more girl available to schedule 
                                                    'for dancing to make sure that priority can be maintained.
                                                    If (NumToRemoveBoys > 0 And NumToRemoveGirls > 0) And DancerInfoRec(IDancer).Status = STATUS_READY And ThisTipRec(DancerPtr).Role <> ThisTipRec(IDancer).Role Then
                                                        NothingRemoved = False
                                                        NumToRemoveGirls = NumToRemoveGirls - 1
                                                        NumReadyGirl = NumReadyGirl - 1
                                                        NumToRemoveBoys = NumToRemoveBoys - 1
                                                        NumReadyBoy = NumReadyBoy - 1
                                                        ThisTipRec(DancerPtr).InTipFlag = False
                                                        ThisTipRec(IDancer).InTipFlag = False

                                                        If DBG Then
                                                            XtraMsgStr = "Removed (spot B)" + vbCrLf + vbCrLf + DancerInfoRec(DancerPtr).LongName + vbCrLf + DancerInfoRec(IDancer).LongName
                                                            MyMsgBox2NoReturn(XtraMsgStr, MsgBoxStyle.OkOnly, MsgStr, MMB2.NONE, 8, 0, 0, "", "", "")
                                                        End If

                                                        ' Emptying the candidate list ends the inner loop
                                                        ' without the bottom swap step. Lowering Cnt keeps
                                                        ' this pass from counting toward the 40-pass limit.
                                                        NCanRemove = 0
                                                        Cnt = Cnt - 1
                                                        DidSuccessfulRemoval = True
                                                        ' Stops the single-dancer block below from removing
                                                        ' this dancer a second time.
                                                        DidOneRemoval = False
                                                    Else
                                                        ' The pair cannot leave together, so the picked
                                                        ' dancer stays in the tip and is only dropped from
                                                        ' this pass's candidates.
                                                        DidOneRemoval = False
                                                    End If

                                                ' Here the partner must be one of the current
                                                ' top-level candidates as well as fill the other
                                                ' role.
                                                Case 1
                                                    Dim FoundInDancerList As Boolean
                                                    FoundInDancerList = False
                                                    For I = 1 To NCanRemove
                                                        If NCanRemoveList(I) = IDancer Then
                                                            FoundInDancerList = True
                                                            GoTo Loop19Exit
                                                        End If
                                                    Next I
Loop19Exit:
                                                    If FoundInDancerList And NumToRemoveBoys > 0 And NumToRemoveGirls > 0 And ThisTipRec(DancerPtr).Role <> ThisTipRec(IDancer).Role Then
                                                        'Make sure that there is still one more boy and one more girl available to schedule 
                                                        'for dancing to make sure that priority can be maintained.
                                                        NothingRemoved = False
                                                        NumToRemoveGirls = NumToRemoveGirls - 1
                                                        NumReadyGirl = NumReadyGirl - 1
                                                        NumToRemoveBoys = NumToRemoveBoys - 1
                                                        NumReadyBoy = NumReadyBoy - 1
                                                        ThisTipRec(DancerPtr).InTipFlag = False
                                                        ThisTipRec(IDancer).InTipFlag = False


                                                        If DBG Then
                                                            XtraMsgStr = "Removed (spot C)" + vbCrLf + vbCrLf + DancerInfoRec(DancerPtr).LongName + vbCrLf + DancerInfoRec(IDancer).LongName
                                                            MyMsgBox2NoReturn(XtraMsgStr, MsgBoxStyle.OkOnly, MsgStr, MMB2.NONE, 8, 0, 0, "", "", "")
                                                        End If

                                                        NCanRemove = 0
                                                        Cnt = Cnt - 1
                                                        DidSuccessfulRemoval = True
                                                        DidOneRemoval = False

                                                    Else
                                                        '///////////////////////////////////////////////////////////////
                                                        'Could not remove partner.
                                                        '///////////////////////////////////////////////////////////////
                                                        If DancerInfoRec(DancerPtr).OkWithSingleFlag Then
                                                            ' When only the partner cannot dance single, the
                                                            ' picked dancer stays so the partner is not left
                                                            ' alone. When the picked dancer is the one not OK
                                                            ' with single, removal goes ahead without the
                                                            ' partner.
                                                            DidOneRemoval = False
                                                        End If
                                                    End If
                                            End Select
                                            ' Only the first in-tip dancer with the partner's
                                            ' DancerId is considered.
                                            Exit For
                                        End If
                                    End If
                                Next IDancer

                            End If
                        End If
                    End If

                    ' This block runs for A_MIX tips, for pairs where both are OK with single, and
                    ' for the not-OK-with-single dancer in the one-sided case.
                    If DidOneRemoval Then
                        Dim SamePartsFound As Boolean = False
                        PartnerId = DancerInfoRec(DancerPtr).DesiredPartnerId
                        ' PartnerPtr comes from DesiredIPartnerFromIDancer, while PartnerId is the
                        ' stored desired id. Both must be positive before a pair is considered.
                        PartnerPtr = DesiredIPartnerFromIDancer(DancerPtr)

                        If PartnerPtr > 0 Then
                            If NumToRemoveBoys > 0 And NumToRemoveGirls > 0 Then
                                If PartnerId > 0 Then
                                    For IBoyOrGirl = 1 To NCanRemove
                                        If DancerInfoRec(NCanRemoveList(IBoyOrGirl)).DancerId = PartnerId Then
                                            ' The partner must be a current candidate and hold the
                                            ' opposite tip role. Two dancers in the same role
                                            ' would not fit one boy slot and one girl slot.
                                            SamePartsFound = (ThisTipRec(DancerPtr).Role <> ThisTipRec(PartnerPtr).Role)
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        ' A pair removal uses up one boy slot and one girl slot regardless of
                        ' which of the two holds which role.
                        If SamePartsFound Then
                            NothingRemoved = False
                            ThisTipRec(DancerPtr).InTipFlag = False
                            ThisTipRec(PartnerPtr).InTipFlag = False

                            If DBG Then
                                XtraMsgStr = "Removed (spot A)" + vbCrLf + vbCrLf + DancerInfoRec(DancerPtr).LongName + vbCrLf + DancerInfoRec(IDancer).LongName
                                MyMsgBox2NoReturn(XtraMsgStr, MsgBoxStyle.OkOnly, MsgStr, MMB2.NONE, 8, 0, 0, "", "", "")
                            End If

                            NumToRemoveBoys = NumToRemoveBoys - 1
                            NumToRemoveGirls = NumToRemoveGirls - 1
                            NumReadyGirl = NumReadyGirl - 1
                            NumReadyBoy = NumReadyBoy - 1

                            ' Both dancers are taken out of the candidate list by the
                            ' swap-with-last method. DidPartnerRemoval then skips the bottom step,
                            ' which would otherwise remove slot N a second time.
                            X = IndexOfValueInInt32Array(DancerPtr, NCanRemoveList, 1, NCanRemove)
                            If X <= 0 Then
                                MsgBox("GNT - Dancer not found: " & DancerPtr)
                            Else
                                If X < NCanRemove Then
                                    NCanRemoveList(X) = NCanRemoveList(NCanRemove)
                                End If
                            End If
                            ' NCanRemove shrinks here even when the lookup fails, so the count
                            ' stays in step with the two removals.
                            NCanRemove = NCanRemove - 1

                            X = IndexOfValueInInt32Array(PartnerPtr, NCanRemoveList, 1, NCanRemove)
                            If X <= 0 Then
                                MsgBox("GNT - Partner not found: " & PartnerPtr)
                            Else
                                If X < NCanRemove Then
                                    NCanRemoveList(X) = NCanRemoveList(NCanRemove)
                                End If
                            End If
                            NCanRemove = NCanRemove - 1
                            DidPartnerRemoval = True
                        Else
                            ' For a single removal only the count for the dancer's current tip
                            ' role is lowered. A role swap earlier has already set that role.
                            Select Case ThisTipRec(DancerPtr).Role
                                Case ROLE_GIRL
                                    NothingRemoved = False
                                    NumToRemoveGirls = NumToRemoveGirls - 1
                                    NumReadyGirl = NumReadyGirl - 1
                                Case ROLE_BOY
                                    NothingRemoved = False
                                    NumToRemoveBoys = NumToRemoveBoys - 1
                                    NumReadyBoy = NumReadyBoy - 1
                            End Select
                            ' InTipFlag is cleared even for a dancer whose role is neither boy nor
                            ' girl, although no count is changed for it.
                            ThisTipRec(DancerPtr).InTipFlag = False
                            If DBG Then
                                XtraMsgStr = "Removed" + vbCrLf + vbCrLf + DancerInfoRec(DancerPtr).LongName
                                MyMsgBox2NoReturn(XtraMsgStr, MsgBoxStyle.OkOnly, MsgStr, MMB2.NONE, 8, 0, 0, "", "", "")
                            End If

                        End If
                    End If

                    If NCanRemove > 0 Then
                        If Not DidPartnerRemoval Then
                            ' Example: with candidates [4, 8, 2] and N = 1, slot 1 becomes 2,
                            ' giving [2, 8]. The picked dancer leaves the list whether or not it
                            ' was removed.
                            If N < NCanRemove Then
                                NCanRemoveList(N) = NCanRemoveList(NCanRemove)
                            End If
                            NCanRemove = NCanRemove - 1
                        End If
                    End If
                Loop

                ' DidSuccessfulRemoval is set only by pair removals from the partner rules and is
                ' never reset. Until one happens, every pass that leaves removals outstanding
                ' merges levels.
                If NothingRemoved Or Not DidSuccessfulRemoval Then
                    If (NumToRemoveBoys > 0 Or NumToRemoveGirls > 0) Then
                        For DancerPtr = 1 To NumberOfDancers
                            If ThisTipRec(DancerPtr).InTipFlag Then
                                If StatVal(DancerPtr) = NextMin Then
                                    ' Example: with values 9, 9 and 7, after one of the 9s is
                                    ' removed the other 9 becomes 7. The next pass then sees both
                                    ' remaining dancers at 7 as candidates. Must Dance dancers at
                                    ' the top level are lowered too.
                                    StatVal(DancerPtr) = NextMinNext
                                End If
                            End If
                        Next DancerPtr
                    End If
                End If

                ' Reached after 40 passes that made no pair removal through the partner rules. The
                ' message lists settings that give the selection more freedom.
                If Cnt >= 40 Then
                    XtraMsgStr = "Unable to generate tip - infinite loop determining sitouts." + vbCrLf + vbCrLf + _
                                 "Try some of the following (shown in order of preference):" & vbCrLf & _
                                 Space(6) & "1)  Mark additional dancers as 'OK w/Single'" & vbCrLf & _
                                 Space(6) & "2)  Mark additional dancers with Role = Any" & vbCrLf & _
                                 Space(6) & "3)  Remove 'Students Must Dance'" & vbCrLf & _
                                 Space(6) & "4)  Change status 'Must Dance' to 'Ready'" & _
                                 vbCrLf + "Then try generating the tip again."
                    XtraMsgStr += vbCrLf + vbCrLf & "Specifically, one or more dancers shown below with InNext=YES should be modified." & vbCrLf + vbCrLf + _
                    "If Ok/sngl is not 'Yes', consider setting the dancer to OK w/Single." & vbCrLf & _
                    "If MustDnc is 'Yes', consider setting the dancer to 'Ready' instead of 'Must Dance'," & vbCrLf & _
                    "or if the dancer is a 'Student' remove the 'Student' attribute or un-check preferences 'Students must dance each tip'."

                    ' AddTwoData appends the remaining counts, candidates and StatVal details to
                    ' the message shown to the user.
                    AddTwoData(XtraMsgStr, NCanRemove, NumToRemoveBoys, NumToRemoveGirls, StatVal)

                    MyMsgBox2NoReturn(XtraMsgStr, MsgBoxStyle.Exclamation, "", MMB2.ME, 8, 16, 0, "", "", "")
                    ' Leaves with AbortFlag still True and the counts only partly reduced.
                    Exit Sub
                End If

            Loop 'Do While NumToRemoveBoys > 0 Or NumToRemoveGirls > 0


            '///////////////////////////////////////////////////////////


            If DBG Then

                XtraMsgStr = "AFTER DetermineSitoutsForNextTip" + vbCrLf + vbCrLf + _
                          "NumReadyBoy = " & NumReadyBoy & vbCrLf & "NumReadyGirl = " & NumReadyGirl & vbCrLf + _
                           vbCrLf + "NumToRemoveBoys = " & NumToRemoveBoys & vbCrLf & _
                          "NumToRemoveGirls = " & NumToRemoveGirls & _
                          vbCrLf + vbCrLf + "Ind    Any   MustDnc   Role    Ok/sngl  StatVal  Name" & vbCrLf

                For DancerPtr = 1 To NumberOfDancers
                    If ThisTipRec(DancerPtr).InTipFlag Then
                        If DancerInfoRec(DancerPtr).Status = STATUS_MUST_DANCE Then
                            DanStr = "Yes"
                        Else
                            DanStr = "   "
                        End If

                        PartnerId = DancerInfoRec(DancerPtr).DesiredPartnerId
                        If PartnerId > 0 Then
                            PartnerPtr = DancerIdToDancerIndex(PartnerId)
                            If PartnerPtr <= 0 Then
                                PartStr = "  (PartnerId " & PartnerId & " not found)"
                            Else
                                PartStr = "  (ptr = " & DancerInfoRec(PartnerPtr).LongName & ")"
                            End If
                        Else
                            PartStr = ""
                        End If

                        PreferredRoleIsNotAny = False
                        If DancerInfoRec(DancerPtr).Role = ROLE_ANY Then
                            Select Case DancerInfoRec(DancerPtr).PreferredRole
                                Case ROLE_BOY, ROLE_GIRL, ROLE_ANY
                                    PreferredRoleIsNotAny = True
                            End Select
                        End If

                        XtraMsgStr = XtraMsgStr & DancerPtr.ToString.PadLeft(3) & Space(4) & _
                                    BooleanToStrYesOrEmpty(PreferredRoleIsNotAny).PadRight(3) & Space(4) & _
                                   DanStr & "  " & Space(4) & RoleStr(ThisTipRec(DancerPtr).Role).PadRight(4) & _
                                   Space(4) & DancerInfoRec(DancerPtr).OkWithSingleFlag.ToString.PadRight(5) & _
                                   Space(4) & StatVal(DancerPtr).ToString.PadLeft(5) & _
                                   Space(4) & DancerInfoRec(DancerPtr).LongName & _
                                   PartStr & vbCrLf
                    End If
                Next DancerPtr

                MyMsgBox2NoReturn(XtraMsgStr, MsgBoxStyle.OkOnly, MsgStr, MMB2.NONE, 8, 16, 0, "", "", "")
            End If


            ' The sanity check recounts the boys and girls still in the tip. Dancers in any other
            ' tip role are not counted.
            Dim NRB As Integer = 0
            Dim NRG As Integer = 0

            For DancerPtr = 1 To NumberOfDancers
                If ThisTipRec(DancerPtr).InTipFlag Then
                    Select Case ThisTipRec(DancerPtr).Role
                        Case ROLE_BOY
                            NRB = NRB + 1
                        Case ROLE_GIRL
                            NRG = NRG + 1
                    End Select
                End If
            Next DancerPtr

            ' The check fails if the recount disagrees with the ByRef ready counts or if boys and
            ' girls do not match one for one. It only shows a message and does not block success.
            If NumReadyBoy <> NRB Or NumReadyGirl <> NRG Or NRB <> NRG Then
                Dim Msg As String
                Msg = "NumReadyBoy = " & NumReadyBoy & vbCrLf & "NumReadyGirl = " & NumReadyGirl & vbCrLf & vbCrLf & "NRB = " & NRB & vbCrLf & "NRG = " & NRG
                MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "Sanity Check Failure in DetermineSitoutsForNextTip", MMB2.NONE, 8, 0, 0, "", "", "")

            End If


            ' AbortFlag is cleared even when the sanity check above has reported a mismatch.
            AbortFlag = False

        Catch ex As Exception
            ' An exception leaves AbortFlag True and the ByRef values in whatever state they
            ' reached.
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
