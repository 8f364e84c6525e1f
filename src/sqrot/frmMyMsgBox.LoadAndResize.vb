' Configures and runs a message box form whose behaviour is driven by three option bitmasks
' (OptionMaskOne, OptionMaskTwo, OptionMaskThree) and, when RegistryHeader is non-empty, by
' per-form registry values. Me_Load applies these settings in a fixed order: toolbar and fonts,
' then header and prompt, window size, button captions and visibility, and finally the message
' text. It also sets ButtonCount, which MeResize reads to lay out the header, rich text box,
' prompt and bottom button row. Every button and menu action that ends the form goes through
' SelectButton. FormClosed saves the window state and size, and may delete the message file. The
' other handlers toggle word wrap, find text, save as text or RTF, and edit the source file in
' place.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Namespace sqrot
Partial Friend Class frmMyMsgBox
    Inherits System.Windows.Forms.Form

#Region "Events"

    ''' <summary>
    ''' Each setting is applied before anything that measures or lays out with it. Fonts are set
    ''' before the header and prompt heights are measured, and button visibility and ButtonCount are
    ''' set before the Update*Visibility calls. The message text is loaded last through UpdateRtf.
    ''' Any exception is reported through ExceptionRout, and the rest of the setup is skipped.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        InitIpFlag = True ' prevent recursion
        ThisFormFtt = True    ' we are loading this form

        Dim e As Boolean

        Try

            ' This search string is written back by MeFind, so the last search is offered again
            ' the next time the form opens.
            MyMsgBoxSearchStr = RegistryX.RegistryReadString(REG_SEARCH_STRING, "")

            ' An empty or Nothing caption falls back to the assembly name.
            If String.IsNullOrEmpty(FormCaption) Then
                Me.Text = My.Application.Info.AssemblyName
            Else
                Me.Text = FormCaption
            End If

            ' If bit &H80 is set, the shared registry value decides (default True). Otherwise bit
            ' &H40 decides directly. A per-form value at RegistryHeader then overrides either
            ' result, using it as the default.
            If OptionMaskTwo And &H80 Then
                ToolbarVisibleFlag = RegistryX.RegistryReadBoolean(REG_TOOLBAR_VISIBLE, True)
            Else
                ' With Option Strict Off, a nonzero masked value converts to True. For example,
                ' OptionMaskTwo = &H41 gives &H40, so the toolbar shows.
                ToolbarVisibleFlag = (OptionMaskTwo And &H40)
            End If
            If RegistryHeader.Length > 0 Then
                ToolbarVisibleFlag = RegistryX.RegistryReadBoolean(RegistryHeader & REG_SUB_SHOW_TOOLBAR, ToolbarVisibleFlag)
            End If

            ' Each button gets a fixed index into LocalImageList. cmdOK gets no picture here.
            SetPictureRout.ButtonSetPictureFromImageList(Me.cmdCallFromScreen, Me.LocalImageList, 0, 0, 0)
            SetPictureRout.ButtonSetPictureFromImageList(Me.cmdNewDance, Me.LocalImageList, 32, 0, 0)
            SetPictureRout.ButtonSetPictureFromImageList(Me.cmdReEdit, Me.LocalImageList, 1, 0, 0)
            SetPictureRout.ButtonSetPictureFromImageList(Me.cmdYes, Me.LocalImageList, 2, 0, 0)
            SetPictureRout.ButtonSetPictureFromImageList(Me.cmdNo, Me.LocalImageList, 3, 0, 0)
            SetPictureRout.ButtonSetPictureFromImageList(Me.cmdClose, Me.LocalImageList, 4, 0, 0)
            SetPictureRout.ButtonSetPictureFromImageList(Me.cmdAbort, Me.LocalImageList, 5, 0, 0)
            SetPictureRout.ButtonSetPictureFromImageList(Me.cmdDebugOff, Me.LocalImageList, 19, 0, 0)

            SetPictureRout.MenuSetIconFromImageList(Me.mnuEditSelectAll, Me.LocalImageList, 26, 0)
            SetPictureRout.MenuSetIconFromImageList(Me.mnuEditSelectNone, Me.LocalImageList, 27, 0)
            SetPictureRout.MenuSetIconFromImageList(Me.mnuOpenWithNotepad, Me.LocalImageList, 33, 0)
            SetPictureRout.MenuSetIconFromImageList(Me.mnuPopupOpenWithNotepad, Me.LocalImageList, 33, 0)

            BlueOrBlackX.BlueOrBlackInitCheckBox(Me.chkWordwrap, 1)

            ' Runs before any TbButtonSetVisible call below, since those address Toolbar1 buttons
            ' by TB(...) positions.
            InitializeControlArrays()
            ToolbarInitialize()

            ' Bit &H1 of the third mask shows the status bar. Bit &H200 of the second mask lets
            ' the user edit the contents.
            StatusBarVisibleFlag = (OptionMaskThree And &H1)
            UserCanEditContentsFlag = (OptionMaskTwo And &H200)

            Dim x As String
            Dim y As String
            Dim s As Single

            ' A per-form font is read only when a registry key exists. The default name is Arial,
            ' or Courier when bit &H1000 of OptionMaskOne is set, and the default size is 10.
            If RegistryHeader.Length > 0 Then
                x = "Arial"
                If OptionMaskOne And &H1000 Then x = "Courier"
                y = RegistryX.RegistryReadString(RegistryHeader & REG_SUB_FONT_NAME, x)
                s = RegistryX.RegistryReadFontsize(RegistryHeader & REG_SUB_FONT_SIZE, 10)
                RtfRoutX.RtfSetFont(RichTextBox1, y, s, False, False)
            End If

            ' -1 means no fixed size was requested. Later bits win: with both &H1000 and &H4000
            ' set, s ends at 12. A chosen size is applied to the rich text box, the header and the
            ' prompt alike.
            s = -1

            If OptionMaskThree And &H1000 Then ' 9 point font
                s = 9
            End If

            If OptionMaskThree And &H2000 Then ' 10 point font
                s = 10
            End If

            If OptionMaskThree And &H4000 Then ' 12 point font
                s = 12
            End If

            If s <> -1 Then
                RtfRoutX.RtfFontSizeSet(RichTextBox1, s)
                Me.txtHeader.Font = FontRout.FontChangeSize(Me.txtHeader.Font, s)
                Me.lblPrompt.Font = FontRout.FontChangeSize(Me.lblPrompt.Font, s)
            End If

            ' The header is measured only after any size and bold changes, so its height fits the
            ' final font. An empty header is hidden with zero height, and MeResize then skips it
            ' because its Text is empty.
            With Me.txtHeader
                .Text = HeaderStr.Trim
                If OptionMaskThree And &H40 Then ' bold text
                    .Font = FontRout.FontChangeBold(.Font, True)
                End If
                If .Text.Length <= 0 Then
                    .Visible = False
                    .Height = 0
                Else
                    .Height = TextWidthAndHeightX.FontGetTextHeight(.Font, .Text)
                End If
            End With

            ' m becomes True whenever the form will not be maximized. The block after the
            ' visibility updates then applies DesiredWidth and DesiredHeight and positions the
            ' form.
            Dim m As Boolean

            m = False

            ' Saved state and size are used only when a registry key exists and the caller asked
            ' for no size. Saved sizes are kept within 200–20000 wide and 266–20000 high, and
            ' default to the current size. The saved state defaults to Maximized when bit &H4 of
            ' OptionMaskOne is set.
            If RegistryHeader.Length > 0 AndAlso DesiredWidth <= 0 And DesiredHeight <= 0 Then
                Dim sngState, iDefault As Short

                iDefault = Convert.ToInt16(FormWindowState.Normal)
                If OptionMaskOne And &H4 Then iDefault = Convert.ToInt16(FormWindowState.Maximized)
                sngState = RegistryX.RegistryReadInt16(RegistryHeader & REG_SUB_STATE, iDefault)

                If sngState = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    DesiredWidth = RegistryX.RegistryReadInt32WithRange(RegistryHeader & REG_SUB_WIDTH, 200, 20000, Me.Width)
                    DesiredHeight = RegistryX.RegistryReadInt32WithRange(RegistryHeader & REG_SUB_HEIGHT, 266, 20000, Me.Height)
                    m = True
                End If
            Else
                ' Without saved settings, bit &H4 maximizes the form. Otherwise the caller's
                ' DesiredWidth and DesiredHeight are applied later, or the current size if those
                ' are not positive.
                If OptionMaskOne And &H4 Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    m = True
                End If
            End If

            CatchKeystrokesFlag = (OptionMaskTwo And &H1)

            ' Bit &H10 suppresses the prompt entirely. Otherwise the trimmed prompt goes through
            ' AmpersandX.Ampersand before its height is measured with the current font.
            With Me.lblPrompt
                If OptionMaskTwo And &H10 Then
                    .Text = ""
                    .Height = 0
                Else
                    .Text = AmpersandX.Ampersand(PromptStr.Trim)
                    .Height = TextWidthAndHeightX.FontGetTextHeight(.Font, .Text)
                End If
                If .Text.Length <= 0 Then
                    .Visible = False
                End If
            End With

            ' Runs after the per-form font, so the fixed-width bit forces Courier New whatever
            ' font name the registry held, while keeping the size already set.
            If OptionMaskOne And &H1000 Then
                RtfRoutX.RtfSetFont(Me.RichTextBox1, "Courier New", Me.RichTextBox1.Font.Size, False, False)
            End If

            ' word-wrapping
            WordWrapFlag = ((OptionMaskOne And &H2000) = 0)
            ' Word wrap is on unless bit &H2000 of OptionMaskOne is set. A per-form registry value
            ' overrides it, and the same value is rewritten by ToggleWordwrap.
            If RegistryHeader.Length > 0 Then
                WordWrapFlag = RegistryX.RegistryReadBoolean(RegistryHeader & REG_SUB_WORDWRAP, WordWrapFlag)
            End If
            UpdateWordWrap()

            Dim g As String   ' *.txt file
            Dim cUnused As Boolean

            ' Bit &H2 means MessageStr is a file path. The file's contents are shown, Tag holds
            ' the path, and source editing is offered only for a .TXT extension. A read error
            ' reported in cUnused is ignored. Without the bit, MeFileProperties would have no file
            ' to show, so the file-related menu items and the toolbar buttons at TB(10), TB(10)-1,
            ' TB(0) and TB(0)+1 are hidden.
            If OptionMaskTwo And &H2 Then
                Me.Tag = MessageStr
                g = FileRoutX.FileContentsReadString(MessageStr, cUnused)
                e = (MessageStr.Length >= 4 AndAlso FileRoutX.GetFileExtension(MessageStr, True) = ".TXT")
            Else
                Me.Tag = PromptStr
                g = MessageStr
                mnuDashBefProperties.Visible = False
                mnuFileProperties.Visible = False
                mnuDashRefresh.Visible = False
                mnuRefresh.Visible = False

                ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(10), False)
                ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(10) - 1, False)
                ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(0), False)
                ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(0) + 1, False)
                e = False
            End If

            ' source-editing
            Me.mnuDashEditSource.Visible = e
            ' e now says whether the source can be edited. It controls the edit and open-with
            ' menus and the toolbar buttons at TB(4), TB(4)-1 and TB(5).
            Me.mnuEditSource.Visible = e
            Me.mnuOpenWith.Visible = e
            ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(4), e)
            ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(4) - 1, e)
            ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(5), e)

            ' txtUrl shows MessageStr unchanged, so it holds either the file path or the literal
            ' message text.
            txtUrl.Text = MessageStr

            Dim iLoop As Integer
            ' Slots 1 to 8 of MyMsgBoxButtonText override button captions. A non-empty slot sets
            ' the text, sets the width if the matching width is positive, and removes the image so
            ' the caption stands alone. Slot 1 also clears the tooltip. cmdNewDance has no slot.
            For iLoop = 1 To 8

                If Not String.IsNullOrEmpty(MYMSGBOXX.MyMsgBoxButtonText(iLoop)) Then
                    Select Case iLoop
                        Case 1 ' Popup
                            With Me.cmdCallFromScreen
                                .Text = MYMSGBOXX.MyMsgBoxButtonText(iLoop)
                                If MYMSGBOXX.MyMsgBoxButtonWidth(iLoop) > 0 Then
                                    .Width = MYMSGBOXX.MyMsgBoxButtonWidth(iLoop)
                                End If
                                .Image = Nothing
                                Me.ToolTip1.SetToolTip(Me.cmdCallFromScreen, "")
                            End With

                        Case 2 ' Edit
                            With Me.cmdReEdit
                                .Text = MYMSGBOXX.MyMsgBoxButtonText(iLoop)
                                If MYMSGBOXX.MyMsgBoxButtonWidth(iLoop) > 0 Then
                                    .Width = MYMSGBOXX.MyMsgBoxButtonWidth(iLoop)
                                End If
                                .Image = Nothing
                            End With

                        Case 3 ' Yes
                            With Me.cmdYes
                                .Text = MYMSGBOXX.MyMsgBoxButtonText(iLoop)
                                If MYMSGBOXX.MyMsgBoxButtonWidth(iLoop) > 0 Then
                                    .Width = MYMSGBOXX.MyMsgBoxButtonWidth(iLoop)
                                End If
                                .Image = Nothing
                            End With

                        Case 4 ' No
                            With Me.cmdNo
                                .Text = MYMSGBOXX.MyMsgBoxButtonText(iLoop)
                                If MYMSGBOXX.MyMsgBoxButtonWidth(iLoop) > 0 Then
                                    .Width = MYMSGBOXX.MyMsgBoxButtonWidth(iLoop)
                                End If
                                .Image = Nothing
                            End With

                        Case 5 ' Close
                            With Me.cmdClose
                                .Text = MYMSGBOXX.MyMsgBoxButtonText(iLoop)
                                If MYMSGBOXX.MyMsgBoxButtonWidth(iLoop) > 0 Then
                                    .Width = MYMSGBOXX.MyMsgBoxButtonWidth(iLoop)
                                End If
                                .Image = Nothing
                            End With

                        Case 6 ' OK
                            With Me.cmdOK
                                .Text = MYMSGBOXX.MyMsgBoxButtonText(iLoop)
                                If MYMSGBOXX.MyMsgBoxButtonWidth(iLoop) > 0 Then
                                    .Width = MYMSGBOXX.MyMsgBoxButtonWidth(iLoop)
                                End If
                                .Image = Nothing
                            End With

                        Case 7 ' Debug Off
                            With Me.cmdDebugOff
                                .Text = MYMSGBOXX.MyMsgBoxButtonText(iLoop)
                                If MYMSGBOXX.MyMsgBoxButtonWidth(iLoop) > 0 Then
                                    .Width = MYMSGBOXX.MyMsgBoxButtonWidth(iLoop)
                                End If
                                .Image = Nothing
                            End With

                        Case 8 ' Abort
                            With Me.cmdAbort
                                .Text = MYMSGBOXX.MyMsgBoxButtonText(iLoop)
                                If MYMSGBOXX.MyMsgBoxButtonWidth(iLoop) > 0 Then
                                    .Width = MYMSGBOXX.MyMsgBoxButtonWidth(iLoop)
                                End If
                                .Image = Nothing
                            End With

                    End Select
                End If
            Next iLoop

            ' ButtonCount counts the visible bottom buttons. MeResize uses it to reserve the
            ' button row and to choose right alignment (one button) or centring (several).
            ButtonCount = 0

            ' Each visibility comes from one mask bit, converted to Boolean because Option Strict
            ' is Off. Only a nonzero masked value shows the button.
            e = (OptionMaskOne And &H20)
            Me.cmdCallFromScreen.Visible = e
            If e Then
                ButtonCount += 1
            End If

            e = (OptionMaskThree And &H400)
            Me.cmdNewDance.Visible = e
            If e Then
                ButtonCount += 1
            End If

            e = (OptionMaskOne And &H10)
            Me.cmdReEdit.Visible = e
            If e Then
                ButtonCount += 1
            End If

            e = (OptionMaskOne And &H40)
            Me.cmdOK.Visible = e
            If e Then
                ButtonCount += 1
            End If

            e = (OptionMaskOne And &H80)
            Me.cmdYes.Visible = e
            If e Then
                ButtonCount += 1
            End If

            e = (OptionMaskOne And &H100)
            Me.cmdNo.Visible = e
            If e Then
                ButtonCount += 1
            End If

            e = (OptionMaskOne And &H200)
            Me.cmdClose.Visible = e
            If e Then
                ButtonCount += 1
            End If

            e = (OptionMaskOne And &H400)
            Me.cmdDebugOff.Visible = e
            If e Then
                ButtonCount += 1
            End If

            e = (OptionMaskOne And &H800)
            Me.cmdAbort.Visible = e
            If e Then
                ButtonCount += 1
            End If

            LineNumbersVisibleFlag = (OptionMaskThree And &H80)

            NRowVisibleFlag = (OptionMaskTwo And &H8)

            ' cmdHidden is parked off-screen at (-100, -100). MeResize repeats this on every
            ' layout.
            CenterRout.ButtonMove(Me.cmdHidden, -100, -100, -1)

            ' Resize the buttons
            UpdateToolbarVisibility()
            ' These calls run only after ButtonCount and all the visibility flags above are set.
            UpdateNRowVisibility()
            UpdateStatusBarVisibility()
            UpdateLineNumbersVisibility()

            Dim dwLeft, dwTop, dwWidth, dwHeight As Integer

            ' The desired size is first clipped to the screen dimensions from ScreenGetDimensions,
            ' then falls back to the current size if still not positive.
            If m Then
                SystemMetricsX.ScreenGetDimensions(dwLeft, dwTop, dwWidth, dwHeight, 0)

                If DesiredWidth > dwWidth Then DesiredWidth = dwWidth
                If DesiredHeight > dwHeight Then DesiredHeight = dwHeight
                If DesiredWidth <= 0 Then DesiredWidth = Me.Width
                If DesiredHeight <= 0 Then DesiredHeight = Me.Height

                With Me
                    ' With both owner centres at -1, the form is centred on the screen. Otherwise
                    ' it is centred on the owner point and pushed back inside the screen. For
                    ' example, OwnerXCen = 100, DesiredWidth = 600 and dwLeft = 0 give xx = -200,
                    ' which is clamped to 0. A box running past the right edge is shifted left
                    ' until it ends at dwLeft + dwWidth.
                    If OwnerXCen = -1 And OwnerYCen = -1 Then
                        .Height = DesiredHeight
                        .Width = DesiredWidth
                        FormSizeX.FormCenterOnScreen(Me, 0)
                    Else
                        Dim xx, yy As Integer

                        xx = OwnerXCen - (DesiredWidth \ 2)
                        If xx < dwLeft Then
                            xx = dwLeft
                        ElseIf xx + DesiredWidth > dwLeft + dwWidth Then
                            xx = dwLeft + dwWidth - DesiredWidth
                        End If
                        yy = OwnerYCen - (DesiredHeight \ 2)
                        If yy < dwTop Then
                            yy = dwTop
                        ElseIf yy + DesiredHeight > dwTop + dwHeight Then
                            yy = dwTop + dwHeight - DesiredHeight
                        End If

                        Me.SetBounds(xx, yy, DesiredWidth, DesiredHeight)
                    End If

                End With

            End If

            ' Bit &H1000 removes the minimize and maximize boxes. Bit &H2000 hides the main menu,
            ' and MeResize checks the same bit before reserving menu space.
            If OptionMaskTwo And &H1000 Then
                Me.MinimizeBox = False
                Me.MaximizeBox = False
            End If

            If OptionMaskTwo And &H2000 Then Me.MainMenu1.Visible = False

            ToolbarRoutX.TbMinimizeWidth(Toolbar1, False)

            ' The content is assigned only after every font and word-wrap setting above, and
            ' UpdateRtf then loads it into RichTextBox1.
            Me.RtfContentsStr = g
            UpdateRtf()

            ' Bit &H200 offsets a normal-state window 25 pixels right and down from the position
            ' chosen above.
            If OptionMaskThree And &H200 Then
                If WindowState = FormWindowState.Normal Then
                    Me.Left = Me.Left + 25
                    Me.Top = Me.Top + 25
                End If
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        MeResize()
    End Sub

    ''' <summary>
    ''' Lays out all controls from the client width xc and height hc returned by
    ''' GetScaleWidthHeight. The static bResizing flag makes nested calls return at once, since the
    ''' SetBounds and move calls below can raise Resize again.
    ''' </summary>
    Private Sub MeResize()

        Static bResizing As Boolean = False   ' form is not done resizing

        If bResizing Then
            Return  ' this prevent recursion
        Else
            bResizing = True
        End If

        Try

            Dim xc, yc, hc, e, g, m, o, x As Integer
            Dim s As Integer, y As Boolean

            Misc.GetScaleWidthHeight(Me, xc, 290, hc, MAX_N_LINE_NUMBER)

            Me.MainMenu1.SetBounds(0, 0, 0, 0, Windows.Forms.BoundsSpecified.Location)

            CenterRout.ButtonMove(Me.cmdHidden, -100, -100, -1)

            ' e is the top of the bottom button row: the client height minus the OK button height
            ' and a 12-pixel margin. With no buttons, e is the full height. For example, hc = 400
            ' and an OK height of 23 give e = 365.
            If ButtonCount > 0 Then
                e = hc - Me.cmdOK.Height - 12
            Else
                e = hc
            End If

            ' yc is the top of the content area: 4 pixels below the menu, or 8 when the menu is
            ' hidden by bit &H2000. The toolbar height is added when the toolbar is visible.
            If (OptionMaskTwo And &H2000) = 0 Then
                yc = Me.MainMenu1.Top + Me.MainMenu1.Height + 4
            Else
                yc = 4 + 4
            End If

            If Me.Toolbar1.Visible Then yc = yc + Me.Toolbar1.Height

            If Me.txtHeader.Text.Length > 0 Then
                CenterRout.TextBoxMove(Me.txtHeader, 8, yc, -1)
                yc = yc + Me.txtHeader.Height + 4
            End If

            ' g is the rich text box height: the space between yc and the button row, minus
            ' 8-pixel margins and the prompt. For example, e = 365, yc = 60 and a 15-pixel prompt
            ' give 365 - 8 - 15 - 60 - 8 = 274.
            If Me.lblPrompt.Text.Length > 0 Then
                g = e - 8 - Me.lblPrompt.Height - yc - 8
            Else
                g = e - 8 - yc
            End If

            ' A visible status strip takes its height from both the text box and the button row.
            If Me.StatusStrip1.Visible Then
                Me.StatusStrip1.SendToBack()
                g = g - Me.StatusStrip1.Height
                e = e - Me.StatusStrip1.Height
            End If

            ' With line numbers, the text box starts at LineWidth to leave room for the gutter.
            ' Otherwise there is an 8-pixel margin on each side.
            If LineNumbersVisibleFlag Then
                m = LineWidth
                s = xc - LineWidth - 8
            Else
                m = 8
                s = xc - 16
            End If

            RichTextBox1.SetBounds(m, yc, s, g)

            ' x is the total width of the right-hand group (OK, Yes, No, Close, Debug Off, Abort)
            ' with 8-pixel gaps, less the trailing gap. For example, OK 75 and Close 75 give 158.
            ' With none visible, x is -8.
            x = 0
            If Me.cmdOK.Visible Then x = x + Me.cmdOK.Width + 8
            If Me.cmdYes.Visible Then x = x + Me.cmdYes.Width + 8
            If Me.cmdNo.Visible Then x = x + Me.cmdNo.Width + 8
            If Me.cmdClose.Visible Then x = x + Me.cmdClose.Width + 8
            If Me.cmdDebugOff.Visible Then x = x + Me.cmdDebugOff.Width + 8
            If Me.cmdAbort.Visible Then x = x + Me.cmdAbort.Width + 8
            x = x - 8

            ' With one button, or two where one is Debug Off, the group is right-aligned 16 pixels
            ' from the client edge. Debug Off is placed separately at the text box's left edge, so
            ' its width is added back. For example, xc = 500, OK 75 and Debug Off 90 give x = 173
            ' and o = 311 + 98 = 409, so OK ends at 484. Otherwise the group is centred on the
            ' whole form width.
            y = (ButtonCount = 2 And Me.cmdDebugOff.Visible)

            If ButtonCount = 1 Or y Then
                o = xc - 16 - x
                If y Then o = o + Me.cmdDebugOff.Width + 8
            Else
                o = (Me.Width - x) \ 2
            End If

            ' When Call From Screen (&H20) or Re-Edit (&H10) is shown, those buttons and New Dance
            ' are laid out left-aligned from 8. The right-hand group then ends 8 pixels from the
            ' client edge. New Dance is positioned only in this branch.
            If OptionMaskOne And &H30 Then
                o = 8

                If OptionMaskOne And &H20 Then
                    CenterRout.ButtonMove(Me.cmdCallFromScreen, o, e, -1)
                    o = o + Me.cmdCallFromScreen.Width + 8
                End If

                If OptionMaskThree And &H400 Then
                    CenterRout.ButtonMove(Me.cmdNewDance, o, e, -1)
                    o = o + Me.cmdNewDance.Width + 8
                End If

                If OptionMaskOne And &H10 Then
                    CenterRout.ButtonMove(Me.cmdReEdit, o, e, -1)
                End If

                o = xc - 8 - x
            End If

            If Me.cmdOK.Visible Then
                CenterRout.ButtonMove(Me.cmdOK, o, e, -1)
                o = o + Me.cmdOK.Width + 8
            End If

            If Me.cmdYes.Visible Then
                CenterRout.ButtonMove(Me.cmdYes, o, e, -1)
                o = o + Me.cmdYes.Width + 8
            End If

            If Me.cmdNo.Visible Then
                CenterRout.ButtonMove(Me.cmdNo, o, e, -1)
                o = o + Me.cmdNo.Width + 8
            End If

            If Me.cmdClose.Visible Then
                CenterRout.ButtonMove(Me.cmdClose, o, e, -1)
                o = o + Me.cmdClose.Width + 8
            End If

            ' Debug Off is aligned to the text box's left edge and does not advance o.
            If Me.cmdDebugOff.Visible Then
                CenterRout.ButtonMove(Me.cmdDebugOff, RichTextBox1.Left, e, -1)
            End If

            If Me.cmdAbort.Visible Then
                CenterRout.ButtonMove(Me.cmdAbort, o, e, -1)
                o = o + Me.cmdAbort.Width + 8
            End If

            ' Only the width is changed, so the header stays as wide as the text box.
            Me.txtHeader.SetBounds(0, 0, RichTextBox1.Width, 0, Windows.Forms.BoundsSpecified.Width)

            ' txtUrl sits 16 pixels right of the toolbar, vertically centred on it, and stretches
            ' to the text box's right edge. ZeroOrGreaterInt32 keeps its width from going negative
            ' on a narrow form.
            o = Toolbar1.Left + Toolbar1.Width + 16
            yc = Toolbar1.Top + ((Toolbar1.Height - txtUrl.Height) \ 2)
            s = Misc.ZeroOrGreaterInt32(RichTextBox1.Left + RichTextBox1.Width - o)
            txtUrl.SetBounds(o, yc, s, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y Or Windows.Forms.BoundsSpecified.Width)

            Me.UpdateNRow()

            o = 8
            ' The prompt sits just above the button row, 8 pixels from the left.
            yc = e - 8 - Me.lblPrompt.Height

            CenterRout.LabelMove(Me.lblPrompt, o, yc, -1)

            If (OptionMaskTwo And &H2000) = 0 Then
                Me.MainMenu1.Visible = True
                Me.MainMenu1.BringToFront()
            End If

            If Me.lblNRow.Visible Then
                Me.lblNRow.BringToFront()
            End If

            ' chkWordwrap gets the same left position as txtUrl, centred vertically on the
            ' toolbar.
            o = Toolbar1.Left + Toolbar1.Width + 16
            yc = Toolbar1.Top + ((Toolbar1.Height - chkWordwrap.Height) \ 2)
            CenterRout.CheckBoxMove(Me.chkWordwrap, o, yc)

            ' Runs last, after the text box bounds are final.
            UpdateLineNumberValues()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

        ' Cleared outside the Try, so an exception during layout does not leave later resizes
        ' blocked.
        bResizing = False

    End Sub

    ''' <summary>
    ''' The response and ClosingViaButtonPressFlag are set before Close, so they are already in
    ''' place when the closing events run.
    ''' </summary>
    Private Sub SelectButton(ByVal SelectedOption As MYMSGBOXX.MyMsgboxResponseEnum)
        ClosingViaButtonPressFlag = True
        MyMsgBoxReturnVal = SelectedOption
        Me.Close()
    End Sub

    ''' <summary>
    ''' CloseIpFlag is set first. The window size is saved only in the Normal state, so closing
    ''' while maximized keeps the last normal size.
    ''' </summary>
    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        CloseIpFlag = True

        Try
            If RegistryHeader.Length > 0 Then
                RegistryX.RegistryWriteWindowState(RegistryHeader & REG_SUB_STATE, MyClass.WindowState)
                If MyClass.WindowState = FormWindowState.Normal Then
                    RegistryX.RegistryWriteInt32(RegistryHeader & REG_SUB_WIDTH, Me.Width)
                    RegistryX.RegistryWriteInt32(RegistryHeader & REG_SUB_HEIGHT, Me.Height)
                End If
            End If

            Me.Visible = False
            Me.RichTextBox1.Text = String.Empty
            ' The file is deleted only when both &H100 and &H2 are set (for example &H102),
            ' because only &H2 makes MessageStr a file path.
            If (OptionMaskTwo And (&H100 Or &H2)) = (&H100 Or &H2) Then
                FileRoutX.FileDelete(MessageStr, 1)
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuClose.Click
        ' Closing from the menu reports YES as the response.
        SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.YES)
    End Sub

    Private Sub mnuWordWrap_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWordWrap.Click
        ToggleWordwrap()
    End Sub

    ''' <summary>
    ''' While WordwrapUpdateIpFlag is set the toggle is ignored. Otherwise the new setting is
    ''' applied and, when a registry key exists, written to the key that Me_Load reads.
    ''' </summary>
    Private Sub ToggleWordwrap()
        If WordwrapUpdateIpFlag Then Exit Sub

        WordWrapFlag = Not WordWrapFlag
        UpdateWordWrap()
        If RegistryHeader.Length > 0 Then
            RegistryX.RegistryWriteBoolean(RegistryHeader & REG_SUB_WORDWRAP, WordWrapFlag)
        End If
    End Sub

    Private Sub mnuEditCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditCopy.Click
        MeSaveToClipboard()
    End Sub

    Private Sub mnuEditSelectAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditSelectAll.Click
        RtfRout3.RtfSelectAll(RichTextBox1)
    End Sub

    Private Sub mnuEditSelectNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditSelectNone.Click
        RtfRout3.RtfSelectNone(RichTextBox1)
    End Sub

    Private Sub mnuEditSource_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditSource.Click
        MeEditText()
    End Sub

    ''' <summary>
    ''' Reads the file at MessageStr, edits it in txtHidden through the BigEditX dialog, and
    ''' rewrites the file only if the text changed. A successful write is followed by MeRefresh.
    ''' </summary>
    Private Sub MeEditText()
        Dim ErrFlag As Boolean, bChanged As Boolean, s As String

        Try

            s = FileRoutX.FileContentsReadString(MessageStr, ErrFlag)
            ' If the read reports ErrFlag = True, the edit is abandoned before anything is
            ' changed.
            If ErrFlag Then Exit Sub

            Me.txtHidden.Text = s

            BigEditX.BigEditTextBox("Edit " & FormCaption, Me.txtHidden, BigEditX.EnumBigEditIconIndex.PENCIL, bChanged, 1, "")

            If bChanged Then
                ' The old file is deleted before writing. If it still exists afterwards, the edit
                ' stops without writing or refreshing.
                FileRoutX.FileDelete(MessageStr, 1)
                If VdcMisc.ExistFile(MessageStr) Then Exit Sub
                s = Me.txtHidden.Text
                Me.txtHidden.Text = ""
                FileRoutX.FileContentsWriteString(MessageStr, s, ErrFlag)
                If ErrFlag Then Exit Sub

                MeRefresh()
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuFilePrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFilePrint.Click
        MePrint()
    End Sub

    Private Sub mnuFileProperties_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileProperties.Click
        MeProperties()
    End Sub

    Private Sub MeProperties()
        FileRoutX.FileProperties(MessageStr)
    End Sub

    Private Sub mnuFileSaveAsText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSaveAsText.Click
        MeSaveAsText()
    End Sub

    Private Sub mnuFileSaveAsRtf_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSaveAsRtf.Click
        MeSaveAsRtf()
    End Sub

    Private Sub MeSaveAsRtf()

        Dim WasSavedFlag As Boolean, CloseParentFlag As Boolean

        Try

            ' The last argument selects the format: 7 here, 6 for text. When CloseParentFlag comes back
            ' True, bits &H800 and &H400 of OptionMaskTwo are cleared before the form closes.
            RtfRoutX.RtfSaveAs(RichTextBox1, OutputFolder, FormCaption, WasSavedFlag, CloseParentFlag, 7)
            If CloseParentFlag Then
                OptionMaskTwo = OptionMaskTwo And Not (2048 Or &H400)
                Me.Close()
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeSaveAsText()
        Dim WasSavedFlag As Boolean, CloseParentFlag As Boolean

        Try
            RtfRoutX.RtfSaveAs(RichTextBox1, OutputFolder, FormCaption, WasSavedFlag, CloseParentFlag, 6)
            If CloseParentFlag Then
                OptionMaskTwo = OptionMaskTwo And Not (2048 Or &H400)

                Me.Close()
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFind.Click
        MeFind()
    End Sub

    ''' <summary>
    ''' Shows the find dialog. Only a NEXT or PREVIOUS result searches: FindMask is set to 1 for
    ''' match-case or 0 otherwise, the search runs in that direction, and the search string is saved
    ''' to the registry value that Me_Load reads. Any other result does nothing.
    ''' </summary>
    Private Sub MeFind()
        Dim iResult As FindWhatX.EnumFindWhatResult

        Try

            FindWhatX.FindWhat(Me, MyMsgBoxSearchStr, "Find", "MyMsgBox", 10, iResult, MatchCaseFlag, 3)

            Select Case iResult
                Case FindWhatX.EnumFindWhatResult.NEXT, FindWhatX.EnumFindWhatResult.PREVIOUS
                    UpdateButtons()

                    If MatchCaseFlag Then
                        FindMask = 1
                    Else
                        FindMask = 0
                    End If

                    If iResult = FindWhatX.EnumFindWhatResult.NEXT Then
                        RtfRoutX.RtfFindNext(RichTextBox1, MyMsgBoxSearchStr, FindMask)
                    Else
                        RtfRoutX.RtfFindPrevious(RichTextBox1, MyMsgBoxSearchStr, FindMask)
                    End If
                    RegistryX.RegistryWriteString(REG_SEARCH_STRING, MyMsgBoxSearchStr)
            End Select

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuFindNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindNext.Click
        MeFindNext()
    End Sub

    Private Sub mnuFindPrevious_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindPrevious.Click
        MeFindPrevious()
    End Sub

    ''' <summary>
    ''' Reuses the search string and FindMask left by the last MeFind, so repeat searches keep the
    ''' same case setting.
    ''' </summary>
    Private Sub MeFindNext()
        RtfRoutX.RtfFindNext(RichTextBox1, MyMsgBoxSearchStr, FindMask)
    End Sub

    Private Sub MeFindPrevious()
        RtfRoutX.RtfFindPrevious(RichTextBox1, MyMsgBoxSearchStr, FindMask)
    End Sub

    Private Sub mnuFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFont.Click
        MeFont()
    End Sub

#End Region

End Class
End Namespace
