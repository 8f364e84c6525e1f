Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBarcodeConfiguration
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
        Me.UpDownNRow = New System.Windows.Forms.NumericUpDown()
        Me.UpDownNCol = New System.Windows.Forms.NumericUpDown()
        Me.txtPad1 = New System.Windows.Forms.TextBox()
        Me.cmdFontName = New System.Windows.Forms.Button()
        Me.lblPad1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdFontId = New System.Windows.Forms.Button()
        Me.cmdFontExtraLine = New System.Windows.Forms.Button()
        Me.cmdColorName = New System.Windows.Forms.Button()
        Me.cmdColorId = New System.Windows.Forms.Button()
        Me.cmdColorExtraLine = New System.Windows.Forms.Button()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.lblPad2Help = New System.Windows.Forms.Label()
        Me.lblPad1Help = New System.Windows.Forms.Label()
        Me.txtPad2 = New System.Windows.Forms.TextBox()
        Me.lblPad2 = New System.Windows.Forms.Label()
        Me.lblYDeltaHelp = New System.Windows.Forms.Label()
        Me.txtYDelta = New System.Windows.Forms.TextBox()
        Me.lblYDelta = New System.Windows.Forms.Label()
        Me.lblXDeltaHelp = New System.Windows.Forms.Label()
        Me.txtXDelta = New System.Windows.Forms.TextBox()
        Me.lblXDelta = New System.Windows.Forms.Label()
        Me.lblYUpperLeftHelp = New System.Windows.Forms.Label()
        Me.txtYUpperLeft = New System.Windows.Forms.TextBox()
        Me.lblYUpperLeft = New System.Windows.Forms.Label()
        Me.lblXUpperLeftHelp = New System.Windows.Forms.Label()
        Me.lblNColHelp = New System.Windows.Forms.Label()
        Me.lblNRowHelp = New System.Windows.Forms.Label()
        Me.txtXUpperLeft = New System.Windows.Forms.TextBox()
        Me.lblXUpperLeft = New System.Windows.Forms.Label()
        Me.lblNCol = New System.Windows.Forms.Label()
        Me.lblNRow = New System.Windows.Forms.Label()
        Me.lblFontId = New System.Windows.Forms.Label()
        Me.lblYIndentHelp = New System.Windows.Forms.Label()
        Me.txtYIndent = New System.Windows.Forms.TextBox()
        Me.lblYIndent = New System.Windows.Forms.Label()
        Me.lblXIndentHelp = New System.Windows.Forms.Label()
        Me.txtXIndent = New System.Windows.Forms.TextBox()
        Me.lblXindent = New System.Windows.Forms.Label()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.lblConfigurationId = New System.Windows.Forms.Label()
        Me.lblPad3Help = New System.Windows.Forms.Label()
        Me.txtPad3 = New System.Windows.Forms.TextBox()
        Me.lblPad3 = New System.Windows.Forms.Label()
        Me.lblFontExtraLine = New System.Windows.Forms.Label()
        Me.lblFont1 = New System.Windows.Forms.Label()
        Me.lblFont2 = New System.Windows.Forms.Label()
        Me.lblFont3 = New System.Windows.Forms.Label()
        Me.txtBarcodeHeight = New System.Windows.Forms.TextBox()
        Me.lblBarcodeHeight = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblHelpUnits = New System.Windows.Forms.Label()
        CType(Me.UpDownNRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpDownNCol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UpDownNRow
        '
        Me.UpDownNRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDownNRow.Location = New System.Drawing.Point(152, 57)
        Me.UpDownNRow.Margin = New System.Windows.Forms.Padding(4)
        Me.UpDownNRow.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.UpDownNRow.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownNRow.Name = "UpDownNRow"
        Me.UpDownNRow.Size = New System.Drawing.Size(87, 26)
        Me.UpDownNRow.TabIndex = 3
        Me.UpDownNRow.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'UpDownNCol
        '
        Me.UpDownNCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpDownNCol.Location = New System.Drawing.Point(152, 92)
        Me.UpDownNCol.Margin = New System.Windows.Forms.Padding(4)
        Me.UpDownNCol.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.UpDownNCol.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownNCol.Name = "UpDownNCol"
        Me.UpDownNCol.Size = New System.Drawing.Size(87, 26)
        Me.UpDownNCol.TabIndex = 6
        Me.UpDownNCol.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtPad1
        '
        Me.txtPad1.AcceptsReturn = True
        Me.txtPad1.BackColor = System.Drawing.SystemColors.Window
        Me.txtPad1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPad1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPad1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPad1.Location = New System.Drawing.Point(152, 353)
        Me.txtPad1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPad1.MaxLength = 5
        Me.txtPad1.Name = "txtPad1"
        Me.txtPad1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPad1.Size = New System.Drawing.Size(87, 26)
        Me.txtPad1.TabIndex = 27
        Me.txtPad1.Text = "txtPad1"
        '
        'cmdFontName
        '
        Me.cmdFontName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFontName.Location = New System.Drawing.Point(604, 62)
        Me.cmdFontName.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFontName.Name = "cmdFontName"
        Me.cmdFontName.Size = New System.Drawing.Size(68, 31)
        Me.cmdFontName.TabIndex = 39
        Me.cmdFontName.Text = "Font"
        Me.cmdFontName.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdFontName, "Select font for Name")
        Me.cmdFontName.UseVisualStyleBackColor = True
        '
        'lblPad1
        '
        Me.lblPad1.BackColor = System.Drawing.Color.Transparent
        Me.lblPad1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPad1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPad1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPad1.Location = New System.Drawing.Point(28, 359)
        Me.lblPad1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPad1.Name = "lblPad1"
        Me.lblPad1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPad1.Size = New System.Drawing.Size(116, 21)
        Me.lblPad1.TabIndex = 26
        Me.lblPad1.Text = "Y Pad 1"
        Me.lblPad1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdFontId
        '
        Me.cmdFontId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFontId.Location = New System.Drawing.Point(604, 132)
        Me.cmdFontId.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFontId.Name = "cmdFontId"
        Me.cmdFontId.Size = New System.Drawing.Size(68, 31)
        Me.cmdFontId.TabIndex = 43
        Me.cmdFontId.Text = "Font"
        Me.cmdFontId.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdFontId, "Select font for ID")
        Me.cmdFontId.UseVisualStyleBackColor = True
        '
        'cmdFontExtraLine
        '
        Me.cmdFontExtraLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFontExtraLine.Location = New System.Drawing.Point(604, 202)
        Me.cmdFontExtraLine.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFontExtraLine.Name = "cmdFontExtraLine"
        Me.cmdFontExtraLine.Size = New System.Drawing.Size(68, 31)
        Me.cmdFontExtraLine.TabIndex = 47
        Me.cmdFontExtraLine.Text = "Font"
        Me.cmdFontExtraLine.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdFontExtraLine, "Select font for Extra Line")
        Me.cmdFontExtraLine.UseVisualStyleBackColor = True
        '
        'cmdColorName
        '
        Me.cmdColorName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdColorName.Location = New System.Drawing.Point(680, 62)
        Me.cmdColorName.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorName.Name = "cmdColorName"
        Me.cmdColorName.Size = New System.Drawing.Size(67, 31)
        Me.cmdColorName.TabIndex = 40
        Me.cmdColorName.Text = "Color"
        Me.cmdColorName.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdColorName, "Select color for Name")
        Me.cmdColorName.UseVisualStyleBackColor = True
        '
        'cmdColorId
        '
        Me.cmdColorId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdColorId.Location = New System.Drawing.Point(680, 132)
        Me.cmdColorId.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorId.Name = "cmdColorId"
        Me.cmdColorId.Size = New System.Drawing.Size(68, 31)
        Me.cmdColorId.TabIndex = 44
        Me.cmdColorId.Text = "Color"
        Me.cmdColorId.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdColorId, "Select color for ID")
        Me.cmdColorId.UseVisualStyleBackColor = True
        '
        'cmdColorExtraLine
        '
        Me.cmdColorExtraLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdColorExtraLine.Location = New System.Drawing.Point(679, 202)
        Me.cmdColorExtraLine.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdColorExtraLine.Name = "cmdColorExtraLine"
        Me.cmdColorExtraLine.Size = New System.Drawing.Size(68, 31)
        Me.cmdColorExtraLine.TabIndex = 48
        Me.cmdColorExtraLine.Text = "Color"
        Me.cmdColorExtraLine.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdColorExtraLine, "Select color for Extra Line")
        Me.cmdColorExtraLine.UseVisualStyleBackColor = True
        '
        'cmdImport
        '
        Me.cmdImport.Location = New System.Drawing.Point(809, 13)
        Me.cmdImport.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(108, 31)
        Me.cmdImport.TabIndex = 53
        Me.cmdImport.Text = "Import"
        Me.cmdImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdImport, "Import into this configuration")
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(938, 13)
        Me.cmdExport.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(108, 31)
        Me.cmdExport.TabIndex = 54
        Me.cmdExport.Text = "Export"
        Me.cmdExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdExport, "Export this configuation to a file")
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(938, 481)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(108, 31)
        Me.cmdClose.TabIndex = 55
        Me.cmdClose.Text = "Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDescription.Location = New System.Drawing.Point(152, 23)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescription.MaxLength = 100
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDescription.Size = New System.Drawing.Size(437, 26)
        Me.txtDescription.TabIndex = 1
        Me.txtDescription.Text = "txtDescription"
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(-20, 28)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(164, 21)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "Description"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFontName
        '
        Me.lblFontName.AutoSize = True
        Me.lblFontName.BackColor = System.Drawing.Color.White
        Me.lblFontName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontName.Location = New System.Drawing.Point(765, 62)
        Me.lblFontName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(135, 25)
        Me.lblFontName.TabIndex = 41
        Me.lblFontName.Text = "Font for Name"
        '
        'lblPad2Help
        '
        Me.lblPad2Help.AutoSize = True
        Me.lblPad2Help.Location = New System.Drawing.Point(248, 394)
        Me.lblPad2Help.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPad2Help.Name = "lblPad2Help"
        Me.lblPad2Help.Size = New System.Drawing.Size(236, 17)
        Me.lblPad2Help.TabIndex = 31
        Me.lblPad2Help.Text = "Y-Distance between Barcode and ID"
        '
        'lblPad1Help
        '
        Me.lblPad1Help.AutoSize = True
        Me.lblPad1Help.Location = New System.Drawing.Point(248, 359)
        Me.lblPad1Help.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPad1Help.Name = "lblPad1Help"
        Me.lblPad1Help.Size = New System.Drawing.Size(260, 17)
        Me.lblPad1Help.TabIndex = 28
        Me.lblPad1Help.Text = "Y-Distance between Name and Barcode"
        '
        'txtPad2
        '
        Me.txtPad2.AcceptsReturn = True
        Me.txtPad2.BackColor = System.Drawing.SystemColors.Window
        Me.txtPad2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPad2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPad2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPad2.Location = New System.Drawing.Point(152, 388)
        Me.txtPad2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPad2.MaxLength = 5
        Me.txtPad2.Name = "txtPad2"
        Me.txtPad2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPad2.Size = New System.Drawing.Size(87, 26)
        Me.txtPad2.TabIndex = 30
        Me.txtPad2.Text = "txtPad2"
        '
        'lblPad2
        '
        Me.lblPad2.BackColor = System.Drawing.Color.Transparent
        Me.lblPad2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPad2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPad2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPad2.Location = New System.Drawing.Point(28, 394)
        Me.lblPad2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPad2.Name = "lblPad2"
        Me.lblPad2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPad2.Size = New System.Drawing.Size(116, 21)
        Me.lblPad2.TabIndex = 29
        Me.lblPad2.Text = "Y Pad 2"
        Me.lblPad2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblYDeltaHelp
        '
        Me.lblYDeltaHelp.AutoSize = True
        Me.lblYDeltaHelp.Location = New System.Drawing.Point(248, 194)
        Me.lblYDeltaHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblYDeltaHelp.Name = "lblYDeltaHelp"
        Me.lblYDeltaHelp.Size = New System.Drawing.Size(172, 17)
        Me.lblYDeltaHelp.TabIndex = 13
        Me.lblYDeltaHelp.Text = "Y-Distance between Rows"
        '
        'txtYDelta
        '
        Me.txtYDelta.AcceptsReturn = True
        Me.txtYDelta.BackColor = System.Drawing.SystemColors.Window
        Me.txtYDelta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtYDelta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtYDelta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtYDelta.Location = New System.Drawing.Point(152, 188)
        Me.txtYDelta.Margin = New System.Windows.Forms.Padding(4)
        Me.txtYDelta.MaxLength = 5
        Me.txtYDelta.Name = "txtYDelta"
        Me.txtYDelta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYDelta.Size = New System.Drawing.Size(87, 26)
        Me.txtYDelta.TabIndex = 12
        Me.txtYDelta.Text = "txtYDelta"
        '
        'lblYDelta
        '
        Me.lblYDelta.BackColor = System.Drawing.Color.Transparent
        Me.lblYDelta.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYDelta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYDelta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYDelta.Location = New System.Drawing.Point(22, 194)
        Me.lblYDelta.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblYDelta.Name = "lblYDelta"
        Me.lblYDelta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYDelta.Size = New System.Drawing.Size(122, 21)
        Me.lblYDelta.TabIndex = 11
        Me.lblYDelta.Text = "Cell Height"
        Me.lblYDelta.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblXDeltaHelp
        '
        Me.lblXDeltaHelp.AutoSize = True
        Me.lblXDeltaHelp.Location = New System.Drawing.Point(248, 161)
        Me.lblXDeltaHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblXDeltaHelp.Name = "lblXDeltaHelp"
        Me.lblXDeltaHelp.Size = New System.Drawing.Size(192, 17)
        Me.lblXDeltaHelp.TabIndex = 10
        Me.lblXDeltaHelp.Text = "X-Distance between Columns"
        '
        'txtXDelta
        '
        Me.txtXDelta.AcceptsReturn = True
        Me.txtXDelta.BackColor = System.Drawing.SystemColors.Window
        Me.txtXDelta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtXDelta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtXDelta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtXDelta.Location = New System.Drawing.Point(152, 154)
        Me.txtXDelta.Margin = New System.Windows.Forms.Padding(4)
        Me.txtXDelta.MaxLength = 5
        Me.txtXDelta.Name = "txtXDelta"
        Me.txtXDelta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtXDelta.Size = New System.Drawing.Size(87, 26)
        Me.txtXDelta.TabIndex = 9
        Me.txtXDelta.Text = "txtXDelta"
        '
        'lblXDelta
        '
        Me.lblXDelta.BackColor = System.Drawing.Color.Transparent
        Me.lblXDelta.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblXDelta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXDelta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXDelta.Location = New System.Drawing.Point(19, 161)
        Me.lblXDelta.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblXDelta.Name = "lblXDelta"
        Me.lblXDelta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblXDelta.Size = New System.Drawing.Size(125, 21)
        Me.lblXDelta.TabIndex = 8
        Me.lblXDelta.Text = "Cell Width"
        Me.lblXDelta.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblYUpperLeftHelp
        '
        Me.lblYUpperLeftHelp.AutoSize = True
        Me.lblYUpperLeftHelp.Location = New System.Drawing.Point(248, 260)
        Me.lblYUpperLeftHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblYUpperLeftHelp.Name = "lblYUpperLeftHelp"
        Me.lblYUpperLeftHelp.Size = New System.Drawing.Size(169, 17)
        Me.lblYUpperLeftHelp.TabIndex = 19
        Me.lblYUpperLeftHelp.Text = "Y-coordinate of upper left"
        '
        'txtYUpperLeft
        '
        Me.txtYUpperLeft.AcceptsReturn = True
        Me.txtYUpperLeft.BackColor = System.Drawing.SystemColors.Window
        Me.txtYUpperLeft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtYUpperLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtYUpperLeft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtYUpperLeft.Location = New System.Drawing.Point(152, 254)
        Me.txtYUpperLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.txtYUpperLeft.MaxLength = 5
        Me.txtYUpperLeft.Name = "txtYUpperLeft"
        Me.txtYUpperLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYUpperLeft.Size = New System.Drawing.Size(87, 26)
        Me.txtYUpperLeft.TabIndex = 18
        Me.txtYUpperLeft.Text = "txtYUpperLeft"
        '
        'lblYUpperLeft
        '
        Me.lblYUpperLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblYUpperLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYUpperLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYUpperLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYUpperLeft.Location = New System.Drawing.Point(-28, 260)
        Me.lblYUpperLeft.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblYUpperLeft.Name = "lblYUpperLeft"
        Me.lblYUpperLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYUpperLeft.Size = New System.Drawing.Size(172, 21)
        Me.lblYUpperLeft.TabIndex = 17
        Me.lblYUpperLeft.Text = "Y Upper Left"
        Me.lblYUpperLeft.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblXUpperLeftHelp
        '
        Me.lblXUpperLeftHelp.AutoSize = True
        Me.lblXUpperLeftHelp.Location = New System.Drawing.Point(248, 227)
        Me.lblXUpperLeftHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblXUpperLeftHelp.Name = "lblXUpperLeftHelp"
        Me.lblXUpperLeftHelp.Size = New System.Drawing.Size(169, 17)
        Me.lblXUpperLeftHelp.TabIndex = 16
        Me.lblXUpperLeftHelp.Text = "X-coordinate of upper left"
        '
        'lblNColHelp
        '
        Me.lblNColHelp.AutoSize = True
        Me.lblNColHelp.Location = New System.Drawing.Point(248, 97)
        Me.lblNColHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNColHelp.Name = "lblNColHelp"
        Me.lblNColHelp.Size = New System.Drawing.Size(130, 17)
        Me.lblNColHelp.TabIndex = 7
        Me.lblNColHelp.Text = "Number of columns"
        '
        'lblNRowHelp
        '
        Me.lblNRowHelp.AutoSize = True
        Me.lblNRowHelp.Location = New System.Drawing.Point(248, 62)
        Me.lblNRowHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNRowHelp.Name = "lblNRowHelp"
        Me.lblNRowHelp.Size = New System.Drawing.Size(107, 17)
        Me.lblNRowHelp.TabIndex = 4
        Me.lblNRowHelp.Text = "Number of rows"
        '
        'txtXUpperLeft
        '
        Me.txtXUpperLeft.AcceptsReturn = True
        Me.txtXUpperLeft.BackColor = System.Drawing.SystemColors.Window
        Me.txtXUpperLeft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtXUpperLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtXUpperLeft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtXUpperLeft.Location = New System.Drawing.Point(152, 221)
        Me.txtXUpperLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.txtXUpperLeft.MaxLength = 5
        Me.txtXUpperLeft.Name = "txtXUpperLeft"
        Me.txtXUpperLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtXUpperLeft.Size = New System.Drawing.Size(87, 26)
        Me.txtXUpperLeft.TabIndex = 15
        Me.txtXUpperLeft.Text = "txtXUpperLeft"
        '
        'lblXUpperLeft
        '
        Me.lblXUpperLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblXUpperLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblXUpperLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXUpperLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXUpperLeft.Location = New System.Drawing.Point(-17, 227)
        Me.lblXUpperLeft.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblXUpperLeft.Name = "lblXUpperLeft"
        Me.lblXUpperLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblXUpperLeft.Size = New System.Drawing.Size(161, 21)
        Me.lblXUpperLeft.TabIndex = 14
        Me.lblXUpperLeft.Text = "X Upper Left"
        Me.lblXUpperLeft.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNCol
        '
        Me.lblNCol.BackColor = System.Drawing.Color.Transparent
        Me.lblNCol.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNCol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCol.Location = New System.Drawing.Point(48, 97)
        Me.lblNCol.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNCol.Name = "lblNCol"
        Me.lblNCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCol.Size = New System.Drawing.Size(96, 21)
        Me.lblNCol.TabIndex = 5
        Me.lblNCol.Text = "Columns"
        Me.lblNCol.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNRow
        '
        Me.lblNRow.BackColor = System.Drawing.Color.Transparent
        Me.lblNRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNRow.Location = New System.Drawing.Point(48, 62)
        Me.lblNRow.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNRow.Name = "lblNRow"
        Me.lblNRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNRow.Size = New System.Drawing.Size(96, 21)
        Me.lblNRow.TabIndex = 2
        Me.lblNRow.Text = "Rows"
        Me.lblNRow.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFontId
        '
        Me.lblFontId.AutoSize = True
        Me.lblFontId.BackColor = System.Drawing.Color.White
        Me.lblFontId.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontId.Location = New System.Drawing.Point(765, 132)
        Me.lblFontId.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontId.Name = "lblFontId"
        Me.lblFontId.Size = New System.Drawing.Size(102, 25)
        Me.lblFontId.TabIndex = 45
        Me.lblFontId.Text = "Font for ID"
        '
        'lblYIndentHelp
        '
        Me.lblYIndentHelp.AutoSize = True
        Me.lblYIndentHelp.Location = New System.Drawing.Point(248, 327)
        Me.lblYIndentHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblYIndentHelp.Name = "lblYIndentHelp"
        Me.lblYIndentHelp.Size = New System.Drawing.Size(156, 17)
        Me.lblYIndentHelp.TabIndex = 25
        Me.lblYIndentHelp.Text = "Y-Indentation within cell"
        '
        'txtYIndent
        '
        Me.txtYIndent.AcceptsReturn = True
        Me.txtYIndent.BackColor = System.Drawing.SystemColors.Window
        Me.txtYIndent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtYIndent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtYIndent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtYIndent.Location = New System.Drawing.Point(152, 321)
        Me.txtYIndent.Margin = New System.Windows.Forms.Padding(4)
        Me.txtYIndent.MaxLength = 5
        Me.txtYIndent.Name = "txtYIndent"
        Me.txtYIndent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYIndent.Size = New System.Drawing.Size(87, 26)
        Me.txtYIndent.TabIndex = 24
        Me.txtYIndent.Text = "txtYIndent"
        '
        'lblYIndent
        '
        Me.lblYIndent.BackColor = System.Drawing.Color.Transparent
        Me.lblYIndent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYIndent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYIndent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYIndent.Location = New System.Drawing.Point(48, 327)
        Me.lblYIndent.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblYIndent.Name = "lblYIndent"
        Me.lblYIndent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYIndent.Size = New System.Drawing.Size(96, 21)
        Me.lblYIndent.TabIndex = 23
        Me.lblYIndent.Text = "Y Indent"
        Me.lblYIndent.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblXIndentHelp
        '
        Me.lblXIndentHelp.AutoSize = True
        Me.lblXIndentHelp.Location = New System.Drawing.Point(248, 294)
        Me.lblXIndentHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblXIndentHelp.Name = "lblXIndentHelp"
        Me.lblXIndentHelp.Size = New System.Drawing.Size(156, 17)
        Me.lblXIndentHelp.TabIndex = 22
        Me.lblXIndentHelp.Text = "X-Indentation within cell"
        '
        'txtXIndent
        '
        Me.txtXIndent.AcceptsReturn = True
        Me.txtXIndent.BackColor = System.Drawing.SystemColors.Window
        Me.txtXIndent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtXIndent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtXIndent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtXIndent.Location = New System.Drawing.Point(152, 288)
        Me.txtXIndent.Margin = New System.Windows.Forms.Padding(4)
        Me.txtXIndent.MaxLength = 5
        Me.txtXIndent.Name = "txtXIndent"
        Me.txtXIndent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtXIndent.Size = New System.Drawing.Size(87, 26)
        Me.txtXIndent.TabIndex = 21
        Me.txtXIndent.Text = "txtXIndent"
        '
        'lblXindent
        '
        Me.lblXindent.BackColor = System.Drawing.Color.Transparent
        Me.lblXindent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblXindent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXindent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXindent.Location = New System.Drawing.Point(48, 294)
        Me.lblXindent.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblXindent.Name = "lblXindent"
        Me.lblXindent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblXindent.Size = New System.Drawing.Size(96, 21)
        Me.lblXindent.TabIndex = 20
        Me.lblXindent.Text = "X Indent"
        Me.lblXindent.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNotes
        '
        Me.txtNotes.AcceptsReturn = True
        Me.txtNotes.BackColor = System.Drawing.SystemColors.Window
        Me.txtNotes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNotes.Location = New System.Drawing.Point(604, 291)
        Me.txtNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNotes.MaxLength = 100
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(442, 112)
        Me.txtNotes.TabIndex = 52
        Me.txtNotes.Text = "txtNotes"
        '
        'lblNotes
        '
        Me.lblNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotes.BackColor = System.Drawing.Color.Transparent
        Me.lblNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNotes.Location = New System.Drawing.Point(601, 270)
        Me.lblNotes.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNotes.Size = New System.Drawing.Size(164, 21)
        Me.lblNotes.TabIndex = 51
        Me.lblNotes.Text = "Notes"
        '
        'lblConfigurationId
        '
        Me.lblConfigurationId.AutoSize = True
        Me.lblConfigurationId.Location = New System.Drawing.Point(7, 496)
        Me.lblConfigurationId.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblConfigurationId.Name = "lblConfigurationId"
        Me.lblConfigurationId.Size = New System.Drawing.Size(117, 17)
        Me.lblConfigurationId.TabIndex = 38
        Me.lblConfigurationId.Text = "lblConfigurationId"
        '
        'lblPad3Help
        '
        Me.lblPad3Help.AutoSize = True
        Me.lblPad3Help.Location = New System.Drawing.Point(248, 428)
        Me.lblPad3Help.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPad3Help.Name = "lblPad3Help"
        Me.lblPad3Help.Size = New System.Drawing.Size(246, 17)
        Me.lblPad3Help.TabIndex = 34
        Me.lblPad3Help.Text = "Y-Distance between ID and Extra Line"
        '
        'txtPad3
        '
        Me.txtPad3.AcceptsReturn = True
        Me.txtPad3.BackColor = System.Drawing.SystemColors.Window
        Me.txtPad3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPad3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPad3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPad3.Location = New System.Drawing.Point(152, 422)
        Me.txtPad3.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPad3.MaxLength = 5
        Me.txtPad3.Name = "txtPad3"
        Me.txtPad3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPad3.Size = New System.Drawing.Size(87, 26)
        Me.txtPad3.TabIndex = 33
        Me.txtPad3.Text = "txtPad3"
        '
        'lblPad3
        '
        Me.lblPad3.BackColor = System.Drawing.Color.Transparent
        Me.lblPad3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPad3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPad3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPad3.Location = New System.Drawing.Point(28, 428)
        Me.lblPad3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPad3.Name = "lblPad3"
        Me.lblPad3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPad3.Size = New System.Drawing.Size(116, 21)
        Me.lblPad3.TabIndex = 32
        Me.lblPad3.Text = "Y Pad 3"
        Me.lblPad3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFontExtraLine
        '
        Me.lblFontExtraLine.AutoSize = True
        Me.lblFontExtraLine.BackColor = System.Drawing.Color.White
        Me.lblFontExtraLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontExtraLine.Location = New System.Drawing.Point(765, 202)
        Me.lblFontExtraLine.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontExtraLine.Name = "lblFontExtraLine"
        Me.lblFontExtraLine.Size = New System.Drawing.Size(170, 25)
        Me.lblFontExtraLine.TabIndex = 49
        Me.lblFontExtraLine.Text = "Font for Extra Line"
        '
        'lblFont1
        '
        Me.lblFont1.AutoSize = True
        Me.lblFont1.Location = New System.Drawing.Point(618, 100)
        Me.lblFont1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFont1.Name = "lblFont1"
        Me.lblFont1.Size = New System.Drawing.Size(58, 17)
        Me.lblFont1.TabIndex = 42
        Me.lblFont1.Text = "lblFont1"
        '
        'lblFont2
        '
        Me.lblFont2.AutoSize = True
        Me.lblFont2.Location = New System.Drawing.Point(618, 170)
        Me.lblFont2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFont2.Name = "lblFont2"
        Me.lblFont2.Size = New System.Drawing.Size(58, 17)
        Me.lblFont2.TabIndex = 46
        Me.lblFont2.Text = "lblFont2"
        '
        'lblFont3
        '
        Me.lblFont3.AutoSize = True
        Me.lblFont3.Location = New System.Drawing.Point(618, 240)
        Me.lblFont3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFont3.Name = "lblFont3"
        Me.lblFont3.Size = New System.Drawing.Size(58, 17)
        Me.lblFont3.TabIndex = 50
        Me.lblFont3.Text = "lblFont3"
        '
        'txtBarcodeHeight
        '
        Me.txtBarcodeHeight.AcceptsReturn = True
        Me.txtBarcodeHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtBarcodeHeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBarcodeHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBarcodeHeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBarcodeHeight.Location = New System.Drawing.Point(152, 456)
        Me.txtBarcodeHeight.Margin = New System.Windows.Forms.Padding(4)
        Me.txtBarcodeHeight.MaxLength = 5
        Me.txtBarcodeHeight.Name = "txtBarcodeHeight"
        Me.txtBarcodeHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBarcodeHeight.Size = New System.Drawing.Size(87, 26)
        Me.txtBarcodeHeight.TabIndex = 36
        Me.txtBarcodeHeight.Text = "txtBarcodeHeight"
        '
        'lblBarcodeHeight
        '
        Me.lblBarcodeHeight.BackColor = System.Drawing.Color.Transparent
        Me.lblBarcodeHeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBarcodeHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBarcodeHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBarcodeHeight.Location = New System.Drawing.Point(-3, 462)
        Me.lblBarcodeHeight.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblBarcodeHeight.Name = "lblBarcodeHeight"
        Me.lblBarcodeHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBarcodeHeight.Size = New System.Drawing.Size(147, 21)
        Me.lblBarcodeHeight.TabIndex = 35
        Me.lblBarcodeHeight.Text = "Barcode Height"
        Me.lblBarcodeHeight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(248, 462)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 17)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Height of Barcode"
        '
        'lblHelpUnits
        '
        Me.lblHelpUnits.BackColor = System.Drawing.SystemColors.Info
        Me.lblHelpUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpUnits.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblHelpUnits.Location = New System.Drawing.Point(21, 126)
        Me.lblHelpUnits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHelpUnits.Name = "lblHelpUnits"
        Me.lblHelpUnits.Size = New System.Drawing.Size(568, 17)
        Me.lblHelpUnits.TabIndex = 56
        Me.lblHelpUnits.Text = "Units below are 100 to an inch"
        '
        'frmBarcodeConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1065, 525)
        Me.Controls.Add(Me.lblHelpUnits)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtBarcodeHeight)
        Me.Controls.Add(Me.lblBarcodeHeight)
        Me.Controls.Add(Me.lblFont3)
        Me.Controls.Add(Me.lblFont2)
        Me.Controls.Add(Me.lblFont1)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.cmdColorExtraLine)
        Me.Controls.Add(Me.cmdColorId)
        Me.Controls.Add(Me.cmdColorName)
        Me.Controls.Add(Me.cmdFontExtraLine)
        Me.Controls.Add(Me.lblFontExtraLine)
        Me.Controls.Add(Me.lblPad3Help)
        Me.Controls.Add(Me.txtPad3)
        Me.Controls.Add(Me.lblPad3)
        Me.Controls.Add(Me.lblConfigurationId)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.lblYIndentHelp)
        Me.Controls.Add(Me.txtYIndent)
        Me.Controls.Add(Me.lblYIndent)
        Me.Controls.Add(Me.lblXIndentHelp)
        Me.Controls.Add(Me.txtXIndent)
        Me.Controls.Add(Me.lblXindent)
        Me.Controls.Add(Me.cmdFontId)
        Me.Controls.Add(Me.lblFontId)
        Me.Controls.Add(Me.cmdFontName)
        Me.Controls.Add(Me.UpDownNRow)
        Me.Controls.Add(Me.lblFontName)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.UpDownNCol)
        Me.Controls.Add(Me.txtPad1)
        Me.Controls.Add(Me.lblPad1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblPad2Help)
        Me.Controls.Add(Me.lblPad1Help)
        Me.Controls.Add(Me.txtPad2)
        Me.Controls.Add(Me.lblPad2)
        Me.Controls.Add(Me.lblYDeltaHelp)
        Me.Controls.Add(Me.txtYDelta)
        Me.Controls.Add(Me.lblYDelta)
        Me.Controls.Add(Me.lblXDeltaHelp)
        Me.Controls.Add(Me.txtXDelta)
        Me.Controls.Add(Me.lblXDelta)
        Me.Controls.Add(Me.lblYUpperLeftHelp)
        Me.Controls.Add(Me.txtYUpperLeft)
        Me.Controls.Add(Me.lblYUpperLeft)
        Me.Controls.Add(Me.lblXUpperLeftHelp)
        Me.Controls.Add(Me.lblNColHelp)
        Me.Controls.Add(Me.lblNRowHelp)
        Me.Controls.Add(Me.txtXUpperLeft)
        Me.Controls.Add(Me.lblXUpperLeft)
        Me.Controls.Add(Me.lblNCol)
        Me.Controls.Add(Me.lblNRow)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBarcodeConfiguration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmBarcodeConfiguation"
        CType(Me.UpDownNRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpDownNCol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UpDownNRow As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDownNCol As System.Windows.Forms.NumericUpDown
    Public WithEvents txtPad1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdFontName As System.Windows.Forms.Button
    Public WithEvents lblPad1 As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents txtDescription As System.Windows.Forms.TextBox
    Public WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents lblPad2Help As System.Windows.Forms.Label
    Friend WithEvents lblPad1Help As System.Windows.Forms.Label
    Public WithEvents txtPad2 As System.Windows.Forms.TextBox
    Public WithEvents lblPad2 As System.Windows.Forms.Label
    Friend WithEvents lblYDeltaHelp As System.Windows.Forms.Label
    Public WithEvents txtYDelta As System.Windows.Forms.TextBox
    Public WithEvents lblYDelta As System.Windows.Forms.Label
    Friend WithEvents lblXDeltaHelp As System.Windows.Forms.Label
    Public WithEvents txtXDelta As System.Windows.Forms.TextBox
    Public WithEvents lblXDelta As System.Windows.Forms.Label
    Friend WithEvents lblYUpperLeftHelp As System.Windows.Forms.Label
    Public WithEvents txtYUpperLeft As System.Windows.Forms.TextBox
    Public WithEvents lblYUpperLeft As System.Windows.Forms.Label
    Friend WithEvents lblXUpperLeftHelp As System.Windows.Forms.Label
    Friend WithEvents lblNColHelp As System.Windows.Forms.Label
    Friend WithEvents lblNRowHelp As System.Windows.Forms.Label
    Public WithEvents txtXUpperLeft As System.Windows.Forms.TextBox
    Public WithEvents lblXUpperLeft As System.Windows.Forms.Label
    Public WithEvents lblNCol As System.Windows.Forms.Label
    Public WithEvents lblNRow As System.Windows.Forms.Label
    Friend WithEvents cmdFontId As System.Windows.Forms.Button
    Friend WithEvents lblFontId As System.Windows.Forms.Label
    Friend WithEvents lblYIndentHelp As System.Windows.Forms.Label
    Public WithEvents txtYIndent As System.Windows.Forms.TextBox
    Public WithEvents lblYIndent As System.Windows.Forms.Label
    Friend WithEvents lblXIndentHelp As System.Windows.Forms.Label
    Public WithEvents txtXIndent As System.Windows.Forms.TextBox
    Public WithEvents lblXindent As System.Windows.Forms.Label
    Public WithEvents txtNotes As System.Windows.Forms.TextBox
    Public WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents lblConfigurationId As System.Windows.Forms.Label
    Friend WithEvents lblPad3Help As System.Windows.Forms.Label
    Public WithEvents txtPad3 As System.Windows.Forms.TextBox
    Public WithEvents lblPad3 As System.Windows.Forms.Label
    Friend WithEvents cmdFontExtraLine As System.Windows.Forms.Button
    Friend WithEvents lblFontExtraLine As System.Windows.Forms.Label
    Friend WithEvents cmdColorName As System.Windows.Forms.Button
    Friend WithEvents cmdColorId As System.Windows.Forms.Button
    Friend WithEvents cmdColorExtraLine As System.Windows.Forms.Button
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents lblFont1 As System.Windows.Forms.Label
    Friend WithEvents lblFont2 As System.Windows.Forms.Label
    Friend WithEvents lblFont3 As System.Windows.Forms.Label
    Public WithEvents txtBarcodeHeight As System.Windows.Forms.TextBox
    Public WithEvents lblBarcodeHeight As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblHelpUnits As System.Windows.Forms.Label
End Class
End Namespace
