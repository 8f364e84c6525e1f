' Holds the program-wide state that every form shares: registry key names, the status, role and
' category codes, value ranges, default colors and fonts, and the large dancer and tip arrays,
' which the code here indexes from 1. SqrotInit must run first. It settles the application data
' folder, allocates each tip record's arrays, creates the database folders, loads preferences from
' the registry, opens the rotation database and shows the scanner popup. SqrotTerm saves and
' closes things in roughly the reverse order. The other routines turn codes into display text,
' wrap modal dialogs in ScannerDropPush/ScannerDropPop and QrTempShow so the scanner and QR
' windows stay out of the way, and keep editable phrase lists in step between a database table and
' a temporary text file.
Imports VB = Microsoft.VisualBasic

Namespace sqrot
''' <summary>
''' Module members are shared, so any form or class in the namespace reads and writes these values
''' directly without a qualifier. Nothing here is per-instance, and a value changed by one window is
''' seen by all the others.
''' </summary>
Module SQROTX
   '
   '   Program and registry names
   '
   Public Const PROGRAM_NAME_FOR_VERSION_TABLE As String = "SQROT"
   ''' <summary>
   ''' PROGRAM_NAME is also the folder name passed to GetAppDataFolder, the name of the database
   ''' subfolder under the application data folder, and the title of message boxes. Changing it
   ''' moves where the program looks for its data.
   ''' </summary>
   Public Const PROGRAM_NAME As String = "SQROT"
   Public Const REGISTRY_APP_NAME As String = "SQROT2"
   '
   '   Registry fields go in the "square dance" area
   '
   Public Const REG_BAR_128_WIDTH As String = "Bar128Width"
   Public Const REG_BAR_ID_NUMBER_POSITION As String = "BarIdNumberPosition"
   '
   '   Resources
   '
   Public Const HTTP_CEDERNET As String = "https://www.ellavan.example/"
   '
   '  Couple name related
   '
   Public Const DEFAULT_COUPLE_DELIMITER As String = " + "
   ''' <summary>
   ''' CleanName returns this marker for a null or empty couple name, so a blank record still shows
   ''' visible text.
   ''' </summary>
   Public Const EMPTY_NAME As String = "=== empty name ==="
   ''' <summary>
   ''' SitoutByRequestGetText adds this entry to the phrase list whenever no table row holds exactly
   ''' this text, so the user can always pick it.
   ''' </summary>
   Public Const NULL_SITOUT_TEXT As String = "<null>"
   '
   '   Global variables
   '
   Public ProgramAbortedFlag As Boolean = False  '  True if user clicks "abort program"
   Public AdministratorModeFlag As Boolean = False
   Public RemoteAccessOnFlag As Boolean = False
   Public ScannerDebugFlag As Boolean = False
   Public PromptForExitProgramFlag As Boolean
   Public CheckForUpdatesIndicator As Int32
   '
   '   Dealing with database tables relative to application/user
   '   application data folder
   '
   Public MdbFolder As String = ""
   '
   '	Default database values when adding new dancer
   '
   Public StatusOnAddToRotation As Int32 = 0
   '
   '   These have to match up with the values in the Main Icons
   '   list in MdiMain.
   '
   Public Enum MIL
      ''' <summary>
      ''' Square brackets let a Visual Basic keyword serve as a member name; code still writes
      ''' MIL.NEW and MIL.DEFAULT.
      ''' </summary>
      [NEW]
      OPEN
      PRINT
      PREFERENCES
      PROPERTIES
      TIP_GENERATE
      OPEN_TIP
      FIND
      VIEW
      VIEW_GREY
      UNDO
      UNDO_ALL
      SHOW_BY_ROW
      SHOW_BY_ARRAY
      STATUS_READY
      STATUS_MUST_DANCE
      STATUS_SITOUT
      STATUS_ABSENT
      CATEGORY_STUDENT
      CATEGORY_ANGEL
      CATEGORY_NORMAL
      PLUS
      EDIT
      SAVE
      FONTS_BLACK
      COLORS
      ABORT
      REPLACE
      DUPLICATE
      STATISTICS
      RUBIKS
      DELETE
      CLOSE
      DYNAMIC
      CARDS
      SQROT
      TWEAK
      NAV_FIRST
      NAV_PREVIOUS
      NAV_NEXT
      NAV_LAST
      NAV_SPECIFIC
      PROTECT
      FONT_BLUE
      NAME
      SQUARE
      GRID
      STAT_SHORT
      STAT_LONG
      SORT_ALPHA
      SORT_INDEX
      AUTOSCALE
      REPORT
      DOCUMENT
      CLEAR
      OUTPUT_TO
      NOTUSED
      AUTOWIDTH
      IMPORT
      EXPORT
      ROLE_COUPLE
      ROLE_BOY
      ROLE_GIRL
      ROLE_ANY
      PAID_YES
      PAID_NO
      EDIT_TIP
      SWAP_COUPLES
      SWAP_SQUARES
      EDIT_COMMENT
      DATABASE_VIEW
      EMAIL_SEND
      VIEW_LIST
      VIEW_SPLIT
      VIEW_RECORD
      SELECT_ALL
      SELECT_NONE
      SELECT_INVERT
      FIRST_NAME
      FIRST_LAST_TOGGLE
      PARTNER_EDIT
      OK
      CANCEL
      EDIT_INFO
      NOTES
      SWAP_PLUS
      [DEFAULT]
      SORT_TOGGLE
      FLAGS
      GREEN_CHECK
      RED_X
      SMALL_ARROWS_UP
      SMALL_ARROWS_DOWN
      FAQ_DATABASE
      DANCER_LIST
      DATABASE_PROPERTIES
      TOGGLE_NAME_SQUARE
      DATABASE_EDIT
      ADD_ONE
      ADD_SEVERAL
      BARCODE
      ADD_NAME
      LISTEN
      MUSIC_REWIND
      MUSIC_PLAY
      MUSIC_PAUSE
      MUSIC_FADE_OUT
      DOWNLOAD_FROM_WEB
      SCANNER
      SWAP_BOYS
      SWAP_GIRLS
      SPLIT
      JOIN
      HELP_DATABASE
      BEST_FIT_ALL_COLUMNS
      TAG
      SCANNER_TRANSPARENT
      REMOTE_ACCESS
      SAVE_AS
      EXCLAMATION
      SELTEDOR
      EDIT_NAME
      APPLY
      RABBIT
      COPY
      ADD_FROM_GLOBAL
      TOOLS
      STATUS_OUT_NEXT
      UPLOAD
      COMPACT
      REMOVE
      MOVE_TOP
      MOVE_UP
      MOVE_DOWN
      MOVE_BOTTOM
      DANCER_INFO
      GLOBAL_DATABASE
      EMAIL
      PHONE_CALL
      DEBUG                         '  Intentionally bug shaped
      IMPORT_NEW
      EXPORT_NEW                    '  folder with yellow arrow exporting out of folder
      REFRESH
      NO_SLASH
   End Enum                      '  MIL
   ''' <summary>
   ''' NONE is -1, so the first picture, LOCATION, gets index 0 and the rest follow in order.
   ''' FieldImageInit hides its picture box for any negative index, which makes NONE the way to show
   ''' no image.
   ''' </summary>
   Public Enum GIF        '  Main GIFs
      NONE = -1
      LOCATION
      PERSON
      PHONE
      ADDRESS
      MSIE
      NOTES
      CALENDAR
      COUPLE
      QUICKLIST
      TIMER
      FILE
      LYRICS_BY
      COMPOSED_BY
      RECORDED_BY
      TITLE
      PICTURE
      CLOUD
      FLAGS
      TAG
      BOY
      GIRL
      ANY
      DOLLAR
      EURO
      POUND
      YEN
      STARTIPS
      GENERATE
      STUDENT
      ANGEL
      INTERLOCKED_SQUARES   '  Interlocked squares GIF
      ATTRIBUTES            '  'Beer' but feels like guitar pick GIF
      DATABASE              '  Database program GIF
      EMAIL
   End Enum
   '
   '  Handles at beginning, with initializations
   '
   Public MasterImageList As ImageList
   Public GifImageList As ImageList
   Public GifCurrency As Int32     ' <---      currency symbol: $, EUR, POUND, YEN
   ''' <summary>
   ''' Created near the end of SqrotInit and set to Nothing in SqrotTerm before the database closes.
   ''' </summary>
   Public DancerFlags As clsDancerFlags
   '
   '   Couples per set, dancers per set
   '
   Public Const COUPLES_PER_SET As Int32 = 4
   Public Const DANCERS_PER_SET As Int32 = 8
   '
   '   Help, coupons and FAQ
   '
   Public Const FAQ_DATABASE_FILENAME As String = "faq.mdb"
   Public Const ELBENO_FILENAME As String = "sqrot_manual_v21.pdf"
   Public Const MIVEDOR_FILENAME As String = "seltedor_computer_rotation_help.rtf"
   Public Const SELTEDOR_2018_CRPOI_FILENAME As String = "seltedor_sqrot_operator_instructions_2018.pdf"
   Public Const SELTEDOR_2018_CRPTE_FILENAME As String = "seltedor_sqrot_training_exercises_and_operating_instructions_2018.pdf"
   Public Const CARD_FILENAME As String = "sqrot.crd"
   Public Const HELP_DATABASE_FILENAME As String = "sqrot_help.mdb"
   '
   '   Registry constants
   '
   Public Const REG_SAVED_REVISION As String = "Revision"
   Public Const REG_DATE_FORMAT_GRID As String = "DateFormatGrid"        '  Date format for grids
   Public Const REG_TIME_FORMAT_GRID As String = "TimeFormatGrid"        '  Time format for grids
   Public Const REG_OPEN_TIP_PHRASE As String = "OpenTipPhrase"          '  Open tip phrase
   Public Const REG_DYNAMIC_ROTATION_ID As String = "DynamicRotationId"  '  Current rotation 
   Public Const REG_LIMIT_OPTIMIZATION_NSEC As String = "LimitOptNSec"   '  Limit optimization to specific time
   Public Const REG_SCANNER_FADE_OUT_NSEC As String = "ScannerFadeOutNSecconds"  '  No. of seconds before fade out
   Public Const REG_IGNORE_IN_N_OUT_M_NMINUTES As String = "IgnoreInNOutMNMinutes"   '  Ignore N in M minutes
   Public Const REG_TIP_DISP_AUTO_CLOSE_ENABLED As String = "TipDispAutoCloseEnabled"   '  Tip display auto close enabled
   Public Const REG_TIP_DISP_AUTO_CLOSE_MINUTES As String = "TipDispAutoCloseNMinutes"   '  No. of minutes before auto close of tip
   Public Const REG_REQUESTED_OUT_STR As String = "RequestedOutStr"      '  Default requested sitout string
   Public Const REG_SCANNER_POPUP_FONT_NAME As String = "ScannerPopupFontName"
   Public Const REG_SCANNER_POPUP_FONT_SIZE As String = "ScannerPopupFontSize"
   Public Const REG_SCANNER_POPUP_FONT_BOLD_FLAG As String = "ScannerPopupFontBoldFlag"
   Public Const REG_SCANNER_POPUP_FONT_ITALIC_FLAG As String = "ScannerPopupFontItalicFlag"
   Public Const REG_SCANNER_POPUP_HEIGHT As String = "ScannerPopupHeight"
   Public Const REG_SCANNER_POPUP_WIDTH As String = "ScannerPopupWidth"
   Public Const REG_SCANNER_DEBUG_LEFT As String = "ScannerDebugLeft"
   Public Const REG_SCANNER_DEBUG_TOP As String = "ScannerDebugTop"
   Public Const REG_SCANNER_DEBUG_HEIGHT As String = "ScannerDebugHeight"
   Public Const REG_SCANNER_DEBUG_WIDTH As String = "ScannerDebugWidth"
   Public Const REG_DEFAULT_COUPLE_OK_WITH_SINGLE_FLAG As String = "DefaultCoupleOkWithSingleFlag"
   Public Const REG_STAT_HIDE_ABSENT_DANCERS As String = "StatHideAbsentFlag"
   Public Const REG_PARTNER_SORT_BY_FIRST_NAME As String = "PartnerSortByFirstName"
   '
   '   Translates a numeric counter to role used to find "preferred" partners
   '
   Public Const ROLE_BOY As Int32 = 1
   Public Const ROLE_GIRL As Int32 = 2
   Public Const ROLE_ANY As Int32 = 3
   Public Const ROLE_INVALID As Int32 = -1
   '
   '   Noting that the most recent version of this program is installed
   ' 
   Public SqrotVersionChangedFlag As Boolean
   '
   ' These will be handles to all forms
   '
   Public FormTipOpen As frmTipOpen
   Public FormRotation As frmRotation
   Public FormScannerEmulator As frmScannerEmulator
   Public FormScannerPopup As frmScannerPopup
   ''' <summary>
   ''' Private, so only ScannerDropPush, ScannerDropPop and ScannerDropBlink create, close or blink
   ''' this window. It exists only while the drop counter is above zero and the scanner was on at
   ''' the first push.
   ''' </summary>
   Private FormScannerDisabled As frmScannerDisabled
   Public FormQrCode As frmQrCode
   '
   '  Default comment at top of tips
   '
   Public Const DEFAULT_TOP_COMMENT As String = "Square 1 is to the caller's left  -  3 squares across"
   '
   '   Limits on dancers and tips
   '
   Public Const MAX_NUMBER_OF_TIPS As Integer = 500
   Public Const MAX_NUMBER_OF_DANCERS As Integer = 600
   ''' <summary>
   ''' NumberOfDancers bounds the search in DancerIdToDancerIndex; entries of DancerInfoRec above it
   ''' are not looked at.
   ''' </summary>
   Public NumberOfTips As Int32
   Public NumberOfDancers As Int32
   Public NDanXXX As Int32 = 0      '  Now in rotation
   '
   '   Dancer status Values
   '
   Public Const STATUS_READY As Integer = 0
   Public Const STATUS_SITOUT_BY_PROGRAM As Integer = -1
   Public Const STATUS_ABSENT As Integer = -2
   Public Const STATUS_ABSENT_AND_HIDDEN As Integer = -7
   Public Const STATUS_MUST_DANCE As Integer = -4
   Public Const STATUS_SITOUT_BY_REQUEST As Integer = -5
   Public Const STATUS_SITOUT_BY_STARTIP As Integer = -6
   Public Const STATUS_INVALID As Integer = -100
   '
   '   List of category values
   '
   Public Const CATEGORY_NORMAL As Integer = 0
   Public Const CATEGORY_STUDENT As Integer = -1
   Public Const CATEGORY_ANGEL As Integer = 1
   '
   '   Display type value codes
   '
   Public Const DT_NORMAL As Integer = 1
   Public Const DT_CONDENSED As Integer = 2
   '
   '   Tip display layout (frmTipDisplay.TipDisplayType, kept in the registry)
   '
   Public Enum enumTipDisplayType
      SQ = 1
      NAME = 2
   End Enum
   '
   '  Source transaction object value codes
   '
   Public Const SBT_DANCER As Integer = 1
   Public Const SBT_COUPLE As Integer = 2
   '
   '   Limit optimization to N seconds option
   '
   Public Const LIMIT_OPTIMIZATION_NSEC_MIN As Int32 = 3
   Public Const LIMIT_OPTIMIZATION_NSEC_MAX As Int32 = 180
   Public Const LIMIT_OPTIMIZATION_NSEC_DEFAULT As Int32 = 20
   '
   '  Time scanner popup stays visible when no dancers are being scanned
   '
   Public Const SCANNER_FADE_OUT_NSEC_MIN As Int32 = 2
   Public Const SCANNER_FADE_OUT_NSEC_MAX As Int32 = 1800
   Public Const SCANNER_FADE_OUT_NSEC_DEFAULT As Int32 = 20
   ' 
   '   Ignore In n Out m Minutes
   '
   Public Const IGNORE_IN_N_OUT_M_NMINUTES_MIN As Int32 = 10
   Public Const IGNORE_IN_N_OUT_M_NMINUTES_MAX As Int32 = 1800
   Public Const IGNORE_IN_N_OUT_M_NMINUTES_DEFAULT As Int32 = 50
   '
   '   Tip display auto close causes the tip display window to automatically close
   '   after this amount of time
   '
   Public Const TIP_DISP_AUTO_CLOSE_MINUTES_MIN As Int32 = 4
   Public Const TIP_DISP_AUTO_CLOSE_MINUTES_MAX As Int32 = 16
   Public Const TIP_DISP_AUTO_CLOSE_MINUTES_DEFAULT As Int32 = 8
   '
   '   Values for the dynamic scanning window and scanner debugging
   '
   Public Const SCANNER_POPUP_DEFAULT_FONT_NAME As String = "MS Sans Serif"
   Public Const SCANNER_POPUP_DEFAULT_FONT_SIZE As Single = 36
   Public Const SCANNER_POPUP_DEFAULT_FONT_BOLD_FLAG As Boolean = False
   Public Const SCANNER_POPUP_DEFAULT_FONT_ITALIC_FLAG As Boolean = False
   Public Const SCANNER_POPUP_DEFAULT_HEIGHT As Int32 = 400
   Public Const SCANNER_POPUP_DEFAULT_WIDTH As Int32 = 1100
   Public Const SCANNER_DEBUG_DEFAULT_HEIGHT As Int32 = 400
   Public Const SCANNER_DEBUG_DEFAULT_WIDTH As Int32 = 1100
   '
   '   Default colors
   '
   Public DEFAULT_SI_COLOR_READY As Color = Color.FromArgb(192, 255, 192)
   Public DEFAULT_SI_COLOR_MUST_DANCE As Color = Color.FromArgb(192, 255, 255)
   Public DEFAULT_SI_COLOR_SITOUT As Color = Color.FromArgb(255, 255, 192)
   Public DEFAULT_SI_COLOR_ABSENT As Color = Color.FromArgb(255, 192, 192)
   Public DEFAULT_SI_COLOR_OUT_NEXT As Color = Color.FromArgb(255, 225, 127)

   Public DEFAULT_CARDS_COLOR_FILL As Color = Color.FromArgb(255, 234, 215)
   '
   '  Fonts on dancer popup
   '
   Public ScannerPopupFontName As String = SCANNER_POPUP_DEFAULT_FONT_NAME
   Public ScannerPopupFontSize As Single = SCANNER_POPUP_DEFAULT_FONT_SIZE
   Public ScannerPopupFontBoldFlag As Boolean = SCANNER_POPUP_DEFAULT_FONT_BOLD_FLAG
   Public ScannerPopupFontItalicFlag As Boolean = SCANNER_POPUP_DEFAULT_FONT_ITALIC_FLAG
   Public ScannerPopupHeight As Int32 = SCANNER_POPUP_DEFAULT_HEIGHT
   Public ScannerPopupWidth As Int32 = SCANNER_POPUP_DEFAULT_WIDTH
   Public ScannerDebugHeight As Int32 = SCANNER_DEBUG_DEFAULT_HEIGHT
   Public ScannerDebugWidth As Int32 = SCANNER_DEBUG_DEFAULT_WIDTH
   Public ScannerDebugLeft As Int32 = 100
   Public ScannerDebugTop As Int32 = 100
   '
   '	True when main for has been closed and no further access clean up
   '
   Public FormMainIsClosedFlag As Boolean = False
   Public QrCodeVisibleFlag As Boolean = False
   '
   ' True if scanner on
   '
   Public ScannerOnFlag As Boolean = False
   '
   '  True if forms loaded
   '
   Public RotationLoadedFlag As Boolean = False
   Public ScannerEmulatorLoadedFlag As Boolean = False
   Public ScannerPopupLoadedFlag As Boolean = False
   Public TipDisplayLoadedFlag As Boolean = False
   Public OpenTipLoadedFlag As Boolean = False
   '
   '  Display forms do not take the focus so keep track of
   '  whoever had it last (useful for giving back the focus
   '  to the scanner emulator when necessary)
   '
   Public TipDisplayHasFocusFlag As Boolean = False
   Public TraceHasFocusFlag As Boolean = False
   Public EmulatorHasFocusFlag As Boolean = False
   '
   '   New rotation default values read from registry
   '
   Structure NewRotationDefaultsRecord
      Dim FourCouplesOutFlag As Boolean
      Dim StudentsEvenFlag As Boolean
      Dim StudentsMustDanceFlag As Boolean
      Dim AngelsEvenFlag As Boolean
      Dim AngelsWillSitoutFlag As Boolean
      Dim ShowPaidFlag As Boolean
      Dim ShowVaccinatedFlag As Boolean
      Dim LimitSquaresFlag As Boolean
      Dim LimitSquaresValue As Int32
   End Structure
   Public NewRotationDefaults As NewRotationDefaultsRecord
   '
   '   Default requested sitout text
   '
   Public Const TRADEMARK As String = "®"
   Public Const DEFAULT_REQUESTED_OUT_STR As String = "Out ®"
   ''' <summary>
   ''' Starts at the default. SitoutByRequestGetText saves the text the user picks under
   ''' REG_REQUESTED_OUT_STR.
   ''' </summary>
   Public RequestedOutStr As String = DEFAULT_REQUESTED_OUT_STR
   '
   '   Status codes
   '
   Public Const SC_READY As String = "#READY#"
   Public Const SC_SITOUT As String = "#OUT#"
   Public Const SC_MUST_DANCE As String = "#MUST#"
   Public Const SC_ABSENT As String = "#ABSENT#"
   Public Const SC_END As String = "#END#"
   Public Const SC_BEG As String = "#BEG#"
   Public Const SC_RV_BEG As String = "<RV>"        '  Tag indicating start of reverse video text
   Public Const SC_RV_END As String = "</RV>"        '  Tag indicating end of reverse video text
   '
   '  SI colors
   '
   Public TipDispDefaultColorCouple As Color = Color.FromArgb(0, 0, 0)
   Public TipDispDefaultColorBoy As Color = Color.FromArgb(0, 0, 255)
   Public TipDispDefaultColorGirl As Color = Color.FromArgb(128, 0, 0)
   Public TipDisplayDefaultColorSitoutBackground As Color = Color.FromArgb(255, 216, 216)
   Public TipDispDefaultColorHeaderBackground As Color = Color.FromArgb(192, 192, 192)
   Public TipDispDefaultColorHeaderForeground As Color = Color.FromArgb(0, 0, 0)
   ''' <summary>
   ''' SiColorAbsentAndHidden starts as violet. The other SiColor variables and CardsColorFill have
   ''' no initializer, so they hold the Color structure's default until they are assigned.
   ''' </summary>
   Public SiColorAbsentAndHidden As Color = Color.Violet
   Public SiColorReady As Color
   Public CardsColorFill As Color
   Public SiColorMustDance As Color
   Public SiColorSitout As Color
   Public SiColorAbsent As Color
   Public SiColorOutNext As Color
   '
   '   Tip display and printing
   '
   Public TipDispDefaultHeaderFontName As String = "Microsoft Sans Serif"
   Public TipDispDefaultHeaderFontSize As Single = 18
   Public TipDispDefaultHeaderFontBoldFlag As Boolean = True
   Public TipDispDefaultHeaderFontItalicFlag As Boolean = False
   Public TipDispDefaultTextFontName As String = "Microsoft Sans Serif"
   Public TipDispDefaultTextFontSize As Single = 18
   Public TipDispDefaultTextFontBoldFlag As Boolean = True
   Public TipDispDefaultTextFontItalicFlag As Boolean = False
   Public TipDispDefaultNumberFontName As String = "Microsoft Sans Serif"
   Public TipDispDefaultNumberFontSize As Single = 20
   Public TipDispDefaultNumberFontBoldFlag As Boolean = False
   Public TipDispDefaultNumberFontItalicFlag As Boolean = False
   Public TipDispDefaultColorOne As Color = Color.FromArgb(192, 255, 192)
   Public TipDispDefaultColorTwo As Color = Color.FromArgb(255, 255, 255)
   '
   '   Tip display style
   '
   Structure TipDisplayStyleStruct
      Public NumColumns As Int32
      Public CombineSinglesFlag As Boolean
      Public UseShortNamesFlag As Boolean
      Public ColorCouple As Color
      Public ColorBoy As Color
      Public ColorGirl As Color
      Public ColorSitoutBackground As Color
      Public ColorHeaderBackground As Color
      Public ColorHeaderForeground As Color
      Public HeaderVisibleFlag As Boolean
      Public HeaderFontName As String
      Public HeaderFontSize As Single
      Public HeaderFontBoldFlag As Boolean
      Public HeaderFontItalicFlag As Boolean
      Public TextFontName As String
      Public TextFontSize As Single
      Public TextFontBoldFlag As Boolean
      Public TextFontItalicFlag As Boolean
      Public NumberFontName As String
      Public NumberFontSize As Single
      Public NumberFontBoldFlag As Boolean
      Public NumberFontItalicFlag As Boolean
      Public SquareStyle As Int32
      Public OutIndicator As Int32
      Public UseAlternateColorsFlag As Boolean
      Public ColorOne As Color
      Public ColorTwo As Color
      Public AlternatePattern As Int32
      Public SpanAvailableWidthFlag As Boolean
   End Structure
   '
   '   On startup scanner sets to off
   '
   Public ScannerTerminatorInd As Int32
   Public Const SCANNER_TERM_CONTROL_J As Int32 = 1
   Public Const SCANNER_TERM_CR As Int32 = 2
   Public Const SCANNER_TERM_TAB As Int32 = 3
   Public ScannerPopupLocationInd As Int32
   Public Const SCANNER_POPUP_LOCATION_DEFAULT As Int32 = 0
   Public Const SCANNER_POPUP_LOCATION_CENTER As Int32 = 1
   Public Const SCANNER_POPUP_LOCATION_BOTTOM As Int32 = 2
   Public ScannerActionInd As Int32
   Public Const SCANNER_ACTION_READY_ABSENT As Int32 = 1
   Public Const SCANNER_ACTION_READY_SITOUT_ABSENT As Int32 = 2
   '
   '   Default values when new rotation
   '
   Public Const REG_NEWROT_SET_FOUR_COUPLES_OUT As String = "NewRotFourCouplesOutFlag"
   Public Const REG_NEWROT_STUDENTS_EVEN_DISTRIBUTION As String = "NewRotStudentsEvenFlag"
   Public Const REG_NEWROT_STUDENTS_MUST_DANCE As String = "NewRotStudentsMustDanceFlag"
   Public Const REG_NEWROT_ANGELS_EVEN_DISTRIBUTION As String = "NewRotAngelsEvenFlag"
   Public Const REG_NEWROT_ANGELS_WILL_SITOUT As String = "NewRotAngelsWillSitoutFlag"
   Public Const REG_NEWROT_SHOW_PAID As String = "NewRotShowPaidFlag"
   Public Const REG_NEWROT_SHOW_VACCINATED As String = "NewRotShowVaccinatedFlag"
   Public Const REG_NEWROT_LIMIT_SQUARES As String = "NewRotLimitSquaresFlag"
   Public Const REG_NEWROT_LIMIT_SQUARES_VALUE As String = "NewRotLimitSquaresValue"
   '
   '  Tip data record for each tip
   '

   Structure TipDataRecord
      Public TipGenerationDateTime As DateTime
      ''' <summary>
      ''' Holds TF_ bits such as TF_WAS_WEIGHTED (1) and TF_WAS_EDITED (2); a tip with both bits set
      ''' stores 3.
      ''' </summary>
      Public TipFlagsMask As Short     '  1=tip was weighted optimization
      ''' <summary>
      ''' Holds one of the TT_ tip type codes.
      ''' </summary>
      Public TipType As Int32  '  Tip types
      Public NumDancersThisTip As Int32   ' Number of dancers identified in this tip number
      Public PriorStatusValidFlag As Boolean       '  True when prior status valid
      Public PriorStatus() As Int32          '  Status prior to this use of scanner dancer
      Public RoleThisTip() As Int32          '  Role this time this dancer scanned
      Public PartnerIdThisTip() As Int32     '  Partner this time this dancer scanned
      Public DancerId() As Int32             '  Dancer scanned
      ''' <summary>
      ''' ReDim without Preserve makes new zero-filled arrays, so calling Initialize again drops
      ''' whatever the record held.
      ''' </summary>
      Public Sub Initialize()
         ReDim PriorStatus(MAX_NUMBER_OF_DANCERS)
         ReDim RoleThisTip(MAX_NUMBER_OF_DANCERS)
         ReDim PartnerIdThisTip(MAX_NUMBER_OF_DANCERS)
         ReDim DancerId(MAX_NUMBER_OF_DANCERS)
      End Sub
   End Structure
   ''' <summary>
   ''' 501 records, index 0 to 500. SqrotInit initializes only records 1 to 500, so record 0 keeps
   ''' Nothing arrays.
   ''' </summary>
   Public TipDataRec(MAX_NUMBER_OF_TIPS) As TipDataRecord

   ''' <summary>
   ''' One record per dancer, index 1 to NumberOfDancers. DancerIdToDancerIndex finds the index that
   ''' belongs to a DancerId.
   ''' </summary>
   Structure DancerInfoRecord  '  Contains temporary info regarding each dancer (un-rotated order)
      Dim DancerId As Int32     '  Unique dancer number from Scanner tables
      Dim DesiredPartnerId As Int32 '  Desired partner id
      Dim CoupleName As String      ' Name imported from Excel
      Dim LongName As String      ' Long name for this dancer
      Dim ShortName As String      ' Short name for this dancer
      Dim Role As Int32          '  1=boy, 0=girl
      Dim PreferredRole As Int32 '  1=prefer boy, 0=prefer girl
      Dim Status As Int32          ' Status of this dancer in this rotation (e.g. STATUS_READY)
      Dim PaidFlag As Boolean      ' Whether this dancer has paid for this dance
      Dim Category As Int32      ' Category: 0=normal, 1=angel, -1=student
      Dim AttributeMask As Int16      ' Attribute flags
      Dim OkWithSingleFlag As Boolean '  True if ok to pair with a single
      Dim TagStr As String          '  Single character tag string to distinguish couple
      Dim SitoutByInNOutMFlag As Boolean        '  True if this dancer/couple is requested sitout by in n out m
   End Structure
   Public DancerInfoRec(MAX_NUMBER_OF_DANCERS) As DancerInfoRecord

   ' scanner retrieval array (one position per dancer)
   ' for each tip, searched sequentially

   Structure NameTipRecord
      Dim SetNumber As Int32
      Dim PartnerId As Int32
      Dim Role As Int32
   End Structure
   ''' <summary>
   ''' A two-dimensional array of 601 by 501 records, 301,101 in all, each holding three Int32
   ''' values. About 3.6 million bytes are allocated when the module is first used, whatever the
   ''' size of the rotation.
   ''' </summary>
   Public NameTipRec(MAX_NUMBER_OF_DANCERS, MAX_NUMBER_OF_TIPS) As NameTipRecord

   ''' <summary>
   ''' Declared with a single element, index 0, so it must be resized before it can be indexed by
   ''' dancer.
   ''' </summary>
   Public DancerScannedAfterTipDisplay(0) As Boolean
   ''' <summary>
   ''' Nesting counter for ScannerDropPush and ScannerDropPop. Each push needs one matching pop
   ''' before the disabled-scanner window closes.
   ''' </summary>
   Public ScannerDropDataSemaphore As Int32 = 0
   '
   '   Debugging structures for GenTipn
   '
   Public N_GEN_DEBUG As Int32 = 38
   Public GenDebugIdArray(N_GEN_DEBUG) As Int32
   Public GenDebugNameArray(N_GEN_DEBUG) As String
   Public GenDebugFlag(N_GEN_DEBUG) As Boolean
   '
   '   tip bits
   '
   Public Const TF_WAS_WEIGHTED As Int16 = 1
   Public Const TF_WAS_EDITED As Int16 = 2
   '
   Public Const TT_NORMAL As Int32 = 0
   Public Const TT_STAR_TIP_A As Int32 = 1
   Public Const TT_STAR_TIP_B As Int32 = 2
   Public Const TT_OPEN As Int32 = 3
   Public Const TT_ALL_SINGLES As Int32 = 4
   Public Const TT_STAR_TIP_C As Int32 = 5
   Public Const TT_IGNORE_PREFER_PREFERENCES As Int32 = 6
   '
   '   Display star tip a text and b text
   '
   Public TipDisplayTopComment As String
   '
   '   Flag information
   '
   Public Const FLG_ALWAYS_SQUARE_N As Int16 = 1
   '
   Public Const FLG_IN_1_OUT_1 As Int16 = 2
   Public Const FLG_IN_2_OUT_1 As Int16 = 4 '  can combine 2 to 1, 1 to 1   
   Public Const FLG_IN_3_OUT_1 As Int16 = 8 '  can combine 1 to 1, 2 to 1, 3 to 1
   Public Const FLG_IN_1_OUT_2 As Int16 = 16 '  can combine 1 to 1, 1 to 2
   Public Const FLG_IN_1_OUT_3 As Int16 = 32 '  can combine 1 to 1, 1 to 2, 1 to 3 
   Public Const FLG_IN_2_OUT_2 As Int16 = 64
   '   
   Public Const TXT_IN_1_OUT_1 As String = "In 1, Out 1"
   Public Const TXT_IN_2_OUT_1 As String = "In 2, Out 1"
   Public Const TXT_IN_3_OUT_1 As String = "In 3, Out 1"
   Public Const TXT_IN_1_OUT_2 As String = "In 1, Out 2"
   Public Const TXT_IN_1_OUT_3 As String = "In 1, Out 3"
   Public Const TXT_IN_2_OUT_2 As String = "In 2, Out 2"
   '
   Public Const FLG_STAR_TIP_A As Int16 = 64
   Public Const FLG_STAR_TIP_B As Int16 = 128
   Public Const FLG_STAR_TIP_C As Int16 = 256
   '
   '  Indicates square display type
   '
   Public Const SQUARE_STYLE_SQUARE As Int32 = 0
   Public Const SQUARE_STYLE_SQR As Int32 = 1
   '
   Public Const TD_SQUARE As Int32 = 1
   Public Const TD_NAME As Int32 = 2
   '
   '   Alternate pattern index values
   '
   Public Const ALTPAT_CHECKERED As Int32 = 0
   Public Const ALTPAT_COLUMN As Int32 = 1
   Public Const ALTPAT_ROW As Int32 = 2
   '
   '   For the couple's name "Smith + Jones", this is the delimiter
   '
   Public CoupleDelimiter As String
   Public CoupleDelimiterArray() As String = New String() {" + ", " & ", " and ", " と "}
   '
   '   Current database pathname for output reports
   '
   Public OutputFolder As String
   '
   '   Database folders
   '
   Public DatabaseFolder As String        '  Folder pathname for databases
   Public CardPathname As String
   '
   '   Grid date and time formats
   '
   Public DateFormatGrid As String
   Public TimeFormatGrid As String

   ' Enumerates commands to be executed (angel, as sitout, startip, etc)
   Public Enum ReturnCommandEnum
      NoCommand = 0
      DisplayOpenTip = 1
      UndoLastTip = 2
      GenerateStarTipA = 3
      GenerateStarTipB = 4
      GenerateStarTipC = 5
   End Enum  '  ReturnCommandEnum
   '
   '  GenNextTip values
   '
   Public GenTipKeepOptimizingFlag As Boolean
   Public GenTipMaxOptimizationNumberOfSeconds As Int32
   '
   '   Ignore IN n Out m Minutes (common problem in some rotations)
   '
   Public IgnoreInNOutMNumberOfMinutes As Int32
   '
   '  Dynamic scanner key fade out time
   '
   Public ScannerPopupFadeOutNumberOfSeconds As Integer
   '
   '  Number bar width and ID number placement (new size introduced Feb 2018)
   '
   Public Bar128Width As Integer = 1      '  1=normal, 2=wider
   Public IdNumberPosition As Integer = 1  '  0=top, 1=bottom, 2=hidden
   '
   '   Tip displays
   '
   Public TipDispAutoCloseEnabled As Boolean
   Public TipDispAutoCloseNumberOfMinutes As Int32
   '
   '   Preference values set by setup dialog box
   '
   Public DynamicHotKeyEnabledFlag As Boolean
   Public HotKeyValNextTip As Int32
   Public HotKeyValStarTipA As Int32
   Public HotKeyValStarTipB As Int32
   Public HotKeyValStarTipC As Int32

   Public OnExitCompactDatabaseFlag As Boolean
   Public ScannerAlwaysOnFlag As Boolean
   Public TipNextIpFlag As Boolean

   ''' <summary>
   ''' Runs once at startup. CancelFlag comes back True, telling the caller to stop, in three cases:
   ''' no application data folder is chosen, the user picks exit because userinfo.mdb is missing, or
   ''' the licensed-user check fails. An exception is reported and leaves CancelFlag False, and
   ''' every step after the failing one is skipped.
   ''' </summary>
   Public Sub SqrotInit(ByRef CancelFlag As Boolean)
      '
      '   Set default values
      '
      Dim SuccessFlag, MdbMissingFlag, RetryFlag As Boolean
      Dim MsgStr, Btn(3) As String
      Dim RecursiveCount As Int16
      Dim Response As Int32
      '
      '   Program initializations
      '
      CancelFlag = False
      Try
         '
         '   Set up sqrot application data folder
         '
         RecursiveCount = 0
         RetryFlag = True
         ' The loop repeats only when the user chose to download the file or to change the folder.
         ' Finding userinfo.mdb ends it, and every other outcome leaves the routine.
         Do While RetryFlag
            RetryFlag = False
            GetAppDataFolder(frmMain, PROGRAM_NAME, "", SuccessFlag, RecursiveCount)
            If SuccessFlag = False Then
               CancelFlag = True
               Exit Sub
            End If
            ' The folder is created if absent, so the user file check and the subfolders made
            ' below have a parent.
            If ExistFolder(AppDataFolder) = False Then FolderCreate(AppDataFolder)
            UserInfoGetPathname(MdbMissingFlag, 1)
            If MdbMissingFlag = True Then
               MsgStr = "File ""userinfo.mdb"" not found in folder" + vbCrLf + AppDataFolder
               Btn(1) = "Download from ellavan.example"
               Btn(2) = "Change application data folder"
               Btn(3) = "Exit program"
               ' The buttons are numbered 1 to 3 in Btn order. Case Else covers button 3 and any
               ' other response value, so anything but the first two choices exits.
               ButtonBoxWithIcon(MasterImageList, MIL.SQROT, "", MsgStr, 3, Btn, Response, 512, 0)
               Select Case Response
                  Case 1
                     ' After a download the same folder is checked again, with RecursiveCount
                     ' reset to 0.
                     UserInfoDownloadFile(1)
                     RetryFlag = True
                     RecursiveCount = 0
                  Case 2
                     RetryFlag = True
                     RecursiveCount = 1
                  Case Else
                     CancelFlag = True
                     Exit Sub
               End Select
            End If
         Loop
         '
         '   Initialize global tip data record
         '
         For I = 1 To MAX_NUMBER_OF_TIPS
            TipDataRec(I).Initialize()
         Next
         '
         '  Mdb folder and faq mdb database
         '
         DatabaseFolder = FolderAndFilename(AppDataFolder, PROGRAM_NAME)
         FolderCreate(DatabaseFolder)
         If DatabaseFolder.Substring(DatabaseFolder.Length() - 1) <> "\" Then
            DatabaseFolder = DatabaseFolder + "\"  'create for windows7 and beyond
         End If
         ' MdbFolder is the "MDB" subfolder; it is created before the FAQ database is opened from
         ' it.
         MdbFolder = FolderAndFilename(AppDataFolder, "MDB\")
         FolderCreate(MdbFolder)
         FaqDatabase = New clsFaqDatabase
         FaqDatabase.DatabaseOpen(FolderAndFilename(MdbFolder, FAQ_DATABASE_FILENAME))
         '
         '   Get program version number and display
         '
         SqrotVersionChangedFlag = RegistryReadString(REG_SAVED_REVISION, "N/A") <> ProgramVersion(1)
         ' The error log lives in the application data folder chosen above.
         ExceptionLogFileInitialize(FolderAndFilename(AppDataFolder, "SqrotErrorLog.txt"))
         '
         '   Initialize Barcoding
         '
         BarCodeInitData()
         '
         '   Get current user
         '
         UserInfoRead(2)
         DoEvents()
         ' A failed check cancels startup, just as the folder loop does.
         UserGetLicensedUser(2, SqrotVersionChangedFlag, SuccessFlag, 1)
         If SuccessFlag = False Then
            CancelFlag = True
            Exit Sub
         End If
         frmMain.UpdateCurrentUserName()
         CardPathname = FolderAndFilename(AppDataFolder, CARD_FILENAME)
         '
         '  Additional preferences read from the registry
         '
         NewRotationDefaults.FourCouplesOutFlag = RegistryReadBoolean(REG_NEWROT_SET_FOUR_COUPLES_OUT, False)
         NewRotationDefaults.StudentsEvenFlag = RegistryReadBoolean(REG_NEWROT_STUDENTS_EVEN_DISTRIBUTION, True)
         NewRotationDefaults.StudentsMustDanceFlag = RegistryReadBoolean(REG_NEWROT_STUDENTS_MUST_DANCE, False)
         NewRotationDefaults.AngelsEvenFlag = RegistryReadBoolean(REG_NEWROT_ANGELS_EVEN_DISTRIBUTION, True)
         NewRotationDefaults.AngelsWillSitoutFlag = RegistryReadBoolean(REG_NEWROT_ANGELS_WILL_SITOUT, False)
         NewRotationDefaults.ShowPaidFlag = RegistryReadBoolean(REG_NEWROT_SHOW_PAID, False)
         NewRotationDefaults.ShowVaccinatedFlag = RegistryReadBoolean(REG_NEWROT_SHOW_VACCINATED, True)
         NewRotationDefaults.LimitSquaresFlag = RegistryReadBoolean(REG_NEWROT_LIMIT_SQUARES, False)
         ' Unlike most of the numeric settings below, this value is read without a range check.
         NewRotationDefaults.LimitSquaresValue = RegistryReadInt32(REG_NEWROT_LIMIT_SQUARES_VALUE, 180)
         '
         '   Print output format
         '
         DateFormatGrid = RegistryReadString(REG_DATE_FORMAT_GRID, "MM/dd/yyyy")
         TimeFormatGrid = RegistryReadString(REG_TIME_FORMAT_GRID, "HH:mm")
         '
         '   Optimization limit and scanner fade out
         '
         GenTipMaxOptimizationNumberOfSeconds = RegistryReadInt32WithRange(REG_LIMIT_OPTIMIZATION_NSEC, LIMIT_OPTIMIZATION_NSEC_MIN, LIMIT_OPTIMIZATION_NSEC_MAX, LIMIT_OPTIMIZATION_NSEC_DEFAULT)
         ScannerPopupFadeOutNumberOfSeconds = RegistryReadInt32WithRange(REG_SCANNER_FADE_OUT_NSEC, SCANNER_FADE_OUT_NSEC_MIN, SCANNER_FADE_OUT_NSEC_MAX, SCANNER_FADE_OUT_NSEC_DEFAULT)
         '
         '   Ignore In n Out m Minutes
         '
         IgnoreInNOutMNumberOfMinutes = RegistryReadInt32WithRange(REG_IGNORE_IN_N_OUT_M_NMINUTES, IGNORE_IN_N_OUT_M_NMINUTES_MIN, IGNORE_IN_N_OUT_M_NMINUTES_MAX, IGNORE_IN_N_OUT_M_NMINUTES_DEFAULT)
         '
         '   Tip display auto close
         '
         TipDispAutoCloseEnabled = RegistryReadBoolean(REG_TIP_DISP_AUTO_CLOSE_ENABLED, False)
         TipDispAutoCloseNumberOfMinutes = RegistryReadInt32WithRange(REG_TIP_DISP_AUTO_CLOSE_MINUTES, TIP_DISP_AUTO_CLOSE_MINUTES_MIN, TIP_DISP_AUTO_CLOSE_MINUTES_MAX, TIP_DISP_AUTO_CLOSE_MINUTES_DEFAULT)
         '
         '   Dynamic scanner popup font
         '
         ScannerPopupFontName = RegistryReadString(REG_SCANNER_POPUP_FONT_NAME, SCANNER_POPUP_DEFAULT_FONT_NAME)
         ScannerPopupFontSize = RegistryReadSingle(REG_SCANNER_POPUP_FONT_SIZE, SCANNER_POPUP_DEFAULT_FONT_SIZE)
         ScannerPopupFontBoldFlag = RegistryReadBoolean(REG_SCANNER_POPUP_FONT_BOLD_FLAG, False)
         ScannerPopupFontItalicFlag = RegistryReadBoolean(REG_SCANNER_POPUP_FONT_ITALIC_FLAG, False)
         ' The popup size is read without a range check, with defaults of 400 high by 1100 wide.
         ScannerPopupHeight = RegistryReadInt32(REG_SCANNER_POPUP_HEIGHT, SCANNER_POPUP_DEFAULT_HEIGHT)
         ScannerPopupWidth = RegistryReadInt32(REG_SCANNER_POPUP_WIDTH, SCANNER_POPUP_DEFAULT_WIDTH)
         '
         '   Barcode specifications under registry 
         '
         Bar128Width = RegistryReadInt32WithRange(REG_BAR_128_WIDTH, 1, 2, 1)
         IdNumberPosition = RegistryReadInt32WithRange(REG_BAR_ID_NUMBER_POSITION, 0, 2, 1)
         '
         '  Open rotation database
         '
         RotationDatabaseOpen("")
         '
         '   Show scanner dynamic popup
         '
         DancerFlags = New clsDancerFlags
         FormScannerPopup = New frmScannerPopup
         FormScannerPopup.Show()
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Shutdown order: the scanner tables are deleted and preferences written while the database is
   ''' still open. Optional compaction runs next, then DancerFlags is released, the database is
   ''' closed, and every form except the main one is closed.
   ''' </summary>
   Public Sub SqrotTerm()
      Try
         '
         '   Cause scanner tables to be deleted
         '
         ScannerDeleteData()

         SqrotRegistryWrite()
         '
         '   Terminate activities
         '
         If OnExitCompactDatabaseFlag = True Then
            RotationDatabaseCompact(False)
         End If
         DancerFlags = Nothing
         RotationDatabaseClose()
         '
         '   Make sure all open windows closed
         '
         CloseAllFormsExcept(frmMain, 0)
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Opens the preferences dialog modally at the requested tab. The scanner is marked disabled and
   ''' the QR window is moved off screen while it is open. Both are restored, in the opposite order,
   ''' once the dialog closes.
   ''' </summary>
   Public Sub ShowPreferencesGlobal(Optional ByVal TabToShow As Int32 = 0, Optional ByVal TopMostFlag As Boolean = False)
      Try
         ScannerDropPush()
         QrTempShow(False)
         Dim FormPreferences As New frmPreferencesGlobal
         FormPreferences.TabToShow = TabToShow
         FormPreferences.TopMost = TopMostFlag
         FormPreferences.ShowDialog()
         FormPreferences = Nothing
         QrTempShow(True)
         ScannerDropPop()
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Places a field's icon beside its label. For ControlType 1 the image sits 4 pixels left of the
   ''' label and is centered on the label's height, less 2 pixels. A label at Left 120, Top 50,
   ''' Height 20 with a 16 by 16 image gives XLeft 120 - 16 - 4 = 100 and YTop 50 + (20 - 16) \ 2 -
   ''' 2 = 50. Other control types go to (16, 0).
   ''' </summary>
   Public Sub FieldImageInit(ByRef FieldImage As System.Windows.Forms.PictureBox, ByVal GifIndex As Int32, ByVal Label1 As Control, ByVal ControlType As Int32)
      '
      '   Ajusts the field image relative to the control associated with
      '   this field.  The control type describes the control type.  GifIndex
      '
      '   The rotation field list (in the gui layout section) contains the
      '   x,y,w,h values of the controls on the screen.  This call centers the
      '   image at the left edge of the control, vertically centered on the
      '   text box for the information
      '
      Dim XLeft, YTop, TextX, TextY, TextHeight As Int32
      '
      '   Error trapping
      '
      Try
         '
         '   Get x and y positions of the font.  These are what we should change
         '
         Select Case ControlType
            Case 1
               With Label1
                  TextX = .Left
                  TextY = .Top
                  TextHeight = .Height
               End With
               With FieldImage
                  XLeft = TextX - .Width - 4
                  YTop = TextY + (TextHeight - .Height) \ 2 - 2
               End With
            Case Else
               XLeft = 16
               YTop = 0
         End Select
         With FieldImage
            ' A GifIndex outside the list, GIF.NONE included, only hides the picture box; its
            ' image and position are left as they were.
            If GifIndex < 0 Or GifIndex > GifImageList.Images.Count - 1 Then
               .Visible = False
            Else
               .Image = GifImageList.Images.Item(GifIndex)
               PictureBoxMove(FieldImage, XLeft, YTop)
               .Visible = True
            End If
         End With
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   Public Function PaidStr(ByVal PassedPaidFlag As Boolean) As String
      If PassedPaidFlag = True Then
         PaidStr = "Yes"
      Else
         PaidStr = "No"
      End If
   End Function
   Public Function CategoryStr(ByVal PassedCategory As Int32, ByVal OptionMask As Int16) As String
      Select Case PassedCategory
         Case CATEGORY_STUDENT
            CategoryStr = "Student"
         Case CATEGORY_ANGEL
            CategoryStr = "Angel"
         Case Else
            If (OptionMask And 2) <> 0 Then
               CategoryStr = "Normal"
            Else
               If (OptionMask And 1) <> 0 Then
                  CategoryStr = ""
               Else
                  CategoryStr = "<none>"
               End If
            End If
      End Select

   End Function
   ''' <summary>
   ''' Besides the role constants, 4 and 5 are decoded as "Any" roles with a preference. An unknown
   ''' value is shown inside the text, so 7 gives "?Role=7?".
   ''' </summary>
   Public Function RoleStr(ByVal PassedRole As Int32) As String
      Select Case PassedRole
         Case ROLE_BOY
            RoleStr = "Boy"
         Case ROLE_GIRL
            RoleStr = "Girl"
         Case ROLE_ANY
            RoleStr = "Any"
         Case ROLE_INVALID
            RoleStr = "Invalid"
         Case 4
            RoleStr = "Any, Pref Boy"
         Case 5
            RoleStr = "Any, Pref Girl"
         Case Else
            RoleStr = "?Role=" & CStr(PassedRole) & "?"
      End Select
   End Function
   ''' <summary>
   ''' Only boy and girl have a preference text; ROLE_ANY and every other value give an empty
   ''' string.
   ''' </summary>
   Public Function PreferredRoleStr(ByVal PassedRole As Int32) As String
      Select Case PassedRole
         Case ROLE_BOY
            PreferredRoleStr = "Boy"
         Case ROLE_GIRL
            PreferredRoleStr = "Girl"
         Case Else
            PreferredRoleStr = ""
      End Select
   End Function

   ''' <summary>
   ''' Single-letter form of a role; any value outside 1 to 3 gives "?".
   ''' </summary>
   Public Function RoleChar(ByVal PassedRole As Int32) As String
      Select Case PassedRole
         Case ROLE_BOY
            RoleChar = "B"
         Case ROLE_GIRL
            RoleChar = "G"
         Case ROLE_ANY
            RoleChar = "A"
         Case Else
            RoleChar = "?"
      End Select
   End Function
   ''' <summary>
   ''' Lists the attribute flags in a fixed order: always-square first, then the in/out combinations
   ''' from 1:1 to 2:2. OptionMask bit 1 separates entries with line breaks instead of ", ", bit 8
   ''' switches to the short "sqr=" and "io=" forms, and bit 16 leaves out all in/out entries. A
   ''' mask of 5 with CurSquareN 2 gives "Always square 2, In 2, Out 1", or "sqr=2, io=2:1" with bit
   ''' 8.
   ''' </summary>
   Public Function AttributeMaskStr(ByVal PassedAttributeMask As Int16, Optional ByVal CurSquareN As Int32 = 0, Optional ByVal OptionMask As Int16 = 0) As String
      Dim ReturnStr As New System.Text.StringBuilder
      Dim EqualSignFlag As Boolean
      Dim Separator As String
      '
      '   Error trapping
      '
      Try

         EqualSignFlag = (OptionMask And 8) <> 0
         If (OptionMask And 1) = 0 Then Separator = ", " Else Separator = vbCrLf
         If (PassedAttributeMask And FLG_ALWAYS_SQUARE_N) <> 0 Then
            If ReturnStr.Length() > 0 Then ReturnStr.Append(Separator)
            If EqualSignFlag = True Then
               ReturnStr.Append("sqr=")
            Else
               ReturnStr.Append("Always square ")
            End If
            ' A square number of zero or less prints "N" in place of a number.
            If CurSquareN <= 0 Then
               ReturnStr.Append("N")
            Else
               ReturnStr.Append(CurSquareN.ToString)
            End If
         End If
         If (OptionMask And 16) = 0 Then
            '
            '   IN n OUT m sequences
            '
            If (PassedAttributeMask And FLG_IN_1_OUT_1) <> 0 Then
               If ReturnStr.Length() > 0 Then ReturnStr.Append(Separator)
               If EqualSignFlag Then
                  ReturnStr.Append("io=1:1")
               Else
                  ReturnStr.Append(TXT_IN_1_OUT_1)
               End If
            End If
            If (PassedAttributeMask And FLG_IN_2_OUT_1) <> 0 Then
               If ReturnStr.Length() > 0 Then ReturnStr.Append(Separator)
               If EqualSignFlag Then
                  ReturnStr.Append("io=2:1")
               Else
                  ReturnStr.Append(TXT_IN_2_OUT_1)
               End If
            End If
            If (PassedAttributeMask And FLG_IN_3_OUT_1) <> 0 Then
               If ReturnStr.Length() > 0 Then ReturnStr.Append(Separator)
               If EqualSignFlag Then
                  ReturnStr.Append("io=3:1")
               Else
                  ReturnStr.Append(TXT_IN_3_OUT_1)
               End If
            End If
            If (PassedAttributeMask And FLG_IN_1_OUT_2) <> 0 Then
               If ReturnStr.Length() > 0 Then ReturnStr.Append(Separator)
               If EqualSignFlag Then
                  ReturnStr.Append("io=1:2")
               Else
                  ReturnStr.Append(TXT_IN_1_OUT_2)
               End If
            End If
            If (PassedAttributeMask And FLG_IN_1_OUT_3) <> 0 Then
               If ReturnStr.Length() > 0 Then ReturnStr.Append(Separator)
               If EqualSignFlag Then
                  ReturnStr.Append("io=1:3")
               Else
                  ReturnStr.Append(TXT_IN_1_OUT_3)
               End If
            End If
            If (PassedAttributeMask And FLG_IN_2_OUT_2) <> 0 Then
               If ReturnStr.Length() > 0 Then ReturnStr.Append(Separator)
               If EqualSignFlag Then
                  ReturnStr.Append("io=2:2")
               Else
                  ReturnStr.Append(TXT_IN_2_OUT_2)
               End If
            End If
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
      ' The Return sits after the Try block, so after an exception the text built so far is still
      ' returned.
      Return ReturnStr.ToString()
   End Function
   ''' <summary>
   ''' Joins the rotation's star tip texts for each star tip bit that is set, in A, B, C order with
   ''' ", " between them. Flags of 64 + 256 = 320 give the A text, ", ", then the C text. With no
   ''' bits set the result is an empty string.
   ''' </summary>
   Public Function StarTipsStr(ByRef PassedRotationRec As DataStructuresX.RotationRecord, ByVal PassedFlags As Int16) As String
      Dim ReturnStr As String = ""
      '
      '   Error trapping
      '
      Try
         If (PassedFlags And FLG_STAR_TIP_A) <> 0 Then
            If ReturnStr.Length() > 0 Then ReturnStr = ReturnStr & ", "
            ReturnStr = ReturnStr & PassedRotationRec.StarTipAText
         End If
         If (PassedFlags And FLG_STAR_TIP_B) <> 0 Then
            If ReturnStr.Length() > 0 Then ReturnStr = ReturnStr & ", "
            ReturnStr = ReturnStr & PassedRotationRec.StarTipBText
         End If
         If (PassedFlags And FLG_STAR_TIP_C) <> 0 Then
            If ReturnStr.Length() > 0 Then ReturnStr = ReturnStr & ", "
            ReturnStr = ReturnStr & PassedRotationRec.StarTipCText
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
      Return ReturnStr
   End Function
   ''' <summary>
   ''' Builds OutputPathname from OutputFolder and the file name, adjusting the global OutputFolder
   ''' first. An empty folder becomes the root of the current directory. A leading backslash gets
   ''' that root put in front, so with a current directory of "D:\Work", "\Reports" becomes
   ''' "D:\Reports". When the folder is missing the user may create it; answering No still returns a
   ''' pathname inside the missing folder.
   ''' </summary>
   Public Sub InitOutputPathname(ByRef OutputPathname As String, ByVal OutputFilename As String)
      '
      '  Sets the output pathname (ensures it exists)
      '
      Dim SelectedDrive, CurDir As String
      Dim Response As Int32
      '
      '   Error trapping
      '
      Try
         '
         '   Get the root of the current folder ("D:\" on Windows, "/" where a path has no drive letter)
         '
         CurDir = My.Computer.FileSystem.CurrentDirectory()
         SelectedDrive = IO.Path.GetPathRoot(CurDir)
         If OutputFolder.Length <= 0 Then
            OutputFolder = SelectedDrive
         Else
            If OutputFolder.Substring(0, 1) = "\" Then OutputFolder = SelectedDrive + OutputFolder.Substring(1)   '  Add drive letter at beginning if necessary
            If ExistFolder(OutputFolder) = False Then
               Response = MyMsgBox2(OutputFolder + vbCrLf + vbCrLf + "Default output folder specified in" + vbCrLf + "'SQROT | Settings | Folders' not found." + vbCrLf + vbCrLf + "Do you want to create this folder?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Folder not found", MMB2.ME, 2, 0, 0, "", "", "")
               Select Case Response
                  Case MsgBoxResult.No
                  Case MsgBoxResult.Yes
                     FolderCreate(OutputFolder)
               End Select
            End If
         End If
         OutputPathname = FolderAndFilename(OutputFolder, OutputFilename)
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Returns a display form of a couple name. Names of 12 or more characters that begin "Couple #"
   ''' lose "# " and up to two leading zeros: "Couple # 007" becomes "Couple 7", "Couple # 012"
   ''' becomes "Couple 12", and "Couple # 123" becomes "Couple 123". Shorter names keep their form.
   ''' Double quotes are then removed and the result is trimmed.
   ''' </summary>
   Public Function CleanName(ByRef PassedCoupleName As String) As String
      Dim ReturnValue As String
      '
      '   Eliminate "=== new name ===", etc.
      '
      If String.IsNullOrEmpty(PassedCoupleName) Then
         ReturnValue = EMPTY_NAME
         Return ReturnValue
      End If
      ReturnValue = PassedCoupleName
      Try
         If ReturnValue.Length >= 12 Then
            If Mid(ReturnValue, 1, 8) = "Couple #" Then
               If Mid(ReturnValue, 1, 11) = "Couple # 00" Then
                  ReturnValue = "Couple " & Mid(ReturnValue, 12)
               Else
                  If Mid(ReturnValue, 1, 10) = "Couple # 0" Then
                     ReturnValue = "Couple " & Mid(ReturnValue, 11)
                  Else
                     ReturnValue = "Couple " & Mid(ReturnValue, 10)
                  End If
               End If
            End If
         End If
         ReturnValue = ReturnValue.Replace("""", "")
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
      ' Trim runs after the Catch, so it applies even when the replacement step failed.
      Return ReturnValue.Trim()
   End Function
   Public Sub MyKeyDown(ByVal eventArgs As KeyEventArgs)
   End Sub
   ''' <summary>
   ''' Lets the user pick another application data folder. With OptionMask bit 1 the user is asked
   ''' first, and any answer but Yes returns with nothing changed. If a different folder is chosen,
   ''' the user is told the program will exit, ProgramAbortedFlag is set and the main form is
   ''' closed. Choosing the same folder, or cancelling, leaves the program running.
   ''' </summary>
   Public Sub SqrotChangeAppDataFolder(ByVal OptionMask As Int32)
      Dim Response As MsgBoxResult
      Dim MsgStr As String
      Dim AppFolderOkFlag As Boolean     '  Temp variable
      Dim OldAppDataFolder As String     '  Temp variable
      '
      '   Error trapping
      '
      Try
         '
         '  Ask if user wants to change if OptionMask AND 1
         '
         If (OptionMask And 1) <> 0 Then
            MsgStr = "Do you wish to change the application data folder?" + vbCrLf + vbCrLf + "Yes = edit folder" + vbCrLf + "No = exit program"
            Response = MyMsgBox2(MsgStr, MsgBoxStyle.YesNo, PROGRAM_NAME, MMB2.ME, 0, 0, 0, "", "", "")
            If Response <> MsgBoxResult.Yes Then Exit Sub
         End If
         OldAppDataFolder = AppDataFolder
         GetAppDataFolder(frmMain, PROGRAM_NAME, "", AppFolderOkFlag, 1)
         If AppFolderOkFlag = True Then
            If AppDataFolder <> OldAppDataFolder Then
               MsgBox("SQROT will now exit.  Please restart SQROT.")
               ProgramAbortedFlag = True
               frmMain.Close()
            End If
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Shows the full dancer table, owned by the main form, with no dancer preselected and none
   ''' excluded. The QR window is hidden while the table is open.
   ''' </summary>
   Public Sub DancerTableShow()
      '
      '   List of all dancers Id
      '
      Try
         QrTempShow(False)
         Dim FormDancerTable As New frmDancerTable
         FormDancerTable.DesiredSelectId = -1
         FormDancerTable.SelectForAddFlag = False        '  Do not select a new dancer
         FormDancerTable.IgnoreRotationId = -1     '  No dancers ignored
         WindowShowAsDialog(FormDancerTable, frmMain)
         FormDancerTable = Nothing
         QrTempShow(True)
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' RotationId carries the current selection in and the chosen rotation out. UpdatedCurrentFlag
   ''' is copied from the dialog whether or not OK was pressed.
   ''' </summary>
   Public Sub RotationSelect(ByRef RotationId As Int32, ByVal IgnoreRotationId As Int32, ByRef UpdatedCurrentFlag As Boolean, Optional ByVal OptionMask As Int16 = 0)
      Dim InitialRotationId As Int32      '  Initial rotation
      '
      InitialRotationId = RotationId
      ' Cleared before the Try, so every path that does not end in OK, an exception included,
      ' leaves -1.
      RotationId = -1
      Try
         UpdatedCurrentFlag = False
         QrTempShow(False)
         Dim FormSelect As New frmRotationSelect
         FormSelect.CurRotationId = InitialRotationId
         FormSelect.IgnoreRotationId = IgnoreRotationId
         FormSelect.OptionMask = OptionMask
         FormSelect.ShowDialog()   '  Displays error message if none
         If FormSelect.ReturnValue = MsgBoxResult.Ok Then RotationId = FormSelect.CurRotationId
         UpdatedCurrentFlag = FormSelect.UpdatedCurrentFlag
         FormSelect = Nothing
         QrTempShow(True)
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Resets a tip display style to the module defaults. Every field is assigned, with fonts and
   ''' colors taken from the TipDispDefault variables, three columns, combined singles, checkered
   ''' alternate colors, full-width layout and a visible header.
   ''' </summary>
   Public Sub GridStructDefault(ByRef PassedStyleStruct As TipDisplayStyleStruct)
      '
      '   Set grid style default values
      '
      Try
         PassedStyleStruct.NumColumns = 3
         PassedStyleStruct.CombineSinglesFlag = True
         PassedStyleStruct.UseShortNamesFlag = False
         PassedStyleStruct.ColorCouple = TipDispDefaultColorCouple
         PassedStyleStruct.ColorBoy = TipDispDefaultColorBoy
         PassedStyleStruct.ColorGirl = TipDispDefaultColorGirl
         PassedStyleStruct.ColorSitoutBackground = TipDisplayDefaultColorSitoutBackground
         PassedStyleStruct.ColorHeaderForeground = TipDispDefaultColorHeaderForeground
         PassedStyleStruct.ColorHeaderBackground = TipDispDefaultColorHeaderBackground
         PassedStyleStruct.TextFontName = TipDispDefaultTextFontName
         PassedStyleStruct.TextFontSize = TipDispDefaultTextFontSize
         PassedStyleStruct.TextFontBoldFlag = TipDispDefaultTextFontBoldFlag
         PassedStyleStruct.TextFontItalicFlag = TipDispDefaultTextFontItalicFlag
         PassedStyleStruct.NumberFontName = TipDispDefaultNumberFontName
         PassedStyleStruct.NumberFontSize = TipDispDefaultNumberFontSize
         PassedStyleStruct.NumberFontBoldFlag = TipDispDefaultNumberFontBoldFlag
         PassedStyleStruct.NumberFontItalicFlag = TipDispDefaultNumberFontItalicFlag
         PassedStyleStruct.SquareStyle = SQUARE_STYLE_SQR
         PassedStyleStruct.OutIndicator = DT_NORMAL
         PassedStyleStruct.UseAlternateColorsFlag = True
         PassedStyleStruct.ColorOne = TipDispDefaultColorOne
         PassedStyleStruct.ColorTwo = TipDispDefaultColorTwo
         PassedStyleStruct.AlternatePattern = ALTPAT_CHECKERED
         PassedStyleStruct.SpanAvailableWidthFlag = True
         PassedStyleStruct.HeaderVisibleFlag = True
         PassedStyleStruct.HeaderFontName = TipDispDefaultHeaderFontName
         PassedStyleStruct.HeaderFontSize = TipDispDefaultHeaderFontSize
         PassedStyleStruct.HeaderFontBoldFlag = TipDispDefaultHeaderFontBoldFlag
         PassedStyleStruct.HeaderFontItalicFlag = TipDispDefaultHeaderFontItalicFlag
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Lets the user edit the list of open tip captions and pick one. The rows of OpenTipTextTable
   ''' are copied to a text file in the database folder, the list form edits that file, and on OK
   ''' the chosen phrase goes to the registry. The table is then matched to the file whether or not
   ''' OK was pressed. Each line already present keeps its row, each new line is inserted, and each
   ''' old row whose text no longer appears is deleted.
   ''' </summary>
   Public Sub OpenTipGetCaption(ByRef CallingForm As Form, ByRef SelectedPhrase As String, ByRef SuccessFlag As Boolean)
      Dim DataPathname As String = FolderAndFilename(DatabaseFolder, "Open Tip.txt")
      Dim Response(0) As MsgBoxResult
      Dim Retrieve1(0) As String
      Dim TextId(0) As Int32    '  List of corresponding ids
      Dim I, Count As Int32
      Dim Patlabel As String
      Dim RsOpenTipText As dao.Recordset     '  Set by OpenTable
      Dim NTipMax As Int32
      Dim SqlStr As String
      Dim ErrorFlag As Boolean
      '
      '   Error trapping
      '
      Try
         SuccessFlag = False
         RsOpenTipText = RecordsetOpenTable(RotationDatabase, "OpenTipTextTable", ErrorFlag, 0)
         If ErrorFlag = True Then GoTo cleanup
         With RsOpenTipText
            ' RecordCount sizes the arrays. With no rows the one-element arrays remain, and the
            ' deletion loop later runs zero times.
            NTipMax = .RecordCount
            If NTipMax > 0 Then
               ReDim Retrieve1(NTipMax - 1)    '  Paste here
               ReDim TextId(NTipMax - 1)
               '
               '   Get first position
               '
               .MoveFirst()
               For I = 0 To NTipMax - 1
                  Retrieve1(I) = RsGet_TextOrEmpty(RsOpenTipText, "TipText")
                  TextId(I) = RsGet_Int32OrNegOne(RsOpenTipText, "OpenTipTextId")
                  .MoveNext()
               Next I
            End If
         End With
         RecordsetClose(RsOpenTipText)
         ' The file holds the table's texts and is what the list form loads and saves.
         TextList.TextListArrayToFile(Retrieve1, DataPathname, 0)
         Dim FormList As New frmTextList
         '
         '   Display the data pathname on the form (user can add data here)
         '
         FormList.Icon = CallingForm.Icon
         If String.IsNullOrEmpty(SelectedPhrase) Then
            FormList.DefaultText = "Open Tip"
         Else
            FormList.DefaultText = SelectedPhrase
         End If
         FormList.DataPathname = DataPathname
         FormList.FormCaption = "Select Caption for Open Tip"
         FormList.ListCaption = "Phrase to display"
         FormList.ItemType = "phrase"
         ' Phrases are limited to 55 characters. OptionMask 3 is passed here, while the
         ' requested-out list passes 1.
         FormList.MaxlenText = 55
         FormList.OptionMask = 3
         FormList.ShowDialog(CallingForm)
         Response(0) = FormList.ReturnValue
         If FormList.ReturnValue = MsgBoxResult.Ok Then SelectedPhrase = FormList.SelectedText
         FormList = Nothing
         If Response(0) = MsgBoxResult.Ok Then
            SuccessFlag = True
            RegistryWriteString(REG_OPEN_TIP_PHRASE, SelectedPhrase)
         End If
         '
         '   Now update table
         '
         RsOpenTipText = RecordsetOpenTable(RotationDatabase, "OpenTipTextTable", ErrorFlag, 0)
         If ErrorFlag = True Then GoTo cleanup
         Dim TextListObject As New clsTextList
         With TextListObject
            .DataPathname = DataPathname    '  file is in database folder
            .FileRead()
            For I = 1 To .NTextList
               Patlabel = .TextList(I)
               '
               '   If in list then mark as found; otherwise add
               '
               Count = IndexOfValueInStringArray(Patlabel, Retrieve1, 0, NTipMax - 1, 0)
               If Count >= 0 Then
                  TextId(Count) = -1
               Else
                  With RsOpenTipText
                     .AddNew()
                     RsUpdate_Text(RsOpenTipText, "TipText", Patlabel)
                     .Update()
                  End With
               End If
            Next
         End With       '  clsTextList

         RecordsetClose(RsOpenTipText)
         ' Any id that is still not -1 belongs to a text removed from the file, so that row is
         ' deleted by its id.
         For Count = 0 To NTipMax - 1
            If TextId(Count) <> -1 Then
               SqlStr = "DELETE FROM OpenTipTextTable WHERE OpenTipTextId = " & TextId(Count)
               SqlExecute(RotationDatabase, SqlStr, 0)
            End If
         Next
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
' This point is reached both by falling through and by the GoTo after a failed table open, so the
' temporary file is always removed.
cleanup:
      FileDelete(DataPathname, 0)
   End Sub

   ''' <summary>
   ''' Shows the barcode window modally between a scanner drop push and pop, with the QR window
   ''' hidden.
   ''' </summary>
   Public Sub BarcodesShow()
      Try
         ScannerDropPush()
         QrTempShow(False)
         Dim FormBarcodes As New frmBarcodes
         FormBarcodes.ShowDialog()
         FormBarcodes = Nothing
         QrTempShow(True)
         ScannerDropPop()
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Searches DancerInfoRec(1 to NumberOfDancers) in order and returns the index of the first
   ''' record with this DancerId, or -1 when none matches.
   ''' </summary>
   Public Function DancerIdToDancerIndex(ByVal DancerId As Int32) As Int32
      '
      '   Removing dancers by toggling the ignore need not reload the database.
      '   However, if you add a dancer you need to reload global rotation.
      '
      '   Error trapping
      '
      Try
         For I = 1 To NumberOfDancers
            If DancerInfoRec(I).DancerId = DancerId Then Return I
         Next
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
      Return -1
   End Function
   ''' <summary>
   ''' Editing of the help database is allowed for the two listed user ids and refused for every
   ''' other CurrentUserId.
   ''' </summary>
   Public Sub HelpUpdateUserDependent()
      Dim UseUserIdFlag As Boolean      '  Programmer should change this when appropriate
      '
      '   Error trapping
      '
      Try
         Select Case CurrentUserId
            Case -21846, 79
               UseUserIdFlag = True
            Case Else
               UseUserIdFlag = False
         End Select
         HelpDatabase.AllowEdits = UseUserIdFlag
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub
   ''' <summary>
   ''' Swaps the two halves of a couple name around the first separator found, trying
   ''' CoupleDelimiterArray in order. "Smith + Jones" finds " + " at position 6, and 6 + 3 - 1 = 8
   ''' is below the length of 13. Name1 is then "Smith", Name2 is "Jones", and the box becomes
   ''' "Jones + Smith". When no separator qualifies, the text box is left untouched.
   ''' </summary>
   Public Sub SwapCoupleNames(ByRef txtCoupleName As System.Windows.Forms.TextBox)
      Dim Ptr, Length As Int32
      Dim CurName As String
      Dim Name1 As String
      Dim Name2 As String
      Dim I As Int32
      '
      '   Error trapping
      '
      Try
         CurName = txtCoupleName.Text.Trim()
         For I = 0 To CoupleDelimiterArray.Length - 1
            Ptr = InStr(CurName, CoupleDelimiterArray(I))
            Length = CoupleDelimiterArray(I).Length
            ' Ptr > 1 requires text before the separator, and the second test requires at least
            ' one character after it, so a separator at either end of the name is not swapped.
            If Ptr > 1 AndAlso Ptr + Length - 1 < CurName.Length Then
               Name1 = Mid$(CurName, 1, Ptr - 1)
               Name2 = Mid$(CurName, Ptr + Length)
               txtCoupleName.Text = Name2.Trim() + CoupleDelimiterArray(I) + Name1.Trim()
               Exit Sub
            End If
         Next
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Enables the swap button exactly when SwapCoupleNames would find a separator to swap, by
   ''' running the same position test for every delimiter.
   ''' </summary>
   Public Sub UpdateCoupleNameSwap(ByRef txtCoupleName As System.Windows.Forms.TextBox, ByRef cmdCoupleNameSwap As System.Windows.Forms.Button)
      Dim Ptr, Length As Int32
      Dim Enable As Boolean
      Dim CurName As String
      Dim I As Int32
      '
      '   Error trapping
      '
      Try
         Enable = False
         CurName = txtCoupleName.Text.Trim()
         For I = 0 To CoupleDelimiterArray.Length - 1
            Ptr = InStr(CurName, CoupleDelimiterArray(I))
            Length = CoupleDelimiterArray(I).Length
            If Ptr > 1 And Ptr + Length - 1 < CurName.Length Then
               Enable = True
            End If
         Next
         cmdCoupleNameSwap.Enabled = Enable
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Follows the same edit-and-sync cycle as OpenTipGetCaption, for RequestedOutTable. In
   ''' addition, when no row holds NULL_SITOUT_TEXT, that text is appended to the list with a
   ''' placeholder id so the user can always choose it. On the return pass it matches its own list
   ''' entry, so no row is inserted for it. The choice is saved under REG_REQUESTED_OUT_STR.
   ''' </summary>
   Public Sub SitoutByRequestGetText(ByRef CallingForm As Form, ByRef SelectedText As String, ByRef SuccessFlag As Boolean)
      Dim DataPathname As String = FolderAndFilename(DatabaseFolder, "Requested Out.txt")
      Dim Response(0) As MsgBoxResult
      Dim FoundFlag As Boolean
      Dim Retrieve1(0) As String
      Dim TextId(0) As Int32    '  List of corresponding ids
      Dim CurText As String
      Dim I, Count As Int32
      Dim SQLStr As String
      Dim RsRequestedOutText As dao.Recordset
      Dim NTipMax As Int32
      Dim ErrorFlag As Boolean
      '
      '   Error trapping
      '
      Try
         SuccessFlag = False
         RsRequestedOutText = RecordsetOpenTable(RotationDatabase, "RequestedOutTable", ErrorFlag, 0)
         If ErrorFlag = True Then GoTo cleanup
         FoundFlag = False
         With RsRequestedOutText
            NTipMax = .RecordCount
            If NTipMax > 0 Then
               ReDim Retrieve1(NTipMax - 1)             '  Paste here
               ReDim TextId(NTipMax - 1)
               .MoveFirst()
               For I = 0 To NTipMax - 1
                  CurText = RsGet_TextOrEmpty(RsRequestedOutText, "OutText")
                  Retrieve1(I) = CurText
                  TextId(I) = RsGet_Int32OrNegOne(RsRequestedOutText, "RequestedOutId")
                  .MoveNext()
                  If CurText = NULL_SITOUT_TEXT Then FoundFlag = True
               Next
            End If
         End With
         If FoundFlag = False Then       '  If there is no "null text" option, then add it here
            NTipMax += 1
            ReDim Preserve Retrieve1(NTipMax - 1)
            ReDim Preserve TextId(NTipMax - 1)
            Retrieve1(NTipMax - 1) = NULL_SITOUT_TEXT
            TextId(NTipMax - 1) = 125252        '  Arbitrary
         End If
         RecordsetClose(RsRequestedOutText)
         TextList.TextListArrayToFile(Retrieve1, DataPathname, 0)
         Dim FormList As New frmTextList
         '
         '   Display the data pathname on the form (user can add data here)
         '
         FormList.Icon = CallingForm.Icon
         If String.IsNullOrEmpty(SelectedText) Then
            FormList.DefaultText = "Requested Out"
         Else
            FormList.DefaultText = SelectedText
         End If
         FormList.DataPathname = DataPathname
         FormList.FormCaption = "Select Requested Sitout Text"
         FormList.ListCaption = "Text to display"
         FormList.ItemType = "text"
         FormList.MaxlenText = 55
         FormList.OptionMask = 1
         FormList.ShowDialog(CallingForm)
         Response(0) = FormList.ReturnValue
         If FormList.ReturnValue = MsgBoxResult.Ok Then SelectedText = FormList.SelectedText
         FormList = Nothing
         If Response(0) = MsgBoxResult.Ok Then
            SuccessFlag = True
            RegistryWriteString(REG_REQUESTED_OUT_STR, SelectedText)
         End If
         '
         '   Now update textlist
         '
         RsRequestedOutText = RecordsetOpenTable(RotationDatabase, "RequestedOutTable", ErrorFlag, 0)
         If ErrorFlag = True Then GoTo cleanup
         Dim TextListObject As New clsTextList
         With TextListObject
            .DataPathname = DataPathname    '  file is in database folder
            .FileRead()
            For I = 1 To .NTextList
               CurText = .TextList(I)
               '
               '   If in list then mark as found; otherwise add
               '
               Count = IndexOfValueInStringArray(CurText, Retrieve1, 0, NTipMax - 1, 0)
               If Count >= 0 Then
                  TextId(Count) = -1
               Else
                  With RsRequestedOutText
                     .AddNew()
                     RsUpdate_Text(RsRequestedOutText, "OutText", CurText)
                     .Update()
                  End With
               End If
            Next
         End With       '  clsTextList
         RecordsetClose(RsRequestedOutText)
         For Count = 0 To NTipMax - 1
            If TextId(Count) <> -1 Then
               SQLStr = "DELETE FROM RequestedOutTable WHERE RequestedOutId = " & TextId(Count)
               SqlExecute(RotationDatabase, SQLStr, 0)
            End If
         Next
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
cleanup:
      FileDelete(DataPathname, 0)
   End Sub
   ''' <summary>
   ''' Opens the individual barcode window without waiting, owned by the given form. The local
   ''' reference is dropped, but the window stays open.
   ''' </summary>
   Public Sub IndividualBarCode(ByRef CurForm As Form, ByVal DancerId As Int32, Optional ByVal FunctionIndex As Int32 = -1, Optional ByVal GlobalId As Int32 = -1)
      '
      '   Show Individual BarCodes
      '
      Try
         Dim FormTipIndividual As New frmBarcodeIndividual
         FormTipIndividual.DancerId = DancerId
         FormTipIndividual.FunctionIndex = FunctionIndex
         FormTipIndividual.GlobalId = GlobalId
         FormTipIndividual.Show(CurForm)
         FormTipIndividual = Nothing
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub
   ''' <summary>
   ''' Joins first and last name with a space and trims the result, so an empty last name gives just
   ''' the first name.
   ''' </summary>
   Public Function LongNameFromFirstAndLast(ByVal FirstName As String, ByVal LastName As String) As String
      Return (FirstName & " " & LastName).Trim()
   End Function
   ''' <summary>
   ''' Builds an upper-case short name. With a last name, it is up to three letters of the last
   ''' name, a comma and the first initial: "Mary", "Johnson" gives "JOH,M". With no last name, it
   ''' is up to four letters of the first name: "Elizabeth" gives "ELIZ" and "Al" gives "AL".
   ''' </summary>
   Public Function ShortNameFromFirstAndLast(ByVal FirstName As String, ByVal LastName As String) As String
      Dim LastReturn, FirstReturn As String
      '
      '   Remove "<new>" markers
      '
      LastReturn = LastName.Replace("<new>", "").ToUpper()
      FirstReturn = FirstName.Replace("<new>", "").ToUpper()
      ' The last name test uses the name as passed; the first name test uses it after "<new>" is removed.
      If LastName.Length() <= 0 Then
         Select Case FirstReturn.Length()
            Case 0, 1, 2, 3, 4
               Return FirstReturn
         End Select
         Return FirstReturn.Substring(0, 4)
      End If
      If LastReturn.Length > 3 Then LastReturn = LastReturn.Substring(0, 3)
      If FirstReturn.Length > 0 Then FirstReturn = "," & FirstReturn.Substring(0, 1)
      Return LastReturn + FirstReturn
   End Function
   ''' <summary>
   ''' Strips every angle bracket, so "&lt;new&gt;" becomes "new".
   ''' </summary>
   Public Function RemoveAngleBrackets(ByVal NameStr As String) As String
      Return NameStr.Replace("<", "").Replace(">", "")
   End Function
   ''' <summary>
   ''' Creates a new emulator window only when ScannerEmulatorLoadedFlag is False and otherwise
   ''' reuses FormScannerEmulator. It then shows the window, brings it to the front and restores it
   ''' if minimized.
   ''' </summary>
   Public Sub ScannerEmulatorOpen()
      Try
         If ScannerEmulatorLoadedFlag = False Then
            FormScannerEmulator = New frmScannerEmulator
         End If
         With FormScannerEmulator
            .Show()
            .BringToFront()
         End With
         WindowMakeSureNotMinimized(FormScannerEmulator)
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Does nothing when no emulator window is held; otherwise closes it and drops the reference.
   ''' </summary>
   Public Sub ScannerEmulatorClose()
      If FormScannerEmulator Is Nothing Then Exit Sub
      FormScannerEmulator.Close()
      FormScannerEmulator = Nothing
   End Sub
   ''' <summary>
   ''' Increments the counter on every call. The disabled-scanner window is created only on the
   ''' first push of a nesting, and only when a rotation is loaded and the scanner is on. A first
   ''' push made while the scanner is off therefore shows nothing, and the nested pushes after it do
   ''' not show the window either.
   ''' </summary>
   Public Sub ScannerDropPush()
      Try
         ScannerDropDataSemaphore += 1
         If RotationLoadedFlag = True Then
            If ScannerOnFlag = True Then
               If ScannerDropDataSemaphore = 1 Then
                  FormScannerDisabled = New frmScannerDisabled
                  FormScannerDisabled.Show()
               End If
            End If
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub
   ''' <summary>
   ''' Decrements the counter and closes the window only when the counter returns to zero. Inner
   ''' pops leave it open, so two pushes need two pops.
   ''' </summary>
   Public Sub ScannerDropPop()
      Try
         ScannerDropDataSemaphore -= 1
         If ScannerDropDataSemaphore = 0 Then
            If FormScannerDisabled IsNot Nothing Then
               FormScannerDisabled.Close()
               FormScannerDisabled = Nothing
            End If
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub
   ''' <summary>
   ''' Makes the disabled-scanner window blink when one is shown; otherwise does nothing.
   ''' </summary>
   Public Sub ScannerDropBlink()
      Try
         If FormScannerDisabled IsNot Nothing Then
            FormScannerDisabled.StartBlink()
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' True from the start of UploadRotationDatabase until it returns, even after a failure, because
   ''' it is cleared after the Try block.
   ''' </summary>
   Public UploadMdbIpFlag As Boolean = False
   ''' <summary>
   ''' Uploads a database file after checking the connection and asking the user for an email and a
   ''' reason. The rotation database is closed and the calling form disabled during the upload. The
   ''' server script is then called with the user id, file name, email and reason, and the reply
   ''' counts as success only when it contains "SUCCESS". Every Exit Try lands after End Try, where
   ''' the form is re-enabled and the database reopened only if it had been closed.
   ''' </summary>
   Public Sub UploadRotationDatabase(ByRef CallingForm As Form, ByVal PathnameToUpload As String)
      Dim DatabaseFilenameToUpload As String
      Dim HaveCloseDatabase As Boolean = False
      Dim Email, Reason As String      '  Last user's email and reason for upload
      Dim ScriptUrl As String          '  The script that handles the upload
      Dim SuccessFlag, ErrorFlag As Boolean
      Dim Result, MsgB1 As String
      '
      '   Upload in progress
      '
      UploadMdbIpFlag = True
      '
      '   Check Internet
      '
      Try
         If GotInternetConnection("Upload database to ellavan.example", True) = False Then Exit Try
         '
         '  Get user to confirm
         '
         Dim FormUpload As New frmUploadDatabase
         FormUpload.ShowDialog()
         If FormUpload.ReturnValue <> MsgBoxResult.Ok Then Exit Try
         Email = FormUpload.Email         '   Fields from user
         Reason = FormUpload.Reason
         FormUpload = Nothing
         '
         '   Strip directory information from the destination file and get to
         '   input file and destination path to open form
         '
         DatabaseFilenameToUpload = FilenameFromPathname(PathnameToUpload)
         '
         '   Upload data from rotation.mdb
         '
         CallingForm.Enabled = False
         HaveCloseDatabase = True
         RotationDatabaseClose()
         HttpUploadAndWait(CallingForm, "Upload database to ellavan.example", "https://www.ellavan.example/helpdb/helpdbupload.php", PathnameToUpload, "", SuccessFlag, 5)
         '
         '   Send parameters to the server at the end of the upload
         '
         If SuccessFlag = False Then Exit Try
         ' The file name, email and reason are URL-encoded, so spaces or ampersands in them cannot
         ' split the query into extra parameters.
         ScriptUrl = "https://www.ellavan.example/helpdb/after_database_upload.php?UserId=" + CStr(CurrentUserId) + "&Filename=" + HtmlUrlEncode(DatabaseFilenameToUpload) + "&Email=" + HtmlUrlEncode(Email) + "&Reason=" + HtmlUrlEncode(Reason)
         Result = GetUrlContentsText(ScriptUrl, ErrorFlag, 0, 100, "", "").Trim()
         If ErrorFlag = True Or Result.Contains("SUCCESS") = False Then
            MsgB1 = "Failure"
         Else
            MsgB1 = "Success"
            Result = Result + vbCrLf + vbCrLf + "Notification email has been sent to Pat"
         End If
         MyMsgBox2NoReturn(Result, MsgBoxStyle.OkOnly, "Upload Database - " + MsgB1, MMB2.ME, 0, 0, 0, "", "", "")
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
      '
      '    Reopen the databases for this user
      '
      CallingForm.Enabled = True
      If HaveCloseDatabase = True Then RotationDatabaseOpen("")
      UploadMdbIpFlag = False
   End Sub
   Public Sub ScannerPopupFontChange()
      Dim ModifiedFlag As Boolean
      Try
         ' The four font globals are passed to the font dialog. When ModifiedFlag comes back
         ' False, nothing is saved and the popup is not refreshed.
         FontDialogWithBoldAndItalic(ScannerPopupFontName, ScannerPopupFontSize, ScannerPopupFontBoldFlag, ScannerPopupFontItalicFlag, ModifiedFlag, 0)
         If Not ModifiedFlag Then Exit Sub
         RegistryWriteString(REG_SCANNER_POPUP_FONT_NAME, ScannerPopupFontName)
         RegistryWriteSingle(REG_SCANNER_POPUP_FONT_SIZE, ScannerPopupFontSize)
         RegistryWriteBoolean(REG_SCANNER_POPUP_FONT_BOLD_FLAG, ScannerPopupFontBoldFlag)
         RegistryWriteBoolean(REG_SCANNER_POPUP_FONT_ITALIC_FLAG, ScannerPopupFontItalicFlag)
         RefreshScannerPopup()
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Does nothing when the popup was never created or has been disposed.
   ''' </summary>
   Public Sub RefreshScannerPopup()
      '
      '   Error trapping
      '
      Try
         If FormScannerPopup IsNot Nothing Then
            If FormScannerPopup.IsDisposed = False Then FormScannerPopup.RefreshUserInterface()
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Parses a comma list into a 1-based array of its positive integers; index 0 stays 0, and the
   ''' upper bound equals the count kept. "3,-2,0,7" gives 0, 3, 7, because only values above 0 are
   ''' kept.
   ''' </summary>
   Public Function GetListIntArray(ByVal CurList As String) As Int32()
      Dim ReturnList(0) As Int32
      Dim CurValue, NValue, I As Int32
      Dim ListField() As String
      '
      '   Error trapping
      '
      Try
         ListField = Split(CurList, ",")
         ' Sized with room for every field, then cut back to the number actually kept.
         ReDim ReturnList(ListField.Length + 1)
         NValue = 0
         For I = 0 To ListField.Length - 1
            CurValue = ValInt32(ListField(I))
            If CurValue > 0 Then
               NValue += 1
               ReturnList(NValue) = CurValue
            End If
         Next
         ReDim Preserve ReturnList(NValue)
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
      Return ReturnList
   End Function
   ''' <summary>
   ''' Writes to the registry the id of the rotation with the largest TLM, which is the last row
   ''' when sorted ascending. With no rows, or a failed query, it writes -1.
   ''' </summary>
   Public Sub SetCurrentRotationToMostRecent()
      Dim Ptr As Int32 = -1
      Dim SqlStr As String
      Dim Rs As dao.Recordset
      Dim RotationRec As RotationRecord
      Dim ErrorFlag As Boolean
      '
      '   Error trapping
      '
      Try
         SqlStr = "SELECT * FROM RotationTable ORDER BY TLM"
         Rs = RecordsetOpenSql(RotationDatabase, SqlStr, ErrorFlag, 0)
         If ErrorFlag = True Then GoTo get_out
         With Rs
            If .RecordCount > 0 Then
               .MoveLast()
               RotationRec = RotationRecFromRecordset(Rs)
               Ptr = RotationRec.RotationId
            End If
         End With
         RecordsetClose(Rs)
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
get_out:
      '
      '   Set sqrot rotation ID
      '
      RegistryWriteInt32(REG_DYNAMIC_ROTATION_ID, Ptr)
   End Sub
   ''' <summary>
   ''' Asks for a new database name until ValidOutputPathname accepts the path in the database
   ''' folder. It then records the name in the registry, opens the database, closes it again, and
   ''' compacts and repairs it. A ".mdb" the user typed is removed and added back once, so
   ''' "club.mdb" and "club" both give "club.mdb". Cancelling, or entering four characters or fewer
   ''' with that extension, returns with SelectedFilename empty.
   ''' </summary>
   Public Sub NewDatabase(ByRef PassedForm As Form, ByRef SelectedFilename As String)
      Dim ModifiedFlag As Boolean
      Dim Pathname As String = ""
      Dim Filename As String = ""     '  New database filename
      Dim GoodDatabaseFlag As Boolean
      '
      '   Error trapping
      '
      Try
         SelectedFilename = String.Empty
         Pathname = ""
         Filename = ""
         GoodDatabaseFlag = False '  Used here as initial condition for next step
         '
         '   Database here may have illegal characters; if so, this tells user they need
         '   to rename the file
         '
         While GoodDatabaseFlag = False
            GoodDatabaseFlag = True
            EditTextOwner(PassedForm, "New Database", "Name for new database (without .mdb extension)", Filename, -1, ModifiedFlag, EnumEditTextIconIndex.NEW, "", 16388)
            If ModifiedFlag = False Then
               Exit Sub
            Else
               If GetFileExtension(Filename, True) = ".MDB" Then
                  If Filename.Length <= 4 Then Exit Sub
                  Filename = FilenameLessExtensionFromPathname(Filename)
               End If
            End If
            Filename = Filename + ".mdb"
            Pathname = FolderAndFilename(DatabaseFolder, Filename)
            If ValidOutputPathname("Database", Pathname) = False Then GoodDatabaseFlag = False
         End While
         '
         '  Reopen database -- Write database filename into registry
         '
         RegistryWriteString("RotationDatabaseFilename", Filename)
         RotationDatabaseOpen("")
         '
         '  This compacts the file and repairs it.  It's header is also changed
         '  which means that it will be unique relative to any other databases
         '  with the header.
         '
         RotationDatabaseClose()
         DatabaseCompactAndRepair(PassedForm, Pathname, 3)
         SelectedFilename = Filename
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Maps 2 to "Sqr", 3 to "Sq" and every other value to "Square".
   ''' </summary>
   Public Function GetSquareStr(ByVal SquareStyle As Integer) As String
      Select Case SquareStyle
         Case 2
            GetSquareStr = "Sqr"
         Case 3
            GetSquareStr = "Sq"
         Case Else
            GetSquareStr = "Square"
      End Select
   End Function
   Public Function GetOutIndicatorStr(ByVal OutIndicator As Integer) As String
      Select Case OutIndicator
         Case DT_CONDENSED
            GetOutIndicatorStr = "-"
         Case 3
            GetOutIndicatorStr = "sitout"
         Case Else
            GetOutIndicatorStr = "Out"
      End Select
   End Function
   ''' <summary>
   ''' Hides the QR window by moving it to (-5000, -5000) and later shows it again at its saved
   ''' position. The position is saved only while Left is above 0, so a nested hide, which sees
   ''' -5000, keeps the original position. Restoring is skipped when no position was saved. Nothing
   ''' happens when the QR window is not marked visible or does not exist.
   ''' </summary>
   Public Sub QrTempShow(ByVal ShowItFlag As Boolean)
      '
      ' Used during modal loading of screens to hide the dynamic QR screen
      '
      If Not QrCodeVisibleFlag Then Exit Sub
      If FormQrCode Is Nothing Then Exit Sub
      '
      '   Error trapping
      '
      Try
         If ShowItFlag Then
            If QrSavedLeft > 0 Then FormQrCode.SetBounds(QrSavedLeft, QrSavedTop, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
         Else
            If FormQrCode.Left > 0 Then
               QrSavedLeft = FormQrCode.Left
               QrSavedTop = FormQrCode.Top
            End If
            FormQrCode.SetBounds(-5000, -5000, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)   '  Actually hide
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   '
   '  Temporary variables
   '
   Private QrSavedLeft As Int32
   Private QrSavedTop As Int32
   Public Function ValidRole(ByVal Role As Integer) As Integer
      '
      '   If role valid then do nothing; otherwise return ANY
      '
      Select Case Role
         Case ROLE_ANY, ROLE_BOY, ROLE_GIRL
            Return Role
         Case Else
            Return ROLE_ANY
      End Select
   End Function
   Public Function ValidCategory(ByVal Category As Integer) As Integer
      '
      '   If category valid then do nothing; otherwise return NORMAL
      '
      Select Case Category
         Case CATEGORY_NORMAL, CATEGORY_ANGEL, CATEGORY_STUDENT
            Return Category
         Case Else
            Return CATEGORY_NORMAL
      End Select
   End Function
   ' for each tip
   '     scan in all data from database and create temp structure
   '       NameTipRec(ldan, ltip) = with id, with role
   Public Sub GenDebugInit()
      '
      '   Initialize debuging strings and values
      '
      For Idan = 1 To N_GEN_DEBUG
         ' Every entry from 1 to N_GEN_DEBUG gets its own number as id, a two-character label (5
         ' becomes " 5") and a cleared flag. The lines below then add a stage description to each
         ' of the 38 labels. Index 0 is left unset.
         GenDebugIdArray(Idan) = Idan
         GenDebugNameArray(Idan) = Idan.ToString().PadLeft(2)
         GenDebugFlag(Idan) = False
      Next
      GenDebugNameArray(1) += " - GT2 - bef"
      GenDebugNameArray(2) += " - GT2 - invalid settings"
      GenDebugNameArray(3) += " - GT2 - mid "
      GenDebugNameArray(4) += " - GT2 - prelim set numbers"
      GenDebugNameArray(5) += " - GT2 - flags"
      GenDebugNameArray(6) += " - GT2 - initial set numbers"
      GenDebugNameArray(7) += " - GT2 - final set numbers"
      GenDebugNameArray(8) += " - GT3 - set numbers bef GT3"
      GenDebugNameArray(9) += " - GT3 - dancer set values"
      GenDebugNameArray(10) += " - OCM  - aft avoid same sq"
      GenDebugNameArray(11) += " - OCM  - bef min best val"
      GenDebugNameArray(12) += " - OCM - counts"
      GenDebugNameArray(13) += " - OCM - aft min best val"
      GenDebugNameArray(14) += " - OSM - bef 2nd opt"
      GenDebugNameArray(15) += " - ED - bef even distrib"
      GenDebugNameArray(16) += " - ED - min,avg,max"
      GenDebugNameArray(17) += " - ED - aft even distrib"
      GenDebugNameArray(18) += " - RRA - bef rep role any"
      GenDebugNameArray(19) += " - RRA - counts"
      GenDebugNameArray(20) += " - RRA - mid 1"
      GenDebugNameArray(21) += " - RRA - mid 2"
      GenDebugNameArray(22) += " - RRA - aft rep role any"
      GenDebugNameArray(23) += " - RMMS - fix mismatched sngls"
      GenDebugNameArray(24) += " - PIC - bef pair into cpls"
      GenDebugNameArray(25) += " - PIC - mid"
      GenDebugNameArray(26) += " - PIC - desired cpls paired"
      GenDebugNameArray(27) += " - PIC - after tweak"
      GenDebugNameArray(28) += " - PIC - everyonoe paired"
      GenDebugNameArray(29) += " - PIC - swap couples"
      GenDebugNameArray(30) += " - ASS - avoid same sq"
      GenDebugNameArray(31) += " - ASS - moved couples"
      GenDebugNameArray(32) += " - ASS - aft"
      GenDebugNameArray(33) += " - GT3 - aft shuf + opt"
      GenDebugNameArray(34) += " - OCM - values to optimize"
      GenDebugNameArray(35) += " - PSS - prefer same sq"
      GenDebugNameArray(36) += " - PSS - moved couples"
      GenDebugNameArray(37) += " - PSS - aft"
      GenDebugNameArray(38) += " - PSS - OptimizeCoupleMix"
   End Sub

   ''' <summary>
   ''' Passes the checked values straight to the rotation form, so FormRotation must exist when this
   ''' runs.
   ''' </summary>
   Public Sub MultipleCheckBoxCallBack(ByRef CheckValue As Boolean())
      '
      '   Copy to data array
      '
      Try
         FormRotation.StandardSelectFieldsUpdate(CheckValue)
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Reads the rotation record, lets the user edit its description, and writes the record back
   ''' only when the text changed. ModifiedFlag reports the change and stays False when an exception
   ''' occurs before the edit.
   ''' </summary>
   Public Sub RotationRename(ByRef CallingForm As Form, ByVal RotationId As Int32, ByRef ModifiedFlag As Boolean)
      Dim CurName As String

      ModifiedFlag = False
      Try
         Dim CurRotationRec As RotationRecord = RotationRecRead(RotationId, 0)
         CurName = CurRotationRec.Description
         EditTextOwner(CallingForm, "Rotation Description", "Edit rotation description:", CurName, -1, ModifiedFlag, EnumEditTextIconIndex.NAME, "", 20494)
         If ModifiedFlag = True Then
            CurRotationRec.Description = CurName
            RotationRecWrite(CurRotationRec)
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Asks the server script to delete this user's copy of the rotation. A reply whose first
   ''' character is a digit counts as success. Anything else, an empty reply included, goes to
   ''' RemoteUploadError, with an extra notice when running in the IDE and the reply says it could
   ''' not connect.
   ''' </summary>
   Public Sub RemoteAccessDeleteFromWeb(ByVal WebRotationId As Int32, ByVal RotationDescription As String)
      '
      '   Delete the rotation from the web
      '
      Dim ErrorFlag As Boolean
      Dim ScriptUrl As String
      Dim Result As String
      Dim MsgStr As String
      '
      '   Error trapping
      '
      Try
         If GotInternetConnection("RemoteAccessDeleteFromWeb", True) = False Then Exit Sub
         ScriptUrl = "https://www.ellavan.example/rotation/sqrot_delete.php?user=" + CStr(CurrentUserId) + "&r=" + CStr(WebRotationId)
         Result = GetUrlContentsText(ScriptUrl, ErrorFlag, 0, 15, "", "")
         If Result.Length >= 0 AndAlso IsNumeric(Mid(Result, 1, 1)) Then
            MsgStr = RotationDescription + vbCrLf + vbCrLf + "Rotation removed from web."
            MyMsgBox2NoReturn(MsgStr, MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
         Else
            If InStr(1, Result, "unable to connect", CompareMethod.Text) > 0 Then
               If InIDE() = True Then
                  MsgBox("NORLENIA - UNABLE TO CONNECT")
               End If
            End If
            RemoteUploadError("RemoteAccessDeleteFromWeb, existing rotation", ScriptUrl, Result)
            Exit Sub
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

End Module
End Namespace
