Namespace sqrot
Partial Friend Class frmPreferencesGlobal

    ''' <summary>
    ''' Help topic of this dialog in the help database (next to 13, Preferences - This Rotation).
    ''' </summary>
    Private Const HELP_ID_PREFERENCES_GLOBAL As Integer = 12

    ''' <summary>
    ''' The six colour settings in one order: condensed display Ready, Sitout, Absent, Must Dance,
    ''' Out Next (cmdColorValue2-6), then the cards' fill (cmdColorValue10). The dialog edits
    ''' LocalColors; the globals change only on Close.
    ''' </summary>
    Private ColorButtons() As Button
    Private ColorLabels() As Label
    ''' <summary>
    ''' Working copies of the six colour globals, in ColorButtons order. Me_Load replaces this
    ''' array, and MeSave copies it back by index.
    ''' </summary>
    Private LocalColors(5) As Color
    Private DefaultColors() As Color
    ''' <summary>
    ''' Working copy of the scanner popup font. The font dialog and the sample label use these four
    ''' fields; the ScannerPopupFont globals change only in MeSave.
    ''' </summary>
    Private PopupFontName As String
    Private PopupFontSize As Single
    Private PopupFontBoldFlag As Boolean
    Private PopupFontItalicFlag As Boolean

    ''' <summary>
    ''' Fills every control from the globals. While LoadIpFlag is True, the change handlers that
    ''' fire when the code sets selections do not mark anything as changed or re-enable controls.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ' Setting SelectedItem or SelectedIndex below raises SelectedIndexChanged. Without
            ' this flag, FormatChangedFlag and CurrencyChangedFlag would be set on opening, and
            ' MeSave would write the formats and currency even if the user never touched them.
            LoadIpFlag = True
            ' First-time flag for Me_Activated, so focus moves to Close only on the first
            ' activation.
            ThisFormFtt = True

            FormSetIcon(Me, MIL.PREFERENCES)
            ButtonSetPicture(cmdHelp, MIL.HELP_DATABASE, 0)
            ButtonSetPicture(cmdClose, MIL.GREEN_CHECK, 0)
            ButtonSetPicture(cmdScannerFont, MIL.FONTS_BLACK, 0)
            ButtonSetPicture(cmdOutputFolderBrowse, MIL.OPEN, 0)
            ButtonSetPicture(cmdColorsGrid, MIL.GRID, 0)
            ButtonSetPicture(cmdColorsToolbar, MIL.COLORS, 0)
            FieldImageInit(FieldImageStudents, GIF.STUDENT, frameStudents, 2)
            FieldImageInit(FieldImageAngels, GIF.ANGEL, frameAngels, 2)
            BlueOrBlackInitAll(Me, 25)
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

            '  tip generation
            CheckBoxSetValue(chkHotKey, DynamicHotKeyEnabledFlag)
            ' Each call adds 26 items (Ctrl+A to Ctrl+Z) and selects the stored key.
            MeHotKeyLoad(comboHotKeyNextTip, HotKeyValNextTip)
            MeHotKeyLoad(ComboHotKeyStarTipA, HotKeyValStarTipA)
            MeHotKeyLoad(ComboHotKeyStarTipB, HotKeyValStarTipB)
            MeHotKeyLoad(ComboHotKeyStarTipC, HotKeyValStarTipC)
            UpDownLimitOptimization.Minimum = LIMIT_OPTIMIZATION_NSEC_MIN
            UpDownLimitOptimization.Maximum = LIMIT_OPTIMIZATION_NSEC_MAX
            ' Minimum and Maximum are set first and the stored value is clamped, because assigning
            ' a NumericUpDown Value outside its range throws.
            UpDownLimitOptimization.Value = RangeLimitInt32(GenTipMaxOptimizationNumberOfSeconds, LIMIT_OPTIMIZATION_NSEC_MIN, LIMIT_OPTIMIZATION_NSEC_MAX)
            MeRangeInit(UpDownIgnoreInNOutM, cmdIgnoreInNOutMMin, cmdIgnoreInNOutMMax, IGNORE_IN_N_OUT_M_NMINUTES_MIN, IGNORE_IN_N_OUT_M_NMINUTES_MAX, IgnoreInNOutMNumberOfMinutes)
            CheckBoxSetValue(chkTipDispAutoClose, TipDispAutoCloseEnabled)
            MeRangeInit(UpDownTipDispAutoClose, cmdTipDispMin, cmdTipDispMax, TIP_DISP_AUTO_CLOSE_MINUTES_MIN, TIP_DISP_AUTO_CLOSE_MINUTES_MAX, TipDispAutoCloseNumberOfMinutes)

            '  colours
            ColorButtons = New Button() {cmdColorValue2, cmdColorValue3, cmdColorValue4, cmdColorValue5, cmdColorValue6, cmdColorValue10}
            ColorLabels = New Label() {lblColorReady, lblColorSitout, lblColorAbsent, lblColorMustDance, lblColorOutNext, Label2}
            ' Copies of the globals, so colour edits stay local until Close runs MeSave.
            LocalColors = New Color() {SiColorReady, SiColorSitout, SiColorAbsent, SiColorMustDance, SiColorOutNext, CardsColorFill}
            DefaultColors = New Color() {DEFAULT_SI_COLOR_READY, DEFAULT_SI_COLOR_SITOUT, DEFAULT_SI_COLOR_ABSENT, DEFAULT_SI_COLOR_MUST_DANCE, DEFAULT_SI_COLOR_OUT_NEXT, DEFAULT_CARDS_COLOR_FILL}
            MeColorsShow()

            '  folders
            txtOutputFolder.Text = OutputFolder

            '  miscellaneous
            lblCoupleDelimiterExample.Text = "Bob" & CoupleDelimiter & "Mary"
            ComboCoupleDelimiter.Items.AddRange(CoupleDelimiterArray)
            ' A delimiter not in CoupleDelimiterArray gives -1, which means no selection. MeSave
            ' then keeps the existing delimiter.
            ComboCoupleDelimiter.SelectedIndex = Array.IndexOf(CoupleDelimiterArray, CoupleDelimiter)
            CheckBoxSetValue(chkOnExitCompactDatabase, OnExitCompactDatabaseFlag)
            ComboBoxAddItem(ComboBoxCheckForUpdates, "Each time SQROT starts", 1)
            ComboBoxAddItem(ComboBoxCheckForUpdates, "Never", 0)
            ' 0 is "never"; any other value, including -2 (never set), checks at start.
            ComboBoxSetListIndexByItemData(ComboBoxCheckForUpdates, If(CheckForUpdatesIndicator = 0, 0, 1))
            ' A stored format is selected even when it is not a preset, because MeFormatLoad
            ' appends it. The selection raises SelectedIndexChanged, which fills the example
            ' label.
            MeFormatLoad(comboFormatDate, New String() {"MM/dd/yyyy", "dd/MM/yyyy", "yyyy-MM-dd", "dd.MM.yyyy", "d MMM yyyy", "MMM d, yyyy"}, DateFormatGrid)
            MeFormatLoad(comboFormatTime, New String() {"HH:mm", "H:mm", "hh:mm tt", "h:mm tt"}, TimeFormatGrid)
            ComboBoxAddItem(ComboCurrency, "$  Dollar", GIF.DOLLAR)
            ComboBoxAddItem(ComboCurrency, "€  Euro", GIF.EURO)
            ComboBoxAddItem(ComboCurrency, "£  Pound", GIF.POUND)
            ComboBoxAddItem(ComboCurrency, "¥  Yen", GIF.YEN)
            ' -1 (not yet chosen) shows the dollar, but is kept unless the user picks a symbol.
            ComboBoxSetListIndexByItemData(ComboCurrency, GifCurrency)

            '  new rotation defaults
            CheckBoxSetValue(chkSetFourCouplesOut, NewRotationDefaults.FourCouplesOutFlag)
            CheckBoxSetValue(chkLimitSquares, NewRotationDefaults.LimitSquaresFlag)
            ' Clamped to the spin box's own range so that setting Value cannot throw.
            UpDownLimitSquares.Value = RangeLimitInt32(NewRotationDefaults.LimitSquaresValue, UpDownLimitSquares.Minimum, UpDownLimitSquares.Maximum)
            CheckBoxSetValue(chkStudentsMustDance, NewRotationDefaults.StudentsMustDanceFlag)
            CheckBoxSetValue(chkStudentsEvenDistribution, NewRotationDefaults.StudentsEvenFlag)
            CheckBoxSetValue(chkAngelsWillSitout, NewRotationDefaults.AngelsWillSitoutFlag)
            CheckBoxSetValue(chkAngelsEvenDistribution, NewRotationDefaults.AngelsEvenFlag)
            CheckBoxSetValue(chkShowPaid, NewRotationDefaults.ShowPaidFlag)
            CheckBoxSetValue(chkShowVaccinated, NewRotationDefaults.ShowVaccinatedFlag)

            '  scanner
            ComboBoxAddItem(comboScannerTerminator, "LF (Control+J)", SCANNER_TERM_CONTROL_J)
            ComboBoxAddItem(comboScannerTerminator, "CR (Carriage Return)", SCANNER_TERM_CR)
            ComboBoxAddItem(comboScannerTerminator, "Tab", SCANNER_TERM_TAB)
            ComboBoxSetListIndexByItemData(comboScannerTerminator, ScannerTerminatorInd)
            ComboBoxAddItem(comboScannerDefaultAction, "Ready - Absent", SCANNER_ACTION_READY_ABSENT)
            ComboBoxAddItem(comboScannerDefaultAction, "Ready - Sitout - Absent", SCANNER_ACTION_READY_SITOUT_ABSENT)
            ComboBoxSetListIndexByItemData(comboScannerDefaultAction, ScannerActionInd)
            CheckBoxSetValue(chkScannerAlwaysOn, ScannerAlwaysOnFlag)
            ComboBoxAddItem(ComboPopupLocation, "Where it was left", SCANNER_POPUP_LOCATION_DEFAULT)
            ComboBoxAddItem(ComboPopupLocation, "Centre of the screen", SCANNER_POPUP_LOCATION_CENTER)
            ComboBoxAddItem(ComboPopupLocation, "Bottom of the screen", SCANNER_POPUP_LOCATION_BOTTOM)
            ComboBoxSetListIndexByItemData(ComboPopupLocation, ScannerPopupLocationInd)
            MeRangeInit(UpDownPopupFadeOut, cmdFadeOutMin, cmdFadeOutMax, SCANNER_FADE_OUT_NSEC_MIN, SCANNER_FADE_OUT_NSEC_MAX, ScannerPopupFadeOutNumberOfSeconds)
            ' Work on copies so that a font picked and then abandoned with Escape or X never
            ' reaches the globals.
            PopupFontName = ScannerPopupFontName
            PopupFontSize = ScannerPopupFontSize
            PopupFontBoldFlag = ScannerPopupFontBoldFlag
            PopupFontItalicFlag = ScannerPopupFontItalicFlag
            MeScannerFontShow()

            ' A TabToShow outside 0 to TabCount-1, such as -1, leaves the tab selected in the
            ' designer.
            If TabToShow >= 0 And TabToShow < TabControl1.TabCount Then TabControl1.SelectedIndex = TabToShow

            ' chkHotKey_CheckStateChanged skipped MeUpdateEnabled during loading, so it runs once
            ' here to match the check box that was just set.
            LoadIpFlag = False
            MeUpdateEnabled()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Activated fires every time the dialog regains focus; the flag limits the focus move to the
    ''' first time.
    ''' </summary>
    Private Sub Me_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        If ThisFormFtt Then
            ThisFormFtt = False
            SetFocusTo(cmdClose)
        End If
    End Sub

    ''' <summary>
    ''' Only Close (DialogResult OK) saves; Escape, Ctrl+Q and the caption's X leave every setting
    ''' as it was.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' MeSave runs here, before FormClosed, so Me_FormClosed already sees the new
        ' CoupleDelimiter.
        If Me.DialogResult = DialogResult.OK Then MeSave()
    End Sub

    ''' <summary>
    ''' After a save, the open windows take the new settings: the rotation window its hot keys and,
    ''' when the couple delimiter changed, the couple names; the scanner popup its font and place.
    ''' </summary>
    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Cancelled closes leave the other windows alone.
        Try
            If Me.DialogResult <> DialogResult.OK Then Exit Sub
            ' CoupleDelimiter already holds the saved choice, so a difference from
            ' OrigCoupleDelimiter means the user picked a new one.
            Dim DelimiterChangedFlag As Boolean = (CoupleDelimiter <> OrigCoupleDelimiter)
            If RotationLoadedFlag AndAlso FormRotation IsNot Nothing Then
                FormRotation.AfterPreferencesGlobal(DelimiterChangedFlag)
            ElseIf DelimiterChangedFlag Then
                GlobalUpdateCoupleNames()
            End If
            ' Runs after every saved close, whether or not any scanner setting changed.
            RefreshScannerPopup()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' OK: Me_FormClosing saves. Close is called too, so the save also happens when the form was
    ''' shown without ShowDialog (FormClosing still runs once).
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ' Topic 12 in the help database.
        HelpDatabase.ShowUniqueId(HELP_ID_PREFERENCES_GLOBAL, 0)
    End Sub

    ''' <summary>
    ''' Copies the dialog into the program's globals, then writes them: SqrotRegistryWrite for the
    ''' ones it keeps, the REG_ names for the rest. The currency and grid formats are written only
    ''' when changed here.
    ''' </summary>
    Private Sub MeSave()
        ' Each section copies controls into the globals and then writes the ones with REG_ names.
        ' The final SqrotRegistryWrite covers the remaining globals, so it must come after all the
        ' assignments.
        Try
            '  tip generation
            DynamicHotKeyEnabledFlag = CheckBoxIsChecked(chkHotKey)
            ' A combo with no selection leaves its global as it was. That covers a stored value
            ' outside 1-26 that loaded with no selection.
            MeHotKeySave(comboHotKeyNextTip, HotKeyValNextTip)
            MeHotKeySave(ComboHotKeyStarTipA, HotKeyValStarTipA)
            MeHotKeySave(ComboHotKeyStarTipB, HotKeyValStarTipB)
            MeHotKeySave(ComboHotKeyStarTipC, HotKeyValStarTipC)
            ' The spin boxes already enforce their ranges, so the Decimal values convert without
            ' further checks.
            GenTipMaxOptimizationNumberOfSeconds = CInt(UpDownLimitOptimization.Value)
            IgnoreInNOutMNumberOfMinutes = CInt(UpDownIgnoreInNOutM.Value)
            TipDispAutoCloseEnabled = CheckBoxIsChecked(chkTipDispAutoClose)
            TipDispAutoCloseNumberOfMinutes = CInt(UpDownTipDispAutoClose.Value)
            RegistryWriteInt32(REG_LIMIT_OPTIMIZATION_NSEC, GenTipMaxOptimizationNumberOfSeconds)
            RegistryWriteInt32(REG_IGNORE_IN_N_OUT_M_NMINUTES, IgnoreInNOutMNumberOfMinutes)
            RegistryWriteBoolean(REG_TIP_DISP_AUTO_CLOSE_ENABLED, TipDispAutoCloseEnabled)
            RegistryWriteInt32(REG_TIP_DISP_AUTO_CLOSE_MINUTES, TipDispAutoCloseNumberOfMinutes)

            '  colours
            SiColorReady = LocalColors(0)
            SiColorSitout = LocalColors(1)
            SiColorAbsent = LocalColors(2)
            SiColorMustDance = LocalColors(3)
            SiColorOutNext = LocalColors(4)
            CardsColorFill = LocalColors(5)
            RegistryWriteColor(REG_SI_COLOR_READY, SiColorReady)
            RegistryWriteColor(REG_SI_COLOR_SITOUT, SiColorSitout)
            RegistryWriteColor(REG_SI_COLOR_ABSENT, SiColorAbsent)
            RegistryWriteColor(REG_SI_COLOR_MUST_DANCE, SiColorMustDance)
            RegistryWriteColor(REG_SI_COLOR_OUT_NEXT, SiColorOutNext)
            RegistryWriteColor(REG_CARDS_COLOR_FILL, CardsColorFill)

            '  folders
            OutputFolder = txtOutputFolder.Text.Trim
            RegistryWriteString(REG_OUTPUT_FOLDER, OutputFolder)

            '  miscellaneous
            If ComboCoupleDelimiter.SelectedIndex >= 0 Then CoupleDelimiter = CoupleDelimiterArray(ComboCoupleDelimiter.SelectedIndex)
            OnExitCompactDatabaseFlag = CheckBoxIsChecked(chkOnExitCompactDatabase)
            ' Whatever was stored before, including -2, is replaced by the id of the chosen line:
            ' 1 or 0 as added in Me_Load.
            CheckForUpdatesIndicator = ComboBoxGetSelectedItemId(ComboBoxCheckForUpdates)
            RegistryWriteInt32(REG_CHECK_FOR_UPDATES, CheckForUpdatesIndicator)
            ' Set only by a user change after loading. Otherwise the grid formats, including a
            ' custom one that was appended, are left exactly as they were.
            If FormatChangedFlag Then
                DateFormatGrid = comboFormatDate.Text
                TimeFormatGrid = comboFormatTime.Text
                RegistryWriteString(REG_DATE_FORMAT_GRID, DateFormatGrid)
                RegistryWriteString(REG_TIME_FORMAT_GRID, TimeFormatGrid)
            End If
            ' If the user never picks, a GifCurrency of -1 (not yet chosen) survives even though
            ' the dollar was shown.
            If CurrencyChangedFlag Then
                GifCurrency = ComboBoxGetSelectedItemId(ComboCurrency)
                RegistryWriteInt32(REG_GIF_CURRENCY, GifCurrency)
            End If

            '  new rotation defaults
            With NewRotationDefaults
                .FourCouplesOutFlag = CheckBoxIsChecked(chkSetFourCouplesOut)
                .LimitSquaresFlag = CheckBoxIsChecked(chkLimitSquares)
                .LimitSquaresValue = CInt(UpDownLimitSquares.Value)
                .StudentsMustDanceFlag = CheckBoxIsChecked(chkStudentsMustDance)
                .StudentsEvenFlag = CheckBoxIsChecked(chkStudentsEvenDistribution)
                .AngelsWillSitoutFlag = CheckBoxIsChecked(chkAngelsWillSitout)
                .AngelsEvenFlag = CheckBoxIsChecked(chkAngelsEvenDistribution)
                .ShowPaidFlag = CheckBoxIsChecked(chkShowPaid)
                .ShowVaccinatedFlag = CheckBoxIsChecked(chkShowVaccinated)
                RegistryWriteBoolean(REG_NEWROT_SET_FOUR_COUPLES_OUT, .FourCouplesOutFlag)
                RegistryWriteBoolean(REG_NEWROT_LIMIT_SQUARES, .LimitSquaresFlag)
                RegistryWriteInt32(REG_NEWROT_LIMIT_SQUARES_VALUE, .LimitSquaresValue)
                RegistryWriteBoolean(REG_NEWROT_STUDENTS_MUST_DANCE, .StudentsMustDanceFlag)
                RegistryWriteBoolean(REG_NEWROT_STUDENTS_EVEN_DISTRIBUTION, .StudentsEvenFlag)
                RegistryWriteBoolean(REG_NEWROT_ANGELS_WILL_SITOUT, .AngelsWillSitoutFlag)
                RegistryWriteBoolean(REG_NEWROT_ANGELS_EVEN_DISTRIBUTION, .AngelsEvenFlag)
                RegistryWriteBoolean(REG_NEWROT_SHOW_PAID, .ShowPaidFlag)
                RegistryWriteBoolean(REG_NEWROT_SHOW_VACCINATED, .ShowVaccinatedFlag)
            End With

            '  scanner
            ScannerTerminatorInd = ComboBoxGetSelectedItemId(comboScannerTerminator)
            ScannerActionInd = ComboBoxGetSelectedItemId(comboScannerDefaultAction)
            ScannerAlwaysOnFlag = CheckBoxIsChecked(chkScannerAlwaysOn)
            ScannerPopupLocationInd = ComboBoxGetSelectedItemId(ComboPopupLocation)
            ScannerPopupFadeOutNumberOfSeconds = CInt(UpDownPopupFadeOut.Value)
            ' The dialog's working font becomes the global font only here.
            ScannerPopupFontName = PopupFontName
            ScannerPopupFontSize = PopupFontSize
            ScannerPopupFontBoldFlag = PopupFontBoldFlag
            ScannerPopupFontItalicFlag = PopupFontItalicFlag
            RegistryWriteInt32(REG_SCANNER_FADE_OUT_NSEC, ScannerPopupFadeOutNumberOfSeconds)
            RegistryWriteString(REG_SCANNER_POPUP_FONT_NAME, ScannerPopupFontName)
            RegistryWriteSingle(REG_SCANNER_POPUP_FONT_SIZE, ScannerPopupFontSize)
            RegistryWriteBoolean(REG_SCANNER_POPUP_FONT_BOLD_FLAG, ScannerPopupFontBoldFlag)
            RegistryWriteBoolean(REG_SCANNER_POPUP_FONT_ITALIC_FLAG, ScannerPopupFontItalicFlag)

            '  couple delimiter, compact on exit, hot keys and scanner codes
            SqrotRegistryWrite()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The hot-key combos and their labels are enabled while chkHotKey is checked.
    ''' </summary>
    Private Sub MeUpdateEnabled()
        ' Called once after loading and on each later check change.
        Dim HotKeyFlag As Boolean = CheckBoxIsChecked(chkHotKey)
        For Each Ctl As Control In New Control() {comboHotKeyNextTip, lblHotKeyNextTip, ComboHotKeyStarTipA, lblHotKeyStarTipA, ComboHotKeyStarTipB, lblHotKeyStarTipB, ComboHotKeyStarTipC, lblHotKeyStarTipC}
            Ctl.Enabled = HotKeyFlag
        Next
    End Sub

    Private Sub chkHotKey_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHotKey.CheckStateChanged
        ' During loading, Me_Load makes this call itself at the end.
        If Not LoadIpFlag Then MeUpdateEnabled()
    End Sub

    ''' <summary>
    ''' A hot-key value is the letter's place in the alphabet (7 = Ctrl+G), as the rotation, tip
    ''' display and open tip windows read it. A stored value outside 1-26 shows no selection and is
    ''' kept.
    ''' </summary>
    Private Sub MeHotKeyLoad(ByVal Combo As ComboBox, ByVal HotKeyVal As Integer)
        ' Item index = value - 1. For example, value 1 is index 0, "Ctrl+A", and value 26 is index
        ' 25, Chr(65 + 25) = "Ctrl+Z".
        For I As Integer = 1 To 26
            Combo.Items.Add("Ctrl+" & Chr(Asc("A") + I - 1))
        Next
        ' Values 0, negative or above 26 give -1, so no item is selected.
        Combo.SelectedIndex = If(HotKeyVal >= 1 And HotKeyVal <= 26, HotKeyVal - 1, -1)
    End Sub

    ''' <summary>
    ''' Writes straight into the global passed ByRef. For example, index 6 gives 7. With no
    ''' selection the global is not touched.
    ''' </summary>
    Private Sub MeHotKeySave(ByVal Combo As ComboBox, ByRef HotKeyVal As Integer)
        If Combo.SelectedIndex >= 0 Then HotKeyVal = Combo.SelectedIndex + 1
    End Sub

    ''' <summary>
    ''' The Min and Max buttons show the ends of the range and set the spin box to them.
    ''' </summary>
    Private Sub MeRangeInit(ByVal UpDown As NumericUpDown, ByVal MinButton As Button, ByVal MaxButton As Button, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal CurValue As Integer)
        ' Minimum and Maximum are set before Value so the clamped current value always fits.
        UpDown.Minimum = MinValue
        UpDown.Maximum = MaxValue
        UpDown.Value = RangeLimitInt32(CurValue, MinValue, MaxValue)
        MinButton.Text = MinValue.ToString
        MaxButton.Text = MaxValue.ToString
        ' The Tag links each end button to its spin box, so one click handler serves all three
        ' ranges.
        MinButton.Tag = UpDown
        MaxButton.Tag = UpDown
        SelectAllOnEnterNumericUpDown(UpDown)
    End Sub

    Private Sub cmdRangeEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTipDispMin.Click, cmdTipDispMax.Click, cmdIgnoreInNOutMMin.Click, cmdIgnoreInNOutMMax.Click, cmdFadeOutMin.Click, cmdFadeOutMax.Click
        Try
            Dim Btn As Button = CType(sender, Button)
            ' The caption was set from an Integer in MeRangeInit, so CInt reads back exactly the
            ' range end, which is always a legal Value.
            CType(Btn.Tag, NumericUpDown).Value = CInt(Btn.Text)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Fills a grid format combo; a stored format not in the list is added to it.
    ''' </summary>
    Private Sub MeFormatLoad(ByVal Combo As ComboBox, ByVal Formats() As String, ByVal CurFormat As String)
        ' For example, a stored "yyyy/MM/dd" that is not among the presets becomes the last item
        ' and is selected.
        Combo.Items.AddRange(Formats)
        If Array.IndexOf(Formats, CurFormat) < 0 Then Combo.Items.Add(CurFormat)
        ' This raises SelectedIndexChanged, which fills the example label.
        Combo.SelectedItem = CurFormat
    End Sub

    Private Sub comboFormatDate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboFormatDate.SelectedIndexChanged
        ' Shows the current date and time in the chosen pattern. The same handler marks the format
        ' as changed once loading is over.
        lblDateExample.Text = Format(Now, comboFormatDate.Text)
        If Not LoadIpFlag Then FormatChangedFlag = True
    End Sub

    Private Sub comboFormatTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboFormatTime.SelectedIndexChanged
        lblTimeExample.Text = Format(Now, comboFormatTime.Text)
        If Not LoadIpFlag Then FormatChangedFlag = True
    End Sub

    Private Sub ComboCurrency_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboCurrency.SelectedIndexChanged
        ' The item data is the currency's index in GifImageList. A bad index or no selection
        ' leaves the picture as it was.
        Dim GifIndex As Integer = ComboBoxGetSelectedItemId(ComboCurrency)
        If GifImageList IsNot Nothing AndAlso GifIndex >= 0 AndAlso GifIndex < GifImageList.Images.Count Then PictureBox1.Image = GifImageList.Images(GifIndex)
        If Not LoadIpFlag Then CurrencyChangedFlag = True
    End Sub

    Private Sub ComboCoupleDelimiter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboCoupleDelimiter.SelectedIndexChanged
        ' No change flag is needed here: MeSave always reads the delimiter from the combo.
        lblCoupleDelimiterExample.Text = "Bob" & ComboCoupleDelimiter.Text & "Mary"
    End Sub

    Private Sub MeColorsShow()
        ' The three arrays all have six entries, so one loop paints both the button and the label
        ' for each setting.
        For I As Integer = 0 To ColorButtons.Length - 1
            ColorButtons(I).BackColor = LocalColors(I)
            ColorLabels(I).BackColor = LocalColors(I)
        Next
    End Sub

    Private Sub cmdColorValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColorValue2.Click, cmdColorValue3.Click, cmdColorValue4.Click, cmdColorValue5.Click, cmdColorValue6.Click, cmdColorValue10.Click
        ' The clicked button's position in ColorButtons picks the setting. A label reading X gives
        ' the title "X Color".
        Dim I As Integer = Array.IndexOf(ColorButtons, sender)
        ColorDialogWithTitle(LocalColors(I), ColorLabels(I).Text & " Color", True)
        MeColorsShow()
    End Sub

    ''' <summary>
    ''' Default 1 resets the five condensed display colours, Default 3 the cards' fill.
    ''' </summary>
    Private Sub cmdColorDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColorDefault1.Click, cmdColorDefault3.Click
        ' Default 1 covers indexes 0 to 4, the condensed display colours; Default 3 covers only
        ' index 5. The change stays local until Close.
        For I As Integer = If(sender Is cmdColorDefault1, 0, 5) To If(sender Is cmdColorDefault1, 4, 5)
            LocalColors(I) = DefaultColors(I)
        Next
        MeColorsShow()
    End Sub

    ''' <summary>
    ''' The grid and toolbar colours have their own dialogs, which save on their own OK.
    ''' </summary>
    Private Sub cmdColorsGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColorsGrid.Click
        XtraGridColorsSelect()
    End Sub

    Private Sub cmdColorsToolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColorsToolbar.Click
        clsToolbarColors.PromptUser()
    End Sub

    Private Sub cmdOutputFolderBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutputFolderBrowse.Click
        TextBoxFolderBrowse(txtOutputFolder, "Output")
    End Sub

    Private Sub MeScannerFontShow()
        ' The sample label shows the working font, not the saved one.
        lblScannerPopupSampleText.Font = FontNameSizeBoldItalic(PopupFontName, PopupFontSize, PopupFontBoldFlag, PopupFontItalicFlag)
    End Sub

    Private Sub cmdScannerFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScannerFont.Click
        Dim ModifiedFlag As Boolean
        ' Edits the four working fields. The sample is redrawn only when the dialog reports a
        ' change.
        FontDialogWithBoldAndItalic(PopupFontName, PopupFontSize, PopupFontBoldFlag, PopupFontItalicFlag, ModifiedFlag, 0)
        If ModifiedFlag Then MeScannerFontShow()
    End Sub

End Class
End Namespace
