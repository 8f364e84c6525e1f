' Moves one DAO table to and from a delimited text file, either comma- or tab-separated, with a
' fixed line layout. TableExportWrapper settles the file name and asks the user for a path, then
' calls TableExport. TableExport writes tag-prefixed header lines for the time, program, table
' name, field names and field types, then one #ROW# line per record. TableImport reads such a file
' line by line and switches on the first token of each line. It collects the table, names and
' types, then adds or edits records, prompting when a primary key already exists. Both directions
' share the escape tokens below, so delimiters and line breaks inside values survive the round
' trip and each record stays on one line.
Namespace sqrot
Module DatabaseExportImport

    ''' <summary>
    ''' Each output line begins with one of these tags as its first delimited token. TableImport
    ''' switches on that token, ignores the time and program lines, and rejects any other tag.
    ''' </summary>
    Private Const ROWID_DATETIME As String = "#DATETIME#"
    Private Const ROWID_PROGRAM As String = "#PROGRAM#"
    Private Const ROWID_TABLE As String = "#TABLE#"
    Private Const ROWID_FIELDS As String = "#FIELDS#"
    Private Const ROWID_TYPES As String = "#TYPES#"
    Private Const ROWID_ROW As String = "#ROW#"

    ''' <summary>
    ''' Escape pairs: on export each raw sequence is replaced by its token, and on import the token
    ''' is turned back. Only the delimiter of the chosen format is escaped, so a comma inside a TSV
    ''' value is written as is.
    ''' </summary>
    Private Const CRLF As String = vbCrLf
    Private Const CRLF_REPLACEMENT As String = "#ESCAPE_CRLF#"
    Private Const LF As String = vbLf
    Private Const LF_REPLACEMENT As String = "#ESCAPE_LF#"
    Private Const COMMA_DELIMITER As String = ","
    Private Const COMMA_REPLACEMENT As String = "#ESCAPE_COMMA#"
    Private Const TAB_DELIMITER As String = vbTab
    Private Const TAB_REPLACEMENT As String = "#ESCAPE_TAB#"

    ''' <summary>
    ''' TableImport infers the format from the .csv or .tsv extension rather than from a stored
    ''' value, so the file extension and the delimiter used must agree.
    ''' </summary>
    Public Enum TableExportTypeEnum
        CSV = 1
        TSV = 2
    End Enum

    ''' <summary>
    ''' Settles a file name, lets the user confirm the output path and then runs TableExport.
    ''' OutputPathname is ByRef, so the caller sees the final path. SuccessFlag is cleared first and
    ''' takes TableExport's result, so a refused path or an exception leaves it False.
    ''' </summary>
    Public Sub TableExportWrapper(ByRef dbs As DAO.Database, ByVal TableName As String, ByVal ExportType As TableExportTypeEnum, ByRef OutputPathname As String, ByVal SelectedIdsOnlyFlag As Boolean, ByRef SelectedIdArray() As Int32, ByVal NSelectedIdArray As Int32, ByRef SuccessFlag As Boolean)

        Dim Errs As Boolean
        Dim FileExt As String
        Dim FileDescription As String
        Dim PathOkFlag As Boolean
        Dim Filter As String
        Dim OutputFileContents As String

        Try
            SuccessFlag = False

            ' Any ExportType other than CSV is treated as TSV here, whereas TableExport rejects
            ' unknown values.
            Select Case ExportType
                Case TableExportTypeEnum.CSV
                    FileExt = ".csv"
                    FileDescription = "CSV"
                    Filter = "Comma-separated values files (*.csv)|*.csv"
                Case Else
                    FileExt = ".tsv"
                    FileDescription = "TSV"
                    Filter = "Tab-separated values files (*.tsv)|*.tsv"
            End Select

            ' An empty path defaults to the table name, so table Orders with CSV gives Orders.csv.
            ' Otherwise the file's extension is compared with the upper-cased FileExt, so data.CSV
            ' is kept while out.txt becomes out.txt.csv.
            If OutputPathname.Length <= 0 Then
                OutputPathname = TableName & FileExt
            ElseIf FileRoutX.GetFileExtension(OutputPathname, True) <> FileExt.ToUpper Then
                OutputPathname = OutputPathname & FileExt
            End If

            ' PathOkFlag gates the export; when it is False nothing is written and SuccessFlag
            ' stays False.
            Call GetPathX.GetOutputPathname(FileDescription & " File", OutputPathname, Filter, 1, PathOkFlag, 0)
            If PathOkFlag Then
                Call TableExport(dbs, TableName, ExportType, OutputPathname, SelectedIdsOnlyFlag, SelectedIdArray, NSelectedIdArray, SuccessFlag)
                If SuccessFlag Then
                    ' The written file is read back, and the creation notice is shown only when
                    ' that read reports no error; SuccessFlag already reflects the write.
                    OutputFileContents = FileRoutX.FileContentsReadString(OutputPathname, Errs)
                    If Not Errs Then
                        Call OutputFileCreatedX.OutputFileCreated(FileDescription & " File", "Export file created", OutputPathname, 0)
                    End If
                End If
            End If

        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the whole file in a StringBuilder and writes it in one call at the end, so nothing
    ''' reaches disk if a step before the write fails. When SelectedIdsOnlyFlag is set, rows are
    ''' limited to records whose primary key value is found in SelectedIdArray. SuccessFlag starts
    ''' False and is set only from the write result; the bad-type and open-failure branches jump to
    ''' ExitProc and leave it False.
    ''' </summary>
    Public Sub TableExport(ByRef dbs As DAO.Database, ByVal TableName As String, ByVal ExportType As TableExportTypeEnum, ByVal OutputPathname As String, ByVal SelectedIdsOnlyFlag As Boolean, ByRef SelectedIdArray() As Int32, ByVal NSelectedIdArray As Int32, ByRef SuccessFlag As Boolean)

        Dim ErrFlag2 As Boolean
        Dim I As Int32
        Dim InputFlag As Boolean
        Dim SBuf As New System.Text.StringBuilder

        SuccessFlag = False

        Dim clsRefresh As New clsRefresh

        NetMisc.DoEvents()

        Dim Delimiter As String
        Dim StructFieldData() As DatabaseRout4X.StructFieldData
        Dim ErrFlag As Boolean
        Dim PrimaryFieldName As String
        Dim FoundIdFlag As Boolean
        Dim DelimiterReplacement As String
        Dim RS As DAO.Recordset
        Dim FieldCreateDescription As String
        Dim TypeDescription() As String

        Try

            ' Picks the delimiter and the token that stands for it inside values; TableImport
            ' rebuilds the same pairing from the file extension.
            Select Case ExportType
                Case TableExportTypeEnum.CSV
                    Delimiter = COMMA_DELIMITER
                    DelimiterReplacement = COMMA_REPLACEMENT
                Case TableExportTypeEnum.TSV
                    Delimiter = TAB_DELIMITER
                    DelimiterReplacement = TAB_REPLACEMENT
                Case Else
                    MsgBox("Bad ExportType = " & ExportType)
                    GoTo ExitProc
            End Select

            ' The key field name is needed only when filtering by selected ids, so the lookup is
            ' skipped otherwise.
            PrimaryFieldName = String.Empty
            If SelectedIdsOnlyFlag Then
                PrimaryFieldName = DatabaseRout2X.TablePrimaryFieldGetName(dbs, TableName, 1)
            End If

            ' The datetime and program values have the delimiter escaped, so each of these header
            ' lines splits into exactly two tokens on import.
            SBuf.AppendLine(ROWID_DATETIME & Delimiter & Format(Now, "yyyy-MM-dd HH:mm:ss").Replace(Delimiter, DelimiterReplacement))
            SBuf.AppendLine(ROWID_PROGRAM & Delimiter & Misc.ProgramVersion(48).Replace(Delimiter, DelimiterReplacement))
            SBuf.AppendLine(ROWID_TABLE & Delimiter & TableName)

            ReDim StructFieldData(0)
            ReDim TypeDescription(0)

            ' Fills StructFieldData with the table's fields and sets I, which the loops below use
            ' as the inclusive upper index, so fields run from 0 to I.
            FieldCreateDescription = DatabaseRout4X.TableDescribeWithArrays(clsRefresh, dbs, TableName, TypeDescription, I, StructFieldData, DatabaseRout4X.EnumDatabaseStyle.ACCESS, 0)

            ' Field names and type words are written in the same order as the row values below,
            ' which lets TableImport pair token N of every row with name N and type N.
            SBuf.Append(ROWID_FIELDS)
            For J As Int32 = 0 To I
                SBuf.Append(Delimiter)
                SBuf.Append(StructFieldData(J).FieldName)
            Next
            SBuf.AppendLine()

            SBuf.Append(ROWID_TYPES)
            For J As Int32 = 0 To I
                SBuf.Append(Delimiter)
                SBuf.Append(StructFieldData(J).FieldTypeProse)
            Next
            SBuf.AppendLine()

            ' If the table cannot be opened the export stops before writing, so no file is
            ' produced.
            RS = DatabaseRout2X.RecordsetOpenTable(dbs, TableName, InputFlag, 0)
            If InputFlag Then
                GoTo ExitProc
            End If

            ' FoundIdFlag stays True when no filtering is requested, so every record is written.
            ' ErrFlag is True only until the first MoveNext, so the unhandled-type warning can
            ' appear only while the first record of the recordset is current, not once per row.
            FoundIdFlag = True
            ErrFlag = True

            With RS
                ' An empty table still yields a file with all header lines and no #ROW# lines.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF

                        If SelectedIdsOnlyFlag Then
                            Dim I32 As Int32
                            ' The key is read as Int32, and the record is kept only when the
                            ' search returns a value above zero.
                            I32 = DatabaseRoutX.RsGet_Int32OrNegOne(RS, PrimaryFieldName)
                            FoundIdFlag = ArraySearchX.IndexOfValueInInt32Array(I32, SelectedIdArray, 1, NSelectedIdArray) > 0
                        End If

                        If FoundIdFlag Then

                            clsRefresh.TryDoEvents()

                            SBuf.Append(ROWID_ROW)

                            For I1 As Int32 = 0 To I
                                SBuf.Append(Delimiter)
                                Select Case StructFieldData(I1).FieldType
                                    ' Text is escaped in a fixed order: the delimiter first, then
                                    ' CRLF before LF, because replacing LF first would split each
                                    ' CRLF pair and leave a stray CR. In CSV, the value a,b
                                    ' followed by a line break and c becomes
                                    ' a#ESCAPE_COMMA#b#ESCAPE_CRLF#c.
                                    Case dao.DataTypeEnum.dbText, dao.DataTypeEnum.dbMemo : SBuf.Append(DatabaseRoutX.RsGet_TextOrEmpty(RS, StructFieldData(I1).FieldName).Replace(Delimiter, DelimiterReplacement).Replace(CRLF, CRLF_REPLACEMENT).Replace(LF, LF_REPLACEMENT))
                                    Case dao.DataTypeEnum.dbInteger, dao.DataTypeEnum.dbLong : SBuf.Append(DatabaseRoutX.RsGet_Int32OrNegOne(RS, StructFieldData(I1).FieldName).ToString)
                                    ' Floating values use the current culture's ToString, which
                                    ' may contain the delimiter. For example, 1.5 printed as 1,5
                                    ' in a comma-decimal culture becomes 1#ESCAPE_COMMA#5 in a CSV
                                    ' file, and TableImport restores the comma before parsing.
                                    Case dao.DataTypeEnum.dbSingle, dao.DataTypeEnum.dbDouble : SBuf.Append(DatabaseRoutX.RsGet_DoubleOrNegOne(RS, StructFieldData(I1).FieldName).ToString.Replace(Delimiter, DelimiterReplacement))
                                    Case dao.DataTypeEnum.dbBoolean : SBuf.Append(T_OR_FX.BooleanToStrTrueOrFalse(DatabaseRoutX.RsGet_BooleanOrFalse(RS, StructFieldData(I1).FieldName)))
                                    ' Dates use a fixed year-month-day 24-hour layout, which
                                    ' TableImport parses back with Convert.ToDateTime.
                                    Case dao.DataTypeEnum.dbDate : SBuf.Append(Format(DatabaseRoutX.RsGet_Date(RS, StructFieldData(I1).FieldName), "yyyy-MM-dd HH:mm:ss").Replace(Delimiter, DelimiterReplacement))
                                    Case Else
                                        If ErrFlag Then
                                            Call MsgBox(TableName & "." & StructFieldData(I1).FieldName & vbCrLf & vbCrLf & "Unhandled FieldType = " & StructFieldData(I1).FieldType.ToString & vbCrLf & vbCrLf & "via TableExport", vbExclamation, "TableExport")
                                        End If
                                End Select
                            Next I1

                            SBuf.AppendLine()

                        End If
                        ' MoveNext runs for every record, selected or not, so the filter only
                        ' controls what is appended.
                        .MoveNext()
                        ErrFlag = False
                    Loop
                End If
            End With

            ' The recordset is closed before the write, and the file is produced only on this
            ' normal path.
            Call DatabaseRout2X.RecordsetClose(RS)
            Call FileRoutX.FileContentsWriteString(OutputPathname, SBuf.ToString, ErrFlag2)

            SuccessFlag = Not ErrFlag2

        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try

ExitProc:
        ' Reached after normal completion, after a caught exception and after a GoTo abort.
        clsRefresh = Nothing

    End Sub

    Public Sub TableImport(ByRef dbs As DAO.Database, ByVal InputPathname As String, ByRef SuccessFlag As Boolean)

        Dim OpenErrFlag As Boolean

        SuccessFlag = False

        Dim clsRefresh As New clsRefresh

        NetMisc.DoEvents()

        Dim InputFlag As Boolean
        Dim RS As DAO.Recordset = Nothing
        InputFlag = False

        Dim B1 As Boolean
        Dim BoolValue As Boolean
        Dim FoundNAdded As Int32
        Dim FoundNReplaced As Int32
        Dim FoundNSkipped As Int32
        Dim Delimiter As String
        Dim FileInput() As String
        Dim FileIOType As TableExportTypeEnum
        Dim FieldNameArray() As String
        Dim TypeDescriptionArray() As String
        Dim Extension As String
        Dim TempFlag As Boolean
        Dim FoundTableNameFlag As Boolean
        Dim FoundIdFlag As Boolean
        Dim NFieldName As Int32
        Dim NBufFound As Int32
        Dim NFieldType As Int32
        Dim PrimaryFieldIdx As Int32
        Dim TermString As String
        Dim OverwriteDuplicatesAskFlag As Boolean
        Dim DelimiterReplacement As String
        Dim SkipDuplicateAskFlag As Boolean
        Dim SkipFlag As Boolean
        Dim TableName As String
        Dim RowType As String

        Try
            OverwriteDuplicatesAskFlag = False
            SkipDuplicateAskFlag = False

            FoundNAdded = 0
            FoundNReplaced = 0
            FoundNSkipped = 0

            ' The extension, compared in upper case with its dot, alone decides the delimiter; any
            ' other extension aborts before the file is opened.
            Extension = FileRoutX.GetFileExtension(InputPathname, True)
            Select Case Extension
                Case ".CSV"
                    FileIOType = TableExportTypeEnum.CSV
                    TermString = "CSV"
                Case ".TSV"
                    FileIOType = TableExportTypeEnum.TSV
                    TermString = "TSV"
                Case Else
                    Call MsgBox("Unexpected file extension: " & Extension)
                    GoTo ExitProc
            End Select

            Select Case FileIOType
                Case TableExportTypeEnum.CSV
                    Delimiter = COMMA_DELIMITER
                    DelimiterReplacement = COMMA_REPLACEMENT

                Case TableExportTypeEnum.TSV
                    Delimiter = TAB_DELIMITER
                    DelimiterReplacement = TAB_REPLACEMENT

                Case Else
                    GoTo ExitProc
            End Select

            ' PrimaryFieldIdx of -1 means there is no key column; only a TYPES token of
            ' AUTOINCREMENT PRIMARY KEY changes it. Slot 0 of the name and type arrays is never
            ' filled, because token 0 of each line is the row tag.
            FoundIdFlag = False
            FoundTableNameFlag = False
            NFieldName = 0
            NFieldType = 0
            PrimaryFieldIdx = -1

            TableName = ""
            ReDim FieldNameArray(0)
            ReDim TypeDescriptionArray(0)

            ' Using disposes the reader on every exit from the block, including the GoTo ExitProc
            ' jumps.
            Using iFile As New System.IO.StreamReader(InputPathname)

                Do While Not iFile.EndOfStream

                    clsRefresh.TryDoEvents()

                    Dim InputChar As String = iFile.ReadLine
                    ' Escaped line breaks let each record be read with a single ReadLine. Empty
                    ' lines are skipped, and a line without a delimiter splits into one token and
                    ' is ignored as well.
                    If InputChar.Length > 0 Then

                        FileInput = Split(InputChar, Delimiter)

                        If FileInput.Length > 1 Then

                            RowType = FileInput(0)

                            Select Case RowType

                                ' Time and program lines carry nothing the import needs, so they
                                ' are accepted and passed over.
                                Case ROWID_DATETIME, ROWID_PROGRAM

                                ' Opening the recordset here sets InputFlag, so that ExitProc
                                ' closes it on every later exit, including aborts and caught
                                ' exceptions.
                                Case ROWID_TABLE
                                    FoundTableNameFlag = True
                                    TableName = FileInput(1)
                                    RS = DatabaseRout2X.RecordsetOpenTable(dbs, TableName, OpenErrFlag, 2)
                                    If OpenErrFlag Then GoTo ExitProc
                                    InputFlag = True

                                ' Example: #FIELDS#,ID,Name,Qty gives NFieldName 3, with the names
                                ' in slots 1 to 3. An empty name aborts the import, while a name
                                ' containing a space only produces a warning and is still used.
                                Case ROWID_FIELDS
                                    NFieldName = FileInput.Length - 1
                                    ReDim FieldNameArray(NFieldName)
                                    For I As Int32 = 1 To NFieldName
                                        FieldNameArray(I) = FileInput(I).Trim
                                        If FieldNameArray(I).Length <= 0 Then
                                            Call MsgBox("Field Name # " & I & " is empty")
                                            GoTo ExitProc
                                        End If
                                        If FieldNameArray(I).Contains(" ") Then
                                            Call MsgBox("Field name # " & I & " contains a space: " & FieldNameArray(I))
                                        End If
                                    Next

                                ' Each type word is checked here, so an unknown type aborts before
                                ' any row is written. If several columns are marked AUTOINCREMENT
                                ' PRIMARY KEY, the last one becomes the key used for duplicate
                                ' detection.
                                Case ROWID_TYPES
                                    NFieldType = FileInput.Length - 1
                                    ReDim TypeDescriptionArray(NFieldType)
                                    For I As Int32 = 1 To NFieldType
                                        TypeDescriptionArray(I) = FileInput(I).Trim
                                        Select Case TypeDescriptionArray(I)

                                            Case "AUTOINCREMENT PRIMARY KEY"
                                                PrimaryFieldIdx = I

                                            Case "LOGICAL"
                                                'dao.DataTypeEnum.dbBoolean
                                            Case "SHORT"
                                                'dao.DataTypeEnum.dbInteger
                                            Case "LONG"
                                                'dao.DataTypeEnum.dbLong
                                            Case "VARCHAR"
                                                'dao.DataTypeEnum.dbText
                                            Case "VARCHAR NOT NULL"
                                                'dao.DataTypeEnum.dbText
                                            Case "SINGLE"
                                                'dao.DataTypeEnum.dbSingle
                                            Case "DOUBLE"
                                                'dao.DataTypeEnum.dbDouble
                                            Case "DATETIME"
                                                'dao.DataTypeEnum.dbDate
                                            Case "LONGTEXT"
                                            Case "LONGBINARY"
                                            Case Else
                                                Call MsgBox("Unknown Field Type # " & I & ": " & TypeDescriptionArray(I))
                                                GoTo ExitProc
                                        End Select

                                    Next

                                ' FoundIdFlag is not set anywhere else in this routine, so these
                                ' header checks run before every row. The table, names and types
                                ' must all have appeared, and the name and type counts must match.
                                Case ROWID_ROW

                                    If Not FoundIdFlag Then

                                        If Not FoundTableNameFlag Then
                                            Call MsgBox("Table name not found")
                                            GoTo ExitProc
                                        End If

                                        If NFieldName <= 0 Then
                                            Call MsgBox("Field names not found")
                                            GoTo ExitProc
                                        End If

                                        If NFieldType <= 0 Then
                                            Call MsgBox("Types not found")
                                            GoTo ExitProc
                                        End If

                                        If NFieldName <> NFieldType Then
                                            Call MsgBox("Mismatch NField and NType")
                                            GoTo ExitProc
                                        End If

                                    End If

                                    ' Each row must carry exactly one token per field name. With
                                    ' three names, for example, #ROW#,5,abc has two tokens and
                                    ' aborts the import; an unescaped delimiter inside a value
                                    ' adds a token and trips this check too.
                                    NBufFound = FileInput.Length - 1
                                    If NBufFound <> NFieldName Then
                                        Call MsgBox("Mismatch NField and NType")
                                        GoTo ExitProc
                                    End If

                                    ' B1 True means a new record is added; it becomes False only
                                    ' when the key is already present.
                                    B1 = True
                                    SkipFlag = False

                                    If PrimaryFieldIdx > 0 Then
                                        ' The key token is converted with ValInt32 and looked up.
                                        ' A match turns the row into an edit of that record,
                                        ' subject to the duplicate policy below.
                                        TempFlag = DatabaseRoutX.RecordsetLocateByFieldAndInt32(RS, FieldNameArray(PrimaryFieldIdx), NetMisc.ValInt32(FileInput(PrimaryFieldIdx)), 0)
                                        B1 = Not TempFlag
                                        If TempFlag Then
                                            ' After Replace ALL or Skip ALL is chosen, the
                                            ' matching flag answers every later duplicate without
                                            ' a prompt. Only one of the two flags can ever be set,
                                            ' because either choice stops further prompts.
                                            If OverwriteDuplicatesAskFlag Then
                                                SkipFlag = False
                                            ElseIf SkipDuplicateAskFlag Then
                                                SkipFlag = True
                                            Else
                                                Dim Ret As Int32 = -1
                                                Dim Msg As String
                                                Msg = "Primary Key " & NetMisc.ValInt32(FileInput(PrimaryFieldIdx)) & " already exists in database."
                                                Const DB_REPLACE_THIS As Int32 = 1
                                                Const DB_REPLACE_ALL As Int32 = 2
                                                Const DB_SKIP_THIS As Int32 = 3
                                                Const DB_SKIP_ALL As Int32 = 4
                                                Const DB_ABORT As Int32 = 5
                                                ' The five buttons map in order to the constants
                                                ' above. Abort, or any other return value, jumps to
                                                ' ExitProc and leaves earlier rows in place.
                                                Call ButtonBoxX.ButtonBox(Nothing, "Import from " & TermString, Msg, 5, New String() {Nothing, "Replace this record", "Replace ALL records", "Skip this record", "Skip ALL records", "Abort Import"}, Ret, MyMsgBox2X.MMB2.NONE, 582, 0)
                                                Select Case Ret
                                                    Case DB_REPLACE_THIS
                                                        SkipFlag = False
                                                    Case DB_REPLACE_ALL
                                                        SkipFlag = False
                                                        OverwriteDuplicatesAskFlag = True
                                                    Case DB_SKIP_THIS
                                                        SkipFlag = True
                                                    Case DB_SKIP_ALL
                                                        SkipFlag = True
                                                        SkipDuplicateAskFlag = True
                                                    Case Else
                                                        GoTo ExitProc
                                                End Select
                                            End If
                                        End If
                                    End If

                                    ' A skipped duplicate is only counted, and the recordset is
                                    ' not touched.
                                    If SkipFlag Then
                                        FoundNSkipped += 1
                                    Else

                                        ' Edit acts on the recordset's current record, so the
                                        ' replace path relies on the lookup above having left the
                                        ' matching record current.
                                        With RS
                                            If B1 Then
                                                .AddNew()
                                            Else
                                                .Edit()
                                            End If
                                            ' Columns are written according to their type word.
                                            ' For most types an empty token leaves the field
                                            ' alone, so an added record keeps its default and an
                                            ' edited one keeps its old value. VARCHAR and LONGTEXT
                                            ' are written even when empty.
                                            For I1 As Int32 = 1 To NFieldName

                                                Select Case TypeDescriptionArray(I1)
                                                    Case "AUTOINCREMENT PRIMARY KEY" 'dao.DataTypeEnum.dbLong

                                                        ' The key value is stored only for new records; an
                                                        ' edited record keeps its existing key, which the
                                                        ' lookup already matched to the file value.
                                                        If B1 Then
                                                            Call DatabaseRoutX.RsUpdate_Int32(RS, FieldNameArray(I1), NetMisc.ValInt32(FileInput(I1)))
                                                        End If
                                                    Case "LOGICAL" 'dao.DataTypeEnum.dbBoolean
                                                        If FileInput(I1).Length > 0 Then
                                                            ' Any non-empty text other than TRUE, in any letter
                                                            ' case, is stored as False.
                                                            BoolValue = FileInput(I1).ToUpper = "TRUE"
                                                            Call DatabaseRoutX.RsUpdate_Boolean(RS, FieldNameArray(I1), BoolValue)
                                                        End If
                                                    Case "SHORT" 'dao.DataTypeEnum.dbInteger
                                                        If FileInput(I1).Length > 0 Then
                                                            ' The SHORT value goes through ValInt16 and is then
                                                            ' stored with the Int32 writer.
                                                            Call DatabaseRoutX.RsUpdate_Int32(RS, FieldNameArray(I1), NetMisc.ValInt16(FileInput(I1)))
                                                        End If
                                                    Case "LONG" 'dao.DataTypeEnum.dbLong
                                                        If FileInput(I1).Length > 0 Then
                                                            Call DatabaseRoutX.RsUpdate_Int32(RS, FieldNameArray(I1), NetMisc.ValInt32(FileInput(I1)))
                                                        End If
                                                    Case "VARCHAR" 'dao.DataTypeEnum.dbText
                                                        ' Turns the escape tokens written by TableExport
                                                        ' back into CRLF, LF and the delimiter.
                                                        Call DatabaseRoutX.RsUpdate_Text(RS, FieldNameArray(I1), FileInput(I1).Replace(CRLF_REPLACEMENT, CRLF).Replace(LF_REPLACEMENT, LF).Replace(DelimiterReplacement, Delimiter))
                                                    Case "VARCHAR NOT NULL" 'dao.DataTypeEnum.dbText
                                                        If FileInput(I1).Length > 0 Then
                                                            Call DatabaseRoutX.RsUpdate_Text(RS, FieldNameArray(I1), FileInput(I1).Replace(CRLF_REPLACEMENT, CRLF).Replace(LF_REPLACEMENT, LF).Replace(DelimiterReplacement, Delimiter))
                                                        End If
                                                    Case "SINGLE" 'dao.DataTypeEnum.dbSingle
                                                        If FileInput(I1).Length > 0 Then
                                                            ' The delimiter token is restored before parsing,
                                                            ' because a culture decimal separator equal to the
                                                            ' delimiter was escaped on export.
                                                            Call DatabaseRoutX.RsUpdate_Single(RS, FieldNameArray(I1), NetMisc.ValSingle(FileInput(I1).Replace(DelimiterReplacement, Delimiter)))
                                                        End If
                                                    Case "DOUBLE" 'dao.DataTypeEnum.dbDouble
                                                        If FileInput(I1).Length > 0 Then
                                                            Call DatabaseRoutX.RsUpdate_Double(RS, FieldNameArray(I1), NetMisc.ValDouble(FileInput(I1).Replace(DelimiterReplacement, Delimiter)))
                                                        End If
                                                    Case "DATETIME" 'dao.DataTypeEnum.dbDate
                                                        If FileInput(I1).Length > 0 Then
                                                            ' Convert.ToDateTime parses with the current
                                                            ' culture. A malformed value throws, the Catch below
                                                            ' reports it, and the import ends with SuccessFlag
                                                            ' False.
                                                            Call DatabaseRoutX.RsUpdate_Date(RS, FieldNameArray(I1), Convert.ToDateTime(FileInput(I1)), 0)
                                                        End If
                                                    Case "LONGTEXT"
                                                        Call DatabaseRoutX.RsUpdate_Text(RS, FieldNameArray(I1), FileInput(I1).Replace(CRLF_REPLACEMENT, CRLF).Replace(LF_REPLACEMENT, LF).Replace(DelimiterReplacement, Delimiter))
                                                    Case "LONGBINARY"
                                                        Call MsgBox("TableImport -LONGBINARY not yet implemented")
                                                End Select
                                            Next I1

                                            ' Update commits the add or edit, and the added or
                                            ' replaced counter changes only after it succeeds.
                                            .Update()

                                            If B1 Then
                                                FoundNAdded += 1
                                            Else
                                                FoundNReplaced += 1
                                            End If

                                        End With

                                    End If

                                ' A tag not handled above stops the import at that line, and rows
                                ' already updated stay in the table.
                                Case Else
                                    Call MsgBox("Unexpected row" & vbCrLf & vbCrLf & InputChar)
                                    GoTo ExitProc
                            End Select
                        End If
                    End If

                Loop

                iFile.Close()

            End Using

            ' Reached only after the whole file has been read; the summary then reports the added,
            ' replaced and skipped counts.
            SuccessFlag = True

            Call MsgBox("Table = " & TableName & vbCrLf & "Input File = " & InputPathname & vbCrLf & vbCrLf & _
                        PluralX.Plural(FoundNAdded, "row", 513) & "added" & vbCrLf & _
                        PluralX.Plural(FoundNReplaced, "row", 513) & "replaced" & vbCrLf & _
                        PluralX.Plural(FoundNSkipped, "row", 513) & "skipped", , "Success - Import from " & TermString)

        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try

ExitProc:
        ' The recordset is closed only if the TABLE line opened it. This block runs after normal
        ' completion, after a GoTo abort and after a caught exception.
        If InputFlag Then
            Call DatabaseRout2X.RecordsetClose(RS)
        End If
        clsRefresh = Nothing

    End Sub

End Module
End Namespace
