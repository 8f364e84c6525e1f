Namespace sqrot
''' <summary>
''' Asks for a font size. FontSize comes in as the start and, after OK, goes out with ReturnValue
''' Ok; a size outside the box's range starts at the nearest end of it.
''' </summary>
Partial Friend Class frmGridFontsize
    Inherits System.Windows.Forms.Form

    Public FormCaption As String = String.Empty
    Public FontSize As Short = 10
    Public ReturnValue As MsgBoxResult = MsgBoxResult.Cancel

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ReturnValue = MsgBoxResult.Cancel
            Me.Text = FormCaption
            nudFontSize.Value = Math.Min(nudFontSize.Maximum, Math.Max(nudFontSize.Minimum, FontSize))
            nudFontSize.Select(0, nudFontSize.Text.Length)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        FontSize = CShort(nudFontSize.Value)
        ReturnValue = MsgBoxResult.Ok
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
End Namespace
