' Opens, creates, upgrades and maintains the rotation program's .mdb database through DAO, and
' offers a few operations that act on whole rotations. RotationDatabaseOpen is the entry point: it
' works out the file path, creates a blank file when none exists, checks the program and type
' stamp, opens the file into the shared RotationDatabase handle, creates any missing table, then
' raises the stored schema version one step at a time to ROTATION_DATABASE_VERSION. The table and
' column name constants are shared by the table builders, the upgrade steps and the record code.
' Delete, clone, compact, count and scanner routines all work through that same module-level
' handle.
Imports DAO

Namespace sqrot
''' <summary>
''' Every member here is shared across the program through the module. The RotationDatabase handle,
''' the open flag and the two path fields are the state these routines pass to one another. The
''' compact routine swaps the file underneath them by calling RotationDatabaseClose and then
''' RotationDatabaseOpen.
''' </summary>
Module RotationDatabaseX

#Region "Variables"

    ' Version
    Public Const ROTATION_DATABASE_VERSION As Integer = 38

    ' Database Names
    Public Const DEFAULT_ROTATION_DATABASE As String = "SQROT.mdb"

    ' Database Registry Key
    Public Const REG_ROTATION_DATABASE_FILENAME As String = "RotationDatabaseFilename"

    ' Table Names
    Public Const TABLE_DANCER As String = "DancerTable"
    ''' <summary>
    ''' These table name strings are the names stored in the file, and DatabaseVerifyTables looks
    ''' them up exactly as written. If one were changed, an existing file would appear to lack that
    ''' table, and an empty table would be created under the new name. SQL statements in this module
    ''' write table names out as literals rather than using these constants, so changing a constant
    ''' does not change them.
    ''' </summary>
    Public Const TABLE_COUNTRY As String = "CountryTable"
    Public Const TABLE_STATE As String = "StateTable"
    Public Const TABLE_ROTATION As String = "RotationTable"
    Public Const TABLE_NAME_TIP_REC As String = "NameTipRecTable"
    Public Const TABLE_ROT_DANCER As String = "RotDancerTable"
    Public Const TABLE_TIP_DATA As String = "TipDataTable"
    Public Const TABLE_TIP_DISPLAY As String = "TipDisplayTable"
    Public Const TABLE_DYNAMIC As String = "DynamicTable"
    Public Const TABLE_OPEN_TIP_TEXT As String = "OpenTipTextTable"
    Public Const TABLE_GENRE_FLAG As String = "GenreFlagTable"
    Public Const TABLE_SCAN As String = "ScanTable"
    Public Const TABLE_REQUESTED_OUT As String = "RequestedOutTable"
    Public Const TABLE_GLOBAL As String = "GlobalTable"
    Public Const TABLE_BEF_GEN_TIP As String = "BefGenTipTable"
    Public Const TABLE_BEF_GEN_FLAGS As String = "BefGenFlagsTable"
    ''' <summary>
    ''' This value has to match the table name already stored in existing files character for
    ''' character. The key column constant for this table,
    ''' BARCODE_CONFIGURATION_BARCODE_CONFIGURATION_ID, is spelled the same way.
    ''' </summary>
    Public Const TABLE_BARCODE_CONFIGURATION As String = "BarcodeConfiguationTable"
    Public Const TABLE_MISC As String = "MiscTable"
    Public Const TABLE_MASTER As String = "MasterTable"
    Public Const TABLE_SLAVE As String = "SlaveTable"
    Public Const TABLE_SHARED As String = "SharedTable"

    ' Dancer Table
    Public Const DANCER_DANCER_ID As String = "DancerId"
    ''' <summary>
    ''' Dancer table columns. CreateTableDancer and several upgrade steps write some of these names
    ''' as bare string literals, such as "FirstName", "ShortName" and "GlobalId". Those literals
    ''' name the same physical columns, so they must stay equal to these values.
    ''' </summary>
    Public Const DANCER_PARTNER_DANCER_ID As String = "PartnerDancerId"
    Public Const DANCER_FIRST_NAME As String = "FirstName"
    Public Const DANCER_LAST_NAME As String = "LastName"
    Public Const DANCER_COUPLE_NAME As String = "CoupleName"
    Public Const DANCER_SINGLE_NAME As String = "SingleName"
    Public Const DANCER_SHORT_NAME As String = "ShortName"
    Public Const DANCER_OK_WITH_SINGLE As String = "WillDanceWithSingle"
    Public Const DANCER_CATEGORY As String = "Category"
    Public Const DANCER_ROLE As String = "Role"
    Public Const DANCER_PREFERRED_ROLE As String = "PreferredRole"
    Public Const DANCER_ATTRIBUTE_MASK As String = "AttributeMask"
    Public Const DANCER_FLAGS_STRING As String = "FlagsString"
    Public Const DANCER_TAG As String = "Tag"
    Public Const DANCER_NOTES As String = "Notes"
    Public Const DANCER_PHONE1 As String = "Phone1"
    Public Const DANCER_PHONE2 As String = "Phone2"
    Public Const DANCER_PHONE1_TYPE As String = "Phone1Type"
    Public Const DANCER_PHONE2_TYPE As String = "Phone2Type"
    Public Const DANCER_EMAIL1 As String = "Email1"
    Public Const DANCER_EMAIL2 As String = "Email2"
    Public Const DANCER_EMAIL1_TYPE As String = "Email1Type"
    Public Const DANCER_EMAIL2_TYPE As String = "Email2Type"
    Public Const DANCER_ADDRESS As String = "Address"
    Public Const DANCER_POSTAL_CODE As String = "PostalCode"
    Public Const DANCER_CITY As String = "City"
    Public Const DANCER_STATE_ID As String = "StateId"
    Public Const DANCER_COUNTRY_ID As String = "CountryId"
    Public Const DANCER_TLM As String = "TLM"
    ''' <summary>
    ''' Fresh files get all four list columns from CreateTableDancer. Older files gain the partner
    ''' pair in the 15-to-16 step and the square pair in the 21-to-22 step.
    ''' </summary>
    Public Const DANCER_PREFER_PARTNER_WITH_LIST As String = "PreferredPartnerList"
    Public Const DANCER_DO_NOT_PARTNER_WITH_LIST As String = "AvoidPartnerList"
    Public Const DANCER_PREFER_SQUARE_WITH_LIST As String = "PreferredSquareWithList"
    Public Const DANCER_DO_NOT_SQUARE_WITH_LIST As String = "AvoidSquareList"
    Public Const DANCER_GLOBAL_ID As String = "GlobalId"
    ''' <summary>
    ''' Older files gain this column in the 28-to-29 step. The related
    ''' DYNAMIC_DISPLAY_VACCINATED_FLAG and ROTATION_SHOW_VACCINATED_FLAG columns come in the
    ''' 29-to-30 and 32-to-33 steps.
    ''' </summary>
    Public Const DANCER_VACCINATED_FLAG As String = "Vaccinated"

    ' Genre Flag Table
    Public Const GENRE_FLAG_GENRE_FLAG_ID As String = "GenreFlagId"
    Public Const GENRE_FLAG_PROSE_NAME As String = "ProseName"

    ' State Table
    Public Const STATE_STATE_ID As String = "StateId"
    ''' <summary>
    ''' STATE_COUNTRY_ID holds the same "CountryId" string as COUNTRY_COUNTRY_ID, which is why
    ''' StateAdd can write a state's country through the country constant. The value ties each state
    ''' row to one of the explicit ids written by the country seed list.
    ''' </summary>
    Public Const STATE_STATE_NAME As String = "StateName"
    Public Const STATE_STATE_ABBREVIATION As String = "StateAbbreviation"
    Public Const STATE_COUNTRY_ID As String = "CountryId"

    ' Country Table
    Public Const COUNTRY_COUNTRY_ID As String = "CountryId"
    ''' <summary>
    ''' CountryAdd writes every CountryId explicitly, so the state seed list can refer to fixed
    ''' numbers, for example 1 for "USA" and 12 for "United Kingdom".
    ''' </summary>
    Public Const COUNTRY_COUNTRY_NAME As String = "CountryName"
    Public Const COUNTRY_COUNTRY_CODE As String = "CountryCode"
    Public Const COUNTRY_LAST_USED As String = "LastUsed"

    ' Rotation Table
    Public Const ROTATION_ROTATION_ID As String = "RotationId"
    Public Const ROTATION_DESCRIPTION As String = "Description"
    Public Const ROTATION_TIP_OFFSET As String = "TipOffset"
    Public Const ROTATION_NUM_DANCERS As String = "NumDancers"
    ''' <summary>
    ''' NumTips is the column the 8-to-9 upgrade step sets to 0 on every rotation row when it
    ''' empties the tip tables.
    ''' </summary>
    Public Const ROTATION_NUM_TIPS As String = "NumTips"
    Public Const ROTATION_STUDENTS_MUST_DANCE_FLAG As String = "StudentsMustDanceFlag"
    Public Const ROTATION_STUDENTS_EVEN_DISTRIBUTION_FLAG As String = "StudentsEvenDistributionFlag"
    Public Const ROTATION_ANGELS_WILL_SITOUT_FLAG As String = "AngelsWillSitoutFlag"
    Public Const ROTATION_ANGELS_EVEN_DISTRIBUTION_FLAG As String = "AngelsEvenDistributionFlag"
    Public Const ROTATION_SHOW_PAID_FLAG As String = "ShowPaidFlag"
    Public Const ROTATION_SHOW_STAR_TIPS_FLAG As String = "ShowStarTipsFlag"
    Public Const ROTATION_SHOW_VACCINATED_FLAG As String = "ShowVaccinatedFlag"
    Public Const ROTATION_SET_FOUR_COUPLES_OUT_FLAG As String = "SetFourCouplesOutFlag"
    Public Const ROTATION_LIMIT_SQUARES_FLAG As String = "LimitSquaresFlag"
    Public Const ROTATION_LIMIT_SQUARES_VAL As String = "LimitSquaresVal"
    Public Const ROTATION_SQUARE_N As String = "SquareN"
    Public Const ROTATION_STAR_TIP_A_TEXT As String = "StarTipAText"
    Public Const ROTATION_STAR_TIP_B_TEXT As String = "StarTipBText"
    Public Const ROTATION_STAR_TIP_C_TEXT As String = "StarTipCText"
    Public Const ROTATION_TLM As String = "TLM"
    ''' <summary>
    ''' Older files gain SaveDancerId, WebRotationId and WebPassword in the 3-to-4, 13-to-14 and
    ''' 16-to-17 steps. RotationCloneByRotationId sets WebRotationId to 0 on the copy and leaves the
    ''' other two as they were read.
    ''' </summary>
    Public Const ROTATION_SAVE_DANCER_ID As String = "SaveDancerId"
    Public Const ROTATION_WEB_ROTATION_ID As String = "WebRotationId"
    Public Const ROTATION_WEB_PASSWORD As String = "WebPassword"

    ' Name Tip Record Table
    Public Const NAME_TIP_REC_NAME_TIP_REC_ID As String = "NameTipRecId"
    ''' <summary>
    ''' Each name-tip row links a rotation, a dancer and a tip number with a square, a partner and a
    ''' role. The clone routine reads and writes DancerId and TipNumber here through
    ''' ROT_DANCER_DANCER_ID and TIP_DATA_TIP_NUMBER, which hold the same strings, so those
    ''' constants must keep equal values.
    ''' </summary>
    Public Const NAME_TIP_REC_ROTATION_ID As String = "RotationId"
    Public Const NAME_TIP_REC_DANCER_ID As String = "DancerId"
    Public Const NAME_TIP_REC_TIP_NUMBER As String = "TipNumber"
    Public Const NAME_TIP_REC_SQUARE As String = "Square"
    Public Const NAME_TIP_REC_PARTNER_ID As String = "PartnerId"
    Public Const NAME_TIP_REC_ROLE As String = "Role"

    ' Rotation Dancer Table
    Public Const ROT_DANCER_ROT_DANCER_ID As String = "RotDancerId"
    ''' <summary>
    ''' Rotation-dancer rows hold their own copy of dancer name and role fields for each rotation.
    ''' ShortName was filled from SingleName by the 17-to-18 step. FirstName and LastName come from
    ''' the final 37-to-38 step.
    ''' </summary>
    Public Const ROT_DANCER_ROTATION_ID As String = "RotationId"
    Public Const ROT_DANCER_DANCER_ID As String = "DancerId"
    Public Const ROT_DANCER_STATUS As String = "Status"
    Public Const ROT_DANCER_PARTNER_DANCER_ID As String = "PartnerDancerId"
    Public Const ROT_DANCER_COUPLE_NAME As String = "CoupleName"
    Public Const ROT_DANCER_SINGLE_NAME As String = "SingleName"
    Public Const ROT_DANCER_FIRST_NAME As String = "FirstName"
    Public Const ROT_DANCER_LAST_NAME As String = "LastName"
    Public Const ROT_DANCER_SHORT_NAME As String = "ShortName"
    Public Const ROT_DANCER_OK_WITH_SINGLE As String = "WillDanceWithSingle"
    Public Const ROT_DANCER_TAG As String = "Tag"
    Public Const ROT_DANCER_DANCES_STAR_TIP_A As String = "DancesStarTipA"
    Public Const ROT_DANCER_DANCES_STAR_TIP_B As String = "DancesStarTipB"
    Public Const ROT_DANCER_DANCES_STAR_TIP_C As String = "DancesStarTipC"
    Public Const ROT_DANCER_PAID_FLAG As String = "PaidFlag"
    Public Const ROT_DANCER_CATEGORY As String = "Category"
    Public Const ROT_DANCER_ROLE As String = "Role"
    Public Const ROT_DANCER_PREFERRED_ROLE As String = "PreferredRole"
    Public Const ROT_DANCER_ATTRIBUTE_MASK As String = "AttributeMask"

    ' Tip Data Table
    Public Const TIP_DATA_TIP_DATA_ID As String = "RotTipId"
    Public Const TIP_DATA_ROTATION_ID As String = "RotationId"
    Public Const TIP_DATA_TIP_NUMBER As String = "TipNumber"
    Public Const TIP_DATA_GENERATION_DATE_TIME As String = "TipGenerationDateTime"
    Public Const TIP_DATA_TIP_FLAGS_MASK As String = "TipFlagsMask"
    Public Const TIP_DATA_TIP_TYPE As String = "TipType"
    Public Const TIP_DATA_PRIOR_STATUS_VALID_FLAG As String = "PriorStatusValidFlag"
    ''' <summary>
    ''' The four blob columns are LongBinary. The clone routine reads each one into a
    ''' ByteArrayRecord, then writes it back with that row's NumDancersThisTip value passed as well.
    ''' </summary>
    Public Const TIP_DATA_PRIOR_STATUS_BLOB As String = "PriorStatusBlob"
    Public Const TIP_DATA_ROLE_THIS_TIP_BLOB As String = "RoleThisTipBlob"
    ''' <summary>
    ''' The 1-to-2 step renames this column away. The 8-to-9 step then deletes it by this name and
    ''' adds it again as LongBinary, and that same step empties all tip data.
    ''' </summary>
    Public Const TIP_DATA_PARTNER_ID_THIS_TIP_BLOB As String = "PartnerIdThisTipBlob"
    Public Const TIP_DATA_DANCER_ID_BLOB As String = "DancerIdBlob"
    Public Const TIP_DATA_NUM_DANCERS_THIS_TIP As String = "NumDancersThisTip"

    ' Tip Display Table
    Public Const TIP_DISPLAY_TIP_DISPLAY_ID As String = "TipDisplayId"
    Public Const TIP_DISPLAY_ROTATION_ID As String = "RotationId"
    ''' <summary>
    ''' Display settings are tied to a rotation by RotationId. Most Name* columns have a Square*
    ''' counterpart. The bold, italic, pattern, style and short-name columns reach older files
    ''' through the 3-to-4, 7-to-8, 11-to-12 and 19-to-20 steps.
    ''' </summary>
    Public Const TIP_DISPLAY_NAME_NUM_COLUMNS As String = "NameNumColumns"
    Public Const TIP_DISPLAY_NAME_COMBINE_SINGLES_FLAG As String = "NameCombineSinglesFlag"
    Public Const TIP_DISPLAY_NAME_USE_SHORT_NAMES_FLAG As String = "NameUseShortNamesFlag"
    Public Const TIP_DISPLAY_NAME_COLOR_COUPLE As String = "NameColorCouple"
    Public Const TIP_DISPLAY_NAME_COLOR_BOY As String = "NameColorBoy"
    Public Const TIP_DISPLAY_NAME_COLOR_GIRL As String = "NameColorGirl"
    Public Const TIP_DISPLAY_NAME_COLOR_HEADER_BACKGROUND As String = "NameColorHeaderBackground"
    Public Const TIP_DISPLAY_NAME_COLOR_HEADER_FOREGROUND As String = "NameColorHeaderForeground"
    Public Const TIP_DISPLAY_NAME_HEADER_VISIBLE_FLAG As String = "NameHeaderVisibleFlag"
    Public Const TIP_DISPLAY_NAME_HEADER_FONT_NAME As String = "NameHeaderFontName"
    Public Const TIP_DISPLAY_NAME_HEADER_FONT_SIZE As String = "NameHeaderFontSize"
    Public Const TIP_DISPLAY_NAME_HEADER_FONT_BOLD_FLAG As String = "NameHeaderFontBoldFlag"
    Public Const TIP_DISPLAY_NAME_HEADER_FONT_ITALIC_FLAG As String = "NameHeaderFontItalicFlag"
    Public Const TIP_DISPLAY_NAME_TEXT_FONT_NAME As String = "NameTextFontName"
    Public Const TIP_DISPLAY_NAME_TEXT_FONT_SIZE As String = "NameTextFontSize"
    Public Const TIP_DISPLAY_NAME_TEXT_FONT_BOLD_FLAG As String = "NameTextFontBoldFlag"
    Public Const TIP_DISPLAY_NAME_TEXT_FONT_ITALIC_FLAG As String = "NameTextFontItalicFlag"
    Public Const TIP_DISPLAY_NAME_NUMBER_FONT_NAME As String = "NameNumberFontName"
    Public Const TIP_DISPLAY_NAME_NUMBER_FONT_SIZE As String = "NameNumberFontSize"
    Public Const TIP_DISPLAY_NAME_NUMBER_FONT_BOLD_FLAG As String = "NameNumberFontBoldFlag"
    Public Const TIP_DISPLAY_NAME_NUMBER_FONT_ITALIC_FLAG As String = "NameNumberFontItalicFlag"
    Public Const TIP_DISPLAY_NAME_SQUARE_STYLE As String = "NameSquareStyle"
    Public Const TIP_DISPLAY_NAME_USE_ALTERNATE_COLORS_FLAG As String = "NameUseAlternateColorsFlag"
    Public Const TIP_DISPLAY_NAME_ALTERNATE_PATTERN As String = "NameAlternatePattern"
    Public Const TIP_DISPLAY_NAME_COLOR_ONE As String = "NameColorOne"
    Public Const TIP_DISPLAY_NAME_COLOR_TWO As String = "NameColorTwo"
    Public Const TIP_DISPLAY_NAME_SPAN_AVAILABLE_WIDTH_FLAG As String = "NameSpanAvailableWidthFlag"
    Public Const TIP_DISPLAY_NAME_OUT_INDICATOR As String = "NameOutIndicator"
    Public Const TIP_DISPLAY_SQUARE_NUM_COLUMNS As String = "SquareNumColumns"
    Public Const TIP_DISPLAY_SQUARE_COMBINE_SINGLES_FLAG As String = "SquareCombineSinglesFlag"
    Public Const TIP_DISPLAY_SQUARE_USE_SHORT_NAMES_FLAG As String = "SquareUseShortNamesFlag"
    Public Const TIP_DISPLAY_SQUARE_COLOR_COUPLE As String = "SquareColorCouple"
    Public Const TIP_DISPLAY_SQUARE_COLOR_BOY As String = "SquareColorBoy"
    Public Const TIP_DISPLAY_SQUARE_COLOR_GIRL As String = "SquareColorGirl"
    Public Const TIP_DISPLAY_SQUARE_COLOR_SITOUT_BACKGROUND As String = "SquareColorSitoutBackground"
    Public Const TIP_DISPLAY_SQUARE_COLOR_HEADER_BACKGROUND As String = "SquareColorHeaderBackground"
    Public Const TIP_DISPLAY_SQUARE_COLOR_HEADER_FOREGROUND As String = "SquareColorHeaderForeground"
    Public Const TIP_DISPLAY_SQUARE_HEADER_FONT_NAME As String = "SquareHeaderFontName"
    Public Const TIP_DISPLAY_SQUARE_HEADER_FONT_SIZE As String = "SquareHeaderFontSize"
    Public Const TIP_DISPLAY_SQUARE_HEADER_FONT_BOLD_FLAG As String = "SquareHeaderFontBoldFlag"
    Public Const TIP_DISPLAY_SQUARE_HEADER_FONT_ITALIC_FLAG As String = "SquareHeaderFontItalicFlag"
    Public Const TIP_DISPLAY_SQUARE_TEXT_FONT_NAME As String = "SquareTextFontName"
    Public Const TIP_DISPLAY_SQUARE_TEXT_FONT_SIZE As String = "SquareTextFontSize"
    Public Const TIP_DISPLAY_SQUARE_TEXT_FONT_BOLD_FLAG As String = "SquareTextFontBoldFlag"
    Public Const TIP_DISPLAY_SQUARE_TEXT_FONT_ITALIC_FLAG As String = "SquareTextFontItalicFlag"
    Public Const TIP_DISPLAY_SQUARE_NUMBER_FONT_NAME As String = "SquareNumberFontName"
    Public Const TIP_DISPLAY_SQUARE_NUMBER_FONT_SIZE As String = "SquareNumberFontSize"
    Public Const TIP_DISPLAY_SQUARE_NUMBER_FONT_BOLD_FLAG As String = "SquareNumberFontBoldFlag"
    Public Const TIP_DISPLAY_SQUARE_NUMBER_FONT_ITALIC_FLAG As String = "SquareNumberFontItalicFlag"
    Public Const TIP_DISPLAY_SQUARE_SQUARE_STYLE As String = "SquareSquareStyle"
    Public Const TIP_DISPLAY_SQUARE_USE_ALTERNATE_COLORS_FLAG As String = "SquareUseAlternateColorsFlag"
    Public Const TIP_DISPLAY_SQUARE_ALTERNATE_PATTERN As String = "SquareAlternatePattern"
    Public Const TIP_DISPLAY_SQUARE_COLOR_ONE As String = "SquareColorOne"
    Public Const TIP_DISPLAY_SQUARE_COLOR_TWO As String = "SquareColorTwo"
    Public Const TIP_DISPLAY_SQUARE_SPAN_AVAILABLE_WIDTH_FLAG As String = "SquareSpanAvailableWidthFlag"

    ' Dynamic Table
    Public Const DYNAMIC_DYNAMIC_ID As String = "DynamicId"
    ''' <summary>
    ''' These are per-rotation Display*Flag switches plus two Long settings. DYNAMIC_DISPLAY_TYPE is
    ''' stored under the column name "GridType".
    ''' </summary>
    Public Const DYNAMIC_ROTATION_ID As String = "RotationId"
    Public Const DYNAMIC_DISPLAY_DANCERID_FLAG As String = "DisplayDancerIdFlag"
    Public Const DYNAMIC_DISPLAY_PAID_FLAG As String = "DisplayPaidFlag"
    Public Const DYNAMIC_DISPLAY_CATEGORY_FLAG As String = "DisplayCategoryFlag"
    Public Const DYNAMIC_DISPLAY_ATTRIBUTES_FLAG As String = "DisplayAttributesFlag"
    Public Const DYNAMIC_DISPLAY_STAR_TIPS_FLAG As String = "DisplayStarTipsFlag"
    Public Const DYNAMIC_DISPLAY_TAG_FLAG As String = "DisplayTagFlag"
    Public Const DYNAMIC_DISPLAY_WITH_SINGLE_FLAG As String = "DisplayWithSingleFlag"
    Public Const DYNAMIC_DISPLAY_COUPLE_NAME_FLAG As String = "DisplayCoupleNameFlag"
    Public Const DYNAMIC_DISPLAY_SHORT_NAME_FLAG As String = "DisplayShortNameFlag"
    Public Const DYNAMIC_DISPLAY_FIRST_NAME_FLAG As String = "DisplayFirstNameFlag"
    Public Const DYNAMIC_DISPLAY_LAST_NAME_FLAG As String = "DisplayLastNameFlag"
    Public Const DYNAMIC_DISPLAY_VACCINATED_FLAG As String = "DisplayVaccinatedFlag"
    Public Const DYNAMIC_STATUSBAR_TYPE As String = "StatusBarType"
    Public Const DYNAMIC_DISPLAY_TYPE As String = "GridType"

    ' Open Tip Text Table
    Public Const OPEN_TIP_TEXT_OPEN_TIP_TEXT_ID As String = "OpenTipTextId"
    ''' <summary>
    ''' The caption column is stored as "TipText". CreateTableOpenTipText fills it with a fixed list
    ''' of captions when the table is first made.
    ''' </summary>
    Public Const OPEN_TIP_TEXT_CAPTION As String = "TipText"

    ' Scan Table
    Public Const SCAN_ROTATION_ID As String = "RotationId"
    ''' <summary>
    ''' The scan table is built with only RotationId, NRow and Rtf, and no primary key.
    ''' ScannerDeleteData clears every row at once, and RotationDeleteByRotationId does not touch
    ''' this table.
    ''' </summary>
    Public Const SCAN_NROW As String = "NRow"
    Public Const SCAN_RTF As String = "Rtf"

    ' Requested Out Table
    Public Const REQUESTED_OUT_REQUESTED_OUT_ID As String = "RequestedOutId"
    ''' <summary>
    ''' CreateTableRequestedOut fills the OutText column with a fixed set of texts when the table is
    ''' created.
    ''' </summary>
    Public Const REQUESTED_OUT_TEXT As String = "OutText"

    ' Global Table
    Public Const GLOBAL_GLOBAL_ID As String = "GlobalId"
    ''' <summary>
    ''' The global table is created without a primary key, so GlobalId is an ordinary Long column.
    ''' Older files gain GroupMask in the 24-to-25 step, which also drops two old flag columns, and
    ''' gain CountryId and StateId in the 26-to-27 step.
    ''' </summary>
    Public Const GLOBAL_FIRST_NAME As String = "FirstName"
    Public Const GLOBAL_LAST_NAME As String = "LastName"
    Public Const GLOBAL_SHORT_NAME As String = "ShortName"
    Public Const GLOBAL_ROLE As String = "Role"
    Public Const GLOBAL_OK_WITH_SINGLE_FLAG As String = "OkayWithSingleFlag"
    Public Const GLOBAL_PARTNER_GLOBAL_ID As String = "PartnerGlobalId"
    Public Const GLOBAL_GROUP_MASK As String = "GroupMask"
    Public Const GLOBAL_USER_ID As String = "UserId"
    Public Const GLOBAL_TLM As String = "Tlm"
    Public Const GLOBAL_TAG As String = "Tag"
    Public Const GLOBAL_COUNTRY_ID As String = "CountryId"
    Public Const GLOBAL_STATE_ID As String = "StateId"

    ' Before Generation Tip Table
    Public Const BEF_GEN_TIP_BEF_GEN_TIP_ID As String = "BefGenTipId"
    ''' <summary>
    ''' Each row holds a rotation, a tip number and a dancer with status, partner, category and role
    ''' fields. RotationDatabaseOpen deletes rows whose RotationId no longer exists in the rotation
    ''' table, and RotationDeleteByRotationId deletes a rotation's rows along with the rotation.
    ''' </summary>
    Public Const BEF_GEN_TIP_ROTATION_ID As String = "RotationId"
    Public Const BEF_GEN_TIP_TIP_NUMBER As String = "TipNumber"
    Public Const BEF_GEN_TIP_DANCER_ID As String = "DancerId"
    Public Const BEF_GEN_TIP_STATUS As String = "Status"
    Public Const BEF_GEN_TIP_PARTNER_DANCER_ID As String = "PartnerDancerId"
    Public Const BEF_GEN_TIP_OK_WITH_SINGLE As String = "WillDanceWithSingle"
    Public Const BEF_GEN_TIP_CATEGORY As String = "Category"
    Public Const BEF_GEN_TIP_ROLE As String = "Role"
    Public Const BEF_GEN_TIP_PREFERRED_ROLE As String = "PreferredRole"
    Public Const BEF_GEN_TIP_ATTRIBUTE_MASK As String = "AttributeMask"

    ' Before Generation Flag Table
    Public Const BEF_GEN_FLAGS_BEF_GEN_FLAGS_ID As String = "BefGenFlagsId"
    ''' <summary>
    ''' These flag columns have the same names and strings as the rotation table's
    ''' StudentsMustDanceFlag, AngelsWillSitoutFlag and related flags, but each row here is kept per
    ''' tip number.
    ''' </summary>
    Public Const BEF_GEN_FLAGS_ROTATION_ID As String = "RotationId"
    Public Const BEF_GEN_FLAGS_TIP_NUMBER As String = "TipNumber"
    Public Const BEF_GEN_FLAGS_STUDENTS_MUST_DANCE_FLAG As String = "StudentsMustDanceFlag"
    Public Const BEF_GEN_FLAGS_STUDENTS_EVEN_DISTRIBUTION_FLAG As String = "StudentsEvenDistributionFlag"
    Public Const BEF_GEN_FLAGS_ANGELS_WILL_SITOUT_FLAG As String = "AngelsWillSitoutFlag"
    Public Const BEF_GEN_FLAGS_ANGELS_EVEN_DISTRIBUTION_FLAG As String = "AngelsEvenDistributionFlag"
    Public Const BEF_GEN_FLAGS_SET_FOUR_COUPLES_OUT_FLAG As String = "SetFourCouplesOutFlag"

    ' Barcode Configuration Table
    Public Const BARCODE_CONFIGURATION_BARCODE_CONFIGURATION_ID As String = "BarcodeConfiguationId"
    ''' <summary>
    ''' Older files gain PadThree, the extra-line font and the three color columns in the 31-to-32
    ''' step, and BarcodeHeight in the 36-to-37 step.
    ''' </summary>
    Public Const BARCODE_CONFIGURATION_NROW As String = "NRow"
    Public Const BARCODE_CONFIGURATION_NCOL As String = "NCol"
    Public Const BARCODE_CONFIGURATION_X_UPPER_LEFT As String = "XUpperLeft"
    Public Const BARCODE_CONFIGURATION_Y_UPPER_LEFT As String = "YUpperLeft"
    Public Const BARCODE_CONFIGURATION_X_INDENT As String = "XIndent"
    Public Const BARCODE_CONFIGURATION_Y_INDENT As String = "YIndent"
    Public Const BARCODE_CONFIGURATION_X_DELTA As String = "XDelta"
    Public Const BARCODE_CONFIGURATION_Y_DELTA As String = "YDelta"
    Public Const BARCODE_CONFIGURATION_PAD_ONE As String = "PadOne"
    Public Const BARCODE_CONFIGURATION_PAD_TWO As String = "PadTwo"
    Public Const BARCODE_CONFIGURATION_PAD_THREE As String = "PadThree"
    Public Const BARCODE_CONFIGURATION_BARCODE_HEIGHT As String = "BarcodeHeight"
    Public Const BARCODE_CONFIGURATION_DESCRIPTION As String = "Description"
    Public Const BARCODE_CONFIGURATION_NOTES As String = "Notes"
    Public Const BARCODE_CONFIGURATION_FONT_FOR_NAME As String = "FontForName"
    Public Const BARCODE_CONFIGURATION_FONT_FOR_ID As String = "FontForId"
    Public Const BARCODE_CONFIGURATION_FONT_FOR_EXTRA_LINE As String = "FontForExtraLine"
    Public Const BARCODE_CONFIGURATION_COLOR_FOR_NAME As String = "ColorForName"
    Public Const BARCODE_CONFIGURATION_COLOR_FOR_ID As String = "ColorForId"
    Public Const BARCODE_CONFIGURATION_COLOR_FOR_EXTRA_LINE As String = "ColorForExtraLine"

    ' Misc. Table (one row)
    Public Const MISC_GLOBAL_TLM As String = "GlobalTlm"
    ''' <summary>
    ''' MeUpdateThisDatabaseTlm keeps one row in this table and writes TlmThisDatabase on every open
    ''' and close. Nothing in this module writes GlobalTlm.
    ''' </summary>
    Public Const MISC_TLM_THIS_DATABASE As String = "TlmThisDatabase"

    ' Master Table
    Public Const MASTER_MASTER_ID As String = "MasterId"
    ''' <summary>
    ''' The master, slave and shared tables are only created in this module. No routine here reads
    ''' or writes their rows.
    ''' </summary>
    Public Const MASTER_COMPUTER_NAME As String = "MasterComputerName"
    Public Const MASTER_ROTATION_ID As String = "RotationId"

    ' Slave Table
    Public Const SLAVE_SLAVE_ID As String = "SlaveId"
    Public Const SLAVE_COMPUTER_NAME As String = "SlaveComputerName"

    ' SharedTable
    Public Const SHARED_SHARED_ID As String = "SharedId"
    Public Const SHARED_FROM As String = "FromComputerName"
    Public Const SHARED_TO As String = "ToComputerName"
    Public Const SHARED_INT As String = "ParameterInt"
    Public Const SHARED_TEXT As String = "ParameterText"
    Public Const SHARED_ACTION_IND As String = "ActionInd"

    ' Common Values
    Public Const NEW_NAME As String = "<new>"

    ' Registry Key Names
    Public Const REG_ADD_DANCER_FLAG_DATA As String = "DancerDatabaseAddDancerFlagData"

    ' Structure Readers
    Private Const ROTATION_DATABASE_PROGRAM_NAME As String = "Sqrot"
    Private Const ROTATION_DATABASE_DATABASE_TYPE As String = "Rotation"

    ' Database
    Public RotationDatabase As dao.Database
    ''' <summary>
    ''' This becomes True only after RotationDatabaseOpen reaches its last step without an early
    ''' exit or an exception. RotationDatabaseClose sets it back to False.
    ''' </summary>
    Public RotationDatabaseIsOpenFlag As Boolean = False
    ''' <summary>
    ''' This is set only when the path comes from the registry. Opening with an explicit path
    ''' changes RotationDatabasePathname but leaves the previous value here.
    ''' </summary>
    Public RotationDatabaseFilename As String = ""
    ''' <summary>
    ''' This is the full path of the file in use. RotationDatabaseCompact reopens exactly this path
    ''' after compacting.
    ''' </summary>
    Public RotationDatabasePathname As String = ""

