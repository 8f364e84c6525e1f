' Builds cards for a range of couples, each a table of values read from a binary card file, and
' sends them either to a plain text file or to a print preview. On load, the form first reads the
' file's limits (the largest tip count and the smallest and largest couple). It then restores
' saved registry settings within those limits and writes them back on close. Both outputs share
' one layout: MePrintToFile writes fixed-width text with a line budget per page. MePrintToPreview
' instead measures a character cell in a cancelled first print run, then lets MePrintPage draw
' cards page by page, carrying progress in the Pw fields. The destination option buttons decide
' which group and command button is shown.
Imports System.Text
Imports System.Drawing
Imports System.Drawing.Printing

Namespace sqrot
Friend Class frmCards
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Smallest tip count the spinner allows; the registry read in Me_Load uses the literal 2 for
    ''' the same bound.
    ''' </summary>
    Const PC_MIN_N_TIP As Int32 = 2

    ''' <summary>
    ''' Limits for characters per line and lines per page in text-file output; both spinners and the
    ''' registry reads are clamped to these.
    ''' </summary>
    Const TEXT_MIN_CPL As Int32 = 20
    Const TEXT_MAX_CPL As Int32 = 9999
    Const TEXT_MIN_LPP As Int32 = 20
    Const TEXT_MAX_LPP As Int32 = 9999

    ''' <summary>
    ''' Registry value names under which each setting is saved in Me_FormClosed and restored in
    ''' Me_Load; renaming one loses the stored value.
    ''' </summary>
    Const REG_CARDS_LANDSCAPE_FLAG As String = "CardsLandscapeFlag"
    Const REG_START_COUPLE = "CardsStartCouple"
    Const REG_END_COUPLE As String = "CardsEndCouple"
    Const REG_N_TIP As String = "CardsNTip"
    Const REG_DASH4_FLAG As String = "CardsDash4Flag"
    Const REG_FONT_NAME As String = "CardsFontName"
    Const REG_FONT_SIZE As String = "CardsFontSize"
    Const REG_LEFT_JUSTIFY_FLAG As String = "CardsLeftJustifyFlag"
    Const REG_HEADER As String = "CardsHeader"
    Const REG_TEXT_CPL As String = "CardsTextCpl"
    Const REG_TEXT_LPP As String = "CardsTextLpp"
    Const REG_DESTINATION_PRINTER_FLAG As String = "CardsToPrinterFlag"

    Dim DestinationPrinterFlag As Boolean
    Dim LandscapeFlag As Boolean
    Dim LeftJustifyFlag As Boolean
    ''' <summary>
    ''' True only while Me_Load runs, so txtHeader_TextChanged ignores header text written while the
    ''' form is being filled.
    ''' </summary>
    Dim LoadIpFlag As Boolean
    ''' <summary>
    ''' Lets Me_Activated run its setup only on the first activation.
    ''' </summary>
    Dim ThisFormFtt As Boolean = True
    ''' <summary>
    ''' Limits read from records 1 to 3 of the card file by MeReadSpecsFromCardFile; they bound the
    ''' spinners and also appear in the record-position formula used by both outputs.
    ''' </summary>
    Dim PcMinNCouple As Int32
    Dim PcMaxNCouple As Int32
    Dim PcMaxNTip As Int32

    ''' <summary>
    ''' Current selections; the control handlers write into these, and both output methods read
    ''' these rather than the controls.
    ''' </summary>
    Dim PcBegCoupleIndex As Int32
    Dim PcEndCoupleIndex As Int32
    Dim PcNTip As Int32
    Dim PcDash4Flag As Boolean
    Dim PcFontName As String
    Dim PcFontSize As Single
    Dim PcHeader As String
    Dim PcTextCpl As Int32
    Dim PcTextLpp As Int32

    ''' <summary>
    ''' Working state shared between MePrintToPreview and MePrintPage, which runs once per page;
    ''' PwCouple carries the last card drawn from one page to the next.
    ''' </summary>
    Dim PwGetDeltaDataOnlyFlag As Boolean
    ''' <summary>
    ''' Width of one digit and height of one line in PwFont, measured during the cancelled first
    ''' print run; positions on the page are built from multiples of these.
    ''' </summary>
    Dim PwDeltaX As Single
    Dim PwDeltaY As Single
    Dim PwFont As Font
    Dim PwFontBold As Font
    Dim PwCouple As Int32
    Dim PwNCoupleCol As Int32
    Dim PwColsPerEntry As Int32
    ''' <summary>
    ''' File number of the card file, opened by MePrintToPreview before the preview and read by
    ''' MePrintPage on every page.
    ''' </summary>
    Dim PwCardFile As Int32
    ''' <summary>
    ''' PwNColsNeeded is the card width in character cells; PwMaxNRow and PwMaxNCol are how many
    ''' lines and cells fit on the page.
    ''' </summary>
    Dim PwNColsNeeded As Int32
    Dim PwMaxNRow As Int32
    Dim PwMaxNCol As Int32


    ''' <summary>
    ''' Keeps PcDash4Flag in step with the check box; the flag adds a rule after every fourth tip
    ''' row in both outputs.
    ''' </summary>
    Private Sub chkDash4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDash4.CheckStateChanged
        PcDash4Flag = CheckBoxIsChecked(chkDash4)
    End Sub



    ''' <summary>
    ''' The paired controls sit at the same position (see Me_Load), so this sets opposite visibility
    ''' for each pair: printer group, preview button and printer selector for the printer, file
    ''' group and generate button for a file.
    ''' </summary>
    Private Sub UpdateDestDependent()
        Try
            GroupPrinter.Visible = DestinationPrinterFlag
            cmdPrintPreview.Visible = DestinationPrinterFlag
            GroupFile.Visible = Not DestinationPrinterFlag
            cmdGenerateCards.Visible = Not DestinationPrinterFlag

            cmdPrinterInit.Visible = DestinationPrinterFlag
            lblGlobalPrinterName.Visible = DestinationPrinterFlag

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub UpdateOrientation()
        imageLandscape.Visible = optLandscape.Checked
        imagePortrait.Visible = optPortrait.Checked
    End Sub

    ''' <summary>
    ''' The ThisFormFtt guard limits this to the first activation. LoadIpFlag is already False here,
    ''' so setting txtHeader passes through txtHeader_TextChanged, and the header restored in
    ''' Me_Load is replaced by the default summary of the current selection.
    ''' </summary>
    Private Sub Me_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        'Select first control after locked form initializes
        Try
            If (ThisFormFtt) Then
                ThisFormFtt = False
                txtHeader.Text = DefaultStr()
                SetFocusTo(NumericUpDownStartCouple)
                NumericUpDownHighlight(NumericUpDownStartCouple)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The card file limits must be read before the registry values, because
    ''' they give the ranges the saved couple and tip values are clamped to. The begin couple is
    ''' read before the end couple because it is the end couple's lower bound. LoadIpFlag stays set
    ''' throughout so control events raised while filling the form do not overwrite PcHeader.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try
            LoadIpFlag = True
            FormSetIcon(Me, MIL.SQROT)

            ButtonSetPicture(cmdPrintPreview, MIL.PRINT, 0)
            ButtonSetPicture(cmdGenerateCards, MIL.CARDS, 0)
            ButtonSetPicture(cmdClose, MIL.CLOSE, 0)
            ButtonSetPicture(cmdHelp, MIL.HELP_DATABASE, 0)

            SelectAllOnEnterNumericUpDown(NumericUpDownStartCouple)
            SelectAllOnEnterNumericUpDown(NumericUpDownEndCouple)
            SelectAllOnEnterNumericUpDown(NumericUpDownNTips)
            SelectAllOnEnterNumericUpDown(NumericUpDownCpl)
            SelectAllOnEnterNumericUpDown(NumericUpDownLpp)

            SelectAllOnEnterTextBox(txtHeader)

            BlueOrBlackInitCheckBox(chkDash4, KEY_BACKCOLOR_CHAR)
            BlueOrBlackInitAll(Me, KEY_BACKCOLOR_CHAR)


            ' Places Help 16 pixels left of Close, then puts both Generate and Preview at the same
            ' spot 16 pixels left of Help; only one of the two is visible at a time, so they do
            ' not overlap.
            Dim X1 As Int32 = cmdClose.Left : Dim y1 As Int32 = cmdClose.Top
            X1 = X1 - cmdHelp.Width - 16
            ButtonMove(cmdHelp, X1, y1, -1)
            ButtonMove(cmdGenerateCards, X1 - cmdGenerateCards.Width - 16, y1, -1)
            ButtonMove(cmdPrintPreview, X1 - cmdPrintPreview.Width - 16, y1, -1)

            ' The file group is stacked on the printer group for the same reason:
            ' UpdateDestDependent shows only one of them.
            GroupBoxMove(GroupFile, GroupPrinter.Left, GroupPrinter.Top, -1)

            HandlerAddCloseFormOnEscapeOrControlQ(Me)
            MeReadSpecsFromCardFile()

            ' Defaults when nothing is saved: couples 5 to 25, 10 tips, 10 point Courier New, 80
            ' characters by 63 lines, left justified, printer destination.
            LandscapeFlag = RegistryReadBoolean(REG_CARDS_LANDSCAPE_FLAG, False)
            PcBegCoupleIndex = RegistryReadInt32WithRange(REG_START_COUPLE, PcMinNCouple, PcMaxNCouple, 5)
            PcEndCoupleIndex = RegistryReadInt32WithRange(REG_END_COUPLE, PcBegCoupleIndex, PcMaxNCouple, 25)
            PcNTip = RegistryReadInt32WithRange(REG_N_TIP, 2, PcMaxNTip, 10)
            PcDash4Flag = RegistryReadBoolean(REG_DASH4_FLAG, True)
            PcFontName = RegistryReadString(REG_FONT_NAME, "Courier New")
            PcFontSize = RegistryReadSingleWithRange(REG_FONT_SIZE, 6, 18, 10)
            LeftJustifyFlag = RegistryReadBoolean(REG_LEFT_JUSTIFY_FLAG, True)
            PcHeader = RegistryReadString(REG_HEADER, "")
            PcTextCpl = RegistryReadInt16WithRange(REG_TEXT_CPL, TEXT_MIN_CPL, TEXT_MAX_CPL, 80)
            PcTextLpp = RegistryReadInt16WithRange(REG_TEXT_LPP, TEXT_MIN_LPP, TEXT_MAX_LPP, 63)
            DestinationPrinterFlag = RegistryReadBoolean(REG_DESTINATION_PRINTER_FLAG, True)

            ' The spinners are bounded by the card file limits rather than by each other, so the
            ' end value can still be set below the begin value; both output methods check for that
            ' before doing any work.
            NumericUpDownInit(NumericUpDownStartCouple, PcMinNCouple, PcMaxNCouple, PcBegCoupleIndex)
            NumericUpDownInit(NumericUpDownEndCouple, PcMinNCouple, PcMaxNCouple, PcEndCoupleIndex)
            NumericUpDownInit(NumericUpDownNTips, PC_MIN_N_TIP, PcMaxNTip, PcNTip)
            NumericUpDownInit(NumericUpDownCpl, TEXT_MIN_CPL, TEXT_MAX_CPL, PcTextCpl)
            NumericUpDownInit(NumericUpDownLpp, TEXT_MIN_LPP, TEXT_MAX_LPP, PcTextLpp)
            UpdateFont()

            lblRangeStartCouple.Text = CStr(PcMinNCouple) & " to " & PcMaxNCouple
            lblRangeEndCouple.Text = CStr(PcMinNCouple) & " to " & PcMaxNCouple
            lblRangeTips.Text = CStr(PC_MIN_N_TIP) & " to " & PcMaxNTip
            ' Written after the spinners are set up, so any default text a spinner's ValueChanged
            ' handler put into the box is overwritten by the saved header.
            txtHeader.Text = PcHeader
            CheckBoxSetValue(chkDash4, PcDash4Flag)

            UpdateNCouple()
            UpdatePrinterName()

            If LeftJustifyFlag Then
                RadioButtonSetValue(optLeftJustify, True)
            Else
                RadioButtonSetValue(optRightJustify, True)
            End If
            UpdateJustify()

            If DestinationPrinterFlag Then
                RadioButtonSetValue(optPrinter, True)
            Else
                RadioButtonSetValue(optFile, True)
            End If
            UpdateDestDependent()

            If LandscapeFlag Then
                optLandscape.Checked = True
            Else
                optPortrait.Checked = True
            End If
            UpdateOrientation()
            LoadIpFlag = False
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the font dialog on the current name and size; only when it reports a change is the
    ''' sample label rebuilt, so a cancelled dialog leaves the form as it was.
    ''' </summary>
    Private Sub ModifyFont()
        Dim ChangedFlag As Boolean
        Try
            FontDialogBasic(PcFontName, PcFontSize, ChangedFlag, WSTYLE_CARD_FONT_DIALOG)
            If (ChangedFlag) Then
                UpdateFont()
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub UpdateJustify()
        imageJustifyRight.Visible = optRightJustify.Checked
        imageJustifyLeft.Visible = optLeftJustify.Checked
    End Sub

    ''' <summary>
    ''' Saves each setting under its registry name. LandscapeFlag is re-read from the option button
    ''' first; the other values come from the fields the handlers keep current.
    ''' </summary>
    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            LandscapeFlag = optLandscape.Checked
            RegistryWriteBoolean(REG_CARDS_LANDSCAPE_FLAG, LandscapeFlag)
            RegistryWriteInt32(REG_START_COUPLE, PcBegCoupleIndex)
            RegistryWriteInt32(REG_END_COUPLE, PcEndCoupleIndex)
            RegistryWriteInt32(REG_N_TIP, PcNTip)
            RegistryWriteBoolean(REG_DASH4_FLAG, PcDash4Flag)
            RegistryWriteString(REG_FONT_NAME, PcFontName)
            RegistryWriteSingle(REG_FONT_SIZE, PcFontSize)
            RegistryWriteBoolean(REG_LEFT_JUSTIFY_FLAG, LeftJustifyFlag)
            RegistryWriteString(REG_HEADER, PcHeader)
            RegistryWriteInt32(REG_TEXT_CPL, PcTextCpl)
            RegistryWriteInt32(REG_TEXT_LPP, PcTextLpp)
            RegistryWriteBoolean(REG_DESTINATION_PRINTER_FLAG, DestinationPrinterFlag)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Each option handler acts only for the button that became checked, because the button being
    ''' cleared also raises CheckedChanged.
    ''' </summary>
    Private Sub optLeftJustify_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optLeftJustify.CheckedChanged
        If optLeftJustify.Checked Then
            LeftJustifyFlag = True
            UpdateJustify()
        End If
    End Sub

    Private Sub optLandscape_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optLandscape.CheckedChanged
        If optLandscape.Checked Then
            LandscapeFlag = True
            UpdateOrientation()
        End If
    End Sub

    Private Sub optPortrait_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPortrait.CheckedChanged
        If optPortrait.Checked Then
            LandscapeFlag = False
            UpdateOrientation()
        End If
    End Sub

    Private Sub optRightJustify_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optRightJustify.CheckedChanged
        If optRightJustify.Checked Then
            LeftJustifyFlag = False
            UpdateJustify()
        End If
    End Sub

    ''' <summary>
    ''' Ignored during Me_Load; otherwise the trimmed text becomes the header used by both outputs
    ''' and saved on close.
    ''' </summary>
    Private Sub txtHeader_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHeader.TextChanged
        If (LoadIpFlag) Then
            Exit Sub
        End If
        PcHeader = Trim(txtHeader.Text)
    End Sub
    Private Sub UpdateNCouple()
        'Update number of couples in selection
        Dim NCouple As Int32
        Try
            ' The count is end minus begin plus one, e.g. 5 to 25 gives 21. When begin exceeds end
            ' the count is zero or less, and the label is hidden instead of showing it.
            NCouple = PcEndCoupleIndex - PcBegCoupleIndex + 1
            With lblNCouples
                .Visible = (NCouple > 0)
                .Text = " " & Plural(NCouple, "couple", 513) & "total "
                .Refresh()
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub NumericUpDownStartCouple_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownStartCouple.ValueChanged

        ' Value is a Decimal and is converted to Int32 here. Each change of a couple or tip
        ' spinner resets the header to the default summary, replacing any header that was typed.
        PcBegCoupleIndex = NumericUpDownStartCouple.Value
        txtHeader.Text = DefaultStr()
        UpdateNCouple()
    End Sub

    Private Sub NumericUpDownEndCouple_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownEndCouple.ValueChanged

        PcEndCoupleIndex = NumericUpDownEndCouple.Value
        txtHeader.Text = DefaultStr()
        UpdateNCouple()
    End Sub

    Private Sub NumericUpDownNTips_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownNTips.ValueChanged

        ' Changing the tip count also resets the header, because the default summary names the tip
        ' count.
        PcNTip = NumericUpDownNTips.Value
        txtHeader.Text = DefaultStr()
    End Sub

    Private Sub cmdFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFont.Click
        Me.ModifyFont()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPreview.Click
        MePrintToPreview()
    End Sub

    ''' <summary>
    ''' After the shared printer choice is edited, the name label is refreshed and realigned under
    ''' the button.
    ''' </summary>
    Private Sub cmdPrinterInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrinterInit.Click
        GlobalPrinterNameEdit()
        UpdatePrinterName()
    End Sub

    Private Sub optPrinter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrinter.CheckedChanged
        If (RadioButtonIsChecked(optPrinter)) Then
            DestinationPrinterFlag = True
            UpdateDestDependent()
        End If
    End Sub

    Private Sub optFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFile.CheckedChanged
        If (RadioButtonIsChecked(optFile)) Then
            DestinationPrinterFlag = False
            UpdateDestDependent()
        End If
    End Sub

    Private Sub cmdGenerateCards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerateCards.Click
        MePrintToFile()
    End Sub

    ''' <summary>
    ''' Rebuilds the sample label in the chosen font. The size is shown rounded to two decimals:
    ''' 10.125 gives CInt(1012.5) = 1012 under banker's rounding, shown as 10.12.
    ''' </summary>
    Private Sub UpdateFont()
        'Update font name and size on form to current choice
        Dim ex As Exception
        Try
            With lblFont
                .Font = New Font(PcFontName, PcFontSize)
                .Text = " " & PcFontName & " "
                .Invalidate()
            End With
            lblFontSize.Text = CInt(PcFontSize * 100) / 100
        Catch ex
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Characters per line and lines per page only affect the text-file output; they do not reset
    ''' the header.
    ''' </summary>
    Private Sub NumericUpDownCpl_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownCpl.ValueChanged

        PcTextCpl = NumericUpDownCpl.Value
    End Sub

    Private Sub NumericUpDownLpp_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownLpp.ValueChanged

        PcTextLpp = NumericUpDownLpp.Value
    End Sub

    ''' <summary>
    ''' Used as the default header and as the suggested output file name, e.g. "5 to 25 couples, 10
    ''' tips".
    ''' </summary>
    Private Function DefaultStr() As String
        Return CStr(PcBegCoupleIndex) & " to " & CStr(PcEndCoupleIndex) & " couples, " & CStr(PcNTip) & " tips"
    End Function

    Private Sub UpdatePrinterName()
        'Update printer name on form
        Try
            lblGlobalPrinterName.Text = GlobalPrinterNameGet()
            lblGlobalPrinterName.Invalidate()

            ' Right-aligns the label with the printer button's right edge and 4 pixels below it,
            ' using the label's width after its new text was set.
            Dim X1 As Int32 = cmdPrinterInit.Left + cmdPrinterInit.Width - lblGlobalPrinterName.Width
            Dim y1 As Int32 = cmdPrinterInit.Top + cmdPrinterInit.Height + 4
            LabelMove(lblGlobalPrinterName, X1, y1, -1)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the cards as plain fixed-width text. It checks that the header and the selected
    ''' couples fit the characters per line, then opens the card file and asks for an output name.
    ''' It builds the whole text in a StringBuilder behind a cancellable progress form and writes
    ''' the file only when not cancelled.
    ''' </summary>
    Private Sub MePrintToFile()
        'Print the output to file
        Dim ACoupleIndex As Int32
        Dim Ch As Int16 'Int16 for compatibility with Get
        Dim ErrFlag As Boolean
        Dim Header As String = ""
        Dim I As Int32
        Dim IpIndex As Int32
        Dim IpEnd As Int32
        Dim OutputPathname As String = ""
        Dim J As Int32
        Dim L As Int32
        Dim LeadingSpaceCpl As Int32
        Dim CardCoupleIndex As Int32
        Dim M As String
        Dim MaxIndex As Int32
        Dim Msg As String
        Dim NLine As Int32
        Dim NColsNeeded As Int32
        Dim NCouple As Int32
        Dim StringBuilderData As New StringBuilder
        Dim IpCouple As String
        Dim ItipIndex As Int32
        Dim ItipChar As String
        Dim ItipCharIndex As Int32
        Dim ItipString As String
        Dim FileNumber As Int32
        Dim CardFileOpen As Boolean
        Dim SelectedFlag As Boolean
        Dim IpInProgress As clsInProgress
        Dim ex As Exception

        Try
            If (PcBegCoupleIndex > PcEndCoupleIndex) Then
                Msg = "Begin Couple (" & PcBegCoupleIndex & ") must be < End Couple (" & PcEndCoupleIndex & ")."
                MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, Text, MMB2.ME, 0, 0, 0, "", "", "")
                Exit Try
            End If

            NCouple = PcEndCoupleIndex - PcBegCoupleIndex + 1

            ' Each column is 3 characters wide while the end couple is below 100, otherwise 4,
            ' leaving room for a leading space before the number.
            If (PcEndCoupleIndex < 100) Then
                LeadingSpaceCpl = 3
            Else
                LeadingSpaceCpl = 4
            End If

            ' The header plus 11 + 1 fixed columns and one column width must fit on a line; a
            ' 24-character header with 3-wide columns needs 39.
            If (PcHeader.Length + 11 + 1 + LeadingSpaceCpl > PcTextCpl) Then
                Msg = "Characters per line and length of header are incompatible." & vbCrLf & vbCrLf
                Msg = Msg & "Increase value for characters per line" & vbCrLf
                Msg = Msg & "     or" & vbCrLf
                Msg = Msg & "Decrease length of header" & vbCrLf & vbCrLf
                Msg = Msg & "then try again."

                MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, Text, MMB2.ME, 0, 0, 0, "", "", "")
                Exit Try
            End If

            ' Card width in characters. For couples 5 to 25 with 3-wide columns this is 2 + 3 + 21
            ' * 3 = 68, which fits in the default 80.
            NColsNeeded = 2 + LeadingSpaceCpl + NCouple * LeadingSpaceCpl

            If (PcTextCpl < NColsNeeded) Then
                ' Reports how many columns would fit: with 60 characters per line and 3-wide
                ' columns, (60 - 5) \ 3 = 18 couples.
                NLine = (PcTextCpl - 2 - LeadingSpaceCpl) \ LeadingSpaceCpl
                Msg = "Only " & NLine & " couples can fit on a line." & vbCrLf
                Msg = Msg & NCouple & " couples selected." & vbCrLf & vbCrLf
                Msg = Msg & "Increase characters per line" & vbCrLf
                Msg = Msg & "     or" & vbCrLf
                Msg = Msg & "Decrease number of couples" & vbCrLf & vbCrLf
                Msg = Msg & "then try again."

                MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, "Unable to Generate File", MMB2.ME, 0, 0, 0, "", "", "")
                Exit Try
            End If

            NLine = PcHeader.Length + 11 + 1 + LeadingSpaceCpl
            ' The card is widened when the header line needs more room than the table.
            If (NLine > NColsNeeded) Then NColsNeeded = NLine

            Header = ""
            ' Left padding before the header. With width 68 and a 24-character header, (68 - 11 -
            ' 24) \ 2 - 1 = 15 spaces; no padding is added when the result is zero or less.
            MaxIndex = (NColsNeeded - 11 - PcHeader.Length) \ 2 - 1
            If (MaxIndex > 0) Then Header = Header & Space(MaxIndex)
            Header = Header & PcHeader

            ' The card file is opened before the output name is asked for, so it is closed again
            ' when that dialog is cancelled.
            OpenFile(CardPathname, FileNumber, 1, 2, ErrFlag, 0)
            If (ErrFlag) Then
                Exit Try
            End If
            CardFileOpen = True

            ' The suggested file name is the default summary, not the typed header.
            OutputPathname = FolderAndFilename(OutputFolder, DefaultStr() & ".txt")

            GetOutputPathname("Output file", OutputPathname, "", 1, SelectedFlag, 0)
            If (Not SelectedFlag) Then
                FileClose(FileNumber)
                Exit Try
            End If

            IpInProgress = New clsInProgress

            With IpInProgress
                .SetCallingForm(Me)
                .FormCaption = Text
                .IpMsgFontSize = 10
                .IpMessage = " Generating output ... "
                .CancelButtonVisible = True
                .ParentHourglassCursor = True
                .CancelPrompt = "Abort printing?"
                .GaugeVisible = True
                .BeginForm()
            End With

            Refresh()
            NLine = 0
            ' Cards are numbered from 1 up to the end couple, one per pass; on every card the
            ' columns still run from the begin couple to the end couple.
            CardCoupleIndex = NLine
            Dim DeltaPercent As Single = GetDeltaPercent(PcEndCoupleIndex)

            Do While CardCoupleIndex < PcEndCoupleIndex And Not IpInProgress.IsCancelled

                IpInProgress.TryDoEvents()

                CardCoupleIndex = CardCoupleIndex + 1
                ' Lines the next card takes: 6 fixed lines (top rule, title, blank, column
                ' numbers, rule, trailing blank), plus one per tip, plus one rule per full group
                ' of four tips when dashes are on. With 10 tips and dashes this is 6 + 10 + 9 \ 4
                ' = 18. At 63 lines per page three cards fit, since 54 + 18 > 63 starts a new
                ' page.
                IpEnd = NLine + 6 + PcNTip
                If (PcDash4Flag) Then IpEnd = IpEnd + (PcNTip - 1) \ 4
                If (IpEnd > PcTextLpp) Then
                    ' A closing rule and a form feed character end the page, and the line count
                    ' restarts for the new page.
                    StringBuilderData.AppendLine(New String("-"c, NColsNeeded))
                    StringBuilderData.Append(ChrW(12))
                    NLine = 0
                End If

                StringBuilderData.AppendLine(New String("-"c, NColsNeeded))
                NLine = NLine + 1

                M = "Couple # " & CardCoupleIndex
                ' Pads so the couple label ends at the card's right edge. With width 68, a
                ' 39-character header line (15 spaces + 24) and "Couple # 7" (10 characters), 19
                ' spaces go between.
                L = NColsNeeded - Header.Length - M.Length
                StringBuilderData.AppendLine(Header & Space(L) & M)
                StringBuilderData.AppendLine()
                NLine = NLine + 2

                ' The row label is a space, the card's couple number right-justified in 3, and a
                ' bar, 5 characters in all; the tip rows build the same width so their bars line
                ' up.
                StringBuilderData.Append(" " & RightJustify(Str(CardCoupleIndex), 3) & "|")
                J = 0

                For I = PcBegCoupleIndex To PcEndCoupleIndex
                    ' With left justification, columns for couples below the card's own couple are
                    ' dropped and the row shifts left; otherwise every column is printed. J totals
                    ' the width printed, for the rule below.
                    If (CardCoupleIndex <= I Or Not LeftJustifyFlag) Then
                        StringBuilderData.Append(RightJustify(Str(I), LeadingSpaceCpl))
                        J = J + LeadingSpaceCpl
                    End If
                Next I

                StringBuilderData.AppendLine()
                ' Padding plus dashes make 4 characters, so the plus sign falls under the bar;
                ' with 3-wide columns that is two spaces and two dashes.
                StringBuilderData.AppendLine(Space(5 - LeadingSpaceCpl) & New String("-", LeadingSpaceCpl - 1) & "+" & New String("-", J))
                NLine = NLine + 2

                ' The first character of each tip row spells Tip down the first three rows, then
                ' blanks. The tip letter comes from 64 + index, so tip 1 is A and tip 2 is B.
                ItipCharIndex = 0 : ItipString = "Tip"
                For ItipIndex = 1 To PcNTip

                    ItipCharIndex = ItipCharIndex + 1
                    If (ItipCharIndex <= ItipString.Length) Then
                        ItipChar = Mid(ItipString, ItipCharIndex, 1)
                    Else
                        ItipChar = " "
                    End If

                    StringBuilderData.Append(ItipChar & "  " & Chr(64 + ItipIndex) & "|")
                    For ACoupleIndex = PcBegCoupleIndex To PcEndCoupleIndex
                        If (CardCoupleIndex <= ACoupleIndex) Then
                            ' Record position of a value. Records 1 to 3 hold the limits, so data
                            ' starts at 4, laid out by card couple fastest, then tip, then column
                            ' couple. With at most 10 tips, couples 1 to 50, card couple 3, tip 2
                            ' and column couple 5: MaxIndex = 1 + 10 * 4 = 41, and the record is 2
                            ' + 50 * 41 + 4 = 2056.
                            MaxIndex = ItipIndex - 1 + (PcMaxNTip * (ACoupleIndex - PcMinNCouple))
                            IpIndex = CardCoupleIndex - 1 + PcMaxNCouple * MaxIndex + 4
                            FileGet(FileNumber, Ch, IpIndex)
                            ' A stored -1 is shown as a dash instead of a number.
                            If (Ch = -1) Then
                                IpCouple = " -"
                            Else
                                IpCouple = Ch.ToString
                            End If
                            StringBuilderData.Append(RightJustify(IpCouple, LeadingSpaceCpl))
                        Else
                            ' In the right-justified layout skipped cells keep their width, so
                            ' columns stay under their headings.
                            If Not LeftJustifyFlag Then
                                StringBuilderData.Append(Space(LeadingSpaceCpl))
                            End If
                        End If
                    Next ACoupleIndex

                    StringBuilderData.AppendLine()
                    NLine = NLine + 1

                    If (PcDash4Flag) Then
                        If (ItipIndex < PcNTip) Then
                            Dim IsDivBy4 As Boolean
                            ' Adds a rule after tips 4, 8 and so on, but not after the last tip;
                            ' this matches the (PcNTip - 1) \ 4 count used in the page check.
                            IsDivBy4 = ((ItipIndex \ 4) * 4 = ItipIndex)
                            If IsDivBy4 Then
                                StringBuilderData.AppendLine(Space(5 - LeadingSpaceCpl) & New String("-", LeadingSpaceCpl - 1) & "+" & New String("-", J))
                                NLine = NLine + 1
                            End If
                        End If
                    End If

                Next ItipIndex

                StringBuilderData.AppendLine()
                NLine = NLine + 1

                ' The gauge advances once per finished card.
                IpInProgress.GaugePercent = CardCoupleIndex * DeltaPercent
            Loop

            ' The last card gets its closing rule, and the card file is closed before the output
            ' is written.
            StringBuilderData.AppendLine(New String("-"c, NColsNeeded))
            FileClose(FileNumber)
            CardFileOpen = False

            Dim CancelledFlag As Boolean
            CancelledFlag = IpInProgress.IsCancelled
            IpInProgress.EndForm()
            IpInProgress = Nothing

            ' Nothing is written if the run was cancelled, even though part of the text was
            ' already built, so no partial file is left.
            If (Not CancelledFlag) Then
                FileContentsWriteString(OutputPathname, StringBuilderData.ToString, ErrFlag)
                If (Not ErrFlag) Then
                    OutputFileCreated("", Text, OutputPathname, 0)
                End If
            End If
        Catch ex
            ExceptionMessage(ex, "")
            ' Releases the file and the progress form only if they were reached. IpInProgress is
            ' set to Nothing after its normal EndForm, so a later failure does not end it twice.
            If (CardFileOpen) Then FileClose(FileNumber)
            If (IpInProgress IsNot Nothing) Then IpInProgress.EndForm()
        End Try
        FormSetFocus(Me)
    End Sub


    ''' <summary>
    ''' Runs at the start of each print run, for both the measuring run and the preview, and passes
    ''' the document to PdPrintConfirm.
    ''' </summary>
    Private Sub MePrintBegin(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Dim ThisPrintDocument As PrintDocument = CType(sender, PrintDocument)
        PdPrintConfirm(ThisPrintDocument, e)
    End Sub

    ''' <summary>
    ''' Draws as many whole cards as fit on one page, then sets HasMorePages and returns; the next
    ''' call continues after PwCouple. The layout follows MePrintToFile but in cells of PwDeltaX by
    ''' PwDeltaY. Drawn lines and light gray bands replace the dash rules.
    ''' </summary>
    Private Sub MePrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim ch As Int16
        Dim CoupleText As String
        Dim IpData As String = ""
        Dim ACoupleIndex As Int32
        Dim Index As Int32
        Dim IpIndex As Int32
        Dim ItipIndex As Int32
        Dim JTipNumber As Int32
        Dim MaxIndex As Int32
        Dim R As Int32
        Dim S As String
        Dim TipChar As String
        Dim TipCharIndex As Int32
        Dim TipLiteral As String
        Dim TipPrint As String
        Dim WPageInfo As PdPageInfo
        Dim WPageWidth As Int32
        Dim X As Single
        Dim X1, X2, X3 As Single
        Dim BoxX1, BoxX2 As Single
        Dim Y, Y1, Y2, Y3 As Single
        Dim ex As Exception

        Try
            Dim ThisPrintDoc As PrintDocument = CType(sender, PrintDocument)
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            WPageInfo = PdGetPageInfo(ThisPrintDoc)
            WPageWidth = WPageInfo.PageWidth

            ' Measuring run: records the width of one digit (half of "88") and the line height,
            ' then cancels so no page is produced.
            If (PwGetDeltaDataOnlyFlag) Then
                PwDeltaX = e.Graphics.MeasureString("88", PwFont).Width / 2
                PwDeltaY = e.Graphics.MeasureString("W", PwFont).Height
                e.Cancel = True
                Exit Sub
            End If

            X1 = PwDeltaX
            Y = 0
            R = 0

            Do While PwCouple < PcEndCoupleIndex

                ' R counts rows used on this page, and a card takes 7 + PcNTip rows (2 + 2 + 2,
                ' one per tip, 1 after). With 60 rows and 10 tips, cards start at R = 0, 17 and
                ' 34. At 51 the test 51 + 17 >= 60 closes the page with a line and asks for
                ' another.
                If (R + 7 + PcNTip >= PwMaxNRow) Then
                    PdDrawLine(e, 0, Y, WPageWidth, Y, Color.Black, 1)
                    e.HasMorePages = True
                    Exit Sub
                End If

                PwCouple = PwCouple + 1
                CoupleText = "Couple # " & PwCouple
                PdDrawLine(e, 0, Y, WPageWidth, Y, Color.Black, 1)
                Y = Y + PwDeltaY
                R = R + 2
                X = X1

                S = PcHeader
                PdDrawString(e, PwFont, Color.Black, X, Y, S)
                X = X + e.Graphics.MeasureString(S, PwFont).Width

                ' Gap before the couple label, in digit widths, so the label ends near cell
                ' PwNColsNeeded. JTipNumber is only borrowed here and is reset before the tip
                ' rows.
                JTipNumber = PwNColsNeeded - PcHeader.Length - CoupleText.Length
                X = X + PwDeltaX * JTipNumber
                S = CoupleText
                PdDrawString(e, PwFontBold, Color.Black, X, Y, S)
                X = X + e.Graphics.MeasureString(S, PwFont).Width
                ' X2, the right end of the couple label, becomes the right edge of the gray bands
                ' and of the horizontal rule.
                X2 = X

                Y = Y + PwDeltaY * 2
                R = R + 2
                X = X1
                S = " " & RightJustify(Str(PwCouple), 3)
                PdDrawString(e, PwFontBold, Color.Black, X, Y, S)
                X = X + e.Graphics.MeasureString(S, PwFont).Width + PwDeltaX

                For Index = PcBegCoupleIndex To PcEndCoupleIndex
                    If (PwCouple <= Index Or Not LeftJustifyFlag) Then
                        S = RightJustify(Str(Index), PwColsPerEntry)
                        PdDrawString(e, PwFont, Color.Black, X, Y, S)
                        X = X + e.Graphics.MeasureString(S, PwFont).Width
                    End If
                Next Index
                Y = Y + PwDeltaY

                ' Y1 is the top of the empty row between the column numbers and the first tip; the
                ' horizontal rule is later drawn through its middle.
                Y1 = Y
                Y = Y + PwDeltaY
                R = R + 2

                JTipNumber = 0 : TipCharIndex = 0 : TipLiteral = "Tip"
                ' With more than 4 tips, Tip is pushed toward the middle of the label column: with
                ' 10 tips, (10 - 3) \ 2 = 3 leading spaces put T, i and p on tips 4 to 6.
                If (PcNTip <= 4) Then
                    TipChar = TipLiteral
                Else
                    TipChar = Space((PcNTip - TipLiteral.Length) \ 2) & TipLiteral
                End If

                For ItipIndex = 1 To PcNTip

                    X = X1

                    TipCharIndex = TipCharIndex + 1
                    If (TipCharIndex <= TipChar.Length) Then
                        TipPrint = Mid(TipChar, TipCharIndex, 1)
                    Else
                        TipPrint = " "
                    End If

                    ' JTipNumber alternates 1, 2, 1, 2, so tips B, D, F and so on get a light gray
                    ' band. The band is drawn before the text so the text stays on top.
                    JTipNumber = JTipNumber + 1
                    If (JTipNumber > 2) Then JTipNumber = JTipNumber - 2

                    If (JTipNumber = 2) Then
                        BoxX1 = X + 2 * PwDeltaX
                        BoxX2 = X2
                        PdDrawRect(e, BoxX1, Y, X2, Y + PwDeltaY, Color.LightGray, 1, 1)
                    End If

                    S = TipPrint & "  " & Chr(64 + ItipIndex)
                    PdDrawString(e, PwFont, Color.Black, X, Y, S)
                    X = X + e.Graphics.MeasureString(S, PwFont).Width + PwDeltaX
                    ' X3, the left edge of the value columns, is the same on every tip row and
                    ' positions the vertical rule.
                    X3 = X

                    For ACoupleIndex = PcBegCoupleIndex To PcEndCoupleIndex

                        If (PwCouple <= ACoupleIndex) Then
                            MaxIndex = (ItipIndex - 1) + (PcMaxNTip * (ACoupleIndex - PcMinNCouple))
                            IpIndex = (PwCouple - 1) + (PcMaxNCouple * MaxIndex) + 4
                            FileGet(PwCardFile, ch, IpIndex)
                            If (ch = -1) Then
                                IpData = " -"
                            Else
                                IpData = ch.ToString
                            End If
                            S = RightJustify(IpData, PwColsPerEntry)
                            PdDrawString(e, PwFont, Color.Black, X, Y, S)
                            X = X + e.Graphics.MeasureString(S, PwFont).Width
                        Else
                            ' Skipped cells in the right-justified layout advance X by one cell's
                            ' width without drawing anything, keeping columns aligned.
                            If Not LeftJustifyFlag Then
                                S = RightJustify(".", PwColsPerEntry)
                                X = X + e.Graphics.MeasureString(S, PwFont).Width
                            End If
                        End If
                    Next ACoupleIndex

                    Y = Y + PwDeltaY
                    R = R + 1

                Next ItipIndex

                Y = Y + PwDeltaY
                R = R + 1

                ' The vertical rule runs from two rows above Y1, covering the column number row,
                ' down past the last tip. The horizontal rule runs through the middle of row Y1,
                ' from three digit widths left of X3 to one past X2.
                Y2 = Y1 - 2 * PwDeltaY
                Y3 = Y1 + (PcNTip + 1) * PwDeltaY
                PdDrawLine(e, X3, Y2, X3, Y3, Color.Black, 1)

                Y2 = Y1 + PwDeltaY / 2
                BoxX1 = X3 - 3 * PwDeltaX
                BoxX2 = X2 + PwDeltaX
                PdDrawLine(e, BoxX1, Y2, BoxX2, Y2, Color.Black, 1)

            Loop

            ' All cards done; reset so the next print run starts from the first card.
            PwCouple = 0

        Catch ex
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Prepares and shows the print preview using two print runs. The first, with
    ''' PwGetDeltaDataOnlyFlag set and a PreviewPrintController, only measures the font's cell size.
    ''' From that and the page size it derives how many rows and cells fit, checks the header and
    ''' couple count against them, opens the card file and runs the real preview. The static
    ''' BusyFlag ignores a second call while one is in progress.
    ''' </summary>
    Private Sub MePrintToPreview()
        Static BusyFlag As Boolean = False
        Dim ErrFlag As Boolean
        Dim CardOpenFlag As Boolean
        Dim OkFlag As Boolean
        Dim Msg As String
        Dim NCol As Int32
        Dim PageInfo As PdPageInfo = Nothing
        Dim PrintDoc As PrintDocument
        Dim PreviewController As PreviewPrintController

        If (BusyFlag) Then Exit Sub
        BusyFlag = True

        Try
            If (PcBegCoupleIndex > PcEndCoupleIndex) Then
                Msg = "Begin Couple (" & PcBegCoupleIndex & ") must be < End Couple (" & PcEndCoupleIndex & ")."
                MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, Text, MMB2.ME, 0, 0, 0, "", "", "")
                GoTo ExitPoint
            End If

            PwNCoupleCol = PcEndCoupleIndex - PcBegCoupleIndex + 1

            ' Same column width rule as the text output: 3 cells below couple 100, otherwise 4.
            If (PcEndCoupleIndex < 100) Then
                PwColsPerEntry = 3
            Else
                PwColsPerEntry = 4
            End If

            PwFont = New Font(PcFontName, PcFontSize)
            PwFontBold = FontChangeBold(PwFont, True)

            ' -1 marks the cell size as not yet measured.
            PwDeltaX = -1 : PwDeltaY = -1
            PwGetDeltaDataOnlyFlag = True
            PrintDoc = New PrintDocument

            Using PrintDoc
                PdUseGlobalPrinterName(PrintDoc, OkFlag)
                If (OkFlag) Then
                    AddHandler PrintDoc.BeginPrint, AddressOf MePrintBegin
                    AddHandler PrintDoc.PrintPage, AddressOf MePrintPage
                    PreviewController = New PreviewPrintController
                    ' Orientation is set for the measuring run just as for the preview, so both
                    ' use the same page shape.
                    PrintDoc.DefaultPageSettings.Landscape = LandscapeFlag
                    PrintDoc.PrintController = PreviewController
                    PrintDoc.PrinterSettings.PrinterName = GlobalPrinterNameGet()
                    PrintDoc.Print()
                    PageInfo = PdGetPageInfo(PrintDoc)
                End If
            End Using

            PwGetDeltaDataOnlyFlag = False
            ' Rows and cells per page, rounded by CInt: a page 1050 units tall with 16-unit lines
            ' gives CInt(65.625) = 66 rows.
            PwMaxNRow = CInt(PageInfo.PageHeight / PwDeltaY)
            PwMaxNCol = CInt((PageInfo.PageWidth / PwDeltaX))

            PageInfo = Nothing

            ' The header, 11 + 1 fixed cells and one column width must fit across the page; the
            ' message suggests landscape only when portrait is in use.
            If (PcHeader.Length + 11 + 1 + PwColsPerEntry > PwMaxNCol) Then
                Msg = "Font size, printer page length, and length of header are incompatible." & vbCrLf & vbCrLf
                Msg = Msg & "Decrease font size," & vbCrLf
                Msg = Msg & "     or" & vbCrLf
                If Not LandscapeFlag Then Msg = Msg & "Change printer orientation to LANDSCAPE," & vbCrLf & "     or" & vbCrLf
                Msg = Msg & "Decrease length of header" & vbCrLf & vbCrLf
                Msg = Msg & "then try again."
                MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, Text, MMB2.ME, 0, 0, 0, "", "", "")
                GoTo ExitPoint
            End If

            'Compute PageWidthNeeded as in printing
            PwNColsNeeded = 1 + (PwNCoupleCol + 1) * PwColsPerEntry

            ' A line must hold 6 cells plus one column per couple. With 90 cells and 3-wide
            ' columns at most (90 - 6) \ 3 = 28 couples fit.
            If (PwMaxNCol < 6 + PwNCoupleCol * PwColsPerEntry) Then
                NCol = (PwMaxNCol - 6) \ PwColsPerEntry
                Msg = CStr(PwNCoupleCol) & " couples have been selected." & vbCrLf
                Msg = Msg & "Only " & NCol & " couples can fit on a line." & vbCrLf & vbCrLf
                Msg = Msg & "Do one or more of the following:" & vbCrLf
                Msg = Msg & "    1)  Decrease font size" & vbCrLf
                Msg = Msg & "    2)  Decrease number of couples" & vbCrLf
                If Not LandscapeFlag Then Msg = Msg & "    3)  Change orientation to Landscape" & vbCrLf
                Msg = Msg & vbCrLf & "then try again."
                MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, "Unable to Generate Printer Output", MMB2.ME, 0, 0, 0, "", "", "")
                GoTo ExitPoint
            End If

            NCol = PcHeader.Length + 11 + 2 + PwColsPerEntry
            ' The card is widened to the header line when that is longer than the table.
            If (NCol > PwNColsNeeded) Then PwNColsNeeded = NCol

            ' The card file stays open across the whole preview because MePrintPage reads it on
            ' every page; it is closed afterwards here or in the Catch.
            OpenFile(CardPathname, PwCardFile, 1, 2, ErrFlag, 0)
            If (ErrFlag) Then GoTo ExitPoint
            CardOpenFlag = True
            ' Starts the page-by-page drawing from the first card.
            PwCouple = 0

            PrintDoc = New PrintDocument

            Using PrintDoc
                PdUseGlobalPrinterName(PrintDoc, OkFlag)
                If (OkFlag) Then
                    PrintDoc.DefaultPageSettings.Landscape = LandscapeFlag
                    AddHandler PrintDoc.BeginPrint, AddressOf MePrintBegin
                    AddHandler PrintDoc.PrintPage, AddressOf MePrintPage
                    PrintPreviewWithPageSetup(PrintDoc, "")
                End If
            End Using

            FileClose(PwCardFile)
        Catch ex As Exception
            ExceptionMessage(ex, "")
            If (CardOpenFlag) Then FileClose(PwCardFile)
        End Try

