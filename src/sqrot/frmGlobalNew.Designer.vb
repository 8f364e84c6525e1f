Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalNew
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
        Dim resources As System.ComponentModel.ComponentResourceManager
        resources = New System.ComponentModel.ComponentResourceManager(GetType(frmGlobalNew))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.txtLastName = New System.Windows.Forms.TextBox
        Me.txtFirstName = New System.Windows.Forms.TextBox
        Me.lblLastName = New System.Windows.Forms.Label
        Me.lblFirstName = New System.Windows.Forms.Label
        Me.chkOkWithSingle = New System.Windows.Forms.CheckBox
        Me.lblRole = New System.Windows.Forms.Label
        Me.txtShortName = New System.Windows.Forms.TextBox
        Me.lblShortName = New System.Windows.Forms.Label
        Me.txtTag = New System.Windows.Forms.TextBox
        Me.lblTag = New System.Windows.Forms.Label
        Me.chkAACE = New System.Windows.Forms.CheckBox
        Me.lblFlags = New System.Windows.Forms.Label
        Me.txtPartnerGID = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdBrowseForPartnerGID = New System.Windows.Forms.Button
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkDDDB = New System.Windows.Forms.CheckBox
        Me.chkSOCAL = New System.Windows.Forms.CheckBox
        Me.chkTEXPACC = New System.Windows.Forms.CheckBox
        Me.cmdCountryClear = New System.Windows.Forms.Button
        Me.cmdStateClear = New System.Windows.Forms.Button
        Me.cmdCountrySort = New System.Windows.Forms.Button
        Me.chkColorado = New System.Windows.Forms.CheckBox
        Me.optBoy = New System.Windows.Forms.RadioButton
        Me.optGirl = New System.Windows.Forms.RadioButton
        Me.optAny = New System.Windows.Forms.RadioButton
        Me.optAnyPreferBoy = New System.Windows.Forms.RadioButton
        Me.optAnyPreferGirl = New System.Windows.Forms.RadioButton
        Me.lblCountry = New System.Windows.Forms.Label
        Me.lblState = New System.Windows.Forms.Label
        Me.comboStateList = New System.Windows.Forms.ComboBox
        Me.comboCountryList = New System.Windows.Forms.ComboBox
        Me.chkNORCAL = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(489, 424)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 32
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(361, 424)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(108, 31)
        Me.cmdOK.TabIndex = 31
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'txtLastName
        '
        Me.txtLastName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLastName.Location = New System.Drawing.Point(131, 53)
        Me.txtLastName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(465, 26)
        Me.txtLastName.TabIndex = 3
        Me.txtLastName.Tag = ""
        Me.txtLastName.Text = "txtLastName"
        '
        'txtFirstName
        '
        Me.txtFirstName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFirstName.Location = New System.Drawing.Point(131, 18)
        Me.txtFirstName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(465, 26)
        Me.txtFirstName.TabIndex = 1
        Me.txtFirstName.Tag = ""
        Me.txtFirstName.Text = "txtFirstName"
        '
        'lblLastName
        '
        Me.lblLastName.BackColor = System.Drawing.Color.Transparent
        Me.lblLastName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLastName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblLastName.Location = New System.Drawing.Point(13, 57)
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
        Me.lblFirstName.Location = New System.Drawing.Point(13, 18)
        Me.lblFirstName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFirstName.Size = New System.Drawing.Size(120, 22)
        Me.lblFirstName.TabIndex = 0
        Me.lblFirstName.Text = "First Name"
        '
        'chkOkWithSingle
        '
        Me.chkOkWithSingle.BackColor = System.Drawing.Color.Transparent
        Me.chkOkWithSingle.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOkWithSingle.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOkWithSingle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOkWithSingle.Location = New System.Drawing.Point(131, 172)
        Me.chkOkWithSingle.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOkWithSingle.Name = "chkOkWithSingle"
        Me.chkOkWithSingle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOkWithSingle.Size = New System.Drawing.Size(204, 21)
        Me.chkOkWithSingle.TabIndex = 12
        Me.chkOkWithSingle.TabStop = False
        Me.chkOkWithSingle.Text = "OK w/Single"
        Me.chkOkWithSingle.UseVisualStyleBackColor = False
        '
        'lblRole
        '
        Me.lblRole.BackColor = System.Drawing.Color.Transparent
        Me.lblRole.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRole.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRole.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRole.Location = New System.Drawing.Point(13, 139)
        Me.lblRole.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRole.Name = "lblRole"
        Me.lblRole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRole.Size = New System.Drawing.Size(65, 21)
        Me.lblRole.TabIndex = 6
        Me.lblRole.Text = "Role"
        '
        'txtShortName
        '
        Me.txtShortName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortName.Location = New System.Drawing.Point(131, 87)
        Me.txtShortName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtShortName.Name = "txtShortName"
        Me.txtShortName.Size = New System.Drawing.Size(223, 26)
        Me.txtShortName.TabIndex = 5
        Me.txtShortName.Text = "txtShortName"
        '
        'lblShortName
        '
        Me.lblShortName.BackColor = System.Drawing.Color.Transparent
        Me.lblShortName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblShortName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShortName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblShortName.Location = New System.Drawing.Point(13, 91)
        Me.lblShortName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblShortName.Name = "lblShortName"
        Me.lblShortName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblShortName.Size = New System.Drawing.Size(120, 22)
        Me.lblShortName.TabIndex = 4
        Me.lblShortName.Text = "Short Name"
        '
        'txtTag
        '
        Me.txtTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTag.Location = New System.Drawing.Point(134, 302)
        Me.txtTag.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTag.Name = "txtTag"
        Me.txtTag.Size = New System.Drawing.Size(223, 26)
        Me.txtTag.TabIndex = 23
        Me.txtTag.Text = "txtTag"
        '
        'lblTag
        '
        Me.lblTag.BackColor = System.Drawing.Color.Transparent
        Me.lblTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTag.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTag.Location = New System.Drawing.Point(16, 305)
        Me.lblTag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTag.Name = "lblTag"
        Me.lblTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTag.Size = New System.Drawing.Size(120, 22)
        Me.lblTag.TabIndex = 22
        Me.lblTag.Text = "Tag"
        '
        'chkAACE
        '
        Me.chkAACE.BackColor = System.Drawing.Color.Transparent
        Me.chkAACE.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAACE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAACE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAACE.Location = New System.Drawing.Point(131, 242)
        Me.chkAACE.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAACE.Name = "chkAACE"
        Me.chkAACE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAACE.Size = New System.Drawing.Size(77, 21)
        Me.chkAACE.TabIndex = 17
        Me.chkAACE.TabStop = False
        Me.chkAACE.Text = "AACE"
        Me.ToolTip1.SetToolTip(Me.chkAACE, "Academy of Advanced and Challenge Enthusiasts")
        Me.chkAACE.UseVisualStyleBackColor = False
        '
        'lblFlags
        '
        Me.lblFlags.BackColor = System.Drawing.Color.Transparent
        Me.lblFlags.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFlags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFlags.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFlags.Location = New System.Drawing.Point(13, 241)
        Me.lblFlags.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFlags.Name = "lblFlags"
        Me.lblFlags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFlags.Size = New System.Drawing.Size(120, 22)
        Me.lblFlags.TabIndex = 16
        Me.lblFlags.Text = "Flags"
        '
        'txtPartnerGID
        '
        Me.txtPartnerGID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartnerGID.Location = New System.Drawing.Point(131, 201)
        Me.txtPartnerGID.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPartnerGID.Name = "txtPartnerGID"
        Me.txtPartnerGID.Size = New System.Drawing.Size(351, 26)
        Me.txtPartnerGID.TabIndex = 14
        Me.txtPartnerGID.Text = "txtPartnerGID"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(13, 206)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(120, 22)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Partner GID"
        '
        'cmdBrowseForPartnerGID
        '
        Me.cmdBrowseForPartnerGID.Image = CType(resources.GetObject("cmdBrowseForPartnerGID.Image"), System.Drawing.Image)
        Me.cmdBrowseForPartnerGID.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdBrowseForPartnerGID.Location = New System.Drawing.Point(491, 201)
        Me.cmdBrowseForPartnerGID.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdBrowseForPartnerGID.Name = "cmdBrowseForPartnerGID"
        Me.cmdBrowseForPartnerGID.Size = New System.Drawing.Size(108, 28)
        Me.cmdBrowseForPartnerGID.TabIndex = 15
        Me.cmdBrowseForPartnerGID.Text = "  Browse"
        Me.cmdBrowseForPartnerGID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdBrowseForPartnerGID.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdBrowseForPartnerGID, "Browse for Partner GID")
        Me.cmdBrowseForPartnerGID.UseVisualStyleBackColor = True
        '
        'chkDDDB
        '
        Me.chkDDDB.BackColor = System.Drawing.Color.Transparent
        Me.chkDDDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDDDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDDDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDDDB.Location = New System.Drawing.Point(361, 242)
        Me.chkDDDB.Margin = New System.Windows.Forms.Padding(4)
        Me.chkDDDB.Name = "chkDDDB"
        Me.chkDDDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDDDB.Size = New System.Drawing.Size(77, 21)
        Me.chkDDDB.TabIndex = 19
        Me.chkDDDB.TabStop = False
        Me.chkDDDB.Text = "DDDB"
        Me.ToolTip1.SetToolTip(Me.chkDDDB, "Marla's Dance Database")
        Me.chkDDDB.UseVisualStyleBackColor = False
        '
        'chkSOCAL
        '
        Me.chkSOCAL.BackColor = System.Drawing.Color.Transparent
        Me.chkSOCAL.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSOCAL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSOCAL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSOCAL.Location = New System.Drawing.Point(230, 272)
        Me.chkSOCAL.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSOCAL.Name = "chkSOCAL"
        Me.chkSOCAL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSOCAL.Size = New System.Drawing.Size(77, 21)
        Me.chkSOCAL.TabIndex = 20
        Me.chkSOCAL.TabStop = False
        Me.chkSOCAL.Text = "SoCal"
        Me.ToolTip1.SetToolTip(Me.chkSOCAL, "Marla's Dance Database")
        Me.chkSOCAL.UseVisualStyleBackColor = False
        '
        'chkTEXPACC
        '
        Me.chkTEXPACC.BackColor = System.Drawing.Color.Transparent
        Me.chkTEXPACC.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTEXPACC.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTEXPACC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTEXPACC.Location = New System.Drawing.Point(359, 272)
        Me.chkTEXPACC.Margin = New System.Windows.Forms.Padding(4)
        Me.chkTEXPACC.Name = "chkTEXPACC"
        Me.chkTEXPACC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTEXPACC.Size = New System.Drawing.Size(95, 21)
        Me.chkTEXPACC.TabIndex = 21
        Me.chkTEXPACC.TabStop = False
        Me.chkTEXPACC.Text = "TexPacc"
        Me.ToolTip1.SetToolTip(Me.chkTEXPACC, "Marla's Dance Database")
        Me.chkTEXPACC.UseVisualStyleBackColor = False
        '
        'cmdCountryClear
        '
        Me.cmdCountryClear.Location = New System.Drawing.Point(555, 336)
        Me.cmdCountryClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCountryClear.Name = "cmdCountryClear"
        Me.cmdCountryClear.Size = New System.Drawing.Size(32, 30)
        Me.cmdCountryClear.TabIndex = 27
        Me.cmdCountryClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCountryClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCountryClear, "Clear 'Country' field")
        Me.cmdCountryClear.UseVisualStyleBackColor = True
        '
        'cmdStateClear
        '
        Me.cmdStateClear.Location = New System.Drawing.Point(523, 374)
        Me.cmdStateClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdStateClear.Name = "cmdStateClear"
        Me.cmdStateClear.Size = New System.Drawing.Size(32, 30)
        Me.cmdStateClear.TabIndex = 30
        Me.cmdStateClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdStateClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdStateClear, "Clear 'State or Province' field")
        Me.cmdStateClear.UseVisualStyleBackColor = True
        '
        'cmdCountrySort
        '
        Me.cmdCountrySort.Location = New System.Drawing.Point(523, 336)
        Me.cmdCountrySort.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCountrySort.Name = "cmdCountrySort"
        Me.cmdCountrySort.Size = New System.Drawing.Size(32, 30)
        Me.cmdCountrySort.TabIndex = 26
        Me.cmdCountrySort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCountrySort.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCountrySort, "Toggle between  SORTED and MOST RECENTLY USED")
        Me.cmdCountrySort.UseVisualStyleBackColor = True
        '
        'chkColorado
        '
        Me.chkColorado.BackColor = System.Drawing.Color.Transparent
        Me.chkColorado.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkColorado.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkColorado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkColorado.Location = New System.Drawing.Point(230, 243)
        Me.chkColorado.Margin = New System.Windows.Forms.Padding(4)
        Me.chkColorado.Name = "chkColorado"
        Me.chkColorado.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkColorado.Size = New System.Drawing.Size(105, 21)
        Me.chkColorado.TabIndex = 18
        Me.chkColorado.TabStop = False
        Me.chkColorado.Text = "Colorado"
        Me.ToolTip1.SetToolTip(Me.chkColorado, "Academy of Advanced and Challenge Enthusiasts")
        Me.chkColorado.UseVisualStyleBackColor = False
        '
        'optBoy
        '
        Me.optBoy.AutoSize = True
        Me.optBoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBoy.Location = New System.Drawing.Point(131, 139)
        Me.optBoy.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.optBoy.Name = "optBoy"
        Me.optBoy.Size = New System.Drawing.Size(56, 21)
        Me.optBoy.TabIndex = 7
        Me.optBoy.TabStop = True
        Me.optBoy.Text = "Boy"
        Me.optBoy.UseVisualStyleBackColor = True
        '
        'optGirl
        '
        Me.optGirl.AutoSize = True
        Me.optGirl.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optGirl.Location = New System.Drawing.Point(195, 139)
        Me.optGirl.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.optGirl.Name = "optGirl"
        Me.optGirl.Size = New System.Drawing.Size(55, 21)
        Me.optGirl.TabIndex = 8
        Me.optGirl.TabStop = True
        Me.optGirl.Text = "Girl"
        Me.optGirl.UseVisualStyleBackColor = True
        '
        'optAny
        '
        Me.optAny.AutoSize = True
        Me.optAny.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAny.Location = New System.Drawing.Point(256, 138)
        Me.optAny.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.optAny.Name = "optAny"
        Me.optAny.Size = New System.Drawing.Size(56, 21)
        Me.optAny.TabIndex = 9
        Me.optAny.TabStop = True
        Me.optAny.Text = "Any"
        Me.optAny.UseVisualStyleBackColor = True
        '
        'optAnyPreferBoy
        '
        Me.optAnyPreferBoy.AutoSize = True
        Me.optAnyPreferBoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAnyPreferBoy.Location = New System.Drawing.Point(327, 138)
        Me.optAnyPreferBoy.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.optAnyPreferBoy.Name = "optAnyPreferBoy"
        Me.optAnyPreferBoy.Size = New System.Drawing.Size(127, 21)
        Me.optAnyPreferBoy.TabIndex = 10
        Me.optAnyPreferBoy.TabStop = True
        Me.optAnyPreferBoy.Text = "Any, pref Boy"
        Me.optAnyPreferBoy.UseVisualStyleBackColor = True
        '
        'optAnyPreferGirl
        '
        Me.optAnyPreferGirl.AutoSize = True
        Me.optAnyPreferGirl.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAnyPreferGirl.Location = New System.Drawing.Point(472, 139)
        Me.optAnyPreferGirl.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.optAnyPreferGirl.Name = "optAnyPreferGirl"
        Me.optAnyPreferGirl.Size = New System.Drawing.Size(126, 21)
        Me.optAnyPreferGirl.TabIndex = 11
        Me.optAnyPreferGirl.TabStop = True
        Me.optAnyPreferGirl.Text = "Any, pref Girl"
        Me.optAnyPreferGirl.UseVisualStyleBackColor = True
        '
        'lblCountry
        '
        Me.lblCountry.BackColor = System.Drawing.Color.Transparent
        Me.lblCountry.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCountry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCountry.Location = New System.Drawing.Point(16, 342)
        Me.lblCountry.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCountry.Size = New System.Drawing.Size(120, 22)
        Me.lblCountry.TabIndex = 24
        Me.lblCountry.Text = "Country"
        '
        'lblState
        '
        Me.lblState.BackColor = System.Drawing.Color.Transparent
        Me.lblState.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblState.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblState.Location = New System.Drawing.Point(16, 376)
        Me.lblState.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblState.Name = "lblState"
        Me.lblState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblState.Size = New System.Drawing.Size(120, 22)
        Me.lblState.TabIndex = 28
        Me.lblState.Text = "State"
        '
        'comboStateList
        '
        Me.comboStateList.BackColor = System.Drawing.SystemColors.Window
        Me.comboStateList.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboStateList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboStateList.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboStateList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboStateList.Location = New System.Drawing.Point(134, 376)
        Me.comboStateList.Margin = New System.Windows.Forms.Padding(4)
        Me.comboStateList.Name = "comboStateList"
        Me.comboStateList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboStateList.Size = New System.Drawing.Size(381, 28)
        Me.comboStateList.Sorted = True
        Me.comboStateList.TabIndex = 29
        '
        'comboCountryList
        '
        Me.comboCountryList.BackColor = System.Drawing.SystemColors.Window
        Me.comboCountryList.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboCountryList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboCountryList.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboCountryList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboCountryList.Location = New System.Drawing.Point(134, 340)
        Me.comboCountryList.Margin = New System.Windows.Forms.Padding(4)
        Me.comboCountryList.Name = "comboCountryList"
        Me.comboCountryList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboCountryList.Size = New System.Drawing.Size(381, 28)
        Me.comboCountryList.TabIndex = 25
        '
        'chkNORCAL
        '
        Me.chkNORCAL.BackColor = System.Drawing.Color.Transparent
        Me.chkNORCAL.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNORCAL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNORCAL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNORCAL.Location = New System.Drawing.Point(134, 271)
        Me.chkNORCAL.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNORCAL.Name = "chkNORCAL"
        Me.chkNORCAL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNORCAL.Size = New System.Drawing.Size(77, 21)
        Me.chkNORCAL.TabIndex = 33
        Me.chkNORCAL.TabStop = False
        Me.chkNORCAL.Text = "NorCal"
        Me.ToolTip1.SetToolTip(Me.chkNORCAL, "Marla's Dance Database")
        Me.chkNORCAL.UseVisualStyleBackColor = False
        '
        'frmGlobalNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(611, 468)
        Me.Controls.Add(Me.chkNORCAL)
        Me.Controls.Add(Me.chkColorado)
        Me.Controls.Add(Me.comboStateList)
        Me.Controls.Add(Me.comboCountryList)
        Me.Controls.Add(Me.cmdCountryClear)
        Me.Controls.Add(Me.cmdStateClear)
        Me.Controls.Add(Me.cmdCountrySort)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.lblCountry)
        Me.Controls.Add(Me.chkTEXPACC)
        Me.Controls.Add(Me.chkSOCAL)
        Me.Controls.Add(Me.chkDDDB)
        Me.Controls.Add(Me.optAnyPreferGirl)
        Me.Controls.Add(Me.optAnyPreferBoy)
        Me.Controls.Add(Me.optAny)
        Me.Controls.Add(Me.optGirl)
        Me.Controls.Add(Me.optBoy)
        Me.Controls.Add(Me.cmdBrowseForPartnerGID)
        Me.Controls.Add(Me.txtPartnerGID)
        Me.Controls.Add(Me.chkAACE)
        Me.Controls.Add(Me.txtTag)
        Me.Controls.Add(Me.txtShortName)
        Me.Controls.Add(Me.chkOkWithSingle)
        Me.Controls.Add(Me.lblRole)
        Me.Controls.Add(Me.txtLastName)
        Me.Controls.Add(Me.txtFirstName)
        Me.Controls.Add(Me.lblLastName)
        Me.Controls.Add(Me.lblFirstName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblFlags)
        Me.Controls.Add(Me.lblTag)
        Me.Controls.Add(Me.lblShortName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGlobalNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmGlobalNew"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Public WithEvents lblLastName As System.Windows.Forms.Label
    Public WithEvents lblFirstName As System.Windows.Forms.Label
    Public WithEvents chkOkWithSingle As System.Windows.Forms.CheckBox
    Public WithEvents lblRole As System.Windows.Forms.Label
    Friend WithEvents txtShortName As System.Windows.Forms.TextBox
    Public WithEvents lblShortName As System.Windows.Forms.Label
    Friend WithEvents txtTag As System.Windows.Forms.TextBox
    Public WithEvents lblTag As System.Windows.Forms.Label
    Public WithEvents chkAACE As System.Windows.Forms.CheckBox
    Public WithEvents lblFlags As System.Windows.Forms.Label
    Friend WithEvents txtPartnerGID As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowseForPartnerGID As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents optBoy As System.Windows.Forms.RadioButton
    Friend WithEvents optGirl As System.Windows.Forms.RadioButton
    Friend WithEvents optAny As System.Windows.Forms.RadioButton
    Friend WithEvents optAnyPreferBoy As System.Windows.Forms.RadioButton
    Friend WithEvents optAnyPreferGirl As System.Windows.Forms.RadioButton
    Public WithEvents chkDDDB As System.Windows.Forms.CheckBox
    Public WithEvents chkSOCAL As System.Windows.Forms.CheckBox
    Public WithEvents chkTEXPACC As System.Windows.Forms.CheckBox
    Public WithEvents lblCountry As System.Windows.Forms.Label
    Public WithEvents lblState As System.Windows.Forms.Label
    Public WithEvents comboStateList As System.Windows.Forms.ComboBox
    Public WithEvents comboCountryList As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCountryClear As System.Windows.Forms.Button
    Friend WithEvents cmdStateClear As System.Windows.Forms.Button
    Friend WithEvents cmdCountrySort As System.Windows.Forms.Button
    Public WithEvents chkColorado As System.Windows.Forms.CheckBox
    Public WithEvents chkNORCAL As System.Windows.Forms.CheckBox
End Class
End Namespace
