Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the parts the designer leaves empty (toolbar, status bar panels, history menu, the
    ''' standard grid) and reads the display settings. The rotation itself is read on the first
    ''' activation, once the window can show the progress form.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        ' LoadIpFlag is cleared after the Try block, so it is reset even when a step below throws.
        LoadIpFlag = True
        Try
            SQROTX.FormRotation = Me
            FunctionBarCodeDataRout.BarcodeCallingForm = Me
            ' RotationLoadedFlag is set here and cleared only in Me_FormClosed.
            RotationLoadedFlag = True
            SetPictureRout.FormSetIcon(Me, MIL.DYNAMIC)

            ' The role, status, paid and category texts are computed once here and kept in fields,
            ' so later code does not call the string routines again for each one.
            DisplayRoleAny = RoleStr(ROLE_ANY)
            DisplayRoleBoy = RoleStr(ROLE_BOY)
            DisplayRoleGirl = RoleStr(ROLE_GIRL)
            DisplayStatusMustDance = StatusStr(STATUS_MUST_DANCE)
            DisplayStatusReady = StatusStr(STATUS_READY)
            DisplayStatusSitout = StatusStr(STATUS_SITOUT_BY_PROGRAM)
            DisplayStatusAbsent = StatusStr(STATUS_ABSENT)
            DisplayStatusAbsentAndHidden = StatusStr(STATUS_ABSENT_AND_HIDDEN)
            DisplayPaidYes = PaidStr(True)
            DisplayPaidNo = PaidStr(False)
            DisplayCategoryNormal = CategoryStr(CATEGORY_NORMAL, 2)
            DisplayCategoryStudent = CategoryStr(CATEGORY_STUDENT, 2)
            DisplayCategoryAngel = CategoryStr(CATEGORY_ANGEL, 2)

            ' The history keeps at most MAX_N_ROTATION_HISTORY entries, each a file name with
            ' local data, and is read now from its registry key; RotationHistory.RegistryWrite in
            ' Me_FormClosing writes it back.
            RotationHistory = New clsHistory
            With RotationHistory
                .MaxHistory = MAX_N_ROTATION_HISTORY
                .DataType = HistoryDataType.FilenameAndLocalData
                .RegistryKey = "RotationWindowHistory"
                .RegistryRead("")
            End With
            ' ReDim with an upper bound gives indices 0 to MAX_N_ROTATION_HISTORY, so the menu
            ' array has one more slot than the history limit.
            ReDim mnuFileHistory(MAX_N_ROTATION_HISTORY)
            History2X.HistoryMenuCreate(mnuFile, mnuFileHistoryPlaceHolder, mnuFileHistory, AddressOf MenuRotationHistoryClick)

            ' The condensed column count is read against CONDENSED_NCOL_MIN and
            ' CONDENSED_NCOL_MAX, with CONDENSED_NCOL_DEFAULT as the fallback.
            Grid2NCol = RegistryReadInt32WithRange(REG_CONDENSED_NCOL, CONDENSED_NCOL_MIN, CONDENSED_NCOL_MAX, CONDENSED_NCOL_DEFAULT)
            ' Each read passes the field's current value as its default, so the starting value
            ' stays when the registry has no entry.
            Grid2FontSize = RegistryReadSingle(REG_CONDENSED_FONTSIZE, Grid2FontSize)
            ' The fonts and the brush are built only after their size or color has been read, so
            ' they use the stored values; building them earlier would ignore the registry.
            Grid2Font = New Font(Grid2FontName, Grid2FontSize)
            Grid2ShowPartnerNamesFlag = RegistryReadBoolean(REG_CONDENSED_SHOW_PARTNER_NAMES, False)
            Grid2StyleMinimalFlag = RegistryReadBoolean(REG_CONDENSED_STYLE_MINIMAL, False)
            Grid2PartnerNameFontSize = RegistryReadInt32(REG_CONDENSED_PARTNER_NAME_FONT_SIZE, Grid2PartnerNameFontSize)
            Grid2PartnerFont = New Font(Grid2PartnerNameFontName, Grid2PartnerNameFontSize)
            Grid2PartnerNameColor = RegistryReadColor(REG_CONDENSED_PARTNER_NAME_COLOR, Grid2PartnerNameColor)
            Grid2PartnerBrush = New SolidBrush(Grid2PartnerNameColor)
            ShowToolbarFlag = RegistryReadBoolean(REG_SHOW_TOOLBARS, True)
            GroupByCoupleOneFlag = RegistryReadBoolean(REG_GROUP_BY_COUPLE_ONE_FLAG, False)
            GroupByCoupleTwoFlag = RegistryReadBoolean(REG_GROUP_BY_COUPLE_TWO_FLAG, False)
            LastThenFirstFlag = RegistryReadBoolean(REG_LAST_THEN_FIRST_FLAG, False)
            lblTip.Font = RegistryReadFont(REG_TIP_NUMBER_FONT, lblTip.Font)

            ' LoadIpFlag keeps the CheckedChanged handlers from regrouping while the boxes are set.
            chkNormalGroupByCouple.Checked = GroupByCoupleOneFlag
            chkCondensedGroupByCouple.Checked = GroupByCoupleTwoFlag
            chkCondensedShowPartner.Checked = Grid2ShowPartnerNamesFlag

            ' The toolbar and status bar are created before the grid and hot-key setup, and the
            ' scanner is configured from the current action and terminator indices with its debug
            ' output switched off.
            ToolbarInitialize()
            StatusStripInitialize()
            GridOneInit()
            MeUpdateHotKey()
            ScannerDefaultAction(ScannerActionInd)
            ScannerTerminationCode(ScannerTerminatorInd)
            ScannerDebugOnOff(False)

            ' Window properties are restored under Me.Name; Me_FormClosing saves them under the
            ' same name with FormPropertiesSaveNew.
            FormPropertiesRestoreNew(Me, Me.Name, 0)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        LoadIpFlag = False
    End Sub

    ''' <summary>
    ''' The first activation, or the first showing where the window manager activates nothing, reads
    ''' the rotation named by the registry (DynamicRotationId) and fills both grids; later ones
    ''' change nothing.
    ''' </summary>
    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated, Me.Shown
        ' Activated and Shown are both handled here, so whichever fires first does the work; it
        ' clears ThisFormFtt at once, and every later call exits at this line.
        If Not ThisFormFtt Then Exit Sub
        ThisFormFtt = False
        LoadIpFlag = True
        Try
            ' -1 is the value used when the registry holds no rotation id. The second argument is
            ' True on this first load and False in MeRotationSwitch.
            MeInitRotation(RegistryReadInt32(REG_DYNAMIC_ROTATION_ID, -1), True)
            ' Load, best-fit columns and optional regrouping follow the same order as in
            ' MeRotationSwitch.
            LoadData(3)
            XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl1)
            If GroupByCoupleOneFlag Then GroupByCoupleName(1, True)
            AfterCondensedStyleMinimalToggle()
            ' The scanner starts on when it is set to always on, or when it was on at the last
            ' close; Me_FormClosing stores that state before switching it off.
            ScannerOnOff(ScannerAlwaysOnFlag OrElse RegistryReadBoolean(REG_SCANNER_ON_FLAG, False))
            If SlaveModeFlag Then SlaveHideFunctionality()
            If MasterModeFlag Then MasterHideFunctionality()
            ' TimerShared runs only in master or slave mode, but Me_FormClosing stops it in every
            ' case.
            If SlaveModeFlag Or MasterModeFlag Then TimerShared.Start()
            TimerStatusBar.Start()
            UpdateMenus()
            UpdateButtons()
            ' MeResize runs after the rotation is loaded, because its layout depends on
            ' CurDynamicRec.DisplayType and on the toolbar visibility.
            MeResize()
            SetFocusToGrid()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        LoadIpFlag = False
    End Sub

    Private Sub Me_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing
        ' A tip being generated keeps the window open; the generator re-enables it when done.
        If TipNextIpFlag Then
            eventArgs.Cancel = True
            Exit Sub
        End If
        Try
            ' The tip display is closed first, and the rotation is saved while the timers are
            ' still running. MeCloseIpFlag is set before the timers stop.
            If TipDisplayLoadedFlag AndAlso FormTipDisplay IsNot Nothing Then FormTipDisplay.Close()
            MeRotationSave()
            MeCloseIpFlag = True
            ' The timers are stopped before the states below are written and switched off.
            For Each T As Timer In New Timer() {TimerRemoteAccessUpload, TimerRemoteAccessDownload, TimerShared, TimerStatusBar, TimerScannerBuffer, TimerKeyDebug, TimerNextTip, TimerControlKey}
                T.Stop()
            Next
            ' The states are kept so the next rotation window starts the same way.
            RegistryWriteBoolean(REG_REMOTE_ACCESS_FLAG, RemoteAccessOnFlag)
            RegistryWriteBoolean(REG_SCANNER_ON_FLAG, ScannerOnFlag)
            ' Switching off must come after the registry writes above; in the other order the
            ' stored flags would always be False, and the next window would never restart the
            ' scanner or remote access.
            If RemoteAccessOnFlag Then RemoteAccessOnOff(False)
            ScannerOnFlag = False
            If ScannerDebugFlag Then ScannerDebugOnOff(False)
            RegistryWriteBoolean(REG_SHOW_TOOLBARS, ShowToolbarFlag)
            RegistryWriteBoolean(REG_GROUP_BY_COUPLE_ONE_FLAG, GroupByCoupleOneFlag)
            RegistryWriteBoolean(REG_GROUP_BY_COUPLE_TWO_FLAG, GroupByCoupleTwoFlag)
            RegistryWriteBoolean(REG_LAST_THEN_FIRST_FLAG, LastThenFirstFlag)
            RotationHistory.RegistryWrite()
            FormPropertiesSaveNew(Me, Me.Name)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        ' The flag is cleared before RefreshScannerPopup runs, so the popup is rebuilt with the
        ' window already marked as not loaded.
        RotationLoadedFlag = False
        RefreshScannerPopup()
    End Sub

    ''' <summary>
    ''' Ctrl hot keys. Nothing runs inside the key event: the tip hot keys start TimerNextTip, and
    ''' Ctrl+A/N/O/Q/T/U go to TimerControlKey.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Only Ctrl combinations are handled; any other key leaves the handler without
            ' touching the event.
            If Not eventArgs.Control Then Exit Try
            If DynamicHotKeyEnabledFlag Then
                ' Hot-key values are 1-based letter positions. For example, Ctrl+C gives Keys.C -
                ' Keys.A + 1 = 3; if HotKeyValStarTipA is 3, then I = 1 and NextTipType becomes
                ' STAR_TIP_A. Position 0 pairs HotKeyValNextTip with tip type 0, the same type the
                ' toolbar's generate button passes.
                Dim HotKeys() As Integer = {HotKeyValNextTip, HotKeyValStarTipA, HotKeyValStarTipB, HotKeyValStarTipC}
                Dim TipTypes() As Integer = {0, GenNextTipWrapperX.TIPTYPE.STAR_TIP_A, GenNextTipWrapperX.TIPTYPE.STAR_TIP_B, GenNextTipWrapperX.TIPTYPE.STAR_TIP_C}
                Dim I As Integer = Array.IndexOf(HotKeys, CInt(eventArgs.KeyCode) - CInt(Keys.A) + 1)
                ' A matching tip hot key ends the handler here, so it wins over the Ctrl letters
                ' below when both use the same letter.
                If I >= 0 Then
                    NextTipType = TipTypes(I)
                    TimerNextTip.Start()
                    ' SuppressKeyPress keeps the letter from also reaching the focused control,
                    ' such as the grid.
                    eventArgs.SuppressKeyPress = True
                    Exit Try
                End If
            End If
            Select Case eventArgs.KeyCode
                Case Keys.A, Keys.N, Keys.O, Keys.Q, Keys.T, Keys.U
                    ' The key code is stored in ScannedControlKey for TimerControlKey to act on
                    ' when it ticks.
                    ScannedControlKey = eventArgs.KeyCode
                    TimerControlKey.Start()
                    eventArgs.SuppressKeyPress = True
            End Select
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        MeResize()
        PanelTipPosition()
    End Sub

    ''' <summary>
    ''' Lays out, from the top: menu, toolbar (when shown), one row with the grid check boxes on the
    ''' left and the settings label and next-tip panel on the right, then the visible grid down to
    ''' the status bar.
    ''' </summary>
    Private Sub MeResize()
        Try
            ' A minimized form reports no usable client size, so the layout is left as it was
            ' until the window is restored.
            If WindowState = FormWindowState.Minimized Then Exit Try
            MeScaleWidth = ClientSize.Width
            ' Y moves down the form: it starts below the menu, passes the toolbar only when that
            ' is shown, then adds a 4-pixel gap.
            Dim Y As Integer = MainMenu1.Bottom
            ToolbarTop.Visible = ShowToolbarFlag
            If ShowToolbarFlag Then
                ToolbarTop.Location = New Point(0, Y)
                Y = ToolbarTop.Bottom
            End If
            Y += 4

            ' Any display type other than DT_CONDENSED gets the standard row of controls and the
            ' group buttons.
            Dim StandardFlag As Boolean = (CurDynamicRec.DisplayType <> DT_CONDENSED)
            Dim X As Integer = GRID_LEFT
            Dim RowControls() As Control
            If StandardFlag Then
                RowControls = New Control() {chkNormalGroupByCouple, chkNormalHideAbsentDancers}
            Else
                RowControls = New Control() {chkCondensedGroupByCouple, chkCondensedShowPartner, panelCondensed}
            End If
            ' The row is as tall as its tallest control, starting from panelTip. For example, with
            ' panelTip at 30, the check boxes at 24 and panelCondensed at 40, RowHeight is 40 and
            ' the grid starts at Y + 46.
            Dim RowHeight As Integer = panelTip.Height
            For Each C As Control In RowControls
                C.Location = New Point(X, Y)
                X = C.Right + 16
                RowHeight = Math.Max(RowHeight, C.Height)
            Next

            panelTip.Top = Y
            ' lblSettings is right-aligned to leave lblTip's width plus a 16-pixel gap at the
            ' right edge.
            lblSettings.Location = New Point(MeScaleWidth - lblTip.Width - 16 - lblSettings.Width, Y)

            GridTop = Y + RowHeight + 6
            ' Both sizes have a floor of 40 pixels. For example, with the status bar top at 500
            ' and GridTop at 480, 500 - 480 - 4 = 16, so the height becomes 40.
            Dim GridHeight As Integer = Math.Max(StatusStrip1.Top - GridTop - 4, 40)
            Dim GridWidth As Integer = Math.Max(MeScaleWidth - 2 * GRID_LEFT, 40)
            ' Both grids get the same bounds, so switching the display type needs no new layout.
            GridControl1.SetBounds(GRID_LEFT, GridTop, GridWidth, GridHeight)
            GridControl2.SetBounds(GRID_LEFT, GridTop, GridWidth, GridHeight)
            If StandardFlag Then XtraGridGroupButtons.XtraGridGroupButtonsResize(GridControl1, cmdGridExpandAll, cmdGridCollapseAll, ToolTip1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeUpdateCaption()
        Try
            ' The caption is rebuilt from scratch on each call, so a mode that has been switched
            ' off drops out of the title.
            Dim Caption As String = "Rotation - " & CurRotationRec.Description
            If MasterModeFlag Then Caption &= "   (Master)"
            If SlaveModeFlag Then Caption &= "   (Slave)"
            If RemoteAccessOnFlag Then Caption &= "   [Remote Access]"
            Me.Text = Caption
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' BB(BM.x) gets the toolbar index of each button; UpdateButtons and ToolbarTop_ItemClicked
    ''' address the buttons through it. The separator just before BB(BM.TIP_GENERATE) is hidden with
    ''' it in slave mode.
    ''' </summary>
    Private Sub ToolbarInitialize()
        Try
            ToolbarTop.SuspendLayout()
            TbInit(ToolbarTop, MasterImageList, BB)
            ' The order of these calls sets the order of the buttons on the toolbar; TbSep adds
            ' the separators that split them into groups.
            TbAddWithCaptionAndMenu(ToolbarTop, BB(BM.ADD_DANCERS), MIL.ADD_SEVERAL, "Add dancers to this rotation", "Add" & vbCrLf & "Dancers", mnuEditNew)
            TbSep(ToolbarTop)
            TbAddWithMenu(ToolbarTop, BB(BM.TIP_GENERATE), MIL.TIP_GENERATE, "Generate next tip", mnuTipGenerate)
            TbAddWithMenu(ToolbarTop, BB(BM.TIP_OPEN), MIL.OPEN_TIP, "Open tip", mnuTipOpen)
            TbAddWithMenu(ToolbarTop, BB(BM.TIP_UNDO), MIL.UNDO, "Undo last tip", mnuTipUndoLast)
            TbAddWithMenu(ToolbarTop, BB(BM.TIP_CURRENT), MIL.VIEW, "Current tip", mnuTipCurrent)
            TbSep(ToolbarTop)
            TbAddWithMenu(ToolbarTop, BB(BM.READY), MIL.STATUS_READY, "Selected dancers: Ready", mnuReady)
            TbAddWithMenu(ToolbarTop, BB(BM.MUST_DANCE), MIL.STATUS_MUST_DANCE, "Selected dancers: Must Dance", mnuMustDance)
            TbAddWithMenu(ToolbarTop, BB(BM.SITOUT), MIL.STATUS_SITOUT, "Selected dancers: Sitout", mnuSitout)
            TbAddWithMenu(ToolbarTop, BB(BM.ABSENT), MIL.STATUS_ABSENT, "Selected dancers: Absent", mnuAbsent)
            TbSep(ToolbarTop)
            TbAdd(ToolbarTop, BB(BM.SPLIT), MIL.SPLIT, "Split selected couples")
            TbAdd(ToolbarTop, BB(BM.JOIN), MIL.JOIN, "Join two singles as a couple")
            TbSep(ToolbarTop)
            TbAddWithMenu(ToolbarTop, BB(BM.DANCER_INFO), MIL.DANCER_INFO, "Dancer info", mnuEditDancerInfo)
            TbAddWithMenu(ToolbarTop, BB(BM.EDIT_DANCER_THIS_ROTATION), MIL.EDIT, "Edit dancer - in this rotation", mnuEditDancerInThisRotation)
            TbSep(ToolbarTop)
            TbAddWithMenu(ToolbarTop, BB(BM.PREFERENCES_THIS_ROTATION), MIL.PREFERENCES, "Preferences - this rotation", mnuPreferencesThisRotation)
            TbSep(ToolbarTop)
            TbAddWithCaptionAndMenu(ToolbarTop, BB(BM.SHOW_STANDARD), MIL.SHOW_BY_ROW, "Standard display", CAPTION_STANDARD, mnuViewGridStandard)
            TbAddWithCaptionAndMenu(ToolbarTop, BB(BM.SHOW_CONDENSED), MIL.SHOW_BY_ARRAY, "Condensed display", CAPTION_CONDENSED, mnuViewGridCondensed)
            TbMinimizeWidth(ToolbarTop, False)
            ToolbarTop.ResumeLayout()
            ' The menu check mark is set from ShowToolbarFlag here, so it matches the toolbar's
            ' first visibility.
            mnuShowToolbar.Checked = ShowToolbarFlag
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub ToolbarTop_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles ToolbarTop.ItemClicked
        ' Static guard against a second click while a button's action is still running.
        Static Busy As Boolean = False
        If Busy Then Exit Sub
        Busy = True
        Try
            ' The item's Tag holds its toolbar index. Finding that index in BB gives back the BM
            ' position for the Select Case; a tag not found in BB gives -1.
            Select Case Array.IndexOf(BB, CInt(Val(e.ClickedItem.Tag)))
                Case BM.ADD_DANCERS : MeAddDancers()
                Case BM.TIP_GENERATE : MeGenerateNextTip(0)
                Case BM.TIP_OPEN : MeTipOpen()
                Case BM.TIP_UNDO : TipUndoCurrent(0)
                Case BM.TIP_CURRENT : MeDisplayCurrentTip()
                Case BM.READY : OperatorUpdateStatus(STATUS_READY)
                Case BM.MUST_DANCE : OperatorUpdateStatus(STATUS_MUST_DANCE)
                ' The Sitout button sets STATUS_SITOUT_BY_REQUEST, not STATUS_SITOUT_BY_PROGRAM,
                ' which is used only for the display text.
                Case BM.SITOUT : OperatorUpdateStatus(STATUS_SITOUT_BY_REQUEST)
                Case BM.ABSENT : OperatorUpdateStatus(STATUS_ABSENT)
                Case BM.SPLIT : OperatorSplit()
                Case BM.JOIN : OperatorJoin()
                Case BM.DANCER_INFO : MeDancerInfo()
                Case BM.EDIT_DANCER_THIS_ROTATION : OperatorEditInThisRotation()
                Case BM.PREFERENCES_THIS_ROTATION : MePreferencesThisRotation()
                Case BM.SHOW_STANDARD : SetDisplay(DT_NORMAL)
                Case BM.SHOW_CONDENSED : SetDisplay(DT_CONDENSED)
            End Select
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ' Busy is reset outside the Try block, so an exception in an action does not leave the
        ' toolbar ignoring every later click.
        Busy = False
    End Sub

    ''' <summary>
    ''' The count panels first, then SB_BLANK, which springs to take the free width, so the scanner
    ''' and remote-access panels (the clickable ones) sit at the right end.
    ''' </summary>
    Private Sub StatusStripInitialize()
        Try
            ' The panels are created in this array order, which is also their order on the strip
            ' from left to right.
            For Each ItemName As String In New String() {SB_TOTAL, SB_READY, SB_MUST_DANCE, SB_SITOUT, SB_ABSENT, SB_NEXT_TIP, SB_BLANK, SB_SCANNER, SB_REMOTE_ACCESS}
                StatusStripRout.StatusStripItemCreate(StatusStrip1, ItemName, 0)
            Next
            CType(StatusStrip1.Items(SB_BLANK), ToolStripStatusLabel).Spring = True
            ' Without the image list the panels still exist, but the scanner and remote-access
            ' panels get no icons.
            If MasterImageList Is Nothing Then Exit Try
            StatusStripRout.StatusStripItemAddIcon(StatusStrip1, SB_SCANNER, MasterImageList, MIL.SCANNER)
            StatusStripRout.StatusStripItemAddIcon(StatusStrip1, SB_REMOTE_ACCESS, MasterImageList, MIL.REMOTE_ACCESS)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub StatusStrip1_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles StatusStrip1.MouseClick
        Try
            ' GetItemAt returns Nothing for a click that hits no item, and such a click is
            ' ignored.
            Dim Item As ToolStripItem = StatusStrip1.GetItemAt(e.Location)
            If Item Is Nothing Then Exit Try
            Select Case Item.Name
                Case SB_SCANNER : popupScanner.Show(StatusStrip1, e.Location)
                ' In slave mode the remote-access panel opens no popup.
                Case SB_REMOTE_ACCESS : If Not SlaveModeFlag Then popupRemoteAccess.Show(StatusStrip1, e.Location)
            End Select
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub TimerStatusBar_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerStatusBar.Tick
        ' The counts are refreshed on each tick once Me_Activated has started the timer.
        StatusBarUpdateCounts()
    End Sub

    Private Sub MenuRotationHistoryClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim Index As Integer = History2X.HistoryMenuIndex(sender)
        ' A menu index of zero or less opens nothing. The item data holds the rotation id as text,
        ' and ValInt32 converts it for MeRotationSwitch.
        If Index <= 0 Then Exit Sub
        MeRotationSwitch(ValInt32(RotationHistory.ItemData(Index)))
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuNewRotation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewRotation.Click
        MeRotationNew()
    End Sub

    Private Sub mnuOpenRotation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenRotation.Click
        MeRotationExisting()
    End Sub

    Private Sub mnuPreferencesGlobal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPreferencesGlobal.Click
        MePreferencesGlobal()
    End Sub

    Private Sub lblSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblSettings.Click
        MePreferencesThisRotation()
    End Sub

    Private Sub MeRotationNew()
        ' Creating or opening another rotation is not offered in master or slave mode.
        If SlaveModeFlag Or MasterModeFlag Then Exit Sub
        ' NewRotationId starts at -1, so when no rotation is created MeRotationSwitch receives -1
        ' and ignores it.
        Dim NewRotationId As Integer = -1
        ' ScannerDropPush and ScannerDropPop bracket the dialog outside the Try block, so the pop
        ' runs even when the dialog throws.
        ScannerDropPush()
        Try
            DataStructuresX.RotationCreateNew(Me, NewRotationId)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
        MeRotationSwitch(NewRotationId)
    End Sub

    Private Sub MeRotationExisting()
        If SlaveModeFlag Or MasterModeFlag Then Exit Sub
        ' RotationId starts as the open rotation's id; if the dialog leaves it unchanged,
        ' MeRotationSwitch exits without reloading.
        Dim RotationId As Integer = CurRotationRec.RotationId
        Dim UpdatedCurrentFlag As Boolean
        ScannerDropPush()
        Try
            SQROTX.RotationSelect(RotationId, CurRotationRec.RotationId, UpdatedCurrentFlag, RotationAdminLevelEnum.PUBLIC_ROTATION)
            ' When the dialog reports that the open rotation itself was edited, its records are
            ' reread before any switch.
            If UpdatedCurrentFlag Then AfterEditInfo()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
        MeRotationSwitch(RotationId)
    End Sub

    ''' <summary>
    ''' Saves the open rotation and loads RotationId in its place. Ids of zero or less and the open
    ''' rotation itself are ignored.
    ''' </summary>
    Private Sub MeRotationSwitch(ByVal RotationId As Integer)
        ' Guarding the open rotation's own id prevents a pointless save and reload when the same
        ' rotation is chosen again.
        If RotationId <= 0 Or RotationId = CurRotationRec.RotationId Then Exit Sub
        Try
            If TipDisplayLoadedFlag AndAlso FormTipDisplay IsNot Nothing Then FormTipDisplay.Close()
            ' The open rotation is saved before the new id is written. Me_Activated reads
            ' REG_DYNAMIC_ROTATION_ID, so the next window opens the rotation chosen here.
            MeRotationSave()
            RegistryWriteInt32(REG_DYNAMIC_ROTATION_ID, RotationId)
            MeInitRotation(RotationId, False)
            LoadData(3)
            XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl1)
            If GroupByCoupleOneFlag Then GroupByCoupleName(1, True)
            UpdateButtons()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MePreferencesThisRotation()
        ScannerDropPush()
        Try
            Dim F As New frmPreferencesThisRotation
            ' The dialog gets the current star-tip display flag. The flag is written back to the
            ' display record only when the dialog reports a change.
            F.DisplayStarTipsFlag = CurDynamicRec.DisplayStarTipsFlag
            F.NewFlag = False
            F.RotationId = CurRotationRec.RotationId
            F.ShowDialog(Me)
            If F.ModifiedFlag Then
                CurDynamicRec.DisplayStarTipsFlag = F.DisplayStarTipsFlag
                DataStructuresX.DynamicRecWrite(CurDynamicRec, CurRotationRec.RotationId)
                AfterEditInfo()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
    End Sub

    ''' <summary>
    ''' Rereads the rotation and its display record after they were changed elsewhere (preferences,
    ''' rename, another station) and refreshes everything that shows them.
    ''' </summary>
    Private Sub AfterEditInfo()
        Try
            Dim RotationRec As DataStructuresX.RotationRecord = DataStructuresX.RotationRecRead(CurRotationRec.RotationId, 0)
            ' A record read without a positive id leaves CurRotationRec and CurDynamicRec as they
            ' were.
            If RotationRec.RotationId <= 0 Then Exit Try
            CurRotationRec = RotationRec
            DataStructuresX.DynamicRecRead(CurDynamicRec, CurRotationRec.RotationId)
            MeUpdateCaption()
            UpdateRotationInfo()
            UpdateAfterStarTipNameChange()
            UpdateDisplayedColumns()
            ' The refresh steps run after both records are reread, because each one reads
            ' CurRotationRec or CurDynamicRec.
            MeHistoryMenuUpdate()
            UpdateTipNumber()
            StatusBarUpdateCounts()
            UpdateButtons()
            ' In master mode the other stations are told that the preferences changed.
            If MasterModeFlag Then MasterDataChanged(-1, enumMS.PreferencesChanged, "")
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' lblSettings lists the rotation's special settings; a click on it opens the rotation's
    ''' preferences.
    ''' </summary>
    Private Sub UpdateRotationInfo()
        Try
            Dim Notes As New List(Of String)
            With CurRotationRec
                ' Each enabled setting adds one phrase. For example, a limit of 5 squares plus
                ' "students must dance" gives the text " 5 square limit,  students must dance ".
                If .LimitSquaresFlag Then Notes.Add(.LimitSquaresVal & " square limit")
                If .SetFourCouplesOutFlag Then Notes.Add("four couples sitout if even squares")
                If .StudentsMustDanceFlag Then Notes.Add("students must dance")
                If .StudentsEvenDistributionFlag Then Notes.Add("students evenly distributed")
                If .AngelsWillSitoutFlag Then Notes.Add("angels have sitout priority")
                If .AngelsEvenDistributionFlag Then Notes.Add("angels evenly distributed")
            End With
            lblSettings.Text = " " & String.Join(",  ", Notes) & " "
            ' The label is hidden when there are no notes, and always in slave mode.
            lblSettings.Visible = Notes.Count > 0 And Not SlaveModeFlag
            ToolTip1.SetToolTip(lblSettings, "Preferences - this Rotation")
            ' The label's width changes with its text, and MeResize places it by that width, so
            ' the layout is redone here.
            MeResize()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Menu texts that follow settings: the star-tip hot keys and the check marks of the display
    ''' and scanner choices.
    ''' </summary>
    Private Sub UpdateMenus()
        Try
            Dim StarItems() As ToolStripMenuItem = {mnuGenerateStarTipA, mnuGenerateStarTipB, mnuGenerateStarTipC}
            Dim HotKeys() As Integer = {HotKeyValStarTipA, HotKeyValStarTipB, HotKeyValStarTipC}
            For I As Integer = 0 To 2
                ' The shortcut text reverses the hot-key numbering, so a hot-key value of 3 shows
                ' as "Ctrl+C". The text is cleared when hot keys are disabled.
                StarItems(I).ShortcutKeyDisplayString = If(DynamicHotKeyEnabledFlag, "Ctrl+" & Chr(Asc("A") + HotKeys(I) - 1), String.Empty)
            Next
            MenuCheckItem(mnuViewGridStandard, CurDynamicRec.DisplayType <> DT_CONDENSED)
            MenuCheckItem(mnuViewGridCondensed, CurDynamicRec.DisplayType = DT_CONDENSED)
            MenuCheckItem(mnuStandardGroupByCouple, GroupByCoupleOneFlag)
            MenuCheckItem(mnuCondensedShowPartnerNames, Grid2ShowPartnerNamesFlag)
            MenuCheckItem(mnuCondensedStyleMinimal, Grid2StyleMinimalFlag)
            MenuCheckItem(mnuLastThenFirst, LastThenFirstFlag)
            MenuCheckItem(mnuShowToolbar, ShowToolbarFlag)
            ' Scanner actions 1 and 2 and terminators 1 to 3 each check one item; any other index
            ' leaves all of its items unchecked.
            MenuCheckItem(mnuScannerReadyAbsent, ScannerActionInd = 1)
            MenuCheckItem(mnuScannerReadySitoutAbsent, ScannerActionInd = 2)
            MenuCheckItem(mnuScanCodeCtrlJ, ScannerTerminatorInd = 1)
            MenuCheckItem(mnuScanCodeCR, ScannerTerminatorInd = 2)
            MenuCheckItem(mnuScanCodeTab, ScannerTerminatorInd = 3)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuDisplay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDisplay.Click
        ' The check marks and texts are refreshed each time the Display menu is clicked, so they
        ' follow settings changed elsewhere.
        UpdateMenus()
        MeUpdateDisplayMenu()
    End Sub

    ''' <summary>
    ''' Star tips A, B and C carry the rotation's own names in the menus and grid headers, and show
    ''' only when the rotation displays star tips.
    ''' </summary>
    Private Sub UpdateAfterStarTipNameChange()
        Try
            Dim Texts() As String = {CurRotationRec.StarTipAText, CurRotationRec.StarTipBText, CurRotationRec.StarTipCText}
            Dim GenerateItems() As ToolStripMenuItem = {mnuGenerateStarTipA, mnuGenerateStarTipB, mnuGenerateStarTipC}
            Dim EditItems() As ToolStripMenuItem = {mnuEditStarTipA, mnuEditStarTipB, mnuEditStarTipC}
            Dim FieldNames() As String = {FIELDNAME_STAR_TIP_A, FIELDNAME_STAR_TIP_B, FIELDNAME_STAR_TIP_C}
            Dim ShowFlag As Boolean = CurDynamicRec.DisplayStarTipsFlag
            Dim View As DevExpress.XtraGrid.Views.Grid.GridView = GridControl1.MainView
            For I As Integer = 0 To 2
                ' The generate items are hidden in slave mode, but the edit items stay visible
                ' whenever star tips are shown.
                GenerateItems(I).Text = "Generate '" & Texts(I) & "' Tip"
                GenerateItems(I).Visible = ShowFlag And Not SlaveModeFlag
                EditItems(I).Text = Texts(I)
                EditItems(I).Visible = ShowFlag
                ' A star-tip column that is not in the grid's view is skipped rather than renamed.
                If View.Columns(FieldNames(I)) IsNot Nothing Then View.Columns(FieldNames(I)).Caption = Texts(I)
            Next
            mnuTipDashD.Visible = ShowFlag And Not SlaveModeFlag
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Class
End Namespace
