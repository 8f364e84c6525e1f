Namespace sqrot
Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents cmdCards As System.Windows.Forms.Button
    Friend WithEvents cmdDancerTable As System.Windows.Forms.Button
    Friend WithEvents cmdPreferences As System.Windows.Forms.Button
    Friend WithEvents ChangeApplicationDataFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents imageMasterImageList As System.Windows.Forms.ImageList
    Friend WithEvents mnuErrorLogViewer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DashBeforeMdbViewer As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuUpgradeProgramFromWeb As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PanelRevision As System.Windows.Forms.Panel
    Public WithEvents lblRevision As System.Windows.Forms.Label
    Public WithEvents PictureSqrot32 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBarcodes As System.Windows.Forms.Button
    Friend WithEvents mnuBarcodes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegistryView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpHowToUseScanner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWebExecuteSql As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolsQrCode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAdministratorMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunPreviousVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashY As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCardSetsAtCedernet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateHelpDatabaseFromWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsWebAdministratorPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblCurrentDatabase2 As System.Windows.Forms.Label
    Friend WithEvents mnuPopupDatabase As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopupRotation As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDatabaseSelect2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatabaseNew2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDatabaseOpenFolder2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRotationOpen2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRotationNew2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdDatabase2 As System.Windows.Forms.Button
    Friend WithEvents cmdRotation2 As System.Windows.Forms.Button
    Friend WithEvents mnuRotationEditInfo2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatabaseNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatabaseSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDatabaseOpenFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
#End Region
End Class
End Namespace
