' Lets the user tick which genres apply to one dancer; the caller fills the public fields before
' showing the form and reads FlagsString, ProseStr, ReturnValue and FlagTableWasEditedFlag after
' it closes. On load, InitCheckBoxes builds one check box per genre, set out in columns sized to
' the longest name, and MePopulateCheckBoxes ticks those whose Tag id appears in a comma-delimited
' flag string. GetInfoFromCheckBoxes turns the ticks back into that id string plus a readable list
' of names, which OK stores only when the ids differ. Edit lets the genre table change, then
' rebuilds the boxes while keeping the current ticks.
Namespace sqrot
Friend Class frmFlagEditByDancer
	Inherits System.Windows.Forms.Form
	Private Const UPPER_LEFT As Integer = 16
	Private Const UPPER_TOP As Integer = 40
	Private Const DELTA_ROW As Integer = 20

	Public DancerName As String = ""
	Public NGenre As Integer
	''' <summary>
	''' GenreNameArray is read at indexes 1 through NGenre when measuring names; GenreIdArray
	''' supplies each box's Tag.
	''' </summary>
	Public GenreIdArray() As Integer
	Public GenreNameArray() As String
	''' <summary>
	''' Ids wrapped in commas, such as ",3,17,", with an empty string when no box is ticked.
	''' </summary>
	Public FlagsString As String = ""
	Public ProseStr As String = ""
	Public ReturnValue As MsgBoxResult
	Public FlagTableWasEditedFlag As Boolean = False
	Public IsDebugFlag As Boolean = False

	''' <summary>
	''' True until the first Activated event, so focus is moved to Cancel only once per load.
	''' </summary>
	Dim ThisFormFtt As Boolean = True

	Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
		Close()
	End Sub

	''' <summary>
	''' ReturnValue stays Cancel, as set in Me_Load, unless the ticked ids differ from FlagsString.
	''' Boxes are read in alphabetical order, so ",17,3," coming in and the same two ticks going out
	''' as ",3,17," still counts as a change.
	''' </summary>
	Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
		Try
			Dim NewFlagString As String = "", NewProseStr As String = ""

			GetInfoFromCheckBoxes(NewFlagString, NewProseStr)
			If Not (NewFlagString = FlagsString) Then 'one of the flags was changed
				FlagsString = NewFlagString
				ProseStr = NewProseStr
				ReturnValue = MsgBoxResult.Ok
			End If

			Close()
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
		' FlagsString changes only on OK, so this restores the ticks the form was opened with,
		' even after Edit.
		MePopulateCheckBoxes(FlagsString)
	End Sub
	Private Sub Me_Activated(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Activated
		If ThisFormFtt Then
			ThisFormFtt = False
			SetFocusTo(cmdCancel)
		End If
	End Sub

	Private Sub Me_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
		Try
			ReturnValue = MsgBoxResult.Cancel
			FlagTableWasEditedFlag = False
			ThisFormFtt = True

			Call HandlerAddCloseFormOnEscapeOrControlQ(Me)

			' In debug mode cmdSetAll takes the place of cmdEdit, which is hidden along with help
			' below.
			If IsDebugFlag Then
                SetPictureRout.FormSetIcon((Me), 139) 'DebugPicture
				Text = "Debug Generate Tip"
				CenterRout.ButtonMove(cmdSetAll, cmdEdit.Left, cmdEdit.Top, -1)
			Else
                SetPictureRout.FormSetIcon((Me), 88) 'KnobIconPicture
				Text = "Flags for Dancer"
				cmdSetAll.Visible = False
			End If

            SetPictureRout.ButtonSetPicture(cmdReset, 10, 0)
            SetPictureRout.ButtonSetPicture(cmdClearAll, 54, 0)
            SetPictureRout.ButtonSetPicture(cmdOK, 89, 0)
            SetPictureRout.ButtonSetPicture(cmdCancel, 90, 0)
            SetPictureRout.ButtonSetPicture(cmdHelpFlags, 113, 0)
            SetPictureRout.ButtonSetPicture(cmdEdit, 70, 1)

			lblTitle.Text = DancerName

			'make panels transparent to avoid weird color behind buttons
			PanelLeftButtons.BackColor = SystemColors.Control
			PanelRightButtons.BackColor = SystemColors.Control

			cmdEdit.Visible = Not IsDebugFlag
			cmdHelpFlags.Visible = Not IsDebugFlag

			' The boxes must exist before MePopulateCheckBoxes can find them by name.
			InitCheckBoxes()
			MePopulateCheckBoxes(FlagsString)
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub InitCheckBoxes()
		Try
			'Figure out spacing
			Dim MaxFontSiz As Integer = 8, MaxLabelPix As Integer, Spacing As Integer
			Dim Ctl As System.Windows.Forms.Control
			If IsDebugFlag Then MaxFontSiz = 10
			lblHidden.Font = New Font("Microsoft Sans Serif", Convert.ToSingle(MaxFontSiz), FontStyle.Bold)
			' Spacing is the widest bold name plus 24, plus a 16 gap added after the loop.
			For J As Integer = 1 To NGenre
				lblHidden.Text = GenreNameArray(J)
				Spacing = 24 + lblHidden.Width
				If Spacing > MaxLabelPix Then MaxLabelPix = Spacing
			Next J
			Spacing = MaxLabelPix + 16
			'== ModulePriority Alphabetize the genres
			Dim K(NGenre) As Integer, KX(NGenre) As Integer
			' K is walked below as a chain: K(0) is the first name's index and K(i) the index
			' after i.
			QSSort(GenreNameArray, NGenre, K, KX, False)

			'== Determine maximum number of items per column
			Dim RowsPerCol As Integer
			' Up to 10 genres make one column, up to 32 two, more three; for example 25 gives 13
			' rows and 40 gives 14.
			If NGenre <= 10 Then
				RowsPerCol = NGenre
			Else
				If NGenre <= 32 Then
					RowsPerCol = (NGenre + 1) \ 2 '2 columns
				Else
					RowsPerCol = (NGenre + 2) \ 3 '3 columns
				End If
			End If

			'== Delete existing genre checkboxes from the form if any exist
			Dim GenreFlag As Boolean
			' Disposing a box takes it out of Controls while the pass walks that collection, so
			' passes repeat until one finds no CheckBox. Every CheckBox directly on the form goes,
			' not just genre boxes.
			Do
				GenreFlag = False
				For Each Ctl In Controls
					If TypeName(Ctl) = "CheckBox" Then
						GenreFlag = True
						Ctl.Dispose()
					End If
				Next Ctl
			Loop Until Not GenreFlag

			Dim TopMost As Integer, LeftMost As Integer, MaxTop As Integer, MaxLeft As Integer, LastK As Integer, MaxCol As Integer
			LeftMost = UPPER_LEFT
			TopMost = UPPER_TOP
			MaxTop = TopMost
			MaxLeft = LeftMost

			LastK = NGenre - 1
			'Define new genre buttons
			MaxCol = 0
			For Z1 As Integer = 0 To LastK
				Dim NewcmdBut As System.Windows.Forms.CheckBox = New System.Windows.Forms.CheckBox
				With NewcmdBut
					.Location = New System.Drawing.Point(LeftMost, TopMost)
					.Name = MeGetName(Z1)
					.Text = "Text" & Format(Z1, "00")
					.Font = New Font("Microsoft Sans Serif", Convert.ToSingle(MaxFontSiz)) 'regular
					.AutoSize = True
					.Visible = True
				End With
				Controls.Add(NewcmdBut)
				BlueOrBlackInitCheckBox(NewcmdBut, 1)
				' MaxLeft ends as the left edge of the last column and MaxTop one row below the
				' lowest box.
				If (LeftMost > MaxLeft) Then
					MaxLeft = LeftMost
				End If
				TopMost = TopMost + DELTA_ROW
				If (TopMost > MaxTop) Then
					MaxTop = TopMost
				End If
				MaxCol = MaxCol + 1
				' After RowsPerCol boxes, the next box starts a new column at the top.
				If (MaxCol >= RowsPerCol) Then
					MaxCol = 0
					TopMost = UPPER_TOP
					LeftMost = LeftMost + Spacing
				End If
			Next Z1
			'== Assign names
			Dim BoxTextIndex As Integer
			BoxTextIndex = K(0)
            For Z1 As Integer = 0 To NGenre - 1
                ' Boxes are in creation order, so chk00 gets the first name in the chain, and so
                ' on down the columns.
                With NthCheckBox(Z1)
                    .Text = GenreNameArray(BoxTextIndex)
                    .Visible = True
                    .Tag = GenreIdArray(BoxTextIndex)
                End With
                BoxTextIndex = K(BoxTextIndex)
            Next Z1

			'== Resize to accomodate the content
			MaxTop = MaxTop + DELTA_ROW + 8
			CenterRout.PanelMove(PanelLeftButtons, UPPER_LEFT, MaxTop, -1)
			MaxLeft = MaxLeft + Spacing
			' The form must be wide enough to hold both button panels side by side even when there
			' are few columns.
			Dim MinLeft As Integer = PanelLeftButtons.Left + PanelLeftButtons.Width + UPPER_LEFT + PanelRightButtons.Width + 16
			If (MaxLeft < MinLeft) Then
				MaxLeft = MinLeft
			End If
			CenterRout.PanelMove(PanelRightButtons, (MaxLeft - PanelRightButtons.Width - UPPER_LEFT), MaxTop, -1)
			MaxTop = MaxTop + PanelLeftButtons.Height + UPPER_LEFT
			' The outer size minus the client size is the border and caption, so adding the needed
			' client size fits the form to its content.
			Height = Height - Me.ClientRectangle.Height + MaxTop
			Width = Width - Me.ClientRectangle.Width + MaxLeft

			Dim CondFlag As Boolean = (NGenre > 0) 'this condition determines whether these buttons are enabled
			cmdReset.Enabled = CondFlag
			cmdClearAll.Enabled = CondFlag
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

	End Sub
    Private Sub MePopulateCheckBoxes(PassedStr As String)

        Try
            For J As Integer = 0 To NGenre - 1
                Dim f As CheckBox = NthCheckBox(J)
                ' The commas round the id keep Tag 7 from matching inside ",17,"; an empty string
                ' unticks every box.
                Dim IsTickedFlag As Boolean = (InStr(PassedStr, "," & f.Tag.ToString & ",") > 0)
                CheckBoxSetValue(f, IsTickedFlag)
            Next J
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub cmdClearAll_Click(sender As Object, e As EventArgs) Handles cmdClearAll.Click
		For J As Integer = 0 To NGenre - 1
			Dim f As CheckBox = NthCheckBox(J)
			If CheckBoxIsChecked(f) Then
				CheckBoxSetValue(f, False)
			End If
		Next J

	End Sub

	Private Function MeGetName(J As Integer) As String
		' For example 5 gives "chk05" and 123 gives "chk123".
		Return "chk" & Format(J, "00")
	End Function

	'== ModulePriority Find checkbox by name short of the index in Me
	Private Function NthCheckBox(ByVal J As Integer) As Windows.Forms.CheckBox
		Dim RetVal As Windows.Forms.CheckBox = Nothing
		Dim TheName As String = MeGetName(J)
		For Each Ctl As Windows.Forms.Control In Me.Controls
			If (Ctl.Name = TheName) Then
				RetVal = CType(Ctl, Windows.Forms.CheckBox)
			End If
		Next
		Return RetVal
	End Function

	Private Sub cmdHelpFlags_Click(sender As Object, e As EventArgs) Handles cmdHelpFlags.Click
		HelpDatabase.ShowUniqueId(8, 0)
	End Sub
	Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
		Dim NewFlagString As String = "", NewProseStr As String = ""
		Try
			' Ticks are captured before the rebuild so unsaved choices survive it; boxes whose
			' genre ids no longer exist simply disappear.
			GetInfoFromCheckBoxes(NewFlagString, NewProseStr)

            Dim TableWasEditedFlag As Boolean
            DancerFlags.EditTable(TableWasEditedFlag)
            ' Once set it stays True, even if a later edit changes nothing.
            If TableWasEditedFlag Then FlagTableWasEditedFlag = True

            DancerFlags.GenreGetData(NGenre, GenreIdArray, GenreNameArray)
            InitCheckBoxes()
			MePopulateCheckBoxes(NewFlagString)
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub
	'== 150627 Subroutine that returns values in the checkboxes, including flags and prose
	Private Sub GetInfoFromCheckBoxes(ByRef NewFlagsString As String, ByRef NewProseString As String)
		Try
			NewFlagsString = ","
			NewProseString = ","
			For J As Integer = 0 To NGenre - 1
				Dim f As CheckBox = NthCheckBox(J)
				If CheckBoxIsChecked(f) Then
					NewFlagsString = NewFlagsString & f.Tag.ToString & ","
					NewProseString = NewProseString & f.Text & ","
				End If
			Next J
			' Only a bare "," is this short, since any ticked id adds at least two characters.
			If NewFlagsString.Length <= 2 Then
				NewFlagsString = ""
				NewProseString = ""
			End If
            ' Drops the outer commas and spaces the rest, so ",Waltz,Tango," becomes "Waltz,
            ' Tango".
            If NewProseString.Length > 2 Then NewProseString = Mid(NewProseString, 2, NewProseString.Length - 2).Replace(",", ", ")

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	''' <summary>
	''' Only reachable in debug mode, where this button is shown.
	''' </summary>
	Private Sub cmdSetAll_Click(sender As System.Object, e As System.EventArgs) Handles cmdSetAll.Click
		For J As Integer = 0 To NGenre - 1
			Dim f As CheckBox = NthCheckBox(J)
			If Not CheckBoxIsChecked(f) Then
				CheckBoxSetValue(f, True)
			End If
		Next J

	End Sub

End Class
End Namespace
