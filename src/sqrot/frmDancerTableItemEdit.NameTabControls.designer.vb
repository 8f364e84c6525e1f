Namespace sqrot
Partial Class frmDancerTableItemEdit
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents cmdNotes As System.Windows.Forms.Button
    Public WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents cmdFlags As System.Windows.Forms.Button
    Public WithEvents lblFlags As System.Windows.Forms.Label
    Public WithEvents FieldImageFlags As System.Windows.Forms.PictureBox
    Public WithEvents FieldImageNotes As System.Windows.Forms.PictureBox
    Public WithEvents chkOkWithSingle As System.Windows.Forms.CheckBox
    Public WithEvents frameAttributes As System.Windows.Forms.GroupBox
    Public WithEvents optIn3Out1 As System.Windows.Forms.RadioButton
    Public WithEvents optIn2Out1 As System.Windows.Forms.RadioButton
    Public WithEvents optIn1Out1 As System.Windows.Forms.RadioButton
    Public WithEvents optAlwaysAvailable As System.Windows.Forms.RadioButton
    Public WithEvents chkSquareOne As System.Windows.Forms.CheckBox
    Public WithEvents lblF9 As System.Windows.Forms.Label
    Public WithEvents FieldImageAttributes As System.Windows.Forms.PictureBox
    Public WithEvents lblF6 As System.Windows.Forms.Label
    Public WithEvents lblF7 As System.Windows.Forms.Label
    Public WithEvents lblF8 As System.Windows.Forms.Label
    Public WithEvents lblF5 As System.Windows.Forms.Label
    Public WithEvents txtTag As System.Windows.Forms.TextBox
    Public WithEvents txtCoupleName As System.Windows.Forms.TextBox
    Public WithEvents txtLongName As System.Windows.Forms.TextBox
    Public WithEvents txtLastName As System.Windows.Forms.TextBox
    Public WithEvents txtFirstName As System.Windows.Forms.TextBox
    Public WithEvents comboPartnerList As System.Windows.Forms.ComboBox
    Public WithEvents ToolbarRole As System.Windows.Forms.ToolStrip
    Public WithEvents ToolbarCategory As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdPartnerSort As System.Windows.Forms.Button
    Friend WithEvents cmdPartnerClear As System.Windows.Forms.Button
    Friend WithEvents cmdPartnerEdit As System.Windows.Forms.Button
    Friend WithEvents cmdCoupleNameSwap As System.Windows.Forms.Button
    Friend WithEvents cmdCoupleNameClear As System.Windows.Forms.Button
    Friend WithEvents cmdCoupleNameDefault As System.Windows.Forms.Button
    Public WithEvents lblHelpTag As System.Windows.Forms.Label
    Public WithEvents FieldImageTag As System.Windows.Forms.PictureBox
    Public WithEvents FieldImageFirstName As System.Windows.Forms.PictureBox
    Public WithEvents lblHeaderTag As System.Windows.Forms.Label
    Public WithEvents lblCategory As System.Windows.Forms.Label
    Public WithEvents lblRole As System.Windows.Forms.Label
    Public WithEvents lblHeaderCoupleName As System.Windows.Forms.Label
    Public WithEvents lblHeaderLongName As System.Windows.Forms.Label
    Public WithEvents lblLastNameHeader As System.Windows.Forms.Label
    Public WithEvents lblHeaderFirstName As System.Windows.Forms.Label
    Public WithEvents lblHeaderPartner As System.Windows.Forms.Label
    Public WithEvents comboEmail2Type As System.Windows.Forms.ComboBox
    Public WithEvents comboEmail1Type As System.Windows.Forms.ComboBox
    Public WithEvents comboPhone2Type As System.Windows.Forms.ComboBox
    Public WithEvents comboPhone1Type As System.Windows.Forms.ComboBox
    Public WithEvents txtEmail2 As System.Windows.Forms.TextBox
    Public WithEvents txtPhone1 As System.Windows.Forms.TextBox
End Class
End Namespace
