' Makes up a shortfall of leaders or followers for the next tip by drawing random dancers not yet
' in it, then checks the result. A negative removal count is read as the number of dancers of that
' role still needed. Each chosen dancer gets InTipFlag set, the matching ready count goes up by
' one, and the removal count rises toward zero. Because the counts are ByRef, the caller sees the
' updated totals.
Option Explicit On
Option Strict On
Imports VB = Microsoft.VisualBasic
Imports System

Namespace sqrot
Partial Module GenNextX

    ''' <summary>
    ''' Only negative removal counts lead to added dancers. Zero or positive counts skip straight to
    ''' the two sanity checks.
    ''' </summary>
    Private Sub FixMismatchedSingles(ByRef NumReadyBoy As Integer, _
                                     ByRef NumReadyGirl As Integer, _
                                     ByRef NumToRemoveBoys As Integer, _
                                     ByRef NumToRemoveGirls As Integer)
        Dim NumChoices As Integer
        Dim Index As Integer

        Dim X As Integer
        Dim Msg As String

        Dim Divisor As Integer

        ' Sized to NumberOfDancers, which holds every dancer index. Slot 0 is never used, and
        ' candidates fill slots 1 through NumChoices.
        Dim Choices(SQROTX.NumberOfDancers) As Integer


        Try

            If NumToRemoveBoys < 0 Or NumToRemoveGirls < 0 Then
                If GenDebugFlag(23) Then
                    ' When debug flag 23 is on, dumps the counts and each dancer's in-tip state
                    ' and role before any change is made.
                    Msg = "ADD DANCERS TO MISMATCHED SINGLES" & vbCrLf & vbCrLf & "NumReadyBoy = " & NumReadyBoy & vbCrLf & "NumReadyGirl = " & NumReadyGirl _
                    & vbCrLf & vbCrLf & "NumToRemoveBoys = " & NumToRemoveBoys & vbCrLf & "NumToRemoveGirls = " & NumToRemoveGirls _
                    & vbCrLf & vbCrLf
                    For Index = 1 To NumberOfDancers
                        Msg = Msg & Index.ToString.PadLeft(3) & Space(4) & "InNext=" & YESnoBoolean(ThisTipRec(Index).InTipFlag).PadRight(3) _
                        & Space(4) & RoleStr(ThisTipRec(Index).Role) _
                        & Space(4) & DancerInfoRec(Index).LongName & vbCrLf
                    Next Index
                    GenDebug(23, Msg)
                End If

                If NumToRemoveBoys < 0 Then

                    NumChoices = 0
                    ' Gathers the indices of dancers with role 1 who are not yet in the tip.
                    For Index = 1 To NumberOfDancers
                        With DancerInfoRec(Index)
                            If ThisTipRec(Index).InTipFlag = False Then
                                Select Case ThisTipRec(Index).Role
                                    Case 1  '1 = leader
                                        NumChoices = NumChoices + 1
                                        Choices(NumChoices) = Index
                                End Select
                            End If
                        End With
                    Next Index

                    ' The shortfall is checked against the number of candidates before drawing.
                    ' Without this check, the draw loop below could never reach zero and would
                    ' spin forever.
                    If (-NumToRemoveBoys) > NumChoices Then
                        Msg = "Unable to find enough BOYS" & vbCrLf & vbCrLf
                        For Index = 1 To NumberOfDancers
                            If ThisTipRec(Index).InTipFlag = False Then
                                Msg = Msg & Index.ToString.PadLeft(3) & Space(4) & ThisTipRec(Index).Role & Space(4) & DancerInfoRec(Index).LongName & vbCrLf
                            End If
                        Next Index
                        MyMsgBox2NoReturn(Msg)
                    Else
                        Do While NumToRemoveBoys < 0
                            ' Next's upper bound is exclusive, so X falls in 1 to NumChoices.
                            X = RandomClass.Next(1, NumChoices + 1)
                            If Choices(X) > 0 Then
                                Index = Choices(X)
                                ThisTipRec(Index).InTipFlag = True
                                ' Negating the slot marks that dancer as already taken, so a later
                                ' draw landing on it is simply retried. For example, with
                                ' NumToRemoveBoys = -2 and five candidates, draws repeat until two
                                ' distinct slots have been hit, leaving NumReadyBoy two higher and
                                ' NumToRemoveBoys at 0.
                                Choices(X) = -Choices(X)
                                NumReadyBoy = NumReadyBoy + 1
                                NumToRemoveBoys = NumToRemoveBoys + 1
                            End If
                        Loop
                    End If
                End If

                If NumToRemoveGirls < 0 Then

                    NumChoices = 0
                    ' Same gathering as above, but for dancers with role 2.
                    For Index = 1 To NumberOfDancers
                        With DancerInfoRec(Index)
                            If ThisTipRec(Index).InTipFlag = False Then
                                Select Case ThisTipRec(Index).Role
                                    Case 2  '2 = follower
                                        NumChoices = NumChoices + 1
                                        Choices(NumChoices) = Index
                                End Select
                            End If
                        End With
                    Next Index

                    If (-NumToRemoveGirls) > NumChoices Then
                        Msg = "Unable to find enough GIRLS" & vbCrLf & vbCrLf
                        For Index = 1 To NumberOfDancers
                            If ThisTipRec(Index).InTipFlag = False Then
                                Msg = Msg & Index.ToString.PadLeft(3) & Space(4) & ThisTipRec(Index).Role & Space(4) & DancerInfoRec(Index).LongName & vbCrLf
                            End If
                        Next Index
                        MyMsgBox2NoReturn(Msg)
                    Else

                        ' Same draw-and-negate loop as for leaders, this time raising
                        ' NumReadyGirl.
                        Do While NumToRemoveGirls < 0
                            X = RandomClass.Next(1, NumChoices + 1)
                            If Choices(X) > 0 Then
                                Index = Choices(X)
                                ThisTipRec(Index).InTipFlag = True
                                Choices(X) = -Choices(X)
                                NumReadyGirl = NumReadyGirl + 1
                                NumToRemoveGirls = NumToRemoveGirls + 1
                            End If
                        Loop
                    End If
                End If

            End If

            ' This and the next check only show a message; the counts are left unchanged.
            If NumReadyBoy <> NumReadyGirl Then
                Msg = "NumReadyBoy = " & NumReadyBoy & vbCrLf & "NumReadyGirl = " & NumReadyGirl
                MyMsgBox2NoReturn(Msg, , "FixMismatchedSingles, Sanity Check #1", , 8)
            End If
            Divisor = 4
            ' Integer division truncates, so any count that is not a multiple of four fails. For
            ' example, 10 \ 4 = 2, and 2 * 4 = 8, which is not 10.
            If (NumReadyBoy \ Divisor) * Divisor <> NumReadyBoy Then
                Msg = "NumReadyBoy = " & NumReadyBoy & vbCrLf & "Must be a multiple of " & Divisor
                MyMsgBox2NoReturn(Msg, , "FixMismatchedSingles, Sanity Check #2", , 8)
            End If
        Catch ex As Exception
            ' Any exception is reported, and the method then returns with whatever counts it had
            ' reached.
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
