Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmDancerTableItemEdit
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' DebuggerNonUserCode keeps the debugger from stepping into this constructor. Every control
    ''' field below stays Nothing until InitializeComponent returns, so no code that touches a
    ''' control may run ahead of that call.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. When the finalizer runs
        ' with Disposing False, other objects may already have been collected.
        If Disposing Then
            ' components stays Nothing when the designer created no container-owned components, so
            ' this check avoids a NullReferenceException.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the window handle and the child controls are
        ' released whether or not components existed.
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A WithEvents field is a property in Visual Basic. Assigning a different control to it
    ''' detaches the Handles methods from the old control and attaches them to the new one.
    ''' Assigning Nothing leaves them unwired.
    ''' </summary>
    Public WithEvents lblLastUpdated As System.Windows.Forms.Label
    Public WithEvents PanelLastUpdated As System.Windows.Forms.Panel
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Public WithEvents TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents cmdRemovePreferPartners As System.Windows.Forms.Button
    Friend WithEvents PictureBoxAvoidSquare As System.Windows.Forms.PictureBox
    Friend WithEvents lblAvoidDancers As System.Windows.Forms.Label
    Friend WithEvents PictureBoxPreferSquare As System.Windows.Forms.PictureBox
    Friend WithEvents lblPreferDancers As System.Windows.Forms.Label
    Friend WithEvents GridAvoidDancers As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewAvoidDancers As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridPreferDancers As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewPreferDancers As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridAvoidPartners As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewAvoidPartners As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridPreferPartners As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewPreferPartners As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdCall2 As System.Windows.Forms.Button
    Friend WithEvents cmdCall1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
#End Region

    '+++VERSION 2.91.00+++
    '--- Last Modified:  11/14/2020
    '--- Increase field lengths
    '+++VERSION 2.90.12+++
    '--- Last Modified:  4/2/2020
    '--- Change validation rule for entering partner ID to allow up to 30 digits (if UseGlobalIdFlag is on)
    '+++VERSION 2.90.11+++
    '--- Last Modified: 2/20/2015
    '--- Change location where values are retrieved from the Partner Edit form
    '--- (omit ones marked for deletion)
    '+++VERSION 2.90.10+++
    '--- Last Modified: 10/13/2012
    '--- Save Vaccinated flag when saving the record
    '+++VERSION 2.90.09+++
    '--- Last Modified: 12/21/2011
    '--- Add Vaccinated validation, removed validation when adding or removing things on prefers/avoids
    '+++VERSION 2.90.08+++
    '--- Last Modified: 10/23/2011
    '--- Add Vaccinated flag
    '+++VERSION 2.90.07+++
    '--- Last Modified: 3/15/10
    '--- Change default sort order for changing Avoid Dancers and Avoid Partners to LAST NAME
    '+++VERSION 2.90.06+++
    '--- Last Modified: 2/9/10
    '--- Fix general protection fault error in clsDancerRecord when tblPartner has a record with ID = 0
    '--- by adding check for Id = 0 in JoinPartnerList and exit sub with empty list.
    '+++VERSION 2.90.05+++
    '--- Last Modified: 1/5/10
    '--- Permit overriding formatting checks for partner ID with less that 5 digits (form SqRot.ini setting)
    '+++VERSION 2.90.04+++
    '--- Last Modified: 1/5/10
    '--- Permit overriding formatting checks for partner ID with less that 5 digits (form SqRot.ini setting)
    '+++VERSION 2.90.03+++
    '--- Last Modified: 10/27/08
    '--- Added debug statement before calling IsFieldFocusOk() to set the following SqRotDebug.Log (when DspRowColFlag = 1):
    '---   Me.Text & "; " & ListBoxDisplayResults.SelectedItem
    '+++VERSION 2.90.02+++
    '--- Last Modified: 9/26/08
    '--- Adding call to SMDIChildForm.FormSaveMenuEnable 
    '+++VERSION 2.90.01+++
    '--- Last Modified: 7/21/08
    '--- Permit overriding formatting checks for partner ID with less that 5 digits
    '+++VERSION 2.90.00+++
    '--- Last Modified: 3/23/05
    '--- Add F9 to shortcut keys for setting detail values in avoid/prefer fields for dancers
    '--- Add call to SMDIChildForm.FormNewSetMenu(tToolbarNew, txtTag)
    '+++VERSION 2.85.00+++
    '--- Last Modified: 3/23/05
    '--- Add DataGrid ToolbarPreferPartners to allow user to move/sort/delete display results
    '+++VERSION 2.84.09+++
    '--- Last Modified: 3/2/05 .09
    '--- Make sure focus for toolbar buttons is on the grid (AddHandler statements)
    '+++VERSION 2.84.08+++
    '--- Last Modified: 3/2/05 .08
    '--- Add preference indicator columns
    '+++VERSION 2.84.07+++
    '--- Last Modified: 3/2/05 .07
    '--- Add debug statement
    '+++VERSION 2.84.06+++
    '--- Last Modified: 11/21/03 .06
    '--- Remove classes()
    '--- Rename new()
    '--- Rename Me.Load() as LoadDancer() and add call from IsFormInitialized()
    '--- Remove duplicate call to Initialize() from New() and Show()
    '--- Remove references to AllowShow, BusyLoading flags
    '--- Remove references to DancerHasChangedNow flag
    '--- Remove references to DancerItemId
    '--- Remove references to DancerAfterClose()
    '--- Remove references to InitializeDancerForm InputParameter flag (unknown entity otherwise)
    '+++VERSION 2.84.05+++
    '--- Last Modified: 10/17/03 .05
    '--- Add special handling so that AddAnotherFlag forces a one-time return to DancerBrowser
    '--- Read DancerId from form level variable rather than FindDancerId field value
    '--- Restore original InitializeDancerFormFlag at entry and exit of Me.Load procedure

    '+++VERSION 2.84.04+++
    '--- Last Modified: 6/27/03 .04
    '--- Remove reference to FindDancerId field value, uses Me.DancerId variable
    '+++VERSION 2.84.03+++
    '--- Last Modified: 9/2/01 .27
    '--- Add calls to DancerBrowser parent to prevent key string being changed
    '--- Add form level variable InitializeDancerFormFlag to tell new() when we are loading
    '+++VERSION 2.84.02+++
    '--- Last Modified: 8/21/01 .26
    '--- Hitting F6, F7, F8, F9 and disabled when focus is not on a name field.
    '+++VERSION 2.84.01+++
    '--- Last Modified: 8/17/01 .25
    '--- when selecting a partner, save name string in CurrentNameStr
    '--- rather than trying to extract it from the UI.
    '+++VERSION 2.84.01+++
    '--- Last Modified: 6/30/00
    '--- Use GetOptionSetting(SETTING_UseGlobalIdFlag) to determine
    '--- maximum sqLen to allow when searching for unused partner ID
    '+++VERSION 2.84.00+++
    '--- Last Modified: 3/22/00
    '--- Copy over new code from FindCall
    '--- FilterPartner, ListBoxDisplayResults_SelectedIndexChanged, added delete partner
    '--- Fix bug in comboPartnerList_Leave where TabControl.SelectedItem was cast as a Wizards2.Tab
    '+++VERSION 2.83.08+++
    '--- Last Modified: 3/19/00
    '--- Copy code for making sure combo boxes are not read only to FindCall
    '--- can only access in form level InitializeComboBoxes using partname (property of form)
    '+++VERSION 2.83.07+++
    '--- Last Modified: 1/23/00
    '--- Fix bug in cmdPartner_Click
    '--- where PartnerDbAcc.Recordset.Find was used to find appropriate partner
    '--- but sqUpdateable = False had not been applied to the partner select SQL
    '--- Fix bug in not saving "primary" flag
    '--- Shorten name from PrimaryFlag to PFlag
    '+++VERSION 2.81.06+++
    '--- Last Modified: 10/8/98:
    '--- in InitializeComboBoxes, change the way the heights of the
    '--- combo box is calculated so that it more accurately reflects the
    '--- heights properly handles LargeFont sized forms.
    '+++VERSION 2.81.05+++
    '--- caLastmodified 9/28/98
    '--- Fix bug that resulted in all new combo boxes being "Countries"
    '+++VERSION 2.81.04+++
    '--- caLastmodified 9/11/98
    '--- Added option to swap new partner names for dancer names (to FilterPartner())
    '+++VERSION 2.81.03+++
    '--- caLastmodified 9/8/98
    '--- Disabled field refresh from memory
    '+++VERSION 2.81.02+++
    '--- caLastmodified 8/30/98
    '--- During FormRefresh, revert to listing partner(s), if any, for current dancer
    '+++VERSION 2.81.01+++
    '--- caLastmodified 7/25/98
    '--- Add SavePartner() and tie to To save buttons on frmDancerTable tab 3
    '+++VERSION 2.81.00+++
    '--- caLastmodified 7/5/98
    '--- Add comboRole_Click to set new partner to preferred role
    '+++VERSION 2.80.08+++
    '--- Last Modified: 7/2/98
    '--- Remove unneeded calls to RetrieveData and display records for other
    '--- tables in the Bind statement (the file object method Bind()
    '--- already takes care of this.
    '+++VERSION 2.80.07+++
    '--- Last Modified: 6/29/98
    '--- Do not enable cmdOk until Dancer Ds has been read into form's
    '--- internal data array
    '+++VERSION 2.80.06+++
    '--- caLastmodified 6/7/98:
    '--- Set focus to appropriate tab when starting on a SETTING screen
    '+++VERSION 2.80.05+++
    '--- last modified 5/17/98
    '--- frmDancerItemEdit
    '--- Remove sSortIndex reference
    '--- Remove UpdateAllFieldsFromDs since the only bound fields
    '--- are the table parameter fields
    '--- (Right now the table does not have any parameters, although
    '--- it might some day if we want per-dancer invitation text)
    '+++VERSION 2.80.04+++
    '--- last modified 5/5/98
    '--- frmDancerItemEdit
    '--- Comment this form out in InitializePartnerAccForm
    '+++VERSION 2.80.03+++
    '--- last modified 4/30/98
    '--- frmDancerItemEdit
    '--- When Partner Dialog terminates return to correct form
    '+++VERSION 2.80.02+++
    '--- last modified 4/20/98
    '--- frmPartner created to get new names from user??
    '+++VERSION 2.80.01+++
    '--- last modified 4/6/98
    '--- similar to frmDancerTable
    '--- Give form ShiftKey capability
    '--- Fix "error refreshing data"
    '--- Populate partner combo box with long "coupleName"
    '--- Enable partner "Clear" button
    '+++VERSION 2.80.01+++
    '--- last modified 2/16/98
    '--- try making this a generic form.

    Private Const LOCATION_NOT_SPECIFIED As Integer = 0
    ''' <summary>
    ''' Home, Mobile and Work are 1, 2 and 4, each a separate bit. If they are added together the
    ''' sum stays unique: Home plus Work gives 5 and can still be split back into both, while 0
    ''' means no location.
    ''' </summary>
    Private Const LOCATION_HOME As Integer = 1
    Private Const LOCATION_MOBILE As Integer = 2
    Private Const LOCATION_WORK As Integer = 4
    ''' <summary>
    ''' These public fields default to 0 and False until a caller assigns them. A form opened
    ''' without setting DancerId therefore carries Id 0.
    ''' </summary>
    Public DancerId As Integer
    Public ModifiedFlag As Boolean
    Public EditPartnerId As Integer
    Public IsNewFlag As Boolean

    Private DirtyFlag As Boolean = False
    Private LoadIpFlag As Boolean = True
    Private PopulateIpFlag As Boolean = False
    Private SortNameByFirstFlag As Boolean = True 'Must declare at form level because allowed to revert using ToolbarPartnerSort
    Public AddAnotherFlag As Boolean = False
    Public NewFullName As String = String.Empty
    Private ThisFormFtt As Boolean = True
    Private OrigPartnerId As Integer
    ''' <summary>
    ''' OrigCoupleName has no initializer, so it is Nothing rather than empty until assigned. The =
    ''' operator in Visual Basic treats Nothing and "" as equal, but calling a String method on it
    ''' throws.
    ''' </summary>
    Private OrigCoupleName As String
    Private CurrentNameStr As String = ""
    Private FlagsStr As String = ""
    Private FormTitle As String = ""
    Private OrigFlagsStr As String = ""
    '--- Public Fields declared in form level code
    'Partner information
    Private NPartner As Integer
    ''' <summary>
    ''' These arrays are declared without a size, so each one is Nothing until ReDim runs. Reading
    ''' Length or an element before that throws a NullReferenceException.
    ''' </summary>
    Private ArrayPartnerId() As Integer
    Private ArrayCoupleName() As String
    Private ArrayPartnerFirstName() As String
    Private ArrayPartnerLastName() As String
    '--- Dancer Preference information
    Private PreferPartnerWithList As String = String.Empty
    Private DoNotPartnerWithList As String = String.Empty
    Private PreferSquareWithList As String = String.Empty
    Private DoNotSquareWithList As String = String.Empty
    ''' <summary>
    ''' An upper bound of 4 gives five slots, indices 0 to 4. Each element starts as Nothing until
    ''' an object is assigned to it.
    ''' </summary>
    Private GridInfo(4) As clsGridDataInformation
    ''' <summary>
    ''' Each DataTable slot is Nothing until a table is created in it, so rows or columns cannot be
    ''' added to a slot before that.
    ''' </summary>
    Private GridDataTable(4) As DataTable
    Private Const FIELDNAME_ID As String = "ID"
    Private Const FIELDNAME_ORDINAL As String = "N"
    Private Const FIELDNAME_NAME As String = "Name"
    ''' <summary>
    ''' AB is declared with upper bound 4, so it has five elements, 0 to 4.
    ''' </summary>
    Private AB(4) As Integer
    ''' <summary>
    ''' TB, TK and TC each have upper bound 3, giving four elements, 0 to 3. A loop written as 0 To
    ''' 4 over them would run past the end, unlike the same loop over AB.
    ''' </summary>
    Private TB(3) As Integer
    Private TK(3) As Integer
    Private TC(3) As Integer    'Stores index for access to Dancer in display array
End Class
End Namespace
