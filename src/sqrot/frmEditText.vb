' Shows a modal text-entry dialog whose caller fills the public fields, shows the form, then reads
' ReturnValue and StrToEdit. Me_Load lays out the prompt, text box and optional buttons from
' OptionMask bits and sizes and positions the window, and Me_Activated then finishes placement and
' focus once. Text1's key and change handlers filter input and keep the OK, Default and Reset
' buttons enabled or disabled as the text changes. MeOk is the only path that writes StrToEdit and
' sets ReturnValue to Ok, while Undo All returns Retry and any other close leaves Cancel.
Option Strict Off
Option Explicit On


Namespace sqrot
Friend Class frmEditText
    Inherits System.Windows.Forms.Form

#Region "Variables"
    Public FormCaption As String = String.Empty
    ''' <summary>
    ''' Set back to Cancel in Me_Load, so a close by Cancel, Escape or the title bar reports Cancel;
    ''' MeOk sets Ok and Undo All sets Retry.
    ''' </summary>
    Public ReturnValue As MsgBoxResult = MsgBoxResult.Cancel
    Public OptionMask As Short = 0
    Public IconIndex As EditTextX.EnumEditTextIconIndex
    Public DefaultStr As String = String.Empty
    Public PromptStr As String = String.Empty
    ''' <summary>
    ''' Zero or negative means no length limit; a positive value sets Text1.MaxLength and is checked
    ''' again in MeOk.
    ''' </summary>
    Public MaxlenStrToEdit As Integer = -1
    ''' <summary>
    ''' In and out value: read in Me_Load as the starting text, and overwritten only by MeOk when
    ''' the user confirms.
    ''' </summary>
    Public StrToEdit As String = String.Empty
    ''' <summary>
    ''' -1 means not given, so Me_Load centers the window itself; Me_FormClosed writes the final
    ''' position back here for the caller.
    ''' </summary>
    Public FormLeft As Integer = -1
    Public FormTop As Integer = -1
    Public FormCenterFlag As Boolean = False
    '
    Const MIN_WIDTH As Integer = 420
    Const MAX_WIDTH As Integer = 1600
    Private ChangedFlag As Boolean = False
    ''' <summary>
    ''' True until the first activation, so the setup in Me_Activated runs once per load, not each
    ''' time the form regains focus.
    ''' </summary>
    Private ThisFormFtt As Boolean = True
    Private OkayButtonCanBeDisabledFlag As Boolean = False
    ''' <summary>
    ''' Base pixel sizes at normal DPI, rescaled in Me_Load and used by MeResize for gaps and
    ''' margins.
    ''' </summary>
    Private HeightSixteen As Integer = 16
    Private WidthEight As Integer = 8
    Private ResetStr As String = String.Empty
