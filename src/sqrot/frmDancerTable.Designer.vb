Namespace sqrot
Partial Class frmDancerTable
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuEditNotes As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashEdit1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuDeleteItems As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashEdit2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSelectNone As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSelectInvert As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuGrid As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuClearContents As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents PanelLowerButtons As System.Windows.Forms.Panel
    Public WithEvents PanelSelectDancers As System.Windows.Forms.Panel
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Public WithEvents chkShowNotes As System.Windows.Forms.CheckBox
    Public WithEvents panelCheckboxes As System.Windows.Forms.Panel
End Class
End Namespace
