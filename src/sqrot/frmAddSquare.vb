Namespace sqrot
''' <summary>
''' Set Tip (index into the tip arrays) and TipOffset before showing. Lists the dancers who are in
''' no square of that tip; OK is enabled once exactly eight are checked. After closing, ReturnValue
''' is Ok and DancerArray(1 to 8) holds their indexes into DancerInfoRec and NameTipRec, or
''' ReturnValue is Cancel.
''' </summary>
Partial Friend Class frmAddSquare

    Public Tip As Integer
    Public TipOffset As Integer

    Public ReturnValue As MsgBoxResult
    Public DancerArray(8) As Integer

    ''' <summary>
    ''' DancerIndex(n) is the dancer index of list item n.
    ''' </summary>
    Dim DancerIndex As New List(Of Integer)

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Cancel is the default, so any way of closing other than OK reports Cancel.
            ReturnValue = MsgBoxResult.Cancel
            FormSetIcon(Me, 33)
            Me.Text = "Tip # " & (TipOffset + Tip) & " - Add A Square"

            ' A square number above 0 means the dancer dances in this tip; the others hold the
            ' status they had when the tip was made.
            For N As Integer = 1 To NumberOfDancers
                If NameTipRec(N, Tip).SetNumber <= 0 Then
                    lstDancers.Items.Add(CleanName(DancerInfoRec(N).LongName) & "  (" & StatusStr(NameTipRec(N, Tip).SetNumber) & ")")
                    DancerIndex.Add(N)
                End If
            Next N
            UpdateButtons(0)

            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub UpdateButtons(ByVal NChecked As Integer)
        lblCount.Text = "Check the eight dancers of the new square: " & NChecked & " checked"
        cmdOK.Enabled = (NChecked = 8)
    End Sub

    Private Sub lstDancers_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstDancers.ItemCheck
        ' ItemCheck comes before the item changes, so the new state is counted here.
        UpdateButtons(lstDancers.CheckedIndices.Count + If(e.NewValue = CheckState.Checked, 1, -1))
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            If lstDancers.CheckedIndices.Count <> 8 Then Exit Sub
            For I As Integer = 1 To 8
                DancerArray(I) = DancerIndex(lstDancers.CheckedIndices(I - 1))
            Next I
            ReturnValue = MsgBoxResult.Ok
            Me.Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
End Namespace
