Namespace sqrot
Partial Class frmDancerTable
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdAddAsReadyTop = New System.Windows.Forms.Button
		Me.cmdAddAsAbsentTop = New System.Windows.Forms.Button
		Me.cmdAddAsAbsentBottom = New System.Windows.Forms.Button
		Me.cmdAddAsReadyBottom = New System.Windows.Forms.Button
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuFlagTable = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDashEEo = New System.Windows.Forms.ToolStripSeparator
		Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAddDancer = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAddCoupleByName = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAddCoupleByNumber = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAddSeveralCouples = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAddFromGlobalDatabase = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEditAddDancerByGlobalID = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEditAddDancersByListOfGlobalIDs = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuSeltedorAddCoupleByNumber = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuSeltedorAddSeveralCouplesByNumber = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDashEditX = New System.Windows.Forms.ToolStripSeparator
		Me.mnuEditItem = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDashIIQ = New System.Windows.Forms.ToolStripSeparator
		Me.mnuEditFlags = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEditNotes = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEditTag = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuSetFlags = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuClearFlags = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuBarcodeForSelectedDancer = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDashEdit1 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuDeleteItems = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDashEdit2 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuSelectNone = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuSelectInvert = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDisplay = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuViewGridStandard = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuViewGridCondensed = New System.Windows.Forms.ToolStripMenuItem
		Me.GlobalRotationDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuGlobalDatabaseUpdateFromWeb = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuLocalIDsToGlobalIDs = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuUploadToGlobalDatabase = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuGlobalAddDancersFromGlobalDatabaseToDancerTable = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuGrid = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuGridCustomize = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuClearContents = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuExportToTextFile = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuImportFromTextFile = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuExportToCsvFile = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuExportToTsvFile = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuImportFromCsvOrTsv = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuToolsSetShortNameToXXXXFormat = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuToolsSetAllCoupleNamesToTheirDefault = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuToolsSelectFromRotations = New System.Windows.Forms.ToolStripMenuItem
		Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuHelpDancerTable = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuHelpDancerTableFields = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuHelpDancerTableEdit = New System.Windows.Forms.ToolStripMenuItem
		Me.PanelLowerButtons = New System.Windows.Forms.Panel
		Me.cmdClose = New System.Windows.Forms.Button
		Me.PanelSelectDancers = New System.Windows.Forms.Panel
		Me.Toolbar1 = New System.Windows.Forms.ToolStrip
		Me.panelCheckboxes = New System.Windows.Forms.Panel
		Me.chkShowNotes = New System.Windows.Forms.CheckBox
		Me.GridControl1 = New DevExpress.XtraGrid.GridControl
		Me.PopupMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuAddToRotationAsReady2 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAddToRotationAsAbsent2 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDashAdd = New System.Windows.Forms.ToolStripSeparator
		Me.mnuEditItem2 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuVaccinated2 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuEditFlags2 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEditNotes2 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEditTag2 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuSetFlags2 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuClearFlags2 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuBarcodeForSelectedDancer2 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuDeleteItems2 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuUploadToGlobalDatabase2 = New System.Windows.Forms.ToolStripMenuItem
		Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
		Me.lblDatabasePathname = New System.Windows.Forms.Label
		Me.lblUniqueId = New System.Windows.Forms.Label
		Me.TimerFtt = New System.Windows.Forms.Timer(Me.components)
		Me.ListView1 = New System.Windows.Forms.ListView
		Me.PopupAdd = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuAddDancer2 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuAddCoupleByName2 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAddCoupleByNumber2 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAddSeveralCouples2 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuAddFromGlobalDatabase2 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuEditAddDancerByGlobalID2 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEditAddDancersByListOfGlobalIDs2 = New System.Windows.Forms.ToolStripMenuItem
		Me.MainMenu1.SuspendLayout()
		Me.PanelLowerButtons.SuspendLayout()
		Me.PanelSelectDancers.SuspendLayout()
		Me.panelCheckboxes.SuspendLayout()
		CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.PopupMenu.SuspendLayout()
		CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.PopupAdd.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdAddAsReadyTop
		'
		Me.cmdAddAsReadyTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAddAsReadyTop.Location = New System.Drawing.Point(16, 4)
		Me.cmdAddAsReadyTop.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdAddAsReadyTop.Name = "cmdAddAsReadyTop"
		Me.cmdAddAsReadyTop.Size = New System.Drawing.Size(269, 31)
		Me.cmdAddAsReadyTop.TabIndex = 14
		Me.cmdAddAsReadyTop.Text = "Add to Rotation as READY"
		Me.cmdAddAsReadyTop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdAddAsReadyTop.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.ToolTip1.SetToolTip(Me.cmdAddAsReadyTop, "Add selected dancer(s) to rotation as READY")
		Me.cmdAddAsReadyTop.UseVisualStyleBackColor = True
		'
		'cmdAddAsAbsentTop
		'
		Me.cmdAddAsAbsentTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAddAsAbsentTop.Location = New System.Drawing.Point(293, 4)
		Me.cmdAddAsAbsentTop.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdAddAsAbsentTop.Name = "cmdAddAsAbsentTop"
		Me.cmdAddAsAbsentTop.Size = New System.Drawing.Size(269, 31)
		Me.cmdAddAsAbsentTop.TabIndex = 15
		Me.cmdAddAsAbsentTop.Text = "Add to Rotation as ABSENT"
		Me.cmdAddAsAbsentTop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdAddAsAbsentTop.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.ToolTip1.SetToolTip(Me.cmdAddAsAbsentTop, "Add selected dancer(s) to rotation as ABSENT")
		Me.cmdAddAsAbsentTop.UseVisualStyleBackColor = True
		'
		'cmdAddAsAbsentBottom
		'
		Me.cmdAddAsAbsentBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAddAsAbsentBottom.Location = New System.Drawing.Point(277, 0)
		Me.cmdAddAsAbsentBottom.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdAddAsAbsentBottom.Name = "cmdAddAsAbsentBottom"
		Me.cmdAddAsAbsentBottom.Size = New System.Drawing.Size(269, 31)
		Me.cmdAddAsAbsentBottom.TabIndex = 17
		Me.cmdAddAsAbsentBottom.Text = "Add to Rotation as ABSENT"
		Me.cmdAddAsAbsentBottom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdAddAsAbsentBottom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.ToolTip1.SetToolTip(Me.cmdAddAsAbsentBottom, "Add selected dancer(s) to rotation as ABSENT")
		Me.cmdAddAsAbsentBottom.UseVisualStyleBackColor = True
		'
		'cmdAddAsReadyBottom
		'
		Me.cmdAddAsReadyBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAddAsReadyBottom.Location = New System.Drawing.Point(0, 0)
		Me.cmdAddAsReadyBottom.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdAddAsReadyBottom.Name = "cmdAddAsReadyBottom"
		Me.cmdAddAsReadyBottom.Size = New System.Drawing.Size(269, 31)
		Me.cmdAddAsReadyBottom.TabIndex = 16
		Me.cmdAddAsReadyBottom.Text = "Add to Rotation as READY"
		Me.cmdAddAsReadyBottom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdAddAsReadyBottom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.ToolTip1.SetToolTip(Me.cmdAddAsReadyBottom, "Add selected dancer(s) to rotation as READY")
		Me.cmdAddAsReadyBottom.UseVisualStyleBackColor = True
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuDisplay, Me.GlobalRotationDatabaseToolStripMenuItem, Me.mnuGrid, Me.mnuTools, Me.HelpToolStripMenuItem})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
		Me.MainMenu1.Size = New System.Drawing.Size(1111, 28)
		Me.MainMenu1.TabIndex = 15
		'
		'mnuFile
		'
		Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFlagTable, Me.mnuDashEEo, Me.mnuFileClose})
		Me.mnuFile.Name = "mnuFile"
		Me.mnuFile.Size = New System.Drawing.Size(44, 24)
		Me.mnuFile.Text = "File"
		'
		'mnuFlagTable
		'
		Me.mnuFlagTable.Name = "mnuFlagTable"
		Me.mnuFlagTable.Size = New System.Drawing.Size(167, 24)
		Me.mnuFlagTable.Text = "Flag Table"
		'
		'mnuDashEEo
		'
		Me.mnuDashEEo.Name = "mnuDashEEo"
		Me.mnuDashEEo.Size = New System.Drawing.Size(164, 6)
		'
		'mnuFileClose
		'
		Me.mnuFileClose.Name = "mnuFileClose"
		Me.mnuFileClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
		Me.mnuFileClose.Size = New System.Drawing.Size(167, 24)
		Me.mnuFileClose.Text = "&Close"
		'
		'mnuEdit
		'
		Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddDancer, Me.mnuAddCoupleByName, Me.mnuAddCoupleByNumber, Me.mnuAddSeveralCouples, Me.mnuAddFromGlobalDatabase, Me.mnuEditAddDancerByGlobalID, Me.mnuEditAddDancersByListOfGlobalIDs, Me.ToolStripMenuItem13, Me.mnuSeltedorAddCoupleByNumber, Me.mnuSeltedorAddSeveralCouplesByNumber, Me.mnuDashEditX, Me.mnuEditItem, Me.mnuDashIIQ, Me.mnuEditFlags, Me.mnuEditNotes, Me.mnuEditTag, Me.ToolStripMenuItem5, Me.mnuSetFlags, Me.mnuClearFlags, Me.ToolStripMenuItem7, Me.mnuBarcodeForSelectedDancer, Me.mnuDashEdit1, Me.mnuDeleteItems, Me.mnuDashEdit2, Me.mnuSelectAll, Me.mnuSelectNone, Me.mnuSelectInvert})
		Me.mnuEdit.Name = "mnuEdit"
		Me.mnuEdit.Size = New System.Drawing.Size(47, 24)
		Me.mnuEdit.Text = "Edit"
		'
		'mnuAddDancer
		'
		Me.mnuAddDancer.Name = "mnuAddDancer"
		Me.mnuAddDancer.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
		Me.mnuAddDancer.Size = New System.Drawing.Size(337, 24)
		Me.mnuAddDancer.Text = "Add dancer"
		'
		'mnuAddCoupleByName
		'
		Me.mnuAddCoupleByName.Name = "mnuAddCoupleByName"
		Me.mnuAddCoupleByName.Size = New System.Drawing.Size(337, 24)
		Me.mnuAddCoupleByName.Text = "Add couple by name"
		'
		'mnuAddCoupleByNumber
		'
		Me.mnuAddCoupleByNumber.Name = "mnuAddCoupleByNumber"
		Me.mnuAddCoupleByNumber.Size = New System.Drawing.Size(337, 24)
		Me.mnuAddCoupleByNumber.Text = "Add couple by number"
		'
		'mnuAddSeveralCouples
		'
		Me.mnuAddSeveralCouples.Name = "mnuAddSeveralCouples"
		Me.mnuAddSeveralCouples.Size = New System.Drawing.Size(337, 24)
		Me.mnuAddSeveralCouples.Text = "Add several couples by number"
		'
		'mnuAddFromGlobalDatabase
		'
		Me.mnuAddFromGlobalDatabase.Name = "mnuAddFromGlobalDatabase"
		Me.mnuAddFromGlobalDatabase.Size = New System.Drawing.Size(337, 24)
		Me.mnuAddFromGlobalDatabase.Text = "Add from Global Database"
		'
		'mnuEditAddDancerByGlobalID
		'
		Me.mnuEditAddDancerByGlobalID.Name = "mnuEditAddDancerByGlobalID"
		Me.mnuEditAddDancerByGlobalID.Size = New System.Drawing.Size(337, 24)
		Me.mnuEditAddDancerByGlobalID.Text = "Add dancer by Global ID"
		'
		'mnuEditAddDancersByListOfGlobalIDs
		'
		Me.mnuEditAddDancersByListOfGlobalIDs.Name = "mnuEditAddDancersByListOfGlobalIDs"
		Me.mnuEditAddDancersByListOfGlobalIDs.Size = New System.Drawing.Size(337, 24)
		Me.mnuEditAddDancersByListOfGlobalIDs.Text = "Add dancers by list of Global IDs"
		'
		'ToolStripMenuItem13
		'
		Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
		Me.ToolStripMenuItem13.Size = New System.Drawing.Size(334, 6)
		'
		'mnuSeltedorAddCoupleByNumber
		'
		Me.mnuSeltedorAddCoupleByNumber.Name = "mnuSeltedorAddCoupleByNumber"
		Me.mnuSeltedorAddCoupleByNumber.Size = New System.Drawing.Size(337, 24)
		Me.mnuSeltedorAddCoupleByNumber.Text = "SELTEDOR - Add couple by number"
		'
		'mnuSeltedorAddSeveralCouplesByNumber
		'
		Me.mnuSeltedorAddSeveralCouplesByNumber.Name = "mnuSeltedorAddSeveralCouplesByNumber"
		Me.mnuSeltedorAddSeveralCouplesByNumber.Size = New System.Drawing.Size(337, 24)
		Me.mnuSeltedorAddSeveralCouplesByNumber.Text = "SELTEDOR - Add several couples by number"
		'
		'mnuDashEditX
		'
		Me.mnuDashEditX.Name = "mnuDashEditX"
		Me.mnuDashEditX.Size = New System.Drawing.Size(334, 6)
		'
		'mnuEditItem
		'
		Me.mnuEditItem.Name = "mnuEditItem"
		Me.mnuEditItem.Size = New System.Drawing.Size(337, 24)
		Me.mnuEditItem.Text = "Edit selected dancer(s)"
		'
		'mnuDashIIQ
		'
		Me.mnuDashIIQ.Name = "mnuDashIIQ"
		Me.mnuDashIIQ.Size = New System.Drawing.Size(334, 6)
		'
		'mnuEditFlags
		'
		Me.mnuEditFlags.Name = "mnuEditFlags"
		Me.mnuEditFlags.Size = New System.Drawing.Size(337, 24)
		Me.mnuEditFlags.Text = "Flags for selected dancer"
		'
		'mnuEditNotes
		'
		Me.mnuEditNotes.Name = "mnuEditNotes"
		Me.mnuEditNotes.Size = New System.Drawing.Size(337, 24)
		Me.mnuEditNotes.Text = "Notes for selected dancer"
		'
		'mnuEditTag
		'
		Me.mnuEditTag.Name = "mnuEditTag"
		Me.mnuEditTag.Size = New System.Drawing.Size(337, 24)
		Me.mnuEditTag.Text = "Tag for selected dancer"
		'
		'ToolStripMenuItem5
		'
		Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
		Me.ToolStripMenuItem5.Size = New System.Drawing.Size(334, 6)
		'
		'mnuSetFlags
		'
		Me.mnuSetFlags.Name = "mnuSetFlags"
		Me.mnuSetFlags.Size = New System.Drawing.Size(337, 24)
		Me.mnuSetFlags.Text = "Set Flags for several dancers"
		'
		'mnuClearFlags
		'
		Me.mnuClearFlags.Name = "mnuClearFlags"
		Me.mnuClearFlags.Size = New System.Drawing.Size(337, 24)
		Me.mnuClearFlags.Text = "Clear Flags for several dancers"
		'
		'ToolStripMenuItem7
		'
		Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
		Me.ToolStripMenuItem7.Size = New System.Drawing.Size(334, 6)
		'
		'mnuBarcodeForSelectedDancer
		'
		Me.mnuBarcodeForSelectedDancer.Name = "mnuBarcodeForSelectedDancer"
		Me.mnuBarcodeForSelectedDancer.Size = New System.Drawing.Size(337, 24)
		Me.mnuBarcodeForSelectedDancer.Text = "Print Barcode for selected dancer(s)"
		'
		'mnuDashEdit1
		'
		Me.mnuDashEdit1.Name = "mnuDashEdit1"
		Me.mnuDashEdit1.Size = New System.Drawing.Size(334, 6)
		'
		'mnuDeleteItems
		'
		Me.mnuDeleteItems.Name = "mnuDeleteItems"
		Me.mnuDeleteItems.Size = New System.Drawing.Size(337, 24)
		Me.mnuDeleteItems.Text = "Delete selected dancer(s)"
		'
		'mnuDashEdit2
		'
		Me.mnuDashEdit2.Name = "mnuDashEdit2"
		Me.mnuDashEdit2.Size = New System.Drawing.Size(334, 6)
		'
		'mnuSelectAll
		'
		Me.mnuSelectAll.Name = "mnuSelectAll"
		Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
		Me.mnuSelectAll.Size = New System.Drawing.Size(337, 24)
		Me.mnuSelectAll.Text = "Select &All"
		'
		'mnuSelectNone
		'
		Me.mnuSelectNone.Name = "mnuSelectNone"
		Me.mnuSelectNone.Size = New System.Drawing.Size(337, 24)
		Me.mnuSelectNone.Text = "Clear Selection"
		'
		'mnuSelectInvert
		'
		Me.mnuSelectInvert.Name = "mnuSelectInvert"
		Me.mnuSelectInvert.Size = New System.Drawing.Size(337, 24)
		Me.mnuSelectInvert.Text = "Invert Selection"
		'
		'mnuDisplay
		'
		Me.mnuDisplay.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewGridStandard, Me.mnuViewGridCondensed})
		Me.mnuDisplay.Name = "mnuDisplay"
		Me.mnuDisplay.Size = New System.Drawing.Size(70, 24)
		Me.mnuDisplay.Text = "Display"
		'
		'mnuViewGridStandard
		'
		Me.mnuViewGridStandard.Name = "mnuViewGridStandard"
		Me.mnuViewGridStandard.Size = New System.Drawing.Size(106, 24)
		Me.mnuViewGridStandard.Text = "Grid"
		'
		'mnuViewGridCondensed
		'
		Me.mnuViewGridCondensed.Name = "mnuViewGridCondensed"
		Me.mnuViewGridCondensed.Size = New System.Drawing.Size(106, 24)
		Me.mnuViewGridCondensed.Text = "List"
		'
		'GlobalRotationDatabaseToolStripMenuItem
		'
		Me.GlobalRotationDatabaseToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGlobalDatabaseUpdateFromWeb, Me.mnuLocalIDsToGlobalIDs, Me.ToolStripMenuItem9, Me.mnuUploadToGlobalDatabase, Me.ToolStripMenuItem12, Me.mnuGlobalAddDancersFromGlobalDatabaseToDancerTable})
		Me.GlobalRotationDatabaseToolStripMenuItem.Name = "GlobalRotationDatabaseToolStripMenuItem"
		Me.GlobalRotationDatabaseToolStripMenuItem.Size = New System.Drawing.Size(132, 24)
		Me.GlobalRotationDatabaseToolStripMenuItem.Text = "Global Database"
		'
		'mnuGlobalDatabaseUpdateFromWeb
		'
		Me.mnuGlobalDatabaseUpdateFromWeb.Name = "mnuGlobalDatabaseUpdateFromWeb"
		Me.mnuGlobalDatabaseUpdateFromWeb.Size = New System.Drawing.Size(422, 24)
		Me.mnuGlobalDatabaseUpdateFromWeb.Text = "Update Global Database from Web"
		'
		'mnuLocalIDsToGlobalIDs
		'
		Me.mnuLocalIDsToGlobalIDs.Name = "mnuLocalIDsToGlobalIDs"
		Me.mnuLocalIDsToGlobalIDs.Size = New System.Drawing.Size(422, 24)
		Me.mnuLocalIDsToGlobalIDs.Text = "Local IDs to Global IDs"
		'
		'ToolStripMenuItem9
		'
		Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
		Me.ToolStripMenuItem9.Size = New System.Drawing.Size(419, 6)
		'
		'mnuUploadToGlobalDatabase
		'
		Me.mnuUploadToGlobalDatabase.Name = "mnuUploadToGlobalDatabase"
		Me.mnuUploadToGlobalDatabase.Size = New System.Drawing.Size(422, 24)
		Me.mnuUploadToGlobalDatabase.Text = "Upload Selected Dancer(s) to Global Database"
		'
		'ToolStripMenuItem12
		'
		Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
		Me.ToolStripMenuItem12.Size = New System.Drawing.Size(419, 6)
		'
		'mnuGlobalAddDancersFromGlobalDatabaseToDancerTable
		'
		Me.mnuGlobalAddDancersFromGlobalDatabaseToDancerTable.Name = "mnuGlobalAddDancersFromGlobalDatabaseToDancerTable"
		Me.mnuGlobalAddDancersFromGlobalDatabaseToDancerTable.Size = New System.Drawing.Size(422, 24)
		Me.mnuGlobalAddDancersFromGlobalDatabaseToDancerTable.Text = "Add Dancers from Global Database to Dancer Table"
		'
		'mnuGrid
		'
		Me.mnuGrid.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGridCustomize})
		Me.mnuGrid.Name = "mnuGrid"
		Me.mnuGrid.Size = New System.Drawing.Size(49, 24)
		Me.mnuGrid.Text = "Grid"
		'
		'mnuGridCustomize
		'
		Me.mnuGridCustomize.Name = "mnuGridCustomize"
		Me.mnuGridCustomize.Size = New System.Drawing.Size(147, 24)
		Me.mnuGridCustomize.Text = "Customize"
		'
		'mnuTools
		'
		Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClearContents, Me.ToolStripMenuItem3, Me.mnuExportToTextFile, Me.mnuImportFromTextFile, Me.ToolStripMenuItem6, Me.mnuExportToCsvFile, Me.mnuExportToTsvFile, Me.mnuImportFromCsvOrTsv, Me.ToolStripMenuItem10, Me.mnuToolsSetShortNameToXXXXFormat, Me.mnuToolsSetAllCoupleNamesToTheirDefault, Me.ToolStripMenuItem15, Me.mnuToolsSelectFromRotations})
		Me.mnuTools.Name = "mnuTools"
		Me.mnuTools.Size = New System.Drawing.Size(56, 24)
		Me.mnuTools.Text = "Tools"
		'
		'mnuClearContents
		'
		Me.mnuClearContents.Name = "mnuClearContents"
		Me.mnuClearContents.Size = New System.Drawing.Size(382, 24)
		Me.mnuClearContents.Text = "Clear Dancer Table"
		'
		'ToolStripMenuItem3
		'
		Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
		Me.ToolStripMenuItem3.Size = New System.Drawing.Size(379, 6)
		'
		'mnuExportToTextFile
		'
		Me.mnuExportToTextFile.Name = "mnuExportToTextFile"
		Me.mnuExportToTextFile.Size = New System.Drawing.Size(382, 24)
		Me.mnuExportToTextFile.Text = "Export to Text File"
		'
		'mnuImportFromTextFile
		'
		Me.mnuImportFromTextFile.Name = "mnuImportFromTextFile"
		Me.mnuImportFromTextFile.Size = New System.Drawing.Size(382, 24)
		Me.mnuImportFromTextFile.Text = "Import from Text File"
		'
		'ToolStripMenuItem6
		'
		Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
		Me.ToolStripMenuItem6.Size = New System.Drawing.Size(379, 6)
		'
		'mnuExportToCsvFile
		'
		Me.mnuExportToCsvFile.Name = "mnuExportToCsvFile"
		Me.mnuExportToCsvFile.Size = New System.Drawing.Size(382, 24)
		Me.mnuExportToCsvFile.Text = "Export to Comma-Separated Values (CSV) File"
		'
		'mnuExportToTsvFile
		'
		Me.mnuExportToTsvFile.Name = "mnuExportToTsvFile"
		Me.mnuExportToTsvFile.Size = New System.Drawing.Size(382, 24)
		Me.mnuExportToTsvFile.Text = "Export to Tab-Separated Values (TSV) File"
		'
		'mnuImportFromCsvOrTsv
		'
		Me.mnuImportFromCsvOrTsv.Name = "mnuImportFromCsvOrTsv"
		Me.mnuImportFromCsvOrTsv.Size = New System.Drawing.Size(382, 24)
		Me.mnuImportFromCsvOrTsv.Text = "Import from CSV or TSV File"
		'
		'ToolStripMenuItem10
		'
		Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
		Me.ToolStripMenuItem10.Size = New System.Drawing.Size(379, 6)
		'
		'mnuToolsSetShortNameToXXXXFormat
		'
		Me.mnuToolsSetShortNameToXXXXFormat.Name = "mnuToolsSetShortNameToXXXXFormat"
		Me.mnuToolsSetShortNameToXXXXFormat.Size = New System.Drawing.Size(382, 24)
		Me.mnuToolsSetShortNameToXXXXFormat.Text = "Set All Short Names to XXX,X format"
		'
		'mnuToolsSetAllCoupleNamesToTheirDefault
		'
		Me.mnuToolsSetAllCoupleNamesToTheirDefault.Name = "mnuToolsSetAllCoupleNamesToTheirDefault"
		Me.mnuToolsSetAllCoupleNamesToTheirDefault.Size = New System.Drawing.Size(382, 24)
		Me.mnuToolsSetAllCoupleNamesToTheirDefault.Text = "Set All Couple Names to their default"
		'
		'ToolStripMenuItem15
		'
		Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
		Me.ToolStripMenuItem15.Size = New System.Drawing.Size(379, 6)
		'
		'mnuToolsSelectFromRotations
		'
		Me.mnuToolsSelectFromRotations.Name = "mnuToolsSelectFromRotations"
		Me.mnuToolsSelectFromRotations.Size = New System.Drawing.Size(382, 24)
		Me.mnuToolsSelectFromRotations.Text = "Select from Rotation(s)"
		'
		'HelpToolStripMenuItem
		'
		Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpDancerTable, Me.mnuHelpDancerTableFields, Me.mnuHelpDancerTableEdit})
		Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
		Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(53, 24)
		Me.HelpToolStripMenuItem.Text = "Help"
		'
		'mnuHelpDancerTable
		'
		Me.mnuHelpDancerTable.Name = "mnuHelpDancerTable"
		Me.mnuHelpDancerTable.Size = New System.Drawing.Size(262, 24)
		Me.mnuHelpDancerTable.Text = "Help - Dancer Table"
		'
		'mnuHelpDancerTableFields
		'
		Me.mnuHelpDancerTableFields.Name = "mnuHelpDancerTableFields"
		Me.mnuHelpDancerTableFields.Size = New System.Drawing.Size(262, 24)
		Me.mnuHelpDancerTableFields.Text = "Help - Dancer Table - Fields"
		'
		'mnuHelpDancerTableEdit
		'
		Me.mnuHelpDancerTableEdit.Name = "mnuHelpDancerTableEdit"
		Me.mnuHelpDancerTableEdit.Size = New System.Drawing.Size(262, 24)
		Me.mnuHelpDancerTableEdit.Text = "Help - Dancer Table - Edit"
		'
		'PanelLowerButtons
		'
		Me.PanelLowerButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.PanelLowerButtons.Controls.Add(Me.cmdAddAsAbsentBottom)
		Me.PanelLowerButtons.Controls.Add(Me.cmdAddAsReadyBottom)
		Me.PanelLowerButtons.Controls.Add(Me.cmdClose)
		Me.PanelLowerButtons.Cursor = System.Windows.Forms.Cursors.Default
		Me.PanelLowerButtons.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PanelLowerButtons.Location = New System.Drawing.Point(248, 554)
		Me.PanelLowerButtons.Margin = New System.Windows.Forms.Padding(4)
		Me.PanelLowerButtons.Name = "PanelLowerButtons"
		Me.PanelLowerButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PanelLowerButtons.Size = New System.Drawing.Size(663, 31)
		Me.PanelLowerButtons.TabIndex = 11
		Me.PanelLowerButtons.Text = "Frame1"
		'
		'cmdClose
		'
		Me.cmdClose.Location = New System.Drawing.Point(554, 0)
		Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(108, 31)
		Me.cmdClose.TabIndex = 12
		Me.cmdClose.Text = "&Close"
		Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'PanelSelectDancers
		'
		Me.PanelSelectDancers.BackColor = System.Drawing.SystemColors.Control
		Me.PanelSelectDancers.Controls.Add(Me.cmdAddAsAbsentTop)
		Me.PanelSelectDancers.Controls.Add(Me.cmdAddAsReadyTop)
		Me.PanelSelectDancers.Cursor = System.Windows.Forms.Cursors.Default
		Me.PanelSelectDancers.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PanelSelectDancers.Location = New System.Drawing.Point(160, 98)
		Me.PanelSelectDancers.Margin = New System.Windows.Forms.Padding(4)
		Me.PanelSelectDancers.Name = "PanelSelectDancers"
		Me.PanelSelectDancers.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PanelSelectDancers.Size = New System.Drawing.Size(863, 39)
		Me.PanelSelectDancers.TabIndex = 9
		'
		'Toolbar1
		'
		Me.Toolbar1.Anchor = System.Windows.Forms.AnchorStyles.Top
		Me.Toolbar1.AutoSize = False
		Me.Toolbar1.CanOverflow = False
		Me.Toolbar1.Dock = System.Windows.Forms.DockStyle.None
		Me.Toolbar1.Location = New System.Drawing.Point(0, 30)
		Me.Toolbar1.Name = "Toolbar1"
		Me.Toolbar1.Size = New System.Drawing.Size(335, 31)
		Me.Toolbar1.TabIndex = 2
		'
		'panelCheckboxes
		'
		Me.panelCheckboxes.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.panelCheckboxes.Controls.Add(Me.chkShowNotes)
		Me.panelCheckboxes.Cursor = System.Windows.Forms.Cursors.Default
		Me.panelCheckboxes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.panelCheckboxes.Location = New System.Drawing.Point(43, 98)
		Me.panelCheckboxes.Margin = New System.Windows.Forms.Padding(4)
		Me.panelCheckboxes.Name = "panelCheckboxes"
		Me.panelCheckboxes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.panelCheckboxes.Size = New System.Drawing.Size(161, 41)
		Me.panelCheckboxes.TabIndex = 4
		'
		'chkShowNotes
		'
		Me.chkShowNotes.BackColor = System.Drawing.SystemColors.Control
		Me.chkShowNotes.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkShowNotes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkShowNotes.Location = New System.Drawing.Point(11, 10)
		Me.chkShowNotes.Margin = New System.Windows.Forms.Padding(4)
		Me.chkShowNotes.Name = "chkShowNotes"
		Me.chkShowNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkShowNotes.Size = New System.Drawing.Size(129, 21)
		Me.chkShowNotes.TabIndex = 5
		Me.chkShowNotes.Text = "Show Notes"
		Me.chkShowNotes.UseVisualStyleBackColor = False
		'
		'GridControl1
		'
		Me.GridControl1.ContextMenuStrip = Me.PopupMenu
		Me.GridControl1.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
		Me.GridControl1.Location = New System.Drawing.Point(43, 187)
		Me.GridControl1.MainView = Me.GridView1
		Me.GridControl1.Margin = New System.Windows.Forms.Padding(4)
		Me.GridControl1.Name = "GridControl1"
		Me.GridControl1.Size = New System.Drawing.Size(533, 246)
		Me.GridControl1.TabIndex = 16
		Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
		'
		'PopupMenu
		'
		Me.PopupMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddToRotationAsReady2, Me.mnuAddToRotationAsAbsent2, Me.mnuDashAdd, Me.mnuEditItem2, Me.mnuVaccinated2, Me.ToolStripMenuItem1, Me.mnuEditFlags2, Me.mnuEditNotes2, Me.mnuEditTag2, Me.ToolStripMenuItem2, Me.mnuSetFlags2, Me.mnuClearFlags2, Me.ToolStripMenuItem4, Me.mnuBarcodeForSelectedDancer2, Me.ToolStripMenuItem8, Me.mnuDeleteItems2, Me.ToolStripMenuItem11, Me.mnuUploadToGlobalDatabase2})
		Me.PopupMenu.Name = "ContextMenuStrip1"
		Me.PopupMenu.Size = New System.Drawing.Size(262, 328)
		'
		'mnuAddToRotationAsReady2
		'
		Me.mnuAddToRotationAsReady2.BackColor = System.Drawing.SystemColors.Control
		Me.mnuAddToRotationAsReady2.Name = "mnuAddToRotationAsReady2"
		Me.mnuAddToRotationAsReady2.Size = New System.Drawing.Size(261, 24)
		Me.mnuAddToRotationAsReady2.Text = "Add to Rotation as READY"
		'
		'mnuAddToRotationAsAbsent2
		'
		Me.mnuAddToRotationAsAbsent2.BackColor = System.Drawing.SystemColors.Control
		Me.mnuAddToRotationAsAbsent2.Name = "mnuAddToRotationAsAbsent2"
		Me.mnuAddToRotationAsAbsent2.Size = New System.Drawing.Size(261, 24)
		Me.mnuAddToRotationAsAbsent2.Text = "Add to Rotation as ABSENT"
		'
		'mnuDashAdd
		'
		Me.mnuDashAdd.Name = "mnuDashAdd"
		Me.mnuDashAdd.Size = New System.Drawing.Size(258, 6)
		'
		'mnuEditItem2
		'
		Me.mnuEditItem2.Name = "mnuEditItem2"
		Me.mnuEditItem2.Size = New System.Drawing.Size(261, 24)
		Me.mnuEditItem2.Text = "Edit"
		'
		'mnuVaccinated2
		'
		Me.mnuVaccinated2.Name = "mnuVaccinated2"
		Me.mnuVaccinated2.Size = New System.Drawing.Size(261, 24)
		Me.mnuVaccinated2.Text = "Vaccinated"
		'
		'ToolStripMenuItem1
		'
		Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
		Me.ToolStripMenuItem1.Size = New System.Drawing.Size(258, 6)
		'
		'mnuEditFlags2
		'
		Me.mnuEditFlags2.Name = "mnuEditFlags2"
		Me.mnuEditFlags2.Size = New System.Drawing.Size(261, 24)
		Me.mnuEditFlags2.Text = "Flags"
		'
		'mnuEditNotes2
		'
		Me.mnuEditNotes2.Name = "mnuEditNotes2"
		Me.mnuEditNotes2.Size = New System.Drawing.Size(261, 24)
		Me.mnuEditNotes2.Text = FIELDNAME_NOTES
		'
		'mnuEditTag2
		'
		Me.mnuEditTag2.Name = "mnuEditTag2"
		Me.mnuEditTag2.Size = New System.Drawing.Size(261, 24)
		Me.mnuEditTag2.Text = FIELDNAME_TAG
		'
		'ToolStripMenuItem2
		'
		Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
		Me.ToolStripMenuItem2.Size = New System.Drawing.Size(258, 6)
		'
		'mnuSetFlags2
		'
		Me.mnuSetFlags2.Name = "mnuSetFlags2"
		Me.mnuSetFlags2.Size = New System.Drawing.Size(261, 24)
		Me.mnuSetFlags2.Text = "Set Flags"
		'
		'mnuClearFlags2
		'
		Me.mnuClearFlags2.Name = "mnuClearFlags2"
		Me.mnuClearFlags2.Size = New System.Drawing.Size(261, 24)
		Me.mnuClearFlags2.Text = "Clear Flags"
		'
		'ToolStripMenuItem4
		'
		Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
		Me.ToolStripMenuItem4.Size = New System.Drawing.Size(258, 6)
		'
		'mnuBarcodeForSelectedDancer2
		'
		Me.mnuBarcodeForSelectedDancer2.Name = "mnuBarcodeForSelectedDancer2"
		Me.mnuBarcodeForSelectedDancer2.Size = New System.Drawing.Size(261, 24)
		Me.mnuBarcodeForSelectedDancer2.Text = "Print Barcode"
		'
		'ToolStripMenuItem8
		'
		Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
		Me.ToolStripMenuItem8.Size = New System.Drawing.Size(258, 6)
		'
		'mnuDeleteItems2
		'
		Me.mnuDeleteItems2.Name = "mnuDeleteItems2"
		Me.mnuDeleteItems2.Size = New System.Drawing.Size(261, 24)
		Me.mnuDeleteItems2.Text = "Delete"
		'
		'ToolStripMenuItem11
		'
		Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
		Me.ToolStripMenuItem11.Size = New System.Drawing.Size(258, 6)
		'
		'mnuUploadToGlobalDatabase2
		'
		Me.mnuUploadToGlobalDatabase2.Name = "mnuUploadToGlobalDatabase2"
		Me.mnuUploadToGlobalDatabase2.Size = New System.Drawing.Size(261, 24)
		Me.mnuUploadToGlobalDatabase2.Text = "Upload to Global Database"
		'
		'GridView1
		'
		Me.GridView1.GridControl = Me.GridControl1
		Me.GridView1.Name = "GridView1"
		'
		'lblDatabasePathname
		'
		Me.lblDatabasePathname.AutoSize = True
		Me.lblDatabasePathname.Location = New System.Drawing.Point(525, 626)
		Me.lblDatabasePathname.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblDatabasePathname.Name = "lblDatabasePathname"
		Me.lblDatabasePathname.Size = New System.Drawing.Size(147, 17)
		Me.lblDatabasePathname.TabIndex = 18
		Me.lblDatabasePathname.Text = "lblDatabasePathname"
		'
		'lblUniqueId
		'
		Me.lblUniqueId.AutoSize = True
		Me.lblUniqueId.BackColor = System.Drawing.Color.Transparent
		Me.lblUniqueId.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUniqueId.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblUniqueId.Location = New System.Drawing.Point(16, 622)
		Me.lblUniqueId.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblUniqueId.Name = "lblUniqueId"
		Me.lblUniqueId.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblUniqueId.Size = New System.Drawing.Size(78, 17)
		Me.lblUniqueId.TabIndex = 51
		Me.lblUniqueId.Text = "lblUniqueId"
		'
		'ListView1
		'
		Me.ListView1.ContextMenuStrip = Me.PopupMenu
		Me.ListView1.HideSelection = False
		Me.ListView1.Location = New System.Drawing.Point(584, 187)
		Me.ListView1.Margin = New System.Windows.Forms.Padding(4)
		Me.ListView1.Name = "ListView1"
		Me.ListView1.Size = New System.Drawing.Size(509, 245)
		Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
		Me.ListView1.TabIndex = 52
		Me.ListView1.UseCompatibleStateImageBehavior = False
		'
		'PopupAdd
		'
		Me.PopupAdd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddDancer2, Me.ToolStripMenuItem14, Me.mnuAddCoupleByName2, Me.mnuAddCoupleByNumber2, Me.mnuAddSeveralCouples2, Me.ToolStripMenuItem16, Me.mnuAddFromGlobalDatabase2, Me.ToolStripMenuItem17, Me.mnuEditAddDancerByGlobalID2, Me.mnuEditAddDancersByListOfGlobalIDs2})
		Me.PopupAdd.Name = "popupAdd"
		Me.PopupAdd.Size = New System.Drawing.Size(296, 190)
		'
		'mnuAddDancer2
		'
		Me.mnuAddDancer2.Name = "mnuAddDancer2"
		Me.mnuAddDancer2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
		Me.mnuAddDancer2.Size = New System.Drawing.Size(295, 24)
		Me.mnuAddDancer2.Text = "Dancer"
		'
		'ToolStripMenuItem14
		'
		Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
		Me.ToolStripMenuItem14.Size = New System.Drawing.Size(292, 6)
		'
		'mnuAddCoupleByName2
		'
		Me.mnuAddCoupleByName2.Name = "mnuAddCoupleByName2"
		Me.mnuAddCoupleByName2.Size = New System.Drawing.Size(295, 24)
		Me.mnuAddCoupleByName2.Text = "Couple by Name"
		'
		'mnuAddCoupleByNumber2
		'
		Me.mnuAddCoupleByNumber2.Name = "mnuAddCoupleByNumber2"
		Me.mnuAddCoupleByNumber2.Size = New System.Drawing.Size(295, 24)
		Me.mnuAddCoupleByNumber2.Text = "Couple by Number"
		'
		'mnuAddSeveralCouples2
		'
		Me.mnuAddSeveralCouples2.Name = "mnuAddSeveralCouples2"
		Me.mnuAddSeveralCouples2.Size = New System.Drawing.Size(295, 24)
		Me.mnuAddSeveralCouples2.Text = "Several Couples by Number"
		'
		'ToolStripMenuItem16
		'
		Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
		Me.ToolStripMenuItem16.Size = New System.Drawing.Size(292, 6)
		'
		'mnuAddFromGlobalDatabase2
		'
		Me.mnuAddFromGlobalDatabase2.Name = "mnuAddFromGlobalDatabase2"
		Me.mnuAddFromGlobalDatabase2.Size = New System.Drawing.Size(295, 24)
		Me.mnuAddFromGlobalDatabase2.Text = "From Global Database"
		'
		'ToolStripMenuItem17
		'
		Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
		Me.ToolStripMenuItem17.Size = New System.Drawing.Size(292, 6)
		'
		'mnuEditAddDancerByGlobalID2
		'
		Me.mnuEditAddDancerByGlobalID2.Name = "mnuEditAddDancerByGlobalID2"
		Me.mnuEditAddDancerByGlobalID2.Size = New System.Drawing.Size(295, 24)
		Me.mnuEditAddDancerByGlobalID2.Text = "Add dancer by Global ID"
		'
		'mnuEditAddDancersByListOfGlobalIDs2
		'
		Me.mnuEditAddDancersByListOfGlobalIDs2.Name = "mnuEditAddDancersByListOfGlobalIDs2"
		Me.mnuEditAddDancersByListOfGlobalIDs2.Size = New System.Drawing.Size(295, 24)
		Me.mnuEditAddDancersByListOfGlobalIDs2.Text = "Add dancers by list of Global IDs"
		'
		'frmDancerTable
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(1111, 654)
		Me.Controls.Add(Me.ListView1)
		Me.Controls.Add(Me.lblUniqueId)
		Me.Controls.Add(Me.lblDatabasePathname)
		Me.Controls.Add(Me.GridControl1)
		Me.Controls.Add(Me.PanelSelectDancers)
		Me.Controls.Add(Me.PanelLowerButtons)
		Me.Controls.Add(Me.Toolbar1)
		Me.Controls.Add(Me.panelCheckboxes)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(4, 33)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.Name = "frmDancerTable"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "frmDancerTable"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.PanelLowerButtons.ResumeLayout(False)
		Me.PanelSelectDancers.ResumeLayout(False)
		Me.panelCheckboxes.ResumeLayout(False)
		CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.PopupMenu.ResumeLayout(False)
		CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.PopupAdd.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
End Namespace
