#Region "Option directives, imports"

#End Region

Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXtraGridExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmXtraGridExport))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optXLS = New System.Windows.Forms.RadioButton()
        Me.optRtf = New System.Windows.Forms.RadioButton()
        Me.optPdf = New System.Windows.Forms.RadioButton()
        Me.optText = New System.Windows.Forms.RadioButton()
        Me.optHTML = New System.Windows.Forms.RadioButton()
        Me.optExcel = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdBrowseOutputFile = New System.Windows.Forms.Button()
        Me.txtOutputPathname = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optXLS)
        Me.GroupBox1.Controls.Add(Me.optRtf)
        Me.GroupBox1.Controls.Add(Me.optPdf)
        Me.GroupBox1.Controls.Add(Me.optText)
        Me.GroupBox1.Controls.Add(Me.optHTML)
        Me.GroupBox1.Controls.Add(Me.optExcel)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(544, 53)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Format"
        '
        'optXLS
        '
        Me.optXLS.AutoSize = True
        Me.optXLS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optXLS.Location = New System.Drawing.Point(270, 21)
        Me.optXLS.Name = "optXLS"
        Me.optXLS.Size = New System.Drawing.Size(45, 17)
        Me.optXLS.TabIndex = 5
        Me.optXLS.TabStop = True
        Me.optXLS.Text = "XLS"
        Me.ToolTip1.SetToolTip(Me.optXLS, "Microsoft Excel Spreadsheet  (XLS)")
        Me.optXLS.UseVisualStyleBackColor = True
        '
        'optRtf
        '
        Me.optRtf.AutoSize = True
        Me.optRtf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRtf.Location = New System.Drawing.Point(147, 21)
        Me.optRtf.Name = "optRtf"
        Me.optRtf.Size = New System.Drawing.Size(46, 17)
        Me.optRtf.TabIndex = 3
        Me.optRtf.TabStop = True
        Me.optRtf.Text = "RTF"
        Me.ToolTip1.SetToolTip(Me.optRtf, "Rich Text Format  (RTF)")
        Me.optRtf.UseVisualStyleBackColor = True
        '
        'optPdf
        '
        Me.optPdf.AutoSize = True
        Me.optPdf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPdf.Location = New System.Drawing.Point(85, 21)
        Me.optPdf.Name = "optPdf"
        Me.optPdf.Size = New System.Drawing.Size(46, 17)
        Me.optPdf.TabIndex = 2
        Me.optPdf.TabStop = True
        Me.optPdf.Text = "PDF"
        Me.ToolTip1.SetToolTip(Me.optPdf, "Portable Document Format  (PDF)")
        Me.optPdf.UseVisualStyleBackColor = True
        '
        'optText
        '
        Me.optText.AutoSize = True
        Me.optText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optText.Location = New System.Drawing.Point(208, 21)
        Me.optText.Name = "optText"
        Me.optText.Size = New System.Drawing.Size(46, 17)
        Me.optText.TabIndex = 4
        Me.optText.TabStop = True
        Me.optText.Text = "TXT"
        Me.ToolTip1.SetToolTip(Me.optText, "Text Document  (TXT)")
        Me.optText.UseVisualStyleBackColor = True
        '
        'optHTML
        '
        Me.optHTML.AutoSize = True
        Me.optHTML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optHTML.Location = New System.Drawing.Point(22, 21)
        Me.optHTML.Name = "optHTML"
        Me.optHTML.Size = New System.Drawing.Size(55, 17)
        Me.optHTML.TabIndex = 0
        Me.optHTML.TabStop = True
        Me.optHTML.Text = "HTML"
        Me.ToolTip1.SetToolTip(Me.optHTML, "Hypertext Markup Language  (HTML)")
        Me.optHTML.UseVisualStyleBackColor = True
        '
        'optExcel
        '
        Me.optExcel.AutoSize = True
        Me.optExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExcel.Location = New System.Drawing.Point(333, 21)
        Me.optExcel.Name = "optExcel"
        Me.optExcel.Size = New System.Drawing.Size(52, 17)
        Me.optExcel.TabIndex = 6
        Me.optExcel.TabStop = True
        Me.optExcel.Text = "XLSX"
        Me.ToolTip1.SetToolTip(Me.optExcel, "Microsoft Excel 2007 Spreadsheet  (XLSX)")
        Me.optExcel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdBrowseOutputFile)
        Me.GroupBox2.Controls.Add(Me.txtOutputPathname)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 81)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(544, 59)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Output file"
        '
        'cmdBrowseOutputFile
        '
        Me.cmdBrowseOutputFile.Image = CType(resources.GetObject("cmdBrowseOutputFile.Image"), System.Drawing.Image)
        Me.cmdBrowseOutputFile.Location = New System.Drawing.Point(513, 24)
        Me.cmdBrowseOutputFile.Name = "cmdBrowseOutputFile"
        Me.cmdBrowseOutputFile.Size = New System.Drawing.Size(23, 23)
        Me.cmdBrowseOutputFile.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmdBrowseOutputFile, "Browse for Output File...")
        Me.cmdBrowseOutputFile.UseVisualStyleBackColor = True
        '
        'txtOutputPathname
        '
        Me.txtOutputPathname.AcceptsReturn = True
        Me.txtOutputPathname.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutputPathname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutputPathname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutputPathname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutputPathname.Location = New System.Drawing.Point(22, 25)
        Me.txtOutputPathname.MaxLength = 0
        Me.txtOutputPathname.Name = "txtOutputPathname"
        Me.txtOutputPathname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutputPathname.Size = New System.Drawing.Size(485, 22)
        Me.txtOutputPathname.TabIndex = 0
        Me.txtOutputPathname.Text = "txtOutputPathname"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(475, 157)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(378, 157)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(81, 25)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "Export"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'frmXtraGridExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 197)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmXtraGridExport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmXtraGridExport"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optRtf As System.Windows.Forms.RadioButton
    Friend WithEvents optPdf As System.Windows.Forms.RadioButton
    Friend WithEvents optText As System.Windows.Forms.RadioButton
    Friend WithEvents optHTML As System.Windows.Forms.RadioButton
    Friend WithEvents optExcel As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseOutputFile As System.Windows.Forms.Button
    Public WithEvents txtOutputPathname As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents optXLS As System.Windows.Forms.RadioButton
End Class
End Namespace
