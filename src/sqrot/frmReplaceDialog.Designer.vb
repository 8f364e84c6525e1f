Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReplaceDialog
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
	Public WithEvents txtBefore As System.Windows.Forms.TextBox
	Public WithEvents lblHeaderBefore As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReplaceDialog))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.txtBefore = New System.Windows.Forms.TextBox
        Me.lblHeaderBefore = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.txtAfter = New System.Windows.Forms.TextBox
        Me.lblHeaderAfter = New System.Windows.Forms.Label
        Me.chkMatchCase = New System.Windows.Forms.CheckBox
        Me.lblF5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdHelp
        '
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(12, 88)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(25, 25)
        Me.cmdHelp.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Help - Special Characters")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'txtBefore
        '
        Me.txtBefore.AcceptsReturn = True
        Me.txtBefore.BackColor = System.Drawing.SystemColors.Window
        Me.txtBefore.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBefore.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBefore.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBefore.Location = New System.Drawing.Point(96, 8)
        Me.txtBefore.MaxLength = 0
        Me.txtBefore.Name = "txtBefore"
        Me.txtBefore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBefore.Size = New System.Drawing.Size(289, 22)
        Me.txtBefore.TabIndex = 1
        Me.txtBefore.Text = "txtBefore"
        '
        'lblHeaderBefore
        '
        Me.lblHeaderBefore.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderBefore.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderBefore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderBefore.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHeaderBefore.Location = New System.Drawing.Point(12, 13)
        Me.lblHeaderBefore.Name = "lblHeaderBefore"
        Me.lblHeaderBefore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderBefore.Size = New System.Drawing.Size(69, 17)
        Me.lblHeaderBefore.TabIndex = 0
        Me.lblHeaderBefore.Text = "&Find what"
        '
        'cmdOK
        '
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(208, 88)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(81, 25)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "Replace"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(304, 88)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtAfter
        '
        Me.txtAfter.AcceptsReturn = True
        Me.txtAfter.BackColor = System.Drawing.SystemColors.Window
        Me.txtAfter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAfter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAfter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAfter.Location = New System.Drawing.Point(96, 36)
        Me.txtAfter.MaxLength = 0
        Me.txtAfter.Name = "txtAfter"
        Me.txtAfter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAfter.Size = New System.Drawing.Size(289, 22)
        Me.txtAfter.TabIndex = 3
        Me.txtAfter.Text = "txtAfter"
        '
        'lblHeaderAfter
        '
        Me.lblHeaderAfter.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderAfter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderAfter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderAfter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHeaderAfter.Location = New System.Drawing.Point(12, 41)
        Me.lblHeaderAfter.Name = "lblHeaderAfter"
        Me.lblHeaderAfter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderAfter.Size = New System.Drawing.Size(87, 17)
        Me.lblHeaderAfter.TabIndex = 2
        Me.lblHeaderAfter.Text = "&Replace with"
        '
        'chkMatchCase
        '
        Me.chkMatchCase.AutoSize = True
        Me.chkMatchCase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMatchCase.Location = New System.Drawing.Point(96, 64)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.Size = New System.Drawing.Size(93, 17)
        Me.chkMatchCase.TabIndex = 4
        Me.chkMatchCase.Text = "&Match Case"
        Me.chkMatchCase.UseVisualStyleBackColor = True
        '
        'lblF5
        '
        Me.lblF5.BackColor = System.Drawing.Color.Transparent
        Me.lblF5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF5.Location = New System.Drawing.Point(65, 64)
        Me.lblF5.Name = "lblF5"
        Me.lblF5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF5.Size = New System.Drawing.Size(25, 17)
        Me.lblF5.TabIndex = 113
        Me.lblF5.Text = "F5"
        Me.lblF5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmReplaceDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(399, 128)
        Me.Controls.Add(Me.lblF5)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.chkMatchCase)
        Me.Controls.Add(Me.txtAfter)
        Me.Controls.Add(Me.lblHeaderAfter)
        Me.Controls.Add(Me.txtBefore)
        Me.Controls.Add(Me.lblHeaderBefore)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(482, 92)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReplaceDialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Replace"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents txtAfter As System.Windows.Forms.TextBox
    Public WithEvents lblHeaderAfter As System.Windows.Forms.Label
    Friend WithEvents chkMatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents lblF5 As System.Windows.Forms.Label
#End Region
End Class
End Namespace