#End Region

    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Try
            If ThisFormFtt = True Then
                ThisFormFtt = False
                '
                If FormCenterFlag Then
                    ' The passed FormLeft and FormTop are treated as the window's center, so half
                    ' the size is taken off; for a 420 by 200 form at (600, 400) the corner
                    ' becomes (390, 300).
                    FormLeft = FormLeft - Me.Width \ 2
                    FormTop = FormTop - Me.Height \ 2
                End If
                '
                If FormLeft <> -1 AndAlso FormTop <> -1 Then Me.SetBounds(FormLeft, FormTop, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                MeResize()
                '
                OkayButtonCanBeDisabledFlag = (OptionMask And 4) <> 0
                ' Bit 4 lets OK be disabled while the box is empty, and bit 8 makes
                ' whitespace-only text count as empty; Text1_TextChanged keeps applying the same
                ' rule.
                If OkayButtonCanBeDisabledFlag Then cmdOK.Enabled = If((OptionMask And 8) <> 0, (Text1.Text.Trim.Length > 0), (Text1.Text.Length > 0))
                cmdReset.Enabled = ChangedFlag
                '
                SetFocusTo(Text1)
                If (OptionMask And 2) <> 0 Then TextBoxHighlight(Text1)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        With eventArgs
            Select Case .KeyCode
                Case System.Windows.Forms.Keys.A   'http://msdn.microsoft.com/en-us/library/system.windows.forms.keys.aspx
                    If .Control Then
                        .Handled = True
                        TextBoxHighlight(Text1)
                    End If
                Case Windows.Forms.Keys.Enter
                    If cmdOK.Enabled Then
                        .Handled = True
                        MeOk()
                    End If
            End Select
        End With
    End Sub

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim LeftButton As Integer, TopButton As Integer, ButtonSpacing As Integer
        Dim ButtonVisibleFlag As Boolean
        Dim WidthText As Integer, HeightText As Integer, WidthForm As Integer, HeightForm As Integer
        Dim XscaleFactor As Single, YscaleFactor As Single
        '
        ThisFormFtt = True
        ' Resetting here lets a reused form instance start again from Cancel rather than the last
        ' result.
        ReturnValue = MsgBoxResult.Cancel
        Try
            Me.Text = FormCaption
            With lblPrompt
                .Text = AmpersandX.Ampersand(PromptStr)
                .Font = FontChangeBold(.Font, (OptionMask And 4096) <> 0)
                If (OptionMask And 16384) <> 0 Then .Font = FontChangeSize(.Font, 10)
            End With
            '
            If (OptionMask And 1) <> 0 Then
                ' The shown value and ResetStr below are upper-cased; StrToEdit keeps its passed value.
                Text1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
            End If
            '
            If (OptionMask And 16) <> 0 Then
                ResetStr = String.Empty
            Else
                ' With bit 16 the reset target is empty text; otherwise it is the starting value,
                ' upper-cased to match the text box when bit 1 forces upper case.
                ResetStr = If((OptionMask And 1) <> 0, StrToEdit.ToUpper, StrToEdit)
            End If
            '
            If IconIndex > 0 AndAlso IconIndex <= ImageList1.Images.Count Then
                ' IconIndex counts from 1 and the image list from 0, so IconIndex 3 selects image
                ' 2; zero or an index beyond the list leaves the icon unchanged.
                FormSetIconFromImageList(Me, ImageList1, IconIndex - 1, 0)
            End If
            '
            With Text1
                ' Setting Text raises Text1_TextChanged, which marks the text changed; the
                ' UpdateChanged(False) call further down clears that again.
                .Text = If((OptionMask And 1) <> 0, StrToEdit.ToUpper, StrToEdit)
                If MaxlenStrToEdit <= 0 Then
                    ' A MaxLength of 0 lets the TextBox take its default maximum, so no limit is
                    ' enforced and the limit label stays hidden.
                    .MaxLength = 0
                    lblMaxNChar.Visible = False
                Else
                    .MaxLength = MaxlenStrToEdit
                    lblMaxNChar.Visible = CBool(OptionMask And 2048)
                    lblMaxNChar.Text = "(" & MaxlenStrToEdit.ToString & " chars max)"
                End If
                ' The running count is shown only when there is a limit and bit 2048 is set,
                ' matching the visibility of the limit label.
                lblNChar.Visible = (MaxlenStrToEdit > 0) AndAlso CBool(OptionMask And 2048)
            End With
            '
            'Buttons
            ButtonSpacing = 8
            LeftButton = 16
            TopButton = cmdOK.Top
            ' ButtonVisibleFlag is reused for each optional button; visible ones are laid out left to
            ' right from x=16. With all three shown: 16, 105, 194.
            ButtonVisibleFlag = ResetStr.Length > 0 OrElse (OptionMask And 16) <> 0
            cmdReset.Visible = ButtonVisibleFlag
            If ButtonVisibleFlag Then
                ButtonMove(cmdReset, LeftButton, TopButton, -1)
                LeftButton += cmdReset.Width + ButtonSpacing
                ToolTip1.SetToolTip(cmdReset, "Reset to '" & ResetStr & "'")
            End If
            '
            ButtonVisibleFlag = DefaultStr.Length > 0
            cmdDefault.Visible = ButtonVisibleFlag
            If ButtonVisibleFlag Then
                ButtonMove(cmdDefault, LeftButton, TopButton, -1)
                LeftButton += cmdDefault.Width + ButtonSpacing
                ToolTip1.SetToolTip(cmdDefault, "Set to '" & DefaultStr & "'")
            End If
            '
            ButtonVisibleFlag = (OptionMask And 32) <> 0
            cmdUndoAll.Visible = ButtonVisibleFlag
            If ButtonVisibleFlag Then
                ButtonMove(cmdUndoAll, LeftButton, TopButton, -1)
                LeftButton += cmdUndoAll.Width + ButtonSpacing
                ToolTip1.SetToolTip(cmdUndoAll, "Undo all changes, and close this window")
            End If
            '
            UpdateChanged(False)
            '
            DpiGetScaleFactorsByForm(Me, XscaleFactor, YscaleFactor)
            ' Scales the layout gaps to the screen DPI; at a factor of 1.5 the 8 and 16 pixel gaps
            ' become 12 and 24.
            WidthEight = CInt(8 * XscaleFactor)
            HeightSixteen = CInt(16 * YscaleFactor)
            '
            WidthForm = Me.Width
            HeightForm = Me.Height
            '
            'Make window a little taller if the prompt wraps
            HeightText = TextRenderer.MeasureText(lblPrompt.Text, lblPrompt.Font).Height
            lblPrompt.Height = HeightText
            ' The designer layout assumes one line of prompt at HeightSixteen, so only the extra
            ' height of a wrapped prompt is added to the form.
            HeightForm += HeightText - HeightSixteen
            '
            'Make window a little wider if the prompt is too long
            WidthText = TextRenderer.MeasureText(lblPrompt.Text, lblPrompt.Font).Width
            ' A prompt wider than the label area forces bit 512, which widens the form by 1.6, for
            ' example from 420 to 672 pixels.
            If WidthText > Me.ClientRectangle.Width - WidthEight * 4 Then OptionMask = OptionMask Or 512
            If (OptionMask And 512) <> 0 Then WidthForm = CInt(WidthForm * 1.6)
            '
            If FormLeft = -1 Then FormLeft = Me.Left + (Me.Width - WidthForm) \ 2
            If FormTop = -1 Then FormTop = Me.Top + (Me.Height - HeightForm) \ 2
            Me.SetBounds(FormLeft, FormTop, WidthForm, HeightForm)
            '
            FormResizeWidthOnly(Me, MIN_WIDTH, MAX_WIDTH)
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        MeResize()
    End Sub
    ''' <summary>
    ''' Recomputes the vertical stack from the prompt down: text box one gap below the prompt, then
    ''' the row of buttons, so the order of these steps matters.
    ''' </summary>
    Private Sub MeResize()
        Dim TopButton As Integer
        Dim WidthLabel As Integer, LeftText As Integer, TopText As Integer
        '
        Try
            'TextBox
            TopText = lblPrompt.Top + lblPrompt.Height + WidthEight
            Text1.Top = TopText
            '
            'Buttons
            TopButton = Text1.Top + Text1.Height + HeightSixteen
            cmdCancel.Top = TopButton
            cmdOK.Top = TopButton
            ' OK and Cancel are spaced within the client width less two margins, and the optional
            ' buttons keep the left positions set in Me_Load.
            ButtonConsistentSpacing(True, Me.ClientRectangle.Width - WidthEight * 2, cmdOK, cmdCancel, Nothing, Nothing)
            cmdReset.Top = TopButton
            cmdDefault.Top = TopButton
            cmdUndoAll.Top = TopButton
            '
            'Other
            WidthLabel = Me.ClientRectangle.Width - WidthEight * 4
            lblPrompt.Width = WidthLabel
            '
            If lblMaxNChar.Visible = True Then
                ' The limit label sits at the right edge of the label area, vertically centered on
                ' the text box, and the text box is narrowed to leave room for it.
                LeftText = Text1.Left + WidthLabel - lblMaxNChar.Width
                TopText = Text1.Top + (Text1.Height - lblMaxNChar.Height) \ 2
                LabelMove(lblMaxNChar, LeftText, TopText, -1)
                WidthLabel -= (lblMaxNChar.Width + WidthEight)
                LeftText += 8
                TopText += lblMaxNChar.Height
                ' The running count goes just below the limit label, 8 pixels further right.
                LabelMove(lblNChar, LeftText, TopText, -1)
            End If
            Text1.Width = WidthLabel
            '
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeResetData()
        ' Assigning the text raises Text1_TextChanged, which marks it changed, so
        ' UpdateChanged(False) must come after it.
        Text1.Text = ResetStr
        UpdateChanged(False)
    End Sub

    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Saved so the caller can reopen the dialog where the user left it.
        FormLeft = Me.Left
        FormTop = Me.Top
    End Sub

    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        Try
            If OkayButtonCanBeDisabledFlag Then
                cmdOK.Enabled = If((OptionMask And 8) <> 0, (Text1.Text.Trim.Length > 0), (Text1.Text.Length > 0))
            End If
            ' Default is disabled when the text already matches DefaultStr, ignoring spaces at
            ' either end.
            cmdDefault.Enabled = (Text1.Text.Trim <> DefaultStr.Trim)
            UpdateChanged(True)
            lblNChar.Text = Text1.Text.Length & " so far"
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        If (OptionMask And 2) <> 0 Then TextBoxHighlight(Text1)
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        ' Enter confirms the dialog when OK is enabled and is never inserted; with bit 64 set,
        ' typed characters other than letters, digits and Backspace are dropped, with hyphen and
        ' underscore also allowed when bit 128 is set.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        '
        Select Case KeyAscii
            Case 13    'Return
                eventArgs.Handled = True
                If cmdOK.Enabled Then MeOk()
            ' Ctrl+V goes through unfiltered here, and Text1_KeyUp removes any disallowed
            ' characters the paste brought in.
            Case 22    'Ctrl+v
                'Do nothing
            Case Else
                If (OptionMask And 64) <> 0 Then
                    Select Case Asc(eventArgs.KeyChar)
                        Case 8    'Backspace
                        Case 48 To 57    'Numeric
                        Case 65 To 90 'A-Z
                        Case 97 To 122  'a-z
                        Case Else
                            Select Case eventArgs.KeyChar
                                Case "-"c, "_"c
                                    If (OptionMask And 128) = 0 Then eventArgs.Handled = True
                                Case Else
                                    eventArgs.Handled = True
                            End Select
                    End Select
                End If
        End Select
    End Sub

    Private Sub Text1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        Try
            If (OptionMask And 64) <> 0 Then
                Dim OriginalStr As String, FilteredStr As String, pattern As String, regex As System.Text.RegularExpressions.Regex
                '
                If (OptionMask And 128) = 0 Then
                    pattern = "[^a-zA-Z0-9]"
                Else
                    pattern = "[^a-zA-Z0-9_\-]"
                End If
                OriginalStr = Text1.Text
                regex = New System.Text.RegularExpressions.Regex(pattern)
                FilteredStr = regex.Replace(OriginalStr, String.Empty)
                ' Assigns only when something was removed, which avoids a needless TextChanged.
                If FilteredStr <> OriginalStr Then Text1.Text = FilteredStr
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub UpdateChanged(ByVal BoolVal As Boolean)
        ' Reset is enabled only while the text differs from its reset or loaded state.
        If BoolVal <> ChangedFlag Then
            ChangedFlag = BoolVal
            cmdReset.Enabled = ChangedFlag
        End If
    End Sub


#Region "Commands"
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        MeOk()
    End Sub

    Private Sub cmdDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefault.Click
        Text1.Text = DefaultStr
        UpdateChanged(True)
        SetFocusTo(Text1)
    End Sub

    Private Sub cmdUndoAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUndoAll.Click
        ' Retry tells the caller to discard all changes; StrToEdit is left as passed in.
        ReturnValue = MsgBoxResult.Retry
        Me.Close()
    End Sub

    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        MeResetData()
        SetFocusTo(Text1)
    End Sub

    Private Sub MeOk()
        Dim NewStr As String, ErrorMsg As String
        '
        Try
            NewStr = Text1.Text
            ' With bit 8 surrounding spaces are trimmed before the length check, so they do not
            ' count toward the limit.
            If (OptionMask And 8) <> 0 Then NewStr = NewStr.Trim
            If MaxlenStrToEdit > 0 Then
                ' Over the limit, a message is shown and the dialog stays open with StrToEdit
                ' unchanged; with a limit of 10 and 12 characters the user must shorten the text.
                If NewStr.Length > MaxlenStrToEdit Then
                    ErrorMsg = "Length of text must be " & MaxlenStrToEdit & " or fewer" & vbNewLine & vbNewLine & _
                    "Length is currently " & NewStr.Length
                    MsgBox(ErrorMsg, MsgBoxStyle.Exclamation, "Validation Error")
                    Exit Sub
                End If
            End If
            StrToEdit = NewStr
            ReturnValue = MsgBoxResult.Ok
            Me.Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region


End Class
End Namespace
