' Edits one dancer's entry in a single rotation. The form loads that dancer's rotation record into
' a local copy and shows it in check boxes, option buttons, three checked-list toolbars and a
' partner combo. It writes the record back only when the user saves. Toolbar clicks and field
' edits update the New* working values and a dirty flag, which drives the caption's trailing
' asterisk and the Reset and Save buttons. Saving validates the names and the partner choice,
' writes the record, then updates the old and new partner rows so that the pairing is recorded on
' both dancers. The caller sets PassedRotationRec, DancerId and ShowDancerInfoButtonFlag before
' showing the form, and reads ModifiedFlag, CancelledFlag, ReturnedRole and InvokeDancerInfoFlag
' afterwards.
#Region "Imports statements"

Imports Microsoft.Win32
Imports System.Drawing.Image
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
#End Region

Namespace sqrot
Friend Class frmRotationItemEdit
	Inherits System.Windows.Forms.Form
#Region "Constant declarations"

	''' <summary>
	''' Positions of the status toolbar buttons inside TB. The member dimension is the array upper
	''' bound, so TB has five slots.
	''' </summary>
	Private Enum IM
		READY = 0
		MUST_DANCE = 1
		SITOUT = 2
		ABSENT = 3
		dimension = 4
	End Enum

	''' <summary>
	''' Positions of the role toolbar buttons inside TC. The saved role codes are separate: Boy is
	''' 1, Girl is 2 and Any is 3.
	''' </summary>
	Private Enum JM
		BOY = 0
		GIRL = 1
		ANY = 2
		dimension = 3
	End Enum

	''' <summary>
	''' Positions of the category toolbar buttons inside TK. They map to the CATEGORY_NORMAL,
	''' CATEGORY_STUDENT and CATEGORY_ANGEL constants.
	''' </summary>
	Private Enum KM
		NORMAL = 0
		STUDENT = 1
		ANGEL = 2
		dimension = 3
	End Enum
#End Region
#Region "Public variable declarations"

    ''' <summary>
    ''' The caller must set this and DancerId before the form loads. Me_Load uses them to read the
    ''' record, and the saves use them to target the partner rows.
    ''' </summary>
    Public PassedRotationRec As DataStructuresX.RotationRecord
	Public DancerId As Integer
	Public ModifiedFlag As Boolean = False
	''' <summary>
	''' Starts True and is cleared only by a successful save, so closing by any other path reports a
	''' cancel.
	''' </summary>
	Public CancelledFlag As Boolean = True
	''' <summary>
	''' Holds the role stored in the record when the form opens. It is replaced by NewRole only
	''' after a successful save.
	''' </summary>
	Public ReturnedRole As Integer
    Public ShowDancerInfoButtonFlag As Boolean
    ''' <summary>
    ''' Set by the Dancer Info button. It is cleared again if the user answers Cancel to the save
    ''' prompt while closing.
    ''' </summary>
    Public InvokeDancerInfoFlag As Boolean = False

#End Region
#Region "Private variable declarations"

	''' <summary>
	''' Passed to ToolbarRoutX.TbInit and TbAddWithCaption. The click handlers compare a clicked
	''' item's Tag with these entries to tell which button was pressed.
	''' </summary>
	Private TB(IM.dimension) As Integer
	Private TK(KM.dimension) As Integer
	Private TC(JM.dimension) As Integer

	''' <summary>
	''' True while the controls differ from the loaded record. It controls the caption asterisk, the
	''' Reset and Save buttons, and the save prompt on close.
	''' </summary>
	Private DirtyFlag As Boolean = False
	''' <summary>
	''' While True, SetDirtyFlag does nothing, so filling the controls during Me_Load does not mark
	''' the form as changed.
	''' </summary>
	Private LoadIpFlag As Boolean = True
	''' <summary>
	''' While True, a change of partner selection does not overwrite the couple name with a default
	''' one. It is set during PopulateFields and PopulatePartnerList.
	''' </summary>
	Private PopulateIpFlag As Boolean = False
	''' <summary>
	''' Chooses "First Last" or "Last, First" for the partner list. It is read from the registry on
	''' load and written back on close.
	''' </summary>
	Private SortNameByFirstFlag As Boolean = True

	''' <summary>
	''' True until the first activation, so initial focus goes to the long name box only once.
	''' </summary>
	Private ThisFormFtt As Boolean = True

	''' <summary>
	''' Working values shown by the toolbars and the preferred-role combo. PopulateFields seeds them
	''' from the record, the toolbar clicks change them, and MeSaveChanges copies them into the
	''' record.
	''' </summary>
	Private NewCategory As Integer
	Private NewRole As Integer
	Private NewPreferredRole As Integer
	Private NewStatus As Integer
    Private LocalCaption As String

	''' <summary>
	''' Number of distinct partner candidates. The four arrays below are 1-based, in the same order,
	''' and slot 0 is unused.
	''' </summary>
	Private NPartner As Integer
    Private ArrayPartnerId() As Integer
    Private ArrayCoupleName() As String
    Private ArrayPartnerFirstName() As String
    Private ArrayPartnerLastName() As String

    ''' <summary>
    ''' The form's own copy of the dancer's rotation row. Reset restores the controls from it, and
    ''' MeSaveChanges fills it and writes it.
    ''' </summary>
    Private LocalRotDancerRec As DataStructuresX.RotDancerRecord