#End Region ' Variables

#Region "Open and Close Database"

    ''' <summary>
    ''' Runs the whole open sequence: resolve the path, create the file if needed, validate it, open
    ''' it, create missing tables, upgrade the schema, refresh the lists that depend on it, and
    ''' remove orphaned rows. PassedPathname replaces the registry setting when it is not empty. Any
    ''' exception is reported through ExceptionMessage and leaves RotationDatabaseIsOpenFlag False.
    ''' </summary>
    Public Sub RotationDatabaseOpen(Optional ByVal PassedPathname As String = "")

        Dim OpenErrorFlag As Boolean
        Dim SqlString As String
        Dim TempFlag As Boolean
        Dim VersionNumber As Integer

        Try
            ' The flag is cleared first so that every early Exit Sub and any exception leave the
            ' database marked as not open.
            RotationDatabaseIsOpenFlag = False

            '------------------------------------------------------------
            ' Get the path/path/filename for the database
            '------------------------------------------------------------
            If (PassedPathname.Length <= 0) Then
                ' Read the name and path of the database
                RotationDatabaseFilename = RegistryX.RegistryReadString(REG_ROTATION_DATABASE_FILENAME, DEFAULT_ROTATION_DATABASE)
                ' Pathname strings
                RotationDatabasePathname = FileRoutX.FolderAndFilename(SQROTX.DatabaseFolder, RotationDatabaseFilename)
            Else
                ' An explicit path is used exactly as given, without joining
                ' SQROTX.DatabaseFolder. The registry branch above passes
                ' DEFAULT_ROTATION_DATABASE as the default value for the stored filename.
                RotationDatabasePathname = PassedPathname
            End If

            ' Create the database if it doesn't exist create
            If (ExistFile(RotationDatabasePathname) = False) Then
                ' A missing file is created already stamped with the current version, so the
                ' upgrade chain below finds nothing to do for it. If creation fails, the open ends
                ' here with the flag still False.
                RotationDatabaseCreate(RotationDatabasePathname, TempFlag)
                If (TempFlag = False) Then Exit Sub
            End If

            ' Validate the database
            Call DatabaseValidateProgramAndType(RotationDatabasePathname, ROTATION_DATABASE_PROGRAM_NAME, ROTATION_DATABASE_DATABASE_TYPE, TempFlag, 1)
            ' A failed program and type check ends the open before MdbDatabaseOpen runs. Past this
            ' point the file is opened, every missing table is created with the current schema,
            ' and only then is the stored version read.
            If (TempFlag = False) Then Exit Sub

            ' Open the database
            RotationDatabase = MdbDatabaseOpen(RotationDatabasePathname, OpenErrorFlag)

            ' Verify the tables
            DatabaseVerifyTables()

            ' Get the version number
            VersionNumber = MdbVersionTableGetVersion(RotationDatabase)

            ' Convert version 1 to 2
            If (VersionNumber = 1) Then
                ' Each upgrade block tests the version left by the block before it and ends by
                ' storing its own new number, so one open climbs through every step in order. For
                ' example, a file at 20 runs the blocks from 20-to-21 through 37-to-38 and skips
                ' the rest. Because the version is stored after each step, an interrupted upgrade
                ' resumes at the first step not yet recorded. New steps must go after the last
                ' block, with ROTATION_DATABASE_VERSION raised to match.
                TableFieldRename(RotationDatabase, TABLE_TIP_DATA,
                 TIP_DATA_PARTNER_ID_THIS_TIP_BLOB, "PartnerIndexThisTipBlob")
                VersionNumber = 2
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 2 to 3
            If (VersionNumber = 2) Then
                TableFieldAllowZeroLength(RotationDatabase, TABLE_DANCER,
                 "LastName", True)
                VersionNumber = 3
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 3 to 4
            If (VersionNumber = 3) Then
                ' Columns added by TableFieldNew reach only files being upgraded. Fresh files get
                ' the same columns from the CreateTable routines, so a column added in a step here
                ' also has to be added to the matching CreateTable routine.
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_SQUARE_NUMBER_FONT_BOLD_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_SQUARE_NUMBER_FONT_ITALIC_FLAG, DataTypeEnum.dbBoolean, 8, -1)

                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_NAME_NUMBER_FONT_BOLD_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_NAME_NUMBER_FONT_ITALIC_FLAG, DataTypeEnum.dbBoolean, 8, -1)

                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_NAME_ALTERNATE_PATTERN,
                 DataTypeEnum.dbInteger, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_SQUARE_ALTERNATE_PATTERN,
                 DataTypeEnum.dbInteger, 8, -1)

                TableFieldNew(RotationDatabase, TABLE_ROTATION,
                 ROTATION_SAVE_DANCER_ID, DataTypeEnum.dbLong, 8, -1)

                VersionNumber = 4
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 4 to 5
            If (VersionNumber = 4) Then
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_NAME_HEADER_VISIBLE_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                VersionNumber = 5
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 5 to 6
            If (VersionNumber = 5) Then
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_SQUARE_COLOR_SITOUT_BACKGROUND, DataTypeEnum.dbLong, 8, -1)
                VersionNumber = 6
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 6 to 7
            If (VersionNumber = 6) Then
                ' PreferredRole is added to the dancer table and to the rotation-dancer table in
                ' the same step, because rotation-dancer rows carry their own copy of the dancer's
                ' role fields.
                TableFieldNew(RotationDatabase, TABLE_DANCER,
                 DANCER_PREFERRED_ROLE, DataTypeEnum.dbInteger, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_ROT_DANCER,
                 ROT_DANCER_PREFERRED_ROLE, DataTypeEnum.dbInteger, 8, -1)
                VersionNumber = 7
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 7 to 8
            If (VersionNumber = 7) Then
                TableFieldNew(RotationDatabase, TABLE_TIP_DATA,
                 TIP_DATA_NUM_DANCERS_THIS_TIP, DataTypeEnum.dbInteger, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_NAME_TEXT_FONT_BOLD_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_NAME_TEXT_FONT_ITALIC_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_SQUARE_TEXT_FONT_BOLD_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_SQUARE_TEXT_FONT_ITALIC_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                VersionNumber = 8
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 8 to 9
            If (VersionNumber = 8) Then
                ' Incorrect use of Integer
                TableFieldDelete(RotationDatabase,
                 TABLE_TIP_DATA, TIP_DATA_PARTNER_ID_THIS_TIP_BLOB)
                ' The partner blob column is deleted and added again as LongBinary, which discards
                ' every stored partner blob. The statements below then set NumTips to 0 and empty
                ' the name-tip and tip-data tables, so no rotation keeps tip rows without their
                ' partner data.
                TableFieldNew(RotationDatabase, TABLE_TIP_DATA,
                 TIP_DATA_PARTNER_ID_THIS_TIP_BLOB, DataTypeEnum.dbLongBinary, 8, -1)

                ' Reset the tips
                SqlString = "UPDATE RotationTable SET NumTips = 0"
                Call SqlExecute(RotationDatabase, SqlString, 0)
                SqlString = "DELETE FROM NameTipRecTable"
                Call SqlExecute(RotationDatabase, SqlString, 0)
                SqlString = "DELETE FROM TipDataTable"
                Call SqlExecute(RotationDatabase, SqlString, 0)

                ' Upgrade
                VersionNumber = 9
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            'Convert version 9 to 10
            If (VersionNumber = 9) Then
                TableFieldNew(RotationDatabase, TABLE_TIP_DATA,
                 TIP_DATA_DANCER_ID_BLOB, DataTypeEnum.dbLongBinary, 8, -1)

                ' Upgrade
                VersionNumber = 10
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 10 to 11
            If (VersionNumber = 10) Then
                ' The old partner column of the name-tip table is renamed to the name
                ' NAME_TIP_REC_PARTNER_ID now holds. A rename keeps the values already stored in
                ' the column.
                TableFieldRename(RotationDatabase, TABLE_NAME_TIP_REC,
                 "PairedWithId", NAME_TIP_REC_PARTNER_ID)

                ' Upgrade
                VersionNumber = 11
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 11 to 12
            If (VersionNumber = 11) Then
                ' Both old flag columns are deleted before the new Integer style columns are
                ' added, so their stored values are not carried into the new columns.
                TableFieldDelete(RotationDatabase, TABLE_TIP_DISPLAY,
                 "NameSquareNotSqrFlag")
                TableFieldDelete(RotationDatabase, TABLE_TIP_DISPLAY,
                 "SquareSquareNotSqrFlag")

                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_NAME_SQUARE_STYLE, DataTypeEnum.dbInteger, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_SQUARE_SQUARE_STYLE, DataTypeEnum.dbInteger, 8, -1)

                ' Upgrade
                VersionNumber = 12
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 12 to 13
            If (VersionNumber = 12) Then
                ' These renames keep the stored values and change only the column names, to the
                ' ones the two constants now hold.
                TableFieldRename(RotationDatabase, TABLE_TIP_DISPLAY,
                 "NameCombineCouplesFlag", TIP_DISPLAY_NAME_COMBINE_SINGLES_FLAG)
                TableFieldRename(RotationDatabase, TABLE_TIP_DISPLAY,
                 "SquareCombineCouplesFlag", TIP_DISPLAY_SQUARE_COMBINE_SINGLES_FLAG)

                ' Upgrade
                VersionNumber = 13
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 13 to 14
            If (VersionNumber = 13) Then
                TableFieldNew(RotationDatabase, TABLE_ROTATION,
                 ROTATION_WEB_ROTATION_ID, DataTypeEnum.dbLong, 8, -1)
                ' Upgrade
                VersionNumber = 14
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 14 to 15
            If (VersionNumber = 14) Then
                TableFieldNew(RotationDatabase, TABLE_ROTATION,
                 ROTATION_SQUARE_N, DataTypeEnum.dbLong, 8, -1)
                ' Upgrade
                VersionNumber = 15
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 15 to 16
            If (VersionNumber = 15) Then
                TableFieldNew(RotationDatabase, TABLE_DANCER,
                 DANCER_PREFER_PARTNER_WITH_LIST, DataTypeEnum.dbText, 9, -1)
                TableFieldNew(RotationDatabase, TABLE_DANCER,
                 DANCER_DO_NOT_PARTNER_WITH_LIST, DataTypeEnum.dbText, 9, -1)
                ' Upgrade
                VersionNumber = 16
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 16 to 17
            If (VersionNumber = 16) Then
                TableFieldNew(RotationDatabase, TABLE_ROTATION,
                 ROTATION_WEB_PASSWORD, DataTypeEnum.dbText, 9, -1)
                ' Upgrade
                VersionNumber = 17
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 17 to 18
            If (VersionNumber = 17) Then
                TableFieldNew(RotationDatabase, TABLE_DANCER,
                  "ShortName", DataTypeEnum.dbText, 9, -1)
                TableFieldNew(RotationDatabase, TABLE_ROT_DANCER,
                  "ShortName", DataTypeEnum.dbText, 9, -1)

                ' This gives every existing row in both dancer tables a ShortName equal to its
                ' SingleName.
                SqlString = "UPDATE DancerTable SET ShortName = SingleName"
                Call SqlExecute(RotationDatabase, SqlString, 0)
                SqlString = "UPDATE RotDancerTable SET ShortName = SingleName"
                Call SqlExecute(RotationDatabase, SqlString, 0)

                ' Upgrade
                VersionNumber = 18
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 18 to 19
            If (VersionNumber = 18) Then
                TableFieldNew(RotationDatabase, TABLE_DANCER,
                 "GlobalId", DataTypeEnum.dbLong, 8, -1)
                ' Upgrade
                VersionNumber = 19
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 19 to 20
            If (VersionNumber = 19) Then
                ' The short-name switch for the dynamic table and both tip-display short-name
                ' flags are added together in one step.
                TableFieldNew(RotationDatabase, TABLE_DYNAMIC,
                 DYNAMIC_DISPLAY_SHORT_NAME_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_NAME_USE_SHORT_NAMES_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_SQUARE_USE_SHORT_NAMES_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                ' Upgrade
                VersionNumber = 20
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 20 to 21
            If (VersionNumber = 20) Then
                TableFieldNew(RotationDatabase, TABLE_GLOBAL,
                 "Tag", DataTypeEnum.dbText, 9, -1)
                ' Upgrade
                VersionNumber = 21
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 21 to 22
            If (VersionNumber = 21) Then
                TableFieldNew(RotationDatabase, TABLE_DANCER,
                 DANCER_PREFER_SQUARE_WITH_LIST, DataTypeEnum.dbText, 9, -1)
                TableFieldNew(RotationDatabase, TABLE_DANCER,
                 DANCER_DO_NOT_SQUARE_WITH_LIST, DataTypeEnum.dbText, 9, -1)

                ' Upgrade
                VersionNumber = 22
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)

                'If we don't add these fields we crash since
                ' that views fields that don't exist
                SqlString = "ALTER TABLE DancerTable ADD COLUMN PreferredPartnerList TEXT"
                Call SqlExecute(RotationDatabase, SqlString, 1)
                SqlString = "ALTER TABLE DancerTable ADD COLUMN AvoidPartnerList TEXT"
                Call SqlExecute(RotationDatabase, SqlString, 1)
            End If

            ' Convert version 22 to 23
            If (VersionNumber = 22) Then
                ' Upgrade
                VersionNumber = 23
                ' This step and the 35-to-36 step change no columns. They only advance the stored
                ' version.
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 23 to 24
            If (VersionNumber = 23) Then
                TableFieldNew(RotationDatabase, TABLE_DYNAMIC,
                 DYNAMIC_DISPLAY_FIRST_NAME_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_DYNAMIC,
                 DYNAMIC_DISPLAY_LAST_NAME_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                ' Upgrade
                VersionNumber = 24
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 24 to 25
            If (VersionNumber = 24) Then
                TableFieldNew(RotationDatabase, TABLE_GLOBAL,
                 GLOBAL_GROUP_MASK, DataTypeEnum.dbLong, 8, -1)
                ' The two deleted flag columns make way for the GroupMask column added just above.
                TableFieldDelete(RotationDatabase, TABLE_GLOBAL, "AaceFlag")
                TableFieldDelete(RotationDatabase, TABLE_GLOBAL, "DddbFlag")
                ' Upgrade
                VersionNumber = 25
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 25 to 26
            If (VersionNumber = 25) Then
                ' This adds the column that MeUpdateThisDatabaseTlm writes. Files older than this
                ' step can only be stamped after it runs, which is one reason the stamp call comes
                ' after the upgrade chain.
                TableFieldNew(RotationDatabase, TABLE_MISC,
                 MISC_TLM_THIS_DATABASE, DataTypeEnum.dbDate, 8, -1)
                ' Upgrade
                VersionNumber = 26
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 26 to 27
            If (VersionNumber = 26) Then
                TableFieldNew(RotationDatabase, TABLE_GLOBAL,
                 GLOBAL_COUNTRY_ID, DataTypeEnum.dbLong, 8, -1)
                TableFieldNew(RotationDatabase, TABLE_GLOBAL,
                 GLOBAL_STATE_ID, DataTypeEnum.dbLong, 8, -1)
                ' Upgrade
                VersionNumber = 27
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 27 to 28
            If (VersionNumber = 27) Then
                ' The country and state tables are dropped and rebuilt by the same routines
                ' DatabaseVerifyTables uses. After this step both tables hold the built-in seed
                ' lists, and any rows added or edited in them earlier are gone.
                TableDelete(RotationDatabase, TABLE_COUNTRY)
                TableDelete(RotationDatabase, TABLE_STATE)
                CreateTableCountry()
                CreateTableState()
                ' Upgrade
                VersionNumber = 28
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 28 to 29
            If (VersionNumber = 28) Then
                TableFieldNew(RotationDatabase, TABLE_DANCER,
                 DANCER_VACCINATED_FLAG, DataTypeEnum.dbBoolean, 0, -1)
                ' Upgrade
                VersionNumber = 29
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 29 to 30
            If (VersionNumber = 29) Then
                TableFieldNew(RotationDatabase, TABLE_DYNAMIC,
                 DYNAMIC_DISPLAY_VACCINATED_FLAG, DataTypeEnum.dbBoolean, 8, -1)
                ' Upgrade
                VersionNumber = 30
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 30 to 31
            If (VersionNumber = 30) Then
                TableFieldNew(RotationDatabase, TABLE_TIP_DISPLAY,
                 TIP_DISPLAY_NAME_OUT_INDICATOR, DataTypeEnum.dbLong, 0, -1)
                ' Upgrade
                VersionNumber = 31
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 31 to 32
            If (VersionNumber = 31) Then
                TableFieldNew(RotationDatabase, TABLE_BARCODE_CONFIGURATION,
                 BARCODE_CONFIGURATION_PAD_THREE, DataTypeEnum.dbLong, 0, -1)
                TableFieldNew(RotationDatabase, TABLE_BARCODE_CONFIGURATION,
                 BARCODE_CONFIGURATION_FONT_FOR_EXTRA_LINE, DataTypeEnum.dbText, 9, -1)
                TableFieldNew(RotationDatabase, TABLE_BARCODE_CONFIGURATION,
                 BARCODE_CONFIGURATION_COLOR_FOR_NAME, DataTypeEnum.dbLong, 0, -1)
                TableFieldNew(RotationDatabase, TABLE_BARCODE_CONFIGURATION,
                 BARCODE_CONFIGURATION_COLOR_FOR_ID, DataTypeEnum.dbLong, 0, -1)
                TableFieldNew(RotationDatabase, TABLE_BARCODE_CONFIGURATION,
                 BARCODE_CONFIGURATION_COLOR_FOR_EXTRA_LINE, DataTypeEnum.dbLong, 0, -1)
                ' Upgrade
                VersionNumber = 32
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 32 to 33
            If (VersionNumber = 32) Then
                TableFieldNew(RotationDatabase, TABLE_ROTATION,
                 ROTATION_SHOW_PAID_FLAG, DataTypeEnum.dbBoolean, 0, -1)
                TableFieldNew(RotationDatabase, TABLE_ROTATION,
                 ROTATION_SHOW_VACCINATED_FLAG, DataTypeEnum.dbBoolean, 0, -1)
                ' Upgrade
                VersionNumber = 33
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 33 to 34
            If (VersionNumber = 33) Then
                TableFieldNew(RotationDatabase, TABLE_ROTATION,
                 ROTATION_SHOW_STAR_TIPS_FLAG, DataTypeEnum.dbBoolean, 0, -1)
                ' Upgrade
                VersionNumber = 34
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 34 to 35
            If (VersionNumber = 34) Then
                ' Star tip C is added as a caption column on the rotation table and as a
                ' per-dancer flag on the rotation-dancer table, matching the existing A and B
                ' columns.
                TableFieldNew(RotationDatabase, TABLE_ROTATION,
                 ROTATION_STAR_TIP_C_TEXT, DataTypeEnum.dbText, 9, -1)
                TableFieldNew(RotationDatabase, TABLE_ROT_DANCER,
                 ROT_DANCER_DANCES_STAR_TIP_C, DataTypeEnum.dbBoolean, 0, -1)
                ' Upgrade
                VersionNumber = 35
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 35 to 36
            If (VersionNumber = 35) Then
                ' Upgrade
                VersionNumber = 36
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 36 to 37
            If (VersionNumber = 36) Then
                TableFieldNew(RotationDatabase, TABLE_BARCODE_CONFIGURATION,
                 BARCODE_CONFIGURATION_BARCODE_HEIGHT, DataTypeEnum.dbLong, 0, -1)
                ' Upgrade
                VersionNumber = 37
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            ' Convert version 37 to 38
            If (VersionNumber = 37) Then
                ' The last step stores ROTATION_DATABASE_VERSION rather than a literal. If that
                ' constant were raised without a new block after this one, files at 37 would be
                ' stamped with the new number without its changes.
                TableFieldNew(RotationDatabase, TABLE_ROT_DANCER,
                 "FirstName", DataTypeEnum.dbText, 9, -1)
                TableFieldNew(RotationDatabase, TABLE_ROT_DANCER,
                 "LastName", DataTypeEnum.dbText, 9, -1)
                ' Upgrade
                VersionNumber = ROTATION_DATABASE_VERSION
                Call MdbVersionTablePutVersion(RotationDatabase, VersionNumber)
            End If

            '------------------------------------------------------------
            ' Version sanity check
            '------------------------------------------------------------
            If (VersionNumber <> ROTATION_DATABASE_VERSION) Then
                ' This is reached when the chain did not end at ROTATION_DATABASE_VERSION, for
                ' example with a stored version of 40, where no block matches. The message only
                ' warns: the open carries on and still sets the open flag.
                SqlString = "Incorrect  database version" & vbCrLf & vbCrLf &
                   "Version = " & VersionNumber & vbCrLf & vbCrLf &
                   "Should be = " & ROTATION_DATABASE_VERSION
                MyMsgBoxExclamation(SqlString)
            End If

            ' Update
            frmMain.UpdateLabelRotationDatabase()
            ' MeUpdateThisDatabaseTlm writes a column the 25-to-26 step adds, and the country and
            ' state lists read tables the 27-to-28 step rebuilds. These calls must therefore stay
            ' after the upgrade chain.
            GlobalIdListUpdate()
            MeUpdateThisDatabaseTlm()

            CountryListRead()
            StateListRead()

            ' Removing illegal records
            SqlString = "DELETE FROM BefGenTipTable WHERE RotationId NOT IN " &
             "(SELECT DISTINCT(RotationId) FROM RotationTable)"
            ' A before-generation tip row with RotationId 12 is deleted here when no RotationTable
            ' row has RotationId 12. DISTINCT does not change the result of NOT IN.
            Call SqlExecute(RotationDatabase, SqlString, 0)

            ' The database is open for business
            RotationDatabaseIsOpenFlag = True

        Catch Ex As Exception
            ' Any exception, including one raised inside an upgrade step, is reported and leaves
            ' the flag False. Steps whose version was already stored stay applied.
            Call ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the time-last-modified stamp first, because MeUpdateThisDatabaseTlm needs the handle
    ''' while it is still open. It then closes the database and clears the open flag.
    ''' </summary>
    Public Sub RotationDatabaseClose()

        ' Respond
        Call MeUpdateThisDatabaseTlm()

        ' The database is closed
        Call MdbDatabaseClose(RotationDatabase)
        RotationDatabaseIsOpenFlag = False

    End Sub

    ''' <summary>
    ''' Creates a blank file at DatabasePathname that holds only the version table, stamped with
    ''' ROTATION_DATABASE_VERSION and this program's name and type, then closes it again. The caller
    ''' reopens the file, and DatabaseVerifyTables adds every table. SuccessFlag ends True only when
    ''' every step completed without an exception.
    ''' </summary>
    Private Sub RotationDatabaseCreate(ByVal DatabasePathname As String,
      ByRef SuccessFlag As Boolean)
        '-----------------------------------------------------------
        ' Creates the database
        '-----------------------------------------------------------

        Dim OpenErrorFlag As Boolean

        Try
            SuccessFlag = False

            ' Make sure we can create the database
            If (FileCanBeCreated(DatabasePathname) = False) Then Exit Sub

            ' Create the database
            RotationDatabase = MdbDatabaseCreate(DatabasePathname, OpenErrorFlag, "")
            ' On a failed create SuccessFlag stays False and the caller stops opening.
            If (OpenErrorFlag = True) Then Exit Sub

            ' Create the version table and set the current version
            MdbVersionTableCreate(RotationDatabase, ROTATION_DATABASE_VERSION,
             ROTATION_DATABASE_PROGRAM_NAME, ROTATION_DATABASE_DATABASE_TYPE)

            ' The file is closed here because RotationDatabaseOpen validates it by path and then
            ' opens it itself.
            Call MdbDatabaseClose(RotationDatabase)
            SuccessFlag = True

        Catch Ex As Exception
            Call ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Open and Close Database

#Region "Verify Tables"

    ''' <summary>
    ''' Creates each of the 21 tables that is missing, using the current schema. Tables that already
    ''' exist are not checked for missing columns; the upgrade steps handle those. A single Try
    ''' covers every check, so an exception stops the checks that remain.
    ''' </summary>
    Private Sub DatabaseVerifyTables()
        '-----------------------------------------------------------
        ' Make sure all tables exist
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            If (TableExists(RotationDatabase, TABLE_DANCER) = False) Then Call CreateTableDancer()
            ' Only a missing country or state table is seeded here. An existing one keeps its
            ' rows.
            If (TableExists(RotationDatabase, TABLE_COUNTRY) = False) Then Call CreateTableCountry()
            If (TableExists(RotationDatabase, TABLE_STATE) = False) Then Call CreateTableState()
            If (TableExists(RotationDatabase, TABLE_ROTATION) = False) Then Call CreateTableRotation()
            If (TableExists(RotationDatabase, TABLE_NAME_TIP_REC) = False) Then Call CreateTableNameTipRec()
            If (TableExists(RotationDatabase, TABLE_ROT_DANCER) = False) Then Call CreateTableRotDancer()
            If (TableExists(RotationDatabase, TABLE_TIP_DATA) = False) Then Call CreateTableTipData()
            If (TableExists(RotationDatabase, TABLE_TIP_DISPLAY) = False) Then Call CreateTableTipDisplay()
            If (TableExists(RotationDatabase, TABLE_DYNAMIC) = False) Then Call CreateTableDynamic()
            If (TableExists(RotationDatabase, TABLE_OPEN_TIP_TEXT) = False) Then Call CreateTableOpenTipText()
            If (TableExists(RotationDatabase, TABLE_GENRE_FLAG) = False) Then Call CreateTableGenreFlag()
            If (TableExists(RotationDatabase, TABLE_SCAN) = False) Then Call CreateTableScan()
            If (TableExists(RotationDatabase, TABLE_REQUESTED_OUT) = False) Then Call CreateTableRequestedOut()
            If (TableExists(RotationDatabase, TABLE_GLOBAL) = False) Then Call CreateTableGlobal()
            If (TableExists(RotationDatabase, TABLE_BEF_GEN_TIP) = False) Then Call CreateTableBefGenTip()
            If (TableExists(RotationDatabase, TABLE_BEF_GEN_FLAGS) = False) Then Call CreateTableBefGenFlags()
            If (TableExists(RotationDatabase, TABLE_BARCODE_CONFIGURATION) = False) Then Call CreateTableBarcodeConfiguration()
            If (TableExists(RotationDatabase, TABLE_MISC) = False) Then Call CreateTableMisc()
            If (TableExists(RotationDatabase, TABLE_MASTER) = False) Then Call CreateTableMaster()
            If (TableExists(RotationDatabase, TABLE_SLAVE) = False) Then Call CreateTableSlave()
            If (TableExists(RotationDatabase, TABLE_SHARED) = False) Then Call CreateTableShared()

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the dancer table with clsTableCreator: TableOpen, one primary key, the fields, then
    ''' TableClose. Its columns must equal what an older file reaches after every upgrade step,
    ''' since the same code reads both kinds of file.
    ''' </summary>
    Private Sub CreateTableDancer()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_DANCER, False)

            T.AddPrimaryKey("DancerId", 0)
            T.AddField("PartnerDancerId", TcDataType.Long, 0, -1)
            T.AddField("FirstName", TcDataType.Text, 0, -1)
            T.AddField("LastName", TcDataType.Text, 1, -1)
            T.AddField("Role", TcDataType.Integer, 0, -1)
            T.AddField("PreferredRole", TcDataType.Integer, 0, -1)
            T.AddField("CoupleName", TcDataType.Text, 1, -1)
            T.AddField("SingleName", TcDataType.Text, 1, -1)
            T.AddField("ShortName", TcDataType.Text, 1, -1)
            T.AddField("WillDanceWithSingle", TcDataType.Boolean, 0, -1)
            T.AddField("Category", TcDataType.Integer, 0, -1)
            T.AddField("AttributeMask", TcDataType.Integer, 0, -1)
            T.AddField(DANCER_FLAGS_STRING, TcDataType.Text, 1, -1)
            T.AddField("Tag", TcDataType.Text, 1, -1)
            T.AddField("Notes", TcDataType.Memo, 1, -1)
            T.AddField(DANCER_PHONE1, TcDataType.Text, 1, -1)
            T.AddField(DANCER_PHONE2, TcDataType.Text, 1, -1)
            T.AddField(DANCER_PHONE1_TYPE, TcDataType.Integer, 0, -1)
            T.AddField(DANCER_PHONE2_TYPE, TcDataType.Integer, 0, -1)
            T.AddField(DANCER_EMAIL1, TcDataType.Text, 1, -1)
            T.AddField(DANCER_EMAIL2, TcDataType.Text, 1, -1)
            T.AddField(DANCER_EMAIL1_TYPE, TcDataType.Integer, 0, -1)
            T.AddField(DANCER_EMAIL2_TYPE, TcDataType.Integer, 0, -1)
            T.AddField(DANCER_ADDRESS, TcDataType.Memo, 1, -1)
            T.AddField(DANCER_POSTAL_CODE, TcDataType.Text, 1, -1)
            T.AddField(DANCER_CITY, TcDataType.Text, 1, -1)
            T.AddField("StateId", TcDataType.Long, 0, -1)
            T.AddField("CountryId", TcDataType.Long, 0, -1)
            T.AddField("TLM", TcDataType.Date, 0, -1)
            T.AddField("GlobalId", TcDataType.Long, 0, -1)
            T.AddField(DANCER_PREFER_PARTNER_WITH_LIST, TcDataType.Text, 1, -1)
            T.AddField(DANCER_DO_NOT_PARTNER_WITH_LIST, TcDataType.Text, 1, -1)
            T.AddField(DANCER_PREFER_SQUARE_WITH_LIST, TcDataType.Text, 1, -1)
            T.AddField(DANCER_DO_NOT_SQUARE_WITH_LIST, TcDataType.Text, 1, -1)
            T.AddField(DANCER_VACCINATED_FLAG, TcDataType.Boolean, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the country table and fills it. Every row gets an explicit CountryId and a LastUsed
    ''' time taken at its insert. The 27-to-28 upgrade step also calls this after dropping the old
    ''' table.
    ''' </summary>
    Private Sub CreateTableCountry()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim LRs As dao.Recordset
        Dim ExceptionValue As String
        Dim EmptyFlag As Boolean

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_COUNTRY, False)

            T.AddPrimaryKey("CountryId", 0)
            T.AddField(COUNTRY_COUNTRY_NAME, TcDataType.Text, 0, -1)
            T.AddField(COUNTRY_COUNTRY_CODE, TcDataType.Text, 1, -1)
            T.AddField(COUNTRY_LAST_USED, TcDataType.Date, 0, -1)

            T.TableClose()
            T = Nothing

            ' Initialize the table
            LRs = RecordsetOpenTable(RotationDatabase, TABLE_COUNTRY, EmptyFlag, 0)
            ' Rows are added one at a time through CountryAdd on a table recordset. The last
            ' argument is the id that StateAdd's first argument refers to, for example 3 for
            ' "Canada".
            CountryAdd(LRs, "Australia", "AS", 2)
            CountryAdd(LRs, "Austria", "AT", 18)
            CountryAdd(LRs, "Barbados", "BB", 90)
            CountryAdd(LRs, "Belarus", "BY", 40)
            CountryAdd(LRs, "Belgium", "BE", 14)
            CountryAdd(LRs, "Belize", "BZ", 45)
            CountryAdd(LRs, "Bolivia", "BO", 43)
            CountryAdd(LRs, "Brazil", "BR", 46)
            CountryAdd(LRs, "Cameroon", "CM", 80)
            CountryAdd(LRs, "Canada", "CA", 3)
            CountryAdd(LRs, "China", "CN", 72)
            CountryAdd(LRs, "Colombia", "CO", 29)
            CountryAdd(LRs, "Costa Rica", "CR", 47)
            CountryAdd(LRs, "Côte d'Ivoire", "CI", 51)
            CountryAdd(LRs, "Cuba", "CU", 48)
            CountryAdd(LRs, "Czech Republic", "CZ", 7)
            CountryAdd(LRs, "D.R. Congo", "CD", 41)
            CountryAdd(LRs, "Denmark", "DK", 8)
            CountryAdd(LRs, "Dominican Republic", "DO", 49)
            CountryAdd(LRs, "Dubai", "ED", 42)
            CountryAdd(LRs, "Ecuador", "EC", 32)
            CountryAdd(LRs, "Fiji", "FJ", 74)
            CountryAdd(LRs, "Finland", "FI", 16)
            CountryAdd(LRs, "France", "FR", 9)
            CountryAdd(LRs, "Germany", "DE", 4)
            CountryAdd(LRs, "Ghana", "GH", 50)
            CountryAdd(LRs, "Grenada", "GD", 28)
            CountryAdd(LRs, "Guatemala", "GT", 64)
            CountryAdd(LRs, "Haiti", "HT", 70)
            CountryAdd(LRs, "Honduras", "HN", 62)
            CountryAdd(LRs, "Hungary", "HU", 66)
            CountryAdd(LRs, "Iceland", "IS", 34)
            CountryAdd(LRs, "India", "IN", 78)
            CountryAdd(LRs, "Ireland", "IE", 61)
            CountryAdd(LRs, "Italy", "IT", 20)
            CountryAdd(LRs, "Jamaica", "JM", 52)
            CountryAdd(LRs, "Japan", "JP", 5)
            CountryAdd(LRs, "Latvia", "LV", 38)
            CountryAdd(LRs, "Lebanon", "LB", 65)
            CountryAdd(LRs, "Liberia", "LR", 67)
            CountryAdd(LRs, "Liechtenstein", "LI", 69)
            CountryAdd(LRs, "Lithuania", "LT", 79)
            CountryAdd(LRs, "Madagascar", "MG", 31)
            CountryAdd(LRs, "Malaysia", "MY", 89)
            CountryAdd(LRs, "Martinique", "MQ", 27)
            CountryAdd(LRs, "Mexico", "MX", 30)
            CountryAdd(LRs, "Netherlands", "NL", 10)
            CountryAdd(LRs, "New Zealand", "NZ", 13)
            CountryAdd(LRs, "Nicaragua", "NI", 53)
            CountryAdd(LRs, "Nigeria", "NG", 87)
            CountryAdd(LRs, "Norway", "NO", 17)
            CountryAdd(LRs, "Panama", "PA", 24)
            CountryAdd(LRs, "Papua New Guinea", "PG", 73)
            CountryAdd(LRs, "Peru", "PE", 54)
            CountryAdd(LRs, "Philippines", "PH", 21)
            CountryAdd(LRs, "Poland", "PL", 25)
            CountryAdd(LRs, "Portugal", "PT", 71)
            CountryAdd(LRs, "Puerto Rico", "PR", 22)
            CountryAdd(LRs, "Republic of Indonesia", "ID", 44)
            CountryAdd(LRs, "Republic of Trinidad and Tobago", "TT", 58)
            CountryAdd(LRs, "Republic of Vanuatu", "VU", 55)
            CountryAdd(LRs, "Russia", "RU", 33)
            CountryAdd(LRs, "Saint Lucia", "LC", 56)
            CountryAdd(LRs, "São Tomé and Príncipe", "ST", 35)
            CountryAdd(LRs, "Saudi Arabia", "SA", 37)
            CountryAdd(LRs, "Scotland", "GB-SCT", 82)
            CountryAdd(LRs, "Sierra Leone", "SL", 68)
            CountryAdd(LRs, "Slovakia", "SK", 11)
            CountryAdd(LRs, "Solomon Islands", "SB", 77)
            CountryAdd(LRs, "South Africa", "ZA", 86)
            CountryAdd(LRs, "South Korea", "KR", 76)
            CountryAdd(LRs, "Spain", "ES", 23)
            CountryAdd(LRs, "Sri Lanka", "LK", 85)
            CountryAdd(LRs, "Sweden", "SE", 6)
            CountryAdd(LRs, "Switzerland", "CH", 15)
            CountryAdd(LRs, "Taiwan", "TW", 19)
            CountryAdd(LRs, "Tanzania", "TZ", 57)
            CountryAdd(LRs, "Thailand", "TH", 81)
            CountryAdd(LRs, "Turkey", "TR", 36)
            CountryAdd(LRs, "Uganda", "UG", 59)
            CountryAdd(LRs, "Ukraine", "UA", 39)
            CountryAdd(LRs, "United Arab Emirates", "AE", 83)
            CountryAdd(LRs, "United Kingdom", "UK", 12)
            CountryAdd(LRs, "US Virgin Islands", "VI", 84)
            CountryAdd(LRs, "USA", "US", 1)
            CountryAdd(LRs, "Venezuela", "VE", 26)
            CountryAdd(LRs, "Vietnam", "VN", 60)
            CountryAdd(LRs, "Wales", "GB-WLS", 75)
            Call RecordsetClose(LRs)

            ' DoEvents lets the application handle pending window messages after the long run of
            ' inserts.
            Call DoEvents()

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the state table and fills it with states for country ids 1, 2, 3, 4 and 12, which
    ''' CreateTableCountry gives to "USA", "Australia", "Canada", "Germany" and "United Kingdom".
    ''' State ids are explicit and not grouped by country: "District of Columbia" has 69, the
    ''' Australian rows run from 61 to 68, and two Canadian rows have 86 and 87.
    ''' </summary>
    Private Sub CreateTableState()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim LRs As dao.Recordset
        Dim ExceptionValue As String
        Dim EmptyFlag As Boolean

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_STATE, False)

            T.AddPrimaryKey(STATE_STATE_ID, 0)
            T.AddField(STATE_STATE_NAME, TcDataType.Text, 0, -1)
            T.AddField(STATE_STATE_ABBREVIATION, TcDataType.Text, 0, -1)
            T.AddField(STATE_COUNTRY_ID, TcDataType.Long, 0, -1)

            T.TableClose()
            T = Nothing

            ' Initialize the table
            LRs = RecordsetOpenTable(RotationDatabase, TABLE_STATE, EmptyFlag, 0)
            ' StateAdd takes its arguments as country id, name, abbreviation, then state id.
            ' CountryAdd puts its id last instead.
            StateAdd(LRs, 1, "Alabama", "AL", 1)
            StateAdd(LRs, 1, "Alaska", "AK", 2)
            StateAdd(LRs, 1, "Arizona", "AZ", 3)
            StateAdd(LRs, 1, "Arkansas", "AR", 4)
            StateAdd(LRs, 1, "California", "CA", 5)
            StateAdd(LRs, 1, "Colorado", "CO", 6)
            StateAdd(LRs, 1, "Connecticut", "CT", 7)
            StateAdd(LRs, 1, "Delaware", "DE", 8)
            StateAdd(LRs, 1, "District of Columbia", "DC", 69)
            StateAdd(LRs, 1, "Florida", "FL", 9)
            StateAdd(LRs, 1, "Georgia", "GA", 10)
            StateAdd(LRs, 1, "Hawaii", "HI", 11)
            StateAdd(LRs, 1, "Idaho", "ID", 12)
            StateAdd(LRs, 1, "Illinois", "IL", 13)
            StateAdd(LRs, 1, "Indiana", "IN", 14)
            StateAdd(LRs, 1, "Iowa", "IA", 15)
            StateAdd(LRs, 1, "Kansas", "KS", 16)
            StateAdd(LRs, 1, "Kentucky", "KY", 17)
            StateAdd(LRs, 1, "Louisiana", "LA", 18)
            StateAdd(LRs, 1, "Maine", "ME", 19)
            StateAdd(LRs, 1, "Maryland", "MD", 20)
            StateAdd(LRs, 1, "Massachusetts", "MA", 21)
            StateAdd(LRs, 1, "Michigan", "MI", 22)
            StateAdd(LRs, 1, "Minnesota", "MN", 23)
            StateAdd(LRs, 1, "Mississippi", "MS", 24)
            StateAdd(LRs, 1, "Missouri", "MO", 25)
            StateAdd(LRs, 1, "Montana", "MT", 26)
            StateAdd(LRs, 1, "Nebraska", "NE", 27)
            StateAdd(LRs, 1, "Nevada", "NV", 28)
            StateAdd(LRs, 1, "New Hampshire", "NH", 29)
            StateAdd(LRs, 1, "New Jersey", "NJ", 30)
            StateAdd(LRs, 1, "New Mexico", "NM", 31)
            StateAdd(LRs, 1, "New York", "NY", 32)
            StateAdd(LRs, 1, "North Carolina", "NC", 33)
            StateAdd(LRs, 1, "North Dakota", "ND", 34)
            StateAdd(LRs, 1, "Ohio", "OH", 35)
            StateAdd(LRs, 1, "Oklahoma", "OK", 36)
            StateAdd(LRs, 1, "Oregon", "OR", 37)
            StateAdd(LRs, 1, "Pennsylvania", "PA", 38)
            StateAdd(LRs, 1, "Rhode Island", "RI", 39)
            StateAdd(LRs, 1, "South Carolina", "SC", 40)
            StateAdd(LRs, 1, "South Dakota", "SD", 41)
            StateAdd(LRs, 1, "Tennessee", "TN", 42)
            StateAdd(LRs, 1, "Texas", "TX", 43)
            StateAdd(LRs, 1, "Utah", "UT", 44)
            StateAdd(LRs, 1, "Vermont", "VT", 45)
            StateAdd(LRs, 1, "Virginia", "VA", 46)
            StateAdd(LRs, 1, "Washington", "WA", 47)
            StateAdd(LRs, 1, "West Virginia", "WV", 48)
            StateAdd(LRs, 1, "Wisconsin", "WI", 49)
            StateAdd(LRs, 1, "Wyoming", "WY", 50)
            StateAdd(LRs, 2, "Australian Capital Territory", "A.C.T.", 68)
            StateAdd(LRs, 2, "New South Wales", "N.S.W.", 65)
            StateAdd(LRs, 2, "Northern Territory", "N.T.", 67)
            StateAdd(LRs, 2, "Queensland", "QLD", 66)
            StateAdd(LRs, 2, "South Australia", "S.A.", 62)
            StateAdd(LRs, 2, "Tasmania", "TAS", 63)
            StateAdd(LRs, 2, "Victoria", "VIC", 64)
            StateAdd(LRs, 2, "Western Australia", "W.A.", 61)
            StateAdd(LRs, 3, "Alberta", "AB", 51)
            StateAdd(LRs, 3, "British Columbia", "BC", 52)
            StateAdd(LRs, 3, "Manitoba", "MB", 53)
            StateAdd(LRs, 3, "New Brunswick", "NB", 54)
            StateAdd(LRs, 3, "Newfoundland", "NF", 55)
            StateAdd(LRs, 3, "Northwest Territories", "NT", 86)
            StateAdd(LRs, 3, "Nova Scotia", "NS", 56)
            StateAdd(LRs, 3, "Ontario", "ON", 57)
            StateAdd(LRs, 3, "Prince Edward Island", "PE", 58)
            StateAdd(LRs, 3, "Quebec", "QC", 59)
            StateAdd(LRs, 3, "Saskatchewan", "SK", 60)
            StateAdd(LRs, 3, "Yukon Territory", "YT", 87)
            StateAdd(LRs, 4, "Baden-Württemberg", "BW", 70)
            StateAdd(LRs, 4, "Bayern", "BY", 71)
            StateAdd(LRs, 4, "Berlin", "BE", 72)
            StateAdd(LRs, 4, "Brandenburg", "BB", 73)
            StateAdd(LRs, 4, "Bremen", "HB", 74)
            StateAdd(LRs, 4, "Hamburg", "HH", 75)
            StateAdd(LRs, 4, "Hessen", "HE", 76)
            StateAdd(LRs, 4, "Mecklenburg-Vorpommern", "MV", 77)
            StateAdd(LRs, 4, "Niedersachsen", "NI", 78)
            StateAdd(LRs, 4, "Nordrhein-Westfalen", "NW", 79)
            StateAdd(LRs, 4, "Rheinland-Pfalz", "RP", 80)
            StateAdd(LRs, 4, "Saarland", "SL", 81)
            StateAdd(LRs, 4, "Sachsen", "SN", 82)
            StateAdd(LRs, 4, "Sachsen-Anhalt", "ST", 83)
            StateAdd(LRs, 4, "Schleswig-Holstein", "SH", 84)
            StateAdd(LRs, 4, "Thüringen", "TH", 85)
            StateAdd(LRs, 12, "England", "ENG", 88)
            StateAdd(LRs, 12, "Northern Ireland", "NIR", 91)
            StateAdd(LRs, 12, "Scotland", "SCT", 89)
            StateAdd(LRs, 12, "Wales", "WAL", 90)
            Call RecordsetClose(LRs)

            Call DoEvents()

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the rotation table with every column the upgrade steps add to older files, plus the
    ''' tip-offset, count, flag and star-tip columns used from the start.
    ''' </summary>
    Private Sub CreateTableRotation()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_ROTATION, False)

            ' The key is RotationId. The clone routine reads back each new key as the table's last
            ' auto-increment value through DbLastAutoIncrementValue.
            T.AddPrimaryKey("RotationId", 0)
            T.AddField("Description", TcDataType.Text, 1, -1)
            T.AddField(ROTATION_TIP_OFFSET, TcDataType.Long, 0, -1)
            T.AddField(ROTATION_NUM_DANCERS, TcDataType.Long, 0, -1)
            T.AddField(ROTATION_NUM_TIPS, TcDataType.Long, 0, -1)
            T.AddField("StudentsMustDanceFlag", TcDataType.Boolean, 0, -1)
            T.AddField("StudentsEvenDistributionFlag", TcDataType.Boolean, 0, -1)
            T.AddField("AngelsWillSitoutFlag", TcDataType.Boolean, 0, -1)
            T.AddField("AngelsEvenDistributionFlag", TcDataType.Boolean, 0, -1)
            T.AddField(ROTATION_SHOW_PAID_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(ROTATION_SHOW_STAR_TIPS_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(ROTATION_SHOW_VACCINATED_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField("SetFourCouplesOutFlag", TcDataType.Boolean, 0, -1)
            T.AddField(ROTATION_LIMIT_SQUARES_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(ROTATION_LIMIT_SQUARES_VAL, TcDataType.Long, 0, -1)
            T.AddField(ROTATION_SQUARE_N, TcDataType.Long, 0, -1)
            T.AddField(ROTATION_STAR_TIP_A_TEXT, TcDataType.Text, 1, -1)
            T.AddField(ROTATION_STAR_TIP_B_TEXT, TcDataType.Text, 1, -1)
            T.AddField(ROTATION_STAR_TIP_C_TEXT, TcDataType.Text, 1, -1)
            T.AddField(ROTATION_SAVE_DANCER_ID, TcDataType.Long, 0, -1)
            T.AddField(ROTATION_WEB_ROTATION_ID, TcDataType.Long, 0, -1)
            T.AddField("TLM", TcDataType.Date, 0, -1)
            T.AddField(ROTATION_WEB_PASSWORD, TcDataType.Text, 1, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the name-tip table. RotationCloneByRotationId copies its rows for a rotation, and
    ''' RotationDeleteByRotationId deletes them by RotationId.
    ''' </summary>
    Private Sub CreateTableNameTipRec()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_NAME_TIP_REC, False)

            T.AddPrimaryKey(NAME_TIP_REC_NAME_TIP_REC_ID, 0)
            T.AddField("RotationId", TcDataType.Long, 0, -1)
            T.AddField("DancerId", TcDataType.Long, 0, -1)
            T.AddField("TipNumber", TcDataType.Long, 0, -1)
            T.AddField(NAME_TIP_REC_SQUARE, TcDataType.Integer, 0, -1)
            T.AddField(NAME_TIP_REC_PARTNER_ID, TcDataType.Long, 0, -1)
            T.AddField("Role", TcDataType.Integer, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the rotation-dancer table, which holds a per-rotation copy of the dancer name, role,
    ''' category and star-tip fields. The clone routine copies its rows whole through
    ''' RotDancerRecordFromRecordSet and RotDancerRecWrite.
    ''' </summary>
    Private Sub CreateTableRotDancer()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_ROT_DANCER, False)

            T.AddPrimaryKey(ROT_DANCER_ROT_DANCER_ID, 0)
            T.AddField("RotationId", TcDataType.Long, 0, -1)
            T.AddField("DancerId", TcDataType.Long, 0, -1)
            T.AddField("Status", TcDataType.Integer, 0, -1)
            T.AddField("PartnerDancerId", TcDataType.Long, 0, -1)
            T.AddField("CoupleName", TcDataType.Text, 1, -1)
            T.AddField("SingleName", TcDataType.Text, 1, -1)
            T.AddField("ShortName", TcDataType.Text, 1, -1)
            T.AddField("FirstName", TcDataType.Text, 1, -1)
            T.AddField("LastName", TcDataType.Text, 1, -1)
            T.AddField("WillDanceWithSingle", TcDataType.Boolean, 0, -1)
            T.AddField("Tag", TcDataType.Text, 1, -1)
            T.AddField(ROT_DANCER_DANCES_STAR_TIP_A, TcDataType.Boolean, 0, -1)
            T.AddField(ROT_DANCER_DANCES_STAR_TIP_B, TcDataType.Boolean, 0, -1)
            T.AddField(ROT_DANCER_DANCES_STAR_TIP_C, TcDataType.Boolean, 0, -1)
            T.AddField(ROT_DANCER_PAID_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField("Category", TcDataType.Integer, 0, -1)
            T.AddField("Role", TcDataType.Integer, 0, -1)
            T.AddField("PreferredRole", TcDataType.Integer, 0, -1)
            T.AddField("AttributeMask", TcDataType.Integer, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the tip data table. RotationId and TipNumber tie each row to one tip of one
    ''' rotation, and the four LongBinary columns hold the blobs that the clone routine copies.
    ''' </summary>
    Private Sub CreateTableTipData()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_TIP_DATA, False)

            T.AddPrimaryKey(TIP_DATA_TIP_DATA_ID, 0)
            T.AddField("RotationId", TcDataType.Long, 0, -1)
            T.AddField("TipNumber", TcDataType.Long, 0, -1)
            T.AddField(TIP_DATA_GENERATION_DATE_TIME, TcDataType.Date, 0, -1)
            T.AddField(TIP_DATA_TIP_FLAGS_MASK, TcDataType.Integer, 0, -1)
            T.AddField(TIP_DATA_TIP_TYPE, TcDataType.Integer, 0, -1)
            T.AddField(TIP_DATA_PRIOR_STATUS_VALID_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DATA_PRIOR_STATUS_BLOB, TcDataType.LongBinary, 0, -1)
            T.AddField(TIP_DATA_ROLE_THIS_TIP_BLOB, TcDataType.LongBinary, 0, -1)
            T.AddField(TIP_DATA_PARTNER_ID_THIS_TIP_BLOB, TcDataType.LongBinary, 0, -1)
            T.AddField(TIP_DATA_DANCER_ID_BLOB, TcDataType.LongBinary, 0, -1)
            T.AddField(TIP_DATA_NUM_DANCERS_THIS_TIP, TcDataType.Integer, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the genre flag table with only a key and ProseName. Unlike the country, state,
    ''' caption and requested-out tables, it gets no seed rows.
    ''' </summary>
    Private Sub CreateTableGenreFlag()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_GENRE_FLAG, False)

            T.AddPrimaryKey(GENRE_FLAG_GENRE_FLAG_ID, 0)
            T.AddField(GENRE_FLAG_PROSE_NAME, TcDataType.Text, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the display-settings table: name-view columns first, then their square-view
    ''' counterparts. Older files receive several of these columns through the upgrade steps
    ''' instead.
    ''' </summary>
    Private Sub CreateTableTipDisplay()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_TIP_DISPLAY, False)

            T.AddPrimaryKey(TIP_DISPLAY_TIP_DISPLAY_ID, 0)
            T.AddField("RotationId", TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_NUM_COLUMNS, TcDataType.Integer, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_COMBINE_SINGLES_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_USE_SHORT_NAMES_FLAG, TcDataType.Boolean, 0, -1)

            T.AddField(TIP_DISPLAY_NAME_COLOR_COUPLE, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_COLOR_BOY, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_COLOR_GIRL, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_COLOR_HEADER_BACKGROUND, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_COLOR_HEADER_FOREGROUND, TcDataType.Long, 0, -1)

            T.AddField(TIP_DISPLAY_NAME_HEADER_VISIBLE_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_HEADER_FONT_NAME, TcDataType.Text, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_HEADER_FONT_SIZE, TcDataType.Single, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_HEADER_FONT_BOLD_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_HEADER_FONT_ITALIC_FLAG, TcDataType.Boolean, 0, -1)

            T.AddField(TIP_DISPLAY_NAME_TEXT_FONT_NAME, TcDataType.Text, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_TEXT_FONT_SIZE, TcDataType.Single, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_TEXT_FONT_BOLD_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_TEXT_FONT_ITALIC_FLAG, TcDataType.Boolean, 0, -1)

            T.AddField(TIP_DISPLAY_NAME_NUMBER_FONT_NAME, TcDataType.Text, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_NUMBER_FONT_SIZE, TcDataType.Single, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_NUMBER_FONT_BOLD_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_NUMBER_FONT_ITALIC_FLAG, TcDataType.Boolean, 0, -1)

            T.AddField(TIP_DISPLAY_NAME_SQUARE_STYLE, TcDataType.Integer, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_USE_ALTERNATE_COLORS_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_COLOR_ONE, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_COLOR_TWO, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_ALTERNATE_PATTERN, TcDataType.Integer, 0, -1)
            T.AddField(TIP_DISPLAY_NAME_SPAN_AVAILABLE_WIDTH_FLAG, TcDataType.Boolean, 0, -1)

            T.AddField(TIP_DISPLAY_NAME_OUT_INDICATOR, TcDataType.Integer, 0, -1)

            T.AddField(TIP_DISPLAY_SQUARE_NUM_COLUMNS, TcDataType.Integer, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_COMBINE_SINGLES_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_USE_SHORT_NAMES_FLAG, TcDataType.Boolean, 0, -1)

            T.AddField(TIP_DISPLAY_SQUARE_COLOR_COUPLE, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_COLOR_BOY, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_COLOR_GIRL, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_COLOR_SITOUT_BACKGROUND, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_COLOR_HEADER_BACKGROUND, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_COLOR_HEADER_FOREGROUND, TcDataType.Long, 0, -1)

            T.AddField(TIP_DISPLAY_SQUARE_HEADER_FONT_NAME, TcDataType.Text, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_HEADER_FONT_SIZE, TcDataType.Single, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_HEADER_FONT_BOLD_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_HEADER_FONT_ITALIC_FLAG, TcDataType.Boolean, 0, -1)

            T.AddField(TIP_DISPLAY_SQUARE_TEXT_FONT_NAME, TcDataType.Text, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_TEXT_FONT_SIZE, TcDataType.Single, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_TEXT_FONT_BOLD_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_TEXT_FONT_ITALIC_FLAG, TcDataType.Boolean, 0, -1)

            T.AddField(TIP_DISPLAY_SQUARE_NUMBER_FONT_NAME, TcDataType.Text, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_NUMBER_FONT_SIZE, TcDataType.Single, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_NUMBER_FONT_BOLD_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_NUMBER_FONT_ITALIC_FLAG, TcDataType.Boolean, 0, -1)

            T.AddField(TIP_DISPLAY_SQUARE_SQUARE_STYLE, TcDataType.Integer, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_USE_ALTERNATE_COLORS_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_COLOR_ONE, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_COLOR_TWO, TcDataType.Long, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_ALTERNATE_PATTERN, TcDataType.Integer, 0, -1)
            T.AddField(TIP_DISPLAY_SQUARE_SPAN_AVAILABLE_WIDTH_FLAG, TcDataType.Boolean, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the dynamic table of per-rotation display switches, ending with the status bar and
    ''' grid type Long columns.
    ''' </summary>
    Private Sub CreateTableDynamic()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_DYNAMIC, False)

            T.AddPrimaryKey(DYNAMIC_DYNAMIC_ID, 0)
            T.AddField("RotationId", TcDataType.Long, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_DANCERID_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_PAID_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_CATEGORY_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_ATTRIBUTES_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_STAR_TIPS_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_TAG_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_WITH_SINGLE_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_COUPLE_NAME_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_SHORT_NAME_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_FIRST_NAME_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_LAST_NAME_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_VACCINATED_FLAG, TcDataType.Boolean, 0, -1)

            T.AddField(DYNAMIC_STATUSBAR_TYPE, TcDataType.Long, 0, -1)
            T.AddField(DYNAMIC_DISPLAY_TYPE, TcDataType.Long, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the caption table and inserts eight captions in the order listed. TipCaptionAdd
    ''' writes only the caption column, so the key value is left to the table.
    ''' </summary>
    Private Sub CreateTableOpenTipText()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim LRs As dao.Recordset
        Dim ExceptionValue As String
        Dim EmptyFlag As Boolean

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_OPEN_TIP_TEXT, False)

            T.AddPrimaryKey(OPEN_TIP_TEXT_OPEN_TIP_TEXT_ID, 0)
            T.AddField(OPEN_TIP_TEXT_CAPTION, TcDataType.Text, 0, -1)

            T.TableClose()
            T = Nothing

            ' Initialize the table
            LRs = RecordsetOpenTable(RotationDatabase, TABLE_OPEN_TIP_TEXT, EmptyFlag, 0)
            TipCaptionAdd(LRs, "Open Tip")
            TipCaptionAdd(LRs, "Star Tip")
            TipCaptionAdd(LRs, "Hot Hash")
            TipCaptionAdd(LRs, "Open Tip with Singing Call")
            TipCaptionAdd(LRs, "Coffee Break")
            TipCaptionAdd(LRs, "Lunch Break")
            TipCaptionAdd(LRs, "Dinner Break")
            TipCaptionAdd(LRs, "Have a Safe Trip Home")
            Call RecordsetClose(LRs)

            Call DoEvents()

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the scan table with no seed rows.
    ''' </summary>
    Private Sub CreateTableScan()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_SCAN, False)

            ' RotationId goes in through AddField rather than AddPrimaryKey, so the scan table has
            ' no key column.
            T.AddField("RotationId", TcDataType.Long, 0, -1)
            T.AddField("NRow", TcDataType.Long, 0, -1)
            T.AddField(SCAN_RTF, TcDataType.Memo, 1, -1)

            T.TableClose()
            T = Nothing

            Call DoEvents()

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the requested-out table and inserts nine text rows in the order listed.
    ''' RequestedOutTextAdd writes only the text column.
    ''' </summary>
    Private Sub CreateTableRequestedOut()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim LRs As dao.Recordset
        Dim ExceptionValue As String
        Dim EmptyFlag As Boolean

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_REQUESTED_OUT, False)

            T.AddPrimaryKey(REQUESTED_OUT_REQUESTED_OUT_ID, 0)
            T.AddField(REQUESTED_OUT_TEXT, TcDataType.Text, 0, -1)

            T.TableClose()
            T = Nothing

            ' Initialize the table
            LRs = RecordsetOpenTable(RotationDatabase, TABLE_REQUESTED_OUT, EmptyFlag, 0)
            RequestedOutTextAdd(LRs, "Out ®")
            RequestedOutTextAdd(LRs, "Req Out")
            RequestedOutTextAdd(LRs, "Out by Request")
            RequestedOutTextAdd(LRs, "® Out")
            RequestedOutTextAdd(LRs, "®")
            RequestedOutTextAdd(LRs, "Req")
            RequestedOutTextAdd(LRs, "Out by Req")
            RequestedOutTextAdd(LRs, "by Req")
            RequestedOutTextAdd(LRs, "by Request")
            RecordsetClose(LRs)

            Call DoEvents()

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Adds one row to a table recordset the caller already opened: AddNew, four field writes, then
    ''' Update. Exceptions are caught here, so the caller's list goes on to the next country after a
    ''' failed row.
    ''' </summary>
    Private Sub CountryAdd(ByRef LocalRecordSet As dao.Recordset,
      ByVal CountryName As String, ByVal CountryCode As String,
      ByVal CountryId As Integer)
        '-----------------------------------------------------------
        ' Adds a country row
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            With LocalRecordSet
                .AddNew()

                RsUpdate_Text(LocalRecordSet, COUNTRY_COUNTRY_NAME, CountryName)
                RsUpdate_Text(LocalRecordSet, COUNTRY_COUNTRY_CODE, CountryCode)
                RsUpdate_Int32(LocalRecordSet, COUNTRY_COUNTRY_ID, CountryId)
                ' Each seeded country gets the current time as LastUsed, so the initial LastUsed
                ' values follow the seed order.
                RsUpdate_Date(LocalRecordSet, COUNTRY_LAST_USED, Now, 0)

                .Update()
            End With

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Adds one state row to a table recordset the caller already opened. Errors are handled the
    ''' same way as in CountryAdd.
    ''' </summary>
    Private Sub StateAdd(ByRef LocalRecordSet As dao.Recordset,
      ByVal CountryId As Integer, ByVal StateName As String,
     ByVal StateAbbreviation As String, ByVal StateId As Integer)
        '-----------------------------------------------------------
        ' Adds a state row
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            With LocalRecordSet
                .AddNew()

                ' COUNTRY_COUNTRY_ID names the same "CountryId" column as STATE_COUNTRY_ID, so
                ' this writes the state's country link.
                RsUpdate_Int32(LocalRecordSet, COUNTRY_COUNTRY_ID, CountryId)
                RsUpdate_Text(LocalRecordSet, STATE_STATE_NAME, StateName)
                RsUpdate_Text(LocalRecordSet, STATE_STATE_ABBREVIATION, StateAbbreviation)
                RsUpdate_Int32(LocalRecordSet, STATE_STATE_ID, StateId)

                .Update()
            End With

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Adds one caption row to the recordset opened by CreateTableOpenTipText. Only the caption is
    ''' written.
    ''' </summary>
    Private Sub TipCaptionAdd(ByRef LocalRecordSet As dao.Recordset,
      ByVal Caption As String)

        Dim ExceptionValue As String

        Try
            With LocalRecordSet
                .AddNew()
                RsUpdate_Text(LocalRecordSet, OPEN_TIP_TEXT_CAPTION, Caption)
                .Update()
            End With

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Adds one row to the recordset opened by CreateTableRequestedOut. Only OutText is written.
    ''' </summary>
    Private Sub RequestedOutTextAdd(ByRef LocalRecordSet As dao.Recordset,
     ByVal PassedText As String)

        Dim ExceptionValue As String

        Try
            With LocalRecordSet
                .AddNew()
                RsUpdate_Text(LocalRecordSet, REQUESTED_OUT_TEXT, PassedText)
                .Update()
            End With

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Verify Tables

