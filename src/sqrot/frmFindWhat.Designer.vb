Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFindWhat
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
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdFindNext As System.Windows.Forms.Button
	Public WithEvents cmdFindPrevious As System.Windows.Forms.Button
	Public WithEvents comboSearchStr As System.Windows.Forms.ComboBox
	Public WithEvents lblFindWhat As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFindWhat))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdFindNext = New System.Windows.Forms.Button
        Me.cmdFindPrevious = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.comboSearchStr = New System.Windows.Forms.ComboBox
        Me.lblFindWhat = New System.Windows.Forms.Label
        Me.chkMatchCase = New System.Windows.Forms.CheckBox
        Me.LocalImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip
        Me.lblF5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdFindNext
        '
        Me.cmdFindNext.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFindNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFindNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFindNext.Image = CType(resources.GetObject("cmdFindNext.Image"), System.Drawing.Image)
        Me.cmdFindNext.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdFindNext.Location = New System.Drawing.Point(286, 44)
        Me.cmdFindNext.Name = "cmdFindNext"
        Me.cmdFindNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFindNext.Size = New System.Drawing.Size(81, 25)
        Me.cmdFindNext.TabIndex = 7
        Me.cmdFindNext.Text = " Find &Next"
        Me.cmdFindNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdFindNext, "Find next instance")
        Me.cmdFindNext.UseVisualStyleBackColor = True
        '
        'cmdFindPrevious
        '
        Me.cmdFindPrevious.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFindPrevious.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFindPrevious.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFindPrevious.Image = CType(resources.GetObject("cmdFindPrevious.Image"), System.Drawing.Image)
        Me.cmdFindPrevious.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFindPrevious.Location = New System.Drawing.Point(190, 44)
        Me.cmdFindPrevious.Name = "cmdFindPrevious"
        Me.cmdFindPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFindPrevious.Size = New System.Drawing.Size(81, 25)
        Me.cmdFindPrevious.TabIndex = 6
        Me.cmdFindPrevious.Text = " Find &Prev"
        Me.cmdFindPrevious.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdFindPrevious, "Find previous instance")
        Me.cmdFindPrevious.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(382, 44)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel search and close this dialog box")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'comboSearchStr
        '
        Me.comboSearchStr.BackColor = System.Drawing.SystemColors.Window
        Me.comboSearchStr.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboSearchStr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboSearchStr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboSearchStr.Location = New System.Drawing.Point(79, 8)
        Me.comboSearchStr.Name = "comboSearchStr"
        Me.comboSearchStr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboSearchStr.Size = New System.Drawing.Size(287, 24)
        Me.comboSearchStr.TabIndex = 1
        Me.comboSearchStr.Text = "comboSearchStr"
        '
        'lblFindWhat
        '
        Me.lblFindWhat.BackColor = System.Drawing.Color.Transparent
        Me.lblFindWhat.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFindWhat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFindWhat.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFindWhat.Location = New System.Drawing.Point(10, 13)
        Me.lblFindWhat.Name = "lblFindWhat"
        Me.lblFindWhat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFindWhat.Size = New System.Drawing.Size(72, 17)
        Me.lblFindWhat.TabIndex = 0
        Me.lblFindWhat.Text = "&Find what:"
        '
        'chkMatchCase
        '
        Me.chkMatchCase.AutoSize = True
        Me.chkMatchCase.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkMatchCase.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.chkMatchCase.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.chkMatchCase.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.chkMatchCase.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.chkMatchCase.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMatchCase.Location = New System.Drawing.Point(35, 52)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.Size = New System.Drawing.Size(82, 17)
        Me.chkMatchCase.TabIndex = 5
        Me.chkMatchCase.Text = "&Match case"
        Me.chkMatchCase.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkMatchCase.UseVisualStyleBackColor = True
        '
        'LocalImageList
        '
        Me.LocalImageList.ImageStream = CType(resources.GetObject("LocalImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LocalImageList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LocalImageList.Images.SetKeyName(0, "remove_from_grid16.ico")
        Me.LocalImageList.Images.SetKeyName(1, "sort16.ico")
        Me.LocalImageList.Images.SetKeyName(2, "Clear16.ico")
        '
        'Toolbar1
        '
        Me.Toolbar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Toolbar1.Dock = System.Windows.Forms.DockStyle.None
        Me.Toolbar1.Location = New System.Drawing.Point(382, 8)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(111, 25)
        Me.Toolbar1.TabIndex = 11
        Me.Toolbar1.Text = "ToolStrip1"
        '
        'lblF5
        '
        Me.lblF5.AutoSize = True
        Me.lblF5.BackColor = System.Drawing.Color.Transparent
        Me.lblF5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF5.Location = New System.Drawing.Point(10, 53)
        Me.lblF5.Name = "lblF5"
        Me.lblF5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF5.Size = New System.Drawing.Size(19, 13)
        Me.lblF5.TabIndex = 114
        Me.lblF5.Text = "F5"
        Me.lblF5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmFindWhat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(479, 83)
        Me.Controls.Add(Me.lblF5)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.chkMatchCase)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdFindNext)
        Me.Controls.Add(Me.cmdFindPrevious)
        Me.Controls.Add(Me.comboSearchStr)
        Me.Controls.Add(Me.lblFindWhat)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 15)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFindWhat"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Find"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkMatchCase As System.Windows.Forms.CheckBox
    Public WithEvents LocalImageList As System.Windows.Forms.ImageList
    Friend WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Public WithEvents lblF5 As System.Windows.Forms.Label
#End Region
End Class
End Namespace
