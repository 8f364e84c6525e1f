Namespace sqrot
Module PasswordX
    ''' <summary>
    ''' PasswordPromptOwner over the active form, starting empty.
    ''' </summary>
    Public Function PasswordPrompt(ByVal OptionMask As Integer) As String
        Return PasswordPromptOwner(Form.ActiveForm, "", OptionMask)
    End Function

    ''' <summary>
    ''' Asks for a password in frmEditText with the typing hidden, starting from DefaultPassword.
    ''' Returns what was entered (upper-cased unless OptionMask has bit 1), or "" on Cancel.
    ''' </summary>
    Public Function PasswordPromptOwner(ByVal Owner As Form, ByVal DefaultPassword As String, ByVal OptionMask As Integer) As String
        Try
            Using Frm As New frmEditText
                Frm.FormCaption = "Password"
                Frm.PromptStr = "Enter password:"
                Frm.StrToEdit = DefaultPassword
                Frm.IconIndex = EditTextX.EnumEditTextIconIndex.NONE
                ' 2 select all, 4 OK only when not empty, 16 Reset empties the box (so its tooltip
                ' never shows the password).
                Frm.OptionMask = 2 Or 4 Or 16
                Frm.Text1.PasswordChar = "*"c
                Frm.ShowDialog(Owner)
                If Frm.ReturnValue = MsgBoxResult.Ok Then
                    Return If((OptionMask And 1) = 0, Frm.StrToEdit.ToUpper, Frm.StrToEdit)
                End If
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return String.Empty
    End Function
End Module
End Namespace
