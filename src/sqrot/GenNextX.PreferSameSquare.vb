' Pulls each scheduled dancer's preferred-square list for the next tip, reduces it to distinct
' pairs of scheduled dancers, and then reshuffles set numbers so each pair tends to end up in the
' same square. PreferSameSquare first fills the shared PreferSameSquareDancerA/B arrays and
' NPreferSameSquare, then runs up to four swap passes over ThisTipRec(...).SetNumber(NextTip).
' Each swap moves the second dancer of a pair and their partner into the first dancer's set, and
' sends a randomly picked dancer from that set, with their partner, the other way. ThisTipRec
' entries must already hold InTipFlag, PartnerIndex and set numbers for NextTip before the call.
Option Strict Off
Option Explicit On
Imports System.Math

Namespace sqrot
Partial Module GenNextX

    Public Const GID_EH As Integer = 36

    Private Structure ThisTipRecord
        Dim InTipFlag As Boolean 'true if person in this tip
        Dim Role As Integer 'duo, trio, standard
        Dim PartnerIndex As Integer 'dancer who is partnerd with this guy
        Dim Category As Integer ' tenso = 0, standard = 2
        Dim SetNumber() As Integer 'number assigned for this tip; for set
        Dim IPartner() As Integer
        ''' <summary>
        ''' SetNumber and IPartner get indices 0 to 500, so this must run before either is indexed,
        ''' and tip numbers above 500 are out of range.
        ''' </summary>
        Public Sub Initialize()
            ReDim SetNumber(500)
            ReDim IPartner(500)
        End Sub
    End Structure

    Private Structure BoyGirlValueStruct
        Dim BoyIndex As Integer
        Dim GirlIndex As Integer
        Dim Value As Double
    End Structure

    Private Sub PreferSameSquare()

        Try

            ' The pair list is rebuilt from empty on every call: the arrays are resized to the
            ' current capacity and the count is reset.
            ReDim PreferSameSquareDancerA(MaxNPreferSameSquare)
            ReDim PreferSameSquareDancerB(MaxNPreferSameSquare)
            NPreferSameSquare = 0
            Dim D1, D2 As Integer

            For Dn As Integer = 1 To NumberOfDancers

                If ThisTipRec(Dn).InTipFlag Then
                    ' Only dancers who already have a set for NextTip take part; a set number of
                    ' zero or less is treated as not placed.
                    If ThisTipRec(Dn).SetNumber(NextTip) > 0 Then
                        Dim DancerId As String = DatabaseRout2X.DbsGetCellValueString(RotationDatabase, "DancerTable",
                                                                                   "DancerId", DancerInfoRec(Dn).DancerId,
                                                                                   "PreferredSquareWithList")

                        If DancerId.Length > 0 Then
                            Dim P() As Integer = GetListIntArray(DancerId)

                            ' Scanning starts at index 1, so element 0 of the returned array is
                            ' never used as a dancer id.
                            For DId As Integer = 1 To P.Length - 1
                                D1 = Dn
                                D2 = DancerIdToDancerIndex(P(DId))
                                ' Self references, ids that map outside 1 to NumberOfDancers, and
                                ' listed dancers not placed in this tip are all skipped.
                                If D1 = D2 Then Continue For
                                If D2 < 1 Or D2 > NumberOfDancers Then Continue For
                                If Not ThisTipRec(D2).InTipFlag Then Continue For
                                If ThisTipRec(D2).SetNumber(NextTip) <= 0 Then Continue For

                                ' Storing the lower index in A makes a pair the same whichever
                                ' dancer listed the other, so the search below treats mutual
                                ' preferences as duplicates; for example, 7 listing 3 and 3
                                ' listing 7 both give (3, 7).
                                If D1 > D2 Then
                                    Dim T As Integer
                                    T = D1
                                    D1 = D2
                                    D2 = T
                                End If

                                Dim FoundFlag As Boolean = False
                                For DD As Integer = 1 To NPreferSameSquare
                                    If PreferSameSquareDancerA(DD) = D1 Then
                                        If PreferSameSquareDancerB(DD) = D2 Then
                                            FoundFlag = True
                                            Exit For
                                        End If
                                    End If
                                Next

                                If Not FoundFlag Then
                                    NPreferSameSquare = NPreferSameSquare + 1
                                    ' Capacity grows five slots at a time, and Preserve keeps the
                                    ' pairs already stored.
                                    If NPreferSameSquare > MaxNPreferSameSquare Then
                                        MaxNPreferSameSquare = MaxNPreferSameSquare + 5
                                        ReDim Preserve PreferSameSquareDancerA(MaxNPreferSameSquare)
                                        ReDim Preserve PreferSameSquareDancerB(MaxNPreferSameSquare)
                                    End If
                                    PreferSameSquareDancerA(NPreferSameSquare) = D1
                                    PreferSameSquareDancerB(NPreferSameSquare) = D2
                                End If
                            Next DId
                        End If
                    End If
                End If
            Next Dn

            If GenDebugFlag(35) Then
                If NPreferSameSquare > 0 Then
                    For N As Integer = 1 To NPreferSameSquare
                        D1 = PreferSameSquareDancerA(N)
                        D2 = PreferSameSquareDancerB(N)
                        Dim TStr As String = "Prefer same square" & vbNewLine & vbNewLine &
                                             D1 & "   " & DancerInfoRec(D1).LongName & vbNewLine &
                                             D2 & "   " & DancerInfoRec(D2).LongName
                        GenDebug(35, TStr)
                    Next
                End If
            End If

            If NPreferSameSquare <= 0 Then Exit Sub

            Dim Count As Integer = 0
            Dim CompleteFlag As Boolean = True

            ' A pass repeats only while the previous pass met a pair in different sets, capped at
            ' four passes, because a swap made for one pair can pull a dancer away from a pair
            ' handled earlier.
            Do While CompleteFlag And Count < 4
                CompleteFlag = False
                Count = Count + 1

                For N As Integer = 1 To NPreferSameSquare
                    D1 = PreferSameSquareDancerA(N)
                    D2 = PreferSameSquareDancerB(N)
                    Dim SetNumber1 As Integer = ThisTipRec(D1).SetNumber(NextTip)
                    Dim SetNumber2 As Integer = ThisTipRec(D2).SetNumber(NextTip)
                    If SetNumber1 <> SetNumber2 Then
                        CompleteFlag = True
                        Dim DP1 As Integer = ThisTipRec(D1).PartnerIndex
                        Dim DP2 As Integer = ThisTipRec(D2).PartnerIndex
                        ' Random.Next excludes its upper bound, so Rnd is 1 to 5 and picks the
                        ' Rnd-th dancer in D1's set other than D1 and D1's partner, counting in
                        ' index order. With Rnd = 3 and candidates 4, 7, 9 and 12, the count
                        ' reaches zero at 9, so DanC = 9.
                        Dim Rnd As Integer = RandomClass.Next(1, 6)
                        Dim DanC As Integer = -1

                        For DanI As Integer = 1 To NumberOfDancers
                            If ThisTipRec(DanI).SetNumber(NextTip) = SetNumber1 Then
                                If DanI <> D1 And DanI <> DP1 Then
                                    Rnd = Rnd - 1
                                    If Rnd = 0 Then DanC = DanI
                                End If
                            End If
                        Next DanI

                        ' If the set has fewer candidates than Rnd, nobody is chosen and no move
                        ' is made for this pair in this pass, though CompleteFlag stays set so
                        ' another pass runs.
                        If DanC = -1 Then
                            MsgBox("DanC = -1")
                        Else

                            Dim DCP As Integer = ThisTipRec(DanC).PartnerIndex

                            ' D2 and D2's partner join D1's set, while DanC and DanC's partner
                            ' take D2's old set.
                            ThisTipRec(D2).SetNumber(NextTip) = SetNumber1
                            ThisTipRec(DP2).SetNumber(NextTip) = SetNumber1
                            ThisTipRec(DanC).SetNumber(NextTip) = SetNumber2
                            ThisTipRec(DCP).SetNumber(NextTip) = SetNumber2

                            If GenDebugFlag(36) Then
                                Dim TS As String = "Moved from " & SetNumber2 & " to " & SetNumber1 &
                                vbNewLine & DancerInfoRec(D2).LongName &
                                vbNewLine & DancerInfoRec(DP2).LongName &
                                vbNewLine & vbNewLine &
                                "Moved from " & SetNumber1 & " to " & SetNumber2 &
                                vbNewLine & DancerInfoRec(DanC).LongName &
                                vbNewLine & DancerInfoRec(DCP).LongName
                                GenDebug(36, TS)
                            End If
                        End If

                    End If
                Next N

            Loop

            If GenDebugFlag(37) Then
                Dim TS As String = "AFTER Prefer same square" & vbNewLine & vbNewLine & "Idx  Set  Role  Ptr  Name" & vbNewLine
                ' Sets are listed from 1 to NumberOfDancers \ 4 using integer division; with 18
                ' dancers that covers sets 1 to 4.
                For SetNum As Integer = 1 To NumberOfDancers \ 4
                    TS = TS & vbNewLine
                    For Dn As Integer = 1 To NumberOfDancers
                        If ThisTipRec(Dn).SetNumber(NextTip) = SetNum Then
                            Dim TStrSetNum As String = ThisTipRec(Dn).SetNumber(NextTip).ToString.PadLeft(3)
                            TS = TS & Dn.ToString.PadLeft(3) & "  " & TStrSetNum.PadRight(3) & "  " & RoleStr(ThisTipRec(Dn).Role).PadRight(4) &
                            "  " & ThisTipRec(Dn).PartnerIndex.ToString.PadLeft(3) & "  " &
                                DancerInfoRec(Dn).LongName & vbNewLine
                        End If
                    Next Dn
                Next SetNum
                GenDebug(37, TS)
            End If

        Catch ex As Exception
            ' Any exception ends the method and is passed to ExceptionMessage, and moves already
            ' made before it stay in place.
            ExceptionMessage(ex, "")
        End Try

    End Sub

End Module
End Namespace
