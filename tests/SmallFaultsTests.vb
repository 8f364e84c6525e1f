Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Small faults that stopped jobs: the rotation window's recent rotations, the most
''' recent rotation made current, the registry export, the upgrade check against the web stand-in
''' and the QR code's image and its window.
''' </summary>
<Collection("Program")>
Public Class SmallFaultsTests
    Implements IClassFixture(Of WebStandInFixture)

    Private ReadOnly LogBefore As String

    Public Sub New(ByVal Fixture As ProgramFixture, ByVal Web As WebStandInFixture)
        LogBefore = ProgramFixture.ErrorLog()
    End Sub

    ''' <summary>A rotation written as the program writes one (RotationRecWrite, key from the table).</summary>
    Private Shared Function RotationAdd(ByVal Description As String) As Integer
        DataStructuresX.RotationRecWrite(New DataStructuresX.RotationRecord With {.RotationId = -1, .Description = Description,
            .SquareN = 1, .SaveDancerId = -1, .WebRotationId = -1, .WebPassword = ""})
        Return DbLastAutoIncrementValue(RotationDatabase, TABLE_ROTATION, "RotationId")
    End Function

    ''' <summary>The shown items of a recent-file menu made by History2X.HistoryMenuCreate.</summary>
    Private Shared Function Recent(ByVal Menu As ToolStripMenuItem, ByVal PlaceHolder As String) As List(Of ToolStripItem)
        Return Menu.DropDownItems.Cast(Of ToolStripItem).Where(Function(I) I.Name.StartsWith(PlaceHolder) AndAlso I.Name <> PlaceHolder AndAlso I.Available).ToList()
    End Function

    ''' <summary>
    ''' Runs Job while a timer on this thread hands each modal window it opens to Answer until Answer
    ''' returns True for it (the fixture's watcher is kept off by the Dialogs lock).
    ''' </summary>
    Private Shared Sub Answering(ByVal Job As Action, ByVal Answer As Func(Of Form, Boolean))
        Dim Done As New HashSet(Of Form)
        Using Tick As New Timer With {.Interval = 50}
            AddHandler Tick.Tick,
                Sub()
                    For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso X.Visible AndAlso Not Done.Contains(X)).ToList()
                        If Answer(F) Then Done.Add(F)
                    Next
                End Sub
            SyncLock ProgramFixture.Dialogs
                Tick.Start()
                Job()
            End SyncLock
        End Using
    End Sub

    <Fact>
    Public Sub RotationWindowFileMenuListsRecentRotationsAndSwitchesBack()
        Dim Friday As Integer = RotationAdd("Friday night")
        Dim Saturday As Integer = RotationAdd("Saturday social")
        RegistryWriteInt32("DynamicRotationId", Friday)
        Dim F As New frmRotation
        F.Show()
        RotationTests.Pump(1500)
        Try
            ' Another rotation opened (as File > Open rotation does) goes first.
            GetType(frmRotation).GetMethod("MeRotationSwitch", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, {Saturday})
            Dim Items As List(Of ToolStripItem) = Recent(F.mnuFile, "mnuFileHistoryPlaceHolder")
            Assert.Equal({"&1   Saturday social", "&2   Friday night"}, Items.Take(2).Select(Function(I) I.Text).ToArray())
            Items(1).PerformClick()
            Assert.Equal(Friday, F.CurRotationRec.RotationId)
        Finally
            F.Close()
            RotationTests.Pump(300)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub SwitchingDatabasesMakesTheMostRecentRotationCurrent()
        Dim Main As frmMain = ProgramFixture.MainWindow()
        Dim Saturday As Integer
        Try
            RotationDatabaseClose()
            RegistryWriteString("RotationDatabaseFilename", "Weekend.mdb")
            RotationDatabaseOpen("")
            RotationAdd("Friday night")
            Threading.Thread.Sleep(1100) ' TLM is kept to the second
            Saturday = RotationAdd("Saturday social")
            ' Away to SQROT.mdb and back through the recent-database menu.
            GetType(frmMain).GetMethod("UpdateDescription", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, Nothing)
            Recent(Main.mnuDatabase, "mnuDatabaseHistoryPlaceHolder").Single(Function(I) I.Text.EndsWith(DEFAULT_ROTATION_DATABASE)).PerformClick()
            Recent(Main.mnuDatabase, "mnuDatabaseHistoryPlaceHolder").Single(Function(I) I.Text.EndsWith("Weekend.mdb")).PerformClick()
            Assert.Equal("Weekend.mdb", Main.lblCurrentDatabase2.Text)
            Assert.Equal(Saturday, RegistryReadInt32("DynamicRotationId", -1))
            Assert.Equal("Saturday social", Main.lblCurrentRotation2.Text)
        Finally
            DatabaseTests.ReopenRotationDatabase()
            FileDelete(FolderAndFilename(DatabaseFolder, "Weekend.mdb"), 0)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub RegistryExportWritesItsFileIntoTheOutputFolder()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "sqrot-out-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Before As String = OutputFolder
        OutputFolder = Folder
        Try
            ' The file name offered is taken (Save), the box that then tells of the file closed.
            Answering(Sub() ProgramFixture.MainWindow().mnuRegistryExport.PerformClick(),
                      Function(F)
                          If TypeOf F.AcceptButton Is Button Then CType(F.AcceptButton, Button).PerformClick() Else F.Close()
                          Return True
                      End Function)
        Finally
            OutputFolder = Before
        End Try
        Assert.Contains("#AppName = " & RegistryAppName(), File.ReadAllText(FolderAndFilename(Folder, "SQROT2 registry.txt")))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub UpgradeFromWebFindsNoNewerVersionThenOffersANewerOne()
        Dim Page As String = Path.Combine(WebStandInFixture.Www, "sqrot_version.php")
        Dim Kept As String = File.ReadAllText(Page)
        Dim DialogsBefore As Integer = ProgramFixture.Dialogs.Count
        ProgramFixture.MainWindow().mnuUpgradeProgramFromWeb.PerformClick()
        RotationTests.Pump(1000)
        File.WriteAllText(Page, "10.0.1")
        Try
            ' The offer is declined (its box closed), so nothing is downloaded.
            ProgramFixture.MainWindow().mnuUpgradeProgramFromWeb.PerformClick()
            RotationTests.Pump(1000)
        Finally
            File.WriteAllText(Page, Kept)
        End Try
        Dim Shown As List(Of String) = ProgramFixture.Dialogs.Skip(DialogsBefore).Where(Function(D) D.StartsWith("SQROT - Upgrade Program")).ToList()
        Assert.Equal(2, Shown.Count)
        Assert.Contains("There is no newer version of SQROT on the web.", Shown(0))
        Assert.Contains("Version on the web: " & GetType(frmMain).Assembly.GetName().Version.ToString, Shown(0))
        Assert.Contains("SQROT 10.0.1 is available", Shown(1))
        Assert.False(File.Exists(FolderAndFilename(AppExeFolder(), GetAssemblyName() & ".exe.new")))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub PreviousVersionChosenIsTheSelectedRowNotTheFocusedOne()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "sqrot-prev-" & Guid.NewGuid.ToString("N"))
        Dim Names() As String = {Nothing, "sqrot 1.0.exe", "sqrot 2.0.exe"}
        Directory.CreateDirectory(Folder)
        For I = 1 To 2 : File.WriteAllText(Path.Combine(Folder, Names(I)), "") : Next
        Using F As New frmPreviousVersionSelect
            F.Init(Folder, Names, 2)
            F.Show()
            ' A ctrl-click took the first row out of the selection; it keeps the focus.
            With F.GridView1
                .FocusedRowHandle = .LocateByValue("ID", 1)
                .SelectRow(.LocateByValue("ID", 2)) : .UnselectRow(.LocateByValue("ID", 1))
            End With
            F.cmdOK.PerformClick()
            Assert.Equal(Names(2), F.SelectedItem)
        End Using
        Directory.Delete(Folder, True)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub QrCodeWindowPaintsTheCode()
        Dim Painted As String = Nothing, Ticks As Integer = 0
        Answering(Sub() ProgramFixture.MainWindow().ToolsQrCode.PerformClick(),
            Function(F)
                If TypeOf F Is frmEditText Then
                    CType(F, frmEditText).Text1.Text = "Square & round"
                    CType(F, frmEditText).cmdOK.PerformClick()
                ElseIf TypeOf F Is frmImageView Then
                    Ticks += 1
                    If Ticks < 10 Then Return False ' once it is on the screen
                    ' What the screen shows where the picture is, read as a QR code.
                    Dim Box As PictureBox = CType(F, frmImageView).PictureBox1
                    Dim Area As Rectangle = Box.RectangleToScreen(Box.ClientRectangle)
                    Using Screen As New Bitmap(Area.Width, Area.Height), G As Graphics = Graphics.FromImage(Screen)
                        G.CopyFromScreen(Area.Location, Point.Empty, Area.Size)
                        Dim Result As ZXing.Result = New ZXing.BarcodeReader().Decode(Screen)
                        Painted = If(Result Is Nothing, "", Result.Text)
                    End Using
                    F.Close()
                Else
                    F.Close()
                End If
                Return True
            End Function)
        Assert.Equal("Square & round", Painted)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    ''' <summary>QR images fetched one after another all arrive while the ones before are still shown.</summary>
    <Fact>
    Public Sub QrImagesFetchedOneAfterAnotherAllArrive()
        Dim Images As New List(Of Image)
        For I As Integer = 1 To 3
            Images.Add(WebGetImageFromUrlX.WebGetImageFromUrl(RegistryReadString("WebStandIn", "") & "/qrcode.php?text=" & I, 1))
        Next
        Assert.Equal({250, 250, 250}, Images.Select(Function(Img) Img.Width))
    End Sub
End Class
