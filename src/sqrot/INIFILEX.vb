' Loads the program's user settings from registry values into shared fields of SQROTX and saves
' part of them back, using the RegistryX helpers, which take a default for each missing value.
' SqrotRegistryRead checks coded integers and replaces out-of-range values with defaults. It also
' derives the currency code from the locale when the stored one is unusable. SqrotRegistryWrite
' saves only the delimiter, scanner, compaction, hot-key and top-comment settings plus a revision
' string. Both routines report any exception through ExceptionRout and do not rethrow it.
Namespace sqrot
Module INIFILEX

    ''' <summary>
    ''' These key names are public, unlike the private ones below, so other modules can use the same
    ''' registry values. CardsColorFill and the SiColor keys are read here but not written by this
    ''' module.
    ''' </summary>
    Public Const REG_GIF_CURRENCY As String = "GifCurrency"
    Public Const REG_OUTPUT_FOLDER As String = "OutputFolder"
    Public Const REG_CHECK_FOR_UPDATES As String = "CheckForUpdates"
    Public Const REG_CARDS_COLOR_FILL As String = "CardsColorFill"
    Public Const REG_SI_COLOR_READY As String = "SiColorReady"
    Public Const REG_SI_COLOR_MUST_DANCE As String = "SiColorMustDance"
    Public Const REG_SI_COLOR_SITOUT As String = "SiColorSitout"
    Public Const REG_SI_COLOR_ABSENT As String = "SiColorAbsent"
    Public Const REG_SI_COLOR_OUT_NEXT As String = "SiColorOutNext"

    '  the following constants have "protective scope modifiers" because they are used only in this Module

    Private Const REG_HOT_KEY_ENABLED_FLAG As String = "DynamicHotKeyEnabledFlag"

    Private Const REG_HOT_KEY_NEXT_TIP As String = "HotKeyValNextTip"
    Private Const REG_HOT_KEY_STAR_TIP_A As String = "HotKeyValStarTipA"
    Private Const REG_HOT_KEY_STAR_TIP_B As String = "HotKeyValStarTipB"
    Private Const REG_HOT_KEY_STAR_TIP_C As String = "HotKeyValStarTipC"

    Private Const REG_COMMENT_AT_TOP As String = "CommentAtTop"

    Private Const REG_COUPLE_DELIMITER As String = "CoupleDelimiter"

    Private Const REG_ON_EXIT_COMPACT_DATABASE As String = "OnExitCompactDatabaseFlag"

    Private Const REG_SCANNER_TERM As String = "ScannerTerminatorInd"
    Private Const REG_SCANNER_ALWAYS_ON As String = "ScannerAlwaysOnFlag"
    Private Const REG_SCANNER_ACTION_IND As String = "ScannerActionInd"
    Private Const REG_SCANNER_POPUP_LOCATION As String = "ScannerPopupLocation"

    ''' <summary>
    ''' Every setting is read in a fixed order inside one Try block. An exception from any read
    ''' skips all later reads, and those SQROTX fields keep whatever values they held before the
    ''' call.
    ''' </summary>
    Public Sub SqrotRegistryRead()

        Try

            '  OutputFolder & others

            SQROTX.GifCurrency = RegistryX.RegistryReadInt32(REG_GIF_CURRENCY, -1)
            ' A stored -1 or a code from 22 to 25 is kept. Any other value, for example 0 or 26,
            ' is replaced by a code chosen from the current locale's currency symbol. Example: a
            ' stored 7 on a machine whose symbol is "€" becomes 23.
            Select Case SQROTX.GifCurrency

                Case -1, 22 To 25  '  legitimate code

                Case Else
                    '  analyze locale
                    Dim Cur As String
                    Cur = LocaleRoutX.LocaleCurrencySymbol()
                    If Cur = "¥" Then    '  yen
                        SQROTX.GifCurrency = 25  'SQCALLX.GIF_CURRENCY_YEN
                    ElseIf Cur = "€" Then
                        SQROTX.GifCurrency = 23  'SQCALLX.GIF_CURRENCY_EURO
                    ElseIf Cur = "£" Then    'pound
                        SQROTX.GifCurrency = 24  'SQCALLX.GIF_CURRENCY_POUND
                    Else  '  default
                        ' Any other symbol, such as "$", falls through to 22.
                        SQROTX.GifCurrency = 22
                    End If

            End Select
            ' An empty string is the default when no folder has been saved.
            SQROTX.OutputFolder = RegistryX.RegistryReadString(REG_OUTPUT_FOLDER, "")

            '  CardsColorFill
            XtraGridRout1X.XtraGridColorsRegistryRead()

            '  CoupleDelimiter
            SQROTX.CoupleDelimiter = RegistryX.RegistryReadString(REG_COUPLE_DELIMITER, " + ")

            '  ScannerTerminatorInd
            SQROTX.ScannerTerminatorInd = RegistryX.RegistryReadInt32(REG_SCANNER_TERM, 1)
            ' Only 1, 2 and 3 are accepted. A stored 0 or 4 is reset to 1, the same value used
            ' when the key is absent.
            Select Case SQROTX.ScannerTerminatorInd
                Case 1, 2, 3    '  legal code
                Case Else
                    SQROTX.ScannerTerminatorInd = 1  '  default
            End Select

            '  ScannerAlwaysOnFlag
            SQROTX.ScannerAlwaysOnFlag = RegistryX.RegistryReadBoolean(REG_SCANNER_ALWAYS_ON, False)

            '  ScannerActionInd
            SQROTX.ScannerActionInd = RegistryX.RegistryReadInt32(REG_SCANNER_ACTION_IND, 1)
            Select Case SQROTX.ScannerActionInd
                Case 1, 2 '  legal code
                Case Else
                    SQROTX.ScannerActionInd = 1  '  default
            End Select

            '...ScannerPopupLocationInd
            SQROTX.ScannerPopupLocationInd = RegistryX.RegistryReadInt32(REG_SCANNER_POPUP_LOCATION, 0)
            ' Here the default is 0, and 0 is not in the legal list. So a missing value, a stored
            ' 0 and an out-of-range value such as 3 all end up as 0 through Case Else.
            Select Case SQROTX.ScannerPopupLocationInd
                Case 1, 2 '  legal code
                Case Else
                    SQROTX.ScannerPopupLocationInd = 0  '  default
            End Select

            '  OnExitCompactDatabaseFlag
            SQROTX.OnExitCompactDatabaseFlag = RegistryX.RegistryReadBoolean(REG_ON_EXIT_COMPACT_DATABASE, False)

            '  dynamic hot keys & others
            SQROTX.DynamicHotKeyEnabledFlag = RegistryX.RegistryReadBoolean(REG_HOT_KEY_ENABLED_FLAG, True)
            ' The hot-key codes are read as 16-bit values with fixed defaults and are kept without
            ' any range check.
            SQROTX.HotKeyValNextTip = RegistryX.RegistryReadInt16(REG_HOT_KEY_NEXT_TIP, 7)
            SQROTX.HotKeyValStarTipA = RegistryX.RegistryReadInt16(REG_HOT_KEY_STAR_TIP_A, 19)
            SQROTX.HotKeyValStarTipB = RegistryX.RegistryReadInt16(REG_HOT_KEY_STAR_TIP_B, 26)
            SQROTX.HotKeyValStarTipC = RegistryX.RegistryReadInt16(REG_HOT_KEY_STAR_TIP_C, 23)

            '  colors for SingleInstrument
            SQROTX.SiColorReady = RegistryX.RegistryReadColor(REG_SI_COLOR_READY, SQROTX.DEFAULT_SI_COLOR_READY)
            SQROTX.SiColorMustDance = RegistryX.RegistryReadColor(REG_SI_COLOR_MUST_DANCE, SQROTX.DEFAULT_SI_COLOR_MUST_DANCE)
            SQROTX.SiColorSitout = RegistryX.RegistryReadColor(REG_SI_COLOR_SITOUT, SQROTX.DEFAULT_SI_COLOR_SITOUT)
            SQROTX.SiColorAbsent = RegistryX.RegistryReadColor(REG_SI_COLOR_ABSENT, SQROTX.DEFAULT_SI_COLOR_ABSENT)
            SQROTX.SiColorOutNext = RegistryX.RegistryReadColor(REG_SI_COLOR_OUT_NEXT, SQROTX.DEFAULT_SI_COLOR_OUT_NEXT)

            '  colors for CardsDisplay
            SQROTX.CardsColorFill = RegistryX.RegistryReadColor(REG_CARDS_COLOR_FILL, SQROTX.DEFAULT_CARDS_COLOR_FILL)

            '  comment at top for Tips/Display
            SQROTX.TipDisplayTopComment = RegistryX.RegistryReadString(REG_COMMENT_AT_TOP, "Square 1 is to the caller's left  -  3 squares across")

            '  CheckForUpdatesIndicator
            SQROTX.CheckForUpdatesIndicator = RegistryX.RegistryReadInt32(REG_CHECK_FOR_UPDATES, -2)


        Catch ex As System.Exception

            ' The error is shown rather than rethrown, so the caller continues with partly loaded
            ' settings.
            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' Values are written in a fixed order inside one Try block. A failure at any write stops the
    ''' remaining ones, and those keys keep their previously stored registry values. GifCurrency,
    ''' OutputFolder, CheckForUpdatesIndicator and all colors are not saved by this routine.
    ''' </summary>
    Public Sub SqrotRegistryWrite()
        '  rare registry items are read AND WRITTEN at time of use

        Try
            ' The revision string is written on every save and has no matching read in this
            ' module.
            RegistryX.RegistryWriteString("Revision", Misc.ProgramVersion(1))
            RegistryX.RegistryWriteString(REG_COUPLE_DELIMITER, SQROTX.CoupleDelimiter)
            RegistryX.RegistryWriteInt32(REG_SCANNER_TERM, SQROTX.ScannerTerminatorInd)
            RegistryX.RegistryWriteBoolean(REG_SCANNER_ALWAYS_ON, SQROTX.ScannerAlwaysOnFlag)
            RegistryX.RegistryWriteInt32(REG_SCANNER_ACTION_IND, SQROTX.ScannerActionInd)
            RegistryX.RegistryWriteInt32(REG_SCANNER_POPUP_LOCATION, SQROTX.ScannerPopupLocationInd)
            RegistryX.RegistryWriteBoolean(REG_ON_EXIT_COMPACT_DATABASE, SQROTX.OnExitCompactDatabaseFlag)
            RegistryX.RegistryWriteBoolean(REG_HOT_KEY_ENABLED_FLAG, SQROTX.DynamicHotKeyEnabledFlag)
            RegistryX.RegistryWriteInt32(REG_HOT_KEY_NEXT_TIP, SQROTX.HotKeyValNextTip)
            RegistryX.RegistryWriteInt32(REG_HOT_KEY_STAR_TIP_A, SQROTX.HotKeyValStarTipA)
            RegistryX.RegistryWriteInt32(REG_HOT_KEY_STAR_TIP_B, SQROTX.HotKeyValStarTipB)
            RegistryX.RegistryWriteInt32(REG_HOT_KEY_STAR_TIP_C, SQROTX.HotKeyValStarTipC)
            RegistryX.RegistryWriteString(REG_COMMENT_AT_TOP, sqrot.SQROTX.TipDisplayTopComment)

        Catch ex As System.Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub

End Module
End Namespace
