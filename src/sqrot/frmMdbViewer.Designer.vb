Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMdbViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents ImageGifList As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMdbViewer))
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopupEditCell = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.CardView1 = New DevExpress.XtraGrid.Views.Card.CardView()
        Me.GifImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdGridCollapseAll = New System.Windows.Forms.Button()
        Me.cmdGridExpandAll = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDatabaseSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSqlBackupViewerForDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDatabaseDescribe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDatabaseProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileHistoryPlaceHolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDashFileHistory = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableSelectSql = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSqlBackupViewerForTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableExportCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableExportTsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuXmllBackupViewerForTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableDescribe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTableDrop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTableClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTableImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCellEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRowView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuColumnAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuColumnDrop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuColumnRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCompactAndRepair = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsExecuteSqlStatement = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsExecuteSqlFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridSpanAvailableWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridWordwrap = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGridBestFitAllColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGridCustomize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridFontSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGridExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGridGridView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridCardView = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.YoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.ComboTable = New System.Windows.Forms.ComboBox()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CardView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.GridControl1.EmbeddedNavigator.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl1.EmbeddedNavigator.Appearance.Options.UseFont = True
        Me.GridControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl1.Location = New System.Drawing.Point(334, 185)
        Me.GridControl1.LookAndFeel.SkinName = "Metropolis"
        Me.GridControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(400, 200)
        Me.GridControl1.TabIndex = 9
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.CardView1})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopupEditCell})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(175, 26)
        '
        'mnuPopupEditCell
        '
        Me.mnuPopupEditCell.Name = "mnuPopupEditCell"
        Me.mnuPopupEditCell.Size = New System.Drawing.Size(174, 22)
        Me.mnuPopupEditCell.Text = "mnuPopupEditCell"
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        '
        'CardView1
        '
        Me.CardView1.FocusedCardTopFieldIndex = 0
        Me.CardView1.GridControl = Me.GridControl1
        Me.CardView1.Name = "CardView1"
        Me.CardView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'GifImageList
        '
        Me.GifImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.GifImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.GifImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdGridCollapseAll
        '
        Me.cmdGridCollapseAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGridCollapseAll.BackColor = System.Drawing.Color.Transparent
        Me.cmdGridCollapseAll.Image = CType(resources.GetObject("cmdGridCollapseAll.Image"), System.Drawing.Image)
        Me.cmdGridCollapseAll.Location = New System.Drawing.Point(725, 101)
        Me.cmdGridCollapseAll.Name = "cmdGridCollapseAll"
        Me.cmdGridCollapseAll.Size = New System.Drawing.Size(25, 25)
        Me.cmdGridCollapseAll.TabIndex = 130
        Me.cmdGridCollapseAll.UseVisualStyleBackColor = False
        '
        'cmdGridExpandAll
        '
        Me.cmdGridExpandAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGridExpandAll.BackColor = System.Drawing.Color.Transparent
        Me.cmdGridExpandAll.Image = CType(resources.GetObject("cmdGridExpandAll.Image"), System.Drawing.Image)
        Me.cmdGridExpandAll.Location = New System.Drawing.Point(694, 101)
        Me.cmdGridExpandAll.Name = "cmdGridExpandAll"
        Me.cmdGridExpandAll.Size = New System.Drawing.Size(25, 25)
        Me.cmdGridExpandAll.TabIndex = 129
        Me.cmdGridExpandAll.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AllowMerge = False
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDatabase, Me.mnuTable, Me.mnuRow, Me.mnuColumn, Me.mnuTools, Me.mnuGrid})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(772, 24)
        Me.MenuStrip1.TabIndex = 133
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuDatabase
        '
        Me.mnuDatabase.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewDatabase, Me.mnuDatabaseSelect, Me.ToolStripMenuItem10, Me.mnuSqlBackupViewerForDatabase, Me.mnuDatabaseDescribe, Me.ToolStripMenuItem7, Me.mnuDatabaseProperties, Me.ToolStripMenuItem12, Me.mnuFileHistoryPlaceHolder, Me.mnuDashFileHistory, Me.mnuClose})
        Me.mnuDatabase.Name = "mnuDatabase"
        Me.mnuDatabase.Size = New System.Drawing.Size(67, 20)
        Me.mnuDatabase.Text = "Database"
        '
        'mnuNewDatabase
        '
        Me.mnuNewDatabase.Image = CType(resources.GetObject("mnuNewDatabase.Image"), System.Drawing.Image)
        Me.mnuNewDatabase.Name = "mnuNewDatabase"
        Me.mnuNewDatabase.Size = New System.Drawing.Size(219, 22)
        Me.mnuNewDatabase.Text = "New Database"
        '
        'mnuDatabaseSelect
        '
        Me.mnuDatabaseSelect.Image = CType(resources.GetObject("mnuDatabaseSelect.Image"), System.Drawing.Image)
        Me.mnuDatabaseSelect.Name = "mnuDatabaseSelect"
        Me.mnuDatabaseSelect.Size = New System.Drawing.Size(219, 22)
        Me.mnuDatabaseSelect.Text = "Open Database"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(216, 6)
        '
        'mnuSqlBackupViewerForDatabase
        '
        Me.mnuSqlBackupViewerForDatabase.Image = CType(resources.GetObject("mnuSqlBackupViewerForDatabase.Image"), System.Drawing.Image)
        Me.mnuSqlBackupViewerForDatabase.Name = "mnuSqlBackupViewerForDatabase"
        Me.mnuSqlBackupViewerForDatabase.Size = New System.Drawing.Size(219, 22)
        Me.mnuSqlBackupViewerForDatabase.Text = "Backup SQL for Database"
        '
        'mnuDatabaseDescribe
        '
        Me.mnuDatabaseDescribe.Image = CType(resources.GetObject("mnuDatabaseDescribe.Image"), System.Drawing.Image)
        Me.mnuDatabaseDescribe.Name = "mnuDatabaseDescribe"
        Me.mnuDatabaseDescribe.Size = New System.Drawing.Size(219, 22)
        Me.mnuDatabaseDescribe.Text = "Describe Database"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(216, 6)
        '
        'mnuDatabaseProperties
        '
        Me.mnuDatabaseProperties.Image = CType(resources.GetObject("mnuDatabaseProperties.Image"), System.Drawing.Image)
        Me.mnuDatabaseProperties.Name = "mnuDatabaseProperties"
        Me.mnuDatabaseProperties.Size = New System.Drawing.Size(219, 22)
        Me.mnuDatabaseProperties.Text = "Database Properties"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(216, 6)
        '
        'mnuFileHistoryPlaceHolder
        '
        Me.mnuFileHistoryPlaceHolder.Name = "mnuFileHistoryPlaceHolder"
        Me.mnuFileHistoryPlaceHolder.Size = New System.Drawing.Size(219, 22)
        Me.mnuFileHistoryPlaceHolder.Text = "mnuFileHistoryPlaceHolder"
        '
        'mnuDashFileHistory
        '
        Me.mnuDashFileHistory.Name = "mnuDashFileHistory"
        Me.mnuDashFileHistory.Size = New System.Drawing.Size(216, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Image = CType(resources.GetObject("mnuClose.Image"), System.Drawing.Image)
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(219, 22)
        Me.mnuClose.Text = "Close"
        '
        'mnuTable
        '
        Me.mnuTable.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTableSelectSql, Me.ToolStripMenuItem3, Me.mnuSqlBackupViewerForTable, Me.mnuTableExportCsv, Me.mnuTableExportTsv, Me.mnuXmllBackupViewerForTable, Me.mnuTableDescribe, Me.ToolStripMenuItem2, Me.mnuTableDrop, Me.mnuTableRename, Me.mnuTableClear, Me.ToolStripMenuItem16, Me.mnuTableImport})
        Me.mnuTable.Name = "mnuTable"
        Me.mnuTable.Size = New System.Drawing.Size(47, 20)
        Me.mnuTable.Text = "Table"
        '
        'mnuTableSelectSql
        '
        Me.mnuTableSelectSql.Image = CType(resources.GetObject("mnuTableSelectSql.Image"), System.Drawing.Image)
        Me.mnuTableSelectSql.Name = "mnuTableSelectSql"
        Me.mnuTableSelectSql.Size = New System.Drawing.Size(239, 22)
        Me.mnuTableSelectSql.Text = "Edit SQL Select Statement"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(236, 6)
        '
        'mnuSqlBackupViewerForTable
        '
        Me.mnuSqlBackupViewerForTable.Image = CType(resources.GetObject("mnuSqlBackupViewerForTable.Image"), System.Drawing.Image)
        Me.mnuSqlBackupViewerForTable.Name = "mnuSqlBackupViewerForTable"
        Me.mnuSqlBackupViewerForTable.Size = New System.Drawing.Size(239, 22)
        Me.mnuSqlBackupViewerForTable.Text = "Backup SQL for Table"
        '
        'mnuTableExportCsv
        '
        Me.mnuTableExportCsv.Image = CType(resources.GetObject("mnuTableExportCsv.Image"), System.Drawing.Image)
        Me.mnuTableExportCsv.Name = "mnuTableExportCsv"
        Me.mnuTableExportCsv.Size = New System.Drawing.Size(239, 22)
        Me.mnuTableExportCsv.Text = "Export comma-separated (CSV)"
        '
        'mnuTableExportTsv
        '
        Me.mnuTableExportTsv.Image = CType(resources.GetObject("mnuTableExportTsv.Image"), System.Drawing.Image)
        Me.mnuTableExportTsv.Name = "mnuTableExportTsv"
        Me.mnuTableExportTsv.Size = New System.Drawing.Size(239, 22)
        Me.mnuTableExportTsv.Text = "Export tab-separated (TSV)"
        '
        'mnuXmllBackupViewerForTable
        '
        Me.mnuXmllBackupViewerForTable.Name = "mnuXmllBackupViewerForTable"
        Me.mnuXmllBackupViewerForTable.Size = New System.Drawing.Size(239, 22)
        Me.mnuXmllBackupViewerForTable.Text = "XML for Table"
        '
        'mnuTableDescribe
        '
        Me.mnuTableDescribe.Image = CType(resources.GetObject("mnuTableDescribe.Image"), System.Drawing.Image)
        Me.mnuTableDescribe.Name = "mnuTableDescribe"
        Me.mnuTableDescribe.Size = New System.Drawing.Size(239, 22)
        Me.mnuTableDescribe.Text = "Describe Table"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(236, 6)
        '
        'mnuTableDrop
        '
        Me.mnuTableDrop.Image = CType(resources.GetObject("mnuTableDrop.Image"), System.Drawing.Image)
        Me.mnuTableDrop.Name = "mnuTableDrop"
        Me.mnuTableDrop.Size = New System.Drawing.Size(239, 22)
        Me.mnuTableDrop.Text = "Drop Table"
        '
        'mnuTableRename
        '
        Me.mnuTableRename.Image = CType(resources.GetObject("mnuTableRename.Image"), System.Drawing.Image)
        Me.mnuTableRename.Name = "mnuTableRename"
        Me.mnuTableRename.Size = New System.Drawing.Size(239, 22)
        Me.mnuTableRename.Text = "Rename Table"
        '
        'mnuTableClear
        '
        Me.mnuTableClear.Image = CType(resources.GetObject("mnuTableClear.Image"), System.Drawing.Image)
        Me.mnuTableClear.Name = "mnuTableClear"
        Me.mnuTableClear.Size = New System.Drawing.Size(239, 22)
        Me.mnuTableClear.Text = "Clear Table"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(236, 6)
        '
        'mnuTableImport
        '
        Me.mnuTableImport.Image = CType(resources.GetObject("mnuTableImport.Image"), System.Drawing.Image)
        Me.mnuTableImport.Name = "mnuTableImport"
        Me.mnuTableImport.Size = New System.Drawing.Size(239, 22)
        Me.mnuTableImport.Text = "Import from CSV or TSV"
        '
        'mnuRow
        '
        Me.mnuRow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRowAdd, Me.mnuRowDelete, Me.ToolStripMenuItem8, Me.mnuCellEdit, Me.ToolStripMenuItem4, Me.mnuRowView})
        Me.mnuRow.Name = "mnuRow"
        Me.mnuRow.Size = New System.Drawing.Size(42, 20)
        Me.mnuRow.Text = "Row"
        '
        'mnuRowAdd
        '
        Me.mnuRowAdd.Image = CType(resources.GetObject("mnuRowAdd.Image"), System.Drawing.Image)
        Me.mnuRowAdd.Name = "mnuRowAdd"
        Me.mnuRowAdd.Size = New System.Drawing.Size(170, 22)
        Me.mnuRowAdd.Text = "New Row"
        '
        'mnuRowDelete
        '
        Me.mnuRowDelete.Image = CType(resources.GetObject("mnuRowDelete.Image"), System.Drawing.Image)
        Me.mnuRowDelete.Name = "mnuRowDelete"
        Me.mnuRowDelete.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.mnuRowDelete.Size = New System.Drawing.Size(170, 22)
        Me.mnuRowDelete.Text = "Delete Row(s)"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(167, 6)
        '
        'mnuCellEdit
        '
        Me.mnuCellEdit.Image = CType(resources.GetObject("mnuCellEdit.Image"), System.Drawing.Image)
        Me.mnuCellEdit.Name = "mnuCellEdit"
        Me.mnuCellEdit.Size = New System.Drawing.Size(170, 22)
        Me.mnuCellEdit.Text = "Edit Cell"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(167, 6)
        '
        'mnuRowView
        '
        Me.mnuRowView.Image = CType(resources.GetObject("mnuRowView.Image"), System.Drawing.Image)
        Me.mnuRowView.Name = "mnuRowView"
        Me.mnuRowView.Size = New System.Drawing.Size(170, 22)
        Me.mnuRowView.Text = "View Row"
        '
        'mnuColumn
        '
        Me.mnuColumn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuColumnAdd, Me.mnuColumnDrop, Me.mnuColumnRename})
        Me.mnuColumn.Name = "mnuColumn"
        Me.mnuColumn.Size = New System.Drawing.Size(62, 20)
        Me.mnuColumn.Text = "Column"
        '
        'mnuColumnAdd
        '
        Me.mnuColumnAdd.Image = CType(resources.GetObject("mnuColumnAdd.Image"), System.Drawing.Image)
        Me.mnuColumnAdd.Name = "mnuColumnAdd"
        Me.mnuColumnAdd.Size = New System.Drawing.Size(117, 22)
        Me.mnuColumnAdd.Text = "New"
        '
        'mnuColumnDrop
        '
        Me.mnuColumnDrop.Image = CType(resources.GetObject("mnuColumnDrop.Image"), System.Drawing.Image)
        Me.mnuColumnDrop.Name = "mnuColumnDrop"
        Me.mnuColumnDrop.Size = New System.Drawing.Size(117, 22)
        Me.mnuColumnDrop.Text = "Drop"
        '
        'mnuColumnRename
        '
        Me.mnuColumnRename.Image = CType(resources.GetObject("mnuColumnRename.Image"), System.Drawing.Image)
        Me.mnuColumnRename.Name = "mnuColumnRename"
        Me.mnuColumnRename.Size = New System.Drawing.Size(117, 22)
        Me.mnuColumnRename.Text = "Rename"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsCompactAndRepair, Me.ToolStripMenuItem11, Me.mnuToolsExecuteSqlStatement, Me.ToolStripMenuItem5, Me.mnuToolsExecuteSqlFile})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(47, 20)
        Me.mnuTools.Text = "Tools"
        '
        'mnuToolsCompactAndRepair
        '
        Me.mnuToolsCompactAndRepair.Image = CType(resources.GetObject("mnuToolsCompactAndRepair.Image"), System.Drawing.Image)
        Me.mnuToolsCompactAndRepair.Name = "mnuToolsCompactAndRepair"
        Me.mnuToolsCompactAndRepair.Size = New System.Drawing.Size(240, 22)
        Me.mnuToolsCompactAndRepair.Text = "Compact and Repair Database"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(237, 6)
        '
        'mnuToolsExecuteSqlStatement
        '
        Me.mnuToolsExecuteSqlStatement.Image = CType(resources.GetObject("mnuToolsExecuteSqlStatement.Image"), System.Drawing.Image)
        Me.mnuToolsExecuteSqlStatement.Name = "mnuToolsExecuteSqlStatement"
        Me.mnuToolsExecuteSqlStatement.Size = New System.Drawing.Size(240, 22)
        Me.mnuToolsExecuteSqlStatement.Text = "Edit and execute SQL statement"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(237, 6)
        '
        'mnuToolsExecuteSqlFile
        '
        Me.mnuToolsExecuteSqlFile.Name = "mnuToolsExecuteSqlFile"
        Me.mnuToolsExecuteSqlFile.Size = New System.Drawing.Size(240, 22)
        Me.mnuToolsExecuteSqlFile.Text = "Execute File of SQL statements"
        '
        'mnuGrid
        '
        Me.mnuGrid.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGridSpanAvailableWidth, Me.mnuGridWordwrap, Me.ToolStripMenuItem14, Me.mnuGridBestFitAllColumns, Me.ToolStripMenuItem13, Me.mnuGridCustomize, Me.mnuGridFontSize, Me.ToolStripMenuItem15, Me.mnuGridExport, Me.ToolStripMenuItem6, Me.mnuRefresh, Me.ToolStripMenuItem1, Me.mnuGridGridView, Me.mnuGridCardView})
        Me.mnuGrid.Name = "mnuGrid"
        Me.mnuGrid.Size = New System.Drawing.Size(41, 20)
        Me.mnuGrid.Text = "Grid"
        '
        'mnuGridSpanAvailableWidth
        '
        Me.mnuGridSpanAvailableWidth.Image = CType(resources.GetObject("mnuGridSpanAvailableWidth.Image"), System.Drawing.Image)
        Me.mnuGridSpanAvailableWidth.Name = "mnuGridSpanAvailableWidth"
        Me.mnuGridSpanAvailableWidth.Size = New System.Drawing.Size(188, 22)
        Me.mnuGridSpanAvailableWidth.Text = "Span available width"
        '
        'mnuGridWordwrap
        '
        Me.mnuGridWordwrap.Name = "mnuGridWordwrap"
        Me.mnuGridWordwrap.Size = New System.Drawing.Size(188, 22)
        Me.mnuGridWordwrap.Text = "Word wrap"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(185, 6)
        '
        'mnuGridBestFitAllColumns
        '
        Me.mnuGridBestFitAllColumns.Image = CType(resources.GetObject("mnuGridBestFitAllColumns.Image"), System.Drawing.Image)
        Me.mnuGridBestFitAllColumns.Name = "mnuGridBestFitAllColumns"
        Me.mnuGridBestFitAllColumns.Size = New System.Drawing.Size(188, 22)
        Me.mnuGridBestFitAllColumns.Text = "Best Fit - All Columns"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(185, 6)
        '
        'mnuGridCustomize
        '
        Me.mnuGridCustomize.Image = CType(resources.GetObject("mnuGridCustomize.Image"), System.Drawing.Image)
        Me.mnuGridCustomize.Name = "mnuGridCustomize"
        Me.mnuGridCustomize.Size = New System.Drawing.Size(188, 22)
        Me.mnuGridCustomize.Text = "Customize"
        '
        'mnuGridFontSize
        '
        Me.mnuGridFontSize.Image = CType(resources.GetObject("mnuGridFontSize.Image"), System.Drawing.Image)
        Me.mnuGridFontSize.Name = "mnuGridFontSize"
        Me.mnuGridFontSize.Size = New System.Drawing.Size(188, 22)
        Me.mnuGridFontSize.Text = "Font Size"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(185, 6)
        '
        'mnuGridExport
        '
        Me.mnuGridExport.Image = CType(resources.GetObject("mnuGridExport.Image"), System.Drawing.Image)
        Me.mnuGridExport.Name = "mnuGridExport"
        Me.mnuGridExport.Size = New System.Drawing.Size(188, 22)
        Me.mnuGridExport.Text = "Export"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(185, 6)
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Image = CType(resources.GetObject("mnuRefresh.Image"), System.Drawing.Image)
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuRefresh.Size = New System.Drawing.Size(188, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(185, 6)
        '
        'mnuGridGridView
        '
        Me.mnuGridGridView.Name = "mnuGridGridView"
        Me.mnuGridGridView.Size = New System.Drawing.Size(188, 22)
        Me.mnuGridGridView.Text = "Grid View"
        '
        'mnuGridCardView
        '
        Me.mnuGridCardView.Name = "mnuGridCardView"
        Me.mnuGridCardView.Size = New System.Drawing.Size(188, 22)
        Me.mnuGridCardView.Text = "Card View"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(6, 6)
        '
        'YoToolStripMenuItem
        '
        Me.YoToolStripMenuItem.Name = "YoToolStripMenuItem"
        Me.YoToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.SystemColors.Control
        Me.PanelTop.Controls.Add(Me.ComboTable)
        Me.PanelTop.Controls.Add(Me.lblTable)
        Me.PanelTop.Location = New System.Drawing.Point(0, 27)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(750, 27)
        Me.PanelTop.TabIndex = 134
        '
        'ComboTable
        '
        Me.ComboTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboTable.FormattingEnabled = True
        Me.ComboTable.Location = New System.Drawing.Point(57, 0)
        Me.ComboTable.Name = "ComboTable"
        Me.ComboTable.Size = New System.Drawing.Size(121, 24)
        Me.ComboTable.TabIndex = 136
        '
        'lblTable
        '
        Me.lblTable.AutoSize = True
        Me.lblTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTable.Location = New System.Drawing.Point(12, 5)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(39, 13)
        Me.lblTable.TabIndex = 135
        Me.lblTable.Text = "&Table"
        '
        'frmMdbViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(772, 410)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.cmdGridCollapseAll)
        Me.Controls.Add(Me.cmdGridExpandAll)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 28)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimizeBox = False
        Me.Name = "frmMdbViewer"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMdbViewer"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CardView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GifImageList As System.Windows.Forms.ImageList
    Friend WithEvents CardView1 As DevExpress.XtraGrid.Views.Card.CardView
    Friend WithEvents cmdGridCollapseAll As System.Windows.Forms.Button
    Friend WithEvents cmdGridExpandAll As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGridCustomize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGridGridView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGridCardView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTableDrop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTableDescribe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCompactAndRepair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSqlBackupViewerForTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTableSelectSql As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatabaseSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatabaseDescribe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuColumnAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColumnDrop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColumnRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCellEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTableRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopupEditCell As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSqlBackupViewerForDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRowView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGridExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsExecuteSqlFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsExecuteSqlStatement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatabaseProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGridWordwrap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGridSpanAvailableWidth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGridBestFitAllColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuXmllBackupViewerForTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents ComboTable As System.Windows.Forms.ComboBox
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mnuGridFontSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNewDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFileHistoryPlaceHolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashFileHistory As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTableExportCsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTableExportTsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTableImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTableClear As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
