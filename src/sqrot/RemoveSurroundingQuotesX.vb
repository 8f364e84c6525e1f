' Strips one matching pair of single or double quotes from around a string and returns the input
' unchanged when no pair encloses it; null or empty input gives an empty string. Single quotes are
' tested first, so "'\"x\"'" becomes "\"x\"": only the outer pair is removed.
Option Strict On
Option Explicit On
Namespace sqrot
Module RemoveSurroundingQuotesX
    '=====================================================
    '    REMOVE SURROUNDING SINGLE QUOTES
    '        or double quotes from a string
    '=====================================================

    Public Function RemoveSurroundingQuotes(ByVal PassedStr As [String]) As [String]
        Dim ResultStr As [String] = String.Empty
        Try
            If Not String.IsNullOrEmpty(PassedStr) Then
                ResultStr = PassedStr
                ' Length > 2 requires at least one character between the quotes, so "''" comes
                ' back as is while "'a'" gives "a".
                If ResultStr.Length > 2 Then
                    If ResultStr.Substring(0, 1) = "'" Then
                        If ResultStr.Substring(ResultStr.Length - 1) = "'" Then
                            Return ResultStr.Substring(1, ResultStr.Length - 2)
                        End If
                    End If
                End If
                ' Reached only when the single-quote pair did not match; a mixed pair such as 'a"
                ' stays unchanged.
                If ResultStr.Length > 2 Then
                    If ResultStr.Substring(0, 1) = ControlChars.Quote Then
                        If ResultStr.Substring(ResultStr.Length - 1) = ControlChars.Quote Then
                            Return ResultStr.Substring(1, ResultStr.Length - 2)
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        ' On an exception this still returns the input as it was copied into ResultStr.
        Return ResultStr ' Return the string as is.

    End Function
End Module
End Namespace
