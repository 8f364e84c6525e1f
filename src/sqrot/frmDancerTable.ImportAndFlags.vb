' Adds dancers to the database from user-chosen files and edits the flag lists of the dancers
' selected in the grid. The plain-text import first reads every line into a buffer of ImportRecord
' values. Only when no line produced an issue does it write rows to MainRecordSet, link each
' couple through PartnerDancerId and CoupleName, and reload the grid. The CSV/TSV import hands the
' chosen file to TableImport. Four menu handlers share MeSetOrClearFlags, which parses each
' selected dancer's comma-delimited flag ids, adds or removes the chosen ids, and writes the
' string back one dancer at a time.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Text

Namespace sqrot
Partial Friend Class frmDancerTable
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports dancers from a semicolon-delimited text file in two passes. The first pass parses
    ''' and validates every line into Record. The second adds rows only if the first found no
    ''' issues, so a file with any bad line adds nothing. The user can stop at the confirmation box
    ''' or the file dialog.
    ''' </summary>
    Private Sub MeImportText()
        Dim DancerWord As String

        Dim Msg As String
        Dim Result As MsgBoxResult
        Dim Title As String

        '***************************
        '*initialize
        '***************************
        Msg = String.Empty      'assume we will need a long message

        Try
            '***************************
            '*create dancer word
            '***************************
            DancerWord = "Text"

            '***************************
            '*get confirmation from user
            '***************************
            Title = "Import from " & DancerWord & " File"
            ' The prompt doubles as the format help for the user, so a change to the parsing rules
            ' below should be reflected in this text.
            Msg = "Input lines can be in one of two formats:" _
                        & vbCrLf & vbCrLf _
                        & "    1) SingleName; InfoStr" & vbCrLf _
                        & "         or" & vbCrLf _
                        & "    2) CouplesNames; InfoStrOne,InfoStrTwo" & vbCrLf _
                        & vbCrLf _
                        & "where" & vbCrLf _
                        & vbCrLf _
                        & "    SingleName is the first and last name of a single dancer" & vbCrLf _
                        & vbCrLf _
                        & "    CoupleNames is either:" & vbCrLf _
                        & "        a) FirstNameOne & FirstNameTwo LastName" & vbCrLf _
                        & "             or" & vbCrLf _
                        & "        b) FirstNameOne LastNameOne, FirstNameTwo LastNameTwo" & vbCrLf _
                        & vbCrLf _
                        & "    InfoStr is a 4-character string:" & vbCrLf _
                        & "        1st char: Role            (B=Boy,G=Girl,A=any)" & vbCrLf _
                        & "        2nd char: Okay w/Single   (Y=Yes,N=No)" & vbCrLf _
                        & "        3rd char: Preferred Role  (B=Boy,G=Girl,A=any)" & vbCrLf _
                        & "        4th char: Vaccinated      (Y=Yes,N=No)" & vbCrLf _
                        & vbCrLf _
                        & "InfoStr (and preceding semicolon) is optional." & vbCrLf _
                        & "if InfoStr is not specified for a couple, the first name is the Boy's Name" & vbCrLf _
                        & vbCrLf _
                        & "Import from " & DancerWord & " file?"
            Result = MyMsgBox2(Msg, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Title, MMB2.NONE, 8328, 0, 0, "", "", "")
            ' Anything but OK ends the import before a file is chosen.
            If Result <> MsgBoxResult.Ok Then Exit Sub

            '***************************
            '*get input file
            '***************************
            Dim InputPathname As String = String.Empty
            Dim DidSelectFlag As Boolean
            Dim ReadonlyFlag As Boolean
            GetInputPathname("Input " & DancerWord & " File", InputPathname, "", -1, DidSelectFlag, ReadonlyFlag, 0)
            ' DidSelectFlag reports whether the user picked a file; InputPathname is only used
            ' when it is true.
            If DidSelectFlag = False Then Exit Sub

            '***************************
            '*structure used to save input
            '***************************
            Dim RecordCount As Integer = 0
            Dim NRecord As Integer = 20
            ' Record is used from index 1: slot 0 is never filled, RecordCount is the last used
            ' slot and NRecord is the highest index allocated.
            Dim Record() As ImportRecord = New ImportRecord(NRecord) {}
            Dim Name As String = String.Empty
            Dim InfoStr As String = String.Empty
            Dim FirstName1 As String = String.Empty
            Dim FirstName2 As String = String.Empty
            Dim LastName1 As String = String.Empty
            Dim LastName2 As String = String.Empty
            Dim VariableRoleInfoStr As String = String.Empty
            Dim VariableRoleInfoStrCouplePart2 As String = String.Empty
            Dim iLine As Integer = 0
            ' Issues gathers one text line per problem across the whole file. Its length decides
            ' both whether later records are kept and whether anything is written at all.
            Dim Issues As New System.Text.StringBuilder
            Using SR As StreamReader = New StreamReader(InputPathname, Encoding.Default)
                While Not SR.EndOfStream()
                    Dim Line As String
                    Dim Parts() As String

                    ' iLine counts every physical line, blank ones included, so the numbers in
                    ' issue messages match the line numbers seen in an editor.
                    iLine += 1
                    Line = SR.ReadLine().Trim()
                    ' Lines that are empty after trimming are skipped without an issue.
                    If Line.Length <= 0 Then Continue While

                    ' Only the text before the first semicolon is the name, and only the piece
                    ' after it is the InfoStr; any further semicolon-separated pieces are ignored.
                    Parts = Split(Line, ";")
                    Name = Parts(0).Trim()
                    If Parts.Length <= 1 Then
                        InfoStr = String.Empty
                    Else
                        InfoStr = Parts(1).Trim()
                        ' The comma in InfoStr separates the two dancers of a couple, e.g.
                        ' "BYGY,GYBN" gives "BYGY" to the first dancer and "GYBN" to the second. A
                        ' third piece is ignored.
                        Parts = Split(InfoStr, ",")
                        ' VariableRoleInfoStr and its second-part partner are set only on lines
                        ' with a semicolon. They are read only when InfoStr is non-empty, which
                        ' means they were set from the same line.
                        VariableRoleInfoStr = Parts(0).Trim()
                        If Parts.Length <= 1 Then
                            VariableRoleInfoStrCouplePart2 = String.Empty
                        Else
                            VariableRoleInfoStrCouplePart2 = Parts(1).Trim()
                        End If
                    End If
                    ' GotCoupleFlag picks the defaults below and decides whether a second dancer
                    ' row is written.
                    Dim GotCoupleFlag As Boolean = False

                    If Name.Length <= 0 Then
                        ' A line such as "; BYGY" has no name; it is reported, and its InfoStr is
                        ' still checked so that those problems are listed too.
                        Issues.AppendLine("Line " & iLine & "  --  name not found")
                    Else
                        ' The ampersand is checked before the comma, so a name containing both is
                        ' parsed in the shared-last-name format.
                        Parts = Split(Name, "&")
                        If Parts.Length > 1 Then            '*first names and last name
                            GotCoupleFlag = True
                            ' Example: "Bob & Sue Smith" gives i=5, FirstName1 "Bob" and
                            ' FirstName2 "Sue Smith", which is split further below.
                            Dim i As Integer = InStr(Name, "&")
                            If i <= 0 Then
                                Issues.AppendLine("Line " & iLine & "  --  first dancer missing" & "  Input=" & Name)
                            ElseIf i >= Name.Length Then
                                Issues.AppendLine("Line " & iLine & "  --  last dancer missing" & "  Input=" & Name)
                            Else
                                FirstName1 = Mid(Name, 1, i - 1).Trim()
                                FirstName2 = Mid(Name, i + 1).Trim()
                                ' An ampersand at the very start of Name leaves FirstName1 empty
                                ' and is reported here.
                                If FirstName1.Length <= 0 Then
                                    Issues.AppendLine("Line " & iLine & "  --  first dancer is empty" & "  Input=" & Name)
                                ElseIf FirstName2.Length <= 0 Then
                                    Issues.AppendLine("Line " & iLine & "  --  last dancer is empty" & "  Input=" & Name)
                                Else
                                    LastName1 = ""
                                    LastName2 = ""
                                    ' The text after the ampersand is split at its first space, so
                                    ' "Sue Smith" becomes FirstName2 "Sue" and LastName2 "Smith".
                                    ' That last name is copied to LastName1 so both partners share
                                    ' it. With no space, both last names stay empty.
                                    i = InStr(FirstName2, " ")
                                    If i > 0 Then
                                        LastName2 = Mid(FirstName2, 1 + i).Trim()
                                        FirstName2 = Mid(FirstName2, 1, i - 1).Trim()
                                        LastName1 = LastName2
                                    End If
                                End If
                            End If
                        Else
                            Parts = Split(Name, ",")
                            If Parts.Length > 1 Then        '*first last names; first last names
                                GotCoupleFlag = True
                                ' Example: "Bob Smith, Sue Jones" gives i=10, so FirstName1 is
                                ' "Bob Smith" and FirstName2 is "Sue Jones"; each is split below
                                ' at its own first space.
                                Dim i As Integer = InStr(Name, ",")
                                If i <= 0 Then
                                    Issues.AppendLine("Line " & iLine & "  --  first dancer missing" & "  Input=" & Name)
                                ElseIf i >= Name.Length Then
                                    Issues.AppendLine("Line " & iLine & "  --  last dancer missing" & "  Input=" & Name)
                                Else
                                    FirstName1 = Mid(Name, 1, i - 1).Trim()
                                    FirstName2 = Mid(Name, i + 1).Trim()
                                    If FirstName1.Length <= 0 Then
                                        Issues.AppendLine("Line " & iLine & "  --  first dancer is empty" & "  Input=" & Name)
                                    ElseIf FirstName2.Length <= 0 Then
                                        Issues.AppendLine("Line " & iLine & "  --  last dancer is empty" & "  Input=" & Name)
                                    Else
                                        LastName1 = ""
                                        ' Only the first space counts, so "Mary Ann Lee" yields
                                        ' first name "Mary" and last name "Ann Lee".
                                        i = InStr(FirstName1, " ")
                                        If i > 0 Then
                                            LastName1 = Mid(FirstName1, 1 + i).Trim()
                                            FirstName1 = Mid(FirstName1, 1, i - 1).Trim()
                                        End If
                                        LastName2 = ""
                                        i = InStr(FirstName2, " ")
                                        If i > 0 Then
                                            LastName2 = Mid(FirstName2, 1 + i).Trim()
                                            FirstName2 = Mid(FirstName2, 1, i - 1).Trim()
                                        End If
                                    End If
                                End If
                            Else
                                ' A single dancer, e.g. "Pat Lee", gives i=4 and FirstName1 "Pat".
                                ' LastName1 starts at the space itself and is trimmed to "Lee".
                                ' With no space, the whole name becomes the first name and the
                                ' last name is empty.
                                Dim i As Integer = InStr(Name, " ")
                                If i <= 0 Then
                                    FirstName1 = Name
                                    LastName1 = String.Empty
                                Else
                                    FirstName1 = Mid(Name, 1, i - 1).Trim()
                                    LastName1 = Mid(Name, i).Trim()
                                End If
                            End If
                        End If
                    End If

                    '****************************************************************************************
                    '*check for errors in InfoStr (which contains role-flag and okay-with-single-flag)
                    '****************************************************************************************
                    Dim Role1 As Integer
                    Dim Role2 As Integer
                    Dim PrefRole1 As Integer
                    Dim PrefRole2 As Integer
                    Dim OkWithSingle1 As Boolean
                    Dim OkWithSingle2 As Boolean
                    Dim Vaccinated1 As Boolean
                    Dim Vaccinated2 As Boolean

                    '***************************
                    '*initialize
                    '***************************
                        ' These defaults apply when there is no InfoStr or it is shorter than
                        ' four characters. Couples start with roles 1 and 2 and singles with 3,
                        ' matching B, G and A in the codes below. OK w/Single starts true and
                        ' Vaccinated starts false.
                        If GotCoupleFlag = True Then
                            Role1 = 1
                            Role2 = 2
                            PrefRole1 = 1
                            PrefRole2 = 2
                        Else
                            Role1 = 3
                            Role2 = 3
                            PrefRole1 = 3
                            PrefRole2 = 3
                        End If
                        OkWithSingle1 = True
                        OkWithSingle2 = True
                        Vaccinated1 = False
                        Vaccinated2 = False

                    ' Only the first four characters of each part are read, case-insensitively. A
                    ' shorter part leaves the missing positions at their defaults, and an
                    ' unrecognized character keeps the default but adds an issue. Example: "gnay"
                    ' gives Role1=2, OkWithSingle1=False, PrefRole1=3 and Vaccinated1=True. A
                    ' semicolon with nothing after it leaves InfoStr empty, so this whole block is
                    ' skipped.
                    If InfoStr.Length > 0 Then
                        '*give bad role something wacky and one message about it
                        If VariableRoleInfoStr.Length >= 1 Then
                            Dim TempString As String
                            TempString = VariableRoleInfoStr.Substring(0, 1).ToUpper
                            If TempString = "B" Then
                                Role1 = 1
                            ElseIf TempString = "G" Then
                                Role1 = 2
                            ElseIf TempString = "A" Then
                                Role1 = 3
                            Else
                                Issues.AppendLine("Line " & iLine & "  --  Role (1st char) is not B, G or A" _
                                                                  & "  Input=" & VariableRoleInfoStr)
                            End If
                        End If
                        If VariableRoleInfoStr.Length >= 2 Then
                            Dim TempString As String
                            TempString = VariableRoleInfoStr.Substring(1, 1).ToUpper
                            If TempString = "Y" Then
                                OkWithSingle1 = True
                            ElseIf TempString = "N" Then
                                OkWithSingle1 = False
                            Else
                                Issues.AppendLine("Line " & iLine & "  --  OK w/Single (2rd char) is not Y or N" _
                                                                  & "  Input=" & VariableRoleInfoStr)
                            End If
                        End If
                        If VariableRoleInfoStr.Length >= 3 Then
                            Dim TempString As String
                            TempString = VariableRoleInfoStr.Substring(2, 1).ToUpper
                            If TempString = "B" Then
                                PrefRole1 = 1
                            ElseIf TempString = "G" Then
                                PrefRole1 = 2
                            ElseIf TempString = "A" Then
                                PrefRole1 = 3
                            Else
                                Issues.AppendLine("Line " & iLine & "  --  Preferred Role (3rd char) is not B, G or A" _
                                                                  & "  Input=" & VariableRoleInfoStr)
                            End If
                        End If
                        If VariableRoleInfoStr.Length >= 4 Then
                            Dim TempString As String
                            TempString = VariableRoleInfoStr.Substring(3, 1).ToUpper
                            If TempString = "Y" Then
                                Vaccinated1 = True
                            ElseIf TempString = "N" Then
                                Vaccinated1 = False
                            Else
                                Issues.AppendLine("Line " & iLine & "  --  Vaccinated (4th char) is not Y or N" _
                                                                  & "  Input=" & VariableRoleInfoStr)
                            End If
                        End If

                        ' The second part is parsed the same way even on a single-dancer line. Its
                        ' values go into the record, but they reach the database only for a
                        ' couple.
                        If VariableRoleInfoStrCouplePart2.Length >= 1 Then
                            Dim TempString As String
                            TempString = VariableRoleInfoStrCouplePart2.Substring(0, 1).ToUpper
                            If TempString = "B" Then
                                Role2 = 1
                            ElseIf TempString = "G" Then
                                Role2 = 2
                            ElseIf TempString = "A" Then
                                Role2 = 3
                            Else
                                Issues.AppendLine("Line " & iLine & "  --  Role (1st char) is not B, G or A" _
                                                                  & "  Input=" & VariableRoleInfoStrCouplePart2)
                            End If
                        End If
                        If VariableRoleInfoStrCouplePart2.Length >= 2 Then
                            Dim TempString As String
                            TempString = VariableRoleInfoStrCouplePart2.Substring(1, 1).ToUpper
                            If TempString = "Y" Then
                                OkWithSingle2 = True
                            ElseIf TempString = "N" Then
                                OkWithSingle2 = False
                            Else
                                Issues.AppendLine("Line " & iLine & "  --  OK w/Single (2rd char) is not Y or N" _
                                                                  & "  Input=" & VariableRoleInfoStrCouplePart2)
                            End If
                        End If
                        If VariableRoleInfoStrCouplePart2.Length >= 3 Then
                            Dim TempString As String
                            TempString = VariableRoleInfoStrCouplePart2.Substring(2, 1).ToUpper
                            If TempString = "B" Then
                                PrefRole2 = 1
                            ElseIf TempString = "G" Then
                                PrefRole2 = 2
                            ElseIf TempString = "A" Then
                                PrefRole2 = 3
                            Else
                                Issues.AppendLine("Line " & iLine & "  --  Preferred Role (3rd char) is not B, G or A" _
                                                                  & "  Input=" & VariableRoleInfoStrCouplePart2)
                            End If
                        End If
                        If VariableRoleInfoStrCouplePart2.Length >= 4 Then
                            Dim TempString As String
                            TempString = VariableRoleInfoStrCouplePart2.Substring(3, 1).ToUpper
                            If TempString = "Y" Then
                                Vaccinated2 = True
                            ElseIf TempString = "N" Then
                                Vaccinated2 = False
                            Else
                                Issues.AppendLine("Line " & iLine & "  --  Vaccinated (4th char) is not Y or N" _
                                                                  & "  Input=" & VariableRoleInfoStrCouplePart2)
                            End If
                        End If
                    End If

                    '******************************
                    '*save record in array
                    '******************************
                    If Issues.Length <= 0 Then
                        RecordCount += 1
                        ' The array grows by 50 slots whenever RecordCount passes the top index,
                        ' e.g. the 21st record raises NRecord from 20 to 70.
                        If RecordCount > NRecord Then
                            NRecord += 50
                            ReDim Preserve Record(NRecord)
                        End If
                        With Record(RecordCount)
                            .GotCoupleFlag = GotCoupleFlag
                            .FirstName1 = FirstName1
                            .LastName1 = LastName1
                            .Role1 = Role1
                            .OkWithSingle1 = OkWithSingle1
                            .PrefRole1 = PrefRole1
                            .Vaccinated1 = Vaccinated1
                            .FirstName2 = FirstName2
                            .LastName2 = LastName2
                            .Role2 = Role2
                            .OkWithSingle2 = OkWithSingle2
                            .PrefRole2 = PrefRole2
                            .Vaccinated2 = Vaccinated2
                        End With
                    End If
                End While
                SR.Close()
            End Using

            ' Any issue aborts the whole import here, before MainRecordSet is touched, and the
            ' message lists every problem found.
            If Issues.Length > 0 Then
                Msg = "Input file issues:" & vbCrLf _
                        & vbCrLf _
                        & Issues.ToString()
                MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Title, MMB2.NONE, 0, 0, 0, "", "", "")
                Exit Sub
            End If

            '******************************
            '*save new records
            '******************************
            HighlightBegin = -1
            HighlightEnd = -1
            ' NDanceName counts dancer rows, so each couple adds two.
            Dim NDanceName As Integer = 0
            For i As Integer = 1 To RecordCount
                With Record(i)
                    MainRecordSet.AddNew()
                    ' ImportPopulate fills the row just opened by AddNew; the same empty final
                    ' argument is passed for every imported dancer.
                    ImportPopulate(.FirstName1,
                                   .LastName1,
                                   .Role1,
                                   .PrefRole1,
                                   .OkWithSingle1,
                                   .Vaccinated1,
                                   "")
                    ' The new DancerId is read after AddNew but before Update, while the new row
                    ' is still the one being edited. The partner link below needs the ids of both
                    ' rows.
                    Dim NewlyAddedId1 As Integer = RsGet_Int32OrNegOne(MainRecordSet, "DancerId")
                    MainRecordSet.Update(dao.UpdateTypeEnum.dbUpdateRegular, False)
                    If HighlightBegin = -1 Then HighlightBegin = NewlyAddedId1
                    HighlightEnd = NewlyAddedId1
                    NDanceName += 1

                    ' A couple becomes two separate rows, and they are linked only after both
                    ' exist, because each row must name the other's DancerId.
                    If .GotCoupleFlag = True Then
                        MainRecordSet.AddNew()
                        ImportPopulate(.FirstName2,
                                       .LastName2,
                                       .Role2,
                                       .PrefRole2,
                                       .OkWithSingle2,
                                       .Vaccinated2,
                                       "")
                        Dim NewlyAddedId2 As Integer = RsGet_Int32OrNegOne(MainRecordSet, "DancerId")
                        MainRecordSet.Update(dao.UpdateTypeEnum.dbUpdateRegular, False)
                        If HighlightBegin = -1 Then HighlightBegin = NewlyAddedId2
                        HighlightEnd = NewlyAddedId2
                        NDanceName += 1

                        '*PartnerDancerId and CoupleName fields
                        Dim CoupleName As String = CoupleNameFromTwoNames(.FirstName1, .LastName1,
                                                                          .FirstName2, .LastName2)
                        ' Double quotes are doubled so the couple name can sit inside a
                        ' double-quoted SQL literal, e.g. Bob "B" Lee becomes Bob ""B"" Lee.
                        Dim SqlCoupleName As String = Replace(CoupleName, """", """""")
                        ' The partners point at each other: the first row gets the second's id,
                        ' the second row gets the first's, and both get the same CoupleName.
                        Dim SqlString As String = "UPDATE DancerTable SET PartnerDancerId = " & NewlyAddedId2 _
                                                    & ", CoupleName = """ & SqlCoupleName _
                                                    & """  WHERE DancerId = " & NewlyAddedId1
                        SqlExecute(RotationDatabase, SqlString, 0)
                        SqlString = "UPDATE DancerTable SET PartnerDancerId = " & NewlyAddedId1 _
                                                    & ", CoupleName = """ & SqlCoupleName _
                                                    & """  WHERE DancerId = " & NewlyAddedId2
                        SqlExecute(RotationDatabase, SqlString, 0)
                    End If
                End With
            Next

            '******************************
            '*refresh data, print message and return to calling sub
            '******************************
            LoadData(-2)
            Msg = Plural(NDanceName, "name", 513) & "added."
            Notification(Me, Title, Msg, 12, 10, 0)
            Exit Sub
        Catch Ex As Exception
            ' Any exception, from reading the file or from writing rows, is reported through
            ' ExceptionMessage and ends the import.
            ExceptionMessage(Ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Holds one parsed input line between the validation pass and the database pass. Fields ending
    ''' in 1 describe the single dancer or the first partner. Fields ending in 2 describe the second
    ''' partner and are written only when GotCoupleFlag is true.
    ''' </summary>
    Private Structure ImportRecord
        Public GotCoupleFlag As Boolean
        Public FirstName1 As String
        Public LastName1 As String
        Public Role1 As Integer
        Public OkWithSingle1 As Boolean
        Public PrefRole1 As Integer
        Public Vaccinated1 As Boolean
        Public FirstName2 As String
        Public LastName2 As String
        Public Role2 As Integer
        Public OkWithSingle2 As Boolean
        Public PrefRole2 As Integer
        Public Vaccinated2 As Boolean
    End Structure
    ''' <summary>
    ''' Lets the user pick a .csv or .tsv file and passes it to TableImport. UserImportedFlag
    ''' decides whether the grid is reloaded, so a cancelled or empty import leaves the view as it
    ''' was.
    ''' </summary>
    Private Sub mnuImportFromCsvOrTsv_Click(sender As Object, e As EventArgs) Handles mnuImportFromCsvOrTsv.Click
        Dim ReadonlyFlag As Boolean
        Try
            '******************************
            'find out which file the user wants to read
            '******************************
            Dim InputPathname As String = ""
            Dim FilenameSelection As String = "CSV and TSV Files (*.csv;*.tsv)|*.csv;*.tsv"
            Dim DidSelectFlag As Boolean
            GetInputPathname("CSV or TSV File", InputPathname, FilenameSelection, 1, DidSelectFlag, ReadonlyFlag, 0)
            If DidSelectFlag = False Then Exit Sub

            '******************************
            'import table from CSV or TSV file
            '******************************
            Dim UserImportedFlag As Boolean
            TableImport(RotationDatabase, InputPathname, UserImportedFlag)       'open CSV or TSV file and add lines to db table
            If UserImportedFlag Then LoadData(-1)

        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The two Set items and the two Clear items all call MeSetOrClearFlags and differ only in its
    ''' Boolean argument.
    ''' </summary>
    Private Sub mnuSetFlags_Click(sender As Object, e As EventArgs) Handles mnuSetFlags.Click
        MeSetOrClearFlags(True)
    End Sub
    Private Sub mnuClearFlags_Click(sender As Object, e As EventArgs) Handles mnuClearFlags.Click
        MeSetOrClearFlags(False)
    End Sub
    Private Sub mnuSetFlags2_Click(sender As Object, e As EventArgs) Handles mnuSetFlags2.Click
        MeSetOrClearFlags(True)
    End Sub
    Private Sub mnuClearFlags2_Click(sender As Object, e As EventArgs) Handles mnuClearFlags2.Click
        MeSetOrClearFlags(False)
    End Sub
    ''' <summary>
    ''' Adds the chosen flag ids to every selected dancer when SetFlag is True, and removes them
    ''' when it is False. Each dancer's flags are stored as a comma-delimited id string such as
    ''' ",3,7,". That string is parsed into integers, changed, rebuilt, written back, and then the
    ''' dancer's row is refreshed. A progress form advances one step per dancer.
    ''' </summary>
    Private Sub MeSetOrClearFlags(SetFlag As Boolean)
        Dim DancerId As Integer
        Dim FlagId As Integer
        Dim i As Integer
        Dim j As Integer
        Dim UniqueFlagId() As Integer
        Dim UniqueFlagName() As String
        Dim UniqueFlagRecCount As Integer
        Dim chk As Boolean

        '***************************
        '*if loading data currently, then exit sub
        '***************************
        If LoadDataIpFlag Then Exit Sub

        '**********************************
        '*Get array of selected DancerId
        '**********************************
        GetSelectedIds()
        ' ArraySelectedUniqueId is read from index 1 up to NArraySelectedUniqueId; with a count of
        ' zero there is nothing to change.
        If NArraySelectedUniqueId <= 0 Then Exit Sub

        Try
            '**********************************
            '*open the flags table and put in a string array
            '**********************************
            Dim iUniqueFlagId() As Integer = New Integer(0) {0}
            UniqueFlagId = iUniqueFlagId
            Dim sUniqueFlagName() As String = New String(0) {""}
            UniqueFlagName = sUniqueFlagName
            DancerFlags.GenreGetData(UniqueFlagRecCount, UniqueFlagId, UniqueFlagName)
            Dim FlagArray() As String = New String(UniqueFlagRecCount) {}
            For i = 1 To UniqueFlagRecCount
                ' Each choice is shown as "id:name", which matches the "ID:Flag" heading given to
                ' the selection list.
                FlagArray(i) = UniqueFlagId(i) & ":" & UniqueFlagName(i)
            Next

            '**********************************
            '*select the flags to set/clear from flag table
            '**********************************
            Dim FlagSeletionTitle As String
            If SetFlag Then
                FlagSeletionTitle = "Select flags to SET"
            Else
                FlagSeletionTitle = "Select flags to CLEAR"
            End If
            Dim ReturnString As String = String.Empty
            CollectionSelectItemFromStringArray(FlagSeletionTitle,
                                                FlagArray,
                                                1,
                                                UniqueFlagRecCount,
                                                "ID:Flag",
                                                ReturnString,
                                                chk,
                                                MMB2.ME,
                                                211,
                                                0,
                                                "")
            ' A false chk ends the sub before any dancer is touched.
            If chk = False Then Exit Sub

            '******************************
            '*make an array of id of the selected flag(s)
            '******************************
            Dim tempArray() As String = Split(ReturnString, vbTab)
            Dim NSelectedFlagId As Integer = tempArray.Length
            Dim SelectedFlagId(NSelectedFlagId) As Integer
            For i = 1 To NSelectedFlagId
                SelectedFlagId(i) = ValInt32(tempArray(i - 1).ToString)
            Next

            ' The gauge maximum is the number of selected dancers and the gauge is advanced once
            ' per dancer. The cancel button is hidden, so the loop runs over every selected dancer
            ' unless an exception stops it.
            Dim IpClass As New clsInProgress()
            With IpClass
                .SetCallingForm(Me)
                .FormCaption = Me.Text
                .IpMsgFontSize = 10
                .IpMessage = "Updating flags..."
                .CancelButtonVisible = False
                .ParentHourglassCursor = True
                .GaugeVisible = True
                .GaugeMaxValue = NArraySelectedUniqueId
                .BeginForm()
            End With
            Me.Refresh()

            '********************************************
            '*loop through selected id and add flags
            '********************************************
            Dim FlagsStr As String = String.Empty
            For i = 1 To NArraySelectedUniqueId
                IpClass.TryDoEvents()

                DancerId = ArraySelectedUniqueId(i)

                DancerFlags.GetFlagsStrByDancerId(DancerId, FlagsStr)

                ' Splitting ",3,7," gives "", "3", "7" and "". The FlagId > 0 test below drops the
                ' empty pieces and anything that does not convert to a positive id.
                Dim CurrentFlagStr() As String = Split(FlagsStr, ",")
                Dim NCurrentFlag As Integer = CurrentFlagStr.Length
                ' Sized so that every selected id can be appended without growing the array. Like
                ' the other arrays here, it is used from index 1.
                Dim CurrentFlagId() As Integer = New Integer(NCurrentFlag + NSelectedFlagId) {}

                '**********************************
                '*make integer array from current id string
                '**********************************
                Dim NCurrentFlagId As Integer = 0
                For j = 0 To NCurrentFlag - 1
                    FlagId = ValInt32(CurrentFlagStr(j))
                    If FlagId > 0 Then
                        NCurrentFlagId += 1
                        CurrentFlagId(NCurrentFlagId) = FlagId
                    End If
                Next

                If SetFlag Then
                    '**********************************
                    '*add at the end (if necessary)
                    '**********************************
                    For k As Integer = 1 To NSelectedFlagId
                        ' IndexOfValueInInt32Array searches slots 1 to NCurrentFlagId, and a
                        ' result of 0 or less means not found. An id chosen twice is therefore
                        ' appended only once. Example: current 3,7 with 7 and 9 chosen gives
                        ' 3,7,9.
                        j = IndexOfValueInInt32Array(SelectedFlagId(k), CurrentFlagId, 1, NCurrentFlagId)
                        If j <= 0 Then
                            NCurrentFlagId += 1
                            CurrentFlagId(NCurrentFlagId) = SelectedFlagId(k)
                        End If
                    Next
                Else
                    '**********************************
                    '*remove (if necessary) and move the last one into its place
                    '**********************************
                    For k As Integer = 1 To NSelectedFlagId
                        ' Removal moves the last id into the freed slot instead of shifting, so
                        ' order is not kept. Example: clearing 3 from 3,7,9 finds j=1, the count
                        ' drops to 2 and slot 1 takes 9, leaving 9,7. Each chosen id removes one
                        ' occurrence.
                        j = IndexOfValueInInt32Array(SelectedFlagId(k), CurrentFlagId, 1, NCurrentFlagId)
                        If j > 0 Then
                            NCurrentFlagId -= 1
                            If NCurrentFlagId > 0 Then
                                CurrentFlagId(j) = CurrentFlagId(NCurrentFlagId + 1)
                            End If
                        End If
                    Next
                End If

                '**********************************
                '*turn array back into string
                '**********************************
                Dim FlagsStrBuild As New System.Text.StringBuilder
                ' Rebuilds the ",id,id," form: a comma before each id, then one closing comma.
                For j = 1 To NCurrentFlagId
                    FlagsStrBuild.Append(",")
                    FlagsStrBuild.Append(CurrentFlagId(j).ToString)
                Next
                ' After the For loop j equals NCurrentFlagId + 1, so this test always passes and a
                ' dancer left with no flags is stored as ",".
                If j > 0 Then FlagsStrBuild.Append(",")

                '**********************************
                '*put string back into table
                '**********************************
                DancerFlags.PutFlagsStrByDancerId(DancerId, FlagsStrBuild.ToString)

                '******************************
                '*update gauge and message
                '******************************
                IpClass.GaugeValue = i

                ' Each dancer's row is refreshed right after its string is written, so the grid
                ' changes one dancer at a time as the gauge advances.
                RefreshById(DancerId)
            Next

            '******************************
            '*end of form
            '******************************
            IpClass.EndForm()
            IpClass = Nothing
        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try
    End Sub
End Class
End Namespace
