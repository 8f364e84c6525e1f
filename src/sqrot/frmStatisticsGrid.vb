Namespace sqrot
''' <summary>
''' Who danced with whom in the rotation in memory: one row per dancer with the tips danced, sat
''' out and absent, then one column per dancer counting the tips the two shared a square. Set
''' PassedRotationRec and DesiredDancerId (-1 for none) before showing; after closing,
''' DesiredDancerId is the dancer of the current row and ShowByDancerFlag asks for the by-dancer
''' screen.
''' </summary>
Partial Friend Class frmStatisticsGrid

    Const REG_SAVE_LOCATION As String = "frmStatisticsGrid"

    Public PassedRotationRec As DataStructuresX.RotationRecord
    Public DesiredDancerId As Integer = -1
    Public ShowByDancerFlag As Boolean = False

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SameSquare(,), Partner(,), Danced(), SatOut(), Absent() As Integer
        Try
            FormSetIcon(Me, MIL.STATISTICS)
            FormPropertiesRestoreNew(Me, REG_SAVE_LOCATION)
            Me.Text = "Statistics - " & PassedRotationRec.Description
            lblHelp.Text = NumberOfTips & " tips. A dancer's column counts the tips danced in one square with the row's dancer."
            StatisticsCount(SameSquare, Partner, Danced, SatOut, Absent)

            With GridStatistics
                .Columns.Add("Dancer", "Dancer")
                .Columns.Add("Danced", "Danced")
                .Columns.Add("SatOut", "Sat out")
                .Columns.Add("Absent", "Absent")
                For J As Integer = 1 To NumberOfDancers
                    .Columns.Add("D" & J, CleanName(DancerInfoRec(J).ShortName))
                Next J
                .Columns(0).Frozen = True
                For I As Integer = 1 To NumberOfDancers
                    ' The row's own column stays empty.
                    Dim Values(NumberOfDancers + 3) As Object
                    Values(0) = CleanName(DancerInfoRec(I).LongName)
                    Values(1) = Danced(I)
                    Values(2) = SatOut(I)
                    Values(3) = Absent(I)
                    For J As Integer = 1 To NumberOfDancers
                        If J <> I Then Values(J + 3) = SameSquare(I, J)
                    Next J
                    .Rows(.Rows.Add(Values)).Tag = DancerInfoRec(I).DancerId
                    If DancerInfoRec(I).DancerId = DesiredDancerId Then .CurrentCell = .Rows(I - 1).Cells(0)
                Next I
                .AutoResizeColumns()
            End With

            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If GridStatistics.CurrentRow IsNot Nothing Then DesiredDancerId = CInt(GridStatistics.CurrentRow.Tag)
        FormPropertiesSaveNew(Me, REG_SAVE_LOCATION)
    End Sub

    Private Sub cmdByDancer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdByDancer.Click, GridStatistics.CellDoubleClick
        ShowByDancerFlag = True
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
