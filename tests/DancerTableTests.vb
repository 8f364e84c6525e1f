Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Jobs of the dancer table (frmDancerTable, frmDancerTableItemEdit) and of the global dancer
''' database (GlobalDatabaseX, frmGlobalDatabase).
''' </summary>
<Collection("Program")>
Public Class DancerTableTests

    ''' <summary>
    ''' Error log text at construction; each test compares the log with it at the end.
    ''' </summary>
    Private ReadOnly LogBefore As String

    Public Sub New(ByVal Fixture As ProgramFixture)
        LogBefore = ProgramFixture.ErrorLog()
    End Sub

    ''' <summary>
    ''' Shows Frm modeless (a modal window would be closed by the fixture) and activates it, as a
    ''' window manager would: the forms load their data on the first activation.
    ''' </summary>
    Private Shared Function Opened(Of T As Form)(ByVal Frm As T) As T
        ' Show starts the form's message handling but does not activate it.
        Frm.Show()
        GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm, {EventArgs.Empty})
        ' Lets the load started by the activation run before the caller uses the form.
        Pump(200)
        Return Frm
    End Function

    ''' <summary>The dancer table as SQROTX.DancerTableShow opens it; its first load (on a timer) ends by showing the selection.</summary>
    Friend Shared Function DancerTable() As frmDancerTable
        ' The same settings the program passes when it opens the table without a selection.
        Dim Frm As frmDancerTable = Opened(New frmDancerTable With {.DesiredSelectId = -1, .SelectForAddFlag = False, .IgnoreRotationId = -1})
        Dim Until As Date = Now.AddSeconds(5)
        ' lblUniqueId gets text when the first load shows its selection. The wait gives up after 5
        ' s, and the form is returned either way.
        Do While Frm.lblUniqueId.Text.Length = 0 AndAlso Now < Until
            Pump(20)
        Loop
        Return Frm
    End Function

    ''' <summary>
    ''' Keeps Windows messages and timers running on the test thread for Ms milliseconds.
    ''' </summary>
    Private Shared Sub Pump(ByVal Ms As Integer)
        Dim Until As Date = Now.AddMilliseconds(Ms)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' Runs Job, giving each modal box it opens to Answer, NBoxes boxes in all; the fixture's
    ''' watcher leaves a box up one tick for this, and closes the others.
    ''' </summary>
    Friend Shared Sub Answering(ByVal NBoxes As Integer, ByVal Answer As Action(Of Form), ByVal Job As Action)
        Dim Seen As New List(Of Form)
        ' Ticks every millisecond, so a box is answered soon after it opens.
        Dim Tick As New Timer With {.Interval = 1}
        AddHandler Tick.Tick,
            Sub()
                ' LastOrDefault takes the newest unseen modal box, which is the innermost one when
                ' boxes are stacked.
                Dim Box As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(F) F.Modal AndAlso F.Visible AndAlso Not Seen.Contains(F))
                If Box Is Nothing Then Return
                Seen.Add(Box)
                ' The timer stops after the NBoxes-th box, so later boxes are left to the
                ' fixture's watcher.
                If Seen.Count = NBoxes Then Tick.Stop()
                ' Answered after this tick, so that boxes the answer opens are seen too; a failed answer closes its box.
                Box.BeginInvoke(New MethodInvoker(Sub()
                                                      Try : Answer(Box) : Catch : Box.Close() : End Try
                                                  End Sub))
            End Sub
        Tick.Start()
        Try
            Job()
        Finally
            ' Dispose stops the ticks even when Job throws.
            Tick.Dispose()
        End Try
    End Sub

    ''' <summary>Types Text into the box's empty text field (if given), then clicks the button Caption.</summary>
    Friend Shared Sub Reply(ByVal Box As Form, ByVal Caption As String, Optional ByVal Text As String = Nothing)
        ' Every control of the box, nested ones included.
        Dim Controls As List(Of Control) = All(Box).ToList()
        ' The text goes into the first empty text or combo box, such as a dialog's file name
        ' field. First throws if there is none.
        If Text IsNot Nothing Then Controls.First(Function(C) (TypeOf C Is ComboBox OrElse TypeOf C Is TextBox) AndAlso C.Text = "").Text = Text
        ' The ampersand that marks the access key is removed and spaces are trimmed before
        ' comparing with Caption. First throws if no button matches.
        CType(Controls.First(Function(C) TypeOf C Is Button AndAlso C.Text.Replace("&", "").Trim = Caption), Button).PerformClick()
    End Sub

    Private Shared Function All(ByVal C As Control) As IEnumerable(Of Control)
        ' Each child, then its descendants, depth first.
        Return C.Controls.Cast(Of Control).SelectMany(Function(X) {X}.Concat(All(X)))
    End Function

    Private Shared Sub RunSql(ByVal Sql As String)
        SqlExecute(RotationDatabase, Sql, 0)
    End Sub

    ''' <summary>Field of the rows of Table that match Where, in key order.</summary>
    Friend Shared Function Column(ByVal Field As String, ByVal Where As String, Optional ByVal Table As String = "DancerTable") As String()
        Dim Err As Boolean
        Dim Values As New List(Of String)
        ' Where is put into the SQL as it is. ORDER BY 1 sorts by the first column, which is the
        ' key, for example DancerId.
        Dim Rs As dao.Recordset = RecordsetOpenSql(RotationDatabase, "SELECT * FROM " & Table & " WHERE " & Where & " ORDER BY 1", Err, 0)
        If Rs.RecordCount > 0 Then Rs.MoveFirst()
        Do While Not Rs.EOF
            Values.Add(RsGet_TextOrEmpty(Rs, Field))
            Rs.MoveNext()
        Loop
        RecordsetClose(Rs)
        Return Values.ToArray()
    End Function

    ''' <summary>A DancerTable row; returns its DancerId.</summary>
    Private Shared Function DancerAdd(ByVal First As String, ByVal Last As String, Optional ByVal GlobalId As Integer = -1) As Integer
        Dim Err As Boolean
        ' The row is added through a table recordset rather than SQL, so its new DancerId can be
        ' read back.
        Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, "DancerTable", Err, 0)
        Rs.AddNew()
        RsUpdate_Text(Rs, "FirstName", First)
        RsUpdate_Text(Rs, "LastName", Last)
        RsUpdate_Int32(Rs, "GlobalId", GlobalId)
        RsUpdate_Int32(Rs, "PartnerDancerId", -1)
        ' The id is read after AddNew and before Update, while the new record is still current.
        ' DAO moves off the added record after Update.
        DancerAdd = RsGet_Int32OrNegOne(Rs, "DancerId")
        Rs.Update()
        RecordsetClose(Rs)
    End Function

    Private Shared Sub GlobalAdd(ByVal GlobalId As Integer, ByVal First As String, ByVal Last As String)
        ' Names are put into the SQL as they are; these tests pass no apostrophes.
        RunSql("INSERT INTO GlobalTable (GlobalId, FirstName, LastName) VALUES (" & GlobalId & ", '" & First & "', '" & Last & "')")
    End Sub

    ''' <summary>An answer to the flag choice: the flags FlagIds, then OK.</summary>
    Private Shared Function PickFlags(ByVal ParamArray FlagIds() As Integer) As Action(Of Form)
        Return Sub(Box)
                   Dim Pick As frmCollectionSelectItem = CType(Box, frmCollectionSelectItem)
                   ' Selects the grid rows with the given flag ids, with the same leading 0 as the
                   ' other calls of XtraGridSelectByArrayUniqueId.
                   XtraGridRout1X.XtraGridSelectByArrayUniqueId(Pick.GridControl1, {0}.Concat(FlagIds).ToArray(), 1, 1, -1)
                   Pick.cmdOK.PerformClick()
               End Sub
    End Function

    Private Shared Function GridIds(ByVal Grid As DevExpress.XtraGrid.GridControl) As Integer()
        ' The ID value of each data row of the grid.
        Return XtraGridRout1X.XtraGridGetArrayUniqueId(Grid, 1, "ID")
    End Function

    <Fact>
    Public Sub AddedDancerIsSavedByTheEditForm()
        Dim Frm As frmDancerTable = DancerTable()
        Try
            Answering(1, Sub(Box)
                             Dim Edit As frmDancerTableItemEdit = CType(Box, frmDancerTableItemEdit)
                             Edit.txtFirstName.Text = "Ada"
                             Edit.txtLastName.Text = "Lovelace"
                             Edit.cmdSave.PerformClick()
                         End Sub, Sub() Frm.mnuAddDancer.PerformClick())
            ' Exactly one dancer must come from the single Add.
            Dim Ids() As String = Column("DancerId", "FirstName = 'Ada' AND LastName = 'Lovelace'")
            Assert.Single(Ids)
            ' ShortName is derived as the first three letters of the last name in capitals, a
            ' comma and the first initial.
            Assert.Equal("LOV,A", Column("ShortName", "DancerId = " & Ids(0)).Single())
            ' The grid must focus the added dancer.
            Assert.Equal(CInt(Ids(0)), XtraGridRout1X.XtraGridGetUniqueIdOfFocusedRow(Frm.GridControl1))

            ' Cancelling the edit form drops the dancer that Add put in the table.
            Dim Before As Integer = Column("DancerId", "1 = 1").Length
            Answering(1, Sub(Box) Reply(Box, "Cancel"), Sub() Frm.mnuAddDancer.PerformClick())
            Assert.Equal(Before, Column("DancerId", "1 = 1").Length)
            ' No placeholder row may be left.
            Assert.Empty(Column("DancerId", "FirstName = '<new>'"))
            Assert.Equal(Before, XtraGridRout1X.XtraGridDataRowCount(Frm.GridControl1))
        Finally
            Frm.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub AddedDancerStaysWhenItsPartnerIsOpenedAndClosedUnchanged()
        Dim Bob As Integer = DancerAdd("Bob", "Partner")
        Dim Frm As frmDancerTable = DancerTable()
        Try
            ' Three boxes: the new dancer's edit form, the partner's edit form opened from it
            ' (cancelled), and any other prompt, answered Yes.
            Answering(3, Sub(Box)
                             Dim Edit As frmDancerTableItemEdit = TryCast(Box, frmDancerTableItemEdit)
                             If Edit Is Nothing Then
                                 Reply(Box, "Yes")
                             ElseIf Edit.DancerId = Bob Then
                                 Reply(Box, "Cancel")
                             Else
                                 Edit.txtFirstName.Text = "Pat"
                                 Edit.txtLastName.Text = "Partner"
                                 ' Picks the partner from the combo by its DancerId before opening
                                 ' the partner's form.
                                 ComboBoxSetListIndexByItemData(Edit.comboPartnerList, Bob)
                                 Edit.cmdPartnerEdit.PerformClick()
                             End If
                         End Sub, Sub() Frm.mnuAddDancer.PerformClick())
            Dim Pat As String = Column("DancerId", "FirstName = 'Pat'").Single()
            ' The new dancer must be saved with the partner link.
            Assert.Equal({Bob.ToString}, Column("PartnerDancerId", "DancerId = " & Pat))
            Assert.Contains(CInt(Pat), GridIds(Frm.GridControl1))
        Finally
            Frm.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub DancerWithOnlyAFirstNameIsSavedByTheEditForm()
        Dim Frm As frmDancerTable = DancerTable()
        Try
            ' The last name is emptied while the first name still reads "<new>"; a save prompt (after a failed edit) gets No.
            Answering(2, Sub(Box)
                             ' A box that is not the edit form gets No.
                             If TypeOf Box IsNot frmDancerTableItemEdit Then Reply(Box, "No") : Return
                             Dim Edit As frmDancerTableItemEdit = CType(Box, frmDancerTableItemEdit)
                             Edit.txtLastName.Text = ""
                             Edit.txtFirstName.Text = "Cher"
                             Edit.cmdSave.PerformClick()
                         End Sub, Sub() Frm.mnuAddDancer.PerformClick())
            ' With no last name, ShortName is the first name in capitals.
            Assert.Equal("CHER", Column("ShortName", "FirstName = 'Cher'").Single())
        Finally
            Frm.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ImportedCsvOfThreeDancersExportsTheSame()
        OutputFolder = FolderAndFilename(AppDataFolder, "Output")
        FolderCreate(OutputFolder)
        Dim CsvIn As String = FolderAndFilename(AppDataFolder, "three.csv")
        ' The CSV has escape markers for a comma and a line break inside values.
        File.WriteAllLines(CsvIn, {"#TABLE#,DancerTable",
            "#FIELDS#,FirstName,LastName,ShortName,Role,WillDanceWithSingle,Notes",
            "#TYPES#,VARCHAR NOT NULL,VARCHAR NOT NULL,VARCHAR,LONG,LOGICAL,LONGTEXT",
            "#ROW#,Ina,Import,IMP#ESCAPE_COMMA#I,1,True,first line#ESCAPE_CRLF#second line",
            "#ROW#,Ivo,Import,IMP#ESCAPE_COMMA#V,2,False,",
            "#ROW#,Iris,Import,IMP#ESCAPE_COMMA#R,3,True,plain"})
        ' The export file is named after the rotation database.
        Dim CsvOut As String = FolderAndFilename(OutputFolder, RemoveFileExtension(RotationDatabaseFilename) & ".csv")
        Dim Frm As frmDancerTable = DancerTable()
        Try
            Answering(1, Sub(Box) Reply(Box, "Open", CsvIn), Sub() Frm.mnuImportFromCsvOrTsv.PerformClick())
            ' The fixture records every dialog, so the success box of the import can be checked
            ' after it closed.
            Assert.Contains(ProgramFixture.Dialogs, Function(D) D.StartsWith("Success - Import from CSV"))
            Dim Ids As Integer() = Column("DancerId", "LastName = 'Import'").Select(Function(S) CInt(S)).ToArray()
            Assert.Equal(3, Ids.Length)
            ' All three imported dancers must be in the grid.
            Assert.Subset(New HashSet(Of Integer)(GridIds(Frm.GridControl1)), New HashSet(Of Integer)(Ids))

            XtraGridRout1X.XtraGridSelectByArrayUniqueId(Frm.GridControl1, {0, Ids(0), Ids(1), Ids(2)}, 1, 1, -1)
            ' The first box chooses selected rows only; the save dialog then gets Save.
            Answering(2, Sub(Box) Reply(Box, If(TypeOf Box Is frmButtonBox, "Selected Items Only", "Save")), Sub() Frm.mnuExportToCsvFile.PerformClick())
            Dim Out As String() = File.ReadAllLines(CsvOut)
            ' The export's field order can differ from the import's, so each value is looked up by
            ' field name.
            Dim Fields As List(Of String) = Out.Single(Function(L) L.StartsWith("#FIELDS#,")).Split(","c).ToList()
            Dim Rows = Out.Where(Function(L) L.StartsWith("#ROW#,")).Select(Function(L) L.Split(","c)).ToList()
            Assert.Equal(3, Rows.Count)
            Dim Expected = File.ReadAllLines(CsvIn).Where(Function(L) L.StartsWith("#ROW#,")).Select(Function(L) L.Split(","c)).ToList()
            Dim Names As String() = File.ReadAllLines(CsvIn)(1).Split(","c)
            For R As Integer = 0 To 2
                ' Index 0 is skipped because it holds the row marker. Splitting on commas keeps
                ' escaped values whole, so an escaped comma in the import compares equal to one in
                ' the export.
                For I As Integer = 1 To Names.Length - 1
                    Assert.Equal(Expected(R)(I), Rows(R)(Fields.IndexOf(Names(I))))
                Next
            Next
        Finally
            Frm.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub DeletedDancersLeaveTheirPartnersSingle()
        Dim Ann As Integer = DancerAdd("Ann", "Gone")
        Dim Ben As Integer = DancerAdd("Ben", "Stays")
        Dim Cy As Integer = DancerAdd("Cy", "Gone")
        ' The couple link is set in both directions, with a couple name.
        RunSql("UPDATE DancerTable SET PartnerDancerId = " & Ben & ", CoupleName = 'Ann & Ben' WHERE DancerId = " & Ann)
        RunSql("UPDATE DancerTable SET PartnerDancerId = " & Ann & ", CoupleName = 'Ann & Ben' WHERE DancerId = " & Ben)
        Dim Frm As frmDancerTable = DancerTable()
        Try
            ' Selects the two dancers with the last name Gone for deletion.
            XtraGridRout1X.XtraGridSelectByArrayUniqueId(Frm.GridControl1, {0, Ann, Cy}, 1, 1, -1)
            Answering(1, Sub(Box) Reply(Box, "Yes"), Sub() Frm.mnuDeleteItems.PerformClick())
            Assert.Empty(Column("DancerId", "LastName = 'Gone'"))
            ' The partner left behind must become single, with no couple name.
            Assert.Equal({"-1"}, Column("PartnerDancerId", "DancerId = " & Ben))
            Assert.Equal({""}, Column("CoupleName", "DancerId = " & Ben))
            Assert.DoesNotContain(Ann, GridIds(Frm.GridControl1))
            Assert.DoesNotContain(Cy, GridIds(Frm.GridControl1))
            Assert.Contains(Ben, GridIds(Frm.GridControl1))
        Finally
            Frm.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub DefaultCoupleNameOfADancerWithAMissingPartnerTakesNoOtherName()
        Dim Ann As Integer = DancerAdd("Ann", "Pair")
        Dim Ben As Integer = DancerAdd("Ben", "Pair")
        Dim Zed As Integer = DancerAdd("Zed", "Lone")
        RunSql("UPDATE DancerTable SET PartnerDancerId = " & Ben & " WHERE DancerId = " & Ann)
        RunSql("UPDATE DancerTable SET PartnerDancerId = " & Ann & " WHERE DancerId = " & Ben)
        ' The partner id points to no dancer.
        RunSql("UPDATE DancerTable SET PartnerDancerId = 999999 WHERE DancerId = " & Zed)
        Dim Frm As frmDancerTable = DancerTable()
        Try
            Answering(1, Sub(Box) Reply(Box, "Yes"), Sub() Frm.mnuToolsSetAllCoupleNamesToTheirDefault.PerformClick())
            Assert.Contains("Ann", Column("CoupleName", "DancerId = " & Ben).Single())
            ' The default couple name must not borrow another dancer's name.
            Assert.DoesNotContain("Ann", Column("CoupleName", "DancerId = " & Zed).Single())
        Finally
            Frm.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub FlagsSetOnSeveralDancersReadBack()
        RunSql("INSERT INTO GenreFlagTable (ProseName) VALUES ('Caller')")
        RunSql("INSERT INTO GenreFlagTable (ProseName) VALUES ('Guest')")
        Dim Caller As Integer = CInt(Column("GenreFlagId", "ProseName = 'Caller'", "GenreFlagTable").Single())
        Dim Guest As Integer = CInt(Column("GenreFlagId", "ProseName = 'Guest'", "GenreFlagTable").Single())
        Dim Ids As Integer() = {DancerAdd("Fay", "Flag"), DancerAdd("Fox", "Flag"), DancerAdd("Flo", "Flag")}
        ' The second dancer already has Guest.
        RunSql("UPDATE DancerTable SET FlagsString = '," & Guest & ",' WHERE DancerId = " & Ids(1))
        Dim Frm As frmDancerTable = DancerTable()
        Try
            XtraGridRout1X.XtraGridSelectByArrayUniqueId(Frm.GridControl1, {0, Ids(0), Ids(1), Ids(2)}, 1, 1, -1)
            Answering(1, PickFlags(Caller, Guest), Sub() Frm.mnuSetFlags.PerformClick())
            ' The second dancer's existing Guest stays first and Caller is added after it. The
            ' others get both flags in pick order, with commas around every id.
            Assert.Equal({"," & Caller & "," & Guest & ",", "," & Guest & "," & Caller & ",", "," & Caller & "," & Guest & ","}, Column("FlagsString", "LastName = 'Flag'"))
            Assert.Equal("Caller, Guest", XtraGridRout1X.XtraGridGetCellValueStringByUniqueId(Frm.GridControl1, Ids(0), "DancerFlags"))

            ' Clearing Caller must leave Guest on all three dancers.
            Answering(1, PickFlags(Caller), Sub() Frm.mnuClearFlags.PerformClick())
            Assert.Equal({"," & Guest & ",", "," & Guest & ",", "," & Guest & ","}, Column("FlagsString", "LastName = 'Flag'"))
            Assert.Equal("Guest", XtraGridRout1X.XtraGridGetCellValueStringByUniqueId(Frm.GridControl1, Ids(2), "DancerFlags"))
        Finally
            Frm.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub LocalIdsToGlobalIdsMatchesNamesOnce()
        GlobalAdd(7201, "Greta", "Match")
        ' Two global entries with the same name, so that name cannot match just one.
        GlobalAdd(7202, "Twin", "Match")
        GlobalAdd(7203, "Twin", "Match")
        GlobalAdd(7204, "Tess", "Match")
        Dim Greta As Integer = DancerAdd("greta", "MATCH")
        DancerAdd("Twin", "Match")
        ' This dancer already holds 7204.
        Dim Holder As Integer = DancerAdd("Hal", "Match", 7204)
        DancerAdd("Tess", "Match")
        Dim Frm As frmGlobalDatabase = Opened(New frmGlobalDatabase)
        Try
            Frm.mnuLocalIDsToGlobalIDs.PerformClick()
            Pump(100)
        Finally
            Frm.Close()
        End Try
        ' The first dancer matches regardless of case. The twin stays -1. The holder keeps 7204.
        ' The last dancer is not given 7204 because it is taken.
        Assert.Equal({"7201", "-1", "7204", "-1"}, Column("GlobalId", "LastName = 'Match'"))
        Assert.Equal(7201, DancerIdToGlobalId(Greta))
        Assert.Equal(Greta, GlobalIdToDancerId(7201))
        Assert.Equal(Holder, GlobalIdToDancerId(7204))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub FailedTsvImportLeavesTheGlobalTable()
        GlobalAdd(7501, "Kept", "Entry")
        Dim Before As String() = Column("GlobalId", "1 = 1", "GlobalTable")
        Dim Bad As String = FolderAndFilename(AppDataFolder, "bad_global.tsv")
        ' The row has fewer values than the fields declared, so the import must fail.
        File.WriteAllText(Bad, String.Join(vbLf, {"#TABLE#|GlobalTable", "#FIELDS#|GlobalId|FirstName|LastName",
            "#TYPES#|LONG|VARCHAR NOT NULL|VARCHAR NOT NULL", "#ROW#|7502|Short"}).Replace("|", vbTab))
        Dim Frm As frmGlobalDatabase = Opened(New frmGlobalDatabase)
        Try
            Answering(1, Sub(Box) Reply(Box, "Open", Bad), Sub() Frm.mnuToolsImportTsv.PerformClick())
            ' The failed import must leave every Global ID as it was, both in the table and in the
            ' grid.
            Assert.Equal(Before, Column("GlobalId", "1 = 1", "GlobalTable"))
            Assert.Equal(Before.Length, XtraGridRout1X.XtraGridDataRowCount(Frm.GridControl1))
        Finally
            Frm.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub UpdateFromWebReplacesTheGlobalTable()
        Dim Www As String = FolderAndFilename(AppDataFolder, "www")
        FolderCreate(Www)
        File.WriteAllText(FolderAndFilename(Www, "sqrot_global.tsv"), String.Join(vbLf, {"#TABLE#|GlobalTable",
            "#FIELDS#|GlobalId|FirstName|LastName|Role|PartnerGlobalId", "#TYPES#|LONG|VARCHAR NOT NULL|VARCHAR NOT NULL|SHORT|LONG",
            "#ROW#|7301|Wes|Web|1|7302", "#ROW#|7302|Wyn|Web|2|7301", "#ROW#|7303|Wil|Web|3|-1"}).Replace("|", vbTab))
        GlobalAdd(7399, "Old", "Entry")
        Dim Port As Integer
        ' Binding to port 0 makes the system pick a free port, which is released so the server can
        ' take it.
        With New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            .Start()
            Port = CType(.LocalEndpoint, Net.IPEndPoint).Port
            .Stop()
        End With
        ' Starts the web server with its port, the folder it serves from and a data folder.
        Dim Server As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/WebServer/bin/Debug/net48/WebServer.exe") & """ " & Port & " """ & Www & """ """ & FolderAndFilename(AppDataFolder, "webdata") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim Frm As frmGlobalDatabase = Nothing
        Try
            ' ReadLine waits until the server prints its first line.
            Assert.StartsWith("SQROT web stand-in", Server.StandardOutput.ReadLine()) ' its first line, once it listens
            ' Points the program at this server for the download.
            RegistryWriteString("WebStandIn", "http://127.0.0.1:" & Port)
            Frm = Opened(New frmGlobalDatabase)
            Frm.mnuUpdateFromWeb.PerformClick()
            Assert.Equal({"7301", "7302", "7303"}, Column("GlobalId", "1 = 1", "GlobalTable"))
            Assert.Equal({"Wes", "Wyn", "Wil"}, Column("FirstName", "1 = 1", "GlobalTable"))
            Assert.Equal({"7302", "7301", "-1"}, Column("PartnerGlobalId", "1 = 1", "GlobalTable"))
            ' The caption must carry today's date in the grid's date format.
            Assert.Equal("Global Database as of " & Format(Today, DateFormatGrid), Frm.Text)
            Assert.Equal(3, XtraGridRout1X.XtraGridDataRowCount(Frm.GridControl1))
            Assert.Contains(ProgramFixture.Dialogs, Function(D) D.Contains("3 dancers downloaded"))

            ' A failed download leaves the table as it was.
            Server.Kill()
            Server.WaitForExit(5000)
            Dim Report As String = ""
            GlobalDatabaseUpdateFromWeb(-1, Report, 1)
            ' The report must say the database was not updated, and the table must keep the rows
            ' from the successful update.
            Assert.StartsWith("Global Database not updated", Report)
            Assert.Equal({"7301", "7302", "7303"}, Column("GlobalId", "1 = 1", "GlobalTable"))
        Finally
            If Frm IsNot Nothing Then Frm.Close()
            ' Clears the server address even on failure, so later tests do not use a dead server.
            RegistryWriteString("WebStandIn", "")
            If Not Server.HasExited Then Server.Kill()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

End Class
