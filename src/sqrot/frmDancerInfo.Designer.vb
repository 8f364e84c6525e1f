Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmDancerInfo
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
        Me.tblChoices = New System.Windows.Forms.TableLayoutPanel
        Me.lblPartner = New System.Windows.Forms.Label
        Me.cmdSwapWithPartner = New System.Windows.Forms.Button
        Me.cmdCoupleName = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'tblChoices
        '
        Me.tblChoices.Location = New System.Drawing.Point(4, 4)
        Me.tblChoices.AutoSize = True
        Me.tblChoices.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tblChoices.ColumnCount = 2
        Me.tblChoices.Name = "tblChoices"
        Me.tblChoices.TabIndex = 0
        '
        'lblPartner (the partner row's controls are placed by Me_Load)
        '
        Me.lblPartner.AutoSize = True
        Me.lblPartner.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPartner.Text = "lblPartner"
        Me.lblPartner.Name = "lblPartner"
        Me.lblPartner.TabIndex = 1
        '
        'cmdSwapWithPartner
        '
        Me.cmdSwapWithPartner.AutoSize = True
        Me.cmdSwapWithPartner.Text = "&Show Partner"
        Me.cmdSwapWithPartner.UseVisualStyleBackColor = True
        Me.cmdSwapWithPartner.Name = "cmdSwapWithPartner"
        Me.cmdSwapWithPartner.TabIndex = 2
        '
        'cmdCoupleName
        '
        Me.cmdCoupleName.AutoSize = True
        Me.cmdCoupleName.Text = "Couple &Name..."
        Me.cmdCoupleName.UseVisualStyleBackColor = True
        Me.cmdCoupleName.Name = "cmdCoupleName"
        Me.cmdCoupleName.TabIndex = 3
        '
        'frmDancerInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tblChoices)
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 4, 4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmDancerInfo"
        Me.Name = "frmDancerInfo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tblChoices As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblPartner As System.Windows.Forms.Label
    Friend WithEvents cmdSwapWithPartner As System.Windows.Forms.Button
    Friend WithEvents cmdCoupleName As System.Windows.Forms.Button
End Class
End Namespace
