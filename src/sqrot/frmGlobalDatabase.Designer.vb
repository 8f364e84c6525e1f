Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalDatabase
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
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPrintBarcode2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuJumpToPartner2 = New System.Windows.Forms.ToolStripMenuItem
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUpdateFromWeb = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLocalIDsToGlobalIDs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrintBarcode = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuJumpToPartner = New System.Windows.Forms.ToolStripMenuItem
        Me.spacerBeforeViewOnWeb = New System.Windows.Forms.ToolStripSeparator
        Me.mnuViewOnWeb = New System.Windows.Forms.ToolStripMenuItem
        Me.GridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGridCustomize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportTsv = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsImportTsv = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.GridControl1.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.GridControl1.Location = New System.Drawing.Point(355, 144)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(533, 246)
        Me.GridControl1.TabIndex = 54
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintBarcode2, Me.ToolStripMenuItem5, Me.mnuJumpToPartner2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(182, 58)
        '
        'mnuPrintBarcode2
        '
        Me.mnuPrintBarcode2.Name = "mnuPrintBarcode2"
        Me.mnuPrintBarcode2.Size = New System.Drawing.Size(181, 24)
        Me.mnuPrintBarcode2.Text = "Print Barcode"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(178, 6)
        '
        'mnuJumpToPartner2
        '
        Me.mnuJumpToPartner2.Name = "mnuJumpToPartner2"
        Me.mnuJumpToPartner2.Size = New System.Drawing.Size(181, 24)
        Me.mnuJumpToPartner2.Text = "Jump to Partner"
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.GridToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1018, 28)
        Me.MenuStrip1.TabIndex = 57
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUpdateFromWeb, Me.ToolStripMenuItem1, Me.mnuLocalIDsToGlobalIDs, Me.ToolStripMenuItem2, Me.mnuClose})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(44, 24)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'mnuUpdateFromWeb
        '
        Me.mnuUpdateFromWeb.Name = "mnuUpdateFromWeb"
        Me.mnuUpdateFromWeb.Size = New System.Drawing.Size(229, 24)
        Me.mnuUpdateFromWeb.Text = "Update from Web"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(226, 6)
        '
        'mnuLocalIDsToGlobalIDs
        '
        Me.mnuLocalIDsToGlobalIDs.Name = "mnuLocalIDsToGlobalIDs"
        Me.mnuLocalIDsToGlobalIDs.Size = New System.Drawing.Size(229, 24)
        Me.mnuLocalIDsToGlobalIDs.Text = "Local IDs to Global IDs"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(226, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuClose.Size = New System.Drawing.Size(229, 24)
        Me.mnuClose.Text = "Close"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintBarcode, Me.ToolStripMenuItem4, Me.mnuJumpToPartner, Me.ToolStripMenuItem3, Me.mnuExportTsv, Me.mnuToolsImportTsv, Me.spacerBeforeViewOnWeb, Me.mnuViewOnWeb})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(56, 24)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'mnuPrintBarcode
        '
        Me.mnuPrintBarcode.Name = "mnuPrintBarcode"
        Me.mnuPrintBarcode.Size = New System.Drawing.Size(188, 24)
        Me.mnuPrintBarcode.Text = "Print Barcode"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(185, 6)
        '
        'mnuJumpToPartner
        '
        Me.mnuJumpToPartner.Name = "mnuJumpToPartner"
        Me.mnuJumpToPartner.Size = New System.Drawing.Size(188, 24)
        Me.mnuJumpToPartner.Text = "Jump to Partner"
        '
        'spacerBeforeViewOnWeb
        '
        Me.spacerBeforeViewOnWeb.Name = "spacerBeforeViewOnWeb"
        Me.spacerBeforeViewOnWeb.Size = New System.Drawing.Size(185, 6)
        '
        'mnuViewOnWeb
        '
        Me.mnuViewOnWeb.Name = "mnuViewOnWeb"
        Me.mnuViewOnWeb.Size = New System.Drawing.Size(188, 24)
        Me.mnuViewOnWeb.Text = "<View on Web>"
        '
        'GridToolStripMenuItem
        '
        Me.GridToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGridCustomize})
        Me.GridToolStripMenuItem.Name = "GridToolStripMenuItem"
        Me.GridToolStripMenuItem.Size = New System.Drawing.Size(49, 24)
        Me.GridToolStripMenuItem.Text = "Grid"
        '
        'mnuGridCustomize
        '
        Me.mnuGridCustomize.Name = "mnuGridCustomize"
        Me.mnuGridCustomize.Size = New System.Drawing.Size(147, 24)
        Me.mnuGridCustomize.Text = "Customize"
        '
        'mnuExportTsv
        '
        Me.mnuExportTsv.Name = "mnuExportTsv"
        Me.mnuExportTsv.Size = New System.Drawing.Size(188, 24)
        Me.mnuExportTsv.Text = "Export to TSV"
        '
        'mnuToolsImportTsv
        '
        Me.mnuToolsImportTsv.Name = "mnuToolsImportTsv"
        Me.mnuToolsImportTsv.Size = New System.Drawing.Size(188, 24)
        Me.mnuToolsImportTsv.Text = "Import from TSV"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(185, 6)
        '
        'frmGlobalDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 504)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmGlobalDatabase"
        Me.Text = "frmGlobalDatabase"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents GridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGridCustomize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateFromWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLocalIDsToGlobalIDs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewOnWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintBarcode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuJumpToPartner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents spacerBeforeViewOnWeb As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPrintBarcode2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuJumpToPartner2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsImportTsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
