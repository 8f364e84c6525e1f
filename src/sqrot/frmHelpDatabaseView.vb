' Declares the fields of a Windows Forms window built around a tree view, a web browser control,
' image lists, a main menu, a context menu, a toolbar, a timer and an admin panel with buttons,
' together with the state those controls share. The constructor creates the controls through
' InitializeComponent, and Dispose releases the components container before the base form cleans
' up. Besides the controls, the class holds public settings a caller can set on the instance,
' constant registry value names and tree node keys, fields for browsing history, fields for
' loading from a file, and a database handle with recordsets.
Option Explicit On

Imports System.ComponentModel
Imports sqrot.HelpDatabase_GENERAL
Imports sqrot.HelpImageDatabase
Imports System.IO
Imports System.Drawing.Printing
Imports System.Threading
Imports vb = Microsoft.VisualBasic
Imports System.Media

Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmHelpDatabaseView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run first, because every WithEvents control field below stays
    ''' Nothing until it is assigned, and any use of one before then raises a
    ''' NullReferenceException.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call, not for finalization, so the
        ' managed components container is released only then, while its contents are still
        ' reachable.
        If Disposing Then
            ' components can be Nothing, and this check keeps Dispose from raising an exception in
            ' that case.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed whatever Disposing is, so its window handle and child controls
        ' are released on both paths.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring a control WithEvents lets Handles clauses attach to its events, and assigning a
    ''' new instance to the field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents mnuAutoUpdateFromWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashIQIQ As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashA As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFindOnThisPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuForward As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents panelResizeRL As System.Windows.Forms.PictureBox
    Friend WithEvents WebBrowser1 As WebBrowser
    ''' <summary>
    ''' There are two separate image lists, so an index taken from one says nothing about the other.
    ''' </summary>
    Friend WithEvents LocalImageList As System.Windows.Forms.ImageList
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TreeViewImageList As System.Windows.Forms.ImageList
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsClearDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatabaseProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoomOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoomIn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsTreeViewDump As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A context menu is separate from MainMenu1, so the same action can appear twice, once as a
    ''' menu item and once as a popup item.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopupPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopupFindOnThisPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFeedback As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupViewSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashToolsXRef As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuImageCrossReference As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdmin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdminEditTitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdminEditHtml As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAdminAddImages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAdminImageData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdminImageToFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAdminUploadOneRecord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdminUploadAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Friend WithEvents mnuFindByID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTreeViewFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupEditTitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupEditHtml As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupSpacerBeforeFind As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopupUploadOneRecord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdminReplaceImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupReplaceImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOpenHelpWebPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupImageProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImageProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupViewItemOnWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteUniqueIdOnWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortByTitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortByID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditSelectNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupImageView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImageView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTurnOffAdministratorMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupImageSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateItemFromWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupUpdateItemFromWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortByLastModified As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PopupSpacerBeforeImageStuff As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDashBeforeSort As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch the controls
    ''' directly without Invoke.
    ''' </summary>
    Friend WithEvents TimerEnable As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItemOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAdminNewHtmlPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdAdminCopyLink As System.Windows.Forms.Button
    Friend WithEvents mnuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFindInAllPages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdAdminEditHtml As System.Windows.Forms.Button
    Friend WithEvents cmdAdminEditTitle As System.Windows.Forms.Button
    Friend WithEvents mnuAdminRunPaint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupRunPaint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panelAdmin As System.Windows.Forms.Panel
    Friend WithEvents chkHideAdminInfo As System.Windows.Forms.CheckBox
    Friend WithEvents mnuPopupHtmlSourceForValidator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupToggleDone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToggleDone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewItemOnWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHtmlSourceForValidator As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' These three values are Public, so a caller can set them on the instance; they start as
    ''' False, -1 and False.
    ''' </summary>
    Public AllowEditFlag As Boolean = False
    Public InitialUniqueId As Integer = -1
	Public DoAutoUpdateFlag As Boolean = False

	''' <summary>
	''' Public DAO database handle with no initializer, so it is Nothing until something assigns it.
	''' </summary>
	Public dbs As dao.Database

    Private Const UNIQUEID_LINK As String = "https://www.helpsite.example/uid/"
    Private Const IMAGE_LINK As String = "https://www.helpsite.example/image/"

    'Registry entries
	Private Const REG_TREEVIEW_FONT As String = "HelpDatabaseTreeViewFont"
	''' <summary>
	''' All the registry value names share the same HelpDatabase prefix, and each one is distinct,
	''' so no two stored settings overwrite each other.
	''' </summary>
	Private Const REG_RESIZE_PANEL_LEFT As String = "HelpDatabaseResizePanelLeft"
	Private Const REG_BROWSER_ZOOM_PERCENT As String = "HelpDatabaseBrowserZoomPercent"
	Private Const REG_LAST_UNIQUE_ID As String = "HelpDatabaseLastUniqueId"
	Private Const REG_ADMIN_SORT As String = "HelpDatabaseAdminSort"
	Private Const REG_FIND_BY_UNIQUE_ID As String = "HelpDatabaseFindByUniqueId"
	Private Const REG_VIEW_HTML_SOURCE As String = "HelpDatabaseViewHtmlSource"
	Private Const REG_HELPDB_IMAGE_FOLDER As String = "HelpDatabaseImageFolder"

    'Treeview keys
	Private Const KEY_ROOT_HTML As String = "html"
	''' <summary>
	''' The two root keys differ, so a node's Key is enough to tell the HTML root from the image
	''' root.
	''' </summary>
	Private Const KEY_ROOT_IMAGE As String = "pict"
	Private Const KEY_CHILD As String = "Child"

    'Blank file
	Private Const BLANK_FILENAME As String = "help_blank.html"

	''' <summary>
	''' Declared as a field rather than a Const because Visual Basic allows Const only for primitive
	''' types, enums and strings, and Color is a structure.
	''' </summary>
	Private COLOR_DIRTY As Color = Color.Red
    'Current item is an html file - false if it is an image
    ' ReSharper disable once NotAccessedField.Local
	Private CurItemIsImageFlag As Boolean = False
	''' <summary>
	''' Boolean fields with no initializer, such as IsExternalFlag, start as False, just like the
	''' ones set explicitly.
	''' </summary>
	Private HistoryMoveIpFlag As Boolean = False
    ' ReSharper disable once NotAccessedField.Local
	Private IsClosingFlag As Boolean = False
	Private IsExternalFlag As Boolean
    'Used to allow expanding the node for existing items upon first click. Otherwise the first click only selects the node, clicking again expands the node.
    Private SkipNodeClickFlag As Boolean = False
    ' ReSharper disable once NotAccessedField.Local
    Private SkipNodeClickFlag2 As Boolean = False
	''' <summary>
	''' Both scale fields start at 0.
	''' </summary>
	Private ScaleHeight As Integer = 0
	Private ScaleWidth As Integer = 0
    Private ToolbarWidth As Integer
	Private ZoomPercent As Integer

    ''''<Load From File>
    'LoadFromSettingsFile() will load HelpDB from a delimited setting file, with one line per entry, separated with vb-tabs. Here are the defined columns:
    'Column# 0: "Description as unparsed string
    '        1: "ImageFileName" (used to be Description1Pathname)
    '        2: "Description1AsDate" (last updated/modified)
    '        3: not used (XML_last_modified - removed as of Dec. 30, 2005)
    '        4: "Description1AsString" = "Description 1" i.e. the html file
    '        5: "Description1Pathname" used to be ExpandedFilename
    '        6: "Description2AsUniqueIdString" = "Description 2"
    '        7: "Description2ExpandedFilename"
    '        8: (not used - was ExternalMasterIdPathname)
    '        9: "Title" used to be TitleAsString
    '       10: "ImageFolder"
    '       11: "UniqueId"
    '       12: "SortString" (not currently used)
    Private LfsRecordset As dao.Recordset
    ' ReSharper disable NotAccessedField.Local
    Private LfsNFile As Integer
    ''' <summary>
    ''' The array has no initializer, so it is Nothing until allocated, and reading its Length
    ''' before then throws.
    ''' </summary>
    Private LfsPathnameArray As String()
    Private LfsIFile As Integer
    ' ReSharper restore NotAccessedField.Local
    Private LfsNAdded As Integer
    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so concatenation and Length work on it from the
    ''' start.
    ''' </summary>
    Private LfsAddedList As String = String.Empty
    ''' <summary>
    ''' Starts at -1, unlike the other Lfs integers, which default to 0.
    ''' </summary>
    Private LfsLastUniqueId As Integer = -1
    ''''</Load From File>

    'History
    Private Const HISTORY_UNUSED As Integer = -55555
    ''' <summary>
    ''' HISTORY_SEARCHSTR is 0, while HISTORY_UNUSED and HISTORY_EXTERNAL_LINK are large negative
    ''' values, so the three markers never equal one another.
    ''' </summary>
    Private Const HISTORY_SEARCHSTR As Integer = 0
    Private Const HISTORY_EXTERNAL_LINK As Integer = -22222
    ''' <summary>
    ''' HistoryPtr and MaxNHistory have no initializer and start at 0, and HistoryList is Nothing
    ''' until an array is assigned, so indexing it before then throws.
    ''' </summary>
    Private HistoryPtr As Integer
    Private NHistory As Integer = 0
    Private MaxNHistory As Integer
    Private HistoryList As HistoryRecord()
    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Private NavByHistoryFlag As Boolean = False

    'Treeview
    Private Const TVIL_BOOK_CLOSED As Integer = 0
    ''' <summary>
    ''' The tree image indices run 0 through 5, so any image list they index needs at least six
    ''' images, or an index of 5 falls outside it.
    ''' </summary>
    Private Const TVIL_BOOK_OPEN As Integer = 1
    Private Const TVIL_DOCUMENT As Integer = 2
    Private Const TVIL_SELECTED As Integer = 3
    Private Const TVIL_DIRTY As Integer = 4
    Private Const TVIL_GREEN_CHECK As Integer = 5

    ''' <summary>
    ''' In Visual Basic the bound in New Integer(11) is the upper index, so this allocates 12
    ''' elements, indexed 0 to 11, all starting at 0.
    ''' </summary>
    Private TB As Integer() = New Integer(11) {}
    Private ThisFormFtt As Boolean = True

    'When sorting treeview, EnumAdminSort.Title sorts alphabetically and EnumAdminSort.XML_lastmodified sorts by LastModifiedDate.