#End Region
#Region "Event handlers"

	Private Sub chkPaid_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPaid.CheckStateChanged
		SetDirtyFlag(True)
		' Keeps the paid thumbnail in step with the check box.
		UpdateThumbs()
	End Sub

	Private Sub chkSquareN_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSquareN.CheckStateChanged
		SetDirtyFlag(True)
	End Sub

	Private Sub chkStarTipA_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkStarTipA.CheckStateChanged
		SetDirtyFlag(True)
	End Sub

	Private Sub chkStarTipB_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkStarTipB.CheckStateChanged
		SetDirtyFlag(True)
	End Sub

	Private Sub chkStarTipC_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkStarTipC.CheckStateChanged
		SetDirtyFlag(True)
	End Sub

	Private Sub chkOkWithSingle_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOkWithSingle.CheckStateChanged
		SetDirtyFlag(True)
		' Clear Partner and Default Couple Name depend on the partner combo, so the buttons are
		' refreshed here as well.
		UpdateButtons()
	End Sub

	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		' Clearing DirtyFlag before Close stops Me_FormClosing from asking whether to save.
		DirtyFlag = False
		CancelledFlag = True
		Close()
	End Sub

	''' <summary>
	''' Closes the form only if MeSaveChanges did not set CancelFlag, so a declined warning or a
	''' validation error keeps the dialog open. A successful save clears DirtyFlag, so the closing
	''' handler does not ask again.
	''' </summary>
	Private Sub MeSaveAndExit()
		Dim CancelFlag As Boolean

		CancelFlag = False
		MeSaveChanges(CancelFlag)
		If (CancelFlag) Then
		Else
			Close()
		End If
	End Sub

	Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
		' Reloads the controls from the unchanged local record. Filling the controls fires change
		' events that mark the form dirty, so the flag is cleared afterwards.
		PopulateFields()
		SetDirtyFlag(False)
	End Sub

	Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		If (ThisFormFtt) Then
			ThisFormFtt = False
			SetFocusTo(txtLongName)
		End If
	End Sub

	''' <summary>
	''' Call order matters here. ToolbarInitialize must run before PopulateFields, because
	''' PopulateFields checks toolbar buttons. The partner combo and the preferred-role items must
	''' exist before PopulateFields selects items by their data.
	''' </summary>
	Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Try

            Dim LocalName As String
            ' Paired with ScannerDropPop in Me_FormClosed.
            ScannerDropPush()

			LoadIpFlag = True
			ThisFormFtt = True

			CancelledFlag = True
			ModifiedFlag = False

			CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

			optIn1Out1.Text = "In 1, Out 1"
			optIn2Out1.Text = "In 2, Out 1"
			optIn3Out1.Text = "In 3, Out 1"
			optIn1Out2.Text = "In 1, Out 2"
			optIn1Out3.Text = "In 1, Out 3"
			optIn2Out2.Text = "In 2, Out 2"

			SetPictureRout.ButtonSetPicture(cmdReset, 10, 0)
			SetPictureRout.ButtonSetPicture(cmdSave, 89, 0)
			SetPictureRout.ButtonSetPicture(cmdCancel, 90, 0)

			SetPictureRout.ButtonSetPicture(cmdPartnerSort, 79, 0)
			SetPictureRout.ButtonSetPicture(cmdPartnerClear, 54, 0)
			SetPictureRout.ButtonSetPicture(cmdCoupleNameSwap, 85, 0)
			SetPictureRout.ButtonSetPicture(cmdCoupleNameClear, 54, 0)
			SetPictureRout.ButtonSetPicture(cmdCoupleNameDefault, 86, 0)

            SetPictureRout.ButtonSetPicture(cmdHelp, 113, 0)

            SetPictureRout.ButtonSetPicture(cmdDancerInfo, 135, 0)

			BlueOrBlackX.BlueOrBlackInitAll(Me, 1)
			SortNameByFirstFlag = RegistryX.RegistryReadBoolean("PartnerSortByFirstName", True)

            SQROTX.FieldImageInit(FieldImagePaid, System.Convert.ToInt16(SQROTX.GifCurrency), lblF2, 1)
            SQROTX.FieldImageInit(FieldImageTag, 18, lblHeaderTag, 1)
            SQROTX.FieldImageInit(FieldImageAttributes, 31, frameAttributes, 2)
            SQROTX.FieldImageInit(FieldImageStarTips, 26, frameStarTips, 2)

            panelPaid.BackColor = SystemColors.Control

            ' Substitutes the rotation's SquareN into the caption. For example, "Square N" with
            ' SquareN = 4 becomes "Square 4".
            chkSquareN.Text = chkSquareN.Text.Replace("quare N", "quare " & PassedRotationRec.SquareN)

            SetPictureRout.FormSetIcon(Me, 22)

            ' The record read here is what the form edits, and its role seeds ReturnedRole.
            LocalRotDancerRec = RotDancerRecRead(3, PassedRotationRec.RotationId, DancerId, 0)

            ReturnedRole = LocalRotDancerRec.Role

            LocalName = SqrotDatabaseX.DancerNameFromDancerId(DancerId)

            With lblDancerName
                .Text = LocalName
                ' Right-aligns the label 8 pixels from the form's client edge. The same is done
                ' for lblId below.
                .Left = ClientRectangle.Width - .Width - 8
            End With

            ' At this point txtLongName has not been filled yet. SetDirtyFlag rebuilds this
            ' caption with the loaded name once loading finishes.
            LocalCaption = "Edit Dancer this Rotation - " & txtLongName.Text.Trim & "  --  (" & LocalName & ")"

            Dim Teststring As String = "ID: " & DancerId
            Dim GlobalId As Int32 = GlobalDatabaseX.DancerIdToGlobalId(DancerId)
            ' The global ID is shown only when the lookup returns a positive value.
            If (GlobalId > 0) Then
                Teststring &= "     GID: " & GlobalId
            End If
            With lblId
                .Text = Teststring
                .Left = ClientRectangle.Width - .Width - 8
            End With

            cmdDancerInfo.Visible = ShowDancerInfoButtonFlag

            ToolbarInitialize()

			' The item data for "-", Boy and Girl is -1, 1 and 2. Saving reads the data back with
			' ComboBoxItemDataOrNegOne, so no selection also gives -1.
			ComboBoxAddItem(ComboPreferredRole, "-", -1)
			ComboBoxAddItem(ComboPreferredRole, "Boy", 1)
			ComboBoxAddItem(ComboPreferredRole, "Girl", 2)

			PopulatePartnerList()
			PopulateFields()

            FieldImagePaid.Top = FieldImagePaid.Top + 2

			' Loading is over, so later control changes count as edits.
			LoadIpFlag = False
			' DirtyFlag is forced True so that the following SetDirtyFlag(False) is not skipped as
			' "no change". That call then builds the clean caption and disables Reset and Save.
			DirtyFlag = True

			SetDirtyFlag(False)

            SelectAllOnEnterRout.SelectAllOnEnterTextBox(txtCoupleName)
            SelectAllOnEnterRout.SelectAllOnEnterTextBox(txtLongName)
            SelectAllOnEnterRout.SelectAllOnEnterTextBox(txtTag)

		Catch excp As System.Exception
			ExceptionMessage(excp, "")
		End Try
	End Sub

	Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		' Persists the partner sort order chosen with cmdPartnerSort for the next time the form
		' opens.
		RegistryX.RegistryWriteBoolean("PartnerSortByFirstName", SortNameByFirstFlag)
		ScannerDropPop()
	End Sub

	Private Sub optAlwaysAvailable_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optAlwaysAvailable.CheckedChanged
		' CheckedChanged also fires for the option being unchecked. Only the newly checked option
		' marks the form dirty.
		If optAlwaysAvailable.Checked Then
			SetDirtyFlag(True)
		End If
	End Sub

	Private Sub optIn3Out1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optIn3Out1.CheckedChanged
		If optIn3Out1.Checked Then
			SetDirtyFlag(True)
		End If
	End Sub

	Private Sub optIn2Out1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optIn2Out1.CheckedChanged
		If optIn2Out1.Checked Then
			SetDirtyFlag(True)
		End If
	End Sub

	Private Sub optIn1Out1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optIn1Out1.CheckedChanged
		If optIn1Out1.Checked Then
			SetDirtyFlag(True)
		End If
	End Sub

	Private Sub ToolbarRole_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarRole.ItemClicked
		' The Static flag ignores a click that arrives while this handler is still running, for
		' example one raised by the toolbar updates below.
		Static ReEnterFlag As Boolean
		Dim ItemVal As Double

		If (ReEnterFlag) Then Exit Sub Else ReEnterFlag = True

		' Val of the item's Tag is matched against the TC entries. For example, a Tag equal to
		' TC(JM.GIRL) gives NewRole = 2. An unmatched Tag leaves NewRole unchanged.
		ItemVal = Val(eventArgs.ClickedItem.Tag)
		If (ItemVal = TC(JM.BOY)) Then
			NewRole = 1
		ElseIf (ItemVal = TC(JM.GIRL)) Then
			NewRole = 2
		ElseIf (ItemVal = TC(JM.ANY)) Then
			NewRole = 3
		End If

		UpdateToolbarRole(NewRole)
		SetDirtyFlag(True)

		ReEnterFlag = False
	End Sub

	Private Sub ToolbarCategory_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarCategory.ItemClicked
		Static ReEnterFlag As Boolean
		Dim ItemVal As Double

		If (ReEnterFlag) Then Exit Sub Else ReEnterFlag = True

		' A matched Tag selects one of the three CATEGORY constants. An unmatched Tag leaves
		' NewCategory as it was.
		ItemVal = Val(eventArgs.ClickedItem.Tag)
		If (ItemVal = TK(KM.NORMAL)) Then
			NewCategory = CATEGORY_NORMAL
		ElseIf (ItemVal = TK(KM.STUDENT)) Then
			NewCategory = CATEGORY_STUDENT
		ElseIf (ItemVal = TK(KM.ANGEL)) Then
			NewCategory = CATEGORY_ANGEL
		End If

		UpdateToolbarCategory(NewCategory)
		SetDirtyFlag(True)

		ReEnterFlag = False
	End Sub

	Private Sub txtCoupleName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCoupleName.TextChanged
		SetDirtyFlag(True)
		' Clear is enabled only when the couple name has non-blank text.
		UpdateCoupleNameSwap(txtCoupleName, cmdCoupleNameSwap)
		cmdCoupleNameClear.Enabled = (txtCoupleName.Text.Trim.Length > 0)
	End Sub

	Private Sub txtLongName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLongName.TextChanged
		' Mask bit 1 makes SetDirtyFlag rebuild the caption even when the form is already dirty,
		' so the caption follows the long name as it is typed.
		SetDirtyFlag(True, 1)
	End Sub

	Private Sub txtShortName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShortName.TextChanged
		SetDirtyFlag(True, 1)
	End Sub

	Private Sub txtTag_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTag.TextChanged
		SetDirtyFlag(True)
	End Sub
