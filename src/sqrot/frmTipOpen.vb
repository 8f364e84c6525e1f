' Shows one caption, the tip title, over an optional background picture, optionally ringed by an
' ellipse, with font, colors, picture, caption position and ellipse flag saved through the
' registry helpers as soon as each changes. Me_Load reads the settings, styles the caption, moves
' the caption and image into PictureBackground, then calls Ftt, which starts TimerFtt for one more
' text-and-layout pass once the form is showing. UpdateCaption computes the caption position and
' ellipse size into fields that PictureBackground_Paint reads to draw the ellipse. The Generate
' Next Tip button and the Ctrl hotkeys close the form through TipOpenGenerateNextTip, leaving
' GenerateNextTipFlag and GenerateNextTipType set for code that runs afterwards. The plus and
' minus buttons and keys step the font size through FontSizeArray.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Drawing
Imports DevExpress.LookAndFeel

Imports sqrot.DataStructuresX

Namespace sqrot
Friend Class frmTipOpen
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Must be set before the form loads, because DisplayText puts its Description in front of the
	''' window title.
	''' </summary>
	Public PassedRotationRec As RotationRecord
	''' <summary>
	''' Must not be Nothing when the form loads, because Me_Load reads its Length; an empty value
	''' becomes DEFAULT_TITLE. If it holds vbCrLf, UpdateCaption leaves its line breaks as they are.
	''' </summary>
	Public TitleStr As String

	''' <summary>
	''' Reset to False in Me_Load and set to True only by TipOpenGenerateNextTip, just before the
	''' form closes.
	''' </summary>
	Public GenerateNextTipFlag As Boolean
	''' <summary>
	''' Holds 0 from the button, or 0, 1, 2 or 5 from the Ctrl hotkeys, passed on through
	''' NextTipType.
	''' </summary>
	Public GenerateNextTipType As Integer

	''' <summary>
	''' Registry value names; each one is written back as soon as the user changes that setting.
	''' </summary>
	Const REG_PICTURE_PATHNAME As String = "OpenTipPicturePathname"
	Const REG_CAPTION_POSITION As String = "OpenTipCaptionPosition"
	Const REG_SHOW_BUBBLE_FLAG As String = "OpenTipShowBubble"
	Const REG_FONT_NAME As String = "OpenTipFontName"
	Const REG_FONT_SIZE As String = "OpenTipFontSize"
	Const REG_FONT_BOLD_FLAG As String = "OpenTipFontBoldFlag"
	Const REG_FONT_ITALIC_FLAG As String = "OpenTipFontItalicFlag"
	Const REG_FORECOLOR As String = "OpenTipForeColor"
	Const REG_BACKCOLOR As String = "OpenTipBackColor"

	Const DEFAULT_TITLE As String = "Open Tip"

    ''' <summary>
    ''' Stored under REG_CAPTION_POSITION. Any other stored value takes the centered Case Else in
    ''' UpdateCaption, but then none of the three menu items is checked.
    ''' </summary>
    Const POSITION_TOP As Integer = 1
    Const POSITION_CENTERED As Integer = 2
    Const POSITION_BOTTOM As Integer = 3

	''' <summary>
	''' Upper bound used when the font size is read at load, and also the last entry of
	''' FontSizeArray.
	''' </summary>
	Const MAX_FONT_SIZE As Integer = 200

	''' <summary>
	''' Stays True until Me_Load has finished; MeResize and Ftt return at once while it is set, so
	''' Resize events raised during setup do no layout.
	''' </summary>
	Dim LoadIpFlag As Boolean = True
    Dim OpenTipShowBubbleFlag As Boolean = True

    ''' <summary>
    ''' Cleared by Ftt once the delayed layout pass is scheduled, so later Activated events do
    ''' nothing.
    ''' </summary>
    Dim ThisFormFtt As Boolean = True 'first time through flag

    ''' <summary>
    ''' Set by a hotkey just before TimerNextTip starts, and read when that timer ticks.
    ''' </summary>
    Dim NextTipType As Integer

	Dim OpenTipCaptionPosition As Integer

	''' <summary>
	''' BubbleHeight, BubbleWidth and the Label fields are set by UpdateCaption and read by
	''' PictureBackground_Paint, which may also reduce BubbleWidth.
	''' </summary>
	Dim BubbleHeight As Integer
	Dim BubbleWidth As Integer

	Dim LabelHeight As Integer
	Dim LabelLeft As Integer
	Dim LabelTop As Integer
	Dim LabelWidth As Integer

	''' <summary>
	''' Refreshed by GetScaleWidthHeight in MeResize and again on every paint; it stays 0 until
	''' MeResize has run once.
	''' </summary>
	Dim MeScaleHeight As Integer
	Dim MeScaleWidth As Integer

	Dim OpenTipBackColor As System.Drawing.Color
	Dim OpenTipForeColor As System.Drawing.Color
	Dim OpenTipFontName As String
	Dim OpenTipFontSize As Single
	Dim OpenTipFontBoldFlag As Boolean
	Dim OpenTipFontItalicFlag As Boolean
	Dim OpenTipPicturePathname As String

    ''' <summary>
    ''' Must stay in ascending order for MeMinus and MePlus to step to the next entry. For example,
    ''' a saved size of 17 goes up to 18 or down to 16.
    ''' </summary>
    Dim FontSizeArray() As Integer = {8, 9, 10, 11, 12, 13, 14, 15, 16, 18, 20, 22, 24, 26, 28, 30, 32, 34, 36, 40, 44, 48, 52, 56, 60, 66, 72, 80, 86, 96, 106, 118, 130, 150, 175, MAX_FONT_SIZE}

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Close()
    End Sub

	''' <summary>
	''' Activated fires every time the form gets focus, but only the first time through leads to any
	''' work.
	''' </summary>
	Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If (ThisFormFtt) Then
            Ftt()
        End If
	End Sub

	''' <summary>
	''' If this is called while LoadIpFlag is still set, ThisFormFtt stays True, so a later
	''' Activated can try again. The timer lets the final DisplayText and MeResize run after the
	''' form has been shown and painted.
	''' </summary>
	Private Sub Ftt()

        If (LoadIpFlag) Then
            Exit Sub
        End If

        ThisFormFtt = False
        MeResize()
        TimerFtt.Start()
    End Sub

	Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		' Undoes the flag that Me_Load sets as its last step.
		OpenTipLoadedFlag = False
	End Sub

	Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Try 
            ' A Ctrl+letter press becomes 1 to 26 because Keys.A is 65; for example, Ctrl+C gives
            ' 67 - 65 + 1 = 3. The close is left to the TimerNextTip tick instead of happening
            ' inside this KeyDown handler.
            If (DynamicHotKeyEnabledFlag) Then
                If (eventArgs.Control) Then

                    Dim HotKeyVal As Integer = eventArgs.KeyValue - System.Windows.Forms.Keys.A + 1
                    If (HotKeyVal = HotKeyValNextTip) Then
                        eventArgs.Handled = True
                        NextTipType = 0
                        TimerNextTip.Start()
                        Exit Sub

                    ElseIf (HotKeyVal = HotKeyValStarTipA) Then
                        eventArgs.Handled = True
                        NextTipType = 1
                        TimerNextTip.Start()
                        Exit Sub

                    ElseIf (HotKeyVal = HotKeyValStarTipB) Then
                        eventArgs.Handled = True
                        NextTipType = 2
                        TimerNextTip.Start()
                        Exit Sub

                    ElseIf (HotKeyVal = HotKeyValStarTipC) Then
                        eventArgs.Handled = True
                        NextTipType = 5
                        TimerNextTip.Start()
                        Exit Sub

                    End If

                End If

            End If

            ' Both the keypad keys and the main-row minus and plus keys change the font size.
            Select Case eventArgs.KeyCode

			Case System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus
                eventArgs.Handled = True
                MeMinus()
                Exit Sub

            Case System.Windows.Forms.Keys.Add, System.Windows.Forms.Keys.Oemplus
                eventArgs.Handled = True
                MePlus()
                Exit Sub

            End Select

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try

	End Sub

	Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try
            ' Kept hidden while fonts, colors and parents are being set, and shown again just
            ' before LoadIpFlag is cleared.
            Me.Visible = False

            LoadIpFlag = True

            GenerateNextTipFlag = False

            HandlerAddCloseFormOnEscapeOrControlQ(Me)

            FormSetIcon(Me, 35)

            ButtonSetPicture(cmdClose, 32, 0)
            ButtonSetPicture(cmdGenerateNextTip, 5, 0)

            OpenTipFontName = RegistryReadString(REG_FONT_NAME, "Arial Black")
            ' The bounds 8 and MAX_FONT_SIZE are the first and last entries of FontSizeArray, so a
            ' saved size always falls inside the steps used by plus and minus.
            OpenTipFontSize = RegistryReadSingleWithRange(REG_FONT_SIZE, 8, MAX_FONT_SIZE, MAX_FONT_SIZE)
            OpenTipFontBoldFlag = RegistryReadBoolean(REG_FONT_BOLD_FLAG, False)
            OpenTipFontItalicFlag = RegistryReadBoolean(REG_FONT_ITALIC_FLAG, False)

            OpenTipBackColor = RegistryReadColor(REG_BACKCOLOR, System.Drawing.Color.Gray)
            OpenTipForeColor = RegistryReadColor(REG_FORECOLOR, System.Drawing.Color.Black)

            With lblMainCaption
                .Font = FontChangeNameSizeBoldItalic(.Font, OpenTipFontName, OpenTipFontSize, OpenTipFontBoldFlag, OpenTipFontItalicFlag)
                .ForeColor = OpenTipForeColor
            End With

            Me.BackColor = OpenTipBackColor

            If (Not (TitleStr.Length > 0)) Then
                TitleStr = DEFAULT_TITLE
            End If

            ' This runs before the caption position, bubble flag and scale sizes are loaded, so
            ' its UpdateCaption uses the field defaults. The TimerFtt pass repeats it with the
            ' loaded values.
            DisplayText()

            MenuSetIcon(mnuCloseWindow, 32)

            ' SlaveModeFlag is a shared flag; when it is set, this form offers no Generate Next
            ' Tip button.
            cmdGenerateNextTip.Visible = (Not SlaveModeFlag)

            OpenTipPicturePathname = RegistryReadString(REG_PICTURE_PATHNAME, "")

            OpenTipLoadPicture()

            OpenTipCaptionPosition = RegistryReadInt32(REG_CAPTION_POSITION, POSITION_CENTERED)

            OpenTipShowBubbleFlag = RegistryReadBoolean(REG_SHOW_BUBBLE_FLAG, True)

            ' The location is turned from form coordinates into PictureBackground coordinates
            ' before Parent changes, so the control keeps the same place on screen.
            With lblMainCaption
                .Location = PictureBackground.PointToClient(Me.PointToScreen(.Location))
                .Parent = PictureBackground
            End With

            With imageWebSite
                .Location = PictureBackground.PointToClient(Me.PointToScreen(.Location))
                .Parent = PictureBackground
            End With

            Me.Visible = True

            ' Must be cleared before Ftt, or Ftt would return without scheduling the layout pass.
            LoadIpFlag = False

            Ftt()

            ' Set last, so it stays unset if any earlier step throws.
            OpenTipLoadedFlag = True

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try

	End Sub

	''' <summary>
	''' Sets the window title to "Description - Title" and the caption text, then lets UpdateCaption
	''' move the caption to its final place; the LabelCenterX call is replaced by that placement.
	''' </summary>
	Private Sub DisplayText()
		Try 
			Me.Text = PassedRotationRec.Description & " - " & TitleStr

			With lblMainCaption
                .Text = Ampersand(TitleStr)

                .AutoSize = True
            End With

            LabelCenterX(lblMainCaption, MeScaleWidth)

            UpdateCaption()

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try


	End Sub

	Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		MeResize()
	End Sub

	''' <summary>
	''' Places the bottom row of buttons from right to left: Close 16 pixels in from the right and
	''' bottom, Plus 8 pixels to its left, Minus 2 pixels left of Plus, then Customize and Generate
	''' Next Tip 8 pixels apart. For example, with a width of 600 and Close 80 wide, Close goes at
	''' left 504.
	''' </summary>
	Private Sub MeResize()

		Dim ButtonLeft As Integer
		Dim ButtonTop As Integer

		Try 
			If (LoadIpFlag) Then
                Exit Sub
            End If

            GetScaleWidthHeight(Me, MeScaleWidth, 300, MeScaleHeight, 200)

            ' The image is centered across the form 16 pixels above the bottom; SetBounds changes
            ' only X and Y, so the zero size arguments are ignored.
            ButtonLeft = (MeScaleWidth - imageWebSite.Width) \ 2
            ButtonTop = MeScaleHeight - imageWebSite.Height - 16
            imageWebSite.SetBounds(ButtonLeft, ButtonTop, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)

            'move the "Close" button
            ButtonLeft = MeScaleWidth - cmdClose.Width - 16
            ButtonTop = MeScaleHeight - cmdClose.Height - 16
            CenterRout.ButtonMove(cmdClose, ButtonLeft, ButtonTop, -1)

            ButtonLeft = ButtonLeft - 8 - cmdPlus.Width
            ' Plus and Minus sit one pixel lower than the other buttons.
            CenterRout.ButtonMove(cmdPlus, ButtonLeft, ButtonTop + 1, -1)

            ButtonLeft = ButtonLeft - 2 - cmdMinus.Width
            CenterRout.ButtonMove(cmdMinus, ButtonLeft, ButtonTop + 1, -1)

            'move the "Customize" button
            ButtonLeft = ButtonLeft - 8 - cmdCustomize.Width
            CenterRout.ButtonMove(cmdCustomize, ButtonLeft, ButtonTop, -1)

            'move the "Generate Next Tip" button
            ButtonLeft = ButtonLeft - 8 - cmdGenerateNextTip.Width
            CenterRout.ButtonMove(cmdGenerateNextTip, ButtonLeft, ButtonTop, -1)

            ' PictureBackground fills the client area, and the caption and image now live inside
            ' it.
            PictureBackground.SetBounds(0, 0, MeScaleWidth, MeScaleHeight)

            UpdateCaption()

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try


	End Sub

    Private Sub imageWebSite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imageWebSite.Click
        ShellDocument("https://www.square-dance-site.example/", 0)
	End Sub

	''' <summary>
	''' BrowseForImageFile updates OpenTipPicturePathname, and a cancel leaves nothing changed. The
	''' path is saved before the image is loaded, so a file that fails to load stays saved and is
	''' reported again on the next load.
	''' </summary>
	Private Sub MeBackgroundSelect()
		Dim OkayFlag As Boolean
		Try 
			BrowseForImageFile(OpenTipPicturePathname, OkayFlag, 2)

            If (Not OkayFlag) Then
                Exit Sub
            End If

            Call RegistryWriteString(REG_PICTURE_PATHNAME, OpenTipPicturePathname)

            OpenTipLoadPicture()

            UpdateCaption()

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try


	End Sub

	''' <summary>
	''' The old image is taken out of the picture box before it is disposed, so the box never holds
	''' a disposed image. Image.FromFile keeps the file open until the image is disposed, which
	''' happens on the next call here.
	''' </summary>
	Private Sub OpenTipLoadPicture()
		Try 
			mnuClearBackgroundPicture.Enabled = False

            With PictureBackground
                Dim OldImage As System.Drawing.Image = .Image
                .Image = Nothing
                If (OldImage IsNot Nothing) Then
                    OldImage.Dispose()
                End If
                If (OpenTipPicturePathname.Length > 0) Then
                    .Image = System.Drawing.Image.FromFile(OpenTipPicturePathname)
                End If
            End With

            ' The menu item is disabled first, so if FromFile throws, the clear-picture item stays
            ' disabled.
            mnuClearBackgroundPicture.Enabled = (OpenTipPicturePathname.Length > 0)

        Catch excep As Exception
            ExceptionMessage(excep, "Pathname = " & OpenTipPicturePathname)
        End Try


	End Sub

	''' <summary>
	''' Saves an empty path; OpenTipLoadPicture then disposes the image and leaves the box empty.
	''' </summary>
	Private Sub MeBackgroundClear()

		Try 
			OpenTipPicturePathname = ""

            RegistryWriteString(REG_PICTURE_PATHNAME, OpenTipPicturePathname)

            OpenTipLoadPicture()

            UpdateCaption()

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try


	End Sub

	''' <summary>
	''' OpenTipGetCaption edits TitleStr, and a cancel changes nothing. RemoteUpdateOpenTip receives
	''' the new title before the caption and layout are redone.
	''' </summary>
	Private Sub MeSetText()
		Dim OkayFlag As Boolean
		Try 
			OpenTipGetCaption(Me, TitleStr, OkayFlag)

            If (Not OkayFlag) Then
                Exit Sub
            End If

            RemoteUpdateOpenTip(Me, PassedRotationRec, TitleStr)

            DisplayText()

            MeResize()

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try

	End Sub

	''' <summary>
	''' Saves the new flag and redraws; the ellipse itself is drawn only in PictureBackground_Paint.
	''' </summary>
	Private Sub MeToggleBubble()
        OpenTipShowBubbleFlag = (Not OpenTipShowBubbleFlag)
        RegistryWriteBoolean(REG_SHOW_BUBBLE_FLAG, OpenTipShowBubbleFlag)
        UpdateCaption()
	End Sub

	''' <summary>
	''' Sets the caption text and places the caption for the current position and bubble setting. It
	''' also stores the sizes that PictureBackground_Paint uses for the ellipse.
	''' </summary>
	Private Sub UpdateCaption()
		Dim NoBubbleFlag As Boolean
		Dim Eh As Single
		Dim Ew As Single
		Dim LBottom As Integer
		Dim LRight As Integer

		Try 
			' Only a single-line title is measured. lblHidden gets the same font and text so its
			' automatic width shows how wide the title would be on one line.
			If (VB.InStr(TitleStr, vbCrLf) <= 0) Then
				lblHidden.Font = lblMainCaption.Font
				lblHidden.Text = TitleStr
				lblHidden.AutoSize = True
				Dim WidthNeeded As Integer = 1
                ' If the title is wider than 90% of the form, it is split into two lines at the
                ' space nearest its middle.
                If (lblHidden.Width <= (Me.Width * 0.9)) Then
                    lblMainCaption.Text = Ampersand(TitleStr)
                Else

                    ' The two spaces of padding at each end make sure the search below meets a
                    ' space. For a one-word title it stops in the padding, which leaves one of the
                    ' two lines empty.
                    Dim DummyStr As String = "  " & TitleStr & "  "
                    Dim TopStr As String = ""
					Dim BottomStr As String = ""
					Dim Center As Integer = DummyStr.Length \ 2
					Dim StringUp As Integer = Center
					Dim StringDown As Integer = Center

					' Moves outward from the middle one character each way until either side
					' reaches a space. For example, "  Allemande Left  " has 18 characters and a
					' middle of 9; index 11 is a space, so the lines become "Allemande" and
					' "Left".
					While (DummyStr.Chars(StringUp) <> " ") And (DummyStr.Chars(StringDown) <> " ")
						StringUp = StringUp - 1
						StringDown = StringDown + 1
					End While

					If (DummyStr.Chars(StringUp) = " ") Then
						TopStr = DummyStr.Substring(0, StringUp)
						BottomStr = DummyStr.Substring(StringUp + 1)
					Else
						TopStr = DummyStr.Substring(0, StringDown)
						BottomStr = DummyStr.Substring(StringDown + 1)
					End If

					DummyStr = Ampersand(TopStr.Trim & vbCrLf & BottomStr.Trim)
                    lblMainCaption.Text = DummyStr

                End If
            End If

            mnuBubbleAroundCaption.Checked = OpenTipShowBubbleFlag
            mnuCaptionAtTop.Checked = (OpenTipCaptionPosition = POSITION_TOP)
            mnuCaptionCentered.Checked = (OpenTipCaptionPosition = POSITION_CENTERED)
            mnuCaptionAtBottom.Checked = (OpenTipCaptionPosition = POSITION_BOTTOM)

            ' With the 16-pixel margin from MeResize, LRight works out to the full width and
            ' LBottom is the top of the button row, so the caption is centered in the area above
            ' the buttons.
            With cmdClose
                LBottom = .Top
                LRight = .Left + .Width + 16
            End With

            NoBubbleFlag = (Not OpenTipShowBubbleFlag)

            With lblMainCaption
                LabelHeight = .Height
                LabelWidth = .Width
            End With

            ' Because cos 45° = sin 45° ≈ 0.7071, this multiplies each label side by √2, giving an
            ' ellipse that passes through the label's corners; the cos 0 and sin 90° factors are
            ' 1. For example, a 200×50 label gives a 283×71 bubble.
            Ew = Convert.ToSingle(LabelWidth / Math.Cos(45 * 3.141592653 / 180))
            Eh = Convert.ToSingle(LabelHeight / Math.Sin(45 * 3.141592653 / 180))
            BubbleHeight = Eh * Math.Cos(0)
            BubbleWidth = Ew * Math.Sin(90 * 3.141592653 / 180)

            Select Case OpenTipCaptionPosition

            ' At the top, the caption is pushed down by half the extra bubble height plus 8. For
            ' example, (71 - 50) \ 2 = 10, plus 8 gives 18, which puts the ellipse's top edge
            ' about 8 pixels down.
            Case POSITION_TOP
                If (OpenTipShowBubbleFlag) Then
                    LabelTop = (BubbleHeight - LabelHeight) \ 2
                    If (LabelTop < 0) Then
                        LabelTop = 0
                    End If
                    LabelTop = LabelTop + 8
                Else
                    LabelTop = 0
                End If
            ' At the bottom, the same offset is measured upward from the top of the button row.
            Case POSITION_BOTTOM
                If (OpenTipShowBubbleFlag) Then
                    LabelTop = (BubbleHeight - LabelHeight) \ 2
                    If (LabelTop < 0) Then
                        LabelTop = 0
                    End If
                    LabelTop = LBottom - lblMainCaption.Height - LabelTop - 8
                Else
                    LabelTop = LBottom - lblMainCaption.Height
                End If

            ' The centered position ignores the bubble and centers the caption vertically above
            ' the buttons.
            Case Else
                LabelTop = (LBottom - lblMainCaption.Height) \ 2

            End Select

            LabelLeft = (LRight - lblMainCaption.Width) \ 2

            LabelMove(lblMainCaption, LabelLeft, LabelTop, -1)

            lblMainCaption.Refresh()

            'move the background picture to the back
            PictureBackground.SendToBack()

            lblMainCaption.SendToBack()

            Me.Refresh()

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try

	End Sub

	''' <summary>
	''' Saves the position and redraws; the menu check marks are updated inside UpdateCaption.
	''' </summary>
	Private Sub CaptionChangePosition(ByVal NewCaptionPosition As Integer)

		OpenTipCaptionPosition = NewCaptionPosition
		RegistryWriteInt32(REG_CAPTION_POSITION, OpenTipCaptionPosition)

        UpdateCaption()
    End Sub

	Private Sub mnuEditCaption_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditCaption.Click
		MeSetText()
	End Sub

	Private Sub mnuCaptionAtTop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCaptionAtTop.Click
		CaptionChangePosition(POSITION_TOP)
	End Sub

	Private Sub mnuCaptionCentered_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCaptionCentered.Click
		CaptionChangePosition(POSITION_CENTERED)
	End Sub

	Private Sub mnuCaptionAtBottom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCaptionAtBottom.Click
		CaptionChangePosition(POSITION_BOTTOM)
	End Sub

	Private Sub mnuBubbleAroundCaption_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBubbleAroundCaption.Click
		MeToggleBubble()
	End Sub

	Private Sub mnuSetBackgroundPicture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSetBackgroundPicture.Click
		MeBackgroundSelect()
	End Sub

	Private Sub mnuCloseWindow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCloseWindow.Click
		Close()
	End Sub

	Private Sub mnuClearBackgroundPicture_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuClearBackgroundPicture.Click
		MeBackgroundClear()
	End Sub


	Private Sub mnuFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFont.Click
		MeChangeFont()
	End Sub

	Private Sub mnuForeColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuForeColor.Click
		MeChangeForeColor()
	End Sub

	''' <summary>
	''' Whatever OpenTipForeColor holds after the dialog returns is saved and used both for the
	''' caption text and for the ellipse pen.
	''' </summary>
	Private Sub MeChangeForeColor()
		Try 
			ColorDialogX.ColorDialog(OpenTipForeColor, True)

            RegistryWriteColor(REG_FORECOLOR, OpenTipForeColor)

            lblMainCaption.ForeColor = OpenTipForeColor

            UpdateCaption()

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try

	End Sub

	''' <summary>
	''' Only an OK from the dialog saves all four font settings and rebuilds the caption font.
	''' </summary>
	Private Sub MeChangeFont()
		Dim OkayFlag As Boolean
		Try 
			FontDialogWithBoldAndItalic(OpenTipFontName, OpenTipFontSize, OpenTipFontBoldFlag, OpenTipFontItalicFlag, OkayFlag, 0)

            If (OkayFlag) Then
                RegistryWriteString(REG_FONT_NAME, OpenTipFontName)
                RegistryWriteSingle(REG_FONT_SIZE, OpenTipFontSize)
                RegistryWriteBoolean(REG_FONT_BOLD_FLAG, OpenTipFontBoldFlag)
                RegistryWriteBoolean(REG_FONT_ITALIC_FLAG, OpenTipFontItalicFlag)
                With lblMainCaption
                    .Font = FontChangeNameSizeBoldItalic(.Font, OpenTipFontName, OpenTipFontSize, OpenTipFontBoldFlag, OpenTipFontItalicFlag)
                End With
                UpdateCaption()
			End If

		Catch excep As Exception
			ExceptionMessage(excep, "")
		End Try

	End Sub

	''' <summary>
	''' Changing the back color does not move the caption, so no UpdateCaption call is needed.
	''' </summary>
	Private Sub mnuBackColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBackColor.Click
		Try 
			ColorDialogX.ColorDialog(OpenTipBackColor, True)

            RegistryWriteColor(REG_BACKCOLOR, OpenTipBackColor)

            Me.BackColor = OpenTipBackColor

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try


	End Sub

	''' <summary>
	''' The timer is stopped first so this pass runs only once.
	''' </summary>
	Private Sub TimerFtt_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerFtt.Tick
		TimerFtt.Stop()
        DisplayText()
        MeResize()
        SetFocusTo(cmdClose)
    End Sub

	''' <summary>
	''' Shows the context menu near the middle of the form, with ToolStripMenuItem4 and the close
	''' item hidden. ContextMenuStrip1_Closed shows them again for later right-click use.
	''' </summary>
	Private Sub cmdCustomize_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCustomize.Click
		Dim ButtonLeft As Integer
		Dim ButtonTop As Integer

		ButtonLeft = (MeScaleWidth - ContextMenuStrip1.Width) \ 2
        ButtonTop = (MeScaleHeight - ContextMenuStrip1.Height) \ 2

        ToolStripMenuItem4.Visible = False
        mnuCloseWindow.Visible = False

        ContextMenuStrip1.Show(Me, ButtonLeft, ButtonTop)

    End Sub

    Private Sub ContextMenuStrip1_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles ContextMenuStrip1.Closed
        ToolStripMenuItem4.Visible = True
        mnuCloseWindow.Visible = True
    End Sub

	''' <summary>
	''' The public fields are set before Close, so they hold the request by the time FormClosed
	''' runs.
	''' </summary>
	Private Sub TipOpenGenerateNextTip(ByVal PassedTipType As Integer)

		GenerateNextTipFlag = True
		GenerateNextTipType = PassedTipType
		Me.Close()

	End Sub

	Private Sub cmdGenerateNextTip_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGenerateNextTip.Click
		TipOpenGenerateNextTip(0)
    End Sub

	''' <summary>
	''' Stopped first so that each hotkey press closes the form only once.
	''' </summary>
	Private Sub TimerControlG_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerNextTip.Tick
		TimerNextTip.Stop()
        TipOpenGenerateNextTip(NextTipType)
    End Sub

    Private Sub cmdMinus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMinus.Click
        MeMinus()
    End Sub

    ''' <summary>
    ''' The static BusyFlag, which is separate from MePlus's, ignores a call made while one is
    ''' already running. The search goes down from the largest entry to the first one below the
    ''' current size; at 8 nothing is smaller, so nothing changes.
    ''' </summary>
    Private Sub MeMinus()

        Static BusyFlag As Boolean = False

        If (BusyFlag) Then
            Exit Sub
        Else
            BusyFlag = True
        End If

        Try
            Dim TestFontSize As Single = OpenTipFontSize
            Dim OkayToChangeFont As Boolean = False

            For n As Integer = FontSizeArray.Length - 1 To 0 Step -1
                If (TestFontSize > FontSizeArray(n)) Then
                    OkayToChangeFont = True
                    TestFontSize = FontSizeArray(n)
                    Exit For
                End If
            Next n

            If (OkayToChangeFont) Then
                SetFontSize(TestFontSize)
            End If

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try

        ' Reset after the Try block, so it is cleared even when an exception was caught.
        BusyFlag = False
    End Sub

    Private Sub cmdPlus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPlus.Click
        MePlus()
	End Sub

    Private Sub MePlus()

        'This function is no longer reentrant, so just ignore
        'reentered calls (since probably to handle keys
        'that were entered "too fast")
        Static BusyFlag As Boolean = False

        If (BusyFlag) Then
            Exit Sub
        Else
            BusyFlag = True
        End If

        Try
            Dim TestFontSize As Single = OpenTipFontSize
            Dim OkayToChangeFont As Boolean = False

            ' Goes up to the first entry above the current size; at MAX_FONT_SIZE nothing is
            ' larger, so the size stays.
            For n As Integer = 0 To FontSizeArray.Length - 1
                If (TestFontSize < FontSizeArray(n)) Then
                    OkayToChangeFont = True
                    TestFontSize = FontSizeArray(n)
                    Exit For
                End If
            Next n

            If (OkayToChangeFont) Then
                SetFontSize(TestFontSize)
            End If

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try
        BusyFlag = False
    End Sub

    ''' <summary>
    ''' Saves the size, rebuilds the caption font with the other saved font settings, and redraws so
    ''' the ellipse is sized to the new caption.
    ''' </summary>
    Private Sub SetFontSize(ByVal Fs As Single)

        Try
            OpenTipFontSize = Fs
            RegistryWriteSingle(REG_FONT_SIZE, OpenTipFontSize)
            With lblMainCaption
                .Font = FontChangeNameSizeBoldItalic(.Font, OpenTipFontName, OpenTipFontSize, OpenTipFontBoldFlag, OpenTipFontItalicFlag)
            End With
            UpdateCaption()

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try

    End Sub

    ''' <summary>
    ''' Draws the ellipse centered on the caption with the fore color, using the sizes set by
    ''' UpdateCaption.
    ''' </summary>
    Private Sub PictureBackground_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBackground.Paint

        Try

            Dim RectLeft As Integer
            Dim RectTop As Integer

            Dim LabelCenterVert As Integer
            Dim LabelCenterHoriz As Integer

            Dim R As Rectangle

            If (OpenTipShowBubbleFlag) Then

                LabelCenterVert = LabelTop + LabelHeight / 2
                LabelCenterHoriz = LabelLeft + LabelWidth / 2

                RectTop = LabelCenterVert - BubbleHeight / 2
                RectLeft = LabelCenterHoriz - BubbleWidth / 2

                ' If the ellipse would start left of 0, its width shrinks by twice the overflow so
                ' its center stays put. For example, a center of 100 with width 283 gives left
                ' -41, then width 201 at left 0. BubbleWidth keeps that value until the next
                ' UpdateCaption.
                If (RectLeft < 0) Then
                    BubbleWidth = BubbleWidth + 2 * RectLeft
                    RectLeft = 0
                End If

                R = New Rectangle(RectLeft, RectTop, BubbleWidth, BubbleHeight)

                Using BubblePen As New Pen(OpenTipForeColor, 2)
                    e.Graphics.DrawEllipse(BubblePen, R)
                End Using

            End If

            ' Refreshed here because the squares on the right are placed from the current width.
            GetScaleWidthHeight(Me, MeScaleWidth, 300, MeScaleHeight, 200)

            ' Draws four 33-pixel outlined squares with 4-pixel pens, two overlapping pairs inset
            ' 24 and 40 pixels from the top-left and top-right corners.
            e.Graphics.DrawRectangle(New Pen(Color.Red, 4), 24, 24, 33, 33)
            e.Graphics.DrawRectangle(New Pen(Color.Lime, 4), 40, 40, 33, 33)
            e.Graphics.DrawRectangle(New Pen(Color.Yellow, 4), MeScaleWidth - 33 - 24, 24, 33, 33)
            e.Graphics.DrawRectangle(New Pen(Color.Cyan, 4), MeScaleWidth - 33 - 40, 40, 33, 33)

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try



    End Sub

    'added Version 4.0.2 20070528
    Public Sub InvokeClose()
        ' Lets other code close the form; this still goes through Me_FormClosed, which clears
        ' OpenTipLoadedFlag.
        Me.Close()
    End Sub

End Class
End Namespace
