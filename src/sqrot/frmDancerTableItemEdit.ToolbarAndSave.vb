Option Strict Off
Option Explicit On

Namespace sqrot
Partial Friend Class frmDancerTableItemEdit
    Inherits System.Windows.Forms.Form

#Region "Toolbars"

    ''' <summary>
    ''' Builds the form's toolbars. All of the calls share one Try, so an exception in any TbInit or
    ''' TbAdd reports the error and leaves the toolbars after it unbuilt. Each TbInit is given the
    ''' array (TB, TC, TK or AB) whose entries the later TbAdd calls and the click and save code use
    ''' to identify buttons.
    ''' </summary>
    Private Sub ToolbarInitialize()
        Try
            TbInit(Toolbar1, MasterImageList, TB)
            TbAdd(Toolbar1, TB(IM.SAVE), MIL.SAVE, "Save")
            TbAdd(Toolbar1, TB(IM.RESET), MIL.UNDO, "Reset to the saved values")
            TbAdd(Toolbar1, TB(IM.HELP), MIL.HELP_DATABASE, "Help")
            TbMinimizeWidth(Toolbar1, False)

            ' RoleCheckedChanged and CategoryCheckedChanged read the button index from the names
            ' TbAdd gives ("But0", "But1", ...).
            TbInit(ToolbarRole, MasterImageList, TC)
            ' Buttons go in the order Boy, Girl, Any. SaveCurrentRecord reads TC(0), TC(1) and
            ' TC(2) and sets Role to index + 1, so Boy gives 1, Girl 2 and Any 3. Changing this
            ' order changes the stored role.
            TbAddWithCaption(ToolbarRole, TC(JM.BOY), MIL.ROLE_BOY, "Boy", "Boy")
            TbAddWithCaption(ToolbarRole, TC(JM.GIRL), MIL.ROLE_GIRL, "Girl", "Girl")
            TbAddWithCaption(ToolbarRole, TC(JM.ANY), MIL.ROLE_ANY, "Any", "     Any     ")
            TbMinimizeWidth(ToolbarRole, False)
            TbUseAsCheckedList(ToolbarRole, AddressOf RoleCheckedChanged)

            TbInit(ToolbarCategory, MasterImageList, TK)
            ' The order Normal, Student, Angel must match CategoryValue in SaveCurrentRecord,
            ' which maps TK(0) to TK(2) to CATEGORY_NORMAL, CATEGORY_STUDENT and CATEGORY_ANGEL.
            TbAddWithCaption(ToolbarCategory, TK(KM.NORMAL), MIL.CATEGORY_NORMAL, "Normal", "  Normal  ")
            TbAddWithCaption(ToolbarCategory, TK(KM.STUDENT), MIL.CATEGORY_STUDENT, "Student", "  Student  ")
            TbAddWithCaption(ToolbarCategory, TK(KM.ANGEL), MIL.CATEGORY_ANGEL, "Angel", "  Angel  ")
            TbMinimizeWidth(ToolbarCategory, False)
            TbUseAsCheckedList(ToolbarCategory, AddressOf CategoryCheckedChanged)

            ' The four list toolbars have the same buttons, so one AB serves all of them.
            For Each Tb As ToolStrip In New ToolStrip() {ToolbarPreferPartners, ToolbarAvoidPartners, ToolbarPreferDancers, ToolbarAvoidDancers}
                TbInit(Tb, MasterImageList, AB)
                TbAdd(Tb, AB(AM.MOVE_TOP), MIL.MOVE_TOP, "Move to top")
                TbAdd(Tb, AB(AM.MOVE_UP), MIL.MOVE_UP, "Move up")
                TbAdd(Tb, AB(AM.MOVE_DOWN), MIL.MOVE_DOWN, "Move down")
                TbAdd(Tb, AB(AM.MOVE_BOTTOM), MIL.MOVE_BOTTOM, "Move to bottom")
                TbMinimizeWidth(Tb, False)
            Next Tb
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Val turns the clicked item's Tag into a number, which is then matched against the entries in
    ''' TB. A click on an item that matches none of them does nothing.
    ''' </summary>
    Private Sub Toolbar1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
        Dim SavedFlag As Boolean
        Dim TagVal As Double = Val(e.ClickedItem.Tag)
        If TagVal = TB(IM.SAVE) Then
            ' SaveCurrentRecord validates first and may write nothing. The reason is left in
            ' SavedFlag.
            SaveCurrentRecord(SavedFlag)
        ElseIf TagVal = TB(IM.RESET) Then
            ' Flags already written while editing are put back before the record is shown again.
            DoNotSaveFlags()
            PopulateSingleRecord()
        ElseIf TagVal = TB(IM.HELP) Then
            HelpDatabase.ShowUniqueId(HelpDatabaseX.EnumHelpDataBaseUniqueId.DANCER_TABLE_ENTRY, 0)
        End If
    End Sub

