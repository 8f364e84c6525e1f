Imports System.Windows.Forms

''' <summary>
''' The rotation window's menu jobs: the Status menu, a scanned dancer id, split and
''' join all, Remote Access. Each test makes a rotation the way the program does (RotationCreateNew,
''' its preferences saved) with four couples, the dancer table knowing the same couples, and opens
''' the window as frmMain does (DynamicRotationId).
''' </summary>
<Collection("Program")>
Public Class RotationToolsTests
    Implements IClassFixture(Of WebStandInFixture)

    Private ReadOnly Web As WebStandInFixture
    ''' <summary>
    ''' The error log as it was at construction. Each test ends by asserting the log is unchanged,
    ''' so any error logged during the test fails it.
    ''' </summary>
    Private ReadOnly LogBefore As String
    ''' <summary>
    ''' Filled in by RotationCreateNew through its second argument; it is checked to be positive
    ''' right after.
    ''' </summary>
    Private RotationId As Integer
    ''' <summary>
    ''' Used from index 1 to 8; odd indexes are boys and even ones girls.
    ''' </summary>
    Private ReadOnly Ids(8) As Integer

    Public Sub New(Fixture As ProgramFixture, Web As WebStandInFixture)
        Me.Web = Web
        LogBefore = ProgramFixture.ErrorLog()
        ' RotationCreateNew runs under Answering, so each box it opens is confirmed with OK, Save
        ' or Yes.
        Answering(Sub() DataStructuresX.RotationCreateNew(Nothing, RotationId))
        Assert.True(RotationId > 0, "the new rotation was not kept")
        For I = 1 To 8
            Ids(I) = AddRow("DancerTable", "DancerId", "FirstName", "Dan" & I, "LastName", "Tools" & I, "Role", If(I Mod 2 = 1, ROLE_BOY, ROLE_GIRL))
        Next
        For I = 1 To 8
            ' Partner index: 1 with 2, 3 with 4, and so on. For example, I = 7 takes Ids(8), and
            ' both take "Couple 4".
            Dim P As Integer = Ids(If(I Mod 2 = 1, I + 1, I - 1))
            Dim Couple As String = "Couple " & (I + 1) \ 2
            DatabaseRout2X.SqlExecute(RotationDatabase, "UPDATE DancerTable SET PartnerDancerId = " & P & ", CoupleName = '" & Couple & "' WHERE DancerId = " & Ids(I), 0)
            ' An empty IdField makes AddRow return 0 without reading any id.
            AddRow("RotDancerTable", "", "RotationId", RotationId, "DancerId", Ids(I), "Status", STATUS_READY, "PartnerDancerId", P,
                   "CoupleName", Couple, "SingleName", "Dan" & I & " Tools" & I, "Role", If(I Mod 2 = 1, ROLE_BOY, ROLE_GIRL))
        Next
        RegistryWriteInt32("DynamicRotationId", RotationId)
    End Sub

    ''' <summary>Adds a row of Table from name/value pairs; returns its IdField (the AutoNumber).</summary>
    Private Shared Function AddRow(Table As String, IdField As String, ParamArray NameValues() As Object) As Integer
        Dim Err As Boolean
        Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, Table, Err, 0)
        Rs.AddNew()
        For I = 0 To NameValues.Length - 1 Step 2
            Rs.Fields(CStr(NameValues(I))).Value = NameValues(I + 1)
        Next
        ' The id is read before Update, while the new row is still current.
        AddRow = If(IdField = "", 0, RsGet_Int32OrNegOne(Rs, IdField))
        Rs.Update()
        RecordsetClose(Rs)
    End Function

    ''' <summary>Field of the dancer's row in this rotation ("" when the dancer is not on it).</summary>
    Private Function RotValue(DancerId As Integer, Field As String) As String
        Dim Err As Boolean
        Dim Rs As dao.Recordset = RecordsetOpenSql(RotationDatabase, "SELECT * FROM RotDancerTable WHERE RotationId = " & RotationId & " AND DancerId = " & DancerId, Err, 0)
        ' The empty string also stands for a missing row, which lets callers check that a dancer
        ' was removed.
        RotValue = If(Rs.EOF, "", RsGet_TextOrEmpty(Rs, Field))
        RecordsetClose(Rs)
    End Function

    Private Function StatusOf(DancerId As Integer) As Integer
        ' CInt("") throws, so StatusOf can only be used for dancers that are on the rotation.
        Return CInt(RotValue(DancerId, "Status"))
    End Function

    ''' <summary>Pumps messages until Done, for at most Seconds.</summary>
    Friend Shared Function WaitFor(Done As Func(Of Boolean), Optional Seconds As Integer = 10) As Boolean
        Dim Until As Date = Now.AddSeconds(Seconds)
        ' Done is tested once more after the loop, so the result reflects the state at the end.
        ' WaitFor(Function() False, n) just pumps messages for n seconds.
        Do Until Done() OrElse Now > Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return Done()
    End Function

    ''' <summary>
    ''' Runs Job and answers each modal box it opens with its OK, Save or Yes button, closing a box
    ''' that has none; returns the texts the boxes showed. The fixture's watcher takes the Dialogs
    ''' lock before it closes a box, so holding the lock keeps it off these boxes.
    ''' </summary>
    Private Shared Function Answering(Job As Action) As List(Of String)
        ' Each box is answered once: Seen.Add returns False for a form already handled, which
        ' drops it from the Where.
        Dim Seen As New HashSet(Of Form)
        Dim Texts As New List(Of String)
        Using Tick As New Timer With {.Interval = 20}
            AddHandler Tick.Tick,
                Sub()
                    ' ToList takes a snapshot of OpenForms, because clicking or closing a box
                    ' changes that collection.
                    For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso X.Visible AndAlso Seen.Add(X)).ToList()
                        Dim Buttons As New List(Of Button)
                        ' Walks the controls recursively, so buttons inside panels or group boxes
                        ' are found too.
                        Dim Walk As Action(Of Control) = Sub(C)
                                                             If TypeOf C Is Button Then Buttons.Add(CType(C, Button))
                                                             For Each Child As Control In C.Controls : Walk(Child) : Next
                                                         End Sub
                        Walk(F)
                        ' Only the form's direct children give text, joined with spaces.
                        Texts.Add(String.Join(" ", F.Controls.Cast(Of Control).Select(Function(C) C.Text)))
                        ' Ampersands are stripped so "&OK" matches. The first visible match is
                        ' clicked; without one, the box is closed.
                        Dim Ok As Button = Buttons.FirstOrDefault(Function(B) B.Visible AndAlso {"OK", "Save", "Yes"}.Contains(B.Text.Replace("&", "").Trim))
                        If Ok IsNot Nothing Then Ok.PerformClick() Else F.Close()
                    Next
                End Sub
            SyncLock ProgramFixture.Dialogs
                ' The ticks need a message loop on this thread. A modal box opened by Job runs
                ' one, so ticks arrive while Job is blocked inside it.
                Tick.Start()
                Job()
            End SyncLock
        End Using
        Return Texts
    End Function

    ''' <summary>The rotation window, shown and loaded.</summary>
    Private Function Opened(Optional NDancers As Integer = 8) As frmRotation
        Dim F As New frmRotation
        F.Show()
        ' Waits until the form's load has set NumberOfDancers to NDancers and made Ids(1) the
        ' first dancer entry.
        Assert.True(WaitFor(Function() NumberOfDancers = NDancers AndAlso DancerInfoRec(1).DancerId = Ids(1)), "the rotation did not load")
        Return F
    End Function

    Private Shared Sub Close(F As frmRotation)
        F.Close()
        ' Waits up to 5 seconds for the form to be disposed; the result is not checked.
        WaitFor(Function() F.IsDisposed, 5)
    End Sub

    <Fact>
    Public Sub AbsentFromTheStatusMenuWritesTheTwoSelectedDancers()
        Dim F As frmRotation = Opened()
        Try
            ' Selects dancers 3 and 6 by id, with slot 0 of the array holding 0 as in Ids.
            XtraGridRout1X.XtraGridSelectByArrayUniqueId(F.GridControl1, {0, Ids(3), Ids(6)}, 1, 1, -1)
            F.mnuAbsent.PerformClick()
            Assert.Equal({STATUS_ABSENT, STATUS_ABSENT}, {StatusOf(Ids(3)), StatusOf(Ids(6))})
            ' Only the two selected dancers change; the other six stay ready.
            Assert.Equal(6, Ids.Skip(1).Count(Function(Id) StatusOf(Id) = STATUS_READY))
            ' In the condensed display the two are selected in its cells, and Ready brings them back.
            F.mnuViewGridCondensed.PerformClick()
            F.mnuReady.PerformClick()
            Assert.All(Ids.Skip(1), Sub(Id) Assert.Equal(STATUS_READY, StatusOf(Id)))
        Finally
            Close(F)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    ''' <summary>
    ''' The keys a scanner types for Text and Enter, as the message loop hands them to KeysHook
    ''' (Shift before a capital); True where the key was kept from the focused control.
    ''' </summary>
    Private Shared Function Scan(F As frmRotation, Text As String) As Boolean()
        Dim Hook As IMessageFilter = F.KeysHook
        Dim KeyList As New List(Of Keys)
        For Each C As Char In Text
            ' Keys are mapped from characters: "/" gives OemQuestion, and a capital gives ShiftKey
            ' and then its character code as a Keys value. A digit counts up from D0, so "7" gives
            ' Keys.D7.
            If C = "/"c Then KeyList.Add(Keys.OemQuestion) Else If Char.IsUpper(C) Then KeyList.AddRange({Keys.ShiftKey, CType(AscW(C), Keys)}) Else KeyList.Add(Keys.D0 + AscW(C) - AscW("0"c))
        Next
        KeyList.Add(Keys.Enter)
        ' Each key goes straight to the hook's PreFilterMessage as a WM_KEYDOWN (&H100) message,
        ' with the key code as wParam.
        Return KeyList.Select(Function(K) Hook.PreFilterMessage(Message.Create(F.Handle, &H100, New IntPtr(CInt(K)), IntPtr.Zero))).ToArray()
    End Function

    <Fact>
    Public Sub ScannedDancerIdTogglesThatDancersStatus()
        Dim F As frmRotation = Opened()
        Try
            F.mnuScanCodeCR.PerformClick()
            F.mnuScannerReadyAbsent.PerformClick()
            F.mnuScannerOn.PerformClick()
            ' The card is "/Z2" followed by the dancer id padded to eight digits; id 1234 gives
            ' "/Z200001234".
            Dim Card As String = "/Z2" & Ids(4).ToString("00000000")
            Scan(F, Card)
            Assert.True(WaitFor(Function() StatusOf(Ids(4)) = STATUS_ABSENT), "the first scan did not mark the dancer absent")
            Scan(F, Card)
            Assert.True(WaitFor(Function() StatusOf(Ids(4)) = STATUS_READY), "the second scan did not bring the dancer back")
            ' A card of a dancer not on this rotation changes no one; with the scanner off the keys pass.
            Scan(F, "/Z2" & (Ids(8) + 50).ToString("00000000"))
            WaitFor(Function() False, 1)
            F.mnuScannerOff.PerformClick()
            ' With the scanner off, PreFilterMessage must return False for every key, so all keys
            ' reach the focused control.
            Assert.DoesNotContain(True, Scan(F, Card))
            WaitFor(Function() False, 1)
            Assert.All(Ids.Skip(1), Sub(Id) Assert.Equal(STATUS_READY, StatusOf(Id)))
        Finally
            Close(F)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub RemovingADancerAsksAboutThePartnerAndTakesBothOff()
        Dim F As frmRotation = Opened()
        Try
            XtraGridRout1X.XtraGridSelectByArrayUniqueId(F.GridControl1, {0, Ids(5)}, 1, 1, -1)
            ' Answering confirms the question about the partner, and the box texts are kept for
            ' the check below.
            Dim Boxes As List(Of String) = Answering(Sub() F.mnuRemove.PerformClick())
            ' The box must show the partner line as plain text, not as RTF markup.
            Assert.Contains(Boxes, Function(T) T.Contains("Dan6 Tools6  --  partner of Dan5 Tools5") AndAlso T.Contains("Also remove this dancer?") AndAlso Not T.Contains("\rtf"))
            ' RotValue gives "" for both dancers, so both rows are gone and six dancers remain.
            Assert.Equal({"", ""}, {RotValue(Ids(5), "DancerId"), RotValue(Ids(6), "DancerId")})
            Assert.Equal(6, NumberOfDancers)
        Finally
            Close(F)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub SplitAllCouplesThenJoinAllSinglesGivesTheCouplesBack()
        Dim F As frmRotation = Opened()
        Try
            Answering(Sub() F.mnuToolsSplitAll.PerformClick())
            ' After splitting, every dancer has PartnerDancerId -1, read back as text.
            Assert.All(Ids.Skip(1), Sub(Id) Assert.Equal("-1", RotValue(Id, "PartnerDancerId")))
            Answering(Sub() F.mnuToolsJoinAll.PerformClick())
            For I = 1 To 8
                ' Joining all must restore exactly the pairing and couple names set in the
                ' constructor.
                Assert.Equal(CStr(Ids(If(I Mod 2 = 1, I + 1, I - 1))), RotValue(Ids(I), "PartnerDancerId"))
                Assert.Equal("Couple " & (I + 1) \ 2, RotValue(Ids(I), "CoupleName"))
            Next
        Finally
            Close(F)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub JoiningADancerToHerOwnPartnerOnlyRenamesTheCouple()
        Dim F As frmRotation = Opened(), J As New frmJoinTwoSingles
        ' The flag is set to False for this test and back to True in Finally.
        RegistryWriteBoolean("JoinTwoSinglesOnlyFlag", False)
        Try
            ' Dancers 1 and 2 are already partners in the setup, so only the couple name should
            ' change.
            J.PassedRotationRec = F.CurRotationRec : J.DancerOneId = Ids(1) : J.DancerTwoId = Ids(2)
            J.Show()
            J.txtCoupleName.Text = "Dan & Dana"
            ' No box may open while the join is saved.
            Assert.Empty(Answering(Sub() J.cmdOK.PerformClick()))
            For I = 1 To 2
                Assert.Equal({CStr(Ids(3 - I)), "Dan & Dana"}, {RotValue(Ids(I), "PartnerDancerId"), RotValue(Ids(I), "CoupleName")})
            Next
        Finally
            J.Dispose() : RegistryWriteBoolean("JoinTwoSinglesOnlyFlag", True) : Close(F)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub RemoteAccessOnMakesAWebRotationWithTheDancersAndOffAndDeleteRemovesIt()
        ' The inner AddRow creates a dancer and returns its id. The outer one puts that dancer on
        ' the rotation as an absent single, giving 9 dancers, hence Opened(9).
        AddRow("RotDancerTable", "", "RotationId", RotationId, "DancerId", AddRow("DancerTable", "DancerId", "FirstName", "Abe", "LastName", "Away"),
               "Status", STATUS_ABSENT, "PartnerDancerId", -1, "SingleName", "Abe Away")
        Dim F As frmRotation = Opened(9)
        Try
            F.mnuRemoteAccessOn.PerformClick()
            ' The web rotation id is read back from the stored rotation record.
            Dim WebId As Integer = DataStructuresX.RotationRecRead(RotationId, 0).WebRotationId
            Assert.True(WebId > 0, "no web rotation")
            Dim Page As String = Web.Get_("/rotation/dancer.php?r=" & WebId)
            Assert.All(Enumerable.Range(1, 8), Sub(I) Assert.Contains("Dan" & I & " Tools" & I, Page))
            ' The absent dancer must appear in the page with the status Absent in the next table
            ' cell.
            Assert.Matches("Abe Away</td><td>Absent<", Page)
            Answering(Sub() F.mnuRemoteAccessOffAndDelete.PerformClick())
            Assert.False(RemoteAccessOnFlag)
            ' After off-and-delete, the same page request must fail with a WebException whose
            ' message contains 404.
            Dim Gone As Net.WebException = Assert.Throws(Of Net.WebException)(Sub() Web.Get_("/rotation/dancer.php?r=" & WebId))
            Assert.Contains("404", Gone.Message)
        Finally
            Close(F)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub
End Class
