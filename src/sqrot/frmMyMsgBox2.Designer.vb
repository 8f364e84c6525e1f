Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMyMsgBox2
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents chkBox As System.Windows.Forms.CheckBox
    Friend WithEvents cmdButton1 As System.Windows.Forms.Button
    Friend WithEvents cmdButton2 As System.Windows.Forms.Button
    Friend WithEvents cmdButton3 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.picIcon = New System.Windows.Forms.PictureBox
        Me.lblMessage = New System.Windows.Forms.Label
        Me.chkBox = New System.Windows.Forms.CheckBox
        Me.cmdButton1 = New System.Windows.Forms.Button
        Me.cmdButton2 = New System.Windows.Forms.Button
        Me.cmdButton3 = New System.Windows.Forms.Button
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picIcon
        '
        Me.picIcon.Location = New System.Drawing.Point(12, 12)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(32, 32)
        Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picIcon.TabStop = False
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(56, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(300, 32)
        Me.lblMessage.UseMnemonic = False
        '
        'chkBox
        '
        Me.chkBox.Location = New System.Drawing.Point(56, 56)
        Me.chkBox.Name = "chkBox"
        Me.chkBox.Size = New System.Drawing.Size(200, 20)
        Me.chkBox.TabIndex = 3
        '
        'cmdButton1
        '
        Me.cmdButton1.Location = New System.Drawing.Point(100, 88)
        Me.cmdButton1.Name = "cmdButton1"
        Me.cmdButton1.Size = New System.Drawing.Size(81, 25)
        Me.cmdButton1.TabIndex = 0
        Me.cmdButton1.UseVisualStyleBackColor = True
        '
        'cmdButton2
        '
        Me.cmdButton2.Location = New System.Drawing.Point(189, 88)
        Me.cmdButton2.Name = "cmdButton2"
        Me.cmdButton2.Size = New System.Drawing.Size(81, 25)
        Me.cmdButton2.TabIndex = 1
        Me.cmdButton2.UseVisualStyleBackColor = True
        '
        'cmdButton3
        '
        Me.cmdButton3.Location = New System.Drawing.Point(278, 88)
        Me.cmdButton3.Name = "cmdButton3"
        Me.cmdButton3.Size = New System.Drawing.Size(81, 25)
        Me.cmdButton3.TabIndex = 2
        Me.cmdButton3.UseVisualStyleBackColor = True
        '
        'frmMyMsgBox2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(372, 125)
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.chkBox)
        Me.Controls.Add(Me.cmdButton1)
        Me.Controls.Add(Me.cmdButton2)
        Me.Controls.Add(Me.cmdButton3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMyMsgBox2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmMyMsgBox2"
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
