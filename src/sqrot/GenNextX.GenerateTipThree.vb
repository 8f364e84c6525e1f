' Prepares the next tip's set layout and builds a text report on it. GenerateTipThree first lines
' up partner categories and folds student or angel categories back to normal when those groups are
' absent. It then calls GenerateTipShuffleAndOptimize when there is more than one set, and can
' dump a per-set debug table. AddTwoData writes a fixed-width dancer table into a caller's message
' string, using GetMustDanceAndPartnerStr for two of its columns. All of them read and write the
' module-level arrays ThisTipRec and DancerInfoRec, indexed from 1 to NumberOfDancers.
Option Strict On
Option Explicit On

Namespace sqrot
Partial Module GenNextX


    ''' <summary>
    ''' Appends the given counts, then rows for in-tip role 1 dancers, then in-tip role 2 dancers,
    ''' then every dancer not in the tip, then the two in-tip totals counted by the first two loops.
    ''' StatVal is read by dancer index, so its upper bound must reach NumberOfDancers.
    ''' </summary>
    Private Sub AddTwoData(ByRef MsgStr As String, NCanRemoveList As Integer, NumToRemoveBoys As Integer, NumToRemoveGirls As Integer, ByRef StatVal() As Single)
        Dim IDancer As Integer, MustDanceStr As String, PartnerStr As String, NumInBoys As Integer, NumInGirls As Integer
        Try
            ' Setting these first gives the ByRef arguments a defined value in case the helper
            ' throws before it assigns them.
            MustDanceStr = String.Empty
            PartnerStr = String.Empty
            MsgStr += vbCrLf & vbCrLf & "NCanRemoveList = " & NCanRemoveList & vbCrLf & "NumToRemoveBoys = " & NumToRemoveBoys & vbCrLf & "NumToRemoveGirls = " & NumToRemoveGirls & vbCrLf & vbCrLf
            MsgStr += "Ind  InNext  MustDnc   Role    Ok/sngl   StatVal     Name" & vbCrLf
            NumInBoys = 0
            NumInGirls = 0

            For IDancer = 1 To NumberOfDancers
                If ThisTipRec(IDancer).InTipFlag AndAlso ThisTipRec(IDancer).Role = 1 Then
                    GetMustDanceAndPartnerStr(IDancer, MustDanceStr, PartnerStr)
                    NumInBoys += 1
                    ' Each row is the index padded to 3, the in-tip flag, must-dance, role,
                    ' ok-with-single, StatVal and then name plus partner text; StatVal 3.5 prints
                    ' as "3.50" padded left to nine characters.
                    MsgStr += IDancer.ToString.PadLeft(3) & Space(4) & YESnoBoolean(ThisTipRec(IDancer).InTipFlag).PadRight(3) &
                     Space(4) & MustDanceStr & "  " & Space(4) & RoleStr(ThisTipRec(IDancer).Role).PadRight(4) &
                         Space(4) & BooleanToStrYesOrEmpty(DancerInfoRec(IDancer).OkWithSingleFlag).PadRight(5) & Space(4) & Format(StatVal(IDancer), "#####0.00").PadLeft(9) &
                            Space(4) & DancerInfoRec(IDancer).LongName & PartnerStr & vbCrLf
                End If
            Next IDancer

            For IDancer = 1 To NumberOfDancers
                If ThisTipRec(IDancer).InTipFlag AndAlso ThisTipRec(IDancer).Role = 2 Then
                    GetMustDanceAndPartnerStr(IDancer, MustDanceStr, PartnerStr)
                    NumInGirls += 1
                    MsgStr += IDancer.ToString.PadLeft(3) & Space(4) & YESnoBoolean(ThisTipRec(IDancer).InTipFlag).PadRight(3) &
                     Space(4) & MustDanceStr & "  " & Space(4) & RoleStr(ThisTipRec(IDancer).Role).PadRight(4) &
                         Space(4) & BooleanToStrYesOrEmpty(DancerInfoRec(IDancer).OkWithSingleFlag).PadRight(5) & Space(4) & Format(StatVal(IDancer), "#####0.00").PadLeft(9) &
                            Space(4) & DancerInfoRec(IDancer).LongName & PartnerStr & vbCrLf
                End If
            Next IDancer

            For IDancer = 1 To NumberOfDancers
                ' Dancers outside the tip are listed whatever their role and are not added to
                ' either count.
                If Not ThisTipRec(IDancer).InTipFlag Then
                    GetMustDanceAndPartnerStr(IDancer, MustDanceStr, PartnerStr)
                    MsgStr += IDancer.ToString.PadLeft(3) & Space(4) & YESnoBoolean(ThisTipRec(IDancer).InTipFlag).PadRight(3) &
                         Space(4) & MustDanceStr & "  " & Space(4) & RoleStr(ThisTipRec(IDancer).Role).PadRight(4) &
                          Space(4) & BooleanToStrYesOrEmpty(DancerInfoRec(IDancer).OkWithSingleFlag).PadRight(5) & Space(4) & Format(StatVal(IDancer), "#####0.00").PadLeft(9) &
                           Space(4) & DancerInfoRec(IDancer).LongName & PartnerStr & vbCrLf
                End If
            Next
            MsgStr += vbCrLf & "NumInBoys = " & NumInBoys & vbCrLf & "NumInGirls = " & NumInGirls & vbCrLf & vbCrLf
        Catch ex As Exception
            ' On failure the report keeps the rows already appended and the exception is reported.
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' A Status of -4 marks the dancer as must-dance. A positive DesiredPartnerId is mapped to an
    ''' index, and any index of zero or less counts as not found, so ID 17 with no match gives "
    ''' (PartnerId 17 not found)".
    ''' </summary>
    Private Sub GetMustDanceAndPartnerStr(IDancer As Integer, ByRef MustDanceStr As String, ByRef PartnerStr As String)
        Dim PartnerId As Integer, PartnerIndex As Integer
        Try
            If DancerInfoRec(IDancer).Status = -4 Then
                MustDanceStr = "Yes"
            Else
                ' Three spaces keep this column as wide as "Yes".
                MustDanceStr = "   "
            End If

            PartnerId = DancerInfoRec(IDancer).DesiredPartnerId
            If PartnerId > 0 Then
                PartnerIndex = DancerIdToDancerIndex(PartnerId)
                If PartnerIndex <= 0 Then
                    PartnerStr = "  (PartnerId " & PartnerId & " not found)"
                Else
                    PartnerStr = "  (ptr = " & DancerInfoRec(PartnerIndex).LongName & ")"
                End If
            Else
                PartnerStr = ""
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub GenerateTipThree(TipType As Integer, ByRef SuccessFlag As Boolean)
        Dim DebugStr As String, I As Integer, PartnerIndex As Integer, PartnerId As Integer, PartnerName As String
        Try
            ' The flag becomes True only when every step below finishes without an exception.
            SuccessFlag = False

            If GenDebugFlag(8) Then DebugTypeF(8, "Set Numbers before GenerateTipThree")

            For I = 1 To NumberOfDancers
                If ThisTipRec(I).InTipFlag Then
                    PartnerIndex = ThisTipRec(I).PartnerIndex
                    ' When two partners differ in category, a normal partner takes the other's
                    ' category. Two different non-normal categories are left alone. For example, a
                    ' student paired with a normal dancer makes both students, and the loop's
                    ' visit to the partner then finds the categories equal.
                    If PartnerIndex > 0 AndAlso ThisTipRec(I).Category <> ThisTipRec(PartnerIndex).Category Then
                        If ThisTipRec(I).Category = CATEGORY_NORMAL Then
                            ThisTipRec(I).Category = ThisTipRec(PartnerIndex).Category
                        End If

                        If ThisTipRec(PartnerIndex).Category = CATEGORY_NORMAL Then
                            ThisTipRec(PartnerIndex).Category = ThisTipRec(I).Category
                        End If
                    End If
                End If
            Next

            ' This runs after the partner sync, so a category copied to a partner is also reset
            ' here. It covers every dancer, not only those in the tip.
            If Not GotStudentsFlag Then
                For I = 1 To NumberOfDancers
                    If ThisTipRec(I).Category = CATEGORY_STUDENT Then ThisTipRec(I).Category = CATEGORY_NORMAL
                Next I
            End If

            If Not GotAngelsFlag Then
                For I = 1 To NumberOfDancers
                    If ThisTipRec(I).Category = CATEGORY_ANGEL Then ThisTipRec(I).Category = CATEGORY_NORMAL
                Next I
            End If

            ' With one set or none the shuffle and optimization pass is skipped entirely.
            If NSet > 1 Then GenerateTipShuffleAndOptimize(TipType, GotStudentsFlag, GotAngelsFlag)

            If GenDebugFlag(9) Then DebugTypeB(9, "AFTER GenerateTipShuffleAndOptimize - DancerSetValue")

            If GenDebugFlag(33) Then
                Dim SetNumber As Integer

                PartnerName = String.Empty
                DebugStr = "After GenerateTipShuffleAndOptimize" & vbCrLf & vbCrLf & "Idx    ID  Name             Set  Ptr   PID  Ptr Name" & vbCrLf

                For SetNumber = 1 To NSet
                    DebugStr += vbCrLf
                    For I = 1 To NumberOfDancers
                        ' Each set number triggers a scan of all dancers, so the table is grouped
                        ' by set in the next tip. A dancer with no partner shows PID -2 and "n/a".
                        If ThisTipRec(I).SetNumber(NextTip) = SetNumber Then
                            PartnerIndex = ThisTipRec(I).PartnerIndex
                            If PartnerIndex <= 0 Then
                                PartnerId = -2
                                PartnerName = "n/a"
                            Else
                                PartnerId = DancerInfoRec(PartnerIndex).DancerId
                                PartnerName = DancerInfoRec(PartnerIndex).LongName
                            End If
                            DebugStr += I.ToString.PadLeft(3) & "  " & DancerInfoRec(I).DancerId.ToString.PadLeft(4) & "  " & PadEllipsis(DancerInfoRec(I).LongName, 15) & "  " & ThisTipRec(I).SetNumber(NextTip).ToString.PadLeft(3) & "  " & PartnerIndex.ToString.PadLeft(3) & "  " & PartnerId.ToString.PadLeft(4) & "  " & PartnerName & vbCrLf
                        End If
                    Next I
                Next SetNumber

                GenDebug(33, DebugStr)
            End If
            SuccessFlag = True
        Catch ex As Exception
            ' SuccessFlag stays False here because it was cleared at the start.
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub GenerateTipShuffleAndOptimize(TipType As Integer, GotStudentsFlag As Boolean, GotAngelsFlag As Boolean)
        Dim Refresh As clsRefresh
        Try
            ' One refresh object serves the shuffle and both optimizers and is released once they
            ' finish.
            Refresh = New clsRefresh

            ShuffleRotationMatrix(Refresh)

            ' Students and angels are spread over NSet sets only when the caller reports that
            ' group exists.
            If GotStudentsFlag Then EvenlyDistribute(CATEGORY_STUDENT, NSet)
            If GotAngelsFlag Then EvenlyDistribute(CATEGORY_ANGEL, NSet)
            ' Tip type 6 skips the prefer-same-square pass, but the avoid-same-square pass always
            ' runs after it.
            If TipType <> 6 Then
                PreferSameSquare()
            End If
            AvoidSameSquare()

            If GenDebugFlag(10) Then DebugTypeA(10, "After prefer and avoid same square")
            ' Couple and set mixing are optimized only from the second tip onward, after the
            ' square preferences have been applied.
            If NextTip > 1 Then
                OptimizeCoupleMix(Refresh)
                OptimizeSetMix(Refresh)
            End If
            Refresh = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
