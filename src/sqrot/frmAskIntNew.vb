Namespace sqrot
''' <summary>
''' Prompt for one number within MinVal..MaxVal, whole when IntegerFlag (AskIntNewX). The caller
''' sets the public fields, shows the form, then reads OkayFlag and ValueToEdit. OptionMask bits as
''' in frmAskSingle: 2 Min/Max buttons, 4 start from ValueToEdit with Reset, 8 start selected, 64
''' prompt may grow wider, 128 bold prompt and larger entry.
''' </summary>
Friend Class frmAskIntNew
    Inherits System.Windows.Forms.Form

    Public FormCaption As String = ""
    Public PromptStr As String = ""
    Public OkayFlag As Boolean = False
    Public OptionMask As Integer = 0
    Public IconIndex As AskIntNewX.Ask2IconIndex = AskIntNewX.Ask2IconIndex.NONE
    Public IntegerFlag As Boolean = True
    Public MinVal As Double
    Public MaxVal As Double
    Public ValueToEdit As Double
    Private OrigValueToEdit As Double
    Private SkipGotFocusFlag As Boolean = False

    Private Sub Me_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        SetFocusTo(Text1)
    End Sub

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OkayFlag = False
        OrigValueToEdit = ValueToEdit
        Try
            Me.Text = FormCaption
            If IconIndex <> AskIntNewX.Ask2IconIndex.NONE Then SetPictureRout.FormSetIcon(Me, IconIndex)
            If (OptionMask And 128) <> 0 Then
                lblPrompt.Font = FontChangeBold(lblPrompt.Font, True)
                Text1.Font = FontChangeSize(Text1.Font, 10)
            End If
            ' The prompt wraps at its designed width (or, with bit 64, grows wider) and everything
            ' below or right of it moves by as much as it grew.
            Dim W0 As Integer = lblPrompt.Width
            Dim H0 As Integer = lblPrompt.Height
            lblPrompt.AutoSize = True
            If (OptionMask And 64) = 0 Then lblPrompt.MaximumSize = New Size(W0, 0)
            lblPrompt.Text = Ampersand(PromptStr)
            Dim HeightChange As Integer = ZeroOrGreaterInt32(lblPrompt.Height - H0)
            Dim WidthChange As Integer = ZeroOrGreaterInt32(lblPrompt.Width - W0)
            For Each Ctl As Control In New Control() {Text1, cmdMin, lblTo, cmdMax, cmdReset, cmdOK, cmdCancel}
                Ctl.Top += HeightChange
            Next
            Me.Height += HeightChange
            Me.Width += WidthChange
            If (OptionMask And 2) <> 0 AndAlso MinVal <> MaxVal Then
                cmdMin.Text = MeFormat(MinVal)
                cmdMin.Width = FontGetTextWidth(cmdMin.Font, cmdMin.Text) + 16
                lblTo.Left = cmdMin.Right
                cmdMax.Left = lblTo.Right
                cmdMax.Text = MeFormat(MaxVal)
                cmdMax.Width = FontGetTextWidth(cmdMax.Font, cmdMax.Text) + 16
            Else
                cmdMin.Visible = False
                lblTo.Visible = False
                cmdMax.Visible = False
            End If
            cmdReset.Visible = ((OptionMask And 4) <> 0)
            ToolTip1.SetToolTip(cmdReset, "Reset to " & MeFormat(OrigValueToEdit))
            ' Filling the box fires TextChanged, which sets the buttons; an empty start leaves OK
            ' disabled.
            Text1.Text = If((OptionMask And 4) <> 0, MeFormat(ValueToEdit), "")
            Text1_TextChanged(Text1, EventArgs.Empty)
            If (OptionMask And 8) <> 0 Then
                Text1.SelectAll()
                SkipGotFocusFlag = True
            End If
            ButtonConsistentSpacing(True, ClientRectangle.Width - 16, cmdOK, cmdCancel, Nothing, Nothing)
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Function MeFormat(ByVal Value As Double) As String
        Return Value.ToString("R")
    End Function

    ''' <summary>
    ''' The range error for Value, or "" when it may be taken.
    ''' </summary>
    Private Function MeRangeError(ByVal Value As Double) As String
        If Value < MinVal Then Return "Value must be >= " & MeFormat(MinVal)
        If Value > MaxVal Then Return "Value must be <= " & MeFormat(MaxVal)
        If IntegerFlag AndAlso Value <> Math.Round(Value) Then Return "Value must be a whole number"
        Return ""
    End Function

    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        KeyPressForceNumericValue(e, If(IntegerFlag, 2, 67))
    End Sub

    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
            MeOk()
        End If
    End Sub

    Private Sub Text1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        Try
            TextChangedRealOnly(sender, e)
            Dim Value As Double = ValDouble(Text1.Text)
            ' OK stays enabled for an out-of-range entry, so MeOk can say why it is refused.
            cmdOK.Enabled = (Text1.Text.Trim.Length > 0)
            cmdReset.Enabled = (Value <> OrigValueToEdit)
            cmdMin.Enabled = (Value <> MinVal)
            cmdMax.Enabled = (Value <> MaxVal)
            ErrorProvider1.SetError(Text1, If(cmdOK.Enabled, MeRangeError(Value), "Value not specified"))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Text1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.Enter
        If SkipGotFocusFlag Then
            SkipGotFocusFlag = False
        Else
            Text1.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Takes the entry and closes, unless it is empty (nothing happens) or out of range (a message
    ''' says so and the dialog stays open).
    ''' </summary>
    Private Sub MeOk()
        Try
            If Text1.Text.Trim.Length = 0 Then Exit Sub
            Dim Value As Double = ValDouble(Text1.Text)
            Dim Msg As String = MeRangeError(Value)
            If Msg.Length > 0 Then
                MsgBox(MeFormat(Value) & ": " & Msg, MsgBoxStyle.OkOnly, Me.Text)
                Text1.SelectAll()
                SetFocusTo(Text1)
                Exit Sub
            End If
            ValueToEdit = Value
            OkayFlag = True
            Me.Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        MeOk()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        Text1.Text = MeFormat(OrigValueToEdit)
        SetFocusTo(Text1)
    End Sub

    Private Sub cmdMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMin.Click
        Text1.Text = MeFormat(MinVal)
    End Sub

    Private Sub cmdMax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMax.Click
        Text1.Text = MeFormat(MaxVal)
    End Sub
End Class
End Namespace
