Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.sqrot.frmMain
        End Sub
    End Class
End Namespace
