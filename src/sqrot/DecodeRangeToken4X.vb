Namespace sqrot
Module DecodeRangeToken4X

   ''' <summary>
   ''' FirstNum4 and SecondNum4 can be written before a later check sets an error. Use them only
   ''' when IER = 0.
   ''' </summary>
   Public Sub DecodeRangeToken4(ByVal TokenStr As String, ByVal MinNum4 As Integer, ByVal MaxNum4 As Integer, _
                                ByRef FirstNum4 As Integer, ByRef SecondNum4 As Integer, ByRef IER As Short)

      ' get numbers from tokens of the form 20-24
      ' input:
      ' MinNum  low  value limit, is allowed value
      ' MaxNum  high value limit, is allowed value
      ' returns IER
      '  0 success
      '  1 tokenStr contains more than one dash
      '  2 tokenStr contains invalid characters
      '  3 first number invalid
      '  4 second number invalid
      '  5 first number must be less than second number criteria
      '  6 number is single number token is less than MinNum
      ' SqSys messages:
      ' SqSqXx210 One Dash second minus sign token first character OK
      ' SqSqXx211 One Dash second minus sign token last character OK
      ' SqSqXx212 Token contains more than one dash
      ' SqSqXx213 Token contains invalid characters
      ' SqSqXx214 First number invalid
      ' SqSqXx215 First number invalid
      ' SqSqXx216 Second number invalid
      ' SqSqXx217 Second number invalid
      ' SqSqXx218 First number must be less than second number

      Dim DashChar As Char
      Dim N As Integer
      Dim DashIndex As Integer
      Dim I As Integer
      Dim Str As String

      Try

         IER = 0
         N = TokenStr.Length
         DashIndex = 0
         ' Every character is scanned, and a later error code overwrites an earlier one. "x-1-2"
         ' gives 1, but "1-2-x" gives 2.
         For I = 1 To N
            DashChar = TokenStr.Chars(I - 1)
            Select Case DashChar
               Case "-"c
                  If DashIndex <> 0 Then
                     IER = 1
                  Else
                     ' DashIndex is a 1-based position, and 0 means no dash. Because a dash always
                     ' counts as a separator, negative numbers cannot be entered.
                     DashIndex = I
                  End If
               Case "0"c To "9"c
                  ' ok
               Case Else
                  IER = 2
            End Select
         Next

         If IER = 0 Then
            If DashIndex = 0 Then
               ' no dash
               If (TokenStr.Length > 11) Then
                  IER = 3
               Else
                  FirstNum4 = ValInt32(TokenStr)
                  SecondNum4 = FirstNum4
               End If

            Else
               ' An open end takes the limit. "-24" gives MinNum4..24, "20-" gives 20..MaxNum4,
               ' and "-" alone gives the full range.
               If DashIndex = 1 Then   'SqSqXx210 one dash second minus sign token first character ok
                  FirstNum4 = MinNum4
               Else
                  Str = TokenStr.Substring(0, DashIndex - 1)
                  If (Str.Length > 11) Then
                     IER = 3
                  Else
                     FirstNum4 = ValInt32(Str)
                  End If
               End If
               If DashIndex = N Then  'SqSqXx211 one dash second minus sign token last character ok
                  SecondNum4 = MaxNum4
               Else
                  ' The 1-based DashIndex starts just past the dash. With "20-24", DashIndex is 3,
                  ' so the parts are "20" and "24".
                  Str = TokenStr.Substring(DashIndex)
                  If (Str.Length > 11) Then
                     IER = 4
                  Else
                     SecondNum4 = ValInt32(Str)
                  End If
               End If
            End If
            If IER = 0 Then
               ' With MinNum4 1 and MaxNum4 31: "0" gives 6, "0-5" gives 3, "40" gives 4 (the
               ' single number is also SecondNum4), and "24-20" gives 5. Equal numbers such as
               ' "20-20" pass.
               If (FirstNum4 < MinNum4) Then
                  If DashIndex > 0 Then
                     IER = 3
                  Else
                     IER = 6
                  End If

               ElseIf SecondNum4 > MaxNum4 Then
                  IER = 4

               ElseIf FirstNum4 > SecondNum4 Then
                  IER = 5
               End If
            End If
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub

   Public Function RangeTokenErrorText(ByVal IER As Short) As String

      ' return error text for IERs returned by DecodeRangeToken4

      Select Case IER
         Case 1
            Return "Token contains more than one dash" 'SqSqXx212
         Case 2
            Return "Token contains invalid characters" 'SqSqXx213
         Case 3
            Return "First number out of range"       'SqSqXx214 &  SqSqXx215 range check or dec check
         Case 4
            Return "Second number out of range"       'SqSqXx216 &  SqSqXx217 range check or dec check
         Case 5
            Return "First number must be less than second number" 'SqSqXx218 compare first and second number
         Case 6
            Return "Number out of range"             'SqSqXx219 First number less than Min
         Case Else
            ' Codes this function does not know are echoed back as their number.
            Return "IER = " & CType(IER, String)
      End Select

   End Function


End Module
End Namespace