#Region "Routines"

    ''' <summary>
    ''' Returns the Description of the rotation with this RotationId. When the query cannot be
    ''' opened or finds no row, it returns a fallback chosen by bit 1 of OptionMask: with the bit
    ''' clear, "Rotation Id = " followed by the id; with it set, an empty string. For RotationId 7
    ''' and OptionMask 0 with no matching row, the result is "Rotation Id = 7". With no database
    ''' object, the result is empty whatever OptionMask says.
    ''' </summary>
    Public Function RotationDescriptionFromRotationId(
      ByVal RotationId As Integer, ByVal OptionMask As Short) As String
        '-----------------------------------------------------------
        ' Gets the description from a rotationId
        '-----------------------------------------------------------

        Dim DynaFlag As Boolean
        Dim LRs As dao.Recordset
        Dim SqlString As String
        Dim ExceptionValue As String

        ' The fallback is set before the Try, so every exit below, including an exception, returns
        ' it unless a later line replaces it.
        If ((OptionMask And 1) = 0) Then
            RotationDescriptionFromRotationId = "Rotation Id = " & RotationId
        Else
            RotationDescriptionFromRotationId = ""
        End If

        Try
            If (RotationDatabase Is Nothing) Then
                RotationDescriptionFromRotationId = ""
                Exit Function
            End If

            SqlString = "SELECT Description FROM RotationTable WHERE RotationId = " &
             RotationId
            LRs = RecordsetOpenSql(RotationDatabase, SqlString, DynaFlag, RosOptionMask)
            If (DynaFlag = True) Then
                ' In slave mode, a failed open calls SlaveModeTestConnection. The fallback is
                ' still returned.
                If (SlaveModeFlag = True) Then Call SlaveModeTestConnection()
                Exit Function
            End If

            With LRs
                ' Only the first matching row is used. RotationId is joined into the SQL as a
                ' number, so it needs no quotes.
                If (.RecordCount > 0) Then
                    .MoveFirst()
                    RotationDescriptionFromRotationId = RsGet_TextOrEmpty(LRs,
                     ROTATION_DESCRIPTION)
                End If
            End With

            Call RecordsetClose(LRs)

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Function

#End Region ' Routines

#Region "Compact"

    ''' <summary>
    ''' Closes the database, compacts and repairs the file through DatabaseCompactAndRepair, then
    ''' reopens the same path. Reopening reruns the whole open sequence, including validation and
    ''' the upgrade checks. The routine does nothing while the program is in master or slave mode.
    ''' </summary>
    Public Sub RotationDatabaseCompact(ByVal OutputMessageFlag As Boolean)
        '-----------------------------------------------------------
        ' Compacts the database
        '-----------------------------------------------------------

        Dim Options As Short
        Dim ExceptionValue As String

        Try
            ' Ignore this call if we are compacting based on a request
            ' from the master
            If ((MasterModeFlag = True) Or (SlaveModeFlag = True)) Then Exit Sub

            ' The file is closed before it is compacted. RotationDatabaseClose also writes the
            ' time-last-modified stamp before it closes.
            Call RotationDatabaseClose()

            Options = 1S
            ' OutputMessageFlag True passes 1, and False passes 1 Or 2, which is 3.
            If (OutputMessageFlag = False) Then _
             Options = Options Or 2S
            Call DatabaseCompactAndRepair(frmMain, RotationDatabasePathname, Options)

            ' Reopening passes the path that was open before the compact, so the compacted file
            ' is the one opened again.
            Call RotationDatabaseOpen(RotationDatabasePathname)

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Compact

