' Creates, reads, updates and checks a one-row VersionTable inside a DAO database file, and
' reports version or type mismatches to the user. DatabaseCreate makes a new file and calls
' MdbVersionTableCreate to build the table and write its single row. MdbVersionTableGetVersion and
' MdbVersionTablePutVersion work on the first row of a database the caller has already opened, and
' leave it open. DatabaseValidateProgramAndType opens a file itself, checks the table's shape and
' contents, and closes whatever it opened before returning. DatabaseIncorrectVersionMessage only
' builds and shows a message; its one decision is whether to add the upgrade hint.
Namespace sqrot
Public Module DatabaseRoutVersionTable
'================================================================================================================
	Public Const TABLE_VERSION As String = "VersionTable"
	'Version;
	'ProgramName;
	'DatabaseType;
	'CreationDate;
	'--------------------------------------------------------------
	Private Const VERSION_VERSION As String = "DbVersion"
	''' <summary>
	''' These column names are used both when building the table and when reading or writing its
	''' row, so renaming one breaks access to files that already exist.
	''' </summary>
	Private Const VERSION_PROGRAM_NAME As String = "ProgramName"
	Private Const VERSION_DATABASE_TYPE As String = "DatabaseType"
	Private Const VERSION_CREATION_DATE As String = "CreationDate"
'================================================================================================================
'================================================================================================================
	Public Sub DatabaseIncorrectVersionMessage( _
			ByVal DatabasePathname As String, _
			ByVal ProseName As String, _
			ByVal ThisVersion As Integer, _
			ByVal ShouldBeVersion As Integer, _
			Optional ByVal OptionMask As Short = 0)
	'-----------------------------------------------------------------------------------------
		Dim Msg As String
		Dim who As String
'-----------------------------------------------------------------------------------------
			
		Try
			' ProseName heads the message, followed by both versions and the path; for example,
			' ThisVersion 5 and ShouldBeVersion 3 give "Database version = 5" and "Should be = 3".
			Msg = ProseName & vbCrLf & vbCrLf & "Database version = " & CStr(ThisVersion) & vbCrLf & "Should be = " & CStr(ShouldBeVersion) & vbCrLf & vbCrLf & DatabasePathname
			
			' Bit 1 of OptionMask adds a note that the database was not loaded; no other bit is
			' tested here.
			If ((OptionMask And 1) <> 0) Then
				Msg = Msg & vbCrLf & vbCrLf & "Database not loaded"
			End If
			
			' The upgrade hint appears only when the file is newer than the program expects: 5
			' versus 3 adds it, while 3 versus 5 does not.
			If (ShouldBeVersion < ThisVersion) Then
				who = "System"
				' The menu named in the hint depends on the registry app name: those two names get
				' "File", and any other name gets "System".
				Select Case RegistryAppName()
					Case "SQROT", "SQROT2"
						who = "File"
				End Select
				Msg = Msg & vbCrLf & vbCrLf & "Please upgrade to the latest version of the program." & vbCrLf & "via '" & who & " | Upgrade program from web'"
			End If
			
			MyMsgBox2NoReturn(Msg, vbExclamation + vbOKOnly, "Incorrect Database Version", MyMsgBox2X.MMB2.NONE, 1, 0, 0, "", "", "")
			
			Exit Sub
		Catch excep As Exception
			ExceptionMessage(excep, "")
		End Try
	End Sub
'================================================================================================================
'================================================================================================================
	Public Sub DatabaseCreate( _
			ByVal DatabasePathname As String, _
			ByVal Version As Integer, _
			ByVal ProgramName As String, _
			ByVal DatabaseType As String, _
			ByRef SuccessFlag As Boolean)
	'------------------------------------------------------------------------------
		Dim ErrorFlag As Boolean
		Dim dbs As dao.Database
