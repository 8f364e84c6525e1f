Namespace sqrot
Partial Class frmTipDisplay
    Inherits System.Windows.Forms.Form

    Friend WithEvents WebBrowserName As WebBrowser
    Public WithEvents panelTipGenerationTime As System.Windows.Forms.Panel
    Public WithEvents lblTipTimeBefore As System.Windows.Forms.Label
    Public WithEvents lblTipTimeValue As System.Windows.Forms.Label
    Public WithEvents lblTipTimeAfter As System.Windows.Forms.Label
    Friend WithEvents WebBrowserSquare As WebBrowser
    Public WithEvents ToolbarProtected As System.Windows.Forms.ToolStrip
    Friend WithEvents TimerControlC As System.Windows.Forms.Timer
    Friend WithEvents TimerNextTip As System.Windows.Forms.Timer
    Friend WithEvents PanelName As System.Windows.Forms.Panel
    Friend WithEvents ComboBoxNameName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxNameSquare As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxNameHeader As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxNameColumns As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PanelSquare As System.Windows.Forms.Panel
    Friend WithEvents ComboBoxSquareColumns As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSquareHeader As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSquareName As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSwapBoys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSwapGirls As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdMinus As System.Windows.Forms.Button
    Friend WithEvents cmdPlus As System.Windows.Forms.Button
    Friend WithEvents PanelMinusPlus As System.Windows.Forms.Panel
    Friend WithEvents TimerControlQ As System.Windows.Forms.Timer
    Friend WithEvents cmdToggleFullHeightMode As System.Windows.Forms.Button
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpTipDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewDancerData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents popupNameLeft As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuStat1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStat2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditThisRotation1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditThisRotation2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatistics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatisticsByDancer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatisticsGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegenerateLastTip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUndoLastTip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerRemoteAccess As System.Windows.Forms.Timer
    Friend WithEvents mnuSitoutByRequestText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowHtmlSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCombineSinglesNameGrid As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
