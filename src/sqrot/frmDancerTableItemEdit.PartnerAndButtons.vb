' Drives the partner, couple-name, contact-copy, role, category, flag and preference-list controls
' of the dancer edit form, and its Save, Cancel and New buttons. PopulatePartnerList reads
' DancerTable into the partner combo and into 1-based parallel arrays (ArrayPartnerId and the name
' arrays, counted by NPartner). SetDefaultCoupleName and the partner buttons later read those
' arrays and the combo's item data, so the list must be filled before they run. Most edits end in
' SetDirtyFlag(True). Save, Cancel, New and Edit Partner all close the form, leaving
' AddAnotherFlag or EditPartnerId set for the code that opened it.
Namespace sqrot
Partial Friend Class frmDancerTableItemEdit
    Inherits System.Windows.Forms.Form

#Region "    Form Level Variables"

    ''' <summary>
    ''' Fills the partner combo with a blank entry (item data -1) followed by one entry per
    ''' candidate dancer. Candidates are dancers with no partner (PartnerDancerId &lt;= 0), dancers
    ''' whose partner is this dancer, and dancers whose PartnerDancerId equals this dancer's own
    ''' stored partner id, always excluding this dancer. The display text follows
    ''' SortNameByFirstFlag.
    ''' </summary>
    Private Sub PopulatePartnerList()
        Dim rs As DAO.Recordset
        Dim sql As String
        Dim ErrFlag As Boolean

        ' The pointer push and PopulateIpFlag are undone after the Try block, so they are restored
        ' even when an exception is caught and reported.
        MousePointerX.MousePush(Me, True)
        PopulateIpFlag = True

        Try
            Call ComboBoxRoutX.ComboBoxPopulateBegin(Me.comboPartnerList)
            Call ComboBoxRoutX.ComboBoxAddItem(Me.comboPartnerList, "", -1)

            sql = "SELECT * FROM DancerTable WHERE DancerId = " & DancerId
            rs = RecordsetOpenSql(RotationDatabase, sql, ErrFlag, 0)
            ' Stays -1 when the lookup fails or does not find exactly one row; the second query's
            ' "PartnerDancerId = -1" test then adds nothing beyond the "<= 0" test.
            Dim PartnerId As Integer = -1
            If Not ErrFlag Then
                With rs
                    If rs.RecordCount = 1 Then
                        Call rs.MoveFirst()
                        PartnerId = RsGet_Int32OrNegOne(rs, "PartnerDancerId")
                    End If
                End With
                Call RecordsetClose(rs)
            End If


            ' Reset first, so a failed or empty query leaves NPartner at 0 and
            ' SetDefaultCoupleName's loop does not run.
            NPartner = 0
            sql = "SELECT * FROM DancerTable WHERE ((PartnerDancerId <= 0) OR (PartnerDancerId = " & DancerId & ") OR (PartnerDancerId = " & PartnerId & ")) AND (DancerId <> " & DancerId & ")"
            rs = RecordsetOpenSql(RotationDatabase, sql, ErrFlag, 0)
            If Not ErrFlag Then
                With rs
                    If (rs.RecordCount >= 1) Then
                        Dim Index As Integer = 0
                        NPartner = rs.RecordCount
                        ' ReDim gives upper bound NPartner, so slots 1..NPartner hold the rows and
                        ' slot 0 is unused.
                        ReDim ArrayPartnerId(NPartner)
                        ReDim ArrayCoupleName(NPartner)
                        ReDim ArrayPartnerFirstName(NPartner)
                        ReDim ArrayPartnerLastName(NPartner)
                        Call rs.MoveFirst()
                        Do Until rs.EOF
                            Dim PartnerFirstName As String = RsGet_TextOrEmpty(rs, "FirstName")
                            Dim PartnerLastName As String = RsGet_TextOrEmpty(rs, "LastName")
                            Dim PartnerCoupleName As String = RsGet_TextOrEmpty(rs, "CoupleName")
                            Dim PartnerDancerId As Integer = RsGet_Int32OrNegOne(rs, "DancerId")
                            Dim FullName As String
                            ' For example, first name "Ann" and last name "Lee" gives "Ann Lee" in
                            ' first-name order, or "Lee, Ann" otherwise.
                            If SortNameByFirstFlag Then
                                FullName = (PartnerFirstName & " " & PartnerLastName).Trim
                            Else
                                FullName = (PartnerLastName & ", " & PartnerFirstName).Trim
                            End If
                            Call ComboBoxRoutX.ComboBoxAddItem(Me.comboPartnerList, FullName, PartnerDancerId)
                            ' Incremented before storing, which keeps the arrays 1-based to match
                            ' the 1 To NPartner loop in SetDefaultCoupleName.
                            Index = Index + 1
                            ArrayPartnerId(Index) = PartnerDancerId
                            ArrayCoupleName(Index) = PartnerCoupleName
                            ArrayPartnerFirstName(Index) = PartnerFirstName
                            ArrayPartnerLastName(Index) = PartnerLastName
                            Call rs.MoveNext()
                        Loop
                    End If
                End With
                Call RecordsetClose(rs)
            End If


            Call ComboBoxRoutX.ComboBoxPopulateEnd(Me.comboPartnerList)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

        MousePointerX.MousePop(Me)
        PopulateIpFlag = False
    End Sub

    ''' <summary>
    ''' AddAnotherFlag is set and the form closed only when the save reports success; a failed save
    ''' leaves the form open.
    ''' </summary>
    Private Sub SaveThenAddAnother()
        Dim SavedFlag As Boolean
        Call SaveCurrentRecord(SavedFlag)
        If SavedFlag Then
            AddAnotherFlag = True
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Enables the swap button only when the delimiter appears after the first character and starts
    ''' before the last. For example, a 10-character name with the delimiter at position 4 passes,
    ''' while InStr's 0 for "not found" or a leading delimiter (position 1) fails.
    ''' </summary>
    Private Sub UpdateCoupleNameSwap()
        Try
            Dim coupleNameIsMultiple As Boolean
            Dim delim As String = SQROTX.CoupleDelimiter
            coupleNameIsMultiple = False
            Dim CoupleName As String = txtCoupleName.Text.Trim
            Dim pos As Integer = InStr(CoupleName, delim)
            If ((pos > 1) And (pos < CoupleName.Length)) Then
                coupleNameIsMultiple = True
            End If
            cmdCoupleNameSwap.Enabled = coupleNameIsMultiple
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a couple name from the form's own first and last name plus the selected partner's
    ''' names cached by PopulatePartnerList. If no partner is selected, or the id is not in the
    ''' cached arrays, the couple-name box is set to an empty string.
    ''' </summary>
    Private Sub SetDefaultCoupleName()
        Dim dancer1CoupleName As String = String.Empty

        Try
            Dim SelectedPartnerId As Integer = ComboBoxRoutX.ComboBoxItemDataOrNegOne(Me.comboPartnerList)
            If SelectedPartnerId > 0 Then
                For PartnerIndex As Integer = 1 To NPartner
                    If ArrayPartnerId(PartnerIndex) = SelectedPartnerId Then
                        Dim Dancer1FirstName As String = Me.txtFirstName.Text.Trim
                        Dim Dancer1LastName As String = Me.txtLastName.Text.Trim
                        Dim Dancer2FirstName As String = ArrayPartnerFirstName(PartnerIndex)
                        Dim Dancer2LastName As String = ArrayPartnerLastName(PartnerIndex)
                        dancer1CoupleName = DefaultCoupleNameX.DefaultCoupleName(Dancer1FirstName, Dancer1LastName, Dancer2FirstName, Dancer2LastName)
                        Exit For
                    End If
                Next PartnerIndex
            End If

            Me.txtCoupleName.Text = dancer1CoupleName
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' With no country selected the state combo is emptied, so its item count is 0 and it is
    ''' disabled along with its header label.
    ''' </summary>
    Private Sub UpdateStateList(ByVal CurCountryId As Integer)
        Dim Enabled As Boolean

        Try
            If ComboBoxNothingIsSelected(Me.comboCountryList) Then
                Call ComboBoxClear(Me.comboStateList)
            Else
                Call StateListPopulateComboBox(Me, Me.comboStateList, CurCountryId, 0)
            End If

            ' user must select a state if there is at least one (any state)
            Enabled = (Me.comboStateList.Items.Count > 1)
            Me.comboStateList.Enabled = Enabled
            Me.lblHeaderState.Enabled = Enabled
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the flag editor for this dancer, then reads the flags back by dancer id into FlagsStr
    ''' and refreshes the label from them. The form is marked dirty only when the editor reports a
    ''' change.
    ''' </summary>
    Private Sub MeModifyFlags()
        Dim Modified As Boolean
        Dim IsEditFlags As Boolean
        Dim FlagData As String = ""

        Try
            ' Because the flags are read back by dancer id, cmdCancel relies on DoNotSaveFlags to
            ' write OrigFlagsStr back.
            Call SQROTX.DancerFlags.EditFlagsByDancerId(DancerId, Modified, IsEditFlags, GetCurrentName())
            Call SQROTX.DancerFlags.GetFlagDataByDancerId(DancerId, FlagsStr, FlagData)
            Me.lblFlags.Text = Ampersand(SQROTX.DancerFlags.ProseNameFromFlagData(FlagsStr))
            If Modified Then
                Call SetDirtyFlag(True)
            End If
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

