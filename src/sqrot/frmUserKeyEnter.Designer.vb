Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserKeyEnter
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
        Me.lblProgramName = New System.Windows.Forms.Label
        Me.lblUserKey = New System.Windows.Forms.Label
        Me.txtUserKey = New System.Windows.Forms.MaskedTextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblProgramName
        '
        Me.lblProgramName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgramName.Location = New System.Drawing.Point(12, 12)
        Me.lblProgramName.Name = "lblProgramName"
        Me.lblProgramName.Size = New System.Drawing.Size(376, 23)
        Me.lblProgramName.TabIndex = 0
        Me.lblProgramName.Text = "lblProgramName"
        Me.lblProgramName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblUserKey
        '
        Me.lblUserKey.AutoSize = True
        Me.lblUserKey.Location = New System.Drawing.Point(40, 59)
        Me.lblUserKey.Name = "lblUserKey"
        Me.lblUserKey.Size = New System.Drawing.Size(67, 17)
        Me.lblUserKey.TabIndex = 1
        Me.lblUserKey.Text = "User Key:"
        '
        'txtUserKey
        '
        Me.txtUserKey.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserKey.Location = New System.Drawing.Point(130, 55)
        Me.txtUserKey.Mask = "&&&&-&&&&-&&&&"
        Me.txtUserKey.Name = "txtUserKey"
        Me.txtUserKey.Size = New System.Drawing.Size(180, 30)
        Me.txtUserKey.TabIndex = 2
        Me.txtUserKey.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(88, 104)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 28)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(210, 104)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 28)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmUserKeyEnter
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 148)
        Me.Controls.Add(Me.lblProgramName)
        Me.Controls.Add(Me.lblUserKey)
        Me.Controls.Add(Me.txtUserKey)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserKeyEnter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmUserKeyEnter"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProgramName As System.Windows.Forms.Label
    Friend WithEvents lblUserKey As System.Windows.Forms.Label
    Friend WithEvents txtUserKey As System.Windows.Forms.MaskedTextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
End Namespace
