Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Public WithEvents lblAddress As System.Windows.Forms.Label
	Public WithEvents lblPhone As System.Windows.Forms.Label
    Public WithEvents imageWebSite As System.Windows.Forms.PictureBox
	Public WithEvents lblWebSiteHeader As System.Windows.Forms.Label
	Public WithEvents lblEmailHeader As System.Windows.Forms.Label
	Public WithEvents lblDonation As System.Windows.Forms.Label
	Public WithEvents lblDatabaseFolder As System.Windows.Forms.Label
	Public WithEvents ImageLeft As System.Windows.Forms.PictureBox
	Public WithEvents ImageRight As System.Windows.Forms.PictureBox
	Public WithEvents lblSuggestions As System.Windows.Forms.Label
	Public WithEvents lblAuthor As System.Windows.Forms.Label
	Public WithEvents lblRevisionAndDate As System.Windows.Forms.Label
	Public WithEvents lblProgramName As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip
        Me.imageWebSite = New System.Windows.Forms.PictureBox
        Me.lblWebSite = New System.Windows.Forms.LinkLabel
        Me.cmdOpenFolderExe = New System.Windows.Forms.Button
        Me.cmdOpenFolderDatabase = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblPhone = New System.Windows.Forms.Label
        Me.lblWebSiteHeader = New System.Windows.Forms.Label
        Me.lblEmailHeader = New System.Windows.Forms.Label
        Me.lblDonation = New System.Windows.Forms.Label
        Me.lblDatabaseFolder = New System.Windows.Forms.Label
        Me.ImageLeft = New System.Windows.Forms.PictureBox
        Me.ImageRight = New System.Windows.Forms.PictureBox
        Me.lblSuggestions = New System.Windows.Forms.Label
        Me.lblAuthor = New System.Windows.Forms.Label
        Me.lblRevisionAndDate = New System.Windows.Forms.Label
        Me.lblProgramName = New System.Windows.Forms.Label
        Me.lblEmailAddress = New System.Windows.Forms.LinkLabel
        CType(Me.imageWebSite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imageWebSite
        '
        Me.imageWebSite.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imageWebSite.Image = CType(resources.GetObject("imageWebSite.Image"), System.Drawing.Image)
        Me.imageWebSite.Location = New System.Drawing.Point(283, 212)
        Me.imageWebSite.Margin = New System.Windows.Forms.Padding(4)
        Me.imageWebSite.Name = "imageWebSite"
        Me.imageWebSite.Size = New System.Drawing.Size(175, 22)
        Me.imageWebSite.TabIndex = 13
        Me.imageWebSite.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imageWebSite, "Sample Square Dance Resource Net")
        '
        'lblWebSite
        '
        Me.lblWebSite.AutoSize = True
        Me.lblWebSite.BackColor = System.Drawing.SystemColors.Window
        Me.lblWebSite.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebSite.Location = New System.Drawing.Point(279, 177)
        Me.lblWebSite.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWebSite.Name = "lblWebSite"
        Me.lblWebSite.Size = New System.Drawing.Size(102, 21)
        Me.lblWebSite.TabIndex = 20
        Me.lblWebSite.TabStop = True
        Me.lblWebSite.Text = "lblWebSite"
        Me.ToolTip1.SetToolTip(Me.lblWebSite, "Sample Square Dance Resource Net")
        '
        'cmdOpenFolderExe
        '
        Me.cmdOpenFolderExe.Location = New System.Drawing.Point(21, 455)
        Me.cmdOpenFolderExe.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOpenFolderExe.Name = "cmdOpenFolderExe"
        Me.cmdOpenFolderExe.Size = New System.Drawing.Size(159, 31)
        Me.cmdOpenFolderExe.TabIndex = 22
        Me.cmdOpenFolderExe.Text = "Open EXE Folder"
        Me.cmdOpenFolderExe.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdOpenFolderExe, "Open folder containing Exe file")
        Me.cmdOpenFolderExe.UseVisualStyleBackColor = True
        '
        'cmdOpenFolderDatabase
        '
        Me.cmdOpenFolderDatabase.Location = New System.Drawing.Point(192, 455)
        Me.cmdOpenFolderDatabase.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOpenFolderDatabase.Name = "cmdOpenFolderDatabase"
        Me.cmdOpenFolderDatabase.Size = New System.Drawing.Size(197, 31)
        Me.cmdOpenFolderDatabase.TabIndex = 23
        Me.cmdOpenFolderDatabase.Text = "Open Database Folder"
        Me.cmdOpenFolderDatabase.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdOpenFolderDatabase, "Open folder containing databases")
        Me.cmdOpenFolderDatabase.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(513, 455)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(108, 31)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'lblAddress
        '
        Me.lblAddress.BackColor = System.Drawing.SystemColors.Window
        Me.lblAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAddress.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblAddress.Location = New System.Drawing.Point(76, 245)
        Me.lblAddress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAddress.Size = New System.Drawing.Size(492, 21)
        Me.lblAddress.TabIndex = 12
        Me.lblAddress.Text = "P.O. BOX 100,  ANYTOWN, CA. 00000-0000"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPhone
        '
        Me.lblPhone.BackColor = System.Drawing.SystemColors.Window
        Me.lblPhone.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhone.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPhone.Location = New System.Drawing.Point(111, 266)
        Me.lblPhone.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhone.Size = New System.Drawing.Size(428, 21)
        Me.lblPhone.TabIndex = 11
        Me.lblPhone.Text = "555-555-0100 (mobile)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblWebSiteHeader
        '
        Me.lblWebSiteHeader.BackColor = System.Drawing.SystemColors.Window
        Me.lblWebSiteHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWebSiteHeader.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebSiteHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWebSiteHeader.Location = New System.Drawing.Point(160, 177)
        Me.lblWebSiteHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWebSiteHeader.Name = "lblWebSiteHeader"
        Me.lblWebSiteHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWebSiteHeader.Size = New System.Drawing.Size(119, 21)
        Me.lblWebSiteHeader.TabIndex = 10
        Me.lblWebSiteHeader.Text = "Web site:"
        Me.lblWebSiteHeader.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEmailHeader
        '
        Me.lblEmailHeader.BackColor = System.Drawing.SystemColors.Window
        Me.lblEmailHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailHeader.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmailHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailHeader.Location = New System.Drawing.Point(160, 148)
        Me.lblEmailHeader.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEmailHeader.Name = "lblEmailHeader"
        Me.lblEmailHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailHeader.Size = New System.Drawing.Size(119, 21)
        Me.lblEmailHeader.TabIndex = 9
        Me.lblEmailHeader.Text = "E-mail:"
        Me.lblEmailHeader.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDonation
        '
        Me.lblDonation.BackColor = System.Drawing.SystemColors.Window
        Me.lblDonation.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDonation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDonation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDonation.Location = New System.Drawing.Point(188, 364)
        Me.lblDonation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDonation.Name = "lblDonation"
        Me.lblDonation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDonation.Size = New System.Drawing.Size(252, 21)
        Me.lblDonation.TabIndex = 4
        Me.lblDonation.Text = "Program price =  $50 USD"
        Me.lblDonation.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDatabaseFolder
        '
        Me.lblDatabaseFolder.BackColor = System.Drawing.Color.Transparent
        Me.lblDatabaseFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDatabaseFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDatabaseFolder.Location = New System.Drawing.Point(21, 423)
        Me.lblDatabaseFolder.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDatabaseFolder.Name = "lblDatabaseFolder"
        Me.lblDatabaseFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatabaseFolder.Size = New System.Drawing.Size(597, 28)
        Me.lblDatabaseFolder.TabIndex = 5
        Me.lblDatabaseFolder.Text = "lblDatabaseFolder"
        Me.lblDatabaseFolder.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ImageLeft
        '
        Me.ImageLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageLeft.Image = CType(resources.GetObject("ImageLeft.Image"), System.Drawing.Image)
        Me.ImageLeft.Location = New System.Drawing.Point(11, 236)
        Me.ImageLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.ImageLeft.Name = "ImageLeft"
        Me.ImageLeft.Size = New System.Drawing.Size(43, 39)
        Me.ImageLeft.TabIndex = 14
        Me.ImageLeft.TabStop = False
        '
        'ImageRight
        '
        Me.ImageRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageRight.Image = CType(resources.GetObject("ImageRight.Image"), System.Drawing.Image)
        Me.ImageRight.Location = New System.Drawing.Point(576, 236)
        Me.ImageRight.Margin = New System.Windows.Forms.Padding(4)
        Me.ImageRight.Name = "ImageRight"
        Me.ImageRight.Size = New System.Drawing.Size(43, 39)
        Me.ImageRight.TabIndex = 15
        Me.ImageRight.TabStop = False
        '
        'lblSuggestions
        '
        Me.lblSuggestions.BackColor = System.Drawing.SystemColors.Window
        Me.lblSuggestions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSuggestions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSuggestions.Location = New System.Drawing.Point(164, 315)
        Me.lblSuggestions.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSuggestions.Name = "lblSuggestions"
        Me.lblSuggestions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSuggestions.Size = New System.Drawing.Size(304, 41)
        Me.lblSuggestions.TabIndex = 3
        Me.lblSuggestions.Text = "Comments and suggestions for future improvements are appreciated."
        Me.lblSuggestions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAuthor
        '
        Me.lblAuthor.BackColor = System.Drawing.SystemColors.Window
        Me.lblAuthor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAuthor.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAuthor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblAuthor.Location = New System.Drawing.Point(219, 108)
        Me.lblAuthor.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAuthor.Size = New System.Drawing.Size(171, 21)
        Me.lblAuthor.TabIndex = 2
        Me.lblAuthor.Text = "by Sample Author"
        Me.lblAuthor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRevisionAndDate
        '
        Me.lblRevisionAndDate.AutoSize = True
        Me.lblRevisionAndDate.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRevisionAndDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRevisionAndDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRevisionAndDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRevisionAndDate.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblRevisionAndDate.Location = New System.Drawing.Point(247, 39)
        Me.lblRevisionAndDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRevisionAndDate.Name = "lblRevisionAndDate"
        Me.lblRevisionAndDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRevisionAndDate.Size = New System.Drawing.Size(157, 22)
        Me.lblRevisionAndDate.TabIndex = 1
        Me.lblRevisionAndDate.Text = "lblRevisionAndDate"
        Me.lblRevisionAndDate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblProgramName
        '
        Me.lblProgramName.AutoSize = True
        Me.lblProgramName.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblProgramName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProgramName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgramName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgramName.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblProgramName.Location = New System.Drawing.Point(192, 11)
        Me.lblProgramName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProgramName.Name = "lblProgramName"
        Me.lblProgramName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgramName.Size = New System.Drawing.Size(361, 27)
        Me.lblProgramName.TabIndex = 0
        Me.lblProgramName.Text = "Square Rotation Program (SQROT) "
        Me.lblProgramName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.AutoSize = True
        Me.lblEmailAddress.BackColor = System.Drawing.SystemColors.Window
        Me.lblEmailAddress.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmailAddress.Location = New System.Drawing.Point(279, 148)
        Me.lblEmailAddress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(130, 21)
        Me.lblEmailAddress.TabIndex = 21
        Me.lblEmailAddress.TabStop = True
        Me.lblEmailAddress.Text = "author@squaredance.example"
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(637, 501)
        Me.Controls.Add(Me.cmdOpenFolderDatabase)
        Me.Controls.Add(Me.cmdOpenFolderExe)
        Me.Controls.Add(Me.lblEmailAddress)
        Me.Controls.Add(Me.lblWebSite)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.lblPhone)
        Me.Controls.Add(Me.imageWebSite)
        Me.Controls.Add(Me.lblWebSiteHeader)
        Me.Controls.Add(Me.lblEmailHeader)
        Me.Controls.Add(Me.lblDonation)
        Me.Controls.Add(Me.lblDatabaseFolder)
        Me.Controls.Add(Me.ImageLeft)
        Me.Controls.Add(Me.ImageRight)
        Me.Controls.Add(Me.lblSuggestions)
        Me.Controls.Add(Me.lblAuthor)
        Me.Controls.Add(Me.lblRevisionAndDate)
        Me.Controls.Add(Me.lblProgramName)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(275, 88)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About Square Rotation Program (SQROT)"
        CType(Me.imageWebSite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lblEmailAddress As System.Windows.Forms.LinkLabel
    Friend WithEvents lblWebSite As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdOpenFolderExe As System.Windows.Forms.Button
    Friend WithEvents cmdOpenFolderDatabase As System.Windows.Forms.Button
#End Region
End Class
End Namespace
