' Holds the field and constant declarations of a tip display form: the controls and menu items
' built by designer code, public fields through which other code hands in a rotation record, a tip
' display record and a tip number and reads back a return command, and private state for display
' type, protection, color rotation and paging. The class is partial, so the methods that use these
' fields live in its other parts and share them through the instance. Option Strict Off permits
' late binding and implicit narrowing conversions anywhere in this file.
Option Strict Off
Option Explicit On

Imports System.IO.StringWriter

Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmTipDisplay
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Declared WithEvents so that methods in other parts of the class can attach to their events
    ''' with Handles clauses; assigning a new object to one of these fields moves those handlers to
    ''' the new object.
    ''' </summary>
    Friend WithEvents mnuNextTipOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashReg As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTipChangeFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipChangePrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipChangeNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipChangeLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashIIQQ As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTipChangeSpecific As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDahsII As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuProtect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashIEW As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCustomize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashIIG As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDispByName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDispBySquare As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSwapCouples As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSwapSquares As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSwap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents lblProtectMode As System.Windows.Forms.Label
    Friend WithEvents imageLocked As System.Windows.Forms.PictureBox
    Friend WithEvents lblTipNumber As System.Windows.Forms.Label
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents TimerMinuteGenerated As System.Windows.Forms.Timer
    Friend WithEvents mnuHeader1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHeader2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSwapWith1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSwapWith2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDisplayUseRotatingColors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayNextColor As System.Windows.Forms.ToolStripMenuItem
#End Region

    ''' <summary>
    ''' These are public fields with no property wrappers, so any caller can read or overwrite them
    ''' at any time, and nothing checks the values.
    ''' </summary>
    Public PassedRotationRec As DataStructuresX.RotationRecord
    Public PassedTipDisplayRec As DataStructuresX.TipDisplayRecord
    Public TipToDisplay As Integer
    Public JustGeneratedFlag As Boolean
    Public ReturnCommand As SQROTX.ReturnCommandEnum

    Const REG_TYPE As String = "TipDisplayType"
    Const REG_FULL_HEIGHT As String = "TipDisplayFullHeight"

    ''' <summary>
    ''' The top-comment and tip-N groups use the same six suffixes (FontName, FontSize, FontBold,
    ''' FontItalic, ForeColor, BackColor) and differ only in the middle part of the key.
    ''' </summary>
    Const REG_COMMENT_AT_TOP_FONT_NAME As String = "TipDisplayCommentAtTopFontName"
    Const REG_COMMENT_AT_TOP_FONT_SIZE As String = "TipDisplayCommentAtTopFontSize"
    Const REG_COMMENT_AT_TOP_FONT_BOLD As String = "TipDisplayCommentAtTopFontBold"
    Const REG_COMMENT_AT_TOP_FONT_ITALIC As String = "TipDisplayCommentAtTopFontItalic"
    Const REG_COMMENT_AT_TOP_FORE_COLOR As String = "TipDisplayCommentAtTopForeColor"
    Const REG_COMMENT_AT_TOP_BACK_COLOR As String = "TipDisplayCommentAtTopBackColor"

    Const REG_TIP_N_FONT_NAME As String = "TipDisplayTipNFontName"
    Const REG_TIP_N_FONT_SIZE As String = "TipDisplayTipNFontSize"
    Const REG_TIP_N_FONT_BOLD As String = "TipDisplayTipNFontBold"
    Const REG_TIP_N_FONT_ITALIC As String = "TipDisplayTipNFontItalic"
    Const REG_TIP_N_FORE_COLOR As String = "TipDisplayTipNForeColor"
    Const REG_TIP_N_BACK_COLOR As String = "TipDisplayTipNBackColor"

    Const REG_PAGE_RATE As String = "TipDispayPageRate"
    Const REG_PAGE_OVERLAP As String = "TipDisplayPageOverlap"

    Const REG_ROTATE_COLORS_FLAG As String = "TipDisplayRotateColorsFlag"

    ''' <summary>
    ''' ControlChars.Quote is the one-character string holding a double quotation mark, so it can be
    ''' joined into text without doubled quotes inside literals.
    ''' </summary>
    Const DOUBLE_QUOTE As String = ControlChars.Quote

    Const DANCER_INDEX_HEADER As String = "oink"

    Const SS_REMOTE_ACCESS As String = "RemoteAccess"

    ''' <summary>
    ''' Class-level Dim fields are Private; these Booleans start False, and the numeric fields below
    ''' start at zero until code in other parts sets them.
    ''' </summary>
    Dim FullHeightFlag As Boolean
    Dim GenerationIpFlag As Boolean
    Dim LoadIpFlag As Boolean
    Dim ProtectedFlag As Boolean
    Dim RotateColorsFlag As Boolean

    Dim ThisFormFtt As Boolean

    Dim UnloadedFlag As Boolean

    Dim NextTipType As Integer

    Dim AutoCLoseValue As Integer

    ''' <summary>
    ''' Long is 64-bit in Visual Basic, wider than the Integer fields around it.
    ''' </summary>
    Dim PreviousDeltaMinute As Long

    Dim TipDisplayType As Integer

    Dim ScaleWidth As Integer

    Dim TimerCheckHeightSemphore As Integer

    Dim PopupDancerOne As Integer
    Dim PopupDancerTwo As Integer

    ''' <summary>
    ''' The choices of the font-size boxes (6 to 72, as frmTipDispCustomize allows) and of the
    ''' column boxes (1 to 20).
    ''' </summary>
    Dim FontSizeArray() As Integer = {6, 7, 8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 36, 48, 72}
    ''' <summary>
    ''' Enumerable.Range(1, 20) yields twenty values starting at 1, so this array holds 1 through 20
    ''' in order.
    ''' </summary>
    Dim ColumnArray() As Integer = Enumerable.Range(1, 20).ToArray

    ''' <summary>
    ''' These strings start as Nothing until InitTopAndBot sets them; the tip type starts empty.
    ''' </summary>
    Dim BotStr As String
    Dim MiddleStr As String
    Dim TopStr As String
    Dim TipTypeStr As String = String.Empty

    ''' <summary>
    ''' Starts as FormWindowState.Normal, which is the enum's zero value.
    ''' </summary>
    Dim LastWindowState As System.Windows.Forms.FormWindowState

    ''' <summary>
    ''' Each default lies inside its own range: 4000 is between 1000 and 15000, and 50 is between 0
    ''' and 2000.
    ''' </summary>
    Const PAGE_RATE_MIN As Integer = 1000
    Const PAGE_RATE_MAX As Integer = 15000
    Const PAGE_RATE_DEFAULT As Integer = 4000
    Const PAGE_OVERLAP_MIN As Integer = 0
    Const PAGE_OVERLAP_MAX As Integer = 2000
    Const PAGE_OVERLAP_DEFAULT As Integer = 50

    Dim PaginationActiveFlag As Boolean
    Dim PageRateMs As Integer
    Dim PageOverlap As Integer
    Dim PageCount As Integer

    Const PAGE_MAX_NUM_POSITION As Integer = 50

    ''' <summary>
    ''' Declared without bounds, so it is Nothing until some code sizes it, and reading an element
    ''' before then raises an exception.
    ''' </summary>
    Dim PagePosition() As Integer
    Dim PageCurrent As Integer

    ''' <summary>
    ''' These four strings start as Nothing.
    ''' </summary>
    Dim NameSaveStyleSheet As String
    Dim NameSaveHtml As String
    Dim SquareSaveStyleSheet As String
    Dim SquareSaveHtml As String

    ''' <summary>
    ''' The button indexes of the three toolbars (ToolbarInitialize), sized to the highest slot used.
    ''' </summary>
    Dim TB(15) As Integer
    ''' <summary>
    ''' A Visual Basic array bound is the highest index, so TB has 16 slots (0 to 15), TD has 5 (0
    ''' to 4), and TC has the single slot 0.
    ''' </summary>
    Dim TD(4) As Integer
    Dim TC(0) As Integer
End Class
End Namespace
