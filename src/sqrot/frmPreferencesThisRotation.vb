' Edits the preferences of one rotation. Load reads the record for RotationId into a local copy
' and fills the controls from it. MeOk, reached by the OK button or by Return in any text box,
' copies the controls back into that copy. It then requires a description, writes the record, sets
' ModifiedFlag and closes the form. LoadIpFlag holds off enabling updates while Load fills the
' controls, and ThisFormFtt limits layout and focus to the first activation. ScannerDropPush in
' Load is paired with ScannerDropPop when the form closes.
Option Strict Off
Option Explicit On
Namespace sqrot
Friend Class frmPreferencesThisRotation
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' NewFlag changes only the caption and hides the last-updated time; the record is still read
	''' by RotationId.
	''' </summary>
	Public NewFlag As Boolean 'TRUE if this is a new rotation


	Public RotationId As Integer
	''' <summary>
	''' Set True only in MeOk, after the record has been written.
	''' </summary>
	Public ModifiedFlag As Boolean = False
	''' <summary>
	''' Seeds chkDisplayStarTips in Load and follows that checkbox afterwards; it is not stored in
	''' the rotation record.
	''' </summary>
	Public DisplayStarTipsFlag As Boolean 'Display star tip text and allow them to be printed
	''' <summary>
	''' True while Load fills the controls, so UpdateEnabled leaves enabling alone if checkbox
	''' change events fire during loading.
	''' </summary>
	Private LoadIpFlag As Boolean = True
	''' <summary>
	''' Lets the first Activated event do layout and initial focus once.
	''' </summary>
	Private ThisFormFtt As Boolean = True
	''' <summary>
	''' MeOk overwrites only the fields this form edits before writing, so other fields of the
	''' record keep the values that were read.
	''' </summary>
	Private LocalRotationRec As DataStructuresX.RotationRecord

	''' <summary>
	''' Enables the limit spin box only while the limit checkbox is checked. It does nothing during
	''' loading, and Activated calls it afterwards to catch up.
	''' </summary>
	Private Sub UpdateEnabled()

		If LoadIpFlag Then
		Else
			UpDownLimitSquares.Enabled = CheckBoxIsChecked(chkLimitSquares)

		End If
	End Sub

	Private Sub chkLimitSquares_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles chkLimitSquares.CheckStateChanged
		UpdateLimitSquares()
	End Sub

	''' <summary>
	''' The runs of N in the checkbox text leave room for the spin box drawn over them. The checked
	''' and unchecked texts use different widths, so the spin box is moved to a left position of 90
	''' or 82 to match.
	''' </summary>
	Private Sub UpdateLimitSquares()
		'Dim lengths of limit squares entry and spin box
		'for different movement length of label
		Try
			UpdateEnabled()

			If chkLimitSquares.Checked Then

				chkLimitSquares.Text = "&Limit to  NNNNN  squares"
				UpDownLimitSquares.Left = 90
			Else
				chkLimitSquares.Text = "&Limit to  NNNNNN   squares"
				UpDownLimitSquares.Left = 82
			End If
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try


	End Sub


	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

		Me.Close()

	End Sub

	Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
		MeHelp()
	End Sub

	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		MeOk()

	End Sub

	''' <summary>
	''' Every field, including the timestamp, is copied before the description check. An empty
	''' description therefore leaves the local copy changed but unwritten, and the next OK copies
	''' everything again.
	''' </summary>
	Private Sub MeOk()

		Try
			LocalRotationRec.Description = txtDescription.Text.Trim

			' The text box accepts only filtered numeric key presses, and ValInt32 converts what
			' remains.
			LocalRotationRec.TipOffset = NetMisc.ValInt32(txtTipOffset.Text)

			LocalRotationRec.StudentsMustDanceFlag = CheckBoxIsChecked(chkStudentsMustDance)
			LocalRotationRec.StudentsEvenDistributionFlag = CheckBoxIsChecked(chkStudentsEvenDistribution)
			LocalRotationRec.AngelsWillSitoutFlag = CheckBoxIsChecked(chkAngelsWillSitout)
			LocalRotationRec.AngelsEvenDistributionFlag = CheckBoxIsChecked(chkAngelsEvenDistribution)

			LocalRotationRec.ShowPaidFlag = CheckBoxIsChecked(chkShowPaid)
			LocalRotationRec.ShowVaccinatedFlag = CheckBoxIsChecked(chkShowVaccinated)

			LocalRotationRec.SetFourCouplesOutFlag = CheckBoxIsChecked(chkSetFourCouplesOut)
			LocalRotationRec.LimitSquaresFlag = CheckBoxIsChecked(chkLimitSquares)
			' NumericUpDown.Value is Decimal; Option Strict Off lets it convert implicitly to the
			' record field.
			LocalRotationRec.LimitSquaresVal = UpDownLimitSquares.Value
			LocalRotationRec.SquareN = UpDownSquareN.Value

			'Third star
			LocalRotationRec.StarTipAText = txtStarTipAText.Text.Trim
			' A blank star tip text is replaced by a default label, so this form never stores an
			' empty one, even while the star tip boxes are hidden.
			If LocalRotationRec.StarTipAText.Trim.Length <= 0 Then
				LocalRotationRec.StarTipAText = "Star tip A"
			End If
			'Fifth star
			LocalRotationRec.StarTipBText = txtStarTipBText.Text.Trim
			If LocalRotationRec.StarTipBText.Trim.Length <= 0 Then
				LocalRotationRec.StarTipBText = "Star tip B"
			End If

			LocalRotationRec.StarTipCText = txtStarTipCText.Text.Trim
			If LocalRotationRec.StarTipCText.Trim.Length <= 0 Then
				LocalRotationRec.StarTipCText = "Star tip C"
			End If

			' Stamps the current time, which later loads show as "last updated".
			LocalRotationRec.TLM = Now

			If LocalRotationRec.Description.Length <= 0 Then

				MyMsgBox2X.MyMsgBox2NoReturn("Description must be specified.", MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
				Exit Sub
			End If

			RotationRecWrite(LocalRotationRec)

			ModifiedFlag = True
			Me.Close()

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	''' <summary>
	''' The first activation follows Load, so LoadIpFlag is already False and UpdateEnabled takes
	''' effect.
	''' </summary>
	Private Sub Me_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

		If ThisFormFtt Then
			ThisFormFtt = False


			UpdateLimitSquares()

			SetFocusTo(txtDescription)
		End If

		UpdateEnabled()
	End Sub



	Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		ScannerDropPop()
	End Sub

	''' <summary>
	''' Return acts as OK only when focus is in one of the five text boxes; other controls get no
	''' special handling.
	''' </summary>
	Private Sub Me_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Return
				If Me.ActiveControl Is txtDescription Then
					eventArgs.Handled = True
					MeOk()
				ElseIf Me.ActiveControl Is txtTipOffset Then
					eventArgs.Handled = True
					MeOk()
				ElseIf Me.ActiveControl Is txtStarTipAText Then
					eventArgs.Handled = True
					MeOk()
				ElseIf Me.ActiveControl Is txtStarTipBText Then
					eventArgs.Handled = True
					MeOk()
				ElseIf Me.ActiveControl Is txtStarTipCText Then
					eventArgs.Handled = True
					MeOk()
				End If
		End Select

	End Sub

	Private Sub Me_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Try
			ScannerDropPush()

			LoadIpFlag = True
			ThisFormFtt = True

			' The checkbox is always hidden, yet its value is still loaded here and saved by MeOk.
			chkShowVaccinated.Visible = False
			If NewFlag Then
				Me.Text = "Preferences - New Rotation"
			Else
				Me.Text = "Preferences - this Rotation"
			End If

			CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
			FormSetIcon(Me, 83)
			ButtonSetPicture(cmdHelp, 113, 0)
			ButtonSetPicture(cmdOK, 89, 0)
			ButtonSetPicture(cmdCancel, 82, 0)

			FieldImageInit(FieldImageStudents, 28, frameStudents, 2)
			FieldImageInit(FieldImageAngels, 29, frameAngels, 2)

			ButtonSetPicture(cmdTipOffsetClear, 54, 0)

			BlueOrBlackInitCheckBox(chkSetFourCouplesOut, 25)
			BlueOrBlackInitCheckBox(chkStudentsEvenDistribution, 25)
			BlueOrBlackInitCheckBox(chkLimitSquares, 25)
			BlueOrBlackInitCheckBox(chkStudentsMustDance, 25)
			BlueOrBlackInitCheckBox(chkAngelsEvenDistribution, 25)
			BlueOrBlackInitCheckBox(chkAngelsWillSitout, 25)

			BlueOrBlackInitCheckBox(chkShowPaid, 25)
			BlueOrBlackInitCheckBox(chkShowVaccinated, 25)

			BlueOrBlackInitCheckBox(chkDisplayStarTips, 25)

			SelectAllOnEnterNumericUpDown(UpDownLimitSquares)
			SelectAllOnEnterNumericUpDown(UpDownSquareN)

			LocalRotationRec = RotationRecRead(RotationId, 0)

			PanelLowerButtons.BackColor = Me.BackColor
			PanelLastUpdated.BackColor = Me.BackColor

			txtDescription.Text = LocalRotationRec.Description

			CheckBoxSetValue(chkSetFourCouplesOut, LocalRotationRec.SetFourCouplesOutFlag)

			CheckBoxSetValue(chkLimitSquares, LocalRotationRec.LimitSquaresFlag)

			CheckBoxSetValue(chkStudentsMustDance, LocalRotationRec.StudentsMustDanceFlag)

			CheckBoxSetValue(chkStudentsEvenDistribution, LocalRotationRec.StudentsEvenDistributionFlag)

			CheckBoxSetValue(chkAngelsWillSitout, LocalRotationRec.AngelsWillSitoutFlag)

			CheckBoxSetValue(chkAngelsEvenDistribution, LocalRotationRec.AngelsEvenDistributionFlag)

			CheckBoxSetValue(chkShowPaid, LocalRotationRec.ShowPaidFlag)
			CheckBoxSetValue(chkShowVaccinated, LocalRotationRec.ShowVaccinatedFlag)

			' Assigning a Value outside Minimum to Maximum throws, so the stored value is clamped
			' first; a stored value below Minimum shows as Minimum.
			UpDownLimitSquares.Value = RangeLimitInt32(LocalRotationRec.LimitSquaresVal, UpDownLimitSquares.Minimum, UpDownLimitSquares.Maximum)

			UpDownSquareN.Value = RangeLimitInt32(LocalRotationRec.SquareN, UpDownSquareN.Minimum, UpDownSquareN.Maximum)

			txtTipOffset.Text = LocalRotationRec.TipOffset.ToString


			txtStarTipAText.Text = LocalRotationRec.StarTipAText.Trim

			txtStarTipBText.Text = LocalRotationRec.StarTipBText.Trim
			txtStarTipCText.Text = LocalRotationRec.StarTipCText.Trim

			' Builds the status text. An existing rotation with ID 7 shows "last updated <date>
			' HH:mm    ID:7", and a new one shows only the ID part, and only when its RotationId
			' is above 0.
			Dim LastUpdatedText As String
			If NewFlag Then
				LastUpdatedText = ""
			Else
				LastUpdatedText = "last updated " & Format(LocalRotationRec.TLM, DateFormatGrid & " HH:mm") & "    "
			End If
			If LocalRotationRec.RotationId > 0 Then
				LastUpdatedText = LastUpdatedText & "ID:" & LocalRotationRec.RotationId
			End If
			lblLastUpdated.Text = LastUpdatedText
			PanelLastUpdated.Width = lblLastUpdated.Width

			' CheckedChanged fires only when the state actually changes, so UpdateStarTips is
			' called directly to set visibility in every case.
			CheckBoxSetValue(chkDisplayStarTips, DisplayStarTipsFlag)
			UpdateStarTips()

			SelectAllOnEnterTextBox(txtDescription)
			SelectAllOnEnterTextBox(txtStarTipAText)
			SelectAllOnEnterTextBox(txtStarTipBText)
			SelectAllOnEnterTextBox(txtStarTipCText)
			SelectAllOnEnterTextBox(txtTipOffset)

			' Cleared only when every step succeeds; after an exception it stays True and
			' UpdateEnabled remains a no-op.
			LoadIpFlag = False

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub MeHelp()

		HelpDatabase.ShowUniqueId(13, 0)

	End Sub

	Private Sub txtTipOffset_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipOffset.KeyPress
		KeyPressForceNumericValue(e, 2)
	End Sub

	''' <summary>
	''' Shows or hides the three star tip label and text box pairs together.
	''' </summary>
	Private Sub UpdateStarTips()
		lblStarTipAText.Visible = DisplayStarTipsFlag
		txtStarTipAText.Visible = DisplayStarTipsFlag

		lblStarTipBText.Visible = DisplayStarTipsFlag
		txtStarTipBText.Visible = DisplayStarTipsFlag

		lblStarTipCText.Visible = DisplayStarTipsFlag
		txtStarTipCText.Visible = DisplayStarTipsFlag
	End Sub
	Private Sub chkDisplayStarTips_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayStarTips.CheckedChanged
		DisplayStarTipsFlag = CheckBoxIsChecked(chkDisplayStarTips)
		UpdateStarTips()

	End Sub

	''' <summary>
	''' Setting "0" triggers TextChanged, which disables this button again.
	''' </summary>
	Private Sub cmdTipOffsetClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTipOffsetClear.Click
		txtTipOffset.Text = "0"
		SetFocusTo(txtTipOffset)
	End Sub

	Private Sub txtTipOffset_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipOffset.TextChanged
		' The clear button is enabled only when the parsed offset is nonzero: "0" disables it and
		' "5" enables it.
		cmdTipOffsetClear.Enabled = (NetMisc.ValInt32(txtTipOffset.Text) <> 0)
	End Sub
End Class
End Namespace
