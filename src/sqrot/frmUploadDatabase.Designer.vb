Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUploadDatabase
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
      Me.lblHeaderUsername = New System.Windows.Forms.Label()
      Me.lblDatabaseHeader = New System.Windows.Forms.Label()
      Me.lblRotationHeader = New System.Windows.Forms.Label()
      Me.lblReason = New System.Windows.Forms.Label()
      Me.lblEmail = New System.Windows.Forms.Label()
      Me.cmdUpload = New System.Windows.Forms.Button()
      Me.cmdCancel = New System.Windows.Forms.Button()
      Me.lblUserName = New System.Windows.Forms.Label()
      Me.txtReason = New System.Windows.Forms.TextBox()
      Me.txtEmail = New System.Windows.Forms.TextBox()
      Me.lblDatabase = New System.Windows.Forms.Label()
      Me.lblRotation = New System.Windows.Forms.Label()
      Me.SuspendLayout()
      '
      'lblHeaderUsername
      '
      Me.lblHeaderUsername.AutoSize = True
      Me.lblHeaderUsername.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblHeaderUsername.Location = New System.Drawing.Point(24, 21)
      Me.lblHeaderUsername.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblHeaderUsername.Name = "lblHeaderUsername"
      Me.lblHeaderUsername.Size = New System.Drawing.Size(42, 17)
      Me.lblHeaderUsername.TabIndex = 0
      Me.lblHeaderUsername.Text = "User"
      '
      'lblDatabaseHeader
      '
      Me.lblDatabaseHeader.AutoSize = True
      Me.lblDatabaseHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblDatabaseHeader.Location = New System.Drawing.Point(24, 59)
      Me.lblDatabaseHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblDatabaseHeader.Name = "lblDatabaseHeader"
      Me.lblDatabaseHeader.Size = New System.Drawing.Size(77, 17)
      Me.lblDatabaseHeader.TabIndex = 2
      Me.lblDatabaseHeader.Text = "Database"
      '
      'lblRotationHeader
      '
      Me.lblRotationHeader.AutoSize = True
      Me.lblRotationHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblRotationHeader.Location = New System.Drawing.Point(24, 95)
      Me.lblRotationHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblRotationHeader.Name = "lblRotationHeader"
      Me.lblRotationHeader.Size = New System.Drawing.Size(69, 17)
      Me.lblRotationHeader.TabIndex = 4
      Me.lblRotationHeader.Text = "Rotation"
      '
      'lblReason
      '
      Me.lblReason.AutoSize = True
      Me.lblReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblReason.Location = New System.Drawing.Point(24, 177)
      Me.lblReason.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblReason.Name = "lblReason"
      Me.lblReason.Size = New System.Drawing.Size(144, 17)
      Me.lblReason.TabIndex = 8
      Me.lblReason.Text = "Reason for Upload"
      '
      'lblEmail
      '
      Me.lblEmail.AutoSize = True
      Me.lblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblEmail.Location = New System.Drawing.Point(24, 142)
      Me.lblEmail.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblEmail.Name = "lblEmail"
      Me.lblEmail.Size = New System.Drawing.Size(47, 17)
      Me.lblEmail.TabIndex = 6
      Me.lblEmail.Text = "Email"
      '
      'cmdUpload
      '
      Me.cmdUpload.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.cmdUpload.Location = New System.Drawing.Point(354, 357)
      Me.cmdUpload.Margin = New System.Windows.Forms.Padding(4)
      Me.cmdUpload.Name = "cmdUpload"
      Me.cmdUpload.Size = New System.Drawing.Size(205, 31)
      Me.cmdUpload.TabIndex = 10
      Me.cmdUpload.Text = "Upload to uploads.example"
      Me.cmdUpload.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.cmdUpload.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
      Me.cmdUpload.UseVisualStyleBackColor = True
      '
      'cmdCancel
      '
      Me.cmdCancel.Location = New System.Drawing.Point(579, 357)
      Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
      Me.cmdCancel.Name = "cmdCancel"
      Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
      Me.cmdCancel.TabIndex = 11
      Me.cmdCancel.Text = "&Cancel"
      Me.cmdCancel.UseVisualStyleBackColor = True
      '
      'lblUserName
      '
      Me.lblUserName.AutoSize = True
      Me.lblUserName.BackColor = System.Drawing.Color.Transparent
      Me.lblUserName.Cursor = System.Windows.Forms.Cursors.Default
      Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblUserName.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblUserName.Location = New System.Drawing.Point(113, 21)
      Me.lblUserName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblUserName.Name = "lblUserName"
      Me.lblUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.lblUserName.Size = New System.Drawing.Size(72, 25)
      Me.lblUserName.TabIndex = 1
      Me.lblUserName.Text = "lblUser"
      '
      'txtReason
      '
      Me.txtReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txtReason.Location = New System.Drawing.Point(27, 197)
      Me.txtReason.Multiline = True
      Me.txtReason.Name = "txtReason"
      Me.txtReason.Size = New System.Drawing.Size(658, 141)
      Me.txtReason.TabIndex = 9
      '
      'txtEmail
      '
      Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.txtEmail.Location = New System.Drawing.Point(117, 137)
      Me.txtEmail.Name = "txtEmail"
      Me.txtEmail.Size = New System.Drawing.Size(568, 27)
      Me.txtEmail.TabIndex = 7
      '
      'lblDatabase
      '
      Me.lblDatabase.AutoSize = True
      Me.lblDatabase.BackColor = System.Drawing.Color.Transparent
      Me.lblDatabase.Cursor = System.Windows.Forms.Cursors.Default
      Me.lblDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblDatabase.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblDatabase.Location = New System.Drawing.Point(113, 59)
      Me.lblDatabase.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblDatabase.Name = "lblDatabase"
      Me.lblDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.lblDatabase.Size = New System.Drawing.Size(115, 25)
      Me.lblDatabase.TabIndex = 3
      Me.lblDatabase.Text = "lblDatabase"
      '
      'lblRotation
      '
      Me.lblRotation.AutoSize = True
      Me.lblRotation.BackColor = System.Drawing.Color.Transparent
      Me.lblRotation.Cursor = System.Windows.Forms.Cursors.Default
      Me.lblRotation.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblRotation.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblRotation.Location = New System.Drawing.Point(113, 95)
      Me.lblRotation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblRotation.Name = "lblRotation"
      Me.lblRotation.RightToLeft = System.Windows.Forms.RightToLeft.No
      Me.lblRotation.Size = New System.Drawing.Size(102, 25)
      Me.lblRotation.TabIndex = 5
      Me.lblRotation.Text = "lblRotation"
      '
      'frmUploadDatabase
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(707, 407)
      Me.Controls.Add(Me.lblRotation)
      Me.Controls.Add(Me.lblDatabase)
      Me.Controls.Add(Me.txtEmail)
      Me.Controls.Add(Me.txtReason)
      Me.Controls.Add(Me.lblUserName)
      Me.Controls.Add(Me.cmdUpload)
      Me.Controls.Add(Me.cmdCancel)
      Me.Controls.Add(Me.lblEmail)
      Me.Controls.Add(Me.lblReason)
      Me.Controls.Add(Me.lblRotationHeader)
      Me.Controls.Add(Me.lblDatabaseHeader)
      Me.Controls.Add(Me.lblHeaderUsername)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "frmUploadDatabase"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "Upload Database to uploads.example"
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents lblHeaderUsername As System.Windows.Forms.Label
   Friend WithEvents lblDatabaseHeader As System.Windows.Forms.Label
   Friend WithEvents lblRotationHeader As System.Windows.Forms.Label
   Friend WithEvents lblReason As System.Windows.Forms.Label
   Friend WithEvents lblEmail As System.Windows.Forms.Label
   Friend WithEvents cmdUpload As System.Windows.Forms.Button
   Friend WithEvents cmdCancel As System.Windows.Forms.Button
   Public WithEvents lblUserName As System.Windows.Forms.Label
   Friend WithEvents txtReason As System.Windows.Forms.TextBox
   Friend WithEvents txtEmail As System.Windows.Forms.TextBox
   Public WithEvents lblDatabase As System.Windows.Forms.Label
   Public WithEvents lblRotation As System.Windows.Forms.Label
End Class
End Namespace
