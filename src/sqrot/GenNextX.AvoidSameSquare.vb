' Rearranges the dancers' set numbers for the next tip, and supplies the sit-out checks and debug
' views used while doing so. ShuffleRotationMatrix swaps couples between sets, pairing only
' dancers of equal Category and Role. AvoidSameSquare gathers pairs of in-tip dancers who should
' not share a square and moves one couple of each clashing pair to a neighbouring set.
' DancerNeedsSitoutByInNOutM and CalculateCheckInNOutMFlag decide sit-outs from a dancer's
' attribute mask, their run of tips in or out, and the minutes between tip generations. The
' shuffle and the avoid pass read and write the shared ThisTipRec entries at index NextTip, so set
' numbers and PartnerIndex must be filled in before either runs, and the DebugType routines format
' that state for GenDebug.
Option Strict Off
Option Explicit On


Imports System.Diagnostics.Debug


Namespace sqrot
Partial Module GenNextX

    '
    '=============================================================================================================================================================
    '   SHUFFLE THE ROTATION MATRIX FOR A TIP
    '
    'this program randomly shuffles the dancers around within their current rows/columns to add another element of randomness to the tip
    '=============================================================================================================================================================
    Private Sub ShuffleRotationMatrix(ByRef MeClassRefresh As clsRefresh)
        Dim s As Integer                         'second dancer index to shuffle with first
        Dim i As Integer
        Dim SetNx As Integer
        Dim CatX As Integer
        Dim RoleX As Integer
        Dim NRepeats As Integer
        Dim AllOK As Boolean
        Dim SetNy As Integer
        Dim NDancersToShuffle As Integer
        Dim K As Integer

        ' Any exception is reported through ExceptionMessage and ends the whole shuffle, leaving
        ' the swaps already made in place.
        Try

        ' One swap attempt is made per dancer. The cursor i is separate from K and keeps advancing
        ' around the dancer list from where the previous attempt stopped, so each attempt starts
        ' at the next in-tip dancer.
        NDancersToShuffle = NumberOfDancers
        i = 0
        For K = 1 To NDancersToShuffle
			MeClassRefresh.TryDoEvents()        'EscapeKey,AbortFlag

            'FIND NEXT DANCER IN A TIP, GET HIS SET NUMBER. IF HIS SET NUMBER IS THE SAME ASSOCIATED WITH ANOTHER DANSER WHO LIVED IN
            'THE SAME SQUARE LAST TIP, THEN CHOOSE ANOTHER DANCER WHO LIVED IN A DIFFERENT SQUARE
            Do
                ' The cursor wraps from NumberOfDancers back to 1, and the loop needs at least one
                ' dancer with InTipFlag set in order to finish.
                i = i + 1
                If i > NumberOfDancers Then i = 1
            Loop Until ThisTipRec(i).InTipFlag
            ' The first dancer's Category and Role are kept so the second dancer in the swap must
            ' match both, which leaves each square's mix of roles and categories unchanged.
            SetNx = ThisTipRec(i).SetNumber(NextTip)
            CatX = ThisTipRec(i).Category
            RoleX = ThisTipRec(i).Role

            ' NRepeats caps the random search for a second dancer and also decides below whether
            ' any swap is allowed.
            NRepeats = 0
            'FIND ANOTHER DANCER TO SHUFFLE WITH, START OFF BY FINDING A DANCER PERHAPS IN ANOTHER SQUARE
            'NOT WHOSE SET NUMBER IS THE SAME AS THE NUMBER OF THE DANCER PREVIOUSLY FOUND

            SetNy = SetNx
            ' A candidate counts only when it is a different dancer, in the tip, with the same
            ' Category and Role. A candidate in the same set leaves SetNy equal to SetNx, and the
            ' search goes on for at most 20 random draws.
            Do While SetNy = SetNx And NRepeats < 20
                NRepeats = NRepeats + 1
                ' Random.Next excludes its upper bound, so s runs from 1 to NumberOfDancers
                ' inclusive; with 16 dancers the draw is 1 to 16.
                s = RandomClass.Next(1, NumberOfDancers + 1)
                If s <> i Then
                    If ThisTipRec(s).InTipFlag Then
                        If ThisTipRec(s).Category = CatX Then
                            If ThisTipRec(s).Role = RoleX Then
                                SetNy = ThisTipRec(s).SetNumber(NextTip)
                            End If
                        End If
                    End If
                End If
            Loop

            ' A different set found on the twentieth draw also leaves NRepeats at 20,
            ' so no swap is made.
            AllOK = NRepeats < 20

            ' When AlwaysInSetOneDancerIndex is positive, MustBeSquareN is asked about both
            ' dancers, and a True answer for either one cancels this swap.
            If AllOK AndAlso AlwaysInSetOneDancerIndex > 0 Then
                If MustBeSquareN(i) Then AllOK = False
                If MustBeSquareN(s) Then AllOK = False
            End If

            If AllOK Then
                ' Both sets must be positive. The two dancers trade sets and each partner follows
                ' its dancer: if i is in set 2 and s is in set 3, then i and i's partner go to set
                ' 3 while s and s's partner go to set 2, so two dancers leave each set and two
                ' arrive.
                If SetNx > 0 And SetNy > 0 Then
                    ThisTipRec(i).SetNumber(NextTip) = SetNy
                    ThisTipRec(s).SetNumber(NextTip) = SetNx

                    ' Partners are updated after the dancers themselves, using PartnerIndex as it
                    ' stands in ThisTipRec.
                    ThisTipRec(ThisTipRec(i).PartnerIndex).SetNumber(NextTip) = SetNy
                    ThisTipRec(ThisTipRec(s).PartnerIndex).SetNumber(NextTip) = SetNx
                End If
            End If
        Next K
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '
    '***********************************************************************************
    '* FUNCTION: CalculateCheckInNOutMFlag
    '***********************************************************************************
    Function CalculateCheckInNOutMFlag() As Boolean
        Dim NMinutes As Long
        '-----------------------------------------------
        Try
			' Returns False once the newest tip was generated at least
			' IgnoreInNOutMNumberOfMinutes away from now. Math.Abs makes a timestamp ahead of the
			' clock count the same as one behind it. With a limit of 30, a tip made 45 minutes ago
			' gives False and one made 10 minutes ago gives True.
			If NumberOfTips >= 1 Then
                NMinutes = Math.Abs(DateDiff(DateInterval.Minute, Now, TipDataRec(NumberOfTips).TipGenerationDateTime))
                If NMinutes >= IgnoreInNOutMNumberOfMinutes Then
                    Return False
                End If
            End If
		Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ' Reached when there are no tips yet, when the newest tip is inside the time limit, or
        ' after an exception; all three give True.
        Return True
    End Function
    '
    '***********************************************************************************
    '* FUNCTION: DancerNeedsSitoutByInNOutM
    '***********************************************************************************
    Function DancerNeedsSitoutByInNOutM(IDancer As Integer) As Boolean
        Dim ThisAttributeMask As Short
        Dim NMinutesFrom1To2 As Long
        Dim NMinutesFrom2To3 As Long
        Dim NConsecutiveOO1 As Integer
        Dim NTipsInValid As Integer
        Dim ThisTip As Integer
        '------------------------------------------------------------------------
        Try
            'IMPORTANT TOP LOOKUP OUT_IN_OUTM_MASK
            ThisAttributeMask = DancerInfoRec(IDancer).AttributeMask
            ' 126 is 2+4+8+16+32+64, the six bits tested below. A dancer with none of them set
            ' never needs an in-and-out sit-out.
            If (ThisAttributeMask And 126) = 0 Then Return False

            ' These are the gaps in minutes between the two newest tips and between the second and
            ' third newest. They stay 0 when too few tips exist, so the time limits below cannot
            ' block a result.
            NMinutesFrom1To2 = 0
            NMinutesFrom2To3 = 0
            If NumberOfTips >= 2 Then
                NMinutesFrom1To2 = Math.Abs(DateDiff(DateInterval.Minute, TipDataRec(NumberOfTips).TipGenerationDateTime, TipDataRec(NumberOfTips - 1).TipGenerationDateTime))
                If NumberOfTips >= 3 Then
                    NMinutesFrom2To3 = Math.Abs(DateDiff(DateInterval.Minute, TipDataRec(NumberOfTips - 1).TipGenerationDateTime, TipDataRec(NumberOfTips - 2).TipGenerationDateTime))
                End If
			End If

            'GET CONSECUTIVE COUNT OF "OUTS" AND "IN, IN, OUT" 
            NTipsInValid = 0
            NConsecutiveOO1 = 0
            ' Walks back from the newest tip in NameTipRec. If the dancer had a set in that tip,
            ' NConsecutiveOO1 counts the unbroken run of tips with a set; otherwise NTipsInValid
            ' counts the unbroken run without one, so only one counter is non-zero. Example: with
            ' 5 tips, in sets for tips 5 and 4 and out for tip 3, NConsecutiveOO1 is 2 and
            ' NTipsInValid is 0.
            ThisTip = NumberOfTips
            If ThisTip <= 0 Then
                ' 500 makes the NTipsInValid < 2 and < 3 tests below fail, so no sit-out is forced
                ' before any tip exists.
                NTipsInValid = 500              'IGNORE STARTUP
            Else
                If NameTipRec(IDancer, ThisTip).SetNumber > 0 Then
                    'GET CONSECUTIVE COUNT OF "OUTS" 
                    NConsecutiveOO1 = 1
                    ThisTip = ThisTip - 1
                    Do While (ThisTip > 0) AndAlso (NameTipRec(IDancer, ThisTip).SetNumber > 0)
                        NConsecutiveOO1 = NConsecutiveOO1 + 1
                        ThisTip = ThisTip - 1
                    Loop
                Else
                    'GET CONSECUTIVE COUNT OF "IN IN OUT" 
                    NTipsInValid = 1
                    ThisTip = ThisTip - 1
                    Do While (ThisTip > 0) AndAlso (NameTipRec(IDancer, ThisTip).SetNumber <= 0)
                        NTipsInValid = NTipsInValid + 1
                        ThisTip = ThisTip - 1
                    Loop
                    ' A dancer who has been out of every tip so far gets the same 500, so never
                    ' having danced is not treated as a recent short out.
                    If NTipsInValid = NumberOfTips Then NTipsInValid = 500      'IGNORE STARTUP
                End If
            End If

            ' Bits are tested from 2 upward and the first one set decides, so a lower bit wins
            ' when several are set. Bit 2 asks for a sit-out after any single tip in.
            If (ThisAttributeMask And 2) <> 0 Then Return (NConsecutiveOO1 >= 1)     'SIMPLE 'IN'
            ' Bit 4 needs two tips in a row, and it is cancelled when the two newest tips are at
            ' least IgnoreInNOutMNumberOfMinutes apart.
            If (ThisAttributeMask And 4) <> 0 Then
                If NMinutesFrom1To2 >= IgnoreInNOutMNumberOfMinutes Then Return False
                Return (NConsecutiveOO1 >= 2)
            End If

            ' Bit 8 needs three tips in a row, and either of the two newest gaps reaching the
            ' limit cancels it.
            If (ThisAttributeMask And 8) <> 0 Then
                If NMinutesFrom1To2 >= IgnoreInNOutMNumberOfMinutes Then Return False
                If NMinutesFrom2To3 >= IgnoreInNOutMNumberOfMinutes Then Return False
                Return (NConsecutiveOO1 >= 3)
            End If

            ' Bit 16: a dancer who was in the last tip returns True. Otherwise NTipsInValid is at
            ' least 1 here, so < 2 means the dancer was out for exactly one tip.
            If (ThisAttributeMask And 16) <> 0 Then
                If NMinutesFrom1To2 >= IgnoreInNOutMNumberOfMinutes Then Return False
                If NConsecutiveOO1 >= 1 Then Return True        'THIS IS NOT THEIR FIRST OUT 
                Return NTipsInValid < 2
            End If

            ' Bit 32 follows the same rule with both gaps checked, and gives True when the dancer
            ' was out for one or two tips.
            If (ThisAttributeMask And 32) <> 0 Then
                If NMinutesFrom1To2 >= IgnoreInNOutMNumberOfMinutes Then Return False
                If NMinutesFrom2To3 >= IgnoreInNOutMNumberOfMinutes Then Return False
                If NConsecutiveOO1 >= 1 Then Return True        'THIS IS NOT THEIR FIRST OUT 
                Return NTipsInValid < 3
            End If

            ' Bit 64: two or more tips in gives True and exactly one gives False. A dancer who was
            ' out of the last tip gives True only when out for exactly one tip.
            If (ThisAttributeMask And 64) <> 0 Then
                If NMinutesFrom1To2 >= IgnoreInNOutMNumberOfMinutes Then Return False
                If NMinutesFrom2To3 >= IgnoreInNOutMNumberOfMinutes Then Return False
                If NConsecutiveOO1 >= 2 Then Return True        'THIS IS NOT A PAIR OF "IN'S" 
                If NConsecutiveOO1 = 1 Then Return False        'EXACTLY ONE IN SO FAR
                Return NTipsInValid < 2
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        ' Reached only after an exception, because the mask test above ensures that one of the bit
        ' branches returns.
        Return False
    End Function


    '
    '***********************************************************************************
    '* FUNCTION: AvoidSameSquare
    '***********************************************************************************
    Private Sub AvoidSameSquare()
        Dim i As Integer
        Dim DanA As Integer
        Dim DanB As Integer
        Dim FoundFlag As Boolean
        Dim Mset As Integer
        Dim TempDanA As Integer
        Dim NRepeats As Integer
        Dim TmpAvoidListA As String
        Dim FoundFlagx As Boolean
        Dim ProtectedSet As Integer
        Dim NMembersInProtectedSet As Integer
        Dim DesiredSet As Integer
        Dim NoMovesPossibleFlag As Boolean
        Dim j As Integer
        Dim VacantSpot As Integer
        Dim VacantSpotPartner As Integer
        Dim TmpBfr As String
        '----------------------------------------------------------------------

        Try
            ' Both arrays are rebuilt at the current capacity on every call and NAvoidSameSquare
            ' is reset, so pairs from an earlier tip do not carry over. Entries are used from
            ' index 1.
            ReDim AvoidSameSquareDancerA(MaxNAvoidSameSquare)                     'save as emergency
            ReDim AvoidSameSquareDancerB(MaxNAvoidSameSquare)                     'save as emergency

            NAvoidSameSquare = 0
            ' Only dancers who are in the tip and have a positive set for the next tip contribute.
            ' Their AvoidSquareList is read from DancerTable by DancerId as a comma-separated
            ' string of dancer ids.
            For DanA = 1 To NumberOfDancers
                If ThisTipRec(DanA).InTipFlag Then
                    If ThisTipRec(DanA).SetNumber(NextTip) > 0 Then                 '16SEPT2017x

                        TmpAvoidListA = DbsGetCellValueString(RotationDatabase, "DancerTable", "DancerId", DancerInfoRec(DanA).DancerId, "AvoidSquareList")

                        'SPEICAL TEST CASES

