Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The main window's rotation jobs (new, open, recent, preferences, error log) and the rotation
''' list (frmRotationSelect), through the menus and handlers the program joins; each window a job
''' opens is answered in turn as a user would, and the rows the job writes are read back.
''' </summary>
<Collection("Program")>
Public Class RotationListTests
    ''' <summary>
    ''' Log text when the test began; each test except the error-log one ends by comparing the log
    ''' against it.
    ''' </summary>
    Private ReadOnly LogBefore As String
    ''' <summary>The rotation the rotation window last opened on (-1: none opened).</summary>
    Private Opened As Integer = -1

    Public Sub New(Fixture As ProgramFixture)
        LogBefore = ProgramFixture.ErrorLog()
    End Sub

    ''' <summary>
    ''' Runs Job; each modal window it opens, and the rotation window (shown as a dialog, not modal)
    ''' once loaded, gets the next of Answers, from a timer on the test thread (before the fixture's
    ''' watcher closes it). A failed answer closes its window.
    ''' </summary>
    Private Shared Sub Answering(Job As Action, ParamArray Answers() As Action(Of Form))
        ' Seen holds every window already handed an answer, so each gets at most one; Failed
        ' collects answers that threw, since they run from the message loop and not on the test's
        ' own call stack.
        Dim Seen As New List(Of Form), Failed As New List(Of String)
        Using Tick As New Timer With {.Interval = 10}
            AddHandler Tick.Tick,
                Sub()
                    ' A window qualifies when it is modal, or when it is a rotation window whose
                    ' status-bar timer is running, taken as the sign that it has loaded.
                    For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) (X.Modal OrElse (TypeOf X Is frmRotation AndAlso CType(X, frmRotation).TimerStatusBar.Enabled)) AndAlso X.Visible AndAlso Not Seen.Contains(X)).ToList()
                        Seen.Add(F)
                        ' Windows beyond the last answer are still marked seen but left alone, for
                        ' the fixture's watcher to close after about a second.
                        If Seen.Count > Answers.Length Then Continue For
                        ' Answers go by order of appearance: the first window seen gets
                        ' Answers(0), the third gets Answers(2).
                        Dim Answer As Action(Of Form) = Answers(Seen.Count - 1)
                        ' BeginInvoke runs the answer after this tick returns, so an answer that
                        ' opens a modal box of its own does not block the timer, and that box
                        ' still gets the next answer.
                        F.BeginInvoke(New MethodInvoker(Sub()
                                                            Try : Answer(F) : Catch ex As Exception : Failed.Add(F.Text & ": " & ex.Message) : F.Close() : End Try
                                                        End Sub))
                    Next
                End Sub
            Tick.Start()
            ' The job runs on the test thread; its modal loops pump messages, which is how this
            ' Windows Forms timer keeps ticking while the job waits.
            Job()
        End Using
        ' Checked only after the job returns, so a failing answer is reported with its window
        ' caption and message.
        Assert.Empty(Failed)
    End Sub

    ''' <summary>The affirmative (first) button of a message box.</summary>
    Private Shared Sub Yes(Box As Form)
        CType(Box, frmMyMsgBox2).cmdButton1.PerformClick()
    End Sub

    ''' <summary>The rotation window OpenRotationWindow shows: notes the rotation it opened on, then closes.</summary>
    Private Sub RotationWindow(F As Form)
        ' Read while the rotation window is up, DynamicRotationId tells which rotation the job
        ' opened.
        Opened = RegistryReadInt32("DynamicRotationId", -1)
        F.Close()
    End Sub

    ''' <summary>frmPreferencesThisRotation filled (a 4-square limit, star tip A left empty), then OK.</summary>
    Private Shared Sub Preferences(F As Form, Description As String, Offset As String, StarTips As Boolean)
        With CType(F, frmPreferencesThisRotation)
            .txtDescription.Text = Description
            .txtTipOffset.Text = Offset
            .chkLimitSquares.Checked = True
            .UpDownLimitSquares.Value = 4
            .chkDisplayStarTips.Checked = StarTips
            ' The blank star tip A is what the tests later find filled with the default "Star tip
            ' A".
            .txtStarTipAText.Text = ""
            .cmdOK.PerformClick()
        End With
    End Sub

    Private Shared Sub Rename(F As Form, Description As String)
        CType(F, frmEditText).Text1.Text = Description
        CType(F, frmEditText).cmdOK.PerformClick()
    End Sub

    Private Shared Function IdOf(Description As String) As Integer
        ' Each test uses its own descriptions, so the match is the rotation that test made.
        Return CInt(DatabaseTests.SqlValue("SELECT RotationId FROM RotationTable WHERE Description = '" & Description & "'"))
    End Function

    Private Shared Function Count(Table As String, Ids As String) As String
        ' Ids is a comma list such as "12, 13", giving WHERE RotationId IN (12, 13); the count
        ' comes back as text, "0" when nothing matches.
        Return DatabaseTests.SqlValue("SELECT COUNT(*) FROM " & Table & " WHERE RotationId IN (" & Ids & ")")
    End Function

    Private Shared Function Rec(Id As Integer) As DataStructuresX.RotationRecord
        Return DataStructuresX.RotationRecRead(Id, 0)
    End Function

    Private Shared Function StarTipsShown(Id As Integer) As Boolean
        Dim Dynamic As DataStructuresX.DynamicRecord
        DataStructuresX.DynamicRecRead(Dynamic, Id)
        Return Dynamic.DisplayStarTipsFlag
    End Function

    ''' <summary>A rotation written as the program writes one (RotationRecWrite, key from the table).</summary>
    Private Shared Function RotationAdd(Description As String, Optional NumTips As Integer = 0) As Integer
        ' RotationId -1 makes the write add a new row; offset 5, limit 3 and star-tip text "A" are
        ' the values the preferences test expects the dialog to load.
        DataStructuresX.RotationRecWrite(New DataStructuresX.RotationRecord With {.RotationId = -1, .Description = Description, .NumTips = NumTips,
            .TipOffset = 5, .SquareN = 1, .LimitSquaresVal = 3, .StarTipAText = "A", .StarTipBText = "B", .StarTipCText = "C", .SaveDancerId = -1, .WebRotationId = -1, .WebPassword = ""})
        ' The new key is taken from the table's last AutoNumber rather than from the record that
        ' was written.
        Return DbLastAutoIncrementValue(RotationDatabase, TABLE_ROTATION, "RotationId")
    End Function

    ''' <summary>Tip 1 of two dancers of rotation Id and its display settings, as a rotation window leaves them.</summary>
    Private Shared Sub TipRowsAdd(Id As Integer)
        For D As Integer = 1 To 2
            ' Each dancer partners the other: D=1 gets PartnerId 3-1=2 and D=2 gets 3-2=1; both
            ' sit in square 1 of tip 1, with Role equal to D.
            SqlExecute(RotationDatabase, "INSERT INTO NameTipRecTable (RotationId, DancerId, TipNumber, Square, PartnerId, Role) VALUES (" & Id & ", " & D & ", 1, 1, " & 3 - D & ", " & D & ")", 0)
            SqlExecute(RotationDatabase, "INSERT INTO RotDancerTable (RotationId, DancerId, Status, Role) VALUES (" & Id & ", " & D & ", 0, " & D & ")", 0)
        Next
        Dim Err As Boolean
        Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, TABLE_TIP_DATA, Err, 0)
        Rs.AddNew()
        RsUpdate_Int32(Rs, "RotationId", Id)
        RsUpdate_Int32(Rs, "TipNumber", 1)
        RsUpdate_Int32(Rs, TIP_DATA_NUM_DANCERS_THIS_TIP, 2)
        RsUpdate_ByteArrayLongBinary(Rs, TIP_DATA_DANCER_ID_BLOB, New Byte() {1, 0, 2, 0}, 2)
        Rs.Update()
        RecordsetClose(Rs)
        StarTipsShown(Id)
    End Sub

    ''' <summary>The main window as a rotation job leaves it (UpdateDescription: menus enabled for the current rotation).</summary>
    Private Shared Function Main() As frmMain
        Main = ProgramFixture.MainWindow()
        ' UpdateDescription is private, so it is found by reflection with NonPublic; the function
        ' returns the window through its own name.
        GetType(frmMain).GetMethod("UpdateDescription", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, Nothing)
    End Function

    ''' <summary>Activates the list as a window manager would: it loads on its first activation.</summary>
    Private Shared Function Activated(F As Form) As frmRotationSelect
        GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, {EventArgs.Empty})
        ' DoEvents lets the load begun by the activation finish before the grid is read.
        Application.DoEvents()
        Return CType(F, frmRotationSelect)
    End Function

    ''' <summary>The rotation list as SQROTX.RotationSelect sets it up, shown modeless so that its own jobs can be run.</summary>
    Private Shared Function List(CurRotationId As Integer) As frmRotationSelect
        ' CurRotationId is the row the list starts on; the clone and delete tests pass their
        ' source rotation here.
        Dim F As New frmRotationSelect With {.CurRotationId = CurRotationId, .IgnoreRotationId = -1}
        F.Show()
        Return Activated(F)
    End Function

    ''' <summary>A toolbar button clicked as the mouse does it (Mono's PerformClick does not raise the toolbar's ItemClicked).</summary>
    Private Shared Sub ToolClick(F As frmRotationSelect, Caption As String)
        Dim Button As ToolStripItem = F.Toolbar1.Items.Cast(Of ToolStripItem).Single(Function(I) I.Text = Caption)
        ' The toolbar's protected OnItemClicked is raised by reflection with the found item, the
        ' route a mouse click takes.
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.Toolbar1, {New ToolStripItemClickedEventArgs(Button)})
    End Sub

    Private Shared Function Cell(F As frmRotationSelect, Id As Integer, Field As String) As String
        Return XtraGridRout1X.XtraGridGetCellValueStringByUniqueId(F.GridControl1, Id, Field)
    End Function

    <Fact>
    Public Sub NewRotationFromTheMainMenuIsKeptOnOkAndDroppedOnCancel()
        ' Answers in order: the preferences dialog the New menu opens, then the rotation window
        ' once it has loaded.
        Answering(AddressOf Main().mnuRotationNew.PerformClick, Sub(F) Preferences(F, "Friday club", "3", False), AddressOf RotationWindow)
        Dim NewId As Integer = IdOf("Friday club")
        Assert.Equal(NewId, Opened)
        Assert.Equal(NewId, RegistryReadInt32("DynamicRotationId", -1))
        Assert.Equal("Friday club", ProgramFixture.MainWindow().lblCurrentRotation2.Text)
        With Rec(NewId)
            ' From Preferences(F, "Friday club", "3", False): offset "3" gives 3, the limit True
            ' and 4, the blank star tip A becomes "Star tip A", and a new rotation has 0 tips.
            Assert.Equal("3|True|4|Star tip A|0", String.Join("|", .TipOffset, .LimitSquaresFlag, .LimitSquaresVal, .StarTipAText, .NumTips))
        End With
        ' One display-settings row, with the star-tip choice made in the dialog.
        Assert.Equal("1", Count("DynamicTable", CStr(NewId)))
        ' The star-tip choice left off in the dialog must reach the display-settings row.
        Assert.False(StarTipsShown(NewId))

        ' Cancel drops the new rotation's rows and keeps the current rotation; no rotation window opens.
        Dim Dropped As Integer = -1
        ' Reset so that only a rotation window opened by this second job could change it.
        Opened = -1
        Answering(AddressOf Main().mnuRotationNew.PerformClick,
                  Sub(F)
                      ' The new rotation already has its id while the dialog is up; the id is kept
                      ' to check that Cancel removed its rows.
                      Dropped = CType(F, frmPreferencesThisRotation).RotationId
                      CType(F, frmPreferencesThisRotation).cmdCancel.PerformClick()
                  End Sub, AddressOf RotationWindow)
        Assert.Equal(-1, Opened)
        ' AutoNumber keys grow, so the dropped rotation's id lies above the one kept before.
        Assert.True(Dropped > NewId)
        Assert.Equal({"0", "0"}, {Count("RotationTable", CStr(Dropped)), Count("DynamicTable", CStr(Dropped))})
        Assert.Equal(NewId, RegistryReadInt32("DynamicRotationId", -1))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub OpenRotationFromTheMainMenuOpensTheOnePickedInTheList()
        Dim A As Integer = RotationAdd("Open A"), B As Integer = RotationAdd("Open B")
        ' Making A current means the list should open with A selected.
        RegistryWriteInt32("DynamicRotationId", A)
        Dim Preselected As Integer = -1
        Answering(AddressOf Main().mnuRotationOpen.PerformClick,
                  Sub(F)
                      Dim L As frmRotationSelect = Activated(F)
                      Preselected = XtraGridRout1X.XtraGridGetUniqueIdOfOnlySelectedRow(L.GridControl1)
                      XtraGridRout1X.XtraGridSelectByUniqueId(L.GridControl1, B, 1)
                      L.cmdOK.PerformClick()
                  End Sub, AddressOf RotationWindow)
        ' The list preselected the current rotation A; after OK on B, both the rotation window and
        ' the saved read id show B.
        Assert.Equal({A, B, B}, {Preselected, Opened, RegistryReadInt32("ReadRotationSaveId", -1)})
        Assert.Equal("Open B", ProgramFixture.MainWindow().lblCurrentRotation2.Text)

        ' Cancel in the list opens nothing and keeps the current rotation.
        Opened = -1
        ' The rotation-window answer is still supplied, so a wrongly opened window would set
        ' Opened.
        Answering(AddressOf Main().mnuRotationOpen.PerformClick, Sub(F) CType(F, frmRotationSelect).cmdCancel.PerformClick(), AddressOf RotationWindow)
        Assert.Equal({-1, B}, {Opened, RegistryReadInt32("DynamicRotationId", -1)})
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub RecentRotationMenuListsTheLatestFirstAndOpensIt()
        Threading.Thread.Sleep(1100)   ' TLM has whole seconds: this rotation is the latest.
        Dim Id As Integer = RotationAdd("Recent one")
        Dim Window As frmMain = ProgramFixture.MainWindow()
        ' Called so the Rotation menu's recent entries take in the rotation just added.
        Window.UpdateLabelRotationDatabase()
        ' The first placeholder that is Available holds the newest entry.
        Dim First As ToolStripItem = Window.mnuRotation.DropDownItems.Cast(Of ToolStripItem).First(Function(I) I.Name.StartsWith("mnuRotationHistoryPlaceHolder") AndAlso I.Available)
        ' "&1" is the first entry with its access key, followed by three spaces and the
        ' description.
        Assert.Equal("&1   Recent one", First.Text)
        Answering(AddressOf First.PerformClick, AddressOf RotationWindow)
        Assert.Equal({Id, Id}, {Opened, RegistryReadInt32("DynamicRotationId", -1)})
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub PreferencesFromTheMainMenuRefuseAnEmptyDescriptionThenWriteTheRotation()
        Dim Id As Integer = RotationAdd("Prefs before")
        RegistryWriteInt32("DynamicRotationId", Id)
        Dim Shown As String = "", Refusal As String = "", StayedOpen As Boolean
        Answering(AddressOf Main().mnuRotationEditInfo.PerformClick,
                  Sub(F)
                      Dim P As frmPreferencesThisRotation = CType(F, frmPreferencesThisRotation)
                      ' Shown joins what the dialog loaded from RotationAdd: description, offset
                      ' 5, limit 3 and star tip "A".
                      Shown = String.Join("|", P.txtDescription.Text, P.txtTipOffset.Text, P.UpDownLimitSquares.Value, P.txtStarTipAText.Text)
                      P.txtDescription.Text = ""
                      ' OK with an empty description raises the refusal box, which the second
                      ' answer handles while this answer is still running, because each answer is
                      ' started through BeginInvoke.
                      P.cmdOK.PerformClick()
                      StayedOpen = P.Visible
                      ' The dialog is then refilled and confirmed, this time with a blank offset.
                      Preferences(P, "Prefs after", "", False)
                  End Sub,
                  Sub(Box)
                      Refusal = CType(Box, frmMyMsgBox2).lblMessage.Text
                      Box.Close()
                  End Sub)
        Assert.Equal("Prefs before|5|3|A", Shown)
        Assert.True(StayedOpen)
        Assert.Equal("Description must be specified.", Refusal)
        With Rec(Id)
            ' The blank offset is stored as 0, the blank star tip A as "Star tip A", and star tip
            ' B keeps RotationAdd's "B".
            Assert.Equal("Prefs after|0|True|4|Star tip A|B", String.Join("|", .Description, .TipOffset, .LimitSquaresFlag, .LimitSquaresVal, .StarTipAText, .StarTipBText))
        End With
        Assert.False(StarTipsShown(Id))
        Assert.Equal("Prefs after", ProgramFixture.MainWindow().lblCurrentRotation2.Text)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ListNewRenameAndPreferencesWriteTheRotationAndTheList()
        Dim L As frmRotationSelect = List(-1)
        Try
            ' Only the preferences dialog gets an answer; any other window the job opens is left
            ' to the watcher.
            Answering(Sub() ToolClick(L, "New"), Sub(F) Preferences(F, "List new", "2", True))
            Dim Id As Integer = IdOf("List new")
            Assert.Equal(Id, XtraGridRout1X.XtraGridGetUniqueIdOfOnlySelectedRow(L.GridControl1))
            ' With star tips on, the cell lists the three default texts.
            Assert.Equal("Star tip A, Star tip B, Star tip C", Cell(L, Id, "Star Tips"))

            Answering(AddressOf L.mnuRename.PerformClick, Sub(F) Rename(F, "List renamed"))
            Assert.Equal({"List renamed", "List renamed"}, {Rec(Id).Description, Cell(L, Id, "Rotation")})

            Answering(AddressOf L.mnuEdit.PerformClick, Sub(F) Preferences(F, "List edited", "7", False))
            Assert.Equal(7, Rec(Id).TipOffset)
            Assert.False(StarTipsShown(Id))
            ' With star tips off the cell is empty, and the limit of 4 set in Preferences shows as
            ' "4 square limit".
            Assert.Equal({"List edited", "4 square limit", ""}, {Cell(L, Id, "Rotation"), Cell(L, Id, "Attributes"), Cell(L, Id, "Star Tips")})
        Finally
            L.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ListCloneCopiesTheRotationWithItsTipsThenRenamesTheCopy()
        Dim Id As Integer = RotationAdd("Clone source", 1)
        TipRowsAdd(Id)
        ' The source is made current so the list opens with it selected, the row Clone copies.
        Dim L As frmRotationSelect = List(Id)
        Try
            ' Clone first asks for confirmation (Yes), then for the copy's name.
            Answering(AddressOf L.mnuClone.PerformClick, AddressOf Yes, Sub(F) Rename(F, "Clone copy"))
            Dim Copy As Integer = IdOf("Clone copy")
            Assert.NotEqual(Id, Copy)
            Assert.Equal(Copy, XtraGridRout1X.XtraGridGetUniqueIdOfOnlySelectedRow(L.GridControl1))
            Dim Source As DataStructuresX.RotationRecord = Rec(Id), Cloned As DataStructuresX.RotationRecord = Rec(Copy)
            ' The arrays compare element by element, so offset, tip count and limit must all
            ' match.
            Assert.Equal({Source.TipOffset, Source.NumTips, Source.LimitSquaresVal}, {Cloned.TipOffset, Cloned.NumTips, Cloned.LimitSquaresVal})
            For Each Table As String In {"NameTipRecTable", "RotDancerTable", "TipDataTable", "DynamicTable"}
                ' Each child table must hold as many rows for the copy as for the source.
                Assert.Equal(Count(Table, CStr(Id)), Count(Table, CStr(Copy)))
            Next
            ' TipRowsAdd put dancers 1 and 2 in tip 1, so the copy's highest dancer id there is 2.
            Assert.Equal("2", DatabaseTests.SqlValue("SELECT MAX(DancerId) FROM NameTipRecTable WHERE TipNumber = 1 AND RotationId = " & Copy))
            Dim Err As Boolean
            Dim Rs As dao.Recordset = RecordsetOpenSql(RotationDatabase, "SELECT * FROM TipDataTable WHERE RotationId = " & Copy, Err, 0)
            ' The tip-data blob must come across byte for byte.
            Assert.Equal(New Byte() {1, 0, 2, 0}, RsGet_ByteArrayLongBinary(Rs, TIP_DATA_DANCER_ID_BLOB))
            RecordsetClose(Rs)
        Finally
            L.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ListUndoAllTipsAndDeleteActOnTheSelectedRotationsOnlyWhenConfirmed()
        ' Tip counts of 1, 3 and 2 let each rotation's NumTips show whether it was reset.
        Dim A As Integer = RotationAdd("Delete A", 1), B As Integer = RotationAdd("Delete B", 3), Kept As Integer = RotationAdd("Delete kept", 2)
        TipRowsAdd(A)
        Dim L As frmRotationSelect = List(A)
        Try
            ' A and B are selected together; Kept stays unselected as the control.
            XtraGridRout1X.XtraGridSelectByArrayUniqueId(L.GridControl1, {A, B}, 0, 1, -1)
            ' Closing the confirmation box without Yes must change nothing, so B still has 3 tips.
            Answering(Sub() ToolClick(L, "Undo All Tips"), Sub(Box) Box.Close())
            Assert.Equal(3, Rec(B).NumTips)
            Answering(Sub() ToolClick(L, "Undo All Tips"), AddressOf Yes)
            ' Once confirmed, both selected rotations drop to 0 tips while Kept keeps 2.
            Assert.Equal({0, 0, 2}, {Rec(A).NumTips, Rec(B).NumTips, Rec(Kept).NumTips})
            Assert.Equal({"0", "0"}, {Cell(L, A, "Tips"), Cell(L, B, "Tips")})

            Answering(AddressOf L.mnuDelete.PerformClick, Sub(Box) Box.Close())
            ' Delete refused: both rows are still counted.
            Assert.Equal("2", Count("RotationTable", A & ", " & B))
            Answering(AddressOf L.mnuDelete.PerformClick, AddressOf Yes)
            For Each Table As String In {"RotationTable", "NameTipRecTable", "RotDancerTable", "TipDataTable", "DynamicTable"}
                Assert.Equal("0", Count(Table, A & ", " & B))
            Next
            ' A deleted rotation has no cell left, read as "", while Kept's row remains.
            Assert.Equal({"", "Delete kept"}, {Cell(L, A, "Rotation"), Cell(L, Kept, "Rotation")})
        Finally
            L.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ListingARotationWithoutDisplaySettingsStoresTheDefaultsItShows()
        Dim Id As Integer = RotationAdd("No settings row")
        Dim Names As String() = {"DynamicDisplayFirstNameFlag", "DynamicDisplayLastNameFlag", "DynamicDisplayVaccinatedFlag"}
        ' Each flag's current value is kept, with the default used when it is missing, to be
        ' written back afterwards.
        Dim Kept As Boolean() = {RegistryReadBoolean(Names(0), False), RegistryReadBoolean(Names(1), False), RegistryReadBoolean(Names(2), True)}
        Try
            For Each Name As String In Names
                ' All three are set True, so the new row's flags show they came from these
                ' registry defaults.
                RegistryWriteBoolean(Name, True)
            Next
            ' The list reads each rotation's display settings; a rotation without a row gets one from the defaults.
            List(-1).Close()
            ' Opening the list must have stored exactly one display-settings row for the rotation.
            Assert.Equal("1", Count("DynamicTable", CStr(Id)))
            Dim Dynamic As DataStructuresX.DynamicRecord
            DataStructuresX.DynamicRecRead(Dynamic, Id)
            Assert.Equal({True, True, True}, {Dynamic.DisplayFirstNameFlag, Dynamic.DisplayLastNameFlag, Dynamic.DisplayVaccinatedFlag})
        Finally
            For I As Integer = 0 To 2
                RegistryWriteBoolean(Names(I), Kept(I))
            Next
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ListGridCustomizingIsKeptForTheNextOpening()
        Dim L As frmRotationSelect = List(-1)
        ' The panel's current state is read so the test toggles it whichever way it started.
        Dim Shown As Boolean = XtraGridRout1X.XtraGridGroupPanelIsVisible(L.GridControl1)
        Answering(Sub() ToolClick(L, "Grid"),
                  Sub(F)
                      CType(F, frmXtraGridCustomize).chkShowGroupPanel.Checked = Not Shown
                      CType(F, frmXtraGridCustomize).cmdClose.PerformClick()
                  End Sub)
        Assert.Equal(Not Shown, XtraGridRout1X.XtraGridGroupPanelIsVisible(L.GridControl1))
        L.Close()
        ' A fresh list must read back the customized state.
        L = List(-1)
        Assert.Equal(Not Shown, XtraGridRout1X.XtraGridGroupPanelIsVisible(L.GridControl1))
        L.Close()
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ErrorLogViewerDeletesExportsAndClearsEntries()
        ' The log's content is kept so Finally can restore it; Rows starts at -1, so an unanswered
        ' viewer fails the count check.
        Dim LogFile As String = FolderAndFilename(AppDataFolder, "SqrotErrorLog.txt"), Kept As String = File.ReadAllText(LogFile)
        Dim Export As String = FolderAndFilename(AppDataFolder, "ErrorLogExport.txt"), Rows As Integer = -1
        Try
            ' Emptied so the viewer holds only the two entries logged next.
            File.WriteAllText(LogFile, "")
            For Each Text As String In {"First fault", "Second fault"}
                Try
                    ' A thrown and caught exception is passed to ExceptionMessage, which logs it;
                    ' its message box is closed unanswered.
                    Throw New InvalidOperationException(Text)
                Catch ex As Exception
                    Answering(Sub() ExceptionMessage(ex, ""), Sub(Box) Box.Close())
                End Try
            Next
            ' The first entry deleted (confirmed), the rest exported as text, the change saved on close.
            Answering(AddressOf Main().mnuErrorLogViewer.PerformClick,
                      Sub(F)
                          ' The answers after this one take the windows in the order they appear:
                          ' Yes to the deletion, the export dialog, the box after the export
                          ' closed, and Yes to saving on close.
                          Dim V As frmExceptionFileViewer = CType(F, frmExceptionFileViewer)
                          Rows = XtraGridRout1X.XtraGridDataTableRowCount(V.GridControl1)
                          ' Row ID 1 is the first entry, "First fault".
                          XtraGridRout1X.XtraGridSelectByFieldAndValue(V.GridControl1, "ID", 1, 1)
                          V.mnuDeleteItem.PerformClick()
                          V.mnuExport.PerformClick()
                          V.Close()
                      End Sub, AddressOf Yes,
                      Sub(F)
                          Dim X As frmXtraGridExport = CType(F, frmXtraGridExport)
                          X.optText.Checked = True
                          X.txtOutputPathname.Text = Export
                          X.cmdOK.PerformClick()
                      End Sub, Sub(Box) Box.Close(), AddressOf Yes)
            ' Counted before the delete: both logged entries.
            Assert.Equal(2, Rows)
            For Each Written As String In {File.ReadAllText(LogFile), File.ReadAllText(Export)}
                Assert.DoesNotContain("First fault", Written)
                Assert.Contains("Second fault", Written)
            Next

            ' Clear empties the grid; saving on close empties the file.
            Answering(AddressOf Main().mnuErrorLogViewer.PerformClick,
                      Sub(F)
                          ' Clearing takes one Yes, saving on close another.
                          CType(F, frmExceptionFileViewer).mnuClearErrorLog.PerformClick()
                          F.Close()
                      End Sub, AddressOf Yes, AddressOf Yes)
            ' Trim lets whitespace left in the saved file pass.
            Assert.Equal("", File.ReadAllText(LogFile).Trim())
        Finally
            ' The log is restored so later tests' snapshots see what was there before.
            File.WriteAllText(LogFile, Kept)
        End Try
    End Sub
End Class
