' Wraps two DateTimePicker settings so a caller can set a display pattern or a value in one call,
' with any exception passed to ExceptionMessage instead of being thrown.
Namespace sqrot
Module DateTimePickerRout
   ' modudle: DateTimePickerRout
   ' set the display picture for the dateTimePicker
   Public Sub DateTimePickerSetCustomFormat(ByVal dtPicker As DateTimePicker, ByVal CustomFormat As String)

      Try
         With dtPicker
            ' The picker only displays CustomFormat while Format is Custom.
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = CustomFormat
         End With

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub

   Public Sub DateTimePickerSetValue(ByVal dtPicker As DateTimePicker, ByVal DateValue As Date)

      Try
         Dim DateValueCrnt As Date
         If DateValueCrnt.ToString <> DateValue.ToString Then
            dtPicker.Value = DateValue
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub
End Module
End Namespace
