Namespace sqrot
Partial Class frmDancerTableItemEdit
    Inherits System.Windows.Forms.Form

    Public WithEvents txtPhone2 As System.Windows.Forms.TextBox
    Public WithEvents txtEmail1 As System.Windows.Forms.TextBox
    Public WithEvents comboStateList As System.Windows.Forms.ComboBox
    Public WithEvents comboCountryList As System.Windows.Forms.ComboBox
    Public WithEvents txtAddress As System.Windows.Forms.TextBox
    Public WithEvents txtCity As System.Windows.Forms.TextBox
    Public WithEvents txtPostalCode As System.Windows.Forms.TextBox
    Friend WithEvents cmdEmail1 As System.Windows.Forms.Button
    Friend WithEvents cmdEmail2 As System.Windows.Forms.Button
    Friend WithEvents cmdAddressEdit As System.Windows.Forms.Button
    Friend WithEvents cmdCountryClear As System.Windows.Forms.Button
    Friend WithEvents cmdStateClear As System.Windows.Forms.Button
    Friend WithEvents cmdCopyContactFromPartner As System.Windows.Forms.Button
    Friend WithEvents cmdCountrySort As System.Windows.Forms.Button
    Public WithEvents FieldImagePhone As System.Windows.Forms.PictureBox
    Public WithEvents FieldImageAddress As System.Windows.Forms.PictureBox
    Public WithEvents lblHeaderEmail2 As System.Windows.Forms.Label
    Public WithEvents lblHeaderEmail1 As System.Windows.Forms.Label
    Public WithEvents lblHeaderPhone1 As System.Windows.Forms.Label
    Public WithEvents lblHeaderPostalCode As System.Windows.Forms.Label
    Public WithEvents lblHeaderAddress As System.Windows.Forms.Label
    Public WithEvents lblHeaderCity As System.Windows.Forms.Label
    Public WithEvents lblHeaderState As System.Windows.Forms.Label
    Public WithEvents lblHeaderCountry As System.Windows.Forms.Label
    Public WithEvents lblHeaderPhone2 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents ComboPreferredRole As System.Windows.Forms.ComboBox
    Public WithEvents lblPreferredRole As System.Windows.Forms.Label
    Public WithEvents optIn1Out2 As System.Windows.Forms.RadioButton
    Public WithEvents lblF10 As System.Windows.Forms.Label
    Public WithEvents optIn1Out3 As System.Windows.Forms.RadioButton
    Public WithEvents lblF11 As System.Windows.Forms.Label
    Public WithEvents lblF12 As System.Windows.Forms.Label
    Public WithEvents optIn2Out2 As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cmdAddAvoidPartners As System.Windows.Forms.Button
    Friend WithEvents cmdAddPreferPartners As System.Windows.Forms.Button
    Public WithEvents txtShortName As System.Windows.Forms.TextBox
    Public WithEvents lblHeaderShortName As System.Windows.Forms.Label
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdAddAvoidDancers As System.Windows.Forms.Button
    Friend WithEvents cmdAddPreferDancers As System.Windows.Forms.Button
    Friend WithEvents lblPreferencesHelp As System.Windows.Forms.Label
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents lblGlobalId As System.Windows.Forms.Label
    Friend WithEvents cmdGlobalId As System.Windows.Forms.Button
    Friend WithEvents lblPreferPartners As System.Windows.Forms.Label
    Friend WithEvents PictureBoxPreferPartner As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxAvoidPartner As System.Windows.Forms.PictureBox
    Friend WithEvents lblAvoidPartners As System.Windows.Forms.Label
    Friend WithEvents cmdRemoveAvoidDancers As System.Windows.Forms.Button
    Friend WithEvents cmdRemovePreferDancers As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveAvoidPartners As System.Windows.Forms.Button
End Class
End Namespace