#End Region
#Region "Private functions"

	''' <summary>
	''' Builds the three toolbars as checked lists. Each one gets a callback that keeps a single
	''' button checked. The status buttons are added as Ready, Sitout, Absent, Must dance, but
	''' lookups go through TB, so the display order does not affect them.
	''' </summary>
	Private Sub ToolbarInitialize()
		Try

            ToolbarRoutX.TbInit(ToolbarRole, SQROTX.MasterImageList, TC)
            ToolbarRoutX.TbAddWithCaption(ToolbarRole, TC(JM.BOY), 61, "Boy", "Boy")
            ToolbarRoutX.TbAddWithCaption(ToolbarRole, TC(JM.GIRL), 62, "Girl", "Girl")
			ToolbarRoutX.TbAddWithCaption(ToolbarRole, TC(JM.ANY), 63, "Any", "     Any     ")
            ToolbarRoutX.TbMinimizeWidth(ToolbarRole, False)
            ToolbarRoutX.TbUseAsCheckedList(ToolbarRole, AddressOf RoleCheckedChanged)

            ToolbarRoutX.TbInit(ToolbarCategory, SQROTX.MasterImageList, TK)
            ToolbarRoutX.TbAddWithCaption(ToolbarCategory, TK(KM.NORMAL), 20, "Normal", "  Normal  ")
            ToolbarRoutX.TbAddWithCaption(ToolbarCategory, TK(KM.STUDENT), 18, "Student", "  Student  ")
            ToolbarRoutX.TbAddWithCaption(ToolbarCategory, TK(KM.ANGEL), 19, "Angel", "  Angel  ")
            ToolbarRoutX.TbMinimizeWidth(ToolbarCategory, False)
            ToolbarRoutX.TbUseAsCheckedList(ToolbarCategory, AddressOf CategoryCheckedChanged)

            ToolbarRoutX.TbInit(ToolbarStatus, SQROTX.MasterImageList, TB)
            ToolbarRoutX.TbAddWithCaption(ToolbarStatus, TB(IM.READY), 14, "Ready", "Ready")
            ToolbarRoutX.TbAddWithCaption(ToolbarStatus, TB(IM.SITOUT), 16, "Sitout", "Sitout")
            ToolbarRoutX.TbAddWithCaption(ToolbarStatus, TB(IM.ABSENT), 17, "Absent", "Absent")
            ToolbarRoutX.TbAddWithCaption(ToolbarStatus, TB(IM.MUST_DANCE), 15, "Must dance", " Must dance ")
            ToolbarRoutX.TbMinimizeWidth(ToolbarStatus, False)
            ToolbarRoutX.TbUseAsCheckedList(ToolbarStatus, AddressOf StatusCheckedChanged)
        Catch excp As System.Exception
            ExceptionMessage(excp, "")
        End Try
    End Sub

	Private Sub ToolbarStatus_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarStatus.ItemClicked
		Static ReEnterFlag As Boolean
		Dim ItemVal As Double

		If (ReEnterFlag) Then Exit Sub Else ReEnterFlag = True

		' Maps the clicked button to a stored status code: Ready 0, Must dance -4, Sitout -5 and
		' Absent -2. An unmatched Tag keeps the previous status.
		ItemVal = Val(eventArgs.ClickedItem.Tag)
		If (ItemVal = TB(IM.READY)) Then
			NewStatus = 0
		ElseIf (ItemVal = TB(IM.MUST_DANCE)) Then
			NewStatus = -4
		ElseIf (ItemVal = TB(IM.SITOUT)) Then
			NewStatus = -5
		ElseIf (ItemVal = TB(IM.ABSENT)) Then
			NewStatus = -2
		End If

		UpdateToolbarStatus(NewStatus)
		SetDirtyFlag(True)

		ReEnterFlag = False
	End Sub

	''' <summary>
	''' OptionMask bit 1 forces a refresh even when the flag value is unchanged. With the default of
	''' 0, a call that repeats the current state returns at once. Setting the flag rebuilds the
	''' caption from the current long name, adds " *" when dirty, and enables Reset and Save only
	''' when dirty.
	''' </summary>
	Private Sub SetDirtyFlag(ByVal NewBoolVal As Boolean, Optional ByVal OptionMask As Short = Nothing)
		Try
			If (LoadIpFlag) Then Exit Sub
			If ((OptionMask And 1) = 0) Then
				If (DirtyFlag = NewBoolVal) Then Exit Sub
			End If

			DirtyFlag = NewBoolVal

			LocalCaption = "Edit Dancer this Rotation - " & txtLongName.Text.Trim & "  --  (" & SqrotDatabaseX.DancerNameFromDancerId(DancerId) & ")"
			If (DirtyFlag) Then
				Me.Text = LocalCaption & " *"
			Else
				Me.Text = LocalCaption
			End If
			cmdReset.Enabled = DirtyFlag
			cmdSave.Enabled = DirtyFlag
		Catch excp As System.Exception
			ExceptionMessage(excp, "")
		End Try
	End Sub

	''' <summary>
	''' Function-key shortcuts. F2 toggles Paid and F5 toggles Square N. F6 to F12 choose Always
	''' available, then In 1/Out 1, In 2/Out 1, In 3/Out 1, In 1/Out 2, In 1/Out 3 and In 2/Out 2.
	''' Each case marks the key as handled.
	''' </summary>
	Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Select Case eventArgs.KeyCode
			Case System.Windows.Forms.Keys.F2
				eventArgs.Handled = True
                CheckBoxToggleValue(chkPaid)

            Case System.Windows.Forms.Keys.F5
                eventArgs.Handled = True
                CheckBoxToggleValue(chkSquareN)

            Case System.Windows.Forms.Keys.F6
                eventArgs.Handled = True
                optAlwaysAvailable.Checked = True

            Case System.Windows.Forms.Keys.F7
                eventArgs.Handled = True
                optIn1Out1.Checked = True

            Case System.Windows.Forms.Keys.F8
                eventArgs.Handled = True
                optIn2Out1.Checked = True

            Case System.Windows.Forms.Keys.F9
                eventArgs.Handled = True
                optIn3Out1.Checked = True

            Case System.Windows.Forms.Keys.F10
                eventArgs.Handled = True
                optIn1Out2.Checked = True

            Case System.Windows.Forms.Keys.F11
                eventArgs.Handled = True
                optIn1Out3.Checked = True

            Case System.Windows.Forms.Keys.F12
                eventArgs.Handled = True
                optIn2Out2.Checked = True
        End Select
    End Sub

	Private Sub Me_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim UserChoice As MsgBoxResult
		Dim Caption As String
		Dim CancelFlag As Boolean
		Try
			' Asks only when there are unsaved edits. Yes saves, and cancels the close if the save
			' was declined or failed. No closes and discards the edits. Cancel keeps the form
			' open.
			If (DirtyFlag) Then
				Caption = txtLongName.Text.Trim & vbCrLf & vbCrLf & "Save changes to this name?"
				UserChoice = MyMsgBox2(Caption, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, LocalCaption, MMB2.ME, 258, 0, 0, "", "", "")
				Select Case UserChoice
					Case MsgBoxResult.Yes
						CancelFlag = False
						MeSaveChanges(CancelFlag)
						If (CancelFlag) Then eventArgs.Cancel = True
					Case MsgBoxResult.No
                    Case MsgBoxResult.Cancel
                        eventArgs.Cancel = True
                        ' Cancel also withdraws a pending Dancer Info request, so the caller does
                        ' not act on a close that never happened.
                        InvokeDancerInfoFlag = False
                End Select
			End If
        Catch excp As System.Exception
            ExceptionMessage(excp, "")
        End Try
	End Sub

    ''' <summary>
    ''' Sets CancelFlag True when the user declines the warning or validation fails, and the caller
    ''' must then keep the dialog open. It returns without writing when nothing is dirty. An
    ''' exception is reported and sets CancelFlag True.
    ''' </summary>
    Private Sub MeSaveChanges(ByRef CancelFlag As Boolean)
        Dim ErrorMessage As New System.Text.StringBuilder
        Dim LocalCoupleName As String
        Dim LocalLongName As String
        Dim LocalShortName As String
        Dim LocalCoupleNameInDatabase As String
        Dim NewPartnerId As Integer
        Dim OldPartnerId As Integer
        Dim Statement As String
        Dim Result As MsgBoxResult
        Dim Caption As String

        Try
            CancelFlag = False

            ' Returns with CancelFlag False, so a form with no edits closes without writing
            ' anything.
            If (Not DirtyFlag) Then Exit Sub

            ' A value of -1 or less means no partner, including the blank first item whose data is
            ' -1.
            NewPartnerId = ComboBoxItemDataOrNegOne(comboPartnerList)
            OldPartnerId = LocalRotDancerRec.PartnerId

            ' Each name is cleaned the same way: angle brackets removed, ends trimmed, extra
            ' spaces removed. The stored couple name is cleaned the same way below, so the
            ' comparison with it further down is like for like.
            LocalCoupleName = RemoveExtraSpaces(RemoveAngleBrackets(txtCoupleName.Text).Trim, 0)
            LocalLongName = RemoveExtraSpaces(RemoveAngleBrackets(txtLongName.Text).Trim, 0)
            LocalShortName = RemoveExtraSpaces(RemoveAngleBrackets(txtShortName.Text).Trim, 0)
            LocalCoupleNameInDatabase = RemoveExtraSpaces(RemoveAngleBrackets(LocalRotDancerRec.CoupleName), 0)

            ' A dancer with no partner and Will dance w/Single unchecked gets a warning. Only OK
            ' continues; anything else sets CancelFlag and skips all validation and writing.
            If (NewPartnerId <= 0) And (Not CheckBoxIsChecked(chkOkWithSingle)) Then
                Caption = "'Partner' not specified, and 'Will dance w/Single' not checked." & vbCrLf & vbCrLf & "Dancer will not dance unless at least one of the above conditions is changed." & vbCrLf & vbCrLf & "Continue?"
                Result = MyMsgBox2(Caption, MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "Warning", MMB2.ME, 2, 0, 0, "", "", "")
                If (Result <> MsgBoxResult.Ok) Then
                    CancelFlag = True
                    Exit Sub
                End If
            End If

            ' Each problem is appended, so every validation message appears together in one box.
            ' The couple name is placed inside double quotes in the UPDATE statements below, which
            ' is why double quotes are rejected.
            If (InStr(LocalLongName, """") > 0) Then
                ErrorMessage.AppendLine("Double quotes ("") not allowed in NAME.")
            End If
            If (InStr(LocalShortName, """") > 0) Then
                ErrorMessage.AppendLine("Double quotes ("") not allowed in SHORT NAME.")
            End If
            If (InStr(LocalCoupleName, """") > 0) Then
                ErrorMessage.AppendLine("Double quotes ("") not allowed in COUPLE NAME.")
            End If
            ' With a partner, the couple name must not be empty. Without a partner, the long name
            ' must not be empty.
            If (NewPartnerId > 0) Then
                If (LocalCoupleName.Length <= 0) Then
                    ErrorMessage.AppendLine("Couple Name must be specified if Partner is specified.")
                End If
            Else
                If (LocalLongName.Length <= 0) Then
                    ErrorMessage.AppendLine("Name must be specified if Partner is not specified.")
                End If
            End If
            If (ErrorMessage.Length > 0) Then
                MyMsgBox2NoReturn(ErrorMessage.ToString, MsgBoxStyle.Exclamation, "Validation error", MMB2.NONE, 0, 0, 0, "", "", "")
                CancelFlag = True
                Exit Sub
            End If

            NewPreferredRole = ComboBoxItemDataOrNegOne(ComboPreferredRole)

            LocalRotDancerRec.Category = NewCategory
            LocalRotDancerRec.Role = NewRole
            LocalRotDancerRec.PreferredRole = NewPreferredRole
            LocalRotDancerRec.Status = NewStatus
            LocalRotDancerRec.PaidFlag = CheckBoxIsChecked(chkPaid)
            LocalRotDancerRec.OkWithSingleFlag = CheckBoxIsChecked(chkOkWithSingle)

            ' Bit 1 is Square N. Bits 2 to 64 each record one availability option, and Always
            ' available sets none of them. For example, Square N plus In 2, Out 1 gives 1 Or 4 =
            ' 5. PopulateFields decodes the same bits.
            Dim TempMask As Short
            TempMask = 0
            If (CheckBoxIsChecked(chkSquareN)) Then TempMask = TempMask Or 1
            If (optIn1Out1.Checked) Then TempMask = TempMask Or 2
            If (optIn2Out1.Checked) Then TempMask = TempMask Or 4
            If (optIn3Out1.Checked) Then TempMask = TempMask Or 8
            If (optIn1Out2.Checked) Then TempMask = TempMask Or 16
            If (optIn1Out3.Checked) Then TempMask = TempMask Or 32
            If (optIn2Out2.Checked) Then TempMask = TempMask Or 64
            LocalRotDancerRec.AttributeMask = TempMask

            LocalRotDancerRec.DancesStarTipAFlag = CheckBoxIsChecked(chkStarTipA)
            LocalRotDancerRec.DancesStarTipBFlag = CheckBoxIsChecked(chkStarTipB)
            LocalRotDancerRec.DancesStarTipCFlag = CheckBoxIsChecked(chkStarTipC)

            LocalRotDancerRec.CoupleName = LocalCoupleName
            LocalRotDancerRec.LongName = LocalLongName
            LocalRotDancerRec.ShortName = LocalShortName
            LocalRotDancerRec.TagStr = txtTag.Text.Trim
            LocalRotDancerRec.PartnerId = NewPartnerId

            ' This dancer's own row is written first. The statements below then adjust the partner
            ' rows in the same rotation.
            RotDancerRecWrite(LocalRotDancerRec)

            ' If the partner is unchanged, only a changed couple name is copied to the partner's
            ' row. If the partner changed, the old partner's row is unlinked and blanked, and the
            ' new partner's row is pointed back at this dancer with the same couple name. For
            ' example, changing partner from 12 to 15 clears row 12 and sets row 15's
            ' PartnerDancerId to DancerId.
            If (NewPartnerId = OldPartnerId) Then
                If (LocalCoupleName = LocalCoupleNameInDatabase) Then
                ElseIf (NewPartnerId > 0) Then
                    Statement = "UPDATE RotDancerTable SET CoupleName = """ & LocalCoupleName & """ WHERE DancerId = " & NewPartnerId & " AND RotationId = " & PassedRotationRec.RotationId
                    SqlExecute(RotationDatabase, Statement, 0)
                End If
            Else
                If (OldPartnerId > 0) Then
                    Statement = "UPDATE RotDancerTable SET PartnerDancerId = -1, CoupleName = """" WHERE DancerId = " & OldPartnerId & " AND RotationId = " & PassedRotationRec.RotationId
                    SqlExecute(RotationDatabase, Statement, 0)
                End If
                If (NewPartnerId > 0) Then
                    Statement = "UPDATE RotDancerTable SET PartnerDancerId = " & DancerId & ", CoupleName = """ & LocalCoupleName & """ WHERE DancerId = " & NewPartnerId & " AND RotationId = " & PassedRotationRec.RotationId
                    SqlExecute(RotationDatabase, Statement, 0)
                End If
            End If

            ' These values are returned to the caller. DirtyFlag is cleared so that the closing
            ' handler does not ask again.
            ReturnedRole = NewRole

            ModifiedFlag = True
            CancelledFlag = False
            DirtyFlag = False

        Catch excp As System.Exception
            ExceptionMessage(excp, "")
            CancelFlag = True
        End Try
    End Sub

	''' <summary>
	''' Copies the local record into the New* working values and into every control. PopulateIpFlag
	''' stays set throughout, so selecting the partner here does not replace the loaded couple name
	''' with a default one.
	''' </summary>
	Private Sub PopulateFields()
		Dim TempMask As Short
		Dim PartnerFoundFlag As Boolean

		PopulateIpFlag = True
		Try
            With LocalRotDancerRec
                NewCategory = .Category
                NewRole = .Role
                NewPreferredRole = .PreferredRole
                NewStatus = .Status

                CheckBoxSetValue(chkPaid, .PaidFlag)
                CheckBoxSetValue(chkOkWithSingle, .OkWithSingleFlag)

                TempMask = .AttributeMask
                CheckBoxSetValue(chkSquareN, (TempMask And 1) <> 0)
                ' The first set bit in the order 2, 4, 8, 16, 32, 64 chooses the option button. If
                ' none of these bits is set, Always available is chosen.
                If ((TempMask And 2) <> 0) Then
                    optIn1Out1.Checked = True
                ElseIf ((TempMask And 4) <> 0) Then
                    optIn2Out1.Checked = True
                ElseIf ((TempMask And 8) <> 0) Then
                    optIn3Out1.Checked = True
                ElseIf ((TempMask And 16) <> 0) Then
                    optIn1Out2.Checked = True
                ElseIf ((TempMask And 32) <> 0) Then
                    optIn1Out3.Checked = True
                ElseIf ((TempMask And 64) <> 0) Then
                    optIn2Out2.Checked = True
                Else
                    optAlwaysAvailable.Checked = True
                End If

                CheckBoxSetValue(chkStarTipA, .DancesStarTipAFlag)
                CheckBoxSetValue(chkStarTipB, .DancesStarTipBFlag)
                CheckBoxSetValue(chkStarTipC, .DancesStarTipCFlag)
                txtCoupleName.Text = .CoupleName
                txtLongName.Text = .LongName
                txtShortName.Text = .ShortName
                txtTag.Text = .TagStr

                UpdateToolbarCategory(.Category)
                UpdateToolbarRole(.Role)
                UpdateToolbarStatus(.Status)
                ' The found flag is not used afterwards. If the stored partner is not in the list,
                ' the combo is left as ComboBoxSetListIndexByItemData sets it.
                Call ComboBoxSetListIndexByItemData(comboPartnerList, .PartnerId, PartnerFoundFlag, 2)
                Call ComboBoxSetListIndexByItemData(ComboPreferredRole, .PreferredRole, PartnerFoundFlag, 1)
            End With

			' The star-tip captions come from the rotation record, not the dancer record.
			chkStarTipA.Text = Ampersand(PassedRotationRec.StarTipAText)
			chkStarTipB.Text = Ampersand(PassedRotationRec.StarTipBText)
            chkStarTipC.Text = Ampersand(PassedRotationRec.StarTipCText)
            UpdateThumbs()
		Catch excp As System.Exception
			ExceptionMessage(excp, "")
		End Try
		PopulateIpFlag = False
	End Sub

	''' <summary>
	''' Looks up the selected partner in the 1-based partner arrays. It builds the couple name from
	''' this dancer's first and last name and the partner's first and last name. With no partner
	''' selected, or an ID not in the arrays, the couple name box is emptied. Either way, the text
	''' change marks the form dirty.
	''' </summary>
	Private Sub SetDefaultCoupleName()
		Dim DefaultCoupleName As String
		Dim NewPartnerId As Integer
		Dim I As Integer
		Dim PartnerFirstName As String
		Dim PartnerLastName As String
		Dim MyFirstName As String
		Dim MyLastName As String
		Try
            DefaultCoupleName = String.Empty
			NewPartnerId = ComboBoxItemDataOrNegOne(comboPartnerList)

			If (NewPartnerId > 0) Then
				For I = 1 To NPartner
                    If (ArrayPartnerId(I) = NewPartnerId) Then
                        MyFirstName = String.Empty
                        MyLastName = String.Empty
                        SqrotDatabaseX.FirstAndLastNameFromDancerId(DancerId, MyFirstName, MyLastName)
                        PartnerFirstName = ArrayPartnerFirstName(I)
                        PartnerLastName = ArrayPartnerLastName(I)
                        DefaultCoupleName = DefaultCoupleNameX.DefaultCoupleName(MyFirstName, MyLastName, PartnerFirstName, PartnerLastName)
                        Exit For
                    End If
				Next I
			End If

			txtCoupleName.Text = DefaultCoupleName
		Catch excp As System.Exception
			ExceptionMessage(excp, "")
		End Try
	End Sub

	Private Sub cmdPartnerClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPartnerClear.Click
        ComboBoxSelectionClear(comboPartnerList)
		SetFocusTo(comboPartnerList)
	End Sub

	''' <summary>
	''' Reverses the name order and rebuilds the list. It then reselects the partner that was
	''' selected before, by ID, because rebuilding clears the selection.
	''' </summary>
	Private Sub cmdPartnerSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPartnerSort.Click
		Dim ItemData As Integer
		Dim Dummy As Boolean
		Try
			SortNameByFirstFlag = (Not SortNameByFirstFlag)
			ItemData = ComboBoxItemDataOrNegOne(comboPartnerList)
			Call PopulatePartnerList()
			Call ComboBoxSetListIndexByItemData(comboPartnerList, ItemData, Dummy, 2)
		Catch excp As System.Exception
			ExceptionMessage(excp, "")
		End Try
	End Sub

    ''' <summary>
    ''' Fills the partner combo with a blank "no partner" entry, followed by candidates from this
    ''' rotation. Candidates exclude this dancer and include dancers who are unpartnered, partnered
    ''' with this dancer, or whose partner ID equals this dancer's stored partner. It also fills the
    ''' parallel arrays that SetDefaultCoupleName searches.
    ''' </summary>
    Private Sub PopulatePartnerList()
        Dim NewInvalidFlag As Boolean
        Dim CoupleName As String
        Dim MyLastName As String
        Dim MyFirstName As String
        Dim NamePrint As String
        Dim PartnerDancerId As Integer
        Dim Statement As String
        Dim TempPartnerId As Integer
        Dim rsRotDancer As dao.Recordset
        Dim rsJoin As dao.Recordset

        Dim ThisPartner As Integer

        MousePush(Me, True)
        PopulateIpFlag = True

        Try
            ComboBoxPopulateBegin(comboPartnerList)

            ComboBoxAddItem(comboPartnerList, "", -1)

            ' This query has no rotation filter. A partner ID is taken only when it returns
            ' exactly one row; otherwise TempPartnerId stays -1.
            Statement = "SELECT * FROM RotDancerTable WHERE DancerId = " & DancerId

            rsRotDancer = RecordsetOpenSql(RotationDatabase, Statement, NewInvalidFlag, 0)
            ' On a failed query, the jump to the exit label still restores the mouse cursor and
            ' PopulateIpFlag.
            If (NewInvalidFlag) Then ComboBoxPopulateEnd(comboPartnerList) : GoTo Exit_PopulatePartnerList
            TempPartnerId = -1
            If (Not NewInvalidFlag) Then
                With rsRotDancer
                    If (.RecordCount = 1) Then
                        .MoveFirst()
                        TempPartnerId = RsGet_Int32OrNegOne(rsRotDancer, "PartnerDancerId")
                    End If
                End With
                Call RecordsetClose(rsRotDancer)
            End If

            NPartner = 0
            ' The LEFT JOIN aliases the dancer's first and last names as AAA and BBB, which are
            ' read below. When TempPartnerId is -1, its clause adds nothing beyond the "<= 0"
            ' test.
            Statement = "SELECT RotDancerTable.*, DancerTable.FirstName AS AAA, DancerTable.LastName AS BBB" & " FROM RotDancerTable LEFT JOIN DancerTable ON DancerTable.DancerId = RotDancerTable.DancerId" & " WHERE ((RotDancerTable.PartnerDancerId <= 0)" & " OR (RotDancerTable.PartnerDancerId = " & DancerId & ")" & " OR (RotDancerTable.PartnerDancerId = " & TempPartnerId & "))" & " AND (RotDancerTable.DancerId <> " & DancerId & ")" & " AND (RotDancerTable.RotationId = " & PassedRotationRec.RotationId & ")"

            rsJoin = RecordsetOpenSql(RotationDatabase, Statement, NewInvalidFlag, 0)
            If (NewInvalidFlag) Then ComboBoxPopulateEnd(comboPartnerList) : GoTo Exit_PopulatePartnerList
            With rsJoin
                If (.RecordCount >= 1) Then
                    ThisPartner = 0
                    ' The arrays are sized from the row count with slot 0 unused. NPartner is
                    ' reset to the number of distinct IDs actually stored, which can be smaller.
                    NPartner = .RecordCount
                    ReDim ArrayPartnerId(NPartner)
                    ReDim ArrayCoupleName(NPartner)
                    ReDim ArrayPartnerFirstName(NPartner)
                    ReDim ArrayPartnerLastName(NPartner)
                    .MoveFirst()
                    While (Not (.EOF))
                        PartnerDancerId = RsGet_Int32OrNegOne(rsJoin, "DancerId")
                        ' A result of zero or less is treated as "not yet stored", so a dancer ID
                        ' that appears in several rows is added to the combo and the arrays only
                        ' once.
                        If (ArraySearchX.IndexOfValueInInt32Array(PartnerDancerId, ArrayPartnerId, 1, ThisPartner) <= 0) Then
                            MyFirstName = RsGet_TextOrEmpty(rsJoin, "AAA")
                            MyLastName = RsGet_TextOrEmpty(rsJoin, "BBB")
                            CoupleName = RsGet_TextOrEmpty(rsJoin, "CoupleName")
                            If (SortNameByFirstFlag) Then
                                NamePrint = (MyFirstName & " " & MyLastName).Trim
                            Else
                                NamePrint = (MyLastName & ", " & MyFirstName).Trim
                            End If
                            ComboBoxAddItem(comboPartnerList, NamePrint, PartnerDancerId)
                            ThisPartner = ThisPartner + 1
                            ArrayPartnerId(ThisPartner) = PartnerDancerId
                            ArrayCoupleName(ThisPartner) = CoupleName
                            ArrayPartnerFirstName(ThisPartner) = MyFirstName
                            ArrayPartnerLastName(ThisPartner) = MyLastName
                        End If
                        .MoveNext()
                    End While
                    NPartner = ThisPartner
                End If
            End With
            Call RecordsetClose(rsJoin)

            ComboBoxPopulateEnd(comboPartnerList)
        Catch excp As System.Exception
            ExceptionMessage(excp, "")
        End Try

