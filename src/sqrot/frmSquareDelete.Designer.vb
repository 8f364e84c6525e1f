Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSquareDelete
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
	Public WithEvents lblHeaderName As System.Windows.Forms.Label
	Public WithEvents lblHeaderRole As System.Windows.Forms.Label
	Public WithEvents lblHeaderStatus As System.Windows.Forms.Label
    Public WithEvents frameCouples As System.Windows.Forms.GroupBox
    Public WithEvents comboSquare As System.Windows.Forms.ComboBox
    Public WithEvents comboTip As System.Windows.Forms.ComboBox
	Public WithEvents lblSquareRange As System.Windows.Forms.Label
	Public WithEvents lblTipRange As System.Windows.Forms.Label
	Public WithEvents lblSquareHeader As System.Windows.Forms.Label
	Public WithEvents lblTipHeader As System.Windows.Forms.Label
	Public WithEvents lblHelp As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip
        Me.frameCouples = New System.Windows.Forms.GroupBox
        Me.lblHeaderName = New System.Windows.Forms.Label
        Me.lblHeaderRole = New System.Windows.Forms.Label
        Me.lblHeaderStatus = New System.Windows.Forms.Label
        Me.comboSquare = New System.Windows.Forms.ComboBox
        Me.comboTip = New System.Windows.Forms.ComboBox
        Me.lblSquareRange = New System.Windows.Forms.Label
        Me.lblTipRange = New System.Windows.Forms.Label
        Me.lblSquareHeader = New System.Windows.Forms.Label
        Me.lblTipHeader = New System.Windows.Forms.Label
        Me.lblHelp = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.frameCouples.SuspendLayout()
        Me.SuspendLayout()
        '
        'frameCouples
        '
        Me.frameCouples.BackColor = System.Drawing.SystemColors.Control
        Me.frameCouples.Controls.Add(lblHeaderName)
        Me.frameCouples.Controls.Add(lblHeaderRole)
        Me.frameCouples.Controls.Add(lblHeaderStatus)
        Me.frameCouples.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameCouples.Location = New System.Drawing.Point(11, 98)
        Me.frameCouples.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.frameCouples.Name = "frameCouples"
        Me.frameCouples.Padding = New System.Windows.Forms.Padding(0)
        Me.frameCouples.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameCouples.Size = New System.Drawing.Size(481, 375)
        Me.frameCouples.TabIndex = 7
        Me.frameCouples.TabStop = False
        '
        'lblHeaderName
        '
        Me.lblHeaderName.AutoSize = True
        Me.lblHeaderName.BackColor = System.Drawing.SystemColors.Control
        Me.lblHeaderName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHeaderName.Location = New System.Drawing.Point(267, 20)
        Me.lblHeaderName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderName.Name = "lblHeaderName"
        Me.lblHeaderName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderName.Size = New System.Drawing.Size(49, 17)
        Me.lblHeaderName.TabIndex = 2
        Me.lblHeaderName.Text = "Name"
        '
        'lblHeaderRole
        '
        Me.lblHeaderRole.AutoSize = True
        Me.lblHeaderRole.BackColor = System.Drawing.SystemColors.Control
        Me.lblHeaderRole.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderRole.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderRole.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHeaderRole.Location = New System.Drawing.Point(216, 20)
        Me.lblHeaderRole.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderRole.Name = "lblHeaderRole"
        Me.lblHeaderRole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderRole.Size = New System.Drawing.Size(41, 17)
        Me.lblHeaderRole.TabIndex = 1
        Me.lblHeaderRole.Text = "Role"
        '
        'lblHeaderStatus
        '
        Me.lblHeaderStatus.AutoSize = True
        Me.lblHeaderStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblHeaderStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderStatus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHeaderStatus.Location = New System.Drawing.Point(21, 20)
        Me.lblHeaderStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderStatus.Name = "lblHeaderStatus"
        Me.lblHeaderStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderStatus.Size = New System.Drawing.Size(135, 17)
        Me.lblHeaderStatus.TabIndex = 0
        Me.lblHeaderStatus.Text = "New status for tip"
        '
        'comboSquare
        '
        Me.comboSquare.BackColor = System.Drawing.SystemColors.Window
        Me.comboSquare.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboSquare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboSquare.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboSquare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboSquare.Location = New System.Drawing.Point(327, 49)
        Me.comboSquare.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.comboSquare.Name = "comboSquare"
        Me.comboSquare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboSquare.Size = New System.Drawing.Size(71, 28)
        Me.comboSquare.TabIndex = 5
        '
        'comboTip
        '
        Me.comboTip.BackColor = System.Drawing.SystemColors.Window
        Me.comboTip.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboTip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboTip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboTip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboTip.Location = New System.Drawing.Point(63, 49)
        Me.comboTip.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.comboTip.Name = "comboTip"
        Me.comboTip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboTip.Size = New System.Drawing.Size(71, 28)
        Me.comboTip.TabIndex = 2
        '
        'lblSquareRange
        '
        Me.lblSquareRange.AutoSize = True
        Me.lblSquareRange.BackColor = System.Drawing.Color.Transparent
        Me.lblSquareRange.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSquareRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSquareRange.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSquareRange.Location = New System.Drawing.Point(407, 55)
        Me.lblSquareRange.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSquareRange.Name = "lblSquareRange"
        Me.lblSquareRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSquareRange.Size = New System.Drawing.Size(127, 20)
        Me.lblSquareRange.TabIndex = 6
        Me.lblSquareRange.Text = "lblSquareRange"
        '
        'lblTipRange
        '
        Me.lblTipRange.AutoSize = True
        Me.lblTipRange.BackColor = System.Drawing.Color.Transparent
        Me.lblTipRange.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipRange.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTipRange.Location = New System.Drawing.Point(143, 55)
        Me.lblTipRange.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipRange.Name = "lblTipRange"
        Me.lblTipRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipRange.Size = New System.Drawing.Size(97, 20)
        Me.lblTipRange.TabIndex = 3
        Me.lblTipRange.Text = "lblTipRange"
        '
        'lblSquareHeader
        '
        Me.lblSquareHeader.AutoSize = True
        Me.lblSquareHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblSquareHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSquareHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSquareHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSquareHeader.Location = New System.Drawing.Point(256, 55)
        Me.lblSquareHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSquareHeader.Name = "lblSquareHeader"
        Me.lblSquareHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSquareHeader.Size = New System.Drawing.Size(60, 17)
        Me.lblSquareHeader.TabIndex = 4
        Me.lblSquareHeader.Text = "&Square"
        '
        'lblTipHeader
        '
        Me.lblTipHeader.AutoSize = True
        Me.lblTipHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblTipHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTipHeader.Location = New System.Drawing.Point(21, 55)
        Me.lblTipHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipHeader.Name = "lblTipHeader"
        Me.lblTipHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipHeader.Size = New System.Drawing.Size(31, 17)
        Me.lblTipHeader.TabIndex = 1
        Me.lblTipHeader.Text = "&Tip"
        '
        'lblHelp
        '
        Me.lblHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHelp.Location = New System.Drawing.Point(11, 10)
        Me.lblHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp.Size = New System.Drawing.Size(484, 30)
        Me.lblHelp.TabIndex = 0
        Me.lblHelp.Text = "lblHelp"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(384, 497)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(180, 497)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(184, 31)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "Delete this Square"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'frmSquareDelete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(511, 543)
        Me.Controls.Add(cmdCancel)
        Me.Controls.Add(cmdOK)
        Me.Controls.Add(frameCouples)
        Me.Controls.Add(comboSquare)
        Me.Controls.Add(comboTip)
        Me.Controls.Add(lblSquareRange)
        Me.Controls.Add(lblTipRange)
        Me.Controls.Add(lblSquareHeader)
        Me.Controls.Add(lblTipHeader)
        Me.Controls.Add(lblHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSquareDelete"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Delete A Square From A Tip"
        Me.frameCouples.ResumeLayout(False)
        Me.frameCouples.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
#End Region 
End Class
End Namespace
