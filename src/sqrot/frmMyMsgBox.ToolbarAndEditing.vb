' Runs the toolbar, menus, editing commands, zoom, view toggles and close confirmation of a
' message window built around RichTextBox1. Toolbar buttons and menu items both go to shared Me*
' routines: ToolbarInitialize links each button to a TB entry, and Toolbar1_ItemClicked matches
' the clicked Tag back to that entry. RichTextBox1's TextChanged and SelectionChanged events call
' UpdateButtons, UpdateNRow and UpdateLineNumberValues, which keep menu states, the row counter,
' the status bar and the line numbers in step with the contents. Bits of OptionMaskOne and
' OptionMaskTwo decide how content loads, which registry keys are written and when closing asks
' for confirmation. RtfContentsStr is a one-shot buffer: MeRefresh fills it, and UpdateRtf2 loads
' it into the box and then empties it.
#Region "Imports"
Imports System.IO
Imports common5.mdlConstantsCommon5
Imports common5.RichTextEdit3
Imports common5.MyMsgBox2X
Imports MYMSGBOXX.mdlMyMsgBoxShared
Imports common5.mdlConstantsColor
#End Region 'Imports
Namespace sqrot
Partial Friend Class frmMyMsgBox
	Inherits System.Windows.Forms.Form
#Region "Main Menu"

    ''' <summary>
    ''' Reads the current font name and size and passes them to the font dialog. They are read back
    ''' after the call, so the dialog updates them in place and sets ChangeFlag. Only a confirmed
    ''' change is applied to the box and saved.
    ''' </summary>
    Private Sub MeFont()
        Try
            Dim FontName As String
            Dim FontSize As Single
            Dim SelectedFont As Font = RichTextBox1.Font
            FontName = SelectedFont.Name
            FontSize = SelectedFont.SizeInPoints
            SelectedFont = Nothing
            Dim ChangeFlag As Boolean 'returned from dialog
            FontDialogX.FontDialogBasic(FontName, FontSize, ChangeFlag, FontDialogX.FD.EVENS_ONLY)
            If ChangeFlag = True Then
                RtfRoutX.RtfSetFont(RichTextBox1, FontName, FontSize, False, False)
                ' An empty RegistryHeader means this window keeps no settings of its own, so
                ' nothing is saved.
                If RegistryHeader.Length > 0 Then
                    RegistryX.RegistryWriteString(RegistryHeader & REG_SUB_FONT_NAME, FontName)
                    RegistryX.RegistryWriteSingle(RegistryHeader & REG_SUB_FONT_SIZE, FontSize)
                End If
                UpdateButtons()
            End If
            ' Runs even when the dialog was cancelled.
            UpdateLineNumberValues()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuOpenWith_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenWith.Click
        MeOpenWith()
    End Sub

    ''' <summary>
    ''' MessageStr is taken as a file path here, as it is in MeRefresh.
    ''' </summary>
    Private Sub MeOpenWith()
        ShellRoutX.ShellOpenWith(MessageStr)
    End Sub

    Private Sub mnuRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRefresh.Click
        MeRefresh()
    End Sub

    ''' <summary>
    ''' Reads the file named by MessageStr into the buffer and reloads the box. If the read returns
    ''' Nothing or an empty string, UpdateRtf just clears the text.
    ''' </summary>
    Private Sub MeRefresh()
        Dim ReadErrorFlag As Boolean
        RtfContentsStr = FileRoutX.FileContentsReadString(MessageStr, ReadErrorFlag)
        UpdateRtf()
    End Sub

    Private Sub mnuShowToolbar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuShowToolbar.Click
        Try
            ' Flips the flag first so that UpdateToolbarVisibility and the registry writes all see
            ' the new value. BringToFront raises the toolbar in z-order so other controls don't
            ' cover it.
            ToolbarVisibleFlag = Not ToolbarVisibleFlag
            UpdateToolbarVisibility()
            If ToolbarVisibleFlag = True Then
                Toolbar1.BringToFront()
            End If

            ' Bit 128 saves the setting under a key with no RegistryHeader prefix; the block below
            ' also saves it per window when a header exists, so both writes can happen.
            If (OptionMaskTwo And 128) > 0 Then
                RegistryX.RegistryWriteBoolean(REG_TOOLBAR_VISIBLE, ToolbarVisibleFlag)
            End If

            If RegistryHeader.Length > 0 Then
                RegistryX.RegistryWriteBoolean(RegistryHeader & REG_SUB_SHOW_TOOLBAR, ToolbarVisibleFlag)
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Setting chkWordwrap below raises its CheckedChanged event, which calls ToggleWordwrap.
    ''' WordwrapUpdateIpFlag stays true for that whole span, so a change made by code can be told
    ''' apart from a user click.
    ''' </summary>
    Private Sub UpdateWordWrap()
        WordwrapUpdateIpFlag = True
        RtfRoutX.RtfWordwrapSet(RichTextBox1, WordWrapFlag)
        mnuWordWrap.Checked = WordWrapFlag
        CheckBoxRoutX.CheckBoxSetValue(chkWordwrap, WordWrapFlag)
        UpdateNRow()
        WordwrapUpdateIpFlag = False
    End Sub

    ''' <summary>
    ''' Text under 100000 characters loads at once. Longer text first shows a placeholder, for
    ''' example "Loading... 250000 bytes" for 250000 characters, and keeps a busy cursor up while it
    ''' loads.
    ''' </summary>
    Private Sub UpdateRtf()
        Try
            If String.IsNullOrEmpty(RtfContentsStr) = True Then
                RichTextBox1.Text = String.Empty
            Else
                If RtfContentsStr.Length < 100000 Then
                    UpdateRtf2()
                Else
                    RichTextBox1.Text = "Loading... " & RtfContentsStr.Length & " bytes"
                    ' Show, Refresh and DoEvents get the placeholder painted before the long load
                    ' blocks the UI thread.
                    Show()
                    Refresh()
                    NetMisc.DoEvents()
                    MousePointerX.MousePush(Me, True)
                    UpdateRtf2()
                    ' UpdateRtf2 catches its own exceptions, so this pop still runs after a failed
                    ' load.
                    MousePointerX.MousePop(Me)
                End If
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' If bit 16384 of OptionMaskOne is set, the buffer is read as RTF markup; otherwise it goes in
    ''' as plain text. After loading, the buffer is emptied and the undo history is cleared.
    ''' </summary>
    Private Sub UpdateRtf2()
        Try
            ' Turns Nothing into a string so that both the Rtf assignment and the SelectedText
            ' assignment receive a value.
            If String.IsNullOrEmpty(RtfContentsStr) = True Then
                RtfContentsStr = String.Empty
            End If
            If (OptionMaskOne And 16384) > 0 Then
                RichTextBox1.Rtf = RtfContentsStr 'if this line is commented, the rtf file looks like plain text?
                mnuFilePrint.Text = "&Print..."
            Else
                With RichTextBox1
                    ' SuspendLayout and ResumeLayout bracket the clear-and-insert steps so layout
                    ' is not recomputed between them.
                    .SuspendLayout()
                    ' The box is emptied before the indent is set, so the 6-pixel SelectionIndent
                    ' applies at the insertion point and the text inserted through SelectedText
                    ' takes that indent.
                    .Text = String.Empty
                    .SelectionIndent = 6
                    .SelectedText = RtfContentsStr
                    ' Puts the caret back at the start, so the view opens at the top and not after
                    ' the inserted text.
                    .SelectionStart = 0
                    .ResumeLayout()
                End With
                mnuFilePrint.Text = "&Print..."
            End If
            ' Bit 4 of OptionMaskTwo puts the clipboard picture, followed by a line break, at the
            ' very start. The box is writable only for the paste and insert and is then made
            ' read-only again.
            If (OptionMaskTwo And 4) > 0 Then
                With RichTextBox1
                    .ReadOnly = False
                    .SelectionStart = 0
                    RtfRoutX.RtfPastePictureFromClipboard(RichTextBox1)
                    .SelectedText = vbCrLf
                    .ReadOnly = True
                End With
            End If
            ' Clearing the undo list stops Undo from removing the loaded content. Because the
            ' buffer is emptied, a reload must refill RtfContentsStr first, as MeRefresh does.
            RtfRoutX.RtfClearUndoList(RichTextBox1)
            RtfContentsStr = ""
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Buttons appear in the order they are added here. The TB index passed to each one is what
    ''' Toolbar1_ItemClicked dispatches on, and the number after it is a LocalImageList position.
    ''' TB(1) is added without a menu item because it opens MyPopupMenu.
    ''' </summary>
    Private Sub ToolbarInitialize()
        Try
            ToolbarRoutX.TbInit(Toolbar1, LocalImageList, TB)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(0), 14, "Refresh", mnuRefresh)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAdd(Toolbar1, TB(1), 9, "Save As...")
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(2), 10, "Print...", mnuFilePrint)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(14), 17, "Scroll to Top", mnuScrollTop)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(15), 18, "Scroll to Bottom", mnuScrollBottom)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(11), 28, "Zoom In  (Ctrl++)", mnuZoomIn)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(12), 29, "Zoom Out  (Ctrl+-)", mnuZoomOut)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(13), 30, "Zoom 100%  (Ctrl+0)", mnuZoom100)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(3), 12, "Font...", mnuFont)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(4), 13, "Edit TXT source file", mnuEditSource)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(5), 1, "Open With...", mnuOpenWith)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(6), 6, "Find...  (Ctrl+F)", mnuFind)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(7), 7, "Find Previous  (Ctrl+F3)", mnuFindPrevious)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(8), 8, "Find Next  (F3)", mnuFindNext)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(9), 15, "Replace...  (Ctrl+H)", mnuReplace)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(10), 11, "Properties", mnuFileProperties)
            ToolbarRoutX.TbSep(Toolbar1)
            ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(16), 31, "Go To Line # (Ctrl+G)", mnuGoToLine)
            ToolbarRoutX.TbMinimizeWidth(Toolbar1, False)

            ' Uses the same LocalImageList positions as the toolbar, so Save As items share image
            ' 9 and print items share image 10.
            MeMenuSetIcon(mnuFileSaveAsText, 9)
            MeMenuSetIcon(mnuFileSaveAsRtf, 9)
            MeMenuSetIcon(mnuSaveScreenshot, 9)
            MeMenuSetIcon(mnuClose, 4)
            MeMenuSetIcon(mnuEditCopy, 20)
            MeMenuSetIcon(mnuEditCut, 21)
            MeMenuSetIcon(mnuEditPaste, 22)
            MeMenuSetIcon(mnuEditDelete, 23)
            MeMenuSetIcon(mnuEditUndo, 24)
            MeMenuSetIcon(mnuEditRedo, 25)
            MeMenuSetIcon(mnuPopupSaveAsText, 9)
            MeMenuSetIcon(mnuSaveAsRichText3, 9)
            MeMenuSetIcon(mnuPopupSaveScreenshot, 9)
            MeMenuSetIcon(mnuPopupPrint, 10)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Toolbar1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
        ' A Static flag survives between calls. If a command pumps messages, for example while a
        ' dialog is open, and ItemClicked fires again, the second call returns at once. The flag
        ' is reset after the Try block, so a caught exception does not leave the toolbar locked.
        Static ToolbarClickedReentry As Boolean = False
        If ToolbarClickedReentry = False Then
            ToolbarClickedReentry = True
        Else
            Exit Sub
        End If
        Try
            ' The Tag is parsed with Val and compared with the TB entries set in
            ' ToolbarInitialize; a Tag that matches no entry does nothing.
            Dim LilIndex As Double = Val(e.ClickedItem.Tag)
            If LilIndex = TB(0) Then
                MeRefresh()
            ElseIf LilIndex = TB(6) Then
                MeFind()
            ElseIf LilIndex = TB(7) Then
                MeFindPrevious()
            ElseIf LilIndex = TB(8) Then
                MeFindNext()
            ElseIf LilIndex = TB(4) Then
                MeEditText()
            ElseIf LilIndex = TB(5) Then
                MeOpenWith()
            ElseIf LilIndex = TB(3) Then
                MeFont()
            ElseIf LilIndex = TB(1) Then
                ' Shows the popup at the coordinates last stored by Toolbar1_MouseClick, relative
                ' to Toolbar1.
                MyPopupMenu.Show(Toolbar1, New Point(PopupX, PopupY))
            ElseIf LilIndex = TB(2) Then
                MePrint()
            ElseIf LilIndex = TB(11) Then
                MeZoomIn()
            ElseIf LilIndex = TB(12) Then
                MeZoomOut()
            ElseIf LilIndex = TB(13) Then
                MeZoom100()
            ElseIf LilIndex = TB(14) Then
                MeScrollTop()
            ElseIf LilIndex = TB(15) Then
                MeScrollBottom()
            ElseIf LilIndex = TB(10) Then
                MeProperties()
            ElseIf LilIndex = TB(9) Then
                MeReplace()
            ElseIf LilIndex = TB(16) Then
                MeGoToLine()
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        ToolbarClickedReentry = False
    End Sub

    Private Sub Toolbar1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Toolbar1.MouseClick
        PopupX = e.X
        PopupY = e.Y
    End Sub

    Private Sub mnuPopupSaveAsText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupSaveAsText.Click
        MeSaveAsText()
    End Sub

    Private Sub mnuSaveAsRichText3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAsRichText3.Click
        MeSaveAsRtf()
    End Sub

    ''' <summary>
    ''' Only indexes from 0 to Images.Count - 1 are used. With 20 images, index 25 is skipped and
    ''' the item keeps its current image.
    ''' </summary>
    Private Sub MeMenuSetIcon(ByVal CurMenuItem As ToolStripMenuItem, ByVal LilConstant As Integer)
        Try
            If LilConstant >= 0 And LilConstant <= LocalImageList.Images.Count - 1 Then
                CurMenuItem.Image = LocalImageList.Images.Item(LilConstant)
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReplace.Click
        MeReplace()
    End Sub

    Private Sub MeReplace()
        ' These Static values keep the last search text, replacement, case option and dialog
        ' position between calls. The dialog reopens with them and writes the user's new choices
        ' back into them.
        Static ReplaceMatchCase As Boolean = False
        Static ReplaceString1 As String = String.Empty
        Static ReplaceString2 As String = String.Empty
        Static ReplaceFormLeft As Integer = -1
        Static ReplaceFormTop As Integer = -1
        Try
            ' Returns at once when the contents may not be edited, before any dialog is shown.
            If UserCanEditContentsFlag = False Then Exit Sub 'does not use show edit
            Dim OkayPressedFlag As Boolean
            Dim ReplaceMode As CompareMethod
            ReplaceDialogX.ReplaceDialog(ReplaceFormLeft, ReplaceFormTop, FormCaption, ReplaceString1, ReplaceString2, ReplaceMatchCase, OkayPressedFlag, 0)
            If OkayPressedFlag = False Then Exit Sub
            MousePointerX.MousePush(Me, True)
            ' Binary compare is case-sensitive (MatchCase); Text compare ignores case.
            If ReplaceMatchCase = True Then ReplaceMode = CompareMethod.Binary Else ReplaceMode = CompareMethod.Text
            ' Every occurrence in the whole text is replaced. Binary compare is case-sensitive
            ' and Text compare ignores case.
            ' Each match is selected (Mono's Find does not always select it) and replaced in place,
            ' so formatting and pictures stay.
            If ReplaceString1.Length > 0 Then
                Dim LilFinds As RichTextBoxFinds = If(ReplaceMode = CompareMethod.Binary, RichTextBoxFinds.MatchCase, RichTextBoxFinds.None)
                ' Searching starts at 0. After each replacement, the next search starts just past
                ' the inserted text, so a replacement that contains the search string is not
                ' matched again. Replacing "a" with "aa" in "a" finds 0, gives "aa", searches from
                ' 2, gets -1 and stops.
                Dim LilPos As Integer = RichTextBox1.Find(ReplaceString1, 0, LilFinds)
                Do While LilPos >= 0
                    RichTextBox1.Select(LilPos, ReplaceString1.Length)
                    RichTextBox1.SelectedText = ReplaceString2
                    LilPos = RichTextBox1.Find(ReplaceString1, LilPos + ReplaceString2.Length, LilFinds)
                Loop
            End If
            MousePointerX.MousePop(Me)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when the contents are read-only. Plain navigation keys are marked handled, so the
    ''' caret does not move, and the view is scrolled instead.
    ''' </summary>
    Private Sub RichTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox1.KeyDown
        Try
            If UserCanEditContentsFlag = True Then Exit Sub
            ' Ctrl and Alt combinations reach these empty branches, so they keep the box's default
            ' handling.
            If e.Control = True Then
            ElseIf e.Alt = True Then
            Else
                Select Case e.KeyCode
                    Case Keys.End
                        e.Handled = True
                        RtfRoutX.RtfScrollToBottom(RichTextBox1)
                    Case Keys.Home
                        e.Handled = True
                        RtfRoutX.RtfScrollToTop(RichTextBox1)
                    Case Keys.PageUp
                        e.Handled = True
                        RtfRoutX.RtfScrollPageUp(RichTextBox1)
                    Case Keys.PageDown
                        e.Handled = True
                        RtfRoutX.RtfScrollPageDown(RichTextBox1)
                    Case Keys.Up
                        e.Handled = True
                        RtfRoutX.RtfScrollLineUp(RichTextBox1)
                    Case Keys.Down
                        e.Handled = True
                        RtfRoutX.RtfScrollLineDown(RichTextBox1)
                    Case Keys.Escape
                        ' Escape closes through SelectButton with YES only when there is at most
                        ' one button or the Close button is visible. With bit 1024 set, a declined
                        ' confirmation leaves the key unhandled.
                        If ButtonCount <= 1 Or cmdClose.Visible = True Then
                            If (OptionMaskTwo And 1024) > 0 Then
                                If OkayToCloseWindow() = False Then Exit Sub
                            End If
                            e.Handled = True
                            SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.YES)
                        End If
                End Select
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Passes the clicked link text to the shell to open. Any failure is reported and does not
    ''' propagate.
    ''' </summary>
    Private Sub RichTextBox1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        Try
            Process.Start(e.LinkText)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Closing that starts from a button press skips every check. The two option bits below choose
    ''' which close reasons ask for confirmation, and setting e.Cancel keeps the window open.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If ClosingViaButtonPressFlag = True Then Exit Sub
            If (OptionMaskTwo And 2048) > 0 Then
                Select Case e.CloseReason
                    Case CloseReason.ApplicationExitCall
                    Case CloseReason.FormOwnerClosing, CloseReason.MdiFormClosing
                        ' Bit 2048 covers closing caused by the owner or MDI parent. The window is
                        ' made visible and restored first so the user can see what the prompt is
                        ' about. Exit Sub stops the bit-1024 block from asking a second time.
                        Me.Visible = True
                        WindowRoutX.WindowMakeSureNotMinimized(Me)
                        If OkayToCloseWindow() = False Then e.Cancel = True
                        Exit Sub
                    Case CloseReason.None
                    Case CloseReason.TaskManagerClosing
                    Case CloseReason.UserClosing
                    Case CloseReason.WindowsShutDown
                End Select
            End If
            ' Bit 1024 asks only when the user closes the window; all other close reasons go ahead
            ' without asking.
            If (OptionMaskTwo And 1024) > 0 Then
                Select Case e.CloseReason
                    Case CloseReason.UserClosing
                        Me.Visible = True
                        WindowRoutX.WindowMakeSureNotMinimized(Me)
                        If OkayToCloseWindow() = False Then e.Cancel = True
                End Select
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuEditCut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditCut.Click
        RtfRout3.RtfCut(RichTextBox1)
    End Sub

    Private Sub mnuEditPaste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditPaste.Click
        RtfRout3.RtfPasteText(RichTextBox1)
    End Sub

    Private Sub mnuEditDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditDelete.Click
        RtfRout3.RtfDelete(RichTextBox1)
    End Sub

    Private Sub mnuEditUndo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditUndo.Click
        RtfRoutX.RtfUndo(RichTextBox1)
    End Sub

    Private Sub mnuEditRedo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditRedo.Click
        RtfRoutX.RtfRedo(RichTextBox1)
    End Sub

    ''' <summary>
    ''' Any change to the contents updates the command states, the row count and the line numbers
    ''' together.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        UpdateButtons()
        UpdateNRow()
        UpdateLineNumberValues()
    End Sub

    ''' <summary>
    ''' Does nothing while CloseIpFlag is set. Find Previous and Find Next need an earlier search
    ''' string, Cut, Copy and Delete need a selection, and Undo and Redo follow what the box
    ''' reports.
    ''' </summary>
    Private Sub UpdateButtons()
        Try
            If CloseIpFlag = True Then Exit Sub
            Dim LilFlag As Boolean = (MyMsgBoxSearchStr.Length > 0)
            mnuFindPrevious.Enabled = LilFlag
            mnuFindNext.Enabled = LilFlag
            ToolbarRoutX.TbButtonEnable(Toolbar1, TB(7), LilFlag)
            ToolbarRoutX.TbButtonEnable(Toolbar1, TB(8), LilFlag)
            LilFlag = (RichTextBox1.SelectionLength > 0)
            mnuEditCut.Enabled = LilFlag
            mnuEditCopy.Enabled = LilFlag
            mnuEditDelete.Enabled = LilFlag
            LilFlag = RichTextBox1.CanUndo
            mnuEditUndo.Enabled = LilFlag
            LilFlag = RichTextBox1.CanRedo
            mnuEditRedo.Enabled = LilFlag
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub RichTextBox1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.SelectionChanged
        UpdateButtons()
        MeSelectionChanged()
    End Sub

    Private Sub mnuEdit_DropDownOpened(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.DropDownOpened
        UpdateUndo()
    End Sub

    ''' <summary>
    ''' Called each time the Edit menu opens, so the captions name the current action; for example,
    ''' an UndoActionName of "Paste" gives "Undo Paste". An empty name disables the item.
    ''' </summary>
    Private Sub UpdateUndo()
        Try
            If RichTextBox1.UndoActionName.Length > 0 Then
                mnuEditUndo.Text = "Undo " & RichTextBox1.UndoActionName
                mnuEditUndo.Enabled = True
            Else
                mnuEditUndo.Text = "Undo"
                mnuEditUndo.Enabled = False
            End If
            If RichTextBox1.RedoActionName.Length > 0 Then
                mnuEditRedo.Text = "Redo " & RichTextBox1.RedoActionName
                mnuEditRedo.Enabled = True
            Else
                mnuEditRedo.Text = "Redo"
                mnuEditRedo.Enabled = False
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuScrollTop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuScrollTop.Click
        MeScrollTop()
    End Sub

    Private Sub mnuScrollBottom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuScrollBottom.Click
        MeScrollBottom()
    End Sub

    Private Sub MeScrollTop()
        RtfRoutX.RtfScrollToTop(RichTextBox1)
    End Sub

    Private Sub MeScrollBottom()
        RtfRoutX.RtfScrollToBottom(RichTextBox1)
    End Sub

    Private Sub MePrint()
        ' The preview title is "Print Preview - " followed by the window caption.
        RichTextBoxPrintNewX.RichTextBoxPrintNew("Print Preview" & " - " & Me.Text, RichTextBox1, RichTextBoxPrintNewX.PRINT_OPTION.NONE)
    End Sub

    ''' <summary>
    ''' The row count is the line index of the position after the last character plus one. Empty
    ''' text gives 0 + 1 = 1, and three lines give 2 + 1 = 3. The label is only updated while it is
    ''' visible.
    ''' </summary>
    Private Sub UpdateNRow()
        Dim LilX As Integer
        Dim LilY As Integer
        Dim LilNRow As Integer
        Try
            If lblNRow.Visible = True Then
                With RichTextBox1
                    LilNRow = .GetLineFromCharIndex(.Text.Length) + 1
                    LilX = .Left + .Width
                    LilY = .Top - 4
                End With
                With lblNRow
                    ' The text is set before Width is read, so the right alignment uses the width
                    ' of the new text when the label sizes itself.
                    .Text = PluralX.Plural(LilNRow, "row", 1)
                    ' Places the label's right edge at the box's right edge and its bottom 4
                    ' pixels above the box's top. The label's own width and height are taken off
                    ' the corner point.
                    LilX = LilX - .Width
                    LilY = LilY - .Height
                    CenterRout.LabelMove(lblNRow, LilX, LilY, -1)
                    .BringToFront()
                End With
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuViewStatusBar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewStatusBar.Click
        StatusBarVisibleFlag = Not StatusBarVisibleFlag
        UpdateStatusBarVisibility()
    End Sub

    ''' <summary>
    ''' Shows the caret's row and column in the status bar, using the values that RtfGetRowAndColumn
    ''' writes back.
    ''' </summary>
    Private Sub MeSelectionChanged()
        Dim LilColumn As Integer
        Dim LilLine As Integer
        RtfRoutX.RtfGetRowAndColumn(RichTextBox1, LilLine, LilColumn)
        ToolStripStatusLabel1.Text = "row " & LilLine & "     column " & LilColumn
        UpdateButtons()
    End Sub

    Private Sub mnuViewNumberOfRows_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewNumberOfRows.Click
        NRowVisibleFlag = Not NRowVisibleFlag
        UpdateNRowVisibility()
    End Sub

    Private Sub UpdateToolbarVisibility()
        Try
            mnuShowToolbar.Checked = ToolbarVisibleFlag
            Toolbar1.Visible = ToolbarVisibleFlag
            ' With the toolbar shown, bit 2 of OptionMaskTwo chooses between txtUrl and
            ' chkWordwrap, and exactly one of them appears; with it hidden, neither does. MeResize
            ' then lays out the other controls again.
            txtUrl.Visible = ToolbarVisibleFlag And ((OptionMaskTwo And 2) > 0)
            chkWordwrap.Visible = ToolbarVisibleFlag And ((OptionMaskTwo And 2) = 0)
            MeResize()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub UpdateNRowVisibility()
        mnuViewNumberOfRows.Checked = NRowVisibleFlag
        lblNRow.Visible = NRowVisibleFlag
        UpdateNRow()
    End Sub

    Private Sub UpdateStatusBarVisibility()
        mnuViewStatusBar.Checked = StatusBarVisibleFlag
        StatusStrip1.Visible = StatusBarVisibleFlag
        MeResize()
    End Sub

    Private Sub mnuPopupPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupPrint.Click
        MePrint()
    End Sub

    ''' <summary>
    ''' Each step multiplies the zoom, so steps in and out don't cancel: 1.0 zoomed in gives 1.1,
    ''' and zoomed out again gives 0.99. A value the RichTextBox rejects throws, the empty Catch
    ''' swallows it, and the zoom stays as it was.
    ''' </summary>
    Private Sub MeZoomOut()
        Try
            With RichTextBox1
                .ZoomFactor = .ZoomFactor * 0.9F
                ' Line numbers are recomputed because the scale of the text has changed.
                UpdateLineNumberValues()
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MeZoomIn()
        Try
            With RichTextBox1
                .ZoomFactor = .ZoomFactor * 1.1F
                UpdateLineNumberValues()
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MeZoom100()
        Try
            ' Sets the zoom straight back to 1, which clears any drift left by the multiplying
            ' steps.
            RichTextBox1.ZoomFactor = 1
            UpdateLineNumberValues()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuZoomOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuZoomOut.Click
        MeZoomOut()
    End Sub

    Private Sub mnuZoomIn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuZoomIn.Click
        MeZoomIn()
    End Sub

    Private Sub mnuZoom100_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuZoom100.Click
        MeZoom100()
    End Sub

    Private Sub chkWordwrap_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkWordwrap.CheckedChanged
        ToggleWordwrap()
    End Sub

    ''' <summary>
    ''' Returns True without asking when confirmation is turned off, or when TitlebarDownTime is
    ''' within one second by DateDiff. Otherwise it asks with No as the default button, so pressing
    ''' Enter keeps the window open.
    ''' </summary>
    Private Function OkayToCloseWindow() As Boolean
        If SkipCloseConfirmationFlag = True Then Return True
        If DateDiff(DateInterval.Second, TitlebarDownTime, Now) <= 1 Then Return True
        Dim ans As MsgBoxResult
        Dim LilMsg As String
        LilMsg = Me.Text & vbCrLf & vbCrLf & "Close this window?"
        ans = MyMsgBox2(LilMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Confirm Close Window", MyMsgBox2X.MMB2.NONE, 512, 0, 0, "", "", "")
        Return (ans = MsgBoxResult.Yes)
    End Function

    Private Sub mnuViewLineNumbers_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewLineNumbers.Click
        LineNumbersVisibleFlag = Not LineNumbersVisibleFlag
        UpdateLineNumbersVisibility()
    End Sub

    ''' <summary>
    ''' Showing the line numbers is left to UpdateLineNumberValues. Hiding them walks the labels
    ''' from 1 to MAX_N_LINE_NUMBER, so index 0 is never touched. MeResize runs in both cases to lay
    ''' out the box again.
    ''' </summary>
    Private Sub UpdateLineNumbersVisibility()
        mnuViewLineNumbers.Checked = LineNumbersVisibleFlag
        If LineNumbersVisibleFlag = True Then
            UpdateLineNumberValues()
        Else
            For I As Integer = 1 To MAX_N_LINE_NUMBER
                lblLineNumber(I).Visible = False
            Next
        End If
        MeResize()
    End Sub
#End Region 'Main Menu
End Class
End Namespace
