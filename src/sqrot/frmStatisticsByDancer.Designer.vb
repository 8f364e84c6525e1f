Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmStatisticsByDancer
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
        Me.lblSummary = New System.Windows.Forms.Label
        Me.GridWith = New System.Windows.Forms.DataGridView
        Me.colDancer = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSameSquare = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPartner = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdGrid = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        CType(Me.GridWith, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'comboDancer
        '
        Me.comboDancer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboDancer.Location = New System.Drawing.Point(12, 12)
        Me.comboDancer.Name = "comboDancer"
        Me.comboDancer.Size = New System.Drawing.Size(300, 24)
        Me.comboDancer.Sorted = True
        Me.comboDancer.TabIndex = 0
        '
        'lblSummary
        '
        Me.lblSummary.AutoSize = True
        Me.lblSummary.Location = New System.Drawing.Point(12, 44)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.TabIndex = 1
        Me.lblSummary.Text = "lblSummary"
        '
        'GridWith
        '
        Me.GridWith.AllowUserToAddRows = False
        Me.GridWith.AllowUserToDeleteRows = False
        Me.GridWith.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridWith.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GridWith.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDancer, Me.colSameSquare, Me.colPartner})
        Me.GridWith.Location = New System.Drawing.Point(12, 70)
        Me.GridWith.Name = "GridWith"
        Me.GridWith.ReadOnly = True
        Me.GridWith.RowHeadersVisible = False
        Me.GridWith.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridWith.Size = New System.Drawing.Size(456, 330)
        Me.GridWith.TabIndex = 2
        '
        'colDancer
        '
        Me.colDancer.FillWeight = 200.0!
        Me.colDancer.HeaderText = "Dancer"
        Me.colDancer.Name = "colDancer"
        '
        'colSameSquare
        '
        Me.colSameSquare.HeaderText = "Same square"
        Me.colSameSquare.Name = "colSameSquare"
        '
        'colPartner
        '
        Me.colPartner.HeaderText = "Partners"
        Me.colPartner.Name = "colPartner"
        '
        'cmdGrid
        '
        Me.cmdGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrid.Location = New System.Drawing.Point(236, 412)
        Me.cmdGrid.Name = "cmdGrid"
        Me.cmdGrid.Size = New System.Drawing.Size(116, 28)
        Me.cmdGrid.TabIndex = 3
        Me.cmdGrid.Text = "All &Dancers..."
        Me.cmdGrid.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(368, 412)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(100, 28)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmStatisticsByDancer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 452)
        Me.Controls.Add(Me.comboDancer)
        Me.Controls.Add(Me.lblSummary)
        Me.Controls.Add(Me.GridWith)
        Me.Controls.Add(Me.cmdGrid)
        Me.Controls.Add(Me.cmdClose)
        Me.MinimizeBox = False
        Me.Name = "frmStatisticsByDancer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmStatisticsByDancer"
        CType(Me.GridWith, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents comboDancer As System.Windows.Forms.ComboBox
    Friend WithEvents lblSummary As System.Windows.Forms.Label
    Friend WithEvents GridWith As System.Windows.Forms.DataGridView
    Friend WithEvents colDancer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSameSquare As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPartner As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdGrid As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
End Namespace
