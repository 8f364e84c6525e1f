Namespace sqrot
''' <summary>
''' Asks for the 14-character user key (XXXX-XXXX-XXXX). It only asks: the key is checked by the
''' caller (USERROUTX) against the user list. OK sets ModifiedFlag and gives the key typed in
''' UserKey, with "_" in each position left empty; Cancel leaves both as they were.
''' </summary>
Friend Class frmUserKeyEnter

    ''' <summary>
    ''' Set these before the form is shown. CallingForm gives the icon and the position.
    ''' </summary>
    Public CallingForm As Form
    Public ProgramName As String = String.Empty
    Public UserKey As String = String.Empty
    Public ModifiedFlag As Boolean = False

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ModifiedFlag = False
            Me.Text = "SQROT - Enter User Key"
            lblProgramName.Text = ProgramName
            txtUserKey.Text = UserKey
            If CallingForm IsNot Nothing AndAlso CallingForm.Visible Then
                Me.Icon = CallingForm.Icon
                FormCenterOnParent(Me, CallingForm)
            Else
                FormCenterOnScreen(Me, 0)
            End If
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        UserKey = txtUserKey.Text
        ModifiedFlag = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
End Namespace
