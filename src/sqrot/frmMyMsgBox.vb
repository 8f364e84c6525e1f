' Declares a modal message form that shows rich text and holds its state, split across partial
' class files. A caller constructs it, which runs the field initializers and then
' InitializeComponent, and can then set the Public fields to choose the caption, text, sizing,
' centring and option masks. The Private flags, buffers and string constants hold shared state for
' the form's other code, and SendMessage gives direct access to user32 window messages. Dispose
' frees the designer's component container and then always releases the form itself.
Imports System.IO
Imports DevExpress.Utils.Design
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports GenCode128.Code128BarcodeDraw
Imports VB = Microsoft.VisualBasic

Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMyMsgBox
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the non-control components created by the designer; Dispose frees it only when it is
    ''' not Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents mnuEditUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashAfterRedo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFindPrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkWordwrap As System.Windows.Forms.CheckBox
    Friend WithEvents lblHiddenLineNumberWidth As System.Windows.Forms.Label
    Friend WithEvents mnuViewLineNumbers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGoToLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveScreenshot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupSaveScreenshot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOpenWithNotepad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupOpenWithNotepad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator

#Region "Public declarations here, and Public Sub New"
    Public FormCaption As String = String.Empty  'window title, can be overridden by param
    ''' <summary>
    ''' Has no initializer, so it starts at the enum's zero value until code assigns a response.
    ''' </summary>
    Public MyMsgBoxReturnVal As MYMSGBOXX.MyMsgboxResponseEnum
    ''' <summary>
    ''' Short is 16 bits wide, so each of these three masks can carry at most 16 independent bit
    ''' flags.
    ''' </summary>
    Public OptionMaskOne As Short = 0
    Public OptionMaskTwo As Short = 0
    Public OptionMaskThree As Short = 0
    Public OwnerXCen As Integer = -1
    Public OwnerYCen As Integer = -1
    Public DesiredHeight As Integer = -1
    Public DesiredWidth As Integer = -1
    Public HeaderStr As String = String.Empty 'string containing the rich text contents to show - text or file path
    Public OutputFolder As String = String.Empty 'folder used in optional RECEIVE_SCREENSHOT mode.
    Public PromptStr As String = String.Empty  'text to show to prompt for response
    Public MessageStr As String = String.Empty 'string containing the rich text contents to show - text or file path
    Public RegistryHeader As String = String.Empty ''added i5.12.08
    Public CaptionIconId As MyMsgBox2X.MMB2 = MyMsgBox2X.MMB2.NONE

    Private Const REG_SEARCH_STRING As String = "MyMsgBoxSearchStr"
    Private Const REG_TOOLBAR_VISIBLE As String = "MyMsgBoxToolbarVisible"

    '28.1.2008 - added next para
    Private Const REG_SUB_FONT_NAME As String = "FontName"
    Private Const REG_SUB_FONT_SIZE As String = "FontSize"
    Private Const REG_SUB_STATE As String = "State"
    Private Const REG_SUB_WIDTH As String = "Width"
    Private Const REG_SUB_HEIGHT As String = "Height"
    Private Const REG_SUB_SHOW_TOOLBAR As String = "ShowToolbar"
    Private Const REG_SUB_WORDWRAP As String = "WordWrap"

    ''' <summary>
    ''' Field initializers run before this body, so every Public default is already in place when
    ''' InitializeComponent builds the controls, and a caller's assignments after New returns
    ''' replace those defaults.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region
#Region "Private declarations here, starting with top level ones used in more than one sub"
    ''' <summary>
    ''' VB array bounds are inclusive, so this allocates 18 elements, indexed 0 through 17.
    ''' </summary>
    Private TB(17) As Integer 'placeholder var for state of strings in Delims
    Private GoToIpFlag As Boolean = False
    Private LineNumbersVisibleFlag As Boolean = False
    Private LineWidth As Integer
    Private CatchKeystrokesFlag As Boolean = False
    Private CloseIpFlag As Boolean = False
    Private ClosingViaButtonPressFlag As Boolean = False
    Private InitIpFlag As Boolean = True
    Private MatchCaseFlag As Boolean = False
    Private NRowVisibleFlag As Boolean = False
    Private StatusBarVisibleFlag As Boolean = False
    Private ThisFormFtt As Boolean = True '1st time (re-)entering Form_Sub code?
    Private ToolbarVisibleFlag As Boolean = False
    Private SkipCloseConfirmationFlag As Boolean = False
    Private UserCanEditContentsFlag As Boolean = False


    Private WordWrapFlag As Boolean = False
    Private WordwrapUpdateIpFlag As Boolean = False

    ''' <summary>
    ''' Uses the same 16-bit Short type as the public option masks.
    ''' </summary>
    Private FindMask As Short = 0
    Private ButtonCount As Integer
    Private PopupX As Integer
    Private PopupY As Integer
    Private RtfContentsStr As String = String.Empty
    ''' <summary>
    ''' Set to the clock time at construction, so it holds a real time even before any other value
    ''' is stored.
    ''' </summary>
    Private TitlebarDownTime As Date = Now
    Private MyMsgBoxSearchStr As String = String.Empty

    ''' <summary>
    ''' Sets 100 as the value of MAX_N_LINE_NUMBER.
    ''' </summary>
    Private Const MAX_N_LINE_NUMBER As Integer = 100
    Private Const PREFIX_LBL_LINE_NUMBER As String = "lblLineNumber"
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is sized with ReDim; code must
    ''' size it before indexing.
    ''' </summary>
    Private lblLineNumber() As System.Windows.Forms.Label

    ''' <summary>
    ''' Calls user32 SendMessageA directly with the window handle, message and two 32-bit arguments,
    ''' and returns the result the target window gives back.
    ''' </summary>
    Private Declare Ansi Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form is disposed even if disposing the components
        ' throws.
        Try
            ' Components are freed only on an explicit Dispose, not during finalization, and the
            ' check also covers a form whose designer never created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Releases the window handle and controls owned by the Form base class.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
