' Wraps DAO database work for the rest of the program: creating, opening and closing database
' files, opening recordsets by table name or SQL, running action statements, building and
' inspecting table schemas, and reading or writing single cell values. Most query helpers follow
' one path: build a SQL string, open it with RecordsetOpenSql, call MoveFirst and read the first
' row, then release it with RecordsetClose. RecordsetOpenSql and RecordsetOpenTable set the
' caller's error flag and the shared RecordSetOpenLastErrorCode, then rethrow most failures as new
' exceptions. The calling helpers catch these, hand them to ExceptionMessage and return a default
' such as -1, 0 or an empty string. A Database must first come from MdbDatabaseCreate,
' MdbDatabaseOpen or MdbDatabaseOpenReadonly, and should be released with MdbDatabaseClose.
Imports DAO

Namespace sqrot
Module DatabaseRout2X

    ''' <summary>
    ''' Passed as the extra text to ExceptionMessage just before RecordsetOpenTable throws its own
    ''' exception, so the first report points the user at the message that follows.
    ''' </summary>
    Private Const MORE_INFO_TEXT As String = _
        "===  ADDITIONAL ERROR INFORMATION IN NEXT MESSAGE BOX  ==="

    ''' <summary>
    ''' Shared by every caller and overwritten on each call to RecordsetOpenTable or
    ''' RecordsetOpenSql: 0 means success, -1 a Nothing database, -2 a missing table, and any other
    ''' value is the Err.Number from the failure. Read it straight after the call, before another
    ''' open resets it.
    ''' </summary>
    Public RecordSetOpenLastErrorCode As Integer = 0 ' make available to routines using these routines

    ''' <summary>
    ''' Returns the largest value now stored in FieldName, or -1 when the open is flagged as failed,
    ''' when no row comes back, or when an exception is caught. The result is a MAX over the stored
    ''' rows, so after deletions it can differ from the engine's next counter value.
    ''' </summary>
    Public Function DbLastAutoIncrementValue(ByRef dbs As Database, _
                                             ByVal TableName As String, _
                                             ByVal FieldName As String) As Integer

        Dim AutoIncrement As Integer = -1
        Dim RecordSetOpenErrorFlag As Boolean

        Dim Rst As Recordset
        Dim SqlStr As String = String.Empty

        Try

            ' TableName and FieldName go into the SQL text exactly as given, so names needing
            ' brackets must already include them.
            SqlStr = "SELECT MAX(" & FieldName & ") AS MaxIncrement FROM " & _
                    TableName

            Rst = RecordsetOpenSql(dbs, SqlStr, RecordSetOpenErrorFlag)

            ' The flag is only True here when RecordsetOpenSql met a Nothing database; other open
            ' failures arrive as exceptions and are handled by the Catch below.
            If RecordSetOpenErrorFlag Then Return AutoIncrement

            If Rst.RecordCount > 0 Then
                With Rst
                    ' RecordsetOpenSql has already moved to the last row to fill RecordCount, so
                    ' the cursor must return to the first (and only) aggregate row before it is
                    ' read.
                    .MoveFirst()
                    AutoIncrement = RsGet_Int32OrNegOne(Rst, "MaxIncrement")
                End With
            End If

            RecordsetClose(Rst)

        Catch ex As Exception
            ExceptionMessage(ex, SqlStr)
        End Try

        Return AutoIncrement

    End Function

    ''' <summary>
    ''' Creates a new encrypted database with general-language collation in the default workspace.
    ''' OpenErrorFlag starts True and only turns False once CreateDatabase returns, so the caller
    ''' must check it rather than the return value alone. FunctionName only labels the
    ''' folder-not-found message.
    ''' </summary>
    Public Function MdbDatabaseCreate(ByVal DatabasePathname As String, _
                                      ByRef OpenErrorFlag As Boolean, _
                                      Optional ByVal FunctionName As String = "") As Database
        Dim dbs As Database = Nothing

        OpenErrorFlag = True ' default to failure

        Try
            Dim FolderPathname As String = FolderFromPathname(DatabasePathname, 0)

            ' An empty or Nothing label falls back to this method's own name.
            If String.IsNullOrEmpty(FunctionName) Then FunctionName = "MdbDatabaseCreate"
            ' FolderNotFound gets the folder returned by FolderFromPathname; when it returns True
            ' the method gives back Nothing with the flag still True, and CreateDatabase is never
            ' tried.
            If FolderNotFound(FunctionName, FolderPathname, "Folder", 0, _
                "Unable to create database.") Then Return dbs

            ' Workspaces(0) is the default workspace that the engine creates, so no explicit
            ' workspace setup is needed.
            Dim DBEng As New DBEngine
            Dim Wsp As Workspace = DBEng.Workspaces(0)

            dbs = Wsp.CreateDatabase(DatabasePathname, _
                LanguageConstants.dbLangGeneral, _
                DatabaseTypeEnum.dbEncrypt)
            OpenErrorFlag = False       : 'success

        Catch ex As Exception
            ' Err.Number is read inside the Catch, where VB has already copied the caught
            ' exception into the Err object.
            If (Err.Number = 429) Then ' ActiveX component can't create object
                MeError429("MdbDatabaseCreate, file = " & DatabasePathname)
            Else
                ExceptionMessage(ex, "Database = '" & DatabasePathname & "'")
            End If
        End Try

        Return dbs

    End Function

    ''' <summary>
    ''' Opens an existing database for shared read/write use. It returns Nothing with OpenErrorFlag
    ''' left True when the path is empty, when the file is reported read-only, or when opening
    ''' throws; each case is shown to the user here.
    ''' </summary>
    Public Function MdbDatabaseOpen(ByVal DatabasePathname As String, _
                                    ByRef OpenErrorFlag As Boolean) As Database

        Dim dbs As Database = Nothing

        OpenErrorFlag = True ' default to failure

        Try
            If String.IsNullOrEmpty(DatabasePathname) Then
                MsgBox("MdbDatabaseOpen - Pathname not specified")
                Exit Function
            End If

            ' A file that FileIsReadonly reports as read-only is refused up front with its own
            ' message, because this function asks for write access. MdbDatabaseOpenReadonly is the
            ' route for such files.
            If FileIsReadonly(DatabasePathname) Then
                Dim Msg As String = "Database is Readonly" & vbCrLf & vbCrLf & _
                                DatabasePathname
                MyMsgBox2(Msg, MsgBoxStyle.Exclamation, "Open Error", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                Exit Function
            End If

            Dim DBEng As New DBEngine
            ' OpenDatabase arguments: False for the options argument (not exclusive) and False for
            ' read-only.
            dbs = DBEng.OpenDatabase(DatabasePathname, False, False)
            OpenErrorFlag = False       : 'success

        Catch ex As Exception
            If (Err.Number = 429) Then ' ActiveX component can't create object
                MeError429("MdbDatabaseOpen, file = " & DatabasePathname)
            Else
                ExceptionMessage(ex, "Database = '" & DatabasePathname & "'")
            End If
        End Try

        Return dbs

    End Function

    ''' <summary>
    ''' Same flow as MdbDatabaseOpen, minus the read-only file check, and the database is opened
    ''' with read-only set to True, so writes through the returned object fail.
    ''' </summary>
    Public Function MdbDatabaseOpenReadonly(ByVal DatabasePathname As String, _
                                            ByRef OpenErrorFlag As Boolean) As Database

        Dim dbs As Database = Nothing

        OpenErrorFlag = True ' default to failure

        Try
            If String.IsNullOrEmpty(DatabasePathname) Then
                MsgBox("MdbDatabaseOpenReadonly - Pathname not specified")
                Exit Function
            End If

            Dim DBEng As New DBEngine
            ' The third argument True requests read-only access; the second (False) keeps the open
            ' non-exclusive.
            dbs = DBEng.OpenDatabase(DatabasePathname, _
                     False, True)
            OpenErrorFlag = False       : 'success

        Catch ex As Exception
            If (Err.Number = 429) Then ' ActiveX component can't create object
                MeError429("MdbDatabaseOpenReadonly, file = " & DatabasePathname)
            Else
                ExceptionMessage(ex, "Database = '" & DatabasePathname & "'")
            End If
        End Try

        Return dbs

    End Function

    ''' <summary>
    ''' Closes the database and clears the caller's variable through ByRef, so a second call on the
    ''' same variable does nothing. A Nothing argument is accepted and ignored.
    ''' </summary>
    Public Sub MdbDatabaseClose(ByRef dbs As Database)

        Try
            If dbs Is Nothing Then Return
            dbs.Close()
            ' Clearing the reference here is what lets a caller's later Is Nothing checks tell
            ' that the database was closed.
            dbs = Nothing
        Catch ex As Exception
            ' Shows the database name first so the following exception report can be tied to a
            ' particular file.
            MsgBox("Name = " & dbs.Name)
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Opens all rows of a table. OptionMask value 0 routes through RecordsetOpenSql as SELECT *.
    ''' Value 1 opens the named table directly as a table-type recordset. Value 3 (bits 1 and 2)
    ''' opens it directly as a dynaset. Direct opens use pessimistic locking. Bit 2 alone has no
    ''' effect, because bit 1 is tested first. A table that TableExists cannot find, or a Nothing
    ''' database, returns Nothing with the flag set. Other failures set the flag and the error code
    ''' and are then rethrown.
    ''' </summary>
    Public Function RecordsetOpenTable(ByRef dbs As Database, _
                ByVal TableName As String, _
                ByRef OpenErrorFlag As Boolean, _
                Optional ByVal OptionMask As Short = 0) As Recordset

        OpenErrorFlag = False : 'assume success
        RecordSetOpenLastErrorCode = 0 ' if error occures -- value of Err.Number

        Try
            'OptionMask  * bit 1 = open the table directly instead of through SQL
            '            * bit 2 = open as dynaset instead of table-type recordset

            If dbs Is Nothing Then
                Dim Msg3 As String = "Database = Nothing" & vbCrLf & "TableName = " & TableName
                MyMsgBox2NoReturn(Msg3, MsgBoxStyle.Critical, "Error in RecordsetOpenTable", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                ' Negative codes are chosen so they cannot clash with a real Err.Number, letting
                ' callers tell pre-checks from engine errors.
                RecordSetOpenLastErrorCode = -1
                OpenErrorFlag = True
                Return Nothing
            End If

            ' TableExists also accepts saved query names, so a query name passes this check too.
            If Not TableExists(dbs, TableName) Then
                Dim Msg3 As String = "Table not found in database" & vbCrLf & vbCrLf & _
                    "Database = " & dbs.Name & vbCrLf & "TableName = " & TableName
                MyMsgBox2NoReturn(Msg3, MsgBoxStyle.Critical, "Error in RecordsetOpenTable", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                RecordSetOpenLastErrorCode = -2
                OpenErrorFlag = True
                Return Nothing
            End If

            ' Example: OptionMask 0 or 2 leaves bit 1 clear and takes the SQL path; 1 opens a
            ' table-type recordset; 3 opens a dynaset.
            If (OptionMask And 1) = 0 Then
                Return RecordsetOpenSql(dbs, "SELECT * FROM " & TableName, _
                                        OpenErrorFlag)
            Else
                If (OptionMask And 2) <> 0 Then
                    Dim Rst As Recordset = dbs.OpenRecordset(TableName, RecordsetTypeEnum.dbOpenDynaset, _
                        0, _
                        LockTypeEnum.dbPessimistic)
                    ' MoveLast also makes RecordCount report the full row count; any error, such
                    ' as on an empty result, is ignored so the recordset is still returned.
                    Try
                        'avoids error "Information from the last record is required"
                        Rst.MoveLast(0)
                    Catch
                    End Try
                    Return Rst
                Else
                    Dim Rst As Recordset = dbs.OpenRecordset(TableName, RecordsetTypeEnum.dbOpenTable, _
                        0, _
                        LockTypeEnum.dbPessimistic)
                    Try
                        'avoids error "Information from the last record is required"
                        Rst.MoveLast(0)
                    Catch
                    End Try
                    Return Rst
                End If
            End If

        Catch ex As Exception
            ' Flag, error code and Nothing return value are set before the throw, so a caller that
            ' catches the exception can still inspect them.
            OpenErrorFlag = True
            RecordSetOpenLastErrorCode = Err.Number ' set for caller inspection
            RecordsetOpenTable = Nothing
            ExceptionMessage(ex, MORE_INFO_TEXT)
            Dim ErrMsg As String = _
                ex.Message & vbCrLf & vbCrLf & _
                "RecordsetOpenTable" & vbCrLf & _
                "TableName = " & TableName

            ' A new exception carries only the message text plus the table name; the original
            ' exception object and its type are not attached.
            Throw New Exception(ErrMsg)
        End Try

    End Function

    ''' <summary>
    ''' Opens a recordset for any SQL SELECT or table name with DAO's default recordset type, then
    ''' moves to the last row so RecordCount is complete. A Nothing database returns Nothing with
    ''' the flag set and code -1. Any other failure sets the flag and code, then throws a new
    ''' exception carrying the SQL text. The one exception is errors 3078, 3043 or 3044 with
    ''' OptionMask bit 1 set, where it returns Nothing quietly, so callers can probe whether tables
    ''' and fields exist by checking the flag.
    ''' </summary>
    Public Function RecordsetOpenSql(ByRef dbs As Database, ByVal SqlStr As String, _
                ByRef OpenErrorFlag As Boolean, _
                Optional ByVal OptionMask As Short = 0) As Recordset

        OpenErrorFlag = False   : 'assume success
        RecordSetOpenLastErrorCode = 0 ' if error occures -- value of Err.Number
        'OptionMask bit 1: Suppress MsgBox if DAO 3043, 3044 or 3078 error

        Try
            If dbs Is Nothing Then
                Dim Msg3 As String = "Database = Nothing" & vbCrLf & vbCrLf & _
                    "SQL = " & BreakUpOutputLine(SqlStr, 0, 12, 120, 1)
                MyMsgBox2NoReturn(Msg3, MsgBoxStyle.Critical, "Error in RecordsetOpenSql", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                RecordSetOpenLastErrorCode = -1
                OpenErrorFlag = True
                Return Nothing
            End If

            Dim Rst As Recordset = _
                dbs.OpenRecordset(SqlStr)

            ' After MoveLast the cursor sits on the last row, so every caller that reads data
            ' first calls MoveFirst.
            Try
                'avoids error "Information from the last record is required"
                Rst.MoveLast(0)
            Catch
            End Try

            Return Rst

        Catch ex As Exception
            OpenErrorFlag = True
            RecordSetOpenLastErrorCode = Err.Number ' set for caller inspection
            ' Assigning the function name sets the value returned by the quiet Exit Function
            ' below.
            RecordsetOpenSql = Nothing
            Select Case Err.Number
                Case 3078, 3043, 3044 ' DAO errors - table or field missing
                    ' Exit Function here returns before the throw below, so with bit 1 set these
                    ' three errors produce no message box and no exception, only the flag and
                    ' RecordSetOpenLastErrorCode.
                    If (OptionMask And 1) Then
                        'special case - use error strings to test if tables & fields exists
                        Exit Function
                    Else
                        MsgBox("RecordsetOpenSql, Err.Number = " & Err.Number & _
                            vbCrLf & vbCrLf & "SQL = " & BreakUpOutputLine(SqlStr, 0, 12, 120, 1) & _
                            vbCrLf & vbCrLf & Err.Description)
                    End If
            End Select
            ' Without bit 1, the three listed errors get a MsgBox and then also this thrown
            ' exception, so the caller's handler reports them a second time.
            Dim ErrMsg As String = ex.Message & vbCrLf & vbCrLf & _
                "RecordsetOpenSql" & vbCrLf & _
                "SQL = " & BreakUpOutputLine(SqlStr, 0, 12, 120, 1) & vbCrLf

            Throw New Exception(ErrMsg)
        End Try

    End Function

    ''' <summary>
    ''' Closes a recordset and clears the caller's variable through ByRef; Nothing is accepted, so
    ''' it is harmless after a failed open or a second call.
    ''' </summary>
    Public Sub RecordsetClose(ByRef Rst As Recordset)

        Try
            If Rst Is Nothing Then Return
            Rst.Close()
            Rst = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes all rows but keeps the table and its schema. A name that TableExists does not find
    ''' is skipped silently. A failure from SqlExecute is caught and handed to ExceptionMessage
    ''' instead of reaching the caller.
    ''' </summary>
    Public Sub TableClearContents(ByRef dbs As Database, ByVal TableName As String)

        Try
            If Not TableExists(dbs, TableName) Then Return
            SqlExecute(dbs, "DELETE FROM " & TableName)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Removes a table definition, then checks again to confirm the table is gone. A name that was
    ''' never present is a silent no-op.
    ''' </summary>
    Public Sub TableDelete(ByRef dbs As Database, ByVal TableName As String)

        Try
            If TableExists(dbs, TableName) Then dbs.TableDefs.Delete(TableName)
            ' The second lookup is the real success test: a name still visible through TableExists
            ' (for example a saved query, which TableDefs.Delete does not remove) raises the
            ' warning.
            If TableExists(dbs, TableName) Then
                ' failure
                Dim Msg5 As String = "Unable to delete table " & vbCrLf & vbCrLf & TableName
                MyMsgBox2NoReturn(Msg5, MsgBoxStyle.Exclamation, "Delete Table Error", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Tests for a name by reading it through TableDefs and, failing that, QueryDefs; a lookup that
    ''' throws means not found. So saved queries count as existing, and the result is False only
    ''' when both lookups throw.
    ''' </summary>
    Public Function TableExists(ByRef dbs As Database, ByVal TableName As String) As Boolean

        Dim TempStr As String

        Try
            ' Only the lookup's success matters; TempStr is just a target for the Name read that
            ' forces the collection access.
            TempStr = dbs.TableDefs(TableName).Name
            Return True
        Catch ex As Exception
            Try
                TempStr = dbs.QueryDefs(TableName).Name
                Return True
            Catch ex2 As Exception
            End Try
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Appends a Long field to the TableDef, marked auto-increment unless OptionMask bit 1 is set.
    ''' No Index object is made here. PrimaryKeyErrorFlag stays True if creating or appending the
    ''' field throws. The field is only stored once the TableDef itself is appended to a database.
    ''' </summary>
    Public Sub TableCreatePrimaryKeyIndex(ByRef Tbl As TableDef, _
                ByVal IndexName As String, ByVal FieldName As String, _
                ByRef PrimaryKeyErrorFlag As Boolean, _
                Optional ByVal OptionMask As Short = 0)

        'OptionMask
        '   bit 1: no dbAutoIncrField. This should not be used.

        Dim DaoFld As DAO.Field

        Try
            PrimaryKeyErrorFlag = True      ' default to failure

            DaoFld = Tbl.CreateField(FieldName, DataTypeEnum.dbLong)
            ' The attribute must be set before Fields.Append; once appended, DAO field attributes
            ' can no longer be changed freely.
            If (OptionMask And 1) = 0 Then
                DaoFld.Attributes = FieldAttributeEnum.dbAutoIncrField
            End If
            Tbl.Fields.Append(DaoFld)

            PrimaryKeyErrorFlag = False     ' no error condition

        Catch ex As Exception
            ExceptionMessage(ex, "Field = " & FieldName)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a single-field index whose name is the field name and appends it to the table. Error
    ''' 3057 is passed over silently; any other failure is handed to ExceptionMessage with the table
    ''' and field names.
    ''' </summary>
    Public Sub TableCreateIndexFromOneField( _
        ByRef Tbl As TableDef, _
        ByVal FieldName As String)

        Dim DaoNdx As DAO.Index

        Try
            DaoNdx = Tbl.CreateIndex(FieldName)
            With DaoNdx
                ' The index's field entry comes from the index's own CreateField, which links it
                ' to the table column named FieldName. The dbLong type given here is what DAO puts
                ' on that index-field entry.
                .Fields.Append(.CreateField(FieldName, DataTypeEnum.dbLong))
            End With
            Tbl.Indexes.Append(DaoNdx)

        Catch ex As Exception
            If Err.Number = &HBF1 Then
                ' error 3057 is ignored
            Else
                Dim ErrMsg As String = _
                   "Table = " & Tbl.Name.ToString & vbCrLf & "Field = " & FieldName
                ExceptionMessage(ex, ErrMsg)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Creates and appends one field of the given DAO type. OptionMask bit 1 lets text fields store
    ''' empty strings. MaxLenStr above zero sets the field size, for example 50 for a text column.
    ''' The default -1 leaves DAO's default size.
    ''' </summary>
    Public Sub TableAddField(ByRef Tbl As TableDef, ByVal FieldName As String, _
                             ByVal DaoFieldType As DataTypeEnum, _
                             Optional ByVal OptionMask As Short = 0, _
                             Optional ByVal MaxLenStr As Integer = -1)

        'OptionMask bit 1: yes also set AllowZeroLength = True

        Try
            Dim DaoFld As DAO.Field = Tbl.CreateField(FieldName, DaoFieldType)
            If (OptionMask And 1) <> 0 Then DaoFld.AllowZeroLength = True
            If MaxLenStr > 0 Then DaoFld.Size = MaxLenStr
            Tbl.Fields.Append(DaoFld)

        Catch ex As Exception
            ExceptionMessage(ex, "Field = " & FieldName)
        End Try

    End Sub

    ''' <summary>
    ''' Reruns the recordset's query and moves to the last row, so RecordCount again reflects every
    ''' row. Requery sits outside the Try, so its errors reach the caller; only the MoveLast error
    ''' is swallowed.
    ''' </summary>
    Public Sub RecordSetRequery(ByRef Rst As Recordset)

        Rst.Requery()
        Try
            Rst.MoveLast(0)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Finds a table's key field in two passes. First it returns the first field that
    ''' FieldIsAutoIncrement accepts. Otherwise it takes the first field, but only when its name
    ''' ends in "Id" or "Index", checked case-sensitively; "CustomerId" passes, "customerid" does
    ''' not. When neither pass succeeds, or a lookup throws, it returns an empty string, and only
    ''' with OptionMask bit 1 does it show a "Primary field not found" message.
    ''' </summary>
    Public Function TablePrimaryFieldGetName(ByRef dbs As Database, _
                ByVal TableName As String, _
                Optional ByVal OptionMask As Short = 0) As String

        Dim PrimaryFieldName As String
        Dim PrimaryRecNumber As Integer
        Dim MyTableDef As TableDef

        Try
            MyTableDef = dbs.TableDefs(TableName)
            'look for the auto increment field
            For PrimaryRecNumber = 0 To MyTableDef.Fields.Count - 1
                If FieldIsAutoIncrement(MyTableDef.Fields(PrimaryRecNumber)) Then
                    ' The caller text passed along includes the table name and field position, so
                    ' a failed name read points at the exact column.
                    Return DbFieldToFieldName(MyTableDef.Fields(PrimaryRecNumber), _
                        "TablePrimaryFieldGetName - " & TableName & " field " & PrimaryRecNumber)
                End If
            Next

            'second try -- just return the first field
            PrimaryFieldName = DbFieldToFieldName(MyTableDef.Fields(0))
            ' A table with no fields makes Fields(0) throw, which lands in the Catch and then the
            ' failure path below.
            If PrimaryFieldName.EndsWith("Id") Then Return PrimaryFieldName
            If PrimaryFieldName.EndsWith("Index") Then Return PrimaryFieldName
            MyTableDef = Nothing

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        'failure
        If (OptionMask And 1) Then
            Dim Msg As String = "Primary field not found" & vbCrLf & vbCrLf & _
                "Table = " & TableName
            MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
        End If

        Return String.Empty

    End Function

    ''' <summary>
    ''' Turns a DAO type into the source-code name of its enum member. It handles ten types and
    ''' pairs with FieldTypeStrToDaoFieldType for round trips. Any other type yields "Unknown
    ''' FieldType=" followed by the enum's ToString text.
    ''' </summary>
    Public Function DaoFieldTypeToFieldTypeStr(ByVal DaoFieldType As DataTypeEnum) As String

        Select Case DaoFieldType

            Case DataTypeEnum.dbBoolean
                Return "dbBoolean"

            Case DataTypeEnum.dbInteger
                Return "dbInteger"

            Case DataTypeEnum.dbLong
                Return "dbLong"

            Case DataTypeEnum.dbText
                Return "dbText"

            Case DataTypeEnum.dbSingle
                Return "dbSingle"

            Case DataTypeEnum.dbDouble
                Return "dbDouble"

            Case DataTypeEnum.dbDate
                Return "dbDate"

            Case DataTypeEnum.dbMemo
                Return "dbMemo"

            Case DataTypeEnum.dbLongBinary
                Return "dbLongBinary"

            Case DataTypeEnum.dbBigInt
                Return "dbBigInt"

            Case Else
                Return "Unknown FieldType=" & DaoFieldType.ToString
        End Select

    End Function

    ''' <summary>
    ''' Reverse of DaoFieldTypeToFieldTypeStr for the same ten names. Matching is exact, so "dbtext"
    ''' or " dbText" falls to the default.
    ''' </summary>
    Public Function FieldTypeStrToDaoFieldType(ByVal PassedStr As String) As DataTypeEnum

        Select Case PassedStr

            Case "dbBoolean"
                Return DataTypeEnum.dbBoolean

            Case "dbInteger"
                Return DataTypeEnum.dbInteger

            Case "dbLong"
                Return DataTypeEnum.dbLong

            Case "dbText"
                Return DataTypeEnum.dbText

            Case "dbSingle"
                Return DataTypeEnum.dbSingle

            Case "dbDouble"
                Return DataTypeEnum.dbDouble

            Case "dbDate"
                Return DataTypeEnum.dbDate

            Case "dbMemo"
                Return DataTypeEnum.dbMemo

            Case "dbLongBinary"
                Return DataTypeEnum.dbLongBinary

            Case "dbBigInt"
                Return DataTypeEnum.dbBigInt

            Case Else
                ' dbGUID serves as the not-found result, so callers test for it; a real GUID type
                ' cannot round-trip through these two functions.
                Return DataTypeEnum.dbGUID ' note: returns NOT FOUND value
        End Select

    End Function

    ''' <summary>
    ''' Maps the same ten DAO types to the type keywords used in this engine's DDL statements, such
    ''' as those in ValidatePrimaryKey. Text maps to VARCHAR with no length.
    ''' </summary>
    Public Function DaoFieldTypeToAccessFieldTypeStr(ByVal DaoFieldType As DataTypeEnum) As String

        Select Case DaoFieldType

            Case DataTypeEnum.dbBoolean
                Return "LOGICAL"

            Case DataTypeEnum.dbInteger
                Return "SHORT"

            Case DataTypeEnum.dbLong
                Return "LONG"

            Case DataTypeEnum.dbText
                Return "VARCHAR"

            Case DataTypeEnum.dbSingle
                Return "SINGLE"

            Case DataTypeEnum.dbDouble
                Return "DOUBLE"

            Case DataTypeEnum.dbDate
                Return "DATETIME"

            Case DataTypeEnum.dbMemo
                Return "LONGTEXT"

            Case DataTypeEnum.dbLongBinary
                Return "LONGBINARY"

            Case DataTypeEnum.dbBigInt
                ' The asterisks set the big-integer case apart from the plain keywords, so the
                ' returned string is not a usable type keyword as it stands.
                Return "*BIGINT*"

            Case Else
                Return "Unknown FieldType=" & DaoFieldType.ToString
        End Select

    End Function

    ''' <summary>
    ''' Maps the same ten DAO types to column types for the other SQL dialect named by this
    ''' function. All text becomes VARCHAR(255) whatever the source field size, and memo becomes
    ''' LONGTEXT.
    ''' </summary>
    Public Function DaoFieldTypeToMySqlFieldTypeStr(ByVal DaoFieldType As DataTypeEnum) As String

        Select Case DaoFieldType

            Case DataTypeEnum.dbBoolean
                Return "TINYINT"

            Case DataTypeEnum.dbInteger
                Return "SMALLINT"

            Case DataTypeEnum.dbLong
                Return "INT"

            Case DataTypeEnum.dbText
                Return "VARCHAR(255)"

            Case DataTypeEnum.dbSingle
                Return "FLOAT"

            Case DataTypeEnum.dbDouble
                Return "DOUBLE"

            Case DataTypeEnum.dbDate
                Return "DATETIME"

            Case DataTypeEnum.dbMemo
                Return "LONGTEXT"

            Case DataTypeEnum.dbLongBinary
                Return "LONGBLOB"

            Case DataTypeEnum.dbBigInt
                Return "BIGINT"

            Case Else
                Return "Unknown FieldType=" & DaoFieldType.ToString
        End Select

    End Function

    ''' <summary>
    ''' Runs an action query through Database.Execute with no recordset. On failure it throws a new
    ''' exception holding the engine message and the reformatted SQL, unless OptionMask bit 1 is
    ''' set, in which case the error is dropped and the caller gets no sign of it.
    ''' </summary>
    Public Sub SqlExecute(ByRef dbs As Database, _
                    ByVal SqlStr As String, _
                    Optional ByVal OptionMask As Short = 0)
        ' * executes without a record set
        ' * OptionMask bit 1: errors are ignored instead of thrown

        Try
            dbs.Execute(SqlStr)

        Catch ex As Exception
            If (OptionMask And 1) = 0 Then
                Dim ErrMsg As String = ex.Message & vbCrLf & vbCrLf & _
                    "via SqlExecute" & vbCrLf & vbCrLf & _
                    "SQL (buol) = " & BreakUpOutputLine(SqlStr, 0, 12, 120, 1)
                Throw New Exception(ErrMsg)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Lets callers branch on specific engine error codes without a Try block. ValidatePrimaryKey
    ''' uses it to treat 3283 as already done. Only the Err.Number is returned; the message text is
    ''' lost.
    ''' </summary>
    Public Function SqlExecute2(ByRef dbs As Database, ByVal SqlStr As String) As Integer

        'returns 0 on success, otherwise the error number

        Try
            dbs.Execute(SqlStr)
            Return 0 'success
        Catch ex As Exception
            Return Err.Number
        End Try

    End Function

    ''' <summary>
    ''' Probes a file by opening and at once closing it. MdbDatabaseOpen shows its own messages on
    ''' failure, so a False result is not silent to the user.
    ''' </summary>
    Public Function DatabaseCanBeOpened(ByVal DatabasePathname As String) As Boolean

        Dim OpenErrorFlag As Boolean

        Try
            Dim ddb As Database = MdbDatabaseOpen(DatabasePathname, OpenErrorFlag)
            If OpenErrorFlag Then Return False
            MdbDatabaseClose(ddb)
            Return True
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Error 429 is raised when the 32-bit DAO engine cannot be created, so this message names the
    ''' Target CPU project setting. MMB2.DATABASE picks that message category in MyMsgBox2NoReturn.
    ''' </summary>
    Private Sub MeError429(ByVal ExtraStr As String)

        Dim ErrMsg4 As String = "Visual Studio - Projects | Properties | Compile | Advanced | Target CPU" & _
        vbCrLf & "must be X86 for DAO" & vbCrLf & vbCrLf & ExtraStr
        MyMsgBox2NoReturn(ErrMsg4, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.DATABASE, 0, 0, 0, "", "", "")

    End Sub

    ''' <summary>
    ''' Copies a table's rows and columns into a new table with SELECT INTO. OptionMask bit 1 first
    ''' drops any existing destination through TableDelete. Without it, an existing destination
    ''' makes the statement fail, and the exception from SqlExecute is caught and handed to
    ''' ExceptionMessage.
    ''' </summary>
    Public Sub TableCopy(ByRef dbs As Database, ByVal SourceTableName As String, _
                     ByVal DestTableName As String, ByVal OptionMask As Short)

        Try
            'OptionMask
            '   bit 1: drop DestTableName if it exists
            Dim SqlStr As String

            If (OptionMask And 1) <> 0 Then
                ' don't care if the table exists within this option
                TableDelete(dbs, DestTableName)
            End If

            'sql code does not delete desination table
            SqlStr = "SELECT * INTO " & DestTableName & " FROM " & SourceTableName
            ' SELECT INTO copies the data and column types, not indexes or primary keys;
            ' ValidatePrimaryKey can add a key afterwards.
            SqlExecute(dbs, SqlStr)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Tries DDL statements in turn until one succeeds or reports 3283. Step 1 creates a primary
    ''' unique index named idx_ plus the field name. Step 2, by default, makes the column
    ''' AUTOINCREMENT PRIMARY KEY, then COUNTER; with OptionMask bit 1 it makes it LONG PRIMARY KEY.
    ''' The last step is int NOT NULL PRIMARY KEY. Only when every step fails is a message shown.
    ''' Any exception is swallowed silently.
    ''' </summary>
    Public Sub ValidatePrimaryKey(ByRef dbs As Database, _
                ByVal TableName As String, ByVal FieldName As String, _
                Optional ByVal OptionMask As Short = 0)

        'OptionMask bit 1: Long Int used.
        '   else (default) use incremental auto integer (Counter or Autonumber)

        Try
            Dim SqlStr As String
            Dim ErrorNumber As Integer

            '3283 errors: occures when a primary key index already exists for the field.

            SqlStr = "CREATE UNIQUE INDEX idx_" & FieldName & _
                    " ON " & TableName & _
                    " (" & FieldName & ") WITH PRIMARY"
            ' A zero here (index newly created) does not end the method; only 3283 does, so the
            ' ALTER steps below still run after a successful CREATE.
            ErrorNumber = SqlExecute2(dbs, SqlStr)

            If ErrorNumber = 3283 Then
                'this is a common error. If we get it, do nothing, its' success
                Exit Sub
            End If

            If (OptionMask And 1) = 0 Then
                SqlStr = "ALTER TABLE " & TableName & _
                    " ALTER COLUMN " & FieldName & _
                    " AUTOINCREMENT PRIMARY KEY"
                ErrorNumber = SqlExecute2(dbs, SqlStr)
                ' In the auto-increment branch a 3283 reply is not taken as success, so it falls
                ' through to the COUNTER attempt.
                If ErrorNumber = 0 Then
                    Exit Sub
                End If

                SqlStr = "ALTER TABLE " & TableName & _
                    " ALTER COLUMN " & FieldName & _
                    " COUNTER"
                ErrorNumber = SqlExecute2(dbs, SqlStr)

                If ErrorNumber = 0 Then
                    ' alias for autonumber
                    Exit Sub
                End If
            Else
                ' Long Integer
                SqlStr = "ALTER TABLE " & TableName & _
                        " ALTER COLUMN " & FieldName & _
                        " LONG PRIMARY KEY"
                ErrorNumber = SqlExecute2(dbs, SqlStr)
                If ErrorNumber = 0 Or ErrorNumber = 3283 Then Exit Sub
            End If

            ' Reached by both branches when their attempts fail, as the last try with a plain
            ' integer column type.
            SqlStr = "ALTER TABLE " & TableName & _
                    " ALTER COLUMN " & FieldName & _
                    " int NOT NULL PRIMARY KEY"
            ErrorNumber = SqlExecute2(dbs, SqlStr)
            If ErrorNumber = 0 Or ErrorNumber = 3283 Then Exit Sub

            'failure was not an option in above tests
            Dim Stg1 As String = "ValidatePrimaryKey failure" & vbCrLf & vbCrLf & _
                                "Table = " & TableName & vbCrLf & _
                                "Field = " & FieldName
            ' Misc.ProgramVersion's text goes only into the message title.
            Dim Stg2 As String = Misc.ProgramVersion(48)
            MyMsgBox2NoReturn(Stg1, MsgBoxStyle.Exclamation, _
                    "Unexpected Error - " & Stg2, MyMsgBox2X.MMB2.NONE, 10249, 1040, 0, "", "", "")

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads the field property at index 1 as an integer and compares it for exact equality with
    ''' dbAutoIncrField plus dbFixedField. A field carrying any other attribute bit as well
    ''' therefore returns False. Read errors are reported and give False.
    ''' </summary>
    Public Function FieldIsAutoIncrement(ByRef Field As Field) As Boolean

        Try
            Return Convert.ToInt32(Field.Properties(CShort(1)).Value) = _
                        FieldAttributeEnum.dbAutoIncrField + _
                        FieldAttributeEnum.dbFixedField

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Returns True only when an index named FieldName or "Index" plus FieldName has Primary set;
    ''' for field "OrderId" that means index "OrderId" or "IndexOrderId". Primary indexes with other
    ''' names, and indexes covering the field under another name, are not found.
    ''' </summary>
    Public Function FieldIsPrimaryKey(ByRef Tbl As TableDef, ByVal FieldName As String) As Boolean

        Dim IndexNum As Integer

        Try
            With Tbl
                For IndexNum = 0 To .Indexes.Count - 1
                    If (FieldName = .Indexes(IndexNum).Name) Or _
                          ("Index" & FieldName = .Indexes(IndexNum).Name) Then
                        If .Indexes(IndexNum).Primary Then Return True
                    End If
                Next
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Reads the property at index 4 of the field as text. When that read throws, the exception is
    ''' reported with the CalledFrom label, and "&lt;UnknownFieldName&gt;" is returned so the caller
    ''' always gets a string.
    ''' </summary>
    Public Function DbFieldToFieldName(ByRef Field As Field, _
                Optional ByVal CalledFrom As String = "") As String
        'AKA - DaoFieldToFieldName
        Try
            Return Field.Properties(CShort(4)).Value.ToString
        Catch ex As Exception
            Dim ErrMsg As String = "Called from " & CalledFrom
            ExceptionMessage(ex, ErrMsg)
        End Try

        Return "<UnknownFieldName>"

    End Function

    ''' <summary>
    ''' Reads the property at index 3 of the field and casts it to DataTypeEnum. On error it reports
    ''' with the CalledFrom label and returns dbVarBinary as the fallback value.
    ''' </summary>
    Public Function DbFieldToFieldType(ByRef Field As Field, _
            Optional ByVal CalledFrom As String = "") As DataTypeEnum
        Try
            Return CType(Convert.ToInt32(Field.Properties(CShort(3)).Value), DataTypeEnum)
        Catch ex As Exception
            Dim ErrMsg As String = "Called from " & CalledFrom
            ExceptionMessage(ex, ErrMsg)
        End Try

        Return DataTypeEnum.dbVarBinary
    End Function


    ''' <summary>
    ''' Looks for the field in the table of that name; only when the TableDefs lookup itself throws
    ''' does it search a saved query's output fields instead. A table that exists but lacks the
    ''' field returns False without checking any query of the same name.
    ''' </summary>
    Public Function DbFieldExists(ByRef dbs As Database, ByVal TableName As String, _
                ByVal FieldName As String) As Boolean

        Dim FieldNum As Integer

        Try
            'Table Def Code
            With dbs.TableDefs(TableName)
                ' Names are compared with plain = on the field's Name, without trimming.
                For FieldNum = 0 To .Fields.Count - 1
                    If .Fields(FieldNum).Name = FieldName Then
                        Return True
                    End If
                Next
            End With
        Catch ex As Exception
            ' Query output columns carry their alias names, so a column only matches FieldName
            ' when its alias equals that name.
            Try
                'Table Query (SELECT Query) Code
                '   requires alias be named back to field name for this to work
                With dbs.QueryDefs(TableName)
                    For FieldNum = 0 To .Fields.Count - 1
                        If .Fields(FieldNum).Name = FieldName Then
                            Return True
                        End If
                    Next
                End With
            Catch
            End Try
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Returns MAX of the field, or -1 on a failed open or an exception. WhereClause is appended
    ''' directly after the table name, so it must start with a space and the WHERE keyword, for
    ''' example " WHERE Stat = 'A'".
    ''' </summary>
    Public Function DbGetMaxValue(ByRef dbs As Database, ByVal TableName As String, _
                               ByVal FieldName As String, _
                               Optional ByVal WhereClause As String = "") As Integer

        Dim RecordSetOpenErrorFlag As Boolean
        Dim SqlStr As String = String.Empty
        Dim MaxValue As Integer = -1

        Try

            'SELECT MAX(Index) As Maximum FROM tblWork WHERE Stat = 'A';
            SqlStr = "SELECT MAX(" & FieldName & ") AS MaxVal FROM " & _
                    TableName & WhereClause

            Dim Rst As Recordset = _
                    RecordsetOpenSql(dbs, SqlStr, RecordSetOpenErrorFlag)

            If RecordSetOpenErrorFlag Then Return MaxValue

            If Rst.RecordCount > 0 Then
                With Rst
                    .MoveFirst()
                    MaxValue = RsGet_Int32OrNegOne(Rst, "MaxVal")
                End With
            End If

            RecordsetClose(Rst)

        Catch ex As Exception
            ExceptionMessage(ex, SqlStr)
        End Try

        Return MaxValue

    End Function

    ''' <summary>
    ''' Counts non-null values of IdFieldName, with an optional WhereClause appended exactly as in
    ''' DbGetMaxValue. The function name holds the result, so 0 is returned on a failed open, on no
    ''' row, or when an exception is caught.
    ''' </summary>
    Public Function DbTableRecordCount(ByRef dbs As Database, _
          ByVal TableName As String, ByVal IdFieldName As String, _
          Optional ByVal WhereClause As String = "") As Integer

        DbTableRecordCount = 0
        Dim SqlStr As String = String.Empty
        Dim RecordSetOpenErrorFlag As Boolean

        Try

            SqlStr = "SELECT COUNT(" & IdFieldName & ") AS TempCount FROM " & _
                    TableName & WhereClause

            Dim Rst As Recordset = _
                    RecordsetOpenSql(dbs, SqlStr, RecordSetOpenErrorFlag)


            If RecordSetOpenErrorFlag Then Return DbTableRecordCount

            With Rst
                If .RecordCount > 0 Then
                    .MoveFirst()
                    ' A COUNT query always yields one row, so this reads the single TempCount
                    ' value.
                    DbTableRecordCount = RsGet_Int32OrZero(Rst, "TempCount")
                End If
            End With

            RecordsetClose(Rst)

        Catch ex As Exception
            ExceptionMessage(ex, SqlStr)
        End Try

    End Function

    ''' <summary>
    ''' True when at least one row has FieldName equal to the integer FieldValue; False on no match,
    ''' on a failed open, or when an exception is caught, because the result starts False.
    ''' </summary>
    Public Function DbTableRecordExists( _
                ByRef dbs As Database, _
                ByVal TableName As String, _
                ByVal FieldName As String, _
                ByVal FieldValue As Integer) As Boolean

        Dim RecordSetOpenErrorFlag As Boolean
        Dim Rst As Recordset
        Dim SqlStr As String = String.Empty
        DbTableRecordExists = False

        Try

            SqlStr = _
                    "SELECT " & FieldName & _
                    " FROM " & TableName & _
                    " WHERE " & FieldName & " = " & CStr(FieldValue)

            Rst = _
                    RecordsetOpenSql(dbs, SqlStr, RecordSetOpenErrorFlag)


            If RecordSetOpenErrorFlag Then Return False

            ' RecordCount is complete here because RecordsetOpenSql already moved to the last row.
            DbTableRecordExists = Rst.RecordCount > 0

            RecordsetClose(Rst)

        Catch ex As Exception
            ExceptionMessage(ex, SqlStr)
        End Try

    End Function

    ''' <summary>
    ''' Picks a free integer key. It returns MAX plus 1 when that lies in MinValue..MaxValue (or
    ''' when the range is inverted), else the lowest unused value in the range, else -1.
    ''' </summary>
    Public Function DbAvailablePrimaryKeyValue(ByRef dbs As Database, _
                                    ByVal TableName As String, ByVal FieldName As String, _
                                    ByVal MinValue As Integer, ByVal MaxValue As Integer) As Integer

        'check if min & max are proper values
        Dim MinMaxValid As Boolean = (MinValue <= MaxValue)

        Dim RecordSetOpenErrorFlag As Boolean
        Dim SqlStr As String = String.Empty
        Dim CheckValue As Integer ' see code for meaning
        Dim PkValue As Integer ' pk value from recordset value
        Dim FirstAvailableValue As Integer

        Try
            FirstAvailableValue = -1
            ' The space before the closing parenthesis is harmless; the query is equivalent to the
            ' one in DbLastAutoIncrementValue.
            SqlStr = "SELECT MAX(" & FieldName & " ) AS MaxIncrement FROM " & TableName

            Dim Rst As Recordset = _
                    RecordsetOpenSql(dbs, SqlStr, RecordSetOpenErrorFlag)

            If RecordSetOpenErrorFlag Then Return -1

            With Rst
                If .RecordCount > 0 Then
                    .MoveFirst()
                    FirstAvailableValue = RsGet_Int32OrNegOne(Rst, "MaxIncrement")
                End If
            End With

            RecordsetClose(Rst)
            ' A MAX of zero or below, including the -1 default when no row comes back, is clamped
            ' to 0, so the candidate becomes 1. Example: MAX 7 gives candidate 8.
            If FirstAvailableValue <= 0 Then FirstAvailableValue = 0
            FirstAvailableValue += 1

            'comments on logic
            '   1) If min and max are not a valid range, return MaxIncrement + 1
            '   2) If MaxIncrement + 1 is inside the range, return it
            '   3) Otherwise traverse the values inside the range, sorted ascending,
            '       and return the first gap

            '1)
            If Not MinMaxValid Then Return FirstAvailableValue
            '2)
            If FirstAvailableValue >= MinValue And FirstAvailableValue <= MaxValue Then
                Return FirstAvailableValue
            End If

            '3)
            FirstAvailableValue = -1        ' default - no valid value found yet

            ' Example: range 1..5 with MAX 7 (candidate 8, out of range) reads the stored keys 1,
            ' 2, 4, 5 in ascending order for the gap search.
            SqlStr = "SELECT " & FieldName & _
                    " FROM " & TableName & _
                    " WHERE " & FieldName & " >= " & CStr(MinValue) & _
                    " AND " & FieldName & " <= " & CStr(MaxValue) & _
                    " ORDER BY " & FieldName

            Rst = _
                    RecordsetOpenSql(dbs, SqlStr, RecordSetOpenErrorFlag)

            If RecordSetOpenErrorFlag Then Return -1

            ' CheckValue is the next value expected if the range were packed from MinValue upward.
            CheckValue = MinValue
            With Rst
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While FirstAvailableValue <= 0 And Not .EOF
                        PkValue = RsGet_Int32OrNegOne(Rst, FieldName)
                        ' Tracing 1, 2, 4, 5: 1 and 2 match and advance CheckValue to 3; 4
                        ' differs, so 3 is the gap returned. Duplicate key values would not match
                        ' the advanced CheckValue and would be read as a gap.
                        If PkValue = CheckValue Then
                            CheckValue = PkValue + 1
                            .MoveNext()
                        Else
                            FirstAvailableValue = CheckValue
                            Exit Do
                        End If
                    Loop
                End If
            End With

            RecordsetClose(Rst)

            If FirstAvailableValue > 0 Then
                'free value found during traversal
                Return FirstAvailableValue
            End If

            ' With no gap the traversal ends one past the last key: keys 1, 2, 3 in range 1..5
            ' give 4. Keys 1..5 all present give 6, which is past MaxValue, so -1 is returned
            ' below.
            If CheckValue <= MaxValue Then
                'end of traversal. There were no gaps but checkvalue is still in range
                Return CheckValue
            End If

        Catch ex As Exception
            ExceptionMessage(ex, SqlStr)
        End Try

        Return -1 'no available key value

    End Function

    ''' <summary>
    ''' Returns the text of FieldName from the first row whose IdFieldName equals the integer
    ''' IdFieldValue. Through the function name it returns an empty string when no row matches, the
    ''' open fails, or an exception is caught, so an empty cell looks the same as a missing row.
    ''' </summary>
    Public Function DbsGetCellValueString( _
            ByRef dbs As Database, _
            ByVal TableName As String, ByVal IdFieldName As String, _
            ByVal IdFieldValue As Integer, ByVal FieldName As String) As String

        Dim RecordSetOpenErrorFlag As Boolean
        Dim SqlStr As String
        DbsGetCellValueString = String.Empty

        Try

            SqlStr = "SELECT " & FieldName & " FROM " & TableName & _
                     " WHERE " & IdFieldName & " = " & CStr(IdFieldValue)
            Dim Rst As Recordset = _
                    RecordsetOpenSql(dbs, SqlStr, RecordSetOpenErrorFlag)

            If RecordSetOpenErrorFlag Then Return String.Empty

            With Rst
                If .RecordCount > 0 Then
                    .MoveFirst()
                    ' RsGet_TextOrEmpty supplies the value, so the result depends on how it
                    ' handles a null cell.
                    DbsGetCellValueString = RsGet_TextOrEmpty(Rst, FieldName)
                End If
            End With

            RecordsetClose(Rst)

        Catch ex As Exception
            Dim ErrMsg As String = "TableName = " & TableName & vbCrLf & _
                "FieldName = " & FieldName & vbCrLf & _
                "IdValue = " & IdFieldValue
            ExceptionMessage(ex, ErrMsg)
        End Try

    End Function

    ''' <summary>
    ''' Integer version of DbsGetCellValueString: it returns -1 when no row matches or on failure,
    ''' so a stored -1 cannot be told apart from a miss.
    ''' </summary>
    Public Function DbsGetCellValueInteger( _
            ByRef dbs As Database, _
            ByVal TableName As String, ByVal IdFieldName As String, _
            ByVal IdFieldValue As Integer, ByVal FieldName As String) As Integer

        Dim RecordSetOpenErrorFlag As Boolean
        Dim SqlStr As String
        Dim TempValue As Integer = -1

        Try
            SqlStr = "SELECT " & FieldName & " FROM " & TableName & _
                     " WHERE " & IdFieldName & " = " & CStr(IdFieldValue)
            Dim Rst As Recordset = _
                    RecordsetOpenSql(dbs, SqlStr, RecordSetOpenErrorFlag)


            If RecordSetOpenErrorFlag Then Return TempValue

            With Rst
                If .RecordCount > 0 Then
                    .MoveFirst()
                    TempValue = RsGet_Int32OrNegOne(Rst, FieldName)
                End If
            End With

            RecordsetClose(Rst)

        Catch ex As Exception
            Dim ErrMsg As String = "TableName = " & TableName & vbCrLf & _
                "FieldName = " & FieldName & vbCrLf & _
                "IdValue = " & IdFieldValue
            ExceptionMessage(ex, ErrMsg)
        End Try

        Return TempValue

    End Function

    ''' <summary>
    ''' Writes NewValue into FieldName of the first row whose IdFieldName equals IdFieldValue. When
    ''' no row matches, nothing is written and no row is added. Errors are reported with the table,
    ''' field and id.
    ''' </summary>
    Public Sub DbsPutCellValueString( _
            ByRef dbs As Database, _
            ByVal TableName As String, ByVal IdFieldName As String, _
            ByVal IdFieldValue As Integer, ByVal FieldName As String, _
            ByVal NewValue As String)

        Dim RecordSetOpenErrorFlag As Boolean
        Dim SqlStr4 As String = String.Empty

        Try
            SqlStr4 = "SELECT " & FieldName & " FROM " & TableName & _
                     " WHERE " & IdFieldName & " = " & CStr(IdFieldValue)

            Dim Rst As Recordset = _
                    RecordsetOpenSql(dbs, SqlStr4, RecordSetOpenErrorFlag)

            If RecordSetOpenErrorFlag Then Return

            Try
            With Rst
                If .RecordCount > 0 Then
                    ' Only the first matching row is changed even if several rows share the id
                    ' value.
                    .MoveFirst()
                    ' Edit the current record.
                    ' Any edit applied to this Recordset updates the
                    ' table in the database.
                    .Edit()
                    ' Edit must come before the field is set and Update after it; without Update
                    ' the change is discarded when the recordset closes.
                    RsUpdate_Text(Rst, FieldName, NewValue)
                    .Update()
                End If
            End With
            Finally
                ' Finally closes the recordset even when Edit or Update throws, before the outer
                ' Catch reports the error.
                RecordsetClose(Rst)
            End Try

        Catch ex As Exception
            Dim ErrMsg As String = "TableName = " & TableName & vbCrLf & _
                "FieldName = " & FieldName & vbCrLf & _
                "IdValue = " & IdFieldValue
            ExceptionMessage(ex, ErrMsg)
        End Try

    End Sub

    ''' <summary>
    ''' Tells the user that a database's stored version number moved from WasVersion to ThisVersion,
    ''' for example "Main Database version updated from 3 to 4".
    ''' </summary>
    Public Sub DatabaseUpdatedMsgBox(ByVal DatabaseName As String, ByVal WasVersion As Integer, _
                                     ByVal ThisVersion As Integer)
        Try
            Dim Stg As String = DatabaseName & " Database version updated from " & _
                                CStr(WasVersion) & " to " & CStr(ThisVersion)
            MyMsgBox2NoReturn(Stg, MsgBoxStyle.Information, "SQROT", MyMsgBox2X.MMB2.ME, 0, 0, 0, "", "", "")

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

End Module
End Namespace
