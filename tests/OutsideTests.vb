Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Jobs on the outside parts: barcode labels (GenCode128 stand-in and the program's Code 39), the
''' program shortcut (Windows Script Host stand-in), help topics and the FAQ (browser stand-in).
''' </summary>
<Collection("Program")>
Public Class OutsideTests

    ''' <summary>The error log as the test began: a job must add nothing to it.</summary>
    Private ReadOnly LogBefore As String

    ''' <summary>
    ''' Taking the fixture makes xUnit run the shared program setup before this constructor, so the
    ''' snapshot below already holds anything setup wrote to the log.
    ''' </summary>
    Public Sub New(ByVal Fixture As ProgramFixture)
        LogBefore = ProgramFixture.ErrorLog()
    End Sub

    ''' <summary>A dancer in the dancer table, as the dancer table's Add writes one.</summary>
    Private Shared Function DancerAdd(ByVal First As String, ByVal Last As String) As Integer
        Dim Err As Boolean
        ' The whole dancer table is opened for appending; Err receives the open's failure flag.
        Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, "DancerTable", Err, 0)
        Rs.AddNew()
        RsUpdate_Text(Rs, "FirstName", First)
        RsUpdate_Text(Rs, "LastName", Last)
        ' For a Jet AutoNumber the key is filled as soon as AddNew starts the row, so it is read
        ' before Update, after which DAO returns to the record that was current before AddNew.
        DancerAdd = RsGet_Int32OrNegOne(Rs, "DancerId")
        Rs.Update()
        RecordsetClose(Rs)
    End Function

    ''' <summary>The single open form of type T.</summary>
    Friend Shared Function OpenForm(Of T As Form)() As T
        ' DoEvents lets a form just created by the caller finish showing; Single then fails when
        ' none or more than one is open, so each test must close what it opens.
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T).Single()
    End Function

    ''' <summary>Text of the help database's topic UniqueId, read with the program's DAO.</summary>
    Friend Shared Function HelpTitle(ByVal Pathname As String, ByVal UniqueId As Integer) As String
        Dim Db As dao.Database = New dao.DBEngine().OpenDatabase(Pathname, False, False)
        Dim Rs As dao.Recordset = Db.OpenRecordset("SELECT Title FROM HelpDb WHERE UniqueId = " & UniqueId)
        HelpTitle = RsGet_TextOrEmpty(Rs, "Title")
        Rs.Close()
        Db.Close()
    End Function

    <Theory>
    <InlineData(BarcodeImageRout.BC_39)>
    <InlineData(BarcodeImageRout.BC_128)>
    Public Sub DancerBarcodeLabelReadsBackAsItsCode(ByVal BarcodeType As Integer)
        Dim DancerId As Integer = DancerAdd("Ada", "Barcode")
        ' The symbology is chosen only through this registry value before the label is built, so
        ' each InlineData row exercises one encoder, checked by the format assertion below.
        RegistryWriteInt32(frmBarcodes.REG_BARCODE_TYPE, BarcodeType)
        IndividualBarCode(Nothing, DancerId)
        Dim Label As frmBarcodeIndividual = OpenForm(Of frmBarcodeIndividual)()
        Try
            Assert.Equal("Barcode - Ada Barcode", Label.Text)
            ' TryHarder makes ZXing search the image more thoroughly; with Code 39 extended mode
            ' off, a "/" followed by a letter comes back as those two characters rather than
            ' merged into one, so the "/Z2" prefix compares literally.
            Dim Reader As New ZXing.BarcodeReader With {.Options = New ZXing.Common.DecodingOptions With {.TryHarder = True, .UseCode39ExtendedMode = False}}
            Dim Result As ZXing.Result = Reader.Decode(CType(Label.picBarcode.Image, Bitmap))
            Assert.NotNull(Result)
            Assert.Equal(If(BarcodeType = BarcodeImageRout.BC_39, ZXing.BarcodeFormat.CODE_39, ZXing.BarcodeFormat.CODE_128), Result.BarcodeFormat)
            ' The expected text is the prefix plus the id padded to eight digits: dancer id 42
            ' gives "/Z200000042".
            Assert.Equal("/Z2" & DancerId.ToString("00000000"), Result.Text)
        Finally
            ' Closing in Finally keeps a failed assertion from leaving a label behind that would
            ' break the next OpenForm's Single.
            Label.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ShortcutOnTheDesktopStartsTheProgram()
        Dim Desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Directory.CreateDirectory(Desktop)
        CreateShortcutWithIcon(ProgramFixture.MainWindow().PictureSqrot32, 1)
        ' Single requires exactly one .lnk on the desktop.
        Dim Link As String = Directory.GetFiles(Desktop, "*.lnk").Single()
        Dim Entry As String() = File.ReadAllLines(Link)
        Assert.Contains("Exec=env MONO_IOMAP=all mono """ & GetType(frmMain).Assembly.Location & """", Entry)
        ' Substring(5) drops the five characters of "Icon=", leaving the icon path, which must
        ' name a file that was written.
        Assert.True(File.Exists(Entry.Single(Function(L) L.StartsWith("Icon=")).Substring(5)))
        Assert.Contains(ProgramFixture.Dialogs, Function(D) D.Contains("Shortcut created"))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub HelpTopicOfTheMainWindowOpensInTheViewer()
        Dim HelpFile As String = FolderAndFilename(MdbFolder, "sqrot_help.mdb")
        File.Copy(Path.Combine(WebStandInFixture.Www, "sqrot_help.mdb"), HelpFile, True) ' as the start downloads it
        HelpDatabase = New clsHelpDatabase
        HelpDatabase.DatabaseOpen(2, HelpFile, 1)
        HelpDatabase.FormCaption = "SQROT Help"
        Dim Main As frmMain = ProgramFixture.MainWindow()
        Main.mnuHelpHowToUseScanner.PerformClick()
        Dim Viewer As frmHelpDatabaseView = OpenForm(Of frmHelpDatabaseView)()
        Assert.Equal(300, Viewer.CurrentUniqueId)
        ' The caption is FormCaption, " - " and the topic's title, read straight from the help
        ' file for comparison.
        Assert.Equal("SQROT Help - " & HelpTitle(HelpFile, 300), Viewer.Text)
        Assert.Contains(HelpTitle(HelpFile, 300), Viewer.WebBrowser1.Text)
        ' An open viewer moves to the topic asked; after closing, Help - Database opens the last one.
        HelpDatabase.ShowUniqueId(14, 0)
        ' Assert.Same shows that the open viewer was reused for the new topic rather than a second
        ' one created.
        Assert.Same(Viewer, OpenForm(Of frmHelpDatabaseView)())
        Assert.Contains(HelpTitle(HelpFile, 14), Viewer.WebBrowser1.Text)
        Viewer.Close()
        Main.mnuHelpDatabase.PerformClick()
        Assert.Equal(14, OpenForm(Of frmHelpDatabaseView)().CurrentUniqueId)
        HelpDatabase.DatabaseClose()
        Assert.Empty(Application.OpenForms.OfType(Of frmHelpDatabaseView))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub FaqOpenedAtStartListsEveryQuestion()
        Dim FaqFile As String = FolderAndFilename(MdbFolder, FAQ_DATABASE_FILENAME)
        ' The FAQ file must already be there from the fixture's startup, before any menu is used.
        Assert.True(File.Exists(FaqFile))
        ProgramFixture.MainWindow().mnuFaqDatabase.PerformClick()
        Dim Page As frmMyWebBrowser = OpenForm(Of frmMyWebBrowser)()
        Try
            Dim Db As dao.Database = New dao.DBEngine().OpenDatabase(FaqFile, False, False)
            Dim Rs As dao.Recordset = Db.OpenRecordset("SELECT Question FROM FaqDb")
            ' At least one question is required, so the loop cannot pass by checking nothing.
            Assert.False(Rs.EOF)
            Do While Not Rs.EOF
                Assert.Contains(RsGet_TextOrEmpty(Rs, "Question"), Page.WebBrowser1.Text)
                Rs.MoveNext()
            Loop
            Rs.Close()
            Db.Close()
        Finally
            Page.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub
End Class
