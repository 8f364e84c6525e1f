Namespace sqrot
''' <summary>
''' The global dancer database: GlobalTable in the rotation database holds dancers known by a Global
''' ID across clubs, and DancerTable.GlobalId links a local dancer to one of them. GlobalTable is
''' refreshed from the web as a TSV file in the layout of TableExport.
''' </summary>
Module GlobalDatabaseX

    Private Const GLOBAL_TSV_URL As String = "https://www.downloads.example/csds2/sqrot_global.tsv"

    ''' <summary>
    ''' The Global IDs in use in DancerTable, both ways. Lookups read only these maps, so callers run
    ''' GlobalIdListUpdate after DancerTable changes.
    ''' </summary>
    Private GlobalToDancer As New Dictionary(Of Integer, Integer)
    Private DancerToGlobal As New Dictionary(Of Integer, Integer)

    Public Sub GlobalIdListUpdate()
        Dim ErrFlag As Boolean
        Dim Rs As dao.Recordset
        Try
            GlobalToDancer.Clear()
            DancerToGlobal.Clear()
            Rs = RecordsetOpenSql(RotationDatabase, "SELECT DancerId, GlobalId FROM DancerTable WHERE GlobalId > 0", ErrFlag, 0)
            If ErrFlag Then Exit Sub
            If Rs.RecordCount > 0 Then Rs.MoveFirst()
            Do While Not Rs.EOF
                GlobalToDancer(RsGet_Int32OrNegOne(Rs, DANCER_GLOBAL_ID)) = RsGet_Int32OrNegOne(Rs, DANCER_DANCER_ID)
                DancerToGlobal(RsGet_Int32OrNegOne(Rs, DANCER_DANCER_ID)) = RsGet_Int32OrNegOne(Rs, DANCER_GLOBAL_ID)
                Rs.MoveNext()
            Loop
            RecordsetClose(Rs)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' 0 when the dancer has no Global ID.
    ''' </summary>
    Public Function DancerIdToGlobalId(ByVal DancerId As Integer) As Integer
        Dim GlobalId As Integer = 0
        DancerToGlobal.TryGetValue(DancerId, GlobalId)
        Return GlobalId
    End Function

    ''' <summary>
    ''' 0 when no dancer of DancerTable has the Global ID.
    ''' </summary>
    Public Function GlobalIdToDancerId(ByVal GlobalId As Integer) As Integer
        Dim DancerId As Integer = 0
        GlobalToDancer.TryGetValue(GlobalId, DancerId)
        Return DancerId
    End Function

    Public Function GlobalIdExists(ByVal GlobalId As Integer) As Boolean
        Return DbTableRecordExists(RotationDatabase, TABLE_GLOBAL, GLOBAL_GLOBAL_ID, GlobalId)
    End Function

    ''' <summary>
    ''' "First Last" from GlobalTable; empty when the Global ID is not there.
    ''' </summary>
    Public Function GlobalFullNameFromGlobalId(ByVal GlobalId As Integer) As String
        Dim ErrFlag As Boolean
        Dim Rs As dao.Recordset
        GlobalFullNameFromGlobalId = String.Empty
        Try
            Rs = RecordsetOpenSql(RotationDatabase, "SELECT FirstName, LastName FROM GlobalTable WHERE GlobalId = " & GlobalId, ErrFlag, 0)
            If ErrFlag Then Exit Function
            If Rs.RecordCount > 0 Then
                Rs.MoveFirst()
                GlobalFullNameFromGlobalId = LongNameFromFirstAndLast(RsGet_TextOrEmpty(Rs, GLOBAL_FIRST_NAME), RsGet_TextOrEmpty(Rs, GLOBAL_LAST_NAME))
            End If
            RecordsetClose(Rs)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Function

    ''' <summary>
    ''' The local dancer's name when the Global ID is in DancerTable, else the name in GlobalTable;
    ''' "name not found" when neither has it (callers compare with that text).
    ''' </summary>
    Public Function GlobalIdToDancerName(ByVal GlobalId As Integer) As String
        Dim Name As String
        If GlobalIdToDancerId(GlobalId) > 0 Then
            Name = DancerNameFromDancerId(GlobalIdToDancerId(GlobalId))
        Else
            Name = GlobalFullNameFromGlobalId(GlobalId)
        End If
        Return If(Name.Length > 0, Name, "name not found")
    End Function

    ''' <summary>
    ''' The groups whose bits frmGlobalNew sets, e.g. 5 gives "AACE,SoCal". Zero or less (no row)
    ''' gives "".
    ''' </summary>
    Public Function GroupMaskToGroupMaskStr(ByVal GroupMask As Integer) As String
        Dim Names() As String = {"AACE", "DDDB", "SoCal", "TexPacc", "Colorado", "NorCal"}
        Dim Parts As New List(Of String)
        For I As Integer = 0 To Names.Length - 1
            If GroupMask > 0 AndAlso (GroupMask And (1 << I)) <> 0 Then Parts.Add(Names(I))
        Next I
        Return String.Join(",", Parts)
    End Function

    ''' <summary>
    ''' Opens GlobalTable with NRecords rows. ErrorFlag is True, and nothing is left open, when the
    ''' table cannot be opened or is empty.
    ''' </summary>
    Public Function GlobalDatabaseOpenExisting(ByRef NRecords As Integer, ByRef ErrorFlag As Boolean) As dao.Recordset
        Dim Rs As dao.Recordset = Nothing
        NRecords = 0
        Try
            Rs = RecordsetOpenTable(RotationDatabase, TABLE_GLOBAL, ErrorFlag, 0)
            If ErrorFlag Then Return Nothing
            NRecords = Rs.RecordCount
            If NRecords <= 0 Then
                RecordsetClose(Rs)
                ErrorFlag = True
                MyMsgBox2NoReturn("Global Database is empty" & vbCrLf & vbCrLf & "Update it from the web first", MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
            End If
        Catch ex As Exception
            ErrorFlag = True
            ExceptionMessage(ex, "")
        End Try
        Return Rs
    End Function

    ''' <summary>
    ''' Adds the GlobalTable dancers SelectedGlobalIds(1..NSelected) to DancerTable through Rs, an
    ''' open DancerTable recordset. A partner already in DancerTable is linked both ways under one
    ''' couple name. NInfo counts the dancers added, NWarn those already in DancerTable, NErr the IDs
    ''' not in GlobalTable. Callers run GlobalIdListUpdate afterwards.
    ''' </summary>
    Public Sub GlobalAddSelectedToDancerTable(ByVal Rs As dao.Recordset, ByVal SelectedGlobalIds() As Integer, ByVal NSelected As Integer, ByRef NErr As Integer, ByRef NWarn As Integer, ByRef NInfo As Integer)
        Dim ErrFlag As Boolean
        Dim G As dao.Recordset
        Dim Role, PrefRole, PartnerGid, PartnerId, NewId As Integer
        Dim First, Last, CoupleName As String
        Try
            NErr = 0 : NWarn = 0 : NInfo = 0
            For I As Integer = 1 To NSelected
                If RecordsetLocateByFieldAndInt32(Rs, DANCER_GLOBAL_ID, SelectedGlobalIds(I), 0) Then
                    NWarn += 1
                    Continue For
                End If
                G = RecordsetOpenSql(RotationDatabase, "SELECT * FROM GlobalTable WHERE GlobalId = " & SelectedGlobalIds(I), ErrFlag, 0)
                If ErrFlag Then Exit Sub
                If G.RecordCount <= 0 Then
                    NErr += 1
                Else
                    G.MoveFirst()
                    First = RsGet_TextOrEmpty(G, GLOBAL_FIRST_NAME)
                    Last = RsGet_TextOrEmpty(G, GLOBAL_LAST_NAME)
                    ' Global roles 4 and 5 are Any, preferring Boy or Girl (see frmGlobalDatabase).
                    Select Case RsGet_Int32OrNegOne(G, GLOBAL_ROLE)
                        Case ROLE_BOY : Role = ROLE_BOY : PrefRole = ROLE_BOY
                        Case ROLE_GIRL : Role = ROLE_GIRL : PrefRole = ROLE_GIRL
                        Case 4 : Role = ROLE_ANY : PrefRole = ROLE_BOY
                        Case 5 : Role = ROLE_ANY : PrefRole = ROLE_GIRL
                        Case Else : Role = ROLE_ANY : PrefRole = ROLE_ANY
                    End Select
                    PartnerId = -1
                    CoupleName = String.Empty
                    PartnerGid = RsGet_Int32OrNegOne(G, GLOBAL_PARTNER_GLOBAL_ID)
                    If PartnerGid > 0 AndAlso RecordsetLocateByFieldAndInt32(Rs, DANCER_GLOBAL_ID, PartnerGid, 0) Then
                        PartnerId = RsGet_Int32OrNegOne(Rs, DANCER_DANCER_ID)
                        If Role = ROLE_GIRL Then
                            CoupleName = CoupleNameFromTwoNames(RsGet_TextOrEmpty(Rs, DANCER_FIRST_NAME), RsGet_TextOrEmpty(Rs, DANCER_LAST_NAME), First, Last)
                        Else
                            CoupleName = CoupleNameFromTwoNames(First, Last, RsGet_TextOrEmpty(Rs, DANCER_FIRST_NAME), RsGet_TextOrEmpty(Rs, DANCER_LAST_NAME))
                        End If
                    End If
                    Rs.AddNew()
                    RsUpdate_Text(Rs, DANCER_FIRST_NAME, First)
                    RsUpdate_Text(Rs, DANCER_LAST_NAME, Last)
                    RsUpdate_Text(Rs, DANCER_COUPLE_NAME, CoupleName)
                    RsUpdate_Text(Rs, DANCER_SINGLE_NAME, LongNameFromFirstAndLast(First, Last))
                    RsUpdate_Text(Rs, DANCER_SHORT_NAME, RsGet_TextOrEmpty(G, GLOBAL_SHORT_NAME))
                    RsUpdate_Int32(Rs, DANCER_ROLE, Role)
                    RsUpdate_Int32(Rs, DANCER_PREFERRED_ROLE, PrefRole)
                    RsUpdate_Int16(Rs, DANCER_CATEGORY, 0)
                    RsUpdate_Boolean(Rs, DANCER_OK_WITH_SINGLE, RsGet_BooleanOrFalse(G, GLOBAL_OK_WITH_SINGLE_FLAG))
                    RsUpdate_Int16(Rs, DANCER_ATTRIBUTE_MASK, 0)
                    RsUpdate_Text(Rs, DANCER_FLAGS_STRING, "")
                    RsUpdate_Text(Rs, DANCER_TAG, RsGet_TextOrEmpty(G, GLOBAL_TAG))
                    RsUpdate_Int32(Rs, DANCER_COUNTRY_ID, RsGet_Int32OrNegOne(G, GLOBAL_COUNTRY_ID))
                    RsUpdate_Int32(Rs, DANCER_STATE_ID, RsGet_Int32OrNegOne(G, GLOBAL_STATE_ID))
                    RsUpdate_Int32(Rs, DANCER_GLOBAL_ID, SelectedGlobalIds(I))
                    RsUpdate_Int32(Rs, "PartnerDancerId", PartnerId)
                    RsUpdate_Date(Rs, DANCER_TLM, Now, 0)
                    NewId = RsGet_Int32OrNegOne(Rs, DANCER_DANCER_ID)
                    Rs.Update()
                    NInfo += 1
                    If PartnerId > 0 AndAlso RecordsetLocateByFieldAndInt32(Rs, DANCER_DANCER_ID, PartnerId, 0) Then
                        Rs.Edit()
                        RsUpdate_Int32(Rs, "PartnerDancerId", NewId)
                        RsUpdate_Text(Rs, DANCER_COUPLE_NAME, CoupleName)
                        Rs.Update()
                    End If
                End If
                RecordsetClose(G)
            Next I
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Gives each DancerTable dancer without a Global ID the one of the GlobalTable dancer with the
    ''' same first and last name (case ignored), unless a local dancer has that ID already. Names
    ''' that GlobalTable or DancerTable hold twice are left alone. The result is shown to Owner.
    ''' </summary>
    Public Sub GlobalResolveLocalIds(ByVal Owner As Form)
        Dim ErrFlag As Boolean
        Dim Rs As dao.Recordset
        Dim GlobalId As Integer
        Dim Name As String
        Dim ByName As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Dim Report As New System.Text.StringBuilder
        Dim NDone As Integer = 0
        Try
            Rs = RecordsetOpenTable(RotationDatabase, TABLE_GLOBAL, ErrFlag, 0)
            If ErrFlag Then Exit Sub
            If Rs.RecordCount > 0 Then Rs.MoveFirst()
            Do While Not Rs.EOF
                Name = LongNameFromFirstAndLast(RsGet_TextOrEmpty(Rs, GLOBAL_FIRST_NAME).Trim, RsGet_TextOrEmpty(Rs, GLOBAL_LAST_NAME).Trim)
                ' -1 marks a name that more than one global dancer has.
                ByName(Name) = If(ByName.ContainsKey(Name), -1, RsGet_Int32OrNegOne(Rs, GLOBAL_GLOBAL_ID))
                Rs.MoveNext()
            Loop
            RecordsetClose(Rs)

            GlobalIdListUpdate()
            Rs = RecordsetOpenTable(RotationDatabase, TABLE_DANCER, ErrFlag, 0)
            If ErrFlag Then Exit Sub
            If Rs.RecordCount > 0 Then Rs.MoveFirst()
            Do While Not Rs.EOF
                Name = LongNameFromFirstAndLast(RsGet_TextOrEmpty(Rs, DANCER_FIRST_NAME).Trim, RsGet_TextOrEmpty(Rs, DANCER_LAST_NAME).Trim)
                If RsGet_Int32OrNegOne(Rs, DANCER_GLOBAL_ID) <= 0 AndAlso ByName.TryGetValue(Name, GlobalId) _
                        AndAlso GlobalId > 0 AndAlso GlobalIdToDancerId(GlobalId) <= 0 Then
                    Rs.Edit()
                    RsUpdate_Int32(Rs, DANCER_GLOBAL_ID, GlobalId)
                    Rs.Update()
                    ByName(Name) = -1
                    NDone += 1
                    Report.AppendLine("GID = " & GlobalId & " -- " & Name)
                End If
                Rs.MoveNext()
            Loop
            RecordsetClose(Rs)
            GlobalIdListUpdate()

            Notification(Owner, "Local IDs to Global IDs", PluralX.Plural(NDone, "dancer", 513) & "given a Global ID" & vbCrLf & vbCrLf & Report.ToString, 10, 10, 0)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Downloads sqrot_global.tsv (the TSV layout of TableExport). GlobalId -1 replaces GlobalTable
    ''' with it and stamps MiscTable.GlobalTlm; a GlobalId above 0 replaces only that dancer's row.
    ''' ReportStr tells the outcome. OptionMask bit 1: the caller shows ReportStr, else it is shown
    ''' here. The table is left as it was when the download fails.
    ''' </summary>
    Public Sub GlobalDatabaseUpdateFromWeb(ByVal GlobalId As Integer, ByRef ReportStr As String, ByVal OptionMask As Integer)
        Dim ErrorFlag As Boolean
        Dim Names() As String = Nothing
        Dim Types() As String = Nothing
        Dim Rows As New List(Of String())
        Dim Rs As dao.Recordset
        Try
            Dim Text As String = GetUrlContentsText(GLOBAL_TSV_URL, ErrorFlag, 8, 100, "", "")
            If Not ErrorFlag Then
                For Each Line As String In Text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim Cells() As String = Line.Split(CChar(vbTab))
                    Select Case Cells(0)
                        Case "#FIELDS#" : Names = Cells
                        Case "#TYPES#" : Types = Cells
                        Case "#ROW#" : Rows.Add(Cells)
                    End Select
                Next
            End If
            Dim IdCol As Integer = If(Names Is Nothing, -1, Array.IndexOf(Names, GLOBAL_GLOBAL_ID))
            If GlobalId > 0 AndAlso IdCol > 0 Then Rows.RemoveAll(Function(Cells) ValInt32(Cells(IdCol)) <> GlobalId)

            If ErrorFlag OrElse Types Is Nothing OrElse IdCol <= 0 Then
                ReportStr = "Global Database not updated" & vbCrLf & vbCrLf & If(ErrorFlag, Text, "No global table in " & GLOBAL_TSV_URL)
            ElseIf GlobalId > 0 AndAlso Rows.Count = 0 Then
                ReportStr = "Global ID " & GlobalId & " not found on the web"
            Else
                If GlobalId > 0 Then
                    SqlExecute(RotationDatabase, "DELETE FROM GlobalTable WHERE GlobalId = " & GlobalId, 0)
                Else
                    TableClearContents(RotationDatabase, TABLE_GLOBAL)
                End If
                Rs = RecordsetOpenTable(RotationDatabase, TABLE_GLOBAL, ErrorFlag, 0)
                If ErrorFlag Then Exit Sub
                For Each Cells As String() In Rows
                    Rs.AddNew()
                    ' Empty values are left Null, as TableImport leaves them.
                    For I As Integer = 1 To Math.Min(Names.Length, Cells.Length) - 1
                        If Cells(I).Length = 0 Then Continue For
                        Select Case Types(I)
                            Case "LOGICAL" : RsUpdate_Boolean(Rs, Names(I), Cells(I).ToUpper = "TRUE")
                            Case "SHORT", "LONG" : RsUpdate_Int32(Rs, Names(I), ValInt32(Cells(I)))
                            Case "DATETIME" : RsUpdate_Date(Rs, Names(I), Date.Parse(Cells(I), Globalization.CultureInfo.InvariantCulture), 0)
                            Case Else : RsUpdate_Text(Rs, Names(I), Cells(I).Replace("#ESCAPE_CRLF#", vbCrLf).Replace("#ESCAPE_LF#", vbLf).Replace("#ESCAPE_TAB#", vbTab))
                        End Select
                    Next I
                    Rs.Update()
                Next
                RecordsetClose(Rs)

                If GlobalId <= 0 Then
                    ' MiscTable keeps one row; see MeUpdateThisDatabaseTlm.
                    Rs = RecordsetOpenTable(RotationDatabase, TABLE_MISC, ErrorFlag, 0)
                    If ErrorFlag Then Exit Sub
                    If Rs.RecordCount > 0 Then
                        Rs.MoveFirst()
                        Rs.Edit()
                    Else
                        Rs.AddNew()
                    End If
                    RsUpdate_Date(Rs, MISC_GLOBAL_TLM, Now, 0)
                    Rs.Update()
                    RecordsetClose(Rs)
                End If
                ReportStr = "Global Database updated from the web" & vbCrLf & vbCrLf & PluralX.Plural(Rows.Count, "dancer", 513) & "downloaded"
            End If
            If (OptionMask And 1) = 0 Then MyMsgBox2NoReturn(ReportStr, MsgBoxStyle.OkOnly, "Global Database", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
