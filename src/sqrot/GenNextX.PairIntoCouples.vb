' Pairs every dancer in the next tip with a partner of the other role, storing each pairing in
' ThisTipRec as a two-way PartnerIndex link and sometimes exchanging Role values. PairIntoCouples
' runs a fixed series of passes over the same module arrays: request-based pairing (a GID_VDC
' rule, mutual desired partners, PreferredPartnerList), then avoid-list pairing, then a greedy
' match of the remaining boys and girls scored from recent tip history, and last, swaps that
' honour preferred roles and desired partners. Every pass looks only at dancers with InTipFlag
' set, and the pairing passes take only dancers who are still unpaired, so an earlier pass wins
' over a later one. Sanity checks between passes show a message box and leave the method with
' AbortFlag still True.
Namespace sqrot
Partial Module GenNextX

    ''' <summary>
    ''' TipType A_MIX skips the request-based passes and every sanity check, but the avoid pass, the
    ''' greedy match and the role swaps still run. AbortFlag is set True first and cleared only on
    ''' the last line of the Try, so each early Return or Exit Sub and each caught exception reports
    ''' failure to the caller.
    ''' </summary>
    Private Sub PairIntoCouples(ByVal TipType As Integer, ByRef AbortFlag As Boolean)
        Dim D1 As Integer
        Dim Dex As Integer
        Dim I1 As Integer
        Dim IB As Integer
        Dim Index As Integer
        Dim J1 As Integer
        Dim K1 As Integer
        Dim L1 As Integer
        Dim Msg As String
        Dim IP As Integer
        Dim IDan As Integer

        AbortFlag = True

        Try


            ' -1 marks a dancer with no partner yet. Most later tests use PartnerIndex <= 0 to
            ' mean unpaired, but the role-exchange search in the mutual-desire pass accepts a
            ' helper only when the value is exactly -1.
            For IDan = 1 To NumberOfDancers
                ThisTipRec(IDan).PartnerIndex = -1
            Next IDan


            If GenDebugFlag(24) = True Then DebugTypeC(24, "", "")

            'First, match up partners based on PartnerId who have asked for each other.
            If TipType <> GenNextTipWrapperX.TIPTYPE.A_MIX Then
                ' Only the first dancer, by index, whose global id is GID_VDC is handled, because
                ' the Exit For after the inner search leaves this IDan loop whether or not a
                ' partner was found.
                For IDan = 1 To NumberOfDancers
                    Select Case DancerIdToGlobalId(DancerInfoRec(IDan).DancerId)
                        Case GID_VDC
                            If ThisTipRec(IDan).InTipFlag = True AndAlso ThisTipRec(IDan).PartnerIndex <= 0 Then

                                'now we look for someone with this assign to ME as their partner
                                Dim RandomArray() As Integer
                                ReDim RandomArray(NumberOfDancers)
                                For J1 = 1 To NumberOfDancers
                                    RandomArray(J1) = J1
                                Next J1
                                ' Candidates are taken in the shuffled order, not by index. So
                                ' when several dancers with GID_DLA, GID_EH, GID_CAT, GID_CRC or
                                ' GID_SHERI qualify, the one chosen can differ from run to run.
                                ShuffleArray.ShuffleArrayInt32(RandomArray, 1, NumberOfDancers, NumberOfDancers)
                                For K1 = 1 To NumberOfDancers
                                    I1 = RandomArray(K1)
                                    Select Case DancerIdToGlobalId(DancerInfoRec(I1).DancerId)
                                        Case GID_DLA, GID_EH, GID_CAT, GID_CRC, GID_SHERI
                                            If ThisTipRec(I1).InTipFlag = True AndAlso ThisTipRec(I1).PartnerIndex <= 0 Then
                                                If ThisTipRec(IDan).Role <> ThisTipRec(I1).Role Then
                                                    ThisTipRec(IDan).PartnerIndex = I1
                                                    ThisTipRec(I1).PartnerIndex = IDan
                                                    ' This Exit For leaves only the K1 search. The outer
                                                    ' IDan loop is left by the Exit For after End If.
                                                    Exit For
                                                End If
                                            End If
                                    End Select
                                Next K1
                            End If
                            Exit For
                    End Select
                Next IDan
                ' Mutual-desire pass: a couple is formed only when IDan's desired partner IP also
                ' names IDan, and both are in the tip and unpaired. A non-positive result from
                ' DesiredIPartnerFromIDancer is treated as no request.
                For IDan = 1 To NumberOfDancers
                    If ThisTipRec(IDan).InTipFlag = True AndAlso ThisTipRec(IDan).PartnerIndex <= 0 Then
                        IP = DesiredIPartnerFromIDancer(IDan)

                        If IP > 0 Then
                            If ThisTipRec(IP).InTipFlag = True AndAlso ThisTipRec(IP).PartnerIndex <= 0 Then
                                Dex = DesiredIPartnerFromIDancer(IP)
                                If Dex = IDan Then
                                    ' With different roles the two are paired directly. With the
                                    ' same role, a third dancer must give up their role so the
                                    ' couple can be one boy and one girl.
                                    If ThisTipRec(IDan).Role <> ThisTipRec(IP).Role Then
                                        ThisTipRec(IDan).PartnerIndex = IP
                                        ThisTipRec(IP).PartnerIndex = IDan
                                    Else
                                        ' Msg is always built but is shown only when debug flag 25
                                        ' is on. The table has one row for each dancer involved,
                                        ' before and after the exchange.
                                        Msg = "GOT THE SITUATION: " & vbCrLf
                                        Msg &= "Index" & Space(2) & "Role" & Space(4) & "pRole" & Space(3) & "PtrInx" & Space(1) & "DesPtr" & Space(1) & "Name" & vbCrLf
                                        Msg &= IDan.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(IDan).Role).PadLeft(4) & Space(4) & RoleStr(DancerInfoRec(IDan).PreferredRole).PadLeft(4) & Space(4) & ThisTipRec(IDan).PartnerIndex.ToString.PadLeft(3) & Space(4) & DesiredIPartnerFromIDancer(IDan).ToString.PadLeft(3) & Space(4) & DancerInfoRec(IDan).LongName & vbCrLf
                                        Msg &= IP.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(IP).Role).PadLeft(4) & Space(4) & RoleStr(DancerInfoRec(IP).PreferredRole).PadLeft(4) & Space(4) & ThisTipRec(IP).PartnerIndex.ToString.PadLeft(3) & Space(4) & DesiredIPartnerFromIDancer(IP).ToString.PadLeft(3) & Space(4) & DancerInfoRec(IP).LongName & vbCrLf
                                        Dim OrderArray() As Integer
                                        ReDim OrderArray(NumberOfDancers)
                                        For Index = 1 To NumberOfDancers
                                            OrderArray(Index) = Index
                                        Next Index
                                        ShuffleArray.ShuffleArrayInt32(OrderArray, 1, NumberOfDancers, NumberOfDancers)
                                        For K1 = 1 To NumberOfDancers
                                            D1 = OrderArray(K1)
                                            ' A helper D1 must be in the tip, neither of the pair,
                                            ' have ROLE_ANY in DancerInfoRec, hold the role
                                            ' opposite to IDan's, and have PartnerIndex exactly
                                            ' -1. The first such dancer in the shuffled order is
                                            ' used.
                                            If D1 <> IDan AndAlso D1 <> IP Then
                                                If ThisTipRec(D1).InTipFlag = True Then
                                                    If DancerInfoRec(D1).Role = ROLE_ANY Then
                                                        If ThisTipRec(D1).Role <> ThisTipRec(IDan).Role Then
                                                            If ThisTipRec(D1).PartnerIndex = -1 Then
                                                                Msg &= D1.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(D1).Role).PadLeft(4) & Space(4) & RoleStr(DancerInfoRec(D1).PreferredRole).PadLeft(4) & Space(4) & ThisTipRec(D1).PartnerIndex.ToString.PadLeft(3) & Space(4) & DesiredIPartnerFromIDancer(D1).ToString.PadLeft(3) & Space(4) & DancerInfoRec(D1).LongName & vbCrLf

                                                                ' The dancer who gives up their role is IDan unless
                                                                ' IDan already holds their PreferredRole, in which
                                                                ' case it is IP. Example: IDan and IP are both GIRL
                                                                ' and IDan prefers GIRL, so L1 = IP. The helper D1,
                                                                ' a BOY, becomes GIRL and IP becomes BOY.
                                                                L1 = IDan
                                                                If ThisTipRec(L1).Role = DancerInfoRec(L1).PreferredRole Then
                                                                    L1 = IP
                                                                End If
                                                                J1 = ThisTipRec(D1).Role
                                                                ThisTipRec(D1).Role = ThisTipRec(L1).Role
                                                                ThisTipRec(L1).Role = J1
                                                                ' Pairing happens only inside this branch. If no
                                                                ' helper qualifies, IDan and IP stay unpaired and
                                                                ' are handled by the later passes.
                                                                ThisTipRec(IDan).PartnerIndex = IP
                                                                ThisTipRec(IP).PartnerIndex = IDan
                                                                Msg &= vbCrLf & IDan.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(IDan).Role).PadLeft(4) & Space(4) & RoleStr(DancerInfoRec(IDan).PreferredRole).PadLeft(4) & Space(4) & ThisTipRec(IDan).PartnerIndex.ToString.PadLeft(3) & Space(4) & DesiredIPartnerFromIDancer(IDan).ToString.PadLeft(3) & Space(4) & DancerInfoRec(IDan).LongName & vbCrLf
                                                                Msg &= IP.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(IP).Role).PadLeft(4) & Space(4) & RoleStr(DancerInfoRec(IP).PreferredRole).PadLeft(4) & Space(4) & ThisTipRec(IP).PartnerIndex.ToString.PadLeft(3) & Space(4) & DesiredIPartnerFromIDancer(IP).ToString.PadLeft(3) & Space(4) & DancerInfoRec(IP).LongName & vbCrLf
                                                                Msg &= D1.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(D1).Role).PadLeft(4) & Space(4) & RoleStr(DancerInfoRec(D1).PreferredRole).PadLeft(4) & Space(4) & ThisTipRec(D1).PartnerIndex.ToString.PadLeft(3) & Space(4) & DesiredIPartnerFromIDancer(D1).ToString.PadLeft(3) & Space(4) & DancerInfoRec(D1).LongName & vbCrLf
                                                                Exit For
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next K1
                                        If GenDebugFlag(25) = True Then GenDebug(25, Msg)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next IDan
            End If

            'Obey the desired partner if we can
            If TipType <> GenNextTipWrapperX.TIPTYPE.A_MIX Then
                ' PreferredPartnerList pass: the ids are tried in list order, and the first one
                ' that belongs to an in-tip, unpaired dancer with a different Role becomes the
                ' partner. An empty list skips the dancer.
                For IDan = 1 To NumberOfDancers
                    If ThisTipRec(IDan).InTipFlag = True AndAlso ThisTipRec(IDan).PartnerIndex <= 0 Then
                        Dim ListString As String
                        ListString = DatabaseRout2X.DbsGetCellValueString(RotationDatabase, "DancerTable", "DancerId", DancerInfoRec(IDan).DancerId, "PreferredPartnerList")


                        If ListString.Length > 0 Then
                            Dim FoundPartner As Boolean = False
                            Dim PartnerString() As String = Split(ListString, ",")
                            For Index = 0 To PartnerString.Length - 1
                                ' An empty entry, for example one left by a trailing comma, is
                                ' skipped. Convert.ToInt32 throws on a non-numeric entry, which ends
                                ' the method through the Catch with AbortFlag still True.
                                Dim DesiredId As Integer = 0
                                If PartnerString(Index).Trim.Length > 0 Then DesiredId = Convert.ToInt32(PartnerString(Index))
                                If DesiredId > 0 Then
                                    For I1 = 1 To NumberOfDancers
                                        If DancerInfoRec(I1).DancerId = DesiredId Then
                                            If ThisTipRec(I1).InTipFlag = True AndAlso ThisTipRec(I1).PartnerIndex <= 0 Then
                                                If ThisTipRec(IDan).Role <> ThisTipRec(I1).Role Then
                                                    ThisTipRec(IDan).PartnerIndex = I1
                                                    ThisTipRec(I1).PartnerIndex = IDan
                                                    FoundPartner = True
                                                End If
                                            End If
                                        End If
                                        ' After a match this leaves the dancer scan, and the check
                                        ' after the I1 loop then stops the walk through the id
                                        ' list, so at most one partner is taken for each IDan.
                                        If FoundPartner = True Then
                                            Exit For
                                        End If
                                    Next I1
                                End If
                                If FoundPartner = True Then
                                    Exit For
                                End If
                            Next Index
                        End If
                    End If
                Next IDan
            End If

            Dim CurrentBoys As Integer
            Dim CurrentGirls As Integer

            If GenDebugFlag(26) = True Then DebugTypeD(26, "Desired couples should be paired")

            ' Only BOY and GIRL are counted. Any other Role value among in-tip dancers adds to
            ' neither total.
            CurrentBoys = 0
            CurrentGirls = 0
            For IDan = 1 To NumberOfDancers
                If ThisTipRec(IDan).InTipFlag = True Then
                    Select Case ThisTipRec(IDan).Role
                        Case ROLE_GIRL
                            CurrentGirls += 1
                        Case ROLE_BOY
                            CurrentBoys += 1
                    End Select
                End If
            Next IDan
            ' An unequal count only warns and the method goes on. The greedy match below then
            ' leaves the extra dancers unpaired, and outside A_MIX, Sanity Check #2 ends the
            ' method.
            If CurrentBoys <> CurrentGirls Then
                Msg = "Bad ROLE counts" & vbCrLf & vbCrLf & "Boy count = " & CurrentBoys & vbCrLf & "Girl count = " & CurrentGirls
                MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
            End If

            ' The partner checks are skipped for GenNextTipWrapperX.TIPTYPE.A_MIX, and so are the request-based passes.
            If TipType <> GenNextTipWrapperX.TIPTYPE.A_MIX Then

                ' Check #1 confirms that every link made so far is two-way: if IDan points to IP,
                ' IP must point back to IDan.
                For IDan = 1 To NumberOfDancers
                    If ThisTipRec(IDan).InTipFlag = True Then
                        IP = ThisTipRec(IDan).PartnerIndex
                        If IP > 0 Then
                            If ThisTipRec(IP).PartnerIndex <> IDan Then
                                Msg = "PairIntoCouples Sanity Check #1" & vbCrLf & "IDancer " & IDan & " has partner " & IP & vbCrLf & "IPartner " & IP & " has partner " & ThisTipRec(IP).PartnerIndex & vbCrLf & vbCrLf
                                Msg &= "Index" & Space(2) & "Role" & Space(4) & "PtrInx" & Space(1) & "InNext" & Space(3) & "Name" & vbCrLf
                                For J1 = 1 To NumberOfDancers
                                    Msg &= J1.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(J1).Role).PadLeft(4) & Space(4) & ThisTipRec(J1).PartnerIndex.ToString.PadLeft(3) & Space(4) & ThisTipRec(J1).InTipFlag.ToString.PadRight(5) & Space(4) & DancerInfoRec(J1).LongName & vbCrLf
                                Next J1
                                MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "PairIntoCouples Sanity Check #1", MyMsgBox2X.MMB2.NONE, 8, 16, 0, "", "", "")
                                ' Return here, like each Exit Sub in the later checks, leaves
                                ' AbortFlag True.
                                Return
                            End If
                        End If
                    End If
                Next IDan
            End If


            ' Make a TableIndex
            Dim TableIndex(NumberOfDancers) As Integer
            ' TableIndex is shuffled once and reused by the avoid pass and by the building of the
            ' value list. Its order therefore also decides which entry wins a tie in the greedy
            ' match.
            For Index = 1 To NumberOfDancers
                TableIndex(Index) = Index
            Next Index
            ShuffleArray.ShuffleArrayInt32(TableIndex, 1, NumberOfDancers, NumberOfDancers)

            ' Try pairing the people who don't want to be with certain others
            Dim Found As Boolean
            ' Avoid pass: a dancer with an AvoidPartnerList is paired now, only if an avoided
            ' dancer was removed from the candidates. Otherwise the dancer is left for the greedy
            ' match.
            For K1 = 1 To NumberOfDancers
                IDan = TableIndex(K1)
                If ThisTipRec(IDan).InTipFlag = True AndAlso ThisTipRec(IDan).PartnerIndex <= 0 Then
                    Dim ListString As String
                    ListString = DatabaseRout2X.DbsGetCellValueString(RotationDatabase, "DancerTable", "DancerId", DancerInfoRec(IDan).DancerId, "AvoidPartnerList")
