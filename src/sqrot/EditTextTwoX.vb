' Shows a modal two-field edit dialog filled from the caller's values, and copies the edited
' strings and the dialog's position back through the ByRef arguments only when the dialog sets its
' SelectedFlag.
Namespace sqrot
Module EditTextTwoX

    Public Sub EditTextTwo(ByRef FormLeft As Integer, ByRef FormTop As Integer, ByVal MaxlenOne As Integer, ByVal FormCaption As String, _
                           ByVal StringOneCaption As String, ByVal StringTwoCaption As String, _
                           ByRef StringOne As String, ByRef StringTwo As String, _
                           ByRef SelectedFlag As Boolean, _
                           ByVal OptionMask As Short)

        ' Cleared first so the caller sees False if the dialog cannot be created or shown.
        SelectedFlag = False
        Try
            Dim Badd As New frmEditTextTwo
            Badd.FormCaption = FormCaption
            Badd.StringOneCaption = StringOneCaption
            Badd.StringTwoCaption = StringTwoCaption
            Badd.StringOne = StringOne
            Badd.StringTwo = StringTwo
            Badd.OptionMask = OptionMask
            Badd.MaxlenOne = MaxlenOne
            Badd.FormLeft = FormLeft
            Badd.FormTop = FormTop
            Badd.ShowDialog()
            SelectedFlag = Badd.SelectedFlag

            ' When nothing was selected, the caller's strings and position are left exactly as
            ' passed in.
            If SelectedFlag Then
                FormLeft = Badd.FormLeft
                FormTop = Badd.FormTop
                StringOne = Badd.StringOne
                StringTwo = Badd.StringTwo
            End If

            Badd.Dispose()
            Badd = Nothing
        Catch ex As Exception
            ' Any error is reported here instead of reaching the caller.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try


    End Sub


End Module
End Namespace
