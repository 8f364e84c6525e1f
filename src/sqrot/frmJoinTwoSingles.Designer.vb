Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJoinTwoSingles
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
	Public WithEvents txtCoupleName As System.Windows.Forms.TextBox
	Public WithEvents lblHeaderCoupleName As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJoinTwoSingles))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip()
        Me.cmdCoupleNameSwap = New System.Windows.Forms.Button()
        Me.cmdCoupleNameDefault = New System.Windows.Forms.Button()
        Me.txtCoupleName = New System.Windows.Forms.TextBox()
        Me.lblHeaderCoupleName = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblDancerName = New System.Windows.Forms.Label()
        Me.lblSelect = New System.Windows.Forms.Label()
        Me.PictureRole = New System.Windows.Forms.PictureBox()
        Me.lblRequired = New System.Windows.Forms.Label()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.EmptyImageList = New System.Windows.Forms.ImageList()
        Me.optSingles = New System.Windows.Forms.RadioButton()
        Me.optAll = New System.Windows.Forms.RadioButton()
        Me.lblSameRole = New System.Windows.Forms.Label()
        CType(Me.PictureRole, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCoupleNameSwap
        '
        Me.cmdCoupleNameSwap.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCoupleNameSwap.Location = New System.Drawing.Point(517, 325)
        Me.cmdCoupleNameSwap.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCoupleNameSwap.Name = "cmdCoupleNameSwap"
        Me.cmdCoupleNameSwap.Size = New System.Drawing.Size(32, 28)
        Me.cmdCoupleNameSwap.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.cmdCoupleNameSwap, "Swap order of names")
        Me.cmdCoupleNameSwap.UseVisualStyleBackColor = False
        '
        'cmdCoupleNameDefault
        '
        Me.cmdCoupleNameDefault.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCoupleNameDefault.Location = New System.Drawing.Point(557, 325)
        Me.cmdCoupleNameDefault.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCoupleNameDefault.Name = "cmdCoupleNameDefault"
        Me.cmdCoupleNameDefault.Size = New System.Drawing.Size(32, 28)
        Me.cmdCoupleNameDefault.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.cmdCoupleNameDefault, "Use default couple name")
        Me.cmdCoupleNameDefault.UseVisualStyleBackColor = False
        '
        'txtCoupleName
        '
        Me.txtCoupleName.AcceptsReturn = True
        Me.txtCoupleName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCoupleName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCoupleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCoupleName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCoupleName.Location = New System.Drawing.Point(126, 320)
        Me.txtCoupleName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCoupleName.MaxLength = 0
        Me.txtCoupleName.Name = "txtCoupleName"
        Me.txtCoupleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCoupleName.Size = New System.Drawing.Size(332, 26)
        Me.txtCoupleName.TabIndex = 10
        Me.txtCoupleName.Text = "txtCoupleName"
        '
        'lblHeaderCoupleName
        '
        Me.lblHeaderCoupleName.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderCoupleName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderCoupleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderCoupleName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderCoupleName.Location = New System.Drawing.Point(9, 323)
        Me.lblHeaderCoupleName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderCoupleName.Name = "lblHeaderCoupleName"
        Me.lblHeaderCoupleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderCoupleName.Size = New System.Drawing.Size(109, 27)
        Me.lblHeaderCoupleName.TabIndex = 9
        Me.lblHeaderCoupleName.Text = "Couple Name"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(350, 397)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(108, 29)
        Me.cmdOK.TabIndex = 25
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(481, 397)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(108, 29)
        Me.cmdCancel.TabIndex = 26
        Me.cmdCancel.Text = " &Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblDancerName
        '
        Me.lblDancerName.AutoSize = True
        Me.lblDancerName.BackColor = System.Drawing.Color.Transparent
        Me.lblDancerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDancerName.Location = New System.Drawing.Point(190, 11)
        Me.lblDancerName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDancerName.Name = "lblDancerName"
        Me.lblDancerName.Size = New System.Drawing.Size(194, 29)
        Me.lblDancerName.TabIndex = 27
        Me.lblDancerName.Text = "lblDancerName"
        '
        'lblSelect
        '
        Me.lblSelect.AutoSize = True
        Me.lblSelect.BackColor = System.Drawing.Color.Transparent
        Me.lblSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelect.Location = New System.Drawing.Point(16, 15)
        Me.lblSelect.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(175, 20)
        Me.lblSelect.TabIndex = 28
        Me.lblSelect.Text = "Select a Partner for"
        '
        'PictureRole
        '
        Me.PictureRole.Image = CType(resources.GetObject("PictureRole.Image"), System.Drawing.Image)
        Me.PictureRole.InitialImage = Nothing
        Me.PictureRole.Location = New System.Drawing.Point(579, 15)
        Me.PictureRole.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureRole.Name = "PictureRole"
        Me.PictureRole.Size = New System.Drawing.Size(21, 20)
        Me.PictureRole.TabIndex = 30
        Me.PictureRole.TabStop = False
        '
        'lblRequired
        '
        Me.lblRequired.AutoSize = True
        Me.lblRequired.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblRequired.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRequired.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRequired.ForeColor = System.Drawing.Color.Red
        Me.lblRequired.Location = New System.Drawing.Point(128, 354)
        Me.lblRequired.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRequired.Name = "lblRequired"
        Me.lblRequired.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRequired.Size = New System.Drawing.Size(295, 25)
        Me.lblRequired.TabIndex = 31
        Me.lblRequired.Text = " Couple name must be specified "
        '
        'GridControl1
        '
        Me.GridControl1.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.GridControl1.Location = New System.Drawing.Point(13, 112)
        Me.GridControl1.LookAndFeel.SkinName = "Seven Classic"
        Me.GridControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.GridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(576, 201)
        Me.GridControl1.TabIndex = 44
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.EvenRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridView1.Appearance.EvenRow.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridView1.Appearance.EvenRow.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridView1.Appearance.EvenRow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GridView1.Appearance.EvenRow.Options.UseBackColor = True
        Me.GridView1.Appearance.EvenRow.Options.UseBorderColor = True
        Me.GridView1.Appearance.EvenRow.Options.UseForeColor = True
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowSort = False
        Me.GridView1.OptionsView.AllowHtmlDrawHeaders = True
        '
        'EmptyImageList
        '
        Me.EmptyImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.EmptyImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.EmptyImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'optSingles
        '
        Me.optSingles.AutoSize = True
        Me.optSingles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSingles.Location = New System.Drawing.Point(20, 74)
        Me.optSingles.Margin = New System.Windows.Forms.Padding(4)
        Me.optSingles.Name = "optSingles"
        Me.optSingles.Size = New System.Drawing.Size(169, 21)
        Me.optSingles.TabIndex = 45
        Me.optSingles.TabStop = True
        Me.optSingles.Text = "Available Singles Only"
        Me.optSingles.UseVisualStyleBackColor = True
        '
        'optAll
        '
        Me.optAll.AutoSize = True
        Me.optAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAll.Location = New System.Drawing.Point(20, 53)
        Me.optAll.Margin = New System.Windows.Forms.Padding(4)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(101, 21)
        Me.optAll.TabIndex = 46
        Me.optAll.TabStop = True
        Me.optAll.Text = "All Dancers"
        Me.optAll.UseVisualStyleBackColor = True
        '
        'lblSameRole
        '
        Me.lblSameRole.AutoSize = True
        Me.lblSameRole.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSameRole.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSameRole.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSameRole.ForeColor = System.Drawing.Color.Red
        Me.lblSameRole.Location = New System.Drawing.Point(128, 442)
        Me.lblSameRole.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSameRole.Name = "lblSameRole"
        Me.lblSameRole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSameRole.Size = New System.Drawing.Size(410, 25)
        Me.lblSameRole.TabIndex = 47
        Me.lblSameRole.Text = " Selected dancer can not have the same Role "
        '
        'frmJoinTwoSingles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(615, 527)
        Me.Controls.Add(Me.lblSameRole)
        Me.Controls.Add(Me.optAll)
        Me.Controls.Add(Me.optSingles)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.lblRequired)
        Me.Controls.Add(Me.PictureRole)
        Me.Controls.Add(Me.lblSelect)
        Me.Controls.Add(Me.lblDancerName)
        Me.Controls.Add(Me.cmdCoupleNameDefault)
        Me.Controls.Add(Me.cmdCoupleNameSwap)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtCoupleName)
        Me.Controls.Add(Me.lblHeaderCoupleName)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 53)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJoinTwoSingles"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmJoinTwoSingles"
        CType(Me.PictureRole, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdCoupleNameDefault As System.Windows.Forms.Button
    Friend WithEvents cmdCoupleNameSwap As System.Windows.Forms.Button
    Friend WithEvents lblDancerName As System.Windows.Forms.Label
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents PictureRole As System.Windows.Forms.PictureBox
    Public WithEvents lblRequired As System.Windows.Forms.Label
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents EmptyImageList As System.Windows.Forms.ImageList
    Friend WithEvents optSingles As System.Windows.Forms.RadioButton
    Friend WithEvents optAll As System.Windows.Forms.RadioButton
    Public WithEvents lblSameRole As System.Windows.Forms.Label
#End Region
End Class
End Namespace
