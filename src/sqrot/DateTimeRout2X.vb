Namespace sqrot
Module DateTimeRout2X

   ' Module: DateTimeRout2X
   ' SqSys messages: none
   ' return just the date portion of the date skipping the time. Example: 12/31/1999 23:59:59.999 will be trimmed to 12/31/1999
   Public Function JustTheDate(ByVal InDate As DateTime) As DateTime
      Return DateSerial(InDate.Year, InDate.Month, InDate.Day)
   End Function

   ' Module: DateTimeRout2X
   ' SqSys messages: none
   ' convert yyyy-MM-dd format to date format
   ' if !IsDate(return value) then error
   Public Function TlmStrToDate(ByVal TlmStr As String) As Date

      ' converts a string of the form YYYY-MM-DD to a Date.
      ' Returns 12:00:00 AM if the input string does not have a valid form

      If (TlmStr.Length >= 10) Then
         Try
            ' Year comes from positions 0-3, month from 5-6 and day from 8-9. The separator
            ' characters are not checked and any text after position 10 is ignored.
            Return DateSerialWrapper(ValInt16(TlmStr.Substring(0, 4)), ValInt16(TlmStr.Substring(5, 2)), ValInt16(TlmStr.Substring(8, 2)))
         Catch ex As Exception
         End Try
      End If

   End Function

   ' Module:     DateTimeRout2X
   ' Input: TlmTzzStr can be one of these forms 
   ' only dates with hours minutes and seconds included supported
   Public Function TlmTzzStrToDate(ByVal TlmTzzStr As String) As DateTime
      ' Any other length, or a parse failure, returns the default DateTime (0001-01-01 00:00:00).
      ' DateIsValid rejects that value.
      Try
         Select Case TlmTzzStr.Length
            Case 19 ' yyyy-MM-dd HH:mm:ss
               ' A Nothing provider means the current culture is used.
               Return DateTime.ParseExact(TlmTzzStr, "yyyy-MM-dd HH:mm:ss", Nothing)
            Case 20
               ' MMM is the abbreviated month name in the current culture.
               Return DateTime.ParseExact(TlmTzzStr, "yyyy-MMM-dd HH:mm:ss", Nothing)
            Case Else

         End Select
      Catch ex As Exception
      End Try
   End Function

End Module
End Namespace
