' Shows two statistics dialogs, a per-dancer view and a grid view, and counts the figures behind
' them. Each dialog routine calls SQROTX.QrTempShow(False), opens its form modally with the
' rotation record and a dancer id, reads back a flag and the chosen dancer, disposes the form and
' calls QrTempShow(True). If the flag is set, it then calls the other routine, so the user can
' switch between views. Each switch nests one call deeper. StatisticsCount reads the shared
' NameTipRec and DancerInfoRec tables over NumberOfTips and NumberOfDancers.
Namespace sqrot
Module StatisticsRout
    '--------------------------------------------------------------------------------
    '   StatisticsByDancer
    '--------------------------------------------------------------------------------
    Sub StatisticsByDancer(ByVal PassedDancerId As Integer, _
                           ByRef PassedRotationRec As DataStructuresX.RotationRecord)
        Dim Flag As Boolean
        Dim DancerId As Integer
        Try
            SQROTX.QrTempShow(False)
            Flag = False
            DancerId = PassedDancerId
            Dim MyForm As New frmStatisticsByDancer

            MyForm.PassedRotationRec = PassedRotationRec
            MyForm.DesiredDancerId = DancerId

            MyForm.ShowDialog()

            ' The flag and the dancer id are read after ShowDialog returns and before Dispose. The
            ' user may have changed the dancer id in the form.
            Flag = MyForm.ShowStatisticsGridFlag
            DancerId = MyForm.DesiredDancerId

            MyForm.Dispose()
            MyForm = Nothing
            SQROTX.QrTempShow(True)
            ' The grid view opens only after this form is disposed, so one dialog is shown at a
            ' time. Control returns here when that view closes.
            If Flag Then
                StatisticsGrid(DancerId, PassedRotationRec)
            End If
        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Sub
    '--------------------------------------------------------------------------------
    '   StatisticsGrid
    '--------------------------------------------------------------------------------
    Sub StatisticsGrid(ByVal PassedDancerId As Integer, _
                       ByRef PassedRotationRec As DataStructuresX.RotationRecord)
        Dim Flag As Boolean
        Dim DancerId As Integer
        Try
            SQROTX.QrTempShow(False)
            Flag = False
            DancerId = PassedDancerId
            Dim MyForm As New frmStatisticsGrid

            MyForm.PassedRotationRec = PassedRotationRec
            MyForm.DesiredDancerId = DancerId

            MyForm.ShowDialog()

            Flag = MyForm.ShowByDancerFlag
            DancerId = MyForm.DesiredDancerId

            MyForm.Dispose()
            MyForm = Nothing
            SQROTX.QrTempShow(True)
            ' Mirrors StatisticsByDancer. The two routines call each other, so the call stack
            ' grows with each switch.
            If Flag Then
                StatisticsByDancer(DancerId, PassedRotationRec)
            End If
        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Counts over tips 1 to NumberOfTips of the rotation in memory (NameTipRec, DancerInfoRec), by
    ''' dancer index 1 to NumberOfDancers: SameSquare(I, J) tips I and J danced in one square,
    ''' Partner(I, J) tips they were partners there, Danced(I) tips in a square, Absent(I) tips absent
    ''' (-2, -7) and SatOut(I) the other tips out of the squares.
    ''' </summary>
    Sub StatisticsCount(ByRef SameSquare(,) As Integer, ByRef Partner(,) As Integer, ByRef Danced() As Integer, _
                        ByRef SatOut() As Integer, ByRef Absent() As Integer)
        ' ReDim to NumberOfDancers gives indices 0 to N with index 0 unused. It also resets every
        ' count to zero, so results from an earlier call are discarded.
        ReDim SameSquare(NumberOfDancers, NumberOfDancers)
        ReDim Partner(NumberOfDancers, NumberOfDancers)
        ReDim Danced(NumberOfDancers)
        ReDim SatOut(NumberOfDancers)
        ReDim Absent(NumberOfDancers)
        Try
            For T As Integer = 1 To NumberOfTips
                For I As Integer = 1 To NumberOfDancers
                    Dim SquareI As Integer = NameTipRec(I, T).SetNumber
                    Select Case SquareI
                        Case Is > 0
                            Danced(I) += 1
                            ' J starts at I + 1, so each pair is checked once per tip, and both
                            ' cells are updated to keep the matrix symmetric. The diagonal stays
                            ' zero. For example, dancers 2 and 5 both in set 3 at tip 1 make
                            ' SameSquare(2, 5) and SameSquare(5, 2) equal 1.
                            For J As Integer = I + 1 To NumberOfDancers
                                If NameTipRec(J, T).SetNumber = SquareI Then
                                    SameSquare(I, J) += 1
                                    SameSquare(J, I) += 1
                                    ' Only I's PartnerId is compared with J's DancerId, which
                                    ' assumes the NameTipRec row index matches the DancerInfoRec
                                    ' index.
                                    If NameTipRec(I, T).PartnerId = DancerInfoRec(J).DancerId Then
                                        Partner(I, J) += 1
                                        Partner(J, I) += 1
                                    End If
                                End If
                            Next J
                        Case -2, -7
                            Absent(I) += 1
                        ' Covers zero and any negative value other than -2 and -7.
                        Case Else
                            SatOut(I) += 1
                    End Select
                Next I
            Next T
        Catch Ex As Exception
            ' An exception stops counting partway through, leaving the arrays partly filled.
            ExceptionMessage(Ex, "")
        End Try
    End Sub
End Module
End Namespace
