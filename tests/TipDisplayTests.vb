Imports System.Text.RegularExpressions
Imports System.Windows.Forms

''' <summary>
''' The tip display and the rotation tools: a rotation of eight boys and
''' eight girls, opened in the rotation window as frmMain opens it (DynamicRotationId), then the
''' jobs of the tip display, the add-square and statistics windows and the barcode sheet.
''' </summary>
<Collection("Program")>
Public Class TipDisplayTests
    Private RotationId As Integer
    Private ReadOnly Tag As String = "T" & Guid.NewGuid.ToString("N").Substring(0, 6)
    Private ReadOnly LogBefore As String

    Public Sub New(Fixture As ProgramFixture)
        RotationTests.BlankImageLists()
        LogBefore = ProgramFixture.ErrorLog()
    End Sub

    ''' <summary>
    ''' A rotation of eight boys and eight girls without partners, the last NAbsent dancers absent;
    ''' it becomes the current one and its id is returned. With NStarTipA given, the first NStarTipA
    ''' dancers dance star tip A and the others don't.
    ''' </summary>
    Friend Shared Function NewRotation(Tag As String, NAbsent As Integer, Optional NStarTipA As Integer = -1) As Integer
        Dim RotationId As Integer
        Dim Err As Boolean
        Dim Rs = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "RotationTable", Err, 0)
        Rs.AddNew()
        RsUpdate_Text(Rs, "Description", Tag)
        For Each F In {"TipOffset", "NumDancers", "NumTips"}
            RsUpdate_Int32(Rs, F, 0)
        Next
        For Each F In {"SaveDancerId", "WebRotationId"}
            RsUpdate_Int32(Rs, F, -1)
        Next
        RsUpdate_Int32(Rs, "SquareN", 1)
        RsUpdate_Text(Rs, "WebPassword", "")
        RotationId = RsGet_Int32OrNegOne(Rs, "RotationId")
        Rs.Update()
        DatabaseRout2X.RecordsetClose(Rs)
        Rs = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "DancerTable", Err, 0)
        Dim Rd = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "RotDancerTable", Err, 0)
        For I = 1 To 16
            Dim Name As String = If(I Mod 2 = 1, "Boy ", "Girl ") & Tag & I.ToString("00")
            Rs.AddNew()
            RsUpdate_Text(Rs, "FirstName", Name.Split(" "c)(0))
            RsUpdate_Text(Rs, "LastName", Name.Split(" "c)(1))
            Rd.AddNew()
            RsUpdate_Int32(Rd, "DancerId", RsGet_Int32OrNegOne(Rs, "DancerId"))
            Rs.Update()
            RsUpdate_Int32(Rd, "RotationId", RotationId)
            RsUpdate_Int32(Rd, "Status", If(I > 16 - NAbsent, STATUS_ABSENT, STATUS_READY))
            RsUpdate_Int32(Rd, "PartnerDancerId", -1)
            RsUpdate_Boolean(Rd, "WillDanceWithSingle", True)
            If NStarTipA >= 0 Then RsUpdate_Boolean(Rd, "DancesStarTipA", I <= NStarTipA)
            RsUpdate_Text(Rd, "SingleName", Name)
            RsUpdate_Int32(Rd, "Role", If(I Mod 2 = 1, ROLE_BOY, ROLE_GIRL))
            Rd.Update()
        Next
        DatabaseRout2X.RecordsetClose(Rs)
        DatabaseRout2X.RecordsetClose(Rd)
        RegistryWriteInt32("DynamicRotationId", RotationId)
        Return RotationId
    End Function

    ''' <summary>The rotation window of the current rotation, shown, with its first tip generated.</summary>
    Private Function RotationWithTip(NAbsent As Integer) As frmRotation
        RotationId = NewRotation(Tag, NAbsent)
        Dim F As New frmRotation
        F.Show()
        RotationTests.Pump(1500)
        F.mnuTipGenerate.PerformClick()
        RotationTests.Pump(500)
        Return F
    End Function

    Private Shared Sub CloseAll(F As Form)
        F.Close()
        RotationTests.Pump(300)
        F.Dispose()
    End Sub

    ''' <summary>"Name TAB square" for each dancer the display (by name) shows in a square.</summary>
    Private Shared Function SquaresShown(D As frmTipDisplay) As List(Of String)
        SquaresShown = New List(Of String)
        For Each Line As String In D.WebBrowserName.Text.Split(CChar(vbLf))
            Dim Cells As String() = Line.Split(CChar(vbTab)).Select(Function(C) C.Trim).ToArray
            For C = 0 To Cells.Length - 2
                If ValInt32(Cells(C + 1)) > 0 AndAlso Not Cells(C).StartsWith("Name") Then
                    For Each N As String In Cells(C).Split("+"c)
                        SquaresShown.Add(N.Trim & vbTab & Cells(C + 1))
                    Next
                End If
            Next
        Next
    End Function

    ''' <summary>The display shows tip Tip, each dancer in the square the database holds.</summary>
    Private Sub AssertShows(D As frmTipDisplay, Tip As Integer)
        Dim Names As Dictionary(Of Integer, String) = DancerNames()
        Dim Expected = TipInDatabase(Tip).Where(Function(P) P.Value(0) > 0).Select(Function(P) Names(P.Key) & vbTab & P.Value(0))
        Assert.NotEmpty(Expected)
        Assert.Equal(Expected.OrderBy(Function(E) E), SquaresShown(D).OrderBy(Function(E) E))
        Assert.Contains("Tip " & Tip & " ", D.lblTipNumber.Text)
    End Sub

    ''' <summary>
    ''' Runs Job and answers the modal boxes it opens: a box whose type name has an answer gets it
    ''' (once), any other is recorded and closed; an answer that fails closes its box and fails the
    ''' test. Holding the Dialogs lock keeps the fixture's watcher off these boxes.
    ''' </summary>
    Private Shared Sub Answering(Job As Action, Answers As Dictionary(Of String, Action(Of Form)))
        Dim Seen As New HashSet(Of Form)
        Dim Failure As Exception = Nothing
        Dim Tick As New Timer With {.Interval = 20}
        AddHandler Tick.Tick,
            Sub()
                For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso X.Visible AndAlso Seen.Add(X)).ToList()
                    Dim Answer As Action(Of Form) = Nothing
                    If Answers.TryGetValue(F.GetType.Name, Answer) Then
                        Answers.Remove(F.GetType.Name)
                        Dim Box As Form = F
                        F.BeginInvoke(New MethodInvoker(Sub()
                                                            Try
                                                                Answer(Box)
                                                            Catch ex As Exception
                                                                Failure = ex
                                                                Box.Close()
                                                            End Try
                                                        End Sub))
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
        If Failure IsNot Nothing Then Throw New Exception("Answer failed", Failure)
    End Sub

    ''' <summary>Square, partner and role of each dancer (by id) in Tip, as the database holds them.</summary>
    Private Function TipInDatabase(Tip As Integer) As Dictionary(Of Integer, Integer())
        Dim Err As Boolean
        Dim Rs = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, "SELECT * FROM NameTipRecTable WHERE RotationId = " & RotationId & " AND TipNumber = " & Tip, Err, 0)
        Dim Result As New Dictionary(Of Integer, Integer())
        If Rs.RecordCount > 0 Then Rs.MoveFirst()
        Do While Not Rs.EOF
            Result(RsGet_Int32OrNegOne(Rs, "DancerId")) = {RsGet_Int32OrNegOne(Rs, "Square"), RsGet_Int32OrNegOne(Rs, "PartnerId"), RsGet_Int32OrNegOne(Rs, "Role")}
            Rs.MoveNext()
        Loop
        DatabaseRout2X.RecordsetClose(Rs)
        Return Result
    End Function

    ''' <summary>The name (first and last) of each dancer of the rotation, by id.</summary>
    Private Function DancerNames() As Dictionary(Of Integer, String)
        Dim Err As Boolean
        Dim Rs = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, "SELECT DancerTable.DancerId, DancerTable.FirstName, DancerTable.LastName FROM RotDancerTable INNER JOIN DancerTable ON DancerTable.DancerId = RotDancerTable.DancerId WHERE RotationId = " & RotationId, Err, 0)
        Dim Result As New Dictionary(Of Integer, String)
        Rs.MoveFirst()
        Do While Not Rs.EOF
            Result(RsGet_Int32OrNegOne(Rs, "DancerId")) = RsGet_TextOrEmpty(Rs, "FirstName") & " " & RsGet_TextOrEmpty(Rs, "LastName")
            Rs.MoveNext()
        Loop
        DatabaseRout2X.RecordsetClose(Rs)
        Return Result
    End Function

    <Fact>
    Public Sub DisplayShowsTheTipAndMovesBetweenTips()
        Dim F As frmRotation = RotationWithTip(2)
        Try
            Assert.True(TipDisplayLoadedFlag)
            Dim D As frmTipDisplay = Application.OpenForms.OfType(Of frmTipDisplay).Single
            AssertShows(D, 1)
            D.TipDispGenerateNextTip(0)
            RotationTests.Pump(500)
            Assert.Equal(2, NumberOfTips)
            AssertShows(D, 2)
            D.mnuTipChangePrevious.PerformClick()
            AssertShows(D, 1)
            D.mnuTipChangePrevious.PerformClick()
            AssertShows(D, 1)
            D.mnuTipChangeNext.PerformClick()
            AssertShows(D, 2)
        Finally
            CloseAll(F)
        End Try
        Assert.False(TipDisplayLoadedFlag)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub SwappingTwoCouplesChangesTheDatabaseAndTheDisplay()
        Dim F As frmRotation = RotationWithTip(0)
        Try
            Dim D As frmTipDisplay = Application.OpenForms.OfType(Of frmTipDisplay).Single
            ' The first couple (by its dancer of role 1 this tip) of square 1 and of square 2.
            Dim Couple = Function(Square As Integer) Enumerable.Range(1, NumberOfDancers).First(Function(I) NameTipRec(I, 1).SetNumber = Square AndAlso TipDataRec(1).RoleThisTip(I) = 1)
            Dim One As Integer = Couple(1), Two As Integer = Couple(2)
            Dim Ids = {One, DancerIdToDancerIndex(TipDataRec(1).PartnerIdThisTip(One)), Two, DancerIdToDancerIndex(TipDataRec(1).PartnerIdThisTip(Two))}.Select(Function(I) DancerInfoRec(I).DancerId).ToArray
            Dim Before = TipInDatabase(1)
            Assert.Equal({1, 1, 2, 2}, Ids.Select(Function(Id) Before(Id)(0)))
            Dim Pick As Action(Of Form) = Sub(S)
                                              With CType(S, frmSwapTwoCouples)
                                                  XtraGridSelectByUniqueId(.GridControl1, One, 1)
                                                  XtraGridSelectByUniqueId(.GridControl2, Two, 1)
                                                  .cmdOK.PerformClick()
                                              End With
                                          End Sub
            Answering(Sub() D.mnuSwapCouples.PerformClick(), New Dictionary(Of String, Action(Of Form)) From {{"frmSwapTwoCouples", Pick}})
            Dim After = TipInDatabase(1)
            Assert.Equal({2, 2, 1, 1}, Ids.Select(Function(Id) After(Id)(0)))
            Assert.Equal(Before.Where(Function(P) Not Ids.Contains(P.Key)).Select(Function(P) P.Value(0)), After.Where(Function(P) Not Ids.Contains(P.Key)).Select(Function(P) P.Value(0)))
            AssertShows(D, 1)
        Finally
            CloseAll(F)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub AddingASquareWritesItsDancersIntoTheTip()
        Dim F As frmRotation = RotationWithTip(8)
        Try
            ' Back in the rotation window, as when the tip display is closed.
            Application.OpenForms.OfType(Of frmTipDisplay).Single.mnuClose.PerformClick()
            RotationTests.Pump(300)
            Dim Late = TipInDatabase(1).Where(Function(P) P.Value(0) = -2).Select(Function(P) P.Key).ToList
            Assert.Equal(8, Late.Count)
            Answering(Sub() F.mnuAddASquareToATip.PerformClick(),
                      New Dictionary(Of String, Action(Of Form)) From {
                          {"frmTipSelect", Sub(S) CType(S, frmTipSelect).cmdOK.PerformClick()},
                          {"frmAddSquare", Sub(S)
                                               With CType(S, frmAddSquare)
                                                   For I = 0 To .lstDancers.Items.Count - 1
                                                       .lstDancers.SetItemChecked(I, True)
                                                   Next
                                                   .cmdOK.PerformClick()
                                               End With
                                           End Sub}})
            Dim After = TipInDatabase(1)
            Assert.All(Late, Sub(Id) Assert.Equal(2, After(Id)(0)))
            ' Four couples of a boy and a girl, each the other's partner.
            Assert.All(Late, Sub(Id) Assert.Equal(Id, After(After(Id)(1))(1)))
            Assert.All(Late, Sub(Id) Assert.Equal(3, After(Id)(2) + After(After(Id)(1))(2)))
            Assert.Equal(8, After.Values.Where(Function(V) V(0) = 1).Count)
        Finally
            CloseAll(F)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub StatisticsOfTwoTipsCountWhoDancedTogether()
        Dim F As frmRotation = RotationWithTip(2)
        Try
            Dim D As frmTipDisplay = Application.OpenForms.OfType(Of frmTipDisplay).Single
            D.TipDispGenerateNextTip(0)
            D.mnuClose.PerformClick()
            RotationTests.Pump(300)
            Dim Tips = {TipInDatabase(1), TipInDatabase(2)}
            Dim Names As Dictionary(Of Integer, String) = DancerNames()
            Dim Together = Function(A As Integer, B As Integer, What As Integer) Tips.Count(Function(T) T(A)(0) > 0 AndAlso T(A)(0) = T(B)(0) AndAlso (What = 0 OrElse T(A)(1) = B))
            Dim Chosen As Integer = Names.Keys.Last
            Dim Rows As Object()() = Nothing
            Dim ByDancer As New Dictionary(Of Integer, Object())
            Dim ToByDancer As Action(Of Form) = Sub(S)
                                                    Dim Grid As DataGridView = CType(S, frmStatisticsGrid).GridStatistics
                                                    Grid.CurrentCell = Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CInt(R.Tag) = Chosen).Cells(0)
                                                    ' The screen is disposed once closed: each row's tag and cells are kept here.
                                                    Rows = Grid.Rows.Cast(Of DataGridViewRow).Select(Function(R) {R.Tag}.Concat(R.Cells.Cast(Of DataGridViewCell).Select(Function(C) C.Value)).ToArray).ToArray
                                                    CType(S, frmStatisticsGrid).cmdByDancer.PerformClick()
                                                End Sub
            ' The by-dancer screen, for each dancer in turn: its summary and its rows (name, tips in one square, as partners).
            Dim EachDancer As Action(Of Form) = Sub(S)
                                                    With CType(S, frmStatisticsByDancer)
                                                        ByDancer(0) = {.DesiredDancerId}
                                                        For K = 0 To .comboDancer.Items.Count - 1
                                                            .comboDancer.SelectedIndex = K
                                                            ByDancer(.DesiredDancerId) = {.lblSummary.Text, .GridWith.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells.Cast(Of DataGridViewCell).Select(Function(C) C.Value).ToArray).ToArray}
                                                        Next
                                                    End With
                                                    S.Close()
                                                End Sub
            Answering(Sub() F.mnuStatisticsGrid.PerformClick(), New Dictionary(Of String, Action(Of Form)) From {{"frmStatisticsGrid", ToByDancer}, {"frmStatisticsByDancer", EachDancer}})
            ' The grid: each dancer's tips danced, sat out, absent, then tips in one square with each other dancer.
            Dim Ids As Integer() = Rows.Select(Function(R) CInt(R(0))).ToArray
            Assert.Equal(Names.Keys.OrderBy(Function(Id) Id), Ids.OrderBy(Function(Id) Id))
            Assert.Equal(Chosen, ByDancer(0)(0))
            For R = 0 To Ids.Length - 1
                Dim A As Integer = Ids(R)
                Dim Cells = Rows(R).Skip(1).ToArray
                Dim Counts = {Tips.Count(Function(T) T(A)(0) > 0), Tips.Count(Function(T) T(A)(0) = -1), Tips.Count(Function(T) T(A)(0) = -2)}
                Assert.Equal(Names(A), Cells(0))
                Assert.Equal(Counts.Cast(Of Object), Cells.Skip(1).Take(3))
                Assert.Equal(Ids.Select(Function(B) If(B = A, Nothing, CObj(Together(A, B, 0)))), Cells.Skip(4))
                Assert.Equal(String.Format("Of 2 tips: danced {0}, sat out {1}, absent {2}", Counts(0), Counts(1), Counts(2)), ByDancer(A)(0))
                Dim Expected = Ids.Where(Function(B) B <> A).Select(Function(B) Names(B) & " " & Together(A, B, 0) & " " & Together(A, B, 1))
                Assert.Equal(Expected.OrderBy(Function(E) E), CType(ByDancer(A)(1), Object()()).Select(Function(W) String.Join(" ", W)).OrderBy(Function(E) E))
            Next
        Finally
            CloseAll(F)
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub BarcodeSheetOfTheRotationPrintsOneLabelPerDancer()
        RotationId = NewRotation(Tag, 2)
        Dim Home As String = File.ReadLines("/etc/passwd").First(Function(L) L.StartsWith(Environment.UserName & ":")).Split(":"c)(5)
        Dim PdfFolder As String = Path.Combine(Home, "PDF")
        Dim Before As String() = If(Directory.Exists(PdfFolder), Directory.GetFiles(PdfFolder, "*.pdf"), {})
        ' Once the preview has made its pages (the program pumps messages while it makes them, so
        ' a timer waits for them), it shows how many, prints and closes.
        Dim PreviewPages As Integer = 0, Until As Date = Now.AddSeconds(20)
        Dim PrintFromPreview As Action(Of Form) =
            Sub(S)
                Dim Preview As PrintPreviewControl = CType(S.Controls(0), PrintPreviewControl)
                Dim Wait As New Timer With {.Interval = 50}
                AddHandler Wait.Tick, Sub()
                                          Preview.StartPage = Integer.MaxValue
                                          If Preview.StartPage = Integer.MaxValue AndAlso Now < Until Then Exit Sub
                                          Wait.Dispose()
                                          If Preview.StartPage < Integer.MaxValue Then
                                              PreviewPages = Preview.StartPage + 1
                                              CType(S.Controls(1), ToolStrip).Items(0).PerformClick() ' Print
                                          End If
                                          S.Close()
                                      End Sub
                Wait.Start()
            End Sub
        Dim F As New frmRotation
        F.Show()
        RotationTests.Pump(1500)
        Try
            Answering(Sub() F.mnuBarcodes.PerformClick(),
                      New Dictionary(Of String, Action(Of Form)) From {
                          {"frmBarcodes", Sub(S)
                                              CType(S, frmBarcodes).cmdRotationAll.PerformClick()
                                              S.Close()
                                          End Sub},
                          {"frmCollectionSelectItem", Sub(S) CType(S, frmCollectionSelectItem).cmdOK.PerformClick()},
                          {"CoolPrintPreviewDialog", PrintFromPreview},
                          {"DialogForm", Sub(S) S.AcceptButton.PerformClick()}})
        Finally
            CloseAll(F)
        End Try
        Assert.Equal(1, PreviewPages)
        ' The new PDF of this sheet (other jobs may print meanwhile), once the printer has written it.
        ' The PDF's font joins "ff" into one letter, which is split again.
        Dim PdfText = Function(P As String) Process.Start(New ProcessStartInfo("pdftotext", P & " -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd.Replace(ChrW(&HFB00), "ff")
        Until = Now.AddSeconds(60)
        Dim Pdf As String = Nothing
        Do While Pdf Is Nothing AndAlso Now < Until
            Threading.Thread.Sleep(500)
            If Directory.Exists(PdfFolder) Then Pdf = Directory.GetFiles(PdfFolder, "*.pdf").Except(Before).FirstOrDefault(Function(P) PdfText(P).Contains(Tag))
        Loop
        Assert.NotNull(Pdf)
        Threading.Thread.Sleep(1000)
        ' One page of labels, each with its "ID:" line: 16, one for each dancer, absent ones too.
        ' Mono prints text about 1.4 times too far from the page's corner, so the third column's
        ' names and numbers fall off the page; those seen must be dancers of the rotation, once each.
        Dim Text As String = PdfText(Pdf)
        Assert.Equal(1, Text.Count(Function(C) C = ChrW(12)))
        Assert.Equal(16, Regex.Matches(Text, "ID:").Count)
        Dim Names As Dictionary(Of Integer, String) = DancerNames()
        Dim Seen = Regex.Matches(Text, "ID: (\d+)").Cast(Of Match).Select(Function(M) CInt(M.Groups(1).Value)).ToList
        Assert.True(Seen.Count >= 10 AndAlso Seen.Distinct.Count = Seen.Count AndAlso Seen.All(Function(Id) Names.ContainsKey(Id)), String.Join(" ", Seen))
        Dim SeenNames = Regex.Matches(Text, "(Boy|Girl) " & Tag & "\d\d").Cast(Of Match).Select(Function(M) M.Value).ToList
        Assert.True(SeenNames.Count >= 10 AndAlso SeenNames.Distinct.Count = SeenNames.Count AndAlso SeenNames.All(Function(N) Names.ContainsValue(N)), String.Join(" ", SeenNames))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub
End Class
