Namespace sqrot
Partial Class frmTipDisplay
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipDisplay))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblWeighted = New System.Windows.Forms.Label
        Me.lblProtectMode = New System.Windows.Forms.Label
        Me.imageLocked = New System.Windows.Forms.PictureBox
        Me.cmdMinus = New System.Windows.Forms.Button
        Me.cmdPlus = New System.Windows.Forms.Button
        Me.cmdToggleFullHeightMode = New System.Windows.Forms.Button
        Me.cmdAutoResize = New System.Windows.Forms.Button
        Me.cmdTimer = New System.Windows.Forms.Button
        Me.popupAutoClose = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopupAutoStart = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopupAutoStop = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPopupAutoMinutes = New System.Windows.Forms.ToolStripMenuItem
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuTip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGenerateNextTip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNextTipOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRegenerateLastTip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUndoLastTip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashReg = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTipChangeSpecific = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashIIQQ = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTipChangeFirst = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipChangePrevious = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipChangeNext = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipChangeLast = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDahsII = New System.Windows.Forms.ToolStripSeparator
        Me.mnuProtect = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashIEW = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisplay = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAutoResize = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPaginate = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDispByName = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCombineSinglesNameGrid = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUseShortNamesNameGrid = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDispBySquare = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCombineSinglesSquareGrid = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUseShortNamesSquareGrid = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuViewDancerData = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowHtmlSource = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashIIG = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCustomize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPagination = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisplayTipN = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipNFont = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipNForeColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipNBackColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisplayCommentAtTop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCommentText = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCommentForeColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCommentBackColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCommentFont = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSitoutByRequestText = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDisplayUseRotatingColors = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisplayNextColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSwap = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSwapSquares = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSwapCouples = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSwapBoys = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSwapGirls = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSwapRoles = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatistics = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatisticsByDancer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatisticsGrid = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpTipDisplay = New System.Windows.Forms.ToolStripMenuItem
        Me.panelWeighted = New System.Windows.Forms.Panel
        Me.panelTop = New System.Windows.Forms.Panel
        Me.lblPage = New System.Windows.Forms.Label
        Me.lblTipType = New System.Windows.Forms.Label
        Me.ToolbarProtected = New System.Windows.Forms.ToolStrip
        Me.lblComment = New System.Windows.Forms.Label
        Me.popupComment = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopupCommentText = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopupCommentForeColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopupCommentBackColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopupCommentFont = New System.Windows.Forms.ToolStripMenuItem
        Me.lblTipNumber = New System.Windows.Forms.Label
        Me.TimerMinuteGenerated = New System.Windows.Forms.Timer(Me.components)
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip
        Me.WebBrowserName = New WebBrowser
        Me.panelTipGenerationTime = New System.Windows.Forms.Panel
        Me.lblTipTimeBefore = New System.Windows.Forms.Label
        Me.lblTipTimeValue = New System.Windows.Forms.Label
        Me.lblTipTimeAfter = New System.Windows.Forms.Label
        Me.WebBrowserSquare = New WebBrowser
        Me.TimerControlC = New System.Windows.Forms.Timer(Me.components)
        Me.TimerNextTip = New System.Windows.Forms.Timer(Me.components)
        Me.PanelName = New System.Windows.Forms.Panel
        Me.ComboBoxNameColumns = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBoxNameHeader = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBoxNameSquare = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBoxNameName = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelSquare = New System.Windows.Forms.Panel
        Me.ComboBoxSquareName = New System.Windows.Forms.ComboBox
        Me.ComboBoxSquareColumns = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBoxSquareHeader = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.PanelMinusPlus = New System.Windows.Forms.Panel
        Me.TimerControlQ = New System.Windows.Forms.Timer(Me.components)
        Me.popupNameLeft = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuHeader1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSwapWith1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStat1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditThisRotation1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditRotationDatabase1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashBeforeTwo = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHeader2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSwapWith2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStat2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditThisRotation2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditRotationDatabase2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashBefEditCoupleName = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditCoupleName = New System.Windows.Forms.ToolStripMenuItem
        Me.TimerRemoteAccess = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCheckHeight = New System.Windows.Forms.Timer(Me.components)
        Me.lblHelpFullHeight = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolbarFullHeight = New System.Windows.Forms.ToolStrip
        Me.popupTipN = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuTIpNForeColor2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipNBackColor2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTIpNFont2 = New System.Windows.Forms.ToolStripMenuItem
        Me.popupNameRight = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TimerScroll = New System.Windows.Forms.Timer(Me.components)
        Me.TimerAutoClose = New System.Windows.Forms.Timer(Me.components)
        Me.PanelAutoClose = New System.Windows.Forms.Panel
        Me.lblAutoCloseValue = New System.Windows.Forms.Label
        CType(Me.imageLocked, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupAutoClose.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.panelWeighted.SuspendLayout()
        Me.panelTop.SuspendLayout()
        Me.popupComment.SuspendLayout()
        Me.panelTipGenerationTime.SuspendLayout()
        Me.PanelName.SuspendLayout()
        Me.PanelSquare.SuspendLayout()
        Me.PanelMinusPlus.SuspendLayout()
        Me.popupNameLeft.SuspendLayout()
        Me.popupTipN.SuspendLayout()
        Me.PanelAutoClose.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblWeighted
        '
        Me.lblWeighted.AutoSize = True
        Me.lblWeighted.BackColor = System.Drawing.Color.Transparent
        Me.lblWeighted.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWeighted.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWeighted.Location = New System.Drawing.Point(0, 0)
        Me.lblWeighted.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWeighted.Name = "lblWeighted"
        Me.lblWeighted.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWeighted.Size = New System.Drawing.Size(64, 17)
        Me.lblWeighted.TabIndex = 22
        Me.lblWeighted.Text = "weighted"
        Me.ToolTip1.SetToolTip(Me.lblWeighted, "Licensed user name")
        '
        'lblProtectMode
        '
        Me.lblProtectMode.AutoSize = True
        Me.lblProtectMode.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblProtectMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProtectMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProtectMode.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblProtectMode.Location = New System.Drawing.Point(32, 0)
        Me.lblProtectMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProtectMode.Name = "lblProtectMode"
        Me.lblProtectMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProtectMode.Size = New System.Drawing.Size(79, 19)
        Me.lblProtectMode.TabIndex = 18
        Me.lblProtectMode.Text = " Protected "
        Me.lblProtectMode.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblProtectMode, "Protect Mode is ON")
        Me.lblProtectMode.Visible = False
        '
        'imageLocked
        '
        Me.imageLocked.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageLocked.Image = CType(resources.GetObject("imageLocked.Image"), System.Drawing.Image)
        Me.imageLocked.Location = New System.Drawing.Point(0, 0)
        Me.imageLocked.Margin = New System.Windows.Forms.Padding(4)
        Me.imageLocked.Name = "imageLocked"
        Me.imageLocked.Size = New System.Drawing.Size(21, 20)
        Me.imageLocked.TabIndex = 20
        Me.imageLocked.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imageLocked, "Protect Mode is ON")
        Me.imageLocked.Visible = False
        '
        'cmdMinus
        '
        Me.cmdMinus.Image = CType(resources.GetObject("cmdMinus.Image"), System.Drawing.Image)
        Me.cmdMinus.Location = New System.Drawing.Point(0, 0)
        Me.cmdMinus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdMinus.Name = "cmdMinus"
        Me.cmdMinus.Size = New System.Drawing.Size(31, 28)
        Me.cmdMinus.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.cmdMinus, "Decrease font sizes  (-)")
        Me.cmdMinus.UseVisualStyleBackColor = True
        '
        'cmdPlus
        '
        Me.cmdPlus.Image = CType(resources.GetObject("cmdPlus.Image"), System.Drawing.Image)
        Me.cmdPlus.Location = New System.Drawing.Point(33, 0)
        Me.cmdPlus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPlus.Name = "cmdPlus"
        Me.cmdPlus.Size = New System.Drawing.Size(31, 28)
        Me.cmdPlus.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.cmdPlus, "Increase font sizes  (+)")
        Me.cmdPlus.UseVisualStyleBackColor = True
        '
        'cmdToggleFullHeightMode
        '
        Me.cmdToggleFullHeightMode.Image = CType(resources.GetObject("cmdToggleFullHeightMode.Image"), System.Drawing.Image)
        Me.cmdToggleFullHeightMode.Location = New System.Drawing.Point(111, 0)
        Me.cmdToggleFullHeightMode.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdToggleFullHeightMode.Name = "cmdToggleFullHeightMode"
        Me.cmdToggleFullHeightMode.Size = New System.Drawing.Size(31, 28)
        Me.cmdToggleFullHeightMode.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.cmdToggleFullHeightMode, "Toggle full height mode  (Esc)")
        Me.cmdToggleFullHeightMode.UseVisualStyleBackColor = True
        '
        'cmdAutoResize
        '
        Me.cmdAutoResize.Image = CType(resources.GetObject("cmdAutoResize.Image"), System.Drawing.Image)
        Me.cmdAutoResize.Location = New System.Drawing.Point(72, 0)
        Me.cmdAutoResize.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAutoResize.Name = "cmdAutoResize"
        Me.cmdAutoResize.Size = New System.Drawing.Size(31, 28)
        Me.cmdAutoResize.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.cmdAutoResize, "Resize automatically")
        Me.cmdAutoResize.UseVisualStyleBackColor = True
        '
        'cmdTimer
        '
        Me.cmdTimer.ContextMenuStrip = Me.popupAutoClose
        Me.cmdTimer.Image = CType(resources.GetObject("cmdTimer.Image"), System.Drawing.Image)
        Me.cmdTimer.Location = New System.Drawing.Point(511, 401)
        Me.cmdTimer.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdTimer.Name = "cmdTimer"
        Me.cmdTimer.Size = New System.Drawing.Size(31, 28)
        Me.cmdTimer.TabIndex = 58
        Me.cmdTimer.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdTimer, "Auto close window settings")
        Me.cmdTimer.UseVisualStyleBackColor = True
        '
        'popupAutoClose
        '
        Me.popupAutoClose.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopupAutoStart, Me.mnuPopupAutoStop, Me.ToolStripMenuItem7, Me.mnuPopupAutoMinutes})
        Me.popupAutoClose.Name = "popupAutoClose"
        Me.popupAutoClose.Size = New System.Drawing.Size(162, 82)
        '
        'mnuPopupAutoStart
        '
        Me.mnuPopupAutoStart.Name = "mnuPopupAutoStart"
        Me.mnuPopupAutoStart.Size = New System.Drawing.Size(161, 24)
        Me.mnuPopupAutoStart.Text = "Start"
        '
        'mnuPopupAutoStop
        '
        Me.mnuPopupAutoStop.Name = "mnuPopupAutoStop"
        Me.mnuPopupAutoStop.Size = New System.Drawing.Size(161, 24)
        Me.mnuPopupAutoStop.Text = "Stop"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(158, 6)
        '
        'mnuPopupAutoMinutes
        '
        Me.mnuPopupAutoMinutes.Name = "mnuPopupAutoMinutes"
        Me.mnuPopupAutoMinutes.Size = New System.Drawing.Size(161, 24)
        Me.mnuPopupAutoMinutes.Text = "# of Minutes"
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTip, Me.mnuDisplay, Me.mnuSwap, Me.mnuStatistics, Me.HelpToolStripMenuItem})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(839, 28)
        Me.MainMenu1.TabIndex = 22
        '
        'mnuTip
        '
        Me.mnuTip.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGenerateNextTip, Me.mnuNextTipOpen, Me.mnuRegenerateLastTip, Me.mnuUndoLastTip, Me.mnuDashReg, Me.mnuTipChangeSpecific, Me.mnuDashIIQQ, Me.mnuTipChangeFirst, Me.mnuTipChangePrevious, Me.mnuTipChangeNext, Me.mnuTipChangeLast, Me.mnuDahsII, Me.mnuProtect, Me.mnuDashIEW, Me.mnuClose})
        Me.mnuTip.Name = "mnuTip"
        Me.mnuTip.Size = New System.Drawing.Size(42, 24)
        Me.mnuTip.Text = "&Tip"
        '
        'mnuGenerateNextTip
        '
        Me.mnuGenerateNextTip.Name = "mnuGenerateNextTip"
        Me.mnuGenerateNextTip.Size = New System.Drawing.Size(210, 24)
        Me.mnuGenerateNextTip.Text = "&Generate next tip"
        '
        'mnuNextTipOpen
        '
        Me.mnuNextTipOpen.Name = "mnuNextTipOpen"
        Me.mnuNextTipOpen.Size = New System.Drawing.Size(210, 24)
        Me.mnuNextTipOpen.Text = "Next tip is OPEN"
        '
        'mnuRegenerateLastTip
        '
        Me.mnuRegenerateLastTip.Name = "mnuRegenerateLastTip"
        Me.mnuRegenerateLastTip.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuRegenerateLastTip.Size = New System.Drawing.Size(210, 24)
        Me.mnuRegenerateLastTip.Text = "Regenerate tip"
        '
        'mnuUndoLastTip
        '
        Me.mnuUndoLastTip.Name = "mnuUndoLastTip"
        Me.mnuUndoLastTip.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuUndoLastTip.Size = New System.Drawing.Size(210, 24)
        Me.mnuUndoLastTip.Text = "Undo tip"
        '
        'mnuDashReg
        '
        Me.mnuDashReg.Name = "mnuDashReg"
        Me.mnuDashReg.Size = New System.Drawing.Size(207, 6)
        '
        'mnuTipChangeSpecific
        '
        Me.mnuTipChangeSpecific.Name = "mnuTipChangeSpecific"
        Me.mnuTipChangeSpecific.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuTipChangeSpecific.Size = New System.Drawing.Size(210, 24)
        Me.mnuTipChangeSpecific.Text = "View specific tip"
        '
        'mnuDashIIQQ
        '
        Me.mnuDashIIQQ.Name = "mnuDashIIQQ"
        Me.mnuDashIIQQ.Size = New System.Drawing.Size(207, 6)
        '
        'mnuTipChangeFirst
        '
        Me.mnuTipChangeFirst.Name = "mnuTipChangeFirst"
        Me.mnuTipChangeFirst.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuTipChangeFirst.Size = New System.Drawing.Size(210, 24)
        Me.mnuTipChangeFirst.Text = "First tip"
        '
        'mnuTipChangePrevious
        '
        Me.mnuTipChangePrevious.Name = "mnuTipChangePrevious"
        Me.mnuTipChangePrevious.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuTipChangePrevious.Size = New System.Drawing.Size(210, 24)
        Me.mnuTipChangePrevious.Text = "Previous tip"
        '
        'mnuTipChangeNext
        '
        Me.mnuTipChangeNext.Name = "mnuTipChangeNext"
        Me.mnuTipChangeNext.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuTipChangeNext.Size = New System.Drawing.Size(210, 24)
        Me.mnuTipChangeNext.Text = "Next tip"
        '
        'mnuTipChangeLast
        '
        Me.mnuTipChangeLast.Name = "mnuTipChangeLast"
        Me.mnuTipChangeLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.mnuTipChangeLast.Size = New System.Drawing.Size(210, 24)
        Me.mnuTipChangeLast.Text = "Last tip"
        '
        'mnuDahsII
        '
        Me.mnuDahsII.Name = "mnuDahsII"
        Me.mnuDahsII.Size = New System.Drawing.Size(207, 6)
        '
        'mnuProtect
        '
        Me.mnuProtect.Name = "mnuProtect"
        Me.mnuProtect.Size = New System.Drawing.Size(210, 24)
        Me.mnuProtect.Text = "Protect mode"
        '
        'mnuDashIEW
        '
        Me.mnuDashIEW.Name = "mnuDashIEW"
        Me.mnuDashIEW.Size = New System.Drawing.Size(207, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuClose.Size = New System.Drawing.Size(210, 24)
        Me.mnuClose.Text = "&Close"
        '
        'mnuDisplay
        '
        Me.mnuDisplay.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAutoResize, Me.ToolStripMenuItem5, Me.mnuPaginate, Me.ToolStripMenuItem6, Me.mnuDispByName, Me.mnuCombineSinglesNameGrid, Me.mnuUseShortNamesNameGrid, Me.mnuDispBySquare, Me.mnuCombineSinglesSquareGrid, Me.mnuUseShortNamesSquareGrid, Me.ToolStripMenuItem3, Me.mnuViewDancerData, Me.mnuShowHtmlSource, Me.mnuDashIIG, Me.mnuCustomize, Me.mnuPagination, Me.mnuDisplayTipN, Me.mnuDisplayCommentAtTop, Me.mnuSitoutByRequestText, Me.ToolStripMenuItem4, Me.mnuDisplayUseRotatingColors, Me.mnuDisplayNextColor})
        Me.mnuDisplay.Name = "mnuDisplay"
        Me.mnuDisplay.Size = New System.Drawing.Size(70, 24)
        Me.mnuDisplay.Text = "&Display"
        '
        'mnuAutoResize
        '
        Me.mnuAutoResize.Name = "mnuAutoResize"
        Me.mnuAutoResize.Size = New System.Drawing.Size(231, 24)
        Me.mnuAutoResize.Text = "Resize automatically"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(228, 6)
        '
        'mnuPaginate
        '
        Me.mnuPaginate.Name = "mnuPaginate"
        Me.mnuPaginate.Size = New System.Drawing.Size(231, 24)
        Me.mnuPaginate.Text = "Paginate"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(228, 6)
        '
        'mnuDispByName
        '
        Me.mnuDispByName.Name = "mnuDispByName"
        Me.mnuDispByName.Size = New System.Drawing.Size(231, 24)
        Me.mnuDispByName.Text = "by &Name"
        '
        'mnuCombineSinglesNameGrid
        '
        Me.mnuCombineSinglesNameGrid.Name = "mnuCombineSinglesNameGrid"
        Me.mnuCombineSinglesNameGrid.Size = New System.Drawing.Size(231, 24)
        Me.mnuCombineSinglesNameGrid.Text = "          Combine Singles"
        '
        'mnuUseShortNamesNameGrid
        '
        Me.mnuUseShortNamesNameGrid.Name = "mnuUseShortNamesNameGrid"
        Me.mnuUseShortNamesNameGrid.Size = New System.Drawing.Size(231, 24)
        Me.mnuUseShortNamesNameGrid.Text = "          Use Short Names"
        '
        'mnuDispBySquare
        '
        Me.mnuDispBySquare.Name = "mnuDispBySquare"
        Me.mnuDispBySquare.Size = New System.Drawing.Size(231, 24)
        Me.mnuDispBySquare.Text = "by &Square"
        '
        'mnuCombineSinglesSquareGrid
        '
        Me.mnuCombineSinglesSquareGrid.Name = "mnuCombineSinglesSquareGrid"
        Me.mnuCombineSinglesSquareGrid.Size = New System.Drawing.Size(231, 24)
        Me.mnuCombineSinglesSquareGrid.Text = "          Combine Singles"
        '
        'mnuUseShortNamesSquareGrid
        '
        Me.mnuUseShortNamesSquareGrid.Name = "mnuUseShortNamesSquareGrid"
        Me.mnuUseShortNamesSquareGrid.Size = New System.Drawing.Size(231, 24)
        Me.mnuUseShortNamesSquareGrid.Text = "          Use Short Names"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(228, 6)
        '
        'mnuViewDancerData
        '
        Me.mnuViewDancerData.Name = "mnuViewDancerData"
        Me.mnuViewDancerData.Size = New System.Drawing.Size(231, 24)
        Me.mnuViewDancerData.Text = "Dancer Data"
        '
        'mnuShowHtmlSource
        '
        Me.mnuShowHtmlSource.Name = "mnuShowHtmlSource"
        Me.mnuShowHtmlSource.Size = New System.Drawing.Size(231, 24)
        Me.mnuShowHtmlSource.Text = "<Show Html Source>"
        '
        'mnuDashIIG
        '
        Me.mnuDashIIG.Name = "mnuDashIIG"
        Me.mnuDashIIG.Size = New System.Drawing.Size(228, 6)
        '
        'mnuCustomize
        '
        Me.mnuCustomize.Name = "mnuCustomize"
        Me.mnuCustomize.Size = New System.Drawing.Size(231, 24)
        Me.mnuCustomize.Text = "Customize..."
        '
        'mnuPagination
        '
        Me.mnuPagination.Name = "mnuPagination"
        Me.mnuPagination.Size = New System.Drawing.Size(231, 24)
        Me.mnuPagination.Text = "Pagination parameters"
        '
        'mnuDisplayTipN
        '
        Me.mnuDisplayTipN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTipNFont, Me.mnuTipNForeColor, Me.mnuTipNBackColor})
        Me.mnuDisplayTipN.Name = "mnuDisplayTipN"
        Me.mnuDisplayTipN.Size = New System.Drawing.Size(231, 24)
        Me.mnuDisplayTipN.Text = "Tip N"
        '
        'mnuTipNFont
        '
        Me.mnuTipNFont.Name = "mnuTipNFont"
        Me.mnuTipNFont.Size = New System.Drawing.Size(158, 24)
        Me.mnuTipNFont.Text = "Font..."
        '
        'mnuTipNForeColor
        '
        Me.mnuTipNForeColor.Name = "mnuTipNForeColor"
        Me.mnuTipNForeColor.Size = New System.Drawing.Size(158, 24)
        Me.mnuTipNForeColor.Text = "Fore Color..."
        '
        'mnuTipNBackColor
        '
        Me.mnuTipNBackColor.Name = "mnuTipNBackColor"
        Me.mnuTipNBackColor.Size = New System.Drawing.Size(158, 24)
        Me.mnuTipNBackColor.Text = "Back Color..."
        '
        'mnuDisplayCommentAtTop
        '
        Me.mnuDisplayCommentAtTop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCommentText, Me.mnuCommentForeColor, Me.mnuCommentBackColor, Me.mnuCommentFont})
        Me.mnuDisplayCommentAtTop.Name = "mnuDisplayCommentAtTop"
        Me.mnuDisplayCommentAtTop.Size = New System.Drawing.Size(231, 24)
        Me.mnuDisplayCommentAtTop.Text = "Comment at Top"
        '
        'mnuCommentText
        '
        Me.mnuCommentText.Name = "mnuCommentText"
        Me.mnuCommentText.Size = New System.Drawing.Size(158, 24)
        Me.mnuCommentText.Text = "Text..."
        '
        'mnuCommentForeColor
        '
        Me.mnuCommentForeColor.Name = "mnuCommentForeColor"
        Me.mnuCommentForeColor.Size = New System.Drawing.Size(158, 24)
        Me.mnuCommentForeColor.Text = "Fore Color..."
        '
        'mnuCommentBackColor
        '
        Me.mnuCommentBackColor.Name = "mnuCommentBackColor"
        Me.mnuCommentBackColor.Size = New System.Drawing.Size(158, 24)
        Me.mnuCommentBackColor.Text = "Back Color..."
        '
        'mnuCommentFont
        '
        Me.mnuCommentFont.Name = "mnuCommentFont"
        Me.mnuCommentFont.Size = New System.Drawing.Size(158, 24)
        Me.mnuCommentFont.Text = "Font..."
        '
        'mnuSitoutByRequestText
        '
        Me.mnuSitoutByRequestText.Name = "mnuSitoutByRequestText"
        Me.mnuSitoutByRequestText.Size = New System.Drawing.Size(231, 24)
        Me.mnuSitoutByRequestText.Text = "Requested Sitout Text"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(228, 6)
        '
        'mnuDisplayUseRotatingColors
        '
        Me.mnuDisplayUseRotatingColors.Name = "mnuDisplayUseRotatingColors"
        Me.mnuDisplayUseRotatingColors.Size = New System.Drawing.Size(231, 24)
        Me.mnuDisplayUseRotatingColors.Text = "Use rotating colors"
        '
        'mnuDisplayNextColor
        '
        Me.mnuDisplayNextColor.Name = "mnuDisplayNextColor"
        Me.mnuDisplayNextColor.Size = New System.Drawing.Size(231, 24)
        Me.mnuDisplayNextColor.Text = "Next color"
        '
        'mnuSwap
        '
        Me.mnuSwap.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSwapSquares, Me.mnuSwapCouples, Me.ToolStripMenuItem1, Me.mnuSwapBoys, Me.mnuSwapGirls, Me.ToolStripMenuItem2, Me.mnuSwapRoles})
        Me.mnuSwap.Name = "mnuSwap"
        Me.mnuSwap.Size = New System.Drawing.Size(57, 24)
        Me.mnuSwap.Text = "Swap"
        '
        'mnuSwapSquares
        '
        Me.mnuSwapSquares.Name = "mnuSwapSquares"
        Me.mnuSwapSquares.Size = New System.Drawing.Size(255, 24)
        Me.mnuSwapSquares.Text = "Swap two squares"
        '
        'mnuSwapCouples
        '
        Me.mnuSwapCouples.Name = "mnuSwapCouples"
        Me.mnuSwapCouples.Size = New System.Drawing.Size(255, 24)
        Me.mnuSwapCouples.Text = "Swap two couples"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(252, 6)
        '
        'mnuSwapBoys
        '
        Me.mnuSwapBoys.Name = "mnuSwapBoys"
        Me.mnuSwapBoys.Size = New System.Drawing.Size(255, 24)
        Me.mnuSwapBoys.Text = "Swap two boys"
        '
        'mnuSwapGirls
        '
        Me.mnuSwapGirls.Name = "mnuSwapGirls"
        Me.mnuSwapGirls.Size = New System.Drawing.Size(255, 24)
        Me.mnuSwapGirls.Text = "Swap two girls"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(252, 6)
        '
        'mnuSwapRoles
        '
        Me.mnuSwapRoles.Name = "mnuSwapRoles"
        Me.mnuSwapRoles.Size = New System.Drawing.Size(255, 24)
        Me.mnuSwapRoles.Text = "Swap roles within a couple"
        '
        'mnuStatistics
        '
        Me.mnuStatistics.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStatisticsByDancer, Me.mnuStatisticsGrid})
        Me.mnuStatistics.Name = "mnuStatistics"
        Me.mnuStatistics.Size = New System.Drawing.Size(79, 24)
        Me.mnuStatistics.Text = "Statistics"
        '
        'mnuStatisticsByDancer
        '
        Me.mnuStatisticsByDancer.Name = "mnuStatisticsByDancer"
        Me.mnuStatisticsByDancer.Size = New System.Drawing.Size(207, 24)
        Me.mnuStatisticsByDancer.Text = "Statistics by Dancer"
        '
        'mnuStatisticsGrid
        '
        Me.mnuStatisticsGrid.Name = "mnuStatisticsGrid"
        Me.mnuStatisticsGrid.Size = New System.Drawing.Size(207, 24)
        Me.mnuStatisticsGrid.Text = "Statistics Grid"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpTipDisplay})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(53, 24)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnuHelpTipDisplay
        '
        Me.mnuHelpTipDisplay.Name = "mnuHelpTipDisplay"
        Me.mnuHelpTipDisplay.Size = New System.Drawing.Size(198, 24)
        Me.mnuHelpTipDisplay.Text = "Help - Tip Display"
        '
        'panelWeighted
        '
        Me.panelWeighted.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panelWeighted.Controls.Add(Me.lblWeighted)
        Me.panelWeighted.Cursor = System.Windows.Forms.Cursors.Default
        Me.panelWeighted.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.panelWeighted.Location = New System.Drawing.Point(640, 187)
        Me.panelWeighted.Margin = New System.Windows.Forms.Padding(4)
        Me.panelWeighted.Name = "panelWeighted"
        Me.panelWeighted.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelWeighted.Size = New System.Drawing.Size(108, 16)
        Me.panelWeighted.TabIndex = 21
        Me.panelWeighted.TabStop = True
        Me.panelWeighted.Visible = False
        '
        'panelTop
        '
        Me.panelTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.panelTop.Controls.Add(Me.lblPage)
        Me.panelTop.Controls.Add(Me.lblTipType)
        Me.panelTop.Controls.Add(Me.ToolbarProtected)
        Me.panelTop.Controls.Add(Me.lblComment)
        Me.panelTop.Controls.Add(Me.lblProtectMode)
        Me.panelTop.Controls.Add(Me.imageLocked)
        Me.panelTop.Controls.Add(Me.lblTipNumber)
        Me.panelTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.panelTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelTop.Location = New System.Drawing.Point(16, 76)
        Me.panelTop.Margin = New System.Windows.Forms.Padding(4)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelTop.Size = New System.Drawing.Size(780, 60)
        Me.panelTop.TabIndex = 14
        '
        'lblPage
        '
        Me.lblPage.AutoSize = True
        Me.lblPage.BackColor = System.Drawing.Color.Transparent
        Me.lblPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPage.ForeColor = System.Drawing.Color.Black
        Me.lblPage.Location = New System.Drawing.Point(480, 0)
        Me.lblPage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPage.Size = New System.Drawing.Size(84, 25)
        Me.lblPage.TabIndex = 23
        Me.lblPage.Text = "lblPage"
        Me.lblPage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTipType
        '
        Me.lblTipType.AutoSize = True
        Me.lblTipType.BackColor = System.Drawing.Color.Transparent
        Me.lblTipType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipType.ForeColor = System.Drawing.Color.Black
        Me.lblTipType.Location = New System.Drawing.Point(172, 0)
        Me.lblTipType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipType.Name = "lblTipType"
        Me.lblTipType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipType.Size = New System.Drawing.Size(114, 25)
        Me.lblTipType.TabIndex = 22
        Me.lblTipType.Text = "lblTipType"
        Me.lblTipType.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ToolbarProtected
        '
        Me.ToolbarProtected.AutoSize = False
        Me.ToolbarProtected.CanOverflow = False
        Me.ToolbarProtected.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarProtected.Location = New System.Drawing.Point(11, 25)
        Me.ToolbarProtected.Name = "ToolbarProtected"
        Me.ToolbarProtected.Size = New System.Drawing.Size(57, 31)
        Me.ToolbarProtected.TabIndex = 21
        '
        'lblComment
        '
        Me.lblComment.AutoSize = True
        Me.lblComment.BackColor = System.Drawing.Color.Transparent
        Me.lblComment.ContextMenuStrip = Me.popupComment
        Me.lblComment.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblComment.Location = New System.Drawing.Point(308, 39)
        Me.lblComment.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblComment.Size = New System.Drawing.Size(98, 20)
        Me.lblComment.TabIndex = 19
        Me.lblComment.Text = "lblComment"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'popupComment
        '
        Me.popupComment.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopupCommentText, Me.mnuPopupCommentForeColor, Me.mnuPopupCommentBackColor, Me.mnuPopupCommentFont})
        Me.popupComment.Name = "popupName"
        Me.popupComment.Size = New System.Drawing.Size(159, 100)
        Me.popupComment.Text = "EditRotationDatabase1"
        '
        'mnuPopupCommentText
        '
        Me.mnuPopupCommentText.Name = "mnuPopupCommentText"
        Me.mnuPopupCommentText.Size = New System.Drawing.Size(158, 24)
        Me.mnuPopupCommentText.Text = "Text..."
        '
        'mnuPopupCommentForeColor
        '
        Me.mnuPopupCommentForeColor.Name = "mnuPopupCommentForeColor"
        Me.mnuPopupCommentForeColor.Size = New System.Drawing.Size(158, 24)
        Me.mnuPopupCommentForeColor.Text = "Fore Color..."
        '
        'mnuPopupCommentBackColor
        '
        Me.mnuPopupCommentBackColor.Name = "mnuPopupCommentBackColor"
        Me.mnuPopupCommentBackColor.Size = New System.Drawing.Size(158, 24)
        Me.mnuPopupCommentBackColor.Text = "Back Color..."
        '
        'mnuPopupCommentFont
        '
        Me.mnuPopupCommentFont.Name = "mnuPopupCommentFont"
        Me.mnuPopupCommentFont.Size = New System.Drawing.Size(158, 24)
        Me.mnuPopupCommentFont.Text = "Font..."
        '
        'lblTipNumber
        '
        Me.lblTipNumber.AutoSize = True
        Me.lblTipNumber.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblTipNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipNumber.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTipNumber.Location = New System.Drawing.Point(295, 0)
        Me.lblTipNumber.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipNumber.Name = "lblTipNumber"
        Me.lblTipNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipNumber.Size = New System.Drawing.Size(140, 25)
        Me.lblTipNumber.TabIndex = 17
        Me.lblTipNumber.Text = "lblTipNumber"
        Me.lblTipNumber.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TimerMinuteGenerated
        '
        Me.TimerMinuteGenerated.Enabled = True
        Me.TimerMinuteGenerated.Interval = 5000
        '
        'Toolbar1
        '
        Me.Toolbar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Toolbar1.AutoSize = False
        Me.Toolbar1.CanOverflow = False
        Me.Toolbar1.Dock = System.Windows.Forms.DockStyle.None
        Me.Toolbar1.Location = New System.Drawing.Point(0, 30)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(331, 31)
        Me.Toolbar1.TabIndex = 2
        '
        'WebBrowserName
        '
        Me.WebBrowserName.AllowWebBrowserDrop = False
        Me.WebBrowserName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.WebBrowserName.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowserName.Location = New System.Drawing.Point(16, 159)
        Me.WebBrowserName.Margin = New System.Windows.Forms.Padding(0)
        Me.WebBrowserName.MinimumSize = New System.Drawing.Size(27, 25)
        Me.WebBrowserName.Name = "WebBrowserName"
        Me.WebBrowserName.ScrollBarsEnabled = False
        Me.WebBrowserName.Size = New System.Drawing.Size(144, 60)
        Me.WebBrowserName.TabIndex = 46
        Me.WebBrowserName.WebBrowserShortcutsEnabled = False
        '
        'panelTipGenerationTime
        '
        Me.panelTipGenerationTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panelTipGenerationTime.Controls.Add(Me.lblTipTimeBefore)
        Me.panelTipGenerationTime.Controls.Add(Me.lblTipTimeValue)
        Me.panelTipGenerationTime.Controls.Add(Me.lblTipTimeAfter)
        Me.panelTipGenerationTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.panelTipGenerationTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelTipGenerationTime.Location = New System.Drawing.Point(124, 459)
        Me.panelTipGenerationTime.Margin = New System.Windows.Forms.Padding(4)
        Me.panelTipGenerationTime.Name = "panelTipGenerationTime"
        Me.panelTipGenerationTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelTipGenerationTime.Size = New System.Drawing.Size(672, 25)
        Me.panelTipGenerationTime.TabIndex = 47
        '
        'lblTipTimeBefore
        '
        Me.lblTipTimeBefore.AutoSize = True
        Me.lblTipTimeBefore.BackColor = System.Drawing.Color.Transparent
        Me.lblTipTimeBefore.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipTimeBefore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipTimeBefore.Location = New System.Drawing.Point(1, 4)
        Me.lblTipTimeBefore.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipTimeBefore.Name = "lblTipTimeBefore"
        Me.lblTipTimeBefore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipTimeBefore.Size = New System.Drawing.Size(97, 17)
        Me.lblTipTimeBefore.TabIndex = 6
        Me.lblTipTimeBefore.Text = "Tip generated"
        Me.lblTipTimeBefore.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTipTimeValue
        '
        Me.lblTipTimeValue.BackColor = System.Drawing.SystemColors.Info
        Me.lblTipTimeValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTipTimeValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipTimeValue.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblTipTimeValue.Location = New System.Drawing.Point(213, 0)
        Me.lblTipTimeValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipTimeValue.Name = "lblTipTimeValue"
        Me.lblTipTimeValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipTimeValue.Size = New System.Drawing.Size(44, 25)
        Me.lblTipTimeValue.TabIndex = 5
        Me.lblTipTimeValue.Text = "57"
        Me.lblTipTimeValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTipTimeAfter
        '
        Me.lblTipTimeAfter.AutoSize = True
        Me.lblTipTimeAfter.BackColor = System.Drawing.Color.Transparent
        Me.lblTipTimeAfter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipTimeAfter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipTimeAfter.Location = New System.Drawing.Point(267, 4)
        Me.lblTipTimeAfter.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipTimeAfter.Name = "lblTipTimeAfter"
        Me.lblTipTimeAfter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipTimeAfter.Size = New System.Drawing.Size(95, 17)
        Me.lblTipTimeAfter.TabIndex = 4
        Me.lblTipTimeAfter.Text = "minute(s) ago"
        '
        'WebBrowserSquare
        '
        Me.WebBrowserSquare.AllowWebBrowserDrop = False
        Me.WebBrowserSquare.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.WebBrowserSquare.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowserSquare.Location = New System.Drawing.Point(237, 159)
        Me.WebBrowserSquare.Margin = New System.Windows.Forms.Padding(0)
        Me.WebBrowserSquare.MinimumSize = New System.Drawing.Size(27, 25)
        Me.WebBrowserSquare.Name = "WebBrowserSquare"
        Me.WebBrowserSquare.ScrollBarsEnabled = False
        Me.WebBrowserSquare.Size = New System.Drawing.Size(144, 60)
        Me.WebBrowserSquare.TabIndex = 48
        Me.WebBrowserSquare.WebBrowserShortcutsEnabled = False
        '
        'TimerControlC
        '
        Me.TimerControlC.Interval = 300
        '
        'TimerNextTip
        '
        Me.TimerNextTip.Interval = 300
        '
        'PanelName
        '
        Me.PanelName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PanelName.Controls.Add(Me.ComboBoxNameColumns)
        Me.PanelName.Controls.Add(Me.Label4)
        Me.PanelName.Controls.Add(Me.ComboBoxNameHeader)
        Me.PanelName.Controls.Add(Me.Label3)
        Me.PanelName.Controls.Add(Me.ComboBoxNameSquare)
        Me.PanelName.Controls.Add(Me.Label2)
        Me.PanelName.Controls.Add(Me.ComboBoxNameName)
        Me.PanelName.Controls.Add(Me.Label1)
        Me.PanelName.Location = New System.Drawing.Point(261, 313)
        Me.PanelName.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelName.Name = "PanelName"
        Me.PanelName.Size = New System.Drawing.Size(473, 26)
        Me.PanelName.TabIndex = 49
        '
        'ComboBoxNameColumns
        '
        Me.ComboBoxNameColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNameColumns.FormattingEnabled = True
        Me.ComboBoxNameColumns.Location = New System.Drawing.Point(419, 0)
        Me.ComboBoxNameColumns.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBoxNameColumns.Name = "ComboBoxNameColumns"
        Me.ComboBoxNameColumns.Size = New System.Drawing.Size(52, 24)
        Me.ComboBoxNameColumns.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(357, 4)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Columns"
        '
        'ComboBoxNameHeader
        '
        Me.ComboBoxNameHeader.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNameHeader.FormattingEnabled = True
        Me.ComboBoxNameHeader.Location = New System.Drawing.Point(296, 0)
        Me.ComboBoxNameHeader.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBoxNameHeader.Name = "ComboBoxNameHeader"
        Me.ComboBoxNameHeader.Size = New System.Drawing.Size(52, 24)
        Me.ComboBoxNameHeader.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(237, 4)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Header"
        '
        'ComboBoxNameSquare
        '
        Me.ComboBoxNameSquare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNameSquare.FormattingEnabled = True
        Me.ComboBoxNameSquare.Location = New System.Drawing.Point(175, 0)
        Me.ComboBoxNameSquare.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBoxNameSquare.Name = "ComboBoxNameSquare"
        Me.ComboBoxNameSquare.Size = New System.Drawing.Size(52, 24)
        Me.ComboBoxNameSquare.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(121, 4)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Square"
        '
        'ComboBoxNameName
        '
        Me.ComboBoxNameName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxNameName.FormattingEnabled = True
        Me.ComboBoxNameName.Location = New System.Drawing.Point(55, 0)
        Me.ComboBoxNameName.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBoxNameName.Name = "ComboBoxNameName"
        Me.ComboBoxNameName.Size = New System.Drawing.Size(52, 24)
        Me.ComboBoxNameName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'PanelSquare
        '
        Me.PanelSquare.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PanelSquare.Controls.Add(Me.ComboBoxSquareName)
        Me.PanelSquare.Controls.Add(Me.ComboBoxSquareColumns)
        Me.PanelSquare.Controls.Add(Me.Label5)
        Me.PanelSquare.Controls.Add(Me.ComboBoxSquareHeader)
        Me.PanelSquare.Controls.Add(Me.Label6)
        Me.PanelSquare.Controls.Add(Me.Label8)
        Me.PanelSquare.Location = New System.Drawing.Point(387, 279)
        Me.PanelSquare.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelSquare.Name = "PanelSquare"
        Me.PanelSquare.Size = New System.Drawing.Size(347, 26)
        Me.PanelSquare.TabIndex = 50
        '
        'ComboBoxSquareName
        '
        Me.ComboBoxSquareName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSquareName.FormattingEnabled = True
        Me.ComboBoxSquareName.Location = New System.Drawing.Point(48, 0)
        Me.ComboBoxSquareName.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBoxSquareName.Name = "ComboBoxSquareName"
        Me.ComboBoxSquareName.Size = New System.Drawing.Size(52, 24)
        Me.ComboBoxSquareName.TabIndex = 8
        '
        'ComboBoxSquareColumns
        '
        Me.ComboBoxSquareColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSquareColumns.FormattingEnabled = True
        Me.ComboBoxSquareColumns.Location = New System.Drawing.Point(292, 0)
        Me.ComboBoxSquareColumns.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBoxSquareColumns.Name = "ComboBoxSquareColumns"
        Me.ComboBoxSquareColumns.Size = New System.Drawing.Size(52, 24)
        Me.ComboBoxSquareColumns.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(231, 4)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 17)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Columns"
        '
        'ComboBoxSquareHeader
        '
        Me.ComboBoxSquareHeader.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSquareHeader.FormattingEnabled = True
        Me.ComboBoxSquareHeader.Location = New System.Drawing.Point(169, 0)
        Me.ComboBoxSquareHeader.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBoxSquareHeader.Name = "ComboBoxSquareHeader"
        Me.ComboBoxSquareHeader.Size = New System.Drawing.Size(52, 24)
        Me.ComboBoxSquareHeader.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(111, 4)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 17)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Header"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(0, 4)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 17)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Name"
        '
        'PanelMinusPlus
        '
        Me.PanelMinusPlus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelMinusPlus.Controls.Add(Me.cmdAutoResize)
        Me.PanelMinusPlus.Controls.Add(Me.cmdToggleFullHeightMode)
        Me.PanelMinusPlus.Controls.Add(Me.cmdMinus)
        Me.PanelMinusPlus.Controls.Add(Me.cmdPlus)
        Me.PanelMinusPlus.Location = New System.Drawing.Point(201, 382)
        Me.PanelMinusPlus.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelMinusPlus.Name = "PanelMinusPlus"
        Me.PanelMinusPlus.Size = New System.Drawing.Size(146, 30)
        Me.PanelMinusPlus.TabIndex = 52
        '
        'TimerControlQ
        '
        Me.TimerControlQ.Interval = 300
        '
        'popupNameLeft
        '
        Me.popupNameLeft.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHeader1, Me.mnuSwapWith1, Me.mnuStat1, Me.mnuEditThisRotation1, Me.mnuEditRotationDatabase1, Me.mnuDashBeforeTwo, Me.mnuHeader2, Me.mnuSwapWith2, Me.mnuStat2, Me.mnuEditThisRotation2, Me.mnuEditRotationDatabase2, Me.mnuDashBefEditCoupleName, Me.mnuEditCoupleName})
        Me.popupNameLeft.Name = "popupName"
        Me.popupNameLeft.Size = New System.Drawing.Size(233, 390)
        Me.popupNameLeft.Text = "EditRotationDatabase1"
        '
        'mnuHeader1
        '
        Me.mnuHeader1.BackColor = System.Drawing.SystemColors.Highlight
        Me.mnuHeader1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuHeader1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuHeader1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.mnuHeader1.Name = "mnuHeader1"
        Me.mnuHeader1.Size = New System.Drawing.Size(232, 34)
        Me.mnuHeader1.Text = "mnuHeader1"
        '
        'mnuSwapWith1
        '
        Me.mnuSwapWith1.Name = "mnuSwapWith1"
        Me.mnuSwapWith1.Size = New System.Drawing.Size(232, 34)
        Me.mnuSwapWith1.Text = "mnuSwapWith1"
        '
        'mnuStat1
        '
        Me.mnuStat1.Name = "mnuStat1"
        Me.mnuStat1.Size = New System.Drawing.Size(232, 34)
        Me.mnuStat1.Text = "Stat1"
        '
        'mnuEditThisRotation1
        '
        Me.mnuEditThisRotation1.Name = "mnuEditThisRotation1"
        Me.mnuEditThisRotation1.Size = New System.Drawing.Size(232, 34)
        Me.mnuEditThisRotation1.Text = "EditThisRotation1"
        '
        'mnuEditRotationDatabase1
        '
        Me.mnuEditRotationDatabase1.Name = "mnuEditRotationDatabase1"
        Me.mnuEditRotationDatabase1.Size = New System.Drawing.Size(232, 34)
        Me.mnuEditRotationDatabase1.Text = "EditRotationDatabase1"
        '
        'mnuDashBeforeTwo
        '
        Me.mnuDashBeforeTwo.Name = "mnuDashBeforeTwo"
        Me.mnuDashBeforeTwo.Size = New System.Drawing.Size(229, 6)
        '
        'mnuHeader2
        '
        Me.mnuHeader2.BackColor = System.Drawing.SystemColors.Highlight
        Me.mnuHeader2.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuHeader2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.mnuHeader2.Name = "mnuHeader2"
        Me.mnuHeader2.Size = New System.Drawing.Size(232, 34)
        Me.mnuHeader2.Text = "mnuHeader2"
        '
        'mnuSwapWith2
        '
        Me.mnuSwapWith2.Name = "mnuSwapWith2"
        Me.mnuSwapWith2.Size = New System.Drawing.Size(232, 34)
        Me.mnuSwapWith2.Text = "mnuSwapWith2"
        '
        'mnuStat2
        '
        Me.mnuStat2.Name = "mnuStat2"
        Me.mnuStat2.Size = New System.Drawing.Size(232, 34)
        Me.mnuStat2.Text = "Stat2"
        '
        'mnuEditThisRotation2
        '
        Me.mnuEditThisRotation2.Name = "mnuEditThisRotation2"
        Me.mnuEditThisRotation2.Size = New System.Drawing.Size(232, 34)
        Me.mnuEditThisRotation2.Text = "EditThisRotation2"
        '
        'mnuEditRotationDatabase2
        '
        Me.mnuEditRotationDatabase2.Name = "mnuEditRotationDatabase2"
        Me.mnuEditRotationDatabase2.Size = New System.Drawing.Size(232, 34)
        Me.mnuEditRotationDatabase2.Text = "EditRotationDatabase2"
        '
        'mnuDashBefEditCoupleName
        '
        Me.mnuDashBefEditCoupleName.Name = "mnuDashBefEditCoupleName"
        Me.mnuDashBefEditCoupleName.Size = New System.Drawing.Size(229, 6)
        '
        'mnuEditCoupleName
        '
        Me.mnuEditCoupleName.Name = "mnuEditCoupleName"
        Me.mnuEditCoupleName.Size = New System.Drawing.Size(232, 34)
        Me.mnuEditCoupleName.Text = "Edit Couple Name"
        '
        'lblHelpFullHeight
        '
        Me.lblHelpFullHeight.AutoSize = True
        Me.lblHelpFullHeight.BackColor = System.Drawing.Color.Transparent
        Me.lblHelpFullHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpFullHeight.Location = New System.Drawing.Point(54, 249)
        Me.lblHelpFullHeight.Name = "lblHelpFullHeight"
        Me.lblHelpFullHeight.Size = New System.Drawing.Size(279, 20)
        Me.lblHelpFullHeight.TabIndex = 53
        Me.lblHelpFullHeight.Text = "Press Esc to toggle full height mode"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 547)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(839, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 55
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolbarFullHeight
        '
        Me.ToolbarFullHeight.AutoSize = False
        Me.ToolbarFullHeight.CanOverflow = False
        Me.ToolbarFullHeight.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarFullHeight.Location = New System.Drawing.Point(452, 188)
        Me.ToolbarFullHeight.Name = "ToolbarFullHeight"
        Me.ToolbarFullHeight.Size = New System.Drawing.Size(57, 31)
        Me.ToolbarFullHeight.TabIndex = 56
        '
        'popupTipN
        '
        Me.popupTipN.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTIpNForeColor2, Me.mnuTipNBackColor2, Me.mnuTIpNFont2})
        Me.popupTipN.Name = "popupName"
        Me.popupTipN.Size = New System.Drawing.Size(159, 76)
        Me.popupTipN.Text = "EditRotationDatabase1"
        '
        'mnuTIpNForeColor2
        '
        Me.mnuTIpNForeColor2.Name = "mnuTIpNForeColor2"
        Me.mnuTIpNForeColor2.Size = New System.Drawing.Size(158, 24)
        Me.mnuTIpNForeColor2.Text = "Fore Color..."
        '
        'mnuTipNBackColor2
        '
        Me.mnuTipNBackColor2.Name = "mnuTipNBackColor2"
        Me.mnuTipNBackColor2.Size = New System.Drawing.Size(158, 24)
        Me.mnuTipNBackColor2.Text = "Back Color..."
        '
        'mnuTIpNFont2
        '
        Me.mnuTIpNFont2.Name = "mnuTIpNFont2"
        Me.mnuTIpNFont2.Size = New System.Drawing.Size(158, 24)
        Me.mnuTIpNFont2.Text = "Font..."
        '
        'popupNameRight
        '
        Me.popupNameRight.Name = "popupNameRight"
        Me.popupNameRight.Size = New System.Drawing.Size(61, 4)
        '
        'TimerAutoClose
        '
        Me.TimerAutoClose.Interval = 60000
        '
        'PanelAutoClose
        '
        Me.PanelAutoClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelAutoClose.Controls.Add(Me.lblAutoCloseValue)
        Me.PanelAutoClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelAutoClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelAutoClose.Location = New System.Drawing.Point(614, 408)
        Me.PanelAutoClose.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelAutoClose.Name = "PanelAutoClose"
        Me.PanelAutoClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelAutoClose.Size = New System.Drawing.Size(164, 25)
        Me.PanelAutoClose.TabIndex = 57
        Me.PanelAutoClose.Visible = False
        '
        'lblAutoCloseValue
        '
        Me.lblAutoCloseValue.AutoSize = True
        Me.lblAutoCloseValue.BackColor = System.Drawing.Color.Transparent
        Me.lblAutoCloseValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAutoCloseValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAutoCloseValue.Location = New System.Drawing.Point(0, 4)
        Me.lblAutoCloseValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAutoCloseValue.Name = "lblAutoCloseValue"
        Me.lblAutoCloseValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAutoCloseValue.Size = New System.Drawing.Size(144, 17)
        Me.lblAutoCloseValue.TabIndex = 7
        Me.lblAutoCloseValue.Text = "close in XXX seconds"
        '
        'frmTipDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(839, 569)
        Me.Controls.Add(Me.cmdTimer)
        Me.Controls.Add(Me.PanelAutoClose)
        Me.Controls.Add(Me.ToolbarFullHeight)
        Me.Controls.Add(Me.lblHelpFullHeight)
        Me.Controls.Add(Me.PanelMinusPlus)
        Me.Controls.Add(Me.PanelSquare)
        Me.Controls.Add(Me.PanelName)
        Me.Controls.Add(Me.WebBrowserSquare)
        Me.Controls.Add(Me.panelTipGenerationTime)
        Me.Controls.Add(Me.WebBrowserName)
        Me.Controls.Add(Me.panelWeighted)
        Me.Controls.Add(Me.panelTop)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Black
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(307, 110)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmTipDisplay"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Square Rotation Program  [Tip Display]"
        CType(Me.imageLocked, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupAutoClose.ResumeLayout(False)
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.panelWeighted.ResumeLayout(False)
        Me.panelWeighted.PerformLayout()
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.popupComment.ResumeLayout(False)
        Me.panelTipGenerationTime.ResumeLayout(False)
        Me.panelTipGenerationTime.PerformLayout()
        Me.PanelName.ResumeLayout(False)
        Me.PanelName.PerformLayout()
        Me.PanelSquare.ResumeLayout(False)
        Me.PanelSquare.PerformLayout()
        Me.PanelMinusPlus.ResumeLayout(False)
        Me.popupNameLeft.ResumeLayout(False)
        Me.popupTipN.ResumeLayout(False)
        Me.PanelAutoClose.ResumeLayout(False)
        Me.PanelAutoClose.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
