Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExceptionFileViewer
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExceptionFileViewer))
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOpenWithNotepad2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPopupCopyValue = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPopupDeleteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.CardView1 = New DevExpress.XtraGrid.Views.Card.CardView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUploadToEllavanNet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearErrorLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenWithNotepad = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopyErrorToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeleteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridCustomize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.LocalImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip()
        Me.txtFilePathname = New System.Windows.Forms.TextBox()
        Me.chkWordwrap = New System.Windows.Forms.CheckBox()
        Me.lblEmpty = New System.Windows.Forms.Label()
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
        Me.GridControl1.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.GridControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl1.Location = New System.Drawing.Point(28, 150)
        Me.GridControl1.LookAndFeel.SkinName = "Metropolis"
        Me.GridControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(533, 246)
        Me.GridControl1.TabIndex = 10
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.CardView1})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenWithNotepad2, Me.ToolStripMenuItem7, Me.mnuPopupCopyValue, Me.ToolStripMenuItem5, Me.mnuPopupDeleteItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(235, 88)
        '
        'mnuOpenWithNotepad2
        '
        Me.mnuOpenWithNotepad2.Name = "mnuOpenWithNotepad2"
        Me.mnuOpenWithNotepad2.Size = New System.Drawing.Size(234, 24)
        Me.mnuOpenWithNotepad2.Text = "Open with Notepad"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(231, 6)
        '
        'mnuPopupCopyValue
        '
        Me.mnuPopupCopyValue.Name = "mnuPopupCopyValue"
        Me.mnuPopupCopyValue.Size = New System.Drawing.Size(234, 24)
        Me.mnuPopupCopyValue.Text = "Copy error to clipboard"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(231, 6)
        '
        'mnuPopupDeleteItem
        '
        Me.mnuPopupDeleteItem.Name = "mnuPopupDeleteItem"
        Me.mnuPopupDeleteItem.Size = New System.Drawing.Size(234, 24)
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
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.mnuEdit, Me.GridToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(652, 28)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUploadToEllavanNet, Me.ToolStripMenuItem6, Me.mnuOpenFolder, Me.ToolStripMenuItem4, Me.mnuFileProperties, Me.ToolStripMenuItem3, Me.mnuClose})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(44, 24)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'mnuUploadToEllavanNet
        '
        Me.mnuUploadToEllavanNet.Name = "mnuUploadToEllavanNet"
        Me.mnuUploadToEllavanNet.Size = New System.Drawing.Size(272, 24)
        Me.mnuUploadToEllavanNet.Text = "Upload error log to uploads.example"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(269, 6)
        '
        'mnuOpenFolder
        '
        Me.mnuOpenFolder.Name = "mnuOpenFolder"
        Me.mnuOpenFolder.Size = New System.Drawing.Size(272, 24)
        Me.mnuOpenFolder.Text = "mnuOpenFolder"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(269, 6)
        '
        'mnuFileProperties
        '
        Me.mnuFileProperties.Name = "mnuFileProperties"
        Me.mnuFileProperties.Size = New System.Drawing.Size(272, 24)
        Me.mnuFileProperties.Text = "File Properties"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(269, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(272, 24)
        Me.mnuClose.Text = "Close"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClearErrorLog, Me.ToolStripMenuItem2, Me.mnuOpenWithNotepad, Me.ToolStripMenuItem8, Me.mnuCopyErrorToClipboard, Me.ToolStripMenuItem1, Me.mnuDeleteItem})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(47, 24)
        Me.mnuEdit.Text = "Edit"
        '
        'mnuClearErrorLog
        '
        Me.mnuClearErrorLog.Name = "mnuClearErrorLog"
        Me.mnuClearErrorLog.Size = New System.Drawing.Size(234, 24)
        Me.mnuClearErrorLog.Text = "Clear error log"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(231, 6)
        '
        'mnuOpenWithNotepad
        '
        Me.mnuOpenWithNotepad.Name = "mnuOpenWithNotepad"
        Me.mnuOpenWithNotepad.Size = New System.Drawing.Size(234, 24)
        Me.mnuOpenWithNotepad.Text = "Open with Notepad"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(231, 6)
        '
        'mnuCopyErrorToClipboard
        '
        Me.mnuCopyErrorToClipboard.Name = "mnuCopyErrorToClipboard"
        Me.mnuCopyErrorToClipboard.Size = New System.Drawing.Size(234, 24)
        Me.mnuCopyErrorToClipboard.Text = "Copy error to clipboard"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(231, 6)
        '
        'mnuDeleteItem
        '
        Me.mnuDeleteItem.Name = "mnuDeleteItem"
        Me.mnuDeleteItem.Size = New System.Drawing.Size(234, 24)
        Me.mnuDeleteItem.Text = "Delete selected row(s)"
        '
        'GridToolStripMenuItem
        '
        Me.GridToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGridCustomize, Me.mnuExport})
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
        'mnuExport
        '
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(147, 24)
        Me.mnuExport.Text = "Export"
        '
        'LocalImageList
        '
        Me.LocalImageList.ImageStream = CType(resources.GetObject("LocalImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LocalImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.LocalImageList.Images.SetKeyName(0, "Exclamation16.ico")
        Me.LocalImageList.Images.SetKeyName(1, "Close2_16.ico")
        Me.LocalImageList.Images.SetKeyName(2, "RecordDelete16.ico")
        Me.LocalImageList.Images.SetKeyName(3, "Table16.ico")
        Me.LocalImageList.Images.SetKeyName(4, "Copy16.ico")
        Me.LocalImageList.Images.SetKeyName(5, "OutputTo16.ico")
        Me.LocalImageList.Images.SetKeyName(6, "Clear16.ico")
        Me.LocalImageList.Images.SetKeyName(7, "FileProperties16.ico")
        Me.LocalImageList.Images.SetKeyName(8, "open16New.ico")
        Me.LocalImageList.Images.SetKeyName(9, "ErrorProvider16.gif")
        Me.LocalImageList.Images.SetKeyName(10, "UploadToWeb16.ico")
        Me.LocalImageList.Images.SetKeyName(11, "document16.ico")
        '
        'Toolbar1
        '
        Me.Toolbar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Toolbar1.CanOverflow = False
        Me.Toolbar1.Dock = System.Windows.Forms.DockStyle.None
        Me.Toolbar1.Location = New System.Drawing.Point(-183, 0)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(111, 25)
        Me.Toolbar1.TabIndex = 16
        '
        'txtFilePathname
        '
        Me.txtFilePathname.BackColor = System.Drawing.SystemColors.Control
        Me.txtFilePathname.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilePathname.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFilePathname.Location = New System.Drawing.Point(57, 92)
        Me.txtFilePathname.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFilePathname.Name = "txtFilePathname"
        Me.txtFilePathname.ReadOnly = True
        Me.txtFilePathname.Size = New System.Drawing.Size(133, 15)
        Me.txtFilePathname.TabIndex = 17
        Me.txtFilePathname.TabStop = False
        Me.txtFilePathname.Text = "txtFilePathname"
        '
        'chkWordwrap
        '
        Me.chkWordwrap.AutoSize = True
        Me.chkWordwrap.Location = New System.Drawing.Point(345, 47)
        Me.chkWordwrap.Margin = New System.Windows.Forms.Padding(4)
        Me.chkWordwrap.Name = "chkWordwrap"
        Me.chkWordwrap.Size = New System.Drawing.Size(98, 21)
        Me.chkWordwrap.TabIndex = 18
        Me.chkWordwrap.Text = "Word wrap"
        Me.chkWordwrap.UseVisualStyleBackColor = True
        '
        'lblEmpty
        '
        Me.lblEmpty.AutoSize = True
        Me.lblEmpty.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpty.Location = New System.Drawing.Point(139, 480)
        Me.lblEmpty.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEmpty.Name = "lblEmpty"
        Me.lblEmpty.Size = New System.Drawing.Size(209, 29)
        Me.lblEmpty.TabIndex = 19
        Me.lblEmpty.Text = "Error Log is empty"
        '
        'frmExceptionFileViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(652, 622)
        Me.Controls.Add(Me.lblEmpty)
        Me.Controls.Add(Me.chkWordwrap)
        Me.Controls.Add(Me.txtFilePathname)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "frmExceptionFileViewer"
        Me.Text = "ExceptionFileViewer_frm"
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
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocalImageList As System.Windows.Forms.ImageList
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopupDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupCopyValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtFilePathname As System.Windows.Forms.TextBox
    Friend WithEvents chkWordwrap As System.Windows.Forms.CheckBox
    Friend WithEvents mnuCopyErrorToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClearErrorLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblEmpty As System.Windows.Forms.Label
    Friend WithEvents mnuFileProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOpenFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUploadToEllavanNet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOpenWithNotepad2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOpenWithNotepad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator

End Class
End Namespace
