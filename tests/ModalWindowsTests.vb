Imports System.Windows.Forms

''' <summary>
''' Windows opened from the rotation window: the rotation window as frmMain opens it,
''' under the window manager of the README's start, and the windows it
''' opens (tip display, scanner debugger, label window), each closed through its own path.
''' </summary>
<Collection("Program")>
Public Class ModalWindowsTests
    ''' <summary>
    ''' Set in the constructor and used in every SQL query below, so the counts read only this
    ''' test's rotation and its tip records.
    ''' </summary>
    Private ReadOnly RotationId As Integer
    ''' <summary>
    ''' "W" plus six hex digits of a new GUID; xUnit builds a new instance for each test, so each
    ''' test's rotation gets its own name.
    ''' </summary>
    Private ReadOnly Tag As String = "W" & Guid.NewGuid.ToString("N").Substring(0, 6)
    Private ReadOnly LogBefore As String
    ''' <summary>The message boxes a job raised that no step answered.</summary>
    Private Shared ReadOnly Boxes As New List(Of String)

    ''' <summary>
    ''' Boxes is Shared, so it is cleared for each test; otherwise boxes recorded by an earlier test
    ''' would reach this test's assertions.
    ''' </summary>
    Public Sub New(Fixture As ProgramFixture)
        RotationTests.BlankImageLists()
        LogBefore = ProgramFixture.ErrorLog()
        Boxes.Clear()
        ' All ready, the first eight dancing star tip A.
        RotationId = TipDisplayTests.NewRotation(Tag, 0, 8)
    End Sub

    ''' <summary>A step of a job: once Ready holds, Act runs (and may open a window that a later step answers).</summary>
    Private Structure JobStep
        ''' <summary>
        ''' Called on the timer tick, and only once the visible windows have stayed the same, so it
        ''' can assume a settled screen.
        ''' </summary>
        Dim Ready As Func(Of Boolean)
        Dim Act As Action
    End Structure

    ''' <summary>
    ''' Bracketed because Step is a Visual Basic keyword; this only packs the pair into a JobStep.
    ''' </summary>
    Private Shared Function [Step](Ready As Func(Of Boolean), Act As Action) As JobStep
        Return New JobStep With {.Ready = Ready, .Act = Act}
    End Function

    ''' <summary>
    ''' Runs Job (which returns once its window has closed) under the README's window manager and
    ''' takes Steps in turn while it runs, each once its Ready holds; the last step closes the
    ''' window. A box the steps leave up is recorded in Boxes and closed. Steps not
    ''' reached within a minute fail the test, and the job's windows are then disposed so Job
    ''' returns. Holding the Dialogs lock keeps the fixture's watcher off the boxes.
    ''' </summary>
    Private Shared Sub Run(Job As Action, ParamArray Steps() As JobStep)
        ' Started before any window opens and killed in the Finally block, so each Run has its own
        ' window manager for its whole length.
        Dim Wm As Process = Process.Start(New ProcessStartInfo("matchbox-window-manager", "-use_titlebar no") With {.UseShellExecute = False})
        ' Done is the index of the next step and also the count of steps taken; Seen counts, for
        ' each modal form, the ticks it has been seen visible.
        Dim Done As Integer = 0, Until As Date = Now.AddSeconds(60), Seen As New Dictionary(Of Form, Integer)
        ' Windows is the last visible-title list; Still is the number of ticks in a row it has
        ' stayed the same.
        Dim Windows As String = "", Still As Integer = 0
        ' BeginInvoke needs a window handle, so CreateControl gives this bare control one before
        ' the timer posts through it.
        Dim Poster As New Control
        Poster.CreateControl()
        ' At 50 ms a tick, Still reaching 10 means about half a second without change, and Seen
        ' reaching 30 means about a second and a half.
        Dim Tick As New Timer With {.Interval = 50}
        AddHandler Tick.Tick,
            Sub()
                ' A step waits until the windows have stayed the same for half a second.
                Dim Visible As String = String.Join(",", Application.OpenForms.Cast(Of Form).Where(Function(F) F.Visible).Select(Function(F) F.Text))
                ' Any change in the visible titles, such as a window opening or being renamed,
                ' puts the count back to 0.
                Still = If(Visible = Windows, Still + 1, 0)
                Windows = Visible
                ' Ready is evaluated only after the first two tests pass, so a step's condition
                ' never runs while windows are still changing.
                If Done < Steps.Length AndAlso Still >= 10 AndAlso Steps(Done).Ready() Then
                    ' Done goes up before Act is posted, so the next tick cannot take the same
                    ' step again while its Act is still queued.
                    Done += 1
                    ' Posted, so a window the step opens doesn't hold up this timer.
                    Poster.BeginInvoke(Steps(Done - 1).Act)
                ElseIf Now > Until Then
                    ' On timeout the timer stops and every form but frmMain is disposed, which
                    ' ends the modal loops so Job can return; Done is then short and the assertion
                    ' after cleanup fails.
                    Tick.Stop()
                    For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) Not TypeOf X Is frmMain).ToList()
                        F.Dispose()
                    Next
                Else
                    ' Reached only when no step is ready and time remains; the rotation and
                    ' dancer-table windows are left alone because the steps themselves drive and
                    ' close them.
                    For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Visible AndAlso X.Modal AndAlso Not TypeOf X Is frmRotation AndAlso Not TypeOf X Is frmDancerTable).ToList()
                        Seen(F) = If(Seen.ContainsKey(F), Seen(F), 0) + 1
                        ' A box gets about a second and a half before it is treated as unanswered,
                        ' so a step that is about to answer it still has time.
                        If Seen(F) < 30 Then Continue For
                        ' The title is recorded before the box is closed, so a test can later
                        ' assert on what came up, as the star-tip test does with "Generate Next
                        ' Tip".
                        Boxes.Add(F.Text)
                        F.Close()
                    Next
                End If
            End Sub
        Try
            ' The pointer is moved off the windows, where another test's click may have left it.
            Process.Start("xdotool", "mousemove 1279 1023").WaitForExit(3000)
            Threading.Thread.Sleep(500)
            ' Job runs on the UI thread and opens the rotation window modally; its modal loop
            ' keeps pumping messages, so the timer ticks and the posted Acts run while Job has not
            ' yet returned.
            SyncLock ProgramFixture.Dialogs
                Tick.Start()
                Job()
            End SyncLock
        Finally
            ' The timer is disposed before Poster, so no further tick can post to a disposed
            ' control; the window manager is given up to three seconds to exit.
            Tick.Dispose()
            Poster.Dispose()
            Wm.Kill()
            Wm.WaitForExit(3000)
        End Try
        ' Checked only after cleanup, so a timed-out run still kills the window manager before the
        ' test fails.
        Assert.Equal(Steps.Length, Done)
    End Sub

    ''' <summary>The rotation window opened as frmMain opens it, once it has loaded the rotation.</summary>
    Private Shared Sub InRotationWindow(ParamArray Steps() As JobStep)
        ' The job returns only after the rotation window has closed, which is why every test's
        ' last step closes it.
        Run(Sub() ProgramFixture.MainWindow().OpenRotationWindow(), Steps)
    End Sub

    ''' <summary>
    ''' Gives the last visible form of type T in OpenForms, or Nothing when none is up.
    ''' </summary>
    Private Shared Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(F) F.Visible)
    End Function

    Private Shared Function Box(Title As String) As frmMyMsgBox2
        Return Application.OpenForms.OfType(Of frmMyMsgBox2).LastOrDefault(Function(F) F.Visible AndAlso F.Text = Title)
    End Function

    ''' <summary>
    ''' Takes the first frmRotation whether or not it is visible; callers such as RotationLoaded
    ''' check visibility themselves.
    ''' </summary>
    Private Shared Function Rotation() As frmRotation
        Return Application.OpenForms.OfType(Of frmRotation).FirstOrDefault()
    End Function

    ''' <summary>No message box is up.</summary>
    Private Shared Function NoBox() As Boolean
        ' Both box types are checked, so a step waiting on this never acts while a button box or a
        ' message box is still up.
        Return Shown(Of frmMyMsgBox2)() Is Nothing AndAlso Shown(Of frmButtonBox)() Is Nothing
    End Function

    Private Shared Function RotationLoaded() As Boolean
        ' The enabled status-bar timer is taken as the sign that the rotation has finished
        ' loading; with no tip display or box up, the rotation window is idle.
        Return Rotation() IsNot Nothing AndAlso Rotation().Visible AndAlso Rotation().TimerStatusBar.Enabled AndAlso Shown(Of frmTipDisplay)() Is Nothing AndAlso NoBox()
    End Function

    Private Shared Function DisplayLoaded() As Boolean
        Return TipDisplayLoadedFlag AndAlso Shown(Of frmTipDisplay)() IsNot Nothing AndAlso NoBox()
    End Function

    Private Function NumTipsInDatabase() As Integer
        ' The tip count comes straight from the table, so the tests can compare it with the
        ' in-memory count.
        Return CInt(DatabaseTests.SqlValue("SELECT NumTips FROM RotationTable WHERE RotationId = " & RotationId))
    End Function

    <Fact>
    Public Sub UndoInTheTipDisplayRemovesTheTip()
        InRotationWindow([Step](AddressOf RotationLoaded, Sub() Rotation().mnuTipGenerate.PerformClick()),
                         [Step](AddressOf DisplayLoaded, Sub() Shown(Of frmTipDisplay)().mnuUndoLastTip.PerformClick()),
                         [Step](Function() Box("Confirm Undo Tip") IsNot Nothing, Sub() Box("Confirm Undo Tip").cmdButton1.PerformClick()),
                         [Step](AddressOf RotationLoaded, Sub() Rotation().Close()))
        ' The in-memory count, the rotation row and the name-tip records must all be back to zero
        ' after the undo.
        Assert.Equal(0, NumberOfTips)
        Assert.Equal(0, NumTipsInDatabase())
        Assert.Equal("0", DatabaseTests.SqlValue("SELECT COUNT(*) FROM NameTipRecTable WHERE RotationId = " & RotationId))
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub NextTipOpenFromTheTipDisplayShowsTheOpenTipWindow()
        Dim Title As String = Nothing
        InRotationWindow([Step](AddressOf RotationLoaded, Sub() Rotation().mnuTipGenerate.PerformClick()),
                         [Step](AddressOf DisplayLoaded, Sub() Shown(Of frmTipDisplay)().mnuNextTipOpen.PerformClick()),
                         [Step](Function() Shown(Of frmTextList)() IsNot Nothing, Sub() Shown(Of frmTextList)().cmdOK.PerformClick()),
                         [Step](Function() Shown(Of frmTipOpen)() IsNot Nothing, Sub()
                                                                                   ' The title is read before Close is clicked, while
                                                                                   ' the window is still up.
                                                                                   Title = Shown(Of frmTipOpen)().TitleStr
                                                                                   Shown(Of frmTipOpen)().cmdClose.PerformClick()
                                                                               End Sub),
                         [Step](AddressOf RotationLoaded, Sub() Rotation().Close()))
        Assert.Equal("Open Tip", Title)
        ' Opening the tip window from the display must also have closed the tip display.
        Assert.False(TipDisplayLoadedFlag)
    End Sub

    <Fact>
    Public Sub StarTipSitoutsAreReadyAgainOnceItsDisplayCloses()
        Dim Statuses As New List(Of Integer)
        InRotationWindow([Step](AddressOf RotationLoaded, Sub() Rotation().mnuGenerateStarTipA.PerformClick()),
                         [Step](Function() Shown(Of frmButtonBox)() IsNot Nothing, Sub() Shown(Of frmButtonBox)().Controls.OfType(Of Button).First(Function(B) B.Text.StartsWith("Generate")).PerformClick()),
                         [Step](AddressOf DisplayLoaded, Sub() Shown(Of frmTipDisplay)().mnuClose.PerformClick()),
                         [Step](AddressOf RotationLoaded, Sub()
                                                              ' DancerInfoRec is read from index 1, so Skip(1)
                                                              ' drops the unused first element; the statuses are
                                                              ' taken after the star tip's display has closed and
                                                              ' before the next tip is generated.
                                                              Statuses.AddRange(DancerInfoRec.Skip(1).Take(NumberOfDancers).Select(Function(D) D.Status))
                                                              Rotation().mnuTipGenerate.PerformClick()
                                                          End Sub),
                         [Step](AddressOf DisplayLoaded, Sub() Shown(Of frmTipDisplay)().mnuClose.PerformClick()),
                         [Step](AddressOf RotationLoaded, Sub() Rotation().Close()))
        ' All sixteen dancers, including the eight who sat out the star tip, must be ready again.
        Assert.Equal(Enumerable.Repeat(STATUS_READY, 16), Statuses)
        Assert.DoesNotContain(Boxes, Function(B) B.StartsWith("Generate Next Tip"))
        ' One star tip plus one ordinary tip.
        Assert.Equal(2, NumTipsInDatabase())
    End Sub

    <Fact>
    Public Sub TipsMadeInTheDisplayAreCountedAndTheNextOneGeneratedIsShown()
        Dim NumTips As Integer, TipShown As String = Nothing
        InRotationWindow([Step](AddressOf RotationLoaded, Sub() Rotation().mnuTipGenerate.PerformClick()),
                         [Step](AddressOf DisplayLoaded, Sub() Shown(Of frmTipDisplay)().mnuGenerateNextTip.PerformClick()),
                         [Step](Function() NumberOfTips = 2 AndAlso NoBox(), Sub() Shown(Of frmTipDisplay)().mnuClose.PerformClick()),
                         [Step](AddressOf RotationLoaded, Sub()
                                                              ' Read after the display has closed: the tip made
                                                              ' inside the display must already be counted in the
                                                              ' rotation record.
                                                              NumTips = Rotation().CurRotationRec.NumTips
                                                              Rotation().mnuTipGenerate.PerformClick()
                                                          End Sub),
                         [Step](AddressOf DisplayLoaded, Sub()
                                                             ' Trimmed because the label's text may carry spaces
                                                             ' around it.
                                                             TipShown = Shown(Of frmTipDisplay)().lblTipNumber.Text.Trim()
                                                             Shown(Of frmTipDisplay)().mnuClose.PerformClick()
                                                         End Sub),
                         [Step](AddressOf RotationLoaded, Sub() Rotation().Close()))
        Assert.Equal(2, NumTips)
        ' Two tips already exist, so the next one generated is shown as tip 3.
        Assert.Equal("Tip 3", TipShown)
        Assert.Equal(3, NumTipsInDatabase())
    End Sub

    ''' <summary>A notice from a window shown as a dialog is modal and stays until it is closed.</summary>
    <Fact>
    Public Sub ANoticeFromTheRotationWindowStaysUntilItIsClosed()
        ' Only a modal notice counts, so a modeless notice does not satisfy the step.
        Dim Notice As Func(Of frmNotification) = Function() Application.OpenForms.OfType(Of frmNotification).LastOrDefault(Function(F) F.Visible AndAlso F.Modal)
        Dim Closed As frmNotification = Nothing
        InRotationWindow([Step](AddressOf RotationLoaded, Sub() Rotation().mnuToolsSetAllCoupleNamesToTheirDefault.PerformClick()),
                         [Step](Function() Box("Confirm Default Couple Names") IsNot Nothing, Sub() Box("Confirm Default Couple Names").cmdButton1.PerformClick()),
                         [Step](Function() Notice() IsNot Nothing, Sub()
                                                                      Closed = Notice()
                                                                      Closed.Close()
                                                                  End Sub),
                         [Step](AddressOf RotationLoaded, Sub() Rotation().Close()))
        ' Closed holds the notice itself, so it can still be checked after Shown would no longer
        ' find it.
        Assert.False(Closed.Visible)
        Assert.Equal(LogBefore, ProgramFixture.ErrorLog())
    End Sub

    <Fact>
    Public Sub ScannerDebuggerOffClosesItAndOnAgainShowsOne()
        ' Both start at -1, so a step that was never reached cannot pass the assertions by chance.
        Dim Left As Integer = -1, Debuggers As Integer = -1
        InRotationWindow([Step](AddressOf RotationLoaded, Sub() Rotation().mnuScannerDebuggerOn.PerformClick()),
                         [Step](Function() Shown(Of frmScannerDebug)() IsNot Nothing, Sub() Rotation().Activate()),
                         [Step](Function() Form.ActiveForm Is Rotation(), Sub() Rotation().mnuScannerDebuggerOff.PerformClick()),
                         [Step](Function() True, Sub()
                                                     ' Counts debugger forms whether visible or not, so a
                                                     ' hidden one left behind still counts.
                                                     Left = Application.OpenForms.OfType(Of frmScannerDebug).Count
                                                     Rotation().mnuScannerDebuggerOn.PerformClick()
                                                 End Sub),
                         [Step](Function() Shown(Of frmScannerDebug)() IsNot Nothing, Sub()
                                                                                         Debuggers = Application.OpenForms.OfType(Of frmScannerDebug).Count
                                                                                         Rotation().Close()
                                                                                     End Sub))
        Assert.Equal(0, Left)
        Assert.Equal(1, Debuggers)
        ' Closing the rotation window must also take the debugger with it.
        Assert.Empty(Application.OpenForms.OfType(Of frmScannerDebug))
    End Sub
    <Fact>
    Public Sub LabelWindowPrintsAndClosesAfterItsPreview()
        Dim Label As frmBarcodeIndividual = Nothing, Previewed As String = Nothing
        InRotationWindow([Step](AddressOf RotationLoaded, Sub()
                                                              ' A dancer is selected in the grid before Print
                                                              ' Barcode is clicked, so there is a row to print a
                                                              ' label for.
                                                              XtraGridRout1X.XtraGridSelectByArrayUniqueId(Rotation().GridControl1, {0, DancerInfoRec(1).DancerId}, 1, 1, -1)
                                                              Rotation().mnuToolsPrintBarcode.PerformClick()
                                                          End Sub),
                         [Step](Function() Shown(Of frmBarcodeIndividual)() IsNot Nothing, Sub()
                                                                                              Label = Shown(Of frmBarcodeIndividual)()
                                                                                              ' Under Mono the window manager gives the auto-sized window a pixel more
                                                                                              ' than it asks for, and it asks again without end, starving the timers.
                                                                                              Label.AutoSize = False
                                                                                              Label.cmdPrint.PerformClick()
                                                                                          End Sub),
                         [Step](Function()
                                    ' The printer is asked for once, where none was chosen before.
                                    If Shown(Of frmCollectionSelectItem)() IsNot Nothing Then Shown(Of frmCollectionSelectItem)().cmdOK.PerformClick()
                                    ' This condition also acts: each time it is evaluated it
                                    ' answers the printer picker if one is up, then waits for the
                                    ' preview.
                                    Return Shown(Of CoolPrintPreviewDialog)() IsNot Nothing
                                End Function, Sub()
                                                                                                ' The preview's title is kept so it can be compared
                                                                                                ' with the label window's title.
                                                                                                Previewed = Shown(Of CoolPrintPreviewDialog)().Text
                                                                                                Shown(Of CoolPrintPreviewDialog)().Close()
                                                                                            End Sub),
                         [Step](Function() Shown(Of CoolPrintPreviewDialog)() Is Nothing, Sub() Label.cmdClose.PerformClick()),
                         [Step](Function() Label.IsDisposed, Sub() Rotation().Close()))
        ' The preview must have carried the label window's own title.
        Assert.Equal(Label.Text, Previewed)
    End Sub
End Class
