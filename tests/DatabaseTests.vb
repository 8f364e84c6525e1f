Imports System.Windows.Forms

''' <summary>
''' The rotation database on the DAO stand-in, through the program's own database routines:
''' creating SQROT.mdb, dancer rows through the DatabaseRoutX helpers, the Access SQL the program
''' sends, and the error numbers its callers test.
''' </summary>
<Collection("Program")>
Public Class DatabaseTests

    ''' <summary>The error log as the test began: a job must add nothing to it.</summary>
    Private ReadOnly LogBefore As String

    Public Sub New(ByVal Fixture As ProgramFixture)
        LogBefore = ProgramFixture.ErrorLog()
    End Sub

    Private Shared ReadOnly RotationTables As String() = {TABLE_VERSION, TABLE_DANCER, TABLE_COUNTRY, TABLE_STATE,
        TABLE_ROTATION, TABLE_NAME_TIP_REC, TABLE_ROT_DANCER, TABLE_TIP_DATA, TABLE_TIP_DISPLAY, TABLE_DYNAMIC,
        TABLE_OPEN_TIP_TEXT, TABLE_GENRE_FLAG, TABLE_SCAN, TABLE_REQUESTED_OUT, TABLE_GLOBAL, TABLE_BEF_GEN_TIP,
        TABLE_BEF_GEN_FLAGS, TABLE_BARCODE_CONFIGURATION, TABLE_MISC, TABLE_MASTER, TABLE_SLAVE, TABLE_SHARED}

    ''' <summary>A new empty folder.</summary>
    Private Shared Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "sqrot-db-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>Back to the fixture's rotation database, as the program reopens it.</summary>
    Friend Shared Sub ReopenRotationDatabase()
        RotationDatabaseClose()
        RegistryWriteString("RotationDatabaseFilename", DEFAULT_ROTATION_DATABASE)
        RotationDatabaseOpen("")
    End Sub

    ''' <summary>The first column of the first row of Sql on the open rotation database ("" when none).</summary>
    Friend Shared Function SqlValue(ByVal Sql As String) As String
        Dim Err As Boolean
        Dim Rs As dao.Recordset = RecordsetOpenSql(RotationDatabase, Sql, Err, 0)
        SqlValue = If(Rs.EOF, "", RsGet_TextOrEmpty(Rs, Rs.Fields(0).Name))
        RecordsetClose(Rs)
    End Function

    ''' <summary>A dancer added as the dancer table adds one: AddNew, the helpers, Update.</summary>
    Friend Shared Function DancerAdd(ByVal First As String, ByVal Last As String) As Integer
        Dim Err As Boolean
        Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, TABLE_DANCER, Err, 0)
        Rs.AddNew()
        DancerAdd = RsGet_Int32OrNegOne(Rs, "DancerId")
        RsUpdate_Text(Rs, "FirstName", First)
        RsUpdate_Text(Rs, "LastName", Last)
        RsUpdate_Boolean(Rs, "WillDanceWithSingle", True)
        RsUpdate_Int32(Rs, "Category", 7)
        RsUpdate_Date(Rs, "TLM", New Date(2024, 3, 9, 19, 30, 0))
        Rs.Update()
        RecordsetClose(Rs)
    End Function

    <Fact>
    Public Sub RotationDatabaseOpenCreatesSqrotMdbWithItsTablesAtVersion38()
        Dim Pathname As String = FolderAndFilename(NewFolder(), DEFAULT_ROTATION_DATABASE)
        Try
            RotationDatabaseClose()
            RotationDatabaseOpen(Pathname)
            Assert.True(RotationDatabaseIsOpenFlag)
            Assert.True(File.Exists(Pathname))
            For Each Table As String In RotationTables
                Assert.True(TableExists(RotationDatabase, Table), Table)
            Next
            Assert.Equal(38, MdbVersionTableGetVersion(RotationDatabase))
            ' The countries keep the fixed ids the dancers refer to.
            Assert.Equal("3", SqlValue("SELECT CountryId FROM CountryTable WHERE CountryName = ""Canada"""))
            Dim Countries As String = SqlValue("SELECT COUNT(*) FROM CountryTable")

            ' Opening it again neither adds rows nor changes the version.
            RotationDatabaseClose()
            RotationDatabaseOpen(Pathname)
            Assert.True(RotationDatabaseIsOpenFlag)
            Assert.Equal(Countries, SqlValue("SELECT COUNT(*) FROM CountryTable"))
            Assert.Equal(38, MdbVersionTableGetVersion(RotationDatabase))
        Finally
            ReopenRotationDatabase()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub AFileThatIsNoDatabaseIsNotOpened()
        Dim Pathname As String = FolderAndFilename(NewFolder(), "club.mdb")
        File.WriteAllText(Pathname, "Standard Jet DB? no, a text file")
        Dim DialogsBefore As Integer = ProgramFixture.Dialogs.Count
        Try
            RotationDatabaseClose()
            RotationDatabaseOpen(Pathname)
            Assert.False(RotationDatabaseIsOpenFlag)
            Assert.Contains(ProgramFixture.Dialogs.Skip(DialogsBefore), Function(D) D.Contains("Unrecognized database format"))
            Assert.Contains("Error 3343 - Unrecognized database format", ProgramFixture.ErrorLog())
        Finally
            ReopenRotationDatabase()
            ' The error logged here is the one meant; later tests start from the log as it was.
            File.WriteAllText(FolderAndFilename(AppDataFolder, "SqrotErrorLog.txt"), LogBefore)
        End Try
        Assert.True(RotationDatabaseIsOpenFlag)
    End Sub

    <Fact>
    Public Sub DancerAddedThroughTheHelpersReadsBackWithItsAutoNumberId()
        Dim Id As Integer = DancerAdd("Ada", "O'Hara")
        Assert.True(Id > 0)
        Assert.Equal(Id + 1, DancerAdd("Bob", "Next"))

        Dim Err As Boolean
        ' Text compares without case, as in Access.
        Dim Rs As dao.Recordset = RecordsetOpenSql(RotationDatabase, "SELECT * FROM DancerTable WHERE FirstName = ""ADA"" AND LastName = 'o''hara'", Err, 0)
        Assert.False(Err)
        Assert.Equal(1, Rs.RecordCount)
        Assert.Equal(Id, RsGet_Int32OrNegOne(Rs, "DancerId"))
        Assert.Equal("Ada", RsGet_TextOrEmpty(Rs, "FirstName"))
        Assert.Equal("O'Hara", RsGet_TextOrEmpty(Rs, "LastName"))
        Assert.True(RsGet_BooleanOrFalse(Rs, "WillDanceWithSingle"))
        Assert.Equal(7, RsGet_Int32OrZero(Rs, "Category"))
        Assert.Equal(New Date(2024, 3, 9, 19, 30, 0), RsGet_Date(Rs, "TLM"))
        ' Null fields give the helpers' defaults.
        Assert.Equal("", RsGet_TextOrEmpty(Rs, "Notes"))
        Assert.Equal(-1, RsGet_Int32OrNegOne(Rs, "GlobalId"))
        RecordsetClose(Rs)

        ' The table-type recordset finds the row by its id.
        Rs = RecordsetOpenTable(RotationDatabase, TABLE_DANCER, Err, 0)
        Assert.True(RecordsetLocateByUniqueId(Rs, Id, "DancerId"))
        Assert.Equal("Ada", RsGet_TextOrEmpty(Rs, "FirstName"))
        RecordsetClose(Rs)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    ''' <summary>The dancer item editor's UPDATE: the value in double quotes, its quotes doubled.</summary>
    <Theory>
    <InlineData("FirstName")>
    <InlineData("say ""hi"" to 'Bo'")>
    Public Sub DoubleQuotedUpdateChangesTheValueNotTheColumn(ByVal Flags As String)
        Dim Id As Integer = DancerAdd("Cy", "Quote")
        SqlExecute(RotationDatabase, "UPDATE DancerTable SET FlagsString = """ & Replace(Flags, """", """""") & """ WHERE DancerId = " & Id, 0)
        Assert.Equal(Flags, SqlValue("SELECT FlagsString FROM DancerTable WHERE DancerId = " & Id))
        Assert.Equal("Cy", SqlValue("SELECT FirstName FROM DancerTable WHERE DancerId = " & Id))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub MissingTablesAndFieldsGiveTheErrorNumbersTheCallersTest()
        Dim Flag As Boolean
        ' RecordsetOpenSql's bit 1: a missing table returns Nothing with 3078 and no box.
        Assert.Null(RecordsetOpenSql(RotationDatabase, "SELECT * FROM NoSuchTable", Flag, 1))
        Assert.True(Flag)
        Assert.Equal(3078, RecordSetOpenLastErrorCode)
        Assert.Equal(3078, SqlExecute2(RotationDatabase, "DELETE FROM NoSuchTable"))
        Assert.False(TableExists(RotationDatabase, "NoSuchTable"))
        Try
            Dim Name As String = RotationDatabase.TableDefs(TABLE_DANCER).Fields("NoSuchField").Name
            Assert.True(False, "a missing field was found")
        Catch ex As Exception
            Assert.Equal(3265, Err.Number)
        End Try
        ' An upgrade step adding a field that exists (bit 8: 3191 ignored) is silent.
        Dim DialogsBefore As Integer = ProgramFixture.Dialogs.Count
        TableFieldNew(RotationDatabase, TABLE_ROT_DANCER, "FirstName", dao.DataTypeEnum.dbText, 9, -1)
        Assert.Equal(DialogsBefore, ProgramFixture.Dialogs.Count)
        Assert.True(TableExists(RotationDatabase, TABLE_ROT_DANCER))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub SlaveThatReconnectsToTheSharedDatabaseWritesRotationsAgain()
        Try
            SlaveModeFlag = True
            SharedFolder = NewFolder()
            SlaveComputerName = "Desk"
            ' A read that finds no table, as when the master's shared folder drops off the network.
            Dim Err As Boolean
            Assert.Null(RecordsetOpenSql(RotationDatabase, "SELECT * FROM NoSuchTable", Err, 1))
            DancerTableTests.Answering(1, Sub(Box) DancerTableTests.Reply(Box, "Reconnect"), AddressOf SlaveModeTestConnection)
            DataStructuresX.RotationRecWrite(New DataStructuresX.RotationRecord With {.RotationId = -1, .Description = "After reconnect",
                .SquareN = 1, .StarTipAText = "A", .StarTipBText = "B", .StarTipCText = "C", .SaveDancerId = -1, .WebRotationId = -1, .WebPassword = ""})
            Assert.Equal("1", SqlValue("SELECT COUNT(*) FROM RotationTable WHERE Description = 'After reconnect'"))
        Finally
            SlaveModeFlag = False
            SharedFolder = ""
            SlaveLostCount = 0
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub TableCreatorInSqlOnlyModeMakesATableWithoutAKey()
        Dim T As New clsTableCreator()
        T.TableOpen(RotationDatabase, "NoKeyTable", True)
        T.AddField("Name", TcDataType.Text, 0, 20)
        T.AddField("Visits", TcDataType.Long, 0, -1)
        T.TableClose()
        Try
            SqlExecute(RotationDatabase, "INSERT INTO NoKeyTable (Name, Visits) VALUES ('Ada', 3)", 0)
            Assert.Equal("3", SqlValue("SELECT Visits FROM NoKeyTable WHERE Name = 'Ada'"))
        Finally
            SqlExecute(RotationDatabase, "DROP TABLE NoKeyTable", 1)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub
End Class
