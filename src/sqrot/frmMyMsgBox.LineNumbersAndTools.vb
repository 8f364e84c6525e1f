' Draws a column of line-number labels beside RichTextBox1, keeps it lined up with the visible
' text, and handles go-to-line, screenshot, Notepad and clipboard commands.
' InitializeControlArrays must run first, because it creates the label array that every other
' line-number routine indexes from 1 to MAX_N_LINE_NUMBER. InitializeLineNumbers sets the label
' widths, and UpdateLineNumberValues repositions and renumbers the labels on each vertical scroll.
' GoToIpFlag is shared state: MeGoToLine sets it while it moves the view, so intermediate redraws
' are skipped, then clears it and refreshes once.
Option Strict Off
Option Explicit On

Namespace sqrot
Partial Friend Class frmMyMsgBox
    Inherits System.Windows.Forms.Form


    Private Enum IM
        REFRESH
        SAVE_AS
        PRINT
        FONT
        EDIT_TEXT
        OPEN_WITH
        FIND
        FIND_PREVIOUS
        FIND_NEXT
        REPLACE
        PROPERTIES
        ZOOM_IN
        ZOOM_OUT
        ZOOM_100
        SCROLL_TOP
        SCROLL_BOTTOM
        LINE_NUMBER
        ''' <summary>
        ''' dimension comes after the last real member, so its value equals the count of members
        ''' before it, here 17.
        ''' </summary>
        dimension
    End Enum

    Private Enum LIL
        CFS
        EDIT
        YES
        NO
        CLOSE
        ABORT
        FIND
        FIND_PREVIOUS
        FIND_NEXT
        SAVE_AS
        PRINT
        PROPERTIES
        FONT
        EDIT_TEXT
        REFRESH
        REPLACE
        PAGE_SETUP
        SCROLL_TOP
        SCROLL_BOTTOM
        BUG
        COPY
        CUT
        PASTE
        DELETE
        UNDO
        REDO
        SELECT_ALL
        SELECT_NONE
        ZOOM_IN
        ZOOM_OUT
        ZOOM_100
        LINE_NUMBER
        [NEW]
        NOTEPAD
    End Enum


    Private Sub UpdateLineNumberValues()

        Try

            ' Returns while MeGoToLine is still moving the view; that method calls this routine
            ' itself once the move is finished.
            If GoToIpFlag Then Exit Sub

            If LineNumbersVisibleFlag Then
                ' The hidden label gets "A" plus the line count, one character more than the
                ' widest number. When its Width differs from LineWidth, the labels are resized and
                ' the form layout is redone.
                lblHiddenLineNumberWidth.Text = "A" & RichTextBox1.Lines.Length
                If lblHiddenLineNumberWidth.Width <> LineWidth Then
                    InitializeLineNumbers()
                    MeResize()
                End If
                Dim iTop As Integer = RtfGetTopLine(RichTextBox1)
                Dim iBottom As Integer = RtfGetBottomLine(RichTextBox1)
                ' Caps the range at the number of labels. For example, iTop 10, iBottom 300 and
                ' MAX 200 give iBottom 209.
                If (iBottom - iTop + 1) > MAX_N_LINE_NUMBER Then iBottom = iTop + MAX_N_LINE_NUMBER - 1
                Dim iOriginTop As Integer = RichTextBox1.Top + 2
                Dim iDisplacement As Integer = -iTop + 1
                Dim iTopTextbox As Integer = RichTextBox1.Top

                For i As Integer = iTop To iBottom
                    With lblLineNumber(i + iDisplacement)
                        .Top = iOriginTop + RichTextBox1.GetPositionFromCharIndex(RichTextBox1.GetFirstCharIndexFromLine(i)).Y
                        ' A partly scrolled-off top line has a negative Y, which puts its label
                        ' above the text box, so that label is hidden.
                        .Visible = (.Top >= iTopTextbox)
                        ' Line indexes are zero-based, and the displayed numbers are one-based.
                        .Text = (i + 1).ToString
                    End With
                Next
                ' Hides the labels past those used. With 30 visible lines, labels 31 to MAX are
                ' hidden.
                For i As Integer = iBottom - iTop + 2 To MAX_N_LINE_NUMBER
                    lblLineNumber(i).Visible = False
                Next
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub RichTextBox1_VScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.VScroll
        UpdateLineNumberValues()
    End Sub

    Private Sub InitializeLineNumbers()

        Try

            lblHiddenLineNumberWidth.Text = "A" & RichTextBox1.Lines.Length
            LineWidth = lblHiddenLineNumberWidth.Width
            For i As Integer = 1 To MAX_N_LINE_NUMBER
                With lblLineNumber(i)
                    .Left = 0
                    .Width = LineWidth
                    .Visible = False
                End With
            Next

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub InitializeControlArrays()

        Try

            Dim cCourierNew As New Drawing.Font("Courier New", 8, FontStyle.Regular)
            lblHiddenLineNumberWidth.Font = cCourierNew
            ' Layout is suspended while many controls are added, and resumed afterwards.
            Me.SuspendLayout()

            ' The upper bound MAX_N_LINE_NUMBER gives indexes 0 to MAX. Index 0 is never filled,
            ' and all loops start at 1.
            ReDim lblLineNumber(MAX_N_LINE_NUMBER)

            ' This starting size is temporary; InitializeLineNumbers later overwrites Width with
            ' LineWidth.
            Dim sizMainButtonLine As New Drawing.Size(63, 14)
            Dim pntMainButtonLine As New Drawing.Point(0, 0)

            For i As Integer = 1 To MAX_N_LINE_NUMBER
                lblLineNumber(i) = New System.Windows.Forms.Label
                With lblLineNumber(i)
                    .AutoSize = False
                    .TextAlign = Drawing.ContentAlignment.TopRight
                    .BackColor = Drawing.SystemColors.Control
                    .ForeColor = Drawing.SystemColors.ControlText
                    .Name = PREFIX_LBL_LINE_NUMBER & i
                    .Size = sizMainButtonLine
                    .Text = "lbl" & i
                    .Location = pntMainButtonLine
                    .Font = cCourierNew
                    .Visible = True
                End With
                Me.Controls.Add(lblLineNumber(i))
            Next

            ToolStripStatusLabel1.Font = cCourierNew
            lblNRow.Font = cCourierNew

            Me.ResumeLayout()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub


    Private Sub mnuGoToLine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGoToLine.Click
        MeGoToLine()
    End Sub

    Private Sub MeGoToLine()

        Try

            Dim iLine As Integer
            Dim iColumn As Integer

            With RichTextBox1
                ' GetLineFromCharIndex is zero-based, so adding 1 gives a one-based count that
                ' matches the input range asked for below.
                Dim iMaxLine As Integer = 1 + .GetLineFromCharIndex(.Text.Length)
                RtfGetRowAndColumn(RichTextBox1, iLine, iColumn)
                Dim bReturnValue As Boolean
                ' Pre-fills the prompt with the caret's current row and limits the input to 1
                ' through iMaxLine.
                AskInt32("Go To Line #", "Enter line #", iLine, bReturnValue, 1, iMaxLine, 70, Ask2IconIndex.LINE_NUMBER)
                If Not bReturnValue Then Exit Sub
                GoToIpFlag = True
                ' Subtracts 1 to turn the one-based input into the zero-based top line.
                RtfSetTopLine(RichTextBox1, iLine - 1)
                RtfMaximizeVisibleLines(RichTextBox1)
                GoToIpFlag = False
            End With

            UpdateLineNumberValues()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub mnuSaveScreenshot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveScreenshot.Click
        MeSaveScreenshot()
    End Sub
    Private Sub mnuPopupSaveScreenshot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupSaveScreenshot.Click
        MeSaveScreenshot()
    End Sub

    Private Sub MeSaveScreenshot()

        Try

            ' The default file name is the form caption with illegal characters removed, plus
            ' ".png", in OutputFolder.
            Dim sScreenshotPathname As String = FolderAndFilename(OutputFolder, RemoveIllegalFilenameCharacters(Me.Text) & ".png")
            Dim bOutputPathnameChosen As Boolean

            GetOutputPathnameForImage(sScreenshotPathname, bOutputPathnameChosen, 0)
            ' Exits if no output path was chosen.
            If Not bOutputPathnameChosen Then Exit Sub
            Dim bOverwriteFlag As Boolean
            FormScreenshotSave(Me, sScreenshotPathname, bOverwriteFlag, 1)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub mnuOpenWithNotepad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenWithNotepad.Click
        MeOpenWithNotepad()
    End Sub
    Private Sub mnuPopupOpenWithNotepad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupOpenWithNotepad.Click
        MeOpenWithNotepad()
    End Sub
    Private Sub MeOpenWithNotepad()

        Try

            Dim sTexto As String = RtfTextWithCrlfFix(RichTextBox1)
            OpenWithNotepad(sTexto)
            ' Close raises the closing events at once, so the flag must be set before calling it
            ' to have any effect.
            SkipCloseConfirmationFlag = True
            Me.Close()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub cmdNewDance_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNewDance.Click
        ' Answers the dialog with the NEW_DANCE response.
        SelectButton(MyMsgboxResponseEnum.NEW_DANCE)
    End Sub

    ''' <summary>
    ''' Copies only the selected text, with the same CRLF handling used for the Notepad export.
    ''' </summary>
    Private Sub MeSaveToClipboard()
        ClipboardTextSet(RtfSelectedTextWithCrlfFix(RichTextBox1), 0)
    End Sub
End Class
End Namespace