#Region "Delete Rotation"

    ''' <summary>
    ''' Removes a rotation and its rows from seven tables, each matched on RotationId: the rotation
    ''' itself, name-tip rows, rotation dancers, tip data, tip display, dynamic settings and
    ''' before-generation tip rows. Each DELETE is a separate statement with no transaction around
    ''' them, so an exception part way leaves the earlier deletes done. The clone routine calls this
    ''' to undo a partial copy.
    ''' </summary>
    Public Sub RotationDeleteByRotationId(ByVal RotationId As Integer)
        '-----------------------------------------------------------
        ' Deletes a rotation
        '-----------------------------------------------------------

        Dim SqlString As String
        Dim ExceptionValue As String

        Try
            SqlString = "DELETE FROM RotationTable WHERE " &
             "RotationId = " & RotationId
            Call SqlExecute(RotationDatabase, SqlString, 0)

            SqlString = "DELETE FROM NameTipRecTable WHERE " &
             "RotationId = " & RotationId
            Call SqlExecute(RotationDatabase, SqlString, 0)

            SqlString = "DELETE FROM RotDancerTable WHERE " &
             "RotationId = " & RotationId
            Call SqlExecute(RotationDatabase, SqlString, 0)

            SqlString = "DELETE FROM TipDataTable WHERE " &
             "RotationId = " & RotationId
            Call SqlExecute(RotationDatabase, SqlString, 0)

            SqlString = "DELETE FROM TipDisplayTable WHERE " &
             "RotationId = " & RotationId
            Call SqlExecute(RotationDatabase, SqlString, 0)

            SqlString = "DELETE FROM DynamicTable WHERE " &
             "RotationId = " & RotationId
            Call SqlExecute(RotationDatabase, SqlString, 0)

            ' Don't need anything for the ScanTable

            SqlString = "DELETE FROM BefGenTipTable WHERE " &
             "RotationId = " & RotationId
            Call SqlExecute(RotationDatabase, SqlString, 0)

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Delete Rotation

#Region "Copy Rotation"

    ''' <summary>
    ''' Copies a rotation under a new RotationId in this order: the rotation row, its name-tip rows,
    ''' its rotation-dancer rows, its tip-data rows with their blobs, then the tip display and
    ''' dynamic records. NewRotationId returns the new id, or -1 on failure. Once the new rotation
    ''' row exists, each failure path deletes everything written under the new id through
    ''' RotationDeleteByRotationId.
    ''' </summary>
    Public Sub RotationCloneByRotationId(ByVal OldRotationId As Integer,
      ByRef NewRotationId As Integer)
        '-----------------------------------------------------------
        ' Clones a rotation
        '-----------------------------------------------------------

        Dim DynaFlag As Boolean
        Dim LRs As dao.Recordset
        Dim SqlString As String
        Dim ExceptionValue As String

        ' Cloned record variables
        Dim RotationRec As RotationRecord

        ' Name table variables
        Dim ListDancerId() As Integer
        Dim ListTipNumber() As Integer
        Dim ListSquare() As Integer
        Dim ListPartnerId() As Integer
        Dim ListRole() As Integer
        Dim ListRotDancer() As RotDancerRecord

        ' Tip data variables
        Dim ListTipNumberRotDancer() As Integer
        Dim ListGenerationDateTime() As DateTime
        Dim ListTipFlagsMask() As Short
        Dim ListTipType() As Integer
        Dim ListNumDancersThisTip() As Integer
        Dim ListPriorStatusValidFlag() As Boolean

        ' Tip data target variables
        Dim ListPriorStatusBlob() As ByteArrayRecord
        Dim ListRoleThisTipBlob() As ByteArrayRecord
        Dim ListPartnerIndexThisTipBlob() As ByteArrayRecord
        Dim ListDancerIdBlob() As ByteArrayRecord

        ' Tip display variables
        Dim TipDisplayRec As TipDisplayRecord

        ' Dynamic variables
        Dim DynamicRec As DynamicRecord

        ' -1 tells the caller the copy failed, and it also tells the Catch block whether a partial
        ' copy exists that needs deleting.
        NewRotationId = -1

        Try
            ' Read in the base rotation record
            SqlString = "SELECT * FROM RotationTable WHERE " &
             ROTATION_ROTATION_ID & " = " & OldRotationId
            LRs = RecordsetOpenSql(RotationDatabase, SqlString, DynaFlag, 0)
            If (DynaFlag = True) Then Exit Sub

            With LRs
                ' An unknown OldRotationId leaves NewRotationId at -1 and writes nothing.
                If (.RecordCount <= 0) Then
                    Call RecordsetClose(LRs)
                    Exit Sub
                End If

                .MoveFirst()
                RotationRec = RotationRecFromRecordset(LRs)
            End With
            Call RecordsetClose(LRs)

            ' Make sure we have a new database record
            RotationRec.RotationId = -1
            ' WebRotationId is set to 0 so the copy does not keep the source's value. The
            ' description gains a "<clone> " prefix, so "Tuesday" becomes "<clone> Tuesday".
            RotationRec.WebRotationId = 0
            RotationRec.Description = "<clone> " & RotationRec.Description

            ' Create new database record
            Call RotationRecWrite(RotationRec)
            ' The new key is read back as the table's last auto-increment value. This depends on
            ' RotationRecWrite having just inserted the row, with no other insert in between.
            NewRotationId = DbLastAutoIncrementValue(RotationDatabase,
                TABLE_ROTATION, ROTATION_ROTATION_ID)
            ' Put the new database record back into the structure
            RotationRec.RotationId = NewRotationId

            ' Read in the NameTipRec records
            SqlString = "SELECT * FROM NameTipRecTable WHERE " &
                ROTATION_ROTATION_ID & " = " & OldRotationId
            LRs = RecordsetOpenSql(RotationDatabase, SqlString, DynaFlag, 0)
            If (DynaFlag = True) Then
                Call RotationDeleteByRotationId(NewRotationId)
                NewRotationId = -1
                Exit Sub
            End If

            ' The lists are sized RecordCount + 1 and filled from index 1, so index 0 is unused.
            ' With 3 rows, ReDim gives indices 0 to 3 and the loop writes 1, 2 and 3.
            Dim PairMax As Integer = LRs.RecordCount
            ReDim ListDancerId(PairMax)
            ReDim ListTipNumber(PairMax)
            ReDim ListSquare(PairMax)
            ReDim ListPartnerId(PairMax)
            ReDim ListRole(PairMax)

            Dim Pair As Integer = 0
            With LRs
                If (PairMax > 0) Then
                    .MoveFirst()
                    While (.EOF = False)
                        Pair = Pair + 1

                        ' ROT_DANCER_DANCER_ID and TIP_DATA_TIP_NUMBER work here because their
                        ' strings, "DancerId" and "TipNumber", are also the column names in the
                        ' name-tip table.
                        ListDancerId(Pair) = RsGet_Int32OrNegOne(LRs, ROT_DANCER_DANCER_ID)
                        ListTipNumber(Pair) = RsGet_Int32OrNegOne(LRs, TIP_DATA_TIP_NUMBER)
                        ListSquare(Pair) = RsGet_Int32OrNegOne(LRs, NAME_TIP_REC_SQUARE)
                        ListPartnerId(Pair) = RsGet_Int32OrNegOne(LRs, NAME_TIP_REC_PARTNER_ID)
                        ListRole(Pair) = RsGet_Int32OrNegOne(LRs, NAME_TIP_REC_ROLE)

                        .MoveNext()
                    End While
                End If
            End With
            Call RecordsetClose(LRs)

            ' Copy the NameTipRec records
            LRs = RecordsetOpenTable(RotationDatabase, TABLE_NAME_TIP_REC, DynaFlag, 0)
            If (DynaFlag = True) Then
                Call RotationDeleteByRotationId(NewRotationId)
                NewRotationId = -1
                Exit Sub
            End If
            With LRs
                ' New rows are written only after the source recordset is closed, with one AddNew
                ' and Update per saved entry and RotationId replaced by the new id. When PairMax
                ' is 0, the loop does not run.
                For Pair = 1 To PairMax
                    .AddNew()

                    RsUpdate_Int32(LRs, ROTATION_ROTATION_ID, NewRotationId)
                    RsUpdate_Int32(LRs, ROT_DANCER_DANCER_ID, ListDancerId(Pair))
                    RsUpdate_Int32(LRs, TIP_DATA_TIP_NUMBER, ListTipNumber(Pair))
                    RsUpdate_Int32(LRs, NAME_TIP_REC_SQUARE, ListSquare(Pair))
                    RsUpdate_Int32(LRs, NAME_TIP_REC_PARTNER_ID, ListPartnerId(Pair))
                    RsUpdate_Int32(LRs, NAME_TIP_REC_ROLE, ListRole(Pair))

                    .Update()
                Next Pair
            End With
            Call RecordsetClose(LRs)

            ' Read in the ROTDANCER records
            SqlString = "SELECT * FROM RotDancerTable WHERE " &
                ROT_DANCER_ROTATION_ID & " = " & OldRotationId
            LRs = RecordsetOpenSql(RotationDatabase, SqlString, DynaFlag, 0)
            If (DynaFlag = True) Then
                Call RotationDeleteByRotationId(NewRotationId)
                NewRotationId = -1
                Exit Sub
            End If

            PairMax = LRs.RecordCount
            ReDim ListRotDancer(PairMax)

            Pair = 0
            With LRs
                If (PairMax > 0) Then
                    .MoveFirst()
                    While (.EOF = False)
                        Pair = Pair + 1

                        ' Whole rotation-dancer records are read into structures. Before
                        ' RotDancerRecWrite stores each one, only its RotationId is changed.
                        ListRotDancer(Pair) = RotDancerRecordFromRecordSet(LRs)

                        .MoveNext()
                    End While
                End If
            End With
            Call RecordsetClose(LRs)

            ' Create the ROTDANCER records
            For Pair = 1 To PairMax
                ListRotDancer(Pair).RotationId = NewRotationId
                RotDancerRecWrite(ListRotDancer(Pair))
            Next Pair

            ' Read in the TipData records
            SqlString = "SELECT * FROM TipDataTable WHERE " &
                ROTATION_ROTATION_ID & " = " & OldRotationId
            LRs = RecordsetOpenSql(RotationDatabase, SqlString, DynaFlag, 0)
            If (DynaFlag = True) Then
                Call RotationDeleteByRotationId(NewRotationId)
                NewRotationId = -1
                Exit Sub
            End If

            PairMax = LRs.RecordCount
            ReDim ListTipNumberRotDancer(PairMax)
            ReDim ListGenerationDateTime(PairMax)
            ReDim ListTipFlagsMask(PairMax)
            ReDim ListTipType(PairMax)
            ReDim ListPriorStatusValidFlag(PairMax)
            ReDim ListNumDancersThisTip(PairMax)

            ReDim ListPriorStatusBlob(PairMax)
            ReDim ListRoleThisTipBlob(PairMax)
            ReDim ListPartnerIndexThisTipBlob(PairMax)
            ReDim ListDancerIdBlob(PairMax)

            Pair = 0
            With LRs
                If (PairMax > 0) Then
                    .MoveFirst()
                    While (.EOF = False)
                        Pair = Pair + 1

                        ' Each tip-data row is split into parallel arrays by column, so every row
                        ' can be written again after this recordset is closed.
                        ListTipNumberRotDancer(Pair) = RsGet_Int32OrNegOne(LRs, TIP_DATA_TIP_NUMBER)
                        ListGenerationDateTime(Pair) = RsGet_Date(LRs, TIP_DATA_GENERATION_DATE_TIME)
                        ListTipFlagsMask(Pair) = RsGet_Int16OrZero(LRs, TIP_DATA_TIP_FLAGS_MASK)
                        ListTipType(Pair) = RsGet_Int32OrNegOne(LRs, TIP_DATA_TIP_TYPE)
                        ListPriorStatusValidFlag(Pair) = RsGet_BooleanOrFalse(LRs, TIP_DATA_PRIOR_STATUS_VALID_FLAG)
                        ListNumDancersThisTip(Pair) = RsGet_Int32OrNegOne(LRs, TIP_DATA_NUM_DANCERS_THIS_TIP)

                        ' Each blob goes into its own ByteArrayRecord, so every blob column keeps
                        ' one byte array per tip-data row in a single array.
                        ListPriorStatusBlob(Pair).ByteArray = RsGet_ByteArrayLongBinary(LRs, TIP_DATA_PRIOR_STATUS_BLOB)
                        ListRoleThisTipBlob(Pair).ByteArray = RsGet_ByteArrayLongBinary(LRs, TIP_DATA_ROLE_THIS_TIP_BLOB)
                        ListPartnerIndexThisTipBlob(Pair).ByteArray = RsGet_ByteArrayLongBinary(LRs, TIP_DATA_PARTNER_ID_THIS_TIP_BLOB)
                        ListDancerIdBlob(Pair).ByteArray = RsGet_ByteArrayLongBinary(LRs, TIP_DATA_DANCER_ID_BLOB)

                        .MoveNext()
                    End While
                End If
            End With
            Call RecordsetClose(LRs)

            ' Create the TipData records
            LRs = RecordsetOpenTable(RotationDatabase, TABLE_TIP_DATA, DynaFlag, 0)
            If (DynaFlag = True) Then
                Call RotationDeleteByRotationId(NewRotationId)
                NewRotationId = -1
                Exit Sub
            End If
            With LRs
                ' Tip-data rows are written with the new RotationId, and every other column comes
                ' from the saved arrays at the same index.
                For Pair = 1 To PairMax
                    .AddNew()

                    RsUpdate_Int32(LRs, ROT_DANCER_ROTATION_ID, NewRotationId)
                    RsUpdate_Int32(LRs, TIP_DATA_TIP_NUMBER, ListTipNumberRotDancer(Pair))
                    RsUpdate_Date(LRs, TIP_DATA_GENERATION_DATE_TIME, ListGenerationDateTime(Pair), 0)
                    RsUpdate_Int16(LRs, TIP_DATA_TIP_FLAGS_MASK, ListTipFlagsMask(Pair))
                    RsUpdate_Int32(LRs, TIP_DATA_TIP_TYPE, ListTipType(Pair))
                    RsUpdate_Boolean(LRs, TIP_DATA_PRIOR_STATUS_VALID_FLAG, ListPriorStatusValidFlag(Pair))
                    RsUpdate_Int32(LRs, TIP_DATA_NUM_DANCERS_THIS_TIP, ListNumDancersThisTip(Pair))

                    ' Every blob write receives the same row's NumDancersThisTip, so the copy
                    ' depends on that count being consistent with the blobs read from the source
                    ' row.
                    RsUpdate_ByteArrayLongBinary(LRs, TIP_DATA_PRIOR_STATUS_BLOB, ListPriorStatusBlob(Pair).ByteArray, ListNumDancersThisTip(Pair))
                    RsUpdate_ByteArrayLongBinary(LRs, TIP_DATA_ROLE_THIS_TIP_BLOB, ListRoleThisTipBlob(Pair).ByteArray, ListNumDancersThisTip(Pair))
                    RsUpdate_ByteArrayLongBinary(LRs, TIP_DATA_PARTNER_ID_THIS_TIP_BLOB, ListPartnerIndexThisTipBlob(Pair).ByteArray, ListNumDancersThisTip(Pair))
                    RsUpdate_ByteArrayLongBinary(LRs, TIP_DATA_DANCER_ID_BLOB, ListDancerIdBlob(Pair).ByteArray, ListNumDancersThisTip(Pair))

                    .Update()
                Next Pair
            End With
            Call RecordsetClose(LRs)

            ' Read in the TipDisplay record
            Call TipDisplayRecRead(TipDisplayRec, OldRotationId)
            ' The tip display and dynamic records are read by the old id and written back with
            ' only RotationId changed.
            TipDisplayRec.RotationId = NewRotationId
            Call TipDisplayRecWrite(TipDisplayRec)

            ' Read in the Dynamic record
            Call DynamicRecRead(DynamicRec, OldRotationId)
            DynamicRec.RotationId = NewRotationId
            ' RotationRec.RotationId equals NewRotationId here, because it was set right after the
            ' insert.
            Call DynamicRecWrite(DynamicRec, RotationRec.RotationId)

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
            ' This undoes a partial copy after an exception, but only when the new rotation row
            ' was already written and its id read back.
            If (NewRotationId <> -1) Then Call RotationDeleteByRotationId(NewRotationId)
            NewRotationId = -1
        End Try

    End Sub

