Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports System.IO
Imports Microsoft.Win32.Registry
Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.ComponentModel

Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmPreferencesGlobal
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Each control field is assigned in InitializeComponent, which the constructor calls, so every
    ''' one of them is Nothing until construction finishes. ToolTip1 is the only field in this list
    ''' declared without WithEvents, so no method can attach to its events through a Handles clause.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Because the field is WithEvents, any method of this class that names it in a Handles clause
    ''' is wired to whatever control the field holds. Assigning a different control to the field
    ''' detaches those handlers from the old control and attaches them to the new one.
    ''' </summary>
    Public WithEvents comboHotKeyNextTip As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' CheckBox.Checked is a Boolean. If ThreeState is turned on, CheckState can also be
    ''' Indeterminate, and Checked reports True for that state as well as for Checked.
    ''' </summary>
    Public WithEvents chkHotKey As System.Windows.Forms.CheckBox
    Public WithEvents lblHotKeyNextTip As System.Windows.Forms.Label
    Public WithEvents lblHotKeyHelp As System.Windows.Forms.Label
    ''' <summary>
    ''' The digits in the tab page names are only names. A page's position in TabControl1 comes from
    ''' the order of its TabPages collection, not from the number in the field name.
    ''' </summary>
    Public WithEvents TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents frameColorsCards As System.Windows.Forms.GroupBox
    Public WithEvents lblColorReady As System.Windows.Forms.Label
    Public WithEvents lblColorSitout As System.Windows.Forms.Label
    Public WithEvents lblColorAbsent As System.Windows.Forms.Label
    Public WithEvents lblColorMustDance As System.Windows.Forms.Label
    Public WithEvents frameColorsDynamicName As System.Windows.Forms.GroupBox
    Public WithEvents TabPage1 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A TextBox accepts any text, so a folder typed here is not checked for existence by the
    ''' control itself. A cleared box gives an empty string from Text rather than Nothing.
    ''' </summary>
    Public WithEvents txtOutputFolder As System.Windows.Forms.TextBox
    Public WithEvents lblOutputFolder As System.Windows.Forms.Label
    Public WithEvents frameDefaultPathnames As System.Windows.Forms.GroupBox
    Public WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents lblMonetarySymbol As System.Windows.Forms.Label
    Public WithEvents lblFormatDate As System.Windows.Forms.Label
    Public WithEvents lblFormatTime As System.Windows.Forms.Label
    ''' <summary>
    ''' Unless DropDownStyle is DropDownList, the user can type free text into a ComboBox. Code
    ''' reading Text therefore cannot assume the value is one of the listed entries.
    ''' </summary>
    Public WithEvents comboFormatDate As System.Windows.Forms.ComboBox
    Public WithEvents comboFormatTime As System.Windows.Forms.ComboBox
    Public WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Public WithEvents LocalImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' From here on the fields are Friend rather than Public. The class itself is Friend, so both
    ''' kinds can be reached only from code in the same assembly, and the difference has no effect
    ''' outside it.
    ''' </summary>
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdColorValue10 As System.Windows.Forms.Button
    Friend WithEvents cmdColorValue5 As System.Windows.Forms.Button
    Friend WithEvents cmdColorValue4 As System.Windows.Forms.Button
    Friend WithEvents cmdColorValue3 As System.Windows.Forms.Button
    Friend WithEvents cmdColorValue2 As System.Windows.Forms.Button
    Friend WithEvents cmdColorDefault3 As System.Windows.Forms.Button
    Friend WithEvents cmdColorDefault1 As System.Windows.Forms.Button
    Friend WithEvents cmdOutputFolderBrowse As System.Windows.Forms.Button
    ''' <summary>
    ''' A ComboBox reports SelectedIndex -1 and SelectedItem Nothing when no entry is chosen. Any
    ''' code that reads the selection has to allow for that case.
    ''' </summary>
    Friend WithEvents ComboCurrency As System.Windows.Forms.ComboBox
    Friend WithEvents lblDateExample As System.Windows.Forms.Label
    Friend WithEvents lblTimeExample As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' What the user picks here can be compared with OrigCoupleDelimiter, which holds the delimiter
    ''' captured when this form instance was built.
    ''' </summary>
    Friend WithEvents ComboCoupleDelimiter As System.Windows.Forms.ComboBox
    Friend WithEvents lblCoupleDelimiter As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCheckForUpdates As System.Windows.Forms.ComboBox
    Friend WithEvents lblCheckForUpdates As System.Windows.Forms.Label
    Friend WithEvents lblLimitOptimizationSeconds As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown holds a Decimal Value that must stay between Minimum and Maximum. Typed input
    ''' outside that range is pulled back to the nearest limit, but setting Value in code to an
    ''' out-of-range number throws ArgumentOutOfRangeException. Any stored setting loaded into one
    ''' of these controls must therefore be within range first.
    ''' </summary>
    Friend WithEvents UpDownLimitOptimization As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLimitOptimizationHeader As System.Windows.Forms.Label
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents chkOnExitCompactDatabase As System.Windows.Forms.CheckBox
    Friend WithEvents lblCompactDatabaseHelp As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupAttributes As System.Windows.Forms.GroupBox
    Friend WithEvents chkSetFourCouplesOut As System.Windows.Forms.CheckBox
    Friend WithEvents UpDownLimitSquares As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkLimitSquares As System.Windows.Forms.CheckBox
    Friend WithEvents frameAngels As System.Windows.Forms.GroupBox
    Friend WithEvents chkAngelsWillSitout As System.Windows.Forms.CheckBox
    Friend WithEvents chkAngelsEvenDistribution As System.Windows.Forms.CheckBox
    Friend WithEvents FieldImageAngels As System.Windows.Forms.PictureBox
    Friend WithEvents frameStudents As System.Windows.Forms.GroupBox
    Friend WithEvents chkStudentsMustDance As System.Windows.Forms.CheckBox
    Friend WithEvents chkStudentsEvenDistribution As System.Windows.Forms.CheckBox
    Friend WithEvents FieldImageStudents As System.Windows.Forms.PictureBox
    Friend WithEvents cmdColorsGrid As System.Windows.Forms.Button
    Friend WithEvents cmdColorsToolbar As System.Windows.Forms.Button
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents comboScannerTerminator As System.Windows.Forms.ComboBox
    Friend WithEvents lblScannerTerminatorHeader As System.Windows.Forms.Label
    ''' <summary>
    ''' Like the other NumericUpDown fields, this control's Value is a Decimal. Code that needs an
    ''' Integer must convert it explicitly, and a non-zero DecimalPlaces would allow fractional
    ''' values.
    ''' </summary>
    Friend WithEvents UpDownPopupFadeOut As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPopupFadeOutHeader As System.Windows.Forms.Label
    Friend WithEvents chkScannerAlwaysOn As System.Windows.Forms.CheckBox
    Friend WithEvents lblScannerAlwaysOnHelp As System.Windows.Forms.Label
    Friend WithEvents cmdFadeOutMax As System.Windows.Forms.Button
    Friend WithEvents cmdFadeOutMin As System.Windows.Forms.Button
    Friend WithEvents lblFadeOutTo As System.Windows.Forms.Label
    Friend WithEvents lblHidden As System.Windows.Forms.Label
    Friend WithEvents cmdIgnoreInNOutMMax As System.Windows.Forms.Button
    Friend WithEvents cmdIgnoreInNOutMMin As System.Windows.Forms.Button
    Friend WithEvents lblIgnoreInNOutMTo As System.Windows.Forms.Label
    Friend WithEvents lblIgnoreInNOutMSeconds As System.Windows.Forms.Label
    Friend WithEvents UpDownIgnoreInNOutM As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblIgnoreInNOutM As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdScannerFont As System.Windows.Forms.Button
    Friend WithEvents lblScannerPopupSampleText As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblHelpAngelsWillSitout As System.Windows.Forms.Label
    Friend WithEvents lblHelpStudentsMustDance As System.Windows.Forms.Label
    Friend WithEvents lblCoupleDelimiterExample As System.Windows.Forms.Label
    Friend WithEvents cmdColorValue6 As System.Windows.Forms.Button
    Friend WithEvents lblColorOutNext As System.Windows.Forms.Label
    Friend WithEvents comboScannerDefaultAction As System.Windows.Forms.ComboBox
    Friend WithEvents lblScannerDefaultAction As System.Windows.Forms.Label
    Friend WithEvents frameDancerInfo As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowPaid As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowVaccinated As System.Windows.Forms.CheckBox
    Friend WithEvents lblPopupLocation As System.Windows.Forms.Label
    Friend WithEvents ComboPopupLocation As System.Windows.Forms.ComboBox
    Friend WithEvents ComboHotKeyStarTipB As System.Windows.Forms.ComboBox
    Friend WithEvents lblHotKeyStarTipB As System.Windows.Forms.Label
    Friend WithEvents ComboHotKeyStarTipA As System.Windows.Forms.ComboBox
    Friend WithEvents lblHotKeyStarTipA As System.Windows.Forms.Label
    Friend WithEvents ComboHotKeyStarTipC As System.Windows.Forms.ComboBox
    Friend WithEvents lblHotKeyStarTipC As System.Windows.Forms.Label
    Friend WithEvents lblAutoClose2 As System.Windows.Forms.Label
    Friend WithEvents UpDownTipDispAutoClose As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAutoClose1 As System.Windows.Forms.Label
    Friend WithEvents chkTipDispAutoClose As System.Windows.Forms.CheckBox
    Friend WithEvents cmdTipDispMax As System.Windows.Forms.Button
    Friend WithEvents cmdTipDispMin As System.Windows.Forms.Button
    Friend WithEvents lblTipDispTo As System.Windows.Forms.Label

#Region "Constants"
    'registry entries
    Private Const REG_PREFERENCES_TAB_TO_SHOW As String = "PreferencesTabToShow"

    'TabToShow values
    Public Const PREFERENCES_TAB_TIP_GENERATION As Integer = 0
    ''' <summary>
    ''' Nothing ties these numbers to the tab order in TabControl1, so they must be kept in step by
    ''' hand if tabs are added, removed or reordered.
    ''' </summary>
    Public Const PREFERENCES_TAB_FOLDERS As Integer = 3
#End Region

#Region "Variables - file scope"
    ''' <summary>
    ''' Public so the caller can pick the tab before showing the form. By default the form opens on
    ''' PREFERENCES_TAB_TIP_GENERATION.
    ''' </summary>
    Public TabToShow As Integer = PREFERENCES_TAB_TIP_GENERATION
    ''' <summary>
    ''' Both change flags start False on every new instance, because field initializers run each
    ''' time the form is constructed. Nothing carries over from an earlier showing of the dialog
    ''' unless the same instance is shown again.
    ''' </summary>
    Private CurrencyChangedFlag As Boolean = False
    Private FormatChangedFlag As Boolean = False
    ''' <summary>
    ''' Starts True, unlike the other flags, which start False.
    ''' </summary>
    Private LoadIpFlag As Boolean = True
    ''' <summary>
    ''' Like LoadIpFlag, this flag starts True on each new instance. Only constructing another form
    ''' resets it to that starting value.
    ''' </summary>
    Private ThisFormFtt As Boolean = True
    ''' <summary>
    ''' Field initializers run when the form is constructed, before InitializeComponent, so this
    ''' holds the delimiter in effect before any edit made in this dialog.
    ''' </summary>
    Private OrigCoupleDelimiter As String = SQROTX.CoupleDelimiter
#End Region

    ''' <summary>
    ''' Tells the debugger to step over the constructor, which only builds the designer controls.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' When Dispose is called from the finalizer, Disposing is False and the components may
        ' already be finalized, so they are disposed only on an explicit Dispose.
        If Disposing Then
            ' components is Nothing when the designer created nothing that needs disposing.
            If Not (components Is Nothing) Then
                ' This call disposes every component registered in the container. Child controls
                ' are not released here; the base Form disposal below disposes the controls held
                ' in its Controls collection, including the tab pages and everything placed on
                ' them.
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always releases its own resources, whatever the
        ' value of Disposing.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
