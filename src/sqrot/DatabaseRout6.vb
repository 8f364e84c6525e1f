' Generates text backups of a DAO database. The SQL form has a DROP TABLE line, then a table
' description from DatabaseRout4X.TableDescribeWithArrays, then one INSERT per record; the XML
' form is built through a DataTable and DataSet.WriteXml. SqlForBackupDatabase walks the table
' list from DatabaseRout7 and joins the per-table scripts, and the viewer subs hand the generated
' text to MYMSGBOXX text viewers. OptionMask is a bit set shared by the SQL builders: 1 adds blank
' lines, 2 selects the MYSQL describe style instead of ACCESS, and 4 skips the table named
' VersionTable. Most methods report errors through ExceptionRout.ExceptionMessage and return
' whatever text was built before the failure.
Namespace sqrot
Module DatabaseRout6

    ''' <summary>
    ''' Joins the per-table scripts for the non-system tables, in the sorted order
    ''' DatabaseGetTableList returns.
    ''' </summary>
    Public Function SqlForBackupDatabase(ByRef dbs As DAO.Database, _
                                         ByVal OptionMask As Short) As String
        Dim sbSql As New Text.StringBuilder()
        Try
            Dim TableNames() As String
            ' DatabaseGetTableList leaves slot 0 unset and puts names from index 1, so the loop
            ' starts at 1; tables Customers and Orders give {Nothing, Customers, Orders} and two
            ' scripts.
            TableNames = DatabaseRout7.DatabaseGetTableList(dbs)
            Dim Index As Integer

            For Index = 1 To TableNames.Length - 1
                sbSql.Append(SqlForBackupTable(dbs, TableNames(Index), OptionMask))
            Next Index
        Catch ex As Exception
        End Try
        ' Exceptions are swallowed here without a message, so a failure part way returns only the
        ' scripts of the tables already done.
        Return sbSql.ToString
    End Function

    ''' <summary>
    ''' Builds the script for one table: a DROP TABLE IF EXISTS line, the describe text, then one
    ''' INSERT per record with values formatted by DAO field type.
    ''' </summary>
    Public Function SqlForBackupTable(ByRef dbs As DAO.Database, _
                                      ByVal TableName As String, _
                                      ByVal OptionMask As Short) As String
        Dim sbSql As New Text.StringBuilder()
        Dim r As New clsRefresh
        NetMisc.DoEvents()
        Try
            Dim bBlankLines As Boolean
            Dim bSpecifyFields As Boolean
            Dim bMySqlDropTable As Boolean
            ' Each flag tests one bit of OptionMask; for example, OptionMask 5 sets bBlankLines
            ' and bMySqlDropTable but keeps the ACCESS describe style.
            bBlankLines = Not ((OptionMask And 1) = 0)
            bSpecifyFields = Not ((OptionMask And 2) = 0)
            bMySqlDropTable = Not ((OptionMask And 4) = 0)

            ' With bit 4 set, VersionTable yields an empty string, because Exit Try skips all
            ' output including the DROP line.
            If bMySqlDropTable Then
                If TableName = "VersionTable" Then
                    Exit Try
                End If
            End If

            sbSql.AppendLine("DROP TABLE IF EXISTS " & TableName & ";")
            If bBlankLines Then sbSql.AppendLine()

            ' fields and pkFields start as one-element arrays; the code below reads fields and
            ' FieldCnt after the TableDescribeWithArrays call, so it depends on that call setting
            ' them.
            Dim fields(0) As DatabaseRout4X.StructFieldData
            Dim eDescribeType As DatabaseRout4X.EnumDatabaseStyle
            If bSpecifyFields Then
                eDescribeType = DatabaseRout4X.EnumDatabaseStyle.MYSQL
            Else
                eDescribeType = DatabaseRout4X.EnumDatabaseStyle.ACCESS
            End If

            Dim pkFields(0) As String
            Dim FieldCnt As Integer
            sbSql.Append(DatabaseRout4X.TableDescribeWithArrays(r, dbs, TableName, pkFields, FieldCnt, fields, eDescribeType, 0))
            If bBlankLines Then sbSql.AppendLine()

            Dim sFieldNameList As String = String.Empty
            Dim Index As Integer
            ' FieldCnt is used as the highest index, not a count: for fields a, b, c it is 2, and
            ' the list becomes "a, b, c".
            For Index = 0 To FieldCnt
                sFieldNameList &= fields(Index).FieldName
                If Index < FieldCnt Then
                    sFieldNameList &= ", "
                End If
            Next Index

            Dim bMissingTable As Boolean
            Dim rs As DAO.Recordset
            ' If the table cannot be opened, Exit Try leaves the DROP and describe text in place
            ' with no INSERT lines.
            rs = DatabaseRout2X.RecordsetOpenTable(dbs, TableName, bMissingTable, 0)
            If bMissingTable Then Exit Try
            Dim bFirstDoEvents As Boolean = True

            Dim rsTable As DAO.Recordset
            ' rsTable and rs refer to the same recordset; navigation goes through rsTable while
            ' the RsGet helpers read through rs.
            rsTable = rs

            ' MoveFirst is called only when RecordCount is above zero, so an empty table gives no
            ' INSERT lines.
            If rsTable.RecordCount > 0 Then
                rsTable.MoveFirst()
                Do While Not rsTable.EOF
                    r.TryDoEvents()
                    sbSql.Append("INSERT INTO " & TableName & " (")
                    sbSql.Append(sFieldNameList)
                    sbSql.Append(") VALUES (")
                    For Index = 0 To FieldCnt
                        Select Case fields(Index).FieldType
                            Case DAO.DataTypeEnum.dbMemo, DAO.DataTypeEnum.dbText
                                sbSql.Append("'")
                                ' Backslashes are doubled before quotes are escaped; in the
                                ' reverse order, the backslash added before each quote would be
                                ' doubled too. For example, a\b'c becomes a\\b\'c.
                                sbSql.Append(DatabaseRoutX.RsGet_TextOrEmpty(rs, fields(Index).FieldName).Replace("\", "\\").Replace("'", "\'"))
                                sbSql.Append("'")
                            Case DAO.DataTypeEnum.dbInteger, DAO.DataTypeEnum.dbLong
                                ' Integer and Long values are written unquoted, as the helper's
                                ' Int32 result in text.
                                sbSql.Append(DatabaseRoutX.RsGet_Int32OrNegOne(rs, fields(Index).FieldName).ToString)
                            Case DAO.DataTypeEnum.dbSingle, DAO.DataTypeEnum.dbDouble
                                sbSql.Append(DatabaseRoutX.RsGet_DoubleOrNegOne(rs, fields(Index).FieldName).ToString)
                            Case DAO.DataTypeEnum.dbBoolean
                                sbSql.Append(T_OR_FX.BooleanToStrTrueOrFalse(DatabaseRoutX.RsGet_BooleanOrFalse(rs, fields(Index).FieldName)))
                            Case DAO.DataTypeEnum.dbDate
                                sbSql.Append("'")
                                ' Dates are written as the ToString text of the helper's result,
                                ' inside single quotes.
                                sbSql.Append(DatabaseRoutX.RsGet_Date(rs, fields(Index).FieldName).ToString)
                                sbSql.Append("'")
                            Case Else
                                ' bFirstDoEvents is true only until the first MoveNext, so each
                                ' unhandled column type is reported once, on the first record. For
                                ' that column nothing is appended on any row, but the separator is
                                ' still written.
                                If bFirstDoEvents Then
                                    Dim sCorrectMe As String
                                    sCorrectMe = TableName & "." & fields(Index).FieldName & vbCrLf & vbCrLf & _
                                        "Unhandled FieldType = " & fields(Index).FieldType.ToString & vbCrLf & vbCrLf & _
                                        "via SqlForBackupTable"
                                    MsgBox(sCorrectMe, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SqlForBackupTable")
                                End If
                        End Select
                        ' A comma goes after every value except the one at Index = FieldCnt.
                        If Index < FieldCnt Then
                            sbSql.Append(", ")
                        End If
                    Next Index

                    sbSql.AppendLine(");")
                    If bBlankLines Then sbSql.AppendLine()

                    rsTable.MoveNext()
                    bFirstDoEvents = False
                Loop
            End If
            rsTable = Nothing
            ' The recordset is closed only on the normal path and the missing-table exit skips it.
            DatabaseRout2X.RecordsetClose(rs)
        Catch ex As Exception
            ' The message is shown and the partly built script is still returned below.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        r = Nothing
        Return sbSql.ToString
    End Function

    ''' <summary>
    ''' Opens the database at DatabasePathname, shows its whole backup script, then closes it; when
    ''' MdbDatabaseOpen sets bFailure, nothing is shown.
    ''' </summary>
    Public Sub SqlBackupViewerForClosedDatabase(ByVal ParentForm As System.Windows.Forms.Form, _
                                                ByVal DatabasePathname As String, _
                                                ByVal OptionMask As Short)
        Try
            Dim bFailure As Boolean
            Dim dbs As DAO.Database
            dbs = DatabaseRout2X.MdbDatabaseOpen(DatabasePathname, bFailure)
            If bFailure Then Exit Sub

            ' SqlBackupViewerForDatabase catches its own exceptions, so the close below still runs
            ' when building or showing the script fails.
            SqlBackupViewerForDatabase(ParentForm, DatabasePathname, dbs, OptionMask)

            DatabaseRout2X.MdbDatabaseClose(dbs)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub SqlBackupViewerForDatabase(ByVal ParentForm As System.Windows.Forms.Form, _
                                          ByVal DatabasePathname As String, _
                                          ByRef dbs As DAO.Database, _
                                          ByVal OptionMask As Short)
        Try
            ' The whole-database script is built as an argument before the viewer opens, so every
            ' table is processed before anything is displayed.
            MYMSGBOXX.MyTextViewerOwner(ParentForm, -1, -1, MyMsgBox2X.MMB2.ARTICLES, _
                 "Backup SQL - " & DatabasePathname, _
                 "", _
                 SqlForBackupDatabase(dbs, OptionMask), _
                 "", _
                 4611, 0, 0)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same viewer flow for one table's script; this viewer call also takes the name
    ''' "SqlBackupViewerForTable" as an extra argument.
    ''' </summary>
    Public Sub SqlBackupViewerForTable(ByVal ParentForm As System.Windows.Forms.Form, _
                                       ByRef dbs As DAO.Database, _
                                       ByVal TableName As String, _
                                       ByVal OptionMask As Short)
        Try
            MYMSGBOXX.MyTextViewerWithRegistryOwner(ParentForm, -1, -1, MyMsgBox2X.MMB2.ARTICLES, _
                 "Backup SQL - " & TableName, _
                 "", _
                 SqlForBackupTable(dbs, TableName, OptionMask), _
                 "", "SqlBackupViewerForTable", _
                 4611, 0, 0)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the XmlForBackupTable text for one table through the same viewer call as
    ''' SqlBackupViewerForTable.
    ''' </summary>
    Public Sub XmlBackupViewerForTable(ByVal ParentForm As System.Windows.Forms.Form, _
                                       ByRef dbs As DAO.Database, _
                                       ByVal TableName As String)
        Try
            MYMSGBOXX.MyTextViewerWithRegistryOwner(ParentForm, -1, -1, MyMsgBox2X.MMB2.ARTICLES, _
                 "XML - " & TableName, _
                 "", _
                 XmlForBackupTable(dbs, TableName), _
                 "", "XmllBackupViewerForTable", _
                 4611, 0, 0)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an XML dump of one table: a DataTable with one typed column per DAO field and one row
    ''' per record, written by DataSet.WriteXml into sbXml.
    ''' </summary>
    Public Function XmlForBackupTable(ByRef dbs As DAO.Database, _
                                      ByVal TableName As String) As String
        Dim sbXml As New Text.StringBuilder()
        Dim r As New clsRefresh
        NetMisc.DoEvents()
        Try
            Dim bMissingTable As Boolean
            Dim FieldNames() As String
            Dim FieldTypes() As DAO.DataTypeEnum
            Dim FieldtypeStr As String
            Dim sTypeName As String
            Dim UpperField As Integer
            Dim dt As System.Data.DataTable
            dt = New System.Data.DataTable

            ' Field names and types come from the TableDefs entry, with UpperField as the last
            ' index; the same arrays drive both the column setup and the row loop.
            With dbs.TableDefs(TableName)
                UpperField = .Fields.Count - 1
                ReDim FieldNames(UpperField)
                ReDim FieldTypes(UpperField)

                Dim Index As Integer
                Dim msg As String
                For Index = 0 To UpperField
                    r.TryDoEvents()
                    msg = "XmlForBackupTable - " & TableName & " field " & Index
                    FieldNames(Index) = DatabaseRout2X.DbFieldToFieldName(.Fields(Index), msg)
                    FieldTypes(Index) = DatabaseRout2X.DbFieldToFieldType(.Fields(Index), msg)
                    FieldtypeStr = DatabaseRout2X.DaoFieldTypeToAccessFieldTypeStr(FieldTypes(Index))
                    ' System.Int32 is the default, so an unexpected field type still gets an Int32
                    ' column after its message box.
                    sTypeName = "System.Int32"
                    Select Case FieldTypes(Index)
                        Case DAO.DataTypeEnum.dbBoolean
                            sTypeName = "System.Boolean"

                        Case DAO.DataTypeEnum.dbInteger
                            sTypeName = "System.Int16"

                        Case DAO.DataTypeEnum.dbLong
                            sTypeName = "System.Int32"

                        Case DAO.DataTypeEnum.dbText
                            sTypeName = "System.String"

                        Case DAO.DataTypeEnum.dbSingle
                            sTypeName = "System.Single"

                        Case DAO.DataTypeEnum.dbDouble
                            sTypeName = "System.Double"

                        Case DAO.DataTypeEnum.dbDate
                            sTypeName = "System.DateTime"

                        Case DAO.DataTypeEnum.dbMemo
                            sTypeName = "System.String"

                        Case Else
                            MsgBox("Unexpected FieldType: " & FieldTypes(Index).ToString)

                    End Select ' -------------------------------------------------------- switch done
                    dt.Columns.Add(New System.Data.DataColumn(FieldNames(Index), _
                                   System.Type.GetType(sTypeName)))
                Next Index
            End With
            Dim rs As DAO.Recordset
            rs = DatabaseRout2X.RecordsetOpenTable(dbs, TableName, bMissingTable, 0)
            ' A missing table exits with sbXml still empty, so an empty string is returned.
            If bMissingTable Then Exit Try
            Dim rsTable As DAO.Recordset
            rsTable = rs

            Dim dr As System.Data.DataRow
            Dim sFld As String
            If rsTable.RecordCount > 0 Then
                rsTable.MoveFirst()
                Do While Not rsTable.EOF
                    r.TryDoEvents()
                    ' NewRow starts every column as DBNull, and a field whose type has no Case
                    ' below keeps that value.
                    dr = dt.NewRow
                    Dim Index As Integer
                    For Index = 0 To UpperField
                        sFld = FieldNames(Index)
                        Select Case FieldTypes(Index)
                            Case DAO.DataTypeEnum.dbMemo, DAO.DataTypeEnum.dbText
                                ' Written as stored. WriteXml escapes XML markup characters
                                ' itself.
                                dr(sFld) = DatabaseRoutX.RsGet_TextOrEmpty(rs, sFld)

                            Case DAO.DataTypeEnum.dbInteger, DAO.DataTypeEnum.dbLong
                                dr(sFld) = DatabaseRoutX.RsGet_Int32OrNegOne(rs, sFld).ToString

                            Case DAO.DataTypeEnum.dbSingle, DAO.DataTypeEnum.dbDouble
                                dr(sFld) = DatabaseRoutX.RsGet_DoubleOrNegOne(rs, sFld).ToString

                            Case DAO.DataTypeEnum.dbBoolean
                                dr(sFld) = T_OR_FX.BooleanToStrTrueOrFalse(DatabaseRoutX.RsGet_BooleanOrFalse(rs, sFld))

                            Case DAO.DataTypeEnum.dbDate
                                dr(sFld) = DatabaseRoutX.RsGet_Date(rs, sFld).ToString
                        End Select

                    Next Index
                    dt.Rows.Add(dr)

                    rsTable.MoveNext()
                Loop
            End If
            rsTable = Nothing
            DatabaseRout2X.RecordsetClose(rs)

            Dim ds As System.Data.DataSet
            ds = New System.Data.DataSet
            ds.Tables.Add(dt)
            ' The table is renamed after it is added, so WriteXml names each row element after the
            ' database table.
            ds.Tables(0).TableName = TableName

            ' The StringWriter writes straight into sbXml, which is returned after the Try block.
            Using strWrite As New System.IO.StringWriter(sbXml)
                ds.WriteXml(strWrite)
            End Using

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        r = Nothing
        Return sbXml.ToString
    End Function

    ''' <summary>
    ''' A variant of SqlForBackupTable that writes text fields flagged IsUInt32 as unquoted numbers;
    ''' UInt32FieldNames fills the describe-call slot that SqlForBackupTable uses for pkFields.
    ''' </summary>
    Public Function SqlForBackupTableUInt32(ByRef dbs As DAO.Database, _
                                      ByVal TableName As String, _
                                      ByRef UInt32FieldNames() As String, _
                                      ByVal OptionMask As Short) As String
        Dim sbSql As New Text.StringBuilder()
        Dim r As New clsRefresh
        NetMisc.DoEvents()
        Try
            Dim bBlankLines As Boolean
            Dim bSpecifyFields As Boolean
            Dim bMysqlDropTable As Boolean
            bBlankLines = Not ((OptionMask And 1) = 0)
            bSpecifyFields = Not ((OptionMask And 2) = 0)

            Dim eDescribeType As DatabaseRout4X.EnumDatabaseStyle
            If bSpecifyFields Then
                eDescribeType = DatabaseRout4X.EnumDatabaseStyle.MYSQL
            Else
                eDescribeType = DatabaseRout4X.EnumDatabaseStyle.ACCESS
            End If

            ' The bits mean the same as in SqlForBackupTable, and bit 4 again drops VersionTable
            ' entirely.
            bMysqlDropTable = Not ((OptionMask And 4) = 0)

            If bMysqlDropTable Then
                If TableName = "VersionTable" Then
                    Exit Try
                End If
            End If

            sbSql.AppendLine("DROP TABLE IF EXISTS " & TableName & ";")
            If bBlankLines Then sbSql.AppendLine()

            Dim fields(0) As DatabaseRout4X.StructFieldData

            Dim FieldCnt As Integer
            sbSql.Append(DatabaseRout4X.TableDescribeWithArrays(r, dbs, TableName, _
                    UInt32FieldNames, FieldCnt, fields, eDescribeType, 0))
            If bBlankLines Then sbSql.AppendLine()

            Dim sFieldNameList As String = String.Empty
            Dim Index As Integer
            For Index = 0 To FieldCnt
                sFieldNameList &= fields(Index).FieldName
                If Index < FieldCnt Then
                    sFieldNameList &= ", "
                End If
            Next Index

            Dim bMissingTable As Boolean
            Dim rs As DAO.Recordset
            rs = DatabaseRout2X.RecordsetOpenTable(dbs, TableName, bMissingTable, 0)
            If bMissingTable Then Exit Try
            Dim bFirstDoEvents As Boolean = True

            Dim rsTable As DAO.Recordset
            rsTable = rs

            If rsTable.RecordCount > 0 Then
                rsTable.MoveFirst()
                Do While Not rsTable.EOF
                    r.TryDoEvents()
                    sbSql.Append("INSERT INTO " & TableName & " (")
                    sbSql.Append(sFieldNameList)
                    sbSql.Append(") VALUES (")
                    Dim s As String
                    For Index = 0 To FieldCnt
                        Select Case fields(Index).FieldType
                            Case DAO.DataTypeEnum.dbMemo, DAO.DataTypeEnum.dbText
                                ' s gets full escaping for ordinary text; fields marked IsUInt32
                                ' recompute it below with only quote escaping.
                                s = DatabaseRoutX.RsGet_TextOrEmpty(rs, fields(Index).FieldName).Replace("\", "\\").Replace("'", "\'")
                                ' An IsUInt32 text field is written unquoted: an empty stored
                                ' value gives 0, and any other value gives the result of
                                ' NetMisc.ValUInt32.
                                If fields(Index).IsUInt32 Then
                                    s = DatabaseRoutX.RsGet_TextOrEmpty(rs, fields(Index).FieldName).Replace("'", "\'")
                                    If s.Length <= 0 Then
                                        sbSql.Append("0")
                                    Else
                                        sbSql.Append(NetMisc.ValUInt32(s))
                                    End If
                                Else
                                    sbSql.Append("'")
                                    sbSql.Append(s)
                                    sbSql.Append("'")
                                End If
                            Case DAO.DataTypeEnum.dbInteger, DAO.DataTypeEnum.dbLong
                                sbSql.Append(DatabaseRoutX.RsGet_Int32OrNegOne(rs, fields(Index).FieldName).ToString)
                            Case DAO.DataTypeEnum.dbSingle, DAO.DataTypeEnum.dbDouble
                                sbSql.Append(DatabaseRoutX.RsGet_DoubleOrNegOne(rs, fields(Index).FieldName).ToString)
                            Case DAO.DataTypeEnum.dbBoolean
                                sbSql.Append(T_OR_FX.BooleanToStrTrueOrFalse(DatabaseRoutX.RsGet_BooleanOrFalse(rs, fields(Index).FieldName)))
                            Case DAO.DataTypeEnum.dbDate
                                sbSql.Append("'")
                                sbSql.Append(DatabaseRoutX.RsGet_Date(rs, fields(Index).FieldName).ToString)
                                sbSql.Append("'")
                            Case Else
                                ' As in SqlForBackupTable, each unhandled column type is reported
                                ' only on the first record.
                                If bFirstDoEvents Then
                                    Dim sCorrectMe As String
                                    sCorrectMe = TableName & "." & fields(Index).FieldName & vbCrLf & vbCrLf & _
                                        "Unhandled FieldType = " & fields(Index).FieldType.ToString & vbCrLf & vbCrLf & _
                                        "via SqlForBackupTableUInt32"
                                    MsgBox(sCorrectMe, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SqlForBackupTableUInt32")
                                End If
                        End Select
                        If Index < FieldCnt Then
                            sbSql.Append(", ")
                        End If
                    Next Index

                    sbSql.AppendLine(");")
                    If bBlankLines Then sbSql.AppendLine()

                    rsTable.MoveNext()
                    bFirstDoEvents = False
                Loop
            End If
            rsTable = Nothing
            DatabaseRout2X.RecordsetClose(rs)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        r = Nothing
        Return sbSql.ToString
    End Function

End Module
End Namespace
