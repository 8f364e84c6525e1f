Namespace sqrot
''' <summary>
''' The window GenNextX shows while it optimises a new tip: the pass under way (UpdateMixType),
''' the best mix value found so far (UpdateBestSoFar, lower is better, 0 is perfect) and the time
''' elapsed, which GenNextX writes into lblTimeElapsed itself. The caller sets Text and Owner and
''' closes it when the tip is done.
''' </summary>
Partial Friend Class frmGenerateInProgress
    Inherits System.Windows.Forms.Form

    Public Sub UpdateMixType(ByVal MixTypeStr As String)
        Try
            lblMixType.Text = MixTypeStr
            lblMixType.Refresh()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub UpdateBestSoFar(ByVal MixValue As Double)
        Try
            lblBestSoFar.Text = "Best so far:  " & CStr(MixValue)
            lblBestSoFar.Refresh()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Class
End Namespace
