' A modal dialog that asks for two integers, each kept within its own minimum and maximum. The
' caller fills the public fields (captions, ranges, starting values, OptionMask, check box
' settings), shows the form, and then reads OkayFlag, Value1, Value2 and CheckBoxValue. Load
' clamps the starting values into range and keeps them for Reset. It then sets up the two spinners
' and sizes the four Min/Max shortcut buttons to the widest of their labels. OK, by button or
' Enter, copies the spinner values back, may require Value1 <= Value2, and sets OkayFlag before
' closing; any other way out leaves OkayFlag False.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions

Namespace sqrot
Friend Class frmAskIntTwoValues
	Inherits System.Windows.Forms.Form
	'  3456789*123456789*123456789*123456789*123456789*123456789*123456789*123456789*12
	' 123456789*123456789*123456789*123456789*123456789*123456789*123456789*123456789*12
	'               2         3         4         5         6         7         8         9

	' Add "Min" and "Max" buttons.

	Public FormCaption As String = String.Empty
	Public Header1 As String = String.Empty
	Public MinVal1 As Integer
	Public MaxVal1 As Integer
	Public Value1 As Integer
	Public Header2 As String = String.Empty
	Public MinVal2 As Integer
	Public MaxVal2 As Integer
	Public Value2 As Integer
	''' <summary>
	''' Only MeOk sets this True, and Load resets it to False, so a dialog closed by Cancel, Escape
	''' or the window frame reports False.
	''' </summary>
	Public OkayFlag As Boolean = False
	Public CaptionIconId As AskIntTwoValuesX.AskTwoValuesIconIndex

	''' <summary>
	''' Bit 1 makes OK demand Value1 &lt;= Value2; no other bit is tested in this form.
	''' </summary>
	Public OptionMask As Int16 = 0

	Public CheckBoxVisibleFlag As Boolean = False
	Public CheckBoxValue As Boolean = False
	Public CheckBoxCaption As String = ""

	''' <summary>
	''' Stays -1 until Load derives it from the range; the KeyDown handlers skip the length limit
	''' while it is not positive.
	''' </summary>
	Private MaxLength1 As Integer = -1
	Private MaxLength2 As Integer = -1
	''' <summary>
	''' The clamped starting values, used by Reset and by UpdateReset to decide whether anything
	''' changed.
	''' </summary>
	Private OrigValue1 As Integer
	Private OrigValue2 As Integer

	Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

		Misc.SetFocusTo(NumericUpDown1)
		Misc.NumericUpDownHighlight(NumericUpDown1)

	End Sub

	''' <summary>
	''' A close whose reason is None is refused; closes with any other reason go through.
	''' </summary>
	Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

		If (e.CloseReason = CloseReason.None) Then
			e.Cancel = True
		End If

	End Sub

	Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

		' Enter acts the same as clicking OK, including the range-order check.
		If e.KeyCode = Keys.Enter Then
			e.Handled = True
			MeOk()
		End If

	End Sub

	Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Dim Delta1Int As Integer
		Dim LeftInt As Integer
		Dim msg1 As String
		Dim msg2 As String
		Dim WidthInt As Integer

		Try

			OkayFlag = False

			' A reversed range only raises a warning; loading continues with the values as given.
			If MinVal1 > MaxVal1 Then
				msg1 = "frmAskIntTwoValues - Min1 > Max1" & vbNewLine & vbNewLine & _
					   "Min1 = " & CStr(MinVal1) & vbNewLine & _
					   "Max1 = " & CStr(MaxVal1)
				MsgBox(msg1, MsgBoxStyle.Exclamation, "Sanity Check")
			End If

			If MinVal2 > MaxVal2 Then
				msg2 = "frmAskIntTwoValues - Min2 > Max2" & vbNewLine & vbNewLine & _
					   "Min2 = " & CStr(MinVal2) & vbNewLine & _
					   "Max2 = " & CStr(MaxVal2)
				MsgBox(msg2, MsgBoxStyle.Exclamation, "Sanity Check")
			End If

			If CheckBoxVisibleFlag Then
				BlueOrBlackX.BlueOrBlackInitCheckBox(CheckBox1, 25)
				With CheckBox1
					.Text = CheckBoxCaption
					.Visible = True
				End With
				CheckBoxRoutX.CheckBoxSetValue(CheckBox1, CheckBoxValue)
			End If

			SetPictureRout.FormSetIconFromImageList(Me, CaptionImageList, CaptionIconId, 1)

			SelectAllOnEnterRout.SelectAllOnEnterNumericUpDown(NumericUpDown1)
			SelectAllOnEnterRout.SelectAllOnEnterNumericUpDown(NumericUpDown2)

			' Clamping must come before the spinners get their Value, because NumericUpDown throws
			' when Value is outside Minimum..Maximum. Example: MinVal1 = 1, MaxVal1 = 10, Value1 =
			' 0 gives Value1 = 1.
			If (Value1 < MinVal1) Then
				Value1 = MinVal1
			End If

			If (Value1 > MaxVal1) Then
				Value1 = MaxVal1
			End If

			If (Value2 < MinVal2) Then
				Value2 = MinVal2
			End If

			If (Value2 > MaxVal2) Then
				Value2 = MaxVal2
			End If

			OrigValue1 = Value1
			OrigValue2 = Value2

			Me.Text = FormCaption
			lblHeader1.Text = Header1
			lblHeader2.Text = Header2

			' Minimum and Maximum are set before Value so that the assignment lands inside the new
			' range.
			With Me.NumericUpDown1
				.Minimum = MinVal1
				.Maximum = MaxVal1
				.Value = Value1
			End With

			With Me.NumericUpDown2
				.Minimum = MinVal2
				.Maximum = MaxVal2
				.Value = Value2
			End With

			' The typing limit is the digit count of the longer bound plus one. Example: Min 0 and
			' Max 250 give Max(1, 3) + 1 = 4.
			MaxLength1 = Math.Max(MinVal1.ToString().Length, MaxVal1.ToString().Length) + 1
			MaxLength2 = Math.Max(MinVal2.ToString().Length, MaxVal2.ToString().Length) + 1

			CenterRout.ButtonConsistentSpacing(True, Me.ClientRectangle.Width - 16, cmdOK, cmdCancel, Nothing, Nothing)

			CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

			ToolTip1.SetToolTip(Me.cmdMinimum1, "Set " & lblHeader1.Text & " to " & MinVal1)
			ToolTip1.SetToolTip(Me.cmdMaximum1, "Set " & lblHeader1.Text & " to " & MaxVal1)
			ToolTip1.SetToolTip(Me.cmdMinimum2, "Set " & lblHeader2.Text & " to " & MinVal2)
			ToolTip1.SetToolTip(Me.cmdMaximum2, "Set " & lblHeader2.Text & " to " & MaxVal2)

			cmdMinimum1.Text = MinVal1.ToString()
			cmdMaximum1.Text = MaxVal1.ToString()
			cmdMinimum2.Text = MinVal2.ToString()
			cmdMaximum2.Text = MaxVal2.ToString()

			' lblHidden serves as a measuring tool: each button caption is padded with two spaces
			' on each side and set on the label, and the widest resulting label width is kept for
			' all four buttons.
			WidthInt = 0
			lblHidden.Text = "  " & cmdMinimum1.Text & "  "
			If lblHidden.Width > WidthInt Then
				WidthInt = lblHidden.Width
			End If
			lblHidden.Text = "  " & cmdMaximum1.Text & "  "
			If lblHidden.Width > WidthInt Then
				WidthInt = lblHidden.Width
			End If
			lblHidden.Text = "  " & cmdMinimum2.Text & "  "
			If lblHidden.Width > WidthInt Then
				WidthInt = lblHidden.Width
			End If
			lblHidden.Text = "  " & cmdMaximum2.Text & "  "
			If lblHidden.Width > WidthInt Then
				WidthInt = lblHidden.Width
			End If
			' Both Max buttons are placed directly to the right of the Min buttons, using the
			' first row's Left for both rows.
			LeftInt = cmdMinimum1.Left + WidthInt

			cmdMinimum1.Width = WidthInt
			cmdMaximum1.Width = WidthInt
			cmdMaximum1.Left = LeftInt

			cmdMinimum2.Width = WidthInt
			cmdMaximum2.Width = WidthInt
			cmdMaximum2.Left = LeftInt

			lblHidden.Visible = False

			' Makes room for the check box. The buttons drop 32 pixels, the check box drops 16,
			' and the form grows by 32 and moves up 16.
			If CheckBoxVisibleFlag Then
				Delta1Int = 16
				With Me
					Dim Delta2Int As Int32 = 2 * Delta1Int
					cmdReset.Top = cmdReset.Top + Delta2Int
					cmdOK.Top = cmdOK.Top + Delta2Int
					cmdCancel.Top = cmdCancel.Top + Delta2Int
					CheckBox1.Top = CheckBox1.Top + Delta1Int
					Me.Height = Me.Height + Delta2Int
					Me.Top = Me.Top - Delta1Int
				End With
			End If

		Catch excp As System.Exception

			ExceptionRout.ExceptionMessage(excp, "")

		End Try

	End Sub

	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

		MeOk()

	End Sub

	Private Sub MeOk()

		Dim msg As String

		Try

			Value1 = CInt(NumericUpDown1.Value)
			Value2 = CInt(NumericUpDown2.Value)

			' With Option Strict Off, the Int16 result of the And converts to Boolean, so any
			' nonzero result counts as set. A failed check leaves the dialog open and OkayFlag
			' False.
			If (OptionMask And 1) Then
				If Value1 > Value2 Then
					msg = """" & lblHeader1.Text & """ must be <= """ & lblHeader2.Text & """"
					MsgBox(msg, MsgBoxStyle.OkOnly, Me.Text)
					Misc.SetFocusTo(NumericUpDown1)
					Exit Sub
				End If
			End If

			' The check box is read back only on OK, so after a cancel the caller keeps its own
			' CheckBoxValue.
			If CheckBoxVisibleFlag Then
				CheckBoxValue = CheckBoxRoutX.CheckBoxIsChecked(CheckBox1)
			End If

			OkayFlag = True

			Me.Close()

		Catch excp As System.Exception

			ExceptionRout.ExceptionMessage(excp, "")

		End Try

	End Sub

	Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

		Me.Close()

	End Sub

	''' <summary>
	''' Assigning the originals raises ValueChanged, which recomputes the Reset button and the
	''' Min/Max buttons.
	''' </summary>
	Private Sub cmdReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset.Click

		Try

			With Me
				.NumericUpDown1.Value = OrigValue1
				.NumericUpDown2.Value = OrigValue2
				Misc.SetFocusTo(.NumericUpDown1)
			End With

		Catch excp As System.Exception

			ExceptionRout.ExceptionMessage(excp, "")

		End Try

	End Sub

	''' <summary>
	''' When the text already holds MaxLength1 characters, top-row digit keys are swallowed. Numeric
	''' keypad keys (Keys.NumPad0 to NumPad9) lie outside D0..D9 and are not blocked here.
	''' </summary>
	Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown

		If MaxLength1 > 0 Then
			If NumericUpDown1.Text.Length >= MaxLength1 Then
				If (e.KeyCode >= Keys.D0) AndAlso (e.KeyCode <= Keys.D9) Then
					e.SuppressKeyPress = True
					e.Handled = True
				End If
			End If
		End If

	End Sub

	''' <summary>
	''' Enables Reset on any keystroke, before the value has changed; ValueChanged later recomputes
	''' it from the actual values.
	''' </summary>
	Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress

		cmdReset.Enabled = True

	End Sub

	''' <summary>
	''' Strips characters outside the regex class from the typed text. Example: "12a" becomes "12",
	''' which differs from the original, so the text is rewritten; "-5" is unchanged and left alone.
	''' </summary>
	Private Sub NumericUpDown1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyUp

		Dim SenderNumericUpDown As NumericUpDown

		SenderNumericUpDown = CType(sender, NumericUpDown)
		Dim Text1 As String = SenderNumericUpDown.Text
		Dim Regex1 As Regex = New Regex("[^-?0-9]") ' Allow "-"
		Dim Text2 As String = Regex1.Replace(Text1, String.Empty)
		If (Text2 <> Text1) And ("-" & Text2 <> Text1) Then
			SenderNumericUpDown.Text = Text2
		End If

	End Sub

	''' <summary>
	''' Same digit-count limit as the first spinner, using MaxLength2.
	''' </summary>
	Private Sub NumericUpDown2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown2.KeyDown

		If MaxLength2 > 0 Then
			If NumericUpDown2.Text.Length >= MaxLength2 Then
				If (e.KeyCode >= Keys.D0) AndAlso (e.KeyCode <= Keys.D9) Then
					e.SuppressKeyPress = True
					e.Handled = True
				End If
			End If
		End If

	End Sub

	Private Sub NumericUpDown2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown2.KeyPress

		cmdReset.Enabled = True

	End Sub

	''' <summary>
	''' Same character filter as NumericUpDown1_KeyUp, applied to the second spinner.
	''' </summary>
	Private Sub NumericUpDown2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown2.KeyUp

		Dim SenderNumericUpDown As NumericUpDown

		SenderNumericUpDown = CType(sender, NumericUpDown)
		Dim Text1 As String = SenderNumericUpDown.Text
		Dim Regex1 As Regex = New Regex("[^-?0-9]") ' Allow "-"
		Dim Text2 As String = Regex1.Replace(Text1, String.Empty)
		If (Text2 <> Text1) And ("-" & Text2 <> Text1) Then
			SenderNumericUpDown.Text = Text2
		End If

	End Sub

	''' <summary>
	''' ValueChanged fires only when the value actually changes. That happens on typing, spinning,
	''' Reset, or the Min/Max buttons.
	''' </summary>
	Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
		UpdateReset()
		MeUpdateOne()
	End Sub

	''' <summary>
	''' Reset stays enabled while either spinner differs from its original. Example: originals 3 and
	''' 7 with current values 3 and 8 enable it.
	''' </summary>
	Private Sub UpdateReset()
		cmdReset.Enabled = (CInt(NumericUpDown1.Value) <> OrigValue1) Or (CInt(NumericUpDown2.Value) <> OrigValue2)
	End Sub

	Private Sub NumericUpDown2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown2.ValueChanged
		UpdateReset()
		MeUpdateTwo()
	End Sub

	''' <summary>
	''' Setting the bound raises ValueChanged, which then disables this button through MeUpdateOne.
	''' </summary>
	Private Sub cmdMinimum1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMinimum1.Click

		NumericUpDown1.Value = MinVal1
		Misc.SetFocusTo(NumericUpDown1)

	End Sub

	Private Sub cmdMaximum1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMaximum1.Click

		NumericUpDown1.Value = MaxVal1
		Misc.SetFocusTo(NumericUpDown1)

	End Sub

	Private Sub cmdMinimum2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMinimum2.Click

		NumericUpDown2.Value = MinVal2
		Misc.SetFocusTo(NumericUpDown2)

	End Sub

	Private Sub cmdMaximum2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMaximum2.Click

		NumericUpDown2.Value = MaxVal2
		Misc.SetFocusTo(NumericUpDown2)

	End Sub

	''' <summary>
	''' A shortcut button is disabled when the spinner already holds its bound. Example: with range
	''' 1..10 and value 1, Min is disabled and Max stays enabled.
	''' </summary>
	Private Sub MeUpdateOne()
		Dim Value As Int32
		Value = CInt(NumericUpDown1.Value)
		cmdMinimum1.Enabled = (Value <> MinVal1)
		cmdMaximum1.Enabled = (Value <> MaxVal1)
	End Sub

	''' <summary>
	''' Mirrors MeUpdateOne for the second spinner and its two buttons.
	''' </summary>
	Private Sub MeUpdateTwo()
		Dim Value As Int32
		Value = CInt(NumericUpDown2.Value)
		cmdMinimum2.Enabled = (Value <> MinVal2)
		cmdMaximum2.Enabled = (Value <> MaxVal2)
	End Sub

End Class
End Namespace
