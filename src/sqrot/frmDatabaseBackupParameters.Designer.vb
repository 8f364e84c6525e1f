Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmDatabaseBackupParameters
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
        Me.chkBlankLines = New System.Windows.Forms.CheckBox
        Me.chkMySql = New System.Windows.Forms.CheckBox
        Me.chkSkipVersionTable = New System.Windows.Forms.CheckBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'chkBlankLines
        '
        Me.chkBlankLines.AutoSize = True
        Me.chkBlankLines.Location = New System.Drawing.Point(16, 16)
        Me.chkBlankLines.Name = "chkBlankLines"
        Me.chkBlankLines.TabIndex = 0
        Me.chkBlankLines.Text = "&Blank line after each statement"
        Me.chkBlankLines.UseVisualStyleBackColor = True
        '
        'chkMySql
        '
        Me.chkMySql.AutoSize = True
        Me.chkMySql.Location = New System.Drawing.Point(16, 44)
        Me.chkMySql.Name = "chkMySql"
        Me.chkMySql.TabIndex = 1
        Me.chkMySql.Text = "Describe tables in &MySQL style (else Access)"
        Me.chkMySql.UseVisualStyleBackColor = True
        '
        'chkSkipVersionTable
        '
        Me.chkSkipVersionTable.AutoSize = True
        Me.chkSkipVersionTable.Location = New System.Drawing.Point(16, 72)
        Me.chkSkipVersionTable.Name = "chkSkipVersionTable"
        Me.chkSkipVersionTable.TabIndex = 2
        Me.chkSkipVersionTable.Text = "Leave out &VersionTable"
        Me.chkSkipVersionTable.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(152, 108)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 28)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(268, 108)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 28)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmDatabaseBackupParameters
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 150)
        Me.Controls.Add(Me.chkBlankLines)
        Me.Controls.Add(Me.chkMySql)
        Me.Controls.Add(Me.chkSkipVersionTable)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseBackupParameters"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SQL Backup Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkBlankLines As System.Windows.Forms.CheckBox
    Friend WithEvents chkMySql As System.Windows.Forms.CheckBox
    Friend WithEvents chkSkipVersionTable As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
End Namespace
