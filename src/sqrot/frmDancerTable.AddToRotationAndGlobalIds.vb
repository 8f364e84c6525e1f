' Handles dancer-table menu and button actions: it rewrites every couple name from partner
' records, adds dancers to a rotation as absent or ready, selects the rows of dancers who belong
' to chosen rotations, and adds dancers from the global database by one global ID or by a
' comma-separated list. The event handlers only forward to the Me* routines, and MeAddAsAbsent
' swaps StatusOnAddToRotation around a MeAddToRotation call. The routines share the form's
' MainRecordSet, RotationDatabase, the selection filled by GetSelectedIds, and MeDisplayType,
' where 1 means GridControl1 and any other value means ListView1. While MeDisplayType is 2,
' ListView1 is disabled during each modal dialog, then re-enabled and focused.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Text

Namespace sqrot
Partial Friend Class frmDancerTable
    Inherits System.Windows.Forms.Form

#Region "Private Structures"

    Private Structure DataRecord
        Dim Id As Integer
        Dim Name As String
        Dim PartnerId As Integer
    End Structure

    Private Enum IM
        ADD
        NEW_DANCER
        NEW_COUPLE_BY_NAME
        NEW_COUPLE_BY_NUMBER
        ADD_SEVERAL_COUPLES
        ADD_FROM_GLOBAL

        EDIT

        DELETE

        FLAGS
        NOTES
        TAG

        HELP

        GRID_CUSTOMIZE
        SHOW_STANDARD
        SHOW_CONDENSED

        ''' <summary>
        ''' Members count up from ADD = 0, so dimension equals 15, the number of members before it,
        ''' and can size an array indexed by this enum.
        ''' </summary>
        dimension
    End Enum


#End Region

#Region "Constants"

#End Region

#Region "Private Objects"

#End Region

#Region "Private Variables"

    Private t As Boolean

#End Region

#Region "Private Functions"

