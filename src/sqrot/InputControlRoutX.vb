Namespace sqrot
Module InputControlRoutX
    ''' <summary>
    ''' KeyPress filter for number boxes: digits and control keys pass. OptionMask bit 1 also lets
    ''' a decimal point or comma through, bit 2 a minus sign, bit 64 an exponent (E, e, +).
    ''' </summary>
    Public Sub KeyPressForceNumericValue(ByVal e As KeyPressEventArgs, Optional ByVal OptionMask As Integer = 0)
        Try
            Dim C As Char = e.KeyChar
            If Char.IsControl(C) OrElse Char.IsDigit(C) Then Exit Sub
            If ((OptionMask And 1) <> 0) AndAlso (C = "."c OrElse C = ","c) Then Exit Sub
            If ((OptionMask And 2) <> 0) AndAlso (C = "-"c) Then Exit Sub
            If ((OptionMask And 64) <> 0) AndAlso ("Ee+".IndexOf(C) >= 0) Then Exit Sub
            e.Handled = True
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' KeyDown helper: Ctrl+A selects all of Box.
    ''' </summary>
    Public Sub KeyPressSelectAllOnCtrlA(ByVal Box As TextBox, ByVal e As KeyEventArgs)
        Try
            If e.Control AndAlso (e.KeyCode = Keys.A) Then
                Box.SelectAll()
                e.Handled = True
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' TextChanged helper: removes from the sending text box every character that cannot be part
    ''' of a real number (pasted text gets past the KeyPress filter). The caret stays in place.
    ''' </summary>
    Public Sub TextChangedRealOnly(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim Box As TextBoxBase = CType(sender, TextBoxBase)
            Dim Cleaned As String = System.Text.RegularExpressions.Regex.Replace(Box.Text, "[^0-9eE+\-.,]", "")
            If Cleaned <> Box.Text Then
                Dim Pos As Integer = Math.Max(0, Box.SelectionStart - (Box.Text.Length - Cleaned.Length))
                Box.Text = Cleaned
                Box.SelectionStart = Math.Min(Pos, Cleaned.Length)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the range of Ctl, then Value pulled into that range.
    ''' </summary>
    Public Sub NumericUpDownInit(ByVal Ctl As NumericUpDown, ByVal Minimum As Integer, ByVal Maximum As Integer, ByVal Value As Integer)
        Try
            Ctl.Minimum = Minimum
            Ctl.Maximum = Maximum
            Ctl.Value = Math.Min(Math.Max(Value, Minimum), Maximum)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
