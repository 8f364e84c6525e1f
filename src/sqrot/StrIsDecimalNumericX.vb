' Tests whether a string holds only the digits 0 to 9, also letting '.' through when bit 1 of
' OptionMask is set; a null or empty string returns True.
Namespace sqrot
Module StrIsDecimalNumericX
    Public Function StrIsDecimalNumeric(ByVal PassedStr As String, Optional ByVal OptionMask As Short = 0) As Boolean
        Dim Ch As Char
        Dim FlagDeci As Boolean
        Dim I As Integer
        Try
            If Not String.IsNullOrEmpty(PassedStr) Then
                FlagDeci = (OptionMask And 1) <> 0
                For I = 0 To PassedStr.Length - 1
                    Ch = PassedStr.Chars(I)
                    ' Periods are not counted, so with OptionMask 1 the string 1.2.3 passes, while
                    ' a sign or space always fails.
                    If Ch < "0" Or Ch > "9" Then
                        If FlagDeci AndAlso Ch = "."c Then
                            ' OK
                        Else
                            Return False
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return True
    End Function
End Module
End Namespace
