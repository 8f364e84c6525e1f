' Shows the frmFindWhat dialog modally, seeded from the caller's values. The search text and
' match-case flag are copied back through ByRef parameters only when the result is not cancel.
Namespace sqrot
Friend Module FindWhatX
Public Enum EnumFindWhatResult
    PREVIOUS = -1
    CANCEL = 0
    [NEXT] = 1
End Enum

Public Sub FindWhat(OwnerForm As Form, ByRef StrToFind As String, _
                    FormCaption As String, HistoryListName As String, HistoryListSize As Integer, _
                    ByRef FindWhatResult As EnumFindWhatResult, _
                    ByRef MatchCaseFlag As Boolean, _
                    OptionMask As Short)
Try
    Dim aForm As New frmFindWhat
    aForm.OptionMask = OptionMask
    aForm.FormCaption = FormCaption
    aForm.StrToFind = StrToFind
    aForm.HistoryListName = HistoryListName
    aForm.HistoryListSize = HistoryListSize
    aForm.MatchCaseFlag = MatchCaseFlag

    ' If showing with the owner form throws, the dialog is shown again without an owner.
    Try
        aForm.ShowDialog(OwnerForm)         ' modally
    Catch ex As Exception
        aForm.ShowDialog()                  ' modally
    End Try

    FindWhatResult = aForm.FindWhatResult

    ' An empty search string counts as cancel, so callers never get NEXT or PREVIOUS with nothing
    ' to find.
    If String.IsNullOrEmpty(aForm.StrToFind) Then FindWhatResult = EnumFindWhatResult.CANCEL

    If FindWhatResult <> EnumFindWhatResult.CANCEL Then
        StrToFind = aForm.StrToFind
        MatchCaseFlag = aForm.MatchCaseFlag

    End If

    aForm.Dispose()
    aForm = Nothing
Catch ex As Exception
    ExceptionMessage(ex, "")
End Try
End Sub

End Module
End Namespace
