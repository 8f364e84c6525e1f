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

            Flag = MyForm.ShowStatisticsGridFlag
            ' Read back after the dialog closes so the dancer chosen here stays selected on the
            ' next screen.
            DancerId = MyForm.DesiredDancerId

            MyForm = Nothing
            SQROTX.QrTempShow(True)
            If Flag Then
                ' Each switch between the two screens nests one more call, because StatisticsGrid
                ' can call back into this routine. The stack unwinds only when a screen closes
                ' without asking to switch.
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

            MyForm = Nothing
            SQROTX.QrTempShow(True)
            If Flag Then
                ' This is the mirror of the call in StatisticsByDancer. Each toggle adds one
                ' nesting level.
                StatisticsByDancer(DancerId, PassedRotationRec)
            End If
        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Sub
End Module
End Namespace
