' Shows a modal dialog that edits two strings. The caller fills the public fields, calls
' ShowDialog, then reads StringOne, StringTwo and SelectedFlag. Load copies the fields into the
' text boxes and applies the OptionMask bits. The first Activated event sets position, width and
' the initial OK state. Text changes keep OK and Reset current, MeOk copies the boxes back and
' closes, and FormClosed stores position and width for the next instance.
Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions

Namespace sqrot
Friend Class frmEditTextTwo
	Inherits System.Windows.Forms.Form

	'Normal call to Modal use:
	'   Dim f As New frmEditTextTwo
	'   f.FormCaption = "Caption"
	'   f.StringOneCaption = "One"
	'   f.StringTwoCaption = "Two"
	'   f.StringOne = "Old One"
	'   f.StringTwo = "Old Two"
	'   f.MaxlenOne = 20
	'   f.ShowDialog()
	'   If f.SelectedFlag Then
	'       ' f.StringOne contains text one...
	'       ' f.StringTwo contains text two...
	'   End If
	'   f.Dispose()

	'2004.11.17: Window movement between sessions

	Public FormCaption As String = System.String.Empty
	Public StringOneCaption As String = System.String.Empty
	Public StringTwoCaption As String = System.String.Empty
	''' <summary>
	''' A value of zero or less leaves txtOne without a length limit, a width cap or the limit
	''' label.
	''' </summary>
	Public MaxlenOne As Integer = -1
	''' <summary>
	''' -1 leaves the default window position; after closing, these hold the last position so a
	''' caller can pass it to the next instance.
	''' </summary>
	Public FormLeft As Integer = -1
	Public FormTop As Integer = -1
	Public StringOne As String = System.String.Empty
	Public StringTwo As String = System.String.Empty
	Public SelectedFlag As Boolean = False
	''' <summary>
	''' Bit flags: 1 uppercases both boxes and 2 only txtOne; 4 disables OK while txtOne is empty; 8
	''' trims text; 16 hides Reset; 64 picks icon 0; 128 limits txtOne to letters and digits, and
	''' 256 also allows - and _; 512 applies a digit and punctuation key filter.
	''' </summary>
	Public OptionMask As Short = 0
	Const REG_SAVE_WIDTH As String = "EditTextTwoWidth"

	Const MIN_WIDTH As Integer = 280
	Const MAX_WIDTH As Integer = 2000 'was 900
	Const DEFAULT_WIDTH As Integer = 570

	Dim OkayButtonCanBeDisabledFlag As Boolean = False

	''' <summary>
	''' Activated fires every time the form regains focus, so this flag limits the one-time setup to
	''' the first activation.
	''' </summary>
	Private ThisFormFtt As Boolean = True

	Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		Try

			If ThisFormFtt Then
				ThisFormFtt = False
				If (FormLeft >= 0) And (FormTop >= 0) Then
					Me.SetBounds(FormLeft, FormTop, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
				End If

				NetMisc.FormResizeWidthOnly(Me, MIN_WIDTH, MAX_WIDTH)

				' Set here rather than in txtOne_TextChanged, because assigning txtOne.Text during
				' Load raises TextChanged before this flag is known.
				OkayButtonCanBeDisabledFlag = (OptionMask And 4) <> 0
				If OkayButtonCanBeDisabledFlag Then
					cmdOK.Enabled = txtOne.Text.Length > 0
				End If

				Call Misc.SetFocusTo(txtOne)

			End If

		Catch ex As Exception
			Call ExceptionRout.ExceptionMessage(ex, "")

		End Try
	End Sub

	Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode

		Select Case KeyCode
			Case System.Windows.Forms.Keys.A '2007.08.03
				If eventArgs.Control Then
					eventArgs.Handled = True
					Call Misc.TextBoxHighlight(txtOne)
				End If

			Case System.Windows.Forms.Keys.Return ' return
				If cmdOK.Enabled Then
					eventArgs.Handled = True
					Call MeOk()
				End If

		End Select
	End Sub

	Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		Try

			' Both are reset so a reused instance starts unselected and repeats its
			' first-activation setup.
			ThisFormFtt = True
			SelectedFlag = False

			' The stored string is uppercased as well, so MeUpdateButtons compares it with the
			' uppercased box text and Reset does not light up at once.
			If (OptionMask And 3) Then '2002.05.08
				StringOne = StringOne.ToUpper
				txtOne.CharacterCasing = CharacterCasing.Upper
			End If
			If (OptionMask And 1) Then '2002.05.08
				StringTwo = StringTwo.ToUpper
				txtTwo.CharacterCasing = CharacterCasing.Upper
			End If

			If MaxlenOne > 0 Then
				txtOne.MaxLength = MaxlenOne
				' Caps the width at that many "M" glyphs plus 32 pixels, so Me_Resize cannot
				' stretch txtOne past its useful size; a height of 0 leaves the height
				' unconstrained.
				txtOne.MaximumSize = New System.Drawing.Size(TextWidthAndHeightX.FontGetTextWidth(txtOne.Font, New String("M"c, MaxlenOne)) + 32, 0)
				With lblMaxOne
					.Visible = True
					.Text = MaxlenOne.ToString & " chars max"
					Call CenterRout.LabelMove(lblMaxOne, txtOne.Left + txtOne.Width + 8, txtOne.Top + (txtOne.Height - lblMaxOne.Height) \ 2, -1)
				End With
			End If

			cmdReset.Visible = ((OptionMask And 16) = 0)

			If FormCaption.Length > 0 Then
				Me.Text = FormCaption
			End If
			With Me
				lblHeaderOne.Text = StringOneCaption
				lblHeaderTwo.Text = StringTwoCaption

				Dim iconIndex As Integer = 1
				If (OptionMask And 64) Then iconIndex = 0

				Call SetPictureRout.FormSetIconFromImageList(Me, ImageList1, iconIndex, 0)

				With txtOne
					.Text = StringOne
				End With

				With txtTwo
					.MaxLength = 0
					.Text = StringTwo
				End With

				Call SelectAllOnEnterRout.SelectAllOnEnterTextBox(txtTwo)
				Call SelectAllOnEnterRout.SelectAllOnEnterTextBox(txtOne)

				Call CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

				' The width is clamped to 280..2000, with 570 as the fallback; Me_FormClosed
				' writes it back.
				Call RegistryX.RegistryRestoreWidth(Me, REG_SAVE_WIDTH, MIN_WIDTH, MAX_WIDTH, DEFAULT_WIDTH)

			End With

		Catch ex As Exception
			Call ExceptionRout.ExceptionMessage(ex, "")

		End Try
	End Sub

	Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		FormLeft = Me.Left
		FormTop = Me.Top
		RegistryX.RegistryWriteInt32(REG_SAVE_WIDTH, Me.Width)
	End Sub

	Private Sub txtOne_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOne.KeyUp
		Dim OldText As String
		Dim NewText As String
		Dim InvalidCharsRegex As Regex
		Dim ValidCharsRegExString As String

		Try

			If (OptionMask And 128) <> 0 Then
				' Strips disallowed characters after each key, which also catches pasted text. For
				' example, "a.b c" becomes "abc".
				If (OptionMask And 256) = 0 Then
					ValidCharsRegExString = "[^a-zA-Z0-9]"
				Else
					ValidCharsRegExString = "[^a-zA-Z0-9_\-]"
				End If
				OldText = txtOne.Text
				InvalidCharsRegex = New Regex(ValidCharsRegExString)
				NewText = InvalidCharsRegex.Replace(OldText, String.Empty)
				If NewText <> OldText Then
					txtOne.Text = NewText
				End If
			End If

		Catch ex As Exception
			Call ExceptionRout.ExceptionMessage(ex, "")

		End Try
	End Sub

	Private Sub txtOne_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOne.TextChanged
		Try

			If OkayButtonCanBeDisabledFlag Then

				Dim canBeEnabled As Boolean
				If (OptionMask And 8) <> 0 Then
					canBeEnabled = txtOne.Text.Trim.Length > 0
				Else
					canBeEnabled = txtOne.Text.Length > 0
				End If
				cmdOK.Enabled = canBeEnabled
			End If

			' Runs whether or not bit 4 is set, so Reset tracks edits in every mode.
			Call MeUpdateButtons()

		Catch ex As Exception
			Call ExceptionRout.ExceptionMessage(ex, "")

		End Try
	End Sub

	Private Sub txt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOne.KeyPress, txtTwo.KeyPress
		Dim KeyAscii As Integer = VB.Asc(eventArgs.KeyChar)

		Select Case KeyAscii
			' Keys.Return equals the character code 13, so Enter is consumed here and never
			' reaches the box.
			Case System.Windows.Forms.Keys.Return ' return
				eventArgs.Handled = True
				If cmdOK.Enabled Then
					Call MeOk()
				End If

			' Control characters for paste, select-all, copy, cut and undo fall through, so the
			' filters below never block them.
			Case 22 ' ctrl-V

			Case 1, 3, 24, 26 ' ctrl-A, ctrl-C, ctrl-X, ctrl-Z

			Case Else
				' The two filters are independent; a key is blocked if either one sets Handled,
				' and both apply to both text boxes.
				If CBool(OptionMask And 512) Then
					Select Case KeyAscii
						Case System.Windows.Forms.Keys.Back, Asc(".")
						Case Asc("'"), Asc("%")
						Case Asc("0") To Asc("9")
						Case Asc(" "), System.Windows.Forms.Keys.Oemcomma
						Case Asc(",")
						Case Else
							eventArgs.Handled = True

					End Select
				End If

				If CBool(OptionMask And 128) Then '2003.10.11
					Select Case KeyAscii
						Case System.Windows.Forms.Keys.Back, Asc(".")
						Case Asc("'"), Asc("%")
						Case Asc("0") To Asc("9")
						Case Asc("A") To Asc("Z")
						Case Asc("a") To Asc("z")
						Case Else
							Select Case eventArgs.KeyChar
								Case "-"c, "_"c
									If (OptionMask And 256) = 0 Then
										eventArgs.Handled = True
									End If
								Case Else
									eventArgs.Handled = True
							End Select

					End Select
				End If
		End Select

	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Call MeOk()
	End Sub

	Private Sub MeOk()
		Try

			StringOne = txtOne.Text
			StringTwo = txtTwo.Text

			' With bit 8 set, surrounding spaces never reach the caller; Cancel leaves StringOne
			' and StringTwo at their original values and SelectedFlag False.
			If (OptionMask And 8) <> 0 Then
				StringOne = StringOne.Trim
				StringTwo = StringTwo.Trim
			End If

			SelectedFlag = True
			Me.Close()

		Catch ex As Exception
			Call ExceptionRout.ExceptionMessage(ex, "")

		End Try
	End Sub

	Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		Dim workWidth As Integer
		Dim cw As Integer

		Try

			cw = Me.ClientRectangle.Width
			' Keeps both boxes ending 16 pixels before the right edge. For example, a client width
			' of 554 with txtOne.Left 100 gives 438.
			workWidth = cw - 16 - txtOne.Left

			txtOne.Width = workWidth
			txtTwo.Width = workWidth

			Call CenterRout.ButtonConsistentSpacing(True, cw - 16, cmdOK, cmdCancel, Nothing, Nothing)

		Catch ex As System.Exception
			Call ExceptionRout.ExceptionMessage(ex, "")

		End Try
	End Sub

	Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
		Try

			' StringOne and StringTwo still hold the starting values here, because only MeOk
			' overwrites them.
			txtOne.Text = StringOne
			txtTwo.Text = StringTwo

			Call Misc.SetFocusTo(txtOne)

		Catch ex As Exception
			Call ExceptionRout.ExceptionMessage(ex, "")

		End Try
	End Sub

	Private Sub MeUpdateButtons()
		Dim one As String
		Dim two As String

		Try

			one = txtOne.Text
			two = txtTwo.Text
			If (OptionMask And 8) <> 0 Then
				one = one.Trim
				two = two.Trim
			End If

			' Reset is enabled only while either box differs from its starting value, comparing
			' trimmed text when bit 8 is set.
			Me.cmdReset.Enabled = (one <> StringOne) Or (two <> StringTwo)

		Catch ex As Exception
			Call ExceptionRout.ExceptionMessage(ex, "")

		End Try
	End Sub

	Private Sub txtTwo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTwo.TextChanged
		Call MeUpdateButtons()
	End Sub
End Class
End Namespace
