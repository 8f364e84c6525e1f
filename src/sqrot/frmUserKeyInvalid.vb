' Shows an invalid-user-key dialog and records the user's choice in Action, which the caller reads
' after the form closes. The caller must set ProgramId, ProgramName, HeaderStr and MainStr before
' the form loads, because Load copies them into the labels and picks the title. Load sets Action
' to CANCEL first. Only the Retry and update-from-web buttons change Action before closing.
Namespace sqrot
Public Class frmUserKeyInvalid
    '===========================================================================================================================
    Public ProgramId As Integer
    Public ProgramName As String
    Public HeaderStr As String = String.Empty
    Public MainStr As String = String.Empty
    '-----------------------------------------------------------------
    Friend Action As USERROUTX.UKRES
    '-----------------------------------------------------------------
    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Because CANCEL is set as the default here, any close that does not go through Retry
            ' or update-from-web returns CANCEL, so the Cancel button only needs to close the
            ' form.
            Action = USERROUTX.UKRES.CANCEL

            lblProgramName.Text = ProgramName
            lblWebSite.Text = "https://www.squaredance.example/"

            lblHeader.Text = HeaderStr
            lblMain.Text = MainStr

            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

            ' ProgramId 1 or 2 picks the icon index and the title. Any other value keeps the icon
            ' and title set in the designer.
            Select Case ProgramId
                Case 1
                    Call SetPictureRout.FormSetIconFromImageList(Me, ImageList1, 0, 0)
                    Me.Text = "CSDS - Invalid User Key"
                Case 2
                    Call SetPictureRout.FormSetIconFromImageList(Me, ImageList1, 1, 0)
                    Me.Text = "SQROT - Invalid User Key"
            End Select

        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
    '-----------------------------------------------------------------
    Private Sub cmdRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRetry.Click
        ' Action is set before Close so the caller sees RETRY once the dialog returns.
        Action = USERROUTX.UKRES.RETRY
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdUpdateFromWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateFromWeb.Click
        Action = USERROUTX.UKRES.DOWNLOAD_FROM_WEB
        Me.Close()
    End Sub

    Private Sub lblWebSite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWebSite.LinkClicked
        ' If this connection check returns False, the handler exits and the contact page is not
        ' opened.
        If Not WebMiscRout.GotInternetConnection("ContactSupport", True) Then Exit Sub
        Call ShellRoutX.ShellOpenUrl("https://www.squaredance.example/contact.php")
    End Sub

    Private Sub lblEmailAddress_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEmailAddress.LinkClicked
        ' The e-mail subject reuses the window title, which Load set from ProgramId.
        Call ShellRoutX.ShellOpenEmail("support@squaredance.example", Me.Text + " user key")
    End Sub

End Class
End Namespace
