Imports System.Windows.Forms

''' <summary>
''' The web stand-in (stubs/WebServer) on a free port with its own data folder; the program's
''' WebStandIn setting points at it. The setting is left in place after the run: its port is then
''' dead, so no later job reaches an outside address.
''' </summary>
Public Class WebStandInFixture
    Implements IDisposable

    Public Shared ReadOnly Www As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/WebServer/bin/Debug/net48/www"))
    Public ReadOnly Url As String
    Private ReadOnly Server As Process

    Public Sub New()
        Dim Probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Probe.Start()
        Url = "http://127.0.0.1:" & CType(Probe.LocalEndpoint, Net.IPEndPoint).Port
        Probe.Stop()
        Dim Data As String = Path.Combine(Path.GetTempPath(), "sqrot-web-" & Guid.NewGuid.ToString("N"))
        Server = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}"" ""{3}""",
            Path.Combine(Www, "../WebServer.exe"), Url.Split(":"c)(2), Www, Data)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Server.BeginOutputReadLine()
        For I As Integer = 1 To 100
            Try
                Get_("/")
                Exit For
            Catch ex As Net.WebException
                Threading.Thread.Sleep(100)
            End Try
        Next
        RegistryX.RegistryWriteString("WebStandIn", Url)
    End Sub

    ''' <summary>A page of the stand-in as a browser (the dancers' phones) gets it.</summary>
    Public Function Get_(ByVal PathAndQuery As String) As String
        Using Client As New Net.WebClient
            Return Client.DownloadString(Url & PathAndQuery)
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Server.HasExited Then Server.Kill()
    End Sub
End Class

''' <summary>
''' Jobs that talk to the web: downloads, the card file printed, the help update and Remote
''' Access, all against the stand-in.
''' </summary>
<Collection("Program")>
Public Class WebTests
    Implements IClassFixture(Of WebStandInFixture)

    Private ReadOnly Web As WebStandInFixture
    Private ReadOnly LogBefore As String

    Public Sub New(ByVal Fixture As ProgramFixture, ByVal Web As WebStandInFixture)
        Me.Web = Web
        LogBefore = ProgramFixture.ErrorLog()
    End Sub

    ''' <summary>
    ''' Runs Job and answers the modal boxes it opens: a box whose type name has an answer gets it
    ''' (once), any other is recorded and closed as the fixture's watcher does. The watcher takes the
    ''' Dialogs lock before it closes a box, so holding that lock keeps it off these boxes.
    ''' </summary>
    Private Shared Sub WithAnswers(ByVal Job As Action, ByVal Answers As Dictionary(Of String, Action(Of Form)))
        Dim Seen As New HashSet(Of Form)
        Dim Tick As New Timer With {.Interval = 20}
        AddHandler Tick.Tick,
            Sub()
                For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso X.Visible AndAlso Seen.Add(X)).ToList()
                    Dim Answer As Action(Of Form) = Nothing
                    If Answers.TryGetValue(F.GetType.Name, Answer) Then
                        Answers.Remove(F.GetType.Name)
                        F.BeginInvoke(Answer, F) ' outside the tick, so boxes the answer opens are seen
                    Else
                        ProgramFixture.Dialogs.Add(F.Text)
                        F.Close()
                    End If
                Next
            End Sub
        SyncLock ProgramFixture.Dialogs
            Tick.Start()
            Try
                Job()
            Finally
                Tick.Dispose()
            End Try
        End SyncLock
    End Sub

    ''' <summary>Pumps messages until Done, for at most Seconds.</summary>
    Private Shared Function WaitFor(ByVal Done As Func(Of Boolean), ByVal Seconds As Integer) As Boolean
        Dim Until As Date = Now.AddSeconds(Seconds)
        Do Until Done() OrElse Now > Until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return Done()
    End Function

    <Fact>
    Public Sub LicenceUserListIsRefused()
        Dim Target As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"), "userinfo.mdb")
        Directory.CreateDirectory(Path.GetDirectoryName(Target))
        Dim Ok As Boolean = True
        clsWebDownloadWithProgressBar.DoIt("https://www.ellavan.example/csdsupload/userinfo.mdb", Target, Ok, 1)
        Assert.False(Ok)
        Assert.Equal(0L, If(File.Exists(Target), New FileInfo(Target).Length, 0L)) ' WebClient leaves an empty file on failure
        Assert.Contains(ProgramFixture.Dialogs, Function(D) D.StartsWith("Download Complete - Error"))
    End Sub

    ''' <summary>Pages of the last preview that PrintFromPreview printed.</summary>
    Private Shared PreviewPages As Integer

    ''' <summary>
    ''' Once the preview has made its pages (its controller stays on the document), goes to the last
    ''' page to count them, prints and closes, as a user clicks Print and Close.
    ''' </summary>
    Private Shared Sub PrintFromPreview(ByVal F As Form)
        Dim Preview As CoolPrintPreviewDialog = CType(F, CoolPrintPreviewDialog)
        If Not WaitFor(Function() Preview.Document.PrintController.IsPreview, 10) Then Exit Sub
        Dim Bar As ToolStrip = CType(Preview.Controls(1), ToolStrip)
        Bar.Items(9).PerformClick() ' last page
        PreviewPages = Preview._preview.StartPage + 1
        Bar.Items(0).PerformClick() ' Print
        Bar.Items(11).PerformClick() ' Close
    End Sub

    <Fact>
    Public Sub CardFileDownloadsAndACardPagePrintsToPdf()
        FileDelete(CardPathname, 0)
        Dim Dlir As DownloadIfRequiredX.EnumDlir
        WithAnswers(Sub() DownloadIfRequiredX.DownloadIfRequired("Card File", "", CardPathname, "sqrot.crd", Dlir, 8),
                    New Dictionary(Of String, Action(Of Form)) From {{"frmButtonBox", Sub(F) F.Controls.OfType(Of Button).First(Function(B) B.Text.StartsWith("Download")).PerformClick()}})
        Assert.Equal(DownloadIfRequiredX.EnumDlir.SUCCESS_DOWNLOAD_COMPLETE, Dlir)
        Assert.Equal(File.ReadAllBytes(Path.Combine(WebStandInFixture.Www, "sqrot.crd")), File.ReadAllBytes(CardPathname))

        Dim PdfFolder As String = Path.Combine(File.ReadLines("/etc/passwd").First(Function(L) L.StartsWith(Environment.UserName & ":")).Split(":"c)(5), "PDF")
        Dim Started As Date = Now
        PreviewPages = 0
        Using Cards As New frmCards
            Cards.Show()
            Application.DoEvents()
            WithAnswers(Sub() Cards.cmdPrintPreview.PerformClick(),
                        New Dictionary(Of String, Action(Of Form)) From {
                            {"frmCollectionSelectItem", Sub(F) CType(F, frmCollectionSelectItem).cmdOK.PerformClick()}, ' the printer, asked on the first print
                            {"CoolPrintPreviewDialog", AddressOf PrintFromPreview},
                            {"DialogForm", Sub(F) F.AcceptButton.PerformClick()}})
            Cards.Close()
        End Using
        Assert.True(PreviewPages > 1)
        ' Other jobs may print meanwhile: the cards' PDF is the new one with the preview's page count.
        Assert.True(WaitFor(Function() Directory.Exists(PdfFolder) AndAlso Directory.GetFiles(PdfFolder, "*.pdf").Any(
            Function(P) File.GetLastWriteTime(P) >= Started AndAlso
                Text.RegularExpressions.Regex.Matches(File.ReadAllText(P, Text.Encoding.GetEncoding(28591)), "/Type\s*/Page[^s]").Count = PreviewPages), 60), "no PDF of the cards in " & PdfFolder)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub DownloadOfAFileTheWebLacksLeavesNothingBehind()
        Dim Target As String = FolderAndFilename(AppDataFolder, "nosuch.crd")
        Dim Dlir As DownloadIfRequiredX.EnumDlir
        ' Download is asked for once; the box shown again after the failure is closed, as Cancel.
        WithAnswers(Sub() DownloadIfRequiredX.DownloadIfRequired("Card File", "", Target, "nosuch.crd", Dlir, 8),
                    New Dictionary(Of String, Action(Of Form)) From {{"frmButtonBox", Sub(F) F.Controls.OfType(Of Button).First().PerformClick()}})
        Assert.Equal(DownloadIfRequiredX.EnumDlir.ERROR_CANCELLED_BY_USER, Dlir)
        Assert.False(File.Exists(Target))
    End Sub

    <Fact>
    Public Sub HelpUpdateFromWebReplacesAnOldHelpFile()
        Dim HelpFile As String = FolderAndFilename(MdbFolder, "sqrot_help.mdb")
        Dim WebFile As String = Path.Combine(WebStandInFixture.Www, "sqrot_help.mdb")
        File.Copy(WebFile, HelpFile, True)
        Dim Old As dao.Database = New dao.DBEngine().OpenDatabase(HelpFile, False, False)
        Old.Execute("UPDATE HelpDb SET Title = 'Old scanner page' WHERE UniqueId = 300")
        Old.Close()
        HelpDatabase = New clsHelpDatabase
        HelpDatabase.DatabaseOpen(2, HelpFile, 1)
        HelpDatabase.ShowUniqueId(300, 0)
        Assert.Contains("Old scanner page", OutsideTests.OpenForm(Of frmHelpDatabaseView)().WebBrowser1.Text)
        ProgramFixture.MainWindow().mnuUpdateHelpDatabaseFromWeb.PerformClick()
        ' The open viewer comes back on the same topic, from the new file.
        Dim Viewer As frmHelpDatabaseView = OutsideTests.OpenForm(Of frmHelpDatabaseView)()
        Assert.Equal(300, Viewer.CurrentUniqueId)
        Assert.Contains(OutsideTests.HelpTitle(WebFile, 300), Viewer.WebBrowser1.Text)
        HelpDatabase.DatabaseClose()
        Assert.Equal(File.ReadAllBytes(WebFile), File.ReadAllBytes(HelpFile))
        Assert.False(File.Exists(HelpFile & ".download"))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    ''' <summary>The new rotation's preferences, saved with a description.</summary>
    Private Shared Sub NameNewRotation(ByVal F As Form)
        CType(F, frmPreferencesThisRotation).txtDescription.Text = "Web night"
        CType(F, frmPreferencesThisRotation).cmdOK.PerformClick()
    End Sub

    <Fact>
    Public Sub RemoteAccessMakesAWebRotationAndTakesBackAStatusChange()
        Dim Err As Boolean
        Dim RotationId As Integer
        WithAnswers(Sub() DataStructuresX.RotationCreateNew(Nothing, RotationId),
                    New Dictionary(Of String, Action(Of Form)) From {{"frmPreferencesThisRotation", AddressOf NameNewRotation}})
        Dim Ids As New List(Of Integer)
        For Each Name As String() In {New String() {"Remy", "Web", "1"}, New String() {"Rita", "Web", "2"}}
            Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, "DancerTable", Err, 0)
            Rs.AddNew()
            RsUpdate_Text(Rs, "FirstName", Name(0))
            RsUpdate_Text(Rs, "LastName", Name(1))
            RsUpdate_Int32(Rs, "Role", CInt(Name(2)))
            Ids.Add(RsGet_Int32OrNegOne(Rs, "DancerId"))
            Rs.Update()
            RecordsetClose(Rs)
            Rs = RecordsetOpenTable(RotationDatabase, "RotDancerTable", Err, 0)
            Rs.AddNew()
            RsUpdate_Int32(Rs, "RotationId", RotationId)
            RsUpdate_Int32(Rs, "DancerId", Ids.Last)
            RsUpdate_Int32(Rs, "Status", STATUS_READY)
            RsUpdate_Int32(Rs, "Role", CInt(Name(2)))
            Rs.Update()
            RecordsetClose(Rs)
        Next
        RegistryWriteInt32("DynamicRotationId", RotationId)
        Dim Rotation As New frmRotation
        Try
            Rotation.Show()
            Assert.True(WaitFor(Function() NumberOfDancers = 2, 20))
            Rotation.mnuRemoteAccessOn.PerformClick()
            Dim WebId As Integer = DataStructuresX.RotationRecRead(RotationId, 0).WebRotationId
            Assert.True(WebId > 0)
            Dim Page As String = Web.Get_("/rotation/dancer.php?r=" & WebId)
            Assert.Contains("<h1>Web night</h1>", Page)
            Assert.Contains("Remy Web", Page)
            Assert.Contains("Rita Web", Page)
            ' A dancer's phone asks for Absent; the program takes it on its next poll.
            Web.Get_("/rotation/dancer.php?r=" & WebId & "&d=" & Ids(0) & "&c=" & STATUS_ABSENT)
            Dim StatusOf As Func(Of Integer) =
                Function()
                    Dim Rs As dao.Recordset = RecordsetOpenSql(RotationDatabase, "SELECT Status FROM RotDancerTable WHERE RotationId = " & RotationId & " AND DancerId = " & Ids(0), Err, 0)
                    Dim Status As Integer = RsGet_Int32OrNegOne(Rs, "Status")
                    RecordsetClose(Rs)
                    Return Status
                End Function
            Assert.True(WaitFor(Function() StatusOf() = STATUS_ABSENT, 15))
        Finally
            Rotation.mnuRemoteAccessOff.PerformClick() ' so later rotation windows start without it
            Rotation.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub
End Class
