Namespace sqrot
''' <summary>
''' One dancer's statistics in the rotation in memory: the tips danced, sat out and absent, and for
''' every other dancer the tips in one square and as partners. Set PassedRotationRec and
''' DesiredDancerId (-1 for the first dancer) before showing; after closing, DesiredDancerId is the
''' dancer shown and ShowStatisticsGridFlag asks for the grid of all dancers.
''' </summary>
Partial Friend Class frmStatisticsByDancer

    Const REG_SAVE_LOCATION As String = "frmStatisticsByDancer"

    Public PassedRotationRec As DataStructuresX.RotationRecord
    Public DesiredDancerId As Integer = -1
    Public ShowStatisticsGridFlag As Boolean = False

    Dim SameSquare(,), Partner(,), Danced(), SatOut(), Absent() As Integer

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormSetIcon(Me, MIL.STATISTICS)
            FormPropertiesRestoreNew(Me, REG_SAVE_LOCATION)
            Me.Text = "Statistics By Dancer - " & PassedRotationRec.Description
            StatisticsCount(SameSquare, Partner, Danced, SatOut, Absent)

            For I As Integer = 1 To NumberOfDancers
                ComboBoxAddItem(comboDancer, CleanName(DancerInfoRec(I).LongName), DancerInfoRec(I).DancerId)
            Next I
            ' Selecting raises SelectedIndexChanged, which fills the grid.
            ComboBoxSetListIndexByItemData(comboDancer, DesiredDancerId)

            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        FormPropertiesSaveNew(Me, REG_SAVE_LOCATION)
    End Sub

    Private Sub comboDancer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboDancer.SelectedIndexChanged
        Try
            Dim I As Integer = DancerIdToDancerIndex(ComboBoxGetSelectedItemId(comboDancer))
            If I <= 0 Then Exit Sub
            DesiredDancerId = DancerInfoRec(I).DancerId
            lblSummary.Text = "Of " & NumberOfTips & " tips: danced " & Danced(I) & ", sat out " & SatOut(I) & ", absent " & Absent(I)

            GridWith.Rows.Clear()
            For J As Integer = 1 To NumberOfDancers
                If J <> I Then GridWith.Rows.Add(CleanName(DancerInfoRec(J).LongName), SameSquare(I, J), Partner(I, J))
            Next J
            GridWith.Sort(GridWith.Columns(1), System.ComponentModel.ListSortDirection.Descending)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrid.Click
        ShowStatisticsGridFlag = True
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
