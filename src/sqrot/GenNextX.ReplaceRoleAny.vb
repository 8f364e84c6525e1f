' Gives a boy or girl role to every in-tip dancer still marked ROLE_ANY, keeping the counts of
' ready boys and ready girls as close as it can while honouring preferred roles and desired
' partners. ReplaceRoleAny walks one shuffled dancer order in a fixed series of passes.
' Unpartnered dancers with a preferred role go first, then unpartnered dancers with no preference,
' then any unpartnered dancers still left, and last the dancers whose desired partner is in the
' tip. Every pass reads and writes the shared ThisTipRec roles and the two by-reference counters,
' so each pass sees what the earlier ones did and the pass order matters. The Static lastrole
' keeps tie-breaking state from one call to the next.
Imports sqrot.SQROTX

Namespace sqrot
Partial Module GenNextX

    Private Const LONG_TIME_AGO As Integer = 20
    '
    '
    Private Sub ReplaceRoleAny( _
                 ByRef NumReadyBoy As Integer, _
                 ByRef NumReadyGirl As Integer)
        '
        Static lastrole As Integer = -1
        '
        Dim Numv As Integer '# of preferred boys
        Dim Nump As Integer '# of preferred girls
        ' Holds dancer indices 1 to NumberOfDancers in the order left by the shuffle, with slot 0
        ' unused. Every pass walks this same order, so within one call the dancers near the front
        ' are reached first in every pass.
        Dim SortedDancer() As Integer
        Dim i As Integer
        Dim PartnerIDancer As Integer
        Dim m As Integer
        '
        Try
            '
            Dim randy As Integer
            '
            'have to try all columns and try equalizing with reverse role in any order
            '
            If GenDebugFlag(18) Then
                ' Debug-only count of in-tip dancers still at ROLE_ANY, reported with both
                ' counters before any role is changed.
                Dim NumberrTemp As Integer = 0
                For i = 1 To NumberOfDancers
                    If ThisTipRec(i).InTipFlag _
                        AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                        NumberrTemp += 1
                    End If
                Next
                Dim DebugText As String = "NumReadyBoy  = " & NumReadyBoy _
                        & vbCrLf & "NumReadyGirl = " & NumReadyGirl _
                        & vbCrLf & "NumReadyAny  = " & NumberrTemp
                DebugTypeC(18, "", DebugText)
            End If
            ' Gives every in-tip dancer still ROLE_ANY a boy or girl role. NumReadyBoy and
            ' NumReadyGirl are counts of dancers already holding each role. They are updated by
            ' reference as roles are set, so the caller sees the final totals.
            ReDim SortedDancer(NumberOfDancers)
            ' Fills the array with the identity order before shuffling, so each index from 1 to
            ' NumberOfDancers appears exactly once.
            For i = 1 To NumberOfDancers
                SortedDancer(i) = i
            Next
            ShuffleArray.ShuffleArrayInt32(SortedDancer, 1, NumberOfDancers, NumberOfDancers)
            '
            'get number preferred role that still need to be set
            '
            Numv = 0
            Nump = 0

            ' Counts only unpartnered ROLE_ANY dancers, meaning those whose desired partner is 0
            ' or not in the tip. Partnered dancers are left for the final pass, and dancers with
            ' no preference add to neither count.
            For i = 1 To NumberOfDancers
                If ThisTipRec(i).InTipFlag _
                        AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                    PartnerIDancer = DesiredIPartnerFromIDancer(i)
                    If (PartnerIDancer > 0) _
                            AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                    Else
                        Select Case DancerInfoRec(i).PreferredRole
                            Case ROLE_BOY
                                Numv += 1
                            Case ROLE_GIRL
                                Nump += 1
                        End Select
                    End If
                End If
            Next
            '
            'replace role of unready dancers matched to the  preferred role
            '
            'Numv and Nump are num boys and girls left that want special role
            '
            'The randomized list is used so they are picked randomly
            '
            If (Numv > 0) AndAlso (NumReadyBoy < NumReadyGirl) Then
                ' Raises the boy count toward the girl count using dancers who prefer boy. For
                ' example, with 3 ready boys, 5 ready girls and Numv = 4, two dancers become boys,
                ' the third match hits Exit For, and the result is 5 and 5 with Numv = 2.
                For m = 1 To NumberOfDancers
                    i = SortedDancer(m)
                    If ThisTipRec(i).InTipFlag _
                            AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                        PartnerIDancer = DesiredIPartnerFromIDancer(i)
                        If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                        ElseIf DancerInfoRec(i).PreferredRole = ROLE_BOY Then
                            ' The condition is checked again for each match, because the gap can
                            ' close partway through the loop and Numv must not drop below the
                            ' number still unassigned.
                            If (Numv > 0) AndAlso (NumReadyBoy < NumReadyGirl) Then
                                Numv -= 1
                                NumReadyBoy += 1
                                ThisTipRec(i).Role = ROLE_BOY
                            Else
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
            ' This runs only when girls were behind at the start. The pass above only adds boys
            ' while boys are fewer than girls, so it can never leave girls fewer than boys.
            If (Nump > 0) AndAlso (NumReadyGirl < NumReadyBoy) Then
                For m = 1 To NumberOfDancers
                    i = SortedDancer(m)
                    If ThisTipRec(i).InTipFlag _
                            AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                        PartnerIDancer = DesiredIPartnerFromIDancer(i)
                        If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                        ElseIf DancerInfoRec(i).PreferredRole = ROLE_GIRL Then
                            If (Nump > 0) AndAlso (NumReadyGirl < NumReadyBoy) Then
                                Nump -= 1
                                NumReadyGirl += 1
                                ThisTipRec(i).Role = ROLE_GIRL
                            Else
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If

            ' Each round turns one boy-preferring dancer and one girl-preferring dancer at once.
            ' Both counters rise by one, so the gap reached by the passes above stays the same
            ' while as many preferences as possible are granted.
            Do While (Numv > 0) AndAlso (Nump > 0)
                '
                'this loop, when both preferred roles still need assignment,
                'will position two dancers to switch roles to preferred role
                '
                Dim BoyPref As Integer = -1
                Dim GirlPref As Integer = -1
                '
                For m = 1 To NumberOfDancers
                    i = SortedDancer(m)
                    If ThisTipRec(i).InTipFlag _
                            AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                        PartnerIDancer = DesiredIPartnerFromIDancer(i)
                        If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                        ElseIf DancerInfoRec(i).PreferredRole = ROLE_BOY Then
                            BoyPref = i
                            Exit For
                        End If
                    End If
                Next
                For m = 1 To NumberOfDancers
                    i = SortedDancer(m)
                    If ThisTipRec(i).InTipFlag _
                            AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                        PartnerIDancer = DesiredIPartnerFromIDancer(i)
                        If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                        ElseIf DancerInfoRec(i).PreferredRole = ROLE_GIRL Then
                            GirlPref = i
                            Exit For
                        End If
                    End If
                Next
                '
                If BoyPref <= 0 _
                        Or GirlPref <= 0 Then
                    ' Guards against Numv or Nump saying a dancer is left when the scan finds
                    ' none, which would otherwise loop forever.
                    Exit Do
                End If
                '
                Numv -= 1
                NumReadyBoy += 1
                ThisTipRec(BoyPref).Role = ROLE_BOY
                '
                Nump -= 1
                NumReadyGirl += 1
                ThisTipRec(GirlPref).Role = ROLE_GIRL
            Loop
            '
            'equalize the roles with dancers that have no preference
            '
            If NumReadyBoy > NumReadyGirl Then
                ' Balances using only dancers with no preference, giving them the short role until
                ' the counts meet. For example, with 6 boys and 4 girls, the first two such
                ' dancers in shuffled order become girls, and the rest are skipped by the check
                ' inside the loop.
                For m = 1 To NumberOfDancers
                    If NumReadyBoy > NumReadyGirl Then
                        i = SortedDancer(m)
                        If ThisTipRec(i).InTipFlag _
                                AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                            PartnerIDancer = DesiredIPartnerFromIDancer(i)
                            If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                            Else
                                ' Dancers who prefer either role are passed over here, so a dancer
                                ' with a preference is never handed the opposite role while a
                                ' no-preference dancer is available.
                                Select Case DancerInfoRec(i).PreferredRole
                                    Case ROLE_BOY, ROLE_GIRL
                                    Case Else
                                        NumReadyGirl += 1
                                        ThisTipRec(i).Role = ROLE_GIRL
                                End Select
                            End If
                        End If
                    End If
                Next
            ElseIf NumReadyBoy < NumReadyGirl Then
                For m = 1 To NumberOfDancers
                    If NumReadyBoy < NumReadyGirl Then
                        i = SortedDancer(m)
                        If ThisTipRec(i).InTipFlag _
                                AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                            PartnerIDancer = DesiredIPartnerFromIDancer(i)
                            If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                            Else
                                Select Case DancerInfoRec(i).PreferredRole
                                    Case ROLE_BOY, ROLE_GIRL
                                    Case Else
                                        NumReadyBoy += 1
                                        ThisTipRec(i).Role = ROLE_BOY
                                End Select
                            End If
                        End If
                    End If
                Next
            End If
            '
            'here there may still be dancers with preferences left
            '
            ' this is trying to equalize position of both roles
            'by exchanging those that want the same role with those
            'that want no particular role.
            '
            If GenDebugFlag(19) Then
                ' Debug-only report of how many unpartnered boy- and girl-preferring dancers are
                ' still unassigned after balancing.
                Dim DebugText As String = vbCrLf & "PrefBoy = " & Numv _
                    & vbCrLf & "PrefGirl = " & Nump _
                    & vbCrLf _
                    & vbCrLf & "NumReadyBoy = " & NumReadyBoy _
                    & vbCrLf & "NumReadyGirl = " & NumReadyGirl
                GenDebug(19, DebugText)
            End If
            ' Leftover boy-preferring dancers are paired with no-preference dancers, who take
            ' girl. Both counters rise together, so the balance is kept. For example, with Numv =
            ' 2 and one no-preference dancer, one exchange happens, the next round finds no
            ' partner, and Numv ends at 1.
            If Numv > 0 Then
                Dim exchangeb As Boolean = True
                Do While exchangeb
                    exchangeb = False
                    Dim nExchangeBoy As Integer = -1
                    Dim GirlPref2 As Integer = -1
                    For m = 1 To NumberOfDancers
                        i = SortedDancer(m)
                        If ThisTipRec(i).InTipFlag _
                                AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                            PartnerIDancer = DesiredIPartnerFromIDancer(i)
                            If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                            ElseIf DancerInfoRec(i).PreferredRole = ROLE_BOY Then
                                nExchangeBoy = i
                                Exit For
                            End If
                        End If
                    Next
                    For m = 1 To NumberOfDancers
                        i = SortedDancer(m)
                        If ThisTipRec(i).InTipFlag _
                                AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                            PartnerIDancer = DesiredIPartnerFromIDancer(i)
                            If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                            Else
                                Select Case DancerInfoRec(i).PreferredRole
                                    Case ROLE_BOY, ROLE_GIRL
                                    Case Else
                                        GirlPref2 = i
                                        Exit For
                                End Select
                            End If
                        End If
                    Next
                    ' An exchange happens only when both a boy-preferring dancer and a
                    ' no-preference dancer are found. A failed search ends the Do loop. Only Numv
                    ' is reduced, because no-preference dancers are found by scanning rather than
                    ' by a count.
                    If (nExchangeBoy > 0) And (GirlPref2 > 0) Then
                        exchangeb = True
                        Numv -= 1
                        NumReadyBoy += 1
                        ThisTipRec(nExchangeBoy).Role = ROLE_BOY

                        NumReadyGirl += 1
                        ThisTipRec(GirlPref2).Role = ROLE_GIRL
                    End If
                Loop
            End If
            ' Mirror of the exchange above for leftover girl-preferring dancers, whose
            ' no-preference partners take boy.
            If Nump > 0 Then
                Dim exchangeg As Boolean = True
                Do While exchangeg
                    exchangeg = False
                    Dim nExchangeGirl As Integer = -1
                    Dim BoyPref2 As Integer = -1
                    For m = 1 To NumberOfDancers
                        i = SortedDancer(m)
                        If ThisTipRec(i).InTipFlag _
                                AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                            PartnerIDancer = DesiredIPartnerFromIDancer(i)
                            If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                            ElseIf DancerInfoRec(i).PreferredRole = ROLE_GIRL Then
                                nExchangeGirl = i
                                Exit For
                            End If
                        End If
                    Next
                    For m = 1 To NumberOfDancers
                        i = SortedDancer(m)
                        If ThisTipRec(i).InTipFlag _
                                AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                            PartnerIDancer = DesiredIPartnerFromIDancer(i)
                            If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                            Else
                                Select Case DancerInfoRec(i).PreferredRole
                                    Case ROLE_BOY, ROLE_GIRL
                                    Case Else
                                        BoyPref2 = i
                                        Exit For
                                End Select
                            End If
                        End If
                    Next
                    If (nExchangeGirl > 0) And (BoyPref2 > 0) Then
                        exchangeg = True
                        Nump -= 1
                        NumReadyGirl += 1
                        ThisTipRec(nExchangeGirl).Role = ROLE_GIRL

                        NumReadyBoy += 1
                        ThisTipRec(BoyPref2).Role = ROLE_BOY
                    End If
                Loop
            End If

            '
            ' remaining dancers without preferences and without a partner
            ' equalize the roles, or toss a coin when the roles are even
            '
            If GenDebugFlag(20) Then
                ' Debug-only count of in-tip dancers still at ROLE_ANY before the unpartnered
                ' catch-all pass.
                Dim NumberrTemp As Integer = 0
                For i = 1 To NumberOfDancers
                    If ThisTipRec(i).InTipFlag _
                        AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                        NumberrTemp += 1
                    End If
                Next

                Dim DebugText As String = "NumReadyBoy  = " & NumReadyBoy _
                        & vbCrLf & "NumReadyGirl = " & NumReadyGirl _
                        & vbCrLf & "NumReadyAny  = " & NumberrTemp
                DebugTypeC(20, "", DebugText)

            End If
            ' Catch-all for unpartnered dancers still at ROLE_ANY. These can include dancers whose
            ' preference could not be granted, and they get whichever role is short, even if it is
            ' not the one they prefer.
            For m = 1 To NumberOfDancers
                i = SortedDancer(m)
                If ThisTipRec(i).InTipFlag _
                        AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                    '
                    PartnerIDancer = DesiredIPartnerFromIDancer(i)
                    If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                    ElseIf NumReadyBoy < NumReadyGirl Then
                        NumReadyBoy += 1
                        ThisTipRec(i).Role = ROLE_BOY
                    ElseIf NumReadyBoy > NumReadyGirl Then
                        NumReadyGirl += 1
                        ThisTipRec(i).Role = ROLE_GIRL
                    Else
                        ' lastrole is Static, so it survives between calls. The first tie is
                        ' settled by RandomClass.Next(1, 3), which yields 1 or 2. Each later tie
                        ' flips the remembered role between ROLE_BOY and ROLE_GIRL, so tied
                        ' dancers do not all land on one side.
                        If lastrole = -1 Then
                            randy = RandomClass.Next(1, 3)
                            If randy = 1 Then
                                lastrole = 2
                            Else
                                lastrole = 1
                            End If
                        Else
                            ' A stored value that is neither ROLE_BOY nor ROLE_GIRL is left
                            ' unchanged by this Select Case.
                            Select Case lastrole
                                Case ROLE_BOY
                                    lastrole = ROLE_GIRL
                                Case ROLE_GIRL
                                    lastrole = ROLE_BOY
                            End Select
                        End If
                        '
                        If lastrole = ROLE_BOY Then
                            NumReadyBoy += 1
                            ThisTipRec(i).Role = ROLE_BOY
                        Else
                            NumReadyGirl += 1
                            ThisTipRec(i).Role = ROLE_GIRL
                        End If
                    End If
                End If
            Next
            '
            'here no-pref boys and girls are equalized
            '
            'only set the role if partner is considered.....
            ' this is a critical step for coin flipping to work. No-Prefs should
            ' NEVER be robbed of a preferred match.
            '
            If GenDebugFlag(21) Then
                ' Debug-only count of dancers still at ROLE_ANY. At this point these should be
                ' only dancers whose desired partner is in the tip.
                Dim NumberrTemp As Integer = 0
                For i = 1 To NumberOfDancers
                    If ThisTipRec(i).InTipFlag _
                        AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                        NumberrTemp += 1
                    End If
                Next
                Dim DebugText As String = "NumReadyBoy  = " & NumReadyBoy _
                        & vbCrLf & "NumReadyGirl = " & NumReadyGirl _
                        & vbCrLf & "NumReadyAny  = " & NumberrTemp
                DebugTypeC(21, "", DebugText)
            End If
            ' Partnered dancers are placed last, after every other pass has narrowed the gap. A
            ' pair then usually meets a tie and can take opposite roles. When a dancer here also
            ' sets the partner's role, the partner is no longer ROLE_ANY and is skipped when the
            ' loop reaches it.
            For m = 1 To NumberOfDancers
                ' Only dancers whose desired partner is in the tip reach the assignment below,
                ' because all others were given a role in the pass above.
                i = SortedDancer(m)
                '
                If ThisTipRec(i).InTipFlag _
                        AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                    PartnerIDancer = DesiredIPartnerFromIDancer(i)
                    If (PartnerIDancer > 0) AndAlso ThisTipRec(PartnerIDancer).InTipFlag Then
                        ' While the counts differ, a partnered dancer simply takes the short role,
                        ' in the same way as an unpartnered one.
                        If NumReadyBoy < NumReadyGirl Then
                            NumReadyBoy += 1
                            ThisTipRec(i).Role = ROLE_BOY
                        ElseIf NumReadyGirl < NumReadyBoy Then
                            NumReadyGirl += 1
                            ThisTipRec(i).Role = ROLE_GIRL
                        Else
                            ' On a tie, a partner who already holds a role decides the dancer's
                            ' role: the dancer takes the opposite one, so the pair differ and the
                            ' tie becomes a gap of one.
                            Select Case ThisTipRec(PartnerIDancer).Role
                                '
                                Case ROLE_BOY
                                    NumReadyGirl += 1
                                    ThisTipRec(i).Role = ROLE_GIRL
                                Case ROLE_GIRL
                                    NumReadyBoy += 1
                                    ThisTipRec(i).Role = ROLE_BOY
                                Case Else
                                    'next best match is opposite role preferences
                                    'unless they match each other
                                    NumReadyBoy += 1
                                    NumReadyGirl += 1
                                    ' The dancer's own preference is checked first, then the
                                    ' partner's. If neither dancer has a preference, the dancer
                                    ' becomes boy and the partner girl. The partner's preference
                                    ' is not read when the dancer has one.
                                    Select Case DancerInfoRec(i).PreferredRole
                                        Case ROLE_BOY
                                            ThisTipRec(i).Role = ROLE_BOY
                                            ThisTipRec(PartnerIDancer).Role = ROLE_GIRL
                                        Case ROLE_GIRL
                                            ThisTipRec(i).Role = ROLE_GIRL
                                            ThisTipRec(PartnerIDancer).Role = ROLE_BOY
                                        Case Else
                                            Select Case DancerInfoRec(PartnerIDancer).PreferredRole
                                                Case ROLE_BOY
                                                    ThisTipRec(i).Role = ROLE_GIRL
                                                    ThisTipRec(PartnerIDancer).Role = ROLE_BOY
                                                Case ROLE_GIRL
                                                    ThisTipRec(i).Role = ROLE_BOY
                                                    ThisTipRec(PartnerIDancer).Role = ROLE_GIRL
                                                Case Else
                                                    ThisTipRec(i).Role = ROLE_BOY
                                                    ThisTipRec(PartnerIDancer).Role = ROLE_GIRL
                                            End Select
                                    End Select
                            End Select
                        End If
                    End If
                End If
            Next
            If GenDebugFlag(22) Then
                ' Debug-only final count of dancers left at ROLE_ANY, reported with the final
                ' counters.
                Dim NumberrTemp As Integer = 0
                For i = 1 To NumberOfDancers
                    If ThisTipRec(i).InTipFlag _
                        AndAlso ThisTipRec(i).Role = ROLE_ANY Then
                        NumberrTemp += 1
                    End If
                Next
                Dim DebugText As String = "NumReadyBoy  = " & NumReadyBoy _
                        & vbCrLf & "NumReadyGirl = " & NumReadyGirl _
                        & vbCrLf & "NumReadyAny  = " & NumberrTemp
                DebugTypeC(22, "", DebugText)
            End If

        Catch ex As Exception
            ' The exception is reported and not rethrown. Counters and roles already changed by
            ' reference stay changed, so the caller may see a partly completed assignment.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
