' Event handlers and helpers for the dancer edit form. Me_Load sets up icons, captions, combo
' lists and styling, then fills the partner list and the record. The control change handlers mark
' the record dirty and most of them call UpdateButtons to refresh which buttons are enabled. The
' flags LoadIpFlag, PopulateIpFlag and ThisFormFtt tell loading and population apart from user
' edits. FormClosing may cancel the close through the save prompt, and FormClosed writes the
' partner sort choice and the add-dancer flags back to the registry.
#Region " Option"
Option Strict Off
Option Explicit On
#End Region
#Region " Imports"
Imports VB = Microsoft.VisualBasic
#End Region
Namespace sqrot
Partial Friend Class frmDancerTableItemEdit
    Inherits System.Windows.Forms.Form

    Public WithEvents ToolbarPreferPartners As System.Windows.Forms.ToolStrip
    Public WithEvents ToolbarAvoidDancers As System.Windows.Forms.ToolStrip
    Public WithEvents ToolbarPreferDancers As System.Windows.Forms.ToolStrip
    Public WithEvents ToolbarAvoidPartners As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' chkVaccinated is hidden in Me_Load, but it is still styled there alongside the visible check
    ''' boxes.
    ''' </summary>
    Public WithEvents chkVaccinated As System.Windows.Forms.CheckBox
    Public WithEvents FieldImageEmail As System.Windows.Forms.PictureBox
    Public WithEvents lblHeaderFlexibility As System.Windows.Forms.Label

