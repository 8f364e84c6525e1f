' Two hill-climbing passes rearrange the next tip's set assignments, which are held in
' ThisTipRec(...).SetNumber(NextTip). OptimizeCoupleMix first scores every pair of dancers in the
' tip by how recently, and for how many consecutive tips, they shared a set, storing the scores in
' DancedWithCount. It then repeatedly exchanges two couples between sets and keeps an exchange
' only when CalcDancerMix falls. OptimizeSetMix scores each dancer against each set number by the
' same kind of history into DancerSetValue, then swaps whole set numbers and keeps a swap only
' when CalcSetMix falls. Both passes share NextTip, the IpForm progress display and
' GenTipKeepOptimizingFlag, which stops either search once its score reaches zero.
Option Strict Off
Option Explicit On

Imports sqrot
Imports DxSkins = DevExpress.Skins
Imports DxSkinsForm = DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports dao

Namespace sqrot
Partial Module GenNextX

#Region " Optimize Couple Mix Routine "

    '==============================================
    'Performs couple mix optimization for this tip
    '==============================================
    Private Sub OptimizeCoupleMix(ByRef MeClassRefresh As clsRefresh)

        Dim IDan As Integer
        Dim JDan As Integer
        Dim JMin As Integer
        Dim MaxTimeAgo As Long
        Dim JStart As Integer
        Dim ISet As Integer
        Dim IPart As Integer
        Dim DancerM As Integer
        Dim DancerO As Integer
        Dim OK As Boolean

        ' Everything runs inside one Try. An exception goes to ExceptionMessage and the sub
        ' returns, leaving SetNumber(NextTip) exactly as it was at that moment, which can include
        ' a couple exchange not yet reverted.
        Try

            'Initialize number of time inter-dancer dance withs occured

            ReDim DancedWithCount(NumberOfDancers, NumberOfDancers)

            ' Only pairs where both dancers are in the tip get a score, and each score is written
            ' to both (I,J) and (J,I). The search walks back from the previous tip to the most
            ' recent tip in which both dancers shared a nonzero set.
            For IDan = 1 To NumberOfDancers - 1
                If ThisTipRec(IDan).InTipFlag Then
                    For JDan = IDan + 1 To NumberOfDancers
                        If ThisTipRec(JDan).InTipFlag Then
                            JMin = 0
                            MaxTimeAgo = LONG_TIME_AGO
                            ' The look-back window spans LONG_TIME_AGO tips. When NextTip is small
                            ' it would start before tip 1, so a negative start is moved up to 1.
                            JStart = NextTip - 1 - LONG_TIME_AGO
                            If JStart < 0 Then JStart = 1
                            For J = NextTip - 1 To JStart Step -1
                                ISet = ThisTipRec(IDan).SetNumber(J)
                                If ISet > 0 Then
                                    If ISet = ThisTipRec(JDan).SetNumber(J) Then
                                        MaxTimeAgo = NextTip - J
                                        JMin = 1
                                        'After finding 1 past together, go further back to see if they were all together
                                        For K = J - 1 To 1 Step -1
                                            ' This look-back is not limited to the window. It
                                            ' extends the run of consecutive shared tips until the
                                            ' first tip where they differ, or where IDan has no
                                            ' set (0), so JMin ends as the length of that run,
                                            ' counting tip J itself.
                                            If ThisTipRec(IDan).SetNumber(K) > 0 AndAlso ThisTipRec(IDan).SetNumber(K) = ThisTipRec(JDan).SetNumber(K) Then
                                                JMin = JMin + 1
                                            Else
                                                Exit For
                                            End If
                                        Next K
                                        Exit For
                                    End If
                                End If
                            Next J
                            ' The run length is capped at 10, turned into 10 minus the run, and
                            ' turned back again in the formula below, so only the capped run
                            ' length is added.
                            If JMin > 10 Then JMin = 10
                            JMin = 10 - JMin
                            MaxTimeAgo = (LONG_TIME_AGO + 0) - MaxTimeAgo
                            MaxTimeAgo = MaxTimeAgo + 3 '3 to differentiate between morr recent time ago values
                            ' Score = (LONG_TIME_AGO - gap + 3)^3 + capped run. Example: together
                            ' in the previous tip (gap 1) and the one before it (run 2) gives
                            ' (LONG_TIME_AGO + 2)^3 + 2. Never together inside the window leaves
                            ' the gap at LONG_TIME_AGO, giving 3^3 + 0 = 27, so more recent
                            ' pairings cost more.
                            DancedWithCount(IDan, JDan) = MaxTimeAgo * MaxTimeAgo * MaxTimeAgo + (10 - JMin)
                            DancedWithCount(JDan, IDan) = DancedWithCount(IDan, JDan)
                        End If
                    Next JDan
                End If
            Next IDan

            ' Each dancer's current partner is scored 0 in both directions, so staying with a
            ' partner adds nothing.
            For IDan = 1 To NumberOfDancers - 1
                If ThisTipRec(IDan).InTipFlag Then
                    IPart = ThisTipRec(IDan).PartnerIndex
                    DancedWithCount(IDan, IPart) = 0
                    DancedWithCount(IPart, IDan) = 0
                End If
            Next IDan

            'Initialize OkayToSwap array
            Dim OkayToSwap(,) As Boolean 'T if (Dan1, Dan2) are OK to swap (for couple mix maximization routine
            ReDim OkayToSwap(NumberOfDancers, NumberOfDancers)
            ' Only the upper triangle (IDan < JDan) is filled here, and a pair is marked swappable
            ' when both dancers are in the tip and neither is held to a fixed square by
            ' MustBeSquareN. The search below reads it the same way, with JDan always greater than
            ' IDan.
            For IDan = 1 To NumberOfDancers - 1
                If ThisTipRec(IDan).InTipFlag AndAlso (Not MustBeSquareN(IDan)) Then
                    For JDan = IDan + 1 To NumberOfDancers
                        OkayToSwap(IDan, JDan) = ThisTipRec(JDan).InTipFlag And (Not MustBeSquareN(JDan))
                    Next
                Else
                    For JDan = IDan + 1 To NumberOfDancers
                        OkayToSwap(IDan, JDan) = False
                    Next
                End If
            Next IDan

            ' The debug listing shows only the pairs still marked swappable, with a blank line
            ' before each new IDan group.
            If GenDebugFlag(34) Then
                Dim TempStr1 As String = ""
                TempStr1 = "Values to Optimize" & vbNewLine & vbNewLine & "  I    J  Count  IDancer          JDancer" & vbNewLine
                For IDan = 1 To NumberOfDancers - 1
                    Dim NewSection As Boolean = True
                    For JDan = IDan + 1 To NumberOfDancers
                        If OkayToSwap(IDan, JDan) Then
                            If NewSection Then
                                NewSection = False
                                TempStr1 = TempStr1 & vbNewLine
                            End If
                            TempStr1 = TempStr1 & IDan.ToString().PadLeft(3) & "  " & JDan.ToString().PadLeft(3) & "  " & DancedWithCount(IDan, JDan).ToString().PadLeft(5) & "  " & PadEllipsis(DancerInfoRec(IDan).LongName, 15) & "  " & PadEllipsis(DancerInfoRec(JDan).LongName, 15) & "  " & vbNewLine
                        End If
                    Next JDan
                Next IDan
                GenDebug(34, TempStr1)
            End If

            ' The loops below re-check this shared flag on every iteration, so clearing it, either
            ' on reaching zero or anywhere else, ends the search at the next test.
            GenTipKeepOptimizingFlag = True

            'Calculate dancer mix
            Dim DancerMixValue As Double
            ' This baseline is what every trial exchange must beat.
            DancerMixValue = CalcDancerMix()

            With IpForm
                .UpdateMixType(" Primary Optimization... ")
                .UpdateBestSoFar(DancerMixValue)
            End With

            If GenDebugFlag(11) Then
                DebugTypeA(11, "BEFORE MIN best value")
            End If

            'Initialize flags and counters
            Dim ComparisonCount As Integer = 0 'Count of comparisons to try to swap dancers
            Dim TestedCount As Integer = 0 'Count of swaps tested
            Dim CountA As Integer = 0
            Dim CountB As Integer = 0
            Dim CountC As Integer = 0
            Dim CountD As Integer = 0
            Dim StrB As String = ""
            Dim StrC As String = ""
            Dim StrD As String = ""
            Dim KeepGoingFlag As Boolean = True

            ' Each outer pass scans all dancer pairs. Another pass is made only if some exchange
            ' was accepted, so the search stops when a full pass finds no improvement.
            Do While KeepGoingFlag And GenTipKeepOptimizingFlag
                CountA += 1
                KeepGoingFlag = False
                IDan = 0
                ' IDan is incremented before use, so it takes the values 1 to NumberOfDancers - 1.
                Do While IDan < NumberOfDancers - 1 And GenTipKeepOptimizingFlag
                    StrB = "IDan = " & IDan & vbNewLine & "NumberOfDancers = " & NumberOfDancers
                    CountB += 1
                    IDan += 1
                    If ThisTipRec(IDan).InTipFlag AndAlso (Not MustBeSquareN(IDan)) Then
                        StrC = "IDan " & IDan & " InTipFlag AND NOT " & MustBeSquareN(IDan)
                        CountC += 1
                        With ThisTipRec(IDan)
                            ' IDan's current set, category, role and partner are captured once
                            ' here. After an accepted exchange the JDan loop ends at once, so
                            ' these copies never go stale.
                            ISet = .SetNumber(NextTip)
                            Dim ICat As Integer = .Category
                            Dim IRole As Integer = .Role
                            IPart = .PartnerIndex
                            OK = True
                            JDan = IDan
                            ' OK turns False after an accepted exchange. That ends this JDan scan,
                            ' and the next IDan starts from its new position.
                            Do While JDan < NumberOfDancers And GenTipKeepOptimizingFlag And OK
                                JDan += 1
                                StrD = "JDan = " & JDan & vbNewLine & "NumberOfDancers = " & NumberOfDancers
                                CountD += 1
                                UpdateDisplayedTime()
                                If OkayToSwap(IDan, JDan) Then
                                    TestedCount += 1
                                    ' The flag is cleared as soon as the pair is examined, so each
                                    ' pair is tried once until an accepted exchange sets it again.
                                    OkayToSwap(IDan, JDan) = False
                                    With ThisTipRec(JDan)
                                        Dim JSet As Integer = .SetNumber(NextTip)
                                        Dim JCat As Integer = .Category
                                        Dim JRole As Integer = .Role
                                        Dim JPart As Integer = .PartnerIndex
                                        MeClassRefresh.TryDoEvents()

                                        'Try swapping dancers to see if mix improves
                                        Dim OK2SwapFlag As Boolean = True
                                        ' An exchange is only considered between dancers in
                                        ' different sets who share the same category and the same
                                        ' role.
                                        If JSet = ISet Then OK2SwapFlag = False 'Skip if same set
                                        If ICat <> JCat Then OK2SwapFlag = False 'Skip if different category
                                        If IRole <> JRole Then OK2SwapFlag = False 'Skip if different role

                                        'Do optional prefer same square test
                                        If OK2SwapFlag AndAlso NPreferSameSquare > 0 Then
                                            ' For each prefer-same-square pair (M, O): if the
                                            ' moving couple contains one member while the other
                                            ' already sits in the set that couple is leaving, the
                                            ' exchange would separate them and is refused. All
                                            ' four directions are checked.
                                            For I = 1 To NPreferSameSquare
                                                DancerM = PreferSameSquareDancerA(I)
                                                DancerO = PreferSameSquareDancerB(I)
                                                If IDan = DancerM Or IPart = DancerM Then
                                                    If ThisTipRec(DancerO).SetNumber(NextTip) = ISet Then OK2SwapFlag = False : Exit For
                                                End If
                                                If JDan = DancerM Or JPart = DancerM Then
                                                    If ThisTipRec(DancerO).SetNumber(NextTip) = JSet Then OK2SwapFlag = False : Exit For
                                                End If
                                                If IDan = DancerO Or IPart = DancerO Then
                                                    If ThisTipRec(DancerM).SetNumber(NextTip) = ISet Then OK2SwapFlag = False : Exit For
                                                End If
                                                If JDan = DancerO Or JPart = DancerO Then
                                                    If ThisTipRec(DancerM).SetNumber(NextTip) = JSet Then OK2SwapFlag = False : Exit For
                                                End If
                                            Next I

                                            ' This debug text reports the two couples and whether
                                            ' the prefer-same-square test left the exchange
                                            ' allowed.
                                            If GenDebugFlag(38) Then
                                                Dim TempStr1 As String = ("IDan = " & IDan).PadRight(13) & DancerInfoRec(IDan).LongName & vbNewLine & ("IPtr = " & IPart).PadRight(13) & DancerInfoRec(IPart).LongName & vbNewLine & vbNewLine & ("JDan = " & JDan).PadRight(13) & DancerInfoRec(JDan).LongName & vbNewLine & ("JPtr = " & JPart).PadRight(13) & DancerInfoRec(JPart).LongName & vbNewLine & vbNewLine & "OkayToSwap = " & OK2SwapFlag
                                                GenDebug(38, TempStr1)
                                            End If
                                        End If

                                        'Do optional avoid same square test
                                        If OK2SwapFlag AndAlso NAvoidSameSquare > 0 Then
                                            ' IList and JList hold the other dancers of ISet and
                                            ' JSet, excluding the couple leaving each set, at
                                            ' indices 1 to 6. A set with more than six such
                                            ' dancers raises an index error, which the Catch
                                            ' reports.
                                            Dim IList(6) As Integer
                                            Dim JList(6) As Integer
                                            Dim CoupleI As Integer = 0
                                            Dim CoupleJ As Integer = 0
                                            For IPtr = 1 To NumberOfDancers
                                                Dim ISet2 As Integer = ThisTipRec(IPtr).SetNumber(NextTip)
                                                If ISet2 = ISet Then
                                                    If IPtr = IDan Or IPtr = IPart Then Continue For
                                                    CoupleI += 1
                                                    IList(CoupleI) = IPtr
                                                ElseIf ISet2 = JSet Then
                                                    If IPtr = JDan Or IPtr = JPart Then Continue For
                                                    CoupleJ += 1
                                                    JList(CoupleJ) = IPtr
                                                End If
                                            Next IPtr
                                            For I = 1 To NAvoidSameSquare
                                                If OK2SwapFlag Then
                                                    DancerM = AvoidSameSquareDancerA(I)
                                                    DancerO = AvoidSameSquareDancerB(I)
                                                    For K = 1 To 6
                                                        If IList(K) = DancerM Or IList(K) = DancerO Then
                                                            If JDan = DancerM Or JDan = DancerO Or JPart = DancerM Or JPart = DancerO Then OK2SwapFlag = False
                                                        End If
                                                    Next K
                                                End If
                                                If OK2SwapFlag Then
                                                    For K = 1 To 6
                                                        If JList(K) = DancerM Or JList(K) = DancerO Then
                                                            If IDan = DancerM Or IDan = DancerO Or IPart = DancerM Or IPart = DancerO Then OK2SwapFlag = False
                                                        End If
                                                    Next K
                                                End If
                                            Next I
                                        End If

                                        If OK2SwapFlag Then

                                            ComparisonCount += 1

                                            MeClassRefresh.TryDoEvents()

                                            ' The two couples trade sets. IDan and IPart move to
                                            ' JSet, and JDan and JPart move to ISet.
                                            ThisTipRec(IDan).SetNumber(NextTip) = JSet
                                            ThisTipRec(JDan).SetNumber(NextTip) = ISet
                                            ThisTipRec(IPart).SetNumber(NextTip) = JSet
                                            ThisTipRec(JPart).SetNumber(NextTip) = ISet

                                            'Calculate dancer mix, process depending on whether this is better
                                            Dim DancerMix11 As Long
                                            DancerMix11 = CalcDancerMix()
                                            ' Only a strictly lower score is kept, and ties are
                                            ' undone. Because every accepted exchange lowers the
                                            ' score, the passes cannot cycle.
                                            If DancerMix11 >= DancerMixValue Then
                                                '...The result was not better
                                                ThisTipRec(IDan).SetNumber(NextTip) = ISet
                                                ThisTipRec(JDan).SetNumber(NextTip) = JSet
                                                ThisTipRec(IPart).SetNumber(NextTip) = ISet
                                                ThisTipRec(JPart).SetNumber(NextTip) = JSet
                                            Else
                                                '...The result was better
                                                KeepGoingFlag = True
                                                DancerMixValue = DancerMix11
                                                IpForm.UpdateBestSoFar(DancerMixValue)
                                                ' Zero is treated as the best possible score, so the
                                                ' whole search stops.
                                                If DancerMixValue = 0 Then GenTipKeepOptimizingFlag = False

                                                'Set okay to swap for this section
                                                For K = 1 To NumberOfDancers
                                                    ' After an accepted exchange, every eligible dancer
                                                    ' now in either affected set is made swappable
                                                    ' again, in both index orders, with every eligible
                                                    ' dancer. The new neighbours in these two sets may
                                                    ' allow further improvements.
                                                    If ThisTipRec(K).InTipFlag And (Not MustBeSquareN(K)) Then
                                                        Dim KSet As Integer = ThisTipRec(K).SetNumber(NextTip)
                                                        If KSet = ISet Or KSet = JSet Then
                                                            For L = 1 To NumberOfDancers
                                                                If ThisTipRec(L).InTipFlag And (Not MustBeSquareN(L)) Then
                                                                    OkayToSwap(K, L) = True
                                                                    OkayToSwap(L, K) = True
                                                                End If
                                                            Next L
                                                        End If
                                                    End If
                                                Next K
                                                ' OK = False leaves the JDan loop at once.
                                                OK = False 'Used to get to next I value
                                            End If
                                        End If

                                    End With
                                End If
                            Loop
                        End With
                    End If
                Loop
            Loop

            ' The debug summary reports the counters and the last B, C and D loop states captured
            ' during the search.
            If GenDebugFlag(12) Then
                Dim TempStr1 As String = ""
                TempStr1 = vbNewLine & "Comparison count = " & ComparisonCount & vbNewLine & "Tested count = " & TestedCount & vbNewLine & vbNewLine & "GenTipKeepOptimizingFlag = " & GenTipKeepOptimizingFlag & vbNewLine & "KeepGoingFlag = " & OK & vbNewLine & vbNewLine & "Count A = " & CountA & vbNewLine & "Count B = " & CountB & vbNewLine & "Count C = " & CountC & vbNewLine & "Count D = " & CountD & vbNewLine & vbNewLine & "Str B:" & vbNewLine & StrB & vbNewLine & vbNewLine & "Str C:" & vbNewLine & StrC & vbNewLine & vbNewLine & "Str D:" & vbNewLine & StrD
                GenDebug(12, TempStr1)
            End If

            If GenDebugFlag(13) Then
                DebugTypeA(13, "AFTER MIN best value")
            End If

        Catch Msg As Exception
            ' The error is reported and the sub returns normally, so the caller gets no sign that
            ' optimization stopped early.
            ExceptionMessage(Msg, "")
        End Try

    End Sub

