' Prompts for one Single, checks it against MinVal and MaxVal, and reports back through public
' fields that AskSingle reads after ShowDialog returns. The caller must set those fields before
' the form loads, because Load reads them once to size the layout and to choose from OptionMask
' bits which controls appear. Every edit of Text1 re-evaluates the button states and the error
' marker. Enter or OK both go through MeOk, which sets OkayFlag only for an in-range value.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace sqrot
Friend Class frmAskSingle
	Inherits System.Windows.Forms.Form

    Public FormCaption As String = ""
    ''' <summary>
    ''' Reset to False on Load and set True only by MeOk, so any other way of closing reports a
    ''' cancel.
    ''' </summary>
    Public OkayFlag As Boolean = False
    Public OptionMask As Short = 0
    Public MinVal As Single
    Public MaxVal As Single
    ''' <summary>
    ''' Holds the incoming value, and after MeOk the parsed text even when it is out of range, so
    ''' readers must check OkayFlag first.
    ''' </summary>
    Public ValueToEdit As Single
    Public PromptStr As String = ""
    ''' <summary>
    ''' Set when Load preselects the text, so that the first Enter event keeps that selection
    ''' instead of selecting again.
    ''' </summary>
    Private SkipGotFocusFlag As Boolean = False
    ''' <summary>
    ''' Snapshot of the incoming value taken in Load. Reset, its tooltip and the Reset button's
    ''' enabled state all use it.
    ''' </summary>
    Private OrigValueToEdit As Single
    '------------------------------------------------------------------------
    'Me_Activated
    '------------------------------------------------------------------------
    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        SetFocusTo(Text1)
    End Sub
    '------------------------------------------------------------------------
    'Me_Load
    '------------------------------------------------------------------------
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim WidthChange, HeightChange As Integer
        Dim TStr As String
        OkayFlag = False
        OrigValueToEdit = ValueToEdit
        Try
            ' Round-tripping the bounds through text and ValSingle makes each equal to what its
            ' displayed form parses to, so comparisons with parsed input agree.
            MinVal = ValSingle(MinVal.ToString)
            MaxVal = ValSingle(MaxVal.ToString)
            ' A reversed range is only reported and the form still opens, but then no value can
            ' pass MeOk's inclusive range test.
            If (MinVal > MaxVal) Then
                TStr = "frmAskSingle - Min > Max" & vbCrLf & vbCrLf & _
                    "Min = " & MinVal & vbCrLf & _
                    "Max = " & MaxVal
                MsgBox(TStr, MsgBoxStyle.Exclamation, "Sanity Check")
            End If
            Me.Text = FormCaption
            If (OptionMask And 128) <> 0 Then
                lblPrompt.Font = FontChangeBold(lblPrompt.Font, True)
                Text1.Font = FontChangeSize(Text1.Font, 10)
            End If
            If (1 = 1) Then
                Dim W0, H0 As Integer
                W0 = lblPrompt.Width
                H0 = lblPrompt.Height
                lblPrompt.AutoSize = True
                ' Unless bit 64 is set, the prompt keeps its design width and wraps, so a long
                ' prompt grows taller rather than wider.
                If ((OptionMask And 64) = 0) Then
                    lblPrompt.MaximumSize = New System.Drawing.Size(W0, 0)
                End If
                lblPrompt.Text = Ampersand(PromptStr)
                WidthChange = ZeroOrGreaterInt32(lblPrompt.Width - W0)
                HeightChange = ZeroOrGreaterInt32(lblPrompt.Height - H0)
                'Now make adjustments
                If (HeightChange > 0) Then
                    Text1.Top = Text1.Top + HeightChange
                    cmdMin.Top = cmdMin.Top + HeightChange
                    lblTo.Top = lblTo.Top + HeightChange
                    cmdMax.Top = cmdMax.Top + HeightChange
                    cmdReset.Top = cmdReset.Top + HeightChange
                    cmdOK.Top = cmdOK.Top + HeightChange
                    cmdCancel.Top = cmdCancel.Top + HeightChange
                    Me.Height = Me.Height + HeightChange
                    Me.Top = Me.Top - HeightChange \ 2
                End If
                If (WidthChange > 0) Then
                    cmdOK.Left = cmdOK.Left + WidthChange
                    cmdCancel.Left = cmdCancel.Left + WidthChange
                    Me.Width = Me.Width + WidthChange
                    Me.Left = Me.Left - WidthChange \ 2
                End If
            End If
            ' Bit 2 shows MinVal and MaxVal as clickable buttons. Each is sized from lblHidden's
            ' width holding that value padded by three spaces, and lblTo and cmdMax are then
            ' placed left to right after cmdMin.
            If ((OptionMask And 2) <> 0) Then
                cmdMin.Text = MinVal.ToString
                cmdMax.Text = MaxVal.ToString
                lblHidden.Text = ("   " & MinVal)
                cmdMin.Width = (lblHidden.Width)
                lblTo.Left = (cmdMin.Left + cmdMin.Width)
                cmdMax.Left = (lblTo.Left + lblTo.Width)
                lblHidden.Text = ("   " & MaxVal)
                cmdMax.Width = (lblHidden.Width)
                If (MinVal = MaxVal) Then
                    cmdMin.Visible = False
                    lblTo.Visible = False
                    cmdMax.Visible = False
                End If
            Else
                cmdMin.Visible = False
                lblTo.Visible = False
                cmdMax.Visible = False
            End If
            With cmdReset
                ' Bit 4 both shows Reset and prefills the box with the incoming value; without it
                ' the box starts empty.
                .Visible = ((OptionMask And 4) <> 0)
                ToolTip1.SetToolTip(cmdReset, "Reset to " & OrigValueToEdit)
            End With
            With Text1
                If ((OptionMask And 4) <> 0) Then
                    .Text = ValueToEdit.ToString
                Else
                    .Text = ""
                End If
                If ((OptionMask And 8) <> 0) Then
                    .SelectAll()
                    SkipGotFocusFlag = True
                End If
            End With
            ' Spacing runs after the width adjustment so it uses the final client width.
            ButtonConsistentSpacing(True, ClientRectangle.Width - 16, cmdOK, cmdCancel, Nothing, Nothing)
            Call HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '------------------------------------------------------------------------
    'Text1_KeyDown
    '------------------------------------------------------------------------
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            e.Handled = True
            MeOk()
        End If
    End Sub
    '------------------------------------------------------------------------
    'Text1_TextChanged
    '------------------------------------------------------------------------
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        Dim TStr As String
        Dim TSing As Single
        Try
            Call TextChangedRealOnly(eventSender, eventArgs)
            TStr = Text1.Text
            ' Trailing minus signs are dropped before parsing, so a half-typed "12-" is judged
            ' from "12" and a lone "-" counts as empty.
            Do While ((TStr.Length > 0) AndAlso TStr.EndsWith("-"))
                If (TStr.Length = 1) Then
                    TStr = ""
                Else
                    TStr = TStr.Substring(0, TStr.Length - 1)
                End If
            Loop
            TSing = ValSingle(TStr)
            ' Each button is enabled only when clicking it would change something: OK needs some
            ' text, while Reset, Min and Max need a value different from their own.
            cmdOK.Enabled = (TStr.Length > 0)
            cmdReset.Enabled = (TSing <> OrigValueToEdit)
            cmdMin.Enabled = (TSing <> MinVal)
            cmdMax.Enabled = (TSing <> MaxVal)
            ' Range errors take priority over the empty-text message, which shows only when no
            ' range error applies.
            If (TSing < MinVal) Then
                ErrorProvider1.SetError(Text1, "Value too must be >= " & MinVal)
            ElseIf (TSing > MaxVal) Then
                ErrorProvider1.SetError(Text1, "Value must be <= " & MaxVal)
            ElseIf (TStr.Length <= 0) Then
                ErrorProvider1.SetError(Text1, "Value not specified")
            Else
                ErrorProvider1.SetError(Text1, "")
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '------------------------------------------------------------------------
    'Text1_Enter
    '------------------------------------------------------------------------
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        ' Only the first entry after a preselecting Load is skipped; every later entry selects all
        ' the text.
        If (SkipGotFocusFlag) Then
            SkipGotFocusFlag = False
        Else
            Text1.SelectAll()
        End If
    End Sub
    '------------------------------------------------------------------------
    'cmdCancel_Click
    '------------------------------------------------------------------------
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closing here leaves OkayFlag False, so AskSingle keeps the caller's value.
        Me.Close()
    End Sub
    '------------------------------------------------------------------------
    'cmdOK_Click
    '------------------------------------------------------------------------
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        MeOk()
    End Sub
    '------------------------------------------------------------------------
    'MeOk
    '------------------------------------------------------------------------
    Private Sub MeOk()
        Dim Msg As String
        Try
            ' Text made only of minus signs is ignored without a message. Otherwise the full text,
            ' trailing minus signs included, is what gets parsed.
            If (Text1.Text.TrimEnd("-"c).Length > 0) Then
                ValueToEdit = ValSingle(Text1.Text)
                ' Both bounds are inclusive; only an in-range value sets OkayFlag and closes the
                ' form.
                If ((ValueToEdit >= MinVal) AndAlso (ValueToEdit <= MaxVal)) Then
                    OkayFlag = True
                    Me.Close()
                Else
                    Msg = "Value (" & ValueToEdit & ") must be between " & _
                        MinVal & " and " & MaxVal & " inclusive."
                    MsgBox(Msg, MsgBoxStyle.OkOnly, Me.Text)
                    ' On failure the form stays open with the input highlighted and focused for
                    ' correction.
                    TextBoxHighlight(Text1)
                    SetFocusTo(Text1)
                End If
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '------------------------------------------------------------------------
    'cmdReset_Click
    '------------------------------------------------------------------------
    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        Try
            ' When the text actually changes, TextChanged refreshes the buttons and the error
            ' marker.
            Text1.Text = OrigValueToEdit.ToString
            SetFocusTo(Text1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '------------------------------------------------------------------------
    'Text1_KeyPress
    '------------------------------------------------------------------------
    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Call KeyPressForceNumericValue(e, 67)
    End Sub
    '------------------------------------------------------------------------
    'cmdMin_Click
    '------------------------------------------------------------------------
    Private Sub cmdMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMin.Click
        Text1.Text = MinVal.ToString
    End Sub
    '------------------------------------------------------------------------
    'cmdMax_Click
    '------------------------------------------------------------------------
    Private Sub cmdMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMax.Click
        Text1.Text = MaxVal.ToString
    End Sub
End Class
End Namespace
