' Formats numbers and numeric text with comma thousands separators. FormatThreeCommas formats
' whole numbers through the .NET "0,0" pattern and trims the padding it adds, and
' FormattedFileLength uses it to label a file size in bytes. FormatThreeCommasReal formats
' fractional values with a fixed number of decimals. FormatThreeCommasText inserts commas into a
' numeric string by hand without parsing it.
Namespace sqrot
Module FormatNumberX

    Function FormatThreeCommas(ByVal IVal As Long) As String
        Dim TempStr As String
        Dim bContinue As Boolean

        ' The "0,0" format forces at least two digits, so 5 becomes "05" and 0 becomes "00". The
        ' loop strips leading zeros and commas from the front, after any minus sign.
        TempStr = IVal.ToString("0,0")

        Try
            bContinue = True
            Do While bContinue
                bContinue = False

                ' The length check keeps a lone "0", so 0 ends as "0" rather than an empty string;
                ' -5 goes from "-05" to "-5" through the third branch.
                If TempStr.Length > 1 Then
                    If TempStr(0).Equals("0"c) Then
                        bContinue = True
                        TempStr = TempStr.Substring(1)
                    ElseIf TempStr(0).Equals(","c) Then
                        bContinue = True
                        TempStr = TempStr.Substring(1)
                    ElseIf TempStr(0).Equals("-"c) AndAlso TempStr.Length > 2 AndAlso TempStr(1).Equals("0"c) Then
                        bContinue = True
                        TempStr = "-" & TempStr.Substring(2)
                    End If
                End If
            Loop

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

        Return TempStr
    End Function

    Function FormattedFileLength(ByVal FilePathname As String) As String
        ' A missing file reports "0 bytes", the same text as an empty file.
        If ExistFile(FilePathname) Then
            Return FormatThreeCommas(FileLen(FilePathname)) & " bytes"
        Else
            Return "0 bytes"
        End If
    End Function

    Function FormatThreeCommasReal(ByVal RVal As Double, ByVal NAfterDecimal As Integer) As String
        ' The "N" format uses the current culture's group separator; spaces and non-breaking
        ' spaces (character 160) become commas, so 1234.5 with 2 decimals gives "1,234.50" even in
        ' space-grouping cultures, while the decimal separator stays the culture's.
        Return RVal.ToString("N" & NAfterDecimal.ToString).Replace(" "c, ","c).Replace(Chr(160), ","c)
    End Function

    Function FormatThreeCommasText(ByVal TVal As String) As String
        Dim IndexOfDot As Integer
        Dim StrLeftOfDot As String
        Dim StrRightOfDot As String
        Dim bNegativeFlag As Boolean
        Dim InputStr As String
        Dim Str As System.Text.StringBuilder

        Try
            TVal = TVal.Trim

            If TVal.Length <= 0 Then
                Return String.Empty
            End If

            ' The sign is set aside so it is not counted in the digit groups, and a lone "-"
            ' returns an empty string.
            bNegativeFlag = (TVal(0) = "-")

            If bNegativeFlag Then
                If TVal.Length <= 1 Then
                    Return String.Empty
                End If
                TVal = TVal.Substring(1)
            End If

            IndexOfDot = TVal.IndexOf(".")

            If IndexOfDot < 0 Then
                StrLeftOfDot = TVal
                StrRightOfDot = String.Empty
            Else
                ' A leading dot gets a 0 before it, so ".5" becomes "0.5"; a trailing dot is
                ' dropped, so "12." becomes "12".
                If IndexOfDot = 0 Then
                    StrLeftOfDot = "0"
                Else
                    StrLeftOfDot = TVal.Substring(0, IndexOfDot)
                End If

                If IndexOfDot >= TVal.Length - 1 Then
                    StrRightOfDot = String.Empty
                Else
                    StrRightOfDot = TVal.Substring(IndexOfDot + 1)
                End If
            End If

            If StrLeftOfDot.Length > 3 Then
                InputStr = StrLeftOfDot
                StrLeftOfDot = String.Empty

                ' Three digits are peeled from the right per pass: "1234567" gives ",567", then
                ' ",234,567", leaving "1" to prepend, so "-1234567.89" returns "-1,234,567.89".
                Do While InputStr.Length > 3
                    StrLeftOfDot = "," & InputStr.Substring(InputStr.Length - 3) & StrLeftOfDot
                    InputStr = InputStr.Substring(0, InputStr.Length - 3)
                Loop

                StrLeftOfDot = InputStr & StrLeftOfDot
            End If

            Str = New System.Text.StringBuilder()
            If bNegativeFlag Then
                Str.Append("-")
            End If
            Str.Append(StrLeftOfDot)
            If StrRightOfDot.Length > 0 Then
                Str.Append(".")
                Str.Append(StrRightOfDot)
            End If
            Return Str.ToString

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

        Return String.Empty
    End Function

End Module
End Namespace
