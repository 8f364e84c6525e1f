Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmBarcodes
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
        Me.lblRotation = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.comboType = New System.Windows.Forms.ComboBox
        Me.lblLayout = New System.Windows.Forms.Label
        Me.comboLayout = New System.Windows.Forms.ComboBox
        Me.cmdLayout = New System.Windows.Forms.Button
        Me.lblIdPosition = New System.Windows.Forms.Label
        Me.comboIdPosition = New System.Windows.Forms.ComboBox
        Me.lblExtraLine = New System.Windows.Forms.Label
        Me.txtExtraLine = New System.Windows.Forms.TextBox
        Me.chkGridLines = New System.Windows.Forms.CheckBox
        Me.chkSkipLabels = New System.Windows.Forms.CheckBox
        Me.chkWideBars = New System.Windows.Forms.CheckBox
        Me.chkTsv = New System.Windows.Forms.CheckBox
        Me.cmdRotationAll = New System.Windows.Forms.Button
        Me.cmdRotationSelected = New System.Windows.Forms.Button
        Me.cmdDancerTable = New System.Windows.Forms.Button
        Me.cmdGlobalDatabase = New System.Windows.Forms.Button
        Me.cmdGlobalIdList = New System.Windows.Forms.Button
        Me.cmdFunctionCodes = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblRotation
        '
        Me.lblRotation.AutoSize = True
        Me.lblRotation.Location = New System.Drawing.Point(12, 12)
        Me.lblRotation.Text = "lblRotation"
        Me.lblRotation.Name = "lblRotation"
        Me.lblRotation.TabIndex = 0
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(12, 44)
        Me.lblType.Text = "Barcode type"
        Me.lblType.Name = "lblType"
        Me.lblType.TabIndex = 1
        '
        'comboType
        '
        Me.comboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboType.Location = New System.Drawing.Point(130, 40)
        Me.comboType.Size = New System.Drawing.Size(150, 24)
        Me.comboType.Name = "comboType"
        Me.comboType.TabIndex = 2
        '
        'lblLayout
        '
        Me.lblLayout.AutoSize = True
        Me.lblLayout.Location = New System.Drawing.Point(12, 76)
        Me.lblLayout.Text = "Label layout"
        Me.lblLayout.Name = "lblLayout"
        Me.lblLayout.TabIndex = 3
        '
        'comboLayout
        '
        Me.comboLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboLayout.Location = New System.Drawing.Point(130, 72)
        Me.comboLayout.Size = New System.Drawing.Size(200, 24)
        Me.comboLayout.Name = "comboLayout"
        Me.comboLayout.TabIndex = 4
        '
        'cmdLayout
        '
        Me.cmdLayout.Location = New System.Drawing.Point(340, 70)
        Me.cmdLayout.Size = New System.Drawing.Size(68, 28)
        Me.cmdLayout.Text = "&Edit..."
        Me.cmdLayout.UseVisualStyleBackColor = True
        Me.cmdLayout.Name = "cmdLayout"
        Me.cmdLayout.TabIndex = 5
        '
        'lblIdPosition
        '
        Me.lblIdPosition.AutoSize = True
        Me.lblIdPosition.Location = New System.Drawing.Point(12, 108)
        Me.lblIdPosition.Text = "ID number"
        Me.lblIdPosition.Name = "lblIdPosition"
        Me.lblIdPosition.TabIndex = 6
        '
        'comboIdPosition
        '
        Me.comboIdPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboIdPosition.Location = New System.Drawing.Point(130, 104)
        Me.comboIdPosition.Size = New System.Drawing.Size(200, 24)
        Me.comboIdPosition.Name = "comboIdPosition"
        Me.comboIdPosition.TabIndex = 7
        '
        'lblExtraLine
        '
        Me.lblExtraLine.AutoSize = True
        Me.lblExtraLine.Location = New System.Drawing.Point(12, 140)
        Me.lblExtraLine.Text = "Extra line"
        Me.lblExtraLine.Name = "lblExtraLine"
        Me.lblExtraLine.TabIndex = 8
        '
        'txtExtraLine
        '
        Me.txtExtraLine.Location = New System.Drawing.Point(130, 136)
        Me.txtExtraLine.Size = New System.Drawing.Size(278, 22)
        Me.txtExtraLine.Name = "txtExtraLine"
        Me.txtExtraLine.TabIndex = 9
        '
        'chkGridLines
        '
        Me.chkGridLines.AutoSize = True
        Me.chkGridLines.Location = New System.Drawing.Point(12, 168)
        Me.chkGridLines.Text = "Draw &grid lines"
        Me.chkGridLines.UseVisualStyleBackColor = True
        Me.chkGridLines.Name = "chkGridLines"
        Me.chkGridLines.TabIndex = 10
        '
        'chkSkipLabels
        '
        Me.chkSkipLabels.AutoSize = True
        Me.chkSkipLabels.Location = New System.Drawing.Point(210, 168)
        Me.chkSkipLabels.Text = "&Skip labels on the first sheet"
        Me.chkSkipLabels.UseVisualStyleBackColor = True
        Me.chkSkipLabels.Name = "chkSkipLabels"
        Me.chkSkipLabels.TabIndex = 11
        '
        'chkWideBars
        '
        Me.chkWideBars.AutoSize = True
        Me.chkWideBars.Location = New System.Drawing.Point(12, 194)
        Me.chkWideBars.Text = "&Wide Code 128 bars"
        Me.chkWideBars.UseVisualStyleBackColor = True
        Me.chkWideBars.Name = "chkWideBars"
        Me.chkWideBars.TabIndex = 12
        '
        'chkTsv
        '
        Me.chkTsv.AutoSize = True
        Me.chkTsv.Location = New System.Drawing.Point(210, 194)
        Me.chkTsv.Text = "Selections to a &TSV file"
        Me.chkTsv.UseVisualStyleBackColor = True
        Me.chkTsv.Name = "chkTsv"
        Me.chkTsv.TabIndex = 13
        '
        'cmdRotationAll
        '
        Me.cmdRotationAll.Location = New System.Drawing.Point(12, 228)
        Me.cmdRotationAll.Size = New System.Drawing.Size(396, 28)
        Me.cmdRotationAll.Text = "&All dancers of the current rotation"
        Me.cmdRotationAll.UseVisualStyleBackColor = True
        Me.cmdRotationAll.Name = "cmdRotationAll"
        Me.cmdRotationAll.TabIndex = 14
        '
        'cmdRotationSelected
        '
        Me.cmdRotationSelected.Location = New System.Drawing.Point(12, 262)
        Me.cmdRotationSelected.Size = New System.Drawing.Size(396, 28)
        Me.cmdRotationSelected.Text = "Selected dancers of the current &rotation..."
        Me.cmdRotationSelected.UseVisualStyleBackColor = True
        Me.cmdRotationSelected.Name = "cmdRotationSelected"
        Me.cmdRotationSelected.TabIndex = 15
        '
        'cmdDancerTable
        '
        Me.cmdDancerTable.Location = New System.Drawing.Point(12, 296)
        Me.cmdDancerTable.Size = New System.Drawing.Size(396, 28)
        Me.cmdDancerTable.Text = "Dancers from the &Dancer Table..."
        Me.cmdDancerTable.UseVisualStyleBackColor = True
        Me.cmdDancerTable.Name = "cmdDancerTable"
        Me.cmdDancerTable.TabIndex = 16
        '
        'cmdGlobalDatabase
        '
        Me.cmdGlobalDatabase.Location = New System.Drawing.Point(12, 330)
        Me.cmdGlobalDatabase.Size = New System.Drawing.Size(396, 28)
        Me.cmdGlobalDatabase.Text = "Dancers from the G&lobal Database..."
        Me.cmdGlobalDatabase.UseVisualStyleBackColor = True
        Me.cmdGlobalDatabase.Name = "cmdGlobalDatabase"
        Me.cmdGlobalDatabase.TabIndex = 17
        '
        'cmdGlobalIdList
        '
        Me.cmdGlobalIdList.Location = New System.Drawing.Point(12, 364)
        Me.cmdGlobalIdList.Size = New System.Drawing.Size(396, 28)
        Me.cmdGlobalIdList.Text = "A list of Global &IDs..."
        Me.cmdGlobalIdList.UseVisualStyleBackColor = True
        Me.cmdGlobalIdList.Name = "cmdGlobalIdList"
        Me.cmdGlobalIdList.TabIndex = 18
        '
        'cmdFunctionCodes
        '
        Me.cmdFunctionCodes.Location = New System.Drawing.Point(12, 398)
        Me.cmdFunctionCodes.Size = New System.Drawing.Size(396, 28)
        Me.cmdFunctionCodes.Text = "All &function codes"
        Me.cmdFunctionCodes.UseVisualStyleBackColor = True
        Me.cmdFunctionCodes.Name = "cmdFunctionCodes"
        Me.cmdFunctionCodes.TabIndex = 19
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(308, 446)
        Me.cmdClose.Size = New System.Drawing.Size(100, 28)
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.TabIndex = 20
        '
        'frmBarcodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 486)
        Me.Controls.Add(Me.lblRotation)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.comboType)
        Me.Controls.Add(Me.lblLayout)
        Me.Controls.Add(Me.comboLayout)
        Me.Controls.Add(Me.cmdLayout)
        Me.Controls.Add(Me.lblIdPosition)
        Me.Controls.Add(Me.comboIdPosition)
        Me.Controls.Add(Me.lblExtraLine)
        Me.Controls.Add(Me.txtExtraLine)
        Me.Controls.Add(Me.chkGridLines)
        Me.Controls.Add(Me.chkSkipLabels)
        Me.Controls.Add(Me.chkWideBars)
        Me.Controls.Add(Me.chkTsv)
        Me.Controls.Add(Me.cmdRotationAll)
        Me.Controls.Add(Me.cmdRotationSelected)
        Me.Controls.Add(Me.cmdDancerTable)
        Me.Controls.Add(Me.cmdGlobalDatabase)
        Me.Controls.Add(Me.cmdGlobalIdList)
        Me.Controls.Add(Me.cmdFunctionCodes)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Barcodes"
        Me.Name = "frmBarcodes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblRotation As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents comboType As System.Windows.Forms.ComboBox
    Friend WithEvents lblLayout As System.Windows.Forms.Label
    Friend WithEvents comboLayout As System.Windows.Forms.ComboBox
    Friend WithEvents cmdLayout As System.Windows.Forms.Button
    Friend WithEvents lblIdPosition As System.Windows.Forms.Label
    Friend WithEvents comboIdPosition As System.Windows.Forms.ComboBox
    Friend WithEvents lblExtraLine As System.Windows.Forms.Label
    Friend WithEvents txtExtraLine As System.Windows.Forms.TextBox
    Friend WithEvents chkGridLines As System.Windows.Forms.CheckBox
    Friend WithEvents chkSkipLabels As System.Windows.Forms.CheckBox
    Friend WithEvents chkWideBars As System.Windows.Forms.CheckBox
    Friend WithEvents chkTsv As System.Windows.Forms.CheckBox
    Friend WithEvents cmdRotationAll As System.Windows.Forms.Button
    Friend WithEvents cmdRotationSelected As System.Windows.Forms.Button
    Friend WithEvents cmdDancerTable As System.Windows.Forms.Button
    Friend WithEvents cmdGlobalDatabase As System.Windows.Forms.Button
    Friend WithEvents cmdGlobalIdList As System.Windows.Forms.Button
    Friend WithEvents cmdFunctionCodes As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
End Namespace
