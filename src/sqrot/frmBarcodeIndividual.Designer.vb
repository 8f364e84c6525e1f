Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmBarcodeIndividual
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
        Me.comboType = New System.Windows.Forms.ComboBox
        Me.cmdCopy = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.picBarcode = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'comboType
        '
        Me.comboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboType.Location = New System.Drawing.Point(12, 12)
        Me.comboType.Size = New System.Drawing.Size(150, 24)
        Me.comboType.Name = "comboType"
        Me.comboType.TabIndex = 0
        '
        'cmdCopy
        '
        Me.cmdCopy.Location = New System.Drawing.Point(176, 10)
        Me.cmdCopy.Size = New System.Drawing.Size(90, 28)
        Me.cmdCopy.Text = "C&opy"
        Me.cmdCopy.UseVisualStyleBackColor = True
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.TabIndex = 1
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(276, 10)
        Me.cmdPrint.Size = New System.Drawing.Size(90, 28)
        Me.cmdPrint.Text = "&Print..."
        Me.cmdPrint.UseVisualStyleBackColor = True
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.TabIndex = 2
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(376, 10)
        Me.cmdClose.Size = New System.Drawing.Size(90, 28)
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.TabIndex = 3
        '
        'picBarcode
        '
        Me.picBarcode.Location = New System.Drawing.Point(12, 48)
        Me.picBarcode.Size = New System.Drawing.Size(454, 120)
        Me.picBarcode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBarcode.Name = "picBarcode"
        Me.picBarcode.TabIndex = 4
        '
        'frmBarcodeIndividual
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(478, 180)
        Me.Controls.Add(Me.comboType)
        Me.Controls.Add(Me.cmdCopy)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.picBarcode)
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 12, 12)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmBarcodeIndividual"
        Me.Name = "frmBarcodeIndividual"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents comboType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCopy As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents picBarcode As System.Windows.Forms.PictureBox
End Class
End Namespace
