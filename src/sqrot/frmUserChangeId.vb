Namespace sqrot
''' <summary>
''' Picks the current user among the users of the user list (USERROUTX.UserInfoRec). OK makes the
''' chosen one CurrentUserId through UserSetCurrentUserId, which asks for the password where a user
''' needs one; the form stays open when that is refused.
''' </summary>
Friend Class frmUserChangeId

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "SQROT - Change User"
            FormSetIcon(Me, 35)
            ' UserFillComboBox option 2 sorts by name, &H10 selects the current user.
            UserFillComboBox(cboUser, &H12S)
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            If cboUser.SelectedIndex < 0 Then Exit Sub
            Dim IER As Short
            UserSetCurrentUserId(CShort(ComboBoxGetSelectedItemId(cboUser)), IER)
            If IER = 0 Then Me.Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
End Namespace