#End Region ' Copy

#Region "Scanner"

    ''' <summary>
    ''' Empties the scan table for every rotation. It is skipped while SlaveLostCount is above zero
    ''' or when no database object exists. Exceptions are reported, not raised.
    ''' </summary>
    Public Sub ScannerDeleteData()
        '-----------------------------------------------------------
        ' Deletes scanner data
        '-----------------------------------------------------------

        Dim SqlString As String
        Dim ExceptionValue As String

        Try
            If (SlaveLostCount > 0) Then Exit Sub

            If (RotationDatabase IsNot Nothing) Then
                SqlString = "DELETE FROM ScanTable"
                Call SqlExecute(RotationDatabase, SqlString, 0)
            End If

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Scanner

#Region "Couple Name"

    ''' <summary>
    ''' Builds a couple name, with D standing for CoupleDelimiter and CleanName assumed to leave
    ''' these names unchanged. When the last names are equal, the shared one appears once at the
    ''' end: "Al", "Lee", "Bea", "Lee" gives "Al" &amp; D &amp; "Bea Lee". Otherwise each side keeps
    ''' its own last name: "Al", "Lee", "Bea", "Ray" gives "Al Lee" &amp; D &amp; "Bea Ray".
    ''' </summary>
    Public Function CoupleNameFromTwoNames(ByVal BoyFirstName As String,
      ByVal BoyLastName As String, ByVal GirlFirstName As String,
      ByVal GirlLastName As String) As String
        '-----------------------------------------------------------
        ' Creates the couple name based on male and female names
        '-----------------------------------------------------------

        If (BoyLastName = GirlLastName) Then
            ' The shared last name is appended as passed, without CleanName. Trim removes only the
            ' leading and trailing spaces of the whole result.
            Return (CleanName(BoyFirstName) &
             CoupleDelimiter &
             CleanName(GirlFirstName) & " " & BoyLastName).Trim()
        Else
            ' Each half is trimmed on its own, so an empty first or last name leaves no stray
            ' space at the edge of that half. BoyLastName goes through CleanName here, while
            ' GirlLastName does not.
            Return ((CleanName(BoyFirstName) & " " &
             CleanName(BoyLastName)).Trim() &
             CoupleDelimiter &
             (CleanName(GirlFirstName) & " " &
             GirlLastName).Trim())
        End If

    End Function

