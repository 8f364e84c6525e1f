Option Strict On
Option Explicit On

Namespace sqrot
Module Misc

  ''' <summary>
  ''' Every bit of BitMask is set when BoolVal is True and cleared otherwise. Example: FlagMask 5,
  ''' BitMask 4 and False give 1.
  ''' </summary>
  Public Sub FlagUpdate(ByRef FlagMask As Int16, ByVal BitMask As Int16, ByVal BoolVal As Boolean)
    If BoolVal Then
      FlagMask = CShort(FlagMask Or BitMask)
    Else
      FlagMask = CShort(FlagMask And (Not BitMask))
    End If
  End Sub

  Public Sub FlagToggle(ByRef FlagMask As Int16, ByVal BitMask As Int16)
    ' With a multi-bit mask, any set bit makes the whole mask clear. Only when none of its bits is
    ' set are all of them set.
    If (FlagMask And BitMask) <> 0 Then
      FlagMask = CShort(FlagMask And (Not BitMask))
    Else
      FlagMask = CShort(FlagMask Or BitMask)
    End If
  End Sub

  Public Function FlagIsSet(ByRef FlagMask As Int16, ByVal BitMask As Int16) As Boolean
    ' True when any bit of BitMask is set, not only when all are.
    Return ((FlagMask And BitMask) <> 0)
  End Function

  Public Sub TextBoxHighlight(ByVal TextBox1 As TextBox)
    TextBox1.SelectAll()
  End Sub

  Public Sub MaskedTextBoxHighlight(ByVal MaskedTextBox1 As MaskedTextBox)
    MaskedTextBox1.SelectAll()
  End Sub

  Public Sub ComboBoxHighlight(ByVal ComboBox1 As System.Windows.Forms.ComboBox)
    ComboBox1.SelectAll()
  End Sub

  Public Sub NumericUpDownHighlight(ByVal NumericUpDown1 As System.Windows.Forms.NumericUpDown)
    NumericUpDown1.Select(0, NumericUpDown1.ToString.Length)
  End Sub

  Public Sub SetFocusTo(ByVal Control1 As Control)
    Try
      Control1.Focus()
    Catch ex As Exception
    End Try
  End Sub

  ' Return scale width/height. Form setup when FormInitializeBegin and FormInitializeEnd routines used.
  ' If ScaleHeight or Width is below its minimum, it is raised to that minimum
  Public Sub GetScaleWidthHeight(CurForm As Form, ByRef ScaleWidth As Integer, ByVal MinScaleWidth As Integer, ByRef ScaleHeight As Integer, ByVal MinScaleHeight As Integer)
    Try
      With CurForm
        ScaleWidth = .ClientRectangle.Width
        ScaleHeight = .ClientRectangle.Height
        If ScaleWidth < MinScaleWidth Then ScaleWidth = MinScaleWidth
        If ScaleHeight < MinScaleHeight Then ScaleHeight = MinScaleHeight
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ' Detect if running under control of the visual studio editor
  Public Function InIDE() As Boolean
    ' True under any attached debugger, not only the IDE.
    If System.Diagnostics.Debugger.IsAttached Then
      Return True
    Else
      Return False
    End If
  End Function

  ' OptionMask bits:
  ' bit-0  1: Major.Minor.Revision  0: Major.Minor
  ' bit-1  1: Display word VERSION
  ' bit-2  1: Display Assembly Description
  ' bit-3  1: Display leading and trailing space
  ' bit-4  1: Display "v" (directly followed by version number)
  ' bit-5  1: Display Assembly Name followed by  " "
  ' bit-6  1: Display Assembly Name followed by  "  "
  Public Function ProgramVersion(ByVal OptionMask As Int16) As String
    Dim TempStr As New System.Text.StringBuilder
    Try
      With My.Application.Info
        ProgramVersion = CStr(.Version.Major) & "." & Format(.Version.Minor, "00")
        If (OptionMask And 1) <> 0 Then
          ProgramVersion &= "." & Format(.Version.Revision, "00")
        End If
        If (OptionMask And 4) <> 0 Then
          ProgramVersion &= "  (" & .Description & ")"
        End If
      End With
      If (OptionMask And 8) <> 0 Then TempStr.Append(" ")

      ' Bit 32 wins over bit 64, and bit 16 wins over bit 2 below.
      If (OptionMask And 32) <> 0 Then
        TempStr.Append(GetAssemblyName() & " ")
      ElseIf (OptionMask And 64) <> 0 Then
        TempStr.Append(GetAssemblyName() & "  ")
      End If

      If (OptionMask And 16) <> 0 Then
        TempStr.Append("v")
      ElseIf (OptionMask And 2) <> 0 Then
        TempStr.Append("Version ")
      End If

      TempStr.Append(ProgramVersion)

      If (OptionMask And 8) <> 0 Then TempStr.Append(" ")
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
    ' After an exception, the text built so far is returned, which may be empty.
    Return TempStr.ToString
  End Function

  Public Function RemoveNulls(ByVal PassedStr As String) As String
    If String.IsNullOrEmpty(PassedStr) Then
      Return String.Empty ' NetMsg sends empty string if data not received, and called routine needs to know about this
    End If
    ' Every null character is removed, not only trailing ones.
    Return PassedStr.Replace(vbNullChar, "")
  End Function

  Public Function ZeroOrGreaterInt32(ByVal IVal4 As Int32) As Int32
    If IVal4 < 0 Then
      Return 0
    Else
      Return IVal4
    End If
  End Function

  Public Function ZeroOrGreaterSingle(ByVal RVal4 As Single) As Single
    If RVal4 < 0 Then
      Return 0
    Else
      Return RVal4
    End If
  End Function

  Public Function DateSerialWrapper(ByVal TheYear As Integer, ByVal TheMonth As Integer, ByVal TheDay As Integer) As Date
    Try
      ' Out-of-range months and days roll over; month 13 becomes January of the next year. On an
      ' exception, the default Date value is returned.
      Return DateSerial(TheYear, TheMonth, TheDay)
    Catch ex As Exception
      ExceptionMessage(ex, "Year=" & TheYear & ", Month=" & TheMonth & ", Day=" & TheDay)
    End Try
  End Function

End Module
End Namespace
