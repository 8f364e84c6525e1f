Imports System.Windows.Forms

''' <summary>
''' Jobs of the main window behind the licence check: a new database and the recent-database menu,
''' the user key prompt, registry export and import, the scanner popup.
''' </summary>
<Collection("Program")>
Public Class MainWindowTests

    ''' <summary>The error log as the test began: a job must add nothing to it.</summary>
    Private ReadOnly LogBefore As String

    Public Sub New(ByVal Fixture As ProgramFixture)
        LogBefore = ProgramFixture.ErrorLog()
    End Sub

    ''' <summary>
    ''' Answers the next frmEditText prompt with Answer as soon as it is up, as a user typing it
    ''' and pressing OK; the returned handler is to be removed by the caller.
    ''' </summary>
    Private Shared Function AnswerPrompt(ByVal Answer As String) As EventHandler
        Dim Handler As EventHandler =
            Sub(s, e)
                For Each Prompt As frmEditText In Application.OpenForms.OfType(Of frmEditText).Where(Function(F) F.Visible).ToList()
                    Prompt.Text1.Text = Answer
                    Prompt.cmdOK.PerformClick()
                Next
            End Sub
        AddHandler Application.Idle, Handler
        Return Handler
    End Function

    ''' <summary>The visible items of the main window's recent-database menu.</summary>
    Private Shared Function RecentDatabases(ByVal Main As frmMain) As List(Of ToolStripItem)
        Return Main.mnuDatabase.DropDownItems.Cast(Of ToolStripItem).
            Where(Function(I) I.Name.StartsWith("mnuDatabaseHistoryPlaceHolder") AndAlso I.Available).ToList()
    End Function

    <Fact>
    Public Sub NewDatabaseFromTheMainMenuHasItsTablesAndIsInTheRecentMenu()
        Dim Main As frmMain = ProgramFixture.MainWindow()
        Dim Pathname As String = FolderAndFilename(DatabaseFolder, "Club2.mdb")
        Dim Answer As EventHandler = AnswerPrompt("Club2")
        Try
            Main.mnuDatabaseNew.PerformClick()
        Finally
            RemoveHandler Application.Idle, Answer
        End Try
        Try
            Assert.True(File.Exists(Pathname))
            Assert.True(RotationDatabaseIsOpenFlag)
            Assert.Equal(Path.GetFullPath(Pathname), Path.GetFullPath(RotationDatabasePathname))
            Assert.Equal("Club2.mdb", Main.lblCurrentDatabase2.Text)
            Assert.True(TableExists(RotationDatabase, TABLE_DANCER))
            Assert.True(TableExists(RotationDatabase, TABLE_ROTATION))
            Assert.Equal(ROTATION_DATABASE_VERSION, MdbVersionTableGetVersion(RotationDatabase))

            ' Both databases are in the recent menu; picking SQROT.mdb opens it again.
            Dim Items As List(Of ToolStripItem) = RecentDatabases(Main)
            Assert.Contains(Items, Function(I) I.Text.EndsWith("Club2.mdb"))
            Items.Single(Function(I) I.Text.EndsWith(DEFAULT_ROTATION_DATABASE)).PerformClick()
            Assert.True(RotationDatabaseIsOpenFlag)
            Assert.Equal(DEFAULT_ROTATION_DATABASE, Main.lblCurrentDatabase2.Text)
            Assert.Equal(DEFAULT_ROTATION_DATABASE, RegistryReadString("RotationDatabaseFilename", ""))
        Finally
            DatabaseTests.ReopenRotationDatabase()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub UserKeyPromptHandsBackTheKeyTyped()
        ' As the licence check asks: the form's fields set, then OK or Cancel.
        Dim Typed As New List(Of String)
        For Each Key As String In {"ab12CD34ef56", "WXYZ1", Nothing}
            Using Prompt As New frmUserKeyEnter With {.CallingForm = ProgramFixture.MainWindow(),
                                                      .ProgramName = "Square Rotation Program (SQROT)", .UserKey = "OLD1-OLD2-OLD3"}
                Prompt.Show()
                Application.DoEvents()
                Assert.Equal("OLD1-OLD2-OLD3", Prompt.txtUserKey.Text)
                Assert.Equal("Square Rotation Program (SQROT)", Prompt.lblProgramName.Text)
                If Key Is Nothing Then
                    Prompt.cmdCancel.PerformClick()
                Else
                    Prompt.txtUserKey.Text = Key
                    Prompt.cmdOK.PerformClick()
                End If
                Assert.Equal(Key IsNot Nothing, Prompt.ModifiedFlag)
                Assert.False(Prompt.Visible)
                Typed.Add(Prompt.UserKey)
            End Using
        Next
        ' Letters as typed, "_" where nothing was typed; Cancel keeps the old key.
        Assert.Equal({"ab12-CD34-ef56", "WXYZ-1___-____", "OLD1-OLD2-OLD3"}, Typed.ToArray())
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub RegistryExportThenImportGivesBackTheValues()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "sqrot-reg-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Pathname As String = FolderAndFilename(Folder, RegistryAppName() & " registry.txt")
        RegistryWriteString("RegTestColor", "Red = warm")
        RegistryWriteString("RegTestWidth", "300")
        Dim Exported, Imported As Integer
        RegFuncX.RegistryExport(RegistryAppName(), RegistrySection(), Pathname, Exported)
        Assert.Contains("RegTestColor = Red = warm", File.ReadAllLines(Pathname))
        Assert.True(Exported >= 2)

        RegistryWriteString("RegTestColor", "Blue")
        RegistryWriteString("RegTestWidth", "10")
        RegFuncX.RegistryImport(Pathname, Imported, "", "")
        Assert.True(Imported >= 2)
        Assert.Equal("Red = warm", RegistryReadString("RegTestColor", ""))
        Assert.Equal("300", RegistryReadString("RegTestWidth", ""))

        ' The file of another program's settings imports nothing.
        Dim DialogsBefore As Integer = ProgramFixture.Dialogs.Count
        File.WriteAllText(Pathname, File.ReadAllText(Pathname).Replace("#AppName = " & RegistryAppName(), "#AppName = CSDS"))
        RegistryWriteString("RegTestWidth", "10")
        RegFuncX.RegistryImport(Pathname, Imported, "", "")
        Assert.Equal(0, Imported)
        Assert.Equal("10", RegistryReadString("RegTestWidth", ""))
        Assert.Equal(DialogsBefore + 1, ProgramFixture.Dialogs.Count)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ScannerPopupTakesFocusAndAKeyWithoutAnError()
        Dim DialogsBefore As Integer = ProgramFixture.Dialogs.Count
        Using Popup As New frmScannerPopup
            ' As SqrotInit shows it; a scan then shows it on top.
            Popup.Show()
            Application.DoEvents()
            Dim Scan As New TraceRecord With {.TextBef = "Ada Lovelace", .DancerStatus = 0,
                .TextExtra = SC_READY & "Square 2" & SC_END & " " & SC_RV_BEG & "next tip" & SC_RV_END}
            Popup.OutputMessage(Scan)
            Application.DoEvents()
            Assert.True(Popup.Visible)
            Assert.StartsWith("Last Scan", Popup.Text)
            Assert.Contains("Ada Lovelace", Popup.RichTextBox1.Text)
            Assert.Contains("Square 2 next tip", Popup.RichTextBox1.Text)

            Popup.RichTextBox1.Focus()
            Application.DoEvents()
            SendKeys.SendWait("{END}")
            Application.DoEvents()
            Assert.False(Popup.RichTextBox1.Focused)
        End Using
        Assert.Equal(DialogsBefore, ProgramFixture.Dialogs.Count)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub
End Class