ExitPoint:
        FormSetFocus(Me)
        BusyFlag = False
    End Sub

    ''' <summary>
    ''' Reads the first three records of the card file as the largest tip count, the smallest couple
    ''' and the largest couple. If the file cannot be opened, the method returns and the limits keep
    ''' their previous values.
    ''' </summary>
    Private Sub MeReadSpecsFromCardFile()
        'Read max N tip, min couple, and max couple from card file
        Dim Ch As Int16
        Dim ErrFlag As Boolean
        Dim FileNumber As Int32
        Dim OpenedFlag As Boolean
        Dim ex As Exception

        Try
            OpenFile(CardPathname, FileNumber, 1, 2, ErrFlag, 0)
            If (ErrFlag) Then Exit Sub
            OpenedFlag = True

            FileGet(FileNumber, Ch, 1)
            PcMaxNTip = Ch

            FileGet(FileNumber, Ch, 2)
            PcMinNCouple = Ch

            FileGet(FileNumber, Ch, 3)
            PcMaxNCouple = Ch

            FileClose(FileNumber)
        Catch ex
            ExceptionMessage(ex, "")
            If (OpenedFlag) Then FileClose(FileNumber)
        End Try
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        HelpDatabase.ShowUniqueId(14, 0)
    End Sub

    Private Sub cmdOnWeb_Click(sender As Object, e As EventArgs) Handles cmdOnWeb.Click
        ShellOpenUrl("https://www.sqrot-cards.example/sqrot/sqrot_cards.php")
    End Sub
End Class
End Namespace
