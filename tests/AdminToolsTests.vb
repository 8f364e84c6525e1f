Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Main-window tools: the MDB viewer (rows, card view, SQL backup), the QR code, SQL on the web
''' database, the database upload for support, the PDF manuals and front-desk mode; the web jobs
''' against the stand-in.
''' </summary>
<Collection("Program")>
Public Class AdminToolsTests
    Implements IClassFixture(Of WebStandInFixture)

    ''' <summary>
    ''' Web fixture shared by every test of this class; only the front-desk test uses it, to create
    ''' a web rotation and then read that rotation's status changes back.
    ''' </summary>
    Private ReadOnly Web As WebStandInFixture
    ''' <summary>
    ''' Error log text taken when the test instance is built; each test ends by comparing the log
    ''' with it, so anything the program logs during the test makes the test fail.
    ''' </summary>
    Private ReadOnly LogBefore As String

    Public Sub New(ByVal Fixture As ProgramFixture, ByVal Web As WebStandInFixture)
        Me.Web = Web
        ' Read in the constructor so that text already in the log from earlier tests is not
        ' counted against this one.
        LogBefore = ProgramFixture.ErrorLog()
    End Sub

    ''' <summary>
    ''' An answer for the next modal box of type T: Act runs on it outside the timer's tick; should Act
    ''' fail, the box is closed, so the job goes on (and the test's checks fail).
    ''' </summary>
    Private Shared Function Answer(Of T As Form)(ByVal Act As Action(Of T)) As Func(Of Form, Boolean)
        ' The returned predicate takes a box only when it is a T. Returning True tells Answering
        ' that this answer is now used up, even though Act has not run yet.
        Return Function(F)
                   If Not TypeOf F Is T Then Return False
                   ' Act may click buttons that open further modal boxes. Queuing it with
                   ' BeginInvoke lets the tick handler return first, so those nested dialog loops
                   ' do not run inside the handler that is still looping over OpenForms.
                   F.BeginInvoke(New MethodInvoker(
                       Sub()
                           Try
                               Act(CType(F, T))
                           Catch
                               ' Closing the box ends its ShowDialog, so the code under test
                               ' returns instead of hanging. The exception itself is dropped, and
                               ' the test's own assertions report the problem.
                               F.Close()
                           End Try
                       End Sub))
                   ' Claims the box as soon as the type matches, so a second answer of the same
                   ' type waits for the next box of that type.
                   Return True
               End Function
    End Function

    ''' <summary>The next text prompt (frmEditText) answered with Value and OK.</summary>
    Private Shared Function Typed(ByVal Value As String) As Func(Of Form, Boolean)
        ' Fills the prompt's text field and clicks OK, as a user would. Act runs through Answer,
        ' so a missing control closes the prompt instead of blocking.
        Return Answer(Of frmEditText)(
            Sub(F)
                F.Text1.Text = Value
                F.cmdOK.PerformClick()
            End Sub)
    End Function

    ''' <summary>
    ''' Runs Job; each modal box it opens takes the first unused answer for its type, any other is
    ''' closed; a box still up after 30 s is closed too. Returns the caption and texts of every box, as
    ''' "caption: text text ...". The fixture's watcher takes the Dialogs lock before it closes a box, so
    ''' holding the lock keeps it off.
    ''' </summary>
    Private Shared Function Answering(ByVal Job As Action, ByVal ParamArray Answers() As Func(Of Form, Boolean)) As List(Of String)
        ' Answers not yet used, in the order given. Each is removed once it takes a box, so two
        ' answers of one type go to the first and second boxes of that type.
        Dim Left As New List(Of Func(Of Form, Boolean))(Answers)
        ' Each box with the time it was first seen. A box is matched and recorded only once; later
        ' ticks only check how long it has been open.
        Dim Seen As New Dictionary(Of Form, Date)
        Dim Texts As New List(Of String)
        ' Collects a control's text, then its children's texts, depth first. The lambda calls
        ' itself through the variable, which works because the variable is assigned before any
        ' call runs.
        Dim AllText As Func(Of Control, String) = Function(C) C.Text & " " & String.Join(" ", C.Controls.Cast(Of Control).Select(Function(X) AllText(X)))
        ' A Windows Forms timer ticks on the UI thread. Its ticks keep coming while Job sits in a
        ' modal ShowDialog, because the modal loop pumps messages. Using disposes it after Job,
        ' even if Job throws.
        Using Tick As New Timer With {.Interval = 20}
            AddHandler Tick.Tick,
                Sub()
                    ' ToList takes a snapshot, because closing a form inside the loop changes
                    ' Application.OpenForms.
                    For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso X.Visible).ToList()
                        If Seen.ContainsKey(F) Then
                            ' Thirty seconds after a box was first seen it is closed. An answer
                            ' that never closes its box therefore cannot stall the test for good.
                            If Now > Seen(F).AddSeconds(30) Then F.Close()
                            Continue For
                        End If
                        Seen(F) = Now
                        ' Carriage returns are removed so the tests can match on vbLf alone. The
                        ' box's texts are recorded whether or not an answer takes the box.
                        Texts.Add(F.Text & ": " & String.Join(" ", F.Controls.Cast(Of Control).Select(Function(X) AllText(X))).Replace(vbCr, ""))
                        ' FirstOrDefault calls each remaining answer as a predicate until one
                        ' returns True, and that answer has then already queued its action. For
                        ' example, with answers {Browse, View}, a viewer box makes Browse return
                        ' False and View return True.
                        Dim Taker As Func(Of Form, Boolean) = Left.FirstOrDefault(Function(A) A(F))
                        ' A box that no answer takes, such as an unexpected message box, is closed
                        ' at once. Its text still stays in Texts for the test to check.
                        If Taker Is Nothing Then F.Close() Else Left.Remove(Taker)
                    Next
                End Sub
            ' The timer starts inside the lock, so no box can appear before the watcher is kept
            ' off. The lock is held until Job returns.
            SyncLock ProgramFixture.Dialogs
                Tick.Start()
                Job()
            End SyncLock
        End Using
        ' One entry for each box, in the order the boxes first appeared.
        Return Texts
    End Function

    ''' <summary>A new database with the table Club (ClubId AutoNumber, Name, Squares) and its rows.</summary>
    Private Shared Function ClubDatabase(ByVal ParamArray Rows() As Object) As String
        ' An eight-character random suffix gives each test its own file, so tests never share a
        ' club database.
        Dim P As String = FolderAndFilename(AppDataFolder, "Club" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".mdb")
        Dim Bad As Boolean
        Dim Dbs As dao.Database = MdbDatabaseCreate(P, Bad)
        ' COUNTER is an AutoNumber column, so ClubId counts 1, 2, 3, ... in insert order. The
        ' tests' expected strings depend on that.
        Dbs.Execute("CREATE TABLE Club (ClubId COUNTER, Name TEXT(50), Squares LONG)")
        ' Rows come in pairs of Name and Squares, so ("A", 3, "B", 5) makes two rows. The array
        ' must have an even length, or Rows(I + 1) is out of range.
        For I As Integer = 0 To Rows.Length - 1 Step 2
            ' Apostrophes are doubled for the SQL literal. Squares is put into the SQL as it is,
            ' so it must be a number.
            SqlExecute(Dbs, "INSERT INTO Club (Name, Squares) VALUES ('" & Rows(I).ToString.Replace("'", "''") & "', " & Rows(I + 1) & ")", 0)
        Next
        Dbs.Close()
        Return P
    End Function

    ''' <summary>The rows of Club as "ClubId|Name|Squares", read with the program's DAO.</summary>
    Private Shared Function ClubRows(ByVal P As String) As String
        Dim Bad As Boolean
        Dim Dbs As dao.Database = MdbDatabaseOpen(P, Bad)
        ' Ordering by ClubId makes the joined string follow insert order, which the assertions
        ' compare against.
        Dim Rs As dao.Recordset = RecordsetOpenSql(Dbs, "SELECT * FROM Club ORDER BY ClubId", Bad, 0)
        Dim Rows As New List(Of String)
        ' MoveFirst is called only when there are rows. On an empty table EOF is already true, the
        ' loop is skipped, and the result is an empty string.
        If Rs.RecordCount > 0 Then Rs.MoveFirst()
        Do Until Rs.EOF
            ' Fields are read by position, in the order the table was created: ClubId, Name,
            ' Squares.
            Rows.Add(Rs.Fields(0).Value & "|" & Rs.Fields(1).Value & "|" & Rs.Fields(2).Value)
            Rs.MoveNext()
        Loop
        RecordsetClose(Rs)
        MdbDatabaseClose(Dbs)
        ' Rows are joined by commas, giving for example "1|x|3,2|y|5" for two rows.
        Return String.Join(",", Rows)
    End Function

    ''' <summary>
    ''' The MDB viewer from the main menu on database P (picked in the browse box); Work runs on the
    ''' viewer, which then closes.
    ''' </summary>
    Private Shared Sub InViewer(ByVal P As String, ByVal Work As Action(Of frmMdbViewer), ByVal ParamArray Answers() As Func(Of Form, Boolean))
        ' Carries an exception thrown by Work out of the queued action. View catches it there, so
        ' Answering returns normally and the exception is rethrown afterwards.
        Dim Failure As Exception = Nothing
        ' Answers the database picker that the menu item opens first, by typing path P and
        ' clicking OK.
        Dim Browse = Answer(Of frmBrowseForDatabase)(
            Sub(F)
                F.ComboBox1.Text = P
                F.cmdOK.PerformClick()
            End Sub)
        Dim View = Answer(Of frmMdbViewer)(
            Sub(F)
                Try
                    ' Activated starts the first load; Xvfb without a window manager never activates a form.
                    GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {EventArgs.Empty})
                    Work(F)
                Catch ex As Exception
                    Failure = ex
                Finally
                    ' The viewer is always closed, even when Work fails, so the menu click's
                    ' ShowDialog returns and Answering can end.
                    F.Close()
                End Try
            End Sub)
        ' Browse and View come first, then the test's own answers. Each answer takes only its own
        ' type, so order matters only among answers of the same form type.
        Answering(Sub() ProgramFixture.MainWindow().mnuMdbViewer.PerformClick(), {Browse, View}.Concat(Answers).ToArray())
        ' The exception is rethrown after the dialogs are gone, with Work's exception as the inner
        ' one.
        If Failure IsNot Nothing Then Throw New Exception("in the viewer", Failure)
    End Sub

    <Fact>
    Public Sub MdbViewerAddsEditsAndDeletesARowInCardView()
        ' Two rows, ClubId 1 and 2.
        Dim P As String = ClubDatabase("Ann", 3, "Bob", 5)
        Dim Seen As New List(Of String)
        InViewer(P,
            Sub(F)
                Dim Grid As DevExpress.XtraGrid.GridControl = F.GridControl1
                ' First entry: the viewer's caption and the grid's row count. The expected caption
                ' ends with the table name and 2.
                Seen.Add(F.Text & " " & XtraGridDataRowCount(Grid))
                F.mnuGridCardView.PerformClick()
                ' Adding a row opens the field picker, answered below with the Name field. The
                ' expected text shows the new row saved at once as ClubId 3, with dbText and
                ' Squares 0.
                F.mnuRowAdd.PerformClick()
                ' ClubRows reads the file again through DAO, so each entry checks that the change
                ' reached the database and not only the grid.
                Seen.Add(XtraGridIsCardView(Grid) & " " & XtraGridDataRowCount(Grid) & " " & XtraGridGetCellValueIntegerFromFirstSelectedRow(Grid, "ClubId") & " " & ClubRows(P))
                ' Editing the cell opens a text prompt, answered by the Typed answer. The edited
                ' Name must appear both in the grid and in row 3 of the file.
                F.mnuCellEdit.PerformClick()
                Seen.Add(XtraGridGetCellValueStringFromFirstSelectedRow(Grid, "Name") & " " & ClubRows(P))
                ' The selected row is still the added one. The confirmation box is answered by
                ' clicking its Delete Row button, so only rows 1 and 2 are left.
                F.mnuRowDelete.PerformClick()
                Seen.Add(XtraGridDataRowCount(Grid) & " " & ClubRows(P))
            End Sub,
            Answer(Of frmCollectionSelectItem)(
                Sub(F)
                    XtraGridSelectByFieldAndValue(F.GridControl1, "Text", "Name", 1)
                    F.cmdOK.PerformClick()
                End Sub),
            Typed("Cleo"),
            Answer(Of frmMyMsgBox2)(Sub(F) F.Controls.OfType(Of Button).First(Function(B) B.Text.Replace("&", "") = "Delete Row").PerformClick()))
        ' Captions, counts and file contents after each of the four steps, in order.
        Assert.Equal({"MDB Viewer - " & Path.GetFileName(P) & " - Club 2", "True 3 3 1|Ann|3,2|Bob|5,3|dbText|0",
                      "Cleo 1|Ann|3,2|Bob|5,3|Cleo|0", "2 1|Ann|3,2|Bob|5"}, Seen.ToArray)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub MdbViewerShowsAndDeletesRowsOfATableWithASpaceInItsName()
        Dim P As String = ClubDatabase("Ann", 3, "Bob", 5)
        Dim Bad As Boolean
        Dim Dbs As dao.Database = MdbDatabaseOpen(P, Bad)
        ' The table is renamed to a name with a space, so the viewer's SQL for loading and
        ' deleting must bracket the table name.
        Dbs.Execute("ALTER TABLE Club RENAME TO [Old Club]")
        MdbDatabaseClose(Dbs)
        Dim Seen As New List(Of String)
        InViewer(P,
            Sub(F)
                Seen.Add(F.Text & " " & XtraGridDataRowCount(F.GridControl1))
                ' Selects the row by its Name value before the delete. The remaining row must then
                ' be the selected one.
                XtraGridSelectByFieldAndValue(F.GridControl1, "Name", "Ann", 1)
                F.mnuRowDelete.PerformClick()
                Seen.Add(XtraGridDataRowCount(F.GridControl1) & " " & XtraGridGetCellValueStringFromFirstSelectedRow(F.GridControl1, "Name"))
            End Sub,
            Answer(Of frmMyMsgBox2)(Sub(F) F.Controls.OfType(Of Button).First(Function(B) B.Text.Replace("&", "") = "Delete Row").PerformClick()))
        ' The caption shows the spaced table name with 2 rows; after the delete, one row is left.
        Assert.Equal({"MDB Viewer - " & Path.GetFileName(P) & " - Old Club 2", "1 Bob"}, Seen.ToArray)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub MdbViewerCsvExportKeepsADecimalCommaInItsColumn()
        Dim P As String = ClubDatabase("Ann", 3)
        Dim Bad As Boolean
        Dim Dbs As dao.Database = MdbDatabaseOpen(P, Bad)
        Dbs.Execute("ALTER TABLE Club ADD COLUMN Dues DOUBLE")
        Dbs.Execute("UPDATE Club SET Dues = 2.5")
        MdbDatabaseClose(Dbs)
        ' Makes the viewer open the Club table first.
        RegistryWriteString("DbViewerPreviousTable", "Club")
        ' The CSV export writes into OutputFolder; the folder must exist before the click.
        OutputFolder = FolderAndFilename(AppDataFolder, "Output")
        FolderCreate(OutputFolder)
        ' The UI thread's culture is saved so it can be restored after the export.
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        InViewer(P,
            Sub(F)
                ' The culture is changed only around the export click, inside Try/Finally, so
                ' later tests run under the original culture even if the export throws.
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE") ' decimal comma
                Try
                    F.mnuTableExportCsv.PerformClick()
                Finally
                    Threading.Thread.CurrentThread.CurrentCulture = Culture
                End Try
            End Sub,
            Answer(Of Form)(Sub(F) DancerTableTests.Reply(F, "Save")))
        Dim Out As String() = File.ReadAllLines(FolderAndFilename(OutputFolder, "Club.csv"))
        ' One value a field: the comma inside 2,5 must not split it into two columns.
        Assert.Equal(Out.Single(Function(L) L.StartsWith("#FIELDS#,")).Split(","c).Length, Out.Single(Function(L) L.StartsWith("#ROW#,")).Split(","c).Length)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub MdbViewerSqlBackupTakesTheChosenOptions()
        ' A name with an apostrophe, so the backup must escape it.
        Dim P As String = ClubDatabase("O'Brien", 4)
        Dim Bad As Boolean
        Dim Dbs As dao.Database = MdbDatabaseOpen(P, Bad)
        ' A VersionTable gives the skip-version option something to leave out of the
        ' whole-database backup.
        Dbs.Execute("CREATE TABLE VersionTable (VersionId COUNTER, Version LONG)")
        MdbDatabaseClose(Dbs)
        RegistryWriteString("DbViewerPreviousTable", "Club")
        Dim VersionBoxShown As New List(Of Boolean)
        Dim Backups As New List(Of String)
        ' Each backup comes up in a text viewer beside the MDB viewer; Cancel on the second choice shows none.
        Dim Take As Action =
            Sub()
                ' ToList is needed because closing a box changes Application.OpenForms. Nothing is
                ' taken when the parameters box was cancelled.
                For Each Box As frmMyMsgBox In Application.OpenForms.OfType(Of frmMyMsgBox).Where(Function(B) B.Text.StartsWith("Backup SQL - ")).ToList()
                    Backups.Add(Box.Text & vbLf & Box.RichTextBox1.Text.Replace(vbCr, ""))
                    Box.Close()
                Next
            End Sub
        InViewer(P,
            Sub(F)
                ' The table backup runs twice: the first answer clicks OK with blank lines on, and
                ' the second answer cancels.
                For I As Integer = 1 To 2
                    F.mnuSqlBackupViewerForTable.PerformClick()
                    Take()
                Next
                ' The database backup is answered by the third parameters answer.
                F.mnuSqlBackupViewerForDatabase.PerformClick()
                Take()
            End Sub,
            Answer(Of frmDatabaseBackupParameters)(
                Sub(F)
                    ' For a table backup the skip-version checkbox must be hidden, so False is
                    ' recorded here.
                    VersionBoxShown.Add(F.chkSkipVersionTable.Visible)
                    F.chkBlankLines.Checked = True
                    F.cmdOK.PerformClick()
                End Sub),
            Answer(Of frmDatabaseBackupParameters)(Sub(F) F.cmdCancel.PerformClick()),
            Answer(Of frmDatabaseBackupParameters)(
                Sub(F)
                    ' For the database backup the checkbox must be visible and blank lines still
                    ' checked from the first OK, so True shows the options were kept.
                    VersionBoxShown.Add(F.chkSkipVersionTable.Visible AndAlso F.chkBlankLines.Checked)
                    F.chkBlankLines.Checked = False
                    F.chkSkipVersionTable.Checked = True
                    F.cmdOK.PerformClick()
                End Sub))
        Assert.Equal({False, True}, VersionBoxShown.ToArray)
        ' The option mask saved by the last OK (blank lines off, skip version on) must read 4.
        Assert.Equal(4S, RegistryReadInt16("DatabaseBackupOptionMask", 0))
        Assert.Equal(2, Backups.Count)
        ' The first backup belongs to the table and has blank lines after each statement, because
        ' that option was on.
        Assert.StartsWith("Backup SQL - Club" & vbLf & "DROP TABLE IF EXISTS Club;" & vbLf & vbLf, Backups(0))
        ' The apostrophe is written with a backslash before it inside the quoted value.
        Assert.Contains("INSERT INTO Club (ClubId, Name, Squares) VALUES (1, 'O\'Brien', 4);" & vbLf & vbLf, Backups(0))
        ' The database backup's caption carries the full database path.
        Assert.StartsWith("Backup SQL - " & P, Backups(1))
        Assert.Contains("DROP TABLE IF EXISTS Club;" & vbLf & "CREATE TABLE Club", Backups(1))
        ' With skip version checked, VersionTable appears nowhere in the database backup.
        Assert.DoesNotContain("VersionTable", Backups(1))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub MdbViewerXmlOfATableKeepsAnApostrophe()
        Dim P As String = ClubDatabase("O'Brien", 4)
        ' The viewer opens on Club, so the table XML is that table's.
        RegistryWriteString("DbViewerPreviousTable", "Club")
        Dim Xml As String = ""
        InViewer(P,
            Sub(F)
                F.mnuXmllBackupViewerForTable.PerformClick()
                ' The XML appears in a text box captioned with the table name. Single fails the
                ' test if there is not exactly one such box.
                Dim Box As frmMyMsgBox = Application.OpenForms.OfType(Of frmMyMsgBox).Single(Function(B) B.Text = "XML - Club")
                Xml = Box.RichTextBox1.Text
                Box.Close()
            End Sub)
        ' The apostrophe must appear as it is inside the element, not escaped.
        Assert.Contains("<Name>O'Brien</Name>", Xml)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub QrCodeFromTheToolsMenuReadsBackAsTheTextEntered()
        Dim Decoded As String = Nothing
        ' The text prompt is answered with text that includes an ampersand and a colon; the image
        ' window is answered below.
        Answering(Sub() ProgramFixture.MainWindow().ToolsQrCode.PerformClick(), Typed("Square & round: 8 couples"),
            Answer(Of frmImageView)(
                Sub(F)
                    ' The shown bitmap is decoded with ZXing. A failed decode gives an empty
                    ' string, so the assertion fails with a readable value.
                    Dim Result As ZXing.Result = New ZXing.BarcodeReader().Decode(CType(F.PictureBox1.Image, Bitmap))
                    Decoded = If(Result Is Nothing, "", Result.Text) & " " & F.Text
                    F.Close()
                End Sub))
        Assert.Equal("Square & round: 8 couples  QR Code", Decoded)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub WebSqlRunsWithItsPinAndAWrongPinIsRefused()
        Dim Results As New List(Of String)
        ' Above 975 characters the SQL goes by the three-try path.
        For Each PinAndSql As String() In {({"4321", "INSERT INTO Rotation (UserId, Descr) VALUES (77, 'Refused')"}),
                                           ({"1234", "INSERT INTO Rotation (UserId, Descr) VALUES (77, 'Sql night')"}),
                                           ({"1234", "SELECT Descr FROM Rotation WHERE UserId = 77 AND '" & New String("x"c, 1000) & "' <> ''"})}
            Dim Run = Answer(Of frmWebExecuteSql)(
                Sub(F)
                    ' The password button opens the PIN prompt, answered by Typed with this run's
                    ' PIN.
                    F.cmdPassword.PerformClick()
                    F.txtSql.Text = PinAndSql(1)
                    F.cmdExecute.PerformClick()
                    ' Closing the window ends the menu item's ShowDialog, so Answering returns.
                    F.Close()
                End Sub)
            ' Only the result boxes are kept, one for each run, so Results(0) to Results(2) follow
            ' the run order.
            Results.AddRange(Answering(Sub() ProgramFixture.MainWindow().mnuWebExecuteSql.PerformClick(), Run, Typed(PinAndSql(0))).
                             Where(Function(T) T.StartsWith("Execute SQL Results")))
        Next
        Assert.Equal(3, Results.Count)
        Assert.Contains("Incorrect password", Results(0))
        Assert.Contains("SUCCESS", Results(1))
        ' The select reads back the row that the second run inserted. The refused insert from the
        ' first run must not be there.
        Assert.Contains("Descr" & vbLf & "Sql night", Results(2))
        Assert.DoesNotContain("Refused", Results(2))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub DatabaseUploadForSupportIsReceivedAndTheDatabaseReopens()
        ' The file size is taken before the upload; the reply must name the database file and this
        ' byte count.
        Dim Size As Long = New FileInfo(RotationDatabasePathname).Length
        Dim Texts As List(Of String) = Answering(Sub() ProgramFixture.MainWindow().mnuDatabaseUpload.PerformClick(),
            Answer(Of frmUploadDatabase)(
                Sub(F)
                    F.txtEmail.Text = "help@club.example"
                    F.txtReason.Text = "Tips look odd"
                    ' Email and reason are filled before the click. The upload's success box is
                    ' recorded by Answering and closed.
                    F.cmdUpload.PerformClick()
                End Sub))
        Assert.Contains(Texts, Function(T) T.StartsWith("Upload Database - Success") AndAlso
                            T.Contains("SUCCESS - " & Path.GetFileName(RotationDatabasePathname) & " received, " & Size & " bytes"))
        ' The rotation database must be open again after the upload.
        Assert.True(RotationDatabaseIsOpenFlag)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub PdfManualIsDownloadedOnceAndOpened()
        ' A stand-in xdg-open first on the PATH notes what the desktop was asked to open.
        Dim Bin As String = Path.Combine(Path.GetTempPath(), "sqrot-bin-" & Guid.NewGuid.ToString("N"))
        ' A fresh folder holds a shell script named xdg-open. Each call of the script appends its
        ' arguments to opened.txt.
        Directory.CreateDirectory(Bin)
        Dim Opened As String = Path.Combine(Bin, "opened.txt")
        File.WriteAllText(Path.Combine(Bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$@"" >> """ & Opened & """" & vbLf)
        ' The script must be executable, or the PATH lookup would skip it.
        Process.Start("chmod", "+x """ & Path.Combine(Bin, "xdg-open") & """").WaitForExit()
        Dim OldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' The folder is put first on PATH so the program's call finds this script before the
        ' system one.
        Environment.SetEnvironmentVariable("PATH", Bin & ":" & OldPath)
        Dim Manual As String = FolderAndFilename(AppDataFolder, "sqrot_manual_v21.pdf")
        Dim Texts As New List(Of String)
        Try
            ' The manual is deleted so the first click must download it.
            FileDelete(Manual, 0)
            For I As Integer = 1 To 2
                ' Two clicks. Only a frmButtonBox is answered, by choosing the download button;
                ' any other box is closed.
                Texts.AddRange(Answering(Sub() ProgramFixture.MainWindow().mnuHelpJackson.PerformClick(),
                    Answer(Of frmButtonBox)(Sub(F) F.Controls.OfType(Of Button).First(Function(B) B.Text = "Download file from www.downloads.example").PerformClick())))
            Next
            Dim Until As Date = Now.AddSeconds(10)
            ' xdg-open runs in its own process, so the test waits up to 10 s for both calls to be
            ' written.
            Do Until File.Exists(Opened) AndAlso File.ReadAllLines(Opened).Length = 2 OrElse Now > Until
                Threading.Thread.Sleep(50)
            Loop
        Finally
            ' PATH is restored even when the test fails, because later tests run in the same
            ' process.
            Environment.SetEnvironmentVariable("PATH", OldPath)
        End Try
        ' Asked once (the second time the file is there), downloaded, opened both times.
        Assert.Single(Texts)
        ' The downloaded file must match, byte for byte, the one served from the fixture's Www
        ' folder.
        Assert.Equal(File.ReadAllBytes(Path.Combine(WebStandInFixture.Www, "sqrot_manual_v21.pdf")), File.ReadAllBytes(Manual))
        ' Both calls must pass the manual's path with forward slashes.
        Assert.Equal({Manual.Replace("\", "/"), Manual.Replace("\", "/")}, File.ReadAllLines(Opened))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub FrontDeskCheckInReachesTheWebRotationAndAWrongPasswordOpensNothing()
        ' Creates a web rotation through the fixture and keeps the id it returns.
        Dim WebId As String = Web.Get_("/rotation/sqrot_new.php?user=1&desc=Door")
        Dim Listed As String = Nothing
        ' With a wrong password no front-desk window may appear among the recorded boxes.
        Assert.DoesNotContain(Answering(Sub() ProgramFixture.MainWindow().mnuFrontDeskMode.PerformClick(), Typed("VDCTFX")),
                              Function(T) T.StartsWith("SQROT - Front Desk"))
        ' The password is taken in capitals whatever is typed.
        Answering(Sub() ProgramFixture.MainWindow().mnuFrontDeskMode.PerformClick(), Typed("treats"),
            Answer(Of frmFrontDesk)(
                Sub(F)
                    F.txtWebRotationId.Text = WebId
                    F.txtGlobalId.Text = "/Z3A1B24242"
                    F.cmdCheckIn.PerformClick()
                    ' Takes the first line of the check-in list and what is left in the Global ID
                    ' box after the check-in.
                    Listed = F.lstCheckedIn.Items(0).ToString & "|" & F.txtGlobalId.Text
                    F.cmdClose.PerformClick()
                End Sub))
        ' The line must start with a time as hh:mm and three spaces followed by 4242. Nothing may
        ' follow the bar, so the Global ID box was cleared.
        Assert.Matches("^\d\d:\d\d   4242.*\|$", Listed)
        Assert.DoesNotContain("NOT SENT", Listed)
        ' The rotation window takes the check-in as a Global ID scan (902) on its next poll.
        Assert.Equal("1;4242,902", Web.Get_("/rotation/sqrot_get_status_changes.php?r=" & WebId))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub
End Class
