Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The program's own helpers that the jobs rest on: path parts, the wait cursor, counted words,
''' SQL literals, array searches, the shuffle of tip generation and the scanner's key hook.
''' </summary>
<Collection("Program")>
Public Class HelperTests

    Public Sub New(Fixture As ProgramFixture)
    End Sub

    <Fact>
    Public Sub PathsJoinAndSplitAsTheDatabaseFolderIsWritten()
        ' The program writes its folders with "\" (as SqrotInit does); MONO_IOMAP maps them.
        Dim Pathname As String = FolderAndFilename(DatabaseFolder, "Club Night.mdb")
        Assert.Equal(DatabaseFolder & "Club Night.mdb", Pathname)
        Dim Folder As String = FolderFromPathname(Pathname, 0)
        Assert.True(Directory.Exists(Folder), Folder)
        Assert.Equal(Folder & Path.DirectorySeparatorChar & "Club Night.mdb", FolderAndFilename(Folder, "Club Night.mdb"))
        Assert.Equal(FolderAndFilename(Folder, "Club Night.mdb"), FolderAndFilename(FolderFromPathname(Pathname, 1), "Club Night.mdb"))
        Assert.Equal("a.txt", FolderAndFilename("", "a.txt"))
        Assert.Equal("Club Night.mdb", FilenameFromPathname(Pathname))
        Assert.Equal(".MDB", GetFileExtension(Pathname, True))
        Assert.Equal(".mdb", GetFileExtension(Pathname, False))
        Assert.Equal("", GetFileExtension(FolderAndFilename(AppDataFolder, "v1.2\README"), True))
        Assert.Equal(FolderAndFilename(Folder, "Club Night"), RemoveFileExtension(FolderAndFilename(Folder, "Club Night.mdb")))

        Dim LogBefore As String = ProgramFixture.ErrorLog()
        File.WriteAllText(Pathname, "x")
        FileDelete(Pathname, 0)
        Assert.False(File.Exists(Pathname))
        FileDelete(Pathname, 0)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub WaitCursorStaysUntilTheOuterPop()
        Using Frm As New Form
            Frm.Cursor = Cursors.IBeam
            MousePush(Frm)
            MousePush(Frm)
            Assert.Same(Cursors.WaitCursor, Frm.Cursor)
            MousePop(Frm)
            Assert.Same(Cursors.WaitCursor, Frm.Cursor)
            MousePop(Frm)
            Assert.Same(Cursors.IBeam, Frm.Cursor)
        End Using
    End Sub

    <Fact>
    Public Sub CountedWordsAndQuotedSqlLiterals()
        Assert.Equal("0 dancers added", Plural(0, "dancer", 513) & "added")
        Assert.Equal("1 dancer added", Plural(1, "dancer", 513) & "added")
        Assert.Equal("2 dancers", Plural(2, "dancer", 1))
        ' The quoted text is an Access SQL literal (SlaveX); the database reads back the text.
        Dim Text As String = "Bob ""the caller"" O'Neil"
        Dim Rs As dao.Recordset = RotationDatabase.OpenRecordset("SELECT " & AddSurroundingQuotes(Text) & " AS V")
        Assert.Equal(Text, CStr(Rs.Fields("V").Value))
        Rs.Close()
    End Sub

    <Fact>
    Public Sub ArraySearchesMissOutsideTheirRangeAndShuffleKeepsEveryDancer()
        ' Callers index from 1 and test "> 0" for a hit.
        Dim Ids() As Integer = {7, 3, 5, 9}
        Assert.Equal(2, IndexOfValueInInt32Array(5, Ids, 1, 3))
        Assert.Equal(-1, IndexOfValueInInt32Array(4, Ids, 1, 3))
        Assert.Equal(-1, IndexOfValueInInt32Array(7, Ids, 1, 3))
        Assert.Equal(-1, IndexOfValueInInt32Array(9, Ids, 1, 2))
        Assert.Equal(3, IndexOfValueInInt32Array(9, Ids, 1, 10))
        Dim Names() As String = {"Tip A", "Tip B"}
        Assert.Equal(-1, IndexOfValueInStringArray("tip b", Names, 0, 1, 0))
        Assert.Equal(1, IndexOfValueInStringArray("tip b", Names, 0, 1, 1))

        ' As GenNextX shuffles SortedDancer(1 to NumberOfDancers).
        Dim Dancers(40) As Integer
        For I As Integer = 1 To 40
            Dancers(I) = 100 + I
        Next
        ShuffleArray.ShuffleArrayInt32(Dancers, 1, 40, 40)
        Assert.Equal(0, Dancers(0))
        Assert.Equal(Enumerable.Range(101, 40), Dancers.Skip(1).OrderBy(Function(D) D))
        Assert.NotEqual(Enumerable.Range(101, 40), Dancers.Skip(1))
    End Sub

    ''' <summary>What KeysHook answers (True: the key is kept from the focused control) to each key message.</summary>
    Private Shared Function Typed(Rotation As frmRotation, ParamArray KeyList() As Keys) As Boolean()
        Dim Hook As IMessageFilter = Rotation.KeysHook
        Return KeyList.Select(Function(K) Hook.PreFilterMessage(Message.Create(IntPtr.Zero, &H100, New IntPtr(CInt(K)), IntPtr.Zero))).ToArray()
    End Function

    ''' <summary>
    ''' The key messages the program's message loop hands KeysHook when a scanner types
    ''' "/Z1A2" and Enter (with Shift before each capital), then the same without the slash.
    ''' </summary>
    <Fact>
    Public Sub ScanTypedAsKeysIsKeptOnlyAfterTheSlashZPrefix()
        Dim SavedOn As Boolean = ScannerOnFlag
        Dim SavedTerminator As Integer = ScannerTerminatorInd
        Dim Rotation As New frmRotation
        Try
            ScannerOnFlag = True
            ScannerTerminatorInd = 2
            Dim Buffer = Function() CType(GetType(frmRotation).GetField("ScannerBuffer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Rotation), String())
            Dim LastFilled = Function() CInt(GetType(frmRotation).GetField("ScannerBufferLastFilled", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Rotation))

            ' Every key of a scan but Shift is kept from the focused control.
            Assert.Equal({True, False, True, True, False, True, True, True}, Typed(Rotation, Keys.OemQuestion, Keys.ShiftKey, Keys.Z, Keys.D1, Keys.ShiftKey, Keys.A, Keys.D2, Keys.Enter))
            Assert.Equal(1, LastFilled())
            Assert.Equal("Z1A2", Buffer()(1))
            ' Without the prefix the keys are the user's typing: they pass and nothing is stored.
            Assert.All(Typed(Rotation, Keys.Z, Keys.D1, Keys.D2, Keys.Enter), Sub(Cancelled) Assert.False(Cancelled))
            Assert.Equal({True, False, False, False}, Typed(Rotation, Keys.OemQuestion, Keys.D3, Keys.D4, Keys.Enter))
            Assert.Equal(1, LastFilled())
        Finally
            ScannerOnFlag = SavedOn
            ScannerTerminatorInd = SavedTerminator
            Rotation.Dispose()
            Rotation.KeysHook.Dispose()
        End Try
    End Sub
End Class
