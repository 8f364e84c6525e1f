' Shows frmAskSingle as a modal dialog to edit one Single within a range. It copies the caller's
' settings onto the form's public fields before showing it and reads the result back afterwards.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace sqrot
Module AskSingleX
    '------------------------------------------------------------------------
    'AskSingle
    '------------------------------------------------------------------------
    Public Sub AskSingle(ByVal FormCaption As String, ByVal PromptStr As String, ByRef ValueToEdit As Single, ByRef OkayFlag As Boolean, ByVal MinVal As Single, ByVal MaxVal As Single, ByVal OptionMask As Short)
        Dim X2 As frmAskSingle
        Try
            X2 = New frmAskSingle
            X2.FormCaption = FormCaption
            X2.PromptStr = PromptStr
            X2.MinVal = MinVal
            X2.MaxVal = MaxVal
            X2.ValueToEdit = ValueToEdit
            X2.OptionMask = OptionMask
            X2.ShowDialog()
            OkayFlag = X2.OkayFlag
            ' The caller's value is replaced only on OK, so a cancelled dialog leaves it
            ' untouched.
            If OkayFlag Then ValueToEdit = X2.ValueToEdit
            X2 = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