Exit_PopulatePartnerList:
        MousePop(Me)
        PopulateIpFlag = False
    End Sub

	''' <summary>
	''' Always marks the form dirty and refreshes the buttons. A default couple name is generated
	''' only for a user's selection, not while the list is being filled or the fields loaded.
	''' </summary>
	Private Sub comboPartnerList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboPartnerList.SelectedIndexChanged
		SetDirtyFlag(True)
		UpdateButtons()
		If (Not PopulateIpFlag) Then SetDefaultCoupleName()
	End Sub

    Private Sub UpdateButtons()
        Try
            Dim TempFlag As Boolean
            ' The blank first item gives empty text, so Clear Partner and Default Couple Name stay
            ' disabled when there is no partner.
            TempFlag = (Not (comboPartnerList.Text = ""))
            cmdPartnerClear.Enabled = TempFlag
            cmdCoupleNameDefault.Enabled = TempFlag
        Catch excp As System.Exception
            ExceptionMessage(excp, "")
        End Try
    End Sub

	Private Sub cmdCoupleNameClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleNameClear.Click
		txtCoupleName.Text = ""
		SetFocusTo(txtCoupleName)
	End Sub

	Private Sub cmdCoupleNameSwap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleNameSwap.Click
		SwapCoupleNames(txtCoupleName)
	End Sub

	Private Sub cmdCoupleNameDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleNameDefault.Click
		SetDefaultCoupleName()
	End Sub

	Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
		MeSaveAndExit()
	End Sub

	''' <summary>
	''' Checks the single button whose category constant equals PassedCategory and unchecks the
	''' other two.
	''' </summary>
	Private Sub UpdateToolbarCategory(ByVal PassedCategory As Integer)
		ToolbarRoutX.TbButtonChecked(ToolbarCategory, TK(KM.NORMAL), (PassedCategory = CATEGORY_NORMAL), 0)
		ToolbarRoutX.TbButtonChecked(ToolbarCategory, TK(KM.STUDENT), (PassedCategory = CATEGORY_STUDENT), 0)
		ToolbarRoutX.TbButtonChecked(ToolbarCategory, TK(KM.ANGEL), (PassedCategory = CATEGORY_ANGEL), 0)
	End Sub

	''' <summary>
	''' Checks the button for role 1, 2 or 3. The preferred-role combo is enabled only for 3 (Any).
	''' For Boy or Girl, the combo is set to match, 1 or 2. Any other role value leaves the combo
	''' unchanged.
	''' </summary>
	Private Sub UpdateToolbarRole(ByVal PassedRole As Integer)
		Dim EnablePreferredRoleFlag As Boolean
        Dim TempFlag As Boolean
		Dim PreferredRole As Integer
        Try
            TbButtonChecked(ToolbarRole, TC(JM.BOY), (PassedRole = 1), 0)
            TbButtonChecked(ToolbarRole, TC(JM.GIRL), (PassedRole = 2), 0)
            TbButtonChecked(ToolbarRole, TC(JM.ANY), (PassedRole = 3), 0)
            EnablePreferredRoleFlag = (PassedRole = 3)
            lblPreferredRole.Enabled = EnablePreferredRoleFlag
            ComboPreferredRole.Enabled = EnablePreferredRoleFlag
            If (Not EnablePreferredRoleFlag) Then
                If (ToolbarRoutX.TbButtonIsChecked(ToolbarRole, TC(JM.BOY))) Then
                    PreferredRole = 1
                ElseIf (ToolbarRoutX.TbButtonIsChecked(ToolbarRole, TC(JM.GIRL))) Then
                    PreferredRole = 2
                Else
                    Exit Sub
                End If
                Call ComboBoxSetListIndexByItemData(ComboPreferredRole, PreferredRole, TempFlag, 1)
            End If
        Catch excp As System.Exception
            ExceptionMessage(excp, "")
        End Try
    End Sub

	''' <summary>
	''' Several stored codes share one button. -1, -5 and -6 all show as Sitout, and -2 and -7 show
	''' as Absent. A code not listed leaves every button unchecked.
	''' </summary>
	Private Sub UpdateToolbarStatus(ByVal PassedStatus As Integer)
		TbButtonChecked(ToolbarStatus, TB(IM.READY), (PassedStatus = 0), 0)
		TbButtonChecked(ToolbarStatus, TB(IM.MUST_DANCE), (PassedStatus = -4), 0)
		TbButtonChecked(ToolbarStatus, TB(IM.SITOUT), (PassedStatus = -1) Or (PassedStatus = -5) Or (PassedStatus = -6), 0)
		TbButtonChecked(ToolbarStatus, TB(IM.ABSENT), (PassedStatus = -2) Or (PassedStatus = -7), 0)
	End Sub

	''' <summary>
	''' Chooses image 1 of frmMain.ImageListPaid when Paid is checked, and image 0 otherwise.
	''' </summary>
	Private Sub UpdateThumbs()
		Dim Index As Integer
		If (CheckBoxIsChecked(chkPaid)) Then Index = 1 Else Index = 0
        PictureBoxThumbs.Image = My.Forms.frmMain.ImageListPaid.Images(Index)
    End Sub

    ''' <summary>
    ''' Callback for the checked-list role toolbar. It parses the button's index from the characters
    ''' of its Name starting at the fourth, checks that button and unchecks every other one. The
    ''' Static flag ignores the events these updates raise themselves.
    ''' </summary>
    Private Sub RoleCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Static ReEnterFlagRole As Boolean = False
        Dim NewIndex As Integer
        Dim Index As Integer

        If (ReEnterFlagRole) Then Exit Sub Else ReEnterFlagRole = True

        Try

            NewIndex = NetMisc.ValInt32(Mid(CType(sender, ToolStripButton).Name, 4))

            For Index = 0 To ToolbarRole.Items.Count - 1
                ToolbarRoutX.TbButtonChecked(ToolbarRole, Index, (NewIndex = Index), 1)
            Next

        Catch excp As System.Exception
            ExceptionMessage(excp, "")
        End Try

        ReEnterFlagRole = False
    End Sub

    ''' <summary>
    ''' Works like RoleCheckedChanged, for the category toolbar: only the button whose name gives
    ''' the index stays checked.
    ''' </summary>
    Private Sub CategoryCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Static ReEnterFlagCategory As Boolean = False
        Dim NewIndex As Integer
        Dim Index As Integer

        If (ReEnterFlagCategory) Then Exit Sub Else ReEnterFlagCategory = True

        Try

            NewIndex = NetMisc.ValInt32(Mid(CType(sender, ToolStripButton).Name, 4))

            For Index = 0 To ToolbarCategory.Items.Count - 1
                ToolbarRoutX.TbButtonChecked(ToolbarCategory, Index, (NewIndex = Index), 1)
            Next

        Catch excp As System.Exception
            ExceptionMessage(excp, "")
        End Try

        ReEnterFlagCategory = False
    End Sub

    ''' <summary>
    ''' Works like RoleCheckedChanged, for the status toolbar, keeping a single status button
    ''' checked.
    ''' </summary>
    Private Sub StatusCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Static ReEnterFlagStatus As Boolean = False
        Dim NewIndex As Integer
        Dim Index As Integer

        If (ReEnterFlagStatus) Then Exit Sub Else ReEnterFlagStatus = True

        Try

            NewIndex = NetMisc.ValInt32(Mid(CType(sender, ToolStripButton).Name, 4))

            For Index = 0 To ToolbarStatus.Items.Count - 1
                TbButtonChecked(ToolbarStatus, Index, (NewIndex = Index), 1)
            Next

        Catch excp As System.Exception
            ExceptionMessage(excp, "")
        End Try

        ReEnterFlagStatus = False
    End Sub

	''' <summary>
	''' Any change of preferred role marks the form dirty, including the change UpdateToolbarRole
	''' makes to match Boy or Girl.
	''' </summary>
	Private Sub ComboPreferredRole_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboPreferredRole.SelectedIndexChanged
		SetDirtyFlag(True)
	End Sub

	Private Sub optIn1Out2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIn1Out2.CheckedChanged
		If optIn1Out2.Checked Then
			SetDirtyFlag(True)
		End If
	End Sub

	Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
		HelpDatabaseX.HelpDatabase.ShowUniqueId(16, 0)
	End Sub

	Private Sub optIn1Out3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIn1Out3.CheckedChanged
		If optIn1Out3.Checked Then
			SetDirtyFlag(True)
		End If
	End Sub

	Private Sub optIn2Out2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIn2Out2.CheckedChanged
		If optIn2Out2.Checked Then
			SetDirtyFlag(True)
		End If
    End Sub

    ''' <summary>
    ''' Requests the dancer info view for the caller, then closes. If there are edits, the save
    ''' prompt still appears, and choosing Cancel there clears the request.
    ''' </summary>
    Private Sub cmdDancerInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDancerInfo.Click
        InvokeDancerInfoFlag = True
        Close()
    End Sub
#End Region
End Class
End Namespace
