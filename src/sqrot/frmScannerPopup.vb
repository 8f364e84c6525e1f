' Shows the latest scan result, or master/slave debug text, in a semi-transparent popup that sizes
' and places itself from saved settings, stays up for a set time and then fades out and hides.
' OutputMessage and OutputDebug copy the text into SaveTraceRec, RefreshRtf rebuilds the rich text
' from that record, RefreshPosition places the window, and MeStartWaitTimer shows it at full
' opacity and starts TimerWait. TimerWait counts NSecLeft down and then hands over to
' TimerQuicklyFadeout, which lowers the opacity each tick until the form hides. Every entry point
' stops both timers first, so a new message restarts the whole cycle.
Namespace sqrot
Public Class frmScannerPopup

    ''' <summary>
    ''' Set when a message is put on screen and cleared when the fade finishes; RefreshUserInterface
    ''' restarts the display timer only while this is set and the form is visible.
    ''' </summary>
    Public GotDataFlag As Boolean = False

    Const TIME_FORMAT As String = "HH:mm:ss"
    Const FORM_CAPTION As String = "Scanner"

    Const FADE_OUT_NSEC As Integer = 1
    ''' <summary>
    ''' Each fade tick lowers opacity by SliceAmount, (0.8 - 0.2) / 10 = 0.06, so a fade from
    ''' MAX_OPACITY to MIN_OPACITY takes about ten 100 ms ticks, roughly one second.
    ''' </summary>
    Const FADE_OUT_INTERVAL_MSEC As Integer = 100

    ''' <summary>
    ''' Cleared by the first Activated event, which hides the form instead of showing it.
    ''' </summary>
    Private ThisFormFtt As Boolean = True ' logic used ONLY to hide form, when it first opens

    ''' <summary>
    ''' Decremented once per TimerWait tick; MeStartWaitTimer loads it and the fade starts when it
    ''' reaches zero.
    ''' </summary>
    Private NSecLeft As Integer = 0 ' wait this long even w/o alarm

    Const MIN_OPACITY As Single = 0.2
    Const MAX_OPACITY As Single = 0.8

    Private MeOpacity As Single = 0.0

    Private NSlice As Integer = 10
    Private SliceAmount As Single = (MAX_OPACITY - MIN_OPACITY) / NSlice

    ''' <summary>
    ''' Holds the last shown message, so a font or size change can redraw it through
    ''' RefreshUserInterface without the caller sending it again.
    ''' </summary>
    Private SaveTraceRec As TraceRecord

    ''' <summary>
    ''' Reapplies the saved position, size and font, stretches the text box over the whole client
    ''' area and redraws the saved message; if a message is on screen its display time starts again.
    ''' </summary>
    Public Sub RefreshUserInterface()

        Try

            RefreshPosition()

            With RichTextBox1
                .Font = FontRout.FontFromNameSizeBoldItalic(ScannerPopupFontName, ScannerPopupFontSize, ScannerPopupFontBoldFlag, ScannerPopupFontItalicFlag)
                .SetBounds(0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height)
            End With

            RefreshRtf()

            If GotDataFlag And Me.Visible Then
                MeStopTimers()
                MeStartWaitTimer()
            End If

        Catch ex As Exception

            ExceptionMessage(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' Location setting 0 keeps the current location and changes only the size; any other value
    ''' centres the popup horizontally on the screen area, e.g. X 0, width 1920 and popup width 400
    ''' give CoordX 760.
    ''' </summary>
    Private Sub RefreshPosition()

        Dim ScreenXSmall, ScreenYSmall, ScreenWidth, ScreenHeight As Integer
        Dim CoordX, CoordY As Integer

        Try

            If ScannerPopupLocationInd = 0 Then

                SetBounds(0, 0, ScannerPopupWidth, ScannerPopupHeight, BoundsSpecified.Size)

            Else

                SystemMetricsX.ScreenGetDimensions(ScreenXSmall, ScreenYSmall, ScreenWidth, ScreenHeight, 0)

                CoordX = ScreenXSmall + (ScreenWidth - ScannerPopupWidth) \ 2
                CoordY = 0

                ' Setting 1 centres it vertically and 2 puts it 24 pixels above the bottom of the
                ' screen area; any other non-zero value leaves CoordY at 0, the top.
                Select Case ScannerPopupLocationInd
                    Case 1 ' center
                        CoordY = ScreenYSmall + (ScreenHeight - ScannerPopupHeight) \ 2
                    Case 2 ' bottom
                        CoordY = ScreenYSmall + ScreenHeight - ScannerPopupHeight - 24
                End Select

                Me.SetBounds(CoordX, CoordY, ScannerPopupWidth, ScannerPopupHeight, BoundsSpecified.All)

            End If

        Catch ex As Exception

            ExceptionMessage(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' Only the four fields the display uses are copied into SaveTraceRec, and the popup is then
    ''' shown with a caption stamped with the current time.
    ''' </summary>
    Public Sub OutputMessage(ByRef PassedTraceRec As TraceRecord)

        Try

            MeStopTimers()

            SaveTraceRec.TextBef = PassedTraceRec.TextBef
            SaveTraceRec.ErrorFlag = PassedTraceRec.ErrorFlag
            SaveTraceRec.DancerStatus = PassedTraceRec.DancerStatus
            SaveTraceRec.TextExtra = PassedTraceRec.TextExtra

            RefreshRtf()

            Me.Text = "Last Scan  --  " & Format(Now, TIME_FORMAT) & "  --  Press ESC to Close"

            RefreshPosition()

            DoEventsIfNecessary()

            ' Set before the timer starts so a RefreshUserInterface during the display period
            ' restarts the timer rather than leaving it stopped.
            GotDataFlag = True

            MeStartWaitTimer()

        Catch ex As Exception

            MyMsgBox2NoReturn("Error " & Err.Number & " - " & Err.Description & vbCrLf & vbCrLf & _
                              "Routine = frmScannerPopup.OutputMessage", MsgBoxStyle.Exclamation, "Last Scan", _
                              MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the text box from SaveTraceRec: a first line holding TextBef, coloured by ErrorFlag
    ''' and DancerStatus, then TextExtra indented, with tagged segments highlighted in the status
    ''' colours and &lt;RV&gt;...&lt;/RV&gt; spans shaded light grey.
    ''' </summary>
    Private Sub RefreshRtf()

        Const RV_BEG As String = "<RV>"
        Const RV_END As String = "</RV>"

        Try

            With RichTextBox1

                .ReadOnly = True
                .Text = ""

                Dim SiStart As Integer = .TextLength

                ' The surrounding spaces give the coloured first line a margin and make sure the
                ' text never starts at index 0, which the <RV> search below depends on.
                .AppendText(" " & SaveTraceRec.TextBef & " ")

                .SelectionStart = SiStart
                ' Selection leaves out the trailing space: for TextBef "Ann" the text is " Ann ",
                ' length 5, so the selection covers the 4 characters " Ann".
                .SelectionLength = .TextLength - 1 - SiStart

                If SaveTraceRec.ErrorFlag Then
                    .SelectionColor = Color.Red
                Else
                    .SelectionColor = Color.Black
                End If

                ' set the selected text background color
                Select Case SaveTraceRec.DancerStatus  ' this is the magic
                    Case -2
                        .SelectionBackColor = SiColorAbsent
                    Case 0
                        .SelectionBackColor = SiColorReady
                    Case -4
                        .SelectionBackColor = SiColorMustDance
                    Case -5
                        .SelectionBackColor = SiColorSitout
                    Case Else
                        .SelectionBackColor = Color.White
                End Select

                If SaveTraceRec.TextExtra.Length > 0 Then

                    .AppendText(vbCrLf)

                    Dim StringToWorkWith As String = IndentText(SaveTraceRec.TextExtra, 5)

                    ' Without an #END# marker the extra text is appended as it is, with no segment
                    ' colouring.
                    If InStr(StringToWorkWith, "#END#") <= 0 Then

                        .AppendText(StringToWorkWith)

                    Else

                        Dim SiColorCode As Color = Color.White

                        ' Only the first tag kind found, checked in the order READY, OUT, MUST,
                        ' ABSENT, picks the colour, and every copy of that tag becomes #BEG#; if
                        ' none matches, highlighted segments get a white background.
                        If InStr(StringToWorkWith, "#READY#") > 0 Then
                            SiColorCode = SiColorReady
                            StringToWorkWith = StringToWorkWith.Replace("#READY#", "#BEG#")
                        ElseIf InStr(StringToWorkWith, "#OUT#") > 0 Then
                            SiColorCode = SiColorSitout
                            StringToWorkWith = StringToWorkWith.Replace("#OUT#", "#BEG#")
                        ElseIf InStr(StringToWorkWith, "#MUST#") > 0 Then
                            SiColorCode = SiColorMustDance
                            StringToWorkWith = StringToWorkWith.Replace("#MUST#", "#BEG#")
                        ElseIf InStr(StringToWorkWith, "#ABSENT#") > 0 Then
                            SiColorCode = SiColorAbsent
                            StringToWorkWith = StringToWorkWith.Replace("#ABSENT#", "#BEG#")
                        End If

                        ' Each piece after a #BEG# is split at #END#: the part before it is
                        ' appended in the chosen colour and the part after in plain white, e.g. "a
                        ' #READY#Bob#END# c" gives "a " plain, "Bob" in the ready colour and " c"
                        ' plain.
                        Dim SiTagsBefX() As String = Split(StringToWorkWith, "#BEG#")
                        Dim SiTagsX() As String

                        For SiX As Integer = 0 To SiTagsBefX.Length - 1
                            SiTagsX = Split(SiTagsBefX(SiX), "#END#")
                            If SiTagsX.Length = 1 Then
                                .AppendText(SiTagsX(0))
                            Else
                                ' Colours set while the caret sits at the end apply to the text
                                ' appended next, so they are set just before each AppendText.
                                .SelectionColor = Color.Black
                                .SelectionBackColor = SiColorCode
                                .AppendText(SiTagsX(0))
                                .SelectionColor = Color.Black
                                .SelectionBackColor = Color.White
                                .AppendText(SiTagsX(1))
                            End If
                        Next

                    End If

                    ' ---------------------------------------------
                    ' highlight stuff within <RV></RV>
                    ' ---------------------------------------------
                    Dim Looking As Boolean = True
                    ' Find returns -1 when nothing is found, and the test for > 0 is enough
                    ' because the text always starts with a space; each pass moves StartPos past
                    ' the last <RV> so the loop ends once no further pair is found.
                    Dim StartPos As Integer = 0
                    Do While Looking
                        Looking = False
                        Dim StartRvx As Integer = .Find(RV_BEG, StartPos, RichTextBoxFinds.None)
                        If StartRvx > 0 Then
                            StartRvx = StartRvx + RV_BEG.Length + 1
                            ' Example: <RV> at index 10 gives StartRvx 15; with </RV> at 20 the
                            ' selection starts at 14 and is 6 long, covering indexes 14 to 19, the
                            ' text between the tags.
                            Dim StartRvx2 As Integer = .Find(RV_END, StartRvx, RichTextBoxFinds.None)
                            If StartRvx2 > 0 Then
                                Looking = True
                                StartPos = StartRvx
                                If StartRvx < StartRvx2 Then
                                    .SelectionStart = StartRvx - 1
                                    .SelectionLength = StartRvx2 - StartRvx + 1
                                    .SelectionColor = Color.Black
                                    .SelectionBackColor = Color.LightGray
                                    .SelectionStart = 0
                                    .SelectionLength = 0
                                    .SelectionColor = Color.Black
                                    .SelectionBackColor = Color.White
                                End If
                            End If
                        End If
                    Loop

                    ' The markers are removed from the RTF markup only after the grey shading has
                    ' been applied by position, so the shading stays on the text that was between
                    ' them.
                    .Rtf = .Rtf.Replace(RV_BEG, "").Replace(RV_END, "")

                End If

                .SelectionStart = 0
                .SelectionLength = 0
                .ScrollToCaret()

            End With

            RtfScrollToTop(RichTextBox1)
            RtfScrollFarLeft(RichTextBox1)

        Catch ex As Exception

            ExceptionMessage(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' The first activation only hides the form; later ones move the view back to the top left of
    ''' the text.
    ''' </summary>
    Private Sub Me_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        If ThisFormFtt Then
            ThisFormFtt = False
            Me.Visible = False
        Else
            ' set cursor to beginning and scroll to top left of richtextbox
            RtfScrollToTop(RichTextBox1)
            RtfScrollFarLeft(RichTextBox1)
        End If
    End Sub
    ''' <summary>
    ''' While the main form is open, closing is cancelled and the form only hides, so the same
    ''' instance is reused for later scans; the loaded flag is cleared only on the real close.
    ''' </summary>
    Private Sub Me_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MeStopTimers()
        If Not FormMainIsClosedFlag Then
            e.Cancel = True
            Me.Hide()
        Else
            ScannerPopupLoadedFlag = False
        End If
    End Sub

    ''' <summary>
    ''' Sets up the form hidden; the placeholder record gives RefreshRtf a non-empty TextExtra to
    ''' call Length on, and the loaded flag is set last, so it stays unset if any step before it
    ''' throws.
    ''' </summary>
    Private Sub Me_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try

            SetPictureRout.FormSetIcon(Me, 108)

            ' for refresh
            SaveTraceRec = Nothing
            SaveTraceRec.TextBef = "bef"
            SaveTraceRec.ErrorFlag = True
            SaveTraceRec.DancerStatus = -2
            SaveTraceRec.TextExtra = "extra"

            ' The button is moved off screen so it can take the focus without being seen.
            CenterRout.ButtonMove(cmdHidden, -1000, -1000, -1)

            TimerQuicklyFadeout.Interval = FADE_OUT_INTERVAL_MSEC

            GotDataFlag = False

            Me.Visible = False

            RichTextBox1.Text = String.Empty

            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

            ' GotDataFlag is false here, so this call lays out the form without starting any
            ' timer.
            RefreshUserInterface()

            ScannerPopupLoadedFlag = True

        Catch ex As Exception

            ExceptionMessage(ex, "")

        End Try

    End Sub

    Private Sub TimerQuicklyFadeout_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerQuicklyFadeout.Tick
        Try

            MeOpacity -= SliceAmount

            ' When opacity falls to MIN_OPACITY the fade stops, the form hides and GotDataFlag is
            ' cleared, ending the display cycle.
            If MeOpacity <= MIN_OPACITY Then
                TimerQuicklyFadeout.Stop()
                Me.Visible = False
                GotDataFlag = False
            Else
                Opacity = MeOpacity
            End If

        Catch ex As Exception

            ExceptionMessage(ex, "")

        End Try

    End Sub

    Private Sub Me_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        MeResize()
    End Sub

    ''' <summary>
    ''' The new size is saved to the registry only while the form is visible, so resizes made while
    ''' it is hidden do not overwrite the stored size.
    ''' </summary>
    Private Sub MeResize()

        Try

            With RichTextBox1
                .SetBounds(0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height)
            End With

            If Me.Visible Then
                ScannerPopupWidth = Me.Width
                ScannerPopupHeight = Me.Height
                RegistryWriteInt32("ScannerPopupHeight", ScannerPopupHeight)
                RegistryWriteInt32("ScannerPopupWidth", ScannerPopupWidth)
            End If

            Misc.SetFocusTo(cmdHidden)

        Catch ex As Exception

            ExceptionMessage(ex, "")

        End Try

    End Sub

    Private Sub mnuPopupFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupFont.Click
        ScannerPopupFontChange()
    End Sub

    Private Sub RichTextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.GotFocus
        ' The box shows a caret while it has focus, so focus, keys, clicks and selection changes in
        ' it each hand the focus to the hidden button.
        Misc.SetFocusTo(cmdHidden)
    End Sub
    Private Sub RichTextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox1.KeyUp
        Misc.SetFocusTo(cmdHidden)
    End Sub
    Private Sub RichTextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseDown
        Misc.SetFocusTo(cmdHidden)
    End Sub
    Private Sub RichTextBox1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.SelectionChanged
        ' Only moves focus when the box is focused, because RefreshRtf changes the selection
        ' itself and would otherwise fire this while the box has no focus.
        If RichTextBox1.Focused Then Misc.SetFocusTo(cmdHidden)
    End Sub

    ''' <summary>
    ''' When the countdown reaches zero, waiting switches to fading.
    ''' </summary>
    Private Sub TimerWait_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerWait.Tick
        Try
            NSecLeft -= 1
            If NSecLeft <= 0 Then
                TimerWait.Stop()
                TimerQuicklyFadeout.Start()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeStopTimers()
        Try
            TimerWait.Stop()
            TimerQuicklyFadeout.Stop()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the form at MAX_OPACITY and starts the countdown from one less than the setting: with
    ''' 5 seconds NSecLeft starts at 4 and the fade begins on the fourth TimerWait tick.
    ''' </summary>
    Private Sub MeStartWaitTimer()

        Try

            MeOpacity = MAX_OPACITY
            Opacity = MeOpacity

            Me.Visible = True

            NSecLeft = ScannerPopupFadeOutNumberOfSeconds - 1

            mnuPopupFadeOutTime.Text = "Fade out time  --  " & ScannerPopupFadeOutNumberOfSeconds & " seconds"

            TimerWait.Start()  ' starts the clock and call the tick routine

            Me.BringToFront()

            Misc.SetFocusTo(cmdHidden)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' After the user confirms, the new time is saved, the running countdown is reloaded with the
    ''' full value and the menu caption is updated.
    ''' </summary>
    Private Sub mnuPopupFadeOutTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupFadeOutTime.Click
        Dim SiOkPressed As Boolean
        Try
            AskInt32("Preferences - Scanner Popup", _
                     "Fade out time, in seconds", _
                     ScannerPopupFadeOutNumberOfSeconds, _
                     SiOkPressed, 2, 1800, 70, AskIntNewX.Ask2IconIndex.NONE)
            If SiOkPressed Then
                RegistryWriteInt32("ScannerFadeOutNSecconds", ScannerPopupFadeOutNumberOfSeconds)
                NSecLeft = ScannerPopupFadeOutNumberOfSeconds
                mnuPopupFadeOutTime.Text = "Fade out time  --  " & ScannerPopupFadeOutNumberOfSeconds & " seconds"
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Status -100 falls through to a white background, and the empty TextExtra makes RefreshRtf
    ''' skip the extra section, so only the single debug line is shown.
    ''' </summary>
    Public Sub OutputDebug(ByVal TextToOutput As String)

        Try

            MeStopTimers()

            SaveTraceRec.TextBef = TextToOutput
            SaveTraceRec.ErrorFlag = False
            SaveTraceRec.DancerStatus = -100
            SaveTraceRec.TextExtra = ""

            RefreshRtf()

            Me.Text = "Master/Slave Debug  --  " & Format(Now, TIME_FORMAT) & "  --  Press ESC to Close"

            RefreshPosition()

            DoEventsIfNecessary()

            GotDataFlag = True

            MeStartWaitTimer()

        Catch ex As Exception

            MyMsgBox2NoReturn("Error " & Err.Number & " - " & Err.Description & vbCrLf & vbCrLf & _
                              "Routine = frmScannerPopup.OutputDebug", MsgBoxStyle.Exclamation, "Last Scan", _
                              MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Wraps the user32 HideCaret function; the private constructor keeps the class from being
    ''' instantiated.
    ''' </summary>
    Friend NotInheritable Class NativeMethods

        <System.Runtime.InteropServices.DllImport("user32", EntryPoint:="HideCaret")> _
        Friend Shared Function HideCaret(ByVal hWnd As IntPtr) As Integer
        End Function

        Private Sub New()
        End Sub

    End Class

End Class
End Namespace
