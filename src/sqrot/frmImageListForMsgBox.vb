' Form class with an empty Load handler.
Namespace sqrot
Public Class frmImageListForMsgBox

    Private Sub M_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