#End Region

#Region "Keys and text boxes"

    ''' <summary>
    ''' F1 is "Save, then Add Another"; F5 to F12 match the F-labels of the Attributes frame.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' The array order gives the key mapping. F6 is Always available, F7 In 1 Out 1, and so on
        ' up to F12 for In 2 Out 2, which makes seven keys for seven buttons.
        Dim Opt() As RadioButton = {optAlwaysAvailable, optIn1Out1, optIn2Out1, optIn3Out1, optIn1Out2, optIn1Out3, optIn2Out2}
        Select Case eventArgs.KeyCode
            Case Keys.F1
                eventArgs.Handled = True
                ' Handled is set even when the New button is hidden or disabled, so F1 is never
                ' passed on to the focused control.
                If cmdNew.Visible AndAlso cmdNew.Enabled Then SaveThenAddAnother()
            Case Keys.F5
                eventArgs.Handled = True
                CheckBoxToggleValue(chkSquareOne)
            Case Keys.F6 To Keys.F12
                eventArgs.Handled = True
                ' Keys.F6 to Keys.F12 are consecutive enum values, so the subtraction gives an
                ' index from 0 to 6. For example, F9 - F6 = 3 selects optIn1Out2.
                Opt(eventArgs.KeyCode - Keys.F6).Checked = True
        End Select
    End Sub

    Private Sub txtName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFirstName.Enter, txtLastName.Enter
        ' Typing replaces the whole name, such as the "<new>" of a dancer being added.
        TextBoxHighlight(CType(eventSender, TextBox))
    End Sub

    Private Sub txtField_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLastName.KeyDown, txtLongName.KeyDown,
            txtNotes.KeyDown, txtPhone1.KeyDown, txtPhone2.KeyDown, txtPostalCode.KeyDown, txtShortName.KeyDown, txtTag.KeyDown
        ' Ctrl+A selects all the text of whichever box raised the event.
        KeyPressSelectAllOnCtrlA(CType(eventSender, TextBox), eventArgs)
    End Sub

    Private Sub txtField_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLongName.TextChanged,
            txtNotes.TextChanged, txtPostalCode.TextChanged, txtShortName.TextChanged, txtTag.TextChanged
        ' TextChanged is also raised when code sets the text, so filling these boxes marks the
        ' record dirty too.
        SetDirtyFlag(True)
    End Sub

    Private Sub txtPhone_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPhone1.TextChanged, txtPhone2.TextChanged
        ' As for the e-mail boxes: the call button works only with a number to call.
        Dim CallButton As Button = If(eventSender Is txtPhone1, cmdCall1, cmdCall2)
        ' The number is trimmed, so a box holding only blanks leaves the button disabled. " 123 "
        ' gives the tooltip "Call 123".
        Dim t As String = CType(eventSender, TextBox).Text.Trim
        CallButton.Enabled = t.Length > 0
        ToolTip1.SetToolTip(CallButton, "Call " & t)
        SetDirtyFlag(True)
    End Sub

#End Region

