Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFlagEditByDancer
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
	Public WithEvents lblTitle As System.Windows.Forms.Label
	Public WithEvents lblHidden As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdClearAll = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdSetAll = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblHidden = New System.Windows.Forms.Label()
        Me.PanelRightButtons = New System.Windows.Forms.Panel()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.PanelLeftButtons = New System.Windows.Forms.Panel()
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.cmdHelpFlags = New System.Windows.Forms.Button()
        Me.PanelRightButtons.SuspendLayout()
        Me.PanelLeftButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClearAll
        '
        Me.cmdClearAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClearAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClearAll.Location = New System.Drawing.Point(128, 0)
        Me.cmdClearAll.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClearAll.Name = "cmdClearAll"
        Me.cmdClearAll.Size = New System.Drawing.Size(108, 31)
        Me.cmdClearAll.TabIndex = 15
        Me.cmdClearAll.Text = "  Clear All"
        Me.cmdClearAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdClearAll, "Clear all flags")
        Me.cmdClearAll.UseVisualStyleBackColor = False
        '
        'cmdEdit
        '
        Me.cmdEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEdit.Location = New System.Drawing.Point(0, 0)
        Me.cmdEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(108, 31)
        Me.cmdEdit.TabIndex = 16
        Me.cmdEdit.Text = "Flag Table"
        Me.cmdEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdEdit, "Add, rename, or delete flags")
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'cmdSetAll
        '
        Me.cmdSetAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSetAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSetAll.Location = New System.Drawing.Point(64, 20)
        Me.cmdSetAll.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSetAll.Name = "cmdSetAll"
        Me.cmdSetAll.Size = New System.Drawing.Size(108, 31)
        Me.cmdSetAll.TabIndex = 17
        Me.cmdSetAll.Text = "  Set All"
        Me.cmdSetAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdSetAll, "Set all flags")
        Me.cmdSetAll.UseVisualStyleBackColor = False
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(11, 11)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(599, 28)
        Me.lblTitle.TabIndex = 9
        Me.lblTitle.Text = "lblTitle"
        '
        'lblHidden
        '
        Me.lblHidden.AutoSize = True
        Me.lblHidden.BackColor = System.Drawing.SystemColors.Control
        Me.lblHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHidden.Location = New System.Drawing.Point(53, 69)
        Me.lblHidden.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHidden.Name = "lblHidden"
        Me.lblHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHidden.Size = New System.Drawing.Size(67, 17)
        Me.lblHidden.TabIndex = 0
        Me.lblHidden.Text = "lblHidden"
        Me.lblHidden.Visible = False
        '
        'PanelRightButtons
        '
        Me.PanelRightButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelRightButtons.Controls.Add(Me.cmdCancel)
        Me.PanelRightButtons.Controls.Add(Me.cmdOK)
        Me.PanelRightButtons.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelRightButtons.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelRightButtons.Location = New System.Drawing.Point(523, 174)
        Me.PanelRightButtons.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelRightButtons.Name = "PanelRightButtons"
        Me.PanelRightButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelRightButtons.Size = New System.Drawing.Size(108, 70)
        Me.PanelRightButtons.TabIndex = 11
        Me.PanelRightButtons.Text = "Frame2"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(0, 39)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "  &Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(0, 1)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(108, 31)
        Me.cmdOK.TabIndex = 12
        Me.cmdOK.Text = "  &Save"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'PanelLeftButtons
        '
        Me.PanelLeftButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelLeftButtons.Controls.Add(Me.cmdSetAll)
        Me.PanelLeftButtons.Controls.Add(Me.cmdReset)
        Me.PanelLeftButtons.Controls.Add(Me.cmdHelpFlags)
        Me.PanelLeftButtons.Controls.Add(Me.cmdClearAll)
        Me.PanelLeftButtons.Controls.Add(Me.cmdEdit)
        Me.PanelLeftButtons.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelLeftButtons.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelLeftButtons.Location = New System.Drawing.Point(16, 174)
        Me.PanelLeftButtons.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelLeftButtons.Name = "PanelLeftButtons"
        Me.PanelLeftButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelLeftButtons.Size = New System.Drawing.Size(236, 70)
        Me.PanelLeftButtons.TabIndex = 10
        Me.PanelLeftButtons.Text = "Frame1"
        '
        'cmdReset
        '
        Me.cmdReset.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReset.Location = New System.Drawing.Point(0, 39)
        Me.cmdReset.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(108, 31)
        Me.cmdReset.TabIndex = 13
        Me.cmdReset.Text = "  Reset"
        Me.cmdReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdReset.UseVisualStyleBackColor = False
        '
        'cmdHelpFlags
        '
        Me.cmdHelpFlags.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelpFlags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelpFlags.Location = New System.Drawing.Point(128, 39)
        Me.cmdHelpFlags.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelpFlags.Name = "cmdHelpFlags"
        Me.cmdHelpFlags.Size = New System.Drawing.Size(108, 31)
        Me.cmdHelpFlags.TabIndex = 14
        Me.cmdHelpFlags.Text = "  Help"
        Me.cmdHelpFlags.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdHelpFlags.UseVisualStyleBackColor = False
        '
        'frmFlagEditByDancer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(647, 258)
        Me.Controls.Add(Me.PanelRightButtons)
        Me.Controls.Add(Me.PanelLeftButtons)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblHidden)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFlagEditByDancer"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmFlagEditByDancer"
        Me.PanelRightButtons.ResumeLayout(False)
        Me.PanelLeftButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents PanelRightButtons As System.Windows.Forms.Panel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents PanelLeftButtons As System.Windows.Forms.Panel
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents cmdHelpFlags As System.Windows.Forms.Button
    Friend WithEvents cmdClearAll As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdSetAll As System.Windows.Forms.Button
#End Region
End Class
End Namespace
