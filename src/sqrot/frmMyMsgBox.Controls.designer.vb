Namespace sqrot
Partial Class frmMyMsgBox
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoomIn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashZoom As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuScrollBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScrollTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashScroll As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoomOut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashRefresh As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewNumberOfRows As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuShowToolbar As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewStatusBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWordWrap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashBeforeReplace As System.Windows.Forms.ToolStripSeparator
    Public WithEvents LocalImageList As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdYes As System.Windows.Forms.Button
    Public WithEvents txtUrl As System.Windows.Forms.TextBox
    Public WithEvents txtHidden As System.Windows.Forms.TextBox
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents mnuSaveAsRichText3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupSaveAsText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtHeader As System.Windows.Forms.TextBox
    Friend WithEvents MyPopupMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopupPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Public WithEvents lblNRow As System.Windows.Forms.Label
    Friend WithEvents mnuFindNext As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashX As System.Windows.Forms.ToolStripSeparator
    Public WithEvents cmdCallFromScreen As System.Windows.Forms.Button
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdReEdit As System.Windows.Forms.Button
    Public WithEvents cmdHidden As System.Windows.Forms.Button
    Public WithEvents cmdDebugOff As System.Windows.Forms.Button
    Public WithEvents cmdNo As System.Windows.Forms.Button
    Public WithEvents cmdAbort As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents mnuDashBefProperties As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileDashX As System.Windows.Forms.ToolStripSeparator
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSaveAsText As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSaveAsRtf As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileProperties As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