#Region "Name, caption, save"

    Private Sub UpdateCurrentNameStr()
        ' "<new>" is removed from both halves before they are combined. With first name "Ann" and
        ' last name "<new>", the call receives "Ann" and "".
        CurrentNameStr = LongNameFromFirstAndLast(txtFirstName.Text.Replace("<new>", "").Trim, txtLastName.Text.Replace("<new>", "").Trim)
        ' The caption is rebuilt on every name change, so it always shows the current name.
        UpdateFormCaption()
    End Sub

    Private Function GetCurrentName() As String
        ' Returns the value cached by UpdateCurrentNameStr, not the text boxes. SaveCurrentRecord
        ' stores it in NewFullName.
        Return CurrentNameStr
    End Function

    ''' <summary>
    ''' "Add Dancer" or "Dancer Table", the dancer's name and, while there are unsaved changes, an
    ''' asterisk.
    ''' </summary>
    Private Sub UpdateFormCaption()
        ' Example: with FormTitle "Dancer Table", name "Ann" and unsaved changes, the caption is
        ' "Dancer Table  -  Ann  *". An empty name leaves out the separator.
        Dim Caption As String = FormTitle
        If CurrentNameStr.Length > 0 Then Caption &= "  -  " & CurrentNameStr
        If DirtyFlag Then Caption &= "  *"
        Me.Text = Caption
    End Sub

    ''' <summary>
    ''' Multi-line text read from the database may have bare line feeds; a TextBox breaks lines
    ''' only at CR LF.
    ''' </summary>
    Private Function CarriageReturnAdd(ByVal Text As String) As String
        ' Existing CR LF pairs are first reduced to LF so that they are not doubled. "a" CR LF "b"
        ' LF "c" becomes "a" LF "b" LF "c", then "a" CR LF "b" CR LF "c". A bare CR is left as it
        ' is.
        Return Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
    End Function

    ''' <summary>
    ''' Checks the entries and writes them to this dancer's DancerTable row, and the names to the
    ''' dancer's RotDancerTable rows. A new partner is pointed back at this dancer with the same
    ''' couple name; a former partner becomes single.
    ''' SavedFlag is True when the row was written.
    ''' </summary>
    Private Sub SaveCurrentRecord(ByRef SavedFlag As Boolean)
        ' Set by RecordsetOpenTable. It is reused for the second table open below.
        Dim OpenErrorFlag As Boolean
        ' SavedFlag stays False until the row is fully written. Any validation exit, failed open,
        ' missing row or exception therefore reports not saved.
        SavedFlag = False
        Try
            Dim FirstName As String = txtFirstName.Text.Trim
            Dim LastName As String = txtLastName.Text.Trim
            Dim CoupleName As String = txtCoupleName.Text.Trim
            ' A value of -1 means no partner was chosen. The PartnerId > 0 tests below treat zero
            ' and negative values as no partner.
            Dim PartnerId As Integer = ComboBoxItemDataOrNegOne(comboPartnerList)
            Dim Msg As String = String.Empty
            ' Both checks run, so one message can list both problems. Msg.Trim removes the leading
            ' CR LF when only the second check fails.
            If (FirstName & LastName).Length <= 0 OrElse (FirstName & LastName).Contains("<new>") Then Msg = "Please enter the dancer's name."
            If PartnerId > 0 AndAlso CoupleName.Length <= 0 Then Msg &= vbCrLf & "Couple Name must be specified if Partner is specified."
            If Msg.Length > 0 Then
                MyMsgBox2NoReturn(Msg.Trim, MsgBoxStyle.Exclamation, "Validation error", MMB2.NONE, 0, 0, 0, "", "", "")
                Exit Sub
            End If

            ' Role and category from the checked buttons (Boy, Girl, Any and Normal, Student, Angel).
            Dim Role As Integer = ROLE_ANY
            ' These defaults are kept when no button of a toolbar is checked.
            Dim Category As Integer = CATEGORY_NORMAL
            Dim CategoryValue() As Integer = {CATEGORY_NORMAL, CATEGORY_STUDENT, CATEGORY_ANGEL}
            For I As Integer = 0 To 2
                ' If several buttons were checked, the last one in the loop would win.
                If TbButtonIsChecked(ToolbarRole, TC(I)) Then Role = I + 1
                If TbButtonIsChecked(ToolbarCategory, TK(I)) Then Category = CategoryValue(I)
            Next I
            ' AttributeMask: 1 = always in square N, then one bit for the chosen availability (2 for
            ' In 1, Out 1 up to 64 for In 2, Out 2); always available sets none.
            Dim AttributeMask As Integer = 0
            ' Example: chkSquareOne checked and optIn3Out1 (I = 2) give 1 Or (2 << 2) = 1 Or 8 =
            ' 9.
            If CheckBoxIsChecked(chkSquareOne) Then AttributeMask = 1
            Dim Opt() As RadioButton = {optIn1Out1, optIn2Out1, optIn3Out1, optIn1Out2, optIn1Out3, optIn2Out2}
            For I As Integer = 0 To 5
                If Opt(I).Checked Then AttributeMask = AttributeMask Or (2 << I)
            Next I
            Dim GlobalId As Integer = ValInt32(lblGlobalId.Text)
            ' A label value of 0 or less is stored as -1.
            If GlobalId <= 0 Then GlobalId = -1

            ' The same recordset Rs is later passed to MePartnerWrite for the partner rows, so it
            ' stays open until RecordsetClose at the end.
            Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, "DancerTable", OpenErrorFlag, 0)
            If OpenErrorFlag Then Exit Sub
            ' If no row has this DancerId, nothing is written, SavedFlag stays False and the dirty
            ' flag is kept.
            If RecordsetLocateByFieldAndInt32(Rs, "DancerId", DancerId, 1) Then
                Rs.Edit()
                RsUpdate_Text(Rs, "FirstName", FirstName)
                RsUpdate_Text(Rs, "LastName", LastName)
                RsUpdate_Text(Rs, "CoupleName", CoupleName)
                RsUpdate_Text(Rs, "SingleName", txtLongName.Text.Trim)
                RsUpdate_Text(Rs, "ShortName", txtShortName.Text.Trim)
                RsUpdate_Text(Rs, "Tag", txtTag.Text.Trim)
                RsUpdate_Int32(Rs, "PartnerDancerId", PartnerId)
                RsUpdate_Text(Rs, "FlagsString", FlagsStr)
                RsUpdate_Boolean(Rs, "WillDanceWithSingle", CheckBoxIsChecked(chkOkWithSingle))
                RsUpdate_Boolean(Rs, "Vaccinated", CheckBoxIsChecked(chkVaccinated))
                RsUpdate_Int32(Rs, "Role", Role)
                RsUpdate_Int32(Rs, "PreferredRole", ComboBoxItemDataOrNegOne(ComboPreferredRole))
                RsUpdate_Int16(Rs, "Category", Category)
                RsUpdate_Int16(Rs, "AttributeMask", AttributeMask)
                RsUpdate_Text(Rs, "Phone1", txtPhone1.Text.Trim)
                RsUpdate_Text(Rs, "Phone2", txtPhone2.Text.Trim)
                RsUpdate_Int16(Rs, "Phone1Type", ComboBoxItemDataOrNegOne(comboPhone1Type))
                RsUpdate_Int16(Rs, "Phone2Type", ComboBoxItemDataOrNegOne(comboPhone2Type))
                RsUpdate_Text(Rs, "Email1", txtEmail1.Text.Trim)
                RsUpdate_Text(Rs, "Email2", txtEmail2.Text.Trim)
                RsUpdate_Int16(Rs, "Email1Type", ComboBoxItemDataOrNegOne(comboEmail1Type))
                RsUpdate_Int16(Rs, "Email2Type", ComboBoxItemDataOrNegOne(comboEmail2Type))
                RsUpdate_Text(Rs, "Address", txtAddress.Text.Trim)
                RsUpdate_Text(Rs, "PostalCode", txtPostalCode.Text.Trim)
                RsUpdate_Text(Rs, "City", txtCity.Text.Trim)
                RsUpdate_Int32(Rs, "CountryId", ComboBoxItemDataOrNegOne(comboCountryList))
                RsUpdate_Int32(Rs, "StateId", ComboBoxItemDataOrNegOne(comboStateList))
                RsUpdate_Int32(Rs, "GlobalId", GlobalId)
                RsUpdate_Text(Rs, "PreferredPartnerList", PreferPartnerWithList)
                RsUpdate_Text(Rs, "AvoidPartnerList", DoNotPartnerWithList)
                RsUpdate_Text(Rs, "PreferredSquareWithList", PreferSquareWithList)
                RsUpdate_Text(Rs, "AvoidSquareList", DoNotSquareWithList)
                ' Notes are written untrimmed, unlike the other text fields, so leading and
                ' trailing lines are kept.
                RsUpdate_Text(Rs, "Notes", txtNotes.Text)
                RsUpdate_Text(Rs, "TLM", GetTlmStr())
                ' The dancer's own row is committed before the RotDancerTable and partner rows are
                ' touched.
                Rs.Update()

                ' The rotations keep their own copy of the names, which the callers read back.
                Dim Rot As dao.Recordset = RecordsetOpenTable(RotationDatabase, "RotDancerTable", OpenErrorFlag, 0)
                ' If RotDancerTable cannot be opened, the DancerTable row is still saved and
                ' SavedFlag still becomes True.
                If Not OpenErrorFlag Then
                    ' MoveFirst is called only when there are rows. On an empty table EOF is
                    ' already True and the loop is skipped.
                    If Rot.RecordCount > 0 Then Rot.MoveFirst()
                    Do While Not Rot.EOF
                        ' The whole table is scanned, and every row with this DancerId gets the
                        ' new names.
                        If RsGet_Int32OrNegOne(Rot, "DancerId") = DancerId Then
                            Rot.Edit()
                            RsUpdate_Text(Rot, "FirstName", FirstName)
                            RsUpdate_Text(Rot, "LastName", LastName)
                            RsUpdate_Text(Rot, "SingleName", txtLongName.Text.Trim)
                            RsUpdate_Text(Rot, "ShortName", txtShortName.Text.Trim)
                            Rot.Update()
                        End If
                        Rot.MoveNext()
                    Loop
                    RecordsetClose(Rot)
                End If

                ' Example: if the original partner was 12 and the new one is 15, dancer 12 gets
                ' partner -1 and an empty couple name, then dancer 15 gets this dancer and the
                ' couple name. If only the couple name changed, partner 15 alone is rewritten.
                If PartnerId <> OrigPartnerId AndAlso OrigPartnerId > 0 Then MePartnerWrite(Rs, OrigPartnerId, -1, "")
                If PartnerId > 0 AndAlso (PartnerId <> OrigPartnerId OrElse CoupleName <> OrigCoupleName) Then
                    MePartnerWrite(Rs, PartnerId, DancerId, CoupleName)
                End If

                ' The Orig values now hold what was just written, so the next save compares
                ' against them.
                OrigPartnerId = PartnerId
                OrigCoupleName = CoupleName
                OrigFlagsStr = FlagsStr
                ModifiedFlag = True
                NewFullName = GetCurrentName()
                SavedFlag = True
            End If
            RecordsetClose(Rs)
            ' The dirty flag is cleared only after a successful write.
            If SavedFlag Then SetDirtyFlag(False)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the partner and couple name of another dancer's row.
    ''' </summary>
    Private Sub MePartnerWrite(ByVal Rs As dao.Recordset, ByVal Id As Integer, ByVal PartnerId As Integer, ByVal CoupleName As String)
        ' Does nothing if the other dancer's row is missing. Locating moves the current record of
        ' Rs, so the caller must not rely on the position of Rs afterwards.
        If Not RecordsetLocateByFieldAndInt32(Rs, "DancerId", Id, 0) Then Exit Sub
        Rs.Edit()
        RsUpdate_Int32(Rs, "PartnerDancerId", PartnerId)
        RsUpdate_Text(Rs, "CoupleName", CoupleName)
        Rs.Update()
    End Sub

#End Region

End Class
End Namespace
