' Shows a frmFontSizeChange dialog for one font size and copies the size back only when the form
' reports a change.
Namespace sqrot
Module FontSizeChangeX
    Public Sub FontSizeChange(ByRef FontSize As Integer, ByVal FontName As String, _
                              ByVal FormCaption As String, ByVal PromptStr As String, _
                              ByRef ModifiedFlag As Boolean)
        '-------------------------------------------------------------------------------------------------------------
        Try
            Dim frm As New frmFontSizeChange

            ' These properties are set before ShowDialog so the form has them when it opens.
            frm.FontName = FontName
            frm.FontSize = FontSize
            frm.FormCaption = FormCaption
            frm.PromptStr = PromptStr

            frm.ShowDialog()

            ModifiedFlag = frm.ModifiedFlag
            ' When ModifiedFlag is False, or an exception occurs earlier, FontSize keeps the
            ' caller's value.
            If ModifiedFlag Then FontSize = frm.FontSize

            ' The values are read before Dispose.
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