#Region "Class Sub-routines"

    Private Sub mnuToolsSetAllCoupleNamesToTheirDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsSetAllCoupleNamesToTheirDefault.Click
        Dim s As String

        Try
            ' The message shows the current CoupleDelimiter, so the user sees the exact format
            ' before confirming.
            s = "Set all Couple Names to  ""A " & CoupleDelimiter & "B""  format?" & vbCrLf _
                    & vbCrLf _
                    & "Warning:  this function can not be un-done." & vbCrLf _
                    & vbCrLf _
                    & "The Couple name delimiter (+, &, and)" & vbCrLf _
                    & "can be changed via Preferences - Global"


            ' DefaultButton2 makes No the default, and any answer other than Yes leaves every
            ' record untouched.
            If MyMsgBox2(s, CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, MsgBoxStyle), "Confirm Default Couple Names", MyMsgBox2X.MMB2.CLEAR, 514, 0, 0, "", "", "") <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            Dim nchanged As Integer = 0
            Dim ErrorFlag As Boolean

            ' MainRecordSet is reopened on the whole DancerTable, so the loop below walks every
            ' dancer row.
            DatabaseRout2X.RecordsetClose(MainRecordSet)
            MainRecordSet = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "DancerTable", ErrorFlag, 0)
            DataArrayNRec = MainRecordSet.RecordCount

            ' With no rows, EOF is already true and the loop body never runs, so the routine
            ' reports 0 changes.
            If DataArrayNRec > 0 Then
                MainRecordSet.MoveFirst()
            End If

            Dim name1 As String = ""
            Dim name2 As String = ""
            Dim rolePartner As Integer = 0
            Dim prefRolePartner As Integer = 0

            Dim firstName1 As String
            Dim lastName1 As String
            Dim coupleName1 As String

            ' The loop also stops early once UnloadMeFlag is set, leaving the remaining rows
            ' unchanged.
            While Not MainRecordSet.EOF And Not UnloadMeFlag
                Dim partnerId As Integer = DatabaseRoutX.RsGet_Int32OrNegOne(MainRecordSet, "PartnerDancerId")

                ' Only rows with a positive partner id get a new couple name; rows whose partner
                ' id is zero or negative are passed over.
                If partnerId > 0 Then
                    'Get all fields from a recordset
                    firstName1 = DatabaseRoutX.RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_FIRST_NAME)
                    lastName1 = DatabaseRoutX.RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_LAST_NAME)
                    coupleName1 = DatabaseRoutX.RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_COUPLE_NAME)

                    Dim roleMe As Integer = ValidRole(DatabaseRoutX.RsGet_Int32OrNegOne(MainRecordSet, FIELDNAME_ROLE))
                    Dim prefRoleMe As Integer = ValidRole(DatabaseRoutX.RsGet_Int32OrNegOne(MainRecordSet, FIELDNAME_PREFERRED_ROLE))

                    ' The partner is looked up by DancerId in a separate recordset, so
                    ' MainRecordSet keeps its position.
                    Dim sql As String = "SELECT * FROM DancerTable WHERE DancerId = " & partnerId
                    Dim tmpRecordSet As dao.Recordset = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, sql, ErrorFlag, 0)
                    ' An open error ends the whole routine; rows updated before it stay updated,
                    ' and no reload or count is shown.
                    If ErrorFlag Then
                        Exit Sub
                    End If

                    With tmpRecordSet
                        If (.RecordCount > 0) Then
                            .MoveFirst()
                            name1 = DatabaseRoutX.RsGet_TextOrEmpty(tmpRecordSet, FIELDNAME_FIRST_NAME).Trim
                            name2 = DatabaseRoutX.RsGet_TextOrEmpty(tmpRecordSet, FIELDNAME_LAST_NAME).Trim
                            rolePartner = ValidRole(DatabaseRoutX.RsGet_Int32OrNegOne(tmpRecordSet, FIELDNAME_ROLE))
                            prefRolePartner = ValidRole(DatabaseRoutX.RsGet_Int32OrNegOne(tmpRecordSet, FIELDNAME_PREFERRED_ROLE))
                        Else
                            name1 = ""
                            name2 = ""
                            rolePartner = 0
                            prefRolePartner = 0
                        End If
                    End With
                    DatabaseRout2X.RecordsetClose(tmpRecordSet)

                    Dim reverseFlag As Boolean = False

                    ' The branches are tried in order, and the first match wins: actual roles
                    ' before preferred roles, and role 1 or a partner role of 2 keeps this dancer
                    ' first. Example: roleMe 0, rolePartner 0, prefRoleMe 2 reaches the fourth
                    ' test and reverses. With roleMe 2 and rolePartner 2, the first test matches
                    ' and the order is kept.
                    If (roleMe = 1) Or (rolePartner = 2) Then
                        ' keep the order
                    ElseIf (prefRoleMe = 1) Or (prefRolePartner = 2) Then
                        ' keep the order
                    ElseIf (roleMe = 2) Or (rolePartner = 1) Then
                        reverseFlag = True
                    ElseIf (prefRoleMe = 2) Or (prefRolePartner = 1) Then
                        reverseFlag = True
                    End If

                    ' The first name pair passed to DefaultCoupleName belongs to whichever dancer
                    ' the role tests put first.
                    Dim coupleNameNew As String
                    If reverseFlag Then
                        coupleNameNew = DefaultCoupleName(name1, name2, firstName1, lastName1)
                    Else
                        coupleNameNew = DefaultCoupleName(firstName1, lastName1, name1, name2)
                    End If

                    ' The record is written only when the name actually differs, so nchanged
                    ' counts real changes and a second run reports 0.
                    If (coupleName1 <> coupleNameNew) Then
                        MainRecordSet.Edit()
                        DatabaseRoutX.RsUpdate_Text(MainRecordSet, FIELDNAME_COUPLE_NAME, coupleNameNew)
                        MainRecordSet.Update()
                        nchanged = nchanged + 1
                    End If
                End If


                ' MoveNext runs for every row, whether skipped or updated, so the loop always
                ' advances.
                MainRecordSet.MoveNext()

            End While

            ' The display is reloaded only when at least one record changed.
            If nchanged > 0 Then
                LoadData(-1)
            End If

            s = PluralX.Plural(nchanged, "change", 513) & " made."
            Notification(Me, "", s, 12, 10, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub mnuGlobalAddDancersFromGlobalDatabaseToDancerTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGlobalAddDancersFromGlobalDatabaseToDancerTable.Click, mnuAddFromGlobalDatabase.Click, mnuAddFromGlobalDatabase2.Click
        MeGlobalDatabaseAddFrom()
    End Sub

    Private Sub mnuAddSelectedDancersToRotationAsAbsent2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddToRotationAsAbsent2.Click
        MeAddAsAbsent()
    End Sub

    ''' <summary>
    ''' The STATUS_ABSENT status is in effect only for this one MeAddToRotation call. The previous value is put
    ''' back right after it.
    ''' </summary>
    Private Sub MeAddAsAbsent()
        Dim hold As Integer

        hold = StatusOnAddToRotation
        StatusOnAddToRotation = STATUS_ABSENT

        MeAddToRotation()

        StatusOnAddToRotation = hold

    End Sub

    Private Sub cmdAddAsAbsentTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAsAbsentTop.Click
        MeAddAsAbsent()
    End Sub

    ''' <summary>
    ''' Both Ready buttons and the menu item add with whatever StatusOnAddToRotation currently
    ''' holds, unlike MeAddAsAbsent.
    ''' </summary>
    Private Sub cmdAddAsReadyBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAsReadyBottom.Click, cmdAddAsReadyTop.Click, mnuAddToRotationAsReady2.Click
        MeAddToRotation()
    End Sub

    Private Sub cmdAddAsAbsentBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAsAbsentBottom.Click
        MeAddAsAbsent()
    End Sub

    ''' <summary>
    ''' Adds to the current selection the dancers of one or more chosen rotations, then reports how
    ''' many rows became newly selected.
    ''' </summary>
    Private Sub MeSelectFromRotations()
        Dim nRecs As Integer
        Dim prompt As String
        Dim choices() As String
        Dim rslt As Integer
        Dim ok As Boolean
        Dim nAllBeforeAdd As Integer
        Dim nAllAfterAdd As Integer

        Try

            ' If rows are already selected, the user may clear them; answering No keeps them, and
            ' the rotations' dancers are added to that selection.
            GetSelectedIds()
            If NArraySelectedUniqueId > 0 Then
                If MeDisplayType = 2 Then
                    ListView1.Enabled = False
                End If
                Dim ans As MsgBoxResult = MyMsgBox2("Clear selection?", MsgBoxStyle.YesNo, "Confirm Clear", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                If ans = MsgBoxResult.Yes Then
                    MeSelectNone()
                End If

                If MeDisplayType = 2 Then
                    ListView1.Enabled = True
                    SetFocusTo(ListView1)
                End If

            End If


            Dim error1 As Boolean
            Dim rotationsRs As dao.Recordset = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "RotationTable", error1, 0)
            If error1 Then
                Exit Sub
            End If

            nRecs = rotationsRs.RecordCount
            ' An empty RotationTable ends the routine with a message and no dialog.
            If nRecs <= 0 Then
                MsgBox("No rotations in database")
                DatabaseRout2X.RecordsetClose(rotationsRs)
                Exit Sub
            End If



            ' Both arrays are filled from index 1 to nRecs; index 0 stays unused.
            Dim arrayId(nRecs) As Integer
            Dim choices2(nRecs) As String

            Dim rotationArrayNRecs As Integer = 0

            With rotationsRs
                .MoveFirst()
                While Not .EOF
                    rotationArrayNRecs = rotationArrayNRecs + 1
                    Dim rotationRec As DataStructuresX.RotationRecord = DataStructuresX.RotationRecFromRecordset(rotationsRs)
                    arrayId(rotationArrayNRecs) = rotationRec.RotationId
                    choices2(rotationArrayNRecs) = rotationRec.Description

                    .MoveNext()
                End While

            End With

            DatabaseRout2X.RecordsetClose(rotationsRs)


            ReDim choices(nRecs)

            Dim idx As Integer
            For idx = 1 To nRecs
                ' Each choice reads "id:description", for example rotation 7 described as "Monday"
                ' becomes "7:Monday".
                choices(idx) = arrayId(idx) & ":" & choices2(idx)
            Next idx

            prompt = "Select One or More Rotation(s):"

            'Select an option from the dialog box
            Dim selectedList As String = String.Empty

            If MeDisplayType = 2 Then
                ListView1.Enabled = False
            End If

            CollectionSelectItemFromStringArray(prompt, choices, 1, nRecs, "ID:Rotation", selectedList, ok, _
                                                MyMsgBox2X.MMB2.ME, 211, 0, "")

            If MeDisplayType = 2 Then
                ListView1.Enabled = True
                SetFocusTo(ListView1)
            End If

            If Not ok Then
                Exit Sub
            End If

            ' selectedList comes back tab-separated, and each piece is turned into a rotation id
            ' with ValInt32.
            Dim strArray2() As String = Split(selectedList, vbTab)
            Dim nrecs2 As Integer = strArray2.Length
            ' idxArray is filled from index 1 to nrecs2, matching strArray2 shifted by one.
            Dim idxArray(nrecs2) As Integer
            'ids as array from selection of rotations
            For idx = 1 To nrecs2
                idxArray(idx) = ValInt32(strArray2(idx - 1).ToString)
            Next idx

            ' The selected count before adding is kept so the report can show only the rows that
            ' became newly selected.
            If MeDisplayType = 1 Then
                nAllBeforeAdd = XtraGridSelectedCount(GridControl1)
            Else
                nAllBeforeAdd = ListViewSelectedCount(ListView1)
            End If

            Dim idslist As String
            Dim dancerId As Integer

            Dim tmpRecordSet As dao.Recordset

            For idx = 1 To nrecs2
                idslist = "SELECT DancerId FROM RotDancerTable WHERE RotationId = " & idxArray(idx)
                tmpRecordSet = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, idslist, error1, 0)
                If error1 Then
                    Exit Sub
                End If

                nRecs = tmpRecordSet.RecordCount
                If nRecs > 0 Then
                    With tmpRecordSet
                        .MoveFirst()

                        While Not .EOF
                            dancerId = DatabaseRoutX.RsGet_Int32OrNegOne(tmpRecordSet, "DancerId")

                            ' Dancer ids that are zero or negative are ignored; the others have
                            ' their row selected in whichever view is active.
                            If dancerId > 0 Then
                                If MeDisplayType = 1 Then
                                    XtraGridRout1X.XtraGridSelectByUniqueId(GridControl1, dancerId, 0)
                                Else
                                    ListViewSelectByTag(ListView1, dancerId, True)
                                End If

                            End If

                            .MoveNext()
                        End While

                    End With

                End If
                DatabaseRout2X.RecordsetClose(tmpRecordSet)

            Next idx

            AfterNavigate()
            UpdateToolbar()


            If MeDisplayType = 1 Then
                nAllAfterAdd = XtraGridSelectedCount(GridControl1)
            Else
                nAllAfterAdd = ListViewSelectedCount(ListView1)
                ListView1.Refresh()
            End If
            ' The result is a difference of counts: for example, 5 selected before and 12 after
            ' reports 7. Dancers already selected, or present in two chosen rotations, are not
            ' counted twice.
            rslt = nAllAfterAdd - nAllBeforeAdd

            If MeDisplayType = 2 Then
                ListView1.Enabled = False
            End If

            MsgBox(PluralX.Plural(rslt, "dancer", 513) & "added to selection")

            If MeDisplayType = 2 Then
                ListView1.Enabled = True
                SetFocusTo(ListView1)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Sub

    ''' <summary>
    ''' Returns 1 for all items, 0 for selected items only, and -1 when the box is dismissed or an
    ''' error occurs.
    ''' </summary>
    Private Function AllOrSelected() As Integer
        'version for this form, that calls GetSelectedIds
        Dim rslt As Integer

        Try
            GetSelectedIds()
            ' A negative selected count returns 1 without asking; a count of zero still shows the
            ' choice.
            If NArraySelectedUniqueId < 0 Then
                Return 1
            End If

            Dim choices(2) As String
            choices(1) = "All Items"
            choices(2) = "Selected Items Only"

            If MeDisplayType = 2 Then
                ListView1.Enabled = False
            End If

            ButtonBoxX.ButtonBox(Me, "Export All or Selected", "Select items to export", 2, choices, rslt, MyMsgBox2X.MMB2.NONE, 577, 0)

            If MeDisplayType = 2 Then
                ListView1.Enabled = True
                SetFocusTo(ListView1)
            End If

            ' Any ButtonBox result other than 1 or 2 falls through to the final Return -1.
            Select Case rslt
                Case 1
                    Return 1
                Case 2
                    Return 0
            End Select

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return -1

    End Function

    Private Sub mnuToolsSelectFromRotations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsSelectFromRotations.Click
        MeSelectFromRotations()
    End Sub

    Private Sub mnuEditAddDancerByGlobalID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditAddDancerByGlobalID.Click
        MeAddByGlobalId()
    End Sub

    Private Sub mnuEditAddDancersByListOfGlobalIDs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditAddDancersByListOfGlobalIDs.Click
        MeAddDancersByListOfGlobalIDs()
    End Sub

    Private Sub mnuEditAddDancerByGlobalID2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditAddDancerByGlobalID2.Click
        MeAddByGlobalId()
    End Sub

    Private Sub mnuEditAddDancersByListOfGlobalIDs2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditAddDancersByListOfGlobalIDs2.Click
        MeAddDancersByListOfGlobalIDs()
    End Sub

    ''' <summary>
    ''' Asks for one global ID between 1 and 1000000 and adds that dancer only if it is known
    ''' globally and not yet in the dancer table.
    ''' </summary>
    Private Sub MeAddByGlobalId()
        Try
            Dim gid As Integer = 0
            Dim ok As Boolean
            Dim dancerId As Integer

            AskInt32Owner(Me, "Add dancer by Global ID", "Enter Global ID:", _
                                   gid, ok, 1, 1000000, 0, AskIntNewX.Ask2IconIndex.NONE)

            If ok Then
                'Make sure the global ID is in the list
                GlobalIdListUpdate()
                ' A positive dancer id means the global ID is already linked to a row in the
                ' dancer table.
                dancerId = GlobalIdToDancerId(gid)
                If dancerId > 0 Then
                    Dim s As String = "Global ID = " & gid & vbCrLf & vbCrLf & _
                                       GlobalIdToDancerName(gid) & " is already in dancer table"
                    MsgBox(s)
                Else
                    ' The literal "name not found" returned by GlobalIdToDancerName marks a global
                    ' ID with no dancer record.
                    If GlobalIdToDancerName(gid) = "name not found" Then
                        Dim s As String = "Global ID = " & gid & vbCrLf & vbCrLf & "No such dancer"
                        MsgBox(s)
                    Else
                        ' MeAddFromGlobal reads the array from index 1, so the single ID goes in
                        ' slot 1 with a count of 1.
                        Dim selectedIdArray(1) As Integer
                        selectedIdArray(1) = gid
                        MeAddFromGlobal(selectedIdArray, 1)
                    End If 'end If of found by global ID
                End If
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Reads a comma-separated list of global IDs and classifies each one as bad, already present,
    ''' unknown, or addable. It reopens the editor holding only the bad tokens until none remain,
    ''' then adds every addable dancer in one MeAddFromGlobal call.
    ''' </summary>
    Private Sub MeAddDancersByListOfGlobalIDs()
        Dim sb As New StringBuilder
        Dim sb2 As New StringBuilder
        ' errorText is both the editor's text and the list of rejected tokens: it starts empty,
        ' and after a pass it holds only the bad tokens for the next edit.
        Dim errorText As String = String.Empty

        Dim ip As New clsInProgress

        Dim selectedIdArray(0) As Integer
        Dim gidArray As Integer()

        Dim nGotDancers As Integer  'count

        Try

            'loop to get string of GIDs
            Dim AskAgainFlag As Boolean = True
            While AskAgainFlag
                AskAgainFlag = False
                Dim ok As Boolean
                BigEditString("Add dancers by list of Global IDs", errorText, -1, BigEditX.EnumBigEditIconIndex.PENCIL, ok, _
                              10832, "Enter Global IDs, separated by commas:")
                ' Cancelling or leaving the text empty jumps straight to cleanup, so dancers
                ' collected in earlier passes are not added.
                If Not ok Then
                    GoTo OuttaHere_MeAddByGlobalId
                End If
                If errorText.Length <= 0 Then
                    GoTo OuttaHere_MeAddByGlobalId
                End If

                ' ip is set to Nothing at the end of every pass, so it is recreated here before
                ' each new pass.
                If ip Is Nothing Then
                    ip = New clsInProgress
                End If

                With ip
                    .SetCallingForm(Me)
                    .FormCaption = "Add dancers by list of Global IDs"
                    .IpMsgFontSize = 10
                    .IpMessage = "Processing..."
                    .CancelButtonVisible = False
                    .ParentHourglassCursor = True
                    .GaugeVisible = False
                    .BeginForm()
                End With

                Me.Refresh()

                ' The global ID list is refreshed before any lookup, so the checks below see
                ' current data.
                GlobalIdListUpdate()


                'find global IDs
                sb2.Length = 0

                ' Tokens are read from index 1 to Length-1, so ntok is the count this loop
                ' processes.
                Dim tokArray() As String = FindTok3X.FindTok3(errorText, ",", 65)
                Dim ntok As Integer = tokArray.Length - 1
                gidArray = New Integer(ntok) {}
                ' errorText is cleared so that it gathers only this pass's bad tokens, joined by
                ' commas.
                errorText = ""

                ' Preserve keeps the IDs gathered in earlier passes while adding ntok slots for
                ' this pass.
                ReDim Preserve selectedIdArray(nGotDancers + ntok)

                For idx As Integer = 1 To ntok
                    ip.TryDoEvents()
                    gidArray(idx) = ValInt32((tokArray(idx)))
                    ' Any token that ValInt32 turns into zero or less is reported in sb2 and kept
                    ' in errorText for re-editing.
                    If gidArray(idx) <= 0 Then
                        sb2.AppendLine("Bad token: " & tokArray(idx))
                        If errorText.Length > 0 Then
                            errorText = errorText & ","
                        End If
                        errorText = errorText & tokArray(idx)
                    Else
                        'line below check for no duplicates
                        For idx2 As Integer = 1 To idx - 1
                            ' A repeated ID only raises a warning; the token still goes through
                            ' the checks below. IDs repeated across passes are not compared, since
                            ' gidArray is rebuilt each pass.
                            If gidArray(idx) = gidArray(idx2) Then
                                MyMsgBox2OwnerNoReturn(Me, "Duplicate Global ID: " & gidArray(idx), vbExclamation, "", MyMsgBox2X.MMB2.ME, 8192, 0, 0, "", "", "")
                            End If
                        Next idx2
                        ' IDs already in the dancer table are listed in the summary but not added.
                        If GlobalIdToDancerId(gidArray(idx)) > 0 Then
                            sb.AppendLine("GID = " & gidArray(idx) & " -- already in dancer table -- " & GlobalIdToDancerName(gidArray(idx)))
                        Else
                            Dim gotStructFlag As Boolean
                            FunctionBarCodeDataRout.BarcodeGlobalScanned(gidArray(idx), gotStructFlag, 3)

                            ' The same "name not found" literal separates unknown global IDs from
                            ' ones that can be added.
                            Dim gotName As Boolean = GlobalIdToDancerName(gidArray(idx)) <> "name not found"
                            If Not gotName Then
                                sb.AppendLine("GID = " & gidArray(idx) & " -- no such dancer")
                            Else
                                sb.AppendLine("GID = " & gidArray(idx) & " -- " & GlobalIdToDancerName(gidArray(idx)))

                                nGotDancers += 1
                                ' selectedIdArray is filled from index 1. It grows by ntok slots
                                ' each pass, so every good token fits.
                                selectedIdArray(nGotDancers) = gidArray(idx)
                            End If
                        End If

                    End If
                Next idx

                ' sb2 and errorText gain entries together, so any bad token triggers both the
                ' error box and another pass.
                If sb2.Length > 0 Then
                    MyMsgBox2OwnerNoReturn(Me, sb2.ToString, vbOKOnly, "Errors Found", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                    If errorText.Length > 0 Then
                        AskAgainFlag = True
                    End If
                End If

                ' The progress form is closed at the end of every pass, before the editor may
                ' reopen.
                If Not ip Is Nothing Then
                    ip.EndForm()
                    ip = Nothing
                End If

            End While

            ' The summary lists the result for every token across all passes, and then all addable
            ' dancers are passed together with their count.
            If nGotDancers > 0 Then
                Dim msg As String = PluralX.Plural(nGotDancers, "dancer", 513) & "added" & vbCrLf & _
                       sb.ToString
                MyMsgBox2OwnerNoReturn(Me, msg, vbInformation, "Add dancers by list of Global IDs", MyMsgBox2X.MMB2.CUSTOM, 2, 0, 0, "", "", "")


                MeAddFromGlobal(selectedIdArray, nGotDancers)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

' Reached after a normal finish, after a cancel or empty input, and after a caught exception. The
' builders are cleared and any progress form still open is closed.
OuttaHere_MeAddByGlobalId:

        sb2.Length = 0
        sb.Length = 0
        If Not ip Is Nothing Then
            ip.EndForm()
            ip = Nothing
        End If

    End Sub


#End Region


#End Region

End Class
End Namespace