'------------------------------------------------------------------------------
		SuccessFlag = False
		
		Try
			' Returns with SuccessFlag still False if the path cannot be created, so callers must
			' check the flag.
			If Not FileCanBeCreated(DatabasePathname) Then Exit Sub
			
			dbs = MdbDatabaseCreate(DatabasePathname, ErrorFlag, "Create " & DatabaseType & " Database")
			If ErrorFlag Then Exit Sub
			
			' The table is built on the freshly created file before it is closed; errors raised
			' inside are reported there and do not clear SuccessFlag.
			MdbVersionTableCreate(dbs, Version, ProgramName, DatabaseType)
			
			MdbDatabaseClose(dbs)
			
			SuccessFlag = True
			Exit Sub
		Catch excep As Exception
			ExceptionMessage(excep, "")
		End Try
	End Sub
'================================================================================================================
'================================================================================================================
	Public Sub MdbVersionTableCreate(ByVal dbs As dao.Database, _
			ByVal Version As Integer, _
			ByVal ProgramName As String, _
			ByVal DatabaseType As String)
	'--------------------------------------------------------------------------
		Dim ErrorFlag As Boolean
		Dim rs As dao.Recordset
		Dim TableCreator As clsTableCreator
'--------------------------------------------------------------------------
		Try
			TableCreator = New clsTableCreator
			' The four fields must match the names that the get, put and validate methods read
			' back.
			TableCreator.TableOpen(dbs, TABLE_VERSION, False)
			
			TableCreator.AddField(VERSION_VERSION, TcDataType.[Long], 0, -1)
			TableCreator.AddField(VERSION_PROGRAM_NAME, TcDataType.Text, 1, -1)
			TableCreator.AddField(VERSION_DATABASE_TYPE, TcDataType.Text, 1, -1)
			TableCreator.AddField(VERSION_CREATION_DATE, TcDataType.[Date], 0, -1)
			TableCreator.TableClose()
			
			TableCreator = Nothing
			
			
			' The table is reopened as a recordset only after TableClose, so the new fields exist
			' before the row is added.
			rs = RecordsetOpenTable(dbs, TABLE_VERSION, ErrorFlag, 0)
			If ErrorFlag Then Exit Sub
			
			With rs
				.AddNew()
				RsUpdate_Int32(rs, VERSION_VERSION, Version)
				RsUpdate_Text(rs, VERSION_PROGRAM_NAME, ProgramName)
				RsUpdate_Text(rs, VERSION_DATABASE_TYPE, DatabaseType)
				' CreationDate is stamped with the current time; DatabaseValidateProgramAndType
				' later uses its year to decide whether to compare program and type.
				RsUpdate_Date(rs, VERSION_CREATION_DATE, Now, 0)
				.Update(1, False)
			End With
			
			RecordsetClose(rs)
			Exit Sub
		Catch excep As Exception
			ExceptionMessage(excep, "")
			If rs IsNot Nothing Then RecordsetClose(rs)
		End Try
	End Sub
'================================================================================================================
'================================================================================================================
	Public Function MdbVersionTableGetVersion(ByVal dbs As dao.Database) As Integer
	'----------------------------------------------------------------------------------------
		Dim ErrorFlag As Boolean
		Dim rs As dao.Recordset
		' -1 is returned when the table cannot be opened or an exception occurs, which lets
		' callers tell a failure apart from a stored version; an empty version value reads as
		' zero.
		Dim Result As Integer = -1
'----------------------------------------------------------------------------------------
		Try
			rs = RecordsetOpenTable(dbs, TABLE_VERSION, ErrorFlag, 0)
			If ErrorFlag Then Return Result
			
			With rs
				' Only the first row is read, because the table holds the single row written at
				' creation; MoveFirst on an empty table throws, which ends in the catch and
				' returns -1.
				.MoveFirst()
				Result = RsGet_Int32OrZero(rs, VERSION_VERSION)
			End With
			
			RecordsetClose(rs)
			
		Catch excep As Exception
			ExceptionMessage(excep, "")
			If rs IsNot Nothing Then RecordsetClose(rs)
		End Try
		Return Result
	End Function
