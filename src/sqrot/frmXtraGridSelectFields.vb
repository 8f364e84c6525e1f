Namespace sqrot
''' <summary>
''' Check list of the grid's fields (XtraGridQuicKReportX): CaptionArray(0 To NItem - 1) with
''' SelectedFlag ticks. After OK the ticks are written back into SelectedFlag and ReturnValue is
''' Ok; any other close leaves SelectedFlag as it came and ReturnValue Cancel.
''' </summary>
Partial Friend Class frmXtraGridSelectFields
    Inherits System.Windows.Forms.Form

    Public FormCaption As String = String.Empty
    Public PromptStr As String = String.Empty
    Public NItem As Integer = 0
    Public CaptionArray() As String
    Public SelectedFlag() As Boolean
    Public ReturnValue As MsgBoxResult = MsgBoxResult.Cancel

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ReturnValue = MsgBoxResult.Cancel
            Me.Text = FormCaption
            lblPrompt.Text = PromptStr
            For I As Integer = 0 To NItem - 1
                chkListFields.Items.Add(CaptionArray(I) & "", SelectedFlag(I))
            Next
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            For I As Integer = 0 To chkListFields.Items.Count - 1
                SelectedFlag(I) = chkListFields.GetItemChecked(I)
            Next
            ReturnValue = MsgBoxResult.Ok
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