#Disable Warning IDE1006 ' Naming Styles
	''' <summary>
	''' Starts at EnumAdminSort.Title, and the #Disable/#Enable pair turns off the IDE1006
	''' naming-style warning for this one declaration only.
	''' </summary>
	Private AdminTreeviewSort As EnumAdminSort = EnumAdminSort.Title
#Enable Warning IDE1006 ' Naming Styles

    'Find
	Private FindOnPageIpFlag As Boolean = False

    'New page
    Private NextUniqueId As Integer
    ''' <summary>
    ''' NextUniqueId, LocalScaleWidth, MinId and MaxId have no initializers, so all four start at 0.
    ''' </summary>
    Private LocalScaleWidth As Integer
    Private MinId As Integer
    Private MaxId As Integer

    ''' <summary>
    ''' Integer with no initializer, starting at 0.
    ''' </summary>
    Private panelResizeStartRLX As Integer

	''' <summary>
	''' NavUniqueId starts at 0 and NavHelpTitle starts as an empty string, not Nothing.
	''' </summary>
	Private NavUniqueId As Integer
	Private NavHelpTitle As String = ""

    'HelpList
	Private NHelpList As Integer
    Private HelpList As NameAndIdRecord()

	''' <summary>
	''' Initialized to String.Empty, so string operations on it do not fail before it is set.
	''' </summary>
	Private BlankPathname As String = String.Empty

    ''' <summary>
    ''' A TreeNode reference that is Nothing until assigned.
    ''' </summary>
    Private TempCurNode As TreeNode

    ''' <summary>
    ''' Nothing until an instance is assigned, so calling a member on it before then throws.
    ''' </summary>
    Private LoadInProgress As clsInProgress

    ''' <summary>
    ''' A DAO recordset kept apart from LfsRecordset, so each of the two can be open at the same
    ''' time without replacing the other.
    ''' </summary>
    Private EditHtmlRecordset As dao.Recordset

End Class
End Namespace
