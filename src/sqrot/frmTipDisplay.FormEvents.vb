' Runs the tip display window: it loads settings, lays out the controls, moves between tips and
' saves settings on close. Me_Load reads registry settings and hides most parts of the window. The
' first Activated or Shown event then finishes setup once, and only after that does Me_Resize pass
' resizes on to MeResize. ChangeTip, MeRefresh and the menu handlers all lead to TipDisplayInit,
' which rebuilds the page for TipToDisplay. Static Boolean locals stop each guarded routine from
' re-entering itself, and the form-level flags ThisFormFtt, LoadIpFlag and
' SQROTX.TipDisplayLoadedFlag control which steps run during startup.
#Region "Imports"
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports My.Resources

#End Region

Namespace sqrot
Partial Friend Class frmTipDisplay
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Ignores any tip number outside 1..SQROTX.NumberOfTips. For example, with 10 tips, choosing
	''' Next on tip 10 calls ChangeTip(11), which returns without changing anything. Otherwise it
	''' stores the number in TipToDisplay, rebuilds the page through TipDisplayInit and puts focus
	''' back on the display.
	''' </summary>
	Public Sub ChangeTip(ByVal NewTipNumber As Integer)
		'==============================================
		'%%%%% CHANGE THE TIP DISPLAY TO NEWTIPNUMBER %%%%%
		'==============================================

		If NewTipNumber < 1 Then Exit Sub
		If NewTipNumber > SQROTX.NumberOfTips Then Exit Sub

		'%%%%% A Reentrancy %%%%%
		Static FtHs As Boolean = False

		' A Static local in an instance method keeps its value between calls on the same form, so
		' a call made while an earlier one is still running returns at once.
		If FtHs Then Exit Sub
		FtHs = True

		Try
			TipToDisplay = NewTipNumber
            TipDisplayInit()
            TipDisplaySetFocus()
        Catch excep As Exception
            ExceptionRout.ExceptionMessage(excep, "")
        End Try
        ' The flag is cleared after the Try block, so an exception caught during the rebuild does
        ' not leave ChangeTip locked for good.
        FtHs = False
	End Sub
	
    Private Sub mnuSwapCouples_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSwapCouples.Click
        MeSwapTwoCouples()
    End Sub

    Private Sub mnuSwapSquares_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSwapSquares.Click
        MeSwapTwoSquares()
    End Sub

    ''' <summary>
    ''' The static guard matters because this handler calls Me.Activate() itself, which can raise
    ''' Activated again in the middle of setup.
    ''' </summary>
    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated, Me.Shown
        '^^^^^ A Reentrancy Toggle ^^^
        Static TmeRtnTableRunning As Boolean = False

        If TmeRtnTableRunning Then Exit Sub
        TmeRtnTableRunning = True
        Try
            ' Activated fires each time the window gets focus (Shown too, for when no window manager
            ' activates it). Me_Load sets ThisFormFtt, so this setup runs only once. While
            ' SQROTX.TipNextIpFlag is set, the setup waits for a later activation.
            If ThisFormFtt And Not SQROTX.TipNextIpFlag Then
                ' Cleared before any other step, so an Activated event raised during setup, or any
                ' later activation, skips this whole block.
                ThisFormFtt = False
                ' The form stays hidden while it is laid out and the page is built, and it is
                ' shown again near the end of this block.
                Visible = False
                ' Seeds LastWindowState with the current state, so MeResize does not see a
                ' window-state change on its first pass and does not call MeCheckHtmlPageFits.
                LastWindowState = WindowState
                ' Called directly because Me_Resize ignores resizes until
                ' SQROTX.TipDisplayLoadedFlag is set a few lines below.
                MeResize()
                MeRefresh()
                UpdateFullHeightMode()
                With WebBrowserName
                    ' Both browsers share one PreviewKeyDown handler. Because this block runs
                    ' once, the handler is attached only once per browser.
                    AddHandler .PreviewKeyDown, AddressOf WebBrowserPreviewKeyDown
                    .IsWebBrowserContextMenuEnabled = False
                    .ContextMenuStrip = Nothing
                End With
                With WebBrowserSquare
                    AddHandler .PreviewKeyDown, AddressOf WebBrowserPreviewKeyDown
                    .IsWebBrowserContextMenuEnabled = False
                    .ContextMenuStrip = Nothing
                End With

                SQROTX.FormRotation.RotationWindowHide()
                Me.Activate()
                ' CrtX$ Make the bottom combo boxes have
                ' The same font size as the top ones.
                Me.MeComboBoxFontsizeInit(ComboBoxNameName, PassedTipDisplayRec.Name.TextFontSize)
                ' Each combo box starts from the matching font size or column count in the Name or
                ' Square part of PassedTipDisplayRec.
                Me.MeComboBoxFontsizeInit(ComboBoxNameSquare, PassedTipDisplayRec.Name.NumberFontSize)
                Me.MeComboBoxFontsizeInit(ComboBoxNameHeader, PassedTipDisplayRec.Name.HeaderFontSize)
                Me.MeComboBoxColumnsInit(ComboBoxNameColumns, PassedTipDisplayRec.Name.NumColumns)

                Me.MeComboBoxFontsizeInit(ComboBoxSquareName, PassedTipDisplayRec.Square.TextFontSize)
                Me.MeComboBoxFontsizeInit(ComboBoxSquareHeader, PassedTipDisplayRec.Square.HeaderFontSize)
                Me.MeComboBoxColumnsInit(ComboBoxSquareColumns, PassedTipDisplayRec.Square.NumColumns)

                ' TimerCheckHeightSemphore is also raised once in Me_Load, so a full startup
                ' raises it twice before the timer starts here.
                TimerCheckHeightSemphore += 1
                TimerCheckHeight.Start()
                ' Once this is False, MeResize also calls AfterPageChange after each layout pass.
                LoadIpFlag = False
                ' From here on, Me_Resize passes each resize on to MeResize.
                SQROTX.TipDisplayLoadedFlag = True
                Visible = True
                ' Called a second time now that the form is visible. The first call ran while the
                ' form was hidden.
                UpdateFullHeightMode()
            End If
        Catch excep As Exception
            ' Makes sure a failure during setup does not leave the window invisible.
            Me.Visible = True
            ExceptionRout.ExceptionMessage(excep, "")
        End Try
        TmeRtnTableRunning = False
    End Sub
    ''' <summary>
    ''' Sets the two display menu checks from TipDisplayType, where 1 means by square and 2 means by
    ''' name, then rebuilds the page. With TipDisplayType = 2, only mnuDispByName is checked, and
    ''' any other value leaves both unchecked.
    ''' </summary>
    Private Sub MeRefresh()
        '^^^^^ A Reentrancy Toggle ^^^
        Static MpRtnTableRunning As Boolean = False

        If MpRtnTableRunning Then Exit Sub
        MpRtnTableRunning = True
        Try
            ' TipDisplayInit sets GenerationIpFlag to True and back to False itself. Clearing it
            ' here resets it before that call.
            GenerationIpFlag = False
            mnuDispBySquare.Checked = TipDisplayType = 1
            mnuDispByName.Checked = TipDisplayType = 2
            TipDisplayInit()
        Catch excep As Exception
            ExceptionRout.ExceptionMessage(excep, "")
        End Try
        MpRtnTableRunning = False
    End Sub

    ''' <summary>
    ''' Runs before the first activation. Setting ThisFormFtt and LoadIpFlag here makes Me_Activated
    ''' finish the setup and keeps MeResize from calling AfterPageChange until then.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Try
            ThisFormFtt = True
            LoadIpFlag = True
            lblHelpFullHeight.Visible = False
            lblHelpFullHeight.BackColor = System.Drawing.Color.White
            ReturnCommand = SQROTX.ReturnCommandEnum.NoCommand
            ProtectedFlag = False
            SetPictureRout.FormSetIcon(Me, 8)
            MeInitTopArea()
            PreviousDeltaMinute = -1
            InitTopAndBot()
            panelTop.BackColor = System.Drawing.Color.White
            panelTipGenerationTime.BackColor = System.Drawing.SystemColors.Control
            'UPGRADE_ISSUE: Constant vbSilver was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
            PanelAutoClose.BackColor = System.Drawing.SystemColors.Control
            panelWeighted.BackColor = System.Drawing.SystemColors.Control
            PanelName.BackColor = System.Drawing.Color.White
            PanelSquare.BackColor = System.Drawing.Color.White
            PanelMinusPlus.BackColor = System.Drawing.Color.White
            StatusStrip1.BackColor = System.Drawing.SystemColors.Control
            mnuGenerateNextTip.Visible = False
            imageLocked.Visible = False
            lblProtectMode.Visible = False
            ToolbarProtected.Visible = False
            ToolbarFullHeight.Visible = False
            ' The HTML source menu item is shown only in administrator mode.
            mnuShowHtmlSource.Visible = SQROTX.AdministratorModeFlag
            lblTipTimeValue.Text = ""
            lblTipNumber.Text = ""
            lblPage.Text = ""
            lblPage.Visible = False
            lblTipType.Text = ""
            lblComment.Text = AmpersandX.Ampersand(SQROTX.TipDisplayTopComment)
            Text = PassedRotationRec.Description
            ' The browsers and the option panels start hidden and are not made visible anywhere in
            ' this file.
            WebBrowserSquare.Visible = False
            WebBrowserName.Visible = False
            PanelName.Visible = False
            PanelSquare.Visible = False
            PanelMinusPlus.Visible = False

            ' CrtX$ Set the Registry read defaults
            ' ==================================================
            TipDisplayType = RegistryX.RegistryReadInt16(REG_TYPE, 2)
            FullHeightFlag = RegistryX.RegistryReadBoolean(REG_FULL_HEIGHT, False)

            ' The page rate and overlap are read with their own minimum, maximum and default
            ' constants.
            PageRateMs = RegistryX.RegistryReadInt32WithRange(REG_PAGE_RATE, PAGE_RATE_MIN, PAGE_RATE_MAX, PAGE_RATE_DEFAULT)
            PageOverlap = RegistryX.RegistryReadInt32WithRange(REG_PAGE_OVERLAP, PAGE_OVERLAP_MIN, PAGE_OVERLAP_MAX, PAGE_OVERLAP_DEFAULT)
            RotateColorsFlag = RegistryX.RegistryReadBoolean(REG_ROTATE_COLORS_FLAG, False)
            mnuDisplayUseRotatingColors.Checked = RotateColorsFlag

            SetPictureRout.MenuSetIcon(mnuStat1, 29)
            SetPictureRout.MenuSetIcon(mnuStat2, 29)
            SetPictureRout.MenuSetIcon(mnuEditThisRotation1, 22)
            SetPictureRout.MenuSetIcon(mnuEditThisRotation2, 22)
            SetPictureRout.MenuSetIcon(mnuEditRotationDatabase1, 97)
            SetPictureRout.MenuSetIcon(mnuEditRotationDatabase2, 97)
            SetPictureRout.MenuSetIcon(mnuUndoLastTip, 10)
            SetPictureRout.MenuSetIcon(mnuAutoResize, 51)

            ' The remote-access timer ticks every 3000 ms, which is 3 seconds.
            TimerRemoteAccess.Interval = 3000
            StatusStripRout.StatusStripItemCreate(StatusStrip1, "DummyLeft", 8)
            ' The remote-access status item gets an icon from the master image list and starts
            ' hidden.
            StatusStripRout.StatusStripItemCreate(StatusStrip1, SS_REMOTE_ACCESS, 0)
            StatusStripRout.StatusStripItemAddIcon(StatusStrip1, SS_REMOTE_ACCESS, SQROTX.MasterImageList, 117)
            StatusStripRout.StatusStripItemVisible(StatusStrip1, SS_REMOTE_ACCESS, False)
            ToolbarInitialize()
            MeConfigureAutoClose()
            ' In slave mode, some features are hidden right after the toolbar and auto-close
            ' setup.
            If SlaveX.SlaveModeFlag Then SlaveHideFunctionality()

            ' Restores the saved form properties under Me.Name. Me_FormClosed saves them under the
            ' same key.
            FormPropertiesNewX.FormPropertiesRestoreNew(Me, Me.Name, 4)

            TimerCheckHeightSemphore += 1
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only a close started by the user is blocked. Closes with any other CloseReason go
            ' ahead even in protected mode.
            If eventArgs.CloseReason = CloseReason.UserClosing Then
                ' A disabled Close menu item is the sign used here that protected mode is on.
                If Not mnuClose.Enabled Then
                    eventArgs.Cancel = True
                    Dim QuestionNative As String = "Protected Mode must be turned off" _
                                                & vbCrLf + "before window can be closed."
                    MyMsgBox2X.MyMsgBox2NoReturn(QuestionNative, MsgBoxStyle.Information, "Tip Display", MyMsgBox2X.MMB2.ME, 0, 0, 0, "", "", "")
                    Exit Sub
                End If
            End If
        Catch excep As Exception
            ExceptionRout.ExceptionMessage(excep, "")
        End Try
    End Sub

    ''' <summary>
    ''' Resizes that happen during load and before the first activation finishes are ignored.
    ''' </summary>
    Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If SQROTX.TipDisplayLoadedFlag Then MeResize()
    End Sub

    ''' <summary>
    ''' Lays the form out from top to bottom: toolbars, panelTop, the two browsers filling the
    ''' middle, then the bottom row. For example, with ScaleHeight 600, panelTop ending at 90 and a
    ''' 24-pixel generation panel, each browser gets 600 - 90 - 26 = 484 pixels of height.
    ''' </summary>
    Private Sub MeResize()
        Dim ScaleHeight As Integer
        Dim TopOffset, LeftOffset As Integer, CurrentWidth, CurrentHeight As Integer
        Dim MaximizeChangedFlag As Boolean
        Try
            ' Fills ScaleWidth and ScaleHeight, which set every position below.
            Misc.GetScaleWidthHeight(Me, ScaleWidth, 145, ScaleHeight, 105)

            ' CrtX$ Move the Toolbar1
            '=======================
            Call CenterRout.ToolbarMove(Toolbar1, 8, MainMenu1.Top + MainMenu1.Height, -1)
            Call CenterRout.ToolbarMove(ToolbarFullHeight, 8, MainMenu1.Top + MainMenu1.Height, -1)

            lblComment.Top = lblTipNumber.Top + lblTipNumber.Height + 4

            ' CrtX$ Top
            '==========
            If ProtectedFlag Then
                TopOffset = 0
            ElseIf Toolbar1.Visible Then
                TopOffset = Toolbar1.Top + Toolbar1.Height
            Else
                TopOffset = 0
            End If


            ' CrtX$ panelTop sets the top of our next two
            ' Web Browser Objects.
            ' ======================================================
            CurrentHeight = lblComment.Top + lblComment.Height + 4
            ' panelTop is as tall as the stack of labels above lblComment, plus 4 pixels under the
            ' comment.
            panelTop.SetBounds(0, TopOffset, ScaleWidth, CurrentHeight)

            TopOffset = panelTop.Top + panelTop.Height
            CurrentWidth = ScaleWidth - 0
            CurrentHeight = ScaleHeight - TopOffset _
                          - (panelTipGenerationTime.Height + 2)

            ' Both browsers get the same bounds, one on top of the other.
            WebBrowserSquare.SetBounds(0, TopOffset, CurrentWidth, CurrentHeight)
            WebBrowserName.SetBounds(0, TopOffset, CurrentWidth, CurrentHeight)

            Call CenterRout.LabelMove(lblHelpFullHeight, 8, 0, -1)
            ' CrtX$ Center panelTipGenerationTime at the bottom
            '==================================================
            With panelTipGenerationTime
                ' The bottom panel sits flush with the bottom edge and is centered across the
                ' width. For example, with ScaleWidth 800 and a panel 300 wide, its left edge is
                ' (800 - 300) \ 2 = 250. The same TopOffset is reused below, so cmdTimer and
                ' PanelAutoClose share its row.
                TopOffset = ScaleHeight - .Height
                LeftOffset = (ScaleWidth - .Width) \ 2
                Call CenterRout.PanelMove(panelTipGenerationTime, LeftOffset, TopOffset, -1)
            End With

            ' CrtX$ CmdTimer and PanelAutoClose
            '==================================
            LeftOffset = 8
            Call CenterRout.ButtonMove(cmdTimer, LeftOffset, TopOffset, -1)

            ' PanelAutoClose sits 4 pixels to the right of cmdTimer.
            LeftOffset = LeftOffset + (cmdTimer.Width + 4)
            Call CenterRout.PanelMove(PanelAutoClose, LeftOffset, TopOffset, -1)

            ' CrtX$ Center the TipType TipNumber at the center Top
            '=====================================================
            Call CenterTipNumber()

            ' CrtX$ panelWeighted in the top right corner
            '============================================
            LeftOffset = ScaleWidth - lblWeighted.Width - 8
            ' panelWeighted is right-aligned with an 8-pixel margin, just below the toolbar when
            ' the toolbar is visible.
            If Toolbar1.Visible Then
                TopOffset = Toolbar1.Top + Toolbar1.Height + 4
            Else
                TopOffset = 4
            End If
            Call CenterRout.PanelMove(panelWeighted, LeftOffset, TopOffset, -1)

            ' CrtX$ PanelName in the center of the remaining toolbar area
            LeftOffset = ScaleWidth - PanelName.Width _
                        - 8 - PanelMinusPlus.Width - 8
            If Toolbar1.Visible Then
                ' Centers the panel vertically within the toolbar.
                TopOffset = Toolbar1.Top + ((Toolbar1.Height - PanelName.Height) \ 2)
            Else
                TopOffset = 0
            End If
            Call CenterRout.PanelMove(PanelName, LeftOffset, TopOffset, -1)


            ' PanelSquare uses the same TopOffset as PanelName, so both take the same slot beside
            ' PanelMinusPlus.
            LeftOffset = ScaleWidth - PanelSquare.Width _
                       - 8 - PanelMinusPlus.Width - 8
            Call CenterRout.PanelMove(PanelSquare, LeftOffset, TopOffset, -1)

            ' CrtX$ PanelMinusPlus
            LeftOffset = ScaleWidth - 8 - PanelMinusPlus.Width
            ' PanelMinusPlus is placed one pixel higher than the other two panels.
            Call CenterRout.PanelMove(PanelMinusPlus, LeftOffset, TopOffset - 1, -1)

            ' CrtX$ If our Toolbar is small, then one or more of the
            ' PanelName, PanelSquare or PanelMinusPlus extends out under the
            ' ToolbarProtected (on the Left) - we want them to stay on top.
            ' ==============================================================
            panelTop.BringToFront()
            PanelName.BringToFront()
            PanelSquare.BringToFront()
            PanelMinusPlus.BringToFront()
            If FullHeightFlag Then
                Me.BringToFront()
            End If
            MaximizeChangedFlag = False
            ' Only a change away from Maximized sets the flag. Maximizing the window, or going
            ' from Normal to Minimized, does not.
            If WindowState <> LastWindowState Then
                If LastWindowState = FormWindowState.Maximized Then
                    MaximizeChangedFlag = True
                End If
            End If
            LastWindowState = WindowState
            If MaximizeChangedFlag Then
                Call MeCheckHtmlPageFits()
            End If
            ' AfterPageChange is skipped while LoadIpFlag is True, which lasts until the first
            ' activation finishes setup.
            If Not LoadIpFlag Then
                Call AfterPageChange(False)
            End If
        Catch excep As Exception
            ExceptionRout.ExceptionMessage(excep, "")
        End Try
    End Sub


    ''' <summary>
    ''' Centers the tip type and tip number together as one unit, puts lblPage 16 pixels to the
    ''' right of the number and centers lblComment below them. For example, with ScaleWidth 800, a
    ''' type label 100 wide and a number label 80 wide, the type starts at (800 - 180) \ 2 = 310,
    ''' the number at 410 and the page label at 410 + 80 + 16 = 506.
    ''' </summary>
    Private Sub CenterTipNumber()
        Try
            Dim LeftOffset, TopOffset, NumberWidth As Integer
            TopOffset = 4
            ' With no tip type, only lblTipNumber is centered, and lblTipType is left where it is.
            If TipTypeStr.Length <= 0 Then
                NumberWidth = lblTipNumber.Width
                LeftOffset = (ScaleWidth - NumberWidth) \ 2
                CenterRout.LabelMove(lblTipNumber, LeftOffset, TopOffset, -1)
            Else
                NumberWidth = lblTipType.Width + lblTipNumber.Width
                LeftOffset = (ScaleWidth - NumberWidth) \ 2
                CenterRout.LabelMove(lblTipType, LeftOffset, TopOffset, -1)
                LeftOffset = LeftOffset + lblTipType.Width
                CenterRout.LabelMove(lblTipNumber, LeftOffset, TopOffset, -1)
                NumberWidth = lblTipNumber.Width
            End If
            ' Centers lblPage vertically against the tip number label.
            TopOffset = lblTipNumber.Top + ((lblTipNumber.Height - lblPage.Height) \ 2)
            LeftOffset = LeftOffset + (NumberWidth + 16)
            CenterRout.LabelMove(lblPage, LeftOffset, TopOffset, -1)
            TopOffset = lblTipNumber.Top + lblTipNumber.Height + 4
            CenterRout.LabelMove(lblComment, (ScaleWidth - lblComment.Width) \ 2, TopOffset, -1)
        Catch excep As Exception
            ExceptionRout.ExceptionMessage(excep, "")
        End Try
    End Sub

    ''' <summary>
    ''' Stops the timers first, so no tick runs while settings are being saved. Only the display
    ''' type, full-height mode and the form properties are written here.
    ''' </summary>
    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            UnloadedFlag = True
            TimerMinuteGenerated.Stop()
            TimerRemoteAccess.Stop()
            TimerAutoClose.Stop()

            ' CrtX$ Write the Registry values
            ' ===============================
            RegistryX.RegistryWriteInt32(REG_TYPE, TipDisplayType)
            RegistryX.RegistryWriteBoolean(REG_FULL_HEIGHT, FullHeightFlag)

            FormPropertiesNewX.FormPropertiesSaveNew(Me, Me.Name)
            SQROTX.TipDisplayLoadedFlag = False
            ' Clears the loaded flag and then tells the rotation form that the display has closed.
            SQROTX.FormRotation.TipDisplayClose()
        Catch excep As Exception
            ExceptionRout.ExceptionMessage(excep, "")
        End Try
    End Sub

    Private Sub mnuNextTipOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNextTipOpen.Click
        MeTipNextOpen()
    End Sub

    Private Sub mnuTipChangeNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTipChangeNext.Click
        ' Next and Previous go through ChangeTip's range check, so Previous on tip 1 and Next on
        ' the last tip do nothing.
        Call ChangeTip(TipToDisplay + 1)
    End Sub

    Private Sub mnuTipChangePrevious_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTipChangePrevious.Click
        Call ChangeTip(TipToDisplay - 1)
    End Sub

    Private Sub mnuTipChangeSpecific_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTipChangeSpecific.Click
        Call DoSpecificTip()
    End Sub

    Private Sub mnuTipChangeFirst_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTipChangeFirst.Click
        Call ChangeTip(1)
    End Sub
    Private Sub mnuTipChangeLast_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTipChangeLast.Click
        ' If NumberOfTips is 0, ChangeTip(0) fails the lower-bound check and returns.
        Call ChangeTip(SQROTX.NumberOfTips)
    End Sub

    Private Sub mnuDispByName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDispByName.Click
        ' 2 selects display by name and 1 selects display by square, the same mapping MeRefresh
        ' uses for the menu checks.
        DoDisplay(2)
    End Sub

    Private Sub mnuDispBySquare_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDispBySquare.Click
        DoDisplay(1)
    End Sub
    Private Sub mnuClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub
    Private Sub mnuCustomize_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCustomize.Click
        ' ====================================================================
        '       CUSTOMIZE THE TIP
        ' ====================================================================
        HtmlCustomize()
    End Sub

    Private Sub mnuGenerateNextTip_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGenerateNextTip.Click
        ' =================================================================
        ' GENERATE THE NEXT TIP FROM THE MENU ITEM
        ' =================================================================
        TipDispGenerateNextTip(0)

        ' %%%%% RESET THE MINUTES TIME %%%%%
        '------------------------------------
        UpdateMinuteGenerated()
    End Sub
    Private Sub mnuProtect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProtect.Click
        Call DoProtectMode()
    End Sub
    Private Sub TimerMinuteGenerated_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerMinuteGenerated.Tick
        ' Each tick refreshes the elapsed-minutes display.
        Call UpdateMinuteGenerated()
    End Sub
    ''' <summary>
    ''' Rebuilds the page for TipToDisplay. UpdateTipDisplay runs twice: once with GenerationIpFlag
    ''' True before the labels and grids are refreshed, and once with it False after they are
    ''' filled.
    ''' </summary>
    Private Sub TipDisplayInit()
        '============================================================================
        '%%%%% INITIALIZE THE TIP DISPLAY HTML PAGE %%%%%
        '============================================================================

        '%%%%% A Reentrancy %%%%%
        Static TdiRtnTableRunning As Boolean = False

        If TdiRtnTableRunning Then Exit Sub
        TdiRtnTableRunning = True
        ' The mouse push and the window lock sit outside the Try, and their unlock and pop come
        ' after the Catch, so they stay paired even when an exception is caught.
        MousePointerX.MousePush(Me, True)
        WindowLockRout.WindowLock(Me.Handle)
        Try
            GenerationIpFlag = True

            UpdateTipDisplay()
            ' %%%%% SET TIPTYPESTR TO THE CORRECT STRING NAME %%%%%
            Select Case SQROTX.TipDataRec(TipToDisplay).TipType
                Case GenNextTipWrapperX.TIPTYPE.STAR_TIP_A
                    TipTypeStr = PassedRotationRec.StarTipAText.Trim

                Case GenNextTipWrapperX.TIPTYPE.STAR_TIP_B
                    TipTypeStr = PassedRotationRec.StarTipBText.Trim

                Case GenNextTipWrapperX.TIPTYPE.STAR_TIP_C
                    TipTypeStr = PassedRotationRec.StarTipCText.Trim
                Case Else
                    TipTypeStr = String.Empty
            End Select

            ' %%%%% FORM NEW LABEL CAPTION %%%%%
            If TipTypeStr.Length > 0 Then TipTypeStr = TipTypeStr + " "
            lblTipType.Text = TipTypeStr

            '%%%%% DISPLAY TIP NUMBER IN LABEL %%%%%
            lblTipNumber.Text = " Tip " + CStr(PassedRotationRec.TipOffset + TipToDisplay) + " "

            '%%%%% CENTER THE PANELS AT THE TOP %%%%%
            CenterTipNumber()

            '%%%%% UPDATE THE TIP CAPTION %%%%%
            UpdateFormCaption()

            '%%%%% RESET THE MINUTE GENERATED VALUE %%%%%
            UpdateMinuteGenerated()

            ' %%%%% CHANGE THE BACKGROUND COLOR OF THE TIP DISPLAY %%%%%
            TipDisplayColorsRout.TipDispColorIndex += 1
            ' Steps the background color index through 1 to 5 in a cycle, so after 5 it goes to 6
            ' and is wrapped back to 1.
            If TipDisplayColorsRout.TipDispColorIndex > 5 Then TipDisplayColorsRout.TipDispColorIndex = 1

            PopulateSquareGrid(PassedTipDisplayRec.Square)
            PopulateNameGrid(PassedTipDisplayRec.Name)
            GenerationIpFlag = False

            UpdateTipDisplay()

        Catch excep As Exception
            ExceptionRout.ExceptionMessage(excep, "")
        End Try
        ' Releases the lock and pops the mouse pointer in the reverse order from how they were
        ' taken.
        WindowLockRout.WindowUnlock()
        MousePointerX.MousePop(Me)
        TdiRtnTableRunning = False
    End Sub
End Class
End Namespace
