Namespace sqrot
Partial Class frmRotation
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRotation))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCondensedFontMinus = New System.Windows.Forms.Button
        Me.cmdCondensedFontPlus = New System.Windows.Forms.Button
        Me.cmdCondensedColumnsMinus = New System.Windows.Forms.Button
        Me.cmdCondensedColumnsPlus = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewRotation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenRotation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashA = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDeleteRotation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashIIEQ = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPreferencesThisRotation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPreferencesGlobal = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDancerTable = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBarcodes = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripSeparator
        Me.DancerInfoFlagsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowPaidToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowVaccinatedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRemoteAccess = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoteAccessOn = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoteAccessOnWithPassword = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoteAccessOff = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoteAccessOffAndDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuQrCodeShow = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuQrCodeHide = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRemoteAccessOpenWebRotation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoteAccessHandyPage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoteAccessResetWebRotationId = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoteAccessRotationList = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelpRemoteAccess = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuScanner = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuScannerReset = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuScannerOn = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuScannerOff = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuScannerTerminator = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuScanCodeCR = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuScanCodeCtrlJ = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuScanCodeTab = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuScannerDefaultAction = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuScannerReadyAbsent = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuScannerReadySitoutAbsent = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuScannerPreferences = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuScannerEmulator = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuScannerDebuggerOn = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuScannerDebuggerOff = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelpScanner = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpLastScan = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpHowToUseScanner = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashOpt = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileHistoryPlaceHolder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashFileHistory = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuQuickUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuImportDancerListFromExistingRotation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditAddDancerByGlobalID = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditAddDancersByListOfGlobalIDs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditDancerInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditDancerInThisRotation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditDancerInDancerDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRemove = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoveAlwaysAbsentDancers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUnHideHiddenDancers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashGE = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditDescription = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatusTop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuReady = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSitout = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbsent = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMustDance = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashQQQIII = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditAny = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditAnyNoPreference = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditAnyPreferBoy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditAnyPreferGirl = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditBoy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditGirl = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditNormal = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditAngel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditStudent = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditPaidNo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditPaidYes = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditOkWithSingle = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditNotOkWithSingle = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditStarTipA = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditStarTipAYes = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditStarTipANo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditStarTipB = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditStarTipBYes = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditStarTipBNo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditStarTipC = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditStarTipCYes = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditStarTipCNo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashB = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAllReady = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAllAbsent = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAllNotPaid = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDisplay = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewGridStandard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStandardSelectFields = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStandardColumnsDefault = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStandardColumnsAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStandardColumnsMinimal = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStandardBestFit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStandardFontSize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStandardCustomize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStandardGroupByCouple = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewGridCondensed = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCondensedFontSize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCondensedNumberOfColumns = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCondensedShowPartnerNames = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCondensedPartnerNameFontSize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCondensedPartnerNameColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCondensedStyleMinimal = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLastThenFirst = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuShowToolbar = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem35 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDisplayNextTipFont = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipTop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipCurrent = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDashTipA = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTipGenerate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGenerateNTips = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipDashB = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTipUndoLast = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipUndoAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipDashC = New System.Windows.Forms.ToolStripSeparator
        Me.mnuGenerateStarTipA = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGenerateStarTipB = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGenerateStarTipC = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipDashD = New System.Windows.Forms.ToolStripSeparator
        Me.mnuGenerateAllSinglesTip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipGenerateIgnorePreferPreferences = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipDashE = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTipDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipDeleteSquareFromTip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTipDashF = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAddASquareToATip = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatisticsTop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatisticsByDancer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatisticsGrid = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsTop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsSplitAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsJoinAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuToolsPrintBarcode = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsDashB = New System.Windows.Forms.ToolStripSeparator
        Me.mnuToolsSetAllCoupleNamesToTheirDefault = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsDashC = New System.Windows.Forms.ToolStripSeparator
        Me.mnuToolsOptimizeNames = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsUnOptimizeNames = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsGenerateTipDebug = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsUploadSelectedDancersToGlobalDb = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpRotation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpHowToUseScanner3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpMultiLevelDance = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripSeparator
        Me.panelTip = New System.Windows.Forms.Panel
        Me.popupTipNumber = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopupTipCurrent = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPopupTipUndoLast = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPopupTipNumberFont = New System.Windows.Forms.ToolStripMenuItem
        Me.lblTip = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.mnuStatusBarSingles = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatusBarCouples = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolbarTop = New System.Windows.Forms.ToolStrip
        Me.lblSettings = New System.Windows.Forms.Label
        Me.lblHidden = New System.Windows.Forms.Label
        Me.GridControl2 = New DevExpress.XtraGrid.GridControl
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.CardView1 = New DevExpress.XtraGrid.Views.Card.CardView
        Me.popupRemoteAccess = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PopupRemoteAccessOn = New System.Windows.Forms.ToolStripMenuItem
        Me.PopupRemoteAccessOnWithPassword = New System.Windows.Forms.ToolStripMenuItem
        Me.PopupRemoteAccessOff = New System.Windows.Forms.ToolStripMenuItem
        Me.PopupRemoteAccessOffAndDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripSeparator
        Me.PopupQrCodeShow = New System.Windows.Forms.ToolStripMenuItem
        Me.PopupQrCodeHide = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripSeparator
        Me.PopupRemoteAccessOpenWebRotation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoteAccessHandyPage2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopupRemoteAccessRotationList = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelpRemoteAccess2 = New System.Windows.Forms.ToolStripMenuItem
        Me.popupScanner = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popupScannerReset = New System.Windows.Forms.ToolStripMenuItem
        Me.DashPopScannerReset = New System.Windows.Forms.ToolStripSeparator
        Me.PopupScannerOn = New System.Windows.Forms.ToolStripMenuItem
        Me.PopupScannerOff = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPopupScannerPreferences = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPopupScannerDebuggerOn = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopupScannerDebuggerOff = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelpScanner2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpLastScan2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpHowToUseScanner2 = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdGridCollapseAll = New System.Windows.Forms.Button
        Me.cmdGridExpandAll = New System.Windows.Forms.Button
        Me.chkNormalGroupByCouple = New System.Windows.Forms.CheckBox
        Me.TimerNextTip = New System.Windows.Forms.Timer(Me.components)
        Me.TimerControlKey = New System.Windows.Forms.Timer(Me.components)
        Me.panelCondensed = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkCondensedShowPartner = New System.Windows.Forms.CheckBox
        Me.TimerStatusBar = New System.Windows.Forms.Timer(Me.components)
        Me.TimerKeyDebug = New System.Windows.Forms.Timer(Me.components)
        Me.TimerRemoteAccessUpload = New System.Windows.Forms.Timer(Me.components)
        Me.TimerRemoteAccessDownload = New System.Windows.Forms.Timer(Me.components)
        Me.chkNormalHideAbsentDancers = New System.Windows.Forms.CheckBox
        Me.chkCondensedGroupByCouple = New System.Windows.Forms.CheckBox
        Me.TimerShared = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSlaveOpenTipOpen = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSlaveOpenTipClose = New System.Windows.Forms.Timer(Me.components)
        Me.TimerScannerBuffer = New System.Windows.Forms.Timer(Me.components)
        Me.cmdTestScannerDebug = New System.Windows.Forms.Button
        Me.cmdTestTraceAppend = New System.Windows.Forms.Button
        Me.cmdScannerReset = New System.Windows.Forms.Button
        Me.MainMenu1.SuspendLayout()
        Me.panelTip.SuspendLayout()
        Me.popupTipNumber.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CardView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupRemoteAccess.SuspendLayout()
        Me.popupScanner.SuspendLayout()
        Me.panelCondensed.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCondensedFontMinus
        '
        Me.cmdCondensedFontMinus.Image = CType(resources.GetObject("cmdCondensedFontMinus.Image"), System.Drawing.Image)
        Me.cmdCondensedFontMinus.Location = New System.Drawing.Point(11, 15)
        Me.cmdCondensedFontMinus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCondensedFontMinus.Name = "cmdCondensedFontMinus"
        Me.cmdCondensedFontMinus.Size = New System.Drawing.Size(31, 28)
        Me.cmdCondensedFontMinus.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.cmdCondensedFontMinus, "Decrease font sizes")
        Me.cmdCondensedFontMinus.UseVisualStyleBackColor = True
        '
        'cmdCondensedFontPlus
        '
        Me.cmdCondensedFontPlus.Image = CType(resources.GetObject("cmdCondensedFontPlus.Image"), System.Drawing.Image)
        Me.cmdCondensedFontPlus.Location = New System.Drawing.Point(40, 15)
        Me.cmdCondensedFontPlus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCondensedFontPlus.Name = "cmdCondensedFontPlus"
        Me.cmdCondensedFontPlus.Size = New System.Drawing.Size(31, 28)
        Me.cmdCondensedFontPlus.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.cmdCondensedFontPlus, "Increase font sizes")
        Me.cmdCondensedFontPlus.UseVisualStyleBackColor = True
        '
        'cmdCondensedColumnsMinus
        '
        Me.cmdCondensedColumnsMinus.Image = CType(resources.GetObject("cmdCondensedColumnsMinus.Image"), System.Drawing.Image)
        Me.cmdCondensedColumnsMinus.Location = New System.Drawing.Point(88, 15)
        Me.cmdCondensedColumnsMinus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCondensedColumnsMinus.Name = "cmdCondensedColumnsMinus"
        Me.cmdCondensedColumnsMinus.Size = New System.Drawing.Size(31, 28)
        Me.cmdCondensedColumnsMinus.TabIndex = 54
        Me.ToolTip1.SetToolTip(Me.cmdCondensedColumnsMinus, "Decrease number of columns")
        Me.cmdCondensedColumnsMinus.UseVisualStyleBackColor = True
        '
        'cmdCondensedColumnsPlus
        '
        Me.cmdCondensedColumnsPlus.Image = CType(resources.GetObject("cmdCondensedColumnsPlus.Image"), System.Drawing.Image)
        Me.cmdCondensedColumnsPlus.Location = New System.Drawing.Point(117, 15)
        Me.cmdCondensedColumnsPlus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCondensedColumnsPlus.Name = "cmdCondensedColumnsPlus"
        Me.cmdCondensedColumnsPlus.Size = New System.Drawing.Size(31, 28)
        Me.cmdCondensedColumnsPlus.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.cmdCondensedColumnsPlus, "Increase number of columns")
        Me.cmdCondensedColumnsPlus.UseVisualStyleBackColor = True
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuStatusTop, Me.mnuDisplay, Me.mnuTipTop, Me.mnuStatisticsTop, Me.mnuToolsTop, Me.HelpToolStripMenuItem})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(983, 28)
        Me.MainMenu1.TabIndex = 20
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewRotation, Me.mnuOpenRotation, Me.mnuDashA, Me.mnuDeleteRotation, Me.mnuDashIIEQ, Me.mnuPreferencesThisRotation, Me.mnuPreferencesGlobal, Me.ToolStripMenuItem4, Me.mnuDancerTable, Me.mnuBarcodes, Me.ToolStripMenuItem31, Me.DancerInfoFlagsToolStripMenuItem, Me.ToolStripMenuItem18, Me.mnuRemoteAccess, Me.mnuScanner, Me.mnuDashOpt, Me.mnuFileHistoryPlaceHolder, Me.mnuDashFileHistory, Me.mnuClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(44, 24)
        Me.mnuFile.Text = "&File"
        '
        'mnuNewRotation
        '
        Me.mnuNewRotation.Name = "mnuNewRotation"
        Me.mnuNewRotation.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuNewRotation.Size = New System.Drawing.Size(258, 24)
        Me.mnuNewRotation.Text = "&New rotation"
        '
        'mnuOpenRotation
        '
        Me.mnuOpenRotation.Name = "mnuOpenRotation"
        Me.mnuOpenRotation.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuOpenRotation.Size = New System.Drawing.Size(258, 24)
        Me.mnuOpenRotation.Text = "&Open rotation"
        '
        'mnuDashA
        '
        Me.mnuDashA.Name = "mnuDashA"
        Me.mnuDashA.Size = New System.Drawing.Size(255, 6)
        '
        'mnuDeleteRotation
        '
        Me.mnuDeleteRotation.Name = "mnuDeleteRotation"
        Me.mnuDeleteRotation.Size = New System.Drawing.Size(258, 24)
        Me.mnuDeleteRotation.Text = "Delete this rotation"
        '
        'mnuDashIIEQ
        '
        Me.mnuDashIIEQ.Name = "mnuDashIIEQ"
        Me.mnuDashIIEQ.Size = New System.Drawing.Size(255, 6)
        '
        'mnuPreferencesThisRotation
        '
        Me.mnuPreferencesThisRotation.Name = "mnuPreferencesThisRotation"
        Me.mnuPreferencesThisRotation.Size = New System.Drawing.Size(258, 24)
        Me.mnuPreferencesThisRotation.Text = "Preferences - this Rotation"
        '
        'mnuPreferencesGlobal
        '
        Me.mnuPreferencesGlobal.Name = "mnuPreferencesGlobal"
        Me.mnuPreferencesGlobal.Size = New System.Drawing.Size(258, 24)
        Me.mnuPreferencesGlobal.Text = "Preferences - Global"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(255, 6)
        '
        'mnuDancerTable
        '
        Me.mnuDancerTable.Name = "mnuDancerTable"
        Me.mnuDancerTable.Size = New System.Drawing.Size(258, 24)
        Me.mnuDancerTable.Text = "Dancer Table"
        '
        'mnuBarcodes
        '
        Me.mnuBarcodes.Name = "mnuBarcodes"
        Me.mnuBarcodes.Size = New System.Drawing.Size(258, 24)
        Me.mnuBarcodes.Text = "Barcodes"
        '
        'ToolStripMenuItem31
        '
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.Size = New System.Drawing.Size(255, 6)
        '
        'DancerInfoFlagsToolStripMenuItem
        '
        Me.DancerInfoFlagsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowPaidToolStripMenuItem, Me.ShowVaccinatedToolStripMenuItem})
        Me.DancerInfoFlagsToolStripMenuItem.Name = "DancerInfoFlagsToolStripMenuItem"
        Me.DancerInfoFlagsToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.DancerInfoFlagsToolStripMenuItem.Text = "Dancer Info Flags"
        '
        'ShowPaidToolStripMenuItem
        '
        Me.ShowPaidToolStripMenuItem.Name = "ShowPaidToolStripMenuItem"
        Me.ShowPaidToolStripMenuItem.Size = New System.Drawing.Size(190, 24)
        Me.ShowPaidToolStripMenuItem.Text = "Show Paid"
        '
        'ShowVaccinatedToolStripMenuItem
        '
        Me.ShowVaccinatedToolStripMenuItem.Name = "ShowVaccinatedToolStripMenuItem"
        Me.ShowVaccinatedToolStripMenuItem.Size = New System.Drawing.Size(190, 24)
        Me.ShowVaccinatedToolStripMenuItem.Text = "Show Vaccinated"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(255, 6)
        '
        'mnuRemoteAccess
        '
        Me.mnuRemoteAccess.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRemoteAccessOn, Me.mnuRemoteAccessOnWithPassword, Me.mnuRemoteAccessOff, Me.mnuRemoteAccessOffAndDelete, Me.ToolStripMenuItem27, Me.mnuQrCodeShow, Me.mnuQrCodeHide, Me.ToolStripMenuItem10, Me.mnuRemoteAccessOpenWebRotation, Me.mnuRemoteAccessHandyPage, Me.mnuRemoteAccessResetWebRotationId, Me.mnuRemoteAccessRotationList, Me.ToolStripMenuItem22, Me.mnuHelpRemoteAccess})
        Me.mnuRemoteAccess.Name = "mnuRemoteAccess"
        Me.mnuRemoteAccess.Size = New System.Drawing.Size(258, 24)
        Me.mnuRemoteAccess.Text = "Remote Access"
        '
        'mnuRemoteAccessOn
        '
        Me.mnuRemoteAccessOn.Name = "mnuRemoteAccessOn"
        Me.mnuRemoteAccessOn.Size = New System.Drawing.Size(278, 24)
        Me.mnuRemoteAccessOn.Text = "On"
        '
        'mnuRemoteAccessOnWithPassword
        '
        Me.mnuRemoteAccessOnWithPassword.Name = "mnuRemoteAccessOnWithPassword"
        Me.mnuRemoteAccessOnWithPassword.Size = New System.Drawing.Size(278, 24)
        Me.mnuRemoteAccessOnWithPassword.Text = "On, with Password"
        '
        'mnuRemoteAccessOff
        '
        Me.mnuRemoteAccessOff.Name = "mnuRemoteAccessOff"
        Me.mnuRemoteAccessOff.Size = New System.Drawing.Size(278, 24)
        Me.mnuRemoteAccessOff.Text = "Off"
        '
        'mnuRemoteAccessOffAndDelete
        '
        Me.mnuRemoteAccessOffAndDelete.Name = "mnuRemoteAccessOffAndDelete"
        Me.mnuRemoteAccessOffAndDelete.Size = New System.Drawing.Size(278, 24)
        Me.mnuRemoteAccessOffAndDelete.Text = "Off,, and Remove from Web"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(275, 6)
        '
        'mnuQrCodeShow
        '
        Me.mnuQrCodeShow.Name = "mnuQrCodeShow"
        Me.mnuQrCodeShow.Size = New System.Drawing.Size(278, 24)
        Me.mnuQrCodeShow.Text = "Show Web Access Code"
        '
        'mnuQrCodeHide
        '
        Me.mnuQrCodeHide.Name = "mnuQrCodeHide"
        Me.mnuQrCodeHide.Size = New System.Drawing.Size(278, 24)
        Me.mnuQrCodeHide.Text = "Hide Web Access Code"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(275, 6)
        '
        'mnuRemoteAccessOpenWebRotation
        '
        Me.mnuRemoteAccessOpenWebRotation.Name = "mnuRemoteAccessOpenWebRotation"
        Me.mnuRemoteAccessOpenWebRotation.Size = New System.Drawing.Size(278, 24)
        Me.mnuRemoteAccessOpenWebRotation.Text = "Web App - this Rotation"
        '
        'mnuRemoteAccessHandyPage
        '
        Me.mnuRemoteAccessHandyPage.Name = "mnuRemoteAccessHandyPage"
        Me.mnuRemoteAccessHandyPage.Size = New System.Drawing.Size(278, 24)
        Me.mnuRemoteAccessHandyPage.Text = "mnuRemoteAccessHandyPage"
        '
        'mnuRemoteAccessResetWebRotationId
        '
        Me.mnuRemoteAccessResetWebRotationId.Name = "mnuRemoteAccessResetWebRotationId"
        Me.mnuRemoteAccessResetWebRotationId.Size = New System.Drawing.Size(278, 24)
        Me.mnuRemoteAccessResetWebRotationId.Text = "Reset Web Rotation ID"
        '
        'mnuRemoteAccessRotationList
        '
        Me.mnuRemoteAccessRotationList.Name = "mnuRemoteAccessRotationList"
        Me.mnuRemoteAccessRotationList.Size = New System.Drawing.Size(278, 24)
        Me.mnuRemoteAccessRotationList.Text = "<Web Page - Rotation List>"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(275, 6)
        '
        'mnuHelpRemoteAccess
        '
        Me.mnuHelpRemoteAccess.Name = "mnuHelpRemoteAccess"
        Me.mnuHelpRemoteAccess.Size = New System.Drawing.Size(278, 24)
        Me.mnuHelpRemoteAccess.Text = "Help - Remote Access"
        '
        'mnuScanner
        '
        Me.mnuScanner.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuScannerReset, Me.ToolStripMenuItem1, Me.mnuScannerOn, Me.mnuScannerOff, Me.ToolStripMenuItem25, Me.mnuScannerTerminator, Me.ToolStripMenuItem2, Me.mnuScannerDefaultAction, Me.ToolStripMenuItem21, Me.mnuScannerPreferences, Me.ToolStripMenuItem32, Me.mnuScannerEmulator, Me.ToolStripMenuItem26, Me.mnuScannerDebuggerOn, Me.mnuScannerDebuggerOff, Me.ToolStripMenuItem23, Me.mnuHelpScanner, Me.mnuHelpLastScan, Me.mnuHelpHowToUseScanner})
        Me.mnuScanner.Name = "mnuScanner"
        Me.mnuScanner.Size = New System.Drawing.Size(258, 24)
        Me.mnuScanner.Text = "Scanner"
        '
        'mnuScannerReset
        '
        Me.mnuScannerReset.Name = "mnuScannerReset"
        Me.mnuScannerReset.Size = New System.Drawing.Size(324, 24)
        Me.mnuScannerReset.Text = "Reset"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(321, 6)
        '
        'mnuScannerOn
        '
        Me.mnuScannerOn.Name = "mnuScannerOn"
        Me.mnuScannerOn.Size = New System.Drawing.Size(324, 24)
        Me.mnuScannerOn.Text = "On"
        '
        'mnuScannerOff
        '
        Me.mnuScannerOff.Name = "mnuScannerOff"
        Me.mnuScannerOff.Size = New System.Drawing.Size(324, 24)
        Me.mnuScannerOff.Text = "Off"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(321, 6)
        '
        'mnuScannerTerminator
        '
        Me.mnuScannerTerminator.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuScanCodeCR, Me.mnuScanCodeCtrlJ, Me.mnuScanCodeTab})
        Me.mnuScannerTerminator.Name = "mnuScannerTerminator"
        Me.mnuScannerTerminator.Size = New System.Drawing.Size(324, 24)
        Me.mnuScannerTerminator.Text = "Terminator Code"
        '
        'mnuScanCodeCR
        '
        Me.mnuScanCodeCR.Name = "mnuScanCodeCR"
        Me.mnuScanCodeCR.Size = New System.Drawing.Size(213, 24)
        Me.mnuScanCodeCR.Text = "CR (Carriage Return)"
        '
        'mnuScanCodeCtrlJ
        '
        Me.mnuScanCodeCtrlJ.Name = "mnuScanCodeCtrlJ"
        Me.mnuScanCodeCtrlJ.Size = New System.Drawing.Size(213, 24)
        Me.mnuScanCodeCtrlJ.Text = "LF (Control+J)"
        '
        'mnuScanCodeTab
        '
        Me.mnuScanCodeTab.Name = "mnuScanCodeTab"
        Me.mnuScanCodeTab.Size = New System.Drawing.Size(213, 24)
        Me.mnuScanCodeTab.Text = "Tab"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(321, 6)
        '
        'mnuScannerDefaultAction
        '
        Me.mnuScannerDefaultAction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuScannerReadyAbsent, Me.mnuScannerReadySitoutAbsent})
        Me.mnuScannerDefaultAction.Name = "mnuScannerDefaultAction"
        Me.mnuScannerDefaultAction.Size = New System.Drawing.Size(324, 24)
        Me.mnuScannerDefaultAction.Text = "Default Action"
        '
        'mnuScannerReadyAbsent
        '
        Me.mnuScannerReadyAbsent.Name = "mnuScannerReadyAbsent"
        Me.mnuScannerReadyAbsent.Size = New System.Drawing.Size(232, 24)
        Me.mnuScannerReadyAbsent.Text = "Ready - Absent"
        '
        'mnuScannerReadySitoutAbsent
        '
        Me.mnuScannerReadySitoutAbsent.Name = "mnuScannerReadySitoutAbsent"
        Me.mnuScannerReadySitoutAbsent.Size = New System.Drawing.Size(232, 24)
        Me.mnuScannerReadySitoutAbsent.Text = "Ready - Sitout - Absent"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(321, 6)
        '
        'mnuScannerPreferences
        '
        Me.mnuScannerPreferences.Name = "mnuScannerPreferences"
        Me.mnuScannerPreferences.Size = New System.Drawing.Size(324, 24)
        Me.mnuScannerPreferences.Text = "Preferences..."
        '
        'ToolStripMenuItem32
        '
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.Size = New System.Drawing.Size(321, 6)
        '
        'mnuScannerEmulator
        '
        Me.mnuScannerEmulator.Name = "mnuScannerEmulator"
        Me.mnuScannerEmulator.Size = New System.Drawing.Size(324, 24)
        Me.mnuScannerEmulator.Text = "Emulator"
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(321, 6)
        '
        'mnuScannerDebuggerOn
        '
        Me.mnuScannerDebuggerOn.Name = "mnuScannerDebuggerOn"
        Me.mnuScannerDebuggerOn.Size = New System.Drawing.Size(324, 24)
        Me.mnuScannerDebuggerOn.Text = "Debugger On"
        '
        'mnuScannerDebuggerOff
        '
        Me.mnuScannerDebuggerOff.Name = "mnuScannerDebuggerOff"
        Me.mnuScannerDebuggerOff.Size = New System.Drawing.Size(324, 24)
        Me.mnuScannerDebuggerOff.Text = "Debugger Off"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(321, 6)
        '
        'mnuHelpScanner
        '
        Me.mnuHelpScanner.Name = "mnuHelpScanner"
        Me.mnuHelpScanner.Size = New System.Drawing.Size(324, 24)
        Me.mnuHelpScanner.Text = "Help - Scanner"
        '
        'mnuHelpLastScan
        '
        Me.mnuHelpLastScan.Name = "mnuHelpLastScan"
        Me.mnuHelpLastScan.Size = New System.Drawing.Size(324, 24)
        Me.mnuHelpLastScan.Text = "Help - Last Scan window"
        '
        'mnuHelpHowToUseScanner
        '
        Me.mnuHelpHowToUseScanner.Name = "mnuHelpHowToUseScanner"
        Me.mnuHelpHowToUseScanner.Size = New System.Drawing.Size(324, 24)
        Me.mnuHelpHowToUseScanner.Text = "How to use the Scanner - for Dancers"
        '
        'mnuDashOpt
        '
        Me.mnuDashOpt.Name = "mnuDashOpt"
        Me.mnuDashOpt.Size = New System.Drawing.Size(255, 6)
        '
        'mnuFileHistoryPlaceHolder
        '
        Me.mnuFileHistoryPlaceHolder.Name = "mnuFileHistoryPlaceHolder"
        Me.mnuFileHistoryPlaceHolder.Size = New System.Drawing.Size(258, 24)
        Me.mnuFileHistoryPlaceHolder.Text = "mnuFileHistoryPlaceHolder"
        '
        'mnuDashFileHistory
        '
        Me.mnuDashFileHistory.Name = "mnuDashFileHistory"
        Me.mnuDashFileHistory.Size = New System.Drawing.Size(255, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuClose.Size = New System.Drawing.Size(258, 24)
        Me.mnuClose.Text = "&Close"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditNew, Me.mnuQuickUpdate, Me.mnuImportDancerListFromExistingRotation, Me.mnuEditAddDancerByGlobalID, Me.mnuEditAddDancersByListOfGlobalIDs, Me.ToolStripMenuItem7, Me.mnuEditDancerInfo, Me.mnuEditDancerInThisRotation, Me.mnuEditDancerInDancerDatabase, Me.ToolStripMenuItem8, Me.mnuRemove, Me.mnuRemoveAlwaysAbsentDancers, Me.mnuUnHideHiddenDancers, Me.mnuDashGE, Me.mnuEditDescription})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(47, 24)
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuEditNew
        '
        Me.mnuEditNew.Name = "mnuEditNew"
        Me.mnuEditNew.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuEditNew.Size = New System.Drawing.Size(385, 24)
        Me.mnuEditNew.Text = "Add Dancers to Rotation"
        '
        'mnuQuickUpdate
        '
        Me.mnuQuickUpdate.Name = "mnuQuickUpdate"
        Me.mnuQuickUpdate.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuQuickUpdate.Size = New System.Drawing.Size(385, 24)
        Me.mnuQuickUpdate.Text = "Quick Update"
        '
        'mnuImportDancerListFromExistingRotation
        '
        Me.mnuImportDancerListFromExistingRotation.Name = "mnuImportDancerListFromExistingRotation"
        Me.mnuImportDancerListFromExistingRotation.Size = New System.Drawing.Size(385, 24)
        Me.mnuImportDancerListFromExistingRotation.Text = "Import dancers from another rotation"
        '
        'mnuEditAddDancerByGlobalID
        '
        Me.mnuEditAddDancerByGlobalID.Name = "mnuEditAddDancerByGlobalID"
        Me.mnuEditAddDancerByGlobalID.Size = New System.Drawing.Size(385, 24)
        Me.mnuEditAddDancerByGlobalID.Text = "Add dancer by Global ID"
        '
        'mnuEditAddDancersByListOfGlobalIDs
        '
        Me.mnuEditAddDancersByListOfGlobalIDs.Name = "mnuEditAddDancersByListOfGlobalIDs"
        Me.mnuEditAddDancersByListOfGlobalIDs.Size = New System.Drawing.Size(385, 24)
        Me.mnuEditAddDancersByListOfGlobalIDs.Text = "Add dancers by list of Global IDs"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(382, 6)
        '
        'mnuEditDancerInfo
        '
        Me.mnuEditDancerInfo.Name = "mnuEditDancerInfo"
        Me.mnuEditDancerInfo.Size = New System.Drawing.Size(385, 24)
        Me.mnuEditDancerInfo.Text = "Dancer Info"
        '
        'mnuEditDancerInThisRotation
        '
        Me.mnuEditDancerInThisRotation.Name = "mnuEditDancerInThisRotation"
        Me.mnuEditDancerInThisRotation.Size = New System.Drawing.Size(385, 24)
        Me.mnuEditDancerInThisRotation.Text = "Edit dancer - in this Rotation"
        '
        'mnuEditDancerInDancerDatabase
        '
        Me.mnuEditDancerInDancerDatabase.Name = "mnuEditDancerInDancerDatabase"
        Me.mnuEditDancerInDancerDatabase.Size = New System.Drawing.Size(385, 24)
        Me.mnuEditDancerInDancerDatabase.Text = "Edit dancer - in Dancer Table"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(382, 6)
        '
        'mnuRemove
        '
        Me.mnuRemove.Name = "mnuRemove"
        Me.mnuRemove.Size = New System.Drawing.Size(385, 24)
        Me.mnuRemove.Text = "Remove from rotation"
        '
        'mnuRemoveAlwaysAbsentDancers
        '
        Me.mnuRemoveAlwaysAbsentDancers.Name = "mnuRemoveAlwaysAbsentDancers"
        Me.mnuRemoveAlwaysAbsentDancers.Size = New System.Drawing.Size(385, 24)
        Me.mnuRemoveAlwaysAbsentDancers.Text = "Remove dancers that have always been absent"
        '
        'mnuUnHideHiddenDancers
        '
        Me.mnuUnHideHiddenDancers.Name = "mnuUnHideHiddenDancers"
        Me.mnuUnHideHiddenDancers.Size = New System.Drawing.Size(385, 24)
        Me.mnuUnHideHiddenDancers.Text = "Un-hide hidden dancers"
        '
        'mnuDashGE
        '
        Me.mnuDashGE.Name = "mnuDashGE"
        Me.mnuDashGE.Size = New System.Drawing.Size(382, 6)
        '
        'mnuEditDescription
        '
        Me.mnuEditDescription.Name = "mnuEditDescription"
        Me.mnuEditDescription.Size = New System.Drawing.Size(385, 24)
        Me.mnuEditDescription.Text = "Rotation Description"
        '
        'mnuStatusTop
        '
        Me.mnuStatusTop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReady, Me.mnuSitout, Me.mnuAbsent, Me.mnuMustDance, Me.mnuDashQQQIII, Me.mnuEditAny, Me.mnuEditBoy, Me.mnuEditGirl, Me.ToolStripMenuItem13, Me.mnuEditNormal, Me.mnuEditAngel, Me.mnuEditStudent, Me.ToolStripMenuItem14, Me.mnuEditPaidNo, Me.mnuEditPaidYes, Me.ToolStripMenuItem15, Me.mnuEditOkWithSingle, Me.mnuEditNotOkWithSingle, Me.ToolStripMenuItem16, Me.mnuEditStarTipA, Me.mnuEditStarTipB, Me.mnuEditStarTipC, Me.mnuDashB, Me.mnuAllReady, Me.mnuAllAbsent, Me.mnuAllNotPaid})
        Me.mnuStatusTop.Name = "mnuStatusTop"
        Me.mnuStatusTop.Size = New System.Drawing.Size(61, 24)
        Me.mnuStatusTop.Text = "Status"
        '
        'mnuReady
        '
        Me.mnuReady.Name = "mnuReady"
        Me.mnuReady.Size = New System.Drawing.Size(200, 24)
        Me.mnuReady.Text = "Ready"
        '
        'mnuSitout
        '
        Me.mnuSitout.Name = "mnuSitout"
        Me.mnuSitout.Size = New System.Drawing.Size(200, 24)
        Me.mnuSitout.Text = "Sitout"
        '
        'mnuAbsent
        '
        Me.mnuAbsent.Name = "mnuAbsent"
        Me.mnuAbsent.Size = New System.Drawing.Size(200, 24)
        Me.mnuAbsent.Text = "Absent"
        '
        'mnuMustDance
        '
        Me.mnuMustDance.Name = "mnuMustDance"
        Me.mnuMustDance.Size = New System.Drawing.Size(200, 24)
        Me.mnuMustDance.Text = "Must Dance"
        '
        'mnuDashQQQIII
        '
        Me.mnuDashQQQIII.Name = "mnuDashQQQIII"
        Me.mnuDashQQQIII.Size = New System.Drawing.Size(197, 6)
        '
        'mnuEditAny
        '
        Me.mnuEditAny.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditAnyNoPreference, Me.mnuEditAnyPreferBoy, Me.mnuEditAnyPreferGirl})
        Me.mnuEditAny.Name = "mnuEditAny"
        Me.mnuEditAny.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditAny.Text = "Any"
        '
        'mnuEditAnyNoPreference
        '
        Me.mnuEditAnyNoPreference.Name = "mnuEditAnyNoPreference"
        Me.mnuEditAnyNoPreference.Size = New System.Drawing.Size(202, 24)
        Me.mnuEditAnyNoPreference.Text = "Any, no preference"
        '
        'mnuEditAnyPreferBoy
        '
        Me.mnuEditAnyPreferBoy.Name = "mnuEditAnyPreferBoy"
        Me.mnuEditAnyPreferBoy.Size = New System.Drawing.Size(202, 24)
        Me.mnuEditAnyPreferBoy.Text = "Any, prefer Boy"
        '
        'mnuEditAnyPreferGirl
        '
        Me.mnuEditAnyPreferGirl.Name = "mnuEditAnyPreferGirl"
        Me.mnuEditAnyPreferGirl.Size = New System.Drawing.Size(202, 24)
        Me.mnuEditAnyPreferGirl.Text = "Any, prefer Girl"
        '
        'mnuEditBoy
        '
        Me.mnuEditBoy.Name = "mnuEditBoy"
        Me.mnuEditBoy.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditBoy.Text = "Boy"
        '
        'mnuEditGirl
        '
        Me.mnuEditGirl.Name = "mnuEditGirl"
        Me.mnuEditGirl.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditGirl.Text = "Girl"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(197, 6)
        '
        'mnuEditNormal
        '
        Me.mnuEditNormal.Name = "mnuEditNormal"
        Me.mnuEditNormal.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditNormal.Text = "Normal"
        '
        'mnuEditAngel
        '
        Me.mnuEditAngel.Name = "mnuEditAngel"
        Me.mnuEditAngel.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditAngel.Text = "Angel"
        '
        'mnuEditStudent
        '
        Me.mnuEditStudent.Name = "mnuEditStudent"
        Me.mnuEditStudent.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditStudent.Text = "Student"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(197, 6)
        '
        'mnuEditPaidNo
        '
        Me.mnuEditPaidNo.Name = "mnuEditPaidNo"
        Me.mnuEditPaidNo.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditPaidNo.Text = "Not Paid"
        '
        'mnuEditPaidYes
        '
        Me.mnuEditPaidYes.Name = "mnuEditPaidYes"
        Me.mnuEditPaidYes.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditPaidYes.Text = "Paid"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(197, 6)
        '
        'mnuEditOkWithSingle
        '
        Me.mnuEditOkWithSingle.Name = "mnuEditOkWithSingle"
        Me.mnuEditOkWithSingle.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditOkWithSingle.Text = "OK w/Single"
        '
        'mnuEditNotOkWithSingle
        '
        Me.mnuEditNotOkWithSingle.Name = "mnuEditNotOkWithSingle"
        Me.mnuEditNotOkWithSingle.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditNotOkWithSingle.Text = "Not OK w/Single"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(197, 6)
        '
        'mnuEditStarTipA
        '
        Me.mnuEditStarTipA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditStarTipAYes, Me.mnuEditStarTipANo})
        Me.mnuEditStarTipA.Name = "mnuEditStarTipA"
        Me.mnuEditStarTipA.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditStarTipA.Text = "Star Tip A"
        '
        'mnuEditStarTipAYes
        '
        Me.mnuEditStarTipAYes.Name = "mnuEditStarTipAYes"
        Me.mnuEditStarTipAYes.Size = New System.Drawing.Size(99, 24)
        Me.mnuEditStarTipAYes.Text = "Yes"
        '
        'mnuEditStarTipANo
        '
        Me.mnuEditStarTipANo.Name = "mnuEditStarTipANo"
        Me.mnuEditStarTipANo.Size = New System.Drawing.Size(99, 24)
        Me.mnuEditStarTipANo.Text = "No"
        '
        'mnuEditStarTipB
        '
        Me.mnuEditStarTipB.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditStarTipBYes, Me.mnuEditStarTipBNo})
        Me.mnuEditStarTipB.Name = "mnuEditStarTipB"
        Me.mnuEditStarTipB.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditStarTipB.Text = "Star Tip B"
        '
        'mnuEditStarTipBYes
        '
        Me.mnuEditStarTipBYes.Name = "mnuEditStarTipBYes"
        Me.mnuEditStarTipBYes.Size = New System.Drawing.Size(99, 24)
        Me.mnuEditStarTipBYes.Text = "Yes"
        '
        'mnuEditStarTipBNo
        '
        Me.mnuEditStarTipBNo.Name = "mnuEditStarTipBNo"
        Me.mnuEditStarTipBNo.Size = New System.Drawing.Size(99, 24)
        Me.mnuEditStarTipBNo.Text = "No"
        '
        'mnuEditStarTipC
        '
        Me.mnuEditStarTipC.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditStarTipCYes, Me.mnuEditStarTipCNo})
        Me.mnuEditStarTipC.Name = "mnuEditStarTipC"
        Me.mnuEditStarTipC.Size = New System.Drawing.Size(200, 24)
        Me.mnuEditStarTipC.Text = "Star Tip C"
        '
        'mnuEditStarTipCYes
        '
        Me.mnuEditStarTipCYes.Name = "mnuEditStarTipCYes"
        Me.mnuEditStarTipCYes.Size = New System.Drawing.Size(99, 24)
        Me.mnuEditStarTipCYes.Text = "Yes"
        '
        'mnuEditStarTipCNo
        '
        Me.mnuEditStarTipCNo.Name = "mnuEditStarTipCNo"
        Me.mnuEditStarTipCNo.Size = New System.Drawing.Size(99, 24)
        Me.mnuEditStarTipCNo.Text = "No"
        '
        'mnuDashB
        '
        Me.mnuDashB.Name = "mnuDashB"
        Me.mnuDashB.Size = New System.Drawing.Size(197, 6)
        '
        'mnuAllReady
        '
        Me.mnuAllReady.Name = "mnuAllReady"
        Me.mnuAllReady.Size = New System.Drawing.Size(200, 24)
        Me.mnuAllReady.Text = "Set All to Ready"
        '
        'mnuAllAbsent
        '
        Me.mnuAllAbsent.Name = "mnuAllAbsent"
        Me.mnuAllAbsent.Size = New System.Drawing.Size(200, 24)
        Me.mnuAllAbsent.Text = "Set All to Absent"
        '
        'mnuAllNotPaid
        '
        Me.mnuAllNotPaid.Name = "mnuAllNotPaid"
        Me.mnuAllNotPaid.Size = New System.Drawing.Size(200, 24)
        Me.mnuAllNotPaid.Text = "Set All to Not Paid"
        '
        'mnuDisplay
        '
        Me.mnuDisplay.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewGridStandard, Me.mnuStandardSelectFields, Me.mnuStandardColumnsDefault, Me.mnuStandardColumnsAll, Me.mnuStandardColumnsMinimal, Me.mnuStandardBestFit, Me.mnuStandardFontSize, Me.mnuStandardCustomize, Me.mnuStandardGroupByCouple, Me.mnuViewGridCondensed, Me.mnuCondensedFontSize, Me.mnuCondensedNumberOfColumns, Me.mnuCondensedShowPartnerNames, Me.mnuCondensedPartnerNameFontSize, Me.mnuCondensedPartnerNameColor, Me.mnuCondensedStyleMinimal, Me.ToolStripMenuItem11, Me.mnuLastThenFirst, Me.ToolStripMenuItem12, Me.mnuShowToolbar, Me.ToolStripMenuItem35, Me.mnuDisplayNextTipFont})
        Me.mnuDisplay.Name = "mnuDisplay"
        Me.mnuDisplay.Size = New System.Drawing.Size(70, 24)
        Me.mnuDisplay.Text = "&Display"
        '
        'mnuViewGridStandard
        '
        Me.mnuViewGridStandard.Name = "mnuViewGridStandard"
        Me.mnuViewGridStandard.Size = New System.Drawing.Size(259, 24)
        Me.mnuViewGridStandard.Text = "Standard display"
        '
        'mnuStandardSelectFields
        '
        Me.mnuStandardSelectFields.Name = "mnuStandardSelectFields"
        Me.mnuStandardSelectFields.Size = New System.Drawing.Size(259, 24)
        Me.mnuStandardSelectFields.Text = "          Select Fields..."
        '
        'mnuStandardColumnsDefault
        '
        Me.mnuStandardColumnsDefault.Name = "mnuStandardColumnsDefault"
        Me.mnuStandardColumnsDefault.Size = New System.Drawing.Size(259, 24)
        Me.mnuStandardColumnsDefault.Text = "          Default Fields"
        '
        'mnuStandardColumnsAll
        '
        Me.mnuStandardColumnsAll.Name = "mnuStandardColumnsAll"
        Me.mnuStandardColumnsAll.Size = New System.Drawing.Size(259, 24)
        Me.mnuStandardColumnsAll.Text = "          All Fields"
        '
        'mnuStandardColumnsMinimal
        '
        Me.mnuStandardColumnsMinimal.Name = "mnuStandardColumnsMinimal"
        Me.mnuStandardColumnsMinimal.Size = New System.Drawing.Size(259, 24)
        Me.mnuStandardColumnsMinimal.Text = "          Minimal Fields"
        '
        'mnuStandardBestFit
        '
        Me.mnuStandardBestFit.Name = "mnuStandardBestFit"
        Me.mnuStandardBestFit.Size = New System.Drawing.Size(259, 24)
        Me.mnuStandardBestFit.Text = "          Best Fit - All Columns"
        '
        'mnuStandardFontSize
        '
        Me.mnuStandardFontSize.Name = "mnuStandardFontSize"
        Me.mnuStandardFontSize.Size = New System.Drawing.Size(259, 24)
        Me.mnuStandardFontSize.Text = "          Font Size"
        '
        'mnuStandardCustomize
        '
        Me.mnuStandardCustomize.Name = "mnuStandardCustomize"
        Me.mnuStandardCustomize.Size = New System.Drawing.Size(259, 24)
        Me.mnuStandardCustomize.Text = "          Customize Grid"
        '
        'mnuStandardGroupByCouple
        '
        Me.mnuStandardGroupByCouple.Name = "mnuStandardGroupByCouple"
        Me.mnuStandardGroupByCouple.Size = New System.Drawing.Size(259, 24)
        Me.mnuStandardGroupByCouple.Text = "          Group by Couple"
        '
        'mnuViewGridCondensed
        '
        Me.mnuViewGridCondensed.Name = "mnuViewGridCondensed"
        Me.mnuViewGridCondensed.Size = New System.Drawing.Size(259, 24)
        Me.mnuViewGridCondensed.Text = "Condensed display"
        '
        'mnuCondensedFontSize
        '
        Me.mnuCondensedFontSize.Name = "mnuCondensedFontSize"
        Me.mnuCondensedFontSize.Size = New System.Drawing.Size(259, 24)
        Me.mnuCondensedFontSize.Text = "          Font Size"
        '
        'mnuCondensedNumberOfColumns
        '
        Me.mnuCondensedNumberOfColumns.Name = "mnuCondensedNumberOfColumns"
        Me.mnuCondensedNumberOfColumns.Size = New System.Drawing.Size(259, 24)
        Me.mnuCondensedNumberOfColumns.Text = "          Number of Columns"
        '
        'mnuCondensedShowPartnerNames
        '
        Me.mnuCondensedShowPartnerNames.Name = "mnuCondensedShowPartnerNames"
        Me.mnuCondensedShowPartnerNames.Size = New System.Drawing.Size(259, 24)
        Me.mnuCondensedShowPartnerNames.Text = "          Show partner"
        '
        'mnuCondensedPartnerNameFontSize
        '
        Me.mnuCondensedPartnerNameFontSize.Name = "mnuCondensedPartnerNameFontSize"
        Me.mnuCondensedPartnerNameFontSize.Size = New System.Drawing.Size(259, 24)
        Me.mnuCondensedPartnerNameFontSize.Text = "          Partner font size"
        '
        'mnuCondensedPartnerNameColor
        '
        Me.mnuCondensedPartnerNameColor.Name = "mnuCondensedPartnerNameColor"
        Me.mnuCondensedPartnerNameColor.Size = New System.Drawing.Size(259, 24)
        Me.mnuCondensedPartnerNameColor.Text = "          Partner color"
        '
        'mnuCondensedStyleMinimal
        '
        Me.mnuCondensedStyleMinimal.Name = "mnuCondensedStyleMinimal"
        Me.mnuCondensedStyleMinimal.Size = New System.Drawing.Size(259, 24)
        Me.mnuCondensedStyleMinimal.Text = "          Style Minimal"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(256, 6)
        '
        'mnuLastThenFirst
        '
        Me.mnuLastThenFirst.Name = "mnuLastThenFirst"
        Me.mnuLastThenFirst.Size = New System.Drawing.Size(259, 24)
        Me.mnuLastThenFirst.Text = "Last name, then first name"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(256, 6)
        '
        'mnuShowToolbar
        '
        Me.mnuShowToolbar.Name = "mnuShowToolbar"
        Me.mnuShowToolbar.Size = New System.Drawing.Size(259, 24)
        Me.mnuShowToolbar.Text = "Show toolbar"
        '
        'ToolStripMenuItem35
        '
        Me.ToolStripMenuItem35.Name = "ToolStripMenuItem35"
        Me.ToolStripMenuItem35.Size = New System.Drawing.Size(256, 6)
        '
        'mnuDisplayNextTipFont
        '
        Me.mnuDisplayNextTipFont.Name = "mnuDisplayNextTipFont"
        Me.mnuDisplayNextTipFont.Size = New System.Drawing.Size(259, 24)
        Me.mnuDisplayNextTipFont.Text = "Next Tip # - Font"
        '
        'mnuTipTop
        '
        Me.mnuTipTop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTipCurrent, Me.mnuDashTipA, Me.mnuTipGenerate, Me.mnuGenerateNTips, Me.mnuTipOpen, Me.mnuTipDashB, Me.mnuTipUndoLast, Me.mnuTipUndoAll, Me.mnuTipDashC, Me.mnuGenerateStarTipA, Me.mnuGenerateStarTipB, Me.mnuGenerateStarTipC, Me.mnuTipDashD, Me.mnuGenerateAllSinglesTip, Me.mnuTipGenerateIgnorePreferPreferences, Me.mnuTipDashE, Me.mnuTipDelete, Me.mnuTipDeleteSquareFromTip, Me.mnuTipDashF, Me.mnuAddASquareToATip})
        Me.mnuTipTop.Name = "mnuTipTop"
        Me.mnuTipTop.Size = New System.Drawing.Size(42, 24)
        Me.mnuTipTop.Text = "&Tip"
        '
        'mnuTipCurrent
        '
        Me.mnuTipCurrent.Name = "mnuTipCurrent"
        Me.mnuTipCurrent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnuTipCurrent.Size = New System.Drawing.Size(355, 24)
        Me.mnuTipCurrent.Text = "Current Tip"
        '
        'mnuDashTipA
        '
        Me.mnuDashTipA.Name = "mnuDashTipA"
        Me.mnuDashTipA.Size = New System.Drawing.Size(352, 6)
        '
        'mnuTipGenerate
        '
        Me.mnuTipGenerate.Name = "mnuTipGenerate"
        Me.mnuTipGenerate.Size = New System.Drawing.Size(355, 24)
        Me.mnuTipGenerate.Text = "&Generate Next Tip"
        '
        'mnuGenerateNTips
        '
        Me.mnuGenerateNTips.Name = "mnuGenerateNTips"
        Me.mnuGenerateNTips.Size = New System.Drawing.Size(355, 24)
        Me.mnuGenerateNTips.Text = "<Generate N Tips>"
        '
        'mnuTipOpen
        '
        Me.mnuTipOpen.Name = "mnuTipOpen"
        Me.mnuTipOpen.Size = New System.Drawing.Size(355, 24)
        Me.mnuTipOpen.Text = "Open Tip"
        '
        'mnuTipDashB
        '
        Me.mnuTipDashB.Name = "mnuTipDashB"
        Me.mnuTipDashB.Size = New System.Drawing.Size(352, 6)
        '
        'mnuTipUndoLast
        '
        Me.mnuTipUndoLast.Name = "mnuTipUndoLast"
        Me.mnuTipUndoLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuTipUndoLast.Size = New System.Drawing.Size(355, 24)
        Me.mnuTipUndoLast.Text = "Undo Last Tip"
        '
        'mnuTipUndoAll
        '
        Me.mnuTipUndoAll.Name = "mnuTipUndoAll"
        Me.mnuTipUndoAll.Size = New System.Drawing.Size(355, 24)
        Me.mnuTipUndoAll.Text = "Undo All Tips"
        '
        'mnuTipDashC
        '
        Me.mnuTipDashC.Name = "mnuTipDashC"
        Me.mnuTipDashC.Size = New System.Drawing.Size(352, 6)
        '
        'mnuGenerateStarTipA
        '
        Me.mnuGenerateStarTipA.Name = "mnuGenerateStarTipA"
        Me.mnuGenerateStarTipA.Size = New System.Drawing.Size(355, 24)
        Me.mnuGenerateStarTipA.Text = "Generate Star Tip A"
        '
        'mnuGenerateStarTipB
        '
        Me.mnuGenerateStarTipB.Name = "mnuGenerateStarTipB"
        Me.mnuGenerateStarTipB.Size = New System.Drawing.Size(355, 24)
        Me.mnuGenerateStarTipB.Text = "Generate Star Tip B"
        '
        'mnuGenerateStarTipC
        '
        Me.mnuGenerateStarTipC.Name = "mnuGenerateStarTipC"
        Me.mnuGenerateStarTipC.Size = New System.Drawing.Size(355, 24)
        Me.mnuGenerateStarTipC.Text = "Generate Star Tip C"
        '
        'mnuTipDashD
        '
        Me.mnuTipDashD.Name = "mnuTipDashD"
        Me.mnuTipDashD.Size = New System.Drawing.Size(352, 6)
        '
        'mnuGenerateAllSinglesTip
        '
        Me.mnuGenerateAllSinglesTip.Name = "mnuGenerateAllSinglesTip"
        Me.mnuGenerateAllSinglesTip.Size = New System.Drawing.Size(355, 24)
        Me.mnuGenerateAllSinglesTip.Text = "Generate All Singles Tip"
        '
        'mnuTipGenerateIgnorePreferPreferences
        '
        Me.mnuTipGenerateIgnorePreferPreferences.Name = "mnuTipGenerateIgnorePreferPreferences"
        Me.mnuTipGenerateIgnorePreferPreferences.Size = New System.Drawing.Size(355, 24)
        Me.mnuTipGenerateIgnorePreferPreferences.Text = "Generate Next Tip - Ignore Prefer Dancers"
        '
        'mnuTipDashE
        '
        Me.mnuTipDashE.Name = "mnuTipDashE"
        Me.mnuTipDashE.Size = New System.Drawing.Size(352, 6)
        '
        'mnuTipDelete
        '
        Me.mnuTipDelete.Name = "mnuTipDelete"
        Me.mnuTipDelete.Size = New System.Drawing.Size(355, 24)
        Me.mnuTipDelete.Text = "Delete a Tip"
        '
        'mnuTipDeleteSquareFromTip
        '
        Me.mnuTipDeleteSquareFromTip.Name = "mnuTipDeleteSquareFromTip"
        Me.mnuTipDeleteSquareFromTip.Size = New System.Drawing.Size(355, 24)
        Me.mnuTipDeleteSquareFromTip.Text = "Delete a Square from a Tip"
        '
        'mnuTipDashF
        '
        Me.mnuTipDashF.Name = "mnuTipDashF"
        Me.mnuTipDashF.Size = New System.Drawing.Size(352, 6)
        '
        'mnuAddASquareToATip
        '
        Me.mnuAddASquareToATip.Name = "mnuAddASquareToATip"
        Me.mnuAddASquareToATip.Size = New System.Drawing.Size(355, 24)
        Me.mnuAddASquareToATip.Text = "Add a Square to a Tip"
        '
        'mnuStatisticsTop
        '
        Me.mnuStatisticsTop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStatisticsByDancer, Me.mnuStatisticsGrid})
        Me.mnuStatisticsTop.Name = "mnuStatisticsTop"
        Me.mnuStatisticsTop.Size = New System.Drawing.Size(79, 24)
        Me.mnuStatisticsTop.Text = "Statistics"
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
        'mnuToolsTop
        '
        Me.mnuToolsTop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsSplitAll, Me.mnuToolsJoinAll, Me.ToolStripMenuItem5, Me.mnuToolsPrintBarcode, Me.mnuToolsDashB, Me.mnuToolsSetAllCoupleNamesToTheirDefault, Me.mnuToolsDashC, Me.mnuToolsOptimizeNames, Me.mnuToolsUnOptimizeNames, Me.mnuToolsGenerateTipDebug, Me.mnuToolsUploadSelectedDancersToGlobalDb})
        Me.mnuToolsTop.Name = "mnuToolsTop"
        Me.mnuToolsTop.Size = New System.Drawing.Size(56, 24)
        Me.mnuToolsTop.Text = "Tools"
        '
        'mnuToolsSplitAll
        '
        Me.mnuToolsSplitAll.Name = "mnuToolsSplitAll"
        Me.mnuToolsSplitAll.Size = New System.Drawing.Size(408, 24)
        Me.mnuToolsSplitAll.Text = "Split All Couples into Singles"
        '
        'mnuToolsJoinAll
        '
        Me.mnuToolsJoinAll.Name = "mnuToolsJoinAll"
        Me.mnuToolsJoinAll.Size = New System.Drawing.Size(408, 24)
        Me.mnuToolsJoinAll.Text = "Join All Singles with Desired Partners"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(405, 6)
        '
        'mnuToolsPrintBarcode
        '
        Me.mnuToolsPrintBarcode.Name = "mnuToolsPrintBarcode"
        Me.mnuToolsPrintBarcode.Size = New System.Drawing.Size(408, 24)
        Me.mnuToolsPrintBarcode.Text = "Print Barcode(s) for selected dancer(s)"
        '
        'mnuToolsDashB
        '
        Me.mnuToolsDashB.Name = "mnuToolsDashB"
        Me.mnuToolsDashB.Size = New System.Drawing.Size(405, 6)
        '
        'mnuToolsSetAllCoupleNamesToTheirDefault
        '
        Me.mnuToolsSetAllCoupleNamesToTheirDefault.Name = "mnuToolsSetAllCoupleNamesToTheirDefault"
        Me.mnuToolsSetAllCoupleNamesToTheirDefault.Size = New System.Drawing.Size(408, 24)
        Me.mnuToolsSetAllCoupleNamesToTheirDefault.Text = "Set All Couple Names to their default"
        '
        'mnuToolsDashC
        '
        Me.mnuToolsDashC.Name = "mnuToolsDashC"
        Me.mnuToolsDashC.Size = New System.Drawing.Size(405, 6)
        '
        'mnuToolsOptimizeNames
        '
        Me.mnuToolsOptimizeNames.Name = "mnuToolsOptimizeNames"
        Me.mnuToolsOptimizeNames.Size = New System.Drawing.Size(408, 24)
        Me.mnuToolsOptimizeNames.Text = "Optimize Names"
        '
        'mnuToolsUnOptimizeNames
        '
        Me.mnuToolsUnOptimizeNames.Name = "mnuToolsUnOptimizeNames"
        Me.mnuToolsUnOptimizeNames.Size = New System.Drawing.Size(408, 24)
        Me.mnuToolsUnOptimizeNames.Text = "Un-Optimize Names"
        '
        'mnuToolsGenerateTipDebug
        '
        Me.mnuToolsGenerateTipDebug.Name = "mnuToolsGenerateTipDebug"
        Me.mnuToolsGenerateTipDebug.Size = New System.Drawing.Size(408, 24)
        Me.mnuToolsGenerateTipDebug.Text = "<Debug Generate Tip>"
        '
        'mnuToolsUploadSelectedDancersToGlobalDb
        '
        Me.mnuToolsUploadSelectedDancersToGlobalDb.Name = "mnuToolsUploadSelectedDancersToGlobalDb"
        Me.mnuToolsUploadSelectedDancersToGlobalDb.Size = New System.Drawing.Size(408, 24)
        Me.mnuToolsUploadSelectedDancersToGlobalDb.Text = "<Upload Selected Dancer(s) to Global Database>"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpRotation, Me.mnuHelpHowToUseScanner3, Me.mnuHelpMultiLevelDance})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(53, 24)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnuHelpRotation
        '
        Me.mnuHelpRotation.Name = "mnuHelpRotation"
        Me.mnuHelpRotation.Size = New System.Drawing.Size(467, 24)
        Me.mnuHelpRotation.Text = "Help - Rotation"
        '
        'mnuHelpHowToUseScanner3
        '
        Me.mnuHelpHowToUseScanner3.Name = "mnuHelpHowToUseScanner3"
        Me.mnuHelpHowToUseScanner3.Size = New System.Drawing.Size(467, 24)
        Me.mnuHelpHowToUseScanner3.Text = "Help - How to use the Scanner - for Dancers"
        '
        'mnuHelpMultiLevelDance
        '
        Me.mnuHelpMultiLevelDance.Name = "mnuHelpMultiLevelDance"
        Me.mnuHelpMultiLevelDance.Size = New System.Drawing.Size(467, 24)
        Me.mnuHelpMultiLevelDance.Text = "Help -  How to implement a Single-Hall Multi-Level Dance"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(404, 6)
        '
        'panelTip
        '
        Me.panelTip.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panelTip.BackColor = System.Drawing.SystemColors.Control
        Me.panelTip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelTip.ContextMenuStrip = Me.popupTipNumber
        Me.panelTip.Controls.Add(Me.lblTip)
        Me.panelTip.Cursor = System.Windows.Forms.Cursors.Default
        Me.panelTip.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panelTip.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelTip.Location = New System.Drawing.Point(681, 79)
        Me.panelTip.Margin = New System.Windows.Forms.Padding(4)
        Me.panelTip.Name = "panelTip"
        Me.panelTip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelTip.Size = New System.Drawing.Size(224, 26)
        Me.panelTip.TabIndex = 19
        Me.panelTip.TabStop = True
        '
        'popupTipNumber
        '
        Me.popupTipNumber.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopupTipCurrent, Me.ToolStripMenuItem6, Me.mnuPopupTipUndoLast, Me.ToolStripMenuItem3, Me.mnuPopupTipNumberFont})
        Me.popupTipNumber.Name = "popupTipNumber"
        Me.popupTipNumber.Size = New System.Drawing.Size(170, 88)
        '
        'mnuPopupTipCurrent
        '
        Me.mnuPopupTipCurrent.Name = "mnuPopupTipCurrent"
        Me.mnuPopupTipCurrent.Size = New System.Drawing.Size(169, 24)
        Me.mnuPopupTipCurrent.Text = "Current Tip"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(166, 6)
        '
        'mnuPopupTipUndoLast
        '
        Me.mnuPopupTipUndoLast.Name = "mnuPopupTipUndoLast"
        Me.mnuPopupTipUndoLast.Size = New System.Drawing.Size(169, 24)
        Me.mnuPopupTipUndoLast.Text = "Undo Last Tip"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(166, 6)
        '
        'mnuPopupTipNumberFont
        '
        Me.mnuPopupTipNumberFont.Name = "mnuPopupTipNumberFont"
        Me.mnuPopupTipNumberFont.Size = New System.Drawing.Size(169, 24)
        Me.mnuPopupTipNumberFont.Text = "Change Font"
        '
        'lblTip
        '
        Me.lblTip.AutoSize = True
        Me.lblTip.BackColor = System.Drawing.SystemColors.Info
        Me.lblTip.ContextMenuStrip = Me.popupTipNumber
        Me.lblTip.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTip.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTip.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblTip.Location = New System.Drawing.Point(0, 0)
        Me.lblTip.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTip.Name = "lblTip"
        Me.lblTip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTip.Size = New System.Drawing.Size(56, 24)
        Me.lblTip.TabIndex = 20
        Me.lblTip.Text = "lblTip"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 504)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(983, 22)
        Me.StatusStrip1.TabIndex = 1
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStatusBarSingles, Me.mnuStatusBarCouples})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 20)
        Me.ToolStripDropDownButton1.Text = "ToolStripDropDownButton1"
        '
        'mnuStatusBarSingles
        '
        Me.mnuStatusBarSingles.Name = "mnuStatusBarSingles"
        Me.mnuStatusBarSingles.Size = New System.Drawing.Size(129, 22)
        Me.mnuStatusBarSingles.Text = "Dancers"
        '
        'mnuStatusBarCouples
        '
        Me.mnuStatusBarCouples.Name = "mnuStatusBarCouples"
        Me.mnuStatusBarCouples.Size = New System.Drawing.Size(129, 22)
        Me.mnuStatusBarCouples.Text = "Couples"
        '
        'ToolbarTop
        '
        Me.ToolbarTop.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ToolbarTop.BackColor = System.Drawing.SystemColors.Control
        Me.ToolbarTop.CanOverflow = False
        Me.ToolbarTop.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarTop.Location = New System.Drawing.Point(41, 53)
        Me.ToolbarTop.Name = "ToolbarTop"
        Me.ToolbarTop.Size = New System.Drawing.Size(111, 25)
        Me.ToolbarTop.TabIndex = 4
        '
        'lblSettings
        '
        Me.lblSettings.AutoSize = True
        Me.lblSettings.BackColor = System.Drawing.SystemColors.Info
        Me.lblSettings.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSettings.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblSettings.Location = New System.Drawing.Point(171, 141)
        Me.lblSettings.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSettings.Name = "lblSettings"
        Me.lblSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSettings.Size = New System.Drawing.Size(89, 22)
        Me.lblSettings.TabIndex = 7
        Me.lblSettings.Text = "lblSettings"
        Me.lblSettings.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblHidden
        '
        Me.lblHidden.AutoSize = True
        Me.lblHidden.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHidden.Location = New System.Drawing.Point(193, 180)
        Me.lblHidden.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHidden.Name = "lblHidden"
        Me.lblHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHidden.Size = New System.Drawing.Size(67, 17)
        Me.lblHidden.TabIndex = 2
        Me.lblHidden.Text = "lblHidden"
        Me.lblHidden.Visible = False
        '
        'GridControl2
        '
        Me.GridControl2.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.GridControl2.Location = New System.Drawing.Point(688, 362)
        Me.GridControl2.MainView = Me.GridView2
        Me.GridControl2.Margin = New System.Windows.Forms.Padding(4)
        Me.GridControl2.Name = "GridControl2"
        Me.GridControl2.Size = New System.Drawing.Size(251, 119)
        Me.GridControl2.TabIndex = 22
        Me.GridControl2.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.GridControl2
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        '
        'GridControl1
        '
        Me.GridControl1.EmbeddedNavigator.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl1.EmbeddedNavigator.Appearance.Options.UseFont = True
        Me.GridControl1.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.GridControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl1.Location = New System.Drawing.Point(377, 119)
        Me.GridControl1.LookAndFeel.SkinName = "Metropolis"
        Me.GridControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(561, 223)
        Me.GridControl1.TabIndex = 23
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.CardView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        '
        'CardView1
        '
        Me.CardView1.FocusedCardTopFieldIndex = 0
        Me.CardView1.GridControl = Me.GridControl1
        Me.CardView1.Name = "CardView1"
        Me.CardView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        '
        'popupRemoteAccess
        '
        Me.popupRemoteAccess.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PopupRemoteAccessOn, Me.PopupRemoteAccessOnWithPassword, Me.PopupRemoteAccessOff, Me.PopupRemoteAccessOffAndDelete, Me.ToolStripMenuItem17, Me.PopupQrCodeShow, Me.PopupQrCodeHide, Me.ToolStripMenuItem28, Me.PopupRemoteAccessOpenWebRotation, Me.mnuRemoteAccessHandyPage2, Me.mnuPopupRemoteAccessRotationList, Me.ToolStripMenuItem20, Me.mnuHelpRemoteAccess2})
        Me.popupRemoteAccess.Name = "popupRemoteAccess"
        Me.popupRemoteAccess.Size = New System.Drawing.Size(287, 262)
        '
        'PopupRemoteAccessOn
        '
        Me.PopupRemoteAccessOn.Name = "PopupRemoteAccessOn"
        Me.PopupRemoteAccessOn.Size = New System.Drawing.Size(286, 24)
        Me.PopupRemoteAccessOn.Text = "On"
        '
        'PopupRemoteAccessOnWithPassword
        '
        Me.PopupRemoteAccessOnWithPassword.Name = "PopupRemoteAccessOnWithPassword"
        Me.PopupRemoteAccessOnWithPassword.Size = New System.Drawing.Size(286, 24)
        Me.PopupRemoteAccessOnWithPassword.Text = "On, with Password"
        '
        'PopupRemoteAccessOff
        '
        Me.PopupRemoteAccessOff.Name = "PopupRemoteAccessOff"
        Me.PopupRemoteAccessOff.Size = New System.Drawing.Size(286, 24)
        Me.PopupRemoteAccessOff.Text = "Off"
        '
        'PopupRemoteAccessOffAndDelete
        '
        Me.PopupRemoteAccessOffAndDelete.Name = "PopupRemoteAccessOffAndDelete"
        Me.PopupRemoteAccessOffAndDelete.Size = New System.Drawing.Size(286, 24)
        Me.PopupRemoteAccessOffAndDelete.Text = "Off,, and Remove from Web"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(283, 6)
        '
        'PopupQrCodeShow
        '
        Me.PopupQrCodeShow.Name = "PopupQrCodeShow"
        Me.PopupQrCodeShow.Size = New System.Drawing.Size(286, 24)
        Me.PopupQrCodeShow.Text = "Show Web Access Code"
        '
        'PopupQrCodeHide
        '
        Me.PopupQrCodeHide.Name = "PopupQrCodeHide"
        Me.PopupQrCodeHide.Size = New System.Drawing.Size(286, 24)
        Me.PopupQrCodeHide.Text = "Hide Web Access Code"
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(283, 6)
        '
        'PopupRemoteAccessOpenWebRotation
        '
        Me.PopupRemoteAccessOpenWebRotation.Name = "PopupRemoteAccessOpenWebRotation"
        Me.PopupRemoteAccessOpenWebRotation.Size = New System.Drawing.Size(286, 24)
        Me.PopupRemoteAccessOpenWebRotation.Text = "Web App - this Rotation"
        '
        'mnuRemoteAccessHandyPage2
        '
        Me.mnuRemoteAccessHandyPage2.Name = "mnuRemoteAccessHandyPage2"
        Me.mnuRemoteAccessHandyPage2.Size = New System.Drawing.Size(286, 24)
        Me.mnuRemoteAccessHandyPage2.Text = "mnuRemoteAccessHandyPage2"
        '
        'mnuPopupRemoteAccessRotationList
        '
        Me.mnuPopupRemoteAccessRotationList.Name = "mnuPopupRemoteAccessRotationList"
        Me.mnuPopupRemoteAccessRotationList.Size = New System.Drawing.Size(286, 24)
        Me.mnuPopupRemoteAccessRotationList.Text = "<Web Page - Rotation List>"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(283, 6)
        '
        'mnuHelpRemoteAccess2
        '
        Me.mnuHelpRemoteAccess2.Name = "mnuHelpRemoteAccess2"
        Me.mnuHelpRemoteAccess2.Size = New System.Drawing.Size(286, 24)
        Me.mnuHelpRemoteAccess2.Text = "Help - Remote Access"
        '
        'popupScanner
        '
        Me.popupScanner.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popupScannerReset, Me.DashPopScannerReset, Me.PopupScannerOn, Me.PopupScannerOff, Me.ToolStripMenuItem9, Me.mnuPopupScannerPreferences, Me.ToolStripMenuItem33, Me.mnuPopupScannerDebuggerOn, Me.mnuPopupScannerDebuggerOff, Me.ToolStripMenuItem24, Me.mnuHelpScanner2, Me.mnuHelpLastScan2, Me.mnuHelpHowToUseScanner2})
        Me.popupScanner.Name = "popupScanner"
        Me.popupScanner.Size = New System.Drawing.Size(325, 244)
        '
        'popupScannerReset
        '
        Me.popupScannerReset.Name = "popupScannerReset"
        Me.popupScannerReset.Size = New System.Drawing.Size(324, 24)
        Me.popupScannerReset.Text = "Reset"
        '
        'DashPopScannerReset
        '
        Me.DashPopScannerReset.Name = "DashPopScannerReset"
        Me.DashPopScannerReset.Size = New System.Drawing.Size(321, 6)
        '
        'PopupScannerOn
        '
        Me.PopupScannerOn.Name = "PopupScannerOn"
        Me.PopupScannerOn.Size = New System.Drawing.Size(324, 24)
        Me.PopupScannerOn.Text = "On"
        '
        'PopupScannerOff
        '
        Me.PopupScannerOff.Name = "PopupScannerOff"
        Me.PopupScannerOff.Size = New System.Drawing.Size(324, 24)
        Me.PopupScannerOff.Text = "Off"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(321, 6)
        '
        'mnuPopupScannerPreferences
        '
        Me.mnuPopupScannerPreferences.Name = "mnuPopupScannerPreferences"
        Me.mnuPopupScannerPreferences.Size = New System.Drawing.Size(324, 24)
        Me.mnuPopupScannerPreferences.Text = "Preferences..."
        '
        'ToolStripMenuItem33
        '
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        Me.ToolStripMenuItem33.Size = New System.Drawing.Size(321, 6)
        '
        'mnuPopupScannerDebuggerOn
        '
        Me.mnuPopupScannerDebuggerOn.Name = "mnuPopupScannerDebuggerOn"
        Me.mnuPopupScannerDebuggerOn.Size = New System.Drawing.Size(324, 24)
        Me.mnuPopupScannerDebuggerOn.Text = "Debugger On"
        '
        'mnuPopupScannerDebuggerOff
        '
        Me.mnuPopupScannerDebuggerOff.Name = "mnuPopupScannerDebuggerOff"
        Me.mnuPopupScannerDebuggerOff.Size = New System.Drawing.Size(324, 24)
        Me.mnuPopupScannerDebuggerOff.Text = "Debugger Off"
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(321, 6)
        '
        'mnuHelpScanner2
        '
        Me.mnuHelpScanner2.Name = "mnuHelpScanner2"
        Me.mnuHelpScanner2.Size = New System.Drawing.Size(324, 24)
        Me.mnuHelpScanner2.Text = "Help - Scanner"
        '
        'mnuHelpLastScan2
        '
        Me.mnuHelpLastScan2.Name = "mnuHelpLastScan2"
        Me.mnuHelpLastScan2.Size = New System.Drawing.Size(324, 24)
        Me.mnuHelpLastScan2.Text = "Help - Last Scan window"
        '
        'mnuHelpHowToUseScanner2
        '
        Me.mnuHelpHowToUseScanner2.Name = "mnuHelpHowToUseScanner2"
        Me.mnuHelpHowToUseScanner2.Size = New System.Drawing.Size(324, 24)
        Me.mnuHelpHowToUseScanner2.Text = "How to use the Scanner - for Dancers"
        '
        'cmdGridCollapseAll
        '
        Me.cmdGridCollapseAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGridCollapseAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGridCollapseAll.Image = CType(resources.GetObject("cmdGridCollapseAll.Image"), System.Drawing.Image)
        Me.cmdGridCollapseAll.Location = New System.Drawing.Point(549, 79)
        Me.cmdGridCollapseAll.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdGridCollapseAll.Name = "cmdGridCollapseAll"
        Me.cmdGridCollapseAll.Size = New System.Drawing.Size(33, 31)
        Me.cmdGridCollapseAll.TabIndex = 134
        Me.cmdGridCollapseAll.UseVisualStyleBackColor = False
        '
        'cmdGridExpandAll
        '
        Me.cmdGridExpandAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGridExpandAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGridExpandAll.Image = CType(resources.GetObject("cmdGridExpandAll.Image"), System.Drawing.Image)
        Me.cmdGridExpandAll.Location = New System.Drawing.Point(508, 79)
        Me.cmdGridExpandAll.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdGridExpandAll.Name = "cmdGridExpandAll"
        Me.cmdGridExpandAll.Size = New System.Drawing.Size(33, 31)
        Me.cmdGridExpandAll.TabIndex = 133
        Me.cmdGridExpandAll.UseVisualStyleBackColor = False
        '
        'chkNormalGroupByCouple
        '
        Me.chkNormalGroupByCouple.AutoSize = True
        Me.chkNormalGroupByCouple.Location = New System.Drawing.Point(28, 68)
        Me.chkNormalGroupByCouple.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNormalGroupByCouple.Name = "chkNormalGroupByCouple"
        Me.chkNormalGroupByCouple.Size = New System.Drawing.Size(137, 21)
        Me.chkNormalGroupByCouple.TabIndex = 137
        Me.chkNormalGroupByCouple.Text = "Group by Couple"
        Me.chkNormalGroupByCouple.UseVisualStyleBackColor = True
        '
        'TimerNextTip
        '
        Me.TimerNextTip.Interval = 50
        '
        'TimerControlKey
        '
        Me.TimerControlKey.Interval = 50
        '
        'panelCondensed
        '
        Me.panelCondensed.Controls.Add(Me.cmdCondensedColumnsMinus)
        Me.panelCondensed.Controls.Add(Me.cmdCondensedColumnsPlus)
        Me.panelCondensed.Controls.Add(Me.cmdCondensedFontMinus)
        Me.panelCondensed.Controls.Add(Me.cmdCondensedFontPlus)
        Me.panelCondensed.Controls.Add(Me.Label2)
        Me.panelCondensed.Controls.Add(Me.Label1)
        Me.panelCondensed.Location = New System.Drawing.Point(83, 305)
        Me.panelCondensed.Margin = New System.Windows.Forms.Padding(4)
        Me.panelCondensed.Name = "panelCondensed"
        Me.panelCondensed.Size = New System.Drawing.Size(156, 55)
        Me.panelCondensed.TabIndex = 138
        Me.panelCondensed.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(87, 0)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Columns"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Font"
        '
        'chkCondensedShowPartner
        '
        Me.chkCondensedShowPartner.AutoSize = True
        Me.chkCondensedShowPartner.Location = New System.Drawing.Point(189, 97)
        Me.chkCondensedShowPartner.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCondensedShowPartner.Name = "chkCondensedShowPartner"
        Me.chkCondensedShowPartner.Size = New System.Drawing.Size(114, 21)
        Me.chkCondensedShowPartner.TabIndex = 2
        Me.chkCondensedShowPartner.Text = "Show partner"
        Me.chkCondensedShowPartner.UseVisualStyleBackColor = True
        '
        'TimerStatusBar
        '
        Me.TimerStatusBar.Interval = 60000
        '
        'TimerKeyDebug
        '
        Me.TimerKeyDebug.Interval = 500
        '
        'TimerRemoteAccessUpload
        '
        Me.TimerRemoteAccessUpload.Interval = 4000
        '
        'TimerRemoteAccessDownload
        '
        Me.TimerRemoteAccessDownload.Interval = 4000
        '
        'chkNormalHideAbsentDancers
        '
        Me.chkNormalHideAbsentDancers.AutoSize = True
        Me.chkNormalHideAbsentDancers.Location = New System.Drawing.Point(189, 68)
        Me.chkNormalHideAbsentDancers.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNormalHideAbsentDancers.Name = "chkNormalHideAbsentDancers"
        Me.chkNormalHideAbsentDancers.Size = New System.Drawing.Size(164, 21)
        Me.chkNormalHideAbsentDancers.TabIndex = 139
        Me.chkNormalHideAbsentDancers.Text = "Hide Absent Dancers"
        Me.chkNormalHideAbsentDancers.UseVisualStyleBackColor = True
        '
        'chkCondensedGroupByCouple
        '
        Me.chkCondensedGroupByCouple.AutoSize = True
        Me.chkCondensedGroupByCouple.Location = New System.Drawing.Point(28, 97)
        Me.chkCondensedGroupByCouple.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCondensedGroupByCouple.Name = "chkCondensedGroupByCouple"
        Me.chkCondensedGroupByCouple.Size = New System.Drawing.Size(137, 21)
        Me.chkCondensedGroupByCouple.TabIndex = 140
        Me.chkCondensedGroupByCouple.Text = "Group by Couple"
        Me.chkCondensedGroupByCouple.UseVisualStyleBackColor = True
        '
        'TimerShared
        '
        Me.TimerShared.Interval = 1500
        '
        'TimerSlaveOpenTipOpen
        '
        '
        'TimerSlaveOpenTipClose
        '
        '
        'TimerScannerBuffer
        '
        Me.TimerScannerBuffer.Interval = 400
        '
        'cmdTestScannerDebug
        '
        Me.cmdTestScannerDebug.Location = New System.Drawing.Point(767, 97)
        Me.cmdTestScannerDebug.Name = "cmdTestScannerDebug"
        Me.cmdTestScannerDebug.Size = New System.Drawing.Size(171, 40)
        Me.cmdTestScannerDebug.TabIndex = 141
        Me.cmdTestScannerDebug.Text = "Test Scanner Debug"
        Me.cmdTestScannerDebug.UseVisualStyleBackColor = True
        Me.cmdTestScannerDebug.Visible = False
        '
        'cmdTestTraceAppend
        '
        Me.cmdTestTraceAppend.Location = New System.Drawing.Point(767, 39)
        Me.cmdTestTraceAppend.Name = "cmdTestTraceAppend"
        Me.cmdTestTraceAppend.Size = New System.Drawing.Size(171, 39)
        Me.cmdTestTraceAppend.TabIndex = 142
        Me.cmdTestTraceAppend.Text = "Test Trace Append"
        Me.cmdTestTraceAppend.UseVisualStyleBackColor = True
        Me.cmdTestTraceAppend.Visible = False
        '
        'cmdScannerReset
        '
        Me.cmdScannerReset.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdScannerReset.Location = New System.Drawing.Point(392, 393)
        Me.cmdScannerReset.Name = "cmdScannerReset"
        Me.cmdScannerReset.Size = New System.Drawing.Size(197, 39)
        Me.cmdScannerReset.TabIndex = 143
        Me.cmdScannerReset.Text = " Scanner Reset"
        Me.cmdScannerReset.UseVisualStyleBackColor = True
        Me.cmdScannerReset.Visible = False
        '
        'frmRotation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(983, 526)
        Me.Controls.Add(Me.cmdScannerReset)
        Me.Controls.Add(Me.cmdTestTraceAppend)
        Me.Controls.Add(Me.cmdTestScannerDebug)
        Me.Controls.Add(Me.chkCondensedGroupByCouple)
        Me.Controls.Add(Me.chkCondensedShowPartner)
        Me.Controls.Add(Me.chkNormalHideAbsentDancers)
        Me.Controls.Add(Me.panelCondensed)
        Me.Controls.Add(Me.chkNormalGroupByCouple)
        Me.Controls.Add(Me.cmdGridCollapseAll)
        Me.Controls.Add(Me.cmdGridExpandAll)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.panelTip)
        Me.Controls.Add(Me.ToolbarTop)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.GridControl2)
        Me.Controls.Add(Me.lblHidden)
        Me.Controls.Add(Me.lblSettings)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(28, 125)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmRotation"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Rotation"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.panelTip.ResumeLayout(False)
        Me.panelTip.PerformLayout()
        Me.popupTipNumber.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.GridControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CardView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupRemoteAccess.ResumeLayout(False)
        Me.popupScanner.ResumeLayout(False)
        Me.panelCondensed.ResumeLayout(False)
        Me.panelCondensed.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
