Imports System.Windows.Forms

''' <summary>
''' Dancer names and the dancer table's adding jobs: the single name of a dancer added
''' in the edit form, an edited name reaching the rotations, the flag table, adding by a list of
''' Global IDs and importing from a text file.
''' </summary>
<Collection("Program")>
Public Class DancerNamesTests

    ''' <summary>
    ''' Error log text at construction, compared at the end of each test, as in the other test
    ''' classes.
    ''' </summary>
    Private ReadOnly LogBefore As String
    ''' <summary>
    ''' A random last name shared by each test's rows. Queries filter by it, so rows left in the
    ''' shared database by other tests are not counted.
    ''' </summary>
    Private ReadOnly Tag As String = "N" & Guid.NewGuid.ToString("N").Substring(0, 6)

    Public Sub New(ByVal Fixture As ProgramFixture)
        LogBefore = ProgramFixture.ErrorLog()
    End Sub

    ''' <summary>The dancer table as SQROTX.DancerTableShow opens it from the main window (no rotation window open).</summary>
    Private Shared Function DancerTable() As frmDancerTable
        ' With no rotation window set, the dancer table opens on its own.
        FormRotation = Nothing
        Return DancerTableTests.DancerTable()
    End Function

    <Fact>
    Public Sub AddedDancerGetsHerSingleName()
        Dim Frm As frmDancerTable = DancerTable()
        Try
            ' One box is expected: the edit form of the dancer that Add created.
            DancerTableTests.Answering(1, Sub(Box)
                                              Dim Edit As frmDancerTableItemEdit = CType(Box, frmDancerTableItemEdit)
                                              Edit.txtFirstName.Text = "Alice"
                                              Edit.txtLastName.Text = Tag
                                              Edit.cmdSave.PerformClick()
                                          End Sub, Sub() Frm.mnuAddDancer.PerformClick())
            ' SingleName must be the first name, a space, then the last name.
            Assert.Equal({"Alice " & Tag}, DancerTableTests.Column("SingleName", "LastName = '" & Tag & "'"))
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
            ' Column sorts by the first column, DancerId, so Last gives the dancer just inserted.
            Ids(I) = CInt(DancerTableTests.Column("DancerId", "LastName = '" & Tag & "'").Last)
            ' The dancer edited (Ids(0)) is in two rotations, the others in one.
            SqlExecute(RotationDatabase, "INSERT INTO RotDancerTable (RotationId, DancerId, FirstName, LastName, SingleName, ShortName) VALUES (" & (90000 + I) & ", " & Ids(I) & ", 'Carl', '" & Tag & "', 'Carl " & Tag & "', 'C')", 0)
        Next
        ' A second rotation row for Ids(0) with only SingleName set. The edit must still fill its
        ' FirstName and LastName.
        SqlExecute(RotationDatabase, "INSERT INTO RotDancerTable (RotationId, DancerId, SingleName) VALUES (90001, " & Ids(0) & ", 'Carl " & Tag & "')", 0)

        ' As the tip display's and the rotation window's Edit dancer open it.
        Dim Modified As Boolean
        DancerTableTests.Answering(1, Sub(Box)
                                          CType(Box, frmDancerTableItemEdit).txtFirstName.Text = "Carlos"
                                          CType(Box, frmDancerTableItemEdit).cmdSave.PerformClick()
                                      End Sub, Sub()
                                                   ' The edit form is opened directly for an existing
                                                   ' dancer, not a new one.
                                                   Dim FormX As New frmDancerTableItemEdit With {.IsNewFlag = False, .DancerId = Ids(0)}
                                                   FormX.ShowDialog()
                                                   ' ModifiedFlag must report the save.
                                                   Modified = FormX.ModifiedFlag
                                               End Sub)
        Assert.True(Modified)
        Dim Where As String = "DancerId = " & Ids(0)
        ' Both rotation rows of the edited dancer must get the new first name.
        Assert.Equal({"Carlos", "Carlos"}, DancerTableTests.Column("FirstName", Where, "RotDancerTable"))
        Assert.Equal({Tag, Tag}, DancerTableTests.Column("LastName", Where, "RotDancerTable"))
        Assert.Equal({"Carlos " & Tag, "Carlos " & Tag}, DancerTableTests.Column("SingleName", Where, "RotDancerTable"))
        ' The rotation rows must all have one ShortName, equal to the DancerTable's.
        Assert.Equal(DancerTableTests.Column("ShortName", Where), DancerTableTests.Column("ShortName", Where, "RotDancerTable").Distinct().ToArray())
        ' Only that dancer's rows.
        Assert.Equal({"Carl " & Tag, "Carl " & Tag}, DancerTableTests.Column("SingleName", "DancerId IN (" & Ids(1) & ", " & Ids(2) & ")", "RotDancerTable"))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub FlagTableListsEveryFlag()
        For Each Name As String In {"Caller", "Beginner", "Zebra"}
            ' The tag is appended to each flag name. The flags are inserted out of alphabetical
            ' order.
            SqlExecute(RotationDatabase, "INSERT INTO GenreFlagTable (ProseName) VALUES ('" & Name & Tag & "')", 0)
        Next
        Dim Listed As New List(Of String)
        DancerTableTests.Answering(1, Sub(Box)
                                          Dim Lst As ListBox = CType(Box, frmFlagTable).lstFlags
                                          ' GetItemText gives the text the list shows for each
                                          ' item.
                                          Listed.AddRange(Lst.Items.Cast(Of Object).Select(Function(O) Lst.GetItemText(O)))
                                          Box.Close()
                                      End Sub, Sub() ProgramFixture.MainWindow().mnuFlagTable.PerformClick())
        ' The flags must be listed in alphabetical order. Filtering by the tag drops flags from
        ' other tests.
        Assert.Equal({"Beginner" & Tag, "Caller" & Tag, "Zebra" & Tag}, Listed.Where(Function(S) S.EndsWith(Tag)).ToArray())
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub FlagTableOpensWhenADancerKeepsADeletedFlag()
        ' The flag id in FlagsString has no row in GenreFlagTable.
        SqlExecute(RotationDatabase, "INSERT INTO DancerTable (FirstName, LastName, FlagsString) VALUES ('Old', '" & Tag & "', ',99999,')", 0)
        Dim Shown As Form = Nothing
        DancerTableTests.Answering(1, Sub(Box)
                                          Shown = Box
                                          Box.Close()
                                      End Sub, Sub() ProgramFixture.MainWindow().mnuFlagTable.PerformClick())
        ' The flag window must still open; the answer closes it.
        Assert.IsType(Of frmFlagTable)(Shown)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub DancersAddedByAListOfGlobalIdsOnce()
        SqlExecute(RotationDatabase, "INSERT INTO GlobalTable (GlobalId, FirstName, LastName) VALUES (8004, 'Dan', '" & Tag & "')", 0)
        SqlExecute(RotationDatabase, "INSERT INTO GlobalTable (GlobalId, FirstName, LastName) VALUES (8005, 'Erin', '" & Tag & "')", 0)
        Dim Frm As frmDancerTable = DancerTable()
        Try
            DancerTableTests.Answering(1, Sub(Box)
                                              ' Two Global IDs, separated by a comma, in the big
                                              ' edit box.
                                              CType(Box, frmBigEdit).txtEdit.Text = "8004, 8005"
                                              CType(Box, frmBigEdit).cmdOK.PerformClick()
                                          End Sub, Sub() Frm.mnuEditAddDancersByListOfGlobalIDs.PerformClick())
            ' Each Global ID must give exactly one dancer.
            Assert.Equal({"8004", "8005"}, DancerTableTests.Column("GlobalId", "LastName = '" & Tag & "'"))
        Finally
            Frm.Close()
        End Try
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ImportedLineWithoutInfoGetsTheDefaults()
        Dim Txt As String = FolderAndFilename(AppDataFolder, Tag & ".txt")
        ' Five lines: singles and couples, with and without info after the semicolon.
        File.WriteAllLines(Txt, {"Ann " & Tag & "; GYGY", "Bill & Cathy " & Tag, "Dan " & Tag & ", Eve " & Tag & "; BYBN,GYGN", "Gil " & Tag, "Fred " & Tag & "; AYAN"})
        Dim Frm As frmDancerTable = DancerTable()
        Try
            ' Two boxes: the open dialog gets the file, and the message box after the import gets
            ' OK.
            DancerTableTests.Answering(2, Sub(Box) If TypeOf Box Is frmMyMsgBox2 Then DancerTableTests.Reply(Box, "OK") Else DancerTableTests.Reply(Box, "Open", Txt),
                                       Sub() Frm.mnuImportFromTextFile.PerformClick())
        Finally
            Frm.Close()
        End Try
        Dim Where As String = "LastName = '" & Tag & "'"
        ' A line with two names gives two dancers, in line order.
        Assert.Equal({"Ann", "Bill", "Cathy", "Dan", "Eve", "Gil", "Fred"}, DancerTableTests.Column("FirstName", Where))
        ' A couple without info: the first name is the Boy's; a single without info: Any.
        Assert.Equal({"2", "1", "2", "1", "2", "3", "3"}, DancerTableTests.Column("Role", Where))
        Assert.Equal({"2", "1", "2", "1", "2", "3", "3"}, DancerTableTests.Column("PreferredRole", Where))
        Assert.Equal({"True", "True", "True", "True", "True", "True", "True"}, DancerTableTests.Column("WillDanceWithSingle", Where))
        ' Only the first line's info sets Vaccinated.
        Assert.Equal({"True", "False", "False", "False", "False", "False", "False"}, DancerTableTests.Column("Vaccinated", Where))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

End Class
