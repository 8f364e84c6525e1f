Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmScannerEmulator
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.comboDancer = New System.Windows.Forms.ComboBox
        Me.cmdScanDancer = New System.Windows.Forms.Button
        Me.comboFunction = New System.Windows.Forms.ComboBox
        Me.cmdScanFunction = New System.Windows.Forms.Button
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.cmdScanCode = New System.Windows.Forms.Button
        Me.lblLastScan = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'comboDancer
        '
        Me.comboDancer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboDancer.Location = New System.Drawing.Point(12, 12)
        Me.comboDancer.Size = New System.Drawing.Size(260, 24)
        Me.comboDancer.Name = "comboDancer"
        Me.comboDancer.TabIndex = 0
        '
        'cmdScanDancer
        '
        Me.cmdScanDancer.Location = New System.Drawing.Point(280, 10)
        Me.cmdScanDancer.Size = New System.Drawing.Size(120, 28)
        Me.cmdScanDancer.Text = "Scan &Dancer"
        Me.cmdScanDancer.UseVisualStyleBackColor = True
        Me.cmdScanDancer.Name = "cmdScanDancer"
        Me.cmdScanDancer.TabIndex = 1
        '
        'comboFunction
        '
        Me.comboFunction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFunction.Location = New System.Drawing.Point(12, 46)
        Me.comboFunction.Size = New System.Drawing.Size(260, 24)
        Me.comboFunction.Name = "comboFunction"
        Me.comboFunction.TabIndex = 2
        '
        'cmdScanFunction
        '
        Me.cmdScanFunction.Location = New System.Drawing.Point(280, 44)
        Me.cmdScanFunction.Size = New System.Drawing.Size(120, 28)
        Me.cmdScanFunction.Text = "Scan &Function"
        Me.cmdScanFunction.UseVisualStyleBackColor = True
        Me.cmdScanFunction.Name = "cmdScanFunction"
        Me.cmdScanFunction.TabIndex = 3
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(12, 80)
        Me.txtCode.Size = New System.Drawing.Size(260, 22)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.TabIndex = 4
        '
        'cmdScanCode
        '
        Me.cmdScanCode.Location = New System.Drawing.Point(280, 78)
        Me.cmdScanCode.Size = New System.Drawing.Size(120, 28)
        Me.cmdScanCode.Text = "Scan &Code"
        Me.cmdScanCode.UseVisualStyleBackColor = True
        Me.cmdScanCode.Name = "cmdScanCode"
        Me.cmdScanCode.TabIndex = 5
        '
        'lblLastScan
        '
        Me.lblLastScan.AutoSize = True
        Me.lblLastScan.Location = New System.Drawing.Point(12, 116)
        Me.lblLastScan.Text = "lblLastScan"
        Me.lblLastScan.Name = "lblLastScan"
        Me.lblLastScan.TabIndex = 6
        '
        'frmScannerEmulator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(412, 144)
        Me.Controls.Add(Me.comboDancer)
        Me.Controls.Add(Me.cmdScanDancer)
        Me.Controls.Add(Me.comboFunction)
        Me.Controls.Add(Me.cmdScanFunction)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.cmdScanCode)
        Me.Controls.Add(Me.lblLastScan)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Scanner Emulator"
        Me.Name = "frmScannerEmulator"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents comboDancer As System.Windows.Forms.ComboBox
    Friend WithEvents cmdScanDancer As System.Windows.Forms.Button
    Friend WithEvents comboFunction As System.Windows.Forms.ComboBox
    Friend WithEvents cmdScanFunction As System.Windows.Forms.Button
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents cmdScanCode As System.Windows.Forms.Button
    Friend WithEvents lblLastScan As System.Windows.Forms.Label
End Class
End Namespace
