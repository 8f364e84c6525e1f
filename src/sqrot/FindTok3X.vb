Namespace sqrot
Friend Module FindTok3X
'=======================================
'= "token finder" over and over
'= separate string into array of sub-strings
'= which contain anything except those listed in the delimiter list string
'= opposite of "Split"
'= ignore LEADING trailing blanks
'=======================================
Public Function FindTok3(ByVal StrToSearch As String, ByVal DelimiterList As String, ByVal OptionMask As Short) As String()

    Dim InitialSize As Integer
    InitialSize = 500               ' initial array size of 500
    ' Holds indices 0 to 500. Element 0 stays empty and tokens start at index 1.
    Dim StrArray(InitialSize) As String
    Dim ArrayIndex As Integer
    Dim StartingCol As Integer          ' where token begins
    Dim LenOf As Integer                ' length of StrToSearch
    Dim IndexOf As Integer
    Dim loopIndex As Integer        ' character being tested for delimiter
    Dim StartChar As String
    Dim LastRealChar As Integer
    Dim IgnoreLeadingBlanks As Boolean
    Dim SkipEmptyTokens As Boolean

Try
    ArrayIndex = 0
    StrArray(0) = String.Empty

    If String.IsNullOrEmpty(DelimiterList) Then
        MsgBox("FindTok3: empty delimiter list")
    Else

        ' Bit 1 trims blanks around each token. Bit 64 skips the empty tokens that come from
        ' adjacent, leading or trailing delimiters.
        IgnoreLeadingBlanks = CBool(OptionMask And 1)
        SkipEmptyTokens = CBool(OptionMask And 64)

        StartingCol = 0
        loopIndex = 0

        ' Empty input still takes one pass, yielding one empty token unless bit 64 is set.
        If String.IsNullOrEmpty(StrToSearch) Then
            LenOf = 0
        Else
            LenOf = StrToSearch.Length
        End If

        ' Runs LenOf + 1 passes, and the last pass feeds in a delimiter to flush the final token.
        ' Example: "a,b" with "," gives {"", "a", "b"}.
        Do While (loopIndex <= LenOf)

            loopIndex = loopIndex + 1
            If (loopIndex > LenOf) Then
                StartChar = DelimiterList(0)        ' force an additional delimiter: last token
            Else
                ' loopIndex and StartingCol are 1-based columns, while the string is indexed from
                ' 0.
                StartChar = StrToSearch(loopIndex - 1)      ' loopIndex > 0
            End If
            ' Binary comparison, so delimiter matching is case-sensitive.
            IndexOf = InStr(DelimiterList, StartChar, CompareMethod.Binary)
            If (IndexOf > 0) Then
                ' StartChar is a delimiter
                If StartingCol = 0 Then
                    ' not within searching range
                    If Not SkipEmptyTokens Then
                        ArrayIndex = ArrayIndex + 1
                        ' resize the string array
                        If ArrayIndex > InitialSize Then
                            InitialSize = InitialSize + 500
                            ReDim Preserve StrArray(InitialSize)
                        End If
                        StrArray(ArrayIndex) = String.Empty         ' entire element is delimiters
                    End If
                Else
                    ' delimited item found within a search range
                    If IgnoreLeadingBlanks Then
                        ' Stops at StartingCol at the latest, since a token never starts on a
                        ' blank when trimming.
                        LastRealChar = loopIndex - 1
                        Do While (StrToSearch(LastRealChar - 1) = " ")
                            LastRealChar = LastRealChar - 1
                        Loop
                    Else
                        LastRealChar = loopIndex - 1
                    End If
                    ArrayIndex = ArrayIndex + 1
                    ' resize the string array
                    If ArrayIndex > InitialSize Then
                        InitialSize = InitialSize + 500
                        ReDim Preserve StrArray(InitialSize)
                    End If
                    StrArray(ArrayIndex) = StrToSearch.Substring(StartingCol - 1, LastRealChar - StartingCol + 1)
                End If
                ' reset search parameters
                StartingCol = 0
            Else
                ' NOT DELIMITER
                If (StartingCol = 0) Then
                    ' this is not within a search range
                    If IgnoreLeadingBlanks Then
                        ' skip leading blanks
                        If (Not Asc(StartChar) = Asc(" ")) Then
                            StartingCol = loopIndex
                        End If
                    Else
                        StartingCol = loopIndex
                    End If
                End If
            End If

        Loop

    End If

Catch ex As Exception
    ExceptionMessage(ex, "")
End Try

    ' Also runs after an empty delimiter list or a caught exception, returning the tokens found so
    ' far.
    ReDim Preserve StrArray(ArrayIndex)

    Return (StrArray)

End Function
End Module
End Namespace
