' Bulk-adds numbered boy/girl couples to the dancer recordset, edits the notes or flags of the one
' selected dancer, and keeps the grid table and list view in step with the database.
' MeAddSeveralCouples writes all its records through MainRecordSet and then reloads everything
' with LoadData. MeEditNotes writes through a separate recordset, then moves MainRecordSet onto
' the same dancer before calling MeDatasetRecordUpdate. MeDatasetRecordUpdate copies whatever
' record MainRecordSet is currently on into GridDataTable and ListView1. It looks up the partner's
' name in DataArray, which DataArrayPopulate fills from a requery of MainRecordSet. The remaining
' handlers only route menu, grid and selection events to these routines or to other routines of
' the form.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic
Imports DevExpress

Namespace sqrot
Partial Friend Class frmDancerTable
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds couples Start..End by number; OneCoupleFlag asks for one couple number only.
    ''' </summary>
    Private Sub MeAddSeveralCouples(ByVal AaceFlag As Boolean, Optional ByVal OneCoupleFlag As Boolean = False)
        Dim DancerId As Integer
        Dim Role As Integer
        Dim FirstName As String = ""
        Dim CoupleName As String
        Dim LastName As String
        Dim AnswerFlag As Boolean
        Dim OkFlag As Boolean
        Dim ButtonPressed As MsgBoxResult
        Dim AllowedMaximum As Integer
        Dim Caption As String
        Dim iret As Integer
        Dim IProgress As clsInProgress

        Try
            ' The default ceiling is 10000. AACE mode lowers it to 999, so every couple number
            ' fits the three-digit "000" format used for AACE names and for the confirmation text.
            AllowedMaximum = 10000
            Caption = If(OneCoupleFlag, "Add Couple by Number", "Add Several Couples by Number")
            If (AaceFlag = True) Then
                Caption = "AACE - " & Caption
                AllowedMaximum = 999
            End If
            ' The "OK w/Single" choice starts from the value stored in the registry (True if none
            ' is stored). In the one-couple path no checkbox is shown, so the stored value is used
            ' unchanged and later written back as it was.
            AnswerFlag = RegistryX.RegistryReadBoolean("DefaultCoupleOkWithSingleFlag", True)
            Dim StartCouple As Integer = 1
            Dim EndCouple As Integer = 1
            If OneCoupleFlag Then
                ' Only one number is asked for here. Copying it into EndCouple makes the loop
                ' below run for exactly one couple.
                AskInt32Owner(Me, Caption, "Couple #", StartCouple, OkFlag, 0, AllowedMaximum, 0, AskIntNewX.Ask2IconIndex.NONE)
                EndCouple = StartCouple
            Else
                ' Start may be 0 but End must be at least 1. The checkbox result goes into
                ' AnswerFlag and is later written into every new record's WillDanceWithSingle
                ' field.
                AskIntTwoValuesWithCheckBox("OK w/Single", AnswerFlag, Caption, "Start Couple #", 0, AllowedMaximum, StartCouple, "End Couple #", 1, AllowedMaximum, EndCouple, OkFlag, 1, AskIntTwoValuesX.AskTwoValuesIconIndex.MULTIPLE_PLUS)
            End If
            ' Leaving here on cancel also skips the registry write, so the stored checkbox default
            ' stays as it was.
            If (OkFlag = False) Then Exit Sub
            RegistryX.RegistryWriteBoolean("DefaultCoupleOkWithSingleFlag", AnswerFlag)

            ' iret is the digit count of the highest couple number, and every number is
            ' zero-padded to that width. For example, Start 5 and End 12 give iret 2 and the text
            ' "Couple 05  thru  Couple 12".
            iret = EndCouple.ToString.Length
            Dim Question As String = "Add " & Plural(EndCouple - StartCouple + 1, "couple", 513) & " to Dancer Table?" & vbNewLine & vbNewLine
            If AaceFlag Then
                Question &= Format(StartCouple, "000") + "  thru  " + Format(EndCouple, "000")
            Else
                Question &= "Couple " + StartCouple.ToString.PadLeft(iret, "0"c) + "  thru  Couple " + EndCouple.ToString.PadLeft(iret, "0"c)
            End If

            ' DefaultButton2 makes No the default, so pressing Enter does not add records by
            ' accident.
            ButtonPressed = MyMsgBox2(Question, CType((MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2), MsgBoxStyle), "Confirm Add Several", MMB2.ME, 512, 0, 0, "", "", "")
            If (ButtonPressed <> MsgBoxResult.Yes) Then Exit Sub

            ' Both highlight bounds are reset to -1. The first saved dancer id then sets
            ' HighlightBegin, and every record moves HighlightEnd, so afterwards they span the ids
            ' just added.
            HighlightBegin = -1
            HighlightEnd = -1
            iret = EndCouple.ToString.Length
            IProgress = New clsInProgress
            With IProgress
                .SetCallingForm(Me)
                .FormCaption = Me.Text
                .IpMsgFontSize = 10.0#
                .IpMessage = "Adding couples..."
                .CancelButtonVisible = False
                .ParentEnabled = False
                .ParentHourglassCursor = True
                .MakeModal = True
                .GaugeVisible = True
                ' The gauge counts couples, not records, and is advanced once after both records
                ' of a couple are saved.
                .GaugeMaxValue = EndCouple - StartCouple + 1
                .BeginForm()
            End With

            Dim icount As Integer
            icount = 0
            For CoupleNumber As Integer = StartCouple To EndCouple
                ' Lets the modal progress form repaint during a long run of inserts.
                IProgress.TryDoEvents()

                ' Each couple becomes two records, first the boy (role 1) and then the girl (role
                ' 2). The partner linking below depends on this order.
                For Boy1Girl2 As Integer = 1 To 2
                    Select Case Boy1Girl2
                        Case 1 : Role = 1
                        Case 2 : Role = 2
                    End Select

                    If AaceFlag Then
                        Select Case Boy1Girl2
                            ' AACE naming example: couple 7 gives first names "007B" and "007G",
                            ' an empty last name, and couple name "007".
                            Case 1 : FirstName = Format(CoupleNumber, "000") + "B"
                            Case 2 : FirstName = Format(CoupleNumber, "000") + "G"
                        End Select
                        LastName = ""
                        CoupleName = Format(CoupleNumber, "000")
                    Else
                        Select Case Boy1Girl2
                            ' Plain naming example: couple 7 with iret 2 gives "Boy 07" and "Girl
                            ' 07", with couple name "Couple 07".
                            Case 1 : FirstName = "Boy"
                            Case 2 : FirstName = "Girl"
                        End Select
                        LastName = CoupleNumber.ToString.PadLeft(iret, "0"c)
                        CoupleName = "Couple " & LastName
                    End If

                    With MainRecordSet
                        .AddNew()
                        RsUpdate_Text(MainRecordSet, FIELDNAME_FIRST_NAME, FirstName)
                        RsUpdate_Text(MainRecordSet, FIELDNAME_LAST_NAME, LastName)
                        RsUpdate_Text(MainRecordSet, FIELDNAME_COUPLE_NAME, CoupleName)
                        ' The single and short display names are derived from first and last name
                        ' by shared helpers, so they match names built elsewhere from the same
                        ' parts.
                        RsUpdate_Text(MainRecordSet, FIELDNAME_SINGLE_NAME, LongNameFromFirstAndLast(FirstName, LastName))
                        RsUpdate_Text(MainRecordSet, FIELDNAME_SHORT_NAME, ShortNameFromFirstAndLast(FirstName, LastName))
                        RsUpdate_Int32(MainRecordSet, FIELDNAME_ROLE, Role)
                        RsUpdate_Int32(MainRecordSet, FIELDNAME_PREFERRED_ROLE, Role)
                        RsUpdate_Int16(MainRecordSet, FIELDNAME_CATEGORY, 0)
                        RsUpdate_Boolean(MainRecordSet, "WillDanceWithSingle", AnswerFlag)
                        RsUpdate_Int16(MainRecordSet, FIELDNAME_TIP_ATTRIBUTE_MASK, 0)

                        '+v3.13 past this point
                        RsUpdate_Text(MainRecordSet, "FlagsString", "")
                        RsUpdate_Text(MainRecordSet, FIELDNAME_TAG, "")
                        RsUpdate_Text(MainRecordSet, FIELDNAME_NOTES, "")
                        RsUpdate_Text(MainRecordSet, FIELDNAME_PHONE1, "")
                        RsUpdate_Text(MainRecordSet, FIELDNAME_PHONE2, "")
                        RsUpdate_Int16(MainRecordSet, "Phone1Type", 0)
                        RsUpdate_Int16(MainRecordSet, "Phone2Type", 0)
                        RsUpdate_Text(MainRecordSet, FIELDNAME_EMAIL1, "")
                        RsUpdate_Text(MainRecordSet, FIELDNAME_EMAIL2, "")
                        RsUpdate_Int16(MainRecordSet, "Email1Type", 0)
                        RsUpdate_Int16(MainRecordSet, "Email2Type", 0)
                        RsUpdate_Text(MainRecordSet, FIELDNAME_ADDRESS, "")
                        RsUpdate_Text(MainRecordSet, FIELDNAME_CITY, "")
                        RsUpdate_Text(MainRecordSet, FIELDNAME_POSTAL_CODE, "")
                        RsUpdate_Int32(MainRecordSet, "CountryId", -1)
                        RsUpdate_Int32(MainRecordSet, "StateId", -1)
                        RsUpdate_Int32(MainRecordSet, FIELDNAME_GLOBAL_ID, -1)
                        ' Every optional text field is cleared and the lookup ids are set to -1.
                        ' MeDatasetRecordUpdate shows a blank cell for ids that are not positive.
                        RsUpdate_Text(MainRecordSet, "TLM", GetTlmStr())

                        ' The id is read from the pending new record before Update. The boy is
                        ' linked to id + 1 and the girl to id - 1, so the pairing relies on the
                        ' girl's record receiving the id one higher than the boy's.
                        DancerId = RsGet_Int32OrNegOne(MainRecordSet, "DancerId")
                        If (Boy1Girl2 = 1) Then
                            RsUpdate_Int32(MainRecordSet, "PartnerDancerId", DancerId + 1)
                        Else
                            RsUpdate_Int32(MainRecordSet, "PartnerDancerId", DancerId - 1)
                        End If
                        .Update()
                    End With

                    ' Only the first record of the whole run sets HighlightBegin, because it is -1
                    ' only until then.
                    If (HighlightBegin = -1) Then HighlightBegin = DancerId
                    HighlightEnd = DancerId
                Next Boy1Girl2

                icount = icount + 1
                IProgress.GaugeValue = icount
            Next CoupleNumber
            IProgress.EndForm()
            IProgress = Nothing

            ' The grid is reloaded once, after every couple has been written, instead of row by
            ' row.
            LoadData(-2)

        Catch excp As Exception
            ' Closes the progress form if it was opened before the error, then reports the
            ' exception.
            If IProgress IsNot Nothing Then IProgress.EndForm()
            IProgress = Nothing
            ExceptionMessage(excp, "")
        End Try
    End Sub

    Private Sub MeEditNotes()
        ' DESCRIPTION: 	Ask user to edit notes for the selected dancer id.
        '	Re-load the table for the one dancer id and display the notes.
        '	Allow editing of the notes field.
        Try

            Dim ANotes As String = ""
            Dim ADancerName As String = ""
            Dim AStr As String
            Dim ADancerId As Integer
            Dim AFoundFlag As Boolean
            Dim EditFlag As Boolean
            Dim AnyChangesFlag As Boolean
            Dim ARs As DAO.Recordset
            Dim OpenErrorFlag As Boolean

            ' Does nothing while a data load is still in progress.
            If LoadDataIpFlag Then Exit Sub

            GetSelectedIds()
            ' Works only when exactly one dancer is selected; zero or several selections return
            ' silently.
            If NArraySelectedUniqueId <> 1 Then Exit Sub

            ADancerId = ArraySelectedUniqueId(1)
            AFoundFlag = False

            ' The query is built by appending the integer id. The same string is reused later to
            ' reopen the recordset for the write.
            AStr = "SELECT * FROM DancerTable WHERE DancerId = " & ADancerId
            ARs = RecordsetOpenSql(RotationDatabase, AStr, OpenErrorFlag, 0)
            If OpenErrorFlag Then Exit Sub

            With ARs
                ' Anything other than exactly one matching record leaves AFoundFlag False, so the
                ' edit is skipped.
                If .RecordCount = 1 Then
                    .MoveFirst()
                    ' Trim removes the joining space when the first or last name is empty.
                    ADancerName = (RsGet_TextOrEmpty(ARs, FIELDNAME_FIRST_NAME) + " " + RsGet_TextOrEmpty(ARs, FIELDNAME_LAST_NAME)).Trim
                    ANotes = RsGet_TextOrEmpty(ARs, FIELDNAME_NOTES)
                    AFoundFlag = True
                End If
            End With
            ' The recordset is closed before the edit dialog opens and reopened only if something
            ' changed.
            RecordsetClose(ARs)

            If AFoundFlag = False Then Exit Sub

            BigEditString("Notes - " & ADancerName, ANotes, -1, BigEditX.EnumBigEditIconIndex.ADD_NOTE, AnyChangesFlag, 16, "")

            ' If the dialog reports no changes, nothing is written to the database.
            If AnyChangesFlag = False Then Exit Sub

            ARs = RecordsetOpenSql(RotationDatabase, AStr, OpenErrorFlag, 0)
            If OpenErrorFlag Then Exit Sub

            ' Finally closes the write recordset even if Edit or Update throws; the outer Catch
            ' then reports the error.
            Try
                With ARs
                    .MoveFirst()
                    .Edit()
                    RsUpdate_Text(ARs, FIELDNAME_NOTES, ANotes)
                    .Update()
                End With
            Finally
                RecordsetClose(ARs)
            End Try

            ' MeDatasetRecordUpdate copies from the current record of MainRecordSet, so that
            ' recordset must first be moved onto this dancer.
            EditFlag = RecordsetLocateByFieldAndInt32(MainRecordSet, "DancerId", ADancerId, 1)
            ' AStr is reused as the ByRef FlagsStr output of the refresh.
            AStr = String.Empty
            MeDatasetRecordUpdate(False, ADancerId, AStr)

        Catch excp As Exception
            ExceptionMessage(excp, "")

        End Try
    End Sub

    ''' <summary>
    ''' Converts a type code of 1, 2 or 4 into a short bracketed suffix. Any other value, including
    ''' the -1 returned for a missing field, gives "". Email type codes are passed through it as
    ''' well.
    ''' </summary>
    Private Function PhoneTypeToStr(ByVal PhoneType As Integer) As String
        Select Case PhoneType
            Case 1 : Return " (h)"
            Case 2 : Return " (m)"
            Case 4 : Return " (w)"
            Case Else : Return ""
        End Select
    End Function

    Private Sub MeEditFlags()
        Try
            GetSelectedIds()
            If NArraySelectedUniqueId <> 1 Then Exit Sub

            Dim AnyChangeFlag As Boolean
            Dim ReloadFlag As Boolean
            Dim DancerId As Integer = ArraySelectedUniqueId(1)

            ' The flag editor reports whether anything changed and whether a full reload is
            ' needed. ReloadFlag picks between reloading everything around this dancer and
            ' refreshing only its row.
            DancerFlags.EditFlagsByDancerId(DancerId, AnyChangeFlag, ReloadFlag, "")
            If AnyChangeFlag = True Then
                If ReloadFlag Then
                    LoadData(DancerId)
                Else
                    RefreshById(DancerId)
                End If
            End If

        Catch excp As Exception
            ExceptionMessage(excp, "")
        End Try
    End Sub

    ''' <summary>
    ''' Each selection change runs the navigation logic first and then refreshes the toolbar state.
    ''' </summary>
    Private Sub GridView1_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        AfterNavigate()
        UpdateToolbar()
    End Sub

    Private Sub MeGridCustomize()
        XtraGridCustomize(GridControl1, MeGridInfo, "Dancer Table", OutputFolder)
    End Sub

    Private Sub GridControl1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridControl1.DoubleClick
        ' Opens the editor only for double-clicks that the helper accepts for this grid.
        If XtraGridDoubleClickOkay(GridControl1) Then
            MeEditExisting()
        End If
    End Sub

    Private Sub mnuEditFlags_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditFlags.Click, mnuEditFlags2.Click
        MeEditFlags()
    End Sub

    Private Sub mnuGridCustomize_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGridCustomize.Click
        MeGridCustomize()
    End Sub

    Private Sub mnuHelpDancerTableFields_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpDancerTableFields.Click
        HelpDatabase.ShowUniqueId(HelpDatabaseX.EnumHelpDataBaseUniqueId.DANCER_TABLE_ENTRY, 0)
    End Sub

    ''' <summary>
    ''' Fills one GridDataTable row and one ListView1 item from the record MainRecordSet is
    ''' currently on, so callers must position it first. A new row is appended; an existing row is
    ''' found by its DancerId key. If no such row exists, the method returns without changing
    ''' anything.
    ''' </summary>
    Private Sub MeDatasetRecordUpdate(ByVal NewRecordFlag As Boolean, ByVal DancerId As Integer, ByRef FlagsStr As String)
        Dim DanceAttributeMask As Integer
        Dim PartnerDancerId As Integer
        Dim FirstName As String
        Dim LastName As String
        Dim Role As Integer
        Dim CountryId As Integer
        Dim StateId As Integer
        Dim GlobalId As Integer
        Dim Entry As String
        Dim ARow As DataRow
        Dim ADancerListView As ListViewItem
        Dim MeTable As DataTable
        Dim ThisListViewItem As ListViewItem
        Dim MeListView As ListView
        Dim ThisDancerId As Integer
        Dim index As Integer

        Try
            MeTable = GridDataTable
            If (NewRecordFlag = True) Then
                ARow = MeTable.NewRow
            Else
                ARow = MeTable.Rows.Find(DancerId)
                If (ARow Is Nothing) Then Exit Sub
                ARow.BeginEdit()
            End If

            ARow.Item(FIELDNAME_DANCER_ID) = DancerId

            FirstName = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_FIRST_NAME)
            LastName = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_LAST_NAME)
            ARow(FIELDNAME_FIRST_NAME) = FirstName
            ARow(FIELDNAME_LAST_NAME) = LastName
            ' Roles are normalised by ValidRole. Only 1, 2 and 3 write a role label; any other
            ' value leaves the column unchanged.
            Role = ValidRole(RsGet_Int32OrNegOne(MainRecordSet, FIELDNAME_ROLE))
            Select Case Role
                Case 3 : ARow.Item(FIELDNAME_ROLE) = DisplayRoleAny
                Case 1 : ARow.Item(FIELDNAME_ROLE) = DisplayRoleBoy
                Case 2 : ARow.Item(FIELDNAME_ROLE) = DisplayRoleGirl
            End Select

            ' The preferred role is shown only for dancers whose role is 3.
            If (Role = 3) Then
                Select Case RsGet_Int32OrNegOne(MainRecordSet, FIELDNAME_PREFERRED_ROLE)
                    Case 1 : ARow(FIELDNAME_PREFERRED_ROLE) = "Boy"
                    Case 2 : ARow(FIELDNAME_PREFERRED_ROLE) = "Girl"
                End Select
            End If

            ' Category codes map as 0, -1 and 1 to normal, student and angel labels. Any other
            ' value leaves the cell untouched.
            Select Case RsGet_Int32OrNegOne(MainRecordSet, FIELDNAME_CATEGORY)
                Case 0 : ARow(FIELDNAME_CATEGORY) = DisplayCategoryNormal
                Case -1 : ARow(FIELDNAME_CATEGORY) = DisplayCategoryStudent
                Case 1 : ARow(FIELDNAME_CATEGORY) = DisplayCategoryAngel
            End Select

            PartnerDancerId = RsGet_Int32OrNegOne(MainRecordSet, "PartnerDancerId")
            ' The partner's name is found by a linear search of DataArray, entries 1 to
            ' DataArrayNRec, so DataArrayPopulate must have run. If no entry matches, the partner
            ' column is not set.
            If (PartnerDancerId > 0) Then
                For index = 1 To DataArrayNRec
                    If (PartnerDancerId = DataArray(index).Id) Then
                        ARow(FIELDNAME_PARTNER_NAME) = DataArray(index).Name
                        Exit For
                    End If
                Next index
            End If

            ARow(FIELDNAME_COUPLE_NAME) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_COUPLE_NAME)
            ARow(FIELDNAME_SINGLE_NAME) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_SINGLE_NAME)
            ' +v5.34
            ARow(FIELDNAME_SHORT_NAME) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_SHORT_NAME)

            ' The column holds "Yes" or null, so dancers who are not OK with a single show an
            ' empty cell.
            If (RsGet_BooleanOrFalse(MainRecordSet, "WillDanceWithSingle")) Then
                ARow(FIELDNAME_OK_WITH_SINGLE) = "Yes"
            Else
                ARow(FIELDNAME_OK_WITH_SINGLE) = DBNull.Value
            End If

            DanceAttributeMask = RsGet_Int32OrZero(MainRecordSet, FIELDNAME_TIP_ATTRIBUTE_MASK)
            ' A zero mask shows as an empty cell; a nonzero mask is converted to Int16 and
            ' rendered as text.
            If (DanceAttributeMask <> 0) Then
                ARow(FIELDNAME_TIP_ATTRIBUTE_MASK) = AttributeMaskStr(System.Convert.ToInt16(DanceAttributeMask), 0, 0)
            Else
                ARow(FIELDNAME_TIP_ATTRIBUTE_MASK) = DBNull.Value
            End If

            '+v3.13
            FlagsStr = RsGet_TextOrEmpty(MainRecordSet, "FlagsString")
            ' FlagsStr is returned to the caller as the raw flags data, while the cell gets its
            ' readable name or null when empty.
            If (FlagsStr.Length > 0) Then
                ARow(FIELDNAME_DANCER_FLAGS) = DancerFlags.ProseNameFromFlagData(FlagsStr)
            Else
                ARow(FIELDNAME_DANCER_FLAGS) = DBNull.Value
            End If

            ARow(FIELDNAME_TAG) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_TAG)
            '+v4.01 Add "Notes" column to Table
            '+v4.68 not for drop list
            If (SelectForAddFlag = False) Then
                ARow(FIELDNAME_NOTES) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_NOTES)
                '+v4.02
                ARow(FIELDNAME_PHONE1) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_PHONE1) & PhoneTypeToStr(RsGet_Int32OrNegOne(MainRecordSet, "Phone1Type"))
                '+v4.02
                ARow(FIELDNAME_PHONE2) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_PHONE2) & PhoneTypeToStr(RsGet_Int32OrNegOne(MainRecordSet, "Phone2Type"))
                '+v4.03
                ARow(FIELDNAME_EMAIL1) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_EMAIL1) & PhoneTypeToStr(RsGet_Int32OrNegOne(MainRecordSet, "Email1Type"))
                ARow(FIELDNAME_EMAIL2) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_EMAIL2) & PhoneTypeToStr(RsGet_Int32OrNegOne(MainRecordSet, "Email2Type"))
                '+v4.09
                ARow(FIELDNAME_ADDRESS) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_ADDRESS)
                ARow(FIELDNAME_POSTAL_CODE) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_POSTAL_CODE)
                ARow(FIELDNAME_CITY) = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_CITY)
                '+v4.09
                StateId = RsGet_Int32OrNegOne(MainRecordSet, "StateId")
                ' Only positive state and country ids are looked up; -1 and 0 leave the cell null.
                If (StateId > 0) Then
                    ARow(FIELDNAME_STATE) = StateAbbreviationFromStateId(StateId)
                Else
                    ARow(FIELDNAME_STATE) = DBNull.Value
                End If
                '+v4.09
                CountryId = RsGet_Int32OrNegOne(MainRecordSet, "CountryId")
                If (CountryId > 0) Then
                    ARow(FIELDNAME_COUNTRY) = CountryNameFromCountryId(CountryId)
                Else
                    ARow(FIELDNAME_COUNTRY) = DBNull.Value
                End If
                ' An empty TLM string is stored as null rather than "".
                ARow(FIELDNAME_TLM) = If(RsGet_TextOrEmpty(MainRecordSet, "TLM").Length > 0, CObj(RsGet_TextOrEmpty(MainRecordSet, "TLM")), DBNull.Value)
            End If
            '+v4.54
            GlobalId = RsGet_Int32OrNegOne(MainRecordSet, FIELDNAME_GLOBAL_ID)
            ARow(FIELDNAME_GLOBAL_ID) = GlobalId

            ' A new row joins the table only after all of its columns are set; an existing row
            ' commits its edit with EndEdit.
            If (NewRecordFlag = True) Then
                MeTable.Rows.Add(ARow)
            Else
                ARow.EndEdit()
            End If

            '-v2.8 Q  19980212.041  Update list view appropriately.
            Entry = (FirstName & " " & LastName).Trim

            If (NewRecordFlag = True) Then
                ' New list items start unselected and keep the dancer id as a string Tag, which
                ' the else branch parses back to find the item.
                ADancerListView = ListView1.Items.Add(Entry)
                ADancerListView.Selected = False
                ADancerListView.Tag = DancerId.ToString
            Else
                MeListView = ListView1
                ' Items with no Tag are skipped. The first item whose Tag parses to DancerId is
                ' renamed, and the search stops there.
                For Each ThisListViewItem In MeListView.Items
                    If Not (ThisListViewItem.Tag Is Nothing) Then
                        ThisDancerId = ValInt32(ThisListViewItem.Tag.ToString)
                        If (ThisDancerId = DancerId) Then
                            ThisListViewItem.Text = Entry
                            Exit For
                        End If
                    End If
                Next ThisListViewItem
                MeListView = Nothing
            End If

            MeTable = Nothing
        Catch excp As Exception
            ExceptionMessage(excp, "")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds DataArray with the id, trimmed name and partner id of every dancer in
    ''' MainRecordSet. Slot 0 is unused and entries run from 1 to DataArrayNRec.
    ''' </summary>
    Private Sub DataArrayPopulate()
        Dim ISameId As Integer
        Dim PartnerDancerId As Integer
        Dim FirstName As String
        Dim LastName As String
        Dim AllocationNIncrement As Integer
        Dim AllocationN As Integer
        Dim NRec As Integer
        Dim ARs2 As DAO.Recordset

        Try

            ' The array grows in steps of 100. For example, 250 records resize it to 200 at record
            ' 101 and to 300 at record 201.
            AllocationNIncrement = 100
            AllocationN = AllocationNIncrement
            ReDim DataArray(AllocationN)

            NRec = 0
            ARs2 = MainRecordSet
            ' Requery makes rows added since the last load appear. ARs2 is the same object as
            ' MainRecordSet, so the walk leaves MainRecordSet at EOF and callers must reposition
            ' it before reading a record.
            ARs2.Requery()
            If ARs2.RecordCount > 0 Then
                ARs2.MoveFirst()
                Do Until ARs2.EOF
                    NRec = NRec + 1
                    ISameId = RsGet_Int32OrNegOne(MainRecordSet, "DancerId")
                    FirstName = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_FIRST_NAME)
                    LastName = RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_LAST_NAME)
                    PartnerDancerId = RsGet_Int32OrNegOne(MainRecordSet, "PartnerDancerId")
                    If NRec > AllocationN Then
                        AllocationN = AllocationN + AllocationNIncrement
                        ReDim Preserve DataArray(AllocationN)
                    End If
                    With DataArray(NRec)
                        .Id = ISameId
                        .Name = (FirstName & " " & LastName).Trim
                        .PartnerId = PartnerDancerId
                    End With
                    ARs2.MoveNext()
                Loop
            End If
            ARs2 = Nothing
            ' The count is published only after the walk completes.
            DataArrayNRec = NRec

        Catch excp As Exception
            ExceptionMessage(excp, "")
        End Try
    End Sub

    Private Sub mnuAddSeveralCouples_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddSeveralCouples.Click, mnuAddSeveralCouples2.Click
        ' The menu items pass False, so the normal (non-AACE) numbering and naming are used.
        MeAddSeveralCouples(False)
    End Sub

    Private Sub mnuAddCoupleByNumber_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddCoupleByNumber.Click, mnuAddCoupleByNumber2.Click
        ' Both menu items pass False, selecting the normal (non-AACE) mode.
        MeAddCoupleByNumber(False)
    End Sub

End Class
End Namespace
