Imports System.Windows.Forms

''' <summary>
''' The barcode scanner in the rotation window: scans typed into the window as the keys
''' Mono hands the program's message filters, a function code, an unknown Global ID, the Last Scan
''' window, and Scanner > Reset (with the debugger on). Each test makes a rotation of four dancers
''' and opens the window as frmMain does (DynamicRotationId).
''' </summary>
<Collection("Program")>
Public Class ScannerTests
    Private ReadOnly LogBefore As String
    Private ReadOnly Ids(4) As Integer

    Public Sub New(Fixture As ProgramFixture)
        LogBefore = ProgramFixture.ErrorLog()
        Dim Err As Boolean
        Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, "RotationTable", Err, 0)
        Rs.AddNew()
        RsUpdate_Text(Rs, "Description", "Scanner night")
        For Each F In {"TipOffset", "NumDancers", "NumTips", "SaveDancerId", "WebRotationId"}
            RsUpdate_Int32(Rs, F, If(F.EndsWith("Id"), -1, 0))
        Next
        RsUpdate_Int32(Rs, "SquareN", 1)
        RsUpdate_Text(Rs, "WebPassword", "")
        Dim RotationId As Integer = RsGet_Int32OrNegOne(Rs, "RotationId")
        Rs.Update()
        RecordsetClose(Rs)
        For I = 1 To 4
            Rs = RecordsetOpenTable(RotationDatabase, "DancerTable", Err, 0)
            Rs.AddNew()
            RsUpdate_Text(Rs, "FirstName", "Scan" & I)
            RsUpdate_Text(Rs, "LastName", "Dancer")
            Ids(I) = RsGet_Int32OrNegOne(Rs, "DancerId")
            Rs.Update()
            Rs = RecordsetOpenTable(RotationDatabase, "RotDancerTable", Err, 0)
            Rs.AddNew()
            RsUpdate_Int32(Rs, "RotationId", RotationId)
            RsUpdate_Int32(Rs, "DancerId", Ids(I))
            RsUpdate_Int32(Rs, "Status", STATUS_READY)
            RsUpdate_Int32(Rs, "PartnerDancerId", -1)
            RsUpdate_Text(Rs, "SingleName", "Scan" & I & " Dancer")
            RsUpdate_Int32(Rs, "Role", If(I Mod 2 = 1, ROLE_BOY, ROLE_GIRL))
            Rs.Update()
            RecordsetClose(Rs)
        Next
        RegistryWriteInt32("DynamicRotationId", RotationId)
    End Sub

    Private Shared Function StatusOf(DancerId As Integer) As Integer
        Return SqrotDatabaseX.DancerGetStatus(RegistryReadInt32("DynamicRotationId", -1), DancerId)
    End Function

    ''' <summary>
    ''' Types Text ("^" is Ctrl+J, vbCr is Enter) as Mono hands an X keyboard's keys to the message
    ''' filters: WM_KEYDOWN then WM_KEYUP, the Windows key code in wParam, the X key code in lParam,
    ''' Shift around a capital, Control around the J.
    ''' </summary>
    Private Shared Sub Typed(F As frmRotation, Text As String)
        Dim Hook As IMessageFilter = F.KeysHook
        Dim XCodes As New Dictionary(Of Char, Integer) From {{"/"c, 61}, {"Z"c, 52}, {"A"c, 38}, {"B"c, 56}, {"C"c, 54}, {"D"c, 40}, {"E"c, 26}, {"F"c, 41}, {"0"c, 19}, {vbCr(0), 36}}
        Dim Press = Sub(Key As Keys, XCode As Integer, Inner As Action)
                        Hook.PreFilterMessage(Message.Create(F.Handle, &H100, New IntPtr(CInt(Key)), New IntPtr(&H40000001 Or (XCode << 16))))
                        If Inner IsNot Nothing Then Inner()
                        Hook.PreFilterMessage(Message.Create(F.Handle, &H101, New IntPtr(CInt(Key)), New IntPtr(&HC0000001 Or (XCode << 16))))
                    End Sub
        For Each C As Char In Text
            If C = "^"c Then
                Press(Keys.ControlKey, 37, Sub() Press(Keys.J, 44, Nothing))
            ElseIf Char.IsUpper(C) Then
                Press(Keys.ShiftKey, 50, Sub() Press(CType(AscW(C), Keys), XCodes(C), Nothing))
            Else
                Press(If(C = "/"c, Keys.OemQuestion, If(C = vbCr(0), Keys.Enter, CType(AscW(C), Keys))), If(XCodes.ContainsKey(C), XCodes(C), 9 + AscW(C) - AscW("0"c)), Nothing)
            End If
        Next
    End Sub

    ''' <summary>The rotation window shown and loaded, with the Last Scan window SqrotInit shows, scanner on.</summary>
    Private Function Opened(Terminator As Integer) As frmRotation
        FormScannerPopup = New frmScannerPopup
        FormScannerPopup.Show()
        Dim F As New frmRotation
        F.Show()
        Assert.True(RotationToolsTests.WaitFor(Function() NumberOfDancers = 4 AndAlso DancerInfoRec(1).DancerId = Ids(1)), "the rotation did not load")
        CType(If(Terminator = 1, F.mnuScanCodeCtrlJ, F.mnuScanCodeCR), ToolStripMenuItem).PerformClick()
        F.mnuScannerReadyAbsent.PerformClick()
        F.mnuScannerOn.PerformClick()
        Return F
    End Function

    Private Sub Close(F As frmRotation)
        F.mnuScannerOff.PerformClick()
        F.Close()
        RotationToolsTests.WaitFor(Function() F.IsDisposed, 5)
        FormScannerPopup.Dispose()
        FormScannerPopup = Nothing
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    Private Shared Function Buttons(C As Control) As IEnumerable(Of Button)
        Return C.Controls.OfType(Of Button).Concat(C.Controls.Cast(Of Control).SelectMany(AddressOf Buttons))
    End Function

    Private Function Card(I As Integer) As String
        Return "/Z2" & Ids(I).ToString("00000000") & "^"
    End Function

    <Fact>
    Public Sub FunctionCodeThenADancerCardSetsThatDancerAndLastScanShowsEachScan()
        Dim F As frmRotation = Opened(1)
        Try
            Typed(F, Card(1))
            Assert.True(RotationToolsTests.WaitFor(Function() StatusOf(Ids(1)) = STATUS_ABSENT), "the card did not mark the dancer absent")
            Assert.True(RotationToolsTests.WaitFor(Function() FormScannerPopup.RichTextBox1.Text.Contains("Scan1 Dancer  -->  Absent")), FormScannerPopup.RichTextBox1.Text)
            ' "Sitout" (Z115), then the dancer it is for.
            Typed(F, "/Z115^")
            Typed(F, Card(3))
            Assert.True(RotationToolsTests.WaitFor(Function() StatusOf(Ids(3)) = STATUS_SITOUT_BY_REQUEST), "the function code did not set the next scanned dancer")
            Assert.True(RotationToolsTests.WaitFor(Function() FormScannerPopup.RichTextBox1.Text.Contains("Scan3 Dancer  -->  Sitout by Request")), FormScannerPopup.RichTextBox1.Text)
            Assert.Equal({STATUS_ABSENT, STATUS_READY, STATUS_SITOUT_BY_REQUEST, STATUS_READY}, Ids.Skip(1).Select(AddressOf StatusOf))
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub UnknownGlobalIdOffersToAddTheDancerByHand()
        Dim F As frmRotation = Opened(2)
        Dim Seen As New List(Of Form), Texts As New List(Of String)
        Try
            ' The first box is answered "Manually Add This Dancer"; the window that opens and the box
            ' shown again after it are closed.
            Using Tick As New Timer With {.Interval = 20}
                AddHandler Tick.Tick,
                    Sub()
                        For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso X.Visible AndAlso Not Seen.Contains(X)).ToList()
                            Seen.Add(Box)
                            Texts.Add(Box.Text)
                            Dim Add As Button = If(Seen.Count = 1, Buttons(Box).FirstOrDefault(Function(B) B.Text = "Manually Add This Dancer"), Nothing)
                            Box.BeginInvoke(New MethodInvoker(Sub() If Add IsNot Nothing Then Add.PerformClick() Else Box.Close()))
                        Next
                    End Sub
                SyncLock ProgramFixture.Dialogs
                    Tick.Start()
                    ' Global ID 255: GGGG 00FF and its check digits.
                    Typed(F, "/Z300FF00255" & vbCr)
                    Assert.True(RotationToolsTests.WaitFor(Function() Seen.Count >= 3 AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(X) X.Modal)), String.Join(" | ", Texts))
                End SyncLock
            End Using
            Assert.Equal({"Global dancer not found", "Global Database - Add Dancer - GID: 255", "Global dancer not found"}, Texts)
        Finally
            Close(F)
        End Try
    End Sub

    <Fact>
    Public Sub ResetDropsAHalfReadScan()
        Dim F As frmRotation = Opened(1)
        Try
            ' Enter does not end a scan under the Ctrl+J terminator, so this card stays half read.
            Typed(F, Card(2).TrimEnd("^"c) & vbCr)
            F.mnuScannerReset.PerformClick()
            Typed(F, Card(4))
            Assert.True(RotationToolsTests.WaitFor(Function() StatusOf(Ids(4)) = STATUS_ABSENT), "the card after the reset was not read")
            Assert.Equal(STATUS_READY, StatusOf(Ids(2)))
        Finally
            Close(F)
        End Try
    End Sub

    ''' <summary>
    ''' The window opened as the program opens it (frmMain.OpenRotationWindow), so the
    ''' reset's notice is modal too. Mono writes X11 errors to the console.
    ''' </summary>
    <Fact>
    Public Sub ResetWithTheDebuggerOnClosesItsNoticeOnce()
        Dim Out As TextWriter = Console.Out
        Dim Written As New StringWriter
        Dim DebugText As String = Nothing
        Dim NoticesBefore As List(Of frmNotification) = Application.OpenForms.OfType(Of frmNotification).ToList()
        Using Tick As New Timer With {.Interval = 50}
            AddHandler Tick.Tick,
                Sub()
                    Dim F As frmRotation = Application.OpenForms.OfType(Of frmRotation).FirstOrDefault()
                    If F Is Nothing OrElse Not F.Visible OrElse NumberOfDancers <> 4 Then Return
                    Tick.Stop()
                    Try
                        F.mnuScannerOn.PerformClick()
                        F.mnuScannerDebuggerOn.PerformClick()
                        RotationTests.Pump(1000)
                        Console.SetOut(Written)
                        F.mnuScannerReset.PerformClick()
                        RotationTests.Pump(1000)
                        DebugText = Application.OpenForms.OfType(Of frmScannerDebug).Single().RichTextBox1.Text
                    Finally
                        Console.SetOut(Out)
                        F.mnuScannerDebuggerOff.PerformClick()
                        F.mnuScannerOff.PerformClick()
                        F.Close()
                    End Try
                End Sub
            SyncLock ProgramFixture.Dialogs
                Tick.Start()
                ProgramFixture.MainWindow().OpenRotationWindow()
            End SyncLock
        End Using
        Assert.Contains("Scanner Reset", DebugText)
        Assert.DoesNotContain("BadWindow", Written.ToString())
        Assert.False(Application.OpenForms.OfType(Of frmNotification).Except(NoticesBefore).Any())
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub
End Class
