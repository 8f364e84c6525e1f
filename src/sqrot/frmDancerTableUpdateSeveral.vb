Namespace sqrot
''' <summary>
''' Edits several dancers of the Dancer Table at once. For each field whose box is ticked, Change*
''' is True and Value* holds the value to write to every selected dancer; ModifiedFlag is True
''' when OK was pressed with at least one box ticked.
''' </summary>
Friend Class frmDancerTableUpdateSeveral

    ''' <summary>
    ''' Read in Me_Load for the prompt, so it must be set before the form loads.
    ''' </summary>
    Public NSelected As Integer
    Public ModifiedFlag As Boolean = False
    ''' <summary>
    ''' When the form is closed without OK, the Change and Value fields keep their defaults: False,
    ''' 0 and an empty string.
    ''' </summary>
    Public ChangeRole, ChangePreferredRole, ChangeCategory, ChangeOkWithSingleFlag, ChangeTag, ChangeCountryId, ChangeStateId As Boolean
    Public ValueRole, ValuePreferredRole, ValueCategory, ValueCountryId, ValueStateId As Integer
    Public ValueOkWithSingleFlag As Boolean
    Public ValueTag As String = String.Empty

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            SetPictureRout.FormSetIcon(Me, MIL.EDIT)
            SetPictureRout.ButtonSetPicture(cmdOK, MIL.GREEN_CHECK, 0)
            SetPictureRout.ButtonSetPicture(cmdCancel, MIL.RED_X, 0)
            lblPrompt.Text = "Values to set for the " & Plural(NSelected, "selected dancer", 1) & ":"

            ' Item data are the values stored in DancerTable.
            ComboBoxAddItem(comboRole, "Boy", ROLE_BOY)
            ComboBoxAddItem(comboRole, "Girl", ROLE_GIRL)
            ComboBoxAddItem(comboRole, "Any", ROLE_ANY)
            ' The "-" entry with item data -1 lets the caller set no preferred role.
            ComboBoxAddItem(comboPreferredRole, "-", -1)
            ComboBoxAddItem(comboPreferredRole, "Boy", ROLE_BOY)
            ComboBoxAddItem(comboPreferredRole, "Girl", ROLE_GIRL)
            ComboBoxAddItem(comboCategory, "Normal", CATEGORY_NORMAL)
            ComboBoxAddItem(comboCategory, "Student", CATEGORY_STUDENT)
            ComboBoxAddItem(comboCategory, "Angel", CATEGORY_ANGEL)
            ' Yes is 1 and No is 0. cmdOK_Click turns this into a Boolean by comparing the item
            ' data with 1.
            ComboBoxAddItem(comboOkWithSingle, "Yes", 1)
            ComboBoxAddItem(comboOkWithSingle, "No", 0)
            For Each Combo As ComboBox In New ComboBox() {comboRole, comboPreferredRole, comboCategory, comboOkWithSingle}
                ' The first item of each combo box is selected, so a ticked box always has a
                ' value. Preferred role starts at "-".
                Combo.SelectedIndex = 0
            Next Combo
            ' The state list is filled only through comboCountryList_SelectedIndexChanged, when a
            ' country becomes selected.
            CountryListPopulateComboBox(Me, comboCountryList)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub comboCountryList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboCountryList.SelectedIndexChanged
        ' The states offered are those of the chosen country.
        StateListPopulateComboBox(Me, comboStateList, ComboBoxItemDataOrNegOne(comboCountryList), 0)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Every value is read whether or not its box is ticked.
        ChangeRole = CheckBoxIsChecked(chkRole)
        ValueRole = ComboBoxItemDataOrNegOne(comboRole)
        ChangePreferredRole = CheckBoxIsChecked(chkPreferredRole)
        ValuePreferredRole = ComboBoxItemDataOrNegOne(comboPreferredRole)
        ChangeCategory = CheckBoxIsChecked(chkCategory)
        ValueCategory = ComboBoxItemDataOrNegOne(comboCategory)
        ChangeOkWithSingleFlag = CheckBoxIsChecked(chkOkWithSingle)
        ValueOkWithSingleFlag = (ComboBoxItemDataOrNegOne(comboOkWithSingle) = 1)
        ChangeTag = CheckBoxIsChecked(chkTag)
        ValueTag = txtTag.Text.Trim
        ChangeCountryId = CheckBoxIsChecked(chkCountry)
        ValueCountryId = ComboBoxItemDataOrNegOne(comboCountryList)
        ChangeStateId = CheckBoxIsChecked(chkState)
        ValueStateId = ComboBoxItemDataOrNegOne(comboStateList)
        ' If OK is pressed with no box ticked, ModifiedFlag is False, the same result as Cancel.
        ModifiedFlag = ChangeRole Or ChangePreferredRole Or ChangeCategory Or ChangeOkWithSingleFlag Or ChangeTag Or ChangeCountryId Or ChangeStateId
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
End Namespace
