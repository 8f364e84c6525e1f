Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipOpen
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lblMainCaption As System.Windows.Forms.Label
	Public WithEvents imageWebSite As System.Windows.Forms.PictureBox
    Public WithEvents PictureBackground As System.Windows.Forms.PictureBox
    '
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipOpen))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imageWebSite = New System.Windows.Forms.PictureBox
        Me.cmdMinus = New System.Windows.Forms.Button
        Me.cmdPlus = New System.Windows.Forms.Button
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEditCaption = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFont = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuForeColor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBackColor = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCaptionAtTop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCaptionCentered = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCaptionAtBottom = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuBubbleAroundCaption = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSetBackgroundPicture = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClearBackgroundPicture = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCloseWindow = New System.Windows.Forms.ToolStripMenuItem
        Me.lblMainCaption = New System.Windows.Forms.Label
        Me.PictureBackground = New System.Windows.Forms.PictureBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.TimerFtt = New System.Windows.Forms.Timer(Me.components)
        Me.cmdCustomize = New System.Windows.Forms.Button
        Me.cmdGenerateNextTip = New System.Windows.Forms.Button
        Me.TimerNextTip = New System.Windows.Forms.Timer(Me.components)
        Me.lblHidden = New System.Windows.Forms.Label
        CType(Me.imageWebSite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imageWebSite
        '
        Me.imageWebSite.BackColor = System.Drawing.Color.Transparent
        Me.imageWebSite.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageWebSite.Image = CType(resources.GetObject("imageWebSite.Image"), System.Drawing.Image)
        Me.imageWebSite.Location = New System.Drawing.Point(395, 670)
        Me.imageWebSite.Margin = New System.Windows.Forms.Padding(4)
        Me.imageWebSite.Name = "imageWebSite"
        Me.imageWebSite.Size = New System.Drawing.Size(175, 22)
        Me.imageWebSite.TabIndex = 2
        Me.imageWebSite.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imageWebSite, "Jan and Lee Sample's Square Dance Site")
        '
        'cmdMinus
        '
        Me.cmdMinus.Image = CType(resources.GetObject("cmdMinus.Image"), System.Drawing.Image)
        Me.cmdMinus.Location = New System.Drawing.Point(696, 599)
        Me.cmdMinus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdMinus.Name = "cmdMinus"
        Me.cmdMinus.Size = New System.Drawing.Size(31, 28)
        Me.cmdMinus.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmdMinus, "Decrease font size  (-)")
        Me.cmdMinus.UseVisualStyleBackColor = True
        '
        'cmdPlus
        '
        Me.cmdPlus.Image = CType(resources.GetObject("cmdPlus.Image"), System.Drawing.Image)
        Me.cmdPlus.Location = New System.Drawing.Point(729, 599)
        Me.cmdPlus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPlus.Name = "cmdPlus"
        Me.cmdPlus.Size = New System.Drawing.Size(31, 28)
        Me.cmdPlus.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmdPlus, "Increase font size  (+)")
        Me.cmdPlus.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditCaption, Me.mnuFont, Me.mnuForeColor, Me.mnuBackColor, Me.ToolStripMenuItem1, Me.mnuCaptionAtTop, Me.mnuCaptionCentered, Me.mnuCaptionAtBottom, Me.ToolStripMenuItem2, Me.mnuBubbleAroundCaption, Me.ToolStripMenuItem3, Me.mnuSetBackgroundPicture, Me.mnuClearBackgroundPicture, Me.ToolStripMenuItem4, Me.mnuCloseWindow})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(246, 292)
        Me.ContextMenuStrip1.Text = "Caption Centered"
        '
        'mnuEditCaption
        '
        Me.mnuEditCaption.Name = "mnuEditCaption"
        Me.mnuEditCaption.Size = New System.Drawing.Size(245, 24)
        Me.mnuEditCaption.Text = "Caption"
        '
        'mnuFont
        '
        Me.mnuFont.Name = "mnuFont"
        Me.mnuFont.Size = New System.Drawing.Size(245, 24)
        Me.mnuFont.Text = "Font"
        '
        'mnuForeColor
        '
        Me.mnuForeColor.Name = "mnuForeColor"
        Me.mnuForeColor.Size = New System.Drawing.Size(245, 24)
        Me.mnuForeColor.Text = "Text color"
        '
        'mnuBackColor
        '
        Me.mnuBackColor.Name = "mnuBackColor"
        Me.mnuBackColor.Size = New System.Drawing.Size(245, 24)
        Me.mnuBackColor.Text = "Background color"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(242, 6)
        '
        'mnuCaptionAtTop
        '
        Me.mnuCaptionAtTop.Name = "mnuCaptionAtTop"
        Me.mnuCaptionAtTop.Size = New System.Drawing.Size(245, 24)
        Me.mnuCaptionAtTop.Text = "Caption at top"
        '
        'mnuCaptionCentered
        '
        Me.mnuCaptionCentered.Name = "mnuCaptionCentered"
        Me.mnuCaptionCentered.Size = New System.Drawing.Size(245, 24)
        Me.mnuCaptionCentered.Text = "Caption centered"
        '
        'mnuCaptionAtBottom
        '
        Me.mnuCaptionAtBottom.Name = "mnuCaptionAtBottom"
        Me.mnuCaptionAtBottom.Size = New System.Drawing.Size(245, 24)
        Me.mnuCaptionAtBottom.Text = "Caption at bottom"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(242, 6)
        '
        'mnuBubbleAroundCaption
        '
        Me.mnuBubbleAroundCaption.Name = "mnuBubbleAroundCaption"
        Me.mnuBubbleAroundCaption.Size = New System.Drawing.Size(245, 24)
        Me.mnuBubbleAroundCaption.Text = "Bubble around caption"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(242, 6)
        '
        'mnuSetBackgroundPicture
        '
        Me.mnuSetBackgroundPicture.Name = "mnuSetBackgroundPicture"
        Me.mnuSetBackgroundPicture.Size = New System.Drawing.Size(245, 24)
        Me.mnuSetBackgroundPicture.Text = "Set background picture..."
        '
        'mnuClearBackgroundPicture
        '
        Me.mnuClearBackgroundPicture.Name = "mnuClearBackgroundPicture"
        Me.mnuClearBackgroundPicture.Size = New System.Drawing.Size(245, 24)
        Me.mnuClearBackgroundPicture.Text = "Clear background picture"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(242, 6)
        '
        'mnuCloseWindow
        '
        Me.mnuCloseWindow.Name = "mnuCloseWindow"
        Me.mnuCloseWindow.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuCloseWindow.Size = New System.Drawing.Size(245, 24)
        Me.mnuCloseWindow.Text = "Close window"
        '
        'lblMainCaption
        '
        Me.lblMainCaption.AutoSize = True
        Me.lblMainCaption.BackColor = System.Drawing.Color.Transparent
        Me.lblMainCaption.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblMainCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMainCaption.Font = New System.Drawing.Font("Arial Black", 72.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainCaption.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblMainCaption.Location = New System.Drawing.Point(108, 202)
        Me.lblMainCaption.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMainCaption.Name = "lblMainCaption"
        Me.lblMainCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMainCaption.Size = New System.Drawing.Size(659, 169)
        Me.lblMainCaption.TabIndex = 1
        Me.lblMainCaption.Text = "Open Tip"
        Me.lblMainCaption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBackground
        '
        Me.PictureBackground.ContextMenuStrip = Me.ContextMenuStrip1
        Me.PictureBackground.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBackground.Location = New System.Drawing.Point(43, 482)
        Me.PictureBackground.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBackground.Name = "PictureBackground"
        Me.PictureBackground.Size = New System.Drawing.Size(220, 209)
        Me.PictureBackground.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBackground.TabIndex = 3
        Me.PictureBackground.TabStop = False
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(783, 599)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(108, 31)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "Close"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'TimerFtt
        '
        '
        'cmdCustomize
        '
        Me.cmdCustomize.Location = New System.Drawing.Point(579, 597)
        Me.cmdCustomize.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCustomize.Name = "cmdCustomize"
        Me.cmdCustomize.Size = New System.Drawing.Size(108, 31)
        Me.cmdCustomize.TabIndex = 1
        Me.cmdCustomize.Text = "Customize"
        Me.cmdCustomize.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCustomize.UseVisualStyleBackColor = True
        '
        'cmdGenerateNextTip
        '
        Me.cmdGenerateNextTip.Location = New System.Drawing.Point(395, 597)
        Me.cmdGenerateNextTip.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdGenerateNextTip.Name = "cmdGenerateNextTip"
        Me.cmdGenerateNextTip.Size = New System.Drawing.Size(176, 28)
        Me.cmdGenerateNextTip.TabIndex = 0
        Me.cmdGenerateNextTip.Text = "Generate Next Tip"
        Me.cmdGenerateNextTip.UseVisualStyleBackColor = True
        '
        'TimerNextTip
        '
        Me.TimerNextTip.Interval = 300
        '
        'lblHidden
        '
        Me.lblHidden.AutoSize = True
        Me.lblHidden.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblHidden.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHidden.Font = New System.Drawing.Font("Arial Black", 72.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHidden.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblHidden.Location = New System.Drawing.Point(34, 33)
        Me.lblHidden.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHidden.Name = "lblHidden"
        Me.lblHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHidden.Size = New System.Drawing.Size(693, 169)
        Me.lblHidden.TabIndex = 5
        Me.lblHidden.Text = "lblHidden"
        Me.lblHidden.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblHidden.Visible = False
        '
        'frmTipOpen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(907, 703)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.lblHidden)
        Me.Controls.Add(Me.cmdMinus)
        Me.Controls.Add(Me.cmdPlus)
        Me.Controls.Add(Me.cmdGenerateNextTip)
        Me.Controls.Add(Me.cmdCustomize)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.imageWebSite)
        Me.Controls.Add(Me.PictureBackground)
        Me.Controls.Add(Me.lblMainCaption)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(2, 18)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "frmTipOpen"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Open Tip"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.imageWebSite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEditCaption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCaptionAtTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCaptionCentered As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCaptionAtBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBubbleAroundCaption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSetBackgroundPicture As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClearBackgroundPicture As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCloseWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuForeColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBackColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerFtt As System.Windows.Forms.Timer
    Friend WithEvents cmdCustomize As System.Windows.Forms.Button
    Friend WithEvents cmdGenerateNextTip As System.Windows.Forms.Button
    Friend WithEvents TimerNextTip As System.Windows.Forms.Timer
    Friend WithEvents cmdMinus As System.Windows.Forms.Button
    Friend WithEvents cmdPlus As System.Windows.Forms.Button
    Public WithEvents lblHidden As System.Windows.Forms.Label
#End Region
End Class
End Namespace
