' Fills the dancer edit form from one DancerTable row and tracks whether the user has changed it
' since. PopulateSingleRecord reads the row for DancerId and writes every control while
' PopulateIpFlag is set, so the TextChanged handlers' calls to SetDirtyFlag return without effect
' during the fill. It then clears the dirty state. After that, each text edit marks the record
' dirty and keeps dependent buttons and tooltips in step, and SetDirtyFlag drives the caption and
' the save, reset and new buttons. PromptToSaveChangesOnExit reads DirtyFlag before a close and
' either reloads to discard, saves, or cancels the close.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace sqrot
Partial Friend Class frmDancerTableItemEdit
    Inherits System.Windows.Forms.Form

#Region "Screen Widgets"

#End Region

    ''' <summary>
    ''' A text edit marks the record changed, except while PopulateSingleRecord is filling the
    ''' controls.
    ''' </summary>
    Private Sub txtAddress_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAddress.TextChanged

        SetDirtyFlag(True)

    End Sub

    ''' <summary>
    ''' Each text box routes its key presses through KeyPressSelectAllOnCtrlA.
    ''' </summary>
    Private Sub txtAddress_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAddress.KeyDown
        KeyPressSelectAllOnCtrlA(txtAddress, eventArgs)
    End Sub

    Private Sub txtCity_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCity.TextChanged

        SetDirtyFlag(True)

    End Sub

    Private Sub txtCity_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCity.KeyDown
        KeyPressSelectAllOnCtrlA(txtCity, eventArgs)
    End Sub

    Private Sub txtCoupleName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCoupleName.TextChanged

        SetDirtyFlag(True)

        UpdateCoupleNameSwap()

        ' Because of Trim, a couple name of only spaces counts as empty and leaves the clear
        ' button disabled.
        cmdCoupleNameClear.Enabled = txtCoupleName.Text.Trim.Length > 0

    End Sub

    Private Sub txtCoupleName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCoupleName.KeyDown
        KeyPressSelectAllOnCtrlA(txtCoupleName, eventArgs)
    End Sub

    Private Sub txtEmail1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEmail1.TextChanged
        Dim t As String

        ' The trimmed text drives both the button and its tooltip, so a whitespace-only address
        ' disables the button while the tooltip still reads "Send email to " with nothing after
        ' it.
        t = txtEmail1.Text.Trim
        cmdEmail1.Enabled = t.Length > 0
        ToolTip1.SetToolTip(cmdEmail1, "Send email to " & t)
        SetDirtyFlag(True)

    End Sub

    Private Sub txtEmail1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtEmail1.KeyDown
        KeyPressSelectAllOnCtrlA(txtEmail1, eventArgs)
    End Sub

    Private Sub txtEmail2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEmail2.TextChanged
        Dim t As String

        ' Same rule as the first address: blank after trimming disables cmdEmail2.
        t = txtEmail2.Text.Trim
        cmdEmail2.Enabled = t.Length > 0
        ToolTip1.SetToolTip(cmdEmail2, "Send email to " & t)
        SetDirtyFlag(True)

    End Sub

    Private Sub txtEmail2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtEmail2.KeyDown
        KeyPressSelectAllOnCtrlA(txtEmail2, eventArgs)
    End Sub

    Private Sub txtFirstName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFirstName.TextChanged

        ' First and last name share one handler so the current-name string, dirty flag and derived
        ' names are refreshed the same way for both.
        AfterFirstOrLastNameChanged()

    End Sub

    Private Sub txtFirstName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtFirstName.KeyDown
        KeyPressSelectAllOnCtrlA(txtFirstName, eventArgs)
    End Sub

    Private Sub txtLastName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLastName.TextChanged

        AfterFirstOrLastNameChanged()

    End Sub

    Private Sub AfterFirstOrLastNameChanged()

        UpdateCurrentNameStr()
        SetDirtyFlag(True)

        ' During a load the stored short and single names are kept. Otherwise every edit to
        ' either name rebuilds them and overwrites any hand edit.
        If LoadIpFlag = False Then
            ' Built from the trimmed first and last names on every keystroke, so typing a name
            ' character by character rewrites the short and single names each time.
            txtShortName.Text = ShortNameFromFirstAndLast(txtFirstName.Text.Trim, txtLastName.Text.Trim)
            txtLongName.Text = GetCurrentName()
        End If

    End Sub

    '
    ' Main routine to fill in with data records
    '
    Private Sub PopulateSingleRecord()

        '
        ' *******************************************************************************************
        ' *** Be sure to make changes here when adding or deleting any fields on the screen!!!!! ***
        ' *******************************************************************************************
        '

        Dim CountryId As Integer
        Dim StateId As Integer
        Dim Temp As String

        Dim RSx As DAO.Recordset
        Dim SqlString As String
        Dim OpenErrorFlag As Boolean
        Dim Found As Boolean
        Dim IsNewRecord As Boolean
        Dim TempStr As String
        Dim AttributeMask As Short
        Dim Index As Integer
        Dim TempDate As Date
        Dim n As Integer
        Dim Count As Integer
        Dim GlobalId As Integer

        ' Count starts at zero so that an open error, which jumps straight to GetOut, or an
        ' exception before the count is read, ends in the "not found" message and closes the form.
        Count = 0
        ' While this flag is set, SetDirtyFlag returns at once, so the many TextChanged events
        ' raised below do not mark the record dirty.
        PopulateIpFlag = True

        ' Paired with WindowUnlock and MousePop after GetOut, which every path reaches, including
        ' an open error and a caught exception.
        MousePush(Me, True)
        WindowLock(Me.Handle)

        Try

            SqlString = "SELECT * FROM DancerTable WHERE DancerId = " & CStr(DancerId)
            RSx = RecordsetOpenSql(RotationDatabase, SqlString, OpenErrorFlag, 0)

            If OpenErrorFlag = True Then GoTo GetOut
            With RSx

                Count = .RecordCount
                ' Only exactly one matching row fills the controls; zero or several rows leave
                ' them untouched and are reported after GetOut.
                If Count = 1 Then

                    .MoveFirst()

                    '********************************************************************
                    '***********  DO NOT ADD FIELDS TO THE WINDOW IN THIS AREA  *********
                    '********************************************************************

                    GlobalId = RsGet_Int32OrNegOne(RSx, "GlobalId")


                    OrigPartnerId = RsGet_Int32OrNegOne(RSx, "PartnerDancerId")
                    OrigCoupleName = RsGet_TextOrEmpty(RSx, "CoupleName")
                    ComboBoxSetListIndexByItemData(comboPartnerList, OrigPartnerId, 2)

                    FlagsStr = RsGet_TextOrEmpty(RSx, "FlagsString")
                    ' The loaded flags are kept unchanged in OrigFlagsStr while FlagsStr may later
                    ' be edited.
                    OrigFlagsStr = FlagsStr
                    lblFlags.Text = Ampersand(SQROTX.DancerFlags.ProseNameFromFlagData(FlagsStr))

                    ' while entering in a new record, they may be name as "<new>".  Don't do the full
                    ' record population algorithm, so the user can type in the first and last name character
                    ' by character without the program cutting off the 
                    Temp = RsGet_TextOrEmpty(RSx, "FirstName")
                    ' A first name of exactly "<new>" marks a record still being created; it
                    ' suppresses the country and state warnings and the last-updated text below.
                    IsNewRecord = (Temp = "<new>")
                    txtFirstName.Text = Temp

                    txtLastName.Text = RsGet_TextOrEmpty(RSx, "LastName")
                    txtCoupleName.Text = OrigCoupleName
                    txtLongName.Text = RsGet_TextOrEmpty(RSx, "SingleName")
                    txtShortName.Text = RsGet_TextOrEmpty(RSx, "ShortName")

                    txtTag.Text = RsGet_TextOrEmpty(RSx, "Tag")

                    CheckBoxSetValue(chkOkWithSingle, RsGet_BooleanOrFalse(RSx, "WillDanceWithSingle"))
                    CheckBoxSetValue(chkVaccinated, RsGet_BooleanOrFalse(RSx, "Vaccinated"))

                    ' Role is stored as 1, 2 or 3 and shifted down to pick BOY, GIRL or ANY; a
                    ' missing value reads as -1, gives -2 and checks no button.
                    Select Case RsGet_Int32OrNegOne(RSx, "Role") - 1
                        Case 0
                            TbButtonChecked(ToolbarRole, TC(JM.BOY), True, 0)
                        Case 1
                            TbButtonChecked(ToolbarRole, TC(JM.GIRL), True, 0)
                        Case 2
                            TbButtonChecked(ToolbarRole, TC(JM.ANY), True, 0)
                    End Select

                    ComboBoxSetListIndexByItemData(ComboPreferredRole, RsGet_Int32OrNegOne(RSx, "PreferredRole"), 1)
                    ' Category is shifted up by one: stored 0 gives Case 1 NORMAL, -1 gives Case 0
                    ' STUDENT, 1 gives Case 2 ANGEL. A missing value also reads as -1 and so
                    ' selects STUDENT.
                    Select Case RsGet_Int32OrNegOne(RSx, "Category") + 1
                        Case 1
                            TbButtonChecked(ToolbarCategory, TK(KM.NORMAL), True, 0)
                        Case 0
                            TbButtonChecked(ToolbarCategory, TK(KM.STUDENT), True, 0)
                        Case 2
                            TbButtonChecked(ToolbarCategory, TK(KM.ANGEL), True, 0)
                    End Select

                    ' Bit 1 sets the square-one check box; bits 2 to 64 choose one availability
                    ' option, tested lowest bit first, so a mask of 6 selects optIn1Out1 only, and
                    ' a mask of 0 or 1 selects optAlwaysAvailable.
                    AttributeMask = CShort(RsGet_Int32OrZero(RSx, "AttributeMask"))

                    CheckBoxSetValue(chkSquareOne, (AttributeMask And 1) <> 0)

                    If (AttributeMask And 2) <> 0 Then optIn1Out1.Checked = True Else If (AttributeMask And 4) <> 0 Then optIn2Out1.Checked = True Else If (AttributeMask And 8) <> 0 Then optIn3Out1.Checked = True Else If (AttributeMask And 16) <> 0 Then optIn1Out2.Checked = True Else If (AttributeMask And 32) <> 0 Then optIn1Out3.Checked = True Else If (AttributeMask And 64) <> 0 Then optIn2Out2.Checked = True Else optAlwaysAvailable.Checked = True

#Region "contact_info"

                    txtPhone1.Text = RsGet_TextOrEmpty(RSx, "Phone1")
                    txtPhone2.Text = RsGet_TextOrEmpty(RSx, "Phone2")
                    ComboBoxSetListIndexByItemData(comboPhone1Type, RsGet_Int32OrNegOne(RSx, "Phone1Type"), 0)
                    ComboBoxSetListIndexByItemData(comboPhone2Type, RsGet_Int32OrNegOne(RSx, "Phone2Type"), 0)

                    txtEmail1.Text = RsGet_TextOrEmpty(RSx, "Email1")
                    txtEmail2.Text = RsGet_TextOrEmpty(RSx, "Email2")
                    ComboBoxSetListIndexByItemData(comboEmail1Type, RsGet_Int32OrNegOne(RSx, "Email1Type"), 0)
                    ComboBoxSetListIndexByItemData(comboEmail2Type, RsGet_Int32OrNegOne(RSx, "Email2Type"), 0)

                    txtAddress.Text = CarriageReturnAdd(RsGet_TextOrEmpty(RSx, "Address"))
                    txtPostalCode.Text = RsGet_TextOrEmpty(RSx, "PostalCode")
                    txtCity.Text = RsGet_TextOrEmpty(RSx, "City")

                    StateId = RsGet_Int32OrNegOne(RSx, "StateId")
                    CountryId = RsGet_Int32OrNegOne(RSx, "CountryId")

                    '
                    ' Find the CountryId and StateId
                    '
                    ComboBoxSetListIndexByItemData(comboCountryList, CountryId, Found, 2)
                    ' Found is set by the lookup above; the warning is shown only for an existing
                    ' record whose positive CountryId is not in the list.
                    If Not IsNewRecord And Not Found And CountryId > 0 Then MyMsgBox2NoReturn("DANCER_COUNTRY_ID value not found = " & CountryId, MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")

                    ' The state list is rebuilt for this country before the state is selected, so
                    ' the StateId lookup searches only that country's states.
                    UpdateStateList(CountryId)
                    ComboBoxSetListIndexByItemData(comboStateList, StateId, Found, 2)
                    ' Temp still holds the first name read earlier, so the message identifies the
                    ' dancer by ID and first name.
                    If Not IsNewRecord And Not Found And CountryId > 0 And StateId <> -1 Then MyMsgBox2NoReturn("State """ & StateAbbreviationFromStateId(StateId) & """ not found in Country """ & CountryNameFromCountryId(CountryId) & """" & vbCrLf & vbCrLf & "ID:" & RsGet_Int32OrNegOne(RSx, "DancerId") & " -- """ & Temp & """", MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")

#End Region

#Region "preferences"

                    PreferPartnerWithList = RsGet_TextOrEmpty(RSx, "PreferredPartnerList")
                    DoNotPartnerWithList = RsGet_TextOrEmpty(RSx, "AvoidPartnerList")
                    PreferSquareWithList = RsGet_TextOrEmpty(RSx, "PreferredSquareWithList")
                    DoNotSquareWithList = RsGet_TextOrEmpty(RSx, "AvoidSquareList")

                    ' Runs after all four preference list strings are assigned, refreshing grids 1
                    ' through 4.
                    For Index = 1 To 4
                        GridRefresh(Index)
                    Next Index

#End Region

                    txtNotes.Text = CarriageReturnAdd(RsGet_TextOrEmpty(RSx, "Notes"))

                    TempDate = RsGet_Date(RSx, "TLM")
                    ' A stamp in or before the year 2000, or any stamp on a "<new>" record, leaves
                    ' the label empty.
                    If TempDate.Year > 2000 AndAlso IsNewRecord = False Then

                        TempStr = "last updated " & Format$(TempDate, DateFormatGrid & " " & TimeFormatGrid) & "     "

                    Else
                        TempStr = ""
                    End If

                    lblLastUpdated.Text = TempStr

                    n = lblLastUpdated.Width
                    ' The panel is resized to the label's new width and kept 8 pixels from the
                    ' left edge.
                    PanelMove(PanelLastUpdated, 8, PanelLastUpdated.Top, n)
                    PanelLastUpdated.BringToFront()

                    TempStr = "ID: " & DancerId
                    If GlobalId > 0 Then
                        TempStr = TempStr & "     GID: " & GlobalId
                        lblGlobalId.Text = GlobalId.ToString
                    Else
                        lblGlobalId.Text = "none"
                    End If

                    With lblId
                        .Text = TempStr
                        ' Right-aligns the ID label with an 8-pixel margin: with a client width of
                        ' 600 and a label width of 150, Left becomes 442.
                        .Left = Me.ClientRectangle.Width - .Width - 8
                    End With

                    ' If the primary Phone number is empty, set the type to "Phone"
                    If txtPhone1.Text.Length <= 0 AndAlso ComboBoxGetSelectedItemId(comboPhone1Type) <= 0 Then
                        ComboBoxSetListIndexByItemData(comboPhone1Type, 2, 0)
                    End If
                End If
            End With

            ' Closed here on the normal path. When an exception is thrown the Catch closes it.
            RecordsetClose(RSx)
        Catch ex As Exception
            If RSx IsNot Nothing Then RecordsetClose(RSx)
            ExceptionMessage(ex, "")
        End Try

GetOut:

        Call WindowUnlock()
        MousePop(Me)

        PopulateIpFlag = False
        ' Called only after PopulateIpFlag is cleared, so it takes effect and leaves save and
        ' reset disabled on a freshly loaded record.
        SetDirtyFlag(False)

        ' Zero or duplicate matches are reported and the form is closed, since no single record
        ' was shown.
        Select Case Count
            Case 0
                Call MsgBox("Dancer ID " & CStr(DancerId) & " not found in Dancer Table")
                Me.Close()
            Case Is > 1
                Call MsgBox("Dancer ID " & CStr(DancerId) & " found " & CStr(Count) & " times in Dancer Table")
                Me.Close()
        End Select

    End Sub

    Private Sub SetDirtyFlag(ByVal NewValue As Boolean)

        '
        ' jump in and out of the Dirty Flag mode for the
        '   cmdNew <Incomplete First Record>
        ' Button labeling for the cmdNew button
        ' Make sure the SaveRecord button and control S is enabled
        '   as well as the Toolbar
        ' Only do anything if the DirtyFlag is changed
        '
        Dim v As Boolean

        Try

            ' During population nothing changes, neither the flag nor the buttons.
            If PopulateIpFlag = True Then
                Exit Sub
            End If

            ' The caption is rebuilt only when the flag actually changes, but the buttons below
            ' are refreshed on every call.
            v = (DirtyFlag = NewValue)
            If v = False Then
                DirtyFlag = NewValue
                Call UpdateFormCaption()
            End If

            cmdSave.Enabled = DirtyFlag

            TbButtonEnable(Toolbar1, TB(IM.SAVE), DirtyFlag)
            TbButtonEnable(Toolbar1, TB(IM.RESET), DirtyFlag)
            ' cmdNew stays enabled if either the record is dirty or ModifiedFlag is set.
            cmdNew.Enabled = (DirtyFlag Or ModifiedFlag)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns True to stop the close and False to let it proceed; a clean record, or an exception,
    ''' returns False without asking.
    ''' </summary>
    Private Function PromptToSaveChangesOnExit(ByVal OptionMask As Short) As Boolean

        '       The following code is since the user may decide to
        '       discard changes.  If a required field is missing
        '       still give the opportunity to discard changes

        Dim Response As MsgBoxResult
        Dim Msg As String
        Dim SavedFlag As Boolean

        Try

            If DirtyFlag Then

                Msg = GetCurrentName() & vbCrLf & vbCrLf & "Save changes to this record?"
                ' DefaultButton2 makes No the default answer.
                Response = MyMsgBox2(Msg, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Save", MMB2.NONE, 16642, 0, 0, "", "", "")

                Select Case Response
                    Case MsgBoxResult.Cancel
                        ' We need to cancel the close.
                        PromptToSaveChangesOnExit = True
                    Case MsgBoxResult.No
                        ' On No, bit 1 of OptionMask decides whether the dirty flag is cleared,
                        ' then the record is reloaded from the database, replacing the unsaved
                        ' edits in the controls.
                        DoNotSaveFlags()
                        If (OptionMask And 1) <> 0 Then
                            Call SetDirtyFlag(False)
                        End If
                        Call PopulateSingleRecord()
                    Case MsgBoxResult.Yes
                        ' SaveCurrentRecord reports success through SavedFlag.
                        SaveCurrentRecord(SavedFlag)
                        ' SavedFlag still False after the save keeps the form open so the user can
                        ' correct the record.
                        If SavedFlag = False Then
                            PromptToSaveChangesOnExit = True
                        End If
                End Select
            End If

        Catch ex As Exception
            ' After an error the function returns whatever was set before it, which is False
            ' unless Cancel or a failed save had already set True.
            ExceptionMessage(ex, "")
        End Try

    End Function

End Class
End Namespace
