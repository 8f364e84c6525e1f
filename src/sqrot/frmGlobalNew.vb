' Dialog that adds one dancer record to the GlobalTable of the rotation database under a GlobalId
' the caller assigns beforehand. Load resets the fields and fills the country list. Editing the
' first or last name rebuilds the short name. Choosing a country refills the state list and
' updates the clear buttons. OK validates the input, inserts the row, and, when a partner ID is
' given, points the partner's row back at this one. It then closes with ReturnValue set to Ok; any
' other way of closing leaves it at Cancel.
Imports VB = Microsoft.VisualBasic
Imports VBA = Microsoft.VisualBasic.Strings
Imports System.Drawing.Imaging

Namespace sqrot
Public Class frmGlobalNew
    ''' <summary>
    ''' Must be set by the caller before the form loads: Load shows it in the title and cmdOK_Click
    ''' stores it as the new row's key.
    ''' </summary>
    Public GlobalId As Int32
    ''' <summary>
    ''' Read by the caller after the dialog closes. Load sets it to Cancel and only a successful
    ''' insert in cmdOK_Click changes it to Ok.
    ''' </summary>
    Public ReturnValue As MsgBoxResult

    ''' <summary>
    ''' Stays True until Load finishes, so the name TextChanged handlers do not overwrite the short
    ''' name while Load blanks the fields. If Load throws before clearing it, automatic short-name
    ''' filling stays off for this form.
    ''' </summary>
    Private LoadIpFlag As Boolean = True
    ''' <summary>
    ''' Activated fires every time the form regains focus; this flag limits the initial focus move
    ''' to the first activation.
    ''' </summary>
    Dim ThisFormFtt As Boolean = True

    Private Sub Me_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If ThisFormFtt Then
            ThisFormFtt = False
            SetFocusTo(txtFirstName)
        End If
    End Sub

    Private Sub Me_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ' Set first, so that an exception later in Load or an early close still reports
            ' Cancel.
            ReturnValue = MsgBoxResult.Cancel

            FormSetIcon(Me, 35)

            Text = "Global Database - Add Dancer - GID: " & GlobalId

            BlueOrBlackInitAll(Me, 1)

            ButtonSetPicture(cmdCountryClear, MIL.RED_X, 0)
            ButtonSetPicture(cmdStateClear, MIL.RED_X, 0)
            ButtonSetPicture(cmdCountrySort, MIL.SORT_TOGGLE, 0)

            CountryListPopulateComboBox(Me, comboCountryList)

            txtFirstName.Text = String.Empty
            txtLastName.Text = String.Empty
            txtShortName.Text = String.Empty
            txtPartnerGID.Text = String.Empty
            txtTag.Text = String.Empty
            CheckBoxSetValue(chkOkWithSingle, True)
            ComboBoxSetListIndexByItemData(comboCountryList, -1, 0)

            HandlerAddCloseFormOnEscapeOrControlQ(Me)

            ' From here on, name edits regenerate the short name.
            LoadIpFlag = False

        Catch excp As Exception
            ExceptionMessage(excp, "")
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Dim FirstNameX, LastNameX, ShortNameX As String
            ' Names are stripped of angle brackets and trimmed before the empty checks, so a name
            ' of only spaces or brackets counts as missing.
            FirstNameX = RemoveAngleBrackets(txtFirstName.Text).Trim
            LastNameX = RemoveAngleBrackets(txtLastName.Text).Trim
            ShortNameX = RemoveAngleBrackets(txtShortName.Text).Trim
            Dim OkWithSingleFlagX As Boolean = CheckBoxIsChecked(chkOkWithSingle)
            Dim PartnerGlobalIdX As Int32 = ValInt32(txtPartnerGID.Text)
            Dim UserIdX As Int32 = CurrentUserId
            Dim Tlm As Date = Now()
            Dim TagX As String = txtTag.Text.Trim
            ' Each checked group checkbox ORs in its own bit. For example, chkAACE and chkSOCAL
            ' checked give 1 Or 4 = 5.
            Dim GroupMaskX As Int32 = 0
            If CheckBoxIsChecked(chkAACE) Then
                GroupMaskX = GroupMaskX Or 1
            End If
            If CheckBoxIsChecked(chkDDDB) Then
                GroupMaskX = GroupMaskX Or 2
            End If
            If CheckBoxIsChecked(chkSOCAL) Then
                GroupMaskX = GroupMaskX Or 4
            End If
            If CheckBoxIsChecked(chkTEXPACC) Then
                GroupMaskX = GroupMaskX Or 8
            End If
            If CheckBoxIsChecked(chkColorado) Then
                GroupMaskX = GroupMaskX Or 16
            End If
            If CheckBoxIsChecked(chkNORCAL) Then
                GroupMaskX = GroupMaskX Or 32
            End If

            Dim CountryId As Int32 = ComboBoxItemDataOrNegOne(comboCountryList)
            Dim StateId As Int32 = ComboBoxItemDataOrNegOne(comboStateList)


            ' All validation happens before the database is opened, so a rejected entry writes
            ' nothing and leaves the dialog open for correction.
            If FirstNameX.Length <= 0 Then
                MsgBox("First Name not specified")
                Exit Sub
            End If
            If LastNameX.Length <= 0 Then
                MsgBox("Last Name not specified")
                Exit Sub
            End If
            If ShortNameX.Length <= 0 Then
                MsgBox("Short Name not specified")
                Exit Sub
            End If

            Dim RoleX As Int32
            ' The options are tested in this order and the first checked one wins. With none
            ' checked, the entry is rejected.
            If optBoy.Checked Then
                RoleX = ROLE_BOY
            ElseIf optGirl.Checked Then
                RoleX = ROLE_GIRL
            ElseIf optAny.Checked Then
                RoleX = ROLE_ANY
            ElseIf optAnyPreferBoy.Checked Then
                RoleX = RoleEnum.eAnyPreferBoy
            ElseIf optAnyPreferGirl.Checked Then
                RoleX = RoleEnum.eAnyPreferGirl
            Else
                MsgBox("Role not specified")
                Exit Sub
            End If

            Dim rs As dao.Recordset
            Dim sqlX As String

            Dim OpenErrorFlag As Boolean
            rs = RecordsetOpenTable(RotationDatabaseX.RotationDatabase, "GlobalTable", OpenErrorFlag, 0)
            ' If the table cannot be opened, the dialog stays open and ReturnValue remains Cancel.
            If OpenErrorFlag Then Exit Sub

            ' The Finally block closes the recordset even if a field write or Update throws. That
            ' exception then reaches the outer Catch, before the partner link or success message.
            Try
            With rs
                .AddNew()
                RsUpdate_Int32(rs, "GlobalId", GlobalId)
                RsUpdate_Text(rs, "FirstName", FirstNameX)
                RsUpdate_Text(rs, "LastName", LastNameX)
                RsUpdate_Text(rs, "ShortName", ShortNameX)
                RsUpdate_Int32(rs, "Role", RoleX)
                RsUpdate_Boolean(rs, "OkayWithSingleFlag", OkWithSingleFlagX)
                RsUpdate_Int32(rs, "PartnerGlobalId", PartnerGlobalIdX)
                RsUpdate_Int32(rs, "GroupMask", GroupMaskX)
                RsUpdate_Int32(rs, "UserId", UserIdX)
                RsUpdate_Date(rs, "Tlm", Tlm, 0)
                RsUpdate_Text(rs, "Tag", TagX)
                RsUpdate_Int32(rs, "CountryId", CountryId)
                RsUpdate_Int32(rs, "StateId", StateId)

                .Update(dao.UpdateTypeEnum.dbUpdateRegular, False)
            End With
            Finally
                RecordsetClose(rs)
            End Try

            ' Makes the partnership mutual. The existing partner row is pointed back at the new
            ' GlobalId. For example, adding GID 500 with partner 120 sets row 120's
            ' PartnerGlobalId to 500. A zero or negative partner ID skips this step.
            If PartnerGlobalIdX > 0 Then
                sqlX = "UPDATE GlobalTable SET PartnerGlobalId = " & GlobalId & " WHERE GlobalId = " & PartnerGlobalIdX
                SqlExecute(RotationDatabaseX.RotationDatabase, sqlX, 0)
            End If

            Dim MsgX As String
            MsgX = "Added GLobal ID " & GlobalId & "." & vbCrLf & vbCrLf & _
                    "A future update of the global database from the web" & vbCrLf & _
                    "may delete or replace this data."
            MsgBox(MsgX)

            ' Set only after both the insert and the partner link have run, so the caller sees Ok
            ' only when the row was added.
            ReturnValue = MsgBoxResult.Ok

            Me.Close()


        Catch excp As Exception
            ExceptionMessage(excp, "")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdBrowseForPartnerGID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseForPartnerGID.Click
        MeSelectPartner()
    End Sub

    Private Sub txtFirstName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFirstName.TextChanged
        ' Both name handlers rebuild the short name from the trimmed first and last names. Any
        ' manual short-name edit is therefore replaced by the next change to either name.
        If LoadIpFlag Then Exit Sub
        txtShortName.Text = ShortNameFromFirstAndLast(txtFirstName.Text.Trim, txtLastName.Text.Trim)
    End Sub

    Private Sub txtLastName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLastName.TextChanged
        If LoadIpFlag Then Exit Sub
        txtShortName.Text = ShortNameFromFirstAndLast(txtFirstName.Text.Trim, txtLastName.Text.Trim)
    End Sub

    ''' <summary>
    ''' Lists every GlobalTable row in a selection dialog, preselects the current partner, and
    ''' writes the chosen entry into txtPartnerGID. cmdOK_Click later converts that text back to an
    ''' ID with ValInt32.
    ''' </summary>
    Private Sub MeSelectPartner()
        Try
            Dim Values() As String

            Dim PartnerGidX As Int32 = ValInt32(txtPartnerGID.Text)
            Dim Selection As String = String.Empty

            Dim OpenErrorFlag As Boolean
            Dim rs1 As dao.Recordset
            rs1 = RecordsetOpenTable(RotationDatabaseX.RotationDatabase, "GlobalTable", OpenErrorFlag, 0)
            If OpenErrorFlag Then Exit Sub

            Dim Item As Int32 = 0
            ' Slots are filled from index 1 so that they line up with the 1-based loops below.
            ' Index 0 stays unused.
            ReDim Values(rs1.RecordCount)
            With rs1
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        Dim GlobalIdX As Int32 = RsGet_Int32OrNegOne(rs1, "GlobalId")
                        Dim LastNameX As String = RsGet_TextOrEmpty(rs1, "LastName")
                        Dim FirstNameX As String = RsGet_TextOrEmpty(rs1, "FirstName")
                        Dim TagX As String = RsGet_TextOrEmpty(rs1, "Tag")
                        Dim ShortNameX As String = RsGet_TextOrEmpty(rs1, "ShortName")
                        Item = Item + 1

                        ' The entry starts with the GlobalId, which lets ValInt32 recover the ID
                        ' from it later. The ID is repeated as the last field to match the last
                        ' column in ColumnTitle.
                        Values(Item) = GlobalIdX.ToString & ":" & LastNameX & ":" & FirstNameX & ":" & TagX & ":" & ShortNameX & ":" & GlobalIdX.ToString
                        ' Remembers the entry whose ID equals the ID currently typed in the
                        ' partner box, so the dialog can open with it preselected.
                        If GlobalIdX = PartnerGidX Then
                            Selection = Values(Item)
                        End If

                        .MoveNext()
                    Loop
                End If
            End With
            RecordsetClose(rs1)

            Dim oCollection1 As New Collection
            Dim i As Int32
            For i = 1 To Item
                oCollection1.Add(Values(i))
            Next i

            Dim CollectionSelectItemFrm1 As New frmCollectionSelectItem
            CollectionSelectItemFrm1.CustomImageList = MasterImageList
            CollectionSelectItemFrm1.CustomIconId = 125
            CollectionSelectItemFrm1.CaptionIconId = MMB2.CUSTOM

            ' The option bits and icon IDs are passed through unchanged to
            ' frmCollectionSelectItem, which interprets them.
            CollectionSelectItemFrm1.OptionMask = 89

            CollectionSelectItemFrm1.Init(oCollection1)

            CollectionSelectItemFrm1.SelectedItem = Selection
            CollectionSelectItemFrm1.FormCaption = "Select Partner"
            CollectionSelectItemFrm1.ColumnTitle = "ID:Last:First:Tag:Short:ID"
            CollectionSelectItemFrm1.ShowInTaskbar = False
            CollectionSelectItemFrm1.ShowDialog()

            Dim SelectedFlagX As Boolean = CollectionSelectItemFrm1.SelectedFlag
            If SelectedFlagX Then
                Selection = CollectionSelectItemFrm1.SelectedItem
            End If
            CollectionSelectItemFrm1 = Nothing
            oCollection1 = Nothing

            ' A dialog closed without a selection leaves txtPartnerGID unchanged.
            If Not SelectedFlagX Then Exit Sub

            ' Finds the entry whose leading ID matches the chosen one and copies that full entry
            ' into the textbox. If no entry matches, the raw selection text is used instead.
            Dim SelectedGidX As Int32 = ValInt32(Selection)

            For i = 1 To Item
                If ValInt32(Values(i)) = SelectedGidX Then
                    txtPartnerGID.Text = Values(i)
                    Exit Sub
                End If
            Next i

            txtPartnerGID.Text = Selection

        Catch excp As Exception
            ExceptionMessage(excp, "")
        End Try
    End Sub

    Private Sub comboCountryList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboCountryList.SelectedIndexChanged
        ' The state list depends on the chosen country, so it is refilled before the clear buttons
        ' are updated.
        UpdateStateList(ComboBoxItemDataOrNegOne(comboCountryList))
        UpdateButtons()
    End Sub

    Private Sub comboStateList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboStateList.SelectedIndexChanged
        UpdateButtons()
    End Sub

    Private Sub UpdateButtons()
        Try
            ' Each clear button is enabled only while its combo shows text.
            cmdStateClear.Enabled = Not (comboStateList.Text = "")
            cmdCountryClear.Enabled = Not (comboCountryList.Text = "")
        Catch excp As Exception
            ExceptionMessage(excp, "")
        End Try
    End Sub

    Private Sub UpdateStateList(ByVal CurCountryId As Int32)
        Try
            ' With no country selected the state list is emptied; otherwise it is filled with the
            ' states of CurCountryId.
            If ComboBoxNothingIsSelected(comboCountryList) Then
                ComboBoxClear(comboStateList)
            Else
                StateListPopulateComboBox(Me, comboStateList, CurCountryId, 0)
            End If

            Dim b As Boolean
            ' The state combo and its label are enabled only when the list holds more than one
            ' item. An empty list or a single-entry list leaves them disabled.
            b = comboStateList.Items.Count > 1
            comboStateList.Enabled = b
            lblState.Enabled = b
        Catch excp As Exception
            ExceptionMessage(excp, "")
        End Try
    End Sub

    Private Sub cmdCountrySort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCountrySort.Click
        ' Toggles the country sort mode, then refills the combo so the new order is shown.
        CountryListToggleSortByMru()
        CountryListPopulateComboBox(Me, comboCountryList)
    End Sub

    Private Sub cmdCountryClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCountryClear.Click
        ' Any SelectedIndexChanged this raises goes through comboCountryList_SelectedIndexChanged,
        ' which refreshes the state list and the buttons.
        ComboBoxSelectionClear(comboCountryList)
    End Sub

    Private Sub cmdStateClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStateClear.Click
        ComboBoxSelectionClear(comboStateList)
    End Sub
End Class
End Namespace
