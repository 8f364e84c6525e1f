Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddCoupleByName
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
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.lblGirl = New System.Windows.Forms.Label()
        Me.lblBoy = New System.Windows.Forms.Label()
        Me.lblLastName = New System.Windows.Forms.Label()
        Me.lblFirstName = New System.Windows.Forms.Label()
        Me.txtBoyFirstName = New System.Windows.Forms.TextBox()
        Me.txtGirlFirstName = New System.Windows.Forms.TextBox()
        Me.txtBoyLastName = New System.Windows.Forms.TextBox()
        Me.txtGirlLastName = New System.Windows.Forms.TextBox()
        Me.cmdAnother = New System.Windows.Forms.Button()
        Me.cmdFlags = New System.Windows.Forms.Button()
        Me.FieldImageFlags = New System.Windows.Forms.PictureBox()
        Me.lblFlags = New System.Windows.Forms.Label()
        Me.chkOkWithSingle = New System.Windows.Forms.CheckBox()
        Me.chkVaccinated = New System.Windows.Forms.CheckBox()
        Me.FieldImageBoy = New System.Windows.Forms.PictureBox()
        Me.FieldImageGirl = New System.Windows.Forms.PictureBox()
        Me.lblEitherRole = New System.Windows.Forms.Label()
        Me.chkBoyAny = New System.Windows.Forms.CheckBox()
        Me.chkGirlAny = New System.Windows.Forms.CheckBox()
        Me.FieldImageTag = New System.Windows.Forms.PictureBox()
        Me.txtTag = New System.Windows.Forms.TextBox()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.comboCategoryBoy = New System.Windows.Forms.ComboBox()
        Me.comboCategoryGirl = New System.Windows.Forms.ComboBox()
        Me.lblTag = New System.Windows.Forms.Label()
        Me.chkAddtoCurrentRotation = New System.Windows.Forms.CheckBox()
        CType(Me.FieldImageFlags, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FieldImageBoy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FieldImageGirl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FieldImageTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(670, 331)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(541, 331)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(108, 31)
        Me.cmdSave.TabIndex = 19
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'lblGirl
        '
        Me.lblGirl.AutoSize = True
        Me.lblGirl.BackColor = System.Drawing.Color.Transparent
        Me.lblGirl.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGirl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGirl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblGirl.Location = New System.Drawing.Point(48, 80)
        Me.lblGirl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblGirl.Name = "lblGirl"
        Me.lblGirl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGirl.Size = New System.Drawing.Size(34, 17)
        Me.lblGirl.TabIndex = 5
        Me.lblGirl.Text = "Girl"
        '
        'lblBoy
        '
        Me.lblBoy.AutoSize = True
        Me.lblBoy.BackColor = System.Drawing.Color.Transparent
        Me.lblBoy.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBoy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblBoy.Location = New System.Drawing.Point(47, 37)
        Me.lblBoy.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblBoy.Name = "lblBoy"
        Me.lblBoy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBoy.Size = New System.Drawing.Size(35, 17)
        Me.lblBoy.TabIndex = 2
        Me.lblBoy.Text = "Boy"
        '
        'lblLastName
        '
        Me.lblLastName.BackColor = System.Drawing.Color.Transparent
        Me.lblLastName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLastName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblLastName.Location = New System.Drawing.Point(345, 11)
        Me.lblLastName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLastName.Size = New System.Drawing.Size(120, 22)
        Me.lblLastName.TabIndex = 2
        Me.lblLastName.Text = "Last Name"
        '
        'lblFirstName
        '
        Me.lblFirstName.BackColor = System.Drawing.Color.Transparent
        Me.lblFirstName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFirstName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFirstName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFirstName.Location = New System.Drawing.Point(117, 11)
        Me.lblFirstName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFirstName.Size = New System.Drawing.Size(120, 22)
        Me.lblFirstName.TabIndex = 0
        Me.lblFirstName.Text = "First Name"
        '
        'txtBoyFirstName
        '
        Me.txtBoyFirstName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBoyFirstName.Location = New System.Drawing.Point(113, 37)
        Me.txtBoyFirstName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtBoyFirstName.Name = "txtBoyFirstName"
        Me.txtBoyFirstName.Size = New System.Drawing.Size(219, 26)
        Me.txtBoyFirstName.TabIndex = 1
        '
        'txtGirlFirstName
        '
        Me.txtGirlFirstName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGirlFirstName.Location = New System.Drawing.Point(113, 80)
        Me.txtGirlFirstName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtGirlFirstName.Name = "txtGirlFirstName"
        Me.txtGirlFirstName.Size = New System.Drawing.Size(219, 26)
        Me.txtGirlFirstName.TabIndex = 4
        '
        'txtBoyLastName
        '
        Me.txtBoyLastName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBoyLastName.Location = New System.Drawing.Point(341, 37)
        Me.txtBoyLastName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtBoyLastName.Name = "txtBoyLastName"
        Me.txtBoyLastName.Size = New System.Drawing.Size(223, 26)
        Me.txtBoyLastName.TabIndex = 3
        '
        'txtGirlLastName
        '
        Me.txtGirlLastName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGirlLastName.Location = New System.Drawing.Point(341, 80)
        Me.txtGirlLastName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtGirlLastName.Name = "txtGirlLastName"
        Me.txtGirlLastName.Size = New System.Drawing.Size(223, 26)
        Me.txtGirlLastName.TabIndex = 5
        '
        'cmdAnother
        '
        Me.cmdAnother.Location = New System.Drawing.Point(11, 331)
        Me.cmdAnother.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAnother.Name = "cmdAnother"
        Me.cmdAnother.Size = New System.Drawing.Size(273, 31)
        Me.cmdAnother.TabIndex = 18
        Me.cmdAnother.Text = "Save, then Add Another Couple  (F1)"
        Me.cmdAnother.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAnother.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAnother.UseVisualStyleBackColor = True
        '
        'cmdFlags
        '
        Me.cmdFlags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFlags.Location = New System.Drawing.Point(37, 227)
        Me.cmdFlags.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFlags.Name = "cmdFlags"
        Me.cmdFlags.Size = New System.Drawing.Size(71, 27)
        Me.cmdFlags.TabIndex = 10
        Me.cmdFlags.Text = "Flags"
        Me.cmdFlags.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdFlags.UseVisualStyleBackColor = True
        '
        'FieldImageFlags
        '
        Me.FieldImageFlags.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageFlags.Location = New System.Drawing.Point(9, 229)
        Me.FieldImageFlags.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageFlags.Name = "FieldImageFlags"
        Me.FieldImageFlags.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageFlags.TabIndex = 88
        Me.FieldImageFlags.TabStop = False
        '
        'lblFlags
        '
        Me.lblFlags.BackColor = System.Drawing.Color.Transparent
        Me.lblFlags.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFlags.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFlags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFlags.Location = New System.Drawing.Point(115, 227)
        Me.lblFlags.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFlags.Name = "lblFlags"
        Me.lblFlags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFlags.Size = New System.Drawing.Size(663, 47)
        Me.lblFlags.TabIndex = 11
        Me.lblFlags.Text = "lblFlags"
        '
        'chkOkWithSingle
        '
        Me.chkOkWithSingle.BackColor = System.Drawing.Color.Transparent
        Me.chkOkWithSingle.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOkWithSingle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOkWithSingle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOkWithSingle.Location = New System.Drawing.Point(113, 126)
        Me.chkOkWithSingle.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOkWithSingle.Name = "chkOkWithSingle"
        Me.chkOkWithSingle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOkWithSingle.Size = New System.Drawing.Size(156, 21)
        Me.chkOkWithSingle.TabIndex = 6
        Me.chkOkWithSingle.TabStop = False
        Me.chkOkWithSingle.Text = "OK w/Single"
        Me.chkOkWithSingle.UseVisualStyleBackColor = False
        '
        'chkVaccinated
        '
        Me.chkVaccinated.BackColor = System.Drawing.Color.Transparent
        Me.chkVaccinated.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVaccinated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVaccinated.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVaccinated.Location = New System.Drawing.Point(113, 155)
        Me.chkVaccinated.Margin = New System.Windows.Forms.Padding(4)
        Me.chkVaccinated.Name = "chkVaccinated"
        Me.chkVaccinated.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVaccinated.Size = New System.Drawing.Size(204, 21)
        Me.chkVaccinated.TabIndex = 7
        Me.chkVaccinated.TabStop = False
        Me.chkVaccinated.Text = "Vaccinated"
        Me.chkVaccinated.UseVisualStyleBackColor = False
        '
        'FieldImageBoy
        '
        Me.FieldImageBoy.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageBoy.Location = New System.Drawing.Point(9, 37)
        Me.FieldImageBoy.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageBoy.Name = "FieldImageBoy"
        Me.FieldImageBoy.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageBoy.TabIndex = 89
        Me.FieldImageBoy.TabStop = False
        '
        'FieldImageGirl
        '
        Me.FieldImageGirl.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageGirl.Location = New System.Drawing.Point(9, 80)
        Me.FieldImageGirl.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageGirl.Name = "FieldImageGirl"
        Me.FieldImageGirl.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageGirl.TabIndex = 90
        Me.FieldImageGirl.TabStop = False
        '
        'lblEitherRole
        '
        Me.lblEitherRole.BackColor = System.Drawing.Color.Transparent
        Me.lblEitherRole.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEitherRole.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEitherRole.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblEitherRole.Location = New System.Drawing.Point(582, 11)
        Me.lblEitherRole.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEitherRole.Name = "lblEitherRole"
        Me.lblEitherRole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEitherRole.Size = New System.Drawing.Size(76, 22)
        Me.lblEitherRole.TabIndex = 12
        Me.lblEitherRole.Text = "Role"
        '
        'chkBoyAny
        '
        Me.chkBoyAny.BackColor = System.Drawing.Color.Transparent
        Me.chkBoyAny.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBoyAny.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBoyAny.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBoyAny.Location = New System.Drawing.Point(585, 43)
        Me.chkBoyAny.Margin = New System.Windows.Forms.Padding(4)
        Me.chkBoyAny.Name = "chkBoyAny"
        Me.chkBoyAny.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBoyAny.Size = New System.Drawing.Size(73, 21)
        Me.chkBoyAny.TabIndex = 13
        Me.chkBoyAny.TabStop = False
        Me.chkBoyAny.Text = "Any"
        Me.chkBoyAny.UseVisualStyleBackColor = False
        '
        'chkGirlAny
        '
        Me.chkGirlAny.BackColor = System.Drawing.Color.Transparent
        Me.chkGirlAny.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGirlAny.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGirlAny.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGirlAny.Location = New System.Drawing.Point(585, 84)
        Me.chkGirlAny.Margin = New System.Windows.Forms.Padding(4)
        Me.chkGirlAny.Name = "chkGirlAny"
        Me.chkGirlAny.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGirlAny.Size = New System.Drawing.Size(73, 21)
        Me.chkGirlAny.TabIndex = 16
        Me.chkGirlAny.TabStop = False
        Me.chkGirlAny.Text = "Any"
        Me.chkGirlAny.UseVisualStyleBackColor = False
        '
        'FieldImageTag
        '
        Me.FieldImageTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageTag.Location = New System.Drawing.Point(9, 184)
        Me.FieldImageTag.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageTag.Name = "FieldImageTag"
        Me.FieldImageTag.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageTag.TabIndex = 95
        Me.FieldImageTag.TabStop = False
        '
        'txtTag
        '
        Me.txtTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTag.Location = New System.Drawing.Point(113, 184)
        Me.txtTag.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTag.Name = "txtTag"
        Me.txtTag.Size = New System.Drawing.Size(219, 26)
        Me.txtTag.TabIndex = 9
        '
        'lblCategory
        '
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategory.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCategory.Location = New System.Drawing.Point(666, 11)
        Me.lblCategory.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCategory.Size = New System.Drawing.Size(86, 22)
        Me.lblCategory.TabIndex = 14
        Me.lblCategory.Text = "Category"
        '
        'comboCategoryBoy
        '
        Me.comboCategoryBoy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboCategoryBoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboCategoryBoy.FormattingEnabled = True
        Me.comboCategoryBoy.Location = New System.Drawing.Point(669, 43)
        Me.comboCategoryBoy.Name = "comboCategoryBoy"
        Me.comboCategoryBoy.Size = New System.Drawing.Size(109, 28)
        Me.comboCategoryBoy.TabIndex = 15
        '
        'comboCategoryGirl
        '
        Me.comboCategoryGirl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboCategoryGirl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboCategoryGirl.FormattingEnabled = True
        Me.comboCategoryGirl.Location = New System.Drawing.Point(669, 83)
        Me.comboCategoryGirl.Name = "comboCategoryGirl"
        Me.comboCategoryGirl.Size = New System.Drawing.Size(109, 28)
        Me.comboCategoryGirl.TabIndex = 17
        '
        'lblTag
        '
        Me.lblTag.AutoSize = True
        Me.lblTag.BackColor = System.Drawing.Color.Transparent
        Me.lblTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTag.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTag.Location = New System.Drawing.Point(48, 184)
        Me.lblTag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTag.Name = "lblTag"
        Me.lblTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTag.Size = New System.Drawing.Size(36, 17)
        Me.lblTag.TabIndex = 8
        Me.lblTag.Text = "Tag"
        '
        'chkAddtoCurrentRotation
        '
        Me.chkAddtoCurrentRotation.BackColor = System.Drawing.Color.Transparent
        Me.chkAddtoCurrentRotation.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddtoCurrentRotation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAddtoCurrentRotation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddtoCurrentRotation.Location = New System.Drawing.Point(113, 291)
        Me.chkAddtoCurrentRotation.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAddtoCurrentRotation.Name = "chkAddtoCurrentRotation"
        Me.chkAddtoCurrentRotation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddtoCurrentRotation.Size = New System.Drawing.Size(256, 21)
        Me.chkAddtoCurrentRotation.TabIndex = 96
        Me.chkAddtoCurrentRotation.TabStop = False
        Me.chkAddtoCurrentRotation.Text = "Add to Current Rotation"
        Me.chkAddtoCurrentRotation.UseVisualStyleBackColor = False
        '
        'frmAddCoupleByName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(795, 378)
        Me.Controls.Add(Me.chkAddtoCurrentRotation)
        Me.Controls.Add(Me.lblTag)
        Me.Controls.Add(Me.comboCategoryGirl)
        Me.Controls.Add(Me.comboCategoryBoy)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.FieldImageTag)
        Me.Controls.Add(Me.txtTag)
        Me.Controls.Add(Me.chkGirlAny)
        Me.Controls.Add(Me.chkBoyAny)
        Me.Controls.Add(Me.lblEitherRole)
        Me.Controls.Add(Me.FieldImageGirl)
        Me.Controls.Add(Me.FieldImageBoy)
        Me.Controls.Add(Me.chkVaccinated)
        Me.Controls.Add(Me.chkOkWithSingle)
        Me.Controls.Add(Me.cmdFlags)
        Me.Controls.Add(Me.FieldImageFlags)
        Me.Controls.Add(Me.lblFlags)
        Me.Controls.Add(Me.cmdAnother)
        Me.Controls.Add(Me.txtGirlLastName)
        Me.Controls.Add(Me.txtBoyLastName)
        Me.Controls.Add(Me.txtGirlFirstName)
        Me.Controls.Add(Me.txtBoyFirstName)
        Me.Controls.Add(Me.lblLastName)
        Me.Controls.Add(Me.lblFirstName)
        Me.Controls.Add(Me.lblGirl)
        Me.Controls.Add(Me.lblBoy)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddCoupleByName"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "v"
        CType(Me.FieldImageFlags, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FieldImageBoy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FieldImageGirl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FieldImageTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents lblGirl As System.Windows.Forms.Label
    Public WithEvents lblBoy As System.Windows.Forms.Label
    Public WithEvents lblLastName As System.Windows.Forms.Label
    Public WithEvents lblFirstName As System.Windows.Forms.Label
    Friend WithEvents txtBoyFirstName As System.Windows.Forms.TextBox
    Friend WithEvents txtGirlFirstName As System.Windows.Forms.TextBox
    Friend WithEvents txtBoyLastName As System.Windows.Forms.TextBox
    Friend WithEvents txtGirlLastName As System.Windows.Forms.TextBox
    Friend WithEvents cmdAnother As System.Windows.Forms.Button
    Friend WithEvents cmdFlags As System.Windows.Forms.Button
    Public WithEvents FieldImageFlags As System.Windows.Forms.PictureBox
    Public WithEvents lblFlags As System.Windows.Forms.Label
    Public WithEvents chkOkWithSingle As System.Windows.Forms.CheckBox
    Public WithEvents chkVaccinated As System.Windows.Forms.CheckBox
    Public WithEvents FieldImageBoy As System.Windows.Forms.PictureBox
    Public WithEvents FieldImageGirl As System.Windows.Forms.PictureBox
    Public WithEvents lblEitherRole As System.Windows.Forms.Label
    Public WithEvents chkBoyAny As System.Windows.Forms.CheckBox
    Public WithEvents chkGirlAny As System.Windows.Forms.CheckBox
    Public WithEvents FieldImageTag As System.Windows.Forms.PictureBox
    Friend WithEvents txtTag As System.Windows.Forms.TextBox
    Public WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents comboCategoryBoy As System.Windows.Forms.ComboBox
    Friend WithEvents comboCategoryGirl As System.Windows.Forms.ComboBox
    Public WithEvents lblTag As System.Windows.Forms.Label
    Public WithEvents chkAddtoCurrentRotation As System.Windows.Forms.CheckBox
End Class
End Namespace
