Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistryViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistryViewer))
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopupCopyKeyAndValue = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopupCopyValue = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPopupEditValue = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPopupDeleteItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.CardView1 = New DevExpress.XtraGrid.Views.Card.CardView
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuShowRegistryLocation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenRegEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewKeyValuePair = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditValue = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDeleteItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClearAll = New System.Windows.Forms.ToolStripMenuItem
        Me.GridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGridCustomize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem
        Me.LocalImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip
        Me.txtLocation = New System.Windows.Forms.TextBox
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CardView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.GridControl1.EmbeddedNavigator.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl1.EmbeddedNavigator.Appearance.Options.UseFont = True
        Me.GridControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl1.Location = New System.Drawing.Point(21, 122)
        Me.GridControl1.LookAndFeel.SkinName = "Metropolis"
        Me.GridControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(400, 200)
        Me.GridControl1.TabIndex = 10
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.CardView1})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopupCopyKeyAndValue, Me.mnuPopupCopyValue, Me.ToolStripMenuItem5, Me.mnuPopupEditValue, Me.ToolStripMenuItem4, Me.mnuPopupDeleteItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(245, 104)
        '
        'mnuPopupCopyKeyAndValue
        '
        Me.mnuPopupCopyKeyAndValue.Name = "mnuPopupCopyKeyAndValue"
        Me.mnuPopupCopyKeyAndValue.Size = New System.Drawing.Size(244, 22)
        Me.mnuPopupCopyKeyAndValue.Text = "Copy key and value to clipboard"
        '
        'mnuPopupCopyValue
        '
        Me.mnuPopupCopyValue.Name = "mnuPopupCopyValue"
        Me.mnuPopupCopyValue.Size = New System.Drawing.Size(244, 22)
        Me.mnuPopupCopyValue.Text = "Copy value to clipboard"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(241, 6)
        '
        'mnuPopupEditValue
        '
        Me.mnuPopupEditValue.Name = "mnuPopupEditValue"
        Me.mnuPopupEditValue.Size = New System.Drawing.Size(244, 22)
        Me.mnuPopupEditValue.Text = "Edit Value"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(241, 6)
        '
        'mnuPopupDeleteItem
        '
        Me.mnuPopupDeleteItem.Name = "mnuPopupDeleteItem"
        Me.mnuPopupDeleteItem.Size = New System.Drawing.Size(244, 22)
        Me.mnuPopupDeleteItem.Text = "Delete"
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
        Me.CardView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.GridToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(489, 24)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh, Me.ToolStripMenuItem3, Me.mnuShowRegistryLocation, Me.mnuOpenRegEdit, Me.ToolStripMenuItem6, Me.mnuClose})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuRefresh.Size = New System.Drawing.Size(259, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(256, 6)
        '
        'mnuShowRegistryLocation
        '
        Me.mnuShowRegistryLocation.Name = "mnuShowRegistryLocation"
        Me.mnuShowRegistryLocation.Size = New System.Drawing.Size(259, 22)
        Me.mnuShowRegistryLocation.Text = "Show registry location"
        '
        'mnuOpenRegEdit
        '
        Me.mnuOpenRegEdit.Name = "mnuOpenRegEdit"
        Me.mnuOpenRegEdit.Size = New System.Drawing.Size(259, 22)
        Me.mnuOpenRegEdit.Text = "Open Registry Editor (regedit.exe)..."
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(256, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(259, 22)
        Me.mnuClose.Text = "Close"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewKeyValuePair, Me.mnuEditValue, Me.ToolStripMenuItem1, Me.mnuDeleteItem, Me.ToolStripMenuItem2, Me.mnuClearAll})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'mnuNewKeyValuePair
        '
        Me.mnuNewKeyValuePair.Name = "mnuNewKeyValuePair"
        Me.mnuNewKeyValuePair.Size = New System.Drawing.Size(185, 22)
        Me.mnuNewKeyValuePair.Text = "New Key + Value Pair"
        '
        'mnuEditValue
        '
        Me.mnuEditValue.Name = "mnuEditValue"
        Me.mnuEditValue.Size = New System.Drawing.Size(185, 22)
        Me.mnuEditValue.Text = "Edit Value"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(182, 6)
        '
        'mnuDeleteItem
        '
        Me.mnuDeleteItem.Name = "mnuDeleteItem"
        Me.mnuDeleteItem.Size = New System.Drawing.Size(185, 22)
        Me.mnuDeleteItem.Text = "Delete"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(182, 6)
        '
        'mnuClearAll
        '
        Me.mnuClearAll.Name = "mnuClearAll"
        Me.mnuClearAll.Size = New System.Drawing.Size(185, 22)
        Me.mnuClearAll.Text = "Clear All"
        '
        'GridToolStripMenuItem
        '
        Me.GridToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGridCustomize, Me.mnuExport})
        Me.GridToolStripMenuItem.Name = "GridToolStripMenuItem"
        Me.GridToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.GridToolStripMenuItem.Text = "Grid"
        '
        'mnuGridCustomize
        '
        Me.mnuGridCustomize.Name = "mnuGridCustomize"
        Me.mnuGridCustomize.Size = New System.Drawing.Size(130, 22)
        Me.mnuGridCustomize.Text = "Customize"
        '
        'mnuExport
        '
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(130, 22)
        Me.mnuExport.Text = "Export"
        '
        'LocalImageList
        '
        Me.LocalImageList.ImageStream = CType(resources.GetObject("LocalImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LocalImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.LocalImageList.Images.SetKeyName(0, "Database16.ico")
        Me.LocalImageList.Images.SetKeyName(1, "refresh16.ico")
        Me.LocalImageList.Images.SetKeyName(2, "Close2_16.ico")
        Me.LocalImageList.Images.SetKeyName(3, "Edit16.ico")
        Me.LocalImageList.Images.SetKeyName(4, "RecordDelete16.ico")
        Me.LocalImageList.Images.SetKeyName(5, "ClearAll16.ico")
        Me.LocalImageList.Images.SetKeyName(6, "Table16.ico")
        Me.LocalImageList.Images.SetKeyName(7, "Export3_16.ico")
        Me.LocalImageList.Images.SetKeyName(8, "Sun16.ico")
        Me.LocalImageList.Images.SetKeyName(9, "Copy16.ico")
        Me.LocalImageList.Images.SetKeyName(10, "regedit16.ico")
        '
        'Toolbar1
        '
        Me.Toolbar1.CanOverflow = False
        Me.Toolbar1.Dock = System.Windows.Forms.DockStyle.None
        Me.Toolbar1.Location = New System.Drawing.Point(41, 51)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(111, 25)
        Me.Toolbar1.TabIndex = 16
        '
        'txtLocation
        '
        Me.txtLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocation.Location = New System.Drawing.Point(101, 456)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.ReadOnly = True
        Me.txtLocation.Size = New System.Drawing.Size(100, 22)
        Me.txtLocation.TabIndex = 18
        Me.txtLocation.Text = "txtLocation"
        '
        'frmRegistryViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(489, 505)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimizeBox = False
        Me.Name = "frmRegistryViewer"
        Me.Text = "RegistryViewer_frm"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CardView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents CardView1 As DevExpress.XtraGrid.Views.Card.CardView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGridCustomize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClearAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LocalImageList As System.Windows.Forms.ImageList
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopupEditValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopupDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewKeyValuePair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents mnuPopupCopyValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopupCopyKeyAndValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowRegistryLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenRegEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
