Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuickUpdate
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblReady = New System.Windows.Forms.Label()
        Me.lblAbsent = New System.Windows.Forms.Label()
        Me.txtReady = New System.Windows.Forms.TextBox()
        Me.txtAbsent = New System.Windows.Forms.TextBox()
        Me.txtSitout = New System.Windows.Forms.TextBox()
        Me.lblSitout = New System.Windows.Forms.Label()
        Me.txtMustDance = New System.Windows.Forms.TextBox()
        Me.lblMustDance = New System.Windows.Forms.Label()
        Me.pictReady = New System.Windows.Forms.PictureBox()
        Me.pictAbsent = New System.Windows.Forms.PictureBox()
        Me.pictSitout = New System.Windows.Forms.PictureBox()
        Me.pictMustDance = New System.Windows.Forms.PictureBox()
        Me.lblF3 = New System.Windows.Forms.Label()
        Me.lblF2 = New System.Windows.Forms.Label()
        Me.lblF4 = New System.Windows.Forms.Label()
        Me.lblF1 = New System.Windows.Forms.Label()
        Me.lblF10 = New System.Windows.Forms.Label()
        Me.panelReady = New System.Windows.Forms.Panel()
        Me.panelAbsent = New System.Windows.Forms.Panel()
        Me.panelSitout = New System.Windows.Forms.Panel()
        Me.PanelMustDance = New System.Windows.Forms.Panel()
        Me.panelButtons = New System.Windows.Forms.Panel()
        Me.cmdHelp = New System.Windows.Forms.Button()
        CType(Me.pictReady, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictAbsent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictSitout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictMustDance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelReady.SuspendLayout()
        Me.panelAbsent.SuspendLayout()
        Me.panelSitout.SuspendLayout()
        Me.PanelMustDance.SuspendLayout()
        Me.panelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHelp
        '
        Me.lblHelp.AutoSize = True
        Me.lblHelp.BackColor = System.Drawing.SystemColors.Info
        Me.lblHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblHelp.Location = New System.Drawing.Point(0, 0)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(318, 48)
        Me.lblHelp.TabIndex = 0
        Me.lblHelp.Text = "Enter names of singles or couples to the lists below.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Use semi" & _
            "-colons (;) to separate the names." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press the 'Apply' button to commit change" & _
            "s and exit."
        '
        'cmdApply
        '
        Me.cmdApply.Location = New System.Drawing.Point(29, 0)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(81, 25)
        Me.cmdApply.TabIndex = 1
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(127, 0)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblReady
        '
        Me.lblReady.AutoSize = True
        Me.lblReady.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReady.Location = New System.Drawing.Point(52, 0)
        Me.lblReady.Name = "lblReady"
        Me.lblReady.Size = New System.Drawing.Size(55, 18)
        Me.lblReady.TabIndex = 3
        Me.lblReady.Text = "&Ready"
        '
        'lblAbsent
        '
        Me.lblAbsent.AutoSize = True
        Me.lblAbsent.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbsent.Location = New System.Drawing.Point(52, 0)
        Me.lblAbsent.Name = "lblAbsent"
        Me.lblAbsent.Size = New System.Drawing.Size(59, 18)
        Me.lblAbsent.TabIndex = 4
        Me.lblAbsent.Text = "&Absent"
        '
        'txtReady
        '
        Me.txtReady.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReady.Location = New System.Drawing.Point(15, 21)
        Me.txtReady.Multiline = True
        Me.txtReady.Name = "txtReady"
        Me.txtReady.Size = New System.Drawing.Size(700, 106)
        Me.txtReady.TabIndex = 5
        '
        'txtAbsent
        '
        Me.txtAbsent.BackColor = System.Drawing.SystemColors.Window
        Me.txtAbsent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAbsent.Location = New System.Drawing.Point(15, 21)
        Me.txtAbsent.Multiline = True
        Me.txtAbsent.Name = "txtAbsent"
        Me.txtAbsent.Size = New System.Drawing.Size(700, 106)
        Me.txtAbsent.TabIndex = 6
        '
        'txtSitout
        '
        Me.txtSitout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSitout.Location = New System.Drawing.Point(15, 21)
        Me.txtSitout.Multiline = True
        Me.txtSitout.Name = "txtSitout"
        Me.txtSitout.Size = New System.Drawing.Size(700, 24)
        Me.txtSitout.TabIndex = 8
        '
        'lblSitout
        '
        Me.lblSitout.AutoSize = True
        Me.lblSitout.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSitout.Location = New System.Drawing.Point(52, 0)
        Me.lblSitout.Name = "lblSitout"
        Me.lblSitout.Size = New System.Drawing.Size(52, 18)
        Me.lblSitout.TabIndex = 7
        Me.lblSitout.Text = "&Sitout"
        '
        'txtMustDance
        '
        Me.txtMustDance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMustDance.Location = New System.Drawing.Point(15, 21)
        Me.txtMustDance.Multiline = True
        Me.txtMustDance.Name = "txtMustDance"
        Me.txtMustDance.Size = New System.Drawing.Size(700, 24)
        Me.txtMustDance.TabIndex = 10
        '
        'lblMustDance
        '
        Me.lblMustDance.AutoSize = True
        Me.lblMustDance.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMustDance.Location = New System.Drawing.Point(52, 0)
        Me.lblMustDance.Name = "lblMustDance"
        Me.lblMustDance.Size = New System.Drawing.Size(98, 18)
        Me.lblMustDance.TabIndex = 9
        Me.lblMustDance.Text = "&Must Dance"
        '
        'pictReady
        '
        Me.pictReady.BackColor = System.Drawing.Color.Transparent
        Me.pictReady.Location = New System.Drawing.Point(33, 2)
        Me.pictReady.Name = "pictReady"
        Me.pictReady.Size = New System.Drawing.Size(16, 16)
        Me.pictReady.TabIndex = 11
        Me.pictReady.TabStop = False
        '
        'pictAbsent
        '
        Me.pictAbsent.BackColor = System.Drawing.Color.Transparent
        Me.pictAbsent.Location = New System.Drawing.Point(33, 2)
        Me.pictAbsent.Name = "pictAbsent"
        Me.pictAbsent.Size = New System.Drawing.Size(16, 16)
        Me.pictAbsent.TabIndex = 12
        Me.pictAbsent.TabStop = False
        '
        'pictSitout
        '
        Me.pictSitout.BackColor = System.Drawing.Color.Transparent
        Me.pictSitout.Location = New System.Drawing.Point(33, 2)
        Me.pictSitout.Name = "pictSitout"
        Me.pictSitout.Size = New System.Drawing.Size(16, 16)
        Me.pictSitout.TabIndex = 13
        Me.pictSitout.TabStop = False
        '
        'pictMustDance
        '
        Me.pictMustDance.BackColor = System.Drawing.Color.Transparent
        Me.pictMustDance.Location = New System.Drawing.Point(33, 2)
        Me.pictMustDance.Name = "pictMustDance"
        Me.pictMustDance.Size = New System.Drawing.Size(16, 16)
        Me.pictMustDance.TabIndex = 14
        Me.pictMustDance.TabStop = False
        '
        'lblF3
        '
        Me.lblF3.BackColor = System.Drawing.Color.Transparent
        Me.lblF3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF3.Location = New System.Drawing.Point(6, 4)
        Me.lblF3.Name = "lblF3"
        Me.lblF3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF3.Size = New System.Drawing.Size(25, 17)
        Me.lblF3.TabIndex = 17
        Me.lblF3.Text = "F3"
        Me.lblF3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblF2
        '
        Me.lblF2.BackColor = System.Drawing.Color.Transparent
        Me.lblF2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF2.Location = New System.Drawing.Point(6, 4)
        Me.lblF2.Name = "lblF2"
        Me.lblF2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF2.Size = New System.Drawing.Size(25, 17)
        Me.lblF2.TabIndex = 16
        Me.lblF2.Text = "F2"
        Me.lblF2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblF4
        '
        Me.lblF4.BackColor = System.Drawing.Color.Transparent
        Me.lblF4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF4.Location = New System.Drawing.Point(6, 4)
        Me.lblF4.Name = "lblF4"
        Me.lblF4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF4.Size = New System.Drawing.Size(25, 17)
        Me.lblF4.TabIndex = 18
        Me.lblF4.Text = "F4"
        Me.lblF4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblF1
        '
        Me.lblF1.BackColor = System.Drawing.Color.Transparent
        Me.lblF1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF1.Location = New System.Drawing.Point(6, 4)
        Me.lblF1.Name = "lblF1"
        Me.lblF1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF1.Size = New System.Drawing.Size(25, 17)
        Me.lblF1.TabIndex = 15
        Me.lblF1.Text = "F1"
        Me.lblF1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblF10
        '
        Me.lblF10.BackColor = System.Drawing.Color.Transparent
        Me.lblF10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF10.Location = New System.Drawing.Point(2, 6)
        Me.lblF10.Name = "lblF10"
        Me.lblF10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF10.Size = New System.Drawing.Size(25, 17)
        Me.lblF10.TabIndex = 19
        Me.lblF10.Text = "F10"
        Me.lblF10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panelReady
        '
        Me.panelReady.BackColor = System.Drawing.SystemColors.Control
        Me.panelReady.Controls.Add(Me.txtReady)
        Me.panelReady.Controls.Add(Me.lblReady)
        Me.panelReady.Controls.Add(Me.pictReady)
        Me.panelReady.Controls.Add(Me.lblF1)
        Me.panelReady.Location = New System.Drawing.Point(0, 50)
        Me.panelReady.Name = "panelReady"
        Me.panelReady.Size = New System.Drawing.Size(728, 132)
        Me.panelReady.TabIndex = 20
        '
        'panelAbsent
        '
        Me.panelAbsent.BackColor = System.Drawing.SystemColors.Control
        Me.panelAbsent.Controls.Add(Me.txtAbsent)
        Me.panelAbsent.Controls.Add(Me.lblAbsent)
        Me.panelAbsent.Controls.Add(Me.pictAbsent)
        Me.panelAbsent.Controls.Add(Me.lblF2)
        Me.panelAbsent.Location = New System.Drawing.Point(0, 190)
        Me.panelAbsent.Name = "panelAbsent"
        Me.panelAbsent.Size = New System.Drawing.Size(728, 132)
        Me.panelAbsent.TabIndex = 21
        '
        'panelSitout
        '
        Me.panelSitout.BackColor = System.Drawing.SystemColors.Control
        Me.panelSitout.Controls.Add(Me.txtSitout)
        Me.panelSitout.Controls.Add(Me.lblSitout)
        Me.panelSitout.Controls.Add(Me.pictSitout)
        Me.panelSitout.Controls.Add(Me.lblF3)
        Me.panelSitout.Location = New System.Drawing.Point(0, 328)
        Me.panelSitout.Name = "panelSitout"
        Me.panelSitout.Size = New System.Drawing.Size(728, 51)
        Me.panelSitout.TabIndex = 22
        '
        'PanelMustDance
        '
        Me.PanelMustDance.BackColor = System.Drawing.SystemColors.Control
        Me.PanelMustDance.Controls.Add(Me.txtMustDance)
        Me.PanelMustDance.Controls.Add(Me.lblMustDance)
        Me.PanelMustDance.Controls.Add(Me.pictMustDance)
        Me.PanelMustDance.Controls.Add(Me.lblF4)
        Me.PanelMustDance.Location = New System.Drawing.Point(0, 390)
        Me.PanelMustDance.Name = "PanelMustDance"
        Me.PanelMustDance.Size = New System.Drawing.Size(728, 51)
        Me.PanelMustDance.TabIndex = 23
        '
        'panelButtons
        '
        Me.panelButtons.BackColor = System.Drawing.SystemColors.Control
        Me.panelButtons.Controls.Add(Me.cmdApply)
        Me.panelButtons.Controls.Add(Me.cmdCancel)
        Me.panelButtons.Controls.Add(Me.lblF10)
        Me.panelButtons.Location = New System.Drawing.Point(506, 471)
        Me.panelButtons.Name = "panelButtons"
        Me.panelButtons.Size = New System.Drawing.Size(209, 25)
        Me.panelButtons.TabIndex = 24
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdHelp.Location = New System.Drawing.Point(15, 469)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(81, 25)
        Me.cmdHelp.TabIndex = 25
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'frmQuickUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(727, 513)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.panelButtons)
        Me.Controls.Add(Me.PanelMustDance)
        Me.Controls.Add(Me.panelSitout)
        Me.Controls.Add(Me.panelAbsent)
        Me.Controls.Add(Me.panelReady)
        Me.Controls.Add(Me.lblHelp)
        Me.MinimizeBox = False
        Me.Name = "frmQuickUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Quick Update"
        CType(Me.pictReady, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictAbsent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictSitout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictMustDance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelReady.ResumeLayout(False)
        Me.panelReady.PerformLayout()
        Me.panelAbsent.ResumeLayout(False)
        Me.panelAbsent.PerformLayout()
        Me.panelSitout.ResumeLayout(False)
        Me.panelSitout.PerformLayout()
        Me.PanelMustDance.ResumeLayout(False)
        Me.PanelMustDance.PerformLayout()
        Me.panelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblReady As System.Windows.Forms.Label
    Friend WithEvents lblAbsent As System.Windows.Forms.Label
    Friend WithEvents txtReady As System.Windows.Forms.TextBox
    Friend WithEvents txtAbsent As System.Windows.Forms.TextBox
    Friend WithEvents txtSitout As System.Windows.Forms.TextBox
    Friend WithEvents lblSitout As System.Windows.Forms.Label
    Friend WithEvents txtMustDance As System.Windows.Forms.TextBox
    Friend WithEvents lblMustDance As System.Windows.Forms.Label
    Friend WithEvents pictReady As System.Windows.Forms.PictureBox
    Friend WithEvents pictAbsent As System.Windows.Forms.PictureBox
    Friend WithEvents pictSitout As System.Windows.Forms.PictureBox
    Friend WithEvents pictMustDance As System.Windows.Forms.PictureBox
    Public WithEvents lblF3 As System.Windows.Forms.Label
    Public WithEvents lblF2 As System.Windows.Forms.Label
    Public WithEvents lblF4 As System.Windows.Forms.Label
    Public WithEvents lblF1 As System.Windows.Forms.Label
    Public WithEvents lblF10 As System.Windows.Forms.Label
    Friend WithEvents panelReady As System.Windows.Forms.Panel
    Friend WithEvents panelAbsent As System.Windows.Forms.Panel
    Friend WithEvents panelSitout As System.Windows.Forms.Panel
    Friend WithEvents PanelMustDance As System.Windows.Forms.Panel
    Friend WithEvents panelButtons As System.Windows.Forms.Panel
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
End Class
End Namespace