'================================================================================================================
'================================================================================================================
	Public Sub MdbVersionTablePutVersion(ByVal dbs As dao.Database, _
			ByVal ThisVersion As Integer)
	'---------------------------------------------------------------------------------
		Dim ErrorFlag As Boolean
		Dim rs As dao.Recordset
'---------------------------------------------------------------------------------
		Try
			rs = RecordsetOpenTable(dbs, TABLE_VERSION, ErrorFlag, 0)
			If ErrorFlag Then Exit Sub
			
			With rs
				' Overwrites the version in the first row only; the other columns, including
				' CreationDate, stay unchanged.
				.MoveFirst()
				.Edit()
				
				RsUpdate_Int32(rs, VERSION_VERSION, ThisVersion)
				
				.Update(1, False)
			End With
			
			RecordsetClose(rs)
			Exit Sub
		Catch excep As Exception
			ExceptionMessage(excep, "")
			If rs IsNot Nothing Then RecordsetClose(rs)
		End Try
	End Sub
'================================================================================================================
'================================================================================================================
	Public Sub DatabaseValidateProgramAndType( _
			ByVal DatabasePathname As String, _
			ByVal ProgramName As String, _
			ByVal DatabaseType As String, _
			ByRef SuccessFlag As Boolean, _
			Optional ByVal OptionMask As Short = 0)
	'---------------------------------------------------------------------------------------------------
		Dim Sql As String
		Dim ErrorFlag As Boolean
		Dim IsOpenFlag As Boolean = False
		Dim dbs As dao.Database
		Dim ErrCode As Integer
		Dim Prose As String
		Dim IsOpenRsFlag As Boolean = False
		' ErrorWhere records which step failed (1 to 6) and picks the message shown after the
		' Fubar label; 0 means no step failed.
		Dim ErrorWhere As Integer
		Dim rs As dao.Recordset
		Dim DbProgramName As String
		Dim DbDatabaseType As String
		Dim CreationDate As Date
		Dim Bool As Boolean
		Dim response As MsgBoxResult
