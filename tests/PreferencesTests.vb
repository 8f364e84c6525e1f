Imports System.Windows.Forms

''' <summary>
''' Global preferences (frmPreferencesGlobal): Close saves what the dialog shows through the
''' program's registry routines, any other way out leaves it, and the grids take the date format.
''' </summary>
<Collection("Program")>
Public Class PreferencesTests

    ''' <summary>
    ''' The fixture parameter only makes xUnit run the shared program setup first; the class keeps
    ''' nothing from it.
    ''' </summary>
    Public Sub New(Fixture As ProgramFixture)
    End Sub

    ''' <summary>The dialog as ShowPreferencesGlobal opens it, loaded.</summary>
    Private Shared Function OpenPreferences() As frmPreferencesGlobal
        Dim F As New frmPreferencesGlobal
        F.Show()
        ' DoEvents lets Load run, so the controls show the current preferences before a test
        ' changes them.
        Application.DoEvents()
        Return F
    End Function

    ''' <summary>Sets the couple delimiter, compact-on-exit and output folder in the dialog.</summary>
    Private Shared Sub Change(F As frmPreferencesGlobal, Delimiter As String, Compact As Boolean, Folder As String)
        ' Array.IndexOf gives -1 for a delimiter missing from CoupleDelimiterArray, which clears
        ' the combo's selection instead of choosing one.
        F.ComboCoupleDelimiter.SelectedIndex = Array.IndexOf(CoupleDelimiterArray, Delimiter)
        F.chkOnExitCompactDatabase.Checked = Compact
        F.txtOutputFolder.Text = Folder
    End Sub

    <Fact>
    Public Sub ClosingSavesWhatSqrotRegistryReadReadsBack()
        ' The current values are kept so Finally can write them back through the same dialog,
        ' restoring memory and registry together.
        Dim Delimiter As String = CoupleDelimiter, Compact As Boolean = OnExitCompactDatabaseFlag, Folder As String = OutputFolder
        Try
            Dim F As frmPreferencesGlobal = OpenPreferences()
            Change(F, " and ", Not Compact, "/tmp/sqrot-out")
            F.cmdClose.PerformClick()
            ' DoEvents lets the close finish, so IsDisposed can show the dialog went away after
            ' Close.
            Application.DoEvents()
            Assert.True(F.IsDisposed)

            ' Sentinels that differ from what was saved: if SqrotRegistryRead left any of them
            ' unchanged, the assertions below would fail.
            CoupleDelimiter = "?" : OnExitCompactDatabaseFlag = Compact : OutputFolder = ""
            SqrotRegistryRead()
            Assert.Equal(" and ", CoupleDelimiter)
            Assert.Equal(Not Compact, OnExitCompactDatabaseFlag)
            Assert.Equal("/tmp/sqrot-out", OutputFolder)
            ' Here the log must be empty outright, not merely unchanged.
            Assert.Equal("", ProgramFixture.ErrorLog())
        Finally
            Dim F As frmPreferencesGlobal = OpenPreferences()
            Change(F, Delimiter, Compact, Folder)
            F.cmdClose.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub CancelLeavesThePreferences()
        Dim Delimiter As String = CoupleDelimiter, Folder As String = OutputFolder
        Dim F As frmPreferencesGlobal = OpenPreferences()
        Change(F, " & ", OnExitCompactDatabaseFlag, "/tmp/not-saved")
        ' Form.Close, not cmdClose, is the way out that must not save.
        F.Close()

        Assert.Equal(Delimiter, CoupleDelimiter)
        Assert.Equal(Folder, OutputFolder)
        ' Reading the registry again shows nothing was written behind the unchanged globals.
        SqrotRegistryRead()
        Assert.Equal(Delimiter, CoupleDelimiter)
        Assert.Equal(Folder, OutputFolder)
    End Sub

    <Fact>
    Public Sub TheChosenDateFormatIsTheOneTheRotationListShows()
        Dim Saved As String = DateFormatGrid
        Dim Id As Integer = -1
        Try
            Dim F As frmPreferencesGlobal = OpenPreferences()
            F.comboFormatDate.SelectedItem = "yyyy-MM-dd"
            F.cmdClose.PerformClick()
            Assert.Equal("yyyy-MM-dd", DateFormatGrid)
            ' The "" default makes a missing key fail rather than pass.
            Assert.Equal("yyyy-MM-dd", RegistryX.RegistryReadString(REG_DATE_FORMAT_GRID, ""))

            ' A rotation last changed on 5 March 2024, as the open-rotation list shows it.
            Dim Bad As Boolean
            Dim Rs As dao.Recordset = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "RotationTable", Bad, 0)
            Rs.AddNew()
            RsUpdate_Text(Rs, "Description", "Date format")
            ' The time stamp is stored as text; the list must show only its date part, in the
            ' chosen format.
            RsUpdate_Text(Rs, "TLM", "2024-03-05  19:30:00")
            Id = RsGet_Int32OrNegOne(Rs, "RotationId")
            Rs.Update()
            DatabaseRout2X.RecordsetClose(Rs)
            Dim S As New frmRotationSelect
            Try
                S.Show()
                ' OnActivated is raised by reflection because the list loads on its first
                ' activation, which a window manager would otherwise trigger.
                GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(S, {EventArgs.Empty})
                Dim View = XtraGridRout1X.XtraGridViewGetGridView(S.GridControl1)
                Assert.Equal("2024-03-05", View.GetRowCellDisplayText(View.LocateByValue("ID", Id), "LastModified"))
            Finally
                S.Close()
            End Try
        Finally
            ' Id stays -1 unless the row was added, so only a rotation this test created is
            ' deleted.
            If Id > 0 Then RotationDatabaseX.RotationDeleteByRotationId(Id)
            DateFormatGrid = Saved
            ' Both the global and its registry copy go back, since the test changed both.
            RegistryX.RegistryWriteString(REG_DATE_FORMAT_GRID, Saved)
        End Try
    End Sub
End Class
