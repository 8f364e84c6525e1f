Namespace sqrot
''' <summary>
''' Asks for a folder: typed (a network path too) or picked with Browse. FolderPathname comes in as
''' the start and, after OK, goes out as the chosen folder with SelectedFlag True. OK accepts only a
''' folder that exists.
''' </summary>
Partial Friend Class frmBrowseForFolder
    Inherits System.Windows.Forms.Form

    Public FormCaption As String = String.Empty
    Public HelpStr As String = String.Empty
    Public FolderPathname As String = String.Empty
    Public SelectedFlag As Boolean = False

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SelectedFlag = False
            Me.Text = FormCaption
            lblHelp.Text = HelpStr
            txtFolder.Text = FolderPathname
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        TextBoxGetFolder(txtFolder, FormCaption)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Dim S As String = txtFolder.Text.Trim
            If S.Length = 0 Then Exit Sub
            If Not ExistFolder(S) Then
                MyMsgBoxExclamation("Folder not found" & vbCrLf & vbCrLf & S)
                Exit Sub
            End If
            FolderPathname = S
            SelectedFlag = True
            Me.Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
End Namespace
