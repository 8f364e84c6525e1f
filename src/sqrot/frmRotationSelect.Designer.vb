Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRotationSelect
	Inherits System.Windows.Forms.Form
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
	Public WithEvents PanelLowerButtons As System.Windows.Forms.Panel
	Public WithEvents lblLastUpdated As System.Windows.Forms.Label
	Public WithEvents PanelLastUpdated As System.Windows.Forms.Panel
	Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.PanelLowerButtons = New System.Windows.Forms.Panel
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.PanelLastUpdated = New System.Windows.Forms.Panel
		Me.lblLastUpdated = New System.Windows.Forms.Label
		Me.Toolbar1 = New System.Windows.Forms.ToolStrip
		Me.GridControl1 = New DevExpress.XtraGrid.GridControl
		Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
		Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuRename = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuClone = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
		Me.mnuClearWebRotationId = New System.Windows.Forms.ToolStripMenuItem
		Me.PanelLowerButtons.SuspendLayout()
		Me.PanelLastUpdated.SuspendLayout()
		CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ContextMenuStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'PanelLowerButtons
		'
		Me.PanelLowerButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.PanelLowerButtons.Controls.Add(Me.cmdOK)
		Me.PanelLowerButtons.Controls.Add(Me.cmdCancel)
		Me.PanelLowerButtons.Cursor = System.Windows.Forms.Cursors.Default
		Me.PanelLowerButtons.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PanelLowerButtons.Location = New System.Drawing.Point(491, 478)
		Me.PanelLowerButtons.Margin = New System.Windows.Forms.Padding(4)
		Me.PanelLowerButtons.Name = "PanelLowerButtons"
		Me.PanelLowerButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PanelLowerButtons.Size = New System.Drawing.Size(307, 34)
		Me.PanelLowerButtons.TabIndex = 6
		Me.PanelLowerButtons.Text = "Frame1"
		'
		'cmdOK
		'
		Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.Location = New System.Drawing.Point(1, 0)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(189, 31)
		Me.cmdOK.TabIndex = 10
		Me.cmdOK.Text = "Open Rotation"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Location = New System.Drawing.Point(199, 0)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
		Me.cmdCancel.TabIndex = 11
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'PanelLastUpdated
		'
		Me.PanelLastUpdated.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.PanelLastUpdated.Controls.Add(Me.lblLastUpdated)
		Me.PanelLastUpdated.Cursor = System.Windows.Forms.Cursors.Default
		Me.PanelLastUpdated.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PanelLastUpdated.Location = New System.Drawing.Point(21, 542)
		Me.PanelLastUpdated.Margin = New System.Windows.Forms.Padding(4)
		Me.PanelLastUpdated.Name = "PanelLastUpdated"
		Me.PanelLastUpdated.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PanelLastUpdated.Size = New System.Drawing.Size(225, 16)
		Me.PanelLastUpdated.TabIndex = 4
		'
		'lblLastUpdated
		'
		Me.lblLastUpdated.AutoSize = True
		Me.lblLastUpdated.BackColor = System.Drawing.Color.Transparent
		Me.lblLastUpdated.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLastUpdated.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLastUpdated.Location = New System.Drawing.Point(0, 0)
		Me.lblLastUpdated.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblLastUpdated.Name = "lblLastUpdated"
		Me.lblLastUpdated.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLastUpdated.Size = New System.Drawing.Size(103, 17)
		Me.lblLastUpdated.TabIndex = 5
		Me.lblLastUpdated.Text = "lblLastUpdated"
		'
		'Toolbar1
		'
		Me.Toolbar1.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.Toolbar1.CanOverflow = False
		Me.Toolbar1.Dock = System.Windows.Forms.DockStyle.None
		Me.Toolbar1.Location = New System.Drawing.Point(12, 11)
		Me.Toolbar1.Name = "Toolbar1"
		Me.Toolbar1.Size = New System.Drawing.Size(111, 25)
		Me.Toolbar1.TabIndex = 1
		'
		'GridControl1
		'
		Me.GridControl1.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
		Me.GridControl1.Location = New System.Drawing.Point(57, 181)
		Me.GridControl1.MainView = Me.GridView1
		Me.GridControl1.Margin = New System.Windows.Forms.Padding(4)
		Me.GridControl1.Name = "GridControl1"
		Me.GridControl1.Size = New System.Drawing.Size(533, 246)
		Me.GridControl1.TabIndex = 8
		Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
		'
		'GridView1
		'
		Me.GridView1.GridControl = Me.GridControl1
		Me.GridView1.Name = "GridView1"
		'
		'ContextMenuStrip1
		'
		Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRename, Me.ToolStripMenuItem3, Me.mnuEdit, Me.ToolStripMenuItem1, Me.mnuDelete, Me.ToolStripMenuItem2, Me.mnuClone, Me.ToolStripMenuItem4, Me.mnuClearWebRotationId})
		Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
		Me.ContextMenuStrip1.Size = New System.Drawing.Size(253, 170)
		'
		'mnuRename
		'
		Me.mnuRename.Name = "mnuRename"
		Me.mnuRename.Size = New System.Drawing.Size(252, 24)
		Me.mnuRename.Text = "Rename"
		'
		'ToolStripMenuItem3
		'
		Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
		Me.ToolStripMenuItem3.Size = New System.Drawing.Size(249, 6)
		'
		'mnuEdit
		'
		Me.mnuEdit.Name = "mnuEdit"
		Me.mnuEdit.Size = New System.Drawing.Size(252, 24)
		Me.mnuEdit.Text = "Preferences - this Rotation"
		'
		'ToolStripMenuItem1
		'
		Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
		Me.ToolStripMenuItem1.Size = New System.Drawing.Size(249, 6)
		'
		'mnuDelete
		'
		Me.mnuDelete.Name = "mnuDelete"
		Me.mnuDelete.Size = New System.Drawing.Size(252, 24)
		Me.mnuDelete.Text = "Delete"
		'
		'ToolStripMenuItem2
		'
		Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
		Me.ToolStripMenuItem2.Size = New System.Drawing.Size(249, 6)
		'
		'mnuClone
		'
		Me.mnuClone.Name = "mnuClone"
		Me.mnuClone.Size = New System.Drawing.Size(252, 24)
		Me.mnuClone.Text = "Clone"
		'
		'ToolStripMenuItem4
		'
		Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
		Me.ToolStripMenuItem4.Size = New System.Drawing.Size(249, 6)
		'
		'mnuClearWebRotationId
		'
		Me.mnuClearWebRotationId.Name = "mnuClearWebRotationId"
		Me.mnuClearWebRotationId.Size = New System.Drawing.Size(252, 24)
		Me.mnuClearWebRotationId.Text = "Clear Web ID"
		'
		'frmRotationSelect
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(839, 585)
		Me.Controls.Add(Me.GridControl1)
		Me.Controls.Add(Me.PanelLowerButtons)
		Me.Controls.Add(Me.PanelLastUpdated)
		Me.Controls.Add(Me.Toolbar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(6, 24)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MinimizeBox = False
		Me.Name = "frmRotationSelect"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "frmRotationSelect"
		Me.PanelLowerButtons.ResumeLayout(False)
		Me.PanelLastUpdated.ResumeLayout(False)
		Me.PanelLastUpdated.PerformLayout()
		CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ContextMenuStrip1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClearWebRotationId As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
End Namespace
