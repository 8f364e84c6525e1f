' Declares the fields for the main window's controls. Most are menu items and separators for file,
' rotation, database and mode commands, plus placeholder entries that mark where recent-history
' lists go in the main and popup menus. Fixed-size arrays hold those recent database and rotation
' entries. The constructor builds the controls through InitializeComponent, and Dispose releases
' the component container before the base form runs its own cleanup.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports IWshRuntimeLibrary
Imports DevExpress.XtraEditors.Repository
Imports GenCode128
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid



Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the non-control components this form owns; it is disposed together with the form in
    ''' Dispose, and it may stay Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip

    Public WithEvents mnuDancerTable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuRotation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashOO As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuCards As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashSIS As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuPreferences As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashE As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuOtherEnterUserKey As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashFileX As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuCreateShortcut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDashF1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuExitProgram As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuRegistryExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeltedor218CRPOI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeltedor2018CRPTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatabaseUpload2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDatabaseUpload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRotationEditInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRotationNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRotationOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBoxDatabaseAndRotation As sqrot.GroupBoxEx
    Friend WithEvents lblCurrentRotation2 As System.Windows.Forms.LinkLabel
    Friend WithEvents mnuGlobalDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashDatabaseHistory As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDatabaseHistoryPlaceHolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashRotationHistory As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRotationHistoryPlaceHolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupDashRotationHistory As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopupRotationHistoryPlaceHolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupDashDatabaseHistory As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopupDatabaseHistoryPlaceHolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblClickToOpen As System.Windows.Forms.Label
    Friend WithEvents WebPageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFrontDeskMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents mnuFlagTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSlaveMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMasterMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblMasterSlave As System.Windows.Forms.Label
    Friend WithEvents lblSharedDatabase As System.Windows.Forms.Label
    Friend WithEvents cmdRotationWindow As System.Windows.Forms.Button
    Friend WithEvents mnuMdbViewer As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' This is an upper bound, not a count: VB arrays declared with it run from index 0 to 9, so
    ''' each history array below has ten slots.
    ''' </summary>
    Private Const MAX_MNU_HISTORY As Integer = 9
    ''' <summary>
    ''' The four menu-item arrays and the three data arrays below share the same bound, so an index
    ''' from 0 to MAX_MNU_HISTORY is valid in every one of them.
    ''' </summary>
    Private mnuDatabaseHistory(MAX_MNU_HISTORY) As System.Windows.Forms.ToolStripMenuItem
    Private mnuRotationHistory(MAX_MNU_HISTORY) As System.Windows.Forms.ToolStripMenuItem
    Private mnuPopupDatabaseHistory(MAX_MNU_HISTORY) As System.Windows.Forms.ToolStripMenuItem
    Private mnuPopupRotationHistory(MAX_MNU_HISTORY) As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Database and rotation history entries are kept as strings, and each slot starts as Nothing
    ''' until it is filled.
    ''' </summary>
    Private DatabaseHistory(MAX_MNU_HISTORY) As String
    Private RotationHistory(MAX_MNU_HISTORY) As String
    ''' <summary>
    ''' Integer slots default to 0, so a slot that has not been filled reads as 0 rather than
    ''' Nothing.
    ''' </summary>
    Private RotationHistId(MAX_MNU_HISTORY) As Integer
    ''' <summary>
    ''' Both flags start with fixed values (False and True), so any code that reads them before they
    ''' are set sees these defaults.
    ''' </summary>
    Private SkipUpdateDescriptionFlag As Boolean = False
    Private ThisFormFtt As Boolean = True
    ''' <summary>
    ''' The mouse-down coordinates start at 0 until they are assigned.
    ''' </summary>
    Private MouseDownX As Integer
    Private MouseDownY As Integer

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Carries the same debugger attribute, so stepping passes over this cleanup as well.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call; when it is False, other managed
        ' objects may already be finalized, so they are left alone.
        If Disposing Then
            ' The Nothing check avoids a NullReferenceException when no container was ever
            ' created.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs whatever Disposing is, so the base form always releases its window handle and child
        ' controls.
        MyBase.Dispose(Disposing)
    End Sub
End Class
End Namespace
