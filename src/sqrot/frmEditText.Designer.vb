Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmEditText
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
	Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents lblPrompt As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditText))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.lblPrompt = New System.Windows.Forms.Label
		Me.cmdReset = New System.Windows.Forms.Button
		Me.cmdDefault = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdUndoAll = New System.Windows.Forms.Button
		Me.lblMaxNChar = New System.Windows.Forms.Label
		Me.ImageList1 = New System.Windows.Forms.ImageList
		Me.lblNChar = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(16, 48)
		Me.Text1.MaxLength = 0
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(203, 22)
		Me.Text1.TabIndex = 1
		Me.Text1.Text = "Text1"
		Me.lblPrompt.BackColor = System.Drawing.Color.Transparent
		Me.lblPrompt.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPrompt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPrompt.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblPrompt.Location = New System.Drawing.Point(16, 8)
		Me.lblPrompt.Name = "lblPrompt"
		Me.lblPrompt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPrompt.Size = New System.Drawing.Size(297, 32)
		Me.lblPrompt.TabIndex = 0
		Me.lblPrompt.Text = "lblPrompt"
		Me.cmdReset.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReset.Image = CType(resources.GetObject("cmdReset.Image"), System.Drawing.Image)
		Me.cmdReset.Location = New System.Drawing.Point(2, 88)
		Me.cmdReset.Name = "cmdReset"
		Me.cmdReset.Size = New System.Drawing.Size(81, 25)
		Me.cmdReset.TabIndex = 4
		Me.cmdReset.Text = " &Reset"
		Me.cmdReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdReset.UseVisualStyleBackColor = True
		Me.cmdDefault.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDefault.Image = CType(resources.GetObject("cmdDefault.Image"), System.Drawing.Image)
		Me.cmdDefault.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdDefault.Location = New System.Drawing.Point(89, 88)
		Me.cmdDefault.Name = "cmdDefault"
		Me.cmdDefault.Size = New System.Drawing.Size(81, 25)
		Me.cmdDefault.TabIndex = 5
		Me.cmdDefault.Text = " &Default"
		Me.cmdDefault.UseVisualStyleBackColor = True
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(232, 88)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(81, 25)
		Me.cmdOK.TabIndex = 7
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(319, 88)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
		Me.cmdCancel.TabIndex = 8
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		Me.cmdUndoAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUndoAll.Image = CType(resources.GetObject("cmdUndoAll.Image"), System.Drawing.Image)
		Me.cmdUndoAll.Location = New System.Drawing.Point(145, 88)
		Me.cmdUndoAll.Name = "cmdUndoAll"
		Me.cmdUndoAll.Size = New System.Drawing.Size(81, 25)
		Me.cmdUndoAll.TabIndex = 6
		Me.cmdUndoAll.Text = " &Undo All"
		Me.cmdUndoAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdUndoAll.UseVisualStyleBackColor = True
		Me.lblMaxNChar.AutoSize = True
		Me.lblMaxNChar.BackColor = System.Drawing.Color.Transparent
		Me.lblMaxNChar.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMaxNChar.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblMaxNChar.Location = New System.Drawing.Point(264, 53)
		Me.lblMaxNChar.Name = "lblMaxNChar"
		Me.lblMaxNChar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMaxNChar.Size = New System.Drawing.Size(67, 13)
		Me.lblMaxNChar.TabIndex = 2
		Me.lblMaxNChar.Text = "lblMaxNChar"
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageList1.Images.SetKeyName(0, "Find16.ico")
		Me.ImageList1.Images.SetKeyName(1, "Database16.ico")
		Me.ImageList1.Images.SetKeyName(2, "Sun16.ico")
		Me.ImageList1.Images.SetKeyName(3, "Edit16.ico")
		Me.ImageList1.Images.SetKeyName(4, "AddNote16.ico")
		Me.ImageList1.Images.SetKeyName(5, "replace16.ico")
		Me.ImageList1.Images.SetKeyName(6, "EditName16.ico")
		Me.ImageList1.Images.SetKeyName(7, "Tag16.ico")
		Me.lblNChar.AutoSize = True
		Me.lblNChar.BackColor = System.Drawing.Color.Transparent
		Me.lblNChar.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNChar.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblNChar.Location = New System.Drawing.Point(264, 66)
		Me.lblNChar.Name = "lblNChar"
		Me.lblNChar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNChar.Size = New System.Drawing.Size(47, 13)
		Me.lblNChar.TabIndex = 3
		Me.lblNChar.Text = "lblNChar"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(412, 112)
		Me.Controls.Add(lblNChar)
		Me.Controls.Add(cmdUndoAll)
		Me.Controls.Add(lblMaxNChar)
		Me.Controls.Add(Text1)
		Me.Controls.Add(lblPrompt)
		Me.Controls.Add(cmdReset)
		Me.Controls.Add(cmdDefault)
		Me.Controls.Add(cmdOK)
		Me.Controls.Add(cmdCancel)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(482, 92)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmEditText"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "frmEditText"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
	Friend WithEvents cmdReset As System.Windows.Forms.Button
	Friend WithEvents cmdDefault As System.Windows.Forms.Button
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents cmdUndoAll As System.Windows.Forms.Button
	Public WithEvents lblMaxNChar As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents lblNChar As System.Windows.Forms.Label
#End Region
End Class
End Namespace
