Namespace sqrot
Partial Class frmDancerTableItemEdit
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDancerTableItemEdit))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdPartnerSort = New System.Windows.Forms.Button()
        Me.cmdPartnerClear = New System.Windows.Forms.Button()
        Me.cmdPartnerEdit = New System.Windows.Forms.Button()
        Me.cmdCoupleNameSwap = New System.Windows.Forms.Button()
        Me.cmdCoupleNameClear = New System.Windows.Forms.Button()
        Me.cmdCoupleNameDefault = New System.Windows.Forms.Button()
        Me.cmdEmail1 = New System.Windows.Forms.Button()
        Me.cmdEmail2 = New System.Windows.Forms.Button()
        Me.cmdAddressEdit = New System.Windows.Forms.Button()
        Me.cmdCountryClear = New System.Windows.Forms.Button()
        Me.cmdStateClear = New System.Windows.Forms.Button()
        Me.cmdCountrySort = New System.Windows.Forms.Button()
        Me.cmdNotes = New System.Windows.Forms.Button()
        Me.cmdFlags = New System.Windows.Forms.Button()
        Me.cmdGlobalId = New System.Windows.Forms.Button()
        Me.cmdRemoveAvoidDancers = New System.Windows.Forms.Button()
        Me.cmdRemovePreferDancers = New System.Windows.Forms.Button()
        Me.cmdRemoveAvoidPartners = New System.Windows.Forms.Button()
        Me.cmdRemovePreferPartners = New System.Windows.Forms.Button()
        Me.cmdCall1 = New System.Windows.Forms.Button()
        Me.cmdCall2 = New System.Windows.Forms.Button()
        Me.cmdAddPreferPartners = New System.Windows.Forms.Button()
        Me.cmdAddAvoidPartners = New System.Windows.Forms.Button()
        Me.cmdAddAvoidDancers = New System.Windows.Forms.Button()
        Me.cmdAddPreferDancers = New System.Windows.Forms.Button()
        Me.PanelLastUpdated = New System.Windows.Forms.Panel()
        Me.lblLastUpdated = New System.Windows.Forms.Label()
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage0 = New System.Windows.Forms.TabPage()
        Me.lblHeaderFlexibility = New System.Windows.Forms.Label()
        Me.chkVaccinated = New System.Windows.Forms.CheckBox()
        Me.lblGlobalId = New System.Windows.Forms.Label()
        Me.txtShortName = New System.Windows.Forms.TextBox()
        Me.lblHeaderShortName = New System.Windows.Forms.Label()
        Me.ComboPreferredRole = New System.Windows.Forms.ComboBox()
        Me.lblPreferredRole = New System.Windows.Forms.Label()
        Me.chkOkWithSingle = New System.Windows.Forms.CheckBox()
        Me.frameAttributes = New System.Windows.Forms.GroupBox()
        Me.lblF12 = New System.Windows.Forms.Label()
        Me.optIn2Out2 = New System.Windows.Forms.RadioButton()
        Me.lblF11 = New System.Windows.Forms.Label()
        Me.optIn1Out3 = New System.Windows.Forms.RadioButton()
        Me.optIn1Out2 = New System.Windows.Forms.RadioButton()
        Me.lblF10 = New System.Windows.Forms.Label()
        Me.optIn3Out1 = New System.Windows.Forms.RadioButton()
        Me.optIn2Out1 = New System.Windows.Forms.RadioButton()
        Me.optIn1Out1 = New System.Windows.Forms.RadioButton()
        Me.optAlwaysAvailable = New System.Windows.Forms.RadioButton()
        Me.chkSquareOne = New System.Windows.Forms.CheckBox()
        Me.lblF9 = New System.Windows.Forms.Label()
        Me.FieldImageAttributes = New System.Windows.Forms.PictureBox()
        Me.lblF6 = New System.Windows.Forms.Label()
        Me.lblF7 = New System.Windows.Forms.Label()
        Me.lblF8 = New System.Windows.Forms.Label()
        Me.lblF5 = New System.Windows.Forms.Label()
        Me.txtTag = New System.Windows.Forms.TextBox()
        Me.txtCoupleName = New System.Windows.Forms.TextBox()
        Me.FieldImageFlags = New System.Windows.Forms.PictureBox()
        Me.txtLongName = New System.Windows.Forms.TextBox()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.comboPartnerList = New System.Windows.Forms.ComboBox()
        Me.ToolbarRole = New System.Windows.Forms.ToolStrip()
        Me.ToolbarCategory = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.lblHelpTag = New System.Windows.Forms.Label()
        Me.FieldImageTag = New System.Windows.Forms.PictureBox()
        Me.FieldImageFirstName = New System.Windows.Forms.PictureBox()
        Me.lblHeaderTag = New System.Windows.Forms.Label()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.lblRole = New System.Windows.Forms.Label()
        Me.lblHeaderCoupleName = New System.Windows.Forms.Label()
        Me.lblHeaderLongName = New System.Windows.Forms.Label()
        Me.lblLastNameHeader = New System.Windows.Forms.Label()
        Me.lblHeaderFirstName = New System.Windows.Forms.Label()
        Me.lblHeaderPartner = New System.Windows.Forms.Label()
        Me.lblFlags = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.FieldImageEmail = New System.Windows.Forms.PictureBox()
        Me.comboEmail2Type = New System.Windows.Forms.ComboBox()
        Me.comboEmail1Type = New System.Windows.Forms.ComboBox()
        Me.comboPhone2Type = New System.Windows.Forms.ComboBox()
        Me.comboPhone1Type = New System.Windows.Forms.ComboBox()
        Me.txtEmail2 = New System.Windows.Forms.TextBox()
        Me.txtPhone1 = New System.Windows.Forms.TextBox()
        Me.txtPhone2 = New System.Windows.Forms.TextBox()
        Me.txtEmail1 = New System.Windows.Forms.TextBox()
        Me.comboStateList = New System.Windows.Forms.ComboBox()
        Me.comboCountryList = New System.Windows.Forms.ComboBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtPostalCode = New System.Windows.Forms.TextBox()
        Me.cmdCopyContactFromPartner = New System.Windows.Forms.Button()
        Me.FieldImagePhone = New System.Windows.Forms.PictureBox()
        Me.FieldImageAddress = New System.Windows.Forms.PictureBox()
        Me.lblHeaderEmail2 = New System.Windows.Forms.Label()
        Me.lblHeaderEmail1 = New System.Windows.Forms.Label()
        Me.lblHeaderPhone1 = New System.Windows.Forms.Label()
        Me.lblHeaderPostalCode = New System.Windows.Forms.Label()
        Me.lblHeaderAddress = New System.Windows.Forms.Label()
        Me.lblHeaderCity = New System.Windows.Forms.Label()
        Me.lblHeaderState = New System.Windows.Forms.Label()
        Me.lblHeaderCountry = New System.Windows.Forms.Label()
        Me.lblHeaderPhone2 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.FieldImageNotes = New System.Windows.Forms.PictureBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolbarAvoidDancers = New System.Windows.Forms.ToolStrip()
        Me.ToolbarPreferDancers = New System.Windows.Forms.ToolStrip()
        Me.ToolbarAvoidPartners = New System.Windows.Forms.ToolStrip()
        Me.ToolbarPreferPartners = New System.Windows.Forms.ToolStrip()
        Me.GridAvoidDancers = New DevExpress.XtraGrid.GridControl()
        Me.GridViewAvoidDancers = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridPreferDancers = New DevExpress.XtraGrid.GridControl()
        Me.GridViewPreferDancers = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridAvoidPartners = New DevExpress.XtraGrid.GridControl()
        Me.GridViewAvoidPartners = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridPreferPartners = New DevExpress.XtraGrid.GridControl()
        Me.GridViewPreferPartners = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PictureBoxAvoidSquare = New System.Windows.Forms.PictureBox()
        Me.lblAvoidDancers = New System.Windows.Forms.Label()
        Me.PictureBoxPreferSquare = New System.Windows.Forms.PictureBox()
        Me.lblPreferDancers = New System.Windows.Forms.Label()
        Me.PictureBoxAvoidPartner = New System.Windows.Forms.PictureBox()
        Me.lblAvoidPartners = New System.Windows.Forms.Label()
        Me.PictureBoxPreferPartner = New System.Windows.Forms.PictureBox()
        Me.lblPreferPartners = New System.Windows.Forms.Label()
        Me.lblPreferencesHelp = New System.Windows.Forms.Label()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblId = New System.Windows.Forms.Label()
        Me.PanelLastUpdated.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage0.SuspendLayout()
        Me.frameAttributes.SuspendLayout()
        CType(Me.FieldImageAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FieldImageFlags, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolbarCategory.SuspendLayout()
        CType(Me.FieldImageTag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FieldImageFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        CType(Me.FieldImageEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FieldImagePhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FieldImageAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.FieldImageNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.GridAvoidDancers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewAvoidDancers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridPreferDancers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewPreferDancers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridAvoidPartners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewAvoidPartners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridPreferPartners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewPreferPartners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxAvoidSquare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxPreferSquare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxAvoidPartner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxPreferPartner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdPartnerSort
        '
        Me.cmdPartnerSort.Location = New System.Drawing.Point(571, 134)
        Me.cmdPartnerSort.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPartnerSort.Name = "cmdPartnerSort"
        Me.cmdPartnerSort.Size = New System.Drawing.Size(32, 30)
        Me.cmdPartnerSort.TabIndex = 10
        Me.cmdPartnerSort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPartnerSort.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdPartnerSort, "Toggle order of first and last names")
        Me.cmdPartnerSort.UseVisualStyleBackColor = True
        '
        'cmdPartnerClear
        '
        Me.cmdPartnerClear.Location = New System.Drawing.Point(603, 134)
        Me.cmdPartnerClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPartnerClear.Name = "cmdPartnerClear"
        Me.cmdPartnerClear.Size = New System.Drawing.Size(32, 30)
        Me.cmdPartnerClear.TabIndex = 11
        Me.cmdPartnerClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPartnerClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdPartnerClear, "Clear 'Partner' field")
        Me.cmdPartnerClear.UseVisualStyleBackColor = True
        '
        'cmdPartnerEdit
        '
        Me.cmdPartnerEdit.Location = New System.Drawing.Point(635, 134)
        Me.cmdPartnerEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPartnerEdit.Name = "cmdPartnerEdit"
        Me.cmdPartnerEdit.Size = New System.Drawing.Size(32, 30)
        Me.cmdPartnerEdit.TabIndex = 12
        Me.cmdPartnerEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPartnerEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdPartnerEdit, "Edit partner's data")
        Me.cmdPartnerEdit.UseVisualStyleBackColor = True
        '
        'cmdCoupleNameSwap
        '
        Me.cmdCoupleNameSwap.Location = New System.Drawing.Point(571, 164)
        Me.cmdCoupleNameSwap.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCoupleNameSwap.Name = "cmdCoupleNameSwap"
        Me.cmdCoupleNameSwap.Size = New System.Drawing.Size(32, 30)
        Me.cmdCoupleNameSwap.TabIndex = 15
        Me.cmdCoupleNameSwap.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCoupleNameSwap.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCoupleNameSwap, "Swap order of names")
        Me.cmdCoupleNameSwap.UseVisualStyleBackColor = True
        '
        'cmdCoupleNameClear
        '
        Me.cmdCoupleNameClear.Location = New System.Drawing.Point(603, 164)
        Me.cmdCoupleNameClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCoupleNameClear.Name = "cmdCoupleNameClear"
        Me.cmdCoupleNameClear.Size = New System.Drawing.Size(32, 30)
        Me.cmdCoupleNameClear.TabIndex = 16
        Me.cmdCoupleNameClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCoupleNameClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCoupleNameClear, "Clear 'Couple Name' field")
        Me.cmdCoupleNameClear.UseVisualStyleBackColor = True
        '
        'cmdCoupleNameDefault
        '
        Me.cmdCoupleNameDefault.Location = New System.Drawing.Point(635, 164)
        Me.cmdCoupleNameDefault.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCoupleNameDefault.Name = "cmdCoupleNameDefault"
        Me.cmdCoupleNameDefault.Size = New System.Drawing.Size(32, 30)
        Me.cmdCoupleNameDefault.TabIndex = 17
        Me.cmdCoupleNameDefault.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCoupleNameDefault.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCoupleNameDefault, "Use default couple name")
        Me.cmdCoupleNameDefault.UseVisualStyleBackColor = True
        '
        'cmdEmail1
        '
        Me.cmdEmail1.Location = New System.Drawing.Point(576, 321)
        Me.cmdEmail1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdEmail1.Name = "cmdEmail1"
        Me.cmdEmail1.Size = New System.Drawing.Size(92, 30)
        Me.cmdEmail1.TabIndex = 89
        Me.cmdEmail1.Text = "send"
        Me.cmdEmail1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdEmail1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdEmail1, "Send email to this address")
        Me.cmdEmail1.UseVisualStyleBackColor = True
        '
        'cmdEmail2
        '
        Me.cmdEmail2.Location = New System.Drawing.Point(576, 361)
        Me.cmdEmail2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdEmail2.Name = "cmdEmail2"
        Me.cmdEmail2.Size = New System.Drawing.Size(92, 30)
        Me.cmdEmail2.TabIndex = 93
        Me.cmdEmail2.Text = "send"
        Me.cmdEmail2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdEmail2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdEmail2, "Send email to this address")
        Me.cmdEmail2.UseVisualStyleBackColor = True
        '
        'cmdAddressEdit
        '
        Me.cmdAddressEdit.Location = New System.Drawing.Point(604, 46)
        Me.cmdAddressEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAddressEdit.Name = "cmdAddressEdit"
        Me.cmdAddressEdit.Size = New System.Drawing.Size(32, 30)
        Me.cmdAddressEdit.TabIndex = 72
        Me.cmdAddressEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAddressEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdAddressEdit, "Edit Address")
        Me.cmdAddressEdit.UseVisualStyleBackColor = True
        '
        'cmdCountryClear
        '
        Me.cmdCountryClear.Location = New System.Drawing.Point(636, 6)
        Me.cmdCountryClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCountryClear.Name = "cmdCountryClear"
        Me.cmdCountryClear.Size = New System.Drawing.Size(32, 30)
        Me.cmdCountryClear.TabIndex = 69
        Me.cmdCountryClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCountryClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCountryClear, "Clear 'Country' field")
        Me.cmdCountryClear.UseVisualStyleBackColor = True
        '
        'cmdStateClear
        '
        Me.cmdStateClear.Location = New System.Drawing.Point(604, 164)
        Me.cmdStateClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdStateClear.Name = "cmdStateClear"
        Me.cmdStateClear.Size = New System.Drawing.Size(32, 30)
        Me.cmdStateClear.TabIndex = 77
        Me.cmdStateClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdStateClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdStateClear, "Clear 'State or Province' field")
        Me.cmdStateClear.UseVisualStyleBackColor = True
        '
        'cmdCountrySort
        '
        Me.cmdCountrySort.Location = New System.Drawing.Point(604, 6)
        Me.cmdCountrySort.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCountrySort.Name = "cmdCountrySort"
        Me.cmdCountrySort.Size = New System.Drawing.Size(32, 30)
        Me.cmdCountrySort.TabIndex = 67
        Me.cmdCountrySort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCountrySort.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCountrySort, "Toggle between  SORTED and MOST RECENTLY USED")
        Me.cmdCountrySort.UseVisualStyleBackColor = True
        '
        'cmdNotes
        '
        Me.cmdNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNotes.Location = New System.Drawing.Point(43, 15)
        Me.cmdNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdNotes.Name = "cmdNotes"
        Me.cmdNotes.Size = New System.Drawing.Size(71, 27)
        Me.cmdNotes.TabIndex = 87
        Me.cmdNotes.Text = "Notes"
        Me.cmdNotes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdNotes, "Edit Notes")
        Me.cmdNotes.UseVisualStyleBackColor = True
        '
        'cmdFlags
        '
        Me.cmdFlags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFlags.Location = New System.Drawing.Point(32, 228)
        Me.cmdFlags.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFlags.Name = "cmdFlags"
        Me.cmdFlags.Size = New System.Drawing.Size(71, 27)
        Me.cmdFlags.TabIndex = 19
        Me.cmdFlags.Text = "Flags"
        Me.cmdFlags.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdFlags, "Edit Flags")
        Me.cmdFlags.UseVisualStyleBackColor = True
        '
        'cmdGlobalId
        '
        Me.cmdGlobalId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGlobalId.Location = New System.Drawing.Point(32, 520)
        Me.cmdGlobalId.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdGlobalId.Name = "cmdGlobalId"
        Me.cmdGlobalId.Size = New System.Drawing.Size(92, 27)
        Me.cmdGlobalId.TabIndex = 103
        Me.cmdGlobalId.Text = "Global ID"
        Me.cmdGlobalId.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdGlobalId, "Edit Flags")
        Me.cmdGlobalId.UseVisualStyleBackColor = True
        '
        'cmdRemoveAvoidDancers
        '
        Me.cmdRemoveAvoidDancers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveAvoidDancers.Location = New System.Drawing.Point(91, 452)
        Me.cmdRemoveAvoidDancers.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRemoveAvoidDancers.Name = "cmdRemoveAvoidDancers"
        Me.cmdRemoveAvoidDancers.Size = New System.Drawing.Size(83, 25)
        Me.cmdRemoveAvoidDancers.TabIndex = 98
        Me.cmdRemoveAvoidDancers.Text = "Remove"
        Me.cmdRemoveAvoidDancers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdRemoveAvoidDancers, "Remove selected dancer from list")
        Me.cmdRemoveAvoidDancers.UseVisualStyleBackColor = True
        '
        'cmdRemovePreferDancers
        '
        Me.cmdRemovePreferDancers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemovePreferDancers.Location = New System.Drawing.Point(91, 338)
        Me.cmdRemovePreferDancers.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRemovePreferDancers.Name = "cmdRemovePreferDancers"
        Me.cmdRemovePreferDancers.Size = New System.Drawing.Size(83, 25)
        Me.cmdRemovePreferDancers.TabIndex = 97
        Me.cmdRemovePreferDancers.Text = "Remove"
        Me.cmdRemovePreferDancers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdRemovePreferDancers, "Remove selected dancer from list")
        Me.cmdRemovePreferDancers.UseVisualStyleBackColor = True
        '
        'cmdRemoveAvoidPartners
        '
        Me.cmdRemoveAvoidPartners.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveAvoidPartners.Location = New System.Drawing.Point(91, 222)
        Me.cmdRemoveAvoidPartners.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRemoveAvoidPartners.Name = "cmdRemoveAvoidPartners"
        Me.cmdRemoveAvoidPartners.Size = New System.Drawing.Size(83, 25)
        Me.cmdRemoveAvoidPartners.TabIndex = 96
        Me.cmdRemoveAvoidPartners.Text = "Remove"
        Me.cmdRemoveAvoidPartners.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdRemoveAvoidPartners, "Remove selected dancer from list")
        Me.cmdRemoveAvoidPartners.UseVisualStyleBackColor = True
        '
        'cmdRemovePreferPartners
        '
        Me.cmdRemovePreferPartners.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemovePreferPartners.Location = New System.Drawing.Point(91, 110)
        Me.cmdRemovePreferPartners.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRemovePreferPartners.Name = "cmdRemovePreferPartners"
        Me.cmdRemovePreferPartners.Size = New System.Drawing.Size(83, 25)
        Me.cmdRemovePreferPartners.TabIndex = 95
        Me.cmdRemovePreferPartners.Text = "Remove"
        Me.cmdRemovePreferPartners.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdRemovePreferPartners, "Remove selected dancer from list")
        Me.cmdRemovePreferPartners.UseVisualStyleBackColor = True
        '
        'cmdCall1
        '
        Me.cmdCall1.Location = New System.Drawing.Point(576, 244)
        Me.cmdCall1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCall1.Name = "cmdCall1"
        Me.cmdCall1.Size = New System.Drawing.Size(92, 30)
        Me.cmdCall1.TabIndex = 97
        Me.cmdCall1.Text = "call"
        Me.cmdCall1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCall1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCall1, "Call this number")
        Me.cmdCall1.UseVisualStyleBackColor = True
        '
        'cmdCall2
        '
        Me.cmdCall2.Location = New System.Drawing.Point(576, 280)
        Me.cmdCall2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCall2.Name = "cmdCall2"
        Me.cmdCall2.Size = New System.Drawing.Size(92, 30)
        Me.cmdCall2.TabIndex = 98
        Me.cmdCall2.Text = "call"
        Me.cmdCall2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCall2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCall2, "Call this number")
        Me.cmdCall2.UseVisualStyleBackColor = True
        '
        'cmdAddPreferPartners
        '
        Me.cmdAddPreferPartners.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddPreferPartners.Location = New System.Drawing.Point(23, 110)
        Me.cmdAddPreferPartners.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAddPreferPartners.Name = "cmdAddPreferPartners"
        Me.cmdAddPreferPartners.Size = New System.Drawing.Size(60, 25)
        Me.cmdAddPreferPartners.TabIndex = 75
        Me.cmdAddPreferPartners.Text = "Add"
        Me.cmdAddPreferPartners.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAddPreferPartners.UseVisualStyleBackColor = True
        '
        'cmdAddAvoidPartners
        '
        Me.cmdAddAvoidPartners.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddAvoidPartners.Location = New System.Drawing.Point(23, 222)
        Me.cmdAddAvoidPartners.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAddAvoidPartners.Name = "cmdAddAvoidPartners"
        Me.cmdAddAvoidPartners.Size = New System.Drawing.Size(60, 25)
        Me.cmdAddAvoidPartners.TabIndex = 78
        Me.cmdAddAvoidPartners.Text = "Add"
        Me.cmdAddAvoidPartners.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAddAvoidPartners.UseVisualStyleBackColor = True
        '
        'cmdAddAvoidDancers
        '
        Me.cmdAddAvoidDancers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddAvoidDancers.Location = New System.Drawing.Point(23, 452)
        Me.cmdAddAvoidDancers.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAddAvoidDancers.Name = "cmdAddAvoidDancers"
        Me.cmdAddAvoidDancers.Size = New System.Drawing.Size(60, 25)
        Me.cmdAddAvoidDancers.TabIndex = 83
        Me.cmdAddAvoidDancers.Text = "Add"
        Me.cmdAddAvoidDancers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAddAvoidDancers.UseVisualStyleBackColor = True
        '
        'cmdAddPreferDancers
        '
        Me.cmdAddPreferDancers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddPreferDancers.Location = New System.Drawing.Point(23, 338)
        Me.cmdAddPreferDancers.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAddPreferDancers.Name = "cmdAddPreferDancers"
        Me.cmdAddPreferDancers.Size = New System.Drawing.Size(60, 25)
        Me.cmdAddPreferDancers.TabIndex = 82
        Me.cmdAddPreferDancers.Text = "Add"
        Me.cmdAddPreferDancers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAddPreferDancers.UseVisualStyleBackColor = True
        '
        'PanelLastUpdated
        '
        Me.PanelLastUpdated.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelLastUpdated.Controls.Add(Me.lblLastUpdated)
        Me.PanelLastUpdated.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelLastUpdated.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelLastUpdated.Location = New System.Drawing.Point(11, 700)
        Me.PanelLastUpdated.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelLastUpdated.Name = "PanelLastUpdated"
        Me.PanelLastUpdated.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelLastUpdated.Size = New System.Drawing.Size(225, 16)
        Me.PanelLastUpdated.TabIndex = 69
        Me.PanelLastUpdated.Text = "Frame1"
        '
        'lblLastUpdated
        '
        Me.lblLastUpdated.AutoSize = True
        Me.lblLastUpdated.BackColor = System.Drawing.Color.Transparent
        Me.lblLastUpdated.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLastUpdated.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLastUpdated.Location = New System.Drawing.Point(0, 0)
        Me.lblLastUpdated.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLastUpdated.Name = "lblLastUpdated"
        Me.lblLastUpdated.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLastUpdated.Size = New System.Drawing.Size(103, 17)
        Me.lblLastUpdated.TabIndex = 70
        Me.lblLastUpdated.Text = "lblLastUpdated"
        '
        'Toolbar1
        '
        Me.Toolbar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Toolbar1.Dock = System.Windows.Forms.DockStyle.None
        Me.Toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(111, 25)
        Me.Toolbar1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.Add(Me.TabPage0)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(120, 24)
        Me.TabControl1.Location = New System.Drawing.Point(11, 59)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(687, 593)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'TabPage0
        '
        Me.TabPage0.BackColor = System.Drawing.Color.Transparent
        Me.TabPage0.Controls.Add(Me.lblHeaderFlexibility)
        Me.TabPage0.Controls.Add(Me.chkVaccinated)
        Me.TabPage0.Controls.Add(Me.cmdGlobalId)
        Me.TabPage0.Controls.Add(Me.lblGlobalId)
        Me.TabPage0.Controls.Add(Me.txtShortName)
        Me.TabPage0.Controls.Add(Me.lblHeaderShortName)
        Me.TabPage0.Controls.Add(Me.ComboPreferredRole)
        Me.TabPage0.Controls.Add(Me.lblPreferredRole)
        Me.TabPage0.Controls.Add(Me.chkOkWithSingle)
        Me.TabPage0.Controls.Add(Me.frameAttributes)
        Me.TabPage0.Controls.Add(Me.cmdFlags)
        Me.TabPage0.Controls.Add(Me.txtTag)
        Me.TabPage0.Controls.Add(Me.txtCoupleName)
        Me.TabPage0.Controls.Add(Me.FieldImageFlags)
        Me.TabPage0.Controls.Add(Me.txtLongName)
        Me.TabPage0.Controls.Add(Me.txtLastName)
        Me.TabPage0.Controls.Add(Me.txtFirstName)
        Me.TabPage0.Controls.Add(Me.comboPartnerList)
        Me.TabPage0.Controls.Add(Me.ToolbarRole)
        Me.TabPage0.Controls.Add(Me.ToolbarCategory)
        Me.TabPage0.Controls.Add(Me.cmdPartnerSort)
        Me.TabPage0.Controls.Add(Me.cmdPartnerClear)
        Me.TabPage0.Controls.Add(Me.cmdPartnerEdit)
        Me.TabPage0.Controls.Add(Me.cmdCoupleNameSwap)
        Me.TabPage0.Controls.Add(Me.cmdCoupleNameClear)
        Me.TabPage0.Controls.Add(Me.cmdCoupleNameDefault)
        Me.TabPage0.Controls.Add(Me.lblHelpTag)
        Me.TabPage0.Controls.Add(Me.FieldImageTag)
        Me.TabPage0.Controls.Add(Me.FieldImageFirstName)
        Me.TabPage0.Controls.Add(Me.lblHeaderTag)
        Me.TabPage0.Controls.Add(Me.lblCategory)
        Me.TabPage0.Controls.Add(Me.lblRole)
        Me.TabPage0.Controls.Add(Me.lblHeaderCoupleName)
        Me.TabPage0.Controls.Add(Me.lblHeaderLongName)
        Me.TabPage0.Controls.Add(Me.lblLastNameHeader)
        Me.TabPage0.Controls.Add(Me.lblHeaderFirstName)
        Me.TabPage0.Controls.Add(Me.lblHeaderPartner)
        Me.TabPage0.Controls.Add(Me.lblFlags)
        Me.TabPage0.Location = New System.Drawing.Point(4, 28)
        Me.TabPage0.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage0.Name = "TabPage0"
        Me.TabPage0.Size = New System.Drawing.Size(679, 561)
        Me.TabPage0.TabIndex = 0
        Me.TabPage0.Text = " Name "
        Me.TabPage0.UseVisualStyleBackColor = True
        '
        'lblHeaderFlexibility
        '
        Me.lblHeaderFlexibility.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderFlexibility.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderFlexibility.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderFlexibility.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderFlexibility.Location = New System.Drawing.Point(33, 198)
        Me.lblHeaderFlexibility.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderFlexibility.Name = "lblHeaderFlexibility"
        Me.lblHeaderFlexibility.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderFlexibility.Size = New System.Drawing.Size(100, 21)
        Me.lblHeaderFlexibility.TabIndex = 105
        Me.lblHeaderFlexibility.Text = "Flexibility"
        '
        'chkVaccinated
        '
        Me.chkVaccinated.BackColor = System.Drawing.Color.Transparent
        Me.chkVaccinated.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVaccinated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVaccinated.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVaccinated.Location = New System.Drawing.Point(205, 386)
        Me.chkVaccinated.Margin = New System.Windows.Forms.Padding(4)
        Me.chkVaccinated.Name = "chkVaccinated"
        Me.chkVaccinated.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVaccinated.Size = New System.Drawing.Size(204, 21)
        Me.chkVaccinated.TabIndex = 104
        Me.chkVaccinated.TabStop = False
        Me.chkVaccinated.Text = "Vaccinated"
        Me.chkVaccinated.UseVisualStyleBackColor = False
        '
        'lblGlobalId
        '
        Me.lblGlobalId.AutoSize = True
        Me.lblGlobalId.Location = New System.Drawing.Point(144, 523)
        Me.lblGlobalId.Name = "lblGlobalId"
        Me.lblGlobalId.Size = New System.Drawing.Size(87, 20)
        Me.lblGlobalId.TabIndex = 102
        Me.lblGlobalId.Text = "lblGlobalId"
        '
        'txtShortName
        '
        Me.txtShortName.AcceptsReturn = True
        Me.txtShortName.BackColor = System.Drawing.SystemColors.Window
        Me.txtShortName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtShortName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtShortName.Location = New System.Drawing.Point(144, 311)
        Me.txtShortName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtShortName.MaxLength = 0
        Me.txtShortName.Name = "txtShortName"
        Me.txtShortName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtShortName.Size = New System.Drawing.Size(416, 26)
        Me.txtShortName.TabIndex = 24
        Me.txtShortName.Text = "txtShortName"
        '
        'lblHeaderShortName
        '
        Me.lblHeaderShortName.AutoSize = True
        Me.lblHeaderShortName.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderShortName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderShortName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderShortName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderShortName.Location = New System.Drawing.Point(31, 318)
        Me.lblHeaderShortName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderShortName.Name = "lblHeaderShortName"
        Me.lblHeaderShortName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderShortName.Size = New System.Drawing.Size(93, 17)
        Me.lblHeaderShortName.TabIndex = 23
        Me.lblHeaderShortName.Text = "Short Name"
        '
        'ComboPreferredRole
        '
        Me.ComboPreferredRole.BackColor = System.Drawing.SystemColors.Window
        Me.ComboPreferredRole.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboPreferredRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPreferredRole.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboPreferredRole.Location = New System.Drawing.Point(433, 74)
        Me.ComboPreferredRole.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboPreferredRole.Name = "ComboPreferredRole"
        Me.ComboPreferredRole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboPreferredRole.Size = New System.Drawing.Size(127, 28)
        Me.ComboPreferredRole.Sorted = True
        Me.ComboPreferredRole.TabIndex = 7
        '
        'lblPreferredRole
        '
        Me.lblPreferredRole.BackColor = System.Drawing.Color.Transparent
        Me.lblPreferredRole.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPreferredRole.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreferredRole.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPreferredRole.Location = New System.Drawing.Point(307, 80)
        Me.lblPreferredRole.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPreferredRole.Name = "lblPreferredRole"
        Me.lblPreferredRole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPreferredRole.Size = New System.Drawing.Size(125, 21)
        Me.lblPreferredRole.TabIndex = 6
        Me.lblPreferredRole.Text = "Preferred Role"
        '
        'chkOkWithSingle
        '
        Me.chkOkWithSingle.BackColor = System.Drawing.Color.Transparent
        Me.chkOkWithSingle.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOkWithSingle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOkWithSingle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOkWithSingle.Location = New System.Drawing.Point(145, 198)
        Me.chkOkWithSingle.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOkWithSingle.Name = "chkOkWithSingle"
        Me.chkOkWithSingle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOkWithSingle.Size = New System.Drawing.Size(156, 21)
        Me.chkOkWithSingle.TabIndex = 18
        Me.chkOkWithSingle.TabStop = False
        Me.chkOkWithSingle.Text = "OK w/Single"
        Me.chkOkWithSingle.UseVisualStyleBackColor = False
        '
        'frameAttributes
        '
        Me.frameAttributes.BackColor = System.Drawing.Color.Transparent
        Me.frameAttributes.Controls.Add(Me.lblF12)
        Me.frameAttributes.Controls.Add(Me.optIn2Out2)
        Me.frameAttributes.Controls.Add(Me.lblF11)
        Me.frameAttributes.Controls.Add(Me.optIn1Out3)
        Me.frameAttributes.Controls.Add(Me.optIn1Out2)
        Me.frameAttributes.Controls.Add(Me.lblF10)
        Me.frameAttributes.Controls.Add(Me.optIn3Out1)
        Me.frameAttributes.Controls.Add(Me.optIn2Out1)
        Me.frameAttributes.Controls.Add(Me.optIn1Out1)
        Me.frameAttributes.Controls.Add(Me.optAlwaysAvailable)
        Me.frameAttributes.Controls.Add(Me.chkSquareOne)
        Me.frameAttributes.Controls.Add(Me.lblF9)
        Me.frameAttributes.Controls.Add(Me.FieldImageAttributes)
        Me.frameAttributes.Controls.Add(Me.lblF6)
        Me.frameAttributes.Controls.Add(Me.lblF7)
        Me.frameAttributes.Controls.Add(Me.lblF8)
        Me.frameAttributes.Controls.Add(Me.lblF5)
        Me.frameAttributes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameAttributes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAttributes.Location = New System.Drawing.Point(404, 348)
        Me.frameAttributes.Margin = New System.Windows.Forms.Padding(4)
        Me.frameAttributes.Name = "frameAttributes"
        Me.frameAttributes.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAttributes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAttributes.Size = New System.Drawing.Size(247, 201)
        Me.frameAttributes.TabIndex = 30
        Me.frameAttributes.TabStop = False
        Me.frameAttributes.Text = "       Attributes"
        '
        'lblF12
        '
        Me.lblF12.BackColor = System.Drawing.Color.Transparent
        Me.lblF12.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF12.Location = New System.Drawing.Point(11, 177)
        Me.lblF12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF12.Name = "lblF12"
        Me.lblF12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF12.Size = New System.Drawing.Size(33, 21)
        Me.lblF12.TabIndex = 15
        Me.lblF12.Text = "F12"
        Me.lblF12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'optIn2Out2
        '
        Me.optIn2Out2.BackColor = System.Drawing.Color.Transparent
        Me.optIn2Out2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn2Out2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIn2Out2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIn2Out2.Location = New System.Drawing.Point(52, 177)
        Me.optIn2Out2.Margin = New System.Windows.Forms.Padding(4)
        Me.optIn2Out2.Name = "optIn2Out2"
        Me.optIn2Out2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIn2Out2.Size = New System.Drawing.Size(172, 21)
        Me.optIn2Out2.TabIndex = 0
        Me.optIn2Out2.TabStop = True
        Me.optIn2Out2.Text = "optIn2Out2"
        Me.optIn2Out2.UseVisualStyleBackColor = False
        '
        'lblF11
        '
        Me.lblF11.BackColor = System.Drawing.Color.Transparent
        Me.lblF11.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF11.Location = New System.Drawing.Point(11, 158)
        Me.lblF11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF11.Name = "lblF11"
        Me.lblF11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF11.Size = New System.Drawing.Size(33, 21)
        Me.lblF11.TabIndex = 13
        Me.lblF11.Text = "F11"
        Me.lblF11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'optIn1Out3
        '
        Me.optIn1Out3.BackColor = System.Drawing.Color.Transparent
        Me.optIn1Out3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn1Out3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIn1Out3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIn1Out3.Location = New System.Drawing.Point(53, 158)
        Me.optIn1Out3.Margin = New System.Windows.Forms.Padding(4)
        Me.optIn1Out3.Name = "optIn1Out3"
        Me.optIn1Out3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIn1Out3.Size = New System.Drawing.Size(172, 21)
        Me.optIn1Out3.TabIndex = 14
        Me.optIn1Out3.TabStop = True
        Me.optIn1Out3.Text = "optIn1Out3"
        Me.optIn1Out3.UseVisualStyleBackColor = False
        '
        'optIn1Out2
        '
        Me.optIn1Out2.BackColor = System.Drawing.Color.Transparent
        Me.optIn1Out2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn1Out2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIn1Out2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIn1Out2.Location = New System.Drawing.Point(53, 138)
        Me.optIn1Out2.Margin = New System.Windows.Forms.Padding(4)
        Me.optIn1Out2.Name = "optIn1Out2"
        Me.optIn1Out2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIn1Out2.Size = New System.Drawing.Size(172, 21)
        Me.optIn1Out2.TabIndex = 12
        Me.optIn1Out2.TabStop = True
        Me.optIn1Out2.Text = "optIn1Out2"
        Me.optIn1Out2.UseVisualStyleBackColor = False
        '
        'lblF10
        '
        Me.lblF10.BackColor = System.Drawing.Color.Transparent
        Me.lblF10.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF10.Location = New System.Drawing.Point(11, 138)
        Me.lblF10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF10.Name = "lblF10"
        Me.lblF10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF10.Size = New System.Drawing.Size(33, 21)
        Me.lblF10.TabIndex = 11
        Me.lblF10.Text = "F10"
        Me.lblF10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'optIn3Out1
        '
        Me.optIn3Out1.BackColor = System.Drawing.Color.Transparent
        Me.optIn3Out1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn3Out1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIn3Out1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIn3Out1.Location = New System.Drawing.Point(53, 118)
        Me.optIn3Out1.Margin = New System.Windows.Forms.Padding(4)
        Me.optIn3Out1.Name = "optIn3Out1"
        Me.optIn3Out1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIn3Out1.Size = New System.Drawing.Size(172, 21)
        Me.optIn3Out1.TabIndex = 10
        Me.optIn3Out1.TabStop = True
        Me.optIn3Out1.Text = "optIn3Out1"
        Me.optIn3Out1.UseVisualStyleBackColor = False
        '
        'optIn2Out1
        '
        Me.optIn2Out1.BackColor = System.Drawing.Color.Transparent
        Me.optIn2Out1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn2Out1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIn2Out1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIn2Out1.Location = New System.Drawing.Point(53, 98)
        Me.optIn2Out1.Margin = New System.Windows.Forms.Padding(4)
        Me.optIn2Out1.Name = "optIn2Out1"
        Me.optIn2Out1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIn2Out1.Size = New System.Drawing.Size(172, 21)
        Me.optIn2Out1.TabIndex = 7
        Me.optIn2Out1.TabStop = True
        Me.optIn2Out1.Text = "optIn2Out1"
        Me.optIn2Out1.UseVisualStyleBackColor = False
        '
        'optIn1Out1
        '
        Me.optIn1Out1.BackColor = System.Drawing.Color.Transparent
        Me.optIn1Out1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn1Out1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIn1Out1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIn1Out1.Location = New System.Drawing.Point(53, 79)
        Me.optIn1Out1.Margin = New System.Windows.Forms.Padding(4)
        Me.optIn1Out1.Name = "optIn1Out1"
        Me.optIn1Out1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIn1Out1.Size = New System.Drawing.Size(172, 21)
        Me.optIn1Out1.TabIndex = 5
        Me.optIn1Out1.TabStop = True
        Me.optIn1Out1.Text = "optIn1Out1"
        Me.optIn1Out1.UseVisualStyleBackColor = False
        '
        'optAlwaysAvailable
        '
        Me.optAlwaysAvailable.BackColor = System.Drawing.Color.Transparent
        Me.optAlwaysAvailable.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAlwaysAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlwaysAvailable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlwaysAvailable.Location = New System.Drawing.Point(53, 59)
        Me.optAlwaysAvailable.Margin = New System.Windows.Forms.Padding(4)
        Me.optAlwaysAvailable.Name = "optAlwaysAvailable"
        Me.optAlwaysAvailable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAlwaysAvailable.Size = New System.Drawing.Size(172, 21)
        Me.optAlwaysAvailable.TabIndex = 3
        Me.optAlwaysAvailable.TabStop = True
        Me.optAlwaysAvailable.Text = "Always available"
        Me.optAlwaysAvailable.UseVisualStyleBackColor = False
        '
        'chkSquareOne
        '
        Me.chkSquareOne.BackColor = System.Drawing.Color.Transparent
        Me.chkSquareOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSquareOne.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSquareOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSquareOne.Location = New System.Drawing.Point(53, 30)
        Me.chkSquareOne.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSquareOne.Name = "chkSquareOne"
        Me.chkSquareOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSquareOne.Size = New System.Drawing.Size(183, 21)
        Me.chkSquareOne.TabIndex = 1
        Me.chkSquareOne.TabStop = False
        Me.chkSquareOne.Text = "Always in square N"
        Me.chkSquareOne.UseVisualStyleBackColor = False
        '
        'lblF9
        '
        Me.lblF9.BackColor = System.Drawing.Color.Transparent
        Me.lblF9.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF9.Location = New System.Drawing.Point(11, 118)
        Me.lblF9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF9.Name = "lblF9"
        Me.lblF9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF9.Size = New System.Drawing.Size(33, 21)
        Me.lblF9.TabIndex = 9
        Me.lblF9.Text = "F9"
        Me.lblF9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FieldImageAttributes
        '
        Me.FieldImageAttributes.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageAttributes.Location = New System.Drawing.Point(11, 0)
        Me.FieldImageAttributes.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageAttributes.Name = "FieldImageAttributes"
        Me.FieldImageAttributes.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageAttributes.TabIndex = 77
        Me.FieldImageAttributes.TabStop = False
        '
        'lblF6
        '
        Me.lblF6.BackColor = System.Drawing.Color.Transparent
        Me.lblF6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF6.Location = New System.Drawing.Point(11, 59)
        Me.lblF6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF6.Name = "lblF6"
        Me.lblF6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF6.Size = New System.Drawing.Size(33, 21)
        Me.lblF6.TabIndex = 2
        Me.lblF6.Text = "F6"
        Me.lblF6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblF7
        '
        Me.lblF7.BackColor = System.Drawing.Color.Transparent
        Me.lblF7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF7.Location = New System.Drawing.Point(11, 79)
        Me.lblF7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF7.Name = "lblF7"
        Me.lblF7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF7.Size = New System.Drawing.Size(33, 21)
        Me.lblF7.TabIndex = 4
        Me.lblF7.Text = "F7"
        Me.lblF7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblF8
        '
        Me.lblF8.BackColor = System.Drawing.Color.Transparent
        Me.lblF8.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF8.Location = New System.Drawing.Point(11, 98)
        Me.lblF8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF8.Name = "lblF8"
        Me.lblF8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF8.Size = New System.Drawing.Size(33, 21)
        Me.lblF8.TabIndex = 6
        Me.lblF8.Text = "F8"
        Me.lblF8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblF5
        '
        Me.lblF5.BackColor = System.Drawing.Color.Transparent
        Me.lblF5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF5.Location = New System.Drawing.Point(11, 30)
        Me.lblF5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF5.Name = "lblF5"
        Me.lblF5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF5.Size = New System.Drawing.Size(33, 21)
        Me.lblF5.TabIndex = 0
        Me.lblF5.Text = "F5"
        Me.lblF5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTag
        '
        Me.txtTag.AcceptsReturn = True
        Me.txtTag.BackColor = System.Drawing.SystemColors.Window
        Me.txtTag.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTag.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTag.Location = New System.Drawing.Point(144, 415)
        Me.txtTag.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTag.MaxLength = 0
        Me.txtTag.Name = "txtTag"
        Me.txtTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTag.Size = New System.Drawing.Size(249, 26)
        Me.txtTag.TabIndex = 28
        Me.txtTag.Text = "txtTag"
        '
        'txtCoupleName
        '
        Me.txtCoupleName.AcceptsReturn = True
        Me.txtCoupleName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCoupleName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCoupleName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCoupleName.Location = New System.Drawing.Point(145, 164)
        Me.txtCoupleName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCoupleName.MaxLength = 0
        Me.txtCoupleName.Name = "txtCoupleName"
        Me.txtCoupleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCoupleName.Size = New System.Drawing.Size(416, 26)
        Me.txtCoupleName.TabIndex = 14
        Me.txtCoupleName.Text = "txtCoupleName"
        '
        'FieldImageFlags
        '
        Me.FieldImageFlags.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageFlags.Location = New System.Drawing.Point(4, 230)
        Me.FieldImageFlags.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageFlags.Name = "FieldImageFlags"
        Me.FieldImageFlags.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageFlags.TabIndex = 85
        Me.FieldImageFlags.TabStop = False
        '
        'txtLongName
        '
        Me.txtLongName.AcceptsReturn = True
        Me.txtLongName.BackColor = System.Drawing.SystemColors.Window
        Me.txtLongName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLongName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLongName.Location = New System.Drawing.Point(144, 278)
        Me.txtLongName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLongName.MaxLength = 0
        Me.txtLongName.Name = "txtLongName"
        Me.txtLongName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLongName.Size = New System.Drawing.Size(416, 26)
        Me.txtLongName.TabIndex = 22
        Me.txtLongName.Text = "txtLongName"
        '
        'txtLastName
        '
        Me.txtLastName.AcceptsReturn = True
        Me.txtLastName.BackColor = System.Drawing.SystemColors.Window
        Me.txtLastName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLastName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLastName.Location = New System.Drawing.Point(145, 42)
        Me.txtLastName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLastName.MaxLength = 0
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLastName.Size = New System.Drawing.Size(416, 26)
        Me.txtLastName.TabIndex = 3
        Me.txtLastName.Text = "txtLastName"
        '
        'txtFirstName
        '
        Me.txtFirstName.AcceptsReturn = True
        Me.txtFirstName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFirstName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFirstName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFirstName.Location = New System.Drawing.Point(145, 12)
        Me.txtFirstName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFirstName.MaxLength = 0
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFirstName.Size = New System.Drawing.Size(416, 26)
        Me.txtFirstName.TabIndex = 1
        Me.txtFirstName.Text = "txtFirstName"
        '
        'comboPartnerList
        '
        Me.comboPartnerList.BackColor = System.Drawing.SystemColors.Window
        Me.comboPartnerList.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboPartnerList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPartnerList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboPartnerList.Location = New System.Drawing.Point(145, 134)
        Me.comboPartnerList.Margin = New System.Windows.Forms.Padding(4)
        Me.comboPartnerList.Name = "comboPartnerList"
        Me.comboPartnerList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboPartnerList.Size = New System.Drawing.Size(416, 28)
        Me.comboPartnerList.Sorted = True
        Me.comboPartnerList.TabIndex = 9
        '
        'ToolbarRole
        '
        Me.ToolbarRole.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ToolbarRole.AutoSize = False
        Me.ToolbarRole.CanOverflow = False
        Me.ToolbarRole.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarRole.Location = New System.Drawing.Point(145, 80)
        Me.ToolbarRole.Name = "ToolbarRole"
        Me.ToolbarRole.Size = New System.Drawing.Size(57, 49)
        Me.ToolbarRole.TabIndex = 5
        '
        'ToolbarCategory
        '
        Me.ToolbarCategory.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ToolbarCategory.AutoSize = False
        Me.ToolbarCategory.CanOverflow = False
        Me.ToolbarCategory.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarCategory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1})
        Me.ToolbarCategory.Location = New System.Drawing.Point(144, 348)
        Me.ToolbarCategory.Name = "ToolbarCategory"
        Me.ToolbarCategory.Size = New System.Drawing.Size(57, 50)
        Me.ToolbarCategory.TabIndex = 26
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 47)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'lblHelpTag
        '
        Me.lblHelpTag.BackColor = System.Drawing.Color.Transparent
        Me.lblHelpTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelpTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpTag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHelpTag.Location = New System.Drawing.Point(160, 446)
        Me.lblHelpTag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHelpTag.Name = "lblHelpTag"
        Me.lblHelpTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelpTag.Size = New System.Drawing.Size(236, 42)
        Me.lblHelpTag.TabIndex = 29
        Me.lblHelpTag.Text = "i.e., a short comment" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(such as Dance Level)"
        '
        'FieldImageTag
        '
        Me.FieldImageTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageTag.Location = New System.Drawing.Point(7, 415)
        Me.FieldImageTag.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageTag.Name = "FieldImageTag"
        Me.FieldImageTag.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageTag.TabIndex = 99
        Me.FieldImageTag.TabStop = False
        '
        'FieldImageFirstName
        '
        Me.FieldImageFirstName.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageFirstName.Location = New System.Drawing.Point(7, 12)
        Me.FieldImageFirstName.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageFirstName.Name = "FieldImageFirstName"
        Me.FieldImageFirstName.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageFirstName.TabIndex = 100
        Me.FieldImageFirstName.TabStop = False
        '
        'lblHeaderTag
        '
        Me.lblHeaderTag.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderTag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderTag.Location = New System.Drawing.Point(34, 421)
        Me.lblHeaderTag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderTag.Name = "lblHeaderTag"
        Me.lblHeaderTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderTag.Size = New System.Drawing.Size(113, 21)
        Me.lblHeaderTag.TabIndex = 27
        Me.lblHeaderTag.Text = "Tag"
        '
        'lblCategory
        '
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategory.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCategory.Location = New System.Drawing.Point(36, 348)
        Me.lblCategory.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCategory.Size = New System.Drawing.Size(76, 21)
        Me.lblCategory.TabIndex = 25
        Me.lblCategory.Text = "Category"
        '
        'lblRole
        '
        Me.lblRole.BackColor = System.Drawing.Color.Transparent
        Me.lblRole.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRole.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRole.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRole.Location = New System.Drawing.Point(33, 80)
        Me.lblRole.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRole.Name = "lblRole"
        Me.lblRole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRole.Size = New System.Drawing.Size(65, 21)
        Me.lblRole.TabIndex = 4
        Me.lblRole.Text = "Role"
        '
        'lblHeaderCoupleName
        '
        Me.lblHeaderCoupleName.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderCoupleName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderCoupleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderCoupleName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderCoupleName.Location = New System.Drawing.Point(33, 170)
        Me.lblHeaderCoupleName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderCoupleName.Name = "lblHeaderCoupleName"
        Me.lblHeaderCoupleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderCoupleName.Size = New System.Drawing.Size(109, 24)
        Me.lblHeaderCoupleName.TabIndex = 13
        Me.lblHeaderCoupleName.Text = "Couple Name"
        '
        'lblHeaderLongName
        '
        Me.lblHeaderLongName.AutoSize = True
        Me.lblHeaderLongName.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderLongName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderLongName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderLongName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderLongName.Location = New System.Drawing.Point(31, 283)
        Me.lblHeaderLongName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderLongName.Name = "lblHeaderLongName"
        Me.lblHeaderLongName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderLongName.Size = New System.Drawing.Size(99, 17)
        Me.lblHeaderLongName.TabIndex = 21
        Me.lblHeaderLongName.Text = "Single Name"
        '
        'lblLastNameHeader
        '
        Me.lblLastNameHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblLastNameHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLastNameHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastNameHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLastNameHeader.Location = New System.Drawing.Point(33, 48)
        Me.lblLastNameHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLastNameHeader.Name = "lblLastNameHeader"
        Me.lblLastNameHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLastNameHeader.Size = New System.Drawing.Size(113, 21)
        Me.lblLastNameHeader.TabIndex = 2
        Me.lblLastNameHeader.Text = "&Last Name"
        '
        'lblHeaderFirstName
        '
        Me.lblHeaderFirstName.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderFirstName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderFirstName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderFirstName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderFirstName.Location = New System.Drawing.Point(33, 18)
        Me.lblHeaderFirstName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderFirstName.Name = "lblHeaderFirstName"
        Me.lblHeaderFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderFirstName.Size = New System.Drawing.Size(113, 21)
        Me.lblHeaderFirstName.TabIndex = 0
        Me.lblHeaderFirstName.Text = "&First Name"
        '
        'lblHeaderPartner
        '
        Me.lblHeaderPartner.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderPartner.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderPartner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderPartner.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderPartner.Location = New System.Drawing.Point(33, 140)
        Me.lblHeaderPartner.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderPartner.Name = "lblHeaderPartner"
        Me.lblHeaderPartner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderPartner.Size = New System.Drawing.Size(87, 21)
        Me.lblHeaderPartner.TabIndex = 8
        Me.lblHeaderPartner.Text = "Partner"
        '
        'lblFlags
        '
        Me.lblFlags.BackColor = System.Drawing.Color.Transparent
        Me.lblFlags.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFlags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFlags.Location = New System.Drawing.Point(142, 228)
        Me.lblFlags.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFlags.Name = "lblFlags"
        Me.lblFlags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFlags.Size = New System.Drawing.Size(527, 57)
        Me.lblFlags.TabIndex = 20
        Me.lblFlags.Text = "lblFlags"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.cmdEmail1)
        Me.TabPage1.Controls.Add(Me.FieldImageEmail)
        Me.TabPage1.Controls.Add(Me.cmdCall2)
        Me.TabPage1.Controls.Add(Me.cmdCall1)
        Me.TabPage1.Controls.Add(Me.comboEmail2Type)
        Me.TabPage1.Controls.Add(Me.comboEmail1Type)
        Me.TabPage1.Controls.Add(Me.comboPhone2Type)
        Me.TabPage1.Controls.Add(Me.comboPhone1Type)
        Me.TabPage1.Controls.Add(Me.txtEmail2)
        Me.TabPage1.Controls.Add(Me.txtPhone1)
        Me.TabPage1.Controls.Add(Me.txtPhone2)
        Me.TabPage1.Controls.Add(Me.txtEmail1)
        Me.TabPage1.Controls.Add(Me.comboStateList)
        Me.TabPage1.Controls.Add(Me.comboCountryList)
        Me.TabPage1.Controls.Add(Me.txtAddress)
        Me.TabPage1.Controls.Add(Me.txtCity)
        Me.TabPage1.Controls.Add(Me.txtPostalCode)
        Me.TabPage1.Controls.Add(Me.cmdEmail2)
        Me.TabPage1.Controls.Add(Me.cmdAddressEdit)
        Me.TabPage1.Controls.Add(Me.cmdCountryClear)
        Me.TabPage1.Controls.Add(Me.cmdStateClear)
        Me.TabPage1.Controls.Add(Me.cmdCopyContactFromPartner)
        Me.TabPage1.Controls.Add(Me.cmdCountrySort)
        Me.TabPage1.Controls.Add(Me.FieldImagePhone)
        Me.TabPage1.Controls.Add(Me.FieldImageAddress)
        Me.TabPage1.Controls.Add(Me.lblHeaderEmail2)
        Me.TabPage1.Controls.Add(Me.lblHeaderEmail1)
        Me.TabPage1.Controls.Add(Me.lblHeaderPhone1)
        Me.TabPage1.Controls.Add(Me.lblHeaderPostalCode)
        Me.TabPage1.Controls.Add(Me.lblHeaderAddress)
        Me.TabPage1.Controls.Add(Me.lblHeaderCity)
        Me.TabPage1.Controls.Add(Me.lblHeaderState)
        Me.TabPage1.Controls.Add(Me.lblHeaderCountry)
        Me.TabPage1.Controls.Add(Me.lblHeaderPhone2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 28)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(679, 561)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = " Contact Info "
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'FieldImageEmail
        '
        Me.FieldImageEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageEmail.Location = New System.Drawing.Point(7, 321)
        Me.FieldImageEmail.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageEmail.Name = "FieldImageEmail"
        Me.FieldImageEmail.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageEmail.TabIndex = 99
        Me.FieldImageEmail.TabStop = False
        '
        'comboEmail2Type
        '
        Me.comboEmail2Type.BackColor = System.Drawing.SystemColors.Window
        Me.comboEmail2Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboEmail2Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboEmail2Type.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboEmail2Type.Location = New System.Drawing.Point(474, 361)
        Me.comboEmail2Type.Margin = New System.Windows.Forms.Padding(4)
        Me.comboEmail2Type.Name = "comboEmail2Type"
        Me.comboEmail2Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboEmail2Type.Size = New System.Drawing.Size(94, 28)
        Me.comboEmail2Type.TabIndex = 92
        '
        'comboEmail1Type
        '
        Me.comboEmail1Type.BackColor = System.Drawing.SystemColors.Window
        Me.comboEmail1Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboEmail1Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboEmail1Type.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboEmail1Type.Location = New System.Drawing.Point(474, 321)
        Me.comboEmail1Type.Margin = New System.Windows.Forms.Padding(4)
        Me.comboEmail1Type.Name = "comboEmail1Type"
        Me.comboEmail1Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboEmail1Type.Size = New System.Drawing.Size(94, 28)
        Me.comboEmail1Type.TabIndex = 88
        '
        'comboPhone2Type
        '
        Me.comboPhone2Type.BackColor = System.Drawing.SystemColors.Window
        Me.comboPhone2Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboPhone2Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPhone2Type.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboPhone2Type.Location = New System.Drawing.Point(474, 282)
        Me.comboPhone2Type.Margin = New System.Windows.Forms.Padding(4)
        Me.comboPhone2Type.Name = "comboPhone2Type"
        Me.comboPhone2Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboPhone2Type.Size = New System.Drawing.Size(94, 28)
        Me.comboPhone2Type.TabIndex = 85
        '
        'comboPhone1Type
        '
        Me.comboPhone1Type.BackColor = System.Drawing.SystemColors.Window
        Me.comboPhone1Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboPhone1Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPhone1Type.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboPhone1Type.Location = New System.Drawing.Point(474, 242)
        Me.comboPhone1Type.Margin = New System.Windows.Forms.Padding(4)
        Me.comboPhone1Type.Name = "comboPhone1Type"
        Me.comboPhone1Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboPhone1Type.Size = New System.Drawing.Size(94, 28)
        Me.comboPhone1Type.TabIndex = 82
        '
        'txtEmail2
        '
        Me.txtEmail2.AcceptsReturn = True
        Me.txtEmail2.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmail2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmail2.Location = New System.Drawing.Point(145, 361)
        Me.txtEmail2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtEmail2.MaxLength = 0
        Me.txtEmail2.Name = "txtEmail2"
        Me.txtEmail2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmail2.Size = New System.Drawing.Size(321, 26)
        Me.txtEmail2.TabIndex = 91
        Me.txtEmail2.Text = "txtEmail2"
        '
        'txtPhone1
        '
        Me.txtPhone1.AcceptsReturn = True
        Me.txtPhone1.BackColor = System.Drawing.SystemColors.Window
        Me.txtPhone1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPhone1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhone1.Location = New System.Drawing.Point(145, 244)
        Me.txtPhone1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPhone1.MaxLength = 0
        Me.txtPhone1.Name = "txtPhone1"
        Me.txtPhone1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPhone1.Size = New System.Drawing.Size(321, 26)
        Me.txtPhone1.TabIndex = 81
        Me.txtPhone1.Text = "txtPhone1"
        '
        'txtPhone2
        '
        Me.txtPhone2.AcceptsReturn = True
        Me.txtPhone2.BackColor = System.Drawing.SystemColors.Window
        Me.txtPhone2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPhone2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhone2.Location = New System.Drawing.Point(145, 282)
        Me.txtPhone2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPhone2.MaxLength = 0
        Me.txtPhone2.Name = "txtPhone2"
        Me.txtPhone2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPhone2.Size = New System.Drawing.Size(321, 26)
        Me.txtPhone2.TabIndex = 84
        Me.txtPhone2.Text = "txtPhone2"
        '
        'txtEmail1
        '
        Me.txtEmail1.AcceptsReturn = True
        Me.txtEmail1.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmail1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmail1.Location = New System.Drawing.Point(145, 321)
        Me.txtEmail1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtEmail1.MaxLength = 0
        Me.txtEmail1.Name = "txtEmail1"
        Me.txtEmail1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmail1.Size = New System.Drawing.Size(321, 26)
        Me.txtEmail1.TabIndex = 87
        Me.txtEmail1.Text = "txtEmail1"
        '
        'comboStateList
        '
        Me.comboStateList.BackColor = System.Drawing.SystemColors.Window
        Me.comboStateList.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboStateList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboStateList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboStateList.Location = New System.Drawing.Point(145, 164)
        Me.comboStateList.Margin = New System.Windows.Forms.Padding(4)
        Me.comboStateList.Name = "comboStateList"
        Me.comboStateList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboStateList.Size = New System.Drawing.Size(451, 28)
        Me.comboStateList.Sorted = True
        Me.comboStateList.TabIndex = 76
        '
        'comboCountryList
        '
        Me.comboCountryList.BackColor = System.Drawing.SystemColors.Window
        Me.comboCountryList.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboCountryList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboCountryList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboCountryList.Location = New System.Drawing.Point(145, 6)
        Me.comboCountryList.Margin = New System.Windows.Forms.Padding(4)
        Me.comboCountryList.Name = "comboCountryList"
        Me.comboCountryList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboCountryList.Size = New System.Drawing.Size(451, 28)
        Me.comboCountryList.TabIndex = 66
        '
        'txtAddress
        '
        Me.txtAddress.AcceptsReturn = True
        Me.txtAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress.Location = New System.Drawing.Point(145, 46)
        Me.txtAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.txtAddress.MaxLength = 0
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAddress.Size = New System.Drawing.Size(451, 69)
        Me.txtAddress.TabIndex = 71
        Me.txtAddress.Text = "txtAddress" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtCity
        '
        Me.txtCity.AcceptsReturn = True
        Me.txtCity.BackColor = System.Drawing.SystemColors.Window
        Me.txtCity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCity.Location = New System.Drawing.Point(145, 124)
        Me.txtCity.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCity.MaxLength = 0
        Me.txtCity.Name = "txtCity"
        Me.txtCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCity.Size = New System.Drawing.Size(451, 26)
        Me.txtCity.TabIndex = 74
        Me.txtCity.Text = "txtCity"
        '
        'txtPostalCode
        '
        Me.txtPostalCode.AcceptsReturn = True
        Me.txtPostalCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtPostalCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPostalCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPostalCode.Location = New System.Drawing.Point(145, 203)
        Me.txtPostalCode.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPostalCode.MaxLength = 0
        Me.txtPostalCode.Name = "txtPostalCode"
        Me.txtPostalCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPostalCode.Size = New System.Drawing.Size(451, 26)
        Me.txtPostalCode.TabIndex = 79
        Me.txtPostalCode.Text = "txtPostalCode"
        '
        'cmdCopyContactFromPartner
        '
        Me.cmdCopyContactFromPartner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyContactFromPartner.Location = New System.Drawing.Point(145, 400)
        Me.cmdCopyContactFromPartner.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCopyContactFromPartner.Name = "cmdCopyContactFromPartner"
        Me.cmdCopyContactFromPartner.Size = New System.Drawing.Size(229, 31)
        Me.cmdCopyContactFromPartner.TabIndex = 94
        Me.cmdCopyContactFromPartner.Text = "Copy Contact Info from Partner"
        Me.cmdCopyContactFromPartner.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCopyContactFromPartner.UseVisualStyleBackColor = True
        '
        'FieldImagePhone
        '
        Me.FieldImagePhone.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImagePhone.Location = New System.Drawing.Point(7, 242)
        Me.FieldImagePhone.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImagePhone.Name = "FieldImagePhone"
        Me.FieldImagePhone.Size = New System.Drawing.Size(21, 20)
        Me.FieldImagePhone.TabIndex = 95
        Me.FieldImagePhone.TabStop = False
        '
        'FieldImageAddress
        '
        Me.FieldImageAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageAddress.Location = New System.Drawing.Point(7, 46)
        Me.FieldImageAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageAddress.Name = "FieldImageAddress"
        Me.FieldImageAddress.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageAddress.TabIndex = 96
        Me.FieldImageAddress.TabStop = False
        '
        'lblHeaderEmail2
        '
        Me.lblHeaderEmail2.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderEmail2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderEmail2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderEmail2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderEmail2.Location = New System.Drawing.Point(39, 361)
        Me.lblHeaderEmail2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderEmail2.Name = "lblHeaderEmail2"
        Me.lblHeaderEmail2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderEmail2.Size = New System.Drawing.Size(92, 21)
        Me.lblHeaderEmail2.TabIndex = 90
        Me.lblHeaderEmail2.Text = "Email 2"
        '
        'lblHeaderEmail1
        '
        Me.lblHeaderEmail1.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderEmail1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderEmail1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderEmail1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderEmail1.Location = New System.Drawing.Point(39, 321)
        Me.lblHeaderEmail1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderEmail1.Name = "lblHeaderEmail1"
        Me.lblHeaderEmail1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderEmail1.Size = New System.Drawing.Size(92, 21)
        Me.lblHeaderEmail1.TabIndex = 86
        Me.lblHeaderEmail1.Text = "Email 1"
        '
        'lblHeaderPhone1
        '
        Me.lblHeaderPhone1.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderPhone1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderPhone1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderPhone1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderPhone1.Location = New System.Drawing.Point(33, 242)
        Me.lblHeaderPhone1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderPhone1.Name = "lblHeaderPhone1"
        Me.lblHeaderPhone1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderPhone1.Size = New System.Drawing.Size(113, 21)
        Me.lblHeaderPhone1.TabIndex = 80
        Me.lblHeaderPhone1.Text = "Phone 1"
        '
        'lblHeaderPostalCode
        '
        Me.lblHeaderPostalCode.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderPostalCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderPostalCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderPostalCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderPostalCode.Location = New System.Drawing.Point(33, 206)
        Me.lblHeaderPostalCode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderPostalCode.Name = "lblHeaderPostalCode"
        Me.lblHeaderPostalCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderPostalCode.Size = New System.Drawing.Size(124, 21)
        Me.lblHeaderPostalCode.TabIndex = 78
        Me.lblHeaderPostalCode.Text = "Postal Code"
        '
        'lblHeaderAddress
        '
        Me.lblHeaderAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderAddress.Location = New System.Drawing.Point(33, 46)
        Me.lblHeaderAddress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderAddress.Name = "lblHeaderAddress"
        Me.lblHeaderAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderAddress.Size = New System.Drawing.Size(113, 21)
        Me.lblHeaderAddress.TabIndex = 70
        Me.lblHeaderAddress.Text = "Address"
        '
        'lblHeaderCity
        '
        Me.lblHeaderCity.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderCity.Location = New System.Drawing.Point(33, 124)
        Me.lblHeaderCity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderCity.Name = "lblHeaderCity"
        Me.lblHeaderCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderCity.Size = New System.Drawing.Size(113, 21)
        Me.lblHeaderCity.TabIndex = 73
        Me.lblHeaderCity.Text = "City"
        '
        'lblHeaderState
        '
        Me.lblHeaderState.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderState.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderState.Location = New System.Drawing.Point(33, 164)
        Me.lblHeaderState.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderState.Name = "lblHeaderState"
        Me.lblHeaderState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderState.Size = New System.Drawing.Size(113, 41)
        Me.lblHeaderState.TabIndex = 75
        Me.lblHeaderState.Text = "State or Province"
        '
        'lblHeaderCountry
        '
        Me.lblHeaderCountry.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderCountry.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderCountry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderCountry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderCountry.Location = New System.Drawing.Point(33, 6)
        Me.lblHeaderCountry.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderCountry.Name = "lblHeaderCountry"
        Me.lblHeaderCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderCountry.Size = New System.Drawing.Size(108, 21)
        Me.lblHeaderCountry.TabIndex = 65
        Me.lblHeaderCountry.Text = "Country"
        '
        'lblHeaderPhone2
        '
        Me.lblHeaderPhone2.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderPhone2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderPhone2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderPhone2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderPhone2.Location = New System.Drawing.Point(33, 282)
        Me.lblHeaderPhone2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderPhone2.Name = "lblHeaderPhone2"
        Me.lblHeaderPhone2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderPhone2.Size = New System.Drawing.Size(103, 21)
        Me.lblHeaderPhone2.TabIndex = 83
        Me.lblHeaderPhone2.Text = "Phone 2"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.cmdNotes)
        Me.TabPage2.Controls.Add(Me.txtNotes)
        Me.TabPage2.Controls.Add(Me.FieldImageNotes)
        Me.TabPage2.Location = New System.Drawing.Point(4, 28)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(679, 561)
        Me.TabPage2.TabIndex = 2
        Me.TabPage2.Text = " Notes "
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtNotes
        '
        Me.txtNotes.AcceptsReturn = True
        Me.txtNotes.BackColor = System.Drawing.SystemColors.Window
        Me.txtNotes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNotes.Location = New System.Drawing.Point(153, 17)
        Me.txtNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNotes.MaxLength = 0
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(505, 398)
        Me.txtNotes.TabIndex = 82
        Me.txtNotes.Text = "txtNotes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'FieldImageNotes
        '
        Me.FieldImageNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageNotes.Location = New System.Drawing.Point(15, 17)
        Me.FieldImageNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageNotes.Name = "FieldImageNotes"
        Me.FieldImageNotes.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageNotes.TabIndex = 86
        Me.FieldImageNotes.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.ToolbarAvoidDancers)
        Me.TabPage3.Controls.Add(Me.ToolbarPreferDancers)
        Me.TabPage3.Controls.Add(Me.ToolbarAvoidPartners)
        Me.TabPage3.Controls.Add(Me.ToolbarPreferPartners)
        Me.TabPage3.Controls.Add(Me.GridAvoidDancers)
        Me.TabPage3.Controls.Add(Me.GridPreferDancers)
        Me.TabPage3.Controls.Add(Me.GridAvoidPartners)
        Me.TabPage3.Controls.Add(Me.GridPreferPartners)
        Me.TabPage3.Controls.Add(Me.cmdRemoveAvoidDancers)
        Me.TabPage3.Controls.Add(Me.cmdRemovePreferDancers)
        Me.TabPage3.Controls.Add(Me.cmdRemoveAvoidPartners)
        Me.TabPage3.Controls.Add(Me.cmdRemovePreferPartners)
        Me.TabPage3.Controls.Add(Me.PictureBoxAvoidSquare)
        Me.TabPage3.Controls.Add(Me.lblAvoidDancers)
        Me.TabPage3.Controls.Add(Me.PictureBoxPreferSquare)
        Me.TabPage3.Controls.Add(Me.lblPreferDancers)
        Me.TabPage3.Controls.Add(Me.PictureBoxAvoidPartner)
        Me.TabPage3.Controls.Add(Me.lblAvoidPartners)
        Me.TabPage3.Controls.Add(Me.PictureBoxPreferPartner)
        Me.TabPage3.Controls.Add(Me.lblPreferPartners)
        Me.TabPage3.Controls.Add(Me.lblPreferencesHelp)
        Me.TabPage3.Controls.Add(Me.cmdAddAvoidDancers)
        Me.TabPage3.Controls.Add(Me.cmdAddPreferDancers)
        Me.TabPage3.Controls.Add(Me.cmdAddAvoidPartners)
        Me.TabPage3.Controls.Add(Me.cmdAddPreferPartners)
        Me.TabPage3.Location = New System.Drawing.Point(4, 28)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(679, 561)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Text = "Preferences"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(630, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 17)
        Me.Label4.TabIndex = 109
        Me.Label4.Text = FIELDNAME_ID
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(256, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 17)
        Me.Label3.TabIndex = 108
        Me.Label3.Text = FIELDNAME_NAME
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(195, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 17)
        Me.Label2.TabIndex = 107
        Me.Label2.Text = "Priority"
        '
        'ToolbarAvoidDancers
        '
        Me.ToolbarAvoidDancers.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ToolbarAvoidDancers.AutoSize = False
        Me.ToolbarAvoidDancers.CanOverflow = False
        Me.ToolbarAvoidDancers.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarAvoidDancers.Location = New System.Drawing.Point(37, 489)
        Me.ToolbarAvoidDancers.Name = "ToolbarAvoidDancers"
        Me.ToolbarAvoidDancers.Size = New System.Drawing.Size(57, 49)
        Me.ToolbarAvoidDancers.TabIndex = 106
        '
        'ToolbarPreferDancers
        '
        Me.ToolbarPreferDancers.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ToolbarPreferDancers.AutoSize = False
        Me.ToolbarPreferDancers.CanOverflow = False
        Me.ToolbarPreferDancers.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarPreferDancers.Location = New System.Drawing.Point(37, 375)
        Me.ToolbarPreferDancers.Name = "ToolbarPreferDancers"
        Me.ToolbarPreferDancers.Size = New System.Drawing.Size(57, 49)
        Me.ToolbarPreferDancers.TabIndex = 105
        '
        'ToolbarAvoidPartners
        '
        Me.ToolbarAvoidPartners.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ToolbarAvoidPartners.AutoSize = False
        Me.ToolbarAvoidPartners.CanOverflow = False
        Me.ToolbarAvoidPartners.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarAvoidPartners.Location = New System.Drawing.Point(37, 259)
        Me.ToolbarAvoidPartners.Name = "ToolbarAvoidPartners"
        Me.ToolbarAvoidPartners.Size = New System.Drawing.Size(57, 49)
        Me.ToolbarAvoidPartners.TabIndex = 104
        '
        'ToolbarPreferPartners
        '
        Me.ToolbarPreferPartners.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ToolbarPreferPartners.AutoSize = False
        Me.ToolbarPreferPartners.CanOverflow = False
        Me.ToolbarPreferPartners.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarPreferPartners.Location = New System.Drawing.Point(37, 147)
        Me.ToolbarPreferPartners.Name = "ToolbarPreferPartners"
        Me.ToolbarPreferPartners.Size = New System.Drawing.Size(57, 49)
        Me.ToolbarPreferPartners.TabIndex = 103
        '
        'GridAvoidDancers
        '
        Me.GridAvoidDancers.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.GridAvoidDancers.Location = New System.Drawing.Point(188, 428)
        Me.GridAvoidDancers.MainView = Me.GridViewAvoidDancers
        Me.GridAvoidDancers.Margin = New System.Windows.Forms.Padding(4)
        Me.GridAvoidDancers.Name = "GridAvoidDancers"
        Me.GridAvoidDancers.Size = New System.Drawing.Size(467, 94)
        Me.GridAvoidDancers.TabIndex = 102
        Me.GridAvoidDancers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewAvoidDancers})
        '
        'GridViewAvoidDancers
        '
        Me.GridViewAvoidDancers.GridControl = Me.GridAvoidDancers
        Me.GridViewAvoidDancers.Name = "GridViewAvoidDancers"
        Me.GridViewAvoidDancers.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        '
        'GridPreferDancers
        '
        Me.GridPreferDancers.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.GridPreferDancers.Location = New System.Drawing.Point(188, 313)
        Me.GridPreferDancers.MainView = Me.GridViewPreferDancers
        Me.GridPreferDancers.Margin = New System.Windows.Forms.Padding(4)
        Me.GridPreferDancers.Name = "GridPreferDancers"
        Me.GridPreferDancers.Size = New System.Drawing.Size(467, 94)
        Me.GridPreferDancers.TabIndex = 101
        Me.GridPreferDancers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewPreferDancers})
        '
        'GridViewPreferDancers
        '
        Me.GridViewPreferDancers.GridControl = Me.GridPreferDancers
        Me.GridViewPreferDancers.Name = "GridViewPreferDancers"
        Me.GridViewPreferDancers.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        '
        'GridAvoidPartners
        '
        Me.GridAvoidPartners.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.GridAvoidPartners.Location = New System.Drawing.Point(188, 198)
        Me.GridAvoidPartners.MainView = Me.GridViewAvoidPartners
        Me.GridAvoidPartners.Margin = New System.Windows.Forms.Padding(4)
        Me.GridAvoidPartners.Name = "GridAvoidPartners"
        Me.GridAvoidPartners.Size = New System.Drawing.Size(467, 94)
        Me.GridAvoidPartners.TabIndex = 100
        Me.GridAvoidPartners.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewAvoidPartners})
        '
        'GridViewAvoidPartners
        '
        Me.GridViewAvoidPartners.GridControl = Me.GridAvoidPartners
        Me.GridViewAvoidPartners.Name = "GridViewAvoidPartners"
        Me.GridViewAvoidPartners.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        '
        'GridPreferPartners
        '
        Me.GridPreferPartners.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.GridPreferPartners.Location = New System.Drawing.Point(188, 84)
        Me.GridPreferPartners.MainView = Me.GridViewPreferPartners
        Me.GridPreferPartners.Margin = New System.Windows.Forms.Padding(4)
        Me.GridPreferPartners.Name = "GridPreferPartners"
        Me.GridPreferPartners.Size = New System.Drawing.Size(467, 94)
        Me.GridPreferPartners.TabIndex = 99
        Me.GridPreferPartners.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewPreferPartners})
        '
        'GridViewPreferPartners
        '
        Me.GridViewPreferPartners.GridControl = Me.GridPreferPartners
        Me.GridViewPreferPartners.Name = "GridViewPreferPartners"
        Me.GridViewPreferPartners.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        '
        'PictureBoxAvoidSquare
        '
        Me.PictureBoxAvoidSquare.Image = CType(resources.GetObject("PictureBoxAvoidSquare.Image"), System.Drawing.Image)
        Me.PictureBoxAvoidSquare.Location = New System.Drawing.Point(23, 427)
        Me.PictureBoxAvoidSquare.Name = "PictureBoxAvoidSquare"
        Me.PictureBoxAvoidSquare.Size = New System.Drawing.Size(18, 18)
        Me.PictureBoxAvoidSquare.TabIndex = 94
        Me.PictureBoxAvoidSquare.TabStop = False
        '
        'lblAvoidDancers
        '
        Me.lblAvoidDancers.AutoSize = True
        Me.lblAvoidDancers.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvoidDancers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAvoidDancers.Location = New System.Drawing.Point(45, 428)
        Me.lblAvoidDancers.Name = "lblAvoidDancers"
        Me.lblAvoidDancers.Size = New System.Drawing.Size(113, 17)
        Me.lblAvoidDancers.TabIndex = 93
        Me.lblAvoidDancers.Text = "Avoid Dancers"
        '
        'PictureBoxPreferSquare
        '
        Me.PictureBoxPreferSquare.Image = CType(resources.GetObject("PictureBoxPreferSquare.Image"), System.Drawing.Image)
        Me.PictureBoxPreferSquare.Location = New System.Drawing.Point(23, 313)
        Me.PictureBoxPreferSquare.Name = "PictureBoxPreferSquare"
        Me.PictureBoxPreferSquare.Size = New System.Drawing.Size(18, 18)
        Me.PictureBoxPreferSquare.TabIndex = 92
        Me.PictureBoxPreferSquare.TabStop = False
        '
        'lblPreferDancers
        '
        Me.lblPreferDancers.AutoSize = True
        Me.lblPreferDancers.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreferDancers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPreferDancers.Location = New System.Drawing.Point(45, 314)
        Me.lblPreferDancers.Name = "lblPreferDancers"
        Me.lblPreferDancers.Size = New System.Drawing.Size(118, 17)
        Me.lblPreferDancers.TabIndex = 91
        Me.lblPreferDancers.Text = "Prefer Dancers"
        '
        'PictureBoxAvoidPartner
        '
        Me.PictureBoxAvoidPartner.Image = CType(resources.GetObject("PictureBoxAvoidPartner.Image"), System.Drawing.Image)
        Me.PictureBoxAvoidPartner.Location = New System.Drawing.Point(23, 197)
        Me.PictureBoxAvoidPartner.Name = "PictureBoxAvoidPartner"
        Me.PictureBoxAvoidPartner.Size = New System.Drawing.Size(18, 18)
        Me.PictureBoxAvoidPartner.TabIndex = 90
        Me.PictureBoxAvoidPartner.TabStop = False
        '
        'lblAvoidPartners
        '
        Me.lblAvoidPartners.AutoSize = True
        Me.lblAvoidPartners.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvoidPartners.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAvoidPartners.Location = New System.Drawing.Point(45, 198)
        Me.lblAvoidPartners.Name = "lblAvoidPartners"
        Me.lblAvoidPartners.Size = New System.Drawing.Size(115, 17)
        Me.lblAvoidPartners.TabIndex = 89
        Me.lblAvoidPartners.Text = "Avoid Partners"
        '
        'PictureBoxPreferPartner
        '
        Me.PictureBoxPreferPartner.Image = CType(resources.GetObject("PictureBoxPreferPartner.Image"), System.Drawing.Image)
        Me.PictureBoxPreferPartner.Location = New System.Drawing.Point(23, 83)
        Me.PictureBoxPreferPartner.Name = "PictureBoxPreferPartner"
        Me.PictureBoxPreferPartner.Size = New System.Drawing.Size(18, 18)
        Me.PictureBoxPreferPartner.TabIndex = 88
        Me.PictureBoxPreferPartner.TabStop = False
        '
        'lblPreferPartners
        '
        Me.lblPreferPartners.AutoSize = True
        Me.lblPreferPartners.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreferPartners.Location = New System.Drawing.Point(45, 84)
        Me.lblPreferPartners.Name = "lblPreferPartners"
        Me.lblPreferPartners.Size = New System.Drawing.Size(120, 17)
        Me.lblPreferPartners.TabIndex = 87
        Me.lblPreferPartners.Text = "Prefer Partners"
        '
        'lblPreferencesHelp
        '
        Me.lblPreferencesHelp.BackColor = System.Drawing.SystemColors.Info
        Me.lblPreferencesHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreferencesHelp.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblPreferencesHelp.Location = New System.Drawing.Point(27, 9)
        Me.lblPreferencesHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPreferencesHelp.Name = "lblPreferencesHelp"
        Me.lblPreferencesHelp.Size = New System.Drawing.Size(629, 48)
        Me.lblPreferencesHelp.TabIndex = 86
        Me.lblPreferencesHelp.Text = "Sparingly use this section to prefer or avoid partners or dancers. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Overuse of this section can greatl" & _
            "y affect the quality of the rotation."
        Me.lblPreferencesHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdNew
        '
        Me.cmdNew.Location = New System.Drawing.Point(45, 660)
        Me.cmdNew.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(271, 31)
        Me.cmdNew.TabIndex = 68
        Me.cmdNew.Text = "Save, then Add Another Dancer  (F1)"
        Me.cmdNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(460, 660)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(108, 31)
        Me.cmdSave.TabIndex = 70
        Me.cmdSave.Text = " &Save"
        Me.cmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(588, 660)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 71
        Me.cmdCancel.Text = " &Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.Location = New System.Drawing.Point(661, 11)
        Me.lblId.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(33, 17)
        Me.lblId.TabIndex = 107
        Me.lblId.Text = "lblId"
        '
        'frmDancerTableItemEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(711, 722)
        Me.Controls.Add(Me.lblId)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.PanelLastUpdated)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.TabControl1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDancerTableItemEdit"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmDancerTableItemEdit"
        Me.PanelLastUpdated.ResumeLayout(False)
        Me.PanelLastUpdated.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage0.ResumeLayout(False)
        Me.TabPage0.PerformLayout()
        Me.frameAttributes.ResumeLayout(False)
        CType(Me.FieldImageAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FieldImageFlags, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolbarCategory.ResumeLayout(False)
        Me.ToolbarCategory.PerformLayout()
        CType(Me.FieldImageTag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FieldImageFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.FieldImageEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FieldImagePhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FieldImageAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.FieldImageNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.GridAvoidDancers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewAvoidDancers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridPreferDancers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewPreferDancers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridAvoidPartners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewAvoidPartners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridPreferPartners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewPreferPartners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxAvoidSquare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxPreferSquare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxAvoidPartner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxPreferPartner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
