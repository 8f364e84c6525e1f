Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The rotation window: a rotation of 8 couples, 2 of the dancers absent, opened the
''' way frmMain opens it (DynamicRotationId), then the window's own tip jobs.
''' </summary>
<Collection("Program")>
Public Class RotationTests
    Private ReadOnly RotationId As Integer
    ''' <summary>
    ''' Filled from index 1 to 16, so element 0 stays 0. Odd indexes are boys, even ones girls, and
    ''' each odd index is partnered with the next even one.
    ''' </summary>
    Private ReadOnly DancerIds(16) As Integer

    ''' <summary>
    ''' Each test gets fresh rows: one rotation with zero counts, sixteen dancers, and their
    ''' rotation entries. The rotation id then goes under DynamicRotationId, which the frmRotation
    ''' made by a test reads.
    ''' </summary>
    Public Sub New(Fixture As ProgramFixture)
        ' The image lists are filled before any form in these tests is created.
        BlankImageLists()
        Dim Err As Boolean
        Dim Rs = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "RotationTable", Err, 0)
        Rs.AddNew()
        RsUpdate_Text(Rs, "Description", "Eight couples")
        For Each F In {"TipOffset", "NumDancers", "NumTips"}
            RsUpdate_Int32(Rs, F, 0)
        Next
        RsUpdate_Int32(Rs, "SquareN", 1)
        RsUpdate_Int32(Rs, "SaveDancerId", -1)
        RsUpdate_Int32(Rs, "WebRotationId", -1)
        RsUpdate_Text(Rs, "WebPassword", "")
        ' The AutoNumber id is read between AddNew and Update, while the new row is still the
        ' current record.
        RotationId = RsGet_Int32OrNegOne(Rs, "RotationId")
        Rs.Update()
        DatabaseRout2X.RecordsetClose(Rs)
        Rs = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "DancerTable", Err, 0)
        For I = 1 To 16
            Rs.AddNew()
            RsUpdate_Text(Rs, "FirstName", If(I Mod 2 = 1, "Boy", "Girl"))
            RsUpdate_Text(Rs, "LastName", "N" & I)
            DancerIds(I) = RsGet_Int32OrNegOne(Rs, "DancerId")
            Rs.Update()
        Next
        DatabaseRout2X.RecordsetClose(Rs)
        Rs = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "RotDancerTable", Err, 0)
        For I = 1 To 16
            Rs.AddNew()
            RsUpdate_Int32(Rs, "RotationId", RotationId)
            RsUpdate_Int32(Rs, "DancerId", DancerIds(I))
            RsUpdate_Int32(Rs, "Status", If(I > 14, STATUS_ABSENT, STATUS_READY))
            ' Pairs each dancer with the other one of its couple: I = 5 takes DancerIds(6), and I
            ' = 6 takes DancerIds(5).
            RsUpdate_Int32(Rs, "PartnerDancerId", DancerIds(If(I Mod 2 = 1, I + 1, I - 1)))
            ' Integer division gives both partners the same couple number: I = 5 and I = 6 both
            ' give (I + 1) \ 2 = 3, "Couple 3".
            RsUpdate_Text(Rs, "CoupleName", "Couple " & (I + 1) \ 2)
            RsUpdate_Text(Rs, "SingleName", If(I Mod 2 = 1, "Boy", "Girl") & " N" & I)
            RsUpdate_Int32(Rs, "Role", If(I Mod 2 = 1, ROLE_BOY, ROLE_GIRL))
            Rs.Update()
        Next
        DatabaseRout2X.RecordsetClose(Rs)
        RegistryWriteInt32("DynamicRotationId", RotationId)
    End Sub

    ''' <summary>The image lists frmMain hands over, if its loading has not set them (blank images).</summary>
    Friend Shared Sub BlankImageLists()
        ' Each loop runs from the list's current count, so images already there are kept. With an
        ' empty list, 0 To 200 adds 201 images and 0 To 40 adds 41. A list that is already long
        ' enough gains nothing.
        If MasterImageList Is Nothing Then MasterImageList = New ImageList
        If GifImageList Is Nothing Then GifImageList = New ImageList
        For I = MasterImageList.Images.Count To 200
            MasterImageList.Images.Add(New Drawing.Bitmap(16, 16))
        Next
        For I = GifImageList.Images.Count To 40
            GifImageList.Images.Add(New Drawing.Bitmap(16, 16))
        Next
    End Sub

    ''' <summary>
    ''' Keeps this thread's message loop running for the given time, so the form's loading and
    ''' posted work can run. A plain Sleep would block it.
    ''' </summary>
    Friend Shared Sub Pump(Milliseconds As Integer)
        Dim Until As Date = Date.Now.AddMilliseconds(Milliseconds)
        While Date.Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Private Shared Sub Run(F As frmRotation, Name As String, ParamArray Args() As Object)
        ' Reflection calls a non-public instance method by name with Args passed by position.
        ' GetMethod fails with an ambiguous match if the name is overloaded. Invoke wraps an
        ' exception from the method in TargetInvocationException.
        GetType(frmRotation).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Args)
        Pump(500)
    End Sub

    Private Function Count(Where As String) As Integer
        Dim Err As Boolean
        ' Where is the text after "SELECT * FROM", with @R replaced by this test's rotation id.
        ' For example, "TipDataTable WHERE RotationId = @R" with id 42 becomes "... RotationId =
        ' 42".
        Dim Rs = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, "SELECT * FROM " & Where.Replace("@R", CStr(RotationId)), Err, 0)
        Count = Rs.RecordCount
        DatabaseRout2X.RecordsetClose(Rs)
    End Function

    <Fact>
    Public Sub GridGenerateAndUndo()
        Dim F As New frmRotation
        F.Show()
        Pump(2000)
        Try
            ' The private GridDataTable field is read by reflection. It holds a row for each of
            ' the 16 dancers, the two absent ones included.
            Dim Grid As DataTable = GetType(frmRotation).GetField("GridDataTable", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)
            Assert.Equal(16, Grid.Rows.Count)

            ' With 14 ready dancers, tip 1 is expected to put 8 name records in a square (Square >
            ' 0) and write one TipDataTable row.
            Run(F, "MeGenerateNextTip", 0)
            Assert.Equal(1, NumberOfTips)
            Assert.Equal(8, Count("NameTipRecTable WHERE RotationId = @R AND TipNumber = 1 AND Square > 0"))
            Assert.Equal(1, Count("TipDataTable WHERE RotationId = @R"))

            ' Undoing tip 1 must delete its name records and leave the statuses as the constructor
            ' set them.
            Run(F, "TipUndoCurrent", 1)
            Assert.Equal(0, NumberOfTips)
            Assert.Equal(0, Count("NameTipRecTable WHERE RotationId = @R"))
            Assert.Equal(14, Count("RotDancerTable WHERE RotationId = @R AND Status = 0"))
            Assert.Equal(2, Count("RotDancerTable WHERE RotationId = @R AND Status = -2"))
        Finally
            ' Closing in Finally still closes the form when an assert fails. The pump lets the
            ' close finish before RotationLoadedFlag is checked.
            F.Close()
            Pump(300)
        End Try
        Assert.False(RotationLoadedFlag)
    End Sub

    <Fact>
    Public Sub EditingACoupleNameLeavesTheCouplesOtherRotationAlone()
        ' Couple 1 dances in a second rotation too, under another couple name.
        Dim Other As Integer = RotationId + 100000
        For I = 1 To 2
            SqlExecute(RotationDatabase, "INSERT INTO RotDancerTable (RotationId, DancerId, Status, PartnerDancerId, CoupleName, Role) VALUES (" & Other & ", " & DancerIds(I) & ", 0, " & DancerIds(3 - I) & ", 'Elsewhere', " & I & ")", 0)
        Next
        ' The edit form gets this rotation's record and dancer 1, of Couple 1.
        Dim F As New frmRotationItemEdit With {.PassedRotationRec = RotationRecRead(RotationId, 0), .DancerId = DancerIds(1)}
        Try
            F.Show()
            Pump(500)
            F.txtCoupleName.Text = "Renamed"
            F.cmdSave.PerformClick()
            Pump(300)
        Finally
            F.Dispose()
        End Try
        ' Both partners on this rotation take the new name, while the other rotation's two rows
        ' must keep "Elsewhere".
        Assert.Equal(2, Count("RotDancerTable WHERE RotationId = @R AND CoupleName = 'Renamed'"))
        Assert.Equal(2, Count("RotDancerTable WHERE RotationId = " & Other & " AND CoupleName = 'Elsewhere'"))
    End Sub

    <Fact>
    Public Sub RemovingADancerAddedAfterATipKeepsTheTipsDancers()
        Dim F As New frmRotation
        F.Show()
        Pump(2000)
        Try
            Run(F, "MeGenerateNextTip", 0)
            ' A dancer joins after tip 1 and is removed again.
            Dim Err As Boolean
            ' A new dancer row with only a last name; its AutoNumber id is read before Update.
            Dim Rs = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "DancerTable", Err, 0)
            Rs.AddNew()
            RsUpdate_Text(Rs, "LastName", "Late")
            Dim Late As Integer = RsGet_Int32OrNegOne(Rs, "DancerId")
            Rs.Update()
            DatabaseRout2X.RecordsetClose(Rs)
            ' The late dancer joins this rotation with status 0 and no partner (-1).
            SqlExecute(RotationDatabase, "INSERT INTO RotDancerTable (RotationId, DancerId, Status, PartnerDancerId, Role) VALUES (" & RotationId & ", " & Late & ", 0, -1, " & ROLE_BOY & ")", 0)
            ' MeAfterDancersAdded lets the open form take in the 17th dancer.
            Run(F, "MeAfterDancersAdded")
            Assert.Equal(17, NumberOfDancers)
            ' The id array starts at index 1 with a 0 in slot 0, the same layout as DancerIds.
            Run(F, "OperatorRemoveTwo", New Integer() {0, Late}, 1, False, True, False)
            Assert.Equal(16, NumberOfDancers)
            Assert.Equal(16, TipDataRec(1).NumDancersThisTip)
            ' Tip 1's record must still hold exactly the 16 setup dancers. Its DancerId array is
            ' read from index 1, and the first 16 are compared with DancerIds in sorted order.
            Assert.Equal(DancerIds.Skip(1).OrderBy(Function(I) I), TipDataRec(1).DancerId.Skip(1).Take(16).OrderBy(Function(I) I))
        Finally
            F.Close()
            Pump(300)
        End Try
    End Sub
End Class