#End Region

#Region " Optimize Set Mix Routine "

    '==============================================
    'Performs set mix optimization for this tip
    '==============================================
    Private Sub OptimizeSetMix(ByRef MeClassRefresh As clsRefresh)

        Dim I As Integer
        Dim IStart As Integer

        ' Whole set numbers are exchanged, so dancers who share a set stay together. Only which
        ' numbered set each group occupies changes, and a relabelling is kept only when CalcSetMix
        ' falls.
        Try

            GenTipKeepOptimizingFlag = True

            'Initialize dancer set values
            'Set rating from 0 (not ever with set) to 30 (danced with very recently)
            ReDim DancerSetValue(NumberOfDancers, NSet)
            ' For each in-tip dancer and each set number, the most recent tip in which the dancer
            ' had that set number is found within the window. MaxCount counts the additional
            ' consecutive earlier tips in the same set, without counting that most recent tip.
            For IDan = 1 To NumberOfDancers
                If ThisTipRec(IDan).InTipFlag Then
                    For ISet = 1 To NSet
                        Dim MaxCount As Integer = 0
                        Dim MaxTimeAgo As Long = LONG_TIME_AGO
                        Dim JStart As Integer = NextTip - 1 - LONG_TIME_AGO
                        If JStart < 0 Then JStart = 1
                        For J = NextTip - 1 To JStart Step -1
                            If ThisTipRec(IDan).SetNumber(J) = ISet Then
                                MaxTimeAgo = NextTip - J
                                ' Unlike the pair scoring, this consecutive-run count stops at the
                                ' window start JStart.
                                For K = J - 1 To JStart Step -1
                                    If ThisTipRec(IDan).SetNumber(K) = ISet Then
                                        MaxCount += 1
                                    Else
                                        Exit For
                                    End If
                                Next K
                                Exit For
                            End If
                        Next J
                        MaxTimeAgo = MaxTimeAgo + 10 - MaxCount '10 to differentiate between dancers all very recent and dancers not in set very recently
                        ' Value = (LONG_TIME_AGO - gap + MaxCount)^3, clamped at 0 before cubing.
                        ' Example: in set 2 in the previous tip and the two before it gives gap 1
                        ' and MaxCount 2, so the value is (LONG_TIME_AGO + 1)^3. Never in set 2
                        ' within the window gives (LONG_TIME_AGO + 10) - (LONG_TIME_AGO + 10) = 0.
                        MaxTimeAgo = (LONG_TIME_AGO + 10) - MaxTimeAgo
                        If MaxTimeAgo < 0 Then MaxTimeAgo = 0 '0 means not in set since before LonTimeAgo days ago
                        DancerSetValue(IDan, ISet) = MaxTimeAgo * MaxTimeAgo * MaxTimeAgo
                    Next ISet
                End If
            Next IDan

            'Calculate set mix
            Dim SetMixValue As Double
            ' This baseline is what every relabelling must beat.
            SetMixValue = CalcSetMix()

            With IpForm
                .UpdateMixType(" Secondary Optimization... ")
                .UpdateBestSoFar(SetMixValue)
            End With

            If GenDebugFlag(14) Then
                DebugTypeB(14, "Before Secondary Optimization - DancerSetValue")
            End If

            'Initialize flags and counters
            Dim AlwaysInSetNPtr As Integer = 0
            Dim KeepGoingFlag As Boolean = True

            ' Passes repeat while some relabelling was accepted in the previous pass and the
            ' shared stop flag is still set.
            Do While KeepGoingFlag And GenTipKeepOptimizingFlag

                KeepGoingFlag = False

                If AlwaysInSetOneDancerIndex > 0 Then
                    AlwaysInSetNPtr = DesiredSquareN
                Else
                    AlwaysInSetNPtr = 0
                End If

                I = 0
                Do While I < NSet - 1 And GenTipKeepOptimizingFlag
                    I += 1

                    If I <> DesiredSquareN Then

                        IStart = I
                        Do While IStart < NSet And GenTipKeepOptimizingFlag

                            UpdateDisplayedTime()

                            IStart += 1

                            If IStart <> DesiredSquareN Then

                                Dim IOccurs As Integer

                                MeClassRefresh.TryDoEvents()

                                'Swap I/IStart set assignments
                                For IDan = 1 To NumberOfDancers
                                    With ThisTipRec(IDan)
                                        IOccurs = .SetNumber(NextTip)
                                        If IOccurs = I Then
                                            .SetNumber(NextTip) = IStart
                                        ElseIf IOccurs = IStart Then
                                            .SetNumber(NextTip) = I
                                        End If
                                    End With
                                Next IDan

                                'Calculate dancer mix, process depending on whether this is better
                                Dim SetMixValue2 As Long
                                SetMixValue2 = CalcSetMix()
                                ' Ties are rejected as well, and the same exchange is applied a
                                ' second time, which returns both sets to their original numbers.
                                If SetMixValue2 >= SetMixValue Then

                                    'The result was not better
                                    '..Reverse I/IStart set assignments
                                    For IDan = 1 To NumberOfDancers
                                        With ThisTipRec(IDan)
                                            Dim IOccursB As Integer = .SetNumber(NextTip)
                                            If IOccursB = I Then
                                                .SetNumber(NextTip) = IStart
                                            ElseIf IOccursB = IStart Then
                                                .SetNumber(NextTip) = I
                                            End If
                                        End With
                                    Next IDan
                                Else

                                    'The result was better
                                    KeepGoingFlag = True
                                    SetMixValue = SetMixValue2
                                    IpForm.UpdateBestSoFar(SetMixValue)
                                    If SetMixValue = 0 Then GenTipKeepOptimizingFlag = False
                                    ' After an accepted relabelling, Exit Do leaves only the
                                    ' IStart loop, and the search goes on with the next I.
                                    Exit Do
                                End If

                            End If

                        Loop

                    End If

                Loop

            Loop

        Catch Msg As Exception
            ' As in the couple pass, the error is reported and the current set numbers are left in
            ' place.
            ExceptionMessage(Msg, "")
        End Try

    End Sub

#End Region

End Module
End Namespace