'----------------------------------------------------------------------------------------------------
		ErrorWhere = 0
		dbs = Nothing
		rs = Nothing
		
		SuccessFlag = False
		
		Try
			If Not FileValidated(DatabasePathname, "Database") Then
				ErrorWhere = 1
				GoTo Fubar
			End If
			
			dbs = MdbDatabaseOpen(DatabasePathname, ErrorFlag)
			If ErrorFlag Then
				ErrorWhere = 2
				GoTo Fubar
			End If
			
			' IsOpenFlag and IsOpenRsFlag track what must be closed at Fubar, since a GoTo can
			' jump there from any stage.
			IsOpenFlag = True
			
			If Not TableExists(dbs, TABLE_VERSION) Then
				ErrorWhere = 3
				GoTo Fubar
			End If
			
			' Code 4 covers any of the three descriptive fields being missing; the DbVersion
			' column itself is not checked here.
			If Not DbFieldExists(dbs, TABLE_VERSION, VERSION_PROGRAM_NAME) Then
				ErrorWhere = 4
				GoTo Fubar
			End If
			
			If Not DbFieldExists(dbs, TABLE_VERSION, VERSION_DATABASE_TYPE) Then
				ErrorWhere = 4
				GoTo Fubar
			End If
			
			If Not DbFieldExists(dbs, TABLE_VERSION, VERSION_CREATION_DATE) Then
				ErrorWhere = 4
				GoTo Fubar
			End If
			
			Sql = "SELECT * FROM VersionTable"
			rs = RecordsetOpenSql(dbs, Sql, ErrorFlag, 0)
			If ErrorFlag Then
				ErrorWhere = 5
				GoTo Fubar
			End If
			
			IsOpenRsFlag = True
			
			DbProgramName = ""
			DbDatabaseType = ""
			
			
			' Code 6: with no row, there is nothing to compare.
			If (rs.RecordCount <= 0) Then
				ErrorWhere = 6
				GoTo Fubar
			End If
			
			With rs
				.MoveFirst()
				
				DbProgramName = RsGet_TextOrEmpty(rs, VERSION_PROGRAM_NAME)
				DbDatabaseType = RsGet_TextOrEmpty(rs, VERSION_DATABASE_TYPE)
				
				CreationDate = RsGet_Date(rs, VERSION_CREATION_DATE)
				
			End With
			
			' Only files whose creation year is past the cutoff in this condition get the program
			' and type comparison; older files go straight to success.
			If (CreationDate.Year > 2016) Then
				'----------------------------------------------------------------------------------------------------
				'The following if-check is meant for backwards compatibility.
				Bool = (DbProgramName = ProgramName)
				If Bool Then
					' With bit 1 of OptionMask set, only the program name must match and the
					' database type is ignored.
					If ((OptionMask And 1) = 0) Then
						Bool = (DbDatabaseType = DatabaseType)
					End If
				End If
				
				If (Not Bool) Then
					
					Prose = "Type of database may be incorrect." & vbCrLf & vbCrLf
					Prose = Prose & "You appear to be opening a database that is" & vbCrLf
					Prose = Prose & "not meant for this portion of the program." & vbCrLf & vbCrLf
					Prose = Prose & "Database = " & FilenameFromPathname(DatabasePathname) & vbCrLf & vbCrLf
					
					Prose = Prose & "Program expects database of this type:" & vbCrLf
					Prose = Prose & Space(8) & ProgramName
					Prose = Prose & " - " & DatabaseType & vbCrLf & vbCrLf
					
					Prose = Prose & "But database is of this type:" & vbCrLf
					Prose = Prose & Space(8) & DbProgramName
					Prose = Prose & " - " & DbDatabaseType
					Prose = Prose & vbCrLf & vbCrLf & "Do you want to continue?"
					
					response = MyMsgBox2(Prose, vbYesNo + vbDefaultButton2 + vbCritical + vbQuestion, "Database may be incorrect", MyMsgBox2X.MMB2.NONE, 514, 0, 0, "", "", "")
					
					' Declining leaves ErrorWhere at 0, so the jump closes everything and returns
					' with SuccessFlag False and no further message.
					If (response <> vbYes) Then GoTo Fubar
				End If
			End If
			
			SuccessFlag = True
			
		Catch excep As Exception
			' After an exception SuccessFlag stays False and control falls through to Fubar, so
			' open handles are still closed; ErrorWhere keeps the last step set before the
			' failure.
			ExceptionMessage(excep, "")
		End Try
		
Fubar:
		If IsOpenRsFlag Then RecordsetClose(rs)
		If IsOpenFlag Then MdbDatabaseClose(dbs)
		
		If ErrorWhere <> 0 Then
			If ErrorWhere = 2 Then
				' An open failure on a read-only file returns without showing the error message
				' below.
				If FileIsReadonly(DatabasePathname) Then
					Exit Sub
				End If
			End If
			
			Select Case ErrorWhere
				Case 1 : Prose = "File not found"
				Case 2 : Prose = "Database open error"
				Case 3 : Prose = "VersionTable not found"
				Case 4 : Prose = "VersionTable missing required fields"
				Case 5 : Prose = "Recordset open error"
				Case 6 : Prose = "Recordset empty"
				Case Else : Prose = "Unknown error"
			End Select
			
			' The file name, not the full path, heads the message, for example "Data.mdb", then a
			' blank line, then "Recordset empty".
			Prose = FilenameFromPathname(DatabasePathname) & vbCrLf & vbCrLf & Prose
			
			MyMsgBox2NoReturn(Prose, vbExclamation + vbOKOnly, "Database may be incorrect", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
			
		End If
		
		Exit Sub
	End Sub
'================================================================================================================
'================================================================================================================
End Module
End Namespace
