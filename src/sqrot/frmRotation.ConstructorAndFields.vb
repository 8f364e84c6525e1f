Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        KeysHook = New KeyboardHook
    End Sub

    ''' <summary>
    ''' KeysHook sees the keys of every window of the program, so it ends with this window.
    ''' </summary>
    Private Sub KeysHookEnd(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        KeysHook.Dispose()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The component list and the base form are released only on an explicit Dispose, not from the
        ' finalizer: Form.Dispose takes the forms it owns (label windows, the scanner debugger) from it,
        ' which touches windows that may be gone by then.
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(Disposing)
        End If
    End Sub

    'Required by the Windows Form Designer

    Public WithEvents mnuNewRotation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOpenRotation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashIIEQ As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuPreferencesGlobal As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashOpt As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFileHistoryPlaceHolder As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashFileHistory As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditDancerInThisRotation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuRemove As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashB As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuDashQQQIII As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuViewGridStandard As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuViewGridCondensed As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDisplay As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents lblTip As System.Windows.Forms.Label
    Public WithEvents panelTip As System.Windows.Forms.Panel
    Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents ToolbarTop As System.Windows.Forms.ToolStrip
    Public WithEvents lblSettings As System.Windows.Forms.Label
    Public WithEvents lblHidden As System.Windows.Forms.Label


    Public RotationIdToDelete As Integer = -1

    Dim AddIpFlag As Boolean = False
    Dim CloseIpFlag As Boolean = False
    Dim DoNotCloseFlag As Boolean = False
    Dim GroupByCoupleOneFlag As Boolean = False
    Dim GroupByCoupleTwoFlag As Boolean = False
    Dim LastThenFirstFlag As Boolean = False
    Dim MeCloseIpFlag As Boolean = False
    Dim OkayToCloseWindowFlag As Boolean = True
    Dim RemoveIpFlag As Boolean = False
    Dim RemoveWorkingFlag As Boolean = False
    Dim ThisFormFtt As Boolean = True

    Dim DancerTableEditedFlag As Boolean = False

    Dim DebugGenerateFlag As Boolean = False

    Dim TwoTop As String = ""
    Dim TwoBottom As String = ""

    Dim KeyDebugLastFilled As Integer = 0
    Dim KeyDebugLastProcessed As Integer = 0
    ''' <summary>
    ''' VB array bounds are upper indices, so this holds 501 keys (0 to 500).
    ''' </summary>
    Dim KeyDebug(MAX_N_KEY_DEBUG) As Keys
    Dim ScannerBufferLastFilled As Integer = 0
    Dim ScannerBufferLastProcessed As Integer = 0
    ''' <summary>
    ''' This holds 101 entries, indices 0 to 100.
    ''' </summary>
    Dim ScannerBuffer(MAX_N_SCANNER_BUFFER) As String

    ''these are the components that define a VDT grid 
    Dim Grid2Bptr(600) As Integer              'Used to correlate  displayed rows with database rows
    ''' <summary>
    ''' Both pointer arrays hold 601 entries, indices 0 to 600.
    ''' </summary>
    Dim Grid2Fptr(600) As Integer              'Used to correlate database rows with displayed rows

    Dim Grid2FontSize As Single = 8.25          'This is the font size that should apply to all VDT grids
    Dim Grid2NCol As Integer = 4
    Dim Grid2NRow As Integer = 0
    ''' <summary>
    ''' Field initializers run in declaration order, so Grid2NRow and Grid2NCol must stay declared
    ''' above this line. With 0 and 4 the array is 1 by 5, indices (0,0) to (0,4), and later changes
    ''' to either count do not resize it.
    ''' </summary>
    Dim Grid2DancerId(Grid2NRow, Grid2NCol) As Integer
    Dim Grid2Brush As Brush = New System.Drawing.SolidBrush(Color.Black)        'This is a black brush for writing in black
    Dim Grid2FontName As String = "Microsoft Sans Serif"
    ''' <summary>
    ''' This font is built once from the name and size fields above, so changing Grid2FontSize
    ''' afterwards leaves this font unchanged.
    ''' </summary>
    Dim Grid2Font As New Font(Grid2FontName, Grid2FontSize)            'This sets the font properties
    Dim Grid2PartnerNameFontSize As Integer = 8
    Dim Grid2PartnerNameFontName As String = "Courier New"
    Dim Grid2PartnerNameColor As Color = Color.Gray
    ''' <summary>
    ''' This also depends on the partner name and size fields being declared above, and is not
    ''' rebuilt when they change.
    ''' </summary>
    Dim Grid2PartnerFont As Font = New Font(Grid2PartnerNameFontName, Grid2PartnerNameFontSize)
    Dim Grid2PartnerBrush As Brush = New SolidBrush(Grid2PartnerNameColor)
    Dim Grid2SelectedBrush As Brush = New System.Drawing.SolidBrush(SystemColors.HighlightText)
    'End of VDT grid declarations

    'This next stuff is to handle the condensed view
    Private CondensedFontSizes() As Integer = {7, 8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28}
    ''' <summary>
    ''' This holds 17 entries, indices 0 to 16.
    ''' </summary>
    Private BB() As Integer = New Integer(16) {}
End Class
End Namespace
