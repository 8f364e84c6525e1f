' Edits a grid display style held in PassedStyleStruct and previews each change on the parent
' form's grid while the dialog is open. Each control handler writes one field into the struct,
' calls UpdateAll when other controls or preview labels depend on that field, and then starts
' TimerUpdate. The Tick handler repopulates the parent's name grid or square grid, depending on
' ByNameFlag. LoadIpFlag and UpdateAllIpFlag stop handlers from writing back while controls are
' filled in by code. Load snapshots the incoming style into OrigData for Reset. OK sets
' ModifiedFlag and leaves the edited style in PassedStyleStruct for the caller.
Option Strict On
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Namespace sqrot
Public Class frmTipDispCustomize
    Inherits Form
    '=======================================================================================================
    ' PUBLIC DATA
    '=======================================================================================================
    Public ModifiedFlag As Boolean
    ''' <summary>
    ''' Parent form whose grid the Tick handler repopulates. It must be set before the user changes
    ''' anything, because TimerUpdate_Tick calls through it without a check.
    ''' </summary>
    Friend PassedParentForm As frmTipDisplay
    ''' <summary>
    ''' Selects by-name mode when True. It must be set before Load, which uses it for control
    ''' visibility and the title; Tick, OK and Save As Default also branch on it.
    ''' </summary>
    Public ByNameFlag As Boolean
    ''' <summary>
    ''' Working copy of the style, edited in place by every handler. It must be assigned before the
    ''' form loads, because Load copies it into OrigData straight away.
    ''' </summary>
    Friend PassedStyleStruct As TipDisplayStyleStruct
    '=======================================================================================================
    ' PRIVATE DATA
    '=======================================================================================================
    Private Const MIN_FONT_SIZE As Integer = 6
    ''' <summary>
    ''' Upper end of the font size range. It is also half of the FONT_DELTA sum below.
    ''' </summary>
    Private Const MAX_FONT_SIZE As Integer = 72
    ''' <summary>
    ''' Equals 78 and maps a scrollbar value to a font size as size = 78 - value. This flips the
    ''' vertical bar so that moving the thumb up enlarges the font: value 6 at the top gives 72, and
    ''' value 72 at the bottom gives 6. The same expression converts in both directions, so size 12
    ''' sits at value 66.
    ''' </summary>
    Private Const FONT_DELTA As Integer = MAX_FONT_SIZE + MIN_FONT_SIZE
    ''' <summary>
    ''' Starts True so that events raised while Load sets up the controls are ignored by every
    ''' handler. Load clears it only after the first UpdateAll.
    ''' </summary>
    Private LoadIpFlag As Boolean = True
    ''' <summary>
    ''' True while UpdateAll writes the struct into controls. The CheckedChanged, ValueChanged and
    ''' Scroll handlers fired by those assignments then return early instead of writing back into
    ''' the struct or calling UpdateAll recursively.
    ''' </summary>
    Private UpdateAllIpFlag As Boolean = False
    ''' <summary>
    ''' Style as it was when the form loaded. Reset restores from it; Default leaves it untouched.
    ''' </summary>
    Private OrigData As TipDisplayStyleStruct
    '=======================================================================================================

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try
            ' Cleared so that closing by Cancel or the window frame reports no change. Only
            ' cmdOK_Click sets it.
            ModifiedFlag = False
            Call BlueOrBlackX.BlueOrBlackInitAll(Me, 25)
            Call SetPictureRout.ButtonSetPicture(cmdReset, 11, 0)
            Call SetPictureRout.ButtonSetPicture(cmdOK, 81, 0)
            Call SetPictureRout.ButtonSetPicture(cmdCancel, 82, 0)
            Call SetPictureRout.ButtonSetPicture(cmdHelp, 113, 0)
            Call CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
            ' The header-visible box and the square-number group apply only in by-name mode, and
            ' the sitout background colour only in by-square mode.
            chkHeaderVisible.Visible = ByNameFlag
            GroupBoxSquareNumber.Visible = ByNameFlag
            cmdColorSitoutBackground.Visible = Not ByNameFlag
            lblColorSitout.Visible = Not ByNameFlag
            BackColor = SystemColors.Control
            PanelAlternateColors.BackColor = SystemColors.Control
            If ByNameFlag Then
                Text = "By Name - Customize"
            Else
                Text = "By Square - Customize"
            End If
            With VScrollBarText
                ' LargeChange of 1 lets the user reach Maximum. WinForms limits user scrolling to
                ' Maximum - LargeChange + 1, so with 1 the top size of 72 stays reachable.
                .LargeChange = 1
                .SmallChange = 1
                ' Minimum is set before Value and Value before Maximum. The default Maximum
                ' already admits 6, so no step here is out of range.
                .Minimum = MIN_FONT_SIZE
                .Value = MIN_FONT_SIZE
                .Maximum = MAX_FONT_SIZE
            End With
            With VScrollBarNumber
                .LargeChange = 1
                .SmallChange = 1
                .Minimum = MIN_FONT_SIZE
                .Value = MIN_FONT_SIZE
                .Maximum = MAX_FONT_SIZE
            End With
            With VScrollBarHeader
                .LargeChange = 1
                .SmallChange = 1
                .Minimum = MIN_FONT_SIZE
                .Value = MIN_FONT_SIZE
                .Maximum = MAX_FONT_SIZE
            End With
            ' The snapshot is taken before UpdateAll runs, so Reset returns exactly to the style
            ' the caller passed in.
            OrigData = PassedStyleStruct
            ' UpdateAll runs while LoadIpFlag is still True, so every handler its assignments
            ' trigger returns before touching the struct.
            UpdateAll()
            ' From this point on, control events write into PassedStyleStruct.
            LoadIpFlag = False
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Closes with ModifiedFlag still False. Edits already written into PassedStyleStruct and
        ' previewed on the parent grid are not rolled back here.
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim OutIndicatorStr As String
        Dim Response As MsgBoxResult
        Dim Ques As String

        Try
            If ByNameFlag Then
                ' Builds the sitout text from the chosen out indicator plus the " ®" suffix and
                ' compares it with the shared RequestedOutStr. The user is asked only when the two
                ' differ. Yes updates the shared value and the registry; No keeps the old text but
                ' still closes as modified.
                OutIndicatorStr = GetOutIndicatorStr(PassedStyleStruct.OutIndicator) & " ®"
                If OutIndicatorStr <> RequestedOutStr Then
                    Ques = "Change Requested Sitout Text?" & vbCrLf & vbCrLf & "Old = " & RequestedOutStr & vbCrLf & "New = " & OutIndicatorStr
                    Response = MyMsgBox2Owner(Me, Ques, MsgBoxStyle.YesNo, "Confirm Change", MMB2.NONE, 8192, 0, 0, "", "", "")
                    If Response = MsgBoxResult.Yes Then
                        RequestedOutStr = OutIndicatorStr
                        Call RegistryWriteString("RequestedOutStr", RequestedOutStr)
                    End If
                End If
            End If
            ' Set whatever the answer to the sitout prompt was, since the style edits themselves
            ' are accepted.
            ModifiedFlag = True
            Me.Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdColorCouple_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdColorCouple.Click
        Dim OrgColor, NewColor As Color
        '----- Display a Couple color dialog.
        Try
            With cmdColorCouple
                ' The button's BackColor is both the swatch and the current value. MeColorDialog
                ' updates NewColor in place, and an unchanged colour writes nothing and queues no
                ' redraw.
                OrgColor = .BackColor
                NewColor = OrgColor
                Call MeColorDialog(NewColor, "Couple Color")
                If NewColor <> OrgColor Then
                    .BackColor = NewColor
                    PassedStyleStruct.ColorCouple = NewColor
                    ' Starting a WinForms Timer that is already running leaves it running. Several
                    ' quick edits therefore collapse into one grid repopulation at the next Tick.
                    TimerUpdate.Start()
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdColorBoy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdColorBoy.Click
        Dim OrgColor, NewColor As Color
        '----- Display a Boy color dialog.
        Try
            With cmdColorBoy
                ' Same swatch pattern as the couple colour, writing ColorBoy.
                OrgColor = .BackColor
                NewColor = OrgColor
                Call MeColorDialog(NewColor, "Boy Color")
                If NewColor <> OrgColor Then
                    .BackColor = NewColor
                    PassedStyleStruct.ColorBoy = NewColor
                    TimerUpdate.Start()
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdColorGirl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdColorGirl.Click
        Dim OrgColor, NewColor As Color
        '----- Display a Girl color dialog.
        Try
            With cmdColorGirl
                ' Same swatch pattern, writing ColorGirl.
                OrgColor = .BackColor
                NewColor = OrgColor
                Call MeColorDialog(NewColor, "Girl Color")
                If NewColor <> OrgColor Then
                    .BackColor = NewColor
                    PassedStyleStruct.ColorGirl = NewColor
                    TimerUpdate.Start()
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub chkCombineSingles_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCombineSingles.CheckedChanged
        Try
            ' No UpdateAll is needed here, because no other control on this form depends on this
            ' flag.
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            PassedStyleStruct.CombineSinglesFlag = CheckBoxIsChecked(chkCombineSingles)
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefault.Click
        Try
            ' GridStructDefault overwrites the working struct, and UpdateAll then brings every
            ' control into line with it. OrigData is untouched, so Reset afterwards returns to the
            ' opened style, not to the defaults.
            GridStructDefault(PassedStyleStruct)
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Pushes every struct field into the check boxes, radio buttons, swatches, up-down, scrollbars
    ''' and preview labels. Handlers call it whenever a change affects more than their own control.
    ''' </summary>
    Private Sub UpdateAll()
        Dim TempMsg As String
        ' The flag is set before the first assignment and cleared after the Try block, so an
        ' exception here does not leave the handlers permanently blocked.
        UpdateAllIpFlag = True
        Try

            CheckBoxSetValue(chkUseShortNames, PassedStyleStruct.UseShortNamesFlag)
            CheckBoxSetValue(chkCombineSingles, PassedStyleStruct.CombineSinglesFlag)
            CheckBoxSetValue(chkSpanAvailableWidth, PassedStyleStruct.SpanAvailableWidthFlag)
            CheckBoxSetValue(chkUseAlternateColors, PassedStyleStruct.UseAlternateColorsFlag)
            CheckBoxSetValue(chkHeaderVisible, PassedStyleStruct.HeaderVisibleFlag)
            CheckBoxSetValue(chkHeaderFontBold, PassedStyleStruct.HeaderFontBoldFlag)
            CheckBoxSetValue(chkHeaderFontItalic, PassedStyleStruct.HeaderFontItalicFlag)
            CheckBoxSetValue(chkNumberFontBold, PassedStyleStruct.NumberFontBoldFlag)
            CheckBoxSetValue(chkNumberFontItalic, PassedStyleStruct.NumberFontItalicFlag)
            CheckBoxSetValue(chkNameFontBold, PassedStyleStruct.TextFontBoldFlag)
            CheckBoxSetValue(chkNameFontItalic, PassedStyleStruct.TextFontItalicFlag)
            With PassedStyleStruct
                cmdColorCouple.BackColor = .ColorCouple
                cmdColorBoy.BackColor = .ColorBoy
                cmdColorGirl.BackColor = .ColorGirl
                cmdColor1.BackColor = .ColorOne
                cmdColor2.BackColor = .ColorTwo
                cmdColorHeaderForeground.BackColor = .ColorHeaderForeground
                cmdColorHeaderBackground.BackColor = .ColorHeaderBackground
                cmdColorSitoutBackground.BackColor = .ColorSitoutBackground
                ' Square style 2 checks optSqr and 3 checks optSq. Any other value, including the
                ' 1 that optSquare writes, shows optSquare; an unknown stored value stays in the
                ' struct until the user picks a button.
                Select Case .SquareStyle
                    Case 2
                        RadioButtonSetValue(optSqr, True)
                    Case 3
                        RadioButtonSetValue(optSq, True)
                    Case Else
                        RadioButtonSetValue(optSquare, True)
                End Select
                ' Out indicator 2 shows optDash and 3 shows optX; every other value shows optOut,
                ' whose handler writes 1.
                Select Case .OutIndicator
                    Case 2
                        RadioButtonSetValue(optDash, True)
                    Case 3
                        RadioButtonSetValue(optX, True)
                    Case Else
                        RadioButtonSetValue(optOut, True)
                End Select
                ' Alternate pattern 1 shows optColumn and 2 shows optRow; every other value shows
                ' optCheckered, whose handler writes 0.
                Select Case .AlternatePattern
                    Case 1
                        RadioButtonSetValue(optColumn, True)
                    Case 2
                        RadioButtonSetValue(optRow, True)
                    Case Else
                        RadioButtonSetValue(optCheckered, True)
                End Select
                NumericUpDownColumns.Value = .NumColumns
                ' Each preview font is built in its own Try. An unknown font name or size is then
                ' reported with its details without stopping the other labels or the rest of
                ' UpdateAll.
                Try
                    ' The style flags are combined with Or, so bold and italic together give Bold
                    ' Or Italic.
                    Dim FontStyle As System.Drawing.FontStyle = FontStyle.Regular
                    With PassedStyleStruct
                        If .TextFontBoldFlag Then FontStyle = FontStyle Or FontStyle.Bold
                        If .TextFontItalicFlag Then FontStyle = FontStyle Or FontStyle.Italic
                        lblFontText.Font = New Font(.TextFontName, .TextFontSize, FontStyle)
                    End With
                Catch ex As Exception
                    TempMsg = "Bad font for Name" _
                            & vbCrLf & "Name = " & PassedStyleStruct.TextFontName _
                            & vbCrLf & "Size = " & PassedStyleStruct.TextFontSize _
                            & vbCrLf & "Bold = " & PassedStyleStruct.TextFontBoldFlag _
                            & vbCrLf & "Italic = " & PassedStyleStruct.TextFontItalicFlag
                    ExceptionMessage(ex, TempMsg)
                End Try
                Try
                    Dim FontStyle As System.Drawing.FontStyle = FontStyle.Regular
                    With PassedStyleStruct
                        If .NumberFontBoldFlag Then FontStyle = FontStyle Or FontStyle.Bold
                        If .NumberFontItalicFlag Then FontStyle = FontStyle Or FontStyle.Italic
                        lblFontNumber.Font = New Font(.NumberFontName, .NumberFontSize, FontStyle)
                    End With
                Catch ex As Exception
                    TempMsg = "Bad font for Square" _
                            & vbCrLf & "Name = " & PassedStyleStruct.NumberFontName _
                            & vbCrLf & "Size = " & PassedStyleStruct.NumberFontSize _
                            & vbCrLf & "Bold = " & PassedStyleStruct.NumberFontBoldFlag _
                            & vbCrLf & "Italic = " & PassedStyleStruct.NumberFontItalicFlag
                    ExceptionMessage(ex, TempMsg)
                End Try
                Try
                    Dim FontStyle As System.Drawing.FontStyle = FontStyle.Regular
                    With PassedStyleStruct
                        If .HeaderFontBoldFlag Then FontStyle = FontStyle Or FontStyle.Bold
                        If .HeaderFontItalicFlag Then FontStyle = FontStyle Or FontStyle.Italic
                        lblFontHeader.Font = New Font(.HeaderFontName, .HeaderFontSize, FontStyle)
                    End With
                Catch ex As Exception
                    TempMsg = "Bad font for Header" _
                            & vbCrLf & "Name = " & PassedStyleStruct.HeaderFontName _
                            & vbCrLf & "Size = " & PassedStyleStruct.HeaderFontSize _
                            & vbCrLf & "Bold = " & PassedStyleStruct.HeaderFontBoldFlag _
                            & vbCrLf & "Italic = " & PassedStyleStruct.HeaderFontItalicFlag
                    ExceptionMessage(ex, TempMsg)
                End Try
                ' The header preview label takes its colours from the struct, which is why the
                ' header colour handlers call UpdateAll.
                lblFontHeader.ForeColor = .ColorHeaderForeground
                lblFontHeader.BackColor = .ColorHeaderBackground
                ' Converts a size to a bar position; for example, size 12 gives 78 - 12 = 66.
                ' Sizes must lie in 6 to 72. Otherwise the Value assignment throws, the outer
                ' Catch reports it, and the size labels and the panel enable below are skipped.
                VScrollBarText.Value = CInt(FONT_DELTA - .TextFontSize)
                VScrollBarNumber.Value = CInt(FONT_DELTA - .NumberFontSize)
                VScrollBarHeader.Value = CInt(FONT_DELTA - .HeaderFontSize)
                ' The size text is derived back from the scrollbar rather than from the struct. It
                ' therefore shows the size the bar holds after CInt's rounding.
                lblFontSizeText.Text = CStr(FONT_DELTA - VScrollBarText.Value)
                lblFontSizeNumber.Text = CStr(FONT_DELTA - VScrollBarNumber.Value)
                lblFontSizeHeader.Text = CStr(FONT_DELTA - VScrollBarHeader.Value)
                ' The alternate colour pickers are usable only while the flag is on, which is why
                ' chkUseAlternateColors_CheckedChanged calls UpdateAll.
                PanelAlternateColors.Enabled = .UseAlternateColorsFlag
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        UpdateAllIpFlag = False
    End Sub

    Private Sub cmdFontText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFontText.Click
        Dim NewOkFlag As Boolean
        Try
            ' The name font fields go to the font dialog, and UpdateAll then reads them back from
            ' PassedStyleStruct. The preview and scrollbar therefore show whatever the call left
            ' in those fields. When NewOkFlag is False, nothing is refreshed.
            Call FontDialogWithBoldAndItalic(PassedStyleStruct.TextFontName, PassedStyleStruct.TextFontSize, PassedStyleStruct.TextFontBoldFlag, PassedStyleStruct.TextFontItalicFlag, NewOkFlag, 0)
            If NewOkFlag Then
                UpdateAll()
                TimerUpdate.Start()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub NumericUpDownColumns_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NumericUpDownColumns.ValueChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            ' Value is Decimal, so CInt converts it to the whole column count the struct stores.
            PassedStyleStruct.NumColumns = CInt(NumericUpDownColumns.Value)
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub TimerUpdate_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerUpdate.Tick
        ' Static, so this guard is shared by every tick. It stops a second repopulation from
        ' starting while the parent grid is still being rebuilt.
        Static IpFlag As Boolean
        If IpFlag Then Exit Sub
        IpFlag = True
        Try
            ' Stopped first, so each batch of changes triggers one repopulation. A change made
            ' while repopulating starts the timer again.
            TimerUpdate.Stop()
            If ByNameFlag Then
                ' By-name mode redraws the name grid and by-square mode the square grid, both from
                ' the current working style.
                PassedParentForm.PopulateNameGrid(PassedStyleStruct)
            Else
                PassedParentForm.PopulateSquareGrid(PassedStyleStruct)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        IpFlag = False
    End Sub
    Private Sub cmdReset_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReset.Click
        ' Restores the load-time snapshot. UpdateAll sets its own guard, so the control events it
        ' causes do not overwrite the restored values.
        PassedStyleStruct = OrigData
        UpdateAll()
        TimerUpdate.Start()
    End Sub
    Private Sub cmdFontNumber_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFontNumber.Click
        Dim NewOkFlag As Boolean
        Try
            ' Same flow as the name font button, for the number font fields.
            Call FontDialogWithBoldAndItalic(PassedStyleStruct.NumberFontName, PassedStyleStruct.NumberFontSize, PassedStyleStruct.NumberFontBoldFlag, PassedStyleStruct.NumberFontItalicFlag, NewOkFlag, 0)
            If NewOkFlag Then
                UpdateAll()
                TimerUpdate.Start()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub optSquare_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSquare.CheckedChanged
        ' Value 1 matches the Case Else branch that UpdateAll uses to check optSquare.
        SquareSet(1)
    End Sub

    ''' <summary>
    ''' Shared by the three square-style radio buttons, which pass 1, 2 and 3. It is reached from
    ''' CheckedChanged without testing which button is checked, so it runs for a button losing its
    ''' check as well as for the one gaining it.
    ''' </summary>
    Private Sub SquareSet(ByVal Value As Integer)
        '----- Update the Square style.
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            PassedStyleStruct.SquareStyle = Value
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by optOut, optDash and optX, which pass 1, 2 and 3 in the same way. OK derives the
    ''' sitout text from the value stored here.
    ''' </summary>
    Private Sub OutIndicatorSet(ByVal Value As Integer)
        '----- Update the Out indicator.
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            PassedStyleStruct.OutIndicator = Value
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub optSqr_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSqr.CheckedChanged
        SquareSet(2)
    End Sub

    Private Sub chkUseAlternateColors_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseAlternateColors.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            PassedStyleStruct.UseAlternateColorsFlag = CheckBoxIsChecked(chkUseAlternateColors)
            ' UpdateAll is needed so that PanelAlternateColors is enabled or disabled along with
            ' the flag.
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdColor1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdColor1.Click
        Dim OrgColor, NewColor As Color
        '----- Display a Color 1 dialog.
        Try
            With cmdColor1
                ' Same swatch pattern, writing ColorOne.
                OrgColor = .BackColor
                NewColor = OrgColor
                Call MeColorDialog(NewColor, "Color 1")
                If NewColor <> OrgColor Then
                    .BackColor = NewColor
                    PassedStyleStruct.ColorOne = NewColor
                    TimerUpdate.Start()
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdColor2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdColor2.Click
        Dim OrgColor, NewColor As Color
        '----- Display a Color 2 dialog.
        Try
            With cmdColor2
                ' Same swatch pattern, writing ColorTwo.
                OrgColor = .BackColor
                NewColor = OrgColor
                Call MeColorDialog(NewColor, "Color 2")
                If NewColor <> OrgColor Then
                    .BackColor = NewColor
                    PassedStyleStruct.ColorTwo = NewColor
                    TimerUpdate.Start()
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub VScrollBarNumber_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VScrollBarNumber.Scroll
        ' Per-handler Static guard. UpdateAll below sets this bar's Value again, and the guard
        ' keeps that from starting a nested update.
        Static IpFlag As Boolean
        If LoadIpFlag Then Exit Sub
        If UpdateAllIpFlag Then Exit Sub
        If IpFlag Then Exit Sub
        IpFlag = True
        Try
            ' Converts the thumb position to a size; for example, value 60 gives 78 - 60 = 18.
            ' UpdateAll then rebuilds the number preview font and the size label.
            PassedStyleStruct.NumberFontSize = FONT_DELTA - VScrollBarNumber.Value
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        IpFlag = False
    End Sub

    Private Sub VScrollBarText_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VScrollBarText.Scroll
        Static IpFlag As Boolean
        If LoadIpFlag Then Exit Sub
        If UpdateAllIpFlag Then Exit Sub
        If IpFlag Then Exit Sub
        IpFlag = True
        Try
            ' Same conversion for the name text size; a thumb at 66 gives size 12.
            PassedStyleStruct.TextFontSize = FONT_DELTA - VScrollBarText.Value
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        IpFlag = False
    End Sub

    Private Sub VScrollBarHeader_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VScrollBarHeader.Scroll
        Static IpFlag As Boolean
        If LoadIpFlag Then Exit Sub
        If UpdateAllIpFlag Then Exit Sub
        If IpFlag Then Exit Sub
        IpFlag = True
        Try
            ' Same conversion for the header size.
            PassedStyleStruct.HeaderFontSize = FONT_DELTA - VScrollBarHeader.Value
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        IpFlag = False
    End Sub

    Private Sub chkSpanAvailableWidth_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSpanAvailableWidth.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            ' No UpdateAll is needed; only the parent grid depends on this flag.
            PassedStyleStruct.SpanAvailableWidthFlag = CheckBoxIsChecked(chkSpanAvailableWidth)
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub chkHeaderFontBold_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkHeaderFontBold.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            PassedStyleStruct.HeaderFontBoldFlag = CheckBoxIsChecked(chkHeaderFontBold)
            ' UpdateAll rebuilds the header preview font with the new style flag.
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub chkHeaderFontItalic_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkHeaderFontItalic.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            ' UpdateAll rebuilds the header preview font with the new style flag.
            PassedStyleStruct.HeaderFontItalicFlag = CheckBoxIsChecked(chkHeaderFontItalic)
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub chkNumberFontBold_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNumberFontBold.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            ' UpdateAll rebuilds the number preview font.
            PassedStyleStruct.NumberFontBoldFlag = CheckBoxIsChecked(chkNumberFontBold)
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub chkNumberFontItalic_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNumberFontItalic.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            ' UpdateAll rebuilds the number preview font.
            PassedStyleStruct.NumberFontItalicFlag = CheckBoxIsChecked(chkNumberFontItalic)
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub cmdFontHeader_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFontHeader.Click
        Dim NewOkFlag As Boolean
        Try
            ' Same flow as the name font button, for the header font fields.
            Call FontDialogWithBoldAndItalic(PassedStyleStruct.HeaderFontName, PassedStyleStruct.HeaderFontSize, PassedStyleStruct.HeaderFontBoldFlag, PassedStyleStruct.HeaderFontItalicFlag, NewOkFlag, 0)
            If NewOkFlag Then
                UpdateAll()
                TimerUpdate.Start()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub cmdColorHeaderForeground_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdColorHeaderForeground.Click
        Dim OrgColor, NewColor As Color
        '----- Display a ForeGround color dialog.
        Try
            OrgColor = cmdColorHeaderForeground.BackColor
            NewColor = OrgColor
            Call MeColorDialog(NewColor, "Foreground Color")
            If NewColor <> OrgColor Then
                cmdColorHeaderForeground.BackColor = NewColor
                PassedStyleStruct.ColorHeaderForeground = NewColor
                ' UpdateAll recolours the header preview label, not just this swatch.
                UpdateAll()
                TimerUpdate.Start()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdColorHeaderBackground_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdColorHeaderBackground.Click
        Dim OrgColor, NewColor As Color
        '----- Display a BackGround color dialog.
        Try
            OrgColor = cmdColorHeaderBackground.BackColor
            NewColor = OrgColor
            Call MeColorDialog(NewColor, "Background Color")
            If NewColor <> OrgColor Then
                cmdColorHeaderBackground.BackColor = NewColor
                ' UpdateAll recolours the header preview label's background.
                PassedStyleStruct.ColorHeaderBackground = NewColor
                UpdateAll()
                TimerUpdate.Start()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub cmdColorSitoutBackground_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdColorSitoutBackground.Click
        Dim OrgColor, NewColor As Color
        '----- Display a Sitout BackGround color dialog.
        Try
            OrgColor = cmdColorSitoutBackground.BackColor
            NewColor = OrgColor
            Call MeColorDialog(NewColor, "Sitout Color")
            If NewColor <> OrgColor Then
                cmdColorSitoutBackground.BackColor = NewColor
                ' This button is visible only in by-square mode, so this colour is edited only
                ' there.
                PassedStyleStruct.ColorSitoutBackground = NewColor
                UpdateAll()
                TimerUpdate.Start()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub cmdSaveAsDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveAsDefault.Click
        Dim DispRec As TipDisplayRecord
        Try
            If ByNameFlag Then
                ' The by-name default is written with id -1111 and the by-square default with
                ' -2222, so each mode's saved default is kept in its own record.
                DispRec.TipDisplayId = -1111
                DispRec.RotationId = -1111
            Else
                DispRec.TipDisplayId = -2222
                DispRec.RotationId = -2222
            End If
            ' The same style fills both the Name and Square slots of the record. Saving does not
            ' set ModifiedFlag or close the form.
            DispRec.Name = PassedStyleStruct
            DispRec.Square = PassedStyleStruct
            TipDisplayRecWrite(DispRec)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub optCheckered_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optCheckered.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            ' Only the button becoming checked writes a value. The event raised for the button
            ' losing its check is ignored.
            If RadioButtonIsChecked(optCheckered) Then
                PassedStyleStruct.AlternatePattern = 0
                TimerUpdate.Start()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub optColumn_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optColumn.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            If RadioButtonIsChecked(optColumn) Then
                ' Value 1 matches the optColumn case in UpdateAll.
                PassedStyleStruct.AlternatePattern = 1
                TimerUpdate.Start()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub optRow_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optRow.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            If RadioButtonIsChecked(optRow) Then
                ' Value 2 matches the optRow case in UpdateAll.
                PassedStyleStruct.AlternatePattern = 2
                TimerUpdate.Start()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub chkHeaderVisible_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkHeaderVisible.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            ' Only shown in by-name mode; UpdateAll refreshes the controls after the change.
            PassedStyleStruct.HeaderVisibleFlag = CheckBoxIsChecked(chkHeaderVisible)
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub chkNameFontBold_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNameFontBold.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            ' The Name check boxes write the Text font fields, which drive the lblFontText
            ' preview.
            PassedStyleStruct.TextFontBoldFlag = CheckBoxIsChecked(chkNameFontBold)
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub chkNameFontItalic_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNameFontItalic.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            ' Writes TextFontItalicFlag; UpdateAll rebuilds the name preview font.
            PassedStyleStruct.TextFontItalicFlag = CheckBoxIsChecked(chkNameFontItalic)
            UpdateAll()
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub optSq_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSq.CheckedChanged
        ' Value 3 matches the case that UpdateAll uses to check optSq.
        SquareSet(3)
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        HelpDatabase.ShowUniqueId(15, 0)
    End Sub

    Private Sub chkUseShortNames_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseShortNames.CheckedChanged
        Try
            If LoadIpFlag Then Exit Sub
            If UpdateAllIpFlag Then Exit Sub
            ' No UpdateAll is needed; only the parent grid uses this flag.
            PassedStyleStruct.UseShortNamesFlag = CheckBoxIsChecked(chkUseShortNames)
            TimerUpdate.Start()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub optOut_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optOut.CheckedChanged
        ' Value 1 falls into the Case Else branch that shows optOut.
        OutIndicatorSet(1)
    End Sub
    Private Sub optDash_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optDash.CheckedChanged
        OutIndicatorSet(2)
    End Sub
    Private Sub optX_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX.CheckedChanged
        ' Value 3 matches the case that UpdateAll uses to check optX.
        OutIndicatorSet(3)
    End Sub
    Private Sub MeColorDialog(ByRef CurColor As System.Drawing.Color, ByVal TitleStr As String)
        ' The form is disabled while the colour dialog is open, so none of its controls can be
        ' used meanwhile. CurColor is ByRef and carries the chosen colour back for the caller to
        ' compare with the original.
        Me.Enabled = False
        ColorDialogWithTitle(CurColor, TitleStr, True)
        Me.Enabled = True
    End Sub

    Private Sub lblColorSitout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblColorSitout.Click
        ' Each colour label forwards a click to its swatch button. PerformClick raises Click only
        ' when the button can be selected, so a hidden button ignores it.
        cmdColorSitoutBackground.PerformClick()
    End Sub
    Private Sub lblColor1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblColor1.Click
        cmdColor1.PerformClick()
    End Sub
    Private Sub lblColor2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblColor2.Click
        cmdColor2.PerformClick()
    End Sub
    Private Sub lblColorGirl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblColorGirl.Click
        cmdColorGirl.PerformClick()
    End Sub
    Private Sub lblColorBoy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblColorBoy.Click
        cmdColorBoy.PerformClick()
    End Sub
    Private Sub lblColorCouple_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblColorCouple.Click
        cmdColorCouple.PerformClick()
    End Sub
    Private Sub lblHeaderBackground_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblHeaderBackground.Click
        cmdColorHeaderBackground.PerformClick()
    End Sub
    Private Sub lblHeaderForeground_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblHeaderForeground.Click
        cmdColorHeaderForeground.PerformClick()
    End Sub
End Class
End Namespace
