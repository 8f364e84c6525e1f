' Declares the designer-side half of a Windows Forms dialog that shows a dancer table, with its
' menus, popup menus, buttons, a DevExpress grid and a list view. The constructor builds the base
' form and then runs InitializeComponent, and Dispose tears down the component container before
' handing off to the base Form. The rest of the class is state that the partial class's other half
' shares: public fields that code holding the form can set or read, and private flags, captions,
' column-name constants, a DAO recordset and in-memory arrays. The private state sits at class
' level, so it lives as long as the form instance does.
Imports System.ComponentModel

Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmDancerTable

    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The base Form must be constructed before InitializeComponent creates child controls and
        ' adds them to it. Every control field below stays Nothing until it is assigned, so no
        ' control can be touched before this pair of calls has finished.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True when Dispose is called explicitly and False when the finalizer runs.
        ' Other managed objects such as the component container may only be touched in the True
        ' case, and the Nothing check guards a form whose container was never created.
        If Disposing Then
            If (components IsNot Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs whether Disposing is True or False, so the base Form always gets to release
        ' its own resources after the container is handled.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ToolTip1 is not declared WithEvents, so Handles clauses cannot bind to its events. The
    ''' fields that follow are WithEvents, so handlers can be attached with Handles. Those declared
    ''' Public can be reached from outside the assembly's form code, and the Friend ones only from
    ''' within the same assembly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents mnuFlagTable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashEEo As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddDancer As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashEditX As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuEditItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashIIQ As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuEditFlags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    ''' <summary>
    ''' GridControl1 is the DevExpress grid control placed on the form, and GridView1 is the grid
    ''' view type from the same library that shows its rows.
    ''' </summary>
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblDatabasePathname As System.Windows.Forms.Label
    Friend WithEvents lblUniqueId As System.Windows.Forms.Label
    Friend WithEvents mnuGridCustomize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpDancerTableFields As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddCoupleByNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddSeveralCouples As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEditItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditFlags2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditNotes2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteItems2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddCoupleByName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportFromTextFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuImportFromCsvOrTsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSetFlags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClearFlags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetFlags2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClearFlags2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditTag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditTag2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpDancerTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExportToCsvFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportToTextFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeltedorAddCoupleByNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeltedorAddSeveralCouplesByNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerFtt As System.Windows.Forms.Timer
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents mnuDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewGridStandard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewGridCondensed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBarcodeForSelectedDancer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBarcodeForSelectedDancer2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsSetShortNameToXXXXFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GlobalRotationDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGlobalDatabaseUpdateFromWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportToTsvFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVaccinated2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuUploadToGlobalDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuUploadToGlobalDatabase2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddToRotationAsReady2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashAdd As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdAddAsReadyTop As System.Windows.Forms.Button
    Friend WithEvents PopupAdd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAddDancer2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddCoupleByName2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddCoupleByNumber2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddSeveralCouples2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddFromGlobalDatabase2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddFromGlobalDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLocalIDsToGlobalIDs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpDancerTableEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsSetAllCoupleNamesToTheirDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGlobalAddDancersFromGlobalDatabaseToDancerTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddToRotationAsAbsent2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdAddAsAbsentTop As System.Windows.Forms.Button
    Friend WithEvents cmdAddAsAbsentBottom As System.Windows.Forms.Button
    Friend WithEvents cmdAddAsReadyBottom As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsSelectFromRotations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditAddDancerByGlobalID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditAddDancersByListOfGlobalIDs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditAddDancerByGlobalID2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditAddDancersByListOfGlobalIDs2 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' These fields are Public, unlike the private state further down. Any code holding the form
    ''' instance can therefore set them before the form is shown or read them after it closes. The
    ''' Integer fields start at 0 and the Boolean at False, and UniqueIdList starts as Nothing.
    ''' </summary>
    Public DesiredSelectId As Integer
    Public SelectForAddFlag As Boolean

    Public IgnoreRotationId As Integer
    Public NUniqueId As Integer
    Public UniqueIdList As String

    ''' <summary>
    ''' The explicit False is the same as the Boolean default. It only makes the starting state
    ''' visible here.
    ''' </summary>
    Public DancersAddedToRotationFlag As Boolean = False
    '-----------------------------------------------------------------------------------------------------------------------------------
    '   Constants
    Private Const GRID_SAVE_DANCER_DATABASE As String = "DancerDatabaseV2"
    Private Const GRID_SAVE_SELECTDANCERS As String = "SelectDancers"
    Private Const REG_ID As String = "DancerDatabaseSelectId"
    Private Const REG_SHOW_NOTES As String = "DancerTableShowNotes"
    Private Const REG_GRID_TYPE As String = "RotationDatabaseGridType"
    ''' <summary>
    ''' The value is a text fragment, not a separator character. Placed between two field names it
    ''' forms a concatenation expression with one space between them. For example, "LastName" &amp;
    ''' CONCAT &amp; "FirstName" yields the text LastName &amp; " " &amp; FirstName.
    ''' </summary>
    Private Const CONCAT As String = " & "" "" & " '   Used to concatenate Lastname and Firstname

    ''' <summary>
    ''' vbCrLf splits each caption over two lines, for example "Grid" on the first line and
    ''' "Display" on the second.
    ''' </summary>
    Private Const CAPTION_STANDARD As String = "Grid" & vbCrLf & "Display"
    Private Const CAPTION_CONDENSED As String = "List" & vbCrLf & "Display"

    '-----------------------------------------------------------------------------------------------------------------------------------
    Private DeleteIpFlag As Boolean = False '   Controls delete processing in progress
    ''' <summary>
    ''' EditIpFlag and LoadDataIpFlag start False like the delete flag above.
    ''' </summary>
    Private EditIpFlag As Boolean = False
    Private LoadDataIpFlag As Boolean = False
    ''' <summary>
    ''' Unlike the flags around it, this one starts True, so its first check sees the skip state
    ''' before any code has changed it.
    ''' </summary>
    Private SkipAfterNavigateFlag As Boolean = True

    ''' <summary>
    ''' ThisFormFtt also starts True, while UnloadMeFlag starts False. Each new instance of the form
    ''' gets these starting values again.
    ''' </summary>
    Private ThisFormFtt As Boolean = True
    Private UnloadMeFlag As Boolean = False
    Private MeDisplayType As Integer

    ''' <summary>
    ''' These Integer fields start at 0, and GridSave starts as Nothing until something assigns it.
    ''' </summary>
    Private HighlightBegin As Integer
    Private HighlightEnd As Integer
    Private MeGridSelectId As Integer
    Private GridSave As String
    '---------------------------------------------------------------------------------------------------------------------------------------------------
    '   Recordsets
    Private MainRecordSet As dao.Recordset            '   Dancer database

    '-----------------------------------------------------------------------------------------------------------------------------------
    Private DisplayRoleAny As String
    ''' <summary>
    ''' These display strings and the category strings below start as Nothing.
    ''' </summary>
    Private DisplayRoleBoy As String
    Private DisplayRoleGirl As String

    Private DisplayCategoryNormal As String
    Private DisplayCategoryStudent As String
    Private DisplayCategoryAngel As String

    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until it is sized with ReDim.
    ''' Indexing it before then throws, which is why NArraySelectedUniqueId, starting at 0, keeps a
    ''' separate count of entries.
    ''' </summary>
    Private ArraySelectedUniqueId() As Integer
    Private NArraySelectedUniqueId As Integer = 0
    ''' <summary>
    ''' New Point gives the coordinates (0, 0) until a real location is stored.
    ''' </summary>
    Private PopupLocation As New Point
    '-----------------------------------------------------------------------------------------------------------------------------------
    '
    '   The following implement a Data Array, that is used to update the Grid

    Private DataArrayNRec As Integer
    ''' <summary>
    ''' DataArray, like the selection array, has no bounds until it is sized. DataArrayNRec holds
    ''' the record count apart from the array, so the count and the array's upper bound are separate
    ''' values.
    ''' </summary>
    Private DataArray() As DataRecord

    '-----------------------------------------------------------------------------------------------------------------------------------
    Private Const FIELDNAME_DANCER_ID As String = "ID"
    Private Const FIELDNAME_FIRST_NAME As String = "FirstName"
    Private Const FIELDNAME_LAST_NAME As String = "LastName"
    Private Const FIELDNAME_ROLE As String = "Role"
    Private Const FIELDNAME_DANCER_FLAGS As String = "DancerFlags"
    Private Const FIELDNAME_TAG As String = "Tag"
    Private Const FIELDNAME_PREFERRED_ROLE As String = "PreferredRole"
    Private Const FIELDNAME_CATEGORY As String = "Category"
    Private Const FIELDNAME_PARTNER_NAME As String = "PartnerName"
    Private Const FIELDNAME_COUPLE_NAME As String = "CoupleName"
    Private Const FIELDNAME_SINGLE_NAME As String = "SingleName"
    Private Const FIELDNAME_SHORT_NAME As String = "ShortName"
    Private Const FIELDNAME_OK_WITH_SINGLE As String = "OkWithSingle"
    Private Const FIELDNAME_TIP_ATTRIBUTE_MASK As String = "AttributeMask"
    Private Const FIELDNAME_NOTES As String = "Notes"
    Private Const FIELDNAME_PHONE1 As String = "Phone1"
    Private Const FIELDNAME_PHONE2 As String = "Phone2"
    Private Const FIELDNAME_EMAIL1 As String = "Email1"
    Private Const FIELDNAME_EMAIL2 As String = "Email2"
    Private Const FIELDNAME_ADDRESS As String = "Address"
    Private Const FIELDNAME_POSTAL_CODE As String = "PostalCode"
    Private Const FIELDNAME_CITY As String = "City"
    Private Const FIELDNAME_STATE As String = "State"
    Private Const FIELDNAME_COUNTRY As String = "Country"
    Private Const FIELDNAME_GLOBAL_ID As String = "GlobalId"
    Private Const FIELDNAME_TLM As String = "LastModified"

    '-----------------------------------------------------------------------------------------------------------------------------------
    ' Me
    Private MeGridInfo As clsGridDataInformation
    ''' <summary>
    ''' GridDataTable is an in-memory System.Data.DataTable. It and MeGridInfo start as Nothing
    ''' until they are created.
    ''' </summary>
    Private GridDataTable As System.Data.DataTable

    ''' <summary>
    ''' In VB the 15 is the upper bound, not the length. TB therefore has 16 Integer elements,
    ''' indexed 0 to 15, and all of them start at 0.
    ''' </summary>
    Private TB(15) As Integer

End Class
End Namespace