#Region " Form Event Functions"

    ''' <summary>
    ''' Besides marking the record dirty, this calls UpdateButtons, because the long and short name
    ''' fields are enabled only while this box is checked.
    ''' </summary>
    Private Sub chkOkWithSingle_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkOkWithSingle.CheckStateChanged
        SetDirtyFlag(True)
        UpdateButtons()
    End Sub

    ''' <summary>
    ''' The phone and email type combos only mark the record dirty, since no enabled state in
    ''' UpdateButtons depends on them.
    ''' </summary>
    Private Sub comboEmail1Type_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles comboEmail1Type.SelectedIndexChanged
        SetDirtyFlag(True)
    End Sub

    Private Sub comboEmail2Type_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles comboEmail2Type.SelectedIndexChanged
        SetDirtyFlag(True)
    End Sub

    Private Sub comboPhone1Type_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles comboPhone1Type.SelectedIndexChanged
        SetDirtyFlag(True)
    End Sub

    Private Sub comboPhone2Type_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles comboPhone2Type.SelectedIndexChanged
        SetDirtyFlag(True)
    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains focus. ThisFormFtt is set in Me_Load and cleared
    ''' on the first pass, so the first tab and first-name focus are applied only once, not each
    ''' time the user returns from another window.
    ''' </summary>
    Private Sub Me_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Activated
        If ThisFormFtt Then
            ThisFormFtt = False

            ' Select 1st tab and set focus
            TabControl1.SelectedIndex = 0
            SetFocusTo(txtFirstName)
        End If
    End Sub

    ' This procedure is handled when the form is loaded (handles MyBase.Load)
    Private Sub Me_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        ' All setup runs in one Try block. If any step throws, the remaining steps are skipped,
        ' including clearing LoadIpFlag and the final SetDirtyFlag(False), and the error is shown
        ' through ExceptionMessage.
        Try

            chkVaccinated.Visible = False

            ThisFormFtt = True         ' form first time through on load
            ' LoadIpFlag stays True from here until just after PopulateSingleRecord, which covers
            ' all control population during load.
            LoadIpFlag = True

            ' initialize form variables
            ModifiedFlag = False
            ' EditPartnerId, ModifiedFlag and AddAnotherFlag are reset on every load, so nothing
            ' carries over from an earlier use of the form instance.
            EditPartnerId = -1
            AddAnotherFlag = False

            ' initialize local variables
            HandlerAddCloseFormOnEscapeOrControlQ(Me)

            ' For a new dancer, FlagsStr is seeded from the value Me_FormClosed saved after the
            ' previous add, or from an empty string if none was saved. When editing, FlagsStr
            ' keeps whatever it held before load.
            If IsNewFlag Then
                ' student sets iniitial flags when adding new dancer
                FlagsStr = RegistryReadString("DancerDatabaseAddDancerFlagData", "")
            End If

            ' The flags label is built from FlagsStr at this point, so it reflects either the
            ' registry seed or the existing value.
            lblFlags.Text = Ampersand(SQROTX.DancerFlags.ProseNameFromFlagData(FlagsStr))

            ' set form icon/title
            If IsNewFlag Then
                ' The icon and title depend only on IsNewFlag: adding gets the new icon and "Add
                ' Dancer", editing gets the dancer list icon and "Dancer Table".
                FormSetIcon(Me, MIL.[NEW])
                FormTitle = "Add Dancer"
            Else
                FormSetIcon(Me, MIL.DANCER_LIST)
                FormTitle = "Dancer Table"
            End If

            ' show add button first time form initialized
            cmdNew.Visible = IsNewFlag

            ' radio button captions
            optIn1Out1.Text = "In 1, Out 1"
            optIn2Out1.Text = "In 2, Out 1"
            optIn3Out1.Text = "In 3, Out 1"
            optIn1Out2.Text = "In 1, Out 2"
            optIn1Out3.Text = "In 1, Out 3"
            optIn2Out2.Text = "In 2, Out 2"

            ButtonSetPicture(cmdSave, MIL.GREEN_CHECK, 0)
            ButtonSetPicture(cmdCancel, MIL.RED_X, 0)
            ButtonSetPicture(cmdCall1, MIL.PHONE_CALL, 0)
            ButtonSetPicture(cmdCall2, MIL.PHONE_CALL, 0)
            ButtonSetPicture(cmdEmail1, MIL.EMAIL, 0)
            ButtonSetPicture(cmdEmail2, MIL.EMAIL, 0)
            ButtonSetPicture(cmdAddressEdit, MIL.EDIT, 0)
            ButtonSetPicture(cmdCountryClear, MIL.CLEAR, 0)
            ButtonSetPicture(cmdStateClear, MIL.CLEAR, 0)
            ButtonSetPicture(cmdPartnerEdit, MIL.PARTNER_EDIT, 0)
            ButtonSetPicture(cmdPartnerSort, MIL.FIRST_LAST_TOGGLE, 0)
            ButtonSetPicture(cmdPartnerClear, MIL.CLEAR, 0)
            ButtonSetPicture(cmdCoupleNameSwap, MIL.SWAP_PLUS, 0)
            ButtonSetPicture(cmdCoupleNameClear, MIL.CLEAR, 0)
            ButtonSetPicture(cmdCoupleNameDefault, MIL.[DEFAULT], 0)
            ButtonSetPicture(cmdCountrySort, 87, 0)

            BlueOrBlackInitCheckBox(chkOkWithSingle, 25)
            BlueOrBlackInitCheckBox(chkVaccinated, 25)
            BlueOrBlackInitCheckBox(chkSquareOne, 25)

            BlueOrBlackInitRadioButton(optAlwaysAvailable, 25)
            BlueOrBlackInitRadioButton(optIn1Out1, 25)
            BlueOrBlackInitRadioButton(optIn1Out2, 25)
            BlueOrBlackInitRadioButton(optIn1Out3, 25)
            BlueOrBlackInitRadioButton(optIn2Out1, 25)
            BlueOrBlackInitRadioButton(optIn2Out2, 25)
            BlueOrBlackInitRadioButton(optIn3Out1, 25)

            ' The partner sort order defaults to first name when nothing is stored. Me_FormClosed
            ' writes the current choice back.
            SortNameByFirstFlag = RegistryReadBoolean("PartnerSortByFirstName", True)

            PanelLastUpdated.BackColor = Drawing.SystemColors.Control

            FieldImageInit(FieldImageFirstName, GIF.PERSON, lblHeaderFirstName, 1)
            FieldImageInit(FieldImageTag, GIF.TAG, lblHeaderTag, 1)
            FieldImageInit(FieldImageNotes, GIF.NOTES, cmdNotes, 1)
            FieldImageInit(FieldImageAttributes, GIF.ATTRIBUTES, frameAttributes, 2)
            FieldImageInit(FieldImageAddress, GIF.ADDRESS, lblHeaderAddress, 1)
            FieldImageInit(FieldImagePhone, GIF.PHONE, lblHeaderPhone1, 1)
            FieldImageInit(FieldImageEmail, 33, lblHeaderEmail1, 1)
            FieldImageInit(FieldImageFlags, GIF.FLAGS, cmdFlags, 1)

            ' prefer role
            ComboBoxAddItem(ComboPreferredRole, "-", -1)
            ComboBoxAddItem(ComboPreferredRole, "Boy", 1)
            ComboBoxAddItem(ComboPreferredRole, "Girl", 2)

            CountryListPopulateComboBox(Me, comboCountryList)

            ' The phone type combos get four entries including Mobile, while the email type combos
            ' below get only three (no Mobile).
            ComboBoxPopulateBegin(comboPhone1Type)
            ComboBoxAddItem(comboPhone1Type, "-", LOCATION_NOT_SPECIFIED)
            ComboBoxAddItem(comboPhone1Type, "Home", LOCATION_HOME)
            ComboBoxAddItem(comboPhone1Type, "Mobile", LOCATION_MOBILE)
            ComboBoxAddItem(comboPhone1Type, "Work", LOCATION_WORK)
            ComboBoxPopulateEnd(comboPhone1Type)

            ComboBoxPopulateBegin(comboPhone2Type)
            ComboBoxAddItem(comboPhone2Type, "-", LOCATION_NOT_SPECIFIED)
            ComboBoxAddItem(comboPhone2Type, "Home", LOCATION_HOME)
            ComboBoxAddItem(comboPhone2Type, "Mobile", LOCATION_MOBILE)
            ComboBoxAddItem(comboPhone2Type, "Work", LOCATION_WORK)
            ComboBoxPopulateEnd(comboPhone2Type)

            ComboBoxPopulateBegin(comboEmail1Type)
            ComboBoxAddItem(comboEmail1Type, "-", LOCATION_NOT_SPECIFIED)
            ComboBoxAddItem(comboEmail1Type, "Home", LOCATION_HOME)
            ComboBoxAddItem(comboEmail1Type, "Work", LOCATION_WORK)
            ComboBoxPopulateEnd(comboEmail1Type)

            ComboBoxPopulateBegin(comboEmail2Type)
            ComboBoxAddItem(comboEmail2Type, "-", LOCATION_NOT_SPECIFIED)
            ComboBoxAddItem(comboEmail2Type, "Home", LOCATION_HOME)
            ComboBoxAddItem(comboEmail2Type, "Work", LOCATION_WORK)
            ComboBoxPopulateEnd(comboEmail2Type)

            ' The toolbar and grid are initialized before the partner list and the record are
            ' populated, so those controls exist when data is loaded.
            ToolbarInitialize()
            GridInit()

            ' The partner list is filled before the single record, so the record's partner choice
            ' is made against an already populated list.
            PopulatePartnerList()
            PopulateSingleRecord()

            LoadIpFlag = False

            ' SetDirtyFlag(False) comes last because filling combos, check boxes and radio buttons
            ' above raises their change events, and those call SetDirtyFlag(True). Clearing the
            ' flag afterwards means a freshly loaded form starts unmodified.
            UpdateCurrentNameStr()
            SetDirtyFlag(False)

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub

    Private Sub chkSquareOne_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkSquareOne.CheckStateChanged
        SetDirtyFlag(True)
    End Sub

    Private Sub comboCountryList_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles comboCountryList.SelectedIndexChanged
        SetDirtyFlag(True)
        ' While PopulateIpFlag is set, the state list is left alone. On a user change it is
        ' rebuilt from the selected country's item data, and ComboBoxItemDataOrNegOne gives -1
        ' when no country is selected.
        If Not PopulateIpFlag Then
            UpdateStateList(ComboBoxItemDataOrNegOne(comboCountryList))
        End If
        UpdateButtons()
    End Sub

    Private Sub comboStateList_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles comboStateList.SelectedIndexChanged
        SetDirtyFlag(True)
        UpdateButtons()
    End Sub

    Private Sub comboPartnerList_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles comboPartnerList.SelectedIndexChanged
        SetDirtyFlag(True)
        UpdateButtons()

        ' The default couple name is recomputed only on a user change of partner, so a couple name
        ' loaded with the record is not overwritten during population.
        If Not PopulateIpFlag Then
            SetDefaultCoupleName()
        End If

    End Sub

#End Region

#Region " Form Utility Functions"

    ''' <summary>
    ''' Enabled states are derived from the current combo text and check box values. For example,
    ''' with an empty partner combo, the partner clear, edit, copy-contact and default couple name
    ''' buttons are all disabled.
    ''' </summary>
    Private Sub UpdateButtons()

        Try

            cmdStateClear.Enabled = comboStateList.Text <> ""
            cmdCountryClear.Enabled = comboCountryList.Text <> ""

            Dim bEnabledFlag As Boolean
            bEnabledFlag = comboPartnerList.Text <> ""
            cmdPartnerClear.Enabled = bEnabledFlag
            cmdPartnerEdit.Enabled = bEnabledFlag
            cmdCopyContactFromPartner.Enabled = bEnabledFlag

            cmdCoupleNameDefault.Enabled = bEnabledFlag

            bEnabledFlag = CheckBoxIsChecked(chkOkWithSingle)

            txtLongName.Enabled = bEnabledFlag
            lblHeaderLongName.Enabled = bEnabledFlag

            txtShortName.Enabled = bEnabledFlag
            lblHeaderShortName.Enabled = bEnabledFlag

            ' cmdNew is enabled when either DirtyFlag or ModifiedFlag is set, so after a save it
            ' can stay enabled through ModifiedFlag.
            cmdNew.Enabled = DirtyFlag Or ModifiedFlag

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' If PromptToSaveChangesOnExit(1) returns True, the close is cancelled and the form stays
    ''' open.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing

        If PromptToSaveChangesOnExit(1) Then
            eventArgs.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' FormClosed runs only when the close was not cancelled. The sort preference is always saved,
    ''' but the flags are saved only for a new dancer, so editing an existing dancer never changes
    ''' the default flags for the next add.
    ''' </summary>
    Private Sub Me_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed

        RegistryWriteBoolean("PartnerSortByFirstName", SortNameByFirstFlag)

        ' only save last flag entered on add dancer form
        If IsNewFlag Then
            RegistryWriteString("DancerDatabaseAddDancerFlagData", FlagsStr)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' CheckedChanged fires both for the radio button being unchecked and for the one being
    ''' checked. Testing Checked means only the newly selected button marks the record dirty.
    ''' </summary>
    Private Sub optAlwaysAvailable_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optAlwaysAvailable.CheckedChanged
        If optAlwaysAvailable.Checked Then
            SetDirtyFlag(True)
        End If
    End Sub

    Private Sub optIn3Out1_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optIn3Out1.CheckedChanged
        If optIn3Out1.Checked Then
            SetDirtyFlag(True)
        End If
    End Sub

    Private Sub optInt2Out1_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optIn2Out1.CheckedChanged
        If optIn2Out1.Checked Then
            SetDirtyFlag(True)
        End If
    End Sub

    Private Sub optIn1Out1_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optIn1Out1.CheckedChanged
        If optIn1Out1.Checked Then
            SetDirtyFlag(True)
        End If
    End Sub

    ''' <summary>
    ''' Each of the three tab indices moves focus to the first field on that tab. Any other index
    ''' leaves focus unchanged.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                SetFocusTo(txtFirstName)
            Case 1
                SetFocusTo(comboCountryList)
            Case 2
                SetFocusTo(txtNotes)
        End Select
    End Sub

End Class
End Namespace
