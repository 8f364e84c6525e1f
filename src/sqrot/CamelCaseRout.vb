Imports System.Globalization
Imports System.Text

Namespace sqrot
    Module CamelCaseRout

        ''' <summary>
        ''' Title-cases with the current culture, then removes underscores and spaces: "press any
        ''' key" becomes "PressAnyKey". ToTitleCase leaves words already in all capitals unchanged.
        ''' Nothing or empty input gives "", and on an exception the input comes back unchanged.
        ''' </summary>
        Public Function ConvertToCamelCase(ByVal PassedStr As String) As String
            Try
                ' handle null, blank string
                If String.IsNullOrEmpty(PassedStr) Then Return ""

                ' convert to TitleCase, i.e. "Press Any Key" and remove spaces between tokens

                ' 5.1.131, change from global dim to local to permit multithreading calls
                Dim TextInfo As TextInfo = CultureInfo.CurrentCulture.TextInfo
                Dim TitleCase As String
                TitleCase = TextInfo.ToTitleCase(PassedStr)
                Return TitleCase.Replace("_", " ").Replace(" ", String.Empty)
            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try

            Return PassedStr

        End Function

        Public Function ConvertFromCamelCase(ByVal PassedStr As String) As String

            ' return here a string with tokens separated by spaces.  differentiates the start of a token based on case

            ' input:  'ThisToken'
            ' output: 'This Token'

            ' 5.2.148 7/3/2008, fix bug where separatign with a dot
            ' if contains a dot, then PassedStr contains an access field in the form "Table.Field"

            Dim StrBuff As New StringBuilder
            Dim UsedSpaceAfterLastDot As Boolean
            Dim DotFound As Boolean
            Dim I As Integer
            Try

                If Not String.IsNullOrEmpty(PassedStr) Then
                    UsedSpaceAfterLastDot = False
                    DotFound = False
                    For I = 0 To PassedStr.Length - 1
                        ' Only ASCII A to Z count as capitals. A space goes before a capital that
                        ' follows another capital, a lower-case letter, a digit or another
                        ' character, never at the start or after whitespace. So "ThisToken" gives
                        ' "This Token" and "ABC" gives "A B C".
                        If PassedStr.Chars(I) >= "A"c AndAlso PassedStr.Chars(I) <= "Z"c Then
                            ' upper case character encountered
                            If DotFound Or UsedSpaceAfterLastDot Then
                                DotFound = False
                                StrBuff.Append(" ")
                            End If
                            UsedSpaceAfterLastDot = True
                        Else
                            ' Whitespace and control characters reset both flags, so no space is
                            ' doubled.
                            If PassedStr.Chars(I) <= " "c Then
                                DotFound = False
                                UsedSpaceAfterLastDot = False
                            ElseIf PassedStr.Chars(I) = "."c Then
                                ' dot encountered
                                If UsedSpaceAfterLastDot Then
                                    DotFound = False
                                Else
                                    DotFound = True
                                End If
                                UsedSpaceAfterLastDot = False
                            Else
                                ' lower case character, alphanumeric character, etc.
                                DotFound = True
                                UsedSpaceAfterLastDot = False
                            End If
                        End If
                        StrBuff.Append(PassedStr.Chars(I))
                    Next I
                End If

            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try

            Return StrBuff.ToString()

        End Function


        Public Function ConvertFromCamelCaseRetainUpperTokens(ByVal PassedStr As String) As String

            ' WARNING!!!  This assumes tokens are separated by spaces

            ' goes through each token and calls ConvertFromCamelCase, which separates the tokens in the token

            ' if all upper, then it is left as is
            Dim StrBuff As New StringBuilder
            Dim JC As Integer, Arr() As String
            Try

                If Not String.IsNullOrEmpty(PassedStr) Then
                    ' Tokens are read from index 1; index 0 is skipped.
                    Arr = FindTok3(PassedStr, " ", 64)
                    For JC = 1 To Arr.Length - 1
                        If JC > 1 Then StrBuff.Append(" ")
                        ' Tokens with no lower-case letters are kept whole, so "ID" is not split
                        ' into "I D" by ConvertFromCamelCase.
                        If Arr(JC).ToUpper = Arr(JC) Then
                            ' is one token and already in all caps
                            StrBuff.Append(Arr(JC))
                        Else
                            StrBuff.Append(ConvertFromCamelCase(Arr(JC)))
                        End If
                    Next JC
                End If

            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try

            Return StrBuff.ToString()
        End Function

#Disable Warning IDE1006 ' Naming Styles
    End Module
#Enable Warning IDE1006 ' Naming Styles

End Namespace
