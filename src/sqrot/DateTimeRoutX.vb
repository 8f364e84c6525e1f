Namespace sqrot
Module DateTimeRoutX

   ' Module: DateTimeRoutX
   '
   Public Function MonthStrToMonthIndex(ByVal MonthStr As String) As Short

      ' convert illegal Jan Feb to proper 3 letter code for MonthIndex
      ' returns: month index  1 = Jan
      ' Warning: returns -1 for any code not valid

      Dim S As String

      If MonthStr.Length < 3 Then Return -1

      ' Only the first three letters are compared, ignoring case, so "January" and "jan" both give
      ' 1. A null MonthStr throws at the length check above.
      S = MonthStr.Substring(0, 3).ToUpper
      If S = "JAN" Then
         Return 1
      ElseIf S = "FEB" Then
         Return 2
      ElseIf S = "MAR" Then
         Return 3
      ElseIf S = "APR" Then
         Return 4
      ElseIf S = "MAY" Then
         Return 5
      ElseIf S = "JUN" Then
         Return 6
      ElseIf S = "JUL" Then
         Return 7
      ElseIf S = "AUG" Then
         Return 8
      ElseIf S = "SEP" Then
         Return 9
      ElseIf S = "OCT" Then
         Return 10
      ElseIf S = "NOV" Then
         Return 11
      ElseIf S = "DEC" Then
         Return 12
      End If

      Return -1

   End Function


   ' Module:     DateTimeRoutX
   '
   Public Function GetTlmStr() As String

      ' Two spaces separate the date and the time, so the result is always 20 characters long.
      Return Format(Now, "yyyy-MM-dd  HH:mm:ss")

   End Function

   ' Module:   DateTimeRoutX
   '
   ' check for the full range of dates. This goes beyond IsDate(). IsDate() is ok for passing a null
   ' string or an objectDB.
   Public Function DateIsValid(ByVal PassedDate As DateTime) As Boolean

      Try
         If IsDBNull(PassedDate) Then Return False

         ' The checks run on the culture-formatted text, so they catch DateTime.MinValue (year
         ' 0001) and any date in 1899.
         If PassedDate.ToString.Contains("0001") Then Return False
         If PassedDate.ToString.Contains("1899") Then Return False

         Return True

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
      Return False
   End Function


End Module
End Namespace
