' Opens the modal date editor form, preloads it with a caption, a start date, a display format and
' an option mask, and copies the chosen date back into the caller's ByRef arguments only when the
' dialog reports OK. DateTimeEdit lets the caller choose the mask, while DateEditByDate and
' DateEditByYMD always pass 1. The YMD routine takes the date as three integers and returns the
' result the same way. Each routine clears ModifiedFlag first and sends any exception to
' ExceptionMessage, leaving the caller's values as they were.
Namespace sqrot
Module DateTimeEditX

    Public Sub DateTimeEdit(ByVal FormCaption As String, _
                            ByRef DateToEdit As Date, _
                            ByRef ModifiedFlag As Boolean, _
                            ByVal CustomFormat As String, _
                            ByVal OptionMask As Int16)

        ' Cleared before the Try, so a cancelled dialog and an exception both leave the flag
        ' False.
        ModifiedFlag = False

        Try

            Dim dlg As New frmDateTimeEdit

            dlg.OptionMask = OptionMask
            dlg.FormCaption = FormCaption
            dlg.CurDate = DateToEdit
            dlg.CustomFormat = CustomFormat

            Call dlg.ShowDialog()

            ' Only an OK result writes back; any other ReturnValue leaves DateToEdit exactly as
            ' the caller passed it.
            If dlg.ReturnValue = MsgBoxResult.Ok Then

                ModifiedFlag = True
                DateToEdit = dlg.CurDate
            End If

            dlg.Dispose()
            dlg = Nothing

        Catch ex As System.Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub DateEditByDate(ByVal FormCaption As String, _
                   ByRef DateToEdit As Date, _
                   ByVal CustomFormat As String, _
                   ByRef ModifiedFlag As Boolean)

        ModifiedFlag = False

        Try

            Dim dlg As New frmDateTimeEdit

            dlg.OptionMask = 1
            dlg.FormCaption = FormCaption
            dlg.CurDate = DateToEdit
            dlg.CustomFormat = CustomFormat

            Call dlg.ShowDialog()
            ' The comparison binds before the assignment, so the flag becomes True only for an OK
            ' result, and the write-back below depends on it.
            ModifiedFlag = dlg.ReturnValue = MsgBoxResult.Ok
            If ModifiedFlag Then
                DateToEdit = dlg.CurDate
            End If

            dlg.Dispose()
            dlg = Nothing

        Catch ex As System.Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub DateEditByYMD(ByVal FormCaption As String, _
                             ByRef TheYear As Integer, _
                             ByRef TheMonth As Integer, _
                             ByRef TheDay As Integer, _
                             ByRef ModifiedFlag As Boolean)

        ModifiedFlag = False

        Try

            Dim dlg As New frmDateTimeEdit

            dlg.OptionMask = 1
            dlg.FormCaption = FormCaption

            ' Any part that is zero or negative, for example a month of 0, makes the dialog open
            ' at the current date and time instead of building a date from the three parts.
            If TheYear <= 0 Or TheMonth <= 0 Or TheDay <= 0 Then
                dlg.CurDate = Now
            Else
                dlg.CurDate = DateSerialWrapper(TheYear, TheMonth, TheDay)
            End If

            Call dlg.ShowDialog()
            ModifiedFlag = dlg.ReturnValue = MsgBoxResult.Ok
            If ModifiedFlag Then
                TheYear = dlg.CurDate.Year
                TheMonth = dlg.CurDate.Month
                TheDay = dlg.CurDate.Day
            End If

            dlg.Dispose()
            dlg = Nothing

        Catch ex As System.Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

End Module
End Namespace
