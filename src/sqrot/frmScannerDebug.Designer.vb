Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScannerDebug
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Not from the finalizer: Form.Dispose takes the form from its owner, whose window may be gone.
            If disposing Then MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.cmdHidden = New System.Windows.Forms.Button()
        Me.cmdDebuggerOff = New System.Windows.Forms.Button()
        Me.cmdPreferences = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(-19, -7)
        Me.RichTextBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(1411, 383)
        Me.RichTextBox1.TabIndex = 2
        Me.RichTextBox1.Text = ""
        '
        'cmdHidden
        '
        Me.cmdHidden.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdHidden.Location = New System.Drawing.Point(91, 382)
        Me.cmdHidden.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHidden.Name = "cmdHidden"
        Me.cmdHidden.Size = New System.Drawing.Size(104, 28)
        Me.cmdHidden.TabIndex = 9
        Me.cmdHidden.Text = "cmdHidden"
        Me.cmdHidden.UseVisualStyleBackColor = True
        '
        'cmdDebuggerOff
        '
        Me.cmdDebuggerOff.Location = New System.Drawing.Point(1217, 337)
        Me.cmdDebuggerOff.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDebuggerOff.Name = "cmdDebuggerOff"
        Me.cmdDebuggerOff.Size = New System.Drawing.Size(119, 31)
        Me.cmdDebuggerOff.TabIndex = 10
        Me.cmdDebuggerOff.Text = "Debugger Off"
        Me.cmdDebuggerOff.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdDebuggerOff.UseVisualStyleBackColor = True
        '
        'cmdPreferences
        '
        Me.cmdPreferences.Location = New System.Drawing.Point(1039, 337)
        Me.cmdPreferences.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPreferences.Name = "cmdPreferences"
        Me.cmdPreferences.Size = New System.Drawing.Size(161, 31)
        Me.cmdPreferences.TabIndex = 11
        Me.cmdPreferences.Text = "Scanner Preferences"
        Me.cmdPreferences.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdPreferences.UseVisualStyleBackColor = True
        '
        'frmScannerDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1349, 425)
        Me.Controls.Add(Me.cmdPreferences)
        Me.Controls.Add(Me.cmdDebuggerOff)
        Me.Controls.Add(Me.cmdHidden)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScannerDebug"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Scanner Debug"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdHidden As System.Windows.Forms.Button
    Friend WithEvents cmdDebuggerOff As System.Windows.Forms.Button
    Friend WithEvents cmdPreferences As System.Windows.Forms.Button
End Class
End Namespace
