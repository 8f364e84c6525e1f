' Asks the user to confirm clearing a database through two dialogs, a Yes/No question and then an
' OK/Cancel warning, and returns True only when both are accepted.
Option Strict Off
Option Explicit On 
Namespace sqrot
Module LastChanceRout
	Public Function OkayToClearDatabase(ByVal CallingForm As Form, ByVal DatabaseName As String, ByVal Mmb2 As MyMsgBox2X.MMB2, Optional ByVal OptionMask As Short = 0) As Boolean
		' Request final verification from user.
		Dim MsgAns As MsgBoxResult, sMsg As String
		Try
			sMsg = "Clear contents of " & DatabaseName & "?"
			' DefaultButton2 makes No the default, so pressing Enter declines.
			MsgAns = MyMsgBox2Owner(CallingForm, sMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Confirm Clear Database", Mmb2, 512, 0, 0, "", "", "")
			If MsgAns = MsgBoxResult.Yes Then
				sMsg = "ALL DATA WILL BE ERASED FROM THE DATABASE" & vbCrLf & vbCrLf & "Do you want to continue?"
				MsgAns = MyMsgBox2Owner(CallingForm, sMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "Last Chance Warning", Mmb2, 18, 0, 0, "", "", "")
				Return MsgAns = MsgBoxResult.Ok
			End If
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		' Reached when the first answer is not Yes or a dialog throws, so any failure counts as
		' refusal.
		Return False
	End Function
End Module
End Namespace