#End Region

#Region "    Controls Events"

#Region "    Dancer Table Buttons"

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Call SaveThenAddAnother()
    End Sub


    ''' <summary>
    ''' Toggles the name order and rebuilds the list, capturing the selected partner's id first so
    ''' that it can be reselected by item data after the rebuild.
    ''' </summary>
    Private Sub cmdPartnerSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPartnerSort.Click
        Try
            SortNameByFirstFlag = Not SortNameByFirstFlag
            Dim CurrentSelecetedPartnerId As Integer = ComboBoxRoutX.ComboBoxItemDataOrNegOne(Me.comboPartnerList)
            Call PopulatePartnerList()
            Call ComboBoxSetListIndexByItemData(Me.comboPartnerList, CurrentSelecetedPartnerId, 2)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdPartnerClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPartnerClear.Click
        Call ComboBoxSelectionClear(Me.comboPartnerList)
        Call SetFocusTo(Me.comboPartnerList)
    End Sub

    ''' <summary>
    ''' Works only with a real partner selected (id &gt; 0). When PromptToSaveChangesOnExit returns
    ''' True the form stays open; otherwise the partner's id is left in EditPartnerId and the form
    ''' closes.
    ''' </summary>
    Private Sub cmdPartnerEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPartnerEdit.Click
        Try
            Dim SelectedPartnerId As Integer = ComboBoxRoutX.ComboBoxItemDataOrNegOne(Me.comboPartnerList)
            If SelectedPartnerId > 0 Then
                If PromptToSaveChangesOnExit(0) Then
                    Exit Sub
                End If
                EditPartnerId = SelectedPartnerId
                Me.Close()
            End If
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Stricter than UpdateCoupleNameSwap: the delimiter must leave at least one character after
    ''' it. With a 10-character name and a 3-character delimiter, pos must be below 8, since at pos
    ''' 8 the delimiter fills positions 8-10.
    ''' </summary>
    Private Sub cmdCoupleNameSwap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleNameSwap.Click
        Try
            Dim coupleNameIsMultiple As Boolean
            Dim delim As String = SQROTX.CoupleDelimiter
            Dim CoupleName As String = txtCoupleName.Text.Trim
            Dim pos As Integer = InStr(CoupleName, delim)
            If ((pos > 1) And (pos < (CoupleName.Length - delim.Length + 1))) Then
                coupleNameIsMultiple = True
            End If
            If (coupleNameIsMultiple) Then
                ' With pos 4 and a 3-character delimiter, the first part is characters 1-3 and the
                ' second starts at character 7. The result puts the trimmed second part, then the
                ' delimiter, then the trimmed first part.
                Dim dancer1CoupleName As String = Mid(CoupleName, 1, pos - 1)
                Dim dancer2CoupleName As String = Mid(CoupleName, pos + delim.Length)
                txtCoupleName.Text = dancer2CoupleName.Trim & delim & dancer1CoupleName.Trim
            End If
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCoupleNameClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleNameClear.Click
        txtCoupleName.Text = ""
        Call SetFocusTo(txtCoupleName)
    End Sub

    Private Sub cmdCoupleNameDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleNameDefault.Click
        Call SetDefaultCoupleName()
    End Sub

    ''' <summary>
    ''' Toggles the country list between its two sort orders and rebuilds the combo in the new
    ''' order.
    ''' </summary>
    Private Sub cmdCountrySort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCountrySort.Click
        Call CountryListToggleSortByMru()
        Call CountryListPopulateComboBox(Me, Me.comboCountryList)
    End Sub

    Private Sub cmdCountryClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCountryClear.Click
        Call ComboBoxSelectionClear(Me.comboCountryList)
    End Sub


    Private Sub cmdAddressEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddressEdit.Click
        Dim Title As String
        If GetCurrentName().Length > 0 Then
            Title = GetCurrentName() & " - Address"
        Else
            Title = "Address"
        End If
        Call BigEditX.BigEditTextBox(Title, Me.txtAddress, BigEditX.EnumBigEditIconIndex.PENCIL, Nothing, 16, "")
    End Sub

    Private Sub cmdStateClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStateClear.Click
        Call ComboBoxSelectionClear(Me.comboStateList)
    End Sub

    Private Sub cmdEmail1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail1.Click
        Call ShellOpenEmail(txtEmail1.Text.Trim(), "")
    End Sub

    Private Sub cmdEmail2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail2.Click
        Call ShellOpenEmail(txtEmail2.Text.Trim(), "")
    End Sub

    ''' <summary>
    ''' Copies phone, email and address fields from the selected partner's row after showing them in
    ''' an OK/Cancel prompt. Nothing happens when no partner is selected or the query fails.
    ''' </summary>
    Private Sub cmdCopyContactFromPartner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopyContactFromPartner.Click
        Dim rs As DAO.Recordset
        Dim ErrFlag As Boolean
        Dim Response As MsgBoxResult
        Dim SetIndexFlag As Boolean

        Try
            Dim PartnerId As Integer = ComboBoxRoutX.ComboBoxItemDataOrNegOne(comboPartnerList)
            If PartnerId <= 0 Then Exit Sub
            Dim sql As String = "SELECT * FROM DancerTable WHERE DancerId = " & PartnerId
            rs = RecordsetOpenSql(RotationDatabase, sql, ErrFlag, 0)
            If (ErrFlag) Then Exit Sub
            With rs
                ' A partner id that matches no row, or more than one row, skips both the prompt
                ' and the copy.
                If rs.RecordCount = 1 Then
                    Call rs.MoveFirst()
                    Dim partnerPhone1 As String = RsGet_TextOrEmpty(rs, "Phone1")
                    Dim partnerPhone2 As String = RsGet_TextOrEmpty(rs, "Phone2")
                    Dim partnerPhone1Type As Integer = RsGet_Int32OrNegOne(rs, "Phone1Type")
                    Dim partnerPhone2Type As Integer = RsGet_Int32OrNegOne(rs, "Phone2Type")

                    Dim partnerEmail1 As String = RsGet_TextOrEmpty(rs, "Email1")
                    Dim partnerEmail2 As String = RsGet_TextOrEmpty(rs, "Email2")
                    Dim partnerEmail1Type As Integer = RsGet_Int32OrNegOne(rs, "Email1Type")
                    Dim partnerEmail2Type As Integer = RsGet_Int32OrNegOne(rs, "Email2Type")

                    Dim partnerAddress As String = RsGet_TextOrEmpty(rs, "Address")
                    Dim partnerZipCode As String = RsGet_TextOrEmpty(rs, "PostalCode")
                    Dim partnerCity As String = RsGet_TextOrEmpty(rs, "City")
                    Dim partnerStateId As Integer = RsGet_Int32OrNegOne(rs, "StateId")
                    Dim partnerCountryId As Integer = RsGet_Int32OrNegOne(rs, "CountryId")

                    Dim indent As String = vbTab
                    Dim msg As String = "Partner's data:" & vbCrLf & _
                            indent & "Phone = " & partnerPhone1 & ", " & partnerPhone2 & vbCrLf & _
                            indent & "Email = " & partnerEmail1 & ", " & partnerEmail2 & vbCrLf & _
                            indent & "Address = " & partnerAddress & ", " & _
                            partnerZipCode & " " & partnerCity & " " & _
                            StateRoutX.StateAbbreviationFromStateId(partnerStateId) & " " & _
                            CountryRoutX.CountryNameFromCountryId(partnerCountryId) & vbCrLf & vbCrLf & _
                            "Replace Contact Info with above data?"
                    Response = MyMsgBox2X.MyMsgBox2(msg, MsgBoxStyle.OkCancel, "Confirm Replace Contact Info", MyMsgBox2X.MMB2.REPLACE, 0, 0, 0, "", "", "")
                    If (Response = MsgBoxResult.Ok) Then
                        Me.txtPhone1.Text = partnerPhone1
                        Me.txtPhone2.Text = partnerPhone2
                        Call ComboBoxSetListIndexByItemData(Me.comboPhone1Type, partnerPhone1Type, 0)
                        Call ComboBoxSetListIndexByItemData(Me.comboPhone2Type, partnerPhone2Type, 0)

                        Me.txtEmail1.Text = partnerEmail1
                        Me.txtEmail2.Text = partnerEmail2
                        Call ComboBoxSetListIndexByItemData(Me.comboEmail1Type, partnerEmail1Type, 0)
                        Call ComboBoxSetListIndexByItemData(Me.comboEmail2Type, partnerEmail2Type, 0)

                        Me.txtAddress.Text = CarriageReturnAdd(partnerAddress)
                        Me.txtPostalCode.Text = partnerZipCode
                        Me.txtCity.Text = partnerCity
                        ' Country is set before UpdateStateList because that call rebuilds the
                        ' state combo for the country. The state can only be selected after the
                        ' rebuild.
                        Call ComboBoxSetListIndexByItemData(Me.comboCountryList, partnerCountryId, SetIndexFlag, 2)
                        Call UpdateStateList(partnerCountryId)
                        Call ComboBoxSetListIndexByItemData(Me.comboStateList, partnerStateId, SetIndexFlag, 2)
                    End If
                End If
            End With
            Call RecordsetClose(rs)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdFlags_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFlags.Click
        Call MeModifyFlags()
    End Sub

    Private Sub cmdNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNotes.Click
        Call MeEditNotes()
    End Sub
    ''' <summary>
    ''' Opens the notes box in the larger editor, titled with the dancer's name when one is entered.
    ''' </summary>
    Private Sub MeEditNotes()
        Dim Title As String
        Dim NotesModifiedFlag As Boolean

        Try
            If GetCurrentName().Length > 0 Then
                Title = "Notes - " & GetCurrentName()
            Else
                Title = "Notes"
            End If
            Call BigEditX.BigEditTextBox(Title, Me.txtNotes, BigEditX.EnumBigEditIconIndex.ADD_NOTE, NotesModifiedFlag, 16, "")
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Any click on a role or category toolbar item marks the form dirty, separately from the
    ''' checked-state handling below.
    ''' </summary>
    Private Sub ToolbarRole_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarRole.ItemClicked
        Call SetDirtyFlag(True)
    End Sub

    Private Sub ToolbarCategory_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarCategory.ItemClicked
        Call SetDirtyFlag(True)
    End Sub

    ''' <summary>
    ''' Makes the role toolbar behave like a radio group: only the clicked button stays checked. The
    ''' preferred-role combo is enabled only when the button indexed by TC(JM.ANY) is checked.
    ''' Otherwise the combo is set to 1 or 2 to match the checked button indexed by TC(JM.BOY) or
    ''' TC(JM.GIRL).
    ''' </summary>
    Private Sub RoleCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Static Reentrancy As Boolean = False
        Dim PreferredRoleIsEnabled As Boolean
        Dim Index As Integer
        Dim TbDancerRole As Integer

        ' The static flag ignores nested calls raised while this handler changes button checked
        ' states itself, which would otherwise re-enter the loop.
        If Not Reentrancy Then
            Reentrancy = True
        Else
            Exit Sub
        End If

        Try
            ' The button's index is taken from its name starting at the fourth character, so a
            ' name such as "btn2" gives 2; it is compared against each toolbar position.
            Index = NetMisc.ValInt32(Mid(CType(sender, ToolStripButton).Name, 4))
            For Button As Integer = 0 To ToolbarRole.Items.Count - 1
                Call ToolbarRoutX.TbButtonChecked(ToolbarRole, Button, (Index = Button), 1)
            Next Button

            PreferredRoleIsEnabled = TbButtonIsChecked(ToolbarRole, TC(JM.ANY))
            lblPreferredRole.Enabled = PreferredRoleIsEnabled
            ComboPreferredRole.Enabled = PreferredRoleIsEnabled

            If Not PreferredRoleIsEnabled Then
                If TbButtonIsChecked(ToolbarRole, TC(JM.BOY)) Then
                    TbDancerRole = 1
                ElseIf TbButtonIsChecked(ToolbarRole, TC(JM.GIRL)) Then
                    TbDancerRole = 2
                Else
                    ' With neither button checked, the combo is left unchanged; the jump still
                    ' lands on the flag reset.
                    GoTo Done
                End If
                Call ComboBoxSetListIndexByItemData(ComboPreferredRole, TbDancerRole, 1)
            End If
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
' Reached on the normal path, after the jump above and after a caught exception, so the guard is
' always cleared.
Done:
        Reentrancy = False
    End Sub


    ''' <summary>
    ''' Same radio-style unchecking and re-entry guard as RoleCheckedChanged, but only for the
    ''' category toolbar.
    ''' </summary>
    Private Sub CategoryCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Static Reentrancy As Boolean = False
        Dim Index As Integer

        If Not Reentrancy Then
            Reentrancy = True
        Else
            Exit Sub
        End If

        Try
            Index = NetMisc.ValInt32(Mid(CType(sender, ToolStripButton).Name, 4))
            For Button As Integer = 0 To ToolbarCategory.Items.Count - 1
                Call ToolbarRoutX.TbButtonChecked(ToolbarCategory, Button, (Index = Button), 1)
            Next Button
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

        Reentrancy = False
    End Sub

    ''' <summary>
    ''' Writes the original flags back to the row and clears DirtyFlag before closing, so the close
    ''' path sees no pending edits.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Call DoNotSaveFlags()
        Me.DirtyFlag = False
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim SavedFlag As Boolean
        Call SaveCurrentRecord(SavedFlag)
        If SavedFlag Then Close()
    End Sub

    ''' <summary>
    ''' Writes OrigFlagsStr back to this dancer's row when the flag editor changed it. Embedded
    ''' double quotes are doubled to keep the SQL string literal intact, so a"b is written as
    ''' "a""b".
    ''' </summary>
    Private Sub DoNotSaveFlags()
        Dim sql As String

        Try
            If OrigFlagsStr = FlagsStr Then Exit Sub
            sql = "UPDATE DancerTable SET FlagsString = """ & Replace(OrigFlagsStr, """", """""") & """ WHERE DancerId = " & DancerId
            Call SqlExecute(RotationDatabase, sql, 0)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub


    Private Sub ComboPreferredRole_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboPreferredRole.SelectedIndexChanged
        Call SetDirtyFlag(True)
    End Sub

    ''' <summary>
    ''' Only the option becoming checked marks the form dirty, so a switch between options, which
    ''' also raises the event on the one being unchecked, marks it once.
    ''' </summary>
    Private Sub optIn1Out2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIn1Out2.CheckedChanged
        If Me.optIn1Out2.Checked Then Call SetDirtyFlag(True)
    End Sub

    Private Sub optIn1Out3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIn1Out3.CheckedChanged
        If Me.optIn1Out3.Checked Then Call SetDirtyFlag(True)
    End Sub

    Private Sub optIn2Out2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIn2Out2.CheckedChanged
        If Me.optIn2Out2.Checked Then Call SetDirtyFlag(True)
    End Sub

    Private Sub cmdAddPreferPartners_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddPreferPartners.Click
        Call PreferListAdd("PreferredPartnerList")
    End Sub

    ''' <summary>
    ''' Lets the user add dancers to one of four comma-separated id lists, chosen by ListField, from
    ''' all other dancers not already on it. An unknown ListField shows a message and changes
    ''' nothing. On success the list field is replaced, the matching grid refreshed (codes 1-4) and
    ''' the form marked dirty.
    ''' </summary>
    Private Sub PreferListAdd(ByVal ListField As String)
        Dim Prefer As String = ""
        Dim Descr As String
        Dim ErrX As Boolean
        Dim SelectOk As Boolean
        Dim i As Integer
        Dim Modified As Integer
        Dim ProsePartners As String = ""
        Dim Item(0) As String
        Dim j As Integer
        Dim ProseItem As String
        Dim rs As DAO.Recordset
        Dim sql As String
        Dim ErrFlag As Boolean
        Dim ListDancerId As Integer
        Dim FirstName, LastName As String
        Dim n As Integer

        Try
            Select Case ListField
                Case "PreferredPartnerList"
                    Descr = "Add Preferred Partners"
                    Prefer = PreferPartnerWithList
                Case "AvoidPartnerList"
                    Descr = "Add Partners to Avoid"
                    Prefer = DoNotPartnerWithList
                Case "PreferredSquareWithList"
                    Descr = "Add Prefered Dancers"
                    Prefer = PreferSquareWithList
                Case "AvoidSquareList"
                    Descr = "Add Dancers to Avoid"
                    Prefer = DoNotSquareWithList
                Case Else
                    MsgBox("ListField = " & ListField)
                    Exit Sub
            End Select

            ' The current ids go to the selection routine tab-separated, and ProsePartners is read
            ' back afterwards as the selected entries.
            ProsePartners = Prefer.Replace(",", vbTab)
            ' Wrapping in commas lets the Contains test below match whole ids only, so ",12," does
            ' not match inside ",112,".
            Prefer = "," & Prefer & ","

            ' set item array to ID:LastName:FirstName for all dancers not on list
            sql = "SELECT * FROM DancerTable WHERE " & _
                    "DancerId <> " & DancerId
            rs = RecordsetOpenSql(RotationDatabase, sql, ErrFlag, 0)
            If ErrFlag Then
                Exit Sub
            End If
            j = 0
            With rs
                n = rs.RecordCount
                If n > 0 Then
                    ' Item is 1-based like the partner arrays; j counts only dancers not already
                    ' listed and becomes the item count n.
                    ReDim Item(n)
                    .MoveFirst()
                    Do Until .EOF
                        ListDancerId = RsGet_Int32OrNegOne(rs, "DancerId")
                        FirstName = RsGet_TextOrEmpty(rs, "FirstName")
                        LastName = RsGet_TextOrEmpty(rs, "LastName")
                        ErrX = True

                        If Prefer.Contains("," & ListDancerId & ",") Then
                            ErrX = False
                        End If


                        If ErrX Then
                            j = j + 1
                            ' Entries take the form "id:last:first", and after selection the id is
                            ' recovered as the text before the first colon.
                            Item(j) = ListDancerId & ":" & LastName & ":" & FirstName
                        End If
                        .MoveNext()
                    Loop
                End If
            End With
            Call RecordsetClose(rs)


            n = j
            ' When every other dancer is already listed, or the table has no other rows, the
            ' dialog is not shown.
            If n <= 0 Then Exit Sub


            Call CollectionSelectRoutX.CollectionSelectItemFromStringArray(Descr, Item, 1, n, "ID:Last:First", ProsePartners, SelectOk, MyMsgBox2X.MMB2.ME, 153, 0, "")
            If Not SelectOk Then Exit Sub


            ProseItem = ""
            Dim sa() As String = Split(ProsePartners, vbTab, -1)
            For j = 0 To sa.Length - 1
                Descr = sa(j)
                i = InStr(Descr, ":")
                ' Entries with no colon, or with one in first position, are skipped and add no id.
                If i > 1 Then
                    Descr = Mid(Descr, 1, i - 1)
                    ProseItem = ProseItem & NetMisc.ValInt32(Descr) & ","
                End If
            Next j
            ' Merges old and new ids. For example, old list "1,2" and picks 5 and 7 give
            ' ",1,2,5,7,", which becomes "1,2,5,7". An empty old list with pick 5 gives ",,5," and
            ' then ",5,", which becomes "5". With nothing at all, ",," ends as "".
            ProseItem = Prefer & ProseItem
            ProseItem = ProseItem.Replace(",,", ",")
            If ProseItem.StartsWith(",") Then
                ProseItem = ProseItem.Substring(1)
            End If
            If ProseItem.Length > 0 Then
                ProseItem = Mid(ProseItem, 1, ProseItem.Length - 1)
            End If
            Select Case ListField
                Case "PreferredPartnerList"
                    Modified = 1
                    PreferPartnerWithList = ProseItem
                Case "AvoidPartnerList"
                    Modified = 2
                    DoNotPartnerWithList = ProseItem
                Case "PreferredSquareWithList"
                    Modified = 3
                    PreferSquareWithList = ProseItem
                Case "AvoidSquareList"
                    Modified = 4
                    DoNotSquareWithList = ProseItem
            End Select

            Call GridRefresh(Modified)
            Call SetDirtyFlag(True)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub


    Private Sub cmdAddAvoidPartners_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAvoidPartners.Click
        Call PreferListAdd("AvoidPartnerList")
    End Sub

    Private Sub cmdAddPreferDancers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddPreferDancers.Click
        Call PreferListAdd("PreferredSquareWithList")
    End Sub

    Private Sub cmdAddAvoidDancers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAvoidDancers.Click
        Call PreferListAdd("AvoidSquareList")
    End Sub

#End Region

#End Region

End Class
End Namespace
