Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCards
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
	Public WithEvents chkDash4 As System.Windows.Forms.CheckBox
	Public WithEvents lblTextLpp As System.Windows.Forms.Label
	Public WithEvents lblTextCpl As System.Windows.Forms.Label
	Public WithEvents GroupDestination As System.Windows.Forms.GroupBox
	Public WithEvents txtHeader As System.Windows.Forms.TextBox
	Public WithEvents imageJustifyRight As System.Windows.Forms.PictureBox
	Public WithEvents lblJustifyHeader As System.Windows.Forms.Label
	Public WithEvents imageJustifyLeft As System.Windows.Forms.PictureBox
	Public WithEvents lblHeader As System.Windows.Forms.Label
	Public WithEvents lblNCouples As System.Windows.Forms.Label
	Public WithEvents lblStartCouple As System.Windows.Forms.Label
	Public WithEvents lblNTipsHeader As System.Windows.Forms.Label
	Public WithEvents optLandscape As System.Windows.Forms.RadioButton
	Public WithEvents optPortrait As System.Windows.Forms.RadioButton
	Public WithEvents lblOrientationHeader As System.Windows.Forms.Label
	Public WithEvents lblFont As System.Windows.Forms.Label
	Public WithEvents imagePortrait As System.Windows.Forms.PictureBox
	Public WithEvents imageLandscape As System.Windows.Forms.PictureBox
	Public WithEvents GroupPrinter As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCards))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblFontSize = New System.Windows.Forms.Label
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.GroupDestination = New System.Windows.Forms.GroupBox
        Me.lblGlobalPrinterName = New System.Windows.Forms.Label
        Me.optPrinter = New System.Windows.Forms.RadioButton
        Me.optFile = New System.Windows.Forms.RadioButton
        Me.cmdPrinterInit = New System.Windows.Forms.Button
        Me.chkDash4 = New System.Windows.Forms.CheckBox
        Me.lblTextLpp = New System.Windows.Forms.Label
        Me.lblTextCpl = New System.Windows.Forms.Label
        Me.PanelJustify = New System.Windows.Forms.Panel
        Me.optLeftJustify = New System.Windows.Forms.RadioButton
        Me.optRightJustify = New System.Windows.Forms.RadioButton
        Me.txtHeader = New System.Windows.Forms.TextBox
        Me.imageJustifyRight = New System.Windows.Forms.PictureBox
        Me.lblJustifyHeader = New System.Windows.Forms.Label
        Me.imageJustifyLeft = New System.Windows.Forms.PictureBox
        Me.lblHeader = New System.Windows.Forms.Label
        Me.NumericUpDownEndCouple = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDownNTips = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDownStartCouple = New System.Windows.Forms.NumericUpDown
        Me.lblNCouples = New System.Windows.Forms.Label
        Me.lblStartCouple = New System.Windows.Forms.Label
        Me.lblNTipsHeader = New System.Windows.Forms.Label
        Me.GroupPrinter = New System.Windows.Forms.GroupBox
        Me.PanelOrientation = New System.Windows.Forms.Panel
        Me.optPortrait = New System.Windows.Forms.RadioButton
        Me.optLandscape = New System.Windows.Forms.RadioButton
        Me.cmdFont = New System.Windows.Forms.Button
        Me.lblOrientationHeader = New System.Windows.Forms.Label
        Me.lblFont = New System.Windows.Forms.Label
        Me.imagePortrait = New System.Windows.Forms.PictureBox
        Me.imageLandscape = New System.Windows.Forms.PictureBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdPrintPreview = New System.Windows.Forms.Button
        Me.GroupCardSet = New System.Windows.Forms.GroupBox
        Me.lblRangeTips = New System.Windows.Forms.Label
        Me.lblRangeEndCouple = New System.Windows.Forms.Label
        Me.lblRangeStartCouple = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdGenerateCards = New System.Windows.Forms.Button
        Me.GroupFile = New System.Windows.Forms.GroupBox
        Me.NumericUpDownLpp = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDownCpl = New System.Windows.Forms.NumericUpDown
        Me.GroupFormat = New System.Windows.Forms.GroupBox
        Me.cmdOnWeb = New System.Windows.Forms.Button
        Me.GroupDestination.SuspendLayout()
        Me.PanelJustify.SuspendLayout()
        CType(Me.imageJustifyRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageJustifyLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownEndCouple, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownNTips, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownStartCouple, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPrinter.SuspendLayout()
        Me.PanelOrientation.SuspendLayout()
        CType(Me.imagePortrait, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageLandscape, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupCardSet.SuspendLayout()
        Me.GroupFile.SuspendLayout()
        CType(Me.NumericUpDownLpp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownCpl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFontSize
        '
        Me.lblFontSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFontSize.BackColor = System.Drawing.SystemColors.Control
        Me.lblFontSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontSize.Location = New System.Drawing.Point(25, 154)
        Me.lblFontSize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(73, 20)
        Me.lblFontSize.TabIndex = 48
        Me.lblFontSize.Text = "lblFontSize"
        Me.lblFontSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblFontSize, "Font size in points")
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(673, 351)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(108, 31)
        Me.cmdHelp.TabIndex = 31
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Help - Cards")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'GroupDestination
        '
        Me.GroupDestination.BackColor = System.Drawing.SystemColors.Control
        Me.GroupDestination.Controls.Add(Me.lblGlobalPrinterName)
        Me.GroupDestination.Controls.Add(Me.optPrinter)
        Me.GroupDestination.Controls.Add(Me.optFile)
        Me.GroupDestination.Controls.Add(Me.cmdPrinterInit)
        Me.GroupDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupDestination.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupDestination.Location = New System.Drawing.Point(461, 15)
        Me.GroupDestination.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupDestination.Name = "GroupDestination"
        Me.GroupDestination.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupDestination.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupDestination.Size = New System.Drawing.Size(420, 86)
        Me.GroupDestination.TabIndex = 2
        Me.GroupDestination.TabStop = False
        Me.GroupDestination.Text = "Destination"
        '
        'lblGlobalPrinterName
        '
        Me.lblGlobalPrinterName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblGlobalPrinterName.AutoSize = True
        Me.lblGlobalPrinterName.BackColor = System.Drawing.SystemColors.Control
        Me.lblGlobalPrinterName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGlobalPrinterName.Location = New System.Drawing.Point(255, 64)
        Me.lblGlobalPrinterName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblGlobalPrinterName.Name = "lblGlobalPrinterName"
        Me.lblGlobalPrinterName.Size = New System.Drawing.Size(142, 17)
        Me.lblGlobalPrinterName.TabIndex = 3
        Me.lblGlobalPrinterName.Text = "lblGlobalPrinterName"
        '
        'optPrinter
        '
        Me.optPrinter.BackColor = System.Drawing.SystemColors.Control
        Me.optPrinter.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPrinter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optPrinter.Location = New System.Drawing.Point(25, 30)
        Me.optPrinter.Margin = New System.Windows.Forms.Padding(4)
        Me.optPrinter.Name = "optPrinter"
        Me.optPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPrinter.Size = New System.Drawing.Size(108, 21)
        Me.optPrinter.TabIndex = 0
        Me.optPrinter.TabStop = True
        Me.optPrinter.Text = "Printer"
        Me.optPrinter.UseVisualStyleBackColor = False
        '
        'optFile
        '
        Me.optFile.BackColor = System.Drawing.SystemColors.Control
        Me.optFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optFile.Location = New System.Drawing.Point(25, 49)
        Me.optFile.Margin = New System.Windows.Forms.Padding(4)
        Me.optFile.Name = "optFile"
        Me.optFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFile.Size = New System.Drawing.Size(161, 21)
        Me.optFile.TabIndex = 1
        Me.optFile.TabStop = True
        Me.optFile.Text = "File"
        Me.optFile.UseVisualStyleBackColor = False
        '
        'cmdPrinterInit
        '
        Me.cmdPrinterInit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrinterInit.Location = New System.Drawing.Point(237, 23)
        Me.cmdPrinterInit.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPrinterInit.Name = "cmdPrinterInit"
        Me.cmdPrinterInit.Size = New System.Drawing.Size(164, 32)
        Me.cmdPrinterInit.TabIndex = 2
        Me.cmdPrinterInit.Text = "Select Printer"
        Me.cmdPrinterInit.UseVisualStyleBackColor = True
        '
        'chkDash4
        '
        Me.chkDash4.BackColor = System.Drawing.SystemColors.Control
        Me.chkDash4.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDash4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDash4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDash4.Location = New System.Drawing.Point(25, 108)
        Me.chkDash4.Margin = New System.Windows.Forms.Padding(4)
        Me.chkDash4.Name = "chkDash4"
        Me.chkDash4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDash4.Size = New System.Drawing.Size(257, 21)
        Me.chkDash4.TabIndex = 0
        Me.chkDash4.Text = "&Dashed line every 4 tips"
        Me.chkDash4.UseVisualStyleBackColor = False
        '
        'lblTextLpp
        '
        Me.lblTextLpp.BackColor = System.Drawing.Color.Transparent
        Me.lblTextLpp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTextLpp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTextLpp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTextLpp.Location = New System.Drawing.Point(21, 65)
        Me.lblTextLpp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTextLpp.Name = "lblTextLpp"
        Me.lblTextLpp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTextLpp.Size = New System.Drawing.Size(157, 21)
        Me.lblTextLpp.TabIndex = 2
        Me.lblTextLpp.Text = "Lines per page"
        '
        'lblTextCpl
        '
        Me.lblTextCpl.BackColor = System.Drawing.Color.Transparent
        Me.lblTextCpl.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTextCpl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTextCpl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTextCpl.Location = New System.Drawing.Point(21, 31)
        Me.lblTextCpl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTextCpl.Name = "lblTextCpl"
        Me.lblTextCpl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTextCpl.Size = New System.Drawing.Size(161, 21)
        Me.lblTextCpl.TabIndex = 0
        Me.lblTextCpl.Text = "Characters per line"
        '
        'PanelJustify
        '
        Me.PanelJustify.Controls.Add(Me.optLeftJustify)
        Me.PanelJustify.Controls.Add(Me.optRightJustify)
        Me.PanelJustify.Location = New System.Drawing.Point(180, 38)
        Me.PanelJustify.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelJustify.Name = "PanelJustify"
        Me.PanelJustify.Size = New System.Drawing.Size(168, 55)
        Me.PanelJustify.TabIndex = 30
        '
        'optLeftJustify
        '
        Me.optLeftJustify.BackColor = System.Drawing.SystemColors.Control
        Me.optLeftJustify.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLeftJustify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLeftJustify.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optLeftJustify.Location = New System.Drawing.Point(4, 4)
        Me.optLeftJustify.Margin = New System.Windows.Forms.Padding(4)
        Me.optLeftJustify.Name = "optLeftJustify"
        Me.optLeftJustify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLeftJustify.Size = New System.Drawing.Size(97, 21)
        Me.optLeftJustify.TabIndex = 0
        Me.optLeftJustify.TabStop = True
        Me.optLeftJustify.Text = "&Left"
        Me.optLeftJustify.UseVisualStyleBackColor = False
        '
        'optRightJustify
        '
        Me.optRightJustify.BackColor = System.Drawing.SystemColors.Control
        Me.optRightJustify.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRightJustify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRightJustify.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optRightJustify.Location = New System.Drawing.Point(4, 23)
        Me.optRightJustify.Margin = New System.Windows.Forms.Padding(4)
        Me.optRightJustify.Name = "optRightJustify"
        Me.optRightJustify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRightJustify.Size = New System.Drawing.Size(97, 21)
        Me.optRightJustify.TabIndex = 1
        Me.optRightJustify.TabStop = True
        Me.optRightJustify.Text = "&Right"
        Me.optRightJustify.UseVisualStyleBackColor = False
        '
        'txtHeader
        '
        Me.txtHeader.AcceptsReturn = True
        Me.txtHeader.BackColor = System.Drawing.SystemColors.Window
        Me.txtHeader.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHeader.Location = New System.Drawing.Point(131, 133)
        Me.txtHeader.Margin = New System.Windows.Forms.Padding(4)
        Me.txtHeader.MaxLength = 0
        Me.txtHeader.Name = "txtHeader"
        Me.txtHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHeader.Size = New System.Drawing.Size(267, 26)
        Me.txtHeader.TabIndex = 9
        Me.txtHeader.Text = "txtHeader"
        '
        'imageJustifyRight
        '
        Me.imageJustifyRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageJustifyRight.Image = CType(resources.GetObject("imageJustifyRight.Image"), System.Drawing.Image)
        Me.imageJustifyRight.Location = New System.Drawing.Point(116, 39)
        Me.imageJustifyRight.Margin = New System.Windows.Forms.Padding(4)
        Me.imageJustifyRight.Name = "imageJustifyRight"
        Me.imageJustifyRight.Size = New System.Drawing.Size(43, 39)
        Me.imageJustifyRight.TabIndex = 25
        Me.imageJustifyRight.TabStop = False
        '
        'lblJustifyHeader
        '
        Me.lblJustifyHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblJustifyHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblJustifyHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJustifyHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblJustifyHeader.Location = New System.Drawing.Point(21, 38)
        Me.lblJustifyHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblJustifyHeader.Name = "lblJustifyHeader"
        Me.lblJustifyHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblJustifyHeader.Size = New System.Drawing.Size(76, 21)
        Me.lblJustifyHeader.TabIndex = 0
        Me.lblJustifyHeader.Text = "Justify"
        '
        'imageJustifyLeft
        '
        Me.imageJustifyLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageJustifyLeft.Image = CType(resources.GetObject("imageJustifyLeft.Image"), System.Drawing.Image)
        Me.imageJustifyLeft.Location = New System.Drawing.Point(116, 38)
        Me.imageJustifyLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.imageJustifyLeft.Name = "imageJustifyLeft"
        Me.imageJustifyLeft.Size = New System.Drawing.Size(43, 39)
        Me.imageJustifyLeft.TabIndex = 26
        Me.imageJustifyLeft.TabStop = False
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHeader.Location = New System.Drawing.Point(21, 139)
        Me.lblHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeader.Size = New System.Drawing.Size(76, 21)
        Me.lblHeader.TabIndex = 8
        Me.lblHeader.Text = "&Header"
        '
        'NumericUpDownEndCouple
        '
        Me.NumericUpDownEndCouple.Location = New System.Drawing.Point(131, 64)
        Me.NumericUpDownEndCouple.Margin = New System.Windows.Forms.Padding(4)
        Me.NumericUpDownEndCouple.Name = "NumericUpDownEndCouple"
        Me.NumericUpDownEndCouple.Size = New System.Drawing.Size(76, 26)
        Me.NumericUpDownEndCouple.TabIndex = 3
        '
        'NumericUpDownNTips
        '
        Me.NumericUpDownNTips.Location = New System.Drawing.Point(131, 98)
        Me.NumericUpDownNTips.Margin = New System.Windows.Forms.Padding(4)
        Me.NumericUpDownNTips.Name = "NumericUpDownNTips"
        Me.NumericUpDownNTips.Size = New System.Drawing.Size(76, 26)
        Me.NumericUpDownNTips.TabIndex = 6
        '
        'NumericUpDownStartCouple
        '
        Me.NumericUpDownStartCouple.Location = New System.Drawing.Point(131, 30)
        Me.NumericUpDownStartCouple.Margin = New System.Windows.Forms.Padding(4)
        Me.NumericUpDownStartCouple.Name = "NumericUpDownStartCouple"
        Me.NumericUpDownStartCouple.Size = New System.Drawing.Size(76, 26)
        Me.NumericUpDownStartCouple.TabIndex = 1
        '
        'lblNCouples
        '
        Me.lblNCouples.AutoSize = True
        Me.lblNCouples.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblNCouples.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNCouples.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCouples.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblNCouples.Location = New System.Drawing.Point(131, 166)
        Me.lblNCouples.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNCouples.Name = "lblNCouples"
        Me.lblNCouples.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCouples.Size = New System.Drawing.Size(111, 22)
        Me.lblNCouples.TabIndex = 10
        Me.lblNCouples.Text = " lblNCouples "
        '
        'lblStartCouple
        '
        Me.lblStartCouple.BackColor = System.Drawing.Color.Transparent
        Me.lblStartCouple.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStartCouple.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartCouple.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStartCouple.Location = New System.Drawing.Point(21, 31)
        Me.lblStartCouple.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStartCouple.Name = "lblStartCouple"
        Me.lblStartCouple.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStartCouple.Size = New System.Drawing.Size(111, 21)
        Me.lblStartCouple.TabIndex = 0
        Me.lblStartCouple.Text = "&Start Couple"
        '
        'lblNTipsHeader
        '
        Me.lblNTipsHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblNTipsHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNTipsHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNTipsHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblNTipsHeader.Location = New System.Drawing.Point(21, 103)
        Me.lblNTipsHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNTipsHeader.Name = "lblNTipsHeader"
        Me.lblNTipsHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNTipsHeader.Size = New System.Drawing.Size(111, 21)
        Me.lblNTipsHeader.TabIndex = 5
        Me.lblNTipsHeader.Text = "# of &Tips"
        '
        'GroupPrinter
        '
        Me.GroupPrinter.BackColor = System.Drawing.SystemColors.Control
        Me.GroupPrinter.Controls.Add(Me.lblFontSize)
        Me.GroupPrinter.Controls.Add(Me.PanelOrientation)
        Me.GroupPrinter.Controls.Add(Me.cmdFont)
        Me.GroupPrinter.Controls.Add(Me.lblOrientationHeader)
        Me.GroupPrinter.Controls.Add(Me.lblFont)
        Me.GroupPrinter.Controls.Add(Me.imagePortrait)
        Me.GroupPrinter.Controls.Add(Me.imageLandscape)
        Me.GroupPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupPrinter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupPrinter.Location = New System.Drawing.Point(461, 118)
        Me.GroupPrinter.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupPrinter.Name = "GroupPrinter"
        Me.GroupPrinter.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupPrinter.Size = New System.Drawing.Size(420, 225)
        Me.GroupPrinter.TabIndex = 4
        Me.GroupPrinter.TabStop = False
        Me.GroupPrinter.Text = "Printer"
        '
        'PanelOrientation
        '
        Me.PanelOrientation.Controls.Add(Me.optPortrait)
        Me.PanelOrientation.Controls.Add(Me.optLandscape)
        Me.PanelOrientation.Location = New System.Drawing.Point(192, 30)
        Me.PanelOrientation.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelOrientation.Name = "PanelOrientation"
        Me.PanelOrientation.Size = New System.Drawing.Size(168, 55)
        Me.PanelOrientation.TabIndex = 47
        '
        'optPortrait
        '
        Me.optPortrait.BackColor = System.Drawing.SystemColors.Control
        Me.optPortrait.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPortrait.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPortrait.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optPortrait.Location = New System.Drawing.Point(4, 4)
        Me.optPortrait.Margin = New System.Windows.Forms.Padding(4)
        Me.optPortrait.Name = "optPortrait"
        Me.optPortrait.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPortrait.Size = New System.Drawing.Size(108, 21)
        Me.optPortrait.TabIndex = 0
        Me.optPortrait.TabStop = True
        Me.optPortrait.Text = "Portrait"
        Me.optPortrait.UseVisualStyleBackColor = False
        '
        'optLandscape
        '
        Me.optLandscape.BackColor = System.Drawing.SystemColors.Control
        Me.optLandscape.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLandscape.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLandscape.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optLandscape.Location = New System.Drawing.Point(4, 23)
        Me.optLandscape.Margin = New System.Windows.Forms.Padding(4)
        Me.optLandscape.Name = "optLandscape"
        Me.optLandscape.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLandscape.Size = New System.Drawing.Size(161, 21)
        Me.optLandscape.TabIndex = 1
        Me.optLandscape.TabStop = True
        Me.optLandscape.Text = "Landscape"
        Me.optLandscape.UseVisualStyleBackColor = False
        '
        'cmdFont
        '
        Me.cmdFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFont.Location = New System.Drawing.Point(25, 116)
        Me.cmdFont.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Size = New System.Drawing.Size(73, 27)
        Me.cmdFont.TabIndex = 1
        Me.cmdFont.Text = "&Font"
        Me.cmdFont.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdFont.UseVisualStyleBackColor = True
        '
        'lblOrientationHeader
        '
        Me.lblOrientationHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblOrientationHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOrientationHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrientationHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblOrientationHeader.Location = New System.Drawing.Point(21, 39)
        Me.lblOrientationHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOrientationHeader.Name = "lblOrientationHeader"
        Me.lblOrientationHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOrientationHeader.Size = New System.Drawing.Size(99, 21)
        Me.lblOrientationHeader.TabIndex = 0
        Me.lblOrientationHeader.Text = "Orientation"
        Me.lblOrientationHeader.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFont
        '
        Me.lblFont.AutoSize = True
        Me.lblFont.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblFont.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFont.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblFont.Location = New System.Drawing.Point(128, 122)
        Me.lblFont.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFont.Size = New System.Drawing.Size(52, 19)
        Me.lblFont.TabIndex = 2
        Me.lblFont.Text = "lblFont"
        '
        'imagePortrait
        '
        Me.imagePortrait.Cursor = System.Windows.Forms.Cursors.Default
        Me.imagePortrait.Image = CType(resources.GetObject("imagePortrait.Image"), System.Drawing.Image)
        Me.imagePortrait.Location = New System.Drawing.Point(128, 39)
        Me.imagePortrait.Margin = New System.Windows.Forms.Padding(4)
        Me.imagePortrait.Name = "imagePortrait"
        Me.imagePortrait.Size = New System.Drawing.Size(43, 39)
        Me.imagePortrait.TabIndex = 45
        Me.imagePortrait.TabStop = False
        '
        'imageLandscape
        '
        Me.imageLandscape.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageLandscape.Image = CType(resources.GetObject("imageLandscape.Image"), System.Drawing.Image)
        Me.imageLandscape.Location = New System.Drawing.Point(128, 39)
        Me.imageLandscape.Margin = New System.Windows.Forms.Padding(4)
        Me.imageLandscape.Name = "imageLandscape"
        Me.imageLandscape.Size = New System.Drawing.Size(43, 39)
        Me.imageLandscape.TabIndex = 46
        Me.imageLandscape.TabStop = False
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(773, 351)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(108, 31)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Close"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdPrintPreview
        '
        Me.cmdPrintPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintPreview.Location = New System.Drawing.Point(576, 351)
        Me.cmdPrintPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPrintPreview.Name = "cmdPrintPreview"
        Me.cmdPrintPreview.Size = New System.Drawing.Size(175, 31)
        Me.cmdPrintPreview.TabIndex = 7
        Me.cmdPrintPreview.Text = "Print Preview"
        Me.cmdPrintPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdPrintPreview.UseVisualStyleBackColor = True
        '
        'GroupCardSet
        '
        Me.GroupCardSet.BackColor = System.Drawing.SystemColors.Control
        Me.GroupCardSet.Controls.Add(Me.lblRangeTips)
        Me.GroupCardSet.Controls.Add(Me.txtHeader)
        Me.GroupCardSet.Controls.Add(Me.lblRangeEndCouple)
        Me.GroupCardSet.Controls.Add(Me.lblRangeStartCouple)
        Me.GroupCardSet.Controls.Add(Me.NumericUpDownNTips)
        Me.GroupCardSet.Controls.Add(Me.lblHeader)
        Me.GroupCardSet.Controls.Add(Me.NumericUpDownStartCouple)
        Me.GroupCardSet.Controls.Add(Me.NumericUpDownEndCouple)
        Me.GroupCardSet.Controls.Add(Me.Label1)
        Me.GroupCardSet.Controls.Add(Me.lblNTipsHeader)
        Me.GroupCardSet.Controls.Add(Me.lblStartCouple)
        Me.GroupCardSet.Controls.Add(Me.lblNCouples)
        Me.GroupCardSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupCardSet.Location = New System.Drawing.Point(16, 15)
        Me.GroupCardSet.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupCardSet.Name = "GroupCardSet"
        Me.GroupCardSet.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupCardSet.Size = New System.Drawing.Size(420, 204)
        Me.GroupCardSet.TabIndex = 0
        Me.GroupCardSet.TabStop = False
        Me.GroupCardSet.Text = "Card Set"
        '
        'lblRangeTips
        '
        Me.lblRangeTips.AutoSize = True
        Me.lblRangeTips.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangeTips.Location = New System.Drawing.Point(224, 103)
        Me.lblRangeTips.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRangeTips.Name = "lblRangeTips"
        Me.lblRangeTips.Size = New System.Drawing.Size(91, 17)
        Me.lblRangeTips.TabIndex = 7
        Me.lblRangeTips.Text = "lblRangeTips"
        '
        'lblRangeEndCouple
        '
        Me.lblRangeEndCouple.AutoSize = True
        Me.lblRangeEndCouple.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangeEndCouple.Location = New System.Drawing.Point(224, 69)
        Me.lblRangeEndCouple.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRangeEndCouple.Name = "lblRangeEndCouple"
        Me.lblRangeEndCouple.Size = New System.Drawing.Size(133, 17)
        Me.lblRangeEndCouple.TabIndex = 4
        Me.lblRangeEndCouple.Text = "lblRangeEndCouple"
        '
        'lblRangeStartCouple
        '
        Me.lblRangeStartCouple.AutoSize = True
        Me.lblRangeStartCouple.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangeStartCouple.Location = New System.Drawing.Point(224, 36)
        Me.lblRangeStartCouple.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRangeStartCouple.Name = "lblRangeStartCouple"
        Me.lblRangeStartCouple.Size = New System.Drawing.Size(138, 17)
        Me.lblRangeStartCouple.TabIndex = 1
        Me.lblRangeStartCouple.Text = "lblRangeStartCouple"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(21, 69)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(111, 21)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "&End Couple"
        '
        'cmdGenerateCards
        '
        Me.cmdGenerateCards.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGenerateCards.Location = New System.Drawing.Point(372, 351)
        Me.cmdGenerateCards.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdGenerateCards.Name = "cmdGenerateCards"
        Me.cmdGenerateCards.Size = New System.Drawing.Size(175, 31)
        Me.cmdGenerateCards.TabIndex = 6
        Me.cmdGenerateCards.Text = "Generate Cards"
        Me.cmdGenerateCards.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdGenerateCards.UseVisualStyleBackColor = True
        '
        'GroupFile
        '
        Me.GroupFile.BackColor = System.Drawing.SystemColors.Control
        Me.GroupFile.Controls.Add(Me.NumericUpDownLpp)
        Me.GroupFile.Controls.Add(Me.NumericUpDownCpl)
        Me.GroupFile.Controls.Add(Me.lblTextCpl)
        Me.GroupFile.Controls.Add(Me.lblTextLpp)
        Me.GroupFile.Controls.Add(Me.chkDash4)
        Me.GroupFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupFile.Location = New System.Drawing.Point(41, 378)
        Me.GroupFile.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupFile.Name = "GroupFile"
        Me.GroupFile.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupFile.Size = New System.Drawing.Size(420, 148)
        Me.GroupFile.TabIndex = 5
        Me.GroupFile.TabStop = False
        Me.GroupFile.Text = "File"
        '
        'NumericUpDownLpp
        '
        Me.NumericUpDownLpp.Location = New System.Drawing.Point(191, 60)
        Me.NumericUpDownLpp.Margin = New System.Windows.Forms.Padding(4)
        Me.NumericUpDownLpp.Name = "NumericUpDownLpp"
        Me.NumericUpDownLpp.Size = New System.Drawing.Size(76, 26)
        Me.NumericUpDownLpp.TabIndex = 6
        '
        'NumericUpDownCpl
        '
        Me.NumericUpDownCpl.Location = New System.Drawing.Point(191, 26)
        Me.NumericUpDownCpl.Margin = New System.Windows.Forms.Padding(4)
        Me.NumericUpDownCpl.Name = "NumericUpDownCpl"
        Me.NumericUpDownCpl.Size = New System.Drawing.Size(76, 26)
        Me.NumericUpDownCpl.TabIndex = 5
        '
        'GroupFormat
        '
        Me.GroupFormat.BackColor = System.Drawing.SystemColors.Control
        Me.GroupFormat.Controls.Add(Me.lblJustifyHeader)
        Me.GroupFormat.Controls.Add(Me.PanelJustify)
        Me.GroupFormat.Controls.Add(Me.imageJustifyLeft)
        Me.GroupFormat.Controls.Add(Me.imageJustifyRight)
        Me.GroupFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupFormat.Location = New System.Drawing.Point(16, 234)
        Me.GroupFormat.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupFormat.Name = "GroupFormat"
        Me.GroupFormat.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupFormat.Size = New System.Drawing.Size(420, 110)
        Me.GroupFormat.TabIndex = 1
        Me.GroupFormat.TabStop = False
        Me.GroupFormat.Text = "Format"
        '
        'cmdOnWeb
        '
        Me.cmdOnWeb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOnWeb.Location = New System.Drawing.Point(24, 351)
        Me.cmdOnWeb.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOnWeb.Name = "cmdOnWeb"
        Me.cmdOnWeb.Size = New System.Drawing.Size(273, 31)
        Me.cmdOnWeb.TabIndex = 32
        Me.cmdOnWeb.Text = "Card Sets on www.sqrot-cards.example"
        Me.cmdOnWeb.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOnWeb.UseVisualStyleBackColor = True
        '
        'frmCards
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(903, 399)
        Me.Controls.Add(Me.cmdOnWeb)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.GroupFile)
        Me.Controls.Add(Me.GroupFormat)
        Me.Controls.Add(Me.cmdGenerateCards)
        Me.Controls.Add(Me.GroupCardSet)
        Me.Controls.Add(Me.GroupDestination)
        Me.Controls.Add(Me.GroupPrinter)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdPrintPreview)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(84, 240)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCards"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cards"
        Me.GroupDestination.ResumeLayout(False)
        Me.GroupDestination.PerformLayout()
        Me.PanelJustify.ResumeLayout(False)
        CType(Me.imageJustifyRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageJustifyLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownEndCouple, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownNTips, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownStartCouple, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPrinter.ResumeLayout(False)
        Me.GroupPrinter.PerformLayout()
        Me.PanelOrientation.ResumeLayout(False)
        CType(Me.imagePortrait, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageLandscape, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupCardSet.ResumeLayout(False)
        Me.GroupCardSet.PerformLayout()
        Me.GroupFile.ResumeLayout(False)
        CType(Me.NumericUpDownLpp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownCpl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupFormat.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents NumericUpDownEndCouple As System.Windows.Forms.NumericUpDown
	Friend WithEvents NumericUpDownNTips As System.Windows.Forms.NumericUpDown
	Friend WithEvents NumericUpDownStartCouple As System.Windows.Forms.NumericUpDown
	Friend WithEvents cmdFont As System.Windows.Forms.Button
	Friend WithEvents cmdClose As System.Windows.Forms.Button
	Friend WithEvents cmdPrintPreview As System.Windows.Forms.Button
	Friend WithEvents PanelJustify As System.Windows.Forms.Panel
	Public WithEvents optLeftJustify As System.Windows.Forms.RadioButton
	Public WithEvents optRightJustify As System.Windows.Forms.RadioButton
	Friend WithEvents cmdPrinterInit As System.Windows.Forms.Button
	Friend WithEvents GroupCardSet As System.Windows.Forms.GroupBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents lblRangeTips As System.Windows.Forms.Label
	Friend WithEvents lblRangeEndCouple As System.Windows.Forms.Label
	Friend WithEvents lblRangeStartCouple As System.Windows.Forms.Label
	Friend WithEvents cmdGenerateCards As System.Windows.Forms.Button
	Friend WithEvents GroupFile As System.Windows.Forms.GroupBox
	Friend WithEvents PanelOrientation As System.Windows.Forms.Panel
	Public WithEvents optPrinter As System.Windows.Forms.RadioButton
	Public WithEvents optFile As System.Windows.Forms.RadioButton
	Friend WithEvents GroupFormat As System.Windows.Forms.GroupBox
	Friend WithEvents NumericUpDownCpl As System.Windows.Forms.NumericUpDown
	Friend WithEvents NumericUpDownLpp As System.Windows.Forms.NumericUpDown
	Friend WithEvents lblGlobalPrinterName As System.Windows.Forms.Label
	Friend WithEvents lblFontSize As System.Windows.Forms.Label
	Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents cmdOnWeb As System.Windows.Forms.Button
#End Region
End Class
End Namespace
