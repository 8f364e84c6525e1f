' Checks, scores and rebalances the set assignments of the tip being built, where each dancer's
' set is read from ThisTipRec(...).SetNumber(NextTip). ValidateTip confirms that each set holds
' zero or eight dancers and that partners share a set, and it reports problems in message boxes.
' CalcDancerMix and CalcSetMix add up pairing and set-assignment scores for the dancers in the
' tip. EvenlyDistribute moves members of one category out of overfull sets through SwapTwoDancers,
' which moves partners along with the swapped dancers. UpdateDisplayedTime shows elapsed
' generation time and stops optimization at the time limit, and two helpers resolve the pinned
' set-one dancer and desired-partner indexes.
Imports VB = Microsoft.VisualBasic
Imports System.Math

Namespace sqrot
Partial Module GenNextX

    ''' <summary>
    ''' The result comes back through the ByRef ValidFlag rather than a return value. It is set True
    ''' only after the tallies are built, so any failing check below clears it and nothing sets it
    ''' back. Failures are shown in message boxes, not thrown.
    ''' </summary>
    Private Sub ValidateTip(ByRef ValidFlag As Boolean, ByVal NextTip As Integer)
        '==============================================================================================================================================================
        Try
            Dim ISet As Integer
            Dim IPartner As Integer
            Dim ErrMsg As String

            ' Counts dancers per set, with slot 0 unused because set numbers start at 1. Dancers
            ' with set 0 are not in this tip and are skipped.
            Dim Tott(NSet) As Integer
            For I1 = 1 To NSet
                Tott(I1) = 0
            Next

            For IDancer = 1 To NumberOfDancers
                ISet = ThisTipRec(IDancer).SetNumber(NextTip)
                If ISet > 0 Then
                    Tott(ISet) += 1
                End If
            Next

            ValidFlag = True
            For I1 = 1 To NSet
                Select Case Tott(I1)
                    ' A set passes only if it is empty or holds exactly eight dancers. For
                    ' example, tallies of 7 and 9 in two sets clear ValidFlag.
                    Case 0, 8
                    Case Else
                        ValidFlag = False
                End Select
            Next

            ' Each assigned dancer's partner must carry the same set number. A mismatched pair is
            ' reported once from each side, and each report also lists every dancer's set and
            ' partner index.
            For IDancer = 1 To NumberOfDancers

                ISet = ThisTipRec(IDancer).SetNumber(NextTip)
                If ISet > 0 Then
                    IPartner = ThisTipRec(IDancer).PartnerIndex
                    If ISet <> ThisTipRec(IPartner).SetNumber(NextTip) Then
                        ValidFlag = False
                        ErrMsg = "Partnered dancers not in same set" & vbCrLf & "Tip = " & NextTip & vbCrLf
                        ErrMsg = ErrMsg & "IDancer = " & IDancer & "   Name = " & DancerInfoRec(IDancer).LongName & "   Set = " & ThisTipRec(IDancer).SetNumber(NextTip) & vbCrLf
                        ErrMsg = ErrMsg & "IPartner = " & IPartner & "   Name = " & DancerInfoRec(IPartner).LongName & "   Set = " & ThisTipRec(IPartner).SetNumber(NextTip) & vbCrLf & vbCrLf
                        For KDancer = 1 To NumberOfDancers
                            ErrMsg = ErrMsg & "dan " & KDancer & "   set " & ThisTipRec(KDancer).SetNumber(NextTip) & "   ptr " & ThisTipRec(KDancer).PartnerIndex & vbCrLf
                        Next
                        MyMsgBox2NoReturn(ErrMsg, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                    End If
                End If
            Next

            ' On failure, lists each square with its members and flags any square whose count is
            ' not 0 or 8. Each heading is underlined with one = per character, so "Square 12" gets
            ' nine.
            If Not ValidFlag Then
                ErrMsg = ""
                For I2 = 1 To NSet
                    ErrMsg = ErrMsg & "Square " & I2
                    Select Case Tott(I2)
                        Case 0, 8
                        Case Else
                            ErrMsg = ErrMsg & "   === " & Tott(I2) & " dancers ==="
                    End Select
                    ErrMsg = ErrMsg & vbCrLf & New String("="c, Len("Square " & CStr(I2))) & vbCrLf

                    For IDancer = 1 To NumberOfDancers
                        If I2 = ThisTipRec(IDancer).SetNumber(NextTip) Then
                            ErrMsg = ErrMsg & "  " & RightJustify(Str(IDancer), 3) & "   " & LeftJustify(RoleStr(DancerInfoRec(IDancer).Role), 6) & "   " & DancerInfoRec(IDancer).LongName & vbCrLf
                        End If
                    Next

                    ErrMsg = ErrMsg & vbCrLf
                Next I2

                MyMsgBox2NoReturn(ErrMsg, MsgBoxStyle.Exclamation, "Incorrect Tip Generation", MyMsgBox2X.MMB2.ME, 8, 0, 0, "", "", "")
            End If
            '----------------------------------------------------------------------
        Catch Excep As Exception
            ExceptionMessage(Excep, "")
        End Try

    End Sub

    ''' <summary>
    ''' Starting KDancer above IDancer counts each unordered pair once. For in-tip dancers with the
    ''' same set number, DancedWithCount is added; three dancers in one set with pair counts 1, 0
    ''' and 2 add 3. On error, the partial total is returned.
    ''' </summary>
    Private Function CalcDancerMix() As Long
        '=======================================
        Dim TotDancedWith As Long = 0
        Try

            For IDancer = 1 To NumberOfDancers - 1
                If ThisTipRec(IDancer).InTipFlag Then
                    For KDancer = IDancer + 1 To NumberOfDancers
                        If ThisTipRec(KDancer).InTipFlag Then
                            If ThisTipRec(IDancer).SetNumber(NextTip) = ThisTipRec(KDancer).SetNumber(NextTip) Then
                                TotDancedWith += DancedWithCount(IDancer, KDancer)
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return TotDancedWith

    End Function

    ''' <summary>
    ''' Adds DancerSetValue for each in-tip dancer at its assigned set. The inner loop matches only
    ''' set numbers 1 to NSet, so a dancer with set 0 or above NSet adds nothing.
    ''' </summary>
    Private Function CalcSetMix() As Long
        '================================
        Dim TotSetMix As Long = 0
        Try

            For IDancer = 1 To NumberOfDancers
                If ThisTipRec(IDancer).InTipFlag Then
                    For ISet = 1 To NSet
                        If ThisTipRec(IDancer).SetNumber(NextTip) = ISet Then
                            TotSetMix += DancerSetValue(IDancer, ISet)
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return TotSetMix

    End Function

    ''' <summary>
    ''' The NSet parameter is used throughout instead of any module-level value. With one set or
    ''' none, there is nothing to balance.
    ''' </summary>
    Private Sub EvenlyDistribute(ByVal CategoryToDistribute As Integer, ByVal NSet As Integer)
        '=======================================================================================
        Try
            Dim IdealFlag As Boolean
            Dim IDancer As Integer
            Dim ISet As Integer

            If NSet <= 1 Then Exit Sub

            ' The debug dump lists, set by set, each dancer's index, id, name, set, partner index,
            ' partner id and partner name. It shows -2 and n/a when the partner index is zero or
            ' less.
            If GenDebugFlag(15) Then
                Dim OldSetStr As String = String.Empty
                Dim Str2 As String = "BEFORE EvenlyDistribute" & vbCrLf & vbCrLf & "Idx    ID  Name             Set  Ptr    ID  Ptr Name" & vbCrLf
                For ISet = 1 To NSet
                    Str2 &= vbCrLf
                    For IDancer = 1 To NumberOfDancers
                        If ThisTipRec(IDancer).SetNumber(NextTip) = ISet Then
                            Dim TmpISetStr As String = ThisTipRec(IDancer).SetNumber(NextTip).ToString.PadLeft(3)
                            Dim IPartner As Integer = ThisTipRec(IDancer).PartnerIndex
                            Dim DancerPartnerId As Integer
                            If IPartner <= 0 Then
                                DancerPartnerId = -2
                                OldSetStr = "n/a"
                            Else
                                DancerPartnerId = DancerInfoRec(IPartner).DancerId
                                OldSetStr = DancerInfoRec(IPartner).LongName
                            End If

                            Str2 &= IDancer.ToString.PadLeft(3) & "  " & DancerInfoRec(IDancer).DancerId.ToString.PadLeft(4) & "  " & DancerInfoRec(IDancer).LongName.PadRight(15) &
                                    "  " & TmpISetStr.PadRight(3) & "  " & IPartner.ToString.PadLeft(3) & "  " & DancerPartnerId.ToString.PadLeft(4) & "  " & OldSetStr & vbCrLf
                        End If

                    Next
                Next

                GenDebug(15, Str2)

            End If

            ' Only members of the category who are assigned to some set count toward the target.
            Dim LabelTotInCategory As Integer = 0
            For IDancer = 1 To NumberOfDancers
                If DancerInfoRec(IDancer).Category = CategoryToDistribute Then
                    If ThisTipRec(IDancer).SetNumber(NextTip) > 0 Then
                        LabelTotInCategory += 1
                    End If
                End If
            Next

            ' The per-set limits come from the average. For example, 10 members over 3 sets gives
            ' Avg 3.33, MinPerSet 3 and MaxPerSet 4, while 8 over 4 gives 2 and 2. MinPerSet is
            ' used only in debug output.
            Dim Avg As Single = LabelTotInCategory / NSet
            Dim MinPerSet As Integer = Fix(Avg)
            Dim MaxPerSet As Integer = MinPerSet
            If Avg > MaxPerSet Then
                MaxPerSet += 1
            End If

            If GenDebugFlag(16) Then
                Dim Str3 As String = "Min = " & MinPerSet & vbCrLf & "Avg = " & Avg & vbCrLf & "Max = " & MaxPerSet
                GenDebug(16, Str3)
            End If

            ' Per-set counts of category members, with index 0 unused.
            Dim TotPerSet(NSet) As Integer
            For ISet = 1 To NSet
                TotPerSet(ISet) = 0
            Next

            For IDancer = 1 To NumberOfDancers
                If DancerInfoRec(IDancer).Category = CategoryToDistribute Then
                    ISet = ThisTipRec(IDancer).SetNumber(NextTip)
                    If ISet > 0 Then
                        TotPerSet(ISet) += 1
                    End If
                End If
            Next

            ' While a set is above MaxPerSet, each pass tries one swap. TotSwaps caps the attempts
            ' at the category total, so a set with no possible swap cannot loop forever.
            For ISet = 1 To NSet
                Dim TotSwaps As Integer = 0

                Dim CanBeSwapped As Boolean
                Dim MinRoleToBeSwapped As Integer
                Do While TotSwaps < LabelTotInCategory And TotPerSet(ISet) > MaxPerSet
                    TotSwaps += 1
                    CanBeSwapped = True

                    ' Finds the first category member in this set, skipping the dancer pinned to
                    ' set one. The replacement must match this dancer's role. If no such member is
                    ' found, CanBeSwapped is False and the role is -1.
                    IDancer = 0
                    IdealFlag = True
                    Do While IdealFlag
                        IDancer += 1
                        If IDancer > NumberOfDancers Then
                            IdealFlag = False
                            CanBeSwapped = False
                        ElseIf DancerInfoRec(IDancer).Category = CategoryToDistribute Then

                            If ThisTipRec(IDancer).SetNumber(NextTip) = ISet Then
                                If IDancer <> AlwaysInSetOneDancerIndex Then
                                    IdealFlag = False
                                End If
                            End If

                        End If
                    Loop

                    If CanBeSwapped Then
                        MinRoleToBeSwapped = ThisTipRec(IDancer).Role
                    Else
                        MinRoleToBeSwapped = -1
                    End If

                    ' The receiving set is the first one below MaxPerSet. The overfull set itself
                    ' can never qualify, since its count is above the maximum.
                    Dim MinSet As Integer = 0
                    IdealFlag = True
                    Do While IdealFlag
                        MinSet += 1
                        If MinSet > NSet Then
                            IdealFlag = False
                            CanBeSwapped = False
                        ElseIf TotPerSet(MinSet) < MaxPerSet Then
                            IdealFlag = False
                        End If
                    Loop

                    ' Picks the first non-category dancer in the receiving set with the same role,
                    ' again skipping the pinned dancer, so the swap leaves each set's role mix
                    ' unchanged.
                    Dim LDancer As Integer
                    LDancer = 0
                    IdealFlag = True
                    Do While IdealFlag
                        LDancer += 1
                        If LDancer > NumberOfDancers Then
                            IdealFlag = False
                            CanBeSwapped = False
                        Else
                            If DancerInfoRec(LDancer).Category <> CategoryToDistribute Then
                                If ThisTipRec(LDancer).SetNumber(NextTip) = MinSet Then
                                    If LDancer <> AlwaysInSetOneDancerIndex Then
                                        Dim NewRole As Integer = ThisTipRec(LDancer).Role
                                        If NewRole = MinRoleToBeSwapped Then
                                            IdealFlag = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Loop

                    ' The counts move by two because SwapTwoDancers also exchanges the partners.
                    ' They stay exact when the moved member's partner is in the category and the
                    ' replacement's partner is not. For example, a set at 6 with MaxPerSet 4 drops
                    ' to 4 after one swap.
                    If CanBeSwapped Then
                        SwapTwoDancers(IDancer, LDancer)
                        TotPerSet(ISet) -= 2
                        TotPerSet(MinSet) += 2
                    End If

                Loop

            Next ISet

            ' Uses the same layout as the earlier dump, so the two can be compared line by line.
            If GenDebugFlag(17) Then
                Dim NewSetStr As String = String.Empty
                Dim Str2 As String = "AFTER EvenlyDistribute" & vbCrLf & vbCrLf & "Idx    ID  Name             Set  Ptr    ID  Ptr Name" & vbCrLf
                For ISet = 1 To NSet
                    Str2 &= vbCrLf
                    For IDancer = 1 To NumberOfDancers
                        If ThisTipRec(IDancer).SetNumber(NextTip) = ISet Then
                            Dim TmpISetStr As String = ThisTipRec(IDancer).SetNumber(NextTip).ToString.PadLeft(3)
                            Dim IPartner As Integer = ThisTipRec(IDancer).PartnerIndex
                            Dim DancerPartnerId As Integer
                            If IPartner <= 0 Then
                                DancerPartnerId = -2
                                NewSetStr = "n/a"
                            Else
                                DancerPartnerId = DancerInfoRec(IPartner).DancerId
                                NewSetStr = DancerInfoRec(IPartner).LongName
                            End If

                            Str2 &= IDancer.ToString.PadLeft(3) & "  " & DancerInfoRec(IDancer).DancerId.ToString.PadLeft(4) & "  " & DancerInfoRec(IDancer).LongName.PadRight(15) &
                                    "  " & TmpISetStr.PadRight(3) & "  " & IPartner.ToString.PadLeft(3) & "  " & DancerPartnerId.ToString.PadLeft(4) & "  " & NewSetStr & vbCrLf
                        End If

                    Next
                Next

                GenDebug(17, Str2)

            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the time since GenTipStartTime as minutes:seconds and enforces the optimization time
    ''' limit.
    ''' </summary>
    Private Sub UpdateDisplayedTime()
        '============================
        Dim DisplayedTime As Integer
        Try

            Dim Sec As Integer = DateTime.Now.TimeOfDay.TotalSeconds
            If Sec = DisplayedTime Then Exit Sub
            DisplayedTime = Sec

            ' If the clock passed midnight after the start, the start is moved back one day so the
            ' difference stays positive. For example, a start of 86390 and a current time of 5
            ' give a start of -10 and a Delta of 15.
            If Sec < GenTipStartTime Then
                GenTipStartTime -= 86400        'new day
            End If

            Dim Delta As Integer = DateTime.Now.TimeOfDay.TotalSeconds - GenTipStartTime
            ' A Delta of 125 gives Min 2 and Sec2 5, shown as "2:05".
            Dim Min As Integer = Delta \ 60
            Dim Sec2 As Integer = Delta - Min * 60
            With IpForm.lblTimeElapsed
                .Text = Min.ToString & ":" & Format(Sec2, "00")
                .Refresh()
            End With

            ' When debugging is active, no time limit is applied.
            If DebugActiveFlag Then Exit Sub
            If Delta >= GenTipMaxOptimizationNumberOfSeconds Then
                GenTipKeepOptimizingFlag = False ' Force shutdown because of time
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Exchanges the set numbers of the two dancers and then of their partners, so couples stay
    ''' together; partner indexes themselves are unchanged. If the two dancers are each other's
    ''' partners, the second exchange reverses the first.
    ''' </summary>
    Private Sub SwapTwoDancers(ByVal IDancer As Integer, ByVal JDancer As Integer)
        '========================================================================
        Try

            Dim SaveISet As Integer = ThisTipRec(IDancer).SetNumber(NextTip)
            Dim SaveJSet As Integer = ThisTipRec(JDancer).SetNumber(NextTip)
            ThisTipRec(IDancer).SetNumber(NextTip) = SaveJSet
            ThisTipRec(JDancer).SetNumber(NextTip) = SaveISet

            Dim IPartner As Integer = ThisTipRec(IDancer).PartnerIndex
            Dim JPartner As Integer = ThisTipRec(JDancer).PartnerIndex
            SaveISet = ThisTipRec(IPartner).SetNumber(NextTip)
            SaveJSet = ThisTipRec(JPartner).SetNumber(NextTip)
            ThisTipRec(IPartner).SetNumber(NextTip) = SaveJSet
            ThisTipRec(JPartner).SetNumber(NextTip) = SaveISet

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' True for the dancer pinned to set one or for that dancer's partner. When the pinned index is
    ''' zero or less, the result is False.
    ''' </summary>
    Private Function MustBeSquareN(ByVal IDancer As Integer) As Boolean

        If AlwaysInSetOneDancerIndex > 0 Then
            If IDancer = AlwaysInSetOneDancerIndex OrElse
                    ThisTipRec(IDancer).PartnerIndex = AlwaysInSetOneDancerIndex Then
                Return True
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Finds the array index of the dancer whose DancerId equals the desired partner id, scanning
    ''' in order and returning the first match. Returns -1 when no desired partner is set or no
    ''' dancer has that id.
    ''' </summary>
    Private Function DesiredIPartnerFromIDancer(ByVal IDancer As Integer) As Integer
        '===========================================================================
        Dim IPartnerId As Integer = DancerInfoRec(IDancer).DesiredPartnerId

        If IPartnerId > 0 Then
            For JDancer = 1 To NumberOfDancers
                If DancerInfoRec(JDancer).DancerId = IPartnerId Then
                    Return JDancer
                End If
            Next
        End If
        Return -1 ' -1 flags an undefined value
    End Function

End Module
End Namespace
