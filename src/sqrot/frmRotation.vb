Namespace sqrot
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared with no WithEvents, so no Handles clause can target it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Public here reaches no further than the containing Friend class, so it is visible only
    ''' inside this assembly, like the Friend fields.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Friend WithEvents makes VB wrap this field in a hidden property. Assigning a new item
    ''' unhooks every Handles-clause handler from the old item and hooks it to the new one. Setting
    ''' the field to Nothing only unhooks.
    ''' </summary>
    Friend WithEvents mnuDancerTable As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripSeparator is a ToolStripItem but not a ToolStripMenuItem. A loop over a strip's
    ''' Items that casts each entry with DirectCast to ToolStripMenuItem throws InvalidCastException
    ''' when it reaches this item, while TryCast returns Nothing for it.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStripDropDownButton opens its DropDownItems list when clicked. Items added to that
    ''' list belong to the drop-down, not to the strip that holds the button.
    ''' </summary>
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    ''' <summary>
    ''' This item and the next are separate ToolStripMenuItem objects. WinForms has no built-in
    ''' radio grouping for menu items, so checking one never clears the other by itself.
    ''' </summary>
    Friend WithEvents mnuStatusBarSingles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatusBarCouples As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The order of these field declarations does not set the order of any menu. Menu order comes
    ''' only from the order in which items are added to their parent's DropDownItems or Items
    ''' collection.
    ''' </summary>
    Friend WithEvents mnuTipTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipCurrent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipDashE As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTipUndoLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipUndoAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipDashC As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTipDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipDeleteSquareFromTip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditDancerInDancerDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportDancerListFromExistingRotation As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A DevExpress GridControl shows data through a view object. The control and GridView2 are
    ''' separate instances, and columns, sorting and layout belong to the view, not to the control.
    ''' </summary>
    Friend WithEvents GridControl2 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowToolbar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPreferencesThisRotation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGenerateStarTipA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGenerateStarTipB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipDashB As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBarcodes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatisticsTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatisticsByDancer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatisticsGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStandardCustomize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStandardBestFit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditAny As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditBoy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditGirl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditNormal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditAngel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditStudent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditPaidNo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditPaidYes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditOkWithSingle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditNotOkWithSingle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditStarTipA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditStarTipAYes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditStarTipANo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditStarTipB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditStarTipBYes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditStarTipBNo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuReady As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSitout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbsent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMustDance As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A GridControl shows one top-level view at a time, its MainView. Two view fields follow this
    ''' grid, but only the one set as MainView decides what is drawn.
    ''' </summary>
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    ''' <summary>
    ''' A DevExpress CardView lays out each record as a card of field captions and values instead of
    ''' as a table row.
    ''' </summary>
    Friend WithEvents CardView1 As DevExpress.XtraGrid.Views.Card.CardView
    Friend WithEvents mnuGenerateNTips As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCondensedFontSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCondensedNumberOfColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpRotation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoteAccess As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpRemoteAccess As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoteAccessHandyPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoteAccessRotationList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScanner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpScanner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashA As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteRotation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuScannerOn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScannerOff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScannerDebuggerOn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScannerDebuggerOff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoteAccessOn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoteAccessOff As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ContextMenuStrip appears only when code calls Show on it, or when it is set as a control's
    ''' ContextMenuStrip and that control is right-clicked.
    ''' </summary>
    Friend WithEvents popupRemoteAccess As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' A ToolStripItem has one owner strip at a time. These popup items are therefore distinct
    ''' objects from the main-menu items with matching names, and a Checked or Enabled value set on
    ''' one is not seen on the other.
    ''' </summary>
    Friend WithEvents PopupRemoteAccessOn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupRemoteAccessOff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents popupScanner As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PopupScannerOn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupScannerOff As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Button's Click event also fires on Enter or Space while the button has focus. A handler
    ''' here runs for those keyboard presses as well as for mouse clicks.
    ''' </summary>
    Friend WithEvents cmdGridCollapseAll As System.Windows.Forms.Button
    Friend WithEvents cmdGridExpandAll As System.Windows.Forms.Button
    ''' <summary>
    ''' CheckedChanged fires whenever Checked changes, including when code sets it. A handler for
    ''' this box also runs on assignments made in code, not only on user clicks.
    ''' </summary>
    Friend WithEvents chkNormalGroupByCouple As System.Windows.Forms.CheckBox
    Friend WithEvents mnuStandardFontSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveAlwaysAbsentDancers As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread through the message loop. Tick
    ''' handlers can touch controls directly, but a slow handler freezes the form, and ticks never
    ''' overlap one another.
    ''' </summary>
    Friend WithEvents TimerNextTip As System.Windows.Forms.Timer
    ''' <summary>
    ''' Each Timer field has its own Interval and Enabled state. Stopping one does not affect the
    ''' others, and a disabled timer raises no Tick at all.
    ''' </summary>
    Friend WithEvents TimerControlKey As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuScannerEmulator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQuickUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCondensedShowPartnerNames As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Hiding a Panel hides every control placed inside it. A child's Visible property then reads
    ''' False while the parent is hidden, even though the child's own setting is unchanged.
    ''' </summary>
    Friend WithEvents panelCondensed As System.Windows.Forms.Panel
    Friend WithEvents chkCondensedShowPartner As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The minus and plus buttons for columns and for font are four independent buttons. Each
    ''' raises its own Click event, so keeping a value inside a range is left to whatever handles
    ''' those events.
    ''' </summary>
    Friend WithEvents cmdCondensedColumnsMinus As System.Windows.Forms.Button
    Friend WithEvents cmdCondensedColumnsPlus As System.Windows.Forms.Button
    Friend WithEvents cmdCondensedFontMinus As System.Windows.Forms.Button
    Friend WithEvents cmdCondensedFontPlus As System.Windows.Forms.Button
    Friend WithEvents mnuHelpLastScan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScannerTerminator As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' In ASCII, Ctrl+J types the line feed character, code 10. Carriage return, named in the next
    ''' field, is code 13, and the Tab of mnuScanCodeTab is code 9, so the three items name three
    ''' different characters.
    ''' </summary>
    Friend WithEvents mnuScanCodeCtrlJ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScanCodeCR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCondensedPartnerNameFontSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCondensedPartnerNameColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatusTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAllReady As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAllAbsent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAllNotPaid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditAddDancerByGlobalID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStandardColumnsAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStandardColumnsDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStandardColumnsMinimal As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' TimerStatusBar is a separate timer from the others, so its interval and its Enabled state
    ''' are set apart from theirs.
    ''' </summary>
    Friend WithEvents TimerStatusBar As System.Windows.Forms.Timer
    Friend WithEvents mnuHelpHowToUseScanner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpHowToUseScanner2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpHowToUseScanner3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStandardGroupByCouple As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditAddDancersByListOfGlobalIDs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRemoteAccessHandyPage2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpRemoteAccess2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpScanner2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Another UI-thread timer. Its Tick cannot run at the same moment as the Ticks of the other
    ''' timers on this form.
    ''' </summary>
    Friend WithEvents TimerKeyDebug As System.Windows.Forms.Timer
    Friend WithEvents mnuRemoteAccessResetWebRotationId As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoteAccessOnWithPassword As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoteAccessOpenWebRotation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupRemoteAccessOnWithPassword As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupRemoteAccessOpenWebRotation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditDancerInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupRemoteAccessRotationList As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Upload and download use two separate timers, so each can have its own interval. Because
    ''' WinForms timers tick on the UI thread, the two handlers run one after the other, never
    ''' together.
    ''' </summary>
    Friend WithEvents TimerRemoteAccessUpload As System.Windows.Forms.Timer
    Friend WithEvents TimerRemoteAccessDownload As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuQrCodeShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQrCodeHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupQrCodeShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupQrCodeHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' This check box and chkNormalGroupByCouple are independent controls, so one's Checked value
    ''' never changes the other's.
    ''' </summary>
    Friend WithEvents chkNormalHideAbsentDancers As System.Windows.Forms.CheckBox
    Friend WithEvents mnuToolsTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsPrintBarcode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsDashB As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsSetAllCoupleNamesToTheirDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsDashC As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsOptimizeNames As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsUnOptimizeNames As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsGenerateTipDebug As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipDashF As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAddASquareToATip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsSplitAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsJoinAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuScannerDefaultAction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScannerReadyAbsent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScannerReadySitoutAbsent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuStandardSelectFields As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScanCodeTab As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' popupScannerReset, mnuScannerReset and cmdScannerReset are three separate controls with
    ''' related names. Each raises its own event, so one handler serves all three only if its
    ''' Handles clause lists each of them.
    ''' </summary>
    Friend WithEvents popupScannerReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DashPopScannerReset As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuUnHideHiddenDancers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkCondensedGroupByCouple As System.Windows.Forms.CheckBox
    Friend WithEvents mnuGenerateAllSinglesTip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashTipA As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DancerInfoFlagsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowPaidToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowVaccinatedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuScannerPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopupScannerPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpLastScan2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsUploadSelectedDancersToGlobalDb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditStarTipC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditStarTipCYes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditStarTipCNo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGenerateStarTipC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTipDashD As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpMultiLevelDance As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A third ContextMenuStrip, alongside popupRemoteAccess and popupScanner. Its items are
    ''' distinct objects from any main-menu item.
    ''' </summary>
    Friend WithEvents popupTipNumber As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopupTipNumberFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDisplayNextTipFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditAnyNoPreference As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditAnyPreferBoy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditAnyPreferGirl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditDescription As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDashGE As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuScannerReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' TimerShared and the two TimerSlaveOpenTip timers follow the same UI-thread rule as the other
    ''' timers. A long Tick in one delays the Ticks of all the others.
    ''' </summary>
    Friend WithEvents TimerShared As System.Windows.Forms.Timer
    Friend WithEvents TimerSlaveOpenTipOpen As System.Windows.Forms.Timer
    Friend WithEvents TimerSlaveOpenTipClose As System.Windows.Forms.Timer
    Friend WithEvents mnuCondensedStyleMinimal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerScannerBuffer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Two test buttons placed next to cmdScannerReset. Like every control here, each shows only if
    ''' it is added to a container and its Visible property is True.
    ''' </summary>
    Friend WithEvents cmdTestScannerDebug As System.Windows.Forms.Button
    Friend WithEvents cmdTestTraceAppend As System.Windows.Forms.Button
    Friend WithEvents cmdScannerReset As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopupTipCurrent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoteAccessOffAndDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupRemoteAccessOffAndDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopupTipUndoLast As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A single ToolStripMenuItem with no paired opposite item. If it acts as a toggle, its state
    ''' is its Checked value rather than a choice between two items.
    ''' </summary>
    Friend WithEvents mnuLastThenFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPopupScannerDebuggerOn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopupScannerDebuggerOff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The last WithEvents control field. Fields after it are plain state and constants, not
    ''' designer controls.
    ''' </summary>
    Friend WithEvents mnuTipGenerateIgnorePreferPreferences As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' WithEvents lets this form's methods handle the hook's events by a Handles clause, just as
    ''' for the controls above.
    ''' </summary>
    Friend WithEvents KeysHook As KeyboardHook

    ''' <summary>
    ''' Holds the same text, "Rotation", that starts REG_TIP_NUMBER_FONT and
    ''' REG_LAST_THEN_FIRST_FLAG. They are separate constants, so editing one string leaves the
    ''' others unchanged.
    ''' </summary>
    Private Const GRID_SAVE As String = "Rotation"

    ''' <summary>
    ''' Only the string values matter outside this file. Renaming a constant is a compile-time
    ''' change only, but editing its text changes the name any reader or writer of the setting sees.
    ''' </summary>
    Private Const REG_TIP_UNDO_ALL_SET_ABSENT_FLAG As String = "TipUndoAllSetAbsentFlag"
    ''' <summary>
    ''' Private scope covers this whole frmRotation type, including any other Partial file of it,
    ''' because all partial parts compile into one class. Const values are inlined where they are
    ''' used.
    ''' </summary>
    Private Const REG_CONDENSED_NCOL As String = "CondensedNCol"
    Private Const REG_CONDENSED_FONTSIZE As String = "CondensedFontSize"
    Private Const REG_CONDENSED_SHOW_PARTNER_NAMES As String = "CondensedShowPartnerNamesFlag"
    Private Const REG_CONDENSED_STYLE_MINIMAL As String = "CondensedStyleMinimalFlag"
    ''' <summary>
    ''' The text "ShowToolbar" has no Flag suffix, unlike the ...FLAG constants whose text ends in
    ''' Flag. A search by that suffix misses it.
    ''' </summary>
    Private Const REG_SHOW_TOOLBARS As String = "ShowToolbar"
    Private Const REG_GROUP_BY_COUPLE_ONE_FLAG As String = "GroupByCoupleOneFlag"
    Private Const REG_GROUP_BY_COUPLE_TWO_FLAG As String = "GroupByCoupleTwoFlag"
    Private Const REG_GENERATE_N_TIPS As String = "GenerateNTips"
    ''' <summary>
    ''' The text reads "RemoteAccessOnFlag", with an "On" that the constant name lacks, just as
    ''' REG_SCANNER_ON_FLAG reads "ScannerOnFlag".
    ''' </summary>
    Private Const REG_REMOTE_ACCESS_FLAG As String = "RemoteAccessOnFlag"
    Private Const REG_SCANNER_ON_FLAG As String = "ScannerOnFlag"
    Private Const REG_CONDENSED_PARTNER_NAME_FONT_SIZE As String = "CondensedPartnerNameFontSize"
    ''' <summary>
    ''' The font size and the color are two separate setting names. Storing one never touches the
    ''' other.
    ''' </summary>
    Private Const REG_CONDENSED_PARTNER_NAME_COLOR As String = "CondensedPartnerNameColor"
    ''' <summary>
    ''' Unlike the others, these two values carry a "Rotation" prefix, so search by the string text
    ''' rather than by the constant name.
    ''' </summary>
    Private Const REG_TIP_NUMBER_FONT As String = "RotationTipNumberFont"

    Private Const REG_LAST_THEN_FIRST_FLAG As String = "RotationLastThenFirstFlag"


    ''' <summary>
    ''' Being a Const, 8 is fixed at compile time and inlined at each use. Raising the limit takes a
    ''' rebuild, not a run-time change.
    ''' </summary>
    Private Const MAX_N_ROTATION_HISTORY As Integer = 8 'Max # filenames saved in MRU rotation history


    '   Status bar items that can be toggled to be on or off:
    Private Const SB_TOTAL As String = "lblSbTotal"
    ''' <summary>
    ''' The text is a name string, not a control reference; a rename on one side does not carry over
    ''' to the other.
    ''' </summary>
    Private Const SB_READY As String = "lblSbReady"
    ''' <summary>
    ''' Each status bar name is "lbl" plus the rest of the constant's name in mixed case. For
    ''' example, SB_MUST_DANCE becomes "lblSbMustDance", with the "Sb" kept in the text.
    ''' </summary>
    Private Const SB_MUST_DANCE As String = "lblSbMustDance"
    Private Const SB_SITOUT As String = "lblSbSitout"
    Private Const SB_ABSENT As String = "lblSbAbsent"

    '   Status bar panels that are NEVER toggled off:
    Private Const SB_NEXT_TIP As String = "lblNextTip"

    '   Status bar panel used to detect clicking:
    Private Const SB_BLANK As String = "lblBlank"

    '   Status bar panels showing status of Scanner/Remote Access:
    Private Const SB_SCANNER As String = "lblScanner"
    ''' <summary>
    ''' A ToolStripItemCollection looked up by a string key matches an item's Name property and
    ''' returns Nothing when no item has that name. A mistyped or renamed label gives Nothing, not
    ''' an exception.
    ''' </summary>
    Private Const SB_REMOTE_ACCESS As String = "lblRemoteAccess"

    ''' <summary>
    ''' vbCrLf breaks each caption onto two lines: "Standard" over "Display", and "Condensed" over
    ''' "Display".
    ''' </summary>
    Private Const CAPTION_STANDARD As String = "Standard" & vbCrLf & "Display"
    ''' <summary>
    ''' vbCrLf is the two characters CR and LF. Both captions end with the same second line,
    ''' "Display". Code that compares a caption against these constants must keep the CR LF pair,
    ''' because LF alone will not match.
    ''' </summary>
    Private Const CAPTION_CONDENSED As String = "Condensed" & vbCrLf & "Display"
    ''' <summary>
    ''' These must keep the order MIN &lt;= DEFAULT &lt;= MAX (now 2 &lt;= 4 &lt;= 40). A default
    ''' outside the range would give a start value that the limits reject.
    ''' </summary>
    Private Const CONDENSED_NCOL_MIN As Integer = 2
    Private Const CONDENSED_NCOL_DEFAULT As Integer = 4
    ''' <summary>
    ''' The range from 2 to 40 inclusive holds 39 column counts. With the default of 4, there are 2
    ''' steps of one down to the minimum and 36 up to the maximum.
    ''' </summary>
    Private Const CONDENSED_NCOL_MAX As Integer = 40
    ''' <summary>
    ''' An Integer constant. If it is assigned to a control's Left, it is read as pixels from the
    ''' parent's client edge.
    ''' </summary>
    Private Const GRID_LEFT As Integer = 8

    ''' <summary>
    ''' Boolean fields start False, so each of these three flags reads as off until code sets it.
    ''' </summary>
    Private GridOneVisibleFlag As Boolean
    Private LoadDataIpFlag As Boolean
    Private LoadIpFlag As Boolean

    ''' <summary>
    ''' Integer fields start at 0 until assigned.
    ''' </summary>
    Private GridTop As Integer

    ''' <summary>
    ''' An Integer that starts at 0. Any meaning given to 0 is the meaning this field has before its
    ''' first assignment.
    ''' </summary>
    Private NextTipType As Integer

    ''' <summary>
    ''' An object reference. Calling a member through it before an instance is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Private RotationHistory As clsHistory

    ''' <summary>
    ''' An array field with no size is Nothing. Indexing it or taking UBound before it is sized or
    ''' assigned throws.
    ''' </summary>
    Private mnuFileHistory() As ToolStripMenuItem

    Private InitIpFlag As Boolean
    ''' <summary>
    ''' This field holds its own copy of the value. It agrees with the setting named by
    ''' REG_SHOW_TOOLBARS only when code copies one into the other.
    ''' </summary>
    Private ShowToolbarFlag As Boolean
    ''' <summary>
    ''' These are fields rather than properties. Other code in the assembly can read or assign them
    ''' directly, and no setter runs to check a new value.
    ''' </summary>
    Public CurRotationRec As DataStructuresX.RotationRecord
    Public CurDynamicRec As DataStructuresX.DynamicRecord
    Private CurTipDisplayRec As DataStructuresX.TipDisplayRecord
    ''' <summary>
    ''' MeScaleWidth is an Integer that stays 0 until assigned. Dividing by it before then throws
    ''' DivideByZeroException for integer division.
    ''' </summary>
    Private MeScaleWidth As Integer
    ''' <summary>
    ''' A String field starts as Nothing. Calling an instance member such as Length or Trim on it
    ''' before assignment throws NullReferenceException.
    ''' </summary>
    Private TipOpenSelectedPhrase As String
    ''' <summary>
    ''' Object fields start as Nothing until an instance is assigned.
    ''' </summary>
    Private MeGridInfo As clsGridDataInformation

    ''' <summary>
    ''' Starts as Nothing until a table is assigned.
    ''' </summary>
    Private GridDataTable As DataTable
    ''' <summary>
    ''' Several values differ from their constant names: FIELDNAME_PARTNER_NAME is "Partner",
    ''' FIELDNAME_WITH_SINGLE is "SingleOkay", and the star tip fields are "StarA", "StarB" and
    ''' "StarC". Search by the string text when tracing a field.
    ''' </summary>
    Private Const FIELDNAME_DANCERID As String = "ID"
    Private Const FIELDNAME_NAME As String = "Name"
    Private Const FIELDNAME_SHORT_NAME As String = "ShortName"
    Private Const FIELDNAME_ROLE As String = "Role"
    Private Const FIELDNAME_PREFERRED_ROLE As String = "PreferredRole"
    Private Const FIELDNAME_CATEGORY As String = "Category"
    Private Const FIELDNAME_STATUS As String = "Status"
    Private Const FIELDNAME_PAID As String = "Paid"
    Private Const FIELDNAME_TAG As String = "Tag"
    Private Const FIELDNAME_ATTRIBUTES As String = "Attributes"
    Private Const FIELDNAME_STAR_TIP_A As String = "StarA"
    Private Const FIELDNAME_STAR_TIP_B As String = "StarB"
    Private Const FIELDNAME_STAR_TIP_C As String = "StarC"
    Private Const FIELDNAME_WITH_SINGLE As String = "SingleOkay"
    Private Const FIELDNAME_COUPLE_NAME As String = "CoupleName"
    Private Const FIELDNAME_PARTNER_NAME As String = "Partner"
    ''' <summary>
    ''' FIELDNAME_PARTNER_ID holds "PartnerId", with a lowercase d. FIELDNAME_DANCERID, by contrast,
    ''' holds "ID". The two share no common pattern.
    ''' </summary>
    Private Const FIELDNAME_PARTNER_ID As String = "PartnerId"
    ''' <summary>
    ''' First and last name are separate columns from FIELDNAME_NAME and FIELDNAME_SHORT_NAME. A
    ''' value held in one column is not kept in step with the others by these constants.
    ''' </summary>
    Private Const FIELDNAME_FIRST_NAME As String = "FirstName"
    Private Const FIELDNAME_LAST_NAME As String = "LastName"

    ''' <summary>
    ''' Both references are Nothing until a form is assigned.
    ''' </summary>
    Private FormTipDisplay As frmTipDisplay
    ''' <summary>
    ''' A form field starts as Nothing, and a form closed through its Close method is disposed. Code
    ''' reusing this field should check both Nothing and IsDisposed before calling Show.
    ''' </summary>
    Private FormScannerDebug As frmScannerDebug

    '   Display strings
    Private DisplayRoleAny As String
    ''' <summary>
    ''' None of these display strings has an initializer. Each holds Nothing until code assigns it,
    ''' and a grid cell bound to Nothing shows as empty.
    ''' </summary>
    Private DisplayRoleBoy As String
    Private DisplayRoleGirl As String
    Private DisplayStatusMustDance As String
    Private DisplayStatusReady As String
    Private DisplayStatusSitout As String
    Private DisplayStatusAbsent As String
    ''' <summary>
    ''' A fifth status string, beside the four plain statuses above. Text matching on status values
    ''' has to allow for it as a separate case.
    ''' </summary>
    Private DisplayStatusAbsentAndHidden As String
    Private DisplayPaidYes As String
    Private DisplayPaidNo As String
    Private DisplayCategoryNormal As String
    Private DisplayCategoryStudent As String
    Private DisplayCategoryAngel As String

    ''' <summary>
    ''' A Keys field starts at 0, which is Keys.None.
    ''' </summary>
    Private ScannedControlKey As Keys

    ''' <summary>
    ''' In VB an array size names the upper bound. Sizing KeyDebug with this constant gives 501
    ''' slots, 0 through 500, not 500.
    ''' </summary>
    Private Const MAX_N_KEY_DEBUG As Integer = 500

    ''' <summary>
    ''' Same rule as the key array: sizing with this constant gives 101 slots, 0 through 100.
    ''' </summary>
    Private Const MAX_N_SCANNER_BUFFER As Integer = 100


    '   Grid2
    Private Const GRID2_COLUMN_PREFIX As String = "Column"
    ''' <summary>
    ''' Grid2Info and Grid2DataTable have the same types as MeGridInfo and GridDataTable. They are
    ''' separate fields, so the two grids share no instance unless code assigns the same object to
    ''' both.
    ''' </summary>
    Private Grid2Info As clsGridDataInformation
    Private Grid2DataTable As DataTable
    ''' <summary>
    ''' These two Boolean fields start False. Grid2ShowPartnerNamesFlag holds its own value and
    ''' matches the setting named by REG_CONDENSED_SHOW_PARTNER_NAMES only when code copies one to
    ''' the other.
    ''' </summary>
    Private Grid2ShowPartnerNamesFlag As Boolean
    Private Grid2StyleMinimalFlag As Boolean

    ''' <summary>
    ''' A Public field reachable from anywhere in the assembly. Code elsewhere can replace or change
    ''' it without this form being told.
    ''' </summary>
    Public PopupData As PopUpDataRecord

End Class

End Namespace
