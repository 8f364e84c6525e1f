Namespace sqrot
''' <summary>
''' Reads an octal token such as "12-17", "-17", "5-" or "7" into a pair of Short values checked
''' against MinNum and MaxNum. A missing side of a range takes the bound on that side. FirstNum and
''' SecondNum are written only when IER ends as 0.
''' </summary>
Public Module DecodeRangeTokenOctalX
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub DecodeRangeTokenOctal(ByVal TokenStr As String, _
                                     ByVal MinNum As Short, _
                                     ByVal MaxNum As Short, _
                                     ByRef FirstNum As Short, _
                                     ByRef SecondNum As Short, _
                                     ByRef IER As Short)
        '-------------------------------------------------------------------------------
        '   Decode string with range of octal numbers
        '
        '
        '   Input: TokenStr = string
        '          MinNum  = valid range
        '          MaxNum   = valid range
        '   Output: FirstNum = first number in range
        '           SecondNum    = second number in range
        '           IER     = error return
        '                   = 0 No Error
        '                   = 1 Incorrect string syntax   (token must contain zero or
        '                       one hyphen
        '                   = 2 Illegal character in range token
        '                   = 3 Range value too large
        '                   = 4 Range value outside valid range
        '                   = 5 Range value incorrect  (first number in range must be
        '                       less than or equal to second number)
        '                   = 6 Single value outside valid range
        '
        '--------------------------------------------------------------------------------
        Dim A As String         ' substring
        Dim B As String         ' substring
        Dim mini As Integer
        Dim maxi As Integer
        Dim TokenLen As Integer
        Dim JGuard As Integer
        Dim J1 As Integer
        Dim Temp As Short
        Dim TempF As Integer
        Dim TempL As Integer

        Try


            IER = 0

            '   Check for errors in substring

            TokenLen = TokenStr.Length
            JGuard = 0

            ' The scan does not stop at the first error, so with several faults the last offending
            ' character sets IER: "1-2-9" ends with 2, and "9-1-2" ends with 1.
            For J1 = 1 To TokenLen
                B = CStr(TokenStr.Chars(J1 - 1))
                If B = "-" Then
                    If Not (JGuard = 0) Then
                        IER = 1
                    Else
                        ' JGuard holds the 1-based position of the only hyphen, or 0 when there is
                        ' none.
                        JGuard = J1
                    End If
                ElseIf B < "0" Or B > "7" Then
                    IER = 2
                End If
            Next J1

            If IER = 0 Then

                ' The bounds are compared through the Integer values that DoubleWord returns, not
                ' through the Short arguments themselves.
                TempF = DoubleWordX.DoubleWord(0, MinNum)
                TempL = DoubleWordX.DoubleWord(0, MaxNum)

                If JGuard = 0 Then

                    '       Single value in token

                    If TokenStr.Length() > 6 Then
                        IER = 3
                    Else
                        ' The digits are already checked as octal, and six octal digits reach at
                        ' most 777777, which is 262143, so the value fits in Int32.
                        mini = CType(Val("&O" + TokenStr + "&"), Int32)
                        maxi = mini
                    End If
                Else
                    ' A leading hyphen, as in "-17", leaves the lower side open, and it takes the
                    ' minimum.
                    If JGuard = 1 Then
                        mini = TempF
                    Else
                        ' JGuard is 1-based, so this takes the characters before the hyphen. For
                        ' "12-17" JGuard is 3 and A is "12", and Substring(JGuard) below gives
                        ' "17".
                        A = TokenStr.Substring(0, JGuard - 1)
                        If A.Length() > 6 Then
                            IER = 3
                        Else
                            mini = CType(Val("&O" + A + "&"), Int32)
                        End If
                    End If

                    ' A trailing hyphen, as in "5-", takes the maximum, and a lone "-" covers the
                    ' whole valid range.
                    If JGuard = TokenLen Then
                        maxi = TempL
                    Else
                        A = TokenStr.Substring(JGuard)
                        ' The upper side is still decoded after a lower side that is too long, so
                        ' a token with both sides too long ends with IER 4, not 3.
                        If A.Length() > 6 Then
                            IER = 4
                        Else
                            maxi = CType(Val("&O" + A + "&"), Int32)
                        End If
                    End If
                End If

                If IER = 0 Then
                    ' Only a value below the minimum is told apart: it gives 3 for a range and 6
                    ' for a single value. A single value above the maximum gives 4, since maxi
                    ' equals mini.
                    If mini < TempF Then
                        If JGuard > 0 Then
                            IER = 3
                        Else
                            IER = 6
                        End If
                    ElseIf maxi > TempL Then
                        IER = 4
                    ElseIf mini > maxi Then
                        IER = 5
                    End If
                End If

                If IER = 0 Then
                    SNGLWORDX.SingleWord(mini, Temp, FirstNum)
                    SNGLWORDX.SingleWord(maxi, Temp, SecondNum)
                End If
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub



    ''' <summary>
    ''' Integer form of the decoder, compared directly against MinNum and MaxNum. Unlike the Short
    ''' form, it writes FirstNum and SecondNum while decoding, so after a non-zero IER they may hold
    ''' a partly decoded value. A single value may have 6 digits, but each side of a range may have
    ''' up to 12.
    ''' </summary>
    Public Sub DecodeRangeTokenOctal4(ByVal TokenStr As String, _
                                      ByVal MinNum As Integer, _
                                      ByVal MaxNum As Integer, _
                                      ByRef FirstNum As Integer, _
                                      ByRef SecondNum As Integer, _
                                      ByRef IER As Short)
        '-------------------------------------------------------------------------------
        '   Decode string with range of octal numbers
        '
        '
        '   Input: TokenStr = string
        '          MinNum  = valid range
        '          MaxNum   = valid range
        '   Output: FirstNum = first number in range
        '           SecondNum    = second number in range
        '           IER     = error return
        '                   = 0 No Error
        '                   = 1 Incorrect string syntax   (token must contain zero or
        '                       one hyphen
        '                   = 2 Illegal character in range token
        '                   = 3 Range value too large
        '                   = 4 Range value outside valid range
        '                   = 5 Range value incorrect  (first number in range must be
        '                       less than or equal to second number)
        '                   = 6 Single value outside valid range
        '
        '--------------------------------------------------------------------------------
        Dim A As String         ' substring
        Dim B As Char         ' substring
        Dim TokenLen As Integer
        Dim JGuard As Integer
        Dim J1 As Integer

        Try

            IER = 0

            '   Check for errors in substring

            TokenLen = TokenStr.Length
            JGuard = 0

            For J1 = 1 To TokenLen
                B = TokenStr.Chars(J1 - 1)
                If B = "-"c Then
                    If Not (JGuard = 0) Then
                        IER = 1
                    Else
                        JGuard = J1
                    End If
                ElseIf B < "0"c Or B > "7"c Then
                    IER = 2
                End If
            Next J1

            If IER = 0 Then
                If JGuard = 0 Then

                    '       Single value in token

                    If TokenStr.Length() > 6 Then
                        IER = 3
                    Else
                        FirstNum = CType(Val("&O" + TokenStr + "&"), Int32)
                        SecondNum = FirstNum
                    End If
                Else
                    If JGuard = 1 Then
                        FirstNum = MinNum
                    Else
                        A = TokenStr.Substring(0, JGuard - 1)
                        If A.Length > 12 Then
                            IER = 3
                        Else
                            FirstNum = CType(Val("&O" + A + "&"), Int32)
                        End If
                    End If

                    If JGuard = TokenLen Then
                        SecondNum = MaxNum
                    Else
                        A = TokenStr.Substring(JGuard)
                        If A.Length > 12 Then
                            IER = 4
                        Else
                            SecondNum = CType(Val("&O" + A + "&"), Int32)
                        End If
                    End If
                End If

                If IER = 0 Then
                    If FirstNum < MinNum Then
                        If JGuard > 0 Then
                            IER = 3
                        Else
                            IER = 6
                        End If
                    ElseIf SecondNum > MaxNum Then
                        IER = 4
                    ElseIf FirstNum > SecondNum Then
                        IER = 5
                    End If
                End If
            End If

        Catch ex As Exception
            IER = 3
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
