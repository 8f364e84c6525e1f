Option Strict Off
Option Explicit On

Imports System.Data.OleDb


Namespace sqrot
Partial Module GenNextX

    '=========================================================================================
    '
    Public Sub GenerateTipTwo(ByVal PassedRotationRec As DataStructuresX.RotationRecord, ByVal TipType As Integer, ByRef ValidFlag As Boolean)

        Dim I As Integer
        Dim s As String
        Dim IDancer As Integer
        Dim IPartner As Integer
        Dim IGirl As Integer
        Dim IBoy As Integer
        Dim RemainingSetNums As Integer
        Dim PartialSquareN As Integer
        Dim GirlDanceCount As Integer
        Dim BoyDanceCount As Integer
        Dim NExtraBoys As Integer
        Dim NExtraGirls As Integer
        Dim DebugFlag As Boolean
        Dim DebugIDancer As Integer
        Dim JDancer As Integer
        Dim MultiTipValue As Integer
        Dim SingleFlag As Boolean
        Dim MyResult As Microsoft.VisualBasic.MsgBoxResult
        Dim IPtr As Integer
        Dim StatusVal As Integer
        Dim StatusFlag As Boolean
        Dim SkipFlag As Boolean
        Dim NRotationDancers As Integer
        Dim GirlsStillNeedSitout As Integer
        Dim BoysStillNeedSitout As Integer
        Dim GirlsStillNeedSitoutBeforeDancingAgain As Integer
        Dim BoysStillNeedSitoutBeforeDancingAgain As Integer
        Dim GirlsThatHaveAlreadyDancedThisTipCount As Integer
        Dim BoysThatHaveAlreadyDancedThisTipCount As Integer
        Dim ExtraBoyGirlCountVal As Integer
        Dim NSquaresThisTip As Integer
        Dim RoleStr As String
        Dim TipTypeStr As String
        Dim WasWeightedFlag As Boolean
        Dim tmpyn As Boolean
        Dim DancersOnSitoutCount As Integer
        Dim GirlsOnSitoutCount As Integer
        Dim IDancer1 As Integer
        Dim IDancer2 As Integer
        Dim FirstPairDancerIdx As Integer
        Dim SecondPairDancerIdx As Integer
        Dim SpecialPair As Boolean
        Dim specialA As Integer
        Dim specialB As Integer
        Dim StartWithSet As Integer
        Dim SetIsFull As Boolean
        Dim OkWithDesiredFlag As Boolean
        Dim FoundSlight As Boolean
        Dim tx As String
        Dim ty As Integer
        Dim NpushDown As Integer
        Dim ThisTipDancerInSetAndActiveCount As Integer
        Dim ThisTipDancerInSetButNotActiveCount As Integer
        Dim ThisTipDancerNotInSetAndActiveCount As Integer
        Dim ThisTipDancerNotInSetAndNotActiveCount As Integer
        Dim DancedBetweenSitoutsCount As Integer
        Dim ScanState As Integer
        Dim ScanActiveFlag As Boolean
        Dim SatOutThatTipFlag As Boolean
        Dim CoupleLikelihoodScore As Single
        Dim LikelihoodOfBeingPicked() As Single
        Dim SameTipTypeFlag() As Boolean
        Dim tempx As Integer
        Dim ilocal As Integer
        Dim Ja As Integer
        Dim lTime As DateTime
        Dim zTime As TimeSpan
        Dim m2 As Integer
        Dim m1 As Integer
        Dim k As Integer
        Dim EndGenFlag As Boolean
        Dim TipThreeValidFlag As Boolean
        Dim CheckInNOutMFlag As Boolean
        Dim xnow As Date
        Dim xToday As DateTime
        Dim xTime As TimeSpan
        Dim STBEFORE As Integer
        Dim BoysAlreadyDancedThisTipCount As Integer
        Dim GirlsAlreadyDancedThisTipCount As Integer
        Dim L As Integer
        Dim LastL As Integer
        Dim LastId As Integer
        Dim EOFFlag As Boolean

        ValidFlag = False
        Static GenerateBusyFlag As Boolean = False

        ' The Static flag survives between calls. Message boxes and the DoEvents call below let
        ' the UI run, so a second click could re-enter. While the flag is set, a nested call
        ' returns at once with ValidFlag False.
        If GenerateBusyFlag = True Then Exit Sub
        GenerateBusyFlag = True

        ReDim LikelihoodOfBeingPicked(SQROTX.NumberOfDancers)

        ' set DebugActiveFlag if any debugging is turned on
        lTime = Date.Now()
        zTime = lTime.TimeOfDay()
        ' This is seconds since midnight. Example, 13:30:00 gives 48600.
        GenTipStartTime = Convert.ToInt32(zTime.TotalSeconds())

        DebugActiveFlag = False
        For I = 1 To SQROTX.N_GEN_DEBUG
            If SQROTX.GenDebugFlag(I) = True Then DebugActiveFlag = True
        Next

        Try

            ' Tips are numbered from 1, so the new tip takes the next free slot.
            NextTip = SQROTX.NumberOfTips + 1

            ' set up dimension for ThisTipRec, the storage for this particular tip
            ReDim ThisTipRec(SQROTX.NumberOfDancers)
            For IDancer = 1 To SQROTX.NumberOfDancers
                ThisTipRec(IDancer).Initialize()
            Next IDancer


            ' transfer permanent numbers to this tip
            ' first, then display them.  intentional
            For IDancer = 1 To SQROTX.NumberOfDancers
                With ThisTipRec(IDancer)
                    .Category = SQROTX.DancerInfoRec(IDancer).Category
                    ' All 500 tip slots are copied regardless of NumberOfTips; slot NextTip is
                    ' overwritten during assignment.
                    For I = 1 To 500
                        .SetNumber(I) = SQROTX.NameTipRec(IDancer, I).SetNumber
                        ' partner index is stored in NameTip as an ID
                        .IPartner(I) = SQROTX.DancerIdToDancerIndex(SQROTX.NameTipRec(IDancer, I).PartnerId)
                    Next
                End With
            Next IDancer

            ' This snapshot is taken before the loop below changes statuses (0 to -5, 0 to -4), so
            ' it holds the statuses as they were before this generation.
            GenNextTipWrapperX.SavePriorStatusForTip(NextTip)

            ' get check-in-n-out airlock flag
            CheckInNOutMFlag = CalculateCheckInNOutMFlag()

            ' assign tip flag 
            For IDancer = 1 To SQROTX.NumberOfDancers

                Select Case SQROTX.DancerInfoRec(IDancer).Status

                    Case -7, -6, -5, -2, -1
                        ThisTipRec(IDancer).InTipFlag = False

                    Case -4
                        ThisTipRec(IDancer).InTipFlag = True

                    Case 0
                        ' Status -4 and 0 both start in the tip; only status 0 can be moved out by
                        ' the check-in-n-out rule.
                        ThisTipRec(IDancer).InTipFlag = True
                        If CheckInNOutMFlag = True AndAlso DancerNeedsSitoutByInNOutM(IDancer) = True Then
                            ThisTipRec(IDancer).InTipFlag = False
                            ' The status becomes -5 so this dancer's set number for the tip is
                            ' recorded as -5 later. It also counts as already sitting out in the
                            ' four-couples check.
                            SQROTX.DancerInfoRec(IDancer).Status = -5
                        End If

                    Case Else
                        s = "GenerateNextTip: Unknown status: " & SQROTX.DancerInfoRec(IDancer).Status
                        ' For an unknown status, InTipFlag keeps the value set by Initialize.
                        MyMsgBox2X.MyMsgBox2NoReturn(s, MsgBoxStyle.Exclamation, "", MyMsgBox2X.MMB2.ME, 8, 0, 0, "", "", "")

                End Select

                ' if students must dance set flag if student is getting a break
                If PassedRotationRec.StudentsMustDanceFlag = True Then
                    If ThisTipRec(IDancer).InTipFlag = True Then
                        With SQROTX.DancerInfoRec(IDancer)
                            If .Category = CATEGORY_STUDENT Then
                                ' Only Status changes here; InTipFlag stays True. A student moved
                                ' to -5 above is skipped because InTipFlag is already False.
                                If .Status = 0 Then .Status = -4
                            End If
                        End With
                    End If
                End If

            Next IDancer

            '====================================================================================================================================================================
            '
            ' find the two dancers of the special pair
            '
            ' 
            FirstPairDancerIdx = -1
            SecondPairDancerIdx = -1
            ' Every dancer is scanned, so if two dancers map to the same global ID, the last index
            ' wins. An index of -1 means that dancer is not present.
            For IDancer = 1 To SQROTX.NumberOfDancers
                Select Case GlobalDatabaseX.DancerIdToGlobalId(SQROTX.DancerInfoRec(IDancer).DancerId)
                    Case GID_VDC
                        FirstPairDancerIdx = IDancer
                    Case GID_SHERI
                        SecondPairDancerIdx = IDancer
                End Select
            Next

            '
            ' if both of them are present and in the tip, make sure that the program 
            ' believes that they are in the tip.
            '
            If FirstPairDancerIdx > 0 AndAlso SecondPairDancerIdx > 0 Then
                If ThisTipRec(FirstPairDancerIdx).InTipFlag = True AndAlso ThisTipRec(SecondPairDancerIdx).InTipFlag = True Then
                    ' Both dancers get -4 only when both are in the tip; if either is out, their
                    ' statuses are left alone.
                    SQROTX.DancerInfoRec(FirstPairDancerIdx).Status = -4
                    SQROTX.DancerInfoRec(SecondPairDancerIdx).Status = -4
                End If
            End If
            '
            '====================================================================================================================================================================

            ' print out tipflag if desired
            If SQROTX.GenDebugFlag(1) = True Then
                s = "Idx  InNext  Name" & vbCrLf
                For IDancer = 1 To SQROTX.NumberOfDancers
                    s = s & IDancer.ToString().PadLeft(3) & Space(4) & _
                            T_OR_FX.YESnoBoolean(ThisTipRec(IDancer).InTipFlag).PadRight(3) & Space(3) & _
                            SQROTX.DancerInfoRec(IDancer).LongName & vbCrLf
                Next
                GenDebug(1, s)
            End If

            '*****
            If TipType <> 4 Then

                ' if the dancer is a not OK with single dancer, and someone braodcasts
                ' desired incorrectly with respect to that dancer, then the dancer
                ' will always sit out, even though he/she should be able to be com-
                ' pared with the other if the other's desired is the first one.
                ' we handle this here by not removing the broadcast specific desired, and it
                ' should work out correct then for a proper broadcast setup.
                '
                ' if a SINGLE_BITMASK dancer does not have any of his/her desired underneath 
                ' him/her when this is run, and thay dancer is in the plus or singles tip, 
                ' then he/she is removed at this point in the code, so that his/her nonexis-
                ' tent desired is not used. 

                For IDancer = 1 To SQROTX.NumberOfDancers
                    If ThisTipRec(IDancer).InTipFlag = True Then
                        If SQROTX.DancerInfoRec(IDancer).OkWithSingleFlag = False Then
                            ' if desired not underneath, don't use it, 
                            ' so we need to go to single
                            ' dancer will not be able to dance until the desired
                            IPartner = SQROTX.DancerInfoRec(IDancer).DesiredPartnerId
                            ' IPartner holds a dancer ID here, not an index. A value of 0 or less
                            ' means no desired partner, so this dancer cannot dance.
                            If IPartner <= 0 Then
                                If SQROTX.GenDebugFlag(2) = True Then
                                    ' debug code - for more info
                                    s = SQROTX.DancerInfoRec(IDancer).LongName & vbCrLf & _
                                        vbCrLf & "Dancer is not OK w/Single and is not Coupled with anyone." & vbCrLf & _
                                        vbCrLf & "This dancer will always sitout." & vbCrLf & _
                                        vbCrLf & "Continue to generate next tip?"
                                    MyResult = MyMsgBox2X.MyMsgBox2(s, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2, _
                                                                           "Debug 2 - Invalid Settings", MyMsgBox2X.MMB2.NONE, 520, 0, 0, "", "", "")
                                    ' Cancel ends generation with ValidFlag False and nothing
                                    ' stored.
                                    If MyResult <> vbOK Then GoTo GENERATE_EXIT
                                End If
                                ThisTipRec(IDancer).InTipFlag = False
                            Else
                                ' The desired partner must resolve to an index and be in the tip,
                                ' or this dancer is taken out as well.
                                IDancer1 = DesiredIPartnerFromIDancer(IDancer)
                                If IDancer1 <= 0 Then
                                    'IDancer has no partner.  he will sitout.
                                    ThisTipRec(IDancer).InTipFlag = False
                                Else
                                    If ThisTipRec(IDancer1).InTipFlag = False Then
                                        ThisTipRec(IDancer).InTipFlag = False
                                    End If
                                End If

                            End If
                        End If
                    End If
                Next

            End If
            ' end of removal of dancers that cannot
            ' compare as OK with single

            ' ------------------------------------------------------------------------
            ' determine LikelihoodOfBeingPicked for each IBoy/IGirl
            ' only tips of the same type count
            ReDim SameTipTypeFlag(SQROTX.NumberOfTips)
            For I = 1 To SQROTX.NumberOfTips
                ' Only earlier tips of the same type feed the history counts below.
                SameTipTypeFlag(I) = (SQROTX.TipDataRec(I).TipType = TipType)
            Next

            ' determine if this dancer will have to 
            ' sit out again soon if he/she danced this tip
            For IDancer = 1 To SQROTX.NumberOfDancers

                ' These counters read same-type tips oldest first. InSetAndActive is the run of
                ' dances ending at the latest tip, and InSetButNotActive is the run of non-dances
                ' ending there. NotInSetAndActive counts all dances, and NotInSetAndNotActive
                ' counts only sitouts coded -1, -5 or -6.
                ThisTipDancerInSetAndActiveCount = 0
                ThisTipDancerInSetButNotActiveCount = 0
                ThisTipDancerNotInSetAndActiveCount = 0
                ThisTipDancerNotInSetAndNotActiveCount = 0

                If ThisTipRec(IDancer).InTipFlag = True Then

                    ' need can come in many ways
                    For I = 1 To SQROTX.NumberOfTips

                        If SameTipTypeFlag(I) = True Then

                            tempx = ThisTipRec(IDancer).SetNumber(I)
                            ' i reuse this variable as a temporary for the previous tip set numbers
                            Select Case tempx

                                Case -1, -5, -6
                                    ThisTipDancerNotInSetAndNotActiveCount += 1
                                    ThisTipDancerInSetAndActiveCount = 0
                                    ThisTipDancerInSetButNotActiveCount += 1

                                Case -2, -7
                                    ThisTipDancerInSetAndActiveCount = 0
                                    ThisTipDancerInSetButNotActiveCount += 1


                                Case Else
                                    ' A set number of 0, or a negative code not listed above, ends
                                    ' a dancing run like a sitout but is added to neither total.
                                    If tempx > 0 Then
                                        ThisTipDancerNotInSetAndActiveCount += 1
                                        ThisTipDancerInSetAndActiveCount += 1
                                        ThisTipDancerInSetButNotActiveCount = 0
                                    Else
                                        ThisTipDancerInSetAndActiveCount = 0
                                        ThisTipDancerInSetButNotActiveCount += 1
                                    End If

                            End Select
                        End If
                    Next

                    ' walk back through the tips of this type and count the tips
                    ' danced between the latest sitout and the one before it
                    DancedBetweenSitoutsCount = 0
                    ' State 1 skips the latest dances, state 2 skips the sitouts before them, and
                    ' state 3 counts dances until the next earlier sitout or the first tip.
                    ' Example, oldest to newest, out, in, in, out, in gives 2.
                    ScanState = 1
                    ScanActiveFlag = True
                    I = SQROTX.NumberOfTips + 1
                    Do While ScanActiveFlag = True
                        I -= 1
                        If I <= 0 Then
                            ScanActiveFlag = False
                        Else
                            If SameTipTypeFlag(I) = True Then
                                ' Only these five codes count as sat out here. A 0 or other
                                ' non-positive value counts as danced, unlike the streak counters
                                ' above.
                                Select Case ThisTipRec(IDancer).SetNumber(I)
                                    Case -7, -6, -5, -2, -1
                                        SatOutThatTipFlag = True
                                    Case Else
                                        SatOutThatTipFlag = False
                                End Select
                                Select Case ScanState
                                    Case 1
                                        If SatOutThatTipFlag = True Then ScanState = 2
                                    Case 2
                                        If SatOutThatTipFlag = False Then
                                            ScanState = 3
                                            DancedBetweenSitoutsCount += 1
                                        End If
                                    Case 3
                                        If SatOutThatTipFlag = True Then
                                            ScanActiveFlag = False
                                        Else
                                            DancedBetweenSitoutsCount += 1
                                        End If
                                End Select
                            End If
                        End If
                    Loop

                End If

                ' Per the angel adjustment below, larger values fall to the end of the sort and
                ' sit out. Example, same-type history dance, -1, dance, dance: run 2, sitout
                ' streak 0, one counted sitout, three dances gives 2*1000 - 0 - 1*10 + 3*2 = 1996.
                ' Dancers not in the tip score 0 because the counters are reset per dancer.
                LikelihoodOfBeingPicked(IDancer) = (ThisTipDancerInSetAndActiveCount * 1000) - _
                                                   (ThisTipDancerInSetButNotActiveCount * 300) - _
                                                   (ThisTipDancerNotInSetAndNotActiveCount * 10) + _
                                                   (ThisTipDancerNotInSetAndActiveCount * 2)
            Next IDancer

            ' desired partners that did not sit out together
            ' in the last tip get the same low value
            If TipType <> 4 Then
                If SQROTX.NumberOfTips > 1 Then
                    Dim XM As Integer
                    For XM = 1 To SQROTX.NumberOfDancers
                        If ThisTipRec(XM).InTipFlag = True Then
                            IPartner = DesiredIPartnerFromIDancer(XM)
                            If IPartner > 0 AndAlso ThisTipRec(IPartner).InTipFlag = True Then
                                Dim PartSeq As Boolean
                                PartSeq = False
                                ' This compares only the latest tip: one partner danced and the
                                ' other did not. Both then get the same fixed -200, which replaces
                                ' their computed scores so they sort together.
                                If (ThisTipRec(XM).SetNumber(SQROTX.NumberOfTips) > 0 AndAlso ThisTipRec(IPartner).SetNumber(SQROTX.NumberOfTips) <= 0) Then
                                    PartSeq = True
                                ElseIf (ThisTipRec(XM).SetNumber(SQROTX.NumberOfTips) <= 0 AndAlso ThisTipRec(IPartner).SetNumber(SQROTX.NumberOfTips) > 0) Then
                                    PartSeq = True
                                End If
                                If (PartSeq = True) Then
                                    ' This runs before the angel bonus, so an angel in such a pair
                                    ' still ends at 9800.
                                    LikelihoodOfBeingPicked(XM) = -200
                                    LikelihoodOfBeingPicked(IPartner) = -200
                                End If
                            End If
                        End If
                    Next
                End If
            End If

            ' copy the role to ThisTipRec for sorting
            For IDancer = 1 To SQROTX.NumberOfDancers
                ' Role is copied so the pairing below changes only this tip's roles, not
                ' DancerInfoRec.
                ThisTipRec(IDancer).Role = SQROTX.DancerInfoRec(IDancer).Role
            Next

            If SQROTX.GenDebugFlag(3) = True Then
                s = "Idx  InNext   Role  StatVal  Name" & vbCrLf
                For IDancer = 1 To SQROTX.NumberOfDancers
                    s = s & IDancer.ToString().PadLeft(3) & _
                            Space(4) & _
                            T_OR_FX.YESnoBoolean(ThisTipRec(IDancer).InTipFlag).PadRight(3) & _
                            Space(4) & SQROTX.RoleStr(ThisTipRec(IDancer).Role).PadRight(4) & _
                            Space(2) & LikelihoodOfBeingPicked(IDancer).ToString().PadLeft(6) & _
                            Space(3) & SQROTX.DancerInfoRec(IDancer).LongName & vbCrLf
                Next
                GenDebug(3, s)
            End If
            '*****

            If TipType <> 4 Then
                For IDancer = 1 To SQROTX.NumberOfDancers
                    If ThisTipRec(IDancer).InTipFlag = True Then
                        If SQROTX.DancerInfoRec(IDancer).OkWithSingleFlag = False Then
                            IPartner = DesiredIPartnerFromIDancer(IDancer)
                            ' no other will dance with this offending dancer
                            If IPartner > 0 AndAlso ThisTipRec(IPartner).InTipFlag = True Then
                                ' A fixed role (1 or 2) on either side decides the other's role.
                                ' Otherwise IDancer's preferred role is used, then the partner's,
                                ' and failing both IDancer takes role 1. The partner's existing
                                ' role is overwritten when it clashes.
                                Select Case ThisTipRec(IDancer).Role
                                    Case 1
                                        ThisTipRec(IPartner).Role = 2
                                    Case 2
                                        ThisTipRec(IPartner).Role = 1
                                    Case Else
                                        Select Case ThisTipRec(IPartner).Role
                                            Case 1
                                                ThisTipRec(IDancer).Role = 2
                                            Case 2
                                                ThisTipRec(IDancer).Role = 1
                                            Case Else
                                                Select Case SQROTX.DancerInfoRec(IDancer).PreferredRole
                                                    Case 1
                                                        ThisTipRec(IDancer).Role = 1
                                                        ThisTipRec(IPartner).Role = 2
                                                    Case 2
                                                        ThisTipRec(IDancer).Role = 2
                                                        ThisTipRec(IPartner).Role = 1
                                                    Case Else
                                                        Select Case SQROTX.DancerInfoRec(IPartner).PreferredRole
                                                            Case 1
                                                                ThisTipRec(IDancer).Role = 2
                                                                ThisTipRec(IPartner).Role = 1
                                                            Case 2
                                                                ThisTipRec(IDancer).Role = 1
                                                                ThisTipRec(IPartner).Role = 2
                                                            Case Else
                                                                ThisTipRec(IDancer).Role = 1
                                                                ThisTipRec(IPartner).Role = 2
                                                        End Select
                                                End Select
                                        End Select
                                End Select
                            End If
                        End If
                    End If
                Next
            End If


            BoysThatHaveAlreadyDancedThisTipCount = 0
            GirlsThatHaveAlreadyDancedThisTipCount = 0
            For IDancer = 1 To SQROTX.NumberOfDancers
                ' These count dancers in the tip by role; role 3 is counted in neither total
                ' before ReplaceRoleAny.
                If ThisTipRec(IDancer).InTipFlag = True Then
                    Select Case ThisTipRec(IDancer).Role
                        Case 1
                            BoysThatHaveAlreadyDancedThisTipCount += 1
                        Case 2
                            GirlsThatHaveAlreadyDancedThisTipCount += 1
                        Case 3 ' do nothing
                    End Select
                End If
            Next

            ReplaceRoleAny(BoysThatHaveAlreadyDancedThisTipCount, GirlsThatHaveAlreadyDancedThisTipCount)

            If BoysThatHaveAlreadyDancedThisTipCount < GirlsThatHaveAlreadyDancedThisTipCount Then
                ExtraBoyGirlCountVal = BoysThatHaveAlreadyDancedThisTipCount
            Else
                ExtraBoyGirlCountVal = GirlsThatHaveAlreadyDancedThisTipCount
            End If
            ' The number of squares is set by the scarcer role. Example, 13 role-1 and 10 role-2
            ' dancers give 10 \ 4 = 2 squares, so 5 and 2 still need to sit out.
            NSquaresThisTip = ExtraBoyGirlCountVal \ 4

            If PassedRotationRec.LimitSquaresFlag = True Then
                If NSquaresThisTip > PassedRotationRec.LimitSquaresVal Then
                    NSquaresThisTip = PassedRotationRec.LimitSquaresVal
                End If
            End If

            ' These results can be negative only if LimitSquaresVal is negative; otherwise they
            ' are at least 0.
            BoysStillNeedSitout = BoysThatHaveAlreadyDancedThisTipCount - (NSquaresThisTip * 4)
            GirlsStillNeedSitout = GirlsThatHaveAlreadyDancedThisTipCount - (NSquaresThisTip * 4)
            ' SetFourCouplesOutFlag: if set and nobody has to sit out this tip,
            ' and nobody is sitting out already, four couples will sit this tip.
            ' this is a SET OPTION
            If PassedRotationRec.SetFourCouplesOutFlag = True Then
                ' This applies only when the counts fill whole squares exactly. Adding 4 to each
                ' side makes one full square sit out.
                If GirlsStillNeedSitout = 0 And BoysStillNeedSitout = 0 Then
                    DancersOnSitoutCount = 0
                    For IDancer = 1 To SQROTX.NumberOfDancers
                        Select Case SQROTX.DancerInfoRec(IDancer).Status
                            Case -6, -5, -1
                                DancersOnSitoutCount += 1
                        End Select
                    Next
                    If DancersOnSitoutCount = 0 Then
                        BoysStillNeedSitout = BoysStillNeedSitout + 4
                        GirlsStillNeedSitout = GirlsStillNeedSitout + 4
                    End If
                End If
            End If

            NExtraBoys = BoysStillNeedSitout - GirlsStillNeedSitout
            ' A gap of 8 or more triggers a warning. Example, 9 role-1 and 1 role-2 still needing
            ' sitout gives 8.
            If NExtraBoys >= 8 Then
                s = "Many extra Boys are in the rotation." & vbCrLf & vbCrLf & _
                    NExtraBoys & " Boys will Sitout the next tip." & vbCrLf & vbCrLf & _
                    "Continue to generate next tip?"
                MyResult = MyMsgBox2X.MyMsgBox2(s, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2, _
                                                "Too many Boys", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                If MyResult <> vbOK Then
                    GoTo GENERATE_EXIT
                Else
                    ' The start time is reset after OK, so the time spent waiting on the dialog is
                    ' not counted.
                    lTime = Date.Now()
                    zTime = lTime.TimeOfDay()
                    GenTipStartTime = Convert.ToInt32(zTime.TotalSeconds())
                End If

            ElseIf NExtraBoys <= -8 Then
                s = "Many extra Girls are in the rotation." & vbCrLf & vbCrLf & _
                    -NExtraBoys & " Girls will Sitout the next tip." & vbCrLf & vbCrLf & _
                    "Continue to generate next tip?"
                MyResult = MyMsgBox2X.MyMsgBox2(s, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2, _
                                                "Too many Girls", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                If MyResult <> vbOK Then
                    GoTo GENERATE_EXIT
                Else
                    lTime = Date.Now()
                    zTime = lTime.TimeOfDay()
                    GenTipStartTime = Convert.ToInt32(zTime.TotalSeconds())
                End If
            End If

            If PassedRotationRec.AngelsWillSitoutFlag = True Then
                For IDancer = 1 To SQROTX.NumberOfDancers
                    If ThisTipRec(IDancer).InTipFlag = True Then
                        If SQROTX.DancerInfoRec(IDancer).Category = CATEGORY_ANGEL Then
                            ' A bonus of 10000 outweighs any history score from fewer than ten
                            ' straight same-type dances, which pushes angels to the end.
                            LikelihoodOfBeingPicked(IDancer) = LikelihoodOfBeingPicked(IDancer) + 10000
                        End If
                    End If
                Next
            End If
            ' this code adjusts the value of the angels so that the 
            ' normal sort will cause angels to always fall to the end
            ' of the list so they will always sitout

            ' determine sitouts needed for next tip
            DetermineSitoutsForNextTip(TipType, LikelihoodOfBeingPicked, BoysThatHaveAlreadyDancedThisTipCount, _
                                       GirlsThatHaveAlreadyDancedThisTipCount, BoysStillNeedSitout, GirlsStillNeedSitout, EndGenFlag)
            ' user wants to exit tip generation
            If EndGenFlag = True Then GoTo GENERATE_EXIT

            ' get here if still generating the tip

            ' if extra boys/extra girls, fix our original guess as to who has to sitout
            FixMismatchedSingles(BoysThatHaveAlreadyDancedThisTipCount, GirlsThatHaveAlreadyDancedThisTipCount, _
                                 BoysStillNeedSitout, GirlsStillNeedSitout)

            ' determine number of sets and project into tip structures
            NSet = (BoysThatHaveAlreadyDancedThisTipCount + GirlsThatHaveAlreadyDancedThisTipCount) \ 8

            ' This lets the UI repaint during a long run; the busy flag guards against the
            ' re-entry it allows.
            NetMisc.DoEvents()
            ' **********************************************************************************
            ' **********************************************************************************
            '
            ' ok, this is where the real tip generation starts to kick in.
            '
            ' **********************************************************************************
            ' **********************************************************************************


            ' PairIntoCouples determines which dancers are to
            ' be actiuve for this tip, and pairs the dancers for
            ' the tip into pairs.  it determines the role for each
            ' dancer, and sets up variables IPartner, Ptr, Role as well as
            ' establishing the inttipflag for each dancer, which determines if
            ' the dancer will be dance or sitout in this tip

            PairIntoCouples(TipType, EndGenFlag)
            ' user wants to exit tip generation
            If EndGenFlag = True Then GoTo GENERATE_EXIT
            MultiTipValue = 1
            IPtr = 0

            ' all couples have been found for the dancers in the tip.
            ' now determine the set numbers for each couple.  each value of
            ' multitipvalue set of couples is a set.
            For IDancer = 1 To SQROTX.NumberOfDancers

                ' Sets are built from role-1 dancers in index order, and each one carries his
                ' partner. This depends on PairIntoCouples having set PartnerIndex for every
                ' role-1 dancer.
                If ThisTipRec(IDancer).InTipFlag = True Then
                    ' get here if this dancer is in the tip

                    If ThisTipRec(IDancer).Role = 1 Then
                        ' boys assign sets to the girls

                        ' ************************************
                        ' ************************************
                        ' *****
                        ' *****                  ---------
                        ' *****                  IMPORTANT
                        ' ***** ALL SET NUMBER ASSIGNMENTS HAPPEN HERE
                        ' *****
                        ' ************************************
                        ' ************************************

                        ' get here to establish couples in each set.  multitipalue = the set number

                        IPtr += 1
                        ThisTipRec(IDancer).SetNumber(NextTip) = MultiTipValue

                        ' do girl too
                        IGirl = ThisTipRec(IDancer).PartnerIndex
                        ' A role-2 dancer gets a set number only through her partner.
                        ThisTipRec(IGirl).SetNumber(NextTip) = MultiTipValue

                        ' time to change sets?
                        If IPtr = 4 Then
                            MultiTipValue += 1
                            IPtr = 0
                        End If
                    End If
                Else
                    ' not in tip
                    Select Case SQROTX.DancerInfoRec(IDancer).Status
                        Case -7, -6, -5, -2, -1
                            ' A dancer sitting out keeps his status code as the set number. Any
                            ' other dancer not in the tip, including status 0 or -4, records -1.
                            ThisTipRec(IDancer).SetNumber(NextTip) = SQROTX.DancerInfoRec(IDancer).Status

                        Case Else
                            ThisTipRec(IDancer).SetNumber(NextTip) = -1
                    End Select

                End If

            Next IDancer
            ' end of set number assignment


            ' check to see that the partners ended up in the same set, in case someone screwed up code.
            ' if we are here, then something is majorly wrong
            For IDancer = 1 To SQROTX.NumberOfDancers
                IPtr = ThisTipRec(IDancer).SetNumber(NextTip)
                ' This check only reports; generation continues with the mismatched sets.
                If IPtr > 0 Then
                    IPartner = ThisTipRec(IDancer).PartnerIndex
                    If IPtr <> ThisTipRec(IPartner).SetNumber(NextTip) Then
                        s = "AFTER ASSIGN PRELIMIARY SET NUMBERS" & vbCrLf & _
                            "Partnered dancers not in same set" & vbCrLf & vbCrLf & _
                            "NSet = " & NSet & vbCrLf & _
                            "Tip = " & NextTip & vbCrLf & _
                            "IDancer = " & IDancer & _
                            "   Name = " & SQROTX.DancerInfoRec(IDancer).LongName & _
                            "   Set = " & ThisTipRec(IDancer).SetNumber(NextTip) & vbCrLf & _
                            "IPartner = " & IPartner & _
                            "   Name = " & SQROTX.DancerInfoRec(IPartner).LongName & _
                            "   Set = " & ThisTipRec(IPartner).SetNumber(NextTip) & vbCrLf & vbCrLf
                        For m1 = 1 To SQROTX.NumberOfDancers
                            s = s & "dan " & m1 & "   set " & ThisTipRec(m1).SetNumber(NextTip) & "   ptr " & ThisTipRec(m1).PartnerIndex & "   " & ThisTipRec(m1).InTipFlag & "   " & SQROTX.RoleStr(ThisTipRec(m1).Role) & vbCrLf
                        Next
                        MyMsgBox2X.MyMsgBox2NoReturn(s, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                    End If
                End If

            Next

            If SQROTX.GenDebugFlag(4) = True Then DebugTypeF(4, "Preliminary Set Numbers")

            ' determine if the tip should be weighted to spread students
            ' and angels evenly across the sets

            WasWeightedFlag = False
            GotStudentsFlag = False
            GotAngelsFlag = False

            If NSet > 1 Then
                If PassedRotationRec.StudentsEvenDistributionFlag = True Then
                    ' count the students in this tip
                    RemainingSetNums = 0
                    ' RemainingSetNums is reused here as a head count.
                    IDancer = 0
                    Do While IDancer < SQROTX.NumberOfDancers
                        IDancer += 1
                        If SQROTX.DancerInfoRec(IDancer).Category = CATEGORY_STUDENT Then
                            If ThisTipRec(IDancer).InTipFlag = True Then
                                GotStudentsFlag = True
                                RemainingSetNums += 1
                            End If
                        End If
                    Loop
                    ' Weighting is used only with more than one set and at least two students or
                    ' angels.
                    If RemainingSetNums <= 1 Then
                        GotStudentsFlag = False
                    Else
                        WasWeightedFlag = True
                    End If
                End If

                If PassedRotationRec.AngelsEvenDistributionFlag = True Then
                    ' count the angels in this tip
                    RemainingSetNums = 0
                    IDancer = 0
                    Do While IDancer < SQROTX.NumberOfDancers
                        IDancer += 1
                        If SQROTX.DancerInfoRec(IDancer).Category = CATEGORY_ANGEL Then
                            If ThisTipRec(IDancer).InTipFlag = True Then
                                GotAngelsFlag = True
                                RemainingSetNums += 1
                            End If
                        End If
                    Loop
                    If RemainingSetNums <= 1 Then
                        GotAngelsFlag = False
                    Else
                        WasWeightedFlag = True
                    End If
                End If

                If SQROTX.GenDebugFlag(5) = True Then
                    s = vbCrLf & "GotStudents     = " & GotStudentsFlag & _
                        vbCrLf & "GotAngels       = " & GotAngelsFlag & _
                        vbCrLf & "WasWeightedFlag = " & WasWeightedFlag
                    GenDebug(5, s)
                End If
            End If

            If SQROTX.GenDebugFlag(6) = True Then
                DebugTypeF(6, "Initial Set Numbers")
            End If

            ' try to get perticular priority setup correct from all the way back from SetRotation
            DesiredSquareN = 0
            AlwaysInSetOneDancerIndex = -1

            ' check to see if we have a set one priority dancer
            For IDancer = 1 To SQROTX.NumberOfDancers
                If ThisTipRec(IDancer).InTipFlag = True Then
                    If ThisTipRec(IDancer).SetNumber(NextTip) > 0 Then

                        ' Bit 1 of AttributeMask marks the dancer whose whole set is renumbered to
                        ' SquareN.
                        If (SQROTX.DancerInfoRec(IDancer).AttributeMask And 1) <> 0 Then
                            ' dancer has SINGLE/ ALONE flag set

                            m1 = 0

                            ' find the highest set number in this tip
                            For m2 = 1 To SQROTX.NumberOfDancers
                                If ThisTipRec(m2).SetNumber(NextTip) > m1 Then
                                    m1 = ThisTipRec(m2).SetNumber(NextTip)
                                End If
                            Next

                            AlwaysInSetOneDancerIndex = IDancer
                            DesiredSquareN = PassedRotationRec.SquareN
                            ' DesiredSquareN is clamped to the range 1 to the highest set number.
                            ' Example, SquareN 5 with 3 sets gives 3.
                            If DesiredSquareN <= 0 Then
                                ' value is bad - set to reasonable value
                                DesiredSquareN = 1
                            Else
                                If DesiredSquareN >= m1 Then
                                    DesiredSquareN = m1
                                End If
                            End If
                            If ThisTipRec(AlwaysInSetOneDancerIndex).SetNumber(NextTip) <> DesiredSquareN Then
                                ' this test should not be necessary but is a good double check.
                                ' do not mess with sqset if this dancer is already in this set
                                k = ThisTipRec(IDancer).SetNumber(NextTip)
                                ' Whole sets swap numbers, so partners stay in the same set. If
                                ' several dancers have bit 1, the last one in index order decides
                                ' the layout and is the index kept.
                                If k <> DesiredSquareN Then

                                    ' swap the dancer's set with the desired set

                                    For m2 = 1 To SQROTX.NumberOfDancers
                                        m1 = ThisTipRec(m2).SetNumber(NextTip)
                                        If m1 = DesiredSquareN Then
                                            ' move the dancer in the set to the dancers current set
                                            ThisTipRec(m2).SetNumber(NextTip) = k
                                        ElseIf m1 = k Then
                                            ' move the dancer in the current dancers set to the set one
                                            ThisTipRec(m2).SetNumber(NextTip) = DesiredSquareN
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            Next


            ' ************************************
            '
            GenerateTipThree(TipType, TipThreeValidFlag)
            ' the current set numbers are assigned here.
            '
            If TipThreeValidFlag = False Then GoTo GENERATE_EXIT
            ' ************************************

            ' ----------------------------------------------------------------------------
            ValidateTip(ValidFlag, NextTip)
            ' ----------------------------------------------------------------------------

            If ValidFlag = False Then
                ' Storage below runs either way; only the timestamp, flags and type in TipDataRec
                ' depend on ValidFlag.
                s = "Internal error --- Tip incorrectly generated."
                MyMsgBox2X.MyMsgBox2NoReturn(s, MsgBoxStyle.Exclamation, "", MyMsgBox2X.MMB2.ME, 0, 0, 0, "", "", "")
            Else
                With SQROTX.TipDataRec(NextTip)
                    .TipGenerationDateTime = Now()
                    .TipFlagsMask = 0
                    ' Bit 1 of TipFlagsMask records that students or angels were spread across the
                    ' sets.
                    If WasWeightedFlag = True Then .TipFlagsMask = .TipFlagsMask Or 1S
                    .TipType = TipType
                End With
            End If

            ' print out debugging if defined
            If SQROTX.GenDebugFlag(7) = True Then
                s = "Final Set Numbers" & vbCrLf & vbCrLf & "Idx    ID  DesPtrId  Set  Role  Ptr    ID  Name" & vbCrLf
                For IDancer = 1 To SQROTX.NumberOfDancers
                    If ThisTipRec(IDancer).SetNumber(NextTip) <= 0 Then
                        tx = "Out"
                    Else
                        tx = ThisTipRec(IDancer).SetNumber(NextTip).ToString().PadLeft(3)
                    End If
                    IPartner = ThisTipRec(IDancer).PartnerIndex
                    If IPartner <= 0 Then
                        ty = -2
                    Else
                        ty = SQROTX.DancerInfoRec(IPartner).DancerId
                    End If
                    s = s & IDancer.ToString().PadLeft(3) & "  " & _
                        SQROTX.DancerInfoRec(IDancer).DancerId.ToString().PadLeft(4) & "  " & _
                        SQROTX.DancerInfoRec(IDancer).DesiredPartnerId.ToString().PadLeft(8) & "  " & _
                        tx.PadRight(3) & "  " & _
                        SQROTX.RoleStr(ThisTipRec(IDancer).Role).PadRight(4) & "  " & _
                        IPartner.ToString().PadLeft(3) & "  " & _
                        ty.ToString().PadLeft(4) & "  " & _
                        SQROTX.DancerInfoRec(IDancer).LongName & _
                        vbCrLf
                Next
                GenDebug(7, s)
            End If

            ' make every value of NameIPtrTip zero so it will not be reused for an old set if the set was renamed
            For I = 1 To SQROTX.NumberOfDancers
                ' Partner IDs are cleared for all dancers because only role-1 dancers write pairs
                ' below; dancers out of the tip keep 0.
                SQROTX.NameTipRec(I, NextTip).PartnerId = 0
            Next

            ' transfer the set numbers etc to the next tip for all dancers
            For IDancer = 1 To SQROTX.NumberOfDancers
                If ThisTipRec(IDancer).InTipFlag = True Then
                    If ThisTipRec(IDancer).Role = 1 Then
                        ' boys only will get their girls index and role
                        IPartner = ThisTipRec(IDancer).PartnerIndex
                        ' IBoy
                        With SQROTX.NameTipRec(IDancer, NextTip)
                            ' Both records of a couple are written from the role-1 side, which
                            ' forces roles 1 and 2. Partners are stored as IDs, not indices.
                            .PartnerId = SQROTX.DancerInfoRec(IPartner).DancerId
                            .Role = 1
                        End With

                        ' IGirl
                        With SQROTX.NameTipRec(IPartner, NextTip)
                            .PartnerId = SQROTX.DancerInfoRec(IDancer).DancerId
                            .Role = 2
                        End With
                    End If
                End If
                ' This runs for every dancer, so sitout codes and -1 are stored as set numbers
                ' too.
                SQROTX.NameTipRec(IDancer, NextTip).SetNumber = ThisTipRec(IDancer).SetNumber(NextTip)
            Next

            ' dancers info
            For I = 1 To SQROTX.NumberOfDancers
                With SQROTX.TipDataRec(NextTip)
                    .DancerId(I) = SQROTX.DancerInfoRec(I).DancerId
                    .RoleThisTip(I) = ThisTipRec(I).Role
                    IPartner = ThisTipRec(I).PartnerIndex
                    If IPartner <= 0 Then
                        ' A partner index of 0 or less is stored as partner ID 0.
                        .PartnerIdThisTip(I) = 0
                    Else
                        .PartnerIdThisTip(I) = SQROTX.DancerInfoRec(IPartner).DancerId
                    End If
                End With
            Next

        Catch ex As Exception
            ' The error is reported and control falls through so the busy flag is cleared.
            ' ValidFlag holds whatever was set before the failure.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

GENERATE_EXIT:
        ' Every exit after the busy flag is set must come through here, Catch included. An Exit
        ' Sub would leave the flag True and block all later generations.
        GenerateBusyFlag = False
    End Sub

End Module
End Namespace
