Namespace sqrot
Module TextRoutX

    ''' <summary>
    ''' Text in double quotes with each embedded double quote doubled, as an SQL string literal:
    ''' ab"c gives "ab""c". Nothing gives "".
    ''' </summary>
    Public Function AddSurroundingQuotes(ByVal Text As String) As String
        Return ControlChars.Quote & (Text & "").Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote
    End Function

    ''' <summary>
    ''' Padded with blanks on the right to Width; longer text is not cut.
    ''' </summary>
    Public Function LeftJustify(ByVal Text As String, ByVal Width As Integer) As String
        Return (Text & "").PadRight(Math.Max(Width, 0))
    End Function

    ''' <summary>
    ''' Padded with blanks on the left to Width; longer text is not cut.
    ''' </summary>
    Public Function RightJustify(ByVal Text As String, ByVal Width As Integer) As String
        Return (Text & "").PadLeft(Math.Max(Width, 0))
    End Function

    ''' <summary>
    ''' Every line of Text, the first included, begins with NSpaces blanks.
    ''' </summary>
    Public Function IndentText(ByVal Text As String, ByVal NSpaces As Integer) As String
        Dim Indent As String = Space(Math.Max(NSpaces, 0))
        Return Indent & (Text & "").Replace(vbLf, vbLf & Indent)
    End Function

    ''' <summary>
    ''' Adds Text1 &amp; Text2 &amp; Text3 to ErrorStr as a new line.
    ''' </summary>
    Public Sub ErrorStrAppend(ByRef ErrorStr As String, ByVal Text1 As String, ByVal Text2 As String, ByVal Text3 As String)
        If Not String.IsNullOrEmpty(ErrorStr) Then ErrorStr &= vbCrLf
        ErrorStr &= Text1 & Text2 & Text3
    End Sub

    ''' <summary>
    ''' Progress-gauge percent per item: 100 / NItems, or 0 for no items.
    ''' </summary>
    Public Function GetDeltaPercent(ByVal NItems As Integer) As Single
        If NItems <= 0 Then Return 0
        Return 100.0F / NItems
    End Function

End Module

Module ReplaceSubstringX
    ''' <summary>
    ''' Replaces every OldStr in Text by NewStr. OptionMask bit 2 ignores case, so ".XLS.xls" with
    ''' OldStr ".xls.xls" becomes ".xls".
    ''' </summary>
    Public Sub ReplaceSubstring(ByRef Text As String, ByVal OldStr As String, ByVal NewStr As String, ByVal OptionMask As Integer)
        Try
            If String.IsNullOrEmpty(Text) OrElse String.IsNullOrEmpty(OldStr) Then Exit Sub
            Text = Replace(Text, OldStr, NewStr & "", Compare:=If((OptionMask And 2) <> 0, CompareMethod.Text, CompareMethod.Binary))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
