Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDancerTableUpdateSeveral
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
        Me.lblPrompt = New System.Windows.Forms.Label
        Me.chkRole = New System.Windows.Forms.CheckBox
        Me.comboRole = New System.Windows.Forms.ComboBox
        Me.chkPreferredRole = New System.Windows.Forms.CheckBox
        Me.comboPreferredRole = New System.Windows.Forms.ComboBox
        Me.chkCategory = New System.Windows.Forms.CheckBox
        Me.comboCategory = New System.Windows.Forms.ComboBox
        Me.chkOkWithSingle = New System.Windows.Forms.CheckBox
        Me.comboOkWithSingle = New System.Windows.Forms.ComboBox
        Me.chkTag = New System.Windows.Forms.CheckBox
        Me.txtTag = New System.Windows.Forms.TextBox
        Me.chkCountry = New System.Windows.Forms.CheckBox
        Me.comboCountryList = New System.Windows.Forms.ComboBox
        Me.chkState = New System.Windows.Forms.CheckBox
        Me.comboStateList = New System.Windows.Forms.ComboBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblPrompt
        '
        Me.lblPrompt.Location = New System.Drawing.Point(12, 12)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(388, 24)
        Me.lblPrompt.TabIndex = 0
        Me.lblPrompt.Text = "lblPrompt"
        '
        'chkRole
        '
        Me.chkRole.Location = New System.Drawing.Point(16, 46)
        Me.chkRole.Name = "chkRole"
        Me.chkRole.Size = New System.Drawing.Size(140, 21)
        Me.chkRole.TabIndex = 1
        Me.chkRole.Text = "Role"
        Me.chkRole.UseVisualStyleBackColor = True
        '
        'comboRole
        '
        Me.comboRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboRole.Location = New System.Drawing.Point(160, 44)
        Me.comboRole.Name = "comboRole"
        Me.comboRole.Size = New System.Drawing.Size(240, 24)
        Me.comboRole.TabIndex = 2
        '
        'chkPreferredRole
        '
        Me.chkPreferredRole.Location = New System.Drawing.Point(16, 80)
        Me.chkPreferredRole.Name = "chkPreferredRole"
        Me.chkPreferredRole.Size = New System.Drawing.Size(140, 21)
        Me.chkPreferredRole.TabIndex = 3
        Me.chkPreferredRole.Text = "Preferred Role"
        Me.chkPreferredRole.UseVisualStyleBackColor = True
        '
        'comboPreferredRole
        '
        Me.comboPreferredRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPreferredRole.Location = New System.Drawing.Point(160, 78)
        Me.comboPreferredRole.Name = "comboPreferredRole"
        Me.comboPreferredRole.Size = New System.Drawing.Size(240, 24)
        Me.comboPreferredRole.TabIndex = 4
        '
        'chkCategory
        '
        Me.chkCategory.Location = New System.Drawing.Point(16, 114)
        Me.chkCategory.Name = "chkCategory"
        Me.chkCategory.Size = New System.Drawing.Size(140, 21)
        Me.chkCategory.TabIndex = 5
        Me.chkCategory.Text = "Category"
        Me.chkCategory.UseVisualStyleBackColor = True
        '
        'comboCategory
        '
        Me.comboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboCategory.Location = New System.Drawing.Point(160, 112)
        Me.comboCategory.Name = "comboCategory"
        Me.comboCategory.Size = New System.Drawing.Size(240, 24)
        Me.comboCategory.TabIndex = 6
        '
        'chkOkWithSingle
        '
        Me.chkOkWithSingle.Location = New System.Drawing.Point(16, 148)
        Me.chkOkWithSingle.Name = "chkOkWithSingle"
        Me.chkOkWithSingle.Size = New System.Drawing.Size(140, 21)
        Me.chkOkWithSingle.TabIndex = 7
        Me.chkOkWithSingle.Text = "OK w/Single"
        Me.chkOkWithSingle.UseVisualStyleBackColor = True
        '
        'comboOkWithSingle
        '
        Me.comboOkWithSingle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboOkWithSingle.Location = New System.Drawing.Point(160, 146)
        Me.comboOkWithSingle.Name = "comboOkWithSingle"
        Me.comboOkWithSingle.Size = New System.Drawing.Size(240, 24)
        Me.comboOkWithSingle.TabIndex = 8
        '
        'chkTag
        '
        Me.chkTag.Location = New System.Drawing.Point(16, 182)
        Me.chkTag.Name = "chkTag"
        Me.chkTag.Size = New System.Drawing.Size(140, 21)
        Me.chkTag.TabIndex = 9
        Me.chkTag.Text = "Tag"
        Me.chkTag.UseVisualStyleBackColor = True
        '
        'txtTag
        '
        Me.txtTag.Location = New System.Drawing.Point(160, 180)
        Me.txtTag.Name = "txtTag"
        Me.txtTag.Size = New System.Drawing.Size(240, 24)
        Me.txtTag.TabIndex = 10
        '
        'chkCountry
        '
        Me.chkCountry.Location = New System.Drawing.Point(16, 216)
        Me.chkCountry.Name = "chkCountry"
        Me.chkCountry.Size = New System.Drawing.Size(140, 21)
        Me.chkCountry.TabIndex = 11
        Me.chkCountry.Text = "Country"
        Me.chkCountry.UseVisualStyleBackColor = True
        '
        'comboCountryList
        '
        Me.comboCountryList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboCountryList.Location = New System.Drawing.Point(160, 214)
        Me.comboCountryList.Name = "comboCountryList"
        Me.comboCountryList.Size = New System.Drawing.Size(240, 24)
        Me.comboCountryList.TabIndex = 12
        '
        'chkState
        '
        Me.chkState.Location = New System.Drawing.Point(16, 250)
        Me.chkState.Name = "chkState"
        Me.chkState.Size = New System.Drawing.Size(140, 21)
        Me.chkState.TabIndex = 13
        Me.chkState.Text = "State"
        Me.chkState.UseVisualStyleBackColor = True
        '
        'comboStateList
        '
        Me.comboStateList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboStateList.Location = New System.Drawing.Point(160, 248)
        Me.comboStateList.Name = "comboStateList"
        Me.comboStateList.Size = New System.Drawing.Size(240, 24)
        Me.comboStateList.TabIndex = 14
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(164, 294)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(108, 31)
        Me.cmdOK.TabIndex = 15
        Me.cmdOK.Text = " &OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(292, 294)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 16
        Me.cmdCancel.Text = " &Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmDancerTableUpdateSeveral
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(416, 338)
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.chkRole)
        Me.Controls.Add(Me.comboRole)
        Me.Controls.Add(Me.chkPreferredRole)
        Me.Controls.Add(Me.comboPreferredRole)
        Me.Controls.Add(Me.chkCategory)
        Me.Controls.Add(Me.comboCategory)
        Me.Controls.Add(Me.chkOkWithSingle)
        Me.Controls.Add(Me.comboOkWithSingle)
        Me.Controls.Add(Me.chkTag)
        Me.Controls.Add(Me.txtTag)
        Me.Controls.Add(Me.chkCountry)
        Me.Controls.Add(Me.comboCountryList)
        Me.Controls.Add(Me.chkState)
        Me.Controls.Add(Me.comboStateList)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDancerTableUpdateSeveral"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Selected Dancers"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents chkRole As System.Windows.Forms.CheckBox
    Friend WithEvents comboRole As System.Windows.Forms.ComboBox
    Friend WithEvents chkPreferredRole As System.Windows.Forms.CheckBox
    Friend WithEvents comboPreferredRole As System.Windows.Forms.ComboBox
    Friend WithEvents chkCategory As System.Windows.Forms.CheckBox
    Friend WithEvents comboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents chkOkWithSingle As System.Windows.Forms.CheckBox
    Friend WithEvents comboOkWithSingle As System.Windows.Forms.ComboBox
    Friend WithEvents chkTag As System.Windows.Forms.CheckBox
    Friend WithEvents txtTag As System.Windows.Forms.TextBox
    Friend WithEvents chkCountry As System.Windows.Forms.CheckBox
    Friend WithEvents comboCountryList As System.Windows.Forms.ComboBox
    Friend WithEvents chkState As System.Windows.Forms.CheckBox
    Friend WithEvents comboStateList As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
End Namespace
