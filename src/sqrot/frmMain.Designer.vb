Namespace sqrot
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuRegistryImport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuRegistryClear As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuRegistry As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFaqDatabase As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashHelpA As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuHelpJackson As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashHelpAA As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents lblCurrentUserName As System.Windows.Forms.Label
    Public WithEvents panelCurrentUserName As System.Windows.Forms.Panel
    Public WithEvents ImageGifList As System.Windows.Forms.ImageList
    Public WithEvents ImageListRole As System.Windows.Forms.ImageList
    Public WithEvents ImageListPaid As System.Windows.Forms.ImageList
    Public WithEvents ImageListStatus As System.Windows.Forms.ImageList
    Public WithEvents ImageListCategory As System.Windows.Forms.ImageList
    Public WithEvents panelButton As System.Windows.Forms.Panel
End Class
End Namespace
