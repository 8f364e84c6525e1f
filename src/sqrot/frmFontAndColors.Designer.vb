Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFontAndColors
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFontAndColors))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdForeColor = New System.Windows.Forms.Button()
        Me.cmdFont = New System.Windows.Forms.Button()
        Me.cmdBackColor = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'cmdForeColor
        '
        Me.cmdForeColor.BackColor = System.Drawing.SystemColors.Control
        Me.cmdForeColor.Location = New System.Drawing.Point(85, 43)
        Me.cmdForeColor.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdForeColor.Name = "cmdForeColor"
        Me.cmdForeColor.Size = New System.Drawing.Size(33, 31)
        Me.cmdForeColor.TabIndex = 23
        Me.cmdForeColor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdForeColor, "Foreground color")
        Me.cmdForeColor.UseVisualStyleBackColor = False
        '
        'cmdFont
        '
        Me.cmdFont.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFont.Location = New System.Drawing.Point(44, 43)
        Me.cmdFont.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Size = New System.Drawing.Size(33, 31)
        Me.cmdFont.TabIndex = 22
        Me.cmdFont.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdFont, "Font")
        Me.cmdFont.UseVisualStyleBackColor = False
        '
        'cmdBackColor
        '
        Me.cmdBackColor.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBackColor.Location = New System.Drawing.Point(123, 43)
        Me.cmdBackColor.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdBackColor.Name = "cmdBackColor"
        Me.cmdBackColor.Size = New System.Drawing.Size(33, 31)
        Me.cmdBackColor.TabIndex = 40
        Me.cmdBackColor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdBackColor, "Background color")
        Me.cmdBackColor.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Location = New System.Drawing.Point(402, 120)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(108, 31)
        Me.cmdOK.TabIndex = 38
        Me.cmdOK.Text = "&Save"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Location = New System.Drawing.Point(530, 120)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 31)
        Me.cmdCancel.TabIndex = 39
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdReset
        '
        Me.cmdReset.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReset.Location = New System.Drawing.Point(13, 120)
        Me.cmdReset.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(108, 31)
        Me.cmdReset.TabIndex = 36
        Me.cmdReset.Text = "&Reset"
        Me.cmdReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdReset.UseVisualStyleBackColor = False
        '
        'lblFont
        '
        Me.lblFont.BackColor = System.Drawing.Color.White
        Me.lblFont.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFont.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFont.ForeColor = System.Drawing.Color.Black
        Me.lblFont.Location = New System.Drawing.Point(165, 18)
        Me.lblFont.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFont.Size = New System.Drawing.Size(473, 70)
        Me.lblFont.TabIndex = 21
        Me.lblFont.Text = "lblFont"
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeader.Location = New System.Drawing.Point(13, 18)
        Me.lblHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeader.Size = New System.Drawing.Size(143, 21)
        Me.lblHeader.TabIndex = 20
        Me.lblHeader.Text = "lblHeader"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "GridFont16.ico")
        Me.ImageList1.Images.SetKeyName(1, "Colors16.ico")
        Me.ImageList1.Images.SetKeyName(2, "UNDO16.ICO")
        '
        'frmFontAndColors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(651, 167)
        Me.Controls.Add(Me.cmdBackColor)
        Me.Controls.Add(Me.cmdForeColor)
        Me.Controls.Add(Me.cmdFont)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.lblFont)
        Me.Controls.Add(Me.lblHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFontAndColors"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmFontAndColors"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdForeColor As System.Windows.Forms.Button
    Friend WithEvents cmdFont As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Public WithEvents lblFont As System.Windows.Forms.Label
    Public WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents cmdBackColor As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
End Namespace
