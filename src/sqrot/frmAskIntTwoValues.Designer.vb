Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAskIntTwoValues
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
	Public WithEvents lblHeader2 As System.Windows.Forms.Label
	Public WithEvents lblHeader1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAskIntTwoValues))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdReset = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.lblHeader2 = New System.Windows.Forms.Label
		Me.lblHeader1 = New System.Windows.Forms.Label
		Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
		Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
		Me.CaptionImageList = New System.Windows.Forms.ImageList(Me.components)
		Me.cmdMinimum2 = New System.Windows.Forms.Button
		Me.cmdMaximum2 = New System.Windows.Forms.Button
		Me.cmdMaximum1 = New System.Windows.Forms.Button
		Me.cmdMinimum1 = New System.Windows.Forms.Button
		Me.lblHidden = New System.Windows.Forms.Label
		Me.CheckBox1 = New System.Windows.Forms.CheckBox
		CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.cmdReset.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReset.Image = CType(resources.GetObject("cmdReset.Image"), System.Drawing.Image)
		Me.cmdReset.Location = New System.Drawing.Point(16, 118)
		Me.cmdReset.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdReset.Name = "cmdReset"
		Me.cmdReset.Size = New System.Drawing.Size(108, 31)
		Me.cmdReset.TabIndex = 12
		Me.cmdReset.Text = "&Reset"
		Me.cmdReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.ToolTip1.SetToolTip(Me.cmdReset, "Reset both values to their original value")
		Me.cmdReset.UseVisualStyleBackColor = True
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(364, 118)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
		Me.cmdCancel.TabIndex = 9
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdCancel.UseVisualStyleBackColor = True
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(236, 118)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(108, 31)
		Me.cmdOK.TabIndex = 8
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdOK.UseVisualStyleBackColor = True
		Me.lblHeader2.BackColor = System.Drawing.Color.Transparent
		Me.lblHeader2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHeader2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHeader2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeader2.Location = New System.Drawing.Point(16, 66)
		Me.lblHeader2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblHeader2.Name = "lblHeader2"
		Me.lblHeader2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHeader2.Size = New System.Drawing.Size(120, 41)
		Me.lblHeader2.TabIndex = 4
		Me.lblHeader2.Text = "lblHeader2"
		Me.lblHeader1.BackColor = System.Drawing.Color.Transparent
		Me.lblHeader1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHeader1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHeader1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeader1.Location = New System.Drawing.Point(16, 17)
		Me.lblHeader1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblHeader1.Name = "lblHeader1"
		Me.lblHeader1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHeader1.Size = New System.Drawing.Size(120, 41)
		Me.lblHeader1.TabIndex = 0
		Me.lblHeader1.Text = "lblHeader1"
		Me.NumericUpDown1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.NumericUpDown1.Location = New System.Drawing.Point(144, 12)
		Me.NumericUpDown1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.NumericUpDown1.Name = "NumericUpDown1"
		Me.NumericUpDown1.Size = New System.Drawing.Size(127, 26)
		Me.NumericUpDown1.TabIndex = 10
		Me.NumericUpDown2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.NumericUpDown2.Location = New System.Drawing.Point(144, 63)
		Me.NumericUpDown2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.NumericUpDown2.Name = "NumericUpDown2"
		Me.NumericUpDown2.Size = New System.Drawing.Size(127, 26)
		Me.NumericUpDown2.TabIndex = 11
		Me.CaptionImageList.ImageStream = CType(resources.GetObject("CaptionImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.CaptionImageList.TransparentColor = System.Drawing.Color.Transparent
		Me.CaptionImageList.Images.SetKeyName(0, "AllAll16.ico")
		Me.cmdMinimum2.BackColor = System.Drawing.SystemColors.Control
		Me.cmdMinimum2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdMinimum2.Location = New System.Drawing.Point(279, 62)
		Me.cmdMinimum2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdMinimum2.Name = "cmdMinimum2"
		Me.cmdMinimum2.Size = New System.Drawing.Size(55, 31)
		Me.cmdMinimum2.TabIndex = 15
		Me.cmdMinimum2.TabStop = False
		Me.cmdMinimum2.Text = "Min"
		Me.cmdMinimum2.UseVisualStyleBackColor = True
		Me.cmdMaximum2.BackColor = System.Drawing.SystemColors.Control
		Me.cmdMaximum2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdMaximum2.Location = New System.Drawing.Point(332, 62)
		Me.cmdMaximum2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdMaximum2.Name = "cmdMaximum2"
		Me.cmdMaximum2.Size = New System.Drawing.Size(55, 31)
		Me.cmdMaximum2.TabIndex = 16
		Me.cmdMaximum2.TabStop = False
		Me.cmdMaximum2.Text = "Max"
		Me.cmdMaximum2.UseVisualStyleBackColor = True
		Me.cmdMaximum1.BackColor = System.Drawing.SystemColors.Control
		Me.cmdMaximum1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdMaximum1.Location = New System.Drawing.Point(332, 9)
		Me.cmdMaximum1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdMaximum1.Name = "cmdMaximum1"
		Me.cmdMaximum1.Size = New System.Drawing.Size(55, 31)
		Me.cmdMaximum1.TabIndex = 14
		Me.cmdMaximum1.TabStop = False
		Me.cmdMaximum1.Text = "Max"
		Me.cmdMaximum1.UseVisualStyleBackColor = True
		Me.cmdMinimum1.BackColor = System.Drawing.SystemColors.Control
		Me.cmdMinimum1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdMinimum1.Location = New System.Drawing.Point(279, 9)
		Me.cmdMinimum1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdMinimum1.Name = "cmdMinimum1"
		Me.cmdMinimum1.Size = New System.Drawing.Size(55, 31)
		Me.cmdMinimum1.TabIndex = 13
		Me.cmdMinimum1.TabStop = False
		Me.cmdMinimum1.Text = "Min"
		Me.cmdMinimum1.UseVisualStyleBackColor = True
		Me.lblHidden.AutoSize = True
		Me.lblHidden.Location = New System.Drawing.Point(408, 12)
		Me.lblHidden.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblHidden.Name = "lblHidden"
		Me.lblHidden.Size = New System.Drawing.Size(67, 17)
		Me.lblHidden.TabIndex = 17
		Me.lblHidden.Text = "lblHidden"
		Me.lblHidden.Visible = False
		Me.CheckBox1.AutoSize = True
		Me.CheckBox1.Location = New System.Drawing.Point(144, 96)
		Me.CheckBox1.Name = "CheckBox1"
		Me.CheckBox1.Size = New System.Drawing.Size(100, 21)
		Me.CheckBox1.TabIndex = 18
		Me.CheckBox1.Text = "CheckBox1"
		Me.CheckBox1.UseVisualStyleBackColor = True
		Me.CheckBox1.Visible = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(488, 164)
		Me.Controls.Add(Me.CheckBox1)
		Me.Controls.Add(Me.lblHidden)
		Me.Controls.Add(Me.cmdMinimum2)
		Me.Controls.Add(Me.cmdMaximum2)
		Me.Controls.Add(Me.cmdMaximum1)
		Me.Controls.Add(Me.cmdMinimum1)
		Me.Controls.Add(Me.cmdReset)
		Me.Controls.Add(Me.NumericUpDown2)
		Me.Controls.Add(Me.NumericUpDown1)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.lblHeader2)
		Me.Controls.Add(Me.lblHeader1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(136, 127)
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmAskIntTwoValues"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmAskIntTwoValues"
		CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
	Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdReset As System.Windows.Forms.Button
	Public WithEvents CaptionImageList As System.Windows.Forms.ImageList
	Friend WithEvents cmdMinimum2 As System.Windows.Forms.Button
	Friend WithEvents cmdMaximum2 As System.Windows.Forms.Button
	Friend WithEvents cmdMaximum1 As System.Windows.Forms.Button
	Friend WithEvents cmdMinimum1 As System.Windows.Forms.Button
	Friend WithEvents lblHidden As System.Windows.Forms.Label
	Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
#End Region
End Class
End Namespace
