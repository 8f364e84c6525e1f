' Helpers that change the schema of a DAO database: they add, rename, delete and retype fields,
' rename tables, and strip the time part from stored dates. Most field routines end by calling
' MeDatabaseRefresh. It closes the database and reopens it from the same path, and passes the new
' object back through the ByRef dbs chain, so the caller's variable points to the reopened
' database afterwards. Failures usually go to ExceptionMessage with text naming the database,
' table and field, but some routines swallow certain errors on purpose.
Namespace sqrot
Module DatabaseRout3X


    ''' <summary>
    ''' Create a field in a table of a Database
    ''' </summary>
    Public Sub TableFieldNew(ByRef dbs As dao.Database, _
                             ByVal TableName As String, _
                             ByVal FieldName As String, _
                             ByVal DaoFieldType As dao.DataTypeEnum, _
                    Optional ByVal OptionMask As Int16 = 0, _
                    Optional ByVal MaxLenStr As Int32 = -1)

        ' OptionMask is a bit set: bit 1 makes the new field accept zero-length strings, bit 8
        ' hides error 3191 and bit 16 hides error 3057. For example, OptionMask = 9 sets
        ' AllowZeroLength and stays silent on a 3191 failure. MaxLenStr is applied only when it is
        ' positive, so the default -1 leaves DAO's own size.
        Try

            'Open the table to append a new field
            Dim dbst As dao.TableDef = dbs.TableDefs(TableName)
            'Create the field object
            Dim dbsf As dao.Field = dbst.CreateField(FieldName, DaoFieldType)
            'AllowZeroLength flag only valid for Text, etc.
            If (OptionMask And 1) <> 0 Then _
                    dbsf.AllowZeroLength = True
            'Set the length of the string
            If MaxLenStr > 0 Then
                ' The size is set on the field object before it is appended to the table.
                dbsf.Size = MaxLenStr
            End If
            'Attempt to Append the field to the TableDef Fields collection
            dbst.Fields.Append(dbsf)
            'Refresh the Database to show changes
            MeDatabaseRefresh(dbs)
            'Release memory
            dbsf = Nothing
            dbst = Nothing

        Catch ex As Exception
            ' In a VB Catch block, Err.Number is filled from the caught exception, so the mask
            ' bits are compared against the DAO error number.
            Dim ErrorExists As Boolean = True
            'Verify if error should be ignored.
            If (OptionMask And 8) <> 0 Then
                If Err.Number = 3191 Then ErrorExists = False
            End If
            If (OptionMask And 16) <> 0 Then
                If Err.Number = 3057 Then ErrorExists = False
            End If
            'Possibly ignore error.
            If ErrorExists Then
                ' Any error that the mask does not exclude is reported with the database, table
                ' and field for context.
                Dim s As String = _
                        "Database = " & dbs.Name & vbCrLf & _
                        "Table = " & TableName & vbCrLf & _
                        "Field = " & FieldName
                ExceptionMessage(ex, s)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A missing old field is ignored by the inner Try. A missing table escapes to the outer Catch
    ''' and is reported.
    ''' </summary>
    Public Sub TableFieldRename(ByRef dbs As dao.Database, _
                                ByVal TableName As String, _
                                ByVal OldFieldName As String, _
                                ByVal NewFieldName As String)
        Try
            Dim dbst As dao.TableDef = dbs.TableDefs(TableName)
            Try
                dbst.Fields(OldFieldName).Name = NewFieldName
            Catch ex As Exception
                'Allow silent failure if Old field does not exist
            End Try
            ' The refresh runs even when the rename failed silently.
            MeDatabaseRefresh(dbs)
            dbst = Nothing
        Catch ex As Exception
            Dim s As String = _
                    "Database = " & dbs.Name & vbCrLf & _
                    "Table = " & TableName & vbCrLf & _
                    "Old Field = " & OldFieldName & vbCrLf & _
                    "New Field = " & NewFieldName
            ExceptionMessage(ex, s)
        End Try
    End Sub

    ''' <summary>
    ''' Changes a field to a date type in place. It adds a DATE column named "Tmp" plus the field
    ''' name (for "Born" that gives "TmpBorn"), copies the values across, drops the original and
    ''' renames the copy back.
    ''' </summary>
    Public Sub TableFieldChangeToDate(ByRef dbs As dao.Database, _
                                      ByVal TableName As String, _
                                      ByVal FieldName As String)
        Try
            'Migrate the original field to a new TempName field
            Dim TempName As String = "Tmp" & FieldName
            Dim Sql As String = "ALTER TABLE " & TableName & " ADD COLUMN " & TempName & " DATE"
            dbs.Execute(Sql)
            Sql = "UPDATE " & TableName & " SET " & TempName & " = " & FieldName
            ' dbFailOnError makes a failed copy raise an exception here, before the original field
            ' is deleted.
            dbs.Execute(Sql, dao.RecordsetOptionEnum.dbFailOnError)
            'Using the original field name, delete the old field.
            Dim dbst As dao.TableDef = dbs.TableDefs(TableName)
            ' The original must be deleted before the rename, because otherwise two fields would
            ' share one name.
            dbst.Fields.Delete(FieldName)
            dbst.Fields(TempName).Name = FieldName
            dbst = Nothing
            'Refresh the database
            MeDatabaseRefresh(dbs)
        Catch ex As Exception
            Dim s As String = _
                    "Database = " & dbs.Name & vbCrLf & _
                    "Table = " & TableName & vbCrLf & _
                    "Field = " & FieldName
            ExceptionMessage(ex, s)
        End Try
    End Sub
    ''' <summary>
    ''' Every failure is swallowed, including a missing table, and the database is refreshed in
    ''' every case.
    ''' </summary>
    Public Sub TableFieldDelete(ByRef dbs As dao.Database, _
                                ByVal TableName As String, _
                                ByVal FieldName As String)
        Try
            Dim dbst As dao.TableDef = dbs.TableDefs(TableName)
            dbst.Fields.Delete(FieldName)
        Catch ex As Exception
            'Allow silent fail if Field already deleted.
        End Try
        MeDatabaseRefresh(dbs)
    End Sub
    ''' <summary>
    ''' Reads the field's Name only to force the lookup. Any exception, a missing table as well as a
    ''' missing field, yields False.
    ''' </summary>
    Public Function TableFieldExists(ByRef dbs As dao.Database, _
                                     ByVal TableName As String, _
                                     ByVal FieldName As String) As Boolean
        Try
            Dim s As String = dbs.TableDefs(TableName).Fields(FieldName).Name
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike the field routines, no refresh follows, so dbs keeps the same object.
    ''' </summary>
    Public Sub DatabaseTableRename(ByRef dbs As dao.Database, _
                                   ByVal OldTableName As String, _
                                   ByVal NewTableName As String)
        Try
            dbs.TableDefs(OldTableName).Name = NewTableName
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Maps the DAO type to a Jet SQL keyword: dbInteger becomes SHORT and dbBoolean becomes
    ''' LOGICAL. Any other type shows a message and returns without running SQL. No refresh follows.
    ''' </summary>
    Public Sub TableFieldChangeType(ByRef dbs As dao.Database, _
                                    ByVal TableName As String, _
                                    ByVal FieldName As String, _
                                    ByVal NewDataType As dao.DataTypeEnum)
        ' Declared outside the Try so that the Catch can include the failing statement in its
        ' report.
        Dim Sql As String = String.Empty
        Try
            Dim TypeStr As String = String.Empty
            Select Case NewDataType
                Case dao.DataTypeEnum.dbSingle
                    TypeStr = "SINGLE"
                Case dao.DataTypeEnum.dbDouble
                    TypeStr = "DOUBLE"
                Case dao.DataTypeEnum.dbLong
                    TypeStr = "LONG"
                Case dao.DataTypeEnum.dbInteger
                    TypeStr = "SHORT"
                Case dao.DataTypeEnum.dbText
                    TypeStr = "TEXT"
                Case dao.DataTypeEnum.dbBoolean
                    TypeStr = "LOGICAL"
                Case dao.DataTypeEnum.dbDate
                    TypeStr = "DATE"
                Case dao.DataTypeEnum.dbMemo
                    TypeStr = "MEMO"
                Case Else
                    MsgBox("TableFieldChangeType - Unknown data type = " & NewDataType.ToString)
                    Exit Sub
            End Select
            Sql = "ALTER TABLE " & TableName & _
                  " ALTER COLUMN " & FieldName & " " & TypeStr
            dbs.Execute(Sql)
        Catch ex As Exception
            Dim s As String = _
                    "Database = " & dbs.Name & vbCrLf & _
                    "Table = " & TableName & vbCrLf & _
                    "Field = " & FieldName & vbCrLf & _
                    "Sql = " & Sql
            ExceptionMessage(ex, s)
        End Try
    End Sub
    ''' <summary>
    ''' Reads each row's field as text, converts it with CDate and writes back JustTheDate's result
    ''' only when it differs. Text that CDate cannot convert raises an exception, which ends the
    ''' loop through the Catch.
    ''' </summary>
    Public Sub TableFieldRemoveTimeFromDate(ByRef dbs As dao.Database, _
                                            ByVal TableName As String, _
                                            ByVal FieldName As String)
        ' Declared outside the Try so the Catch can close a recordset that is already open.
        Dim rs As dao.Recordset = Nothing
        Try
            Dim FileNotFound As Boolean
            rs = RecordsetOpenTable(dbs, TableName, FileNotFound, 0)
            ' If the table is not found, the routine returns without touching any rows.
            If FileNotFound Then Exit Sub
            With rs
                ' The count is checked first because MoveFirst on an empty recordset raises an
                ' error.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        Dim d1 As Date = CDate(RsGet_TextOrEmpty(rs, FieldName))
                        Dim d2 As Date = JustTheDate(d1)
                        If d1 <> d2 Then
                            ' DAO needs Edit before a field change and Update after it to save the
                            ' row.
                            .Edit()
                            RsUpdate_Date(rs, FieldName, d2, 0)
                            .Update()
                        End If
                        .MoveNext()
                    Loop
                End If
            End With
            RecordsetClose(rs)
        Catch ex As Exception
            If rs IsNot Nothing Then RecordsetClose(rs)
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '=============================================================================

    Private Sub MeDatabaseRefresh(ByRef dbs As dao.Database)
        ' The path is read before closing, because it is needed to reopen. Assigning to the ByRef
        ' dbs replaces the caller's database object with the reopened one.
        Try
            'Close and Re-Open the Database to force it to refresh.
            Dim DatabasePathname As String = dbs.Name
            Dim FileNotFound As Boolean
            MdbDatabaseClose(dbs)
            dbs = MdbDatabaseOpen(DatabasePathname, FileNotFound)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Scans the fields for an exact name match and stops at the first hit. If no field matches,
    ''' nothing changes, but the refresh still runs.
    ''' </summary>
    Public Sub TableFieldAllowZeroLength(ByRef dbs As dao.Database, _
                                         ByVal TableName As String, _
                                         ByVal FieldName As String, _
                                         ByVal AllowZeroLengthFlag As Boolean)
        Try
            Dim dbst As dao.TableDef = dbs.TableDefs(TableName)
            For Each dbsf As dao.Field In dbst.Fields
                If dbsf.Name = FieldName Then
                    dbsf.AllowZeroLength = AllowZeroLengthFlag
                    Exit For
                End If
            Next
            MeDatabaseRefresh(dbs)
            dbst = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
