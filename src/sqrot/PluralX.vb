Namespace sqrot
Module PluralX
    ''' <summary>
    ''' The count, a blank and the word, with "s" added unless Count is 1: Plural(3, "row", 1) gives
    ''' "3 rows" and Plural(1, "row", 1) gives "1 row". OptionMask bit 512 adds a trailing blank, so
    ''' callers can append the next word directly. No other bit is acted on.
    ''' </summary>
    Public Function Plural(ByVal Count As Integer, ByVal Word As String, ByVal OptionMask As Integer) As String
        Dim Result As String = Count.ToString() & " " & Word
        Try
            If Count <> 1 Then Result &= "s"
            If (OptionMask And 512) <> 0 Then Result &= " "
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return Result
    End Function
End Module

Module Y_Or_N
    ''' <summary>
    ''' "Yes" for True and an empty string for False, so grids show only the set flags.
    ''' </summary>
    Public Function BooleanToStrYesOrEmpty(ByVal Value As Boolean) As String
        If Value Then Return "Yes"
        Return String.Empty
    End Function
End Module
End Namespace
