' Shows the current user, database file name and rotation description, and collects an email and
' reason. After the form closes, callers read Email, Reason and ReturnValue, which stays Cancel
' unless Upload is clicked.
Option Strict On
Option Explicit On

Namespace sqrot
Public Class frmUploadDatabase
   Public Email As String = String.Empty
   Public Reason As String = String.Empty
   Public ReturnValue As MsgBoxResult

   Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
      Me.Close()
   End Sub

   Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
      Try
         ' Cancel is set first, so closing by any other route reports Cancel.
         ReturnValue = MsgBoxResult.Cancel
         SetPictureRout.FormSetIcon(Me, &H80)
         SetPictureRout.ButtonSetPicture(cmdUpload,&H80, 0)
         lblUserName.Text = UserRoutX.CurrentUserName
         lblDatabase.Text = FilenameFromPathname(RotationDatabaseX.RotationDatabasePathname)
         Dim RotationId As Integer = RegistryReadInt32("DynamicRotationId", -1)
         lblRotation.Text = RotationDatabaseX.RotationDescriptionFromRotationId(RotationId, 1)
         HandlerAddCloseFormOnEscapeOrControlQ(Me)
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   Private Sub cmdUpload_Click(sender As Object, e As EventArgs) Handles cmdUpload.Click
      ' Trimmed values are stored before Close so callers can still read them afterwards.
      Email = txtEmail.Text.Trim()
      Reason = txtReason.Text.Trim
      ReturnValue = MsgBoxResult.Ok
      Me.Close()
   End Sub
End Class
End Namespace
