Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmTipSelect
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
	Public WithEvents comboTip As System.Windows.Forms.ComboBox
	Public WithEvents lblTipRange As System.Windows.Forms.Label
	Public WithEvents lblTipHeader As System.Windows.Forms.Label
	Public WithEvents lblHelp As System.Windows.Forms.Label
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip
        Me.comboTip = New System.Windows.Forms.ComboBox
        Me.lblTipRange = New System.Windows.Forms.Label
        Me.lblTipHeader = New System.Windows.Forms.Label
        Me.lblHelp = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'comboTip
        '
        Me.comboTip.BackColor = System.Drawing.SystemColors.Window
        Me.comboTip.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboTip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboTip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboTip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboTip.Location = New System.Drawing.Point(129, 43)
        Me.comboTip.Margin = New System.Windows.Forms.Padding(4)
        Me.comboTip.Name = "comboTip"
        Me.comboTip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboTip.Size = New System.Drawing.Size(107, 28)
        Me.comboTip.TabIndex = 2
        '
        'lblTipRange
        '
        Me.lblTipRange.AutoSize = True
        Me.lblTipRange.BackColor = System.Drawing.Color.Transparent
        Me.lblTipRange.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipRange.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTipRange.Location = New System.Drawing.Point(245, 49)
        Me.lblTipRange.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipRange.Name = "lblTipRange"
        Me.lblTipRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipRange.Size = New System.Drawing.Size(97, 20)
        Me.lblTipRange.TabIndex = 3
        Me.lblTipRange.Text = "lblTipRange"
        '
        'lblTipHeader
        '
        Me.lblTipHeader.AutoSize = True
        Me.lblTipHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblTipHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTipHeader.Location = New System.Drawing.Point(11, 49)
        Me.lblTipHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipHeader.Name = "lblTipHeader"
        Me.lblTipHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipHeader.Size = New System.Drawing.Size(101, 17)
        Me.lblTipHeader.TabIndex = 1
        Me.lblTipHeader.Text = "lblTipHeader"
        '
        'lblHelp
        '
        Me.lblHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHelp.Location = New System.Drawing.Point(11, 10)
        Me.lblHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp.Size = New System.Drawing.Size(345, 30)
        Me.lblHelp.TabIndex = 0
        Me.lblHelp.Text = "lblHelp"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(241, 111)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(113, 111)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(108, 31)
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'frmTipSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(365, 156)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.comboTip)
        Me.Controls.Add(Me.lblTipRange)
        Me.Controls.Add(Me.lblTipHeader)
        Me.Controls.Add(Me.lblHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTipSelect"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmTipSelect"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
#End Region
End Class
End Namespace
