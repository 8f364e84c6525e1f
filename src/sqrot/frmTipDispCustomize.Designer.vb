Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipDispCustomize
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
        Me.components = New System.ComponentModel.Container()
        Me.cmdDefault = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdSaveAsDefault = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.TimerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBoxSquareNumber = New sqrot.GroupBoxEx()
        Me.chkNumberFontItalic = New System.Windows.Forms.CheckBox()
        Me.chkNumberFontBold = New System.Windows.Forms.CheckBox()
        Me.lblFontSizeNumber = New System.Windows.Forms.Label()
        Me.cmdFontNumber = New System.Windows.Forms.Button()
        Me.lblFontNumber = New System.Windows.Forms.Label()
        Me.VScrollBarNumber = New System.Windows.Forms.VScrollBar()
        Me.GroupBoxHeader = New sqrot.GroupBoxEx()
        Me.GroupBoxHdrSqr = New sqrot.GroupBoxEx()
        Me.optSq = New System.Windows.Forms.RadioButton()
        Me.optSqr = New System.Windows.Forms.RadioButton()
        Me.optSquare = New System.Windows.Forms.RadioButton()
        Me.chkHeaderVisible = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.chkHeaderFontItalic = New System.Windows.Forms.CheckBox()
        Me.chkHeaderFontBold = New System.Windows.Forms.CheckBox()
        Me.lblFontSizeHeader = New System.Windows.Forms.Label()
        Me.VScrollBarHeader = New System.Windows.Forms.VScrollBar()
        Me.lblFontHeader = New System.Windows.Forms.Label()
        Me.cmdFontHeader = New System.Windows.Forms.Button()
        Me.cmdColorHeaderBackground = New System.Windows.Forms.Button()
        Me.cmdColorHeaderForeground = New System.Windows.Forms.Button()
        Me.lblHeaderForeground = New System.Windows.Forms.Label()
        Me.lblHeaderBackground = New System.Windows.Forms.Label()
        Me.GroupBoxGrid = New sqrot.GroupBoxEx()
        Me.chkUseShortNames = New System.Windows.Forms.CheckBox()
        Me.lblColorSitout = New System.Windows.Forms.Label()
        Me.cmdColorSitoutBackground = New System.Windows.Forms.Button()
        Me.PanelAlternateColors = New System.Windows.Forms.Panel()
        Me.optRow = New System.Windows.Forms.RadioButton()
        Me.optColumn = New System.Windows.Forms.RadioButton()
        Me.optCheckered = New System.Windows.Forms.RadioButton()
        Me.lblColor2 = New System.Windows.Forms.Label()
        Me.lblColor1 = New System.Windows.Forms.Label()
        Me.cmdColor2 = New System.Windows.Forms.Button()
        Me.cmdColor1 = New System.Windows.Forms.Button()
        Me.chkSpanAvailableWidth = New System.Windows.Forms.CheckBox()
        Me.chkUseAlternateColors = New System.Windows.Forms.CheckBox()
        Me.NumericUpDownColumns = New System.Windows.Forms.NumericUpDown()
        Me.lblNumColumns = New System.Windows.Forms.Label()
        Me.chkCombineSingles = New System.Windows.Forms.CheckBox()
        Me.GroupBoxNames = New sqrot.GroupBoxEx()
        Me.GroupBoxHdrOut = New sqrot.GroupBoxEx()
        Me.optX = New System.Windows.Forms.RadioButton()
        Me.optDash = New System.Windows.Forms.RadioButton()
        Me.optOut = New System.Windows.Forms.RadioButton()
        Me.chkNameFontItalic = New System.Windows.Forms.CheckBox()
        Me.chkNameFontBold = New System.Windows.Forms.CheckBox()
        Me.lblFontSizeText = New System.Windows.Forms.Label()
        Me.VScrollBarText = New System.Windows.Forms.VScrollBar()
        Me.lblFontText = New System.Windows.Forms.Label()
        Me.cmdFontText = New System.Windows.Forms.Button()
        Me.cmdColorCouple = New System.Windows.Forms.Button()
        Me.cmdColorGirl = New System.Windows.Forms.Button()
        Me.cmdColorBoy = New System.Windows.Forms.Button()
        Me.lblColorBoy = New System.Windows.Forms.Label()
        Me.lblColorGirl = New System.Windows.Forms.Label()
        Me.lblColorCouple = New System.Windows.Forms.Label()
        Me.GroupBoxSquareNumber.SuspendLayout()
        Me.GroupBoxHeader.SuspendLayout()
        Me.GroupBoxHdrSqr.SuspendLayout()
        Me.GroupBoxGrid.SuspendLayout()
        Me.PanelAlternateColors.SuspendLayout()
        CType(Me.NumericUpDownColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxNames.SuspendLayout()
        Me.GroupBoxHdrOut.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdDefault
        '
        Me.cmdDefault.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDefault.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDefault.Location = New System.Drawing.Point(23, 519)
        Me.cmdDefault.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.Size = New System.Drawing.Size(108, 31)
        Me.cmdDefault.TabIndex = 4
        Me.cmdDefault.Text = "Default All"
        Me.ToolTip1.SetToolTip(Me.cmdDefault, "Set everything to their default values")
        Me.cmdDefault.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(688, 566)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = " Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Discard changes, restore previous settings, and return to tip display")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(511, 566)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(159, 31)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = " Save Changes"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdOK, "Save changes, and return to tip display")
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdSaveAsDefault
        '
        Me.cmdSaveAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSaveAsDefault.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSaveAsDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveAsDefault.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSaveAsDefault.Location = New System.Drawing.Point(19, 566)
        Me.cmdSaveAsDefault.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSaveAsDefault.Name = "cmdSaveAsDefault"
        Me.cmdSaveAsDefault.Size = New System.Drawing.Size(241, 31)
        Me.cmdSaveAsDefault.TabIndex = 6
        Me.cmdSaveAsDefault.Text = "Use as default for new rotation"
        Me.cmdSaveAsDefault.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdSaveAsDefault, "Save current settings as the default for a new rotation")
        Me.cmdSaveAsDefault.UseVisualStyleBackColor = False
        '
        'cmdReset
        '
        Me.cmdReset.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReset.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdReset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReset.Location = New System.Drawing.Point(152, 519)
        Me.cmdReset.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(108, 31)
        Me.cmdReset.TabIndex = 5
        Me.cmdReset.Text = " Reset All"
        Me.cmdReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdReset, "Reset everything to their previously saved values")
        Me.cmdReset.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(380, 566)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(108, 31)
        Me.cmdHelp.TabIndex = 31
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Help ")
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'GroupBoxSquareNumber
        '
        Me.GroupBoxSquareNumber.BackgroundPanelImage = Nothing
        Me.GroupBoxSquareNumber.Controls.Add(Me.chkNumberFontItalic)
        Me.GroupBoxSquareNumber.Controls.Add(Me.chkNumberFontBold)
        Me.GroupBoxSquareNumber.Controls.Add(Me.lblFontSizeNumber)
        Me.GroupBoxSquareNumber.Controls.Add(Me.cmdFontNumber)
        Me.GroupBoxSquareNumber.Controls.Add(Me.lblFontNumber)
        Me.GroupBoxSquareNumber.Controls.Add(Me.VScrollBarNumber)
        Me.GroupBoxSquareNumber.DrawGroupBorder = True
        Me.GroupBoxSquareNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxSquareNumber.GroupBorderColor = System.Drawing.Color.Black
        Me.GroupBoxSquareNumber.GroupPanelColor = System.Drawing.SystemColors.Control
        Me.GroupBoxSquareNumber.GroupPanelShape = sqrot.GroupBoxEx.PanelType.Rounded
        Me.GroupBoxSquareNumber.Location = New System.Drawing.Point(20, 277)
        Me.GroupBoxSquareNumber.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxSquareNumber.Name = "GroupBoxSquareNumber"
        Me.GroupBoxSquareNumber.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBoxSquareNumber.Size = New System.Drawing.Size(375, 149)
        Me.GroupBoxSquareNumber.TabIndex = 19
        Me.GroupBoxSquareNumber.TabStop = False
        Me.GroupBoxSquareNumber.Text = "Square"
        Me.GroupBoxSquareNumber.TextBackColor = System.Drawing.Color.White
        Me.GroupBoxSquareNumber.TextBorderColor = System.Drawing.Color.Black
        '
        'chkNumberFontItalic
        '
        Me.chkNumberFontItalic.AutoSize = True
        Me.chkNumberFontItalic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNumberFontItalic.Location = New System.Drawing.Point(201, 118)
        Me.chkNumberFontItalic.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNumberFontItalic.Name = "chkNumberFontItalic"
        Me.chkNumberFontItalic.Size = New System.Drawing.Size(58, 21)
        Me.chkNumberFontItalic.TabIndex = 13
        Me.chkNumberFontItalic.Text = "Italic"
        Me.chkNumberFontItalic.UseVisualStyleBackColor = True
        '
        'chkNumberFontBold
        '
        Me.chkNumberFontBold.AutoSize = True
        Me.chkNumberFontBold.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNumberFontBold.Location = New System.Drawing.Point(120, 118)
        Me.chkNumberFontBold.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNumberFontBold.Name = "chkNumberFontBold"
        Me.chkNumberFontBold.Size = New System.Drawing.Size(58, 21)
        Me.chkNumberFontBold.TabIndex = 12
        Me.chkNumberFontBold.Text = "Bold"
        Me.chkNumberFontBold.UseVisualStyleBackColor = True
        '
        'lblFontSizeNumber
        '
        Me.lblFontSizeNumber.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFontSizeNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontSizeNumber.Location = New System.Drawing.Point(27, 74)
        Me.lblFontSizeNumber.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontSizeNumber.Name = "lblFontSizeNumber"
        Me.lblFontSizeNumber.Size = New System.Drawing.Size(60, 20)
        Me.lblFontSizeNumber.TabIndex = 11
        Me.lblFontSizeNumber.Text = "size"
        Me.lblFontSizeNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdFontNumber
        '
        Me.cmdFontNumber.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdFontNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFontNumber.Location = New System.Drawing.Point(27, 42)
        Me.cmdFontNumber.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFontNumber.Name = "cmdFontNumber"
        Me.cmdFontNumber.Size = New System.Drawing.Size(60, 31)
        Me.cmdFontNumber.TabIndex = 0
        Me.cmdFontNumber.Text = "Font"
        Me.ToolTip1.SetToolTip(Me.cmdFontNumber, "Edit font used for Square Numbers")
        '
        'lblFontNumber
        '
        Me.lblFontNumber.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFontNumber.AutoSize = True
        Me.lblFontNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontNumber.Location = New System.Drawing.Point(120, 42)
        Me.lblFontNumber.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontNumber.Name = "lblFontNumber"
        Me.lblFontNumber.Size = New System.Drawing.Size(83, 17)
        Me.lblFontNumber.TabIndex = 2
        Me.lblFontNumber.Text = "Sample font"
        '
        'VScrollBarNumber
        '
        Me.VScrollBarNumber.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.VScrollBarNumber.Location = New System.Drawing.Point(88, 42)
        Me.VScrollBarNumber.Maximum = 2000
        Me.VScrollBarNumber.Name = "VScrollBarNumber"
        Me.VScrollBarNumber.Size = New System.Drawing.Size(17, 32)
        Me.VScrollBarNumber.TabIndex = 1
        Me.VScrollBarNumber.Value = 1000
        '
        'GroupBoxHeader
        '
        Me.GroupBoxHeader.BackgroundPanelImage = Nothing
        Me.GroupBoxHeader.Controls.Add(Me.GroupBoxHdrSqr)
        Me.GroupBoxHeader.Controls.Add(Me.chkHeaderVisible)
        Me.GroupBoxHeader.Controls.Add(Me.CheckBox1)
        Me.GroupBoxHeader.Controls.Add(Me.chkHeaderFontItalic)
        Me.GroupBoxHeader.Controls.Add(Me.chkHeaderFontBold)
        Me.GroupBoxHeader.Controls.Add(Me.lblFontSizeHeader)
        Me.GroupBoxHeader.Controls.Add(Me.VScrollBarHeader)
        Me.GroupBoxHeader.Controls.Add(Me.lblFontHeader)
        Me.GroupBoxHeader.Controls.Add(Me.cmdFontHeader)
        Me.GroupBoxHeader.Controls.Add(Me.cmdColorHeaderBackground)
        Me.GroupBoxHeader.Controls.Add(Me.cmdColorHeaderForeground)
        Me.GroupBoxHeader.Controls.Add(Me.lblHeaderForeground)
        Me.GroupBoxHeader.Controls.Add(Me.lblHeaderBackground)
        Me.GroupBoxHeader.DrawGroupBorder = True
        Me.GroupBoxHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBoxHeader.GroupBorderColor = System.Drawing.Color.Black
        Me.GroupBoxHeader.GroupPanelColor = System.Drawing.SystemColors.Control
        Me.GroupBoxHeader.GroupPanelShape = sqrot.GroupBoxEx.PanelType.Rounded
        Me.GroupBoxHeader.Location = New System.Drawing.Point(20, 15)
        Me.GroupBoxHeader.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxHeader.Name = "GroupBoxHeader"
        Me.GroupBoxHeader.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBoxHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBoxHeader.Size = New System.Drawing.Size(375, 255)
        Me.GroupBoxHeader.TabIndex = 0
        Me.GroupBoxHeader.TabStop = False
        Me.GroupBoxHeader.Text = "Header"
        Me.GroupBoxHeader.TextBackColor = System.Drawing.Color.White
        Me.GroupBoxHeader.TextBorderColor = System.Drawing.Color.Black
        '
        'GroupBoxHdrSqr
        '
        Me.GroupBoxHdrSqr.BackgroundPanelImage = Nothing
        Me.GroupBoxHdrSqr.Controls.Add(Me.optSq)
        Me.GroupBoxHdrSqr.Controls.Add(Me.optSqr)
        Me.GroupBoxHdrSqr.Controls.Add(Me.optSquare)
        Me.GroupBoxHdrSqr.DrawGroupBorder = True
        Me.GroupBoxHdrSqr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxHdrSqr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBoxHdrSqr.GroupBorderColor = System.Drawing.Color.Black
        Me.GroupBoxHdrSqr.GroupPanelColor = System.Drawing.SystemColors.Control
        Me.GroupBoxHdrSqr.GroupPanelShape = sqrot.GroupBoxEx.PanelType.Rounded
        Me.GroupBoxHdrSqr.Location = New System.Drawing.Point(223, 34)
        Me.GroupBoxHdrSqr.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxHdrSqr.Name = "GroupBoxHdrSqr"
        Me.GroupBoxHdrSqr.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBoxHdrSqr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBoxHdrSqr.Size = New System.Drawing.Size(141, 95)
        Me.GroupBoxHdrSqr.TabIndex = 9
        Me.GroupBoxHdrSqr.TabStop = False
        Me.GroupBoxHdrSqr.Text = "Square"
        Me.GroupBoxHdrSqr.TextBackColor = System.Drawing.Color.White
        Me.GroupBoxHdrSqr.TextBorderColor = System.Drawing.Color.Black
        '
        'optSq
        '
        Me.optSq.BackColor = System.Drawing.SystemColors.Control
        Me.optSq.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSq.Location = New System.Drawing.Point(33, 66)
        Me.optSq.Margin = New System.Windows.Forms.Padding(4)
        Me.optSq.Name = "optSq"
        Me.optSq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSq.Size = New System.Drawing.Size(84, 21)
        Me.optSq.TabIndex = 2
        Me.optSq.TabStop = True
        Me.optSq.Text = "Sq"
        Me.optSq.UseVisualStyleBackColor = False
        '
        'optSqr
        '
        Me.optSqr.BackColor = System.Drawing.SystemColors.Control
        Me.optSqr.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSqr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSqr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSqr.Location = New System.Drawing.Point(33, 47)
        Me.optSqr.Margin = New System.Windows.Forms.Padding(4)
        Me.optSqr.Name = "optSqr"
        Me.optSqr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSqr.Size = New System.Drawing.Size(84, 21)
        Me.optSqr.TabIndex = 1
        Me.optSqr.TabStop = True
        Me.optSqr.Text = "Sqr"
        Me.optSqr.UseVisualStyleBackColor = False
        '
        'optSquare
        '
        Me.optSquare.BackColor = System.Drawing.SystemColors.Control
        Me.optSquare.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSquare.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSquare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSquare.Location = New System.Drawing.Point(33, 27)
        Me.optSquare.Margin = New System.Windows.Forms.Padding(4)
        Me.optSquare.Name = "optSquare"
        Me.optSquare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSquare.Size = New System.Drawing.Size(97, 21)
        Me.optSquare.TabIndex = 0
        Me.optSquare.TabStop = True
        Me.optSquare.Text = "Square"
        Me.optSquare.UseVisualStyleBackColor = False
        '
        'chkHeaderVisible
        '
        Me.chkHeaderVisible.AutoSize = True
        Me.chkHeaderVisible.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHeaderVisible.Location = New System.Drawing.Point(24, 223)
        Me.chkHeaderVisible.Margin = New System.Windows.Forms.Padding(4)
        Me.chkHeaderVisible.Name = "chkHeaderVisible"
        Me.chkHeaderVisible.Size = New System.Drawing.Size(71, 21)
        Me.chkHeaderVisible.TabIndex = 12
        Me.chkHeaderVisible.Text = "Visible"
        Me.chkHeaderVisible.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(-931, 357)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(58, 21)
        Me.CheckBox1.TabIndex = 11
        Me.CheckBox1.Text = "Bold"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'chkHeaderFontItalic
        '
        Me.chkHeaderFontItalic.AutoSize = True
        Me.chkHeaderFontItalic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHeaderFontItalic.Location = New System.Drawing.Point(201, 223)
        Me.chkHeaderFontItalic.Margin = New System.Windows.Forms.Padding(4)
        Me.chkHeaderFontItalic.Name = "chkHeaderFontItalic"
        Me.chkHeaderFontItalic.Size = New System.Drawing.Size(58, 21)
        Me.chkHeaderFontItalic.TabIndex = 8
        Me.chkHeaderFontItalic.Text = "Italic"
        Me.chkHeaderFontItalic.UseVisualStyleBackColor = True
        '
        'chkHeaderFontBold
        '
        Me.chkHeaderFontBold.AutoSize = True
        Me.chkHeaderFontBold.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHeaderFontBold.Location = New System.Drawing.Point(120, 223)
        Me.chkHeaderFontBold.Margin = New System.Windows.Forms.Padding(4)
        Me.chkHeaderFontBold.Name = "chkHeaderFontBold"
        Me.chkHeaderFontBold.Size = New System.Drawing.Size(58, 21)
        Me.chkHeaderFontBold.TabIndex = 7
        Me.chkHeaderFontBold.Text = "Bold"
        Me.chkHeaderFontBold.UseVisualStyleBackColor = True
        '
        'lblFontSizeHeader
        '
        Me.lblFontSizeHeader.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFontSizeHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontSizeHeader.Location = New System.Drawing.Point(27, 192)
        Me.lblFontSizeHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontSizeHeader.Name = "lblFontSizeHeader"
        Me.lblFontSizeHeader.Size = New System.Drawing.Size(60, 20)
        Me.lblFontSizeHeader.TabIndex = 10
        Me.lblFontSizeHeader.Text = "size"
        Me.lblFontSizeHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VScrollBarHeader
        '
        Me.VScrollBarHeader.Location = New System.Drawing.Point(88, 146)
        Me.VScrollBarHeader.Maximum = 2000
        Me.VScrollBarHeader.Name = "VScrollBarHeader"
        Me.VScrollBarHeader.Size = New System.Drawing.Size(17, 32)
        Me.VScrollBarHeader.TabIndex = 5
        Me.VScrollBarHeader.Value = 1000
        '
        'lblFontHeader
        '
        Me.lblFontHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontHeader.Location = New System.Drawing.Point(120, 146)
        Me.lblFontHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontHeader.Name = "lblFontHeader"
        Me.lblFontHeader.Size = New System.Drawing.Size(244, 73)
        Me.lblFontHeader.TabIndex = 6
        Me.lblFontHeader.Text = "Sample font"
        '
        'cmdFontHeader
        '
        Me.cmdFontHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFontHeader.Location = New System.Drawing.Point(27, 146)
        Me.cmdFontHeader.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFontHeader.Name = "cmdFontHeader"
        Me.cmdFontHeader.Size = New System.Drawing.Size(60, 31)
        Me.cmdFontHeader.TabIndex = 4
        Me.cmdFontHeader.Text = "Font"
        Me.ToolTip1.SetToolTip(Me.cmdFontHeader, "Edit font used for Headers")
        '
        'cmdColorHeaderBackground
        '
        Me.cmdColorHeaderBackground.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorHeaderBackground.Location = New System.Drawing.Point(27, 79)
        Me.cmdColorHeaderBackground.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorHeaderBackground.Name = "cmdColorHeaderBackground"
        Me.cmdColorHeaderBackground.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorHeaderBackground.TabIndex = 2
        Me.cmdColorHeaderBackground.UseVisualStyleBackColor = False
        '
        'cmdColorHeaderForeground
        '
        Me.cmdColorHeaderForeground.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorHeaderForeground.Location = New System.Drawing.Point(27, 41)
        Me.cmdColorHeaderForeground.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorHeaderForeground.Name = "cmdColorHeaderForeground"
        Me.cmdColorHeaderForeground.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorHeaderForeground.TabIndex = 0
        Me.cmdColorHeaderForeground.UseVisualStyleBackColor = False
        '
        'lblHeaderForeground
        '
        Me.lblHeaderForeground.BackColor = System.Drawing.SystemColors.Control
        Me.lblHeaderForeground.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderForeground.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderForeground.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderForeground.Location = New System.Drawing.Point(68, 48)
        Me.lblHeaderForeground.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderForeground.Name = "lblHeaderForeground"
        Me.lblHeaderForeground.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderForeground.Size = New System.Drawing.Size(109, 21)
        Me.lblHeaderForeground.TabIndex = 1
        Me.lblHeaderForeground.Text = "Foreground"
        '
        'lblHeaderBackground
        '
        Me.lblHeaderBackground.BackColor = System.Drawing.SystemColors.Control
        Me.lblHeaderBackground.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderBackground.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderBackground.Location = New System.Drawing.Point(69, 86)
        Me.lblHeaderBackground.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderBackground.Name = "lblHeaderBackground"
        Me.lblHeaderBackground.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderBackground.Size = New System.Drawing.Size(125, 21)
        Me.lblHeaderBackground.TabIndex = 3
        Me.lblHeaderBackground.Text = "Background"
        '
        'GroupBoxGrid
        '
        Me.GroupBoxGrid.BackgroundPanelImage = Nothing
        Me.GroupBoxGrid.Controls.Add(Me.chkUseShortNames)
        Me.GroupBoxGrid.Controls.Add(Me.lblColorSitout)
        Me.GroupBoxGrid.Controls.Add(Me.cmdColorSitoutBackground)
        Me.GroupBoxGrid.Controls.Add(Me.PanelAlternateColors)
        Me.GroupBoxGrid.Controls.Add(Me.chkSpanAvailableWidth)
        Me.GroupBoxGrid.Controls.Add(Me.chkUseAlternateColors)
        Me.GroupBoxGrid.Controls.Add(Me.NumericUpDownColumns)
        Me.GroupBoxGrid.Controls.Add(Me.lblNumColumns)
        Me.GroupBoxGrid.Controls.Add(Me.chkCombineSingles)
        Me.GroupBoxGrid.DrawGroupBorder = True
        Me.GroupBoxGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBoxGrid.GroupBorderColor = System.Drawing.Color.Black
        Me.GroupBoxGrid.GroupPanelColor = System.Drawing.SystemColors.Control
        Me.GroupBoxGrid.GroupPanelShape = sqrot.GroupBoxEx.PanelType.Rounded
        Me.GroupBoxGrid.Location = New System.Drawing.Point(417, 277)
        Me.GroupBoxGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxGrid.Name = "GroupBoxGrid"
        Me.GroupBoxGrid.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBoxGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBoxGrid.Size = New System.Drawing.Size(375, 266)
        Me.GroupBoxGrid.TabIndex = 3
        Me.GroupBoxGrid.TabStop = False
        Me.GroupBoxGrid.Text = "Grid"
        Me.GroupBoxGrid.TextBackColor = System.Drawing.Color.White
        Me.GroupBoxGrid.TextBorderColor = System.Drawing.Color.Black
        '
        'chkUseShortNames
        '
        Me.chkUseShortNames.AutoSize = True
        Me.chkUseShortNames.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseShortNames.Location = New System.Drawing.Point(27, 65)
        Me.chkUseShortNames.Margin = New System.Windows.Forms.Padding(4)
        Me.chkUseShortNames.Name = "chkUseShortNames"
        Me.chkUseShortNames.Size = New System.Drawing.Size(141, 21)
        Me.chkUseShortNames.TabIndex = 11
        Me.chkUseShortNames.Text = "Use Short Names"
        Me.ToolTip1.SetToolTip(Me.chkUseShortNames, "Combine dancers not with their desired partner into a single cell")
        Me.chkUseShortNames.UseVisualStyleBackColor = True
        '
        'lblColorSitout
        '
        Me.lblColorSitout.BackColor = System.Drawing.SystemColors.Control
        Me.lblColorSitout.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColorSitout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorSitout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColorSitout.Location = New System.Drawing.Point(261, 34)
        Me.lblColorSitout.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColorSitout.Name = "lblColorSitout"
        Me.lblColorSitout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColorSitout.Size = New System.Drawing.Size(103, 23)
        Me.lblColorSitout.TabIndex = 10
        Me.lblColorSitout.Text = "Sitout"
        '
        'cmdColorSitoutBackground
        '
        Me.cmdColorSitoutBackground.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorSitoutBackground.Location = New System.Drawing.Point(220, 27)
        Me.cmdColorSitoutBackground.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorSitoutBackground.Name = "cmdColorSitoutBackground"
        Me.cmdColorSitoutBackground.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorSitoutBackground.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.cmdColorSitoutBackground, "Background color for 'Out' dancers")
        Me.cmdColorSitoutBackground.UseVisualStyleBackColor = False
        '
        'PanelAlternateColors
        '
        Me.PanelAlternateColors.BackColor = System.Drawing.SystemColors.Control
        Me.PanelAlternateColors.Controls.Add(Me.optRow)
        Me.PanelAlternateColors.Controls.Add(Me.optColumn)
        Me.PanelAlternateColors.Controls.Add(Me.optCheckered)
        Me.PanelAlternateColors.Controls.Add(Me.lblColor2)
        Me.PanelAlternateColors.Controls.Add(Me.lblColor1)
        Me.PanelAlternateColors.Controls.Add(Me.cmdColor2)
        Me.PanelAlternateColors.Controls.Add(Me.cmdColor1)
        Me.PanelAlternateColors.Location = New System.Drawing.Point(52, 186)
        Me.PanelAlternateColors.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelAlternateColors.Name = "PanelAlternateColors"
        Me.PanelAlternateColors.Size = New System.Drawing.Size(312, 65)
        Me.PanelAlternateColors.TabIndex = 2
        '
        'optRow
        '
        Me.optRow.AutoSize = True
        Me.optRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRow.Location = New System.Drawing.Point(235, 39)
        Me.optRow.Margin = New System.Windows.Forms.Padding(4)
        Me.optRow.Name = "optRow"
        Me.optRow.Size = New System.Drawing.Size(56, 21)
        Me.optRow.TabIndex = 11
        Me.optRow.TabStop = True
        Me.optRow.Text = "Row"
        Me.optRow.UseVisualStyleBackColor = True
        '
        'optColumn
        '
        Me.optColumn.AutoSize = True
        Me.optColumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optColumn.Location = New System.Drawing.Point(136, 39)
        Me.optColumn.Margin = New System.Windows.Forms.Padding(4)
        Me.optColumn.Name = "optColumn"
        Me.optColumn.Size = New System.Drawing.Size(76, 21)
        Me.optColumn.TabIndex = 10
        Me.optColumn.TabStop = True
        Me.optColumn.Text = "Column"
        Me.optColumn.UseVisualStyleBackColor = True
        '
        'optCheckered
        '
        Me.optCheckered.AutoSize = True
        Me.optCheckered.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCheckered.Location = New System.Drawing.Point(7, 39)
        Me.optCheckered.Margin = New System.Windows.Forms.Padding(4)
        Me.optCheckered.Name = "optCheckered"
        Me.optCheckered.Size = New System.Drawing.Size(97, 21)
        Me.optCheckered.TabIndex = 9
        Me.optCheckered.TabStop = True
        Me.optCheckered.Text = "Checkered"
        Me.optCheckered.UseVisualStyleBackColor = True
        '
        'lblColor2
        '
        Me.lblColor2.BackColor = System.Drawing.SystemColors.Control
        Me.lblColor2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColor2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColor2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColor2.Location = New System.Drawing.Point(167, 7)
        Me.lblColor2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColor2.Name = "lblColor2"
        Me.lblColor2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColor2.Size = New System.Drawing.Size(81, 21)
        Me.lblColor2.TabIndex = 8
        Me.lblColor2.Text = "Color 2"
        '
        'lblColor1
        '
        Me.lblColor1.BackColor = System.Drawing.SystemColors.Control
        Me.lblColor1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColor1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColor1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColor1.Location = New System.Drawing.Point(41, 7)
        Me.lblColor1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColor1.Name = "lblColor1"
        Me.lblColor1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColor1.Size = New System.Drawing.Size(76, 21)
        Me.lblColor1.TabIndex = 6
        Me.lblColor1.Text = "Color 1"
        '
        'cmdColor2
        '
        Me.cmdColor2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColor2.Location = New System.Drawing.Point(125, 0)
        Me.cmdColor2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColor2.Name = "cmdColor2"
        Me.cmdColor2.Size = New System.Drawing.Size(33, 31)
        Me.cmdColor2.TabIndex = 7
        Me.cmdColor2.UseVisualStyleBackColor = False
        '
        'cmdColor1
        '
        Me.cmdColor1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColor1.Location = New System.Drawing.Point(0, 0)
        Me.cmdColor1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColor1.Name = "cmdColor1"
        Me.cmdColor1.Size = New System.Drawing.Size(33, 31)
        Me.cmdColor1.TabIndex = 5
        Me.cmdColor1.UseVisualStyleBackColor = False
        '
        'chkSpanAvailableWidth
        '
        Me.chkSpanAvailableWidth.AutoSize = True
        Me.chkSpanAvailableWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSpanAvailableWidth.Location = New System.Drawing.Point(27, 121)
        Me.chkSpanAvailableWidth.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSpanAvailableWidth.Name = "chkSpanAvailableWidth"
        Me.chkSpanAvailableWidth.Size = New System.Drawing.Size(164, 21)
        Me.chkSpanAvailableWidth.TabIndex = 3
        Me.chkSpanAvailableWidth.Text = "Span Available Width"
        Me.ToolTip1.SetToolTip(Me.chkSpanAvailableWidth, "Use full width of window for grid")
        Me.chkSpanAvailableWidth.UseVisualStyleBackColor = True
        '
        'chkUseAlternateColors
        '
        Me.chkUseAlternateColors.AutoSize = True
        Me.chkUseAlternateColors.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseAlternateColors.Location = New System.Drawing.Point(27, 149)
        Me.chkUseAlternateColors.Margin = New System.Windows.Forms.Padding(4)
        Me.chkUseAlternateColors.Name = "chkUseAlternateColors"
        Me.chkUseAlternateColors.Size = New System.Drawing.Size(131, 21)
        Me.chkUseAlternateColors.TabIndex = 4
        Me.chkUseAlternateColors.Text = "Alternate Colors"
        Me.ToolTip1.SetToolTip(Me.chkUseAlternateColors, "Use alternate colors in checkered pattern")
        Me.chkUseAlternateColors.UseVisualStyleBackColor = True
        '
        'NumericUpDownColumns
        '
        Me.NumericUpDownColumns.Location = New System.Drawing.Point(111, 27)
        Me.NumericUpDownColumns.Margin = New System.Windows.Forms.Padding(4)
        Me.NumericUpDownColumns.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NumericUpDownColumns.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownColumns.Name = "NumericUpDownColumns"
        Me.NumericUpDownColumns.Size = New System.Drawing.Size(83, 26)
        Me.NumericUpDownColumns.TabIndex = 1
        Me.NumericUpDownColumns.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblNumColumns
        '
        Me.lblNumColumns.BackColor = System.Drawing.SystemColors.Control
        Me.lblNumColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumColumns.Location = New System.Drawing.Point(23, 32)
        Me.lblNumColumns.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumColumns.Name = "lblNumColumns"
        Me.lblNumColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumColumns.Size = New System.Drawing.Size(83, 21)
        Me.lblNumColumns.TabIndex = 0
        Me.lblNumColumns.Text = "Columns"
        '
        'chkCombineSingles
        '
        Me.chkCombineSingles.AutoSize = True
        Me.chkCombineSingles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCombineSingles.Location = New System.Drawing.Point(27, 94)
        Me.chkCombineSingles.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCombineSingles.Name = "chkCombineSingles"
        Me.chkCombineSingles.Size = New System.Drawing.Size(135, 21)
        Me.chkCombineSingles.TabIndex = 2
        Me.chkCombineSingles.Text = "Combine Singles"
        Me.ToolTip1.SetToolTip(Me.chkCombineSingles, "Combine dancers not with their desired partner into a single cell")
        Me.chkCombineSingles.UseVisualStyleBackColor = True
        '
        'GroupBoxNames
        '
        Me.GroupBoxNames.BackgroundPanelImage = Nothing
        Me.GroupBoxNames.Controls.Add(Me.GroupBoxHdrOut)
        Me.GroupBoxNames.Controls.Add(Me.chkNameFontItalic)
        Me.GroupBoxNames.Controls.Add(Me.chkNameFontBold)
        Me.GroupBoxNames.Controls.Add(Me.lblFontSizeText)
        Me.GroupBoxNames.Controls.Add(Me.VScrollBarText)
        Me.GroupBoxNames.Controls.Add(Me.lblFontText)
        Me.GroupBoxNames.Controls.Add(Me.cmdFontText)
        Me.GroupBoxNames.Controls.Add(Me.cmdColorCouple)
        Me.GroupBoxNames.Controls.Add(Me.cmdColorGirl)
        Me.GroupBoxNames.Controls.Add(Me.cmdColorBoy)
        Me.GroupBoxNames.Controls.Add(Me.lblColorBoy)
        Me.GroupBoxNames.Controls.Add(Me.lblColorGirl)
        Me.GroupBoxNames.Controls.Add(Me.lblColorCouple)
        Me.GroupBoxNames.DrawGroupBorder = True
        Me.GroupBoxNames.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxNames.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBoxNames.GroupBorderColor = System.Drawing.Color.Black
        Me.GroupBoxNames.GroupPanelColor = System.Drawing.SystemColors.Control
        Me.GroupBoxNames.GroupPanelShape = sqrot.GroupBoxEx.PanelType.Rounded
        Me.GroupBoxNames.Location = New System.Drawing.Point(417, 15)
        Me.GroupBoxNames.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxNames.Name = "GroupBoxNames"
        Me.GroupBoxNames.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBoxNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBoxNames.Size = New System.Drawing.Size(375, 255)
        Me.GroupBoxNames.TabIndex = 2
        Me.GroupBoxNames.TabStop = False
        Me.GroupBoxNames.Text = "Name"
        Me.GroupBoxNames.TextBackColor = System.Drawing.Color.White
        Me.GroupBoxNames.TextBorderColor = System.Drawing.Color.Black
        '
        'GroupBoxHdrOut
        '
        Me.GroupBoxHdrOut.BackgroundPanelImage = Nothing
        Me.GroupBoxHdrOut.Controls.Add(Me.optX)
        Me.GroupBoxHdrOut.Controls.Add(Me.optDash)
        Me.GroupBoxHdrOut.Controls.Add(Me.optOut)
        Me.GroupBoxHdrOut.DrawGroupBorder = True
        Me.GroupBoxHdrOut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxHdrOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBoxHdrOut.GroupBorderColor = System.Drawing.Color.Black
        Me.GroupBoxHdrOut.GroupPanelColor = System.Drawing.SystemColors.Control
        Me.GroupBoxHdrOut.GroupPanelShape = sqrot.GroupBoxEx.PanelType.Rounded
        Me.GroupBoxHdrOut.Location = New System.Drawing.Point(222, 34)
        Me.GroupBoxHdrOut.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBoxHdrOut.Name = "GroupBoxHdrOut"
        Me.GroupBoxHdrOut.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBoxHdrOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBoxHdrOut.Size = New System.Drawing.Size(141, 95)
        Me.GroupBoxHdrOut.TabIndex = 14
        Me.GroupBoxHdrOut.TabStop = False
        Me.GroupBoxHdrOut.Text = "Sitout"
        Me.GroupBoxHdrOut.TextBackColor = System.Drawing.Color.White
        Me.GroupBoxHdrOut.TextBorderColor = System.Drawing.Color.Black
        '
        'optX
        '
        Me.optX.BackColor = System.Drawing.SystemColors.Control
        Me.optX.Cursor = System.Windows.Forms.Cursors.Default
        Me.optX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optX.Location = New System.Drawing.Point(33, 66)
        Me.optX.Margin = New System.Windows.Forms.Padding(4)
        Me.optX.Name = "optX"
        Me.optX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optX.Size = New System.Drawing.Size(84, 21)
        Me.optX.TabIndex = 2
        Me.optX.TabStop = True
        Me.optX.Text = "sitout"
        Me.optX.UseVisualStyleBackColor = False
        '
        'optDash
        '
        Me.optDash.BackColor = System.Drawing.SystemColors.Control
        Me.optDash.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDash.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDash.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDash.Location = New System.Drawing.Point(33, 47)
        Me.optDash.Margin = New System.Windows.Forms.Padding(4)
        Me.optDash.Name = "optDash"
        Me.optDash.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDash.Size = New System.Drawing.Size(84, 21)
        Me.optDash.TabIndex = 1
        Me.optDash.TabStop = True
        Me.optDash.Text = "-"
        Me.optDash.UseVisualStyleBackColor = False
        '
        'optOut
        '
        Me.optOut.BackColor = System.Drawing.SystemColors.Control
        Me.optOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOut.Location = New System.Drawing.Point(33, 27)
        Me.optOut.Margin = New System.Windows.Forms.Padding(4)
        Me.optOut.Name = "optOut"
        Me.optOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOut.Size = New System.Drawing.Size(97, 21)
        Me.optOut.TabIndex = 0
        Me.optOut.TabStop = True
        Me.optOut.Text = "Out"
        Me.optOut.UseVisualStyleBackColor = False
        '
        'chkNameFontItalic
        '
        Me.chkNameFontItalic.AutoSize = True
        Me.chkNameFontItalic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNameFontItalic.Location = New System.Drawing.Point(199, 223)
        Me.chkNameFontItalic.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNameFontItalic.Name = "chkNameFontItalic"
        Me.chkNameFontItalic.Size = New System.Drawing.Size(58, 21)
        Me.chkNameFontItalic.TabIndex = 13
        Me.chkNameFontItalic.Text = "Italic"
        Me.chkNameFontItalic.UseVisualStyleBackColor = True
        '
        'chkNameFontBold
        '
        Me.chkNameFontBold.AutoSize = True
        Me.chkNameFontBold.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNameFontBold.Location = New System.Drawing.Point(118, 223)
        Me.chkNameFontBold.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNameFontBold.Name = "chkNameFontBold"
        Me.chkNameFontBold.Size = New System.Drawing.Size(58, 21)
        Me.chkNameFontBold.TabIndex = 12
        Me.chkNameFontBold.Text = "Bold"
        Me.chkNameFontBold.UseVisualStyleBackColor = True
        '
        'lblFontSizeText
        '
        Me.lblFontSizeText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFontSizeText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontSizeText.Location = New System.Drawing.Point(25, 193)
        Me.lblFontSizeText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontSizeText.Name = "lblFontSizeText"
        Me.lblFontSizeText.Size = New System.Drawing.Size(60, 20)
        Me.lblFontSizeText.TabIndex = 11
        Me.lblFontSizeText.Text = "size"
        Me.lblFontSizeText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VScrollBarText
        '
        Me.VScrollBarText.LargeChange = 1
        Me.VScrollBarText.Location = New System.Drawing.Point(86, 147)
        Me.VScrollBarText.Maximum = 2000
        Me.VScrollBarText.Name = "VScrollBarText"
        Me.VScrollBarText.Size = New System.Drawing.Size(17, 32)
        Me.VScrollBarText.TabIndex = 5
        Me.VScrollBarText.Value = 1000
        '
        'lblFontText
        '
        Me.lblFontText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontText.Location = New System.Drawing.Point(118, 147)
        Me.lblFontText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontText.Name = "lblFontText"
        Me.lblFontText.Size = New System.Drawing.Size(244, 73)
        Me.lblFontText.TabIndex = 6
        Me.lblFontText.Text = "Sample font"
        '
        'cmdFontText
        '
        Me.cmdFontText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFontText.Location = New System.Drawing.Point(25, 147)
        Me.cmdFontText.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFontText.Name = "cmdFontText"
        Me.cmdFontText.Size = New System.Drawing.Size(60, 31)
        Me.cmdFontText.TabIndex = 4
        Me.cmdFontText.Text = "Font"
        Me.ToolTip1.SetToolTip(Me.cmdFontText, "Edit font used for Names")
        '
        'cmdColorCouple
        '
        Me.cmdColorCouple.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorCouple.Location = New System.Drawing.Point(27, 76)
        Me.cmdColorCouple.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorCouple.Name = "cmdColorCouple"
        Me.cmdColorCouple.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorCouple.TabIndex = 7
        Me.cmdColorCouple.UseVisualStyleBackColor = False
        '
        'cmdColorGirl
        '
        Me.cmdColorGirl.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorGirl.Location = New System.Drawing.Point(121, 41)
        Me.cmdColorGirl.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorGirl.Name = "cmdColorGirl"
        Me.cmdColorGirl.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorGirl.TabIndex = 2
        Me.cmdColorGirl.UseVisualStyleBackColor = False
        '
        'cmdColorBoy
        '
        Me.cmdColorBoy.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdColorBoy.Location = New System.Drawing.Point(27, 41)
        Me.cmdColorBoy.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorBoy.Name = "cmdColorBoy"
        Me.cmdColorBoy.Size = New System.Drawing.Size(33, 31)
        Me.cmdColorBoy.TabIndex = 0
        Me.cmdColorBoy.UseVisualStyleBackColor = False
        '
        'lblColorBoy
        '
        Me.lblColorBoy.BackColor = System.Drawing.SystemColors.Control
        Me.lblColorBoy.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColorBoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorBoy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColorBoy.Location = New System.Drawing.Point(68, 48)
        Me.lblColorBoy.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColorBoy.Name = "lblColorBoy"
        Me.lblColorBoy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColorBoy.Size = New System.Drawing.Size(76, 21)
        Me.lblColorBoy.TabIndex = 1
        Me.lblColorBoy.Text = "Boy"
        '
        'lblColorGirl
        '
        Me.lblColorGirl.BackColor = System.Drawing.SystemColors.Control
        Me.lblColorGirl.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColorGirl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorGirl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColorGirl.Location = New System.Drawing.Point(163, 48)
        Me.lblColorGirl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColorGirl.Name = "lblColorGirl"
        Me.lblColorGirl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColorGirl.Size = New System.Drawing.Size(65, 21)
        Me.lblColorGirl.TabIndex = 3
        Me.lblColorGirl.Text = "Girl"
        '
        'lblColorCouple
        '
        Me.lblColorCouple.BackColor = System.Drawing.SystemColors.Control
        Me.lblColorCouple.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColorCouple.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorCouple.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColorCouple.Location = New System.Drawing.Point(68, 83)
        Me.lblColorCouple.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColorCouple.Name = "lblColorCouple"
        Me.lblColorCouple.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColorCouple.Size = New System.Drawing.Size(105, 21)
        Me.lblColorCouple.TabIndex = 8
        Me.lblColorCouple.Text = "Couple"
        '
        'frmTipDispCustomize
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(813, 610)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.GroupBoxSquareNumber)
        Me.Controls.Add(Me.GroupBoxHeader)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.cmdSaveAsDefault)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDefault)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBoxGrid)
        Me.Controls.Add(Me.GroupBoxNames)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTipDispCustomize"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmTipDispCustomize"
        Me.GroupBoxSquareNumber.ResumeLayout(False)
        Me.GroupBoxSquareNumber.PerformLayout()
        Me.GroupBoxHeader.ResumeLayout(False)
        Me.GroupBoxHeader.PerformLayout()
        Me.GroupBoxHdrSqr.ResumeLayout(False)
        Me.GroupBoxGrid.ResumeLayout(False)
        Me.GroupBoxGrid.PerformLayout()
        Me.PanelAlternateColors.ResumeLayout(False)
        Me.PanelAlternateColors.PerformLayout()
        CType(Me.NumericUpDownColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxNames.ResumeLayout(False)
        Me.GroupBoxNames.PerformLayout()
        Me.GroupBoxHdrOut.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkCombineSingles As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDefault As System.Windows.Forms.Button
    Friend WithEvents cmdColorCouple As System.Windows.Forms.Button
    Friend WithEvents cmdColorGirl As System.Windows.Forms.Button
    Friend WithEvents cmdColorBoy As System.Windows.Forms.Button
    Public WithEvents lblColorBoy As System.Windows.Forms.Label
    Public WithEvents lblColorGirl As System.Windows.Forms.Label
    Public WithEvents lblColorCouple As System.Windows.Forms.Label
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdSaveAsDefault As System.Windows.Forms.Button
    Friend WithEvents lblFontText As System.Windows.Forms.Label
    Friend WithEvents cmdFontText As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents NumericUpDownColumns As System.Windows.Forms.NumericUpDown
    Public WithEvents lblNumColumns As System.Windows.Forms.Label
    Friend WithEvents TimerUpdate As System.Windows.Forms.Timer
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents lblFontNumber As System.Windows.Forms.Label
    Friend WithEvents cmdFontNumber As System.Windows.Forms.Button
    Public WithEvents optSqr As System.Windows.Forms.RadioButton
    Public WithEvents optSquare As System.Windows.Forms.RadioButton
    Friend WithEvents chkUseAlternateColors As System.Windows.Forms.CheckBox
    Friend WithEvents cmdColor2 As System.Windows.Forms.Button
    Friend WithEvents cmdColor1 As System.Windows.Forms.Button
    Public WithEvents lblColor1 As System.Windows.Forms.Label
    Public WithEvents lblColor2 As System.Windows.Forms.Label
    Friend WithEvents VScrollBarNumber As System.Windows.Forms.VScrollBar
    Friend WithEvents VScrollBarText As System.Windows.Forms.VScrollBar
    Friend WithEvents chkSpanAvailableWidth As System.Windows.Forms.CheckBox
    Friend WithEvents VScrollBarHeader As System.Windows.Forms.VScrollBar
    Friend WithEvents lblFontHeader As System.Windows.Forms.Label
    Friend WithEvents cmdFontHeader As System.Windows.Forms.Button
    Friend WithEvents cmdColorHeaderBackground As System.Windows.Forms.Button
    Friend WithEvents cmdColorHeaderForeground As System.Windows.Forms.Button
    Public WithEvents lblHeaderForeground As System.Windows.Forms.Label
    Public WithEvents lblHeaderBackground As System.Windows.Forms.Label
    Friend WithEvents chkHeaderFontBold As System.Windows.Forms.CheckBox
    Friend WithEvents chkHeaderFontItalic As System.Windows.Forms.CheckBox
    Friend WithEvents lblFontSizeText As System.Windows.Forms.Label
    Friend WithEvents lblFontSizeHeader As System.Windows.Forms.Label
    Friend WithEvents lblFontSizeNumber As System.Windows.Forms.Label
    Friend WithEvents GroupBoxSquareNumber As GroupBoxEx
    Public WithEvents GroupBoxNames As GroupBoxEx
    Public WithEvents GroupBoxGrid As GroupBoxEx
    Public WithEvents GroupBoxHdrSqr As GroupBoxEx
    Public WithEvents GroupBoxHeader As GroupBoxEx
    Friend WithEvents chkNumberFontItalic As System.Windows.Forms.CheckBox
    Friend WithEvents chkNumberFontBold As System.Windows.Forms.CheckBox
    Friend WithEvents PanelAlternateColors As System.Windows.Forms.Panel
    Friend WithEvents optRow As System.Windows.Forms.RadioButton
    Friend WithEvents optColumn As System.Windows.Forms.RadioButton
    Friend WithEvents optCheckered As System.Windows.Forms.RadioButton
    Friend WithEvents chkHeaderVisible As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Public WithEvents lblColorSitout As System.Windows.Forms.Label
    Friend WithEvents cmdColorSitoutBackground As System.Windows.Forms.Button
    Friend WithEvents chkNameFontItalic As System.Windows.Forms.CheckBox
    Friend WithEvents chkNameFontBold As System.Windows.Forms.CheckBox
    Public WithEvents optSq As System.Windows.Forms.RadioButton
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents chkUseShortNames As System.Windows.Forms.CheckBox
    Public WithEvents GroupBoxHdrOut As GroupBoxEx
    Public WithEvents optX As System.Windows.Forms.RadioButton
    Public WithEvents optDash As System.Windows.Forms.RadioButton
    Public WithEvents optOut As System.Windows.Forms.RadioButton
End Class
End Namespace
