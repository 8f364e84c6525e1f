Namespace sqrot
Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblCurrentUserName = New System.Windows.Forms.Label()
        Me.cmdPreferences = New System.Windows.Forms.Button()
        Me.cmdBarcodes = New System.Windows.Forms.Button()
        Me.cmdCards = New System.Windows.Forms.Button()
        Me.cmdDancerTable = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdRotationWindow = New System.Windows.Forms.Button()
        Me.mnuPopupRotation = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRotationNew2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRotationOpen2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRotationEditInfo2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopupDashRotationHistory = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPopupRotationHistoryPlaceHolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopupDatabase = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDatabaseNew2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDatabaseSelect2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDatabaseOpenFolder2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDatabaseUpload2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPopupDashDatabaseHistory = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPopupDatabaseHistoryPlaceHolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashSIS = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUpgradeProgramFromWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateHelpDatabaseFromWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashE = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDatabaseNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDatabaseSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDatabaseOpenFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDatabaseUpload = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashDatabaseHistory = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDatabaseHistoryPlaceHolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRotation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRotationNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRotationOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRotationEditInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashRotationHistory = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRotationHistoryPlaceHolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashY = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDancerTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFlagTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGlobalDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBarcodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashOO = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCards = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCardSetsAtCedernet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOtherEnterUserKey = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeApplicationDataFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRunPreviousVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashFileX = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCreateShortcut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashF1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExitProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuErrorLogViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRegistry = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegistryExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegistryImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegistryClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegistryView = New System.Windows.Forms.ToolStripMenuItem()
        Me.DashBeforeMdbViewer = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMdbViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsQrCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWebExecuteSql = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsWebAdministratorPage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdministratorMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFrontDeskMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMasterMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSlaveMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFaqDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashHelpA = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSeltedor218CRPOI = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeltedor2018CRPTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpJackson = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpHowToUseScanner = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashHelpAA = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.panelCurrentUserName = New System.Windows.Forms.Panel()
        Me.ImageGifList = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListRole = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListPaid = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListStatus = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListCategory = New System.Windows.Forms.ImageList(Me.components)
        Me.panelButton = New System.Windows.Forms.Panel()
        Me.lblSharedDatabase = New System.Windows.Forms.Label()
        Me.lblMasterSlave = New System.Windows.Forms.Label()
        Me.GroupBoxDatabaseAndRotation = New sqrot.GroupBoxEx()
        Me.lblClickToOpen = New System.Windows.Forms.Label()
        Me.lblCurrentRotation2 = New System.Windows.Forms.LinkLabel()
        Me.cmdDatabase2 = New System.Windows.Forms.Button()
        Me.cmdRotation2 = New System.Windows.Forms.Button()
        Me.lblCurrentDatabase2 = New System.Windows.Forms.Label()
        Me.imageMasterImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelRevision = New System.Windows.Forms.Panel()
        Me.lblRevision = New System.Windows.Forms.Label()
        Me.PictureSqrot32 = New System.Windows.Forms.PictureBox()
        Me.mnuPopupRotation.SuspendLayout()
        Me.mnuPopupDatabase.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.panelCurrentUserName.SuspendLayout()
        Me.panelButton.SuspendLayout()
        Me.GroupBoxDatabaseAndRotation.SuspendLayout()
        Me.PanelRevision.SuspendLayout()
        CType(Me.PictureSqrot32, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCurrentUserName
        '
        Me.lblCurrentUserName.AutoSize = True
        Me.lblCurrentUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentUserName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCurrentUserName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentUserName.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblCurrentUserName.Location = New System.Drawing.Point(0, 0)
        Me.lblCurrentUserName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCurrentUserName.Name = "lblCurrentUserName"
        Me.lblCurrentUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCurrentUserName.Size = New System.Drawing.Size(201, 24)
        Me.lblCurrentUserName.TabIndex = 0
        Me.lblCurrentUserName.Text = "lblCurrentUserName"
        Me.ToolTip1.SetToolTip(Me.lblCurrentUserName, "Licensed user name")
        '
        'cmdPreferences
        '
        Me.cmdPreferences.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPreferences.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPreferences.Location = New System.Drawing.Point(109, 251)
        Me.cmdPreferences.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPreferences.Name = "cmdPreferences"
        Me.cmdPreferences.Size = New System.Drawing.Size(213, 41)
        Me.cmdPreferences.TabIndex = 3
        Me.cmdPreferences.Text = " &Preferences - Global"
        Me.cmdPreferences.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdPreferences, "Preferences - Global")
        Me.cmdPreferences.UseVisualStyleBackColor = False
        '
        'cmdBarcodes
        '
        Me.cmdBarcodes.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBarcodes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBarcodes.Location = New System.Drawing.Point(367, 184)
        Me.cmdBarcodes.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdBarcodes.Name = "cmdBarcodes"
        Me.cmdBarcodes.Size = New System.Drawing.Size(213, 41)
        Me.cmdBarcodes.TabIndex = 2
        Me.cmdBarcodes.Text = "  &Barcodes"
        Me.cmdBarcodes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdBarcodes, "Barcodes")
        Me.cmdBarcodes.UseVisualStyleBackColor = False
        '
        'cmdCards
        '
        Me.cmdCards.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCards.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCards.Location = New System.Drawing.Point(367, 251)
        Me.cmdCards.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCards.Name = "cmdCards"
        Me.cmdCards.Size = New System.Drawing.Size(213, 41)
        Me.cmdCards.TabIndex = 4
        Me.cmdCards.Text = " &Cards"
        Me.cmdCards.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCards, "Cards")
        Me.cmdCards.UseVisualStyleBackColor = False
        '
        'cmdDancerTable
        '
        Me.cmdDancerTable.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDancerTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDancerTable.Location = New System.Drawing.Point(109, 184)
        Me.cmdDancerTable.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDancerTable.Name = "cmdDancerTable"
        Me.cmdDancerTable.Size = New System.Drawing.Size(213, 41)
        Me.cmdDancerTable.TabIndex = 1
        Me.cmdDancerTable.Text = "  &Dancer Table"
        Me.cmdDancerTable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdDancerTable, "Dancer Table")
        Me.cmdDancerTable.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.Location = New System.Drawing.Point(245, 317)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(213, 41)
        Me.cmdHelp.TabIndex = 5
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Help Database")
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'cmdRotationWindow
        '
        Me.cmdRotationWindow.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRotationWindow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRotationWindow.Location = New System.Drawing.Point(15, 317)
        Me.cmdRotationWindow.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRotationWindow.Name = "cmdRotationWindow"
        Me.cmdRotationWindow.Size = New System.Drawing.Size(213, 41)
        Me.cmdRotationWindow.TabIndex = 8
        Me.cmdRotationWindow.Text = "Rotation Window"
        Me.cmdRotationWindow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdRotationWindow, "RotationWindow")
        Me.cmdRotationWindow.UseVisualStyleBackColor = False
        Me.cmdRotationWindow.Visible = False
        '
        'mnuPopupRotation
        '
        Me.mnuPopupRotation.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRotationNew2, Me.mnuRotationOpen2, Me.ToolStripMenuItem9, Me.mnuRotationEditInfo2, Me.mnuPopupDashRotationHistory, Me.mnuPopupRotationHistoryPlaceHolder})
        Me.mnuPopupRotation.Name = "mnuDatabasePopup"
        Me.mnuPopupRotation.Size = New System.Drawing.Size(306, 112)
        '
        'mnuRotationNew2
        '
        Me.mnuRotationNew2.Name = "mnuRotationNew2"
        Me.mnuRotationNew2.Size = New System.Drawing.Size(305, 24)
        Me.mnuRotationNew2.Text = "New Rotation"
        '
        'mnuRotationOpen2
        '
        Me.mnuRotationOpen2.Name = "mnuRotationOpen2"
        Me.mnuRotationOpen2.Size = New System.Drawing.Size(305, 24)
        Me.mnuRotationOpen2.Text = "Open Rotation"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(302, 6)
        '
        'mnuRotationEditInfo2
        '
        Me.mnuRotationEditInfo2.Name = "mnuRotationEditInfo2"
        Me.mnuRotationEditInfo2.Size = New System.Drawing.Size(305, 24)
        Me.mnuRotationEditInfo2.Text = "Preferences - this Rotation"
        '
        'mnuPopupDashRotationHistory
        '
        Me.mnuPopupDashRotationHistory.Name = "mnuPopupDashRotationHistory"
        Me.mnuPopupDashRotationHistory.Size = New System.Drawing.Size(302, 6)
        '
        'mnuPopupRotationHistoryPlaceHolder
        '
        Me.mnuPopupRotationHistoryPlaceHolder.Name = "mnuPopupRotationHistoryPlaceHolder"
        Me.mnuPopupRotationHistoryPlaceHolder.Size = New System.Drawing.Size(305, 24)
        Me.mnuPopupRotationHistoryPlaceHolder.Text = "PopupRotationHistoryPlaceHolder"
        '
        'mnuPopupDatabase
        '
        Me.mnuPopupDatabase.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDatabaseNew2, Me.mnuDatabaseSelect2, Me.ToolStripMenuItem7, Me.mnuDatabaseOpenFolder2, Me.ToolStripMenuItem12, Me.mnuDatabaseUpload2, Me.mnuPopupDashDatabaseHistory, Me.mnuPopupDatabaseHistoryPlaceHolder})
        Me.mnuPopupDatabase.Name = "mnuPopupDatabase"
        Me.mnuPopupDatabase.Size = New System.Drawing.Size(312, 164)
        '
        'mnuDatabaseNew2
        '
        Me.mnuDatabaseNew2.Name = "mnuDatabaseNew2"
        Me.mnuDatabaseNew2.Size = New System.Drawing.Size(311, 24)
        Me.mnuDatabaseNew2.Text = "New Database"
        '
        'mnuDatabaseSelect2
        '
        Me.mnuDatabaseSelect2.Name = "mnuDatabaseSelect2"
        Me.mnuDatabaseSelect2.Size = New System.Drawing.Size(311, 24)
        Me.mnuDatabaseSelect2.Text = "Open Existing Database"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(308, 6)
        '
        'mnuDatabaseOpenFolder2
        '
        Me.mnuDatabaseOpenFolder2.Name = "mnuDatabaseOpenFolder2"
        Me.mnuDatabaseOpenFolder2.Size = New System.Drawing.Size(311, 24)
        Me.mnuDatabaseOpenFolder2.Text = "Open Database Folder"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(308, 6)
        '
        'mnuDatabaseUpload2
        '
        Me.mnuDatabaseUpload2.Name = "mnuDatabaseUpload2"
        Me.mnuDatabaseUpload2.Size = New System.Drawing.Size(311, 24)
        Me.mnuDatabaseUpload2.Text = "Upload Database to ellavan.net"
        '
        'mnuPopupDashDatabaseHistory
        '
        Me.mnuPopupDashDatabaseHistory.Name = "mnuPopupDashDatabaseHistory"
        Me.mnuPopupDashDatabaseHistory.Size = New System.Drawing.Size(308, 6)
        '
        'mnuPopupDatabaseHistoryPlaceHolder
        '
        Me.mnuPopupDatabaseHistoryPlaceHolder.Name = "mnuPopupDatabaseHistoryPlaceHolder"
        Me.mnuPopupDatabaseHistoryPlaceHolder.Size = New System.Drawing.Size(311, 24)
        Me.mnuPopupDatabaseHistoryPlaceHolder.Text = "PopupDatabaseHistoryPlaceHolder"
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTools, Me.mnuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(831, 28)
        Me.MainMenu1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPreferences, Me.mnuDashSIS, Me.mnuUpgradeProgramFromWeb, Me.mnuUpdateHelpDatabaseFromWeb, Me.mnuDashE, Me.mnuDatabase, Me.mnuRotation, Me.mnuDashY, Me.mnuDancerTable, Me.mnuFlagTable, Me.mnuGlobalDatabase, Me.ToolStripMenuItem5, Me.mnuBarcodes, Me.mnuDashOO, Me.mnuCards, Me.mnuCardSetsAtCedernet, Me.ToolStripMenuItem4, Me.mnuOtherEnterUserKey, Me.ChangeApplicationDataFolderToolStripMenuItem, Me.ToolStripMenuItem6, Me.mnuRunPreviousVersion, Me.mnuDashFileX, Me.mnuCreateShortcut, Me.mnuDashF1, Me.mnuExitProgram})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(44, 24)
        Me.mnuFile.Text = "&File"
        '
        'mnuPreferences
        '
        Me.mnuPreferences.Name = "mnuPreferences"
        Me.mnuPreferences.Size = New System.Drawing.Size(344, 24)
        Me.mnuPreferences.Text = "Preferences - Global"
        '
        'mnuDashSIS
        '
        Me.mnuDashSIS.Name = "mnuDashSIS"
        Me.mnuDashSIS.Size = New System.Drawing.Size(341, 6)
        '
        'mnuUpgradeProgramFromWeb
        '
        Me.mnuUpgradeProgramFromWeb.Name = "mnuUpgradeProgramFromWeb"
        Me.mnuUpgradeProgramFromWeb.Size = New System.Drawing.Size(344, 24)
        Me.mnuUpgradeProgramFromWeb.Text = "Upgrade program from web"
        '
        'mnuUpdateHelpDatabaseFromWeb
        '
        Me.mnuUpdateHelpDatabaseFromWeb.Name = "mnuUpdateHelpDatabaseFromWeb"
        Me.mnuUpdateHelpDatabaseFromWeb.Size = New System.Drawing.Size(344, 24)
        Me.mnuUpdateHelpDatabaseFromWeb.Text = "Update help database from web"
        '
        'mnuDashE
        '
        Me.mnuDashE.Name = "mnuDashE"
        Me.mnuDashE.Size = New System.Drawing.Size(341, 6)
        '
        'mnuDatabase
        '
        Me.mnuDatabase.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDatabaseNew, Me.mnuDatabaseSelect, Me.ToolStripMenuItem10, Me.mnuDatabaseOpenFolder, Me.ToolStripMenuItem11, Me.mnuDatabaseUpload, Me.mnuDashDatabaseHistory, Me.mnuDatabaseHistoryPlaceHolder})
        Me.mnuDatabase.Name = "mnuDatabase"
        Me.mnuDatabase.Size = New System.Drawing.Size(344, 24)
        Me.mnuDatabase.Text = "Database"
        '
        'mnuDatabaseNew
        '
        Me.mnuDatabaseNew.Name = "mnuDatabaseNew"
        Me.mnuDatabaseNew.Size = New System.Drawing.Size(277, 24)
        Me.mnuDatabaseNew.Text = "New Database"
        '
        'mnuDatabaseSelect
        '
        Me.mnuDatabaseSelect.Name = "mnuDatabaseSelect"
        Me.mnuDatabaseSelect.Size = New System.Drawing.Size(277, 24)
        Me.mnuDatabaseSelect.Text = "Open Existing Database"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(274, 6)
        '
        'mnuDatabaseOpenFolder
        '
        Me.mnuDatabaseOpenFolder.Name = "mnuDatabaseOpenFolder"
        Me.mnuDatabaseOpenFolder.Size = New System.Drawing.Size(277, 24)
        Me.mnuDatabaseOpenFolder.Text = "Open Database Folder"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(274, 6)
        '
        'mnuDatabaseUpload
        '
        Me.mnuDatabaseUpload.Name = "mnuDatabaseUpload"
        Me.mnuDatabaseUpload.Size = New System.Drawing.Size(277, 24)
        Me.mnuDatabaseUpload.Text = "Upload Database to ellavan.net"
        '
        'mnuDashDatabaseHistory
        '
        Me.mnuDashDatabaseHistory.Name = "mnuDashDatabaseHistory"
        Me.mnuDashDatabaseHistory.Size = New System.Drawing.Size(274, 6)
        '
        'mnuDatabaseHistoryPlaceHolder
        '
        Me.mnuDatabaseHistoryPlaceHolder.Name = "mnuDatabaseHistoryPlaceHolder"
        Me.mnuDatabaseHistoryPlaceHolder.Size = New System.Drawing.Size(277, 24)
        Me.mnuDatabaseHistoryPlaceHolder.Text = "DatabaseHistoryPlaceHolder"
        '
        'mnuRotation
        '
        Me.mnuRotation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRotationNew, Me.mnuRotationOpen, Me.ToolStripMenuItem13, Me.mnuRotationEditInfo, Me.mnuDashRotationHistory, Me.mnuRotationHistoryPlaceHolder})
        Me.mnuRotation.Name = "mnuRotation"
        Me.mnuRotation.Size = New System.Drawing.Size(344, 24)
        Me.mnuRotation.Text = "Rotation"
        '
        'mnuRotationNew
        '
        Me.mnuRotationNew.Name = "mnuRotationNew"
        Me.mnuRotationNew.Size = New System.Drawing.Size(263, 24)
        Me.mnuRotationNew.Text = "New Rotation"
        '
        'mnuRotationOpen
        '
        Me.mnuRotationOpen.Name = "mnuRotationOpen"
        Me.mnuRotationOpen.Size = New System.Drawing.Size(263, 24)
        Me.mnuRotationOpen.Text = "Open Rotation"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(260, 6)
        '
        'mnuRotationEditInfo
        '
        Me.mnuRotationEditInfo.Name = "mnuRotationEditInfo"
        Me.mnuRotationEditInfo.Size = New System.Drawing.Size(263, 24)
        Me.mnuRotationEditInfo.Text = "Preferences - this Rotation"
        '
        'mnuDashRotationHistory
        '
        Me.mnuDashRotationHistory.Name = "mnuDashRotationHistory"
        Me.mnuDashRotationHistory.Size = New System.Drawing.Size(260, 6)
        '
        'mnuRotationHistoryPlaceHolder
        '
        Me.mnuRotationHistoryPlaceHolder.Name = "mnuRotationHistoryPlaceHolder"
        Me.mnuRotationHistoryPlaceHolder.Size = New System.Drawing.Size(263, 24)
        Me.mnuRotationHistoryPlaceHolder.Text = "RotationHistoryPlaceHolder"
        '
        'mnuDashY
        '
        Me.mnuDashY.Name = "mnuDashY"
        Me.mnuDashY.Size = New System.Drawing.Size(341, 6)
        '
        'mnuDancerTable
        '
        Me.mnuDancerTable.Name = "mnuDancerTable"
        Me.mnuDancerTable.Size = New System.Drawing.Size(344, 24)
        Me.mnuDancerTable.Text = "Dancer Table"
        '
        'mnuFlagTable
        '
        Me.mnuFlagTable.Name = "mnuFlagTable"
        Me.mnuFlagTable.Size = New System.Drawing.Size(344, 24)
        Me.mnuFlagTable.Text = "Flag Table"
        '
        'mnuGlobalDatabase
        '
        Me.mnuGlobalDatabase.Name = "mnuGlobalDatabase"
        Me.mnuGlobalDatabase.Size = New System.Drawing.Size(344, 24)
        Me.mnuGlobalDatabase.Text = "Global Database"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(341, 6)
        '
        'mnuBarcodes
        '
        Me.mnuBarcodes.Name = "mnuBarcodes"
        Me.mnuBarcodes.Size = New System.Drawing.Size(344, 24)
        Me.mnuBarcodes.Text = "Barcodes"
        '
        'mnuDashOO
        '
        Me.mnuDashOO.Name = "mnuDashOO"
        Me.mnuDashOO.Size = New System.Drawing.Size(341, 6)
        '
        'mnuCards
        '
        Me.mnuCards.Name = "mnuCards"
        Me.mnuCards.Size = New System.Drawing.Size(344, 24)
        Me.mnuCards.Text = "&Cards"
        '
        'mnuCardSetsAtCedernet
        '
        Me.mnuCardSetsAtCedernet.Name = "mnuCardSetsAtCedernet"
        Me.mnuCardSetsAtCedernet.Size = New System.Drawing.Size(344, 24)
        Me.mnuCardSetsAtCedernet.Text = "Web page - Card Sets on www.ellavan.net"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(341, 6)
        '
        'mnuOtherEnterUserKey
        '
        Me.mnuOtherEnterUserKey.Name = "mnuOtherEnterUserKey"
        Me.mnuOtherEnterUserKey.Size = New System.Drawing.Size(344, 24)
        Me.mnuOtherEnterUserKey.Text = "Enter user key"
        '
        'ChangeApplicationDataFolderToolStripMenuItem
        '
        Me.ChangeApplicationDataFolderToolStripMenuItem.Name = "ChangeApplicationDataFolderToolStripMenuItem"
        Me.ChangeApplicationDataFolderToolStripMenuItem.Size = New System.Drawing.Size(344, 24)
        Me.ChangeApplicationDataFolderToolStripMenuItem.Text = "Change application data folder"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(341, 6)
        '
        'mnuRunPreviousVersion
        '
        Me.mnuRunPreviousVersion.Name = "mnuRunPreviousVersion"
        Me.mnuRunPreviousVersion.Size = New System.Drawing.Size(344, 24)
        Me.mnuRunPreviousVersion.Text = "Run previous version of program"
        '
        'mnuDashFileX
        '
        Me.mnuDashFileX.Name = "mnuDashFileX"
        Me.mnuDashFileX.Size = New System.Drawing.Size(341, 6)
        '
        'mnuCreateShortcut
        '
        Me.mnuCreateShortcut.Name = "mnuCreateShortcut"
        Me.mnuCreateShortcut.Size = New System.Drawing.Size(344, 24)
        Me.mnuCreateShortcut.Text = "Create program shortcut..."
        '
        'mnuDashF1
        '
        Me.mnuDashF1.Name = "mnuDashF1"
        Me.mnuDashF1.Size = New System.Drawing.Size(341, 6)
        '
        'mnuExitProgram
        '
        Me.mnuExitProgram.Name = "mnuExitProgram"
        Me.mnuExitProgram.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuExitProgram.Size = New System.Drawing.Size(344, 24)
        Me.mnuExitProgram.Text = "E&xit"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuErrorLogViewer, Me.ToolStripMenuItem1, Me.mnuRegistry, Me.DashBeforeMdbViewer, Me.mnuMdbViewer, Me.ToolsQrCode, Me.mnuWebExecuteSql, Me.mnuToolsWebAdministratorPage, Me.mnuAdministratorMode, Me.mnuFrontDeskMode, Me.ToolStripMenuItem2, Me.mnuMasterMode, Me.mnuSlaveMode})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(56, 24)
        Me.mnuTools.Text = "&Tools"
        '
        'mnuErrorLogViewer
        '
        Me.mnuErrorLogViewer.Name = "mnuErrorLogViewer"
        Me.mnuErrorLogViewer.Size = New System.Drawing.Size(259, 24)
        Me.mnuErrorLogViewer.Text = "Error Log"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(256, 6)
        '
        'mnuRegistry
        '
        Me.mnuRegistry.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRegistryExport, Me.mnuRegistryImport, Me.mnuRegistryClear, Me.mnuRegistryView})
        Me.mnuRegistry.Name = "mnuRegistry"
        Me.mnuRegistry.Size = New System.Drawing.Size(259, 24)
        Me.mnuRegistry.Text = "Registry"
        '
        'mnuRegistryExport
        '
        Me.mnuRegistryExport.Name = "mnuRegistryExport"
        Me.mnuRegistryExport.Size = New System.Drawing.Size(200, 24)
        Me.mnuRegistryExport.Text = "Export"
        '
        'mnuRegistryImport
        '
        Me.mnuRegistryImport.Name = "mnuRegistryImport"
        Me.mnuRegistryImport.Size = New System.Drawing.Size(200, 24)
        Me.mnuRegistryImport.Text = "Import"
        '
        'mnuRegistryClear
        '
        Me.mnuRegistryClear.Name = "mnuRegistryClear"
        Me.mnuRegistryClear.Size = New System.Drawing.Size(200, 24)
        Me.mnuRegistryClear.Text = "Clear"
        '
        'mnuRegistryView
        '
        Me.mnuRegistryView.Name = "mnuRegistryView"
        Me.mnuRegistryView.Size = New System.Drawing.Size(200, 24)
        Me.mnuRegistryView.Text = "<Registry Viewer>"
        '
        'DashBeforeMdbViewer
        '
        Me.DashBeforeMdbViewer.Name = "DashBeforeMdbViewer"
        Me.DashBeforeMdbViewer.Size = New System.Drawing.Size(256, 6)
        '
        'mnuMdbViewer
        '
        Me.mnuMdbViewer.Name = "mnuMdbViewer"
        Me.mnuMdbViewer.Size = New System.Drawing.Size(259, 24)
        Me.mnuMdbViewer.Text = "<MDB Viewer>"
        '
        'ToolsQrCode
        '
        Me.ToolsQrCode.Name = "ToolsQrCode"
        Me.ToolsQrCode.Size = New System.Drawing.Size(259, 24)
        Me.ToolsQrCode.Text = "<QR Code>"
        '
        'mnuWebExecuteSql
        '
        Me.mnuWebExecuteSql.Name = "mnuWebExecuteSql"
        Me.mnuWebExecuteSql.Size = New System.Drawing.Size(259, 24)
        Me.mnuWebExecuteSql.Text = "<Web Execute SQL>"
        '
        'mnuToolsWebAdministratorPage
        '
        Me.mnuToolsWebAdministratorPage.Name = "mnuToolsWebAdministratorPage"
        Me.mnuToolsWebAdministratorPage.Size = New System.Drawing.Size(259, 24)
        Me.mnuToolsWebAdministratorPage.Text = "<Web administrator page>"
        '
        'mnuAdministratorMode
        '
        Me.mnuAdministratorMode.Name = "mnuAdministratorMode"
        Me.mnuAdministratorMode.Size = New System.Drawing.Size(259, 24)
        Me.mnuAdministratorMode.Text = "Administrator mode"
        '
        'mnuFrontDeskMode
        '
        Me.mnuFrontDeskMode.Name = "mnuFrontDeskMode"
        Me.mnuFrontDeskMode.Size = New System.Drawing.Size(259, 24)
        Me.mnuFrontDeskMode.Text = "Front Desk mode"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(256, 6)
        '
        'mnuMasterMode
        '
        Me.mnuMasterMode.Name = "mnuMasterMode"
        Me.mnuMasterMode.Size = New System.Drawing.Size(259, 24)
        Me.mnuMasterMode.Text = "Master mode"
        '
        'mnuSlaveMode
        '
        Me.mnuSlaveMode.Name = "mnuSlaveMode"
        Me.mnuSlaveMode.Size = New System.Drawing.Size(259, 24)
        Me.mnuSlaveMode.Text = "Slave mode"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpDatabase, Me.mnuFaqDatabase, Me.mnuDashHelpA, Me.mnuSeltedor218CRPOI, Me.mnuSeltedor2018CRPTE, Me.WebPageToolStripMenuItem, Me.mnuHelpJackson, Me.ToolStripMenuItem3, Me.mnuHelpHowToUseScanner, Me.mnuDashHelpAA, Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(53, 24)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpDatabase
        '
        Me.mnuHelpDatabase.Name = "mnuHelpDatabase"
        Me.mnuHelpDatabase.Size = New System.Drawing.Size(486, 24)
        Me.mnuHelpDatabase.Text = "Help Database"
        '
        'mnuFaqDatabase
        '
        Me.mnuFaqDatabase.Name = "mnuFaqDatabase"
        Me.mnuFaqDatabase.Size = New System.Drawing.Size(486, 24)
        Me.mnuFaqDatabase.Text = "FAQ Database"
        '
        'mnuDashHelpA
        '
        Me.mnuDashHelpA.Name = "mnuDashHelpA"
        Me.mnuDashHelpA.Size = New System.Drawing.Size(483, 6)
        '
        'mnuSeltedor218CRPOI
        '
        Me.mnuSeltedor218CRPOI.Name = "mnuSeltedor218CRPOI"
        Me.mnuSeltedor218CRPOI.Size = New System.Drawing.Size(486, 24)
        Me.mnuSeltedor218CRPOI.Text = "SELTEDOR 2018 Computer Rotation Program Operator Instructions"
        '
        'mnuSeltedor2018CRPTE
        '
        Me.mnuSeltedor2018CRPTE.Name = "mnuSeltedor2018CRPTE"
        Me.mnuSeltedor2018CRPTE.Size = New System.Drawing.Size(486, 24)
        Me.mnuSeltedor2018CRPTE.Text = "SELTEDOR 2018 Computer Rotation Program Training Exercises"
        '
        'WebPageToolStripMenuItem
        '
        Me.WebPageToolStripMenuItem.Name = "WebPageToolStripMenuItem"
        Me.WebPageToolStripMenuItem.Size = New System.Drawing.Size(486, 24)
        Me.WebPageToolStripMenuItem.Text = "Web Video - SELTEDOR Computer Operator Training"
        '
        'mnuHelpJackson
        '
        Me.mnuHelpJackson.Name = "mnuHelpJackson"
        Me.mnuHelpJackson.Size = New System.Drawing.Size(486, 24)
        Me.mnuHelpJackson.Text = "Sam Carter's User Manual - OLD"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(483, 6)
        '
        'mnuHelpHowToUseScanner
        '
        Me.mnuHelpHowToUseScanner.Name = "mnuHelpHowToUseScanner"
        Me.mnuHelpHowToUseScanner.Size = New System.Drawing.Size(486, 24)
        Me.mnuHelpHowToUseScanner.Text = "How to use the Scanner - for Dancers"
        '
        'mnuDashHelpAA
        '
        Me.mnuDashHelpAA.Name = "mnuDashHelpAA"
        Me.mnuDashHelpAA.Size = New System.Drawing.Size(483, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(486, 24)
        Me.mnuAbout.Text = "&About Square Rotation Program (SQROT)"
        '
        'panelCurrentUserName
        '
        Me.panelCurrentUserName.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.panelCurrentUserName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelCurrentUserName.Controls.Add(Me.lblCurrentUserName)
        Me.panelCurrentUserName.Cursor = System.Windows.Forms.Cursors.Default
        Me.panelCurrentUserName.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.panelCurrentUserName.Location = New System.Drawing.Point(576, 30)
        Me.panelCurrentUserName.Margin = New System.Windows.Forms.Padding(4)
        Me.panelCurrentUserName.Name = "panelCurrentUserName"
        Me.panelCurrentUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelCurrentUserName.Size = New System.Drawing.Size(245, 26)
        Me.panelCurrentUserName.TabIndex = 15
        Me.panelCurrentUserName.TabStop = True
        '
        'ImageGifList
        '
        Me.ImageGifList.ImageStream = CType(resources.GetObject("ImageGifList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageGifList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageGifList.Images.SetKeyName(0, "company16.ico")
        Me.ImageGifList.Images.SetKeyName(1, "FirstName16.ico")
        Me.ImageGifList.Images.SetKeyName(2, "phone16.ico")
        Me.ImageGifList.Images.SetKeyName(3, "address16.ico")
        Me.ImageGifList.Images.SetKeyName(4, "msie16.ico")
        Me.ImageGifList.Images.SetKeyName(5, "AddNote16.ico")
        Me.ImageGifList.Images.SetKeyName(6, "calendar16.ico")
        Me.ImageGifList.Images.SetKeyName(7, "clubdb16.ico")
        Me.ImageGifList.Images.SetKeyName(8, "lightning.ico")
        Me.ImageGifList.Images.SetKeyName(9, "stopwatch16.ico")
        Me.ImageGifList.Images.SetKeyName(10, "Scroll16.ico")
        Me.ImageGifList.Images.SetKeyName(11, "Drafter16.ico")
        Me.ImageGifList.Images.SetKeyName(12, "pianokeys_16.ico")
        Me.ImageGifList.Images.SetKeyName(13, "conductor_16.ico")
        Me.ImageGifList.Images.SetKeyName(14, "pear_16.ico")
        Me.ImageGifList.Images.SetKeyName(15, "pictures16.ico")
        Me.ImageGifList.Images.SetKeyName(16, "Cloud16.ico")
        Me.ImageGifList.Images.SetKeyName(17, "flags16.ico")
        Me.ImageGifList.Images.SetKeyName(18, "Tag16.ico")
        Me.ImageGifList.Images.SetKeyName(19, "male16.ico")
        Me.ImageGifList.Images.SetKeyName(20, "female16.ico")
        Me.ImageGifList.Images.SetKeyName(21, "either16.ico")
        Me.ImageGifList.Images.SetKeyName(22, "dollar16.ico")
        Me.ImageGifList.Images.SetKeyName(23, "euro16.ico")
        Me.ImageGifList.Images.SetKeyName(24, "pound16.ico")
        Me.ImageGifList.Images.SetKeyName(25, "yen16.ico")
        Me.ImageGifList.Images.SetKeyName(26, "rating16.ico")
        Me.ImageGifList.Images.SetKeyName(27, "GenerateNext16.ico")
        Me.ImageGifList.Images.SetKeyName(28, "Student16.ico")
        Me.ImageGifList.Images.SetKeyName(29, "Angel16.ico")
        Me.ImageGifList.Images.SetKeyName(30, "InterlockedSquares16.ico")
        Me.ImageGifList.Images.SetKeyName(31, "Attributes16.ico")
        Me.ImageGifList.Images.SetKeyName(32, "Database16.ico")
        Me.ImageGifList.Images.SetKeyName(33, "Email16.ico")
        '
        'ImageListRole
        '
        Me.ImageListRole.ImageStream = CType(resources.GetObject("ImageListRole.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListRole.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageListRole.Images.SetKeyName(0, "")
        Me.ImageListRole.Images.SetKeyName(1, "")
        Me.ImageListRole.Images.SetKeyName(2, "")
        Me.ImageListRole.Images.SetKeyName(3, "")
        '
        'ImageListPaid
        '
        Me.ImageListPaid.ImageStream = CType(resources.GetObject("ImageListPaid.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPaid.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageListPaid.Images.SetKeyName(0, "")
        Me.ImageListPaid.Images.SetKeyName(1, "")
        '
        'ImageListStatus
        '
        Me.ImageListStatus.ImageStream = CType(resources.GetObject("ImageListStatus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListStatus.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageListStatus.Images.SetKeyName(0, "")
        Me.ImageListStatus.Images.SetKeyName(1, "")
        Me.ImageListStatus.Images.SetKeyName(2, "")
        Me.ImageListStatus.Images.SetKeyName(3, "")
        '
        'ImageListCategory
        '
        Me.ImageListCategory.ImageStream = CType(resources.GetObject("ImageListCategory.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListCategory.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageListCategory.Images.SetKeyName(0, "")
        Me.ImageListCategory.Images.SetKeyName(1, "")
        '
        'panelButton
        '
        Me.panelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.panelButton.Controls.Add(Me.cmdRotationWindow)
        Me.panelButton.Controls.Add(Me.lblSharedDatabase)
        Me.panelButton.Controls.Add(Me.cmdHelp)
        Me.panelButton.Controls.Add(Me.lblMasterSlave)
        Me.panelButton.Controls.Add(Me.GroupBoxDatabaseAndRotation)
        Me.panelButton.Controls.Add(Me.cmdBarcodes)
        Me.panelButton.Controls.Add(Me.cmdCards)
        Me.panelButton.Controls.Add(Me.cmdDancerTable)
        Me.panelButton.Controls.Add(Me.cmdPreferences)
        Me.panelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.panelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelButton.Location = New System.Drawing.Point(87, 148)
        Me.panelButton.Margin = New System.Windows.Forms.Padding(4)
        Me.panelButton.Name = "panelButton"
        Me.panelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelButton.Size = New System.Drawing.Size(712, 414)
        Me.panelButton.TabIndex = 0
        '
        'lblSharedDatabase
        '
        Me.lblSharedDatabase.AutoSize = True
        Me.lblSharedDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSharedDatabase.Location = New System.Drawing.Point(529, 317)
        Me.lblSharedDatabase.Name = "lblSharedDatabase"
        Me.lblSharedDatabase.Size = New System.Drawing.Size(151, 20)
        Me.lblSharedDatabase.TabIndex = 7
        Me.lblSharedDatabase.Text = "lblSharedDatabase"
        Me.lblSharedDatabase.Visible = False
        '
        'lblMasterSlave
        '
        Me.lblMasterSlave.AutoSize = True
        Me.lblMasterSlave.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMasterSlave.Location = New System.Drawing.Point(176, 351)
        Me.lblMasterSlave.Name = "lblMasterSlave"
        Me.lblMasterSlave.Size = New System.Drawing.Size(321, 51)
        Me.lblMasterSlave.TabIndex = 6
        Me.lblMasterSlave.Text = "lblMasterSlave"
        Me.lblMasterSlave.Visible = False
        '
        'GroupBoxDatabaseAndRotation
        '
        Me.GroupBoxDatabaseAndRotation.BackgroundPanelImage = Nothing
        Me.GroupBoxDatabaseAndRotation.Controls.Add(Me.lblClickToOpen)
        Me.GroupBoxDatabaseAndRotation.Controls.Add(Me.lblCurrentRotation2)
        Me.GroupBoxDatabaseAndRotation.Controls.Add(Me.cmdDatabase2)
        Me.GroupBoxDatabaseAndRotation.Controls.Add(Me.cmdRotation2)
        Me.GroupBoxDatabaseAndRotation.Controls.Add(Me.lblCurrentDatabase2)
        Me.GroupBoxDatabaseAndRotation.DrawGroupBorder = True
        Me.GroupBoxDatabaseAndRotation.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxDatabaseAndRotation.GroupBorderColor = System.Drawing.Color.Black
        Me.GroupBoxDatabaseAndRotation.GroupPanelColor = System.Drawing.Color.White
        Me.GroupBoxDatabaseAndRotation.GroupPanelShape = sqrot.GroupBoxEx.PanelType.Rounded
        Me.GroupBoxDatabaseAndRotation.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxDatabaseAndRotation.Name = "GroupBoxDatabaseAndRotation"
        Me.GroupBoxDatabaseAndRotation.Size = New System.Drawing.Size(709, 141)
        Me.GroupBoxDatabaseAndRotation.TabIndex = 0
        Me.GroupBoxDatabaseAndRotation.TabStop = False
        Me.GroupBoxDatabaseAndRotation.Text = "Database and Rotation"
        Me.GroupBoxDatabaseAndRotation.TextBackColor = System.Drawing.Color.White
        Me.GroupBoxDatabaseAndRotation.TextBorderColor = System.Drawing.Color.Black
        '
        'lblClickToOpen
        '
        Me.lblClickToOpen.AutoSize = True
        Me.lblClickToOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClickToOpen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblClickToOpen.Location = New System.Drawing.Point(367, 91)
        Me.lblClickToOpen.Name = "lblClickToOpen"
        Me.lblClickToOpen.Size = New System.Drawing.Size(210, 25)
        Me.lblClickToOpen.TabIndex = 4
        Me.lblClickToOpen.Text = "🡸 click to open rotation"
        '
        'lblCurrentRotation2
        '
        Me.lblCurrentRotation2.AutoSize = True
        Me.lblCurrentRotation2.BackColor = System.Drawing.SystemColors.Window
        Me.lblCurrentRotation2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblCurrentRotation2.Location = New System.Drawing.Point(169, 84)
        Me.lblCurrentRotation2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCurrentRotation2.Name = "lblCurrentRotation2"
        Me.lblCurrentRotation2.Size = New System.Drawing.Size(178, 25)
        Me.lblCurrentRotation2.TabIndex = 3
        Me.lblCurrentRotation2.TabStop = True
        Me.lblCurrentRotation2.Text = "lblCurrentRotation2"
        '
        'cmdDatabase2
        '
        Me.cmdDatabase2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDatabase2.Location = New System.Drawing.Point(20, 38)
        Me.cmdDatabase2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDatabase2.Name = "cmdDatabase2"
        Me.cmdDatabase2.Size = New System.Drawing.Size(140, 36)
        Me.cmdDatabase2.TabIndex = 0
        Me.cmdDatabase2.Text = "Database"
        Me.cmdDatabase2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdDatabase2.UseVisualStyleBackColor = True
        '
        'cmdRotation2
        '
        Me.cmdRotation2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRotation2.Location = New System.Drawing.Point(20, 84)
        Me.cmdRotation2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRotation2.Name = "cmdRotation2"
        Me.cmdRotation2.Size = New System.Drawing.Size(140, 36)
        Me.cmdRotation2.TabIndex = 2
        Me.cmdRotation2.Text = "Rotation"
        Me.cmdRotation2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRotation2.UseVisualStyleBackColor = True
        '
        'lblCurrentDatabase2
        '
        Me.lblCurrentDatabase2.AutoSize = True
        Me.lblCurrentDatabase2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentDatabase2.Location = New System.Drawing.Point(168, 41)
        Me.lblCurrentDatabase2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCurrentDatabase2.MaximumSize = New System.Drawing.Size(521, 25)
        Me.lblCurrentDatabase2.Name = "lblCurrentDatabase2"
        Me.lblCurrentDatabase2.Size = New System.Drawing.Size(191, 25)
        Me.lblCurrentDatabase2.TabIndex = 1
        Me.lblCurrentDatabase2.Text = "lblCurrentDatabase2"
        '
        'imageMasterImageList
        '
        Me.imageMasterImageList.ImageStream = CType(resources.GetObject("imageMasterImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageMasterImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.imageMasterImageList.Images.SetKeyName(0, "")
        Me.imageMasterImageList.Images.SetKeyName(1, "")
        Me.imageMasterImageList.Images.SetKeyName(2, "")
        Me.imageMasterImageList.Images.SetKeyName(3, "")
        Me.imageMasterImageList.Images.SetKeyName(4, "")
        Me.imageMasterImageList.Images.SetKeyName(5, "")
        Me.imageMasterImageList.Images.SetKeyName(6, "")
        Me.imageMasterImageList.Images.SetKeyName(7, "")
        Me.imageMasterImageList.Images.SetKeyName(8, "")
        Me.imageMasterImageList.Images.SetKeyName(9, "")
        Me.imageMasterImageList.Images.SetKeyName(10, "")
        Me.imageMasterImageList.Images.SetKeyName(11, "")
        Me.imageMasterImageList.Images.SetKeyName(12, "")
        Me.imageMasterImageList.Images.SetKeyName(13, "")
        Me.imageMasterImageList.Images.SetKeyName(14, "ready16.ico")
        Me.imageMasterImageList.Images.SetKeyName(15, "mustdance16.ico")
        Me.imageMasterImageList.Images.SetKeyName(16, "Sitout16.gif")
        Me.imageMasterImageList.Images.SetKeyName(17, "absent16.ico")
        Me.imageMasterImageList.Images.SetKeyName(18, "")
        Me.imageMasterImageList.Images.SetKeyName(19, "")
        Me.imageMasterImageList.Images.SetKeyName(20, "")
        Me.imageMasterImageList.Images.SetKeyName(21, "PlusWithBorder16.ico")
        Me.imageMasterImageList.Images.SetKeyName(22, "")
        Me.imageMasterImageList.Images.SetKeyName(23, "")
        Me.imageMasterImageList.Images.SetKeyName(24, "")
        Me.imageMasterImageList.Images.SetKeyName(25, "")
        Me.imageMasterImageList.Images.SetKeyName(26, "")
        Me.imageMasterImageList.Images.SetKeyName(27, "")
        Me.imageMasterImageList.Images.SetKeyName(28, "Duplicate16.ico")
        Me.imageMasterImageList.Images.SetKeyName(29, "")
        Me.imageMasterImageList.Images.SetKeyName(30, "")
        Me.imageMasterImageList.Images.SetKeyName(31, "")
        Me.imageMasterImageList.Images.SetKeyName(32, "")
        Me.imageMasterImageList.Images.SetKeyName(33, "kanji16.ico")
        Me.imageMasterImageList.Images.SetKeyName(34, "")
        Me.imageMasterImageList.Images.SetKeyName(35, "")
        Me.imageMasterImageList.Images.SetKeyName(36, "")
        Me.imageMasterImageList.Images.SetKeyName(37, "")
        Me.imageMasterImageList.Images.SetKeyName(38, "")
        Me.imageMasterImageList.Images.SetKeyName(39, "")
        Me.imageMasterImageList.Images.SetKeyName(40, "")
        Me.imageMasterImageList.Images.SetKeyName(41, "FindNumber16.ico")
        Me.imageMasterImageList.Images.SetKeyName(42, "")
        Me.imageMasterImageList.Images.SetKeyName(43, "")
        Me.imageMasterImageList.Images.SetKeyName(44, "")
        Me.imageMasterImageList.Images.SetKeyName(45, "")
        Me.imageMasterImageList.Images.SetKeyName(46, "Table16.ico")
        Me.imageMasterImageList.Images.SetKeyName(47, "")
        Me.imageMasterImageList.Images.SetKeyName(48, "")
        Me.imageMasterImageList.Images.SetKeyName(49, "")
        Me.imageMasterImageList.Images.SetKeyName(50, "")
        Me.imageMasterImageList.Images.SetKeyName(51, "")
        Me.imageMasterImageList.Images.SetKeyName(52, "")
        Me.imageMasterImageList.Images.SetKeyName(53, "")
        Me.imageMasterImageList.Images.SetKeyName(54, "")
        Me.imageMasterImageList.Images.SetKeyName(55, "")
        Me.imageMasterImageList.Images.SetKeyName(56, "")
        Me.imageMasterImageList.Images.SetKeyName(57, "")
        Me.imageMasterImageList.Images.SetKeyName(58, "")
        Me.imageMasterImageList.Images.SetKeyName(59, "")
        Me.imageMasterImageList.Images.SetKeyName(60, "")
        Me.imageMasterImageList.Images.SetKeyName(61, "")
        Me.imageMasterImageList.Images.SetKeyName(62, "")
        Me.imageMasterImageList.Images.SetKeyName(63, "")
        Me.imageMasterImageList.Images.SetKeyName(64, "")
        Me.imageMasterImageList.Images.SetKeyName(65, "")
        Me.imageMasterImageList.Images.SetKeyName(66, "")
        Me.imageMasterImageList.Images.SetKeyName(67, "SwapNames16_2.ico")
        Me.imageMasterImageList.Images.SetKeyName(68, "SwapSquares16.ico")
        Me.imageMasterImageList.Images.SetKeyName(69, "")
        Me.imageMasterImageList.Images.SetKeyName(70, "")
        Me.imageMasterImageList.Images.SetKeyName(71, "")
        Me.imageMasterImageList.Images.SetKeyName(72, "Table16.ico")
        Me.imageMasterImageList.Images.SetKeyName(73, "")
        Me.imageMasterImageList.Images.SetKeyName(74, "")
        Me.imageMasterImageList.Images.SetKeyName(75, "")
        Me.imageMasterImageList.Images.SetKeyName(76, "")
        Me.imageMasterImageList.Images.SetKeyName(77, "")
        Me.imageMasterImageList.Images.SetKeyName(78, "FirstName16.ico")
        Me.imageMasterImageList.Images.SetKeyName(79, "")
        Me.imageMasterImageList.Images.SetKeyName(80, "")
        Me.imageMasterImageList.Images.SetKeyName(81, "GreenCheck16.ico")
        Me.imageMasterImageList.Images.SetKeyName(82, "NoX16.ico")
        Me.imageMasterImageList.Images.SetKeyName(83, "")
        Me.imageMasterImageList.Images.SetKeyName(84, "")
        Me.imageMasterImageList.Images.SetKeyName(85, "")
        Me.imageMasterImageList.Images.SetKeyName(86, "")
        Me.imageMasterImageList.Images.SetKeyName(87, "")
        Me.imageMasterImageList.Images.SetKeyName(88, "")
        Me.imageMasterImageList.Images.SetKeyName(89, "GreenCheck16.ico")
        Me.imageMasterImageList.Images.SetKeyName(90, "")
        Me.imageMasterImageList.Images.SetKeyName(91, "")
        Me.imageMasterImageList.Images.SetKeyName(92, "")
        Me.imageMasterImageList.Images.SetKeyName(93, "Faq16.ico")
        Me.imageMasterImageList.Images.SetKeyName(94, "clubdb16.ico")
        Me.imageMasterImageList.Images.SetKeyName(95, "DatabaseProperties16.ico")
        Me.imageMasterImageList.Images.SetKeyName(96, "ToggleNS16.ico")
        Me.imageMasterImageList.Images.SetKeyName(97, "EditDatabase16.ico")
        Me.imageMasterImageList.Images.SetKeyName(98, "Add16.ico")
        Me.imageMasterImageList.Images.SetKeyName(99, "AllAll16.ico")
        Me.imageMasterImageList.Images.SetKeyName(100, "Barcode16.ico")
        Me.imageMasterImageList.Images.SetKeyName(101, "AddName16.ico")
        Me.imageMasterImageList.Images.SetKeyName(102, "EarphoneListen16.ico")
        Me.imageMasterImageList.Images.SetKeyName(103, "RewindRed16.ico")
        Me.imageMasterImageList.Images.SetKeyName(104, "PlayGreen16.ico")
        Me.imageMasterImageList.Images.SetKeyName(105, "PauseYellow16.ico")
        Me.imageMasterImageList.Images.SetKeyName(106, "FadeOut16.ico")
        Me.imageMasterImageList.Images.SetKeyName(107, "DownloadFromWeb16.ico")
        Me.imageMasterImageList.Images.SetKeyName(108, "Scanner16.ico")
        Me.imageMasterImageList.Images.SetKeyName(109, "SwapBoys16.ico")
        Me.imageMasterImageList.Images.SetKeyName(110, "SwapGirls16.ico")
        Me.imageMasterImageList.Images.SetKeyName(111, "Split16.ico")
        Me.imageMasterImageList.Images.SetKeyName(112, "Join16.ico")
        Me.imageMasterImageList.Images.SetKeyName(113, "help1.ico")
        Me.imageMasterImageList.Images.SetKeyName(114, "SplitVert16.ico")
        Me.imageMasterImageList.Images.SetKeyName(115, "Tag16.ico")
        Me.imageMasterImageList.Images.SetKeyName(116, "ScannerTransparent16.ico")
        Me.imageMasterImageList.Images.SetKeyName(117, "msie16.ico")
        Me.imageMasterImageList.Images.SetKeyName(118, "SaveAs16.ico")
        Me.imageMasterImageList.Images.SetKeyName(119, "Exclamation16.ico")
        Me.imageMasterImageList.Images.SetKeyName(120, "seltedor_16.ico")
        Me.imageMasterImageList.Images.SetKeyName(121, "EditName16.ico")
        Me.imageMasterImageList.Images.SetKeyName(122, "apply16.ico")
        Me.imageMasterImageList.Images.SetKeyName(123, "Rabbit16RightNew.ico")
        Me.imageMasterImageList.Images.SetKeyName(124, "Copy16.ico")
        Me.imageMasterImageList.Images.SetKeyName(125, "PlusWithBorder16.ico")
        Me.imageMasterImageList.Images.SetKeyName(126, "Wrench16.ico")
        Me.imageMasterImageList.Images.SetKeyName(127, "SitoutOrange16.gif")
        Me.imageMasterImageList.Images.SetKeyName(128, "UploadToWeb16.ico")
        Me.imageMasterImageList.Images.SetKeyName(129, "Compact16.ico")
        Me.imageMasterImageList.Images.SetKeyName(130, "remove_from_grid16.ico")
        Me.imageMasterImageList.Images.SetKeyName(131, "MoveTop16.ico")
        Me.imageMasterImageList.Images.SetKeyName(132, "MoveUp16.ico")
        Me.imageMasterImageList.Images.SetKeyName(133, "MoveDown16.ico")
        Me.imageMasterImageList.Images.SetKeyName(134, "MoveBottom16.ico")
        Me.imageMasterImageList.Images.SetKeyName(135, "Metes16.ico")
        Me.imageMasterImageList.Images.SetKeyName(136, "UnknownUse16.ico")
        Me.imageMasterImageList.Images.SetKeyName(137, "Email16.ico")
        Me.imageMasterImageList.Images.SetKeyName(138, "PhoneCall16.ico")
        Me.imageMasterImageList.Images.SetKeyName(139, "Debug16.ico")
        Me.imageMasterImageList.Images.SetKeyName(140, "import16new.ico")
        Me.imageMasterImageList.Images.SetKeyName(141, "export16new.ico")
        Me.imageMasterImageList.Images.SetKeyName(142, "refresh16.ico")
        Me.imageMasterImageList.Images.SetKeyName(143, "noslash16.ico")
        '
        'PanelRevision
        '
        Me.PanelRevision.BackColor = System.Drawing.SystemColors.Control
        Me.PanelRevision.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelRevision.Controls.Add(Me.lblRevision)
        Me.PanelRevision.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelRevision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelRevision.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelRevision.Location = New System.Drawing.Point(371, 62)
        Me.PanelRevision.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelRevision.Name = "PanelRevision"
        Me.PanelRevision.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelRevision.Size = New System.Drawing.Size(149, 24)
        Me.PanelRevision.TabIndex = 0
        Me.PanelRevision.TabStop = True
        '
        'lblRevision
        '
        Me.lblRevision.AutoSize = True
        Me.lblRevision.BackColor = System.Drawing.Color.Transparent
        Me.lblRevision.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRevision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRevision.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRevision.Location = New System.Drawing.Point(5, 0)
        Me.lblRevision.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRevision.Name = "lblRevision"
        Me.lblRevision.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRevision.Size = New System.Drawing.Size(90, 20)
        Me.lblRevision.TabIndex = 0
        Me.lblRevision.Text = "lblRevision"
        '
        'PictureSqrot32
        '
        Me.PictureSqrot32.BackColor = System.Drawing.SystemColors.Control
        Me.PictureSqrot32.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureSqrot32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PictureSqrot32.Image = CType(resources.GetObject("PictureSqrot32.Image"), System.Drawing.Image)
        Me.PictureSqrot32.Location = New System.Drawing.Point(272, 47)
        Me.PictureSqrot32.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureSqrot32.Name = "PictureSqrot32"
        Me.PictureSqrot32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictureSqrot32.Size = New System.Drawing.Size(43, 39)
        Me.PictureSqrot32.TabIndex = 28
        Me.PictureSqrot32.TabStop = False
        Me.PictureSqrot32.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(831, 714)
        Me.Controls.Add(Me.PictureSqrot32)
        Me.Controls.Add(Me.PanelRevision)
        Me.Controls.Add(Me.panelCurrentUserName)
        Me.Controls.Add(Me.panelButton)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(9, 111)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Square Rotation Program"
        Me.mnuPopupRotation.ResumeLayout(False)
        Me.mnuPopupDatabase.ResumeLayout(False)
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.panelCurrentUserName.ResumeLayout(False)
        Me.panelCurrentUserName.PerformLayout()
        Me.panelButton.ResumeLayout(False)
        Me.panelButton.PerformLayout()
        Me.GroupBoxDatabaseAndRotation.ResumeLayout(False)
        Me.GroupBoxDatabaseAndRotation.PerformLayout()
        Me.PanelRevision.ResumeLayout(False)
        Me.PanelRevision.PerformLayout()
        CType(Me.PictureSqrot32, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