#If TEST_CASES Then
                    ' Under the TEST_CASES compile constant, the ids of dancers whose names
                    ' contain fixed substrings are added to the avoid list of a dancer whose name
                    ' contains another fixed substring. This gives the pass below data to act on.
                    If DancerInfoRec(IDan).LongName.ToUpper.Contains("MORGAN") Then
                        For I1 = 1 To NumberOfDancers
                            If I1 <> IDan Then
                                Dim GotAnOK = False
                                If DancerInfoRec(I1).LongName.ToUpper.Contains("TAYLOR") Then
                                    GotAnOK = True
                                ElseIf DancerInfoRec(I1).LongName.ToUpper.Contains("JORDAN") Then
                                    GotAnOK = True
                                ElseIf DancerInfoRec(I1).LongName.ToUpper.Contains("RILEY") Then
                                    GotAnOK = True
                                End If
                                If GotAnOK = True Then
                                    If ListString.Length > 0 Then
                                        ListString &= ","
                                    End If
                                    ListString &= DancerInfoRec(I1).DancerId
                                End If
                            End If
                        Next I1
                    End If
#End If
                    If ListString.Length > 0 Then
                        Dim AvoidIdList() As Integer
                        AvoidIdList = GetListIntArray(ListString)
                        Dim Choices As Integer
                        Dim ChoiceArray(NumberOfDancers) As Integer
                        Choices = 0

                        ' ChoiceArray(1..Choices) collects every in-tip, unpaired dancer of a
                        ' different Role, in TableIndex order. IDan can never be among them,
                        ' because its own Role is never different from itself.
                        For I1 = 1 To NumberOfDancers
                            IP = TableIndex(I1)
                            If ThisTipRec(IP).InTipFlag = True AndAlso ThisTipRec(IP).PartnerIndex <= 0 Then
                                If ThisTipRec(IDan).Role <> ThisTipRec(IP).Role Then
                                    Choices += 1
                                    ChoiceArray(Choices) = IP
                                End If
                            End If
                        Next I1
                        Found = False
                        ' For each avoided id, the first matching candidate is removed by shifting
                        ' the rest left. The removal stops while only one candidate is left.
                        ' Example: choices [5, 8, 12], where dancer 8 is avoided, become [5, 12],
                        ' and IDan pairs with 5. With a single choice nothing is removed, so the
                        ' only candidate stays even when avoided.
                        For Index = 0 To AvoidIdList.Length - 1
                            If Choices <= 1 Then
                                Exit For
                            End If
                            For I1 = 1 To Choices
                                IP = ChoiceArray(I1)
                                If DancerInfoRec(IP).DancerId = AvoidIdList(Index) Then
                                    Found = True
                                    Choices -= 1
                                    For L1 = I1 To Choices
                                        ChoiceArray(L1) = ChoiceArray(L1 + 1)
                                    Next L1
                                    Exit For
                                End If
                            Next I1
                        Next Index
                        ' Found is reset for each dancer. When no avoided dancer was among the
                        ' choices, IDan stays unpaired here and is paired in the greedy match.
                        If Found = True Then
                            IP = ChoiceArray(1)
                            ThisTipRec(IDan).PartnerIndex = IP
                            ThisTipRec(IP).PartnerIndex = IDan
                        End If
                    End If


                End If

            Next K1


            Dim Boys As Integer
            Dim Girls As Integer
            Dim Done As Integer

            ' Calculate a VALUE for each possible couple, and make the highest Value couples.  
            Dim BoyGirlValueArray() As BoyGirlValueStruct
            ' The greedy match uses entries 1..BoyGirlMax. Only unpaired in-tip BOY and GIRL
            ' dancers are added, so their number of pairs cannot exceed CurrentBoys *
            ' CurrentGirls.
            ReDim BoyGirlValueArray(CurrentBoys * CurrentGirls)
            ' Load up the VALUE matrix
            Dim BoyGirlMax As Integer = 0
            Dim X As Integer
            ' The history window runs from tip NextTip - 1 back to X. A negative X is raised to 1.
            ' Example: NextTip 20 with LONG_TIME_AGO 8 gives X = 11, so nine past tips are
            ' scanned.
            X = NextTip - LONG_TIME_AGO - 1
            If X < 0 Then
                X = 1
            End If
            For K1 = 1 To NumberOfDancers
                IDan = TableIndex(K1)
                If ThisTipRec(IDan).Role = ROLE_BOY AndAlso ThisTipRec(IDan).InTipFlag AndAlso ThisTipRec(IDan).PartnerIndex <= 0 Then
                    ' Boys
                    For L1 = 1 To NumberOfDancers
                        IP = TableIndex(L1)
                        If ThisTipRec(IP).Role = ROLE_GIRL AndAlso ThisTipRec(IP).InTipFlag AndAlso ThisTipRec(IP).PartnerIndex <= 0 Then

                            Dim CoupleValue As Integer
                            Dim CoupleMult As Integer
                            CoupleMult = 100
                            CoupleValue = 0
                            ' CoupleMult starts at 100 and counts back from the most recent tip.
                            ' Each tip where both were in a set but the girl's IPartner was not
                            ' this boy adds one. At the first tip where they were partners,
                            ' CoupleMult becomes that count. So a couple not partnered in the
                            ' window keeps 100, and a couple partnered three shared tips ago gets
                            ' 3.
                            For J1 = NextTip - 1 To X Step -1

                                If ThisTipRec(IDan).SetNumber(J1) > 0 Then
                                    If ThisTipRec(IP).SetNumber(J1) > 0 Then
                                        If ThisTipRec(IP).IPartner(J1) <> IDan Then
                                            CoupleValue += 1
                                        Else
                                            CoupleMult = CoupleValue
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next J1

                            ' Each entry records one possible boy-girl couple and its base score.
                            ' Pairs are added boy by boy in TableIndex order.
                            BoyGirlMax += 1
                            With BoyGirlValueArray(BoyGirlMax)
                                .BoyIndex = IDan
                                .GirlIndex = IP
                                .Value = CoupleMult
                            End With

                            Boys = 0                            ' Boy active counter
                            Girls = 0                           ' Girl active counter
                            Done = 0
                            ' Determine how many times they were with each other recently.  Ideally they would be together the same # of times as the current boy was with all his girls.
                            For J1 = NextTip - 1 To X Step -1
                                Dim ActiveCounter As Boolean
                                ActiveCounter = True
                                If ThisTipRec(IDan).SetNumber(J1) > 0 Then
                                    Boys += 1                       ' Boy active counter
                                Else
                                    ActiveCounter = False
                                End If
                                If ThisTipRec(IP).SetNumber(J1) > 0 Then
                                    Girls += 1                      ' Girl active counter
                                Else
                                    ActiveCounter = False
                                End If
                                If ActiveCounter = True Then
                                    If ThisTipRec(IP).IPartner(J1) = IDan Then
                                        Done += 1
                                    Else
                                    End If
                                End If
                            Next J1
                            Dim B As Double
                            Dim G As Double
                            Dim Avg As Double

                            B = 0
                            G = 0
                            If Boys > 0 Then
                                B = Done / Boys
                            End If
                            If Girls > 0 Then
                                G = Done / Girls
                            End If

                            ' The average set here is replaced at once: Avg ends up as the larger
                            ' of B and G. Since Done cannot exceed Boys or Girls, Avg is between 0
                            ' and 1.
                            Avg = (B + G) / 2 ' Want some compromise average for the couple
                            If B > G Then
                                Avg = B
                            Else
                                Avg = G
                            End If
                            ' Adds a tie-breaker between 0 and 1 that favours couples who were
                            ' partners less often. Example: Boys 8, Girls 5, Done 2 gives B 0.25
                            ' and G 0.4, so Avg is 0.4 and 0.6 is added.
                            BoyGirlValueArray(BoyGirlMax).Value += (1 - Avg)
                        End If
                    Next L1
                End If
            Next K1


            ' To control the number of variable I have, I turn the matrix into a linear list that only has 
            ' those Boy/Girl pairs that have positive numbers so I don't have to examine all the zeros.
            If GenDebugFlag(27) = True Then
                ' Debug dump of every candidate couple and its final value, with a blank line
                ' before each new boy.
                Msg = "After tweaking VALUE for LastPairedWith" & vbCrLf & vbCrLf
                Msg &= " ID Boy                  ID Girl               Value" & vbCrLf
                Dim LastBoy As Integer = -1
                Dim IBoy As Integer
                Dim IGirl As Integer
                For Index = 1 To BoyGirlMax
                    IBoy = BoyGirlValueArray(Index).BoyIndex
                    IGirl = BoyGirlValueArray(Index).GirlIndex
                    If IBoy <> LastBoy Then
                        LastBoy = IBoy
                        Msg &= vbCrLf
                    End If
                    Msg &= IBoy.ToString.PadLeft(3) & " " & PadEllipsis(DancerInfoRec(IBoy).LongName, 15) & Space(4) & IGirl.ToString.PadLeft(4) & " " & PadEllipsis(DancerInfoRec(IGirl).LongName, 15) & Space(4) & BoyGirlValueArray(Index).Value & vbCrLf
                Next Index
                GenDebug(27, Msg)
            End If

            ' Now pair up the people.  Take the highest couple that isn't part of a previous couple
            ' then trim the rest of the list and try again.  End when there are no more Boy/Girl couples to be had.
            Index = 0
            ' Greedy matching: the entry with the highest value is paired, then every entry that
            ' uses that boy or that girl is dropped, until no entry is left. A tie goes to the
            ' earliest entry, because the test is a strict greater-than.
            Do While BoyGirlMax > 0
                Dim SaveIndex As Integer
                ' Every value is at least 0, so starting Max at -1 makes sure an entry is selected
                ' on each pass of the loop.
                Dim Max As Double = -1
                For K1 = 1 To BoyGirlMax
                    If BoyGirlValueArray(K1).Value > Max Then
                        Max = BoyGirlValueArray(K1).Value
                        Index = K1
                    End If
                Next K1
                IDan = BoyGirlValueArray(Index).BoyIndex
                IP = BoyGirlValueArray(Index).GirlIndex
                ThisTipRec(IDan).PartnerIndex = IP
                ThisTipRec(IP).PartnerIndex = IDan
                SaveIndex = 0
                ' Compacts the surviving entries to the front of the array. SaveIndex becomes the
                ' new BoyGirlMax, so the loop ends once no unused boy-girl pair remains.
                For K1 = 1 To BoyGirlMax
                    If BoyGirlValueArray(K1).BoyIndex = IDan Or BoyGirlValueArray(K1).GirlIndex = IP Then

                    Else
                        SaveIndex += 1
                        BoyGirlValueArray(SaveIndex).BoyIndex = BoyGirlValueArray(K1).BoyIndex
                        BoyGirlValueArray(SaveIndex).GirlIndex = BoyGirlValueArray(K1).GirlIndex
                        BoyGirlValueArray(SaveIndex).Value = BoyGirlValueArray(K1).Value
                    End If
                Next K1
                BoyGirlMax = SaveIndex

            Loop
            If GenDebugFlag(28) = True Then DebugTypeD(28, "Everyone should be paired")
            ' Back to more sanity checks
            If TipType <> GenNextTipWrapperX.TIPTYPE.A_MIX Then
                ' Checks #2 and #3 require every in-tip dancer to have a partner and that partner
                ' to point back. The first failure shows the dancer table and exits.
                For IDan = 1 To NumberOfDancers
                    If ThisTipRec(IDan).InTipFlag = True Then
                        IP = ThisTipRec(IDan).PartnerIndex
                        If IP <= 0 Then
                            Msg = "PairIntoCouples Sanity Check #2" & vbCrLf & "Bad partner for IDancer = " & IDan & vbCrLf & "Name = " & DancerInfoRec(IDan).LongName & vbCrLf & "IPartner = " & IP & vbCrLf & vbCrLf
                            Msg &= "IDan   Role   IPtr    InTip    SingleName" & vbCrLf
                            For IB = 1 To NumberOfDancers
                                Msg &= IB.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(IB).Role).PadLeft(4) & Space(4) & ThisTipRec(IB).PartnerIndex.ToString.PadLeft(3) & Space(4) & ThisTipRec(IB).InTipFlag.ToString.PadRight(5) & Space(4) & DancerInfoRec(IB).LongName & vbCrLf
                            Next IB
                            MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "PairIntoCouples Sanity Check #2", MyMsgBox2X.MMB2.NONE, 8, 16, 0, "", "", "")
                            Exit Sub
                        End If
                        If ThisTipRec(IP).PartnerIndex <> IDan Then
                            Msg = "PairIntoCouples Sanity Check #3" & vbCrLf & "IDancer " & IDan & " has IPartner " & IP & vbCrLf & "IPartner " & IP & " has PartnerIndex " & ThisTipRec(IP).PartnerIndex & vbCrLf & vbCrLf
                            Msg &= "Index" & Space(2) & "Role" & Space(4) & "PtrInx" & Space(1) & "InNext" & Space(3) & "Name" & vbCrLf
                            For IB = 1 To NumberOfDancers
                                Msg &= IB.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(IB).Role).PadLeft(4) & Space(4) & ThisTipRec(IB).PartnerIndex.ToString.PadLeft(3) & Space(4) & ThisTipRec(IB).InTipFlag.ToString.PadRight(5) & Space(4) & DancerInfoRec(IB).LongName & vbCrLf
                            Next IB
                            MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "PairIntoCouples Sanity Check #3", MyMsgBox2X.MMB2.NONE, 8, 16, 0, "", "", "")
                            Exit Sub
                        End If
                    End If
                Next IDan
            End If

            ' Looks for a couple whose two dancers both prefer BOY and another couple whose two
            ' both prefer GIRL. It then exchanges partners so that each of the four dancers gets
            ' their preferred role.
            For IDan = 1 To NumberOfDancers
                If ThisTipRec(IDan).InTipFlag = True Then
                    Dim BoyIndex As Integer
                    Dim GirlIndex As Integer
                    IP = ThisTipRec(IDan).PartnerIndex
                    If DancerInfoRec(IDan).PreferredRole = ROLE_BOY AndAlso DancerInfoRec(IP).PreferredRole = ROLE_BOY Then
                        ' These two are inclined to be a Boy Girl couple.

                        For J1 = 1 To NumberOfDancers
                            If ThisTipRec(J1).InTipFlag = True Then
                                Dim IP2 As Integer
                                IP2 = ThisTipRec(J1).PartnerIndex
                                If DancerInfoRec(J1).PreferredRole = ROLE_GIRL AndAlso DancerInfoRec(IP2).PreferredRole = ROLE_GIRL Then


                                    ' These two are inclined to be a Girl Boy couple.
                                    If ThisTipRec(IDan).Role = ROLE_GIRL Then
                                        BoyIndex = IDan
                                        GirlIndex = IP
                                    Else
                                        BoyIndex = IP
                                        GirlIndex = IDan
                                    End If
                                    Dim BoyIndex2 As Integer
                                    Dim GirlIndex2 As Integer
                                    If ThisTipRec(J1).Role = ROLE_GIRL Then
                                        BoyIndex2 = J1
                                        GirlIndex2 = IP2
                                    Else
                                        BoyIndex2 = IP2
                                        GirlIndex2 = J1
                                    End If
                                    If GenDebugFlag(29) = True Then
                                        Msg = "Two preferred Boys = " & IDan & ", " & IP & " = " & DancerInfoRec(IDan).LongName & ", " & DancerInfoRec(IP).LongName & vbCrLf
                                        Msg &= "Two preferred Girls = " & J1 & ", " & IP2 & " = " & DancerInfoRec(J1).LongName & ", " & DancerInfoRec(IP2).LongName & vbCrLf
                                        Msg &= vbCrLf & "New couple 1 = " & GirlIndex & ", " & BoyIndex2 & " = " & DancerInfoRec(GirlIndex).LongName & ", " & DancerInfoRec(BoyIndex2).LongName & vbCrLf
                                        Msg &= "New couple 2 = " & BoyIndex & ", " & GirlIndex2 & " = " & DancerInfoRec(BoyIndex).LongName & ", " & DancerInfoRec(GirlIndex2).LongName
                                        GenDebug(29, Msg)
                                    End If
                                    ' Example: couple A is a1 (BOY) and a2 (GIRL), both preferring
                                    ' BOY; couple B is b1 (BOY) and b2 (GIRL), both preferring
                                    ' GIRL. The result is a1 BOY with b2 GIRL, and a2 BOY with b1
                                    ' GIRL.
                                    ThisTipRec(GirlIndex).PartnerIndex = BoyIndex2
                                    ThisTipRec(BoyIndex2).PartnerIndex = GirlIndex
                                    ThisTipRec(GirlIndex).Role = ROLE_BOY
                                    ThisTipRec(BoyIndex2).Role = ROLE_GIRL

                                    ThisTipRec(GirlIndex2).PartnerIndex = BoyIndex
                                    ThisTipRec(BoyIndex).PartnerIndex = GirlIndex2
                                    ThisTipRec(GirlIndex2).Role = ROLE_GIRL
                                    ThisTipRec(BoyIndex).Role = ROLE_BOY
                                    ' After the exchange, IDan's couple has one dancer who prefers
                                    ' GIRL, so it no longer matches the outer test. Each exchange
                                    ' uses up one couple of each kind.
                                    Exit For
                                End If
                            End If
                        Next J1
                    End If
                End If
            Next IDan


            ' Checks #4 and #5 repeat the partner checks after the preferred-role exchanges have
            ' rewritten links.
            If TipType <> GenNextTipWrapperX.TIPTYPE.A_MIX Then
                For IDan = 1 To NumberOfDancers
                    If ThisTipRec(IDan).InTipFlag = True Then
                        IP = ThisTipRec(IDan).PartnerIndex
                        If IP <= 0 Then
                            Msg = "PairIntoCouples Sanity Check #4" & vbCrLf & "Bad partner for IDancer = " & IDan & vbCrLf & "ID = " & DancerInfoRec(IDan).DancerId & vbCrLf & "Name = " & DancerInfoRec(IDan).LongName & vbCrLf & "IPartner = " & IP & vbCrLf
                            For IB = 1 To NumberOfDancers
                                Msg = Msg & IB.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(IB).Role).PadLeft(4) & Space(4) & ThisTipRec(IB).PartnerIndex.ToString.PadLeft(3) & Space(4) & ThisTipRec(IB).InTipFlag.ToString.PadRight(5) & Space(4) & DancerInfoRec(IB).LongName & vbCrLf
                            Next IB
                            MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "PairIntoCouples Sanity Check #4", MyMsgBox2X.MMB2.NONE, 8, 16, 0, "", "", "")
                            Exit Sub
                        End If
                        If ThisTipRec(IP).PartnerIndex <> IDan Then
                            Msg = "PairIntoCouples Sanity Check #5" & vbCrLf & "IDancer " & IDan & " has partner " & IP & vbCrLf & "IPartner " & IP & " has partner " & ThisTipRec(IP).PartnerIndex & vbCrLf & vbCrLf
                            Msg &= "Index" & Space(2) & "Role" & Space(4) & "PtrInx" & Space(1) & "InNext" & Space(3) & "Name" & vbCrLf
                            For IB = 1 To NumberOfDancers
                                Msg = Msg & IB.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(IB).Role).PadLeft(4) & Space(4) & ThisTipRec(IB).PartnerIndex.ToString.PadLeft(3) & Space(4) & ThisTipRec(IB).InTipFlag.ToString.PadRight(5) & Space(4) & DancerInfoRec(IB).LongName & vbCrLf
                            Next IB
                            MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "PairIntoCouples Sanity Check #5", MyMsgBox2X.MMB2.NONE, 8, 16, 0, "", "", "")
                            Exit Sub
                        End If
                    End If
                Next IDan

            End If

            ' Make the lesser role invert it's roles to match the roles of their partner.
            For IDan = 1 To NumberOfDancers
                ' This applies only to couples in which both dancers have ROLE_ANY and their
                ' preferred roles differ. The two dancers swap roles when the current assignment
                ' goes against a stated preference. The swap keeps one boy and one girl in the
                ' couple.
                If ThisTipRec(IDan).InTipFlag = True And DancerInfoRec(IDan).Role = ROLE_ANY Then
                    IP = ThisTipRec(IDan).PartnerIndex
                    If DancerInfoRec(IP).Role = ROLE_ANY Then
                        Dim LB = False
                        If DancerInfoRec(IDan).PreferredRole = ROLE_ANY Then
                            If DancerInfoRec(IP).PreferredRole <> ROLE_ANY Then
                                LB = True
                            End If
                        Else
                            If DancerInfoRec(IP).PreferredRole = ROLE_ANY Then
                                LB = True
                            Else
                                If DancerInfoRec(IDan).PreferredRole <> DancerInfoRec(IP).PreferredRole Then
                                    LB = True
                                End If
                            End If

                        End If
                        If LB = True Then
                            Dim LB2 = False
                            ' A swap happens when the current roles go against a stated
                            ' preference. When the two hold opposite roles, the swap satisfies
                            ' both preferences, because they differ or one of them is ROLE_ANY.
                            ' The later visit from the partner's side then finds nothing to change
                            ' and does not swap back.
                            Select Case ThisTipRec(IDan).Role
                                Case ROLE_BOY
                                    If DancerInfoRec(IDan).PreferredRole = ROLE_GIRL Then
                                        LB2 = True
                                    ElseIf DancerInfoRec(IP).PreferredRole = ROLE_BOY Then
                                        LB2 = True
                                    End If
                                Case ROLE_GIRL
                                    If DancerInfoRec(IDan).PreferredRole = ROLE_BOY Then
                                        LB2 = True
                                    ElseIf DancerInfoRec(IP).PreferredRole = ROLE_GIRL Then
                                        LB2 = True
                                    End If
                            End Select
                            If LB2 = True Then
                                L1 = ThisTipRec(IDan).Role
                                ThisTipRec(IDan).Role = ThisTipRec(IP).Role
                                ThisTipRec(IP).Role = L1
                            End If
                        End If
                    End If
                End If
            Next IDan

            ' Honours one-sided desired partners: a BOY whose desired partner is an in-tip GIRL
            ' other than his current partner takes her, and their two former partners are paired
            ' with each other. Example: B with g0 and G with b0 become B with G and b0 with g0.
            If TipType <> GenNextTipWrapperX.TIPTYPE.A_MIX Then
                For IDan = 1 To NumberOfDancers
                    If ThisTipRec(IDan).InTipFlag = True AndAlso ThisTipRec(IDan).Role = ROLE_BOY Then
                        IP = DesiredIPartnerFromIDancer(IDan)
                        If IP > 0 Then
                            If ThisTipRec(IP).InTipFlag = True AndAlso ThisTipRec(IP).Role = ROLE_GIRL Then
                                If IP <> ThisTipRec(IDan).PartnerIndex Then
                                    Dim BoyIndex As Integer = IDan
                                    ' Both former partners are read before any link is rewritten.
                                    ' After the first assignment,
                                    ' ThisTipRec(BoyIndex).PartnerIndex no longer gives the old
                                    ' partner.
                                    Dim BoyIndexNewPartner As Integer = ThisTipRec(BoyIndex).PartnerIndex
                                    Dim GirlIndex As Integer = IP
                                    Dim GirlIndexNewPartner As Integer = ThisTipRec(GirlIndex).PartnerIndex
                                    ThisTipRec(BoyIndex).PartnerIndex = GirlIndex
                                    ThisTipRec(GirlIndexNewPartner).PartnerIndex = BoyIndexNewPartner
                                    ThisTipRec(BoyIndexNewPartner).PartnerIndex = GirlIndexNewPartner
                                    ThisTipRec(GirlIndex).PartnerIndex = BoyIndex
                                End If
                            End If
                        End If
                    End If
                Next IDan
            End If
            ' Checks #6 and #7 confirm the links are still complete and two-way after the
            ' desired-partner swaps.
            If TipType <> GenNextTipWrapperX.TIPTYPE.A_MIX Then
                For IDan = 1 To NumberOfDancers
                    If ThisTipRec(IDan).InTipFlag = True Then
                        IP = ThisTipRec(IDan).PartnerIndex
                        If IP <= 0 Then
                            Msg = "PairIntoCouples Sanity Check #6" & vbCrLf & "Bad partner for IDancer = " & IDan & vbCrLf & "ID = " & DancerInfoRec(IDan).DancerId & vbCrLf & "Name = " & DancerInfoRec(IDan).LongName & vbCrLf & "IPartner = " & IP & vbCrLf
                            For IB = 1 To NumberOfDancers
                                Msg = Msg & IB.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(IB).Role).PadLeft(4) & Space(4) & ThisTipRec(IB).PartnerIndex.ToString.PadLeft(3) & Space(4) & ThisTipRec(IB).InTipFlag.ToString.PadRight(5) & Space(4) & DancerInfoRec(IB).LongName & vbCrLf
                            Next IB
                            MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "PairIntoCouples Sanity Check #6", MyMsgBox2X.MMB2.NONE, 8, 16, 0, "", "", "")
                            Exit Sub
                        End If
                        If ThisTipRec(IP).PartnerIndex <> IDan Then
                            Msg = "PairIntoCouples Sanity Check #7" & vbCrLf & "IDancer " & IDan & " has partner " & IP & vbCrLf & "IPartner " & IP & " has partner " & ThisTipRec(IP).PartnerIndex & vbCrLf & vbCrLf
                            Msg &= "Index" & Space(2) & "Role" & Space(4) & "PtrInx" & Space(1) & "InNext" & Space(3) & "Name" & vbCrLf
                            For IB = 1 To NumberOfDancers
                                Msg = Msg & IB.ToString.PadLeft(3) & Space(4) & RoleStr(ThisTipRec(IB).Role).PadLeft(4) & Space(4) & ThisTipRec(IB).PartnerIndex.ToString.PadLeft(3) & Space(4) & ThisTipRec(IB).InTipFlag.ToString.PadRight(5) & Space(4) & DancerInfoRec(IB).LongName & vbCrLf
                            Next IB
                            MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "PairIntoCouples Sanity Check #7", MyMsgBox2X.MMB2.NONE, 8, 16, 0, "", "", "")
                            Exit Sub
                        End If
                    End If

                Next IDan
            End If

            ' Reached only when no check failed and no exception was thrown.
            AbortFlag = False
            Exit Sub
        Catch ex As Exception
            ' An exception ends the method with AbortFlag still True after ExceptionMessage
            ' reports it.
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
