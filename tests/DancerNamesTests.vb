Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Dancer names and the dancer table's adding jobs (issue 29): the single name of a dancer added
''' in the edit form, an edited name reaching the rotations, the flag table, adding by a list of
''' Global IDs and importing from a text file.
''' </summary>
<Collection("Program")>
Public Class DancerNamesTests

    Private ReadOnly LogBefore As String
    Private ReadOnly Tag As String = "N" & Guid.NewGuid.ToString("N").Substring(0, 6)

    Public Sub New(ByVal Fixture As ProgramFixture)
        LogBefore = ProgramFixture.ErrorLog()
    End Sub

    Private Shared Sub Pump(ByVal Ms As Integer)
        Dim Until As Date = Now.AddMilliseconds(Ms)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>The dancer table as SQROTX.DancerTableShow opens it from the main window (no rotation window open).</summary>
    Private Shared Function DancerTable() As frmDancerTable
        FormRotation = Nothing
        Dim Frm As New frmDancerTable With {.DesiredSelectId = -1, .SelectForAddFlag = False, .IgnoreRotationId = -1}
        Frm.Show()
        GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm, {EventArgs.Empty})
        Dim Until As Date = Now.AddSeconds(5)
        Do While Frm.lblUniqueId.Text.Length = 0 AndAlso Now < Until
            Pump(20)
        Loop
        Return Frm
    End Function

    ''' <summary>Runs Job, giving the first NBoxes modal boxes it opens to Answer; the fixture closes the others.</summary>
    Private Shared Sub Answering(ByVal NBoxes As Integer, ByVal Answer As Action(Of Form), ByVal Job As Action)
        Dim Seen As New List(Of Form)
        Dim Tick As New Timer With {.Interval = 1}
        AddHandler Tick.Tick,
            Sub()
                Dim Box As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(F) F.Modal AndAlso F.Visible AndAlso Not Seen.Contains(F))
                If Box Is Nothing Then Return
                Seen.Add(Box)
                If Seen.Count = NBoxes Then Tick.Stop()
                Box.BeginInvoke(New MethodInvoker(Sub()
                                                      Try : Answer(Box) : Catch : Box.Close() : End Try
                                                  End Sub))
            End Sub
        Tick.Start()
        Try
            Job()
        Finally
            Tick.Dispose()
        End Try
    End Sub

    ''' <summary>Types Text into the box's empty text field (if given), then clicks the button Caption.</summary>
    Private Shared Sub Reply(ByVal Box As Form, ByVal Caption As String, Optional ByVal Text As String = Nothing)
        Dim Controls As List(Of Control) = All(Box).ToList()
        If Text IsNot Nothing Then Controls.First(Function(C) (TypeOf C Is ComboBox OrElse TypeOf C Is TextBox) AndAlso C.Text = "").Text = Text
        CType(Controls.First(Function(C) TypeOf C Is Button AndAlso C.Text.Replace("&", "").Trim = Caption), Button).PerformClick()
    End Sub

    Private Shared Function All(ByVal C As Control) As IEnumerable(Of Control)
        Return C.Controls.Cast(Of Control).SelectMany(Function(X) {X}.Concat(All(X)))
    End Function

    ''' <summary>Field of the rows of Table that match Where, in key order.</summary>
    Private Shared Function Column(ByVal Field As String, ByVal Where As String, Optional ByVal Table As String = "DancerTable") As String()
        Dim Err As Boolean
        Dim Values As New List(Of String)
        Dim Rs As dao.Recordset = RecordsetOpenSql(RotationDatabase, "SELECT * FROM " & Table & " WHERE " & Where & " ORDER BY 1", Err, 0)
        If Rs.RecordCount > 0 Then Rs.MoveFirst()
        Do While Not Rs.EOF
            Values.Add(RsGet_TextOrEmpty(Rs, Field))
            Rs.MoveNext()
        Loop
        RecordsetClose(Rs)
        Return Values.ToArray()
    End Function

    <Fact>
    Public Sub AddedDancerGetsHerSingleName()
        Dim Frm As frmDancerTable = DancerTable()
        Try
            Answering(1, Sub(Box)
                             Dim Edit As frmDancerTableItemEdit = CType(Box, frmDancerTableItemEdit)
                             Edit.txtFirstName.Text = "Alice"
                             Edit.txtLastName.Text = Tag
                             Edit.cmdSave.PerformClick()
                         End Sub, Sub() Frm.mnuAddDancer.PerformClick())
            Assert.Equal({"Alice " & Tag}, Column("SingleName", "LastName = '" & Tag & "'"))
        Finally
            Frm.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub EditedNameReachesTheRotations()
        Dim Ids(2) As Integer
        For I As Integer = 0 To 2
            SqlExecute(RotationDatabase, "INSERT INTO DancerTable (FirstName, LastName, SingleName, ShortName, PartnerDancerId) VALUES ('Carl', '" & Tag & "', 'Carl " & Tag & "', 'C', -1)", 0)
            Ids(I) = CInt(Column("DancerId", "LastName = '" & Tag & "'").Last)
            ' The dancer edited (Ids(0)) is in two rotations, the others in one.
            SqlExecute(RotationDatabase, "INSERT INTO RotDancerTable (RotationId, DancerId, FirstName, LastName, SingleName, ShortName) VALUES (" & (90000 + I) & ", " & Ids(I) & ", 'Carl', '" & Tag & "', 'Carl " & Tag & "', 'C')", 0)
        Next
        SqlExecute(RotationDatabase, "INSERT INTO RotDancerTable (RotationId, DancerId, SingleName) VALUES (90001, " & Ids(0) & ", 'Carl " & Tag & "')", 0)

        ' As the tip display's and the rotation window's Edit dancer open it.
        Dim Modified As Boolean
        Answering(1, Sub(Box)
                         CType(Box, frmDancerTableItemEdit).txtFirstName.Text = "Carlos"
                         CType(Box, frmDancerTableItemEdit).cmdSave.PerformClick()
                     End Sub, Sub()
                                  Dim FormX As New frmDancerTableItemEdit With {.IsNewFlag = False, .DancerId = Ids(0)}
                                  FormX.ShowDialog()
                                  Modified = FormX.ModifiedFlag
                              End Sub)
        Assert.True(Modified)
        Dim Where As String = "DancerId = " & Ids(0)
        Assert.Equal({"Carlos", "Carlos"}, Column("FirstName", Where, "RotDancerTable"))
        Assert.Equal({Tag, Tag}, Column("LastName", Where, "RotDancerTable"))
        Assert.Equal({"Carlos " & Tag, "Carlos " & Tag}, Column("SingleName", Where, "RotDancerTable"))
        Assert.Equal(Column("ShortName", Where), Column("ShortName", Where, "RotDancerTable").Distinct().ToArray())
        ' Only that dancer's rows.
        Assert.Equal({"Carl " & Tag, "Carl " & Tag}, Column("SingleName", "DancerId IN (" & Ids(1) & ", " & Ids(2) & ")", "RotDancerTable"))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub FlagTableListsEveryFlag()
        For Each Name As String In {"Caller", "Beginner", "Zebra"}
            SqlExecute(RotationDatabase, "INSERT INTO GenreFlagTable (ProseName) VALUES ('" & Name & Tag & "')", 0)
        Next
        Dim Listed As New List(Of String)
        Answering(1, Sub(Box)
                         Dim Lst As ListBox = CType(Box, frmFlagTable).lstFlags
                         Listed.AddRange(Lst.Items.Cast(Of Object).Select(Function(O) Lst.GetItemText(O)))
                         Box.Close()
                     End Sub, Sub() ProgramFixture.MainWindow().mnuFlagTable.PerformClick())
        Assert.Equal({"Beginner" & Tag, "Caller" & Tag, "Zebra" & Tag}, Listed.Where(Function(S) S.EndsWith(Tag)).ToArray())
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub DancersAddedByAListOfGlobalIdsOnce()
        SqlExecute(RotationDatabase, "INSERT INTO GlobalTable (GlobalId, FirstName, LastName) VALUES (8004, 'Dan', '" & Tag & "')", 0)
        SqlExecute(RotationDatabase, "INSERT INTO GlobalTable (GlobalId, FirstName, LastName) VALUES (8005, 'Erin', '" & Tag & "')", 0)
        Dim Frm As frmDancerTable = DancerTable()
        Try
            Answering(1, Sub(Box)
                             CType(Box, frmBigEdit).txtEdit.Text = "8004, 8005"
                             CType(Box, frmBigEdit).cmdOK.PerformClick()
                         End Sub, Sub() Frm.mnuEditAddDancersByListOfGlobalIDs.PerformClick())
            Assert.Equal({"8004", "8005"}, Column("GlobalId", "LastName = '" & Tag & "'"))
        Finally
            Frm.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ImportedLineWithoutInfoGetsTheDefaults()
        Dim Txt As String = FolderAndFilename(AppDataFolder, Tag & ".txt")
        File.WriteAllLines(Txt, {"Ann " & Tag & "; GYGY", "Bill & Cathy " & Tag, "Dan " & Tag & ", Eve " & Tag & "; BYBN,GYGN", "Gil " & Tag, "Fred " & Tag & "; AYAN"})
        Dim Frm As frmDancerTable = DancerTable()
        Try
            Answering(2, Sub(Box) If TypeOf Box Is frmMyMsgBox2 Then Reply(Box, "OK") Else Reply(Box, "Open", Txt),
                      Sub() Frm.mnuImportFromTextFile.PerformClick())
        Finally
            Frm.Close()
        End Try
        Dim Where As String = "LastName = '" & Tag & "'"
        Assert.Equal({"Ann", "Bill", "Cathy", "Dan", "Eve", "Gil", "Fred"}, Column("FirstName", Where))
        ' A couple without info: the first name is the Boy's; a single without info: Any.
        Assert.Equal({"2", "1", "2", "1", "2", "3", "3"}, Column("Role", Where))
        Assert.Equal({"2", "1", "2", "1", "2", "3", "3"}, Column("PreferredRole", Where))
        Assert.Equal({"True", "True", "True", "True", "True", "True", "True"}, Column("WillDanceWithSingle", Where))
        Assert.Equal({"True", "False", "False", "False", "False", "False", "False"}, Column("Vaccinated", Where))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

End Class
