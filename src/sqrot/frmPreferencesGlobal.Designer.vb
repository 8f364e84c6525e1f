Namespace sqrot
Partial Class frmPreferencesGlobal
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreferencesGlobal))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.cmdScannerFont = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage0 = New System.Windows.Forms.TabPage
        Me.cmdTipDispMax = New System.Windows.Forms.Button
        Me.cmdTipDispMin = New System.Windows.Forms.Button
        Me.lblTipDispTo = New System.Windows.Forms.Label
        Me.lblAutoClose2 = New System.Windows.Forms.Label
        Me.UpDownTipDispAutoClose = New System.Windows.Forms.NumericUpDown
        Me.lblAutoClose1 = New System.Windows.Forms.Label
        Me.chkTipDispAutoClose = New System.Windows.Forms.CheckBox
        Me.ComboHotKeyStarTipC = New System.Windows.Forms.ComboBox
        Me.lblHotKeyStarTipC = New System.Windows.Forms.Label
        Me.ComboHotKeyStarTipB = New System.Windows.Forms.ComboBox
        Me.lblHotKeyStarTipB = New System.Windows.Forms.Label
        Me.ComboHotKeyStarTipA = New System.Windows.Forms.ComboBox
        Me.lblHotKeyStarTipA = New System.Windows.Forms.Label
        Me.cmdIgnoreInNOutMMax = New System.Windows.Forms.Button
        Me.cmdIgnoreInNOutMMin = New System.Windows.Forms.Button
        Me.lblIgnoreInNOutMTo = New System.Windows.Forms.Label
        Me.lblIgnoreInNOutMSeconds = New System.Windows.Forms.Label
        Me.UpDownIgnoreInNOutM = New System.Windows.Forms.NumericUpDown
        Me.lblIgnoreInNOutM = New System.Windows.Forms.Label
        Me.lblLimitOptimizationSeconds = New System.Windows.Forms.Label
        Me.UpDownLimitOptimization = New System.Windows.Forms.NumericUpDown
        Me.lblLimitOptimizationHeader = New System.Windows.Forms.Label
        Me.comboHotKeyNextTip = New System.Windows.Forms.ComboBox
        Me.chkHotKey = New System.Windows.Forms.CheckBox
        Me.lblHotKeyHelp = New System.Windows.Forms.Label
        Me.lblHotKeyNextTip = New System.Windows.Forms.Label
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmdColorsGrid = New System.Windows.Forms.Button
        Me.cmdColorsToolbar = New System.Windows.Forms.Button
        Me.frameColorsCards = New System.Windows.Forms.GroupBox
        Me.cmdColorDefault3 = New System.Windows.Forms.Button
        Me.cmdColorValue10 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.frameColorsDynamicName = New System.Windows.Forms.GroupBox
        Me.cmdColorValue6 = New System.Windows.Forms.Button
        Me.lblColorOutNext = New System.Windows.Forms.Label
        Me.cmdColorDefault1 = New System.Windows.Forms.Button
        Me.cmdColorValue5 = New System.Windows.Forms.Button
        Me.cmdColorValue4 = New System.Windows.Forms.Button
        Me.cmdColorValue3 = New System.Windows.Forms.Button
        Me.cmdColorValue2 = New System.Windows.Forms.Button
        Me.lblColorReady = New System.Windows.Forms.Label
        Me.lblColorSitout = New System.Windows.Forms.Label
        Me.lblColorAbsent = New System.Windows.Forms.Label
        Me.lblColorMustDance = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.frameDefaultPathnames = New System.Windows.Forms.GroupBox
        Me.cmdOutputFolderBrowse = New System.Windows.Forms.Button
        Me.txtOutputFolder = New System.Windows.Forms.TextBox
        Me.lblOutputFolder = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.lblCoupleDelimiterExample = New System.Windows.Forms.Label
        Me.chkOnExitCompactDatabase = New System.Windows.Forms.CheckBox
        Me.lblCompactDatabaseHelp = New System.Windows.Forms.Label
        Me.ComboBoxCheckForUpdates = New System.Windows.Forms.ComboBox
        Me.lblCheckForUpdates = New System.Windows.Forms.Label
        Me.ComboCoupleDelimiter = New System.Windows.Forms.ComboBox
        Me.lblCoupleDelimiter = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblTimeExample = New System.Windows.Forms.Label
        Me.lblDateExample = New System.Windows.Forms.Label
        Me.ComboCurrency = New System.Windows.Forms.ComboBox
        Me.lblMonetarySymbol = New System.Windows.Forms.Label
        Me.lblFormatDate = New System.Windows.Forms.Label
        Me.lblFormatTime = New System.Windows.Forms.Label
        Me.comboFormatDate = New System.Windows.Forms.ComboBox
        Me.comboFormatTime = New System.Windows.Forms.ComboBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.frameDancerInfo = New System.Windows.Forms.GroupBox
        Me.chkShowPaid = New System.Windows.Forms.CheckBox
        Me.chkShowVaccinated = New System.Windows.Forms.CheckBox
        Me.GroupAttributes = New System.Windows.Forms.GroupBox
        Me.chkSetFourCouplesOut = New System.Windows.Forms.CheckBox
        Me.UpDownLimitSquares = New System.Windows.Forms.NumericUpDown
        Me.chkLimitSquares = New System.Windows.Forms.CheckBox
        Me.frameAngels = New System.Windows.Forms.GroupBox
        Me.lblHelpAngelsWillSitout = New System.Windows.Forms.Label
        Me.chkAngelsWillSitout = New System.Windows.Forms.CheckBox
        Me.chkAngelsEvenDistribution = New System.Windows.Forms.CheckBox
        Me.FieldImageAngels = New System.Windows.Forms.PictureBox
        Me.frameStudents = New System.Windows.Forms.GroupBox
        Me.lblHelpStudentsMustDance = New System.Windows.Forms.Label
        Me.chkStudentsMustDance = New System.Windows.Forms.CheckBox
        Me.chkStudentsEvenDistribution = New System.Windows.Forms.CheckBox
        Me.FieldImageStudents = New System.Windows.Forms.PictureBox
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.comboScannerDefaultAction = New System.Windows.Forms.ComboBox
        Me.lblScannerDefaultAction = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ComboPopupLocation = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPopupLocation = New System.Windows.Forms.Label
        Me.lblScannerPopupSampleText = New System.Windows.Forms.Label
        Me.UpDownPopupFadeOut = New System.Windows.Forms.NumericUpDown
        Me.lblPopupFadeOutHeader = New System.Windows.Forms.Label
        Me.cmdFadeOutMax = New System.Windows.Forms.Button
        Me.cmdFadeOutMin = New System.Windows.Forms.Button
        Me.lblFadeOutTo = New System.Windows.Forms.Label
        Me.lblHidden = New System.Windows.Forms.Label
        Me.chkScannerAlwaysOn = New System.Windows.Forms.CheckBox
        Me.lblScannerAlwaysOnHelp = New System.Windows.Forms.Label
        Me.comboScannerTerminator = New System.Windows.Forms.ComboBox
        Me.lblScannerTerminatorHeader = New System.Windows.Forms.Label
        Me.LocalImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdClose = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage0.SuspendLayout()
        CType(Me.UpDownTipDispAutoClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpDownIgnoreInNOutM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpDownLimitOptimization, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.frameColorsCards.SuspendLayout()
        Me.frameColorsDynamicName.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.frameDefaultPathnames.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.frameDancerInfo.SuspendLayout()
        Me.GroupAttributes.SuspendLayout()
        CType(Me.UpDownLimitSquares, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameAngels.SuspendLayout()
        CType(Me.FieldImageAngels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameStudents.SuspendLayout()
        CType(Me.FieldImageStudents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.UpDownPopupFadeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(20, 552)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(108, 31)
        Me.cmdHelp.TabIndex = 0
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Help - Preferences - Global")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdScannerFont
        '
        Me.cmdScannerFont.Location = New System.Drawing.Point(20, 78)
        Me.cmdScannerFont.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdScannerFont.Name = "cmdScannerFont"
        Me.cmdScannerFont.Size = New System.Drawing.Size(86, 31)
        Me.cmdScannerFont.TabIndex = 25
        Me.cmdScannerFont.Text = "Font"
        Me.cmdScannerFont.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdScannerFont, "Change font...")
        Me.cmdScannerFont.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.Add(Me.TabPage0)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ImageList = Me.LocalImageList
        Me.TabControl1.ItemSize = New System.Drawing.Size(180, 24)
        Me.TabControl1.Location = New System.Drawing.Point(16, 16)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 3
        Me.TabControl1.Size = New System.Drawing.Size(780, 515)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 1
        '
        'TabPage0
        '
        Me.TabPage0.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage0.Controls.Add(Me.cmdTipDispMax)
        Me.TabPage0.Controls.Add(Me.cmdTipDispMin)
        Me.TabPage0.Controls.Add(Me.lblTipDispTo)
        Me.TabPage0.Controls.Add(Me.lblAutoClose2)
        Me.TabPage0.Controls.Add(Me.UpDownTipDispAutoClose)
        Me.TabPage0.Controls.Add(Me.lblAutoClose1)
        Me.TabPage0.Controls.Add(Me.chkTipDispAutoClose)
        Me.TabPage0.Controls.Add(Me.ComboHotKeyStarTipC)
        Me.TabPage0.Controls.Add(Me.lblHotKeyStarTipC)
        Me.TabPage0.Controls.Add(Me.ComboHotKeyStarTipB)
        Me.TabPage0.Controls.Add(Me.lblHotKeyStarTipB)
        Me.TabPage0.Controls.Add(Me.ComboHotKeyStarTipA)
        Me.TabPage0.Controls.Add(Me.lblHotKeyStarTipA)
        Me.TabPage0.Controls.Add(Me.cmdIgnoreInNOutMMax)
        Me.TabPage0.Controls.Add(Me.cmdIgnoreInNOutMMin)
        Me.TabPage0.Controls.Add(Me.lblIgnoreInNOutMTo)
        Me.TabPage0.Controls.Add(Me.lblIgnoreInNOutMSeconds)
        Me.TabPage0.Controls.Add(Me.UpDownIgnoreInNOutM)
        Me.TabPage0.Controls.Add(Me.lblIgnoreInNOutM)
        Me.TabPage0.Controls.Add(Me.lblLimitOptimizationSeconds)
        Me.TabPage0.Controls.Add(Me.UpDownLimitOptimization)
        Me.TabPage0.Controls.Add(Me.lblLimitOptimizationHeader)
        Me.TabPage0.Controls.Add(Me.comboHotKeyNextTip)
        Me.TabPage0.Controls.Add(Me.chkHotKey)
        Me.TabPage0.Controls.Add(Me.lblHotKeyHelp)
        Me.TabPage0.Controls.Add(Me.lblHotKeyNextTip)
        Me.TabPage0.ImageIndex = 0
        Me.TabPage0.Location = New System.Drawing.Point(4, 55)
        Me.TabPage0.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage0.Name = "TabPage0"
        Me.TabPage0.Size = New System.Drawing.Size(772, 456)
        Me.TabPage0.TabIndex = 0
        Me.TabPage0.Text = " Tip Generation "
        '
        'cmdTipDispMax
        '
        Me.cmdTipDispMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTipDispMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTipDispMax.Location = New System.Drawing.Point(417, 401)
        Me.cmdTipDispMax.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdTipDispMax.Name = "cmdTipDispMax"
        Me.cmdTipDispMax.Size = New System.Drawing.Size(33, 31)
        Me.cmdTipDispMax.TabIndex = 42
        Me.cmdTipDispMax.Text = "1"
        Me.cmdTipDispMax.UseVisualStyleBackColor = True
        '
        'cmdTipDispMin
        '
        Me.cmdTipDispMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTipDispMin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTipDispMin.Location = New System.Drawing.Point(353, 401)
        Me.cmdTipDispMin.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdTipDispMin.Name = "cmdTipDispMin"
        Me.cmdTipDispMin.Size = New System.Drawing.Size(33, 31)
        Me.cmdTipDispMin.TabIndex = 40
        Me.cmdTipDispMin.Text = "1"
        Me.cmdTipDispMin.UseVisualStyleBackColor = True
        '
        'lblTipDispTo
        '
        Me.lblTipDispTo.BackColor = System.Drawing.Color.Transparent
        Me.lblTipDispTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipDispTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipDispTo.Location = New System.Drawing.Point(394, 405)
        Me.lblTipDispTo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipDispTo.Name = "lblTipDispTo"
        Me.lblTipDispTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipDispTo.Size = New System.Drawing.Size(25, 32)
        Me.lblTipDispTo.TabIndex = 41
        Me.lblTipDispTo.Text = "to"
        Me.lblTipDispTo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAutoClose2
        '
        Me.lblAutoClose2.AutoSize = True
        Me.lblAutoClose2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoClose2.Location = New System.Drawing.Point(258, 407)
        Me.lblAutoClose2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAutoClose2.Name = "lblAutoClose2"
        Me.lblAutoClose2.Size = New System.Drawing.Size(64, 17)
        Me.lblAutoClose2.TabIndex = 39
        Me.lblAutoClose2.Text = "minutes"
        '
        'UpDownTipDispAutoClose
        '
        Me.UpDownTipDispAutoClose.Location = New System.Drawing.Point(174, 403)
        Me.UpDownTipDispAutoClose.Margin = New System.Windows.Forms.Padding(4)
        Me.UpDownTipDispAutoClose.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.UpDownTipDispAutoClose.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.UpDownTipDispAutoClose.Name = "UpDownTipDispAutoClose"
        Me.UpDownTipDispAutoClose.Size = New System.Drawing.Size(76, 26)
        Me.UpDownTipDispAutoClose.TabIndex = 38
        Me.UpDownTipDispAutoClose.Value = New Decimal(New Integer() {180, 0, 0, 0})
        '
        'lblAutoClose1
        '
        Me.lblAutoClose1.AutoSize = True
        Me.lblAutoClose1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoClose1.Location = New System.Drawing.Point(126, 407)
        Me.lblAutoClose1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAutoClose1.Name = "lblAutoClose1"
        Me.lblAutoClose1.Size = New System.Drawing.Size(42, 17)
        Me.lblAutoClose1.TabIndex = 37
        Me.lblAutoClose1.Text = "after" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'chkTipDispAutoClose
        '
        Me.chkTipDispAutoClose.BackColor = System.Drawing.SystemColors.Window
        Me.chkTipDispAutoClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTipDispAutoClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipDispAutoClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipDispAutoClose.Location = New System.Drawing.Point(16, 374)
        Me.chkTipDispAutoClose.Margin = New System.Windows.Forms.Padding(4)
        Me.chkTipDispAutoClose.Name = "chkTipDispAutoClose"
        Me.chkTipDispAutoClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTipDispAutoClose.Size = New System.Drawing.Size(340, 21)
        Me.chkTipDispAutoClose.TabIndex = 36
        Me.chkTipDispAutoClose.Text = "Automaticaly close Tip Display window"
        Me.chkTipDispAutoClose.UseVisualStyleBackColor = False
        '
        'ComboHotKeyStarTipC
        '
        Me.ComboHotKeyStarTipC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboHotKeyStarTipC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboHotKeyStarTipC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboHotKeyStarTipC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboHotKeyStarTipC.Location = New System.Drawing.Point(137, 195)
        Me.ComboHotKeyStarTipC.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboHotKeyStarTipC.Name = "ComboHotKeyStarTipC"
        Me.ComboHotKeyStarTipC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboHotKeyStarTipC.Size = New System.Drawing.Size(117, 28)
        Me.ComboHotKeyStarTipC.TabIndex = 35
        '
        'lblHotKeyStarTipC
        '
        Me.lblHotKeyStarTipC.BackColor = System.Drawing.Color.Transparent
        Me.lblHotKeyStarTipC.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHotKeyStarTipC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHotKeyStarTipC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHotKeyStarTipC.Location = New System.Drawing.Point(34, 200)
        Me.lblHotKeyStarTipC.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHotKeyStarTipC.Name = "lblHotKeyStarTipC"
        Me.lblHotKeyStarTipC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHotKeyStarTipC.Size = New System.Drawing.Size(94, 21)
        Me.lblHotKeyStarTipC.TabIndex = 34
        Me.lblHotKeyStarTipC.Text = "Star Tip C"
        Me.lblHotKeyStarTipC.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ComboHotKeyStarTipB
        '
        Me.ComboHotKeyStarTipB.BackColor = System.Drawing.SystemColors.Window
        Me.ComboHotKeyStarTipB.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboHotKeyStarTipB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboHotKeyStarTipB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboHotKeyStarTipB.Location = New System.Drawing.Point(137, 159)
        Me.ComboHotKeyStarTipB.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboHotKeyStarTipB.Name = "ComboHotKeyStarTipB"
        Me.ComboHotKeyStarTipB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboHotKeyStarTipB.Size = New System.Drawing.Size(117, 28)
        Me.ComboHotKeyStarTipB.TabIndex = 33
        '
        'lblHotKeyStarTipB
        '
        Me.lblHotKeyStarTipB.BackColor = System.Drawing.Color.Transparent
        Me.lblHotKeyStarTipB.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHotKeyStarTipB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHotKeyStarTipB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHotKeyStarTipB.Location = New System.Drawing.Point(34, 164)
        Me.lblHotKeyStarTipB.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHotKeyStarTipB.Name = "lblHotKeyStarTipB"
        Me.lblHotKeyStarTipB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHotKeyStarTipB.Size = New System.Drawing.Size(94, 21)
        Me.lblHotKeyStarTipB.TabIndex = 32
        Me.lblHotKeyStarTipB.Text = "Star Tip B"
        Me.lblHotKeyStarTipB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ComboHotKeyStarTipA
        '
        Me.ComboHotKeyStarTipA.BackColor = System.Drawing.SystemColors.Window
        Me.ComboHotKeyStarTipA.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboHotKeyStarTipA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboHotKeyStarTipA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboHotKeyStarTipA.Location = New System.Drawing.Point(137, 123)
        Me.ComboHotKeyStarTipA.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboHotKeyStarTipA.Name = "ComboHotKeyStarTipA"
        Me.ComboHotKeyStarTipA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboHotKeyStarTipA.Size = New System.Drawing.Size(117, 28)
        Me.ComboHotKeyStarTipA.TabIndex = 31
        '
        'lblHotKeyStarTipA
        '
        Me.lblHotKeyStarTipA.BackColor = System.Drawing.Color.Transparent
        Me.lblHotKeyStarTipA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHotKeyStarTipA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHotKeyStarTipA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHotKeyStarTipA.Location = New System.Drawing.Point(31, 128)
        Me.lblHotKeyStarTipA.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHotKeyStarTipA.Name = "lblHotKeyStarTipA"
        Me.lblHotKeyStarTipA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHotKeyStarTipA.Size = New System.Drawing.Size(97, 21)
        Me.lblHotKeyStarTipA.TabIndex = 30
        Me.lblHotKeyStarTipA.Text = "Star Tip A"
        Me.lblHotKeyStarTipA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdIgnoreInNOutMMax
        '
        Me.cmdIgnoreInNOutMMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIgnoreInNOutMMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIgnoreInNOutMMax.Location = New System.Drawing.Point(417, 307)
        Me.cmdIgnoreInNOutMMax.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdIgnoreInNOutMMax.Name = "cmdIgnoreInNOutMMax"
        Me.cmdIgnoreInNOutMMax.Size = New System.Drawing.Size(33, 31)
        Me.cmdIgnoreInNOutMMax.TabIndex = 29
        Me.cmdIgnoreInNOutMMax.Text = "1"
        Me.cmdIgnoreInNOutMMax.UseVisualStyleBackColor = True
        '
        'cmdIgnoreInNOutMMin
        '
        Me.cmdIgnoreInNOutMMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdIgnoreInNOutMMin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIgnoreInNOutMMin.Location = New System.Drawing.Point(353, 307)
        Me.cmdIgnoreInNOutMMin.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdIgnoreInNOutMMin.Name = "cmdIgnoreInNOutMMin"
        Me.cmdIgnoreInNOutMMin.Size = New System.Drawing.Size(33, 31)
        Me.cmdIgnoreInNOutMMin.TabIndex = 27
        Me.cmdIgnoreInNOutMMin.Text = "1"
        Me.cmdIgnoreInNOutMMin.UseVisualStyleBackColor = True
        '
        'lblIgnoreInNOutMTo
        '
        Me.lblIgnoreInNOutMTo.BackColor = System.Drawing.Color.Transparent
        Me.lblIgnoreInNOutMTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIgnoreInNOutMTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIgnoreInNOutMTo.Location = New System.Drawing.Point(394, 311)
        Me.lblIgnoreInNOutMTo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblIgnoreInNOutMTo.Name = "lblIgnoreInNOutMTo"
        Me.lblIgnoreInNOutMTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIgnoreInNOutMTo.Size = New System.Drawing.Size(25, 32)
        Me.lblIgnoreInNOutMTo.TabIndex = 28
        Me.lblIgnoreInNOutMTo.Text = "to"
        Me.lblIgnoreInNOutMTo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblIgnoreInNOutMSeconds
        '
        Me.lblIgnoreInNOutMSeconds.AutoSize = True
        Me.lblIgnoreInNOutMSeconds.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIgnoreInNOutMSeconds.Location = New System.Drawing.Point(262, 314)
        Me.lblIgnoreInNOutMSeconds.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblIgnoreInNOutMSeconds.Name = "lblIgnoreInNOutMSeconds"
        Me.lblIgnoreInNOutMSeconds.Size = New System.Drawing.Size(64, 17)
        Me.lblIgnoreInNOutMSeconds.TabIndex = 26
        Me.lblIgnoreInNOutMSeconds.Text = "minutes"
        '
        'UpDownIgnoreInNOutM
        '
        Me.UpDownIgnoreInNOutM.Location = New System.Drawing.Point(178, 309)
        Me.UpDownIgnoreInNOutM.Margin = New System.Windows.Forms.Padding(4)
        Me.UpDownIgnoreInNOutM.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.UpDownIgnoreInNOutM.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.UpDownIgnoreInNOutM.Name = "UpDownIgnoreInNOutM"
        Me.UpDownIgnoreInNOutM.Size = New System.Drawing.Size(76, 26)
        Me.UpDownIgnoreInNOutM.TabIndex = 25
        Me.UpDownIgnoreInNOutM.Value = New Decimal(New Integer() {180, 0, 0, 0})
        '
        'lblIgnoreInNOutM
        '
        Me.lblIgnoreInNOutM.AutoSize = True
        Me.lblIgnoreInNOutM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIgnoreInNOutM.Location = New System.Drawing.Point(13, 304)
        Me.lblIgnoreInNOutM.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblIgnoreInNOutM.Name = "lblIgnoreInNOutM"
        Me.lblIgnoreInNOutM.Size = New System.Drawing.Size(141, 34)
        Me.lblIgnoreInNOutM.TabIndex = 24
        Me.lblIgnoreInNOutM.Text = "Ignore In N Out M " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "if more than "
        '
        'lblLimitOptimizationSeconds
        '
        Me.lblLimitOptimizationSeconds.AutoSize = True
        Me.lblLimitOptimizationSeconds.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitOptimizationSeconds.Location = New System.Drawing.Point(262, 257)
        Me.lblLimitOptimizationSeconds.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLimitOptimizationSeconds.Name = "lblLimitOptimizationSeconds"
        Me.lblLimitOptimizationSeconds.Size = New System.Drawing.Size(68, 17)
        Me.lblLimitOptimizationSeconds.TabIndex = 9
        Me.lblLimitOptimizationSeconds.Text = "seconds"
        '
        'UpDownLimitOptimization
        '
        Me.UpDownLimitOptimization.Location = New System.Drawing.Point(178, 252)
        Me.UpDownLimitOptimization.Margin = New System.Windows.Forms.Padding(4)
        Me.UpDownLimitOptimization.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.UpDownLimitOptimization.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.UpDownLimitOptimization.Name = "UpDownLimitOptimization"
        Me.UpDownLimitOptimization.Size = New System.Drawing.Size(76, 26)
        Me.UpDownLimitOptimization.TabIndex = 8
        Me.UpDownLimitOptimization.Value = New Decimal(New Integer() {180, 0, 0, 0})
        '
        'lblLimitOptimizationHeader
        '
        Me.lblLimitOptimizationHeader.AutoSize = True
        Me.lblLimitOptimizationHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitOptimizationHeader.Location = New System.Drawing.Point(13, 257)
        Me.lblLimitOptimizationHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLimitOptimizationHeader.Name = "lblLimitOptimizationHeader"
        Me.lblLimitOptimizationHeader.Size = New System.Drawing.Size(158, 17)
        Me.lblLimitOptimizationHeader.TabIndex = 7
        Me.lblLimitOptimizationHeader.Text = "Limit optimization to "
        '
        'comboHotKeyNextTip
        '
        Me.comboHotKeyNextTip.BackColor = System.Drawing.SystemColors.Window
        Me.comboHotKeyNextTip.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboHotKeyNextTip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboHotKeyNextTip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboHotKeyNextTip.Location = New System.Drawing.Point(137, 87)
        Me.comboHotKeyNextTip.Margin = New System.Windows.Forms.Padding(4)
        Me.comboHotKeyNextTip.Name = "comboHotKeyNextTip"
        Me.comboHotKeyNextTip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboHotKeyNextTip.Size = New System.Drawing.Size(117, 28)
        Me.comboHotKeyNextTip.TabIndex = 6
        '
        'chkHotKey
        '
        Me.chkHotKey.BackColor = System.Drawing.SystemColors.Window
        Me.chkHotKey.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHotKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHotKey.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHotKey.Location = New System.Drawing.Point(20, 18)
        Me.chkHotKey.Margin = New System.Windows.Forms.Padding(4)
        Me.chkHotKey.Name = "chkHotKey"
        Me.chkHotKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHotKey.Size = New System.Drawing.Size(588, 21)
        Me.chkHotKey.TabIndex = 3
        Me.chkHotKey.Text = "&Enable hot-keys to Generate Next Tip"
        Me.chkHotKey.UseVisualStyleBackColor = False
        '
        'lblHotKeyHelp
        '
        Me.lblHotKeyHelp.BackColor = System.Drawing.SystemColors.Window
        Me.lblHotKeyHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHotKeyHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHotKeyHelp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHotKeyHelp.Location = New System.Drawing.Point(63, 41)
        Me.lblHotKeyHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHotKeyHelp.Name = "lblHotKeyHelp"
        Me.lblHotKeyHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHotKeyHelp.Size = New System.Drawing.Size(607, 41)
        Me.lblHotKeyHelp.TabIndex = 4
        Me.lblHotKeyHelp.Text = "When checked, the next tip can be generated from the Rotation window, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tip" & _
            " Display window, or Open Tip window by pressing the selected hot key." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblHotKeyNextTip
        '
        Me.lblHotKeyNextTip.BackColor = System.Drawing.Color.Transparent
        Me.lblHotKeyNextTip.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHotKeyNextTip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHotKeyNextTip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblHotKeyNextTip.Location = New System.Drawing.Point(52, 92)
        Me.lblHotKeyNextTip.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHotKeyNextTip.Name = "lblHotKeyNextTip"
        Me.lblHotKeyNextTip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHotKeyNextTip.Size = New System.Drawing.Size(76, 21)
        Me.lblHotKeyNextTip.TabIndex = 5
        Me.lblHotKeyNextTip.Text = "Next Tip"
        Me.lblHotKeyNextTip.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage1.Controls.Add(Me.cmdColorsGrid)
        Me.TabPage1.Controls.Add(Me.cmdColorsToolbar)
        Me.TabPage1.Controls.Add(Me.frameColorsCards)
        Me.TabPage1.Controls.Add(Me.frameColorsDynamicName)
        Me.TabPage1.ImageIndex = 1
        Me.TabPage1.Location = New System.Drawing.Point(4, 55)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(772, 456)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = " Colors"
        '
        'cmdColorsGrid
        '
        Me.cmdColorsGrid.BackColor = System.Drawing.SystemColors.Control
        Me.cmdColorsGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdColorsGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdColorsGrid.Location = New System.Drawing.Point(16, 308)
        Me.cmdColorsGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorsGrid.Name = "cmdColorsGrid"
        Me.cmdColorsGrid.Size = New System.Drawing.Size(108, 31)
        Me.cmdColorsGrid.TabIndex = 268
        Me.cmdColorsGrid.Text = "Grids"
        Me.cmdColorsGrid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdColorsGrid.UseVisualStyleBackColor = False
        '
        'cmdColorsToolbar
        '
        Me.cmdColorsToolbar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdColorsToolbar.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdColorsToolbar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdColorsToolbar.Location = New System.Drawing.Point(16, 267)
        Me.cmdColorsToolbar.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorsToolbar.Name = "cmdColorsToolbar"
        Me.cmdColorsToolbar.Size = New System.Drawing.Size(108, 31)
        Me.cmdColorsToolbar.TabIndex = 267
        Me.cmdColorsToolbar.Text = "Toolbars"
        Me.cmdColorsToolbar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdColorsToolbar.UseVisualStyleBackColor = False
        '
        'frameColorsCards
        '
        Me.frameColorsCards.BackColor = System.Drawing.SystemColors.Window
        Me.frameColorsCards.Controls.Add(Me.cmdColorDefault3)
        Me.frameColorsCards.Controls.Add(Me.cmdColorValue10)
        Me.frameColorsCards.Controls.Add(Me.Label2)
        Me.frameColorsCards.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameColorsCards.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameColorsCards.Location = New System.Drawing.Point(16, 166)
        Me.frameColorsCards.Margin = New System.Windows.Forms.Padding(4)
        Me.frameColorsCards.Name = "frameColorsCards"
        Me.frameColorsCards.Padding = New System.Windows.Forms.Padding(0)
        Me.frameColorsCards.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameColorsCards.Size = New System.Drawing.Size(737, 78)
        Me.frameColorsCards.TabIndex = 1
        Me.frameColorsCards.TabStop = False
        Me.frameColorsCards.Text = "Cards"
        '
        'cmdColorDefault3
        '
        Me.cmdColorDefault3.BackColor = System.Drawing.SystemColors.Control
        Me.cmdColorDefault3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdColorDefault3.Location = New System.Drawing.Point(616, 30)
        Me.cmdColorDefault3.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorDefault3.Name = "cmdColorDefault3"
        Me.cmdColorDefault3.Size = New System.Drawing.Size(108, 31)
        Me.cmdColorDefault3.TabIndex = 2
        Me.cmdColorDefault3.Text = "Default"
        Me.cmdColorDefault3.UseVisualStyleBackColor = False
        '
        'cmdColorValue10
        '
        Me.cmdColorValue10.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorValue10.Location = New System.Drawing.Point(33, 30)
        Me.cmdColorValue10.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorValue10.Name = "cmdColorValue10"
        Me.cmdColorValue10.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorValue10.TabIndex = 0
        Me.cmdColorValue10.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Window
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(75, 37)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(183, 21)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Background fill"
        '
        'frameColorsDynamicName
        '
        Me.frameColorsDynamicName.BackColor = System.Drawing.SystemColors.Window
        Me.frameColorsDynamicName.Controls.Add(Me.cmdColorValue6)
        Me.frameColorsDynamicName.Controls.Add(Me.lblColorOutNext)
        Me.frameColorsDynamicName.Controls.Add(Me.cmdColorDefault1)
        Me.frameColorsDynamicName.Controls.Add(Me.cmdColorValue5)
        Me.frameColorsDynamicName.Controls.Add(Me.cmdColorValue4)
        Me.frameColorsDynamicName.Controls.Add(Me.cmdColorValue3)
        Me.frameColorsDynamicName.Controls.Add(Me.cmdColorValue2)
        Me.frameColorsDynamicName.Controls.Add(Me.lblColorReady)
        Me.frameColorsDynamicName.Controls.Add(Me.lblColorSitout)
        Me.frameColorsDynamicName.Controls.Add(Me.lblColorAbsent)
        Me.frameColorsDynamicName.Controls.Add(Me.lblColorMustDance)
        Me.frameColorsDynamicName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameColorsDynamicName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameColorsDynamicName.Location = New System.Drawing.Point(16, 15)
        Me.frameColorsDynamicName.Margin = New System.Windows.Forms.Padding(4)
        Me.frameColorsDynamicName.Name = "frameColorsDynamicName"
        Me.frameColorsDynamicName.Padding = New System.Windows.Forms.Padding(0)
        Me.frameColorsDynamicName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameColorsDynamicName.Size = New System.Drawing.Size(737, 132)
        Me.frameColorsDynamicName.TabIndex = 0
        Me.frameColorsDynamicName.TabStop = False
        Me.frameColorsDynamicName.Text = "Rotation Condensed Display "
        '
        'cmdColorValue6
        '
        Me.cmdColorValue6.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorValue6.Location = New System.Drawing.Point(300, 82)
        Me.cmdColorValue6.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorValue6.Name = "cmdColorValue6"
        Me.cmdColorValue6.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorValue6.TabIndex = 9
        Me.cmdColorValue6.UseVisualStyleBackColor = False
        '
        'lblColorOutNext
        '
        Me.lblColorOutNext.BackColor = System.Drawing.SystemColors.Window
        Me.lblColorOutNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColorOutNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorOutNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColorOutNext.Location = New System.Drawing.Point(341, 89)
        Me.lblColorOutNext.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColorOutNext.Name = "lblColorOutNext"
        Me.lblColorOutNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColorOutNext.Size = New System.Drawing.Size(76, 21)
        Me.lblColorOutNext.TabIndex = 10
        Me.lblColorOutNext.Text = "Out Next"
        '
        'cmdColorDefault1
        '
        Me.cmdColorDefault1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdColorDefault1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdColorDefault1.Location = New System.Drawing.Point(616, 30)
        Me.cmdColorDefault1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorDefault1.Name = "cmdColorDefault1"
        Me.cmdColorDefault1.Size = New System.Drawing.Size(108, 31)
        Me.cmdColorDefault1.TabIndex = 8
        Me.cmdColorDefault1.Text = "Default"
        Me.cmdColorDefault1.UseVisualStyleBackColor = False
        '
        'cmdColorValue5
        '
        Me.cmdColorValue5.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorValue5.Location = New System.Drawing.Point(149, 82)
        Me.cmdColorValue5.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorValue5.Name = "cmdColorValue5"
        Me.cmdColorValue5.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorValue5.TabIndex = 6
        Me.cmdColorValue5.UseVisualStyleBackColor = False
        '
        'cmdColorValue4
        '
        Me.cmdColorValue4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorValue4.Location = New System.Drawing.Point(32, 82)
        Me.cmdColorValue4.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorValue4.Name = "cmdColorValue4"
        Me.cmdColorValue4.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorValue4.TabIndex = 4
        Me.cmdColorValue4.UseVisualStyleBackColor = False
        '
        'cmdColorValue3
        '
        Me.cmdColorValue3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorValue3.Location = New System.Drawing.Point(149, 30)
        Me.cmdColorValue3.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorValue3.Name = "cmdColorValue3"
        Me.cmdColorValue3.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorValue3.TabIndex = 2
        Me.cmdColorValue3.UseVisualStyleBackColor = False
        '
        'cmdColorValue2
        '
        Me.cmdColorValue2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorValue2.Location = New System.Drawing.Point(33, 30)
        Me.cmdColorValue2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorValue2.Name = "cmdColorValue2"
        Me.cmdColorValue2.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorValue2.TabIndex = 0
        Me.cmdColorValue2.UseVisualStyleBackColor = False
        '
        'lblColorReady
        '
        Me.lblColorReady.BackColor = System.Drawing.SystemColors.Window
        Me.lblColorReady.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColorReady.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorReady.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColorReady.Location = New System.Drawing.Point(75, 37)
        Me.lblColorReady.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColorReady.Name = "lblColorReady"
        Me.lblColorReady.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColorReady.Size = New System.Drawing.Size(76, 21)
        Me.lblColorReady.TabIndex = 1
        Me.lblColorReady.Text = "Ready"
        '
        'lblColorSitout
        '
        Me.lblColorSitout.BackColor = System.Drawing.SystemColors.Window
        Me.lblColorSitout.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColorSitout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorSitout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColorSitout.Location = New System.Drawing.Point(192, 37)
        Me.lblColorSitout.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColorSitout.Name = "lblColorSitout"
        Me.lblColorSitout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColorSitout.Size = New System.Drawing.Size(65, 21)
        Me.lblColorSitout.TabIndex = 3
        Me.lblColorSitout.Text = "Sitout"
        '
        'lblColorAbsent
        '
        Me.lblColorAbsent.BackColor = System.Drawing.SystemColors.Window
        Me.lblColorAbsent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColorAbsent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorAbsent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColorAbsent.Location = New System.Drawing.Point(73, 89)
        Me.lblColorAbsent.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColorAbsent.Name = "lblColorAbsent"
        Me.lblColorAbsent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColorAbsent.Size = New System.Drawing.Size(76, 21)
        Me.lblColorAbsent.TabIndex = 5
        Me.lblColorAbsent.Text = "Absent"
        '
        'lblColorMustDance
        '
        Me.lblColorMustDance.BackColor = System.Drawing.SystemColors.Window
        Me.lblColorMustDance.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColorMustDance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorMustDance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColorMustDance.Location = New System.Drawing.Point(191, 89)
        Me.lblColorMustDance.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColorMustDance.Name = "lblColorMustDance"
        Me.lblColorMustDance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColorMustDance.Size = New System.Drawing.Size(119, 21)
        Me.lblColorMustDance.TabIndex = 7
        Me.lblColorMustDance.Text = "Must Dance"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage2.Controls.Add(Me.frameDefaultPathnames)
        Me.TabPage2.ImageIndex = 2
        Me.TabPage2.Location = New System.Drawing.Point(4, 55)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(772, 456)
        Me.TabPage2.TabIndex = 2
        Me.TabPage2.Text = " Folders"
        '
        'frameDefaultPathnames
        '
        Me.frameDefaultPathnames.BackColor = System.Drawing.SystemColors.Window
        Me.frameDefaultPathnames.Controls.Add(Me.cmdOutputFolderBrowse)
        Me.frameDefaultPathnames.Controls.Add(Me.txtOutputFolder)
        Me.frameDefaultPathnames.Controls.Add(Me.lblOutputFolder)
        Me.frameDefaultPathnames.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameDefaultPathnames.ForeColor = System.Drawing.SystemColors.WindowText
        Me.frameDefaultPathnames.Location = New System.Drawing.Point(16, 15)
        Me.frameDefaultPathnames.Margin = New System.Windows.Forms.Padding(4)
        Me.frameDefaultPathnames.Name = "frameDefaultPathnames"
        Me.frameDefaultPathnames.Padding = New System.Windows.Forms.Padding(0)
        Me.frameDefaultPathnames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameDefaultPathnames.Size = New System.Drawing.Size(737, 90)
        Me.frameDefaultPathnames.TabIndex = 0
        Me.frameDefaultPathnames.TabStop = False
        Me.frameDefaultPathnames.Text = "Default folders"
        '
        'cmdOutputFolderBrowse
        '
        Me.cmdOutputFolderBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOutputFolderBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOutputFolderBrowse.Location = New System.Drawing.Point(607, 38)
        Me.cmdOutputFolderBrowse.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOutputFolderBrowse.Name = "cmdOutputFolderBrowse"
        Me.cmdOutputFolderBrowse.Size = New System.Drawing.Size(108, 31)
        Me.cmdOutputFolderBrowse.TabIndex = 2
        Me.cmdOutputFolderBrowse.Text = "Browse..."
        Me.cmdOutputFolderBrowse.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOutputFolderBrowse.UseVisualStyleBackColor = False
        '
        'txtOutputFolder
        '
        Me.txtOutputFolder.AcceptsReturn = True
        Me.txtOutputFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutputFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutputFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutputFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutputFolder.Location = New System.Drawing.Point(149, 39)
        Me.txtOutputFolder.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOutputFolder.MaxLength = 0
        Me.txtOutputFolder.Name = "txtOutputFolder"
        Me.txtOutputFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutputFolder.Size = New System.Drawing.Size(448, 26)
        Me.txtOutputFolder.TabIndex = 1
        Me.txtOutputFolder.Text = "txtOutputFolder"
        '
        'lblOutputFolder
        '
        Me.lblOutputFolder.BackColor = System.Drawing.SystemColors.Window
        Me.lblOutputFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOutputFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblOutputFolder.Location = New System.Drawing.Point(11, 42)
        Me.lblOutputFolder.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOutputFolder.Name = "lblOutputFolder"
        Me.lblOutputFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOutputFolder.Size = New System.Drawing.Size(129, 21)
        Me.lblOutputFolder.TabIndex = 0
        Me.lblOutputFolder.Text = "&Output files"
        Me.lblOutputFolder.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.lblCoupleDelimiterExample)
        Me.TabPage3.Controls.Add(Me.chkOnExitCompactDatabase)
        Me.TabPage3.Controls.Add(Me.lblCompactDatabaseHelp)
        Me.TabPage3.Controls.Add(Me.ComboBoxCheckForUpdates)
        Me.TabPage3.Controls.Add(Me.lblCheckForUpdates)
        Me.TabPage3.Controls.Add(Me.ComboCoupleDelimiter)
        Me.TabPage3.Controls.Add(Me.lblCoupleDelimiter)
        Me.TabPage3.Controls.Add(Me.PictureBox1)
        Me.TabPage3.Controls.Add(Me.lblTimeExample)
        Me.TabPage3.Controls.Add(Me.lblDateExample)
        Me.TabPage3.Controls.Add(Me.ComboCurrency)
        Me.TabPage3.Controls.Add(Me.lblMonetarySymbol)
        Me.TabPage3.Controls.Add(Me.lblFormatDate)
        Me.TabPage3.Controls.Add(Me.lblFormatTime)
        Me.TabPage3.Controls.Add(Me.comboFormatDate)
        Me.TabPage3.Controls.Add(Me.comboFormatTime)
        Me.TabPage3.ImageIndex = 3
        Me.TabPage3.Location = New System.Drawing.Point(4, 55)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(772, 456)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Text = " Miscellaneous"
        '
        'lblCoupleDelimiterExample
        '
        Me.lblCoupleDelimiterExample.AutoSize = True
        Me.lblCoupleDelimiterExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoupleDelimiterExample.Location = New System.Drawing.Point(490, 87)
        Me.lblCoupleDelimiterExample.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCoupleDelimiterExample.Name = "lblCoupleDelimiterExample"
        Me.lblCoupleDelimiterExample.Size = New System.Drawing.Size(210, 20)
        Me.lblCoupleDelimiterExample.TabIndex = 19
        Me.lblCoupleDelimiterExample.Text = "lblCoupleDelimiterExample"
        Me.lblCoupleDelimiterExample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkOnExitCompactDatabase
        '
        Me.chkOnExitCompactDatabase.BackColor = System.Drawing.SystemColors.Window
        Me.chkOnExitCompactDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOnExitCompactDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOnExitCompactDatabase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOnExitCompactDatabase.Location = New System.Drawing.Point(19, 169)
        Me.chkOnExitCompactDatabase.Margin = New System.Windows.Forms.Padding(4)
        Me.chkOnExitCompactDatabase.Name = "chkOnExitCompactDatabase"
        Me.chkOnExitCompactDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOnExitCompactDatabase.Size = New System.Drawing.Size(588, 21)
        Me.chkOnExitCompactDatabase.TabIndex = 14
        Me.chkOnExitCompactDatabase.Text = "Compact Database on Exit Program"
        Me.chkOnExitCompactDatabase.UseVisualStyleBackColor = False
        '
        'lblCompactDatabaseHelp
        '
        Me.lblCompactDatabaseHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblCompactDatabaseHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompactDatabaseHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompactDatabaseHelp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCompactDatabaseHelp.Location = New System.Drawing.Point(60, 191)
        Me.lblCompactDatabaseHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCompactDatabaseHelp.Name = "lblCompactDatabaseHelp"
        Me.lblCompactDatabaseHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompactDatabaseHelp.Size = New System.Drawing.Size(340, 41)
        Me.lblCompactDatabaseHelp.TabIndex = 15
        Me.lblCompactDatabaseHelp.Text = "When checked, on program exit, the Database is automatically compacted to save di" & _
            "sk space."
        '
        'ComboBoxCheckForUpdates
        '
        Me.ComboBoxCheckForUpdates.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBoxCheckForUpdates.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBoxCheckForUpdates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCheckForUpdates.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxCheckForUpdates.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBoxCheckForUpdates.Location = New System.Drawing.Point(231, 245)
        Me.ComboBoxCheckForUpdates.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBoxCheckForUpdates.Name = "ComboBoxCheckForUpdates"
        Me.ComboBoxCheckForUpdates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBoxCheckForUpdates.Size = New System.Drawing.Size(319, 28)
        Me.ComboBoxCheckForUpdates.TabIndex = 17
        '
        'lblCheckForUpdates
        '
        Me.lblCheckForUpdates.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckForUpdates.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCheckForUpdates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckForUpdates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheckForUpdates.Location = New System.Drawing.Point(19, 250)
        Me.lblCheckForUpdates.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCheckForUpdates.Name = "lblCheckForUpdates"
        Me.lblCheckForUpdates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCheckForUpdates.Size = New System.Drawing.Size(311, 21)
        Me.lblCheckForUpdates.TabIndex = 16
        Me.lblCheckForUpdates.Text = "Check for program updates"
        '
        'ComboCoupleDelimiter
        '
        Me.ComboCoupleDelimiter.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCoupleDelimiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCoupleDelimiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCoupleDelimiter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboCoupleDelimiter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboCoupleDelimiter.Location = New System.Drawing.Point(231, 81)
        Me.ComboCoupleDelimiter.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboCoupleDelimiter.Name = "ComboCoupleDelimiter"
        Me.ComboCoupleDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboCoupleDelimiter.Size = New System.Drawing.Size(235, 28)
        Me.ComboCoupleDelimiter.TabIndex = 11
        '
        'lblCoupleDelimiter
        '
        Me.lblCoupleDelimiter.AutoSize = True
        Me.lblCoupleDelimiter.BackColor = System.Drawing.SystemColors.Window
        Me.lblCoupleDelimiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCoupleDelimiter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoupleDelimiter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCoupleDelimiter.Location = New System.Drawing.Point(19, 87)
        Me.lblCoupleDelimiter.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCoupleDelimiter.Name = "lblCoupleDelimiter"
        Me.lblCoupleDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCoupleDelimiter.Size = New System.Drawing.Size(125, 17)
        Me.lblCoupleDelimiter.TabIndex = 10
        Me.lblCoupleDelimiter.Text = "Couple delimiter"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(494, 120)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(57, 44)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'lblTimeExample
        '
        Me.lblTimeExample.AutoSize = True
        Me.lblTimeExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeExample.Location = New System.Drawing.Point(490, 51)
        Me.lblTimeExample.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTimeExample.Name = "lblTimeExample"
        Me.lblTimeExample.Size = New System.Drawing.Size(127, 20)
        Me.lblTimeExample.TabIndex = 7
        Me.lblTimeExample.Text = "lblTimeExample"
        Me.lblTimeExample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDateExample
        '
        Me.lblDateExample.AutoSize = True
        Me.lblDateExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateExample.Location = New System.Drawing.Point(490, 21)
        Me.lblDateExample.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDateExample.Name = "lblDateExample"
        Me.lblDateExample.Size = New System.Drawing.Size(126, 20)
        Me.lblDateExample.TabIndex = 4
        Me.lblDateExample.Text = "lblDateExample"
        Me.lblDateExample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboCurrency
        '
        Me.ComboCurrency.BackColor = System.Drawing.SystemColors.Window
        Me.ComboCurrency.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCurrency.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboCurrency.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboCurrency.Location = New System.Drawing.Point(231, 117)
        Me.ComboCurrency.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboCurrency.Name = "ComboCurrency"
        Me.ComboCurrency.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboCurrency.Size = New System.Drawing.Size(235, 28)
        Me.ComboCurrency.TabIndex = 9
        '
        'lblMonetarySymbol
        '
        Me.lblMonetarySymbol.AutoSize = True
        Me.lblMonetarySymbol.BackColor = System.Drawing.SystemColors.Window
        Me.lblMonetarySymbol.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMonetarySymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMonetarySymbol.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblMonetarySymbol.Location = New System.Drawing.Point(19, 123)
        Me.lblMonetarySymbol.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMonetarySymbol.Name = "lblMonetarySymbol"
        Me.lblMonetarySymbol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMonetarySymbol.Size = New System.Drawing.Size(130, 17)
        Me.lblMonetarySymbol.TabIndex = 8
        Me.lblMonetarySymbol.Text = "Monetary symbol"
        '
        'lblFormatDate
        '
        Me.lblFormatDate.AutoSize = True
        Me.lblFormatDate.BackColor = System.Drawing.SystemColors.Window
        Me.lblFormatDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormatDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormatDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFormatDate.Location = New System.Drawing.Point(19, 21)
        Me.lblFormatDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFormatDate.Name = "lblFormatDate"
        Me.lblFormatDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFormatDate.Size = New System.Drawing.Size(144, 17)
        Me.lblFormatDate.TabIndex = 2
        Me.lblFormatDate.Text = "Date format in grid"
        '
        'lblFormatTime
        '
        Me.lblFormatTime.BackColor = System.Drawing.SystemColors.Window
        Me.lblFormatTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormatTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormatTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFormatTime.Location = New System.Drawing.Point(19, 51)
        Me.lblFormatTime.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFormatTime.Name = "lblFormatTime"
        Me.lblFormatTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFormatTime.Size = New System.Drawing.Size(161, 21)
        Me.lblFormatTime.TabIndex = 5
        Me.lblFormatTime.Text = "Time format in grid"
        '
        'comboFormatDate
        '
        Me.comboFormatDate.BackColor = System.Drawing.SystemColors.Window
        Me.comboFormatDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboFormatDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFormatDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboFormatDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboFormatDate.Location = New System.Drawing.Point(231, 15)
        Me.comboFormatDate.Margin = New System.Windows.Forms.Padding(4)
        Me.comboFormatDate.Name = "comboFormatDate"
        Me.comboFormatDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboFormatDate.Size = New System.Drawing.Size(235, 28)
        Me.comboFormatDate.TabIndex = 3
        '
        'comboFormatTime
        '
        Me.comboFormatTime.BackColor = System.Drawing.SystemColors.Window
        Me.comboFormatTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboFormatTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFormatTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboFormatTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboFormatTime.Location = New System.Drawing.Point(231, 45)
        Me.comboFormatTime.Margin = New System.Windows.Forms.Padding(4)
        Me.comboFormatTime.Name = "comboFormatTime"
        Me.comboFormatTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboFormatTime.Size = New System.Drawing.Size(235, 28)
        Me.comboFormatTime.TabIndex = 6
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage4.Controls.Add(Me.GroupBox1)
        Me.TabPage4.ImageIndex = 4
        Me.TabPage4.Location = New System.Drawing.Point(4, 55)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(772, 456)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "New Rotation"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox1.Controls.Add(Me.frameDancerInfo)
        Me.GroupBox1.Controls.Add(Me.GroupAttributes)
        Me.GroupBox1.Controls.Add(Me.frameAngels)
        Me.GroupBox1.Controls.Add(Me.frameStudents)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(16, 15)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(737, 407)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Default values for New Rotation"
        '
        'frameDancerInfo
        '
        Me.frameDancerInfo.BackColor = System.Drawing.Color.White
        Me.frameDancerInfo.Controls.Add(Me.chkShowPaid)
        Me.frameDancerInfo.Controls.Add(Me.chkShowVaccinated)
        Me.frameDancerInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameDancerInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameDancerInfo.Location = New System.Drawing.Point(434, 209)
        Me.frameDancerInfo.Margin = New System.Windows.Forms.Padding(4)
        Me.frameDancerInfo.Name = "frameDancerInfo"
        Me.frameDancerInfo.Padding = New System.Windows.Forms.Padding(0)
        Me.frameDancerInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameDancerInfo.Size = New System.Drawing.Size(268, 126)
        Me.frameDancerInfo.TabIndex = 3
        Me.frameDancerInfo.TabStop = False
        Me.frameDancerInfo.Text = "Dancer Info Flags"
        '
        'chkShowPaid
        '
        Me.chkShowPaid.BackColor = System.Drawing.SystemColors.Window
        Me.chkShowPaid.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowPaid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowPaid.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkShowPaid.Location = New System.Drawing.Point(41, 30)
        Me.chkShowPaid.Margin = New System.Windows.Forms.Padding(4)
        Me.chkShowPaid.Name = "chkShowPaid"
        Me.chkShowPaid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowPaid.Size = New System.Drawing.Size(193, 21)
        Me.chkShowPaid.TabIndex = 0
        Me.chkShowPaid.Text = "Show Paid"
        Me.chkShowPaid.UseVisualStyleBackColor = False
        '
        'chkShowVaccinated
        '
        Me.chkShowVaccinated.BackColor = System.Drawing.SystemColors.Window
        Me.chkShowVaccinated.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowVaccinated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowVaccinated.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkShowVaccinated.Location = New System.Drawing.Point(41, 59)
        Me.chkShowVaccinated.Margin = New System.Windows.Forms.Padding(4)
        Me.chkShowVaccinated.Name = "chkShowVaccinated"
        Me.chkShowVaccinated.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowVaccinated.Size = New System.Drawing.Size(193, 21)
        Me.chkShowVaccinated.TabIndex = 1
        Me.chkShowVaccinated.Text = "Show Vaccinated"
        Me.chkShowVaccinated.UseVisualStyleBackColor = False
        '
        'GroupAttributes
        '
        Me.GroupAttributes.Controls.Add(Me.chkSetFourCouplesOut)
        Me.GroupAttributes.Controls.Add(Me.UpDownLimitSquares)
        Me.GroupAttributes.Controls.Add(Me.chkLimitSquares)
        Me.GroupAttributes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupAttributes.Location = New System.Drawing.Point(28, 209)
        Me.GroupAttributes.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupAttributes.Name = "GroupAttributes"
        Me.GroupAttributes.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupAttributes.Size = New System.Drawing.Size(382, 103)
        Me.GroupAttributes.TabIndex = 1
        Me.GroupAttributes.TabStop = False
        Me.GroupAttributes.Text = "Attributes"
        '
        'chkSetFourCouplesOut
        '
        Me.chkSetFourCouplesOut.BackColor = System.Drawing.SystemColors.Window
        Me.chkSetFourCouplesOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSetFourCouplesOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSetFourCouplesOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSetFourCouplesOut.Location = New System.Drawing.Point(31, 27)
        Me.chkSetFourCouplesOut.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSetFourCouplesOut.Name = "chkSetFourCouplesOut"
        Me.chkSetFourCouplesOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSetFourCouplesOut.Size = New System.Drawing.Size(300, 21)
        Me.chkSetFourCouplesOut.TabIndex = 0
        Me.chkSetFourCouplesOut.Text = "&Four couples sitout if even squares"
        Me.chkSetFourCouplesOut.UseVisualStyleBackColor = False
        '
        'UpDownLimitSquares
        '
        Me.UpDownLimitSquares.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDownLimitSquares.Location = New System.Drawing.Point(103, 53)
        Me.UpDownLimitSquares.Margin = New System.Windows.Forms.Padding(4)
        Me.UpDownLimitSquares.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.UpDownLimitSquares.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownLimitSquares.Name = "UpDownLimitSquares"
        Me.UpDownLimitSquares.Size = New System.Drawing.Size(61, 26)
        Me.UpDownLimitSquares.TabIndex = 2
        Me.UpDownLimitSquares.Value = New Decimal(New Integer() {180, 0, 0, 0})
        '
        'chkLimitSquares
        '
        Me.chkLimitSquares.BackColor = System.Drawing.SystemColors.Window
        Me.chkLimitSquares.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLimitSquares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLimitSquares.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLimitSquares.Location = New System.Drawing.Point(31, 57)
        Me.chkLimitSquares.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLimitSquares.Name = "chkLimitSquares"
        Me.chkLimitSquares.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLimitSquares.Size = New System.Drawing.Size(236, 21)
        Me.chkLimitSquares.TabIndex = 1
        Me.chkLimitSquares.Text = "&Limit to  NNNNN  squares"
        Me.chkLimitSquares.UseVisualStyleBackColor = False
        '
        'frameAngels
        '
        Me.frameAngels.BackColor = System.Drawing.SystemColors.Window
        Me.frameAngels.Controls.Add(Me.lblHelpAngelsWillSitout)
        Me.frameAngels.Controls.Add(Me.chkAngelsWillSitout)
        Me.frameAngels.Controls.Add(Me.chkAngelsEvenDistribution)
        Me.frameAngels.Controls.Add(Me.FieldImageAngels)
        Me.frameAngels.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameAngels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAngels.Location = New System.Drawing.Point(381, 45)
        Me.frameAngels.Margin = New System.Windows.Forms.Padding(4)
        Me.frameAngels.Name = "frameAngels"
        Me.frameAngels.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAngels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAngels.Size = New System.Drawing.Size(321, 137)
        Me.frameAngels.TabIndex = 2
        Me.frameAngels.TabStop = False
        Me.frameAngels.Text = "       Angels"
        '
        'lblHelpAngelsWillSitout
        '
        Me.lblHelpAngelsWillSitout.AutoSize = True
        Me.lblHelpAngelsWillSitout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblHelpAngelsWillSitout.Location = New System.Drawing.Point(66, 55)
        Me.lblHelpAngelsWillSitout.Name = "lblHelpAngelsWillSitout"
        Me.lblHelpAngelsWillSitout.Size = New System.Drawing.Size(230, 34)
        Me.lblHelpAngelsWillSitout.TabIndex = 1
        Me.lblHelpAngelsWillSitout.Text = "When checked, Angels only dance " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "if they are needed to fill a square."
        '
        'chkAngelsWillSitout
        '
        Me.chkAngelsWillSitout.BackColor = System.Drawing.SystemColors.Window
        Me.chkAngelsWillSitout.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAngelsWillSitout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAngelsWillSitout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAngelsWillSitout.Location = New System.Drawing.Point(41, 30)
        Me.chkAngelsWillSitout.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAngelsWillSitout.Name = "chkAngelsWillSitout"
        Me.chkAngelsWillSitout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAngelsWillSitout.Size = New System.Drawing.Size(193, 21)
        Me.chkAngelsWillSitout.TabIndex = 0
        Me.chkAngelsWillSitout.Text = "&Have sitout priority"
        Me.chkAngelsWillSitout.UseVisualStyleBackColor = False
        '
        'chkAngelsEvenDistribution
        '
        Me.chkAngelsEvenDistribution.BackColor = System.Drawing.SystemColors.Window
        Me.chkAngelsEvenDistribution.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAngelsEvenDistribution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAngelsEvenDistribution.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAngelsEvenDistribution.Location = New System.Drawing.Point(41, 97)
        Me.chkAngelsEvenDistribution.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAngelsEvenDistribution.Name = "chkAngelsEvenDistribution"
        Me.chkAngelsEvenDistribution.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAngelsEvenDistribution.Size = New System.Drawing.Size(193, 21)
        Me.chkAngelsEvenDistribution.TabIndex = 2
        Me.chkAngelsEvenDistribution.Text = "Evenly distributed"
        Me.chkAngelsEvenDistribution.UseVisualStyleBackColor = False
        '
        'FieldImageAngels
        '
        Me.FieldImageAngels.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageAngels.Location = New System.Drawing.Point(11, 0)
        Me.FieldImageAngels.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageAngels.Name = "FieldImageAngels"
        Me.FieldImageAngels.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageAngels.TabIndex = 14
        Me.FieldImageAngels.TabStop = False
        '
        'frameStudents
        '
        Me.frameStudents.BackColor = System.Drawing.SystemColors.Window
        Me.frameStudents.Controls.Add(Me.lblHelpStudentsMustDance)
        Me.frameStudents.Controls.Add(Me.chkStudentsMustDance)
        Me.frameStudents.Controls.Add(Me.chkStudentsEvenDistribution)
        Me.frameStudents.Controls.Add(Me.FieldImageStudents)
        Me.frameStudents.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameStudents.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameStudents.Location = New System.Drawing.Point(28, 45)
        Me.frameStudents.Margin = New System.Windows.Forms.Padding(4)
        Me.frameStudents.Name = "frameStudents"
        Me.frameStudents.Padding = New System.Windows.Forms.Padding(0)
        Me.frameStudents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameStudents.Size = New System.Drawing.Size(321, 137)
        Me.frameStudents.TabIndex = 0
        Me.frameStudents.TabStop = False
        Me.frameStudents.Text = "       Students"
        '
        'lblHelpStudentsMustDance
        '
        Me.lblHelpStudentsMustDance.AutoSize = True
        Me.lblHelpStudentsMustDance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblHelpStudentsMustDance.Location = New System.Drawing.Point(68, 55)
        Me.lblHelpStudentsMustDance.Name = "lblHelpStudentsMustDance"
        Me.lblHelpStudentsMustDance.Size = New System.Drawing.Size(213, 34)
        Me.lblHelpStudentsMustDance.TabIndex = 1
        Me.lblHelpStudentsMustDance.Text = "When checked, Students dance " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "every tip.  No sitouts." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'chkStudentsMustDance
        '
        Me.chkStudentsMustDance.BackColor = System.Drawing.SystemColors.Window
        Me.chkStudentsMustDance.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStudentsMustDance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStudentsMustDance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStudentsMustDance.Location = New System.Drawing.Point(40, 30)
        Me.chkStudentsMustDance.Margin = New System.Windows.Forms.Padding(4)
        Me.chkStudentsMustDance.Name = "chkStudentsMustDance"
        Me.chkStudentsMustDance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStudentsMustDance.Size = New System.Drawing.Size(193, 21)
        Me.chkStudentsMustDance.TabIndex = 0
        Me.chkStudentsMustDance.Text = "Must dance each tip"
        Me.chkStudentsMustDance.UseVisualStyleBackColor = False
        '
        'chkStudentsEvenDistribution
        '
        Me.chkStudentsEvenDistribution.BackColor = System.Drawing.SystemColors.Window
        Me.chkStudentsEvenDistribution.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStudentsEvenDistribution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStudentsEvenDistribution.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStudentsEvenDistribution.Location = New System.Drawing.Point(40, 97)
        Me.chkStudentsEvenDistribution.Margin = New System.Windows.Forms.Padding(4)
        Me.chkStudentsEvenDistribution.Name = "chkStudentsEvenDistribution"
        Me.chkStudentsEvenDistribution.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStudentsEvenDistribution.Size = New System.Drawing.Size(193, 21)
        Me.chkStudentsEvenDistribution.TabIndex = 2
        Me.chkStudentsEvenDistribution.Text = "Evenly distributed"
        Me.chkStudentsEvenDistribution.UseVisualStyleBackColor = False
        '
        'FieldImageStudents
        '
        Me.FieldImageStudents.Cursor = System.Windows.Forms.Cursors.Default
        Me.FieldImageStudents.Location = New System.Drawing.Point(11, 0)
        Me.FieldImageStudents.Margin = New System.Windows.Forms.Padding(4)
        Me.FieldImageStudents.Name = "FieldImageStudents"
        Me.FieldImageStudents.Size = New System.Drawing.Size(21, 20)
        Me.FieldImageStudents.TabIndex = 11
        Me.FieldImageStudents.TabStop = False
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage5.Controls.Add(Me.comboScannerDefaultAction)
        Me.TabPage5.Controls.Add(Me.lblScannerDefaultAction)
        Me.TabPage5.Controls.Add(Me.GroupBox2)
        Me.TabPage5.Controls.Add(Me.lblHidden)
        Me.TabPage5.Controls.Add(Me.chkScannerAlwaysOn)
        Me.TabPage5.Controls.Add(Me.lblScannerAlwaysOnHelp)
        Me.TabPage5.Controls.Add(Me.comboScannerTerminator)
        Me.TabPage5.Controls.Add(Me.lblScannerTerminatorHeader)
        Me.TabPage5.ImageIndex = 5
        Me.TabPage5.Location = New System.Drawing.Point(4, 55)
        Me.TabPage5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TabPage5.Size = New System.Drawing.Size(772, 456)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "Scanner"
        '
        'comboScannerDefaultAction
        '
        Me.comboScannerDefaultAction.BackColor = System.Drawing.SystemColors.Window
        Me.comboScannerDefaultAction.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboScannerDefaultAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboScannerDefaultAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboScannerDefaultAction.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboScannerDefaultAction.Location = New System.Drawing.Point(189, 141)
        Me.comboScannerDefaultAction.Margin = New System.Windows.Forms.Padding(4)
        Me.comboScannerDefaultAction.Name = "comboScannerDefaultAction"
        Me.comboScannerDefaultAction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboScannerDefaultAction.Size = New System.Drawing.Size(235, 28)
        Me.comboScannerDefaultAction.TabIndex = 27
        '
        'lblScannerDefaultAction
        '
        Me.lblScannerDefaultAction.AutoSize = True
        Me.lblScannerDefaultAction.BackColor = System.Drawing.SystemColors.Window
        Me.lblScannerDefaultAction.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScannerDefaultAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScannerDefaultAction.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblScannerDefaultAction.Location = New System.Drawing.Point(24, 146)
        Me.lblScannerDefaultAction.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblScannerDefaultAction.Name = "lblScannerDefaultAction"
        Me.lblScannerDefaultAction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblScannerDefaultAction.Size = New System.Drawing.Size(109, 17)
        Me.lblScannerDefaultAction.TabIndex = 26
        Me.lblScannerDefaultAction.Text = "Default action"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboPopupLocation)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblPopupLocation)
        Me.GroupBox2.Controls.Add(Me.lblScannerPopupSampleText)
        Me.GroupBox2.Controls.Add(Me.cmdScannerFont)
        Me.GroupBox2.Controls.Add(Me.UpDownPopupFadeOut)
        Me.GroupBox2.Controls.Add(Me.lblPopupFadeOutHeader)
        Me.GroupBox2.Controls.Add(Me.cmdFadeOutMax)
        Me.GroupBox2.Controls.Add(Me.cmdFadeOutMin)
        Me.GroupBox2.Controls.Add(Me.lblFadeOutTo)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(27, 188)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(719, 244)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Last Scan"
        '
        'ComboPopupLocation
        '
        Me.ComboPopupLocation.BackColor = System.Drawing.SystemColors.Window
        Me.ComboPopupLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboPopupLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPopupLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboPopupLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboPopupLocation.Location = New System.Drawing.Point(589, 35)
        Me.ComboPopupLocation.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboPopupLocation.Name = "ComboPopupLocation"
        Me.ComboPopupLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboPopupLocation.Size = New System.Drawing.Size(122, 28)
        Me.ComboPopupLocation.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(8, 218)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(624, 20)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Width and height of 'Last Scan' window is set by manually resizing the window."
        '
        'lblPopupLocation
        '
        Me.lblPopupLocation.AutoSize = True
        Me.lblPopupLocation.BackColor = System.Drawing.SystemColors.Window
        Me.lblPopupLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPopupLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPopupLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPopupLocation.Location = New System.Drawing.Point(506, 40)
        Me.lblPopupLocation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPopupLocation.Name = "lblPopupLocation"
        Me.lblPopupLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPopupLocation.Size = New System.Drawing.Size(70, 17)
        Me.lblPopupLocation.TabIndex = 28
        Me.lblPopupLocation.Text = "Location"
        '
        'lblScannerPopupSampleText
        '
        Me.lblScannerPopupSampleText.AutoSize = True
        Me.lblScannerPopupSampleText.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScannerPopupSampleText.Location = New System.Drawing.Point(122, 110)
        Me.lblScannerPopupSampleText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblScannerPopupSampleText.Name = "lblScannerPopupSampleText"
        Me.lblScannerPopupSampleText.Size = New System.Drawing.Size(97, 17)
        Me.lblScannerPopupSampleText.TabIndex = 26
        Me.lblScannerPopupSampleText.Text = "Sample Text"
        '
        'UpDownPopupFadeOut
        '
        Me.UpDownPopupFadeOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDownPopupFadeOut.Location = New System.Drawing.Point(226, 36)
        Me.UpDownPopupFadeOut.Margin = New System.Windows.Forms.Padding(4)
        Me.UpDownPopupFadeOut.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.UpDownPopupFadeOut.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.UpDownPopupFadeOut.Name = "UpDownPopupFadeOut"
        Me.UpDownPopupFadeOut.Size = New System.Drawing.Size(76, 27)
        Me.UpDownPopupFadeOut.TabIndex = 19
        Me.UpDownPopupFadeOut.Value = New Decimal(New Integer() {180, 0, 0, 0})
        '
        'lblPopupFadeOutHeader
        '
        Me.lblPopupFadeOutHeader.AutoSize = True
        Me.lblPopupFadeOutHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPopupFadeOutHeader.Location = New System.Drawing.Point(17, 39)
        Me.lblPopupFadeOutHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPopupFadeOutHeader.Name = "lblPopupFadeOutHeader"
        Me.lblPopupFadeOutHeader.Size = New System.Drawing.Size(189, 17)
        Me.lblPopupFadeOutHeader.TabIndex = 18
        Me.lblPopupFadeOutHeader.Text = "Fade out time  (seconds)"
        '
        'cmdFadeOutMax
        '
        Me.cmdFadeOutMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFadeOutMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFadeOutMax.Location = New System.Drawing.Point(405, 35)
        Me.cmdFadeOutMax.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFadeOutMax.Name = "cmdFadeOutMax"
        Me.cmdFadeOutMax.Size = New System.Drawing.Size(33, 28)
        Me.cmdFadeOutMax.TabIndex = 23
        Me.cmdFadeOutMax.Text = "1"
        Me.cmdFadeOutMax.UseVisualStyleBackColor = True
        '
        'cmdFadeOutMin
        '
        Me.cmdFadeOutMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFadeOutMin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFadeOutMin.Location = New System.Drawing.Point(333, 35)
        Me.cmdFadeOutMin.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFadeOutMin.Name = "cmdFadeOutMin"
        Me.cmdFadeOutMin.Size = New System.Drawing.Size(33, 28)
        Me.cmdFadeOutMin.TabIndex = 21
        Me.cmdFadeOutMin.Text = "1"
        Me.cmdFadeOutMin.UseVisualStyleBackColor = True
        '
        'lblFadeOutTo
        '
        Me.lblFadeOutTo.BackColor = System.Drawing.Color.Transparent
        Me.lblFadeOutTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFadeOutTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFadeOutTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFadeOutTo.Location = New System.Drawing.Point(364, 38)
        Me.lblFadeOutTo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFadeOutTo.Name = "lblFadeOutTo"
        Me.lblFadeOutTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFadeOutTo.Size = New System.Drawing.Size(33, 32)
        Me.lblFadeOutTo.TabIndex = 22
        Me.lblFadeOutTo.Text = "to"
        Me.lblFadeOutTo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblHidden
        '
        Me.lblHidden.AutoSize = True
        Me.lblHidden.BackColor = System.Drawing.SystemColors.Control
        Me.lblHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHidden.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHidden.Location = New System.Drawing.Point(643, 27)
        Me.lblHidden.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHidden.Name = "lblHidden"
        Me.lblHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHidden.Size = New System.Drawing.Size(67, 17)
        Me.lblHidden.TabIndex = 24
        Me.lblHidden.Text = "lblHidden"
        Me.lblHidden.Visible = False
        '
        'chkScannerAlwaysOn
        '
        Me.chkScannerAlwaysOn.BackColor = System.Drawing.SystemColors.Window
        Me.chkScannerAlwaysOn.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScannerAlwaysOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScannerAlwaysOn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkScannerAlwaysOn.Location = New System.Drawing.Point(23, 26)
        Me.chkScannerAlwaysOn.Margin = New System.Windows.Forms.Padding(4)
        Me.chkScannerAlwaysOn.Name = "chkScannerAlwaysOn"
        Me.chkScannerAlwaysOn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScannerAlwaysOn.Size = New System.Drawing.Size(588, 21)
        Me.chkScannerAlwaysOn.TabIndex = 16
        Me.chkScannerAlwaysOn.Text = "Scanner Always On"
        Me.chkScannerAlwaysOn.UseVisualStyleBackColor = False
        '
        'lblScannerAlwaysOnHelp
        '
        Me.lblScannerAlwaysOnHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblScannerAlwaysOnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScannerAlwaysOnHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScannerAlwaysOnHelp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblScannerAlwaysOnHelp.Location = New System.Drawing.Point(65, 48)
        Me.lblScannerAlwaysOnHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblScannerAlwaysOnHelp.Name = "lblScannerAlwaysOnHelp"
        Me.lblScannerAlwaysOnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblScannerAlwaysOnHelp.Size = New System.Drawing.Size(413, 41)
        Me.lblScannerAlwaysOnHelp.TabIndex = 17
        Me.lblScannerAlwaysOnHelp.Text = "When checked, upon entering the rotation window from the main window, the scanner" & _
            " is automatically turned on." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'comboScannerTerminator
        '
        Me.comboScannerTerminator.BackColor = System.Drawing.SystemColors.Window
        Me.comboScannerTerminator.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboScannerTerminator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboScannerTerminator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboScannerTerminator.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboScannerTerminator.Location = New System.Drawing.Point(189, 105)
        Me.comboScannerTerminator.Margin = New System.Windows.Forms.Padding(4)
        Me.comboScannerTerminator.Name = "comboScannerTerminator"
        Me.comboScannerTerminator.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboScannerTerminator.Size = New System.Drawing.Size(235, 28)
        Me.comboScannerTerminator.TabIndex = 15
        '
        'lblScannerTerminatorHeader
        '
        Me.lblScannerTerminatorHeader.AutoSize = True
        Me.lblScannerTerminatorHeader.BackColor = System.Drawing.SystemColors.Window
        Me.lblScannerTerminatorHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScannerTerminatorHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScannerTerminatorHeader.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblScannerTerminatorHeader.Location = New System.Drawing.Point(24, 110)
        Me.lblScannerTerminatorHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblScannerTerminatorHeader.Name = "lblScannerTerminatorHeader"
        Me.lblScannerTerminatorHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblScannerTerminatorHeader.Size = New System.Drawing.Size(127, 17)
        Me.lblScannerTerminatorHeader.TabIndex = 14
        Me.lblScannerTerminatorHeader.Text = "Terminator code"
        '
        'LocalImageList
        '
        Me.LocalImageList.ImageStream = CType(resources.GetObject("LocalImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LocalImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.LocalImageList.Images.SetKeyName(0, "")
        Me.LocalImageList.Images.SetKeyName(1, "")
        Me.LocalImageList.Images.SetKeyName(2, "")
        Me.LocalImageList.Images.SetKeyName(3, "")
        Me.LocalImageList.Images.SetKeyName(4, "SUN16.ICO")
        Me.LocalImageList.Images.SetKeyName(5, "Scanner16.ico")
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(684, 552)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(108, 31)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'frmPreferencesGlobal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(811, 596)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.TabControl1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(70, 95)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreferencesGlobal"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Preferences - Global"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage0.ResumeLayout(False)
        Me.TabPage0.PerformLayout()
        CType(Me.UpDownTipDispAutoClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpDownIgnoreInNOutM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpDownLimitOptimization, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.frameColorsCards.ResumeLayout(False)
        Me.frameColorsDynamicName.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.frameDefaultPathnames.ResumeLayout(False)
        Me.frameDefaultPathnames.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.frameDancerInfo.ResumeLayout(False)
        Me.GroupAttributes.ResumeLayout(False)
        CType(Me.UpDownLimitSquares, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameAngels.ResumeLayout(False)
        Me.frameAngels.PerformLayout()
        CType(Me.FieldImageAngels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameStudents.ResumeLayout(False)
        Me.frameStudents.PerformLayout()
        CType(Me.FieldImageStudents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.UpDownPopupFadeOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
End Namespace
