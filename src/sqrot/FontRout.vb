' Builds new System.Drawing.Font objects, either from an existing font or from a name, size and
' style. Each builder changes one or more of name, size, bold, italic or underline and carries the
' rest over. A separate function turns a font into a short readable description. Each builder
' returns from inside its Try, so the trailing Return of DefaultFont is reached only after the
' Catch has reported the error through ExceptionMessage with what context it could gather. Callers
' therefore get a Font back, not Nothing, and a failed change shows up as Courier New 8 pt Regular
' instead of an exception.
Namespace sqrot
Module FontRout

    ''' <summary>
    ''' Fallback returned by each Font-returning function below when the Font constructor or a read
    ''' of PassedFont throws. A new instance is made on each call, so callers never share one
    ''' object.
    ''' </summary>
    Private Function DefaultFont() As System.Drawing.Font
        '-------------------------------------------------------------------------------------------------------------
        Return New Font("Courier New", 8, FontStyle.Regular)
    End Function

    Function FontChangeName(ByVal PassedFont As System.Drawing.Font, ByVal NewName As String) As System.Drawing.Font
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            ' Size and Style come from PassedFont, so only the family changes. A PassedFont of
            ' Nothing throws at this line and lands in the Catch.
            Return New Font(NewName, PassedFont.Size, PassedFont.Style)
        Catch exError As Exception
            Dim TempStr As String = String.Empty
            ' The note is added only for a Nothing font; any other failure is reported with an
            ' empty context string.
            If PassedFont Is Nothing Then TempStr = "PassedFont Is Nothing"

            ExceptionMessage(exError, TempStr)
        End Try

        ' Reached only when the Catch ran, since a successful build returns from inside the Try.
        Return DefaultFont()
    End Function


    '***************************************************************************************************************************************************************
    '   FONTS
    '***************************************************************************************************************************************************************

    '===============================================================================================================================================================
    Function FontChangeSize(ByVal PassedFont As System.Drawing.Font, ByVal NewSize As Single) As System.Drawing.Font
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            ' Keeps name and style and swaps only the size. The Font constructor rejects a size
            ' that is zero, negative or not finite, so for example NewSize=0 ends in the Catch.
            Return New Font(PassedFont.Name, NewSize, PassedFont.Style)
        Catch exError As Exception
            Dim TempStr As String = String.Empty
            If PassedFont Is Nothing Then TempStr = "PassedFont Is Nothing" & vbNewLine
            ' NewSize is always appended, after the Nothing note when there is one, so a failure
            ' with NewSize=0 on a valid font reports just "NewSize=0".
            TempStr &= "NewSize=" & NewSize

            ExceptionMessage(exError, TempStr)
        End Try

        Return DefaultFont()
    End Function


    '===============================================================================================================================================================
    Function FontChangeBold(ByVal PassedFont As System.Drawing.Font, ByVal BoldFlag As Boolean) As System.Drawing.Font
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            Dim TempFontStyle As FontStyle

            ' Starting from the current style leaves italic, underline and strikeout as they are,
            ' so only the Bold bit is set or cleared.
            TempFontStyle = PassedFont.Style
            If BoldFlag Then
                ' Or sets the bit: Italic (2) becomes Bold Or Italic (3), and a font that is
                ' already bold is unchanged.
                TempFontStyle = TempFontStyle Or FontStyle.Bold
            Else
                ' And Not clears only the Bold bit: Bold Or Underline (5) becomes Underline (4),
                ' and a font without Bold is unchanged.
                TempFontStyle = TempFontStyle And (Not FontStyle.Bold)
            End If

            Return New Font(PassedFont.Name, PassedFont.Size, TempFontStyle)
        Catch exError As Exception
            Dim TempStr As String = String.Empty
            If PassedFont Is Nothing Then TempStr = "PassedFont Is Nothing"

            ExceptionMessage(exError, TempStr)
        End Try

        Return DefaultFont()
    End Function


    '===============================================================================================================================================================
    Function FontChangeItalic(ByVal PassedFont As System.Drawing.Font, ByVal ItalicFlag As Boolean) As System.Drawing.Font
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            Dim TempFontStyle As FontStyle

            ' Same pattern as FontChangeBold, applied to the Italic bit alone; for example Bold Or
            ' Italic (3) with ItalicFlag False gives Bold (1).
            TempFontStyle = PassedFont.Style
            If ItalicFlag Then
                TempFontStyle = TempFontStyle Or FontStyle.Italic
            Else
                TempFontStyle = TempFontStyle And (Not FontStyle.Italic)
            End If

            Return New Font(PassedFont.Name, PassedFont.Size, TempFontStyle)
        Catch exError As Exception
            Dim TempStr As String = String.Empty
            If PassedFont Is Nothing Then TempStr = "PassedFont Is Nothing"

            ExceptionMessage(exError, TempStr)
        End Try

        Return DefaultFont()
    End Function


    '===============================================================================================================================================================
    Function FontChangeBoldItalic(ByVal PassedFont As System.Drawing.Font, ByVal BoldFlag As Boolean, ByVal ItalicFlag As Boolean) As System.Drawing.Font
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            Dim TempFontStyle As FontStyle

            ' Bold and italic are each forced to match their flag while underline and strikeout
            ' carry over; for example Underline (4) with both flags True gives Bold Or Italic Or
            ' Underline (7).
            TempFontStyle = PassedFont.Style
            If BoldFlag Then
                TempFontStyle = TempFontStyle Or FontStyle.Bold
            Else
                TempFontStyle = TempFontStyle And (Not FontStyle.Bold)
            End If

            If ItalicFlag Then
                TempFontStyle = TempFontStyle Or FontStyle.Italic
            Else
                TempFontStyle = TempFontStyle And (Not FontStyle.Italic)
            End If

            Return New Font(PassedFont.Name, PassedFont.Size, TempFontStyle)
        Catch exError As Exception
            Dim TempStr As String = String.Empty
            If PassedFont Is Nothing Then TempStr = "PassedFont Is Nothing"

            ExceptionMessage(exError, TempStr)
        End Try

        Return DefaultFont()
    End Function


    '===============================================================================================================================================================
    Function FontChangeUnderline(ByVal PassedFont As System.Drawing.Font, ByVal UnderlineFlag As Boolean) As System.Drawing.Font
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            Dim TempFontStyle As FontStyle

            ' Only the Underline bit changes; with UnderlineFlag False, a Bold Or Underline (5)
            ' font becomes Bold (1).
            TempFontStyle = PassedFont.Style
            If UnderlineFlag Then
                TempFontStyle = TempFontStyle Or FontStyle.Underline
            Else
                TempFontStyle = TempFontStyle And (Not FontStyle.Underline)
            End If

            Return New Font(PassedFont.Name, PassedFont.Size, TempFontStyle)
        Catch exError As Exception
            Dim TempStr As String = String.Empty
            If PassedFont Is Nothing Then TempStr = "PassedFont Is Nothing"

            ExceptionMessage(exError, TempStr)
        End Try

        Return DefaultFont()
    End Function


    '===============================================================================================================================================================
    Function FontChangeNameSize(ByVal PassedFont As System.Drawing.Font, ByVal NewName As String, ByVal NewSize As Single) As System.Drawing.Font
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            ' Only the style is taken from PassedFont; name and size both come from the arguments,
            ' so PassedFont.Name and PassedFont.Size play no part in the result.
            Return New Font(NewName, NewSize, PassedFont.Style)
        Catch exError As Exception
            Dim TempStr As String = String.Empty
            If PassedFont Is Nothing Then TempStr = "PassedFont Is Nothing" & vbNewLine
            ' The requested name and size are always reported, since either could be the cause
            ' when PassedFont itself is valid.
            TempStr &= "NewName=" & NewName & ", NewSize=" & NewSize

            ExceptionMessage(exError, TempStr)
        End Try

        Return DefaultFont()
    End Function


    '===============================================================================================================================================================
    Function FontNameSizeBoldItalic(ByVal NewName As String, ByVal NewSize As Single, ByVal BoldFlag As Boolean, _
                                    ByVal ItalicFlag As Boolean) As System.Drawing.Font
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            Dim TempFontStyle As FontStyle

            ' The style is built from Regular and not from an existing font, so the result has
            ' only the bold and italic chosen here and never underline or strikeout.
            TempFontStyle = FontStyle.Regular
            If BoldFlag Then TempFontStyle = TempFontStyle Or FontStyle.Bold
            If ItalicFlag Then TempFontStyle = TempFontStyle Or FontStyle.Italic

            Return New Font(NewName, NewSize, TempFontStyle)
        Catch exError As Exception
            ' No font is passed in, so the context holds only the requested name and size.
            Dim TempStr As String = "NewName=" & NewName & ", NewSize=" & NewSize
            ExceptionMessage(exError, TempStr)
        End Try

        Return DefaultFont()
    End Function


    '===============================================================================================================================================================
    Function FontChangeNameSizeBoldItalic(ByVal PassedFont As System.Drawing.Font, ByVal NewName As String, _
                                          ByVal NewSize As Single, ByVal BoldFlag As Boolean, ByVal ItalicFlag As Boolean) As System.Drawing.Font
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            Dim TempFontStyle As FontStyle

            ' Clearing Bold and Italic first lets the flags alone decide those two bits while the
            ' other bits of PassedFont.Style survive: Bold Or Underline (5) with BoldFlag False
            ' and ItalicFlag True gives Italic Or Underline (6).
            TempFontStyle = PassedFont.Style And (Not FontStyle.Bold) And (Not FontStyle.Italic)
            If BoldFlag Then TempFontStyle = TempFontStyle Or FontStyle.Bold
            If ItalicFlag Then TempFontStyle = TempFontStyle Or FontStyle.Italic

            Return New Font(NewName, NewSize, TempFontStyle)
        Catch exError As Exception
            Dim TempStr As String = String.Empty
            If PassedFont Is Nothing Then TempStr = "PassedFont Is Nothing" & vbNewLine
            TempStr &= "NewName=" & NewName & ", NewSize=" & NewSize
            ExceptionMessage(exError, TempStr)
        End Try

        Return DefaultFont()
    End Function


    '===============================================================================================================================================================
    Function FontFromNameSizeBoldItalic(ByVal FontName As String, ByVal FontSize As Single, ByVal BoldFlag As Boolean, _
                                        ByVal ItalicFlag As Boolean) As System.Drawing.Font
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            Dim TempFontStyle As FontStyle

            ' Gives the same result as FontNameSizeBoldItalic for the same arguments; only the
            ' labels in the error context differ (Name= and Size=).
            TempFontStyle = FontStyle.Regular
            If BoldFlag Then TempFontStyle = TempFontStyle Or FontStyle.Bold
            If ItalicFlag Then TempFontStyle = TempFontStyle Or FontStyle.Italic

            Return New Font(FontName, FontSize, TempFontStyle)
        Catch exError As Exception
            Dim TempStr As String = String.Empty
            TempStr = "Name=" & FontName & ", Size=" & FontSize

            ExceptionMessage(exError, TempStr)
        End Try

        Return DefaultFont()
    End Function


    '===============================================================================================================================================================
    Function FontDescription(ByVal PassedFont As System.Drawing.Font) As String
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        Dim RetStr As String = String.Empty

        Try
            ' Produces text such as "Arial  10 pt  Bold  Italic", with two spaces between parts;
            ' underline and strikeout are not listed.
            With PassedFont
                RetStr = .Name.ToString
                ' SizeInPoints is used in place of Size, so a font built in another unit is still
                ' described in points.
                RetStr &= "  " & .SizeInPoints & " pt"
                Dim TempFontStyle As FontStyle = .Style
                ' The And result is nonzero only when that style bit is set, which the implicit
                ' conversion treats as True.
                If TempFontStyle And FontStyle.Bold Then RetStr &= "  Bold"
                If TempFontStyle And FontStyle.Italic Then RetStr &= "  Italic"
            End With
        Catch ex As Exception
            ' If PassedFont is Nothing, the first read throws and an empty string is returned; a
            ' failure partway through returns the text built so far.
            ExceptionMessage(ex, "")
        End Try

        Return RetStr
    End Function
End Module
End Namespace
