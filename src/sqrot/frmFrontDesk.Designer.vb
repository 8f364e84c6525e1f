Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFrontDesk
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
        Me.lblWebRotationId = New System.Windows.Forms.Label
        Me.txtWebRotationId = New System.Windows.Forms.TextBox
        Me.lblWebPassword = New System.Windows.Forms.Label
        Me.txtWebPassword = New System.Windows.Forms.TextBox
        Me.lblGlobalId = New System.Windows.Forms.Label
        Me.txtGlobalId = New System.Windows.Forms.TextBox
        Me.cmdCheckIn = New System.Windows.Forms.Button
        Me.lstCheckedIn = New System.Windows.Forms.ListBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblWebRotationId
        '
        Me.lblWebRotationId.AutoSize = True
        Me.lblWebRotationId.Location = New System.Drawing.Point(12, 15)
        Me.lblWebRotationId.Name = "lblWebRotationId"
        Me.lblWebRotationId.Size = New System.Drawing.Size(150, 17)
        Me.lblWebRotationId.TabIndex = 0
        Me.lblWebRotationId.Text = "Web rotation number:"
        '
        'txtWebRotationId
        '
        Me.txtWebRotationId.Location = New System.Drawing.Point(180, 12)
        Me.txtWebRotationId.Name = "txtWebRotationId"
        Me.txtWebRotationId.Size = New System.Drawing.Size(100, 22)
        Me.txtWebRotationId.TabIndex = 1
        '
        'lblWebPassword
        '
        Me.lblWebPassword.AutoSize = True
        Me.lblWebPassword.Location = New System.Drawing.Point(12, 45)
        Me.lblWebPassword.Name = "lblWebPassword"
        Me.lblWebPassword.Size = New System.Drawing.Size(150, 17)
        Me.lblWebPassword.TabIndex = 2
        Me.lblWebPassword.Text = "Web password:"
        '
        'txtWebPassword
        '
        Me.txtWebPassword.Location = New System.Drawing.Point(180, 42)
        Me.txtWebPassword.Name = "txtWebPassword"
        Me.txtWebPassword.Size = New System.Drawing.Size(100, 22)
        Me.txtWebPassword.TabIndex = 3
        Me.txtWebPassword.UseSystemPasswordChar = True
        '
        'lblGlobalId
        '
        Me.lblGlobalId.AutoSize = True
        Me.lblGlobalId.Location = New System.Drawing.Point(12, 85)
        Me.lblGlobalId.Name = "lblGlobalId"
        Me.lblGlobalId.Size = New System.Drawing.Size(150, 17)
        Me.lblGlobalId.TabIndex = 4
        Me.lblGlobalId.Text = "Scan badge or Global ID:"
        '
        'txtGlobalId
        '
        Me.txtGlobalId.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGlobalId.Location = New System.Drawing.Point(180, 80)
        Me.txtGlobalId.Name = "txtGlobalId"
        Me.txtGlobalId.Size = New System.Drawing.Size(180, 30)
        Me.txtGlobalId.TabIndex = 5
        '
        'cmdCheckIn
        '
        Me.cmdCheckIn.Location = New System.Drawing.Point(372, 80)
        Me.cmdCheckIn.Name = "cmdCheckIn"
        Me.cmdCheckIn.Size = New System.Drawing.Size(100, 30)
        Me.cmdCheckIn.TabIndex = 6
        Me.cmdCheckIn.Text = "Check in"
        Me.cmdCheckIn.UseVisualStyleBackColor = True
        '
        'lstCheckedIn
        '
        Me.lstCheckedIn.IntegralHeight = False
        Me.lstCheckedIn.Location = New System.Drawing.Point(12, 122)
        Me.lstCheckedIn.Name = "lstCheckedIn"
        Me.lstCheckedIn.Size = New System.Drawing.Size(460, 240)
        Me.lstCheckedIn.TabIndex = 7
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(372, 374)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(100, 28)
        Me.cmdClose.TabIndex = 8
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmFrontDesk
        '
        Me.AcceptButton = Me.cmdCheckIn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 414)
        Me.Controls.Add(Me.lblWebRotationId)
        Me.Controls.Add(Me.txtWebRotationId)
        Me.Controls.Add(Me.lblWebPassword)
        Me.Controls.Add(Me.txtWebPassword)
        Me.Controls.Add(Me.lblGlobalId)
        Me.Controls.Add(Me.txtGlobalId)
        Me.Controls.Add(Me.cmdCheckIn)
        Me.Controls.Add(Me.lstCheckedIn)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFrontDesk"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmFrontDesk"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblWebRotationId As System.Windows.Forms.Label
    Friend WithEvents txtWebRotationId As System.Windows.Forms.TextBox
    Friend WithEvents lblWebPassword As System.Windows.Forms.Label
    Friend WithEvents txtWebPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblGlobalId As System.Windows.Forms.Label
    Friend WithEvents txtGlobalId As System.Windows.Forms.TextBox
    Friend WithEvents cmdCheckIn As System.Windows.Forms.Button
    Friend WithEvents lstCheckedIn As System.Windows.Forms.ListBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
End Namespace
