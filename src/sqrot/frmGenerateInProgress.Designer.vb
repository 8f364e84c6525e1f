Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmGenerateInProgress
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblMixType As System.Windows.Forms.Label
    Friend WithEvents lblBestSoFar As System.Windows.Forms.Label
    Friend WithEvents lblTimeElapsedCaption As System.Windows.Forms.Label
    Friend WithEvents lblTimeElapsed As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblMixType = New System.Windows.Forms.Label
        Me.lblBestSoFar = New System.Windows.Forms.Label
        Me.lblTimeElapsedCaption = New System.Windows.Forms.Label
        Me.lblTimeElapsed = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblMixType
        '
        Me.lblMixType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblMixType.Location = New System.Drawing.Point(12, 12)
        Me.lblMixType.Name = "lblMixType"
        Me.lblMixType.Size = New System.Drawing.Size(256, 20)
        Me.lblMixType.Text = " Preparing... "
        Me.lblMixType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBestSoFar
        '
        Me.lblBestSoFar.Location = New System.Drawing.Point(12, 40)
        Me.lblBestSoFar.Name = "lblBestSoFar"
        Me.lblBestSoFar.Size = New System.Drawing.Size(256, 20)
        Me.lblBestSoFar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTimeElapsedCaption
        '
        Me.lblTimeElapsedCaption.Location = New System.Drawing.Point(12, 68)
        Me.lblTimeElapsedCaption.Name = "lblTimeElapsedCaption"
        Me.lblTimeElapsedCaption.Size = New System.Drawing.Size(128, 20)
        Me.lblTimeElapsedCaption.Text = "Time elapsed:"
        Me.lblTimeElapsedCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTimeElapsed
        '
        Me.lblTimeElapsed.Location = New System.Drawing.Point(144, 68)
        Me.lblTimeElapsed.Name = "lblTimeElapsed"
        Me.lblTimeElapsed.Size = New System.Drawing.Size(124, 20)
        Me.lblTimeElapsed.Text = "0:00"
        Me.lblTimeElapsed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmGenerateInProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMixType)
        Me.Controls.Add(Me.lblBestSoFar)
        Me.Controls.Add(Me.lblTimeElapsedCaption)
        Me.Controls.Add(Me.lblTimeElapsed)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGenerateInProgress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmGenerateInProgress"
        Me.ClientSize = New System.Drawing.Size(280, 100)
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