#End Region ' Couple Name

#Region "Global ID"

    ''' <summary>
    ''' Creates the global table. No primary key is declared for it.
    ''' </summary>
    Private Sub CreateTableGlobal()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_GLOBAL, False)

            ' GlobalId is added as an ordinary Long field rather than through AddPrimaryKey.
            T.AddField("GlobalId", TcDataType.Long, 0, -1)
            T.AddField("FirstName", TcDataType.Text, 0, -1)
            T.AddField("LastName", TcDataType.Text, 0, -1)
            T.AddField("ShortName", TcDataType.Text, 0, -1)
            T.AddField("Role", TcDataType.Integer, 0, -1)
            T.AddField(GLOBAL_OK_WITH_SINGLE_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(GLOBAL_PARTNER_GLOBAL_ID, TcDataType.Long, 0, -1)
            T.AddField(GLOBAL_GROUP_MASK, TcDataType.Long, 0, -1)
            T.AddField(GLOBAL_USER_ID, TcDataType.Long, 0, -1)
            T.AddField(GLOBAL_TLM, TcDataType.Date, 0, -1)
            T.AddField("Tag", TcDataType.Text, 1, -1)
            T.AddField("CountryId", TcDataType.Long, 0, -1)
            T.AddField("StateId", TcDataType.Long, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Global ID

#Region "Select Database"

    ''' <summary>
    ''' Counts rotations by opening a query of rotation ids and returning its RecordCount. It
    ''' returns 0 when no database object exists, when the query cannot be opened (after a
    ''' connection test in slave mode), or on an exception.
    ''' </summary>
    Public Function RotationGetCount() As Integer
        '-----------------------------------------------------------
        ' Returns the number of rotations
        '-----------------------------------------------------------

        Dim DynaFlag As Boolean
        Dim LRs As dao.Recordset
        Dim SqlString As String
        Dim ExceptionValue As String

        Try
            If (RotationDatabase Is Nothing) Then
                RotationGetCount = 0
                Exit Function
            End If

            SqlString = "SELECT RotationId FROM RotationTable"
            LRs = RecordsetOpenSql(RotationDatabase, SqlString, DynaFlag, RosOptionMask)
            If (DynaFlag = True) Then
                If (SlaveModeFlag = True) Then Call SlaveModeTestConnection()
                RotationGetCount = 0
                Exit Function
            End If

            RotationGetCount = LRs.RecordCount

            Call RecordsetClose(LRs)

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
            RotationGetCount = 0
        End Try

    End Function

#End Region ' Select Database

#Region "Before Generation Table"

    ''' <summary>
    ''' Creates the before-generation tip table. RotationDatabaseOpen removes its orphaned rows on
    ''' every open, and RotationDeleteByRotationId removes a rotation's rows from it.
    ''' </summary>
    Private Sub CreateTableBefGenTip()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_BEF_GEN_TIP, False)

            T.AddPrimaryKey(BEF_GEN_TIP_BEF_GEN_TIP_ID, 0)
            T.AddField(BEF_GEN_TIP_ROTATION_ID, TcDataType.Long, 0, -1)
            T.AddField(BEF_GEN_TIP_TIP_NUMBER, TcDataType.Long, 0, -1)
            T.AddField(BEF_GEN_TIP_DANCER_ID, TcDataType.Long, 0, -1)
            T.AddField(BEF_GEN_TIP_STATUS, TcDataType.Integer, 0, -1)
            T.AddField(BEF_GEN_TIP_PARTNER_DANCER_ID, TcDataType.Long, 0, -1)
            T.AddField(BEF_GEN_TIP_OK_WITH_SINGLE, TcDataType.Boolean, 0, -1)
            T.AddField(BEF_GEN_TIP_CATEGORY, TcDataType.Integer, 0, -1)
            T.AddField(BEF_GEN_TIP_ROLE, TcDataType.Integer, 0, -1)
            T.AddField(BEF_GEN_TIP_PREFERRED_ROLE, TcDataType.Integer, 0, -1)
            T.AddField(BEF_GEN_TIP_ATTRIBUTE_MASK, TcDataType.Integer, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Table

#Region "Before Generation Flags Table"

    ''' <summary>
    ''' Creates the before-generation flags table, whose flag columns use the same names as the
    ''' rotation table's generation flags, kept per tip number.
    ''' </summary>
    Private Sub CreateTableBefGenFlags()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_BEF_GEN_FLAGS, False)

            T.AddPrimaryKey(BEF_GEN_FLAGS_BEF_GEN_FLAGS_ID, 0)
            T.AddField(BEF_GEN_FLAGS_ROTATION_ID, TcDataType.Long, 0, -1)
            T.AddField(BEF_GEN_FLAGS_TIP_NUMBER, TcDataType.Long, 0, -1)
            T.AddField(BEF_GEN_FLAGS_STUDENTS_MUST_DANCE_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(BEF_GEN_FLAGS_STUDENTS_EVEN_DISTRIBUTION_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(BEF_GEN_FLAGS_ANGELS_WILL_SITOUT_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(BEF_GEN_FLAGS_ANGELS_EVEN_DISTRIBUTION_FLAG, TcDataType.Boolean, 0, -1)
            T.AddField(BEF_GEN_FLAGS_SET_FOUR_COUPLES_OUT_FLAG, TcDataType.Boolean, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Table

#Region "Barcode Configuration Table"

    ''' <summary>
    ''' Creates the barcode configuration table, including the columns older files receive in the
    ''' 31-to-32 and 36-to-37 steps.
    ''' </summary>
    Private Sub CreateTableBarcodeConfiguration()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_BARCODE_CONFIGURATION, False)

            T.AddPrimaryKey(BARCODE_CONFIGURATION_BARCODE_CONFIGURATION_ID, 0)
            T.AddField(BARCODE_CONFIGURATION_NROW, TcDataType.Integer, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_NCOL, TcDataType.Integer, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_X_UPPER_LEFT, TcDataType.Integer, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_Y_UPPER_LEFT, TcDataType.Integer, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_X_INDENT, TcDataType.Integer, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_Y_INDENT, TcDataType.Integer, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_X_DELTA, TcDataType.Integer, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_Y_DELTA, TcDataType.Integer, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_PAD_ONE, TcDataType.Long, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_PAD_TWO, TcDataType.Long, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_PAD_THREE, TcDataType.Long, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_BARCODE_HEIGHT, TcDataType.Long, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_DESCRIPTION, TcDataType.Text, 1, -1)
            T.AddField(BARCODE_CONFIGURATION_NOTES, TcDataType.Memo, 1, -1)
            T.AddField(BARCODE_CONFIGURATION_FONT_FOR_NAME, TcDataType.Text, 1, -1)
            T.AddField(BARCODE_CONFIGURATION_FONT_FOR_ID, TcDataType.Text, 1, -1)
            T.AddField(BARCODE_CONFIGURATION_FONT_FOR_EXTRA_LINE, TcDataType.Text, 1, -1)
            T.AddField(BARCODE_CONFIGURATION_COLOR_FOR_NAME, TcDataType.Long, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_COLOR_FOR_ID, TcDataType.Long, 0, -1)
            T.AddField(BARCODE_CONFIGURATION_COLOR_FOR_EXTRA_LINE, TcDataType.Long, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Table

#Region "Misc. Table"

    ''' <summary>
    ''' Creates the misc table with two Date columns and no key. MeUpdateThisDatabaseTlm adds its
    ''' single row the first time it runs.
    ''' </summary>
    Private Sub CreateTableMisc()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_MISC, False)

            T.AddField(MISC_GLOBAL_TLM, TcDataType.Date, 0, -1)
            T.AddField(MISC_TLM_THIS_DATABASE, TcDataType.Date, 0, -1)

            T.TableClose()
            T = Nothing

            Call DoEvents()

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Misc. Table

#Region "Master Slave"

    ''' <summary>
    ''' Creates the master table. No routine in this module reads or writes its rows.
    ''' </summary>
    Private Sub CreateTableMaster()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_MASTER, False)

            T.AddPrimaryKey(MASTER_MASTER_ID, 0)
            T.AddField(MASTER_COMPUTER_NAME, TcDataType.Text, 0, -1)
            T.AddField(MASTER_ROTATION_ID, TcDataType.Long, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates the slave table, which has only a key and a computer name.
    ''' </summary>
    Private Sub CreateTableSlave()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_SLAVE, False)

            T.AddPrimaryKey(SLAVE_SLAVE_ID, 0)
            T.AddField(SLAVE_COMPUTER_NAME, TcDataType.Text, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current time into TlmThisDatabase on the misc table's first row, adding that row
    ''' when the table is empty, so the table keeps a single row. It runs on every open and close
    ''' and is skipped while SlaveLostCount is above zero or when the table cannot be opened.
    ''' </summary>
    Private Sub MeUpdateThisDatabaseTlm()
        '-----------------------------------------------------------
        ' Updates the time last modified for this database
        '-----------------------------------------------------------

        Dim OpenErrorFlag As Boolean
        Dim LRs As dao.Recordset
        Dim ExceptionValue As String

        Try
            If (SlaveLostCount > 0) Then Exit Sub
            LRs = RecordsetOpenTable(RotationDatabase, TABLE_MISC, OpenErrorFlag, 0)
            If (OpenErrorFlag = True) Then Exit Sub
            With LRs
                If (.RecordCount > 0) Then
                    .MoveFirst()
                    ' Edit changes the existing row in place. The AddNew branch creates the row
                    ' without writing GlobalTlm.
                    .Edit()
                Else
                    .AddNew()
                End If
                RsUpdate_Date(LRs, MISC_TLM_THIS_DATABASE, Now, 0)
                .Update()
            End With
            Call RecordsetClose(LRs)

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Master Table

#Region "Shared Table"

    ''' <summary>
    ''' Creates the shared table with from and to computer names, an integer and a text parameter,
    ''' and an action indicator. No routine in this module reads or writes its rows.
    ''' </summary>
    Private Sub CreateTableShared()
        '-----------------------------------------------------------
        ' Creates the table
        '-----------------------------------------------------------

        Dim ExceptionValue As String

        Try
            Dim T As New clsTableCreator()

            T.TableOpen(RotationDatabase, TABLE_SHARED, False)

            T.AddPrimaryKey(SHARED_SHARED_ID, 0)
            T.AddField(SHARED_FROM, TcDataType.Text, 0, -1)
            T.AddField(SHARED_TO, TcDataType.Text, 0, -1)
            T.AddField(SHARED_INT, TcDataType.Long, 0, -1)
            T.AddField(SHARED_TEXT, TcDataType.Text, 1, -1)
            T.AddField(SHARED_ACTION_IND, TcDataType.Long, 0, -1)

            T.TableClose()
            T = Nothing

        Catch Ex As Exception
            ExceptionValue = ExceptionMessage(Ex, "")
        End Try

    End Sub

#End Region ' Shared Table

#Region "Structure for Routines"

    ''' <summary>
    ''' Wraps one byte array, so the clone routine can hold a list of blobs, one per tip-data row,
    ''' as a single array of structures.
    ''' </summary>
    Private Structure ByteArrayRecord
        Dim ByteArray() As Byte
    End Structure

#End Region ' Structure for Routines

End Module
End Namespace
