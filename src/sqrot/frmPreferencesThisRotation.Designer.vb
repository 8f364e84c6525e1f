Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPreferencesThisRotation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents chkAngelsWillSitout As System.Windows.Forms.CheckBox
    Public WithEvents chkAngelsEvenDistribution As System.Windows.Forms.CheckBox
    Public WithEvents FieldImageAngels As System.Windows.Forms.PictureBox
    Public WithEvents frameAngels As System.Windows.Forms.GroupBox
    Public WithEvents chkStudentsMustDance As System.Windows.Forms.CheckBox
    Public WithEvents chkStudentsEvenDistribution As System.Windows.Forms.CheckBox
    Public WithEvents FieldImageStudents As System.Windows.Forms.PictureBox
    Public WithEvents frameStudents As System.Windows.Forms.GroupBox
    Public WithEvents txtTipOffset As System.Windows.Forms.TextBox
    Public WithEvents lblLastUpdated As System.Windows.Forms.Label
    Public WithEvents PanelLastUpdated As System.Windows.Forms.Panel
    Public WithEvents txtStarTipBText As System.Windows.Forms.TextBox
    Public WithEvents txtStarTipAText As System.Windows.Forms.TextBox
    Public WithEvents txtDescription As System.Windows.Forms.TextBox
    Public WithEvents chkLimitSquares As System.Windows.Forms.CheckBox
    Public WithEvents chkSetFourCouplesOut As System.Windows.Forms.CheckBox
    Public WithEvents PanelLowerButtons As System.Windows.Forms.Panel
    Public WithEvents RichTextBoxHidden As System.Windows.Forms.RichTextBox
    Public WithEvents lblTipOffset As System.Windows.Forms.Label
    Public WithEvents lblStarTipBText As System.Windows.Forms.Label
    Public WithEvents lblStarTipAText As System.Windows.Forms.Label
    Public WithEvents lblDescription As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdTipOffsetClear = New System.Windows.Forms.Button
        Me.frameAngels = New System.Windows.Forms.GroupBox
        Me.chkAngelsWillSitout = New System.Windows.Forms.CheckBox
        Me.chkAngelsEvenDistribution = New System.Windows.Forms.CheckBox
        Me.FieldImageAngels = New System.Windows.Forms.PictureBox
        Me.frameStudents = New System.Windows.Forms.GroupBox
        Me.chkStudentsMustDance = New System.Windows.Forms.CheckBox
        Me.chkStudentsEvenDistribution = New System.Windows.Forms.CheckBox
        Me.FieldImageStudents = New System.Windows.Forms.PictureBox
        Me.txtTipOffset = New System.Windows.Forms.TextBox
        Me.PanelLastUpdated = New System.Windows.Forms.Panel
        Me.lblLastUpdated = New System.Windows.Forms.Label
        Me.txtStarTipBText = New System.Windows.Forms.TextBox
        Me.txtStarTipAText = New System.Windows.Forms.TextBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.chkLimitSquares = New System.Windows.Forms.CheckBox
        Me.chkSetFourCouplesOut = New System.Windows.Forms.CheckBox
        Me.PanelLowerButtons = New System.Windows.Forms.Panel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.RichTextBoxHidden = New System.Windows.Forms.RichTextBox
        Me.lblTipOffset = New System.Windows.Forms.Label
        Me.lblStarTipBText = New System.Windows.Forms.Label
        Me.lblStarTipAText = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblHelpTipOffset = New System.Windows.Forms.Label
        Me.UpDownLimitSquares = New System.Windows.Forms.NumericUpDown
        Me.GroupAttributes = New System.Windows.Forms.GroupBox
        Me.UpDownSquareN = New System.Windows.Forms.NumericUpDown
        Me.lblSquareN = New System.Windows.Forms.Label
        Me.chkDisplayStarTips = New System.Windows.Forms.CheckBox
        Me.frameDancerInfo = New System.Windows.Forms.GroupBox
        Me.chkShowPaid = New System.Windows.Forms.CheckBox
        Me.chkShowVaccinated = New System.Windows.Forms.CheckBox
        Me.txtStarTipCText = New System.Windows.Forms.TextBox
        Me.lblStarTipCText = New System.Windows.Forms.Label
        Me.frameAngels.SuspendLayout()
        CType(Me.FieldImageAngels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameStudents.SuspendLayout()
        CType(Me.FieldImageStudents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLastUpdated.SuspendLayout()
        Me.PanelLowerButtons.SuspendLayout()
        CType(Me.UpDownLimitSquares, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAttributes.SuspendLayout()
        CType(Me.UpDownSquareN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameDancerInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdTipOffsetClear
        '
        Me.cmdTipOffsetClear.Location = New System.Drawing.Point(230, 283)
        Me.cmdTipOffsetClear.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdTipOffsetClear.Name = "cmdTipOffsetClear"
        Me.cmdTipOffsetClear.Size = New System.Drawing.Size(32, 30)
        Me.cmdTipOffsetClear.TabIndex = 27
        Me.cmdTipOffsetClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdTipOffsetClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdTipOffsetClear, "Set Tip Offset to zero")
        Me.cmdTipOffsetClear.UseVisualStyleBackColor = True
        '
        'frameAngels
        '
        Me.frameAngels.BackColor = System.Drawing.SystemColors.Control
        Me.frameAngels.Controls.Add(Me.chkAngelsWillSitout)
        Me.frameAngels.Controls.Add(Me.chkAngelsEvenDistribution)
        Me.frameAngels.Controls.Add(Me.FieldImageAngels)
        Me.frameAngels.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameAngels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAngels.Location = New System.Drawing.Point(303, 169)
        Me.frameAngels.Margin = New System.Windows.Forms.Padding(4)
        Me.frameAngels.Name = "frameAngels"
        Me.frameAngels.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAngels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAngels.Size = New System.Drawing.Size(268, 100)
        Me.frameAngels.TabIndex = 4
        Me.frameAngels.TabStop = False
        Me.frameAngels.Text = "       Angels"
        '
        'chkAngelsWillSitout
        '
        Me.chkAngelsWillSitout.BackColor = System.Drawing.SystemColors.Control
        Me.chkAngelsWillSitout.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAngelsWillSitout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAngelsWillSitout.ForeColor = System.Drawing.SystemColors.WindowText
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
        Me.chkAngelsEvenDistribution.BackColor = System.Drawing.SystemColors.Control
        Me.chkAngelsEvenDistribution.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAngelsEvenDistribution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAngelsEvenDistribution.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAngelsEvenDistribution.Location = New System.Drawing.Point(41, 59)
        Me.chkAngelsEvenDistribution.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAngelsEvenDistribution.Name = "chkAngelsEvenDistribution"
        Me.chkAngelsEvenDistribution.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAngelsEvenDistribution.Size = New System.Drawing.Size(193, 21)
        Me.chkAngelsEvenDistribution.TabIndex = 1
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
        Me.frameStudents.BackColor = System.Drawing.SystemColors.Control
        Me.frameStudents.Controls.Add(Me.chkStudentsMustDance)
        Me.frameStudents.Controls.Add(Me.chkStudentsEvenDistribution)
        Me.frameStudents.Controls.Add(Me.FieldImageStudents)
        Me.frameStudents.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameStudents.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameStudents.Location = New System.Drawing.Point(15, 169)
        Me.frameStudents.Margin = New System.Windows.Forms.Padding(4)
        Me.frameStudents.Name = "frameStudents"
        Me.frameStudents.Padding = New System.Windows.Forms.Padding(0)
        Me.frameStudents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameStudents.Size = New System.Drawing.Size(268, 100)
        Me.frameStudents.TabIndex = 3
        Me.frameStudents.TabStop = False
        Me.frameStudents.Text = "       Students"
        '
        'chkStudentsMustDance
        '
        Me.chkStudentsMustDance.BackColor = System.Drawing.SystemColors.Control
        Me.chkStudentsMustDance.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStudentsMustDance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStudentsMustDance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkStudentsMustDance.Location = New System.Drawing.Point(41, 30)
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
        Me.chkStudentsEvenDistribution.BackColor = System.Drawing.SystemColors.Control
        Me.chkStudentsEvenDistribution.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStudentsEvenDistribution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStudentsEvenDistribution.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkStudentsEvenDistribution.Location = New System.Drawing.Point(41, 59)
        Me.chkStudentsEvenDistribution.Margin = New System.Windows.Forms.Padding(4)
        Me.chkStudentsEvenDistribution.Name = "chkStudentsEvenDistribution"
        Me.chkStudentsEvenDistribution.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStudentsEvenDistribution.Size = New System.Drawing.Size(193, 21)
        Me.chkStudentsEvenDistribution.TabIndex = 1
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
        'txtTipOffset
        '
        Me.txtTipOffset.AcceptsReturn = True
        Me.txtTipOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtTipOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTipOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTipOffset.Location = New System.Drawing.Point(117, 286)
        Me.txtTipOffset.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTipOffset.MaxLength = 8
        Me.txtTipOffset.Name = "txtTipOffset"
        Me.txtTipOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTipOffset.Size = New System.Drawing.Size(105, 26)
        Me.txtTipOffset.TabIndex = 6
        Me.txtTipOffset.Text = "txtTipOffset"
        '
        'PanelLastUpdated
        '
        Me.PanelLastUpdated.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelLastUpdated.Controls.Add(Me.lblLastUpdated)
        Me.PanelLastUpdated.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelLastUpdated.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelLastUpdated.Location = New System.Drawing.Point(13, 512)
        Me.PanelLastUpdated.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelLastUpdated.Name = "PanelLastUpdated"
        Me.PanelLastUpdated.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelLastUpdated.Size = New System.Drawing.Size(225, 16)
        Me.PanelLastUpdated.TabIndex = 14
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
        Me.lblLastUpdated.TabIndex = 0
        Me.lblLastUpdated.Text = "lblLastUpdated"
        '
        'txtStarTipBText
        '
        Me.txtStarTipBText.AcceptsReturn = True
        Me.txtStarTipBText.BackColor = System.Drawing.SystemColors.Window
        Me.txtStarTipBText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStarTipBText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStarTipBText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStarTipBText.Location = New System.Drawing.Point(140, 385)
        Me.txtStarTipBText.Margin = New System.Windows.Forms.Padding(4)
        Me.txtStarTipBText.MaxLength = 0
        Me.txtStarTipBText.Name = "txtStarTipBText"
        Me.txtStarTipBText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStarTipBText.Size = New System.Drawing.Size(143, 26)
        Me.txtStarTipBText.TabIndex = 10
        Me.txtStarTipBText.Text = "txtStarTipBText"
        '
        'txtStarTipAText
        '
        Me.txtStarTipAText.AcceptsReturn = True
        Me.txtStarTipAText.BackColor = System.Drawing.SystemColors.Window
        Me.txtStarTipAText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStarTipAText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStarTipAText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStarTipAText.Location = New System.Drawing.Point(140, 351)
        Me.txtStarTipAText.Margin = New System.Windows.Forms.Padding(4)
        Me.txtStarTipAText.MaxLength = 0
        Me.txtStarTipAText.Name = "txtStarTipAText"
        Me.txtStarTipAText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStarTipAText.Size = New System.Drawing.Size(143, 26)
        Me.txtStarTipAText.TabIndex = 8
        Me.txtStarTipAText.Text = "txtStarTipAText"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDescription.Location = New System.Drawing.Point(131, 20)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescription.MaxLength = 0
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDescription.Size = New System.Drawing.Size(445, 26)
        Me.txtDescription.TabIndex = 1
        Me.txtDescription.Text = "txtDescription"
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(13, 474)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(108, 31)
        Me.cmdHelp.TabIndex = 13
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'chkLimitSquares
        '
        Me.chkLimitSquares.BackColor = System.Drawing.SystemColors.Control
        Me.chkLimitSquares.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLimitSquares.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLimitSquares.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkLimitSquares.Location = New System.Drawing.Point(31, 57)
        Me.chkLimitSquares.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLimitSquares.Name = "chkLimitSquares"
        Me.chkLimitSquares.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLimitSquares.Size = New System.Drawing.Size(236, 21)
        Me.chkLimitSquares.TabIndex = 1
        Me.chkLimitSquares.Text = "&Limit to  NNNNN  squares"
        Me.chkLimitSquares.UseVisualStyleBackColor = False
        '
        'chkSetFourCouplesOut
        '
        Me.chkSetFourCouplesOut.BackColor = System.Drawing.SystemColors.Control
        Me.chkSetFourCouplesOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSetFourCouplesOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSetFourCouplesOut.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSetFourCouplesOut.Location = New System.Drawing.Point(31, 27)
        Me.chkSetFourCouplesOut.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSetFourCouplesOut.Name = "chkSetFourCouplesOut"
        Me.chkSetFourCouplesOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSetFourCouplesOut.Size = New System.Drawing.Size(300, 21)
        Me.chkSetFourCouplesOut.TabIndex = 0
        Me.chkSetFourCouplesOut.Text = "&Four couples sitout if even squares"
        Me.chkSetFourCouplesOut.UseVisualStyleBackColor = False
        '
        'PanelLowerButtons
        '
        Me.PanelLowerButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelLowerButtons.Controls.Add(Me.cmdCancel)
        Me.PanelLowerButtons.Controls.Add(Me.cmdOK)
        Me.PanelLowerButtons.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelLowerButtons.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelLowerButtons.Location = New System.Drawing.Point(335, 474)
        Me.PanelLowerButtons.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelLowerButtons.Name = "PanelLowerButtons"
        Me.PanelLowerButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelLowerButtons.Size = New System.Drawing.Size(236, 31)
        Me.PanelLowerButtons.TabIndex = 22
        Me.PanelLowerButtons.Text = "Frame1"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(128, 0)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(0, 0)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(108, 31)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "Save"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'RichTextBoxHidden
        '
        Me.RichTextBoxHidden.Location = New System.Drawing.Point(140, 474)
        Me.RichTextBoxHidden.Margin = New System.Windows.Forms.Padding(4)
        Me.RichTextBoxHidden.Name = "RichTextBoxHidden"
        Me.RichTextBoxHidden.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBoxHidden.Size = New System.Drawing.Size(171, 30)
        Me.RichTextBoxHidden.TabIndex = 12
        Me.RichTextBoxHidden.Text = "RichTextBoxHidden"
        Me.RichTextBoxHidden.Visible = False
        '
        'lblTipOffset
        '
        Me.lblTipOffset.BackColor = System.Drawing.Color.Transparent
        Me.lblTipOffset.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTipOffset.Location = New System.Drawing.Point(27, 289)
        Me.lblTipOffset.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTipOffset.Name = "lblTipOffset"
        Me.lblTipOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipOffset.Size = New System.Drawing.Size(87, 21)
        Me.lblTipOffset.TabIndex = 5
        Me.lblTipOffset.Text = "Tip Offset"
        '
        'lblStarTipBText
        '
        Me.lblStarTipBText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStarTipBText.BackColor = System.Drawing.Color.Transparent
        Me.lblStarTipBText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStarTipBText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStarTipBText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStarTipBText.Location = New System.Drawing.Point(5, 388)
        Me.lblStarTipBText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStarTipBText.Name = "lblStarTipBText"
        Me.lblStarTipBText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStarTipBText.Size = New System.Drawing.Size(127, 21)
        Me.lblStarTipBText.TabIndex = 9
        Me.lblStarTipBText.Text = "Star Tip B"
        Me.lblStarTipBText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStarTipAText
        '
        Me.lblStarTipAText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStarTipAText.BackColor = System.Drawing.Color.Transparent
        Me.lblStarTipAText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStarTipAText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStarTipAText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStarTipAText.Location = New System.Drawing.Point(7, 354)
        Me.lblStarTipAText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStarTipAText.Name = "lblStarTipAText"
        Me.lblStarTipAText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStarTipAText.Size = New System.Drawing.Size(125, 21)
        Me.lblStarTipAText.TabIndex = 7
        Me.lblStarTipAText.Text = "Star Tip A"
        Me.lblStarTipAText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDescription.Location = New System.Drawing.Point(21, 22)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(101, 21)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "&Description"
        '
        'lblHelpTipOffset
        '
        Me.lblHelpTipOffset.AutoSize = True
        Me.lblHelpTipOffset.BackColor = System.Drawing.SystemColors.Info
        Me.lblHelpTipOffset.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblHelpTipOffset.Location = New System.Drawing.Point(272, 292)
        Me.lblHelpTipOffset.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHelpTipOffset.Name = "lblHelpTipOffset"
        Me.lblHelpTipOffset.Size = New System.Drawing.Size(279, 17)
        Me.lblHelpTipOffset.TabIndex = 11
        Me.lblHelpTipOffset.Text = "Tip Offset is added to displayed tip number"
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
        'GroupAttributes
        '
        Me.GroupAttributes.Controls.Add(Me.UpDownSquareN)
        Me.GroupAttributes.Controls.Add(Me.lblSquareN)
        Me.GroupAttributes.Controls.Add(Me.chkSetFourCouplesOut)
        Me.GroupAttributes.Controls.Add(Me.UpDownLimitSquares)
        Me.GroupAttributes.Controls.Add(Me.chkLimitSquares)
        Me.GroupAttributes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupAttributes.Location = New System.Drawing.Point(15, 54)
        Me.GroupAttributes.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupAttributes.Name = "GroupAttributes"
        Me.GroupAttributes.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupAttributes.Size = New System.Drawing.Size(563, 96)
        Me.GroupAttributes.TabIndex = 2
        Me.GroupAttributes.TabStop = False
        Me.GroupAttributes.Text = "Attributes"
        '
        'UpDownSquareN
        '
        Me.UpDownSquareN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDownSquareN.Location = New System.Drawing.Point(487, 31)
        Me.UpDownSquareN.Margin = New System.Windows.Forms.Padding(4)
        Me.UpDownSquareN.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.UpDownSquareN.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownSquareN.Name = "UpDownSquareN"
        Me.UpDownSquareN.Size = New System.Drawing.Size(61, 26)
        Me.UpDownSquareN.TabIndex = 5
        Me.UpDownSquareN.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblSquareN
        '
        Me.lblSquareN.AutoSize = True
        Me.lblSquareN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSquareN.Location = New System.Drawing.Point(339, 27)
        Me.lblSquareN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSquareN.Name = "lblSquareN"
        Me.lblSquareN.Size = New System.Drawing.Size(140, 51)
        Me.lblSquareN.TabIndex = 4
        Me.lblSquareN.Text = "Square number for " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """Always in Square N""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblSquareN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkDisplayStarTips
        '
        Me.chkDisplayStarTips.BackColor = System.Drawing.SystemColors.Control
        Me.chkDisplayStarTips.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDisplayStarTips.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayStarTips.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkDisplayStarTips.Location = New System.Drawing.Point(29, 322)
        Me.chkDisplayStarTips.Margin = New System.Windows.Forms.Padding(4)
        Me.chkDisplayStarTips.Name = "chkDisplayStarTips"
        Me.chkDisplayStarTips.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDisplayStarTips.Size = New System.Drawing.Size(193, 21)
        Me.chkDisplayStarTips.TabIndex = 23
        Me.chkDisplayStarTips.Text = "Enable Star Tips"
        Me.chkDisplayStarTips.UseVisualStyleBackColor = False
        '
        'frameDancerInfo
        '
        Me.frameDancerInfo.BackColor = System.Drawing.SystemColors.Control
        Me.frameDancerInfo.Controls.Add(Me.chkShowPaid)
        Me.frameDancerInfo.Controls.Add(Me.chkShowVaccinated)
        Me.frameDancerInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameDancerInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameDancerInfo.Location = New System.Drawing.Point(303, 322)
        Me.frameDancerInfo.Margin = New System.Windows.Forms.Padding(4)
        Me.frameDancerInfo.Name = "frameDancerInfo"
        Me.frameDancerInfo.Padding = New System.Windows.Forms.Padding(0)
        Me.frameDancerInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameDancerInfo.Size = New System.Drawing.Size(268, 126)
        Me.frameDancerInfo.TabIndex = 24
        Me.frameDancerInfo.TabStop = False
        Me.frameDancerInfo.Text = "Dancer Info Flags"
        '
        'chkShowPaid
        '
        Me.chkShowPaid.BackColor = System.Drawing.SystemColors.Control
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
        Me.chkShowVaccinated.BackColor = System.Drawing.SystemColors.Control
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
        'txtStarTipCText
        '
        Me.txtStarTipCText.AcceptsReturn = True
        Me.txtStarTipCText.BackColor = System.Drawing.SystemColors.Window
        Me.txtStarTipCText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStarTipCText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStarTipCText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStarTipCText.Location = New System.Drawing.Point(140, 419)
        Me.txtStarTipCText.Margin = New System.Windows.Forms.Padding(4)
        Me.txtStarTipCText.MaxLength = 0
        Me.txtStarTipCText.Name = "txtStarTipCText"
        Me.txtStarTipCText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStarTipCText.Size = New System.Drawing.Size(143, 26)
        Me.txtStarTipCText.TabIndex = 26
        Me.txtStarTipCText.Text = "txtStarTipCText"
        '
        'lblStarTipCText
        '
        Me.lblStarTipCText.BackColor = System.Drawing.Color.Transparent
        Me.lblStarTipCText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStarTipCText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStarTipCText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblStarTipCText.Location = New System.Drawing.Point(17, 422)
        Me.lblStarTipCText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStarTipCText.Name = "lblStarTipCText"
        Me.lblStarTipCText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStarTipCText.Size = New System.Drawing.Size(115, 21)
        Me.lblStarTipCText.TabIndex = 25
        Me.lblStarTipCText.Text = "Star Tip C"
        Me.lblStarTipCText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmPreferencesThisRotation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(589, 545)
        Me.Controls.Add(Me.cmdTipOffsetClear)
        Me.Controls.Add(Me.txtStarTipCText)
        Me.Controls.Add(Me.lblStarTipCText)
        Me.Controls.Add(Me.frameDancerInfo)
        Me.Controls.Add(Me.chkDisplayStarTips)
        Me.Controls.Add(Me.GroupAttributes)
        Me.Controls.Add(Me.lblHelpTipOffset)
        Me.Controls.Add(Me.frameAngels)
        Me.Controls.Add(Me.frameStudents)
        Me.Controls.Add(Me.txtTipOffset)
        Me.Controls.Add(Me.PanelLastUpdated)
        Me.Controls.Add(Me.txtStarTipBText)
        Me.Controls.Add(Me.txtStarTipAText)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.PanelLowerButtons)
        Me.Controls.Add(Me.RichTextBoxHidden)
        Me.Controls.Add(Me.lblTipOffset)
        Me.Controls.Add(Me.lblStarTipBText)
        Me.Controls.Add(Me.lblStarTipAText)
        Me.Controls.Add(Me.lblDescription)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreferencesThisRotation"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmPreferencesThisRotation"
        Me.frameAngels.ResumeLayout(False)
        CType(Me.FieldImageAngels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameStudents.ResumeLayout(False)
        CType(Me.FieldImageStudents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLastUpdated.ResumeLayout(False)
        Me.PanelLastUpdated.PerformLayout()
        Me.PanelLowerButtons.ResumeLayout(False)
        CType(Me.UpDownLimitSquares, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAttributes.ResumeLayout(False)
        Me.GroupAttributes.PerformLayout()
        CType(Me.UpDownSquareN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameDancerInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblHelpTipOffset As System.Windows.Forms.Label
    Friend WithEvents UpDownLimitSquares As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupAttributes As System.Windows.Forms.GroupBox
    Friend WithEvents lblSquareN As System.Windows.Forms.Label
    Friend WithEvents UpDownSquareN As System.Windows.Forms.NumericUpDown
    Public WithEvents chkDisplayStarTips As System.Windows.Forms.CheckBox
    Public WithEvents frameDancerInfo As System.Windows.Forms.GroupBox
    Public WithEvents chkShowPaid As System.Windows.Forms.CheckBox
    Public WithEvents chkShowVaccinated As System.Windows.Forms.CheckBox
    Public WithEvents txtStarTipCText As System.Windows.Forms.TextBox
    Public WithEvents lblStarTipCText As System.Windows.Forms.Label
    Friend WithEvents cmdTipOffsetClear As System.Windows.Forms.Button
End Class
End Namespace
