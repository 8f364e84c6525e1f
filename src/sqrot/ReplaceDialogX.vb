' Shows the replace dialog modally, fills it from the caller's values and copies the edited values
' back through the ByRef parameters. Position, before and after strings and the case flag are
' written back only when the form sets SelectedFlag, so on cancel the caller keeps its original
' values. selectedflag itself is taken from the form after it closes.
Option Strict On
Option Explicit On
Namespace sqrot
Module ReplaceDialogX
    Public Sub ReplaceDialog(ByRef FormLeft As Int32,
                             ByRef FormTop As Int32,
                             ByVal FormCaption As String,
                             ByRef BeforeStr As String,
                             ByRef AfterStr As String,
                             ByRef CaseSensitiveFlag As Boolean,
                             ByRef selectedflag As Boolean,
                             ByVal OptionMask As Short)
        Try
            Dim fReplaceDialog As New frmReplaceDialog()
            fReplaceDialog.FormCaption = FormCaption
            fReplaceDialog.CaseSensitiveFlag = CaseSensitiveFlag
            fReplaceDialog.BeforeStr = BeforeStr
            fReplaceDialog.AfterStr = AfterStr
            fReplaceDialog.OptionMask = OptionMask
            fReplaceDialog.FormLeft = FormLeft
            fReplaceDialog.FormTop = FormTop
            ' ShowDialog blocks until the form closes, so the property reads that follow see its
            ' final state.
            fReplaceDialog.ShowDialog()
            selectedflag = fReplaceDialog.SelectedFlag
            If selectedflag Then
                FormLeft = fReplaceDialog.FormLeft
                FormTop = fReplaceDialog.FormTop
                BeforeStr = fReplaceDialog.BeforeStr
                AfterStr = fReplaceDialog.AfterStr
                CaseSensitiveFlag = fReplaceDialog.CaseSensitiveFlag
            End If
            ' Dispose comes only after every value needed by the caller has been read back from
            ' the form.
            fReplaceDialog.Dispose()
            fReplaceDialog = Nothing
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
