' Makes text-entry controls select their whole contents when they gain focus, whether by keyboard
' or by mouse. The public SelectAllOnEnter routines attach an Enter handler to a control, and a
' Click handler too except for ComboBox. Each Enter handler selects the text and records the
' control's Name and the time of day in two module fields shared by all control types. The
' matching Click handler selects again only if the click comes within MS_DELAY_MILLISEC of that
' recorded time, so later clicks place the caret normally.
Namespace sqrot
Module SelectAllOnEnterRout

  ''' <summary>
  ''' Window, in milliseconds, after an Enter during which a Click still reselects all the text.
  ''' </summary>
  Private Const MS_DELAY_MILLISEC As Integer = 200

  ''' <summary>
  ''' Milliseconds since midnight at the last recorded Enter, shared by every control type.
  ''' </summary>
  Private LocalControlEnterTime As Double
  ''' <summary>
  ''' Name of the last control whose Enter selected its text. An Enter on a control with the same
  ''' Name is ignored, so its caret and recorded time stay as they are.
  ''' </summary>
  Private LocalPreviousControlName As String = String.Empty

#Region "Functions"

  Public Sub SelectAllOnEnterTextBox(ByVal TextBox1 As TextBox)
    Try
      With TextBox1
        AddHandler .Enter, AddressOf TextBoxEnter
        AddHandler .Click, AddressOf TextBoxClick
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Public Sub SelectAllOnEnterMaskedTextBox(ByVal MaskedTextBox1 As MaskedTextBox)
    Try
      With MaskedTextBox1
        AddHandler .Enter, AddressOf MaskedTextBoxEnter
        AddHandler .Click, AddressOf MaskedTextBoxClick
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Public Sub SelectAllOnEnterNumericUpDown(ByVal NumericUpDown1 As NumericUpDown)
    Try
      With NumericUpDown1
        AddHandler .Enter, AddressOf NumericUpDownEnter
        AddHandler .Click, AddressOf NumericUpDownClick
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Public Sub SelectAllOnEnterComboBox(ByVal ComboBox1 As ComboBox)
    Try
      AddHandler ComboBox1.Enter, AddressOf ComboBoxEnter
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Public Sub TextBoxClick(ByVal sender As Object, ByVal e As EventArgs)
    Try
      ' Time since Enter is taken modulo one day so a click just after midnight still counts. An
      ' Enter at 86,399,900 and a click at 50 give (50 - 86,399,900 + 86,400,000) mod 86,400,000 =
      ' 150, which is within 200, so the text is reselected.
      If (Now.TimeOfDay.TotalMilliseconds - LocalControlEnterTime + TimeSpan.FromDays(1).TotalMilliseconds) Mod TimeSpan.FromDays(1).TotalMilliseconds <= MS_DELAY_MILLISEC Then
        DirectCast(sender, TextBox).SelectAll()
      End If
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Public Sub TextBoxEnter(ByVal sender As Object, ByVal e As EventArgs)
    Try
      With DirectCast(sender, TextBox)
        If LocalPreviousControlName.Equals(.Name) Then Exit Sub

        LocalPreviousControlName = .Name
        .SelectAll()
        LocalControlEnterTime = Now.TimeOfDay.TotalMilliseconds
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Public Sub MaskedTextBoxClick(ByVal sender As Object, ByVal e As EventArgs)
    Try
      If (Now.TimeOfDay.TotalMilliseconds - LocalControlEnterTime + TimeSpan.FromDays(1).TotalMilliseconds) Mod TimeSpan.FromDays(1).TotalMilliseconds <= MS_DELAY_MILLISEC Then
        DirectCast(sender, MaskedTextBox).SelectAll()
      End If
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Public Sub MaskedTextBoxEnter(ByVal sender As Object, ByVal e As EventArgs)
    Try
      With DirectCast(sender, MaskedTextBox)
        If LocalPreviousControlName.Equals(.Name) Then Exit Sub

        LocalPreviousControlName = .Name
        .SelectAll()
        LocalControlEnterTime = Now.TimeOfDay.TotalMilliseconds
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Private Sub NumericUpDownEnter(ByVal sender As Object, _
                                 ByVal e As EventArgs)
    Try
      With DirectCast(sender, NumericUpDown)
        If LocalPreviousControlName = .Name Then Exit Sub

        LocalPreviousControlName = .Name
        ' NumericUpDown offers no SelectAll, so the whole displayed text is selected by start and
        ' length.
        .Select(0, .Text.Length)
        LocalControlEnterTime = Now.TimeOfDay.TotalMilliseconds
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Private Sub NumericUpDownClick(ByVal sender As Object, ByVal e As EventArgs)
    Try
      If (Now.TimeOfDay.TotalMilliseconds - LocalControlEnterTime + TimeSpan.FromDays(1).TotalMilliseconds) Mod TimeSpan.FromDays(1).TotalMilliseconds <= MS_DELAY_MILLISEC Then
        With DirectCast(sender, NumericUpDown)
          .Select(0, .Text.Length)
        End With
      End If
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Only Enter is hooked for combo boxes, and this handler records neither a name nor a time, so
  ''' it does not change what the other Enter handlers compare against.
  ''' </summary>
  Private Sub ComboBoxEnter( _
    ByVal eventSender As Object, _
    ByVal eventArgs As System.EventArgs)
    Try
      DirectCast(eventSender, ComboBox).SelectAll()
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

#End Region

End Module
End Namespace
