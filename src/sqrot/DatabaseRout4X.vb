Imports System.Text

Namespace sqrot
Module DatabaseRout4X

    'Describe a database.
    Public Enum EnumDatabaseStyle
        ''' <summary>
        ''' Types are rendered with Access SQL keywords.
        ''' </summary>
        ACCESS = 1
        ''' <summary>
        ''' Types are rendered with MySQL keywords, including AUTO_INCREMENT and INT UNSIGNED.
        ''' </summary>
        MYSQL = 2
        ''' <summary>
        ''' Types are rendered as DAO DataTypeEnum names such as dbBigInt.
        ''' </summary>
        DAO = 3
    End Enum

    Public Sub DatabaseDescribe(ByVal ParentForm As System.Windows.Forms.Form, _
                                ByVal DatabasePathname As String, _
                                ByVal DatabaseStyle As EnumDatabaseStyle)
        Try

            'Open the database
            Dim ErrorFileNotFound As Boolean
            Dim dbs As dao.Database = MdbDatabaseOpen(DatabasePathname, ErrorFileNotFound)
            If ErrorFileNotFound Then Exit Sub

            'Get list of tables
            Dim TableList() As String = DatabaseGetTableList(dbs)

            'Describe each table
            Dim NumTables As Int32 = TableList.Length - 1
            ' The loop runs from index 1, so slot 0 of TableList is unused and Length - 1 is the
            ' table count. For example, a length of 4 means three tables at indices 1 to 3.
            If NumTables > 0 Then
                Dim sb As New System.Text.StringBuilder
                For i As Int32 = 1 To NumTables
                    sb.AppendLine(TableDescribe(dbs, TableList(i), DatabaseStyle))
                    ' Puts a blank line between table statements but not after the last one.
                    If i <> NumTables Then sb.AppendLine()
                Next
                Dim Caption As String = "Describe Database - " & FilenameFromPathname(dbs.Name)
                ' The caption takes the file name from the database path.
                MyTextViewerWithRegistryOwner(ParentForm, -1, -1, MyMsgBox2X.MMB2.PROPERTIES, Caption, "", sb.ToString, "", "DatabaseDescribe", 4611, 0, 8194)
            Else
                MsgBox("No tables in database")
            End If

            'Close the database
            MdbDatabaseClose(dbs)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' One entry per table field, filled by TableDescribeWithArrays. FieldTypeProse receives the
    ''' rendered type text.
    ''' </summary>
    Public Structure StructFieldData
        Dim FieldName As String
        Dim FieldType As dao.DataTypeEnum
        Dim FieldTypeProse As String
        Dim IsUInt32 As Boolean
    End Structure

    ''' <summary>
    ''' Passes a one-slot UInt32 list, whose only slot 0 is skipped, so no field is treated as
    ''' UInt32. OptionMask 1 puts each field on its own aligned line.
    ''' </summary>
    Public Function TableDescribe(ByRef dbs As dao.Database, _
                                  ByVal TableName As String, _
                                  ByVal DatabaseStyle As EnumDatabaseStyle) As String
        Dim sb As New System.Text.StringBuilder
        Dim ClassRefresh As New clsRefresh
        Try
            Dim x(0) As StructFieldData
            Dim y As Int32
            Dim UInt32FieldNames(0) As String
            sb.Append(TableDescribeWithArrays(ClassRefresh, dbs, TableName, UInt32FieldNames, y, x, DatabaseStyle, 1))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ClassRefresh = Nothing
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The ByRef outputs give the caller LastField (field count minus one) and FieldData resized to
    ''' match. UInt32FieldNames is read from index 1. The first pass collects names, types and the
    ''' longest name length, and the second pass renders the types.
    ''' </summary>
    Public Function TableDescribeWithArrays(ByRef ClassRefresh As clsRefresh, _
                                            ByRef dbs As dao.Database, _
                                            ByVal TableName As String, _
                                            ByRef UInt32FieldNames() As String, _
                                            ByRef LastField As Int32, _
                                            ByRef FieldData() As StructFieldData, _
                                            ByVal DatabaseStyle As EnumDatabaseStyle, _
                                            ByVal OptionMask As Int16) As String
        Dim sb As New StringBuilder
        LastField = 0
        ' Bit 1 of OptionMask chooses the one-field-per-line layout. Without it, the whole
        ' statement stays on one line.
        Dim IsDataInColumns As Boolean = (OptionMask And 1) <> 0
        sb.Append("CREATE TABLE " & TableName & " (")
        If IsDataInColumns Then sb.AppendLine()
        Try
            Dim dbst As dao.TableDef = dbs.TableDefs(TableName)
            LastField = dbst.Fields.Count - 1
            ReDim FieldData(LastField)
            Dim MaxLen As Int32 = 0
            For i As Int32 = 0 To LastField
                Dim TitleStr As String = "TableDescribeWithArrays - " & TableName & " field " & i
                FieldData(i).FieldName = DbFieldToFieldName(dbst.Fields(i), TitleStr)
                FieldData(i).FieldType = DbFieldToFieldType(dbst.Fields(i), TitleStr)
                If FieldData(i).FieldName.Length > MaxLen Then MaxLen = FieldData(i).FieldName.Length
                FieldData(i).FieldTypeProse = String.Empty
                FieldData(i).IsUInt32 = False
                'Field is UInt32?
                For k As Int32 = 1 To UInt32FieldNames.Length - 1
                    If UInt32FieldNames(k) = FieldData(i).FieldName Then
                        FieldData(i).IsUInt32 = True
                        Exit For
                    End If
                Next
            Next
            ' A second pass is needed because the padding width is known only after every name has
            ' been measured.
            For j As Int32 = 0 To LastField
                ClassRefresh.TryDoEvents()
                Dim TypeStr As String
                Select Case DatabaseStyle
                    Case EnumDatabaseStyle.ACCESS
                        'Access does not have a UINT32 type.  So special code to use text area
                        If FieldData(j).IsUInt32 Then
                            TypeStr = "UINT32_NOT_IN_ACCESS"
                        Else
                            TypeStr = DaoFieldTypeToAccessFieldTypeStr(FieldData(j).FieldType)
                            ' An autoincrement field replaces the whole type text, so the
                            ' primary-key check is skipped for it.
                            If FieldIsAutoIncrement(dbst.Fields(j)) Then
                                TypeStr = "AUTOINCREMENT PRIMARY KEY"
                            Else
                                'Grab the primary key for the database/table (if it exists)
                                If FieldIsPrimaryKey(dbs.TableDefs(TableName), FieldData(j).FieldName) Then
                                    TypeStr = TypeStr & " PRIMARY KEY"
                                End If
                            End If
                        End If
                    Case EnumDatabaseStyle.MYSQL
                        If FieldData(j).IsUInt32 Then
                            TypeStr = "INT UNSIGNED"
                        Else
                            TypeStr = DaoFieldTypeToMySqlFieldTypeStr(FieldData(j).FieldType)
                            If FieldIsAutoIncrement(dbst.Fields(j)) Then
                                TypeStr = "INT PRIMARY KEY AUTO_INCREMENT"
                            Else
                                'Grab the primary key for the database/table (if it exists)
                                If FieldIsPrimaryKey(dbs.TableDefs(TableName), FieldData(j).FieldName) Then
                                    TypeStr = TypeStr & " PRIMARY KEY"
                                End If
                            End If
                        End If
                    Case EnumDatabaseStyle.DAO
                        If FieldData(j).IsUInt32 Then
                            TypeStr = "dbBigInt"
                        Else
                            TypeStr = DaoFieldTypeToFieldTypeStr(FieldData(j).FieldType)
                            If FieldIsAutoIncrement(dbst.Fields(j)) Then
                                TypeStr = TypeStr & " dbAutoIncrField Primary"
                            Else
                                'Grab the primary key for the database/table (if it exists)
                                If FieldIsPrimaryKey(dbs.TableDefs(TableName), FieldData(j).FieldName) Then
                                    TypeStr = TypeStr & " Primary"
                                End If
                            End If
                        End If
                    ' An unknown dialect shows a message and returns the text built so far.
                    Case Else
                        MsgBox("TableDescribeWithArrays - DatabaseStyle = " & DatabaseStyle.ToString)
                        Return sb.ToString
                End Select
                If Not FieldData(j).IsUInt32 Then
                    Dim FieldSize As Int32 = dbst.Fields(j).Size
                    If FieldSize > 0 Then
                        Select Case FieldData(j).FieldType
                            Case dao.DataTypeEnum.dbText
                                Select Case DatabaseStyle
                                    Case EnumDatabaseStyle.ACCESS
                                        ' A size of 255 is left implicit. A size inserted before a
                                        ' trailing " PRIMARY KEY" (12 characters) turns "TEXT
                                        ' PRIMARY KEY" with size 50 into "TEXT(50) PRIMARY KEY".
                                        If FieldSize <> 255 Then
                                            If TypeStr.EndsWith(" PRIMARY KEY") Then
                                                TypeStr = TypeStr.Insert(TypeStr.Length - 12, "(" & FieldSize & ")")
                                            Else
                                                TypeStr = TypeStr & "(" & FieldSize & ")"
                                            End If
                                        End If
                                    Case EnumDatabaseStyle.MYSQL
                                        ' Only type text that contains "(255)" gets the real size.
                                        ' Otherwise the text is unchanged.
                                        TypeStr = TypeStr.Replace("(255)", "(" & FieldSize & ")")
                                    Case EnumDatabaseStyle.DAO
                                        If FieldSize <> 255 Then
                                            TypeStr = TypeStr & "(" & FieldSize & ")"
                                        End If
                                End Select
                            Case dao.DataTypeEnum.dbMemo
                                ' 2147483647 equals Int32.MaxValue and is left implicit, while any
                                ' other memo size is appended.
                                If FieldSize <> 2147483647 Then TypeStr = TypeStr & "(" & FieldSize & ")"
                        End Select
                    End If

                    ' NOT NULL is derived from AllowZeroLength, not from any other field property,
                    ' and only for text and memo fields.
                    If Not dbst.Fields(j).AllowZeroLength Then
                        Select Case FieldData(j).FieldType
                            Case dao.DataTypeEnum.dbText, dao.DataTypeEnum.dbMemo
                                TypeStr = TypeStr & " NOT NULL"
                        End Select
                    End If
                End If
                FieldData(j).FieldTypeProse = TypeStr

                ' A field named "Text" is bracketed, and the bracketed name is also written back
                ' into FieldData.
                Select Case FieldData(j).FieldName
                    Case "Text"
                        FieldData(j).FieldName = "[" & FieldData(j).FieldName & "]"
                End Select
                If IsDataInColumns Then
                    sb.Append("   " & LeftJustify(FieldData(j).FieldName, MaxLen) & " " & TypeStr)
                Else
                    sb.Append(FieldData(j).FieldName & " " & TypeStr)
                End If
                ' The last field closes the statement with ");". The others are followed by a
                ' comma, with a line break in column layout and a space otherwise.
                If j = LastField Then
                    sb.AppendLine(");")
                ElseIf IsDataInColumns Then
                    sb.AppendLine(",")
                Else
                    sb.Append(", ")
                End If
            Next
            dbst = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return sb.ToString
    End Function

End Module
End Namespace
