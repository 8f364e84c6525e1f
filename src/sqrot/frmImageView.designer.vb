Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImageView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImageView))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopupCopyToClipboard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopupPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPopupSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.lblSize = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuImage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopyToClipboard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBackgroundColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCenter = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRotateRight = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRotateLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRotate180 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFlipVertical = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFlipHorizontal = New System.Windows.Forms.ToolStripMenuItem
        Me.LocalImageList = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.PictureBox1.Location = New System.Drawing.Point(0, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopupCopyToClipboard, Me.mnuPopupPrint, Me.mnuPopupSaveAs})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(172, 70)
        '
        'mnuPopupCopyToClipboard
        '
        Me.mnuPopupCopyToClipboard.Name = "mnuPopupCopyToClipboard"
        Me.mnuPopupCopyToClipboard.Size = New System.Drawing.Size(171, 22)
        Me.mnuPopupCopyToClipboard.Text = "Copy to Clipboard"
        '
        'mnuPopupPrint
        '
        Me.mnuPopupPrint.Name = "mnuPopupPrint"
        Me.mnuPopupPrint.Size = New System.Drawing.Size(171, 22)
        Me.mnuPopupPrint.Text = "Print..."
        '
        'mnuPopupSaveAs
        '
        Me.mnuPopupSaveAs.Name = "mnuPopupSaveAs"
        Me.mnuPopupSaveAs.Size = New System.Drawing.Size(171, 22)
        Me.mnuPopupSaveAs.Text = "Save As..."
        '
        'PrintDocument1
        '
        '
        'lblSize
        '
        Me.lblSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSize.AutoSize = True
        Me.lblSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblSize.Location = New System.Drawing.Point(235, 0)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(37, 13)
        Me.lblSize.TabIndex = 3
        Me.lblSize.Text = "lblSize"
        Me.lblSize.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImage, Me.mnuTools})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(284, 24)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuImage
        '
        Me.mnuImage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyToClipboard, Me.mnuPrint, Me.mnuSaveAs, Me.ToolStripMenuItem1, Me.mnuClose})
        Me.mnuImage.Name = "mnuImage"
        Me.mnuImage.Size = New System.Drawing.Size(52, 20)
        Me.mnuImage.Text = "Image"
        '
        'mnuCopyToClipboard
        '
        Me.mnuCopyToClipboard.Name = "mnuCopyToClipboard"
        Me.mnuCopyToClipboard.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopyToClipboard.Size = New System.Drawing.Size(213, 22)
        Me.mnuCopyToClipboard.Text = "Copy to Clipboard"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuPrint.Size = New System.Drawing.Size(213, 22)
        Me.mnuPrint.Text = "Print..."
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSaveAs.Size = New System.Drawing.Size(213, 22)
        Me.mnuSaveAs.Text = "Save As..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(210, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuClose.Size = New System.Drawing.Size(213, 22)
        Me.mnuClose.Text = "Close"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBackgroundColor, Me.mnuCenter, Me.ToolStripMenuItem2, Me.mnuRotateRight, Me.mnuRotateLeft, Me.mnuRotate180, Me.mnuFlipVertical, Me.mnuFlipHorizontal})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(47, 20)
        Me.mnuTools.Text = "Tools"
        '
        'mnuBackgroundColor
        '
        Me.mnuBackgroundColor.Name = "mnuBackgroundColor"
        Me.mnuBackgroundColor.Size = New System.Drawing.Size(239, 22)
        Me.mnuBackgroundColor.Text = "Background Color"
        '
        'mnuCenter
        '
        Me.mnuCenter.Name = "mnuCenter"
        Me.mnuCenter.Size = New System.Drawing.Size(239, 22)
        Me.mnuCenter.Text = "Center"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(236, 6)
        '
        'mnuRotateRight
        '
        Me.mnuRotateRight.Name = "mnuRotateRight"
        Me.mnuRotateRight.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.mnuRotateRight.Size = New System.Drawing.Size(239, 22)
        Me.mnuRotateRight.Text = "Rotate Right 90 degrees"
        '
        'mnuRotateLeft
        '
        Me.mnuRotateLeft.Name = "mnuRotateLeft"
        Me.mnuRotateLeft.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuRotateLeft.Size = New System.Drawing.Size(239, 22)
        Me.mnuRotateLeft.Text = "Rotate Left 90 degrees"
        '
        'mnuRotate180
        '
        Me.mnuRotate180.Name = "mnuRotate180"
        Me.mnuRotate180.Size = New System.Drawing.Size(239, 22)
        Me.mnuRotate180.Text = "Rotate 180 degrees"
        '
        'mnuFlipVertical
        '
        Me.mnuFlipVertical.Name = "mnuFlipVertical"
        Me.mnuFlipVertical.Size = New System.Drawing.Size(239, 22)
        Me.mnuFlipVertical.Text = "Flip Vertical"
        '
        'mnuFlipHorizontal
        '
        Me.mnuFlipHorizontal.Name = "mnuFlipHorizontal"
        Me.mnuFlipHorizontal.Size = New System.Drawing.Size(239, 22)
        Me.mnuFlipHorizontal.Text = "Flip Horizontal"
        '
        'LocalImageList
        '
        Me.LocalImageList.ImageStream = CType(resources.GetObject("LocalImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LocalImageList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LocalImageList.Images.SetKeyName(0, "SaveAs16.ico")
        Me.LocalImageList.Images.SetKeyName(1, "Copy16.ico")
        Me.LocalImageList.Images.SetKeyName(2, "Close2_16.ico")
        Me.LocalImageList.Images.SetKeyName(3, "Print16.ico")
        Me.LocalImageList.Images.SetKeyName(4, "RotateCw16.ico")
        Me.LocalImageList.Images.SetKeyName(5, "RotateCcw16.ico")
        '
        'frmImageView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.lblSize)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmImageView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ImageView"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopupSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents mnuPopupPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBackgroundColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCenter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRotateRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRotateLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRotate180 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFlipVertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFlipHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupCopyToClipboard As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LocalImageList As System.Windows.Forms.ImageList
End Class
End Namespace
