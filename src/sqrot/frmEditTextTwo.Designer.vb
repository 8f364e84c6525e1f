Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTextTwo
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
	Public WithEvents txtOne As System.Windows.Forms.TextBox
	Public WithEvents lblHeaderOne As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditTextTwo))
		Me.txtOne = New System.Windows.Forms.TextBox()
		Me.lblHeaderOne = New System.Windows.Forms.Label()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.txtTwo = New System.Windows.Forms.TextBox()
		Me.lblHeaderTwo = New System.Windows.Forms.Label()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.cmdReset = New System.Windows.Forms.Button()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.lblMaxOne = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'txtOne
		'
		Me.txtOne.AcceptsReturn = True
		Me.txtOne.BackColor = System.Drawing.SystemColors.Window
		Me.txtOne.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtOne.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtOne.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtOne.Location = New System.Drawing.Point(128, 17)
		Me.txtOne.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtOne.MaxLength = 0
		Me.txtOne.Name = "txtOne"
		Me.txtOne.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtOne.Size = New System.Drawing.Size(384, 26)
		Me.txtOne.TabIndex = 1
		Me.txtOne.Text = "txtOne"
		'
		'lblHeaderOne
		'
		Me.lblHeaderOne.BackColor = System.Drawing.Color.Transparent
		Me.lblHeaderOne.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHeaderOne.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHeaderOne.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeaderOne.Location = New System.Drawing.Point(16, 23)
		Me.lblHeaderOne.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblHeaderOne.Name = "lblHeaderOne"
		Me.lblHeaderOne.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHeaderOne.Size = New System.Drawing.Size(116, 21)
		Me.lblHeaderOne.TabIndex = 0
		Me.lblHeaderOne.Text = "lblHeaderOne"
		'
		'cmdOK
		'
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(277, 108)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(108, 31)
		Me.cmdOK.TabIndex = 5
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(405, 108)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
		Me.cmdCancel.TabIndex = 6
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'txtTwo
		'
		Me.txtTwo.AcceptsReturn = True
		Me.txtTwo.BackColor = System.Drawing.SystemColors.Window
		Me.txtTwo.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTwo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTwo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTwo.Location = New System.Drawing.Point(128, 52)
		Me.txtTwo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtTwo.MaxLength = 0
		Me.txtTwo.Name = "txtTwo"
		Me.txtTwo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTwo.Size = New System.Drawing.Size(384, 26)
		Me.txtTwo.TabIndex = 3
		Me.txtTwo.Text = "txtTwo"
		'
		'lblHeaderTwo
		'
		Me.lblHeaderTwo.BackColor = System.Drawing.Color.Transparent
		Me.lblHeaderTwo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHeaderTwo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHeaderTwo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblHeaderTwo.Location = New System.Drawing.Point(16, 58)
		Me.lblHeaderTwo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblHeaderTwo.Name = "lblHeaderTwo"
		Me.lblHeaderTwo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHeaderTwo.Size = New System.Drawing.Size(116, 21)
		Me.lblHeaderTwo.TabIndex = 2
		Me.lblHeaderTwo.Text = "lblHeaderTwo"
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ImageList1.Images.SetKeyName(0, "")
		Me.ImageList1.Images.SetKeyName(1, "")
		'
		'cmdReset
		'
		Me.cmdReset.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReset.Image = CType(resources.GetObject("cmdReset.Image"), System.Drawing.Image)
		Me.cmdReset.Location = New System.Drawing.Point(20, 108)
		Me.cmdReset.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdReset.Name = "cmdReset"
		Me.cmdReset.Size = New System.Drawing.Size(108, 31)
		Me.cmdReset.TabIndex = 7
		Me.cmdReset.Text = "&Reset"
		Me.cmdReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.ToolTip1.SetToolTip(Me.cmdReset, "Reset both values to their original value")
		Me.cmdReset.UseVisualStyleBackColor = True
		'
		'lblMaxOne
		'
		Me.lblMaxOne.AutoSize = True
		Me.lblMaxOne.BackColor = System.Drawing.Color.Transparent
		Me.lblMaxOne.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMaxOne.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblMaxOne.Location = New System.Drawing.Point(136, 94)
		Me.lblMaxOne.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblMaxOne.Name = "lblMaxOne"
		Me.lblMaxOne.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMaxOne.Size = New System.Drawing.Size(74, 17)
		Me.lblMaxOne.TabIndex = 8
		Me.lblMaxOne.Text = "lblMaxOne"
		Me.lblMaxOne.Visible = False
		'
		'frmEditTextTwo
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(532, 158)
		Me.Controls.Add(Me.lblMaxOne)
		Me.Controls.Add(Me.cmdReset)
		Me.Controls.Add(Me.txtTwo)
		Me.Controls.Add(Me.lblHeaderTwo)
		Me.Controls.Add(Me.txtOne)
		Me.Controls.Add(Me.lblHeaderOne)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(482, 92)
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmEditTextTwo"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Edit Two Text Strings"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents txtTwo As System.Windows.Forms.TextBox
	Public WithEvents lblHeaderTwo As System.Windows.Forms.Label
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents cmdReset As System.Windows.Forms.Button
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lblMaxOne As System.Windows.Forms.Label
#End Region 
End Class
End Namespace
