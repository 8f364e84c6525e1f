Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRotationItemEdit
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents chkSquareN As System.Windows.Forms.CheckBox
	Public WithEvents optAlwaysAvailable As System.Windows.Forms.RadioButton
	Public WithEvents optIn1Out1 As System.Windows.Forms.RadioButton
	Public WithEvents optIn2Out1 As System.Windows.Forms.RadioButton
	Public WithEvents optIn3Out1 As System.Windows.Forms.RadioButton
	Public WithEvents FieldImageAttributes As System.Windows.Forms.PictureBox
	Public WithEvents frameAttributes As System.Windows.Forms.GroupBox
    Public WithEvents txtTag As System.Windows.Forms.TextBox
	Public WithEvents chkPaid As System.Windows.Forms.CheckBox
	Public WithEvents FieldImagePaid As System.Windows.Forms.PictureBox
	Public WithEvents lblF2 As System.Windows.Forms.Label
	Public WithEvents panelPaid As System.Windows.Forms.Panel
    Public WithEvents txtLongName As System.Windows.Forms.TextBox
    Public WithEvents comboPartnerList As System.Windows.Forms.ComboBox
    Public WithEvents txtCoupleName As System.Windows.Forms.TextBox
	Public WithEvents chkOkWithSingle As System.Windows.Forms.CheckBox
	Public WithEvents ToolbarStatus As System.Windows.Forms.ToolStrip
	Public WithEvents chkStarTipA As System.Windows.Forms.CheckBox
	Public WithEvents chkStarTipB As System.Windows.Forms.CheckBox
	Public WithEvents FieldImageStarTips As System.Windows.Forms.PictureBox
	Public WithEvents frameStarTips As System.Windows.Forms.GroupBox
	Public WithEvents ToolbarRole As System.Windows.Forms.ToolStrip
	Public WithEvents ToolbarCategory As System.Windows.Forms.ToolStrip
	Public WithEvents lblHeaderTag As System.Windows.Forms.Label
	Public WithEvents FieldImageTag As System.Windows.Forms.PictureBox
	Public WithEvents lblHelpTag As System.Windows.Forms.Label
	Public WithEvents lblHeaderLongName As System.Windows.Forms.Label
    Public WithEvents lblHeaderPartner As System.Windows.Forms.Label
	Public WithEvents lblHeaderCoupleName As System.Windows.Forms.Label
	Public WithEvents lblStatus As System.Windows.Forms.Label
	Public WithEvents lblRole As System.Windows.Forms.Label
	Public WithEvents lblCategory As System.Windows.Forms.Label
	Friend WithEvents cmdSave As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents cmdReset As System.Windows.Forms.Button
	Friend WithEvents cmdCoupleNameDefault As System.Windows.Forms.Button
	Friend WithEvents cmdCoupleNameClear As System.Windows.Forms.Button
	Friend WithEvents cmdCoupleNameSwap As System.Windows.Forms.Button
	Friend WithEvents cmdPartnerClear As System.Windows.Forms.Button
	Friend WithEvents cmdPartnerSort As System.Windows.Forms.Button
	Public WithEvents lblF9 As System.Windows.Forms.Label
	Public WithEvents lblF6 As System.Windows.Forms.Label
	Public WithEvents lblF8 As System.Windows.Forms.Label
	Public WithEvents lblF5 As System.Windows.Forms.Label
	Public WithEvents lblF7 As System.Windows.Forms.Label
	Public WithEvents PictureBoxThumbs As System.Windows.Forms.PictureBox
	Friend WithEvents lblDancerName As System.Windows.Forms.Label
	Friend WithEvents lblId As System.Windows.Forms.Label
	Public WithEvents ComboPreferredRole As System.Windows.Forms.ComboBox
	Public WithEvents lblPreferredRole As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents optIn1Out2 As System.Windows.Forms.RadioButton
	Friend WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents optIn1Out3 As System.Windows.Forms.RadioButton
	Public WithEvents lblF11 As System.Windows.Forms.Label
	Public WithEvents lblF12 As System.Windows.Forms.Label
	Public WithEvents optIn2Out2 As System.Windows.Forms.RadioButton
    Public WithEvents txtShortName As System.Windows.Forms.TextBox
    Public WithEvents lblHeaderShortName As System.Windows.Forms.Label
    Friend WithEvents cmdDancerInfo As System.Windows.Forms.Button
    Public WithEvents chkStarTipC As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPartnerSort = New System.Windows.Forms.Button()
        Me.cmdPartnerClear = New System.Windows.Forms.Button()
        Me.cmdCoupleNameSwap = New System.Windows.Forms.Button()
        Me.cmdCoupleNameClear = New System.Windows.Forms.Button()
        Me.cmdCoupleNameDefault = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.frameAttributes = New System.Windows.Forms.GroupBox()
        Me.lblF12 = New System.Windows.Forms.Label()
        Me.optIn2Out2 = New System.Windows.Forms.RadioButton()
        Me.lblF11 = New System.Windows.Forms.Label()
        Me.optIn1Out3 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optIn1Out2 = New System.Windows.Forms.RadioButton()
        Me.lblF7 = New System.Windows.Forms.Label()
        Me.lblF9 = New System.Windows.Forms.Label()
        Me.lblF6 = New System.Windows.Forms.Label()
        Me.lblF8 = New System.Windows.Forms.Label()
        Me.lblF5 = New System.Windows.Forms.Label()
        Me.chkSquareN = New System.Windows.Forms.CheckBox()
        Me.optAlwaysAvailable = New System.Windows.Forms.RadioButton()
        Me.optIn1Out1 = New System.Windows.Forms.RadioButton()
        Me.optIn2Out1 = New System.Windows.Forms.RadioButton()
        Me.optIn3Out1 = New System.Windows.Forms.RadioButton()
        Me.FieldImageAttributes = New System.Windows.Forms.PictureBox()
        Me.txtTag = New System.Windows.Forms.TextBox()
        Me.panelPaid = New System.Windows.Forms.Panel()
        Me.PictureBoxThumbs = New System.Windows.Forms.PictureBox()
        Me.chkPaid = New System.Windows.Forms.CheckBox()
        Me.FieldImagePaid = New System.Windows.Forms.PictureBox()
        Me.lblF2 = New System.Windows.Forms.Label()
        Me.txtLongName = New System.Windows.Forms.TextBox()
        Me.comboPartnerList = New System.Windows.Forms.ComboBox()
        Me.txtCoupleName = New System.Windows.Forms.TextBox()
        Me.chkOkWithSingle = New System.Windows.Forms.CheckBox()
        Me.ToolbarStatus = New System.Windows.Forms.ToolStrip()
        Me.frameStarTips = New System.Windows.Forms.GroupBox()
        Me.chkStarTipA = New System.Windows.Forms.CheckBox()
        Me.chkStarTipB = New System.Windows.Forms.CheckBox()
        Me.FieldImageStarTips = New System.Windows.Forms.PictureBox()
        Me.ToolbarRole = New System.Windows.Forms.ToolStrip()
        Me.ToolbarCategory = New System.Windows.Forms.ToolStrip()
        Me.lblHeaderTag = New System.Windows.Forms.Label()
        Me.FieldImageTag = New System.Windows.Forms.PictureBox()
        Me.lblHelpTag = New System.Windows.Forms.Label()
        Me.lblHeaderLongName = New System.Windows.Forms.Label()
        Me.lblHeaderPartner = New System.Windows.Forms.Label()
        Me.lblHeaderCoupleName = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblRole = New System.Windows.Forms.Label()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.lblDancerName = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.ComboPreferredRole = New System.Windows.Forms.ComboBox()
        Me.lblPreferredRole = New System.Windows.Forms.Label()
        Me.txtShortName = New System.Windows.Forms.TextBox()
        Me.lblHeaderShortName = New System.Windows.Forms.Label()
        Me.cmdDancerInfo = New System.Windows.Forms.Button()
        Me.chkStarTipC = New System.Windows.Forms.CheckBox()
        Me.frameAttributes.SuspendLayout()
        CType(Me.FieldImageAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelPaid.SuspendLayout()
        CType(Me.PictureBoxThumbs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FieldImagePaid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameStarTips.SuspendLayout()
        CType(Me.FieldImageStarTips, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FieldImageTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdPartnerSort
        '
        Me.cmdPartnerSort.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdPartnerSort.Location = New System.Drawing.Point(460, 197)
        Me.cmdPartnerSort.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPartnerSort.Name = "cmdPartnerSort"
        Me.cmdPartnerSort.Size = New System.Drawing.Size(32, 30)
        Me.cmdPartnerSort.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.cmdPartnerSort, "Toggle sort by First Name, or by Last Name")
        Me.cmdPartnerSort.UseVisualStyleBackColor = False
        '
        'cmdPartnerClear
        '
        Me.cmdPartnerClear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdPartnerClear.Location = New System.Drawing.Point(492, 197)
        Me.cmdPartnerClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPartnerClear.Name = "cmdPartnerClear"
        Me.cmdPartnerClear.Size = New System.Drawing.Size(32, 30)
        Me.cmdPartnerClear.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.cmdPartnerClear, "Clear partner name")
        Me.cmdPartnerClear.UseVisualStyleBackColor = False
        '
        'cmdCoupleNameSwap
        '
        Me.cmdCoupleNameSwap.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCoupleNameSwap.Location = New System.Drawing.Point(459, 227)
        Me.cmdCoupleNameSwap.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCoupleNameSwap.Name = "cmdCoupleNameSwap"
        Me.cmdCoupleNameSwap.Size = New System.Drawing.Size(32, 30)
        Me.cmdCoupleNameSwap.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.cmdCoupleNameSwap, "Swap order of names")
        Me.cmdCoupleNameSwap.UseVisualStyleBackColor = False
        '
        'cmdCoupleNameClear
        '
        Me.cmdCoupleNameClear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCoupleNameClear.Location = New System.Drawing.Point(492, 226)
        Me.cmdCoupleNameClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCoupleNameClear.Name = "cmdCoupleNameClear"
        Me.cmdCoupleNameClear.Size = New System.Drawing.Size(32, 30)
        Me.cmdCoupleNameClear.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.cmdCoupleNameClear, "Clear couple name")
        Me.cmdCoupleNameClear.UseVisualStyleBackColor = False
        '
        'cmdCoupleNameDefault
        '
        Me.cmdCoupleNameDefault.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCoupleNameDefault.Location = New System.Drawing.Point(525, 226)
        Me.cmdCoupleNameDefault.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCoupleNameDefault.Name = "cmdCoupleNameDefault"
        Me.cmdCoupleNameDefault.Size = New System.Drawing.Size(32, 30)
        Me.cmdCoupleNameDefault.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.cmdCoupleNameDefault, "Use default couple name")
        Me.cmdCoupleNameDefault.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(473, 443)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(108, 31)
        Me.cmdHelp.TabIndex = 33
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Help - Edit in this Rotation")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'frameAttributes
        '
        Me.frameAttributes.BackColor = System.Drawing.Color.Transparent
        Me.frameAttributes.Controls.Add(Me.lblF12)
        Me.frameAttributes.Controls.Add(Me.optIn2Out2)
        Me.frameAttributes.Controls.Add(Me.lblF11)
        Me.frameAttributes.Controls.Add(Me.optIn1Out3)
        Me.frameAttributes.Controls.Add(Me.Label1)
        Me.frameAttributes.Controls.Add(Me.optIn1Out2)
        Me.frameAttributes.Controls.Add(Me.lblF7)
        Me.frameAttributes.Controls.Add(Me.lblF9)
        Me.frameAttributes.Controls.Add(Me.lblF6)
        Me.frameAttributes.Controls.Add(Me.lblF8)
        Me.frameAttributes.Controls.Add(Me.lblF5)
        Me.frameAttributes.Controls.Add(Me.chkSquareN)
        Me.frameAttributes.Controls.Add(Me.optAlwaysAvailable)
        Me.frameAttributes.Controls.Add(Me.optIn1Out1)
        Me.frameAttributes.Controls.Add(Me.optIn2Out1)
        Me.frameAttributes.Controls.Add(Me.optIn3Out1)
        Me.frameAttributes.Controls.Add(Me.FieldImageAttributes)
        Me.frameAttributes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameAttributes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAttributes.Location = New System.Drawing.Point(577, 78)
        Me.frameAttributes.Margin = New System.Windows.Forms.Padding(4)
        Me.frameAttributes.Name = "frameAttributes"
        Me.frameAttributes.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAttributes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAttributes.Size = New System.Drawing.Size(247, 208)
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
        Me.lblF12.Location = New System.Drawing.Point(12, 180)
        Me.lblF12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF12.Name = "lblF12"
        Me.lblF12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF12.Size = New System.Drawing.Size(33, 21)
        Me.lblF12.TabIndex = 14
        Me.lblF12.Text = "F12"
        Me.lblF12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'optIn2Out2
        '
        Me.optIn2Out2.BackColor = System.Drawing.Color.Transparent
        Me.optIn2Out2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn2Out2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIn2Out2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIn2Out2.Location = New System.Drawing.Point(53, 177)
        Me.optIn2Out2.Margin = New System.Windows.Forms.Padding(4)
        Me.optIn2Out2.Name = "optIn2Out2"
        Me.optIn2Out2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIn2Out2.Size = New System.Drawing.Size(172, 21)
        Me.optIn2Out2.TabIndex = 15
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
        Me.lblF11.Location = New System.Drawing.Point(12, 160)
        Me.lblF11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF11.Name = "lblF11"
        Me.lblF11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF11.Size = New System.Drawing.Size(33, 21)
        Me.lblF11.TabIndex = 12
        Me.lblF11.Text = "F11"
        Me.lblF11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'optIn1Out3
        '
        Me.optIn1Out3.BackColor = System.Drawing.Color.Transparent
        Me.optIn1Out3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn1Out3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIn1Out3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIn1Out3.Location = New System.Drawing.Point(53, 158)
        Me.optIn1Out3.Margin = New System.Windows.Forms.Padding(4)
        Me.optIn1Out3.Name = "optIn1Out3"
        Me.optIn1Out3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIn1Out3.Size = New System.Drawing.Size(172, 21)
        Me.optIn1Out3.TabIndex = 13
        Me.optIn1Out3.TabStop = True
        Me.optIn1Out3.Text = "optIn1Out3"
        Me.optIn1Out3.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(12, 140)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(33, 21)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "F10"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'optIn1Out2
        '
        Me.optIn1Out2.BackColor = System.Drawing.Color.Transparent
        Me.optIn1Out2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn1Out2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIn1Out2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIn1Out2.Location = New System.Drawing.Point(53, 138)
        Me.optIn1Out2.Margin = New System.Windows.Forms.Padding(4)
        Me.optIn1Out2.Name = "optIn1Out2"
        Me.optIn1Out2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIn1Out2.Size = New System.Drawing.Size(172, 21)
        Me.optIn1Out2.TabIndex = 11
        Me.optIn1Out2.TabStop = True
        Me.optIn1Out2.Text = "optIn1Out2"
        Me.optIn1Out2.UseVisualStyleBackColor = False
        '
        'lblF7
        '
        Me.lblF7.BackColor = System.Drawing.Color.Transparent
        Me.lblF7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF7.Location = New System.Drawing.Point(12, 81)
        Me.lblF7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF7.Name = "lblF7"
        Me.lblF7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF7.Size = New System.Drawing.Size(33, 21)
        Me.lblF7.TabIndex = 4
        Me.lblF7.Text = "F7"
        Me.lblF7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblF9
        '
        Me.lblF9.BackColor = System.Drawing.Color.Transparent
        Me.lblF9.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF9.Location = New System.Drawing.Point(12, 121)
        Me.lblF9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF9.Name = "lblF9"
        Me.lblF9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF9.Size = New System.Drawing.Size(33, 21)
        Me.lblF9.TabIndex = 8
        Me.lblF9.Text = "F9"
        Me.lblF9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblF6
        '
        Me.lblF6.BackColor = System.Drawing.Color.Transparent
        Me.lblF6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF6.Location = New System.Drawing.Point(12, 62)
        Me.lblF6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF6.Name = "lblF6"
        Me.lblF6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF6.Size = New System.Drawing.Size(33, 21)
        Me.lblF6.TabIndex = 2
        Me.lblF6.Text = "F6"
        Me.lblF6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblF8
        '
        Me.lblF8.BackColor = System.Drawing.Color.Transparent
        Me.lblF8.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF8.Location = New System.Drawing.Point(12, 101)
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
        Me.lblF5.Location = New System.Drawing.Point(12, 30)
        Me.lblF5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF5.Name = "lblF5"
        Me.lblF5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF5.Size = New System.Drawing.Size(33, 21)
        Me.lblF5.TabIndex = 0
        Me.lblF5.Text = "F5"
        Me.lblF5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkSquareN
        '
        Me.chkSquareN.BackColor = System.Drawing.Color.Transparent
        Me.chkSquareN.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSquareN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSquareN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSquareN.Location = New System.Drawing.Point(53, 30)
        Me.chkSquareN.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSquareN.Name = "chkSquareN"
        Me.chkSquareN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSquareN.Size = New System.Drawing.Size(183, 21)
        Me.chkSquareN.TabIndex = 1
        Me.chkSquareN.TabStop = False
        Me.chkSquareN.Text = "Always in square N"
        Me.chkSquareN.UseVisualStyleBackColor = False
        '
        'optAlwaysAvailable
        '
        Me.optAlwaysAvailable.BackColor = System.Drawing.Color.Transparent
        Me.optAlwaysAvailable.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAlwaysAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        'optIn1Out1
        '
        Me.optIn1Out1.BackColor = System.Drawing.Color.Transparent
        Me.optIn1Out1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn1Out1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        'optIn2Out1
        '
        Me.optIn2Out1.BackColor = System.Drawing.Color.Transparent
        Me.optIn2Out1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn2Out1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        'optIn3Out1
        '
        Me.optIn3Out1.BackColor = System.Drawing.Color.Transparent
        Me.optIn3Out1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIn3Out1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIn3Out1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIn3Out1.Location = New System.Drawing.Point(53, 118)
        Me.optIn3Out1.Margin = New System.Windows.Forms.Padding(4)
        Me.optIn3Out1.Name = "optIn3Out1"
        Me.optIn3Out1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIn3Out1.Size = New System.Drawing.Size(172, 21)
        Me.optIn3Out1.TabIndex = 9
        Me.optIn3Out1.TabStop = True
        Me.optIn3Out1.Text = "optIn3Out1"
        Me.optIn3Out1.UseVisualStyleBackColor = False
        '
        'FieldImageAttributes
        '
        Me.FieldImageAttributes.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageAttributes.Location = New System.Drawing.Point(11, 0)
        Me.FieldImageAttributes.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageAttributes.Name = "FieldImageAttributes"
        Me.FieldImageAttributes.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageAttributes.TabIndex = 36
        Me.FieldImageAttributes.TabStop = False
        '
        'txtTag
        '
        Me.txtTag.AcceptsReturn = True
        Me.txtTag.BackColor = System.Drawing.SystemColors.Window
        Me.txtTag.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTag.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTag.Location = New System.Drawing.Point(129, 367)
        Me.txtTag.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTag.MaxLength = 0
        Me.txtTag.Name = "txtTag"
        Me.txtTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTag.Size = New System.Drawing.Size(235, 26)
        Me.txtTag.TabIndex = 27
        Me.txtTag.Text = "txtTag"
        '
        'panelPaid
        '
        Me.panelPaid.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panelPaid.Controls.Add(Me.PictureBoxThumbs)
        Me.panelPaid.Controls.Add(Me.chkPaid)
        Me.panelPaid.Controls.Add(Me.FieldImagePaid)
        Me.panelPaid.Controls.Add(Me.lblF2)
        Me.panelPaid.Cursor = System.Windows.Forms.Cursors.Default
        Me.panelPaid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelPaid.Location = New System.Drawing.Point(396, 367)
        Me.panelPaid.Margin = New System.Windows.Forms.Padding(4)
        Me.panelPaid.Name = "panelPaid"
        Me.panelPaid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelPaid.Size = New System.Drawing.Size(177, 31)
        Me.panelPaid.TabIndex = 28
        '
        'PictureBoxThumbs
        '
        Me.PictureBoxThumbs.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBoxThumbs.Location = New System.Drawing.Point(140, 6)
        Me.PictureBoxThumbs.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBoxThumbs.Name = "PictureBoxThumbs"
        Me.PictureBoxThumbs.Size = New System.Drawing.Size(21, 20)
        Me.PictureBoxThumbs.TabIndex = 26
        Me.PictureBoxThumbs.TabStop = False
        '
        'chkPaid
        '
        Me.chkPaid.BackColor = System.Drawing.SystemColors.Control
        Me.chkPaid.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPaid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPaid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPaid.Location = New System.Drawing.Point(63, 6)
        Me.chkPaid.Margin = New System.Windows.Forms.Padding(4)
        Me.chkPaid.Name = "chkPaid"
        Me.chkPaid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPaid.Size = New System.Drawing.Size(84, 21)
        Me.chkPaid.TabIndex = 1
        Me.chkPaid.TabStop = False
        Me.chkPaid.Text = "&Paid"
        Me.chkPaid.UseVisualStyleBackColor = False
        '
        'FieldImagePaid
        '
        Me.FieldImagePaid.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImagePaid.Location = New System.Drawing.Point(4, 6)
        Me.FieldImagePaid.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImagePaid.Name = "FieldImagePaid"
        Me.FieldImagePaid.Size = New System.Drawing.Size(21, 20)
        Me.FieldImagePaid.TabIndex = 25
        Me.FieldImagePaid.TabStop = False
        '
        'lblF2
        '
        Me.lblF2.BackColor = System.Drawing.Color.Transparent
        Me.lblF2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblF2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblF2.Location = New System.Drawing.Point(29, 6)
        Me.lblF2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblF2.Name = "lblF2"
        Me.lblF2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblF2.Size = New System.Drawing.Size(33, 21)
        Me.lblF2.TabIndex = 0
        Me.lblF2.Text = "F2"
        '
        'txtLongName
        '
        Me.txtLongName.AcceptsReturn = True
        Me.txtLongName.BackColor = System.Drawing.SystemColors.Window
        Me.txtLongName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLongName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLongName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLongName.Location = New System.Drawing.Point(129, 11)
        Me.txtLongName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLongName.MaxLength = 0
        Me.txtLongName.Name = "txtLongName"
        Me.txtLongName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLongName.Size = New System.Drawing.Size(416, 26)
        Me.txtLongName.TabIndex = 1
        Me.txtLongName.Text = "txtLongName"
        '
        'comboPartnerList
        '
        Me.comboPartnerList.BackColor = System.Drawing.SystemColors.Window
        Me.comboPartnerList.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboPartnerList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPartnerList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboPartnerList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboPartnerList.Location = New System.Drawing.Point(129, 196)
        Me.comboPartnerList.Margin = New System.Windows.Forms.Padding(4)
        Me.comboPartnerList.Name = "comboPartnerList"
        Me.comboPartnerList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboPartnerList.Size = New System.Drawing.Size(320, 28)
        Me.comboPartnerList.Sorted = True
        Me.comboPartnerList.TabIndex = 13
        '
        'txtCoupleName
        '
        Me.txtCoupleName.AcceptsReturn = True
        Me.txtCoupleName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCoupleName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCoupleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCoupleName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCoupleName.Location = New System.Drawing.Point(129, 226)
        Me.txtCoupleName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCoupleName.MaxLength = 0
        Me.txtCoupleName.Name = "txtCoupleName"
        Me.txtCoupleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCoupleName.Size = New System.Drawing.Size(320, 26)
        Me.txtCoupleName.TabIndex = 17
        Me.txtCoupleName.Text = "txtCoupleName"
        '
        'chkOkWithSingle
        '
        Me.chkOkWithSingle.BackColor = System.Drawing.Color.Transparent
        Me.chkOkWithSingle.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOkWithSingle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOkWithSingle.Location = New System.Drawing.Point(129, 265)
        Me.chkOkWithSingle.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOkWithSingle.Name = "chkOkWithSingle"
        Me.chkOkWithSingle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOkWithSingle.Size = New System.Drawing.Size(204, 21)
        Me.chkOkWithSingle.TabIndex = 21
        Me.chkOkWithSingle.TabStop = False
        Me.chkOkWithSingle.Text = "OK w/Single"
        Me.chkOkWithSingle.UseVisualStyleBackColor = False
        '
        'ToolbarStatus
        '
        Me.ToolbarStatus.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ToolbarStatus.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolbarStatus.CanOverflow = False
        Me.ToolbarStatus.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarStatus.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolbarStatus.Location = New System.Drawing.Point(129, 78)
        Me.ToolbarStatus.Name = "ToolbarStatus"
        Me.ToolbarStatus.Size = New System.Drawing.Size(102, 25)
        Me.ToolbarStatus.TabIndex = 7
        '
        'frameStarTips
        '
        Me.frameStarTips.BackColor = System.Drawing.Color.Transparent
        Me.frameStarTips.Controls.Add(Me.chkStarTipC)
        Me.frameStarTips.Controls.Add(Me.chkStarTipA)
        Me.frameStarTips.Controls.Add(Me.chkStarTipB)
        Me.frameStarTips.Controls.Add(Me.FieldImageStarTips)
        Me.frameStarTips.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameStarTips.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameStarTips.Location = New System.Drawing.Point(577, 302)
        Me.frameStarTips.Margin = New System.Windows.Forms.Padding(4)
        Me.frameStarTips.Name = "frameStarTips"
        Me.frameStarTips.Padding = New System.Windows.Forms.Padding(0)
        Me.frameStarTips.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameStarTips.Size = New System.Drawing.Size(247, 101)
        Me.frameStarTips.TabIndex = 31
        Me.frameStarTips.TabStop = False
        Me.frameStarTips.Text = "       Star Tips"
        '
        'chkStarTipA
        '
        Me.chkStarTipA.BackColor = System.Drawing.Color.Transparent
        Me.chkStarTipA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStarTipA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStarTipA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStarTipA.Location = New System.Drawing.Point(21, 30)
        Me.chkStarTipA.Margin = New System.Windows.Forms.Padding(4)
        Me.chkStarTipA.Name = "chkStarTipA"
        Me.chkStarTipA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStarTipA.Size = New System.Drawing.Size(151, 21)
        Me.chkStarTipA.TabIndex = 0
        Me.chkStarTipA.TabStop = False
        Me.chkStarTipA.Text = "chkStarTipA"
        Me.chkStarTipA.UseVisualStyleBackColor = False
        '
        'chkStarTipB
        '
        Me.chkStarTipB.BackColor = System.Drawing.Color.Transparent
        Me.chkStarTipB.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStarTipB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStarTipB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStarTipB.Location = New System.Drawing.Point(21, 49)
        Me.chkStarTipB.Margin = New System.Windows.Forms.Padding(4)
        Me.chkStarTipB.Name = "chkStarTipB"
        Me.chkStarTipB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStarTipB.Size = New System.Drawing.Size(151, 21)
        Me.chkStarTipB.TabIndex = 1
        Me.chkStarTipB.TabStop = False
        Me.chkStarTipB.Text = "chkStarTipB"
        Me.chkStarTipB.UseVisualStyleBackColor = False
        '
        'FieldImageStarTips
        '
        Me.FieldImageStarTips.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageStarTips.Location = New System.Drawing.Point(11, 0)
        Me.FieldImageStarTips.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageStarTips.Name = "FieldImageStarTips"
        Me.FieldImageStarTips.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageStarTips.TabIndex = 39
        Me.FieldImageStarTips.TabStop = False
        '
        'ToolbarRole
        '
        Me.ToolbarRole.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ToolbarRole.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolbarRole.CanOverflow = False
        Me.ToolbarRole.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarRole.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolbarRole.Location = New System.Drawing.Point(129, 138)
        Me.ToolbarRole.Name = "ToolbarRole"
        Me.ToolbarRole.Size = New System.Drawing.Size(102, 25)
        Me.ToolbarRole.TabIndex = 11
        '
        'ToolbarCategory
        '
        Me.ToolbarCategory.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ToolbarCategory.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ToolbarCategory.CanOverflow = False
        Me.ToolbarCategory.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolbarCategory.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolbarCategory.Location = New System.Drawing.Point(129, 315)
        Me.ToolbarCategory.Name = "ToolbarCategory"
        Me.ToolbarCategory.Size = New System.Drawing.Size(102, 25)
        Me.ToolbarCategory.TabIndex = 25
        '
        'lblHeaderTag
        '
        Me.lblHeaderTag.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderTag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderTag.Location = New System.Drawing.Point(31, 372)
        Me.lblHeaderTag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderTag.Name = "lblHeaderTag"
        Me.lblHeaderTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderTag.Size = New System.Drawing.Size(91, 21)
        Me.lblHeaderTag.TabIndex = 26
        Me.lblHeaderTag.Text = "Tag"
        '
        'FieldImageTag
        '
        Me.FieldImageTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageTag.Location = New System.Drawing.Point(1, 367)
        Me.FieldImageTag.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageTag.Name = "FieldImageTag"
        Me.FieldImageTag.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageTag.TabIndex = 37
        Me.FieldImageTag.TabStop = False
        '
        'lblHelpTag
        '
        Me.lblHelpTag.BackColor = System.Drawing.Color.Transparent
        Me.lblHelpTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelpTag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHelpTag.Location = New System.Drawing.Point(137, 398)
        Me.lblHelpTag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHelpTag.Name = "lblHelpTag"
        Me.lblHelpTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelpTag.Size = New System.Drawing.Size(211, 38)
        Me.lblHelpTag.TabIndex = 29
        Me.lblHelpTag.Text = "i.e., a short comment" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(such as Dance Level)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblHeaderLongName
        '
        Me.lblHeaderLongName.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderLongName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderLongName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderLongName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderLongName.Location = New System.Drawing.Point(12, 17)
        Me.lblHeaderLongName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderLongName.Name = "lblHeaderLongName"
        Me.lblHeaderLongName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderLongName.Size = New System.Drawing.Size(109, 31)
        Me.lblHeaderLongName.TabIndex = 0
        Me.lblHeaderLongName.Text = "Name"
        '
        'lblHeaderPartner
        '
        Me.lblHeaderPartner.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderPartner.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderPartner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderPartner.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderPartner.Location = New System.Drawing.Point(12, 202)
        Me.lblHeaderPartner.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderPartner.Name = "lblHeaderPartner"
        Me.lblHeaderPartner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderPartner.Size = New System.Drawing.Size(103, 21)
        Me.lblHeaderPartner.TabIndex = 12
        Me.lblHeaderPartner.Text = "Partner"
        '
        'lblHeaderCoupleName
        '
        Me.lblHeaderCoupleName.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderCoupleName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderCoupleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderCoupleName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderCoupleName.Location = New System.Drawing.Point(12, 232)
        Me.lblHeaderCoupleName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderCoupleName.Name = "lblHeaderCoupleName"
        Me.lblHeaderCoupleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderCoupleName.Size = New System.Drawing.Size(109, 27)
        Me.lblHeaderCoupleName.TabIndex = 16
        Me.lblHeaderCoupleName.Text = "Couple Name"
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStatus.Location = New System.Drawing.Point(12, 78)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatus.Size = New System.Drawing.Size(65, 21)
        Me.lblStatus.TabIndex = 4
        Me.lblStatus.Text = "Status"
        '
        'lblRole
        '
        Me.lblRole.BackColor = System.Drawing.Color.Transparent
        Me.lblRole.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRole.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRole.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRole.Location = New System.Drawing.Point(12, 137)
        Me.lblRole.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRole.Name = "lblRole"
        Me.lblRole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRole.Size = New System.Drawing.Size(65, 21)
        Me.lblRole.TabIndex = 8
        Me.lblRole.Text = "Role"
        '
        'lblCategory
        '
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategory.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCategory.Location = New System.Drawing.Point(12, 314)
        Me.lblCategory.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCategory.Size = New System.Drawing.Size(97, 21)
        Me.lblCategory.TabIndex = 22
        Me.lblCategory.Text = "Category"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(599, 443)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(108, 31)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = " &Save"
        Me.cmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(727, 443)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = " &Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(12, 443)
        Me.cmdReset.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(108, 31)
        Me.cmdReset.TabIndex = 32
        Me.cmdReset.Text = " &Reset"
        Me.cmdReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'lblDancerName
        '
        Me.lblDancerName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDancerName.AutoSize = True
        Me.lblDancerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDancerName.Location = New System.Drawing.Point(717, 27)
        Me.lblDancerName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDancerName.Name = "lblDancerName"
        Me.lblDancerName.Size = New System.Drawing.Size(105, 17)
        Me.lblDancerName.TabIndex = 5
        Me.lblDancerName.Text = "lblDancerName"
        Me.lblDancerName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.Location = New System.Drawing.Point(789, 11)
        Me.lblId.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(33, 17)
        Me.lblId.TabIndex = 6
        Me.lblId.Text = "lblId"
        '
        'ComboPreferredRole
        '
        Me.ComboPreferredRole.BackColor = System.Drawing.SystemColors.Window
        Me.ComboPreferredRole.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboPreferredRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPreferredRole.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboPreferredRole.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboPreferredRole.Location = New System.Drawing.Point(429, 131)
        Me.ComboPreferredRole.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboPreferredRole.Name = "ComboPreferredRole"
        Me.ComboPreferredRole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboPreferredRole.Size = New System.Drawing.Size(127, 28)
        Me.ComboPreferredRole.Sorted = True
        Me.ComboPreferredRole.TabIndex = 10
        '
        'lblPreferredRole
        '
        Me.lblPreferredRole.BackColor = System.Drawing.Color.Transparent
        Me.lblPreferredRole.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPreferredRole.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreferredRole.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPreferredRole.Location = New System.Drawing.Point(303, 137)
        Me.lblPreferredRole.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPreferredRole.Name = "lblPreferredRole"
        Me.lblPreferredRole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPreferredRole.Size = New System.Drawing.Size(131, 21)
        Me.lblPreferredRole.TabIndex = 9
        Me.lblPreferredRole.Text = "Preferred Role"
        '
        'txtShortName
        '
        Me.txtShortName.AcceptsReturn = True
        Me.txtShortName.BackColor = System.Drawing.SystemColors.Window
        Me.txtShortName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtShortName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtShortName.Location = New System.Drawing.Point(129, 45)
        Me.txtShortName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtShortName.MaxLength = 0
        Me.txtShortName.Name = "txtShortName"
        Me.txtShortName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtShortName.Size = New System.Drawing.Size(416, 26)
        Me.txtShortName.TabIndex = 3
        Me.txtShortName.Text = "txtShortName"
        '
        'lblHeaderShortName
        '
        Me.lblHeaderShortName.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderShortName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderShortName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderShortName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderShortName.Location = New System.Drawing.Point(12, 51)
        Me.lblHeaderShortName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderShortName.Name = "lblHeaderShortName"
        Me.lblHeaderShortName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderShortName.Size = New System.Drawing.Size(109, 31)
        Me.lblHeaderShortName.TabIndex = 2
        Me.lblHeaderShortName.Text = "Short Name"
        '
        'cmdDancerInfo
        '
        Me.cmdDancerInfo.Location = New System.Drawing.Point(306, 443)
        Me.cmdDancerInfo.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDancerInfo.Name = "cmdDancerInfo"
        Me.cmdDancerInfo.Size = New System.Drawing.Size(152, 31)
        Me.cmdDancerInfo.TabIndex = 38
        Me.cmdDancerInfo.Text = "Dancer Info"
        Me.cmdDancerInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdDancerInfo.UseVisualStyleBackColor = True
        '
        'chkStarTipC
        '
        Me.chkStarTipC.BackColor = System.Drawing.Color.Transparent
        Me.chkStarTipC.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStarTipC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStarTipC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStarTipC.Location = New System.Drawing.Point(21, 71)
        Me.chkStarTipC.Margin = New System.Windows.Forms.Padding(4)
        Me.chkStarTipC.Name = "chkStarTipC"
        Me.chkStarTipC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStarTipC.Size = New System.Drawing.Size(151, 21)
        Me.chkStarTipC.TabIndex = 40
        Me.chkStarTipC.TabStop = False
        Me.chkStarTipC.Text = "chkStarTipC"
        Me.chkStarTipC.UseVisualStyleBackColor = False
        '
        'frmRotationItemEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(853, 489)
        Me.Controls.Add(Me.cmdDancerInfo)
        Me.Controls.Add(Me.txtShortName)
        Me.Controls.Add(Me.lblHeaderShortName)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.ComboPreferredRole)
        Me.Controls.Add(Me.lblPreferredRole)
        Me.Controls.Add(Me.cmdCoupleNameDefault)
        Me.Controls.Add(Me.lblId)
        Me.Controls.Add(Me.cmdCoupleNameClear)
        Me.Controls.Add(Me.lblDancerName)
        Me.Controls.Add(Me.cmdCoupleNameSwap)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdPartnerClear)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdPartnerSort)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.frameAttributes)
        Me.Controls.Add(Me.txtTag)
        Me.Controls.Add(Me.ToolbarStatus)
        Me.Controls.Add(Me.panelPaid)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.txtLongName)
        Me.Controls.Add(Me.lblRole)
        Me.Controls.Add(Me.comboPartnerList)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtCoupleName)
        Me.Controls.Add(Me.lblHeaderCoupleName)
        Me.Controls.Add(Me.chkOkWithSingle)
        Me.Controls.Add(Me.lblHeaderPartner)
        Me.Controls.Add(Me.lblHeaderLongName)
        Me.Controls.Add(Me.frameStarTips)
        Me.Controls.Add(Me.lblHelpTag)
        Me.Controls.Add(Me.ToolbarRole)
        Me.Controls.Add(Me.FieldImageTag)
        Me.Controls.Add(Me.ToolbarCategory)
        Me.Controls.Add(Me.lblHeaderTag)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 53)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRotationItemEdit"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmRotationItemEdit"
        Me.frameAttributes.ResumeLayout(False)
        CType(Me.FieldImageAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelPaid.ResumeLayout(False)
        CType(Me.PictureBoxThumbs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FieldImagePaid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameStarTips.ResumeLayout(False)
        CType(Me.FieldImageStarTips, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FieldImageTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
