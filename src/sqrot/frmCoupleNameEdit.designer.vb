Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCoupleNameEdit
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
        Me.txtCoupleName = New System.Windows.Forms.TextBox()
        Me.cmdCoupleNameSwap = New System.Windows.Forms.Button()
        Me.cmdCoupleNameClear = New System.Windows.Forms.Button()
        Me.cmdCoupleNameDefault = New System.Windows.Forms.Button()
        Me.lblHeaderCoupleName = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtCoupleOne = New System.Windows.Forms.TextBox()
        Me.txtCoupleTwo = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtCoupleName
        '
        Me.txtCoupleName.AcceptsReturn = True
        Me.txtCoupleName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCoupleName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCoupleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCoupleName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCoupleName.Location = New System.Drawing.Point(131, 83)
        Me.txtCoupleName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCoupleName.MaxLength = 0
        Me.txtCoupleName.Name = "txtCoupleName"
        Me.txtCoupleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCoupleName.Size = New System.Drawing.Size(416, 27)
        Me.txtCoupleName.TabIndex = 19
        Me.txtCoupleName.Text = "txtCoupleName"
        '
        'cmdCoupleNameSwap
        '
        Me.cmdCoupleNameSwap.Location = New System.Drawing.Point(557, 81)
        Me.cmdCoupleNameSwap.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCoupleNameSwap.Name = "cmdCoupleNameSwap"
        Me.cmdCoupleNameSwap.Size = New System.Drawing.Size(32, 30)
        Me.cmdCoupleNameSwap.TabIndex = 20
        Me.cmdCoupleNameSwap.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCoupleNameSwap.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCoupleNameSwap.UseVisualStyleBackColor = True
        '
        'cmdCoupleNameClear
        '
        Me.cmdCoupleNameClear.Location = New System.Drawing.Point(589, 81)
        Me.cmdCoupleNameClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCoupleNameClear.Name = "cmdCoupleNameClear"
        Me.cmdCoupleNameClear.Size = New System.Drawing.Size(32, 30)
        Me.cmdCoupleNameClear.TabIndex = 21
        Me.cmdCoupleNameClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCoupleNameClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCoupleNameClear.UseVisualStyleBackColor = True
        '
        'cmdCoupleNameDefault
        '
        Me.cmdCoupleNameDefault.Location = New System.Drawing.Point(621, 81)
        Me.cmdCoupleNameDefault.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCoupleNameDefault.Name = "cmdCoupleNameDefault"
        Me.cmdCoupleNameDefault.Size = New System.Drawing.Size(32, 30)
        Me.cmdCoupleNameDefault.TabIndex = 22
        Me.cmdCoupleNameDefault.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCoupleNameDefault.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCoupleNameDefault.UseVisualStyleBackColor = True
        '
        'lblHeaderCoupleName
        '
        Me.lblHeaderCoupleName.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderCoupleName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderCoupleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderCoupleName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderCoupleName.Location = New System.Drawing.Point(14, 86)
        Me.lblHeaderCoupleName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderCoupleName.Name = "lblHeaderCoupleName"
        Me.lblHeaderCoupleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderCoupleName.Size = New System.Drawing.Size(109, 27)
        Me.lblHeaderCoupleName.TabIndex = 18
        Me.lblHeaderCoupleName.Text = "Couple Name"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(417, 134)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(108, 31)
        Me.cmdSave.TabIndex = 72
        Me.cmdSave.Text = " &Save"
        Me.cmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(545, 134)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 73
        Me.cmdCancel.Text = " &Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtCoupleOne
        '
        Me.txtCoupleOne.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCoupleOne.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCoupleOne.Location = New System.Drawing.Point(131, 12)
        Me.txtCoupleOne.Name = "txtCoupleOne"
        Me.txtCoupleOne.ReadOnly = True
        Me.txtCoupleOne.Size = New System.Drawing.Size(522, 23)
        Me.txtCoupleOne.TabIndex = 74
        Me.txtCoupleOne.Text = "txtCoupleOne"
        '
        'txtCoupleTwo
        '
        Me.txtCoupleTwo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCoupleTwo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCoupleTwo.Location = New System.Drawing.Point(131, 41)
        Me.txtCoupleTwo.Name = "txtCoupleTwo"
        Me.txtCoupleTwo.ReadOnly = True
        Me.txtCoupleTwo.Size = New System.Drawing.Size(522, 23)
        Me.txtCoupleTwo.TabIndex = 75
        Me.txtCoupleTwo.Text = "txtCoupleTwo"
        '
        'frmCoupleNameEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 183)
        Me.Controls.Add(Me.txtCoupleTwo)
        Me.Controls.Add(Me.txtCoupleOne)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtCoupleName)
        Me.Controls.Add(Me.cmdCoupleNameSwap)
        Me.Controls.Add(Me.cmdCoupleNameClear)
        Me.Controls.Add(Me.cmdCoupleNameDefault)
        Me.Controls.Add(Me.lblHeaderCoupleName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCoupleNameEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Couple Name"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents txtCoupleName As System.Windows.Forms.TextBox
    Friend WithEvents cmdCoupleNameSwap As System.Windows.Forms.Button
    Friend WithEvents cmdCoupleNameClear As System.Windows.Forms.Button
    Friend WithEvents cmdCoupleNameDefault As System.Windows.Forms.Button
    Public WithEvents lblHeaderCoupleName As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtCoupleOne As System.Windows.Forms.TextBox
    Friend WithEvents txtCoupleTwo As System.Windows.Forms.TextBox
End Class
End Namespace