#If TEST_CASES Then
                        ' Compiled only when the TEST_CASES symbol is defined. It appends the ids
                        ' of other dancers whose names contain fixed substrings, so the avoid
                        ' logic can be exercised.
                        If DancerInfoRec(DanA).LongName.ToUpper.Contains("JORDAN") Then
                            For i = 1 To NumberOfDancers            'FIND ALL SIMILARY NAMED DANCERS
                                If i <> DanA Then
                                    FoundFlagx = False
                                    If DancerInfoRec(i).LongName.ToUpper.Contains("MORGAN") Then
                                        FoundFlagx = True
                                    ElseIf DancerInfoRec(i).LongName.ToUpper.Contains("TAYLOR") Then
                                        FoundFlagx = True
                                    ElseIf DancerInfoRec(i).LongName.ToUpper.Contains("CASEY") Then
                                        FoundFlagx = True
                                    End If
                                    If FoundFlagx Then
                                        If TmpAvoidListA.Length > 0 Then TmpAvoidListA += ","
                                        TmpAvoidListA += CStr(DancerInfoRec(i).DancerId)
                                    End If
                                End If
                            Next
                        End If
#End If

                        'ADD THE PAIR IF NOT ALREADY INCLUDED
                        If TmpAvoidListA.Length > 0 Then
                            Dim iListA() As Integer = GetListIntArray(TmpAvoidListA)
                            For i = 1 To iListA.Length - 1
                                TempDanA = DanA         'IDancer
                                ' Each id is turned into a dancer index. An index outside 1 to
                                ' NumberOfDancers is skipped, as is a dancer naming himself,
                                ' anyone not in the tip, and anyone without a positive next-tip
                                ' set.
                                Dim TempDanB As Integer = DancerIdToDancerIndex(iListA(i))
                                If TempDanA <> TempDanB Then
                                    If TempDanB >= 1 And TempDanB <= NumberOfDancers Then
                                        'IMPORTANT TEST IN TIP ONLY
                                        If ThisTipRec(TempDanB).InTipFlag Then
                                            'IGNORE IF ALREADY MOVED
                                            If ThisTipRec(TempDanB).SetNumber(NextTip) > 0 Then
                                                'STORE THE 'A' AND 'B' UP
                                                If TempDanA > TempDanB Then
                                                    ' Putting the lower index first gives each pair a
                                                    ' single form. When dancer 7 lists 3 and dancer 3
                                                    ' lists 7, both become (3, 7) and the duplicate scan
                                                    ' below keeps one entry.
                                                    Dim SwapEE As Integer = TempDanA
                                                    TempDanA = TempDanB
                                                    TempDanB = SwapEE
                                                End If
                                                'SEE IF SETTING IS ALREADY THERE
                                                FoundFlag = False
                                                ' Linear scan of the pairs stored so far, looking
                                                ' for an identical (A, B).
                                                For j = 1 To NAvoidSameSquare
                                                    If AvoidSameSquareDancerA(j) = TempDanA Then
                                                        If AvoidSameSquareDancerB(j) = TempDanB Then
                                                            FoundFlag = True
                                                            Exit For
                                                        End If
                                                    End If
                                                Next j
                                                If Not FoundFlag Then
                                                    NAvoidSameSquare = NAvoidSameSquare + 1
                                                    ' Capacity grows five slots at a time, and Preserve
                                                    ' keeps the entries already stored.
                                                    If NAvoidSameSquare > MaxNAvoidSameSquare Then     're-dimension as necessary, planning ahead
                                                        MaxNAvoidSameSquare = MaxNAvoidSameSquare + 5
                                                        ReDim Preserve AvoidSameSquareDancerA(MaxNAvoidSameSquare)               'for emergency use
                                                        ReDim Preserve AvoidSameSquareDancerB(MaxNAvoidSameSquare)               'for emergency use
                                                    End If
                                                    ' Stored pairs hold dancer indexes, not DancerIds.
                                                    AvoidSameSquareDancerA(NAvoidSameSquare) = TempDanA
                                                    AvoidSameSquareDancerB(NAvoidSameSquare) = TempDanB
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Next

            ' When debug 30 is on, each stored pair is shown with its indexes and names.
            If GenDebugFlag(30) Then               'DEBUG
                If NAvoidSameSquare > 0 Then
                    For j = 1 To NAvoidSameSquare
                        DanA = AvoidSameSquareDancerA(j)
                        DanB = AvoidSameSquareDancerB(j)
                        GenDebug(30, "Avoid same square" & vbCrLf & vbCrLf &
                                    DanA & "   " & DancerInfoRec(DanA).LongName & vbCrLf &
                                    DanB & "   " & DancerInfoRec(DanB).LongName)
                    Next
                End If
            End If

            'IF SAME SQUARE EXISTS ;-(,THEN FIND SOME OTHER PLACE TO MOVE ONE OF THE TWO DANCERS TO
            If NAvoidSameSquare <= 0 Then Exit Sub

            ' ProtectedSet becomes the highest set number any dancer holds for the next tip. It
            ' serves as the number of squares for the wrap-around below.
            ProtectedSet = 0
            For Mset = 1 To NumberOfDancers
                If ThisTipRec(Mset).SetNumber(NextTip) > ProtectedSet Then
                    ProtectedSet = ThisTipRec(Mset).SetNumber(NextTip)
                End If
            Next Mset

            NoMovesPossibleFlag = True
            NRepeats = 0
            ' With one square or none there is nowhere to move anyone, so the flag stays True and
            ' the warning below is shown.
            If ProtectedSet > 1 Then
                ' Runs up to four passes. Each pass sets the flag again for every pair still
                ' sharing a set, so the loop stops early only after a pass in which every pair was
                ' already apart. A move can place DanB's couple next to another avoided dancer,
                ' and the next pass rechecks for that.
                Do While NoMovesPossibleFlag And NRepeats < 4
                    NoMovesPossibleFlag = False
                    NRepeats = NRepeats + 1

                    For j = 1 To NAvoidSameSquare
                        DanA = AvoidSameSquareDancerA(j)
                        DanB = AvoidSameSquareDancerB(j)
                        ' Set numbers are read fresh for each pair, so moves made earlier in the
                        ' same pass are seen.
                        Dim DanASet As Integer = ThisTipRec(DanA).SetNumber(NextTip)
                        Dim DanBSet As Integer = ThisTipRec(DanB).SetNumber(NextTip)
                        If DanASet = DanBSet Then
                            NoMovesPossibleFlag = True
                            ' DanA stays where it is; DanB and its partner are the couple that
                            ' moves.
                            Dim PartnerDanB As Integer = ThisTipRec(DanB).PartnerIndex

                            ' The target is the next set up, wrapping to 1 past ProtectedSet: with
                            ' 3 squares, a clash in set 3 sends the couple to set 1.
                            DesiredSet = DanBSet + 1
                            If DesiredSet > ProtectedSet Then DesiredSet = 1

                            'NUMBER OF MEMBERS IN THE PROTECTED GROUP
                            NMembersInProtectedSet = RandomClass.Next(1, 6)

                            'FOUND A CURRENTLY VACANT DANCER/POSITION TO MOVE IT TO
                            VacantSpot = -1

                            For i = 1 To NumberOfDancers
                                If ThisTipRec(i).SetNumber(NextTip) = DesiredSet Then
                                    NMembersInProtectedSet = NMembersInProtectedSet - 1
                                    If NMembersInProtectedSet = 0 Then VacantSpot = i
                                End If
                            Next i

                            ' If DesiredSet has fewer dancers than the count drawn, no dancer is
                            ' picked and no move is made for this pair.
                            If VacantSpot = -1 Then
                                MsgBox("DanC = -1")
                            Else
                                ' The two couples trade sets: DanB's couple takes DesiredSet, and
                                ' the picked dancer and partner take DanBSet, so two dancers leave
                                ' each set and two arrive.
                                VacantSpotPartner = ThisTipRec(VacantSpot).PartnerIndex
                                ThisTipRec(DanB).SetNumber(NextTip) = DesiredSet
                                ThisTipRec(PartnerDanB).SetNumber(NextTip) = DesiredSet

                                ThisTipRec(VacantSpot).SetNumber(NextTip) = DanBSet
                                ThisTipRec(VacantSpotPartner).SetNumber(NextTip) = DanBSet

                                If GenDebugFlag(31) Then
                                    GenDebug(31, "Moved from " & DanBSet & " to " & DesiredSet & vbCrLf &
                                    DancerInfoRec(DanB).LongName & vbCrLf &
                                    DancerInfoRec(PartnerDanB).LongName & vbCrLf & vbCrLf &
                                    "Moved from " & DesiredSet & " to " & DanBSet & vbCrLf &
                                    DancerInfoRec(VacantSpot).LongName & vbCrLf &
                                    DancerInfoRec(VacantSpotPartner).LongName)
                                End If
                            End If
                        End If
                    Next j
                Loop
            End If

            ' The flag reflects the last pass made. It is True when that pass still found a pair
            ' sharing a set, or when no pass ran at all.
            If NoMovesPossibleFlag Then MsgBox("Unable to avoid placing dancers to avoid in the same square")

            'DIAGNOSTICS
            If GenDebugFlag(32) Then
                ' Lists every dancer with a positive next-tip set after the moves, in the same
                ' columns that DebugTypeA uses.
                TmpBfr = "AFTER avoid same square" & vbCrLf & vbCrLf & "Idx  Set  Role  Ptr  Name" & vbCrLf
                For Mset = 1 To NumberOfDancers
                    If ThisTipRec(Mset).SetNumber(NextTip) > 0 Then
                        TmpBfr = TmpBfr & Mset.ToString.PadLeft(3) & "  " &
                                          ThisTipRec(Mset).SetNumber(NextTip).ToString.PadLeft(3).PadRight(3) & "  " &
                                          RoleStr(ThisTipRec(Mset).Role).PadRight(4) & "  " &
                                          ThisTipRec(Mset).PartnerIndex.ToString.PadLeft(3) & "  " &
                                          DancerInfoRec(Mset).LongName & vbCrLf
					End If
                Next Mset
                GenDebug(32, TmpBfr)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '
    '***********************************************************************************                                                            
    '   DEBUG TYPE 'A'
    '***********************************************************************************
    Private Sub DebugTypeA(Number As Integer, Caption As String)
        Dim Bfr As String
        Dim i As Integer
        '----------------------------------------------------------------------
        Try

            ' Builds the caption plus one row per dancer with a positive next-tip set, showing
            ' index, set, role, partner index and name, and passes the text to GenDebug under the
            ' given number.
            Bfr = Caption & vbCrLf & vbCrLf & "Idx  Set  Role  Ptr  Name" & vbCrLf

            For i = 1 To NumberOfDancers
                If ThisTipRec(i).SetNumber(NextTip) > 0 Then
                    Bfr = Bfr & i.ToString.PadLeft(3) & "  " &
                                ThisTipRec(i).SetNumber(NextTip).ToString.PadLeft(3) & "  " &
                                RoleStr(ThisTipRec(i).Role).PadRight(4) & "  " &
                                ThisTipRec(i).PartnerIndex.ToString.PadLeft(3) & "  " &
                                DancerInfoRec(i).LongName & vbCrLf
                End If
            Next i

            GenDebug(Number, Bfr)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '
    '***********************************************************************************                                                            
    '   DEBUG TYPE 'B'
    '***********************************************************************************
    Private Sub DebugTypeB(Number As Integer, Caption As String)
        Dim Bfr As String
        Dim i As Integer
        Dim j As Integer
        Dim NGroups As Integer
        '----------------------------------------------------------------------

        Try

            ' The header gets one column per set, labelled v1 to vNSet, each five characters wide
            ' and separated by commas.
            Bfr = Caption & vbCrLf & vbCrLf & "Inx  Name             Set  "

            For i = 1 To NSet
                Bfr = Bfr & ("v" & i).ToString.PadLeft(5)
                If i < NSet Then Bfr = Bfr & ", "
            Next i
            Bfr = Bfr & vbCrLf

            For i = 1 To NumberOfDancers
                If ThisTipRec(i).InTipFlag Then
                    ' Each in-tip dancer's row shows the name cut to 15 characters by PadEllipsis,
                    ' then the next-tip set, then DancerSetValue for every set in the same column
                    ' layout as the header.
                    Bfr = Bfr & i.ToString.PadLeft(3) & "  " & PadEllipsis(DancerInfoRec(i).LongName, 15) & "  " & ThisTipRec(i).SetNumber(NextTip).ToString.PadLeft(3) & "  "
                    NGroups = NSet
                    For j = 1 To NGroups
                        Bfr = Bfr & DancerSetValue(i, j).ToString.PadLeft(5)
                        If j < NGroups Then Bfr = Bfr & ", "
                    Next j
                    Bfr = Bfr & vbCrLf
                End If
            Next i

            GenDebug(Number, Bfr)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '
    '***********************************************************************************                                                            
    '   DEBUG TYPE 'C'
    '***********************************************************************************
    Private Sub DebugTypeC(Number As Integer, Caption As String, ExtraStr As String)
        Dim Bfr As String
        Dim i As Integer
        '-----------------------------------------------------------------------------
        Try

            Bfr = Caption & vbCrLf
            ' ExtraStr is inserted between blank lines only when it is non-empty.
            If ExtraStr.Length > 0 Then Bfr = Bfr & vbCrLf & ExtraStr & vbCrLf & vbCrLf

            Bfr = Bfr & "IDan  Role  InNext  Name" & vbCrLf
            ' Unlike the other views, this lists every dancer, in the tip or not, with the in-tip
            ' flag shown through YESnoBoolean.
            For i = 1 To NumberOfDancers
                Bfr = Bfr & i.ToString.PadLeft(3) & Space(3) & RoleStr(ThisTipRec(i).Role).PadLeft(4) & Space(4) & YESnoBoolean(ThisTipRec(i).InTipFlag).PadRight(3) & Space(3) & DancerInfoRec(i).LongName & vbCrLf
            Next i

            GenDebug(Number, Bfr)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '
    '***********************************************************************************                                                            
    '   DEBUG TYPE 'D'
    '***********************************************************************************
    Private Sub DebugTypeD(Number As Integer, Caption As String)
        Dim Bfr As String
        Dim i As Integer
        '-----------------------------------------------------------------------------

        Try

            Bfr = Caption & vbCrLf & vbCrLf &
            "IDan  Role  Name             PtrInx  DesPtr" & vbCrLf

            ' Shows each in-tip dancer's current PartnerIndex beside DesiredIPartnerFromIDancer,
            ' so differences line up on one row.
            For i = 1 To NumberOfDancers
                If ThisTipRec(i).InTipFlag Then
                    Bfr = Bfr & i.ToString.PadLeft(3) & Space(3) & RoleStr(ThisTipRec(i).Role).PadLeft(4) & Space(2) &
                    PadEllipsis(DancerInfoRec(i).LongName, 15) & Space(4) & ThisTipRec(i).PartnerIndex.ToString.PadLeft(3) & Space(4) &
                    DesiredIPartnerFromIDancer(i).ToString.PadLeft(3) & vbCrLf
                End If
            Next i

            GenDebug(Number, Bfr)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '
    '=============================================================================================================================================================
    '   DEBUG TYPE 'F'
    '=============================================================================================================================================================
    Private Sub DebugTypeF(Number As Integer, Caption As String)
        Dim IPtr As Integer
        Dim Bfr As String
        Dim ThisSetNumberStr As String
        Dim IPtrId As Integer
        Dim IPtrName As String
        Dim K As Integer
        '-----------------------------------------------------------------------------
        Try
            IPtrName = String.Empty

            Bfr = Caption & vbCrLf & vbCrLf &
                  "Idx    ID  Name             Set  Role  DesPtrId  Ptr   PID  Ptr Name" & vbCrLf

            For K = 1 To NumberOfDancers
                ' A dancer with no positive next-tip set shows Out instead of a number.
                If ThisTipRec(K).SetNumber(NextTip) <= 0 Then
                    ThisSetNumberStr = "Out"
                Else
                    ThisSetNumberStr = ThisTipRec(K).SetNumber(NextTip).ToString.PadLeft(3)
                End If

                'UPDATE DISPLAY ARRAY
                IPtr = ThisTipRec(K).PartnerIndex
                ' A PartnerIndex of zero or less has no dancer record to read, so -2 and n/a are
                ' shown in place of the partner's id and name.
                If IPtr <= 0 Then
                    IPtrId = -2
                    IPtrName = "n/a"
                Else
                    IPtrId = DancerInfoRec(IPtr).DancerId
                    IPtrName = DancerInfoRec(IPtr).LongName
                End If

                ' The desired partner id comes from DancerInfoRec and the actual partner from the
                ' tip's PartnerIndex, so any mismatch appears on the same row.
                Bfr = Bfr & K.ToString.PadLeft(3) & "  " & DancerInfoRec(K).DancerId.ToString.PadLeft(4) & "  " &
                                                             PadEllipsis(DancerInfoRec(K).LongName, 15) & "  " &
                                                             ThisSetNumberStr.PadRight(3) & "  " &
                                                             RoleStr(ThisTipRec(K).Role).PadRight(4) & "  " &
                                                             DancerInfoRec(K).DesiredPartnerId.ToString.PadLeft(8) & "  " &
                                                             IPtr.ToString.PadLeft(3) & "  " &
                                                             IPtrId.ToString.PadLeft(4) & "  " &
                                                             IPtrName & vbCrLf
            Next K

            GenDebug(Number, Bfr)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '
    '=============================================================================================================================================================
    '   GENDEBUG
    '=============================================================================================================================================================
    Private Sub GenDebug(Number As Integer, MsgStr As String)
        Dim OffFlag As Boolean
        Dim Z As MsgBoxResult                'JUNK
        '-----------------------------------------------------------------------------
        Try
            ' Shows the text with a checkbox offering to turn this debug number off. When OffFlag
            ' comes back True, the matching GenDebugFlag is cleared, so later checks of that
            ' number skip their output. The returned result is not used.
            OffFlag = False
            Z = MyMsgBox2Checkbox(MsgStr, MsgBoxStyle.OkOnly, "Debug - " & GenDebugNameArray(Number), "Turn Off Debug " & Number, OffFlag, MMB2.DEBUG,
                                            10248, 1040, 0, "", "", "")
            If OffFlag Then
                GenDebugFlag(Number) = False
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '
    '=============================================================================================================================================================
    '   PAD WITH ... IF AT MAXIMUM LENGTH
    '=============================================================================================================================================================
    Private Function PadEllipsis(StrToPad As String, NChar As Integer) As String
        ' Pads to NChar first, so a short string comes back exactly NChar wide. A longer string is
        ' cut to NChar - 1 characters and Chr(133) is appended, again NChar in total: with NChar
        ' 15, a 20-character name becomes 14 characters plus that marker.
        PadEllipsis = StrToPad.PadRight(NChar)
        Try
            If PadEllipsis.Length > NChar Then
                PadEllipsis = PadEllipsis.Substring(0, NChar - 1) & Chr(133)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Function


End Module
End Namespace
