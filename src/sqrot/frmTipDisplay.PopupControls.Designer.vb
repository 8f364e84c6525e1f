Namespace sqrot
Partial Class frmTipDisplay
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuCombineSinglesSquareGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSwapRoles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRotationDatabase1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRotationDatabase2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerCheckHeight As System.Windows.Forms.Timer
    Friend WithEvents popupComment As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopupCommentText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupCommentForeColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupCommentFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUseShortNamesNameGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUseShortNamesSquareGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblHelpFullHeight As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents ToolbarFullHeight As System.Windows.Forms.ToolStrip
    Friend WithEvents mnuPopupCommentBackColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoResize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdAutoResize As System.Windows.Forms.Button
    Friend WithEvents mnuDisplayTipN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayCommentAtTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipNFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommentText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommentForeColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommentBackColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommentFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipNForeColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipNBackColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents popupTipN As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuTIpNForeColor2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipNBackColor2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTIpNFont2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents popupNameRight As System.Windows.Forms.ContextMenuStrip
    Public WithEvents lblTipType As System.Windows.Forms.Label
    Friend WithEvents mnuDashBefEditCoupleName As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditCoupleName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerScroll As System.Windows.Forms.Timer
    Friend WithEvents mnuPaginate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPagination As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents TimerAutoClose As System.Windows.Forms.Timer
    Public WithEvents PanelAutoClose As System.Windows.Forms.Panel
    Public WithEvents lblAutoCloseValue As System.Windows.Forms.Label
    Friend WithEvents cmdTimer As System.Windows.Forms.Button
    Friend WithEvents popupAutoClose As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopupAutoStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupAutoStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopupAutoMinutes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashBeforeTwo As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
