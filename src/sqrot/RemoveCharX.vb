Option Strict On
Option Explicit On
Imports System.Text.RegularExpressions

Namespace sqrot
Module RemoveCharX
    '=====================================================
    '    REMOVE TRAILING COMMA
    '=====================================================

    ' Remove trailing commas.
    '
    Public Function RemoveTrailingComma(ByVal PassedStr As [String]) As [String]
        ' Null and empty input both give an empty string, so callers never receive Nothing.
        If String.IsNullOrEmpty(PassedStr) Then Return String.Empty
        ' TrimEnd strips every trailing comma, not just one: "a,b,," becomes "a,b"; commas inside
        ' the text stay.
        Return PassedStr.TrimEnd(","c)
    End Function

    '=====================================================
    '    REMOVE EXTRA SPACES 
    '=====================================================
    ' OptionMask
    ' &H1  (Bit 1)  If this bit set, then retain CR/LF (Enter) characters.
    Public Function RemoveExtraSpaces(ByVal PassedStr As [String], Optional ByVal OptionMask As Short = CShort(0)) As [String]
        Dim sb As New System.Text.StringBuilder()
        Dim c As Char
        Dim SpaceFlag As Boolean
        Dim SpaceAllowedFlag As Boolean

        Try
            If String.IsNullOrEmpty(PassedStr) Then Return String.Empty
            SpaceFlag = CBool(OptionMask And &H1S) ' Check status of bit 1 of the option mask.
            ' SpaceAllowedFlag is True while a space may still be written. It starts True, so
            ' leading whitespace collapses to one space rather than vanishing: "  a   b " becomes
            ' " a b ".
            SpaceAllowedFlag = True

            Dim i As Integer = 0
            For i = 0 To PassedStr.Length - 1
                c = PassedStr.Chars(i)
                ' Tabs and other control characters count as whitespace here and become a single
                ' space.
                If (Asc(c) <= 32) Then ' If this a space or control character.
                    ' If we are retaining the CR/LF, then Append it to the result.
                    ' In this case do not consider this a whitespace as we only want to
                    ' avoid multiple spaces in a row.
                    If (SpaceFlag AndAlso ((c = vbCr) Or (c = vbLf))) Then
                        ' After a kept CR or LF, the next whitespace run still yields one space:
                        ' "a" CR LF "  b" keeps the CR LF and then one space before "b".
                        SpaceAllowedFlag = True
                        sb.Append(c)
                    Else
                        If (SpaceAllowedFlag) Then ' Place only one whitespace character in result.
                            SpaceAllowedFlag = False
                            sb.Append(" ")
                        End If
                    End If
                Else
                    SpaceAllowedFlag = True
                    sb.Append(c)
                End If
            Next
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        ' After an exception, the text built up to that point is returned.
        Return sb.ToString()
    End Function

    '=====================================================
    '    REMOVE TRAILING SLASH, IF ANY
    '    This is useful when parsing a path.
    '=====================================================
    Public Function RemoveTrailingSlash(PassedStr As String) As String
        If String.IsNullOrEmpty(PassedStr) Then Return String.Empty
        Dim length As Integer
        Try
            length = PassedStr.Length
            ' A lone "\" or "/" is returned unchanged. Only one trailing slash is removed, so
            ' "C:\dir\\" becomes "C:\dir\".
            If length > 1 Then
                Dim LastChar As [String] = PassedStr.Substring(length - 1)
                If LastChar = "\" OrElse LastChar = "/" Then ' If the last character is a slash.
                    Return PassedStr.Substring(0, length - 1)
                End If
            End If
            Return PassedStr
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        ' Reached only after an exception, so callers get an empty string.
        Return String.Empty
    End Function


    '=====================================================
    '    REMOVE NON-PRINTABLE CHARACTERS
    '=====================================================
    Public Function RemoveNonPrintableChars(ByVal PassedStr As [String]) As [String]
        Dim sb As New System.Text.StringBuilder()
        Dim c As Char
        Try
            If Not String.IsNullOrEmpty(PassedStr) Then

                Dim i As Integer = 0
                For i = 0 To PassedStr.Length - 1
                    c = PassedStr.Chars(i)
                    ' Space (32) is kept, while tab, CR, LF and all other codes below 32 are
                    ' dropped.
                    If (Asc(c) >= 32) Then ' If this a printable character.
                        sb.Append(c)
                    End If
                Next

            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        Return sb.ToString()
    End Function

    '=====================================================
    '    REMOVE LEADING ZEROS
    '=====================================================
    ' REFERENCE:  trimstart

    '    Remove leading zero's.  Won't remove all contiguous zero's--stops if something
    '     other than a zero is hit.
    '
    Public Function RemoveLeadingZeros(ByVal PassedStr As [String]) As [String]
        Dim ResultStr As [String]
        If String.IsNullOrEmpty(PassedStr) Then Return String.Empty
        ResultStr = PassedStr.TrimStart("0"c)
        ' An all-zero input such as "000" yields "0" instead of an empty string, and "0012" yields
        ' "12".
        If ResultStr.Length <= 0 Then
            ResultStr = "0"
        End If
        Return ResultStr
    End Function

    '***********************************************************
    '   REMOVE ILLEGAL CHARACTERS FROM A COMPLETE PATHNAME
    '       SUCH AS:   "C:\Program Files\Test*Verify.txt"
    ' REFERENCE:
    '   https://msdn.microsoft.com/en-us/library/ms143465(v=sql.120).aspx
    ' The following characters cannot be used with filenames:
    '   \/:*?"<>|.
    '   Do not use control characters (0-31).
    '************************************************************
    Public Function RemoveIllegalPathnameCharacters(Pathname As String) As String
        Try
            If Not String.IsNullOrEmpty(Pathname) Then
                ' Backslash, slash and colon are kept because they separate the drive, folders and
                ' file name. The second Trim removes spaces left at the ends by the replace: "C:\a
                ' *" becomes "C:\a".
                Return Regex.Replace(Pathname.Trim, "[""*?<>|]+", String.Empty).Trim
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        Return String.Empty
    End Function
    '***********************************************************
    '   REMOVE ILLEGAL CHARACTERS FROM A FILENAME
    '       SUCH AS:  Test*Verify.txt
    ' REFERENCE:
    '   https://msdn.microsoft.com/en-us/library/ms143465(v=sql.120).aspx
    ' The following characters cannot be used with filenames:
    '   \/:*?"<>|.
    '   Do not use control characters (0-31).
    '   Do not use a space or period as the final character in a folder name.
    '************************************************************
    Public Function RemoveIllegalFilenameCharacters(Filename As String) As String
        Dim TestStr, LastChar As String
        Dim flg As Boolean

        Try
            If String.IsNullOrEmpty(Filename) Then Return String.Empty
            ' Unlike the pathname version, this also removes separators, so "a/b:c.txt" becomes
            ' "abc.txt".
            TestStr = Regex.Replace(Filename.Trim, "[\\/:""*?<>|]+", String.Empty)

            flg = True
            ' Repeats until the last character is neither a period nor a space: "name. ." becomes
            ' "name". A name made only of periods and spaces becomes empty.
            Do While flg = True
                flg = False
                If TestStr.Length > 0 Then
                    ' Do not use a space or period as the final character in a folder name.
                    LastChar = TestStr.Substring(TestStr.Length - 1)
                    If LastChar = "." OrElse LastChar = " " Then
                        flg = True
                        If TestStr.Length <= 1 Then
                            TestStr = String.Empty
                        Else : TestStr = TestStr.Substring(0, TestStr.Length - 1)
                        End If
                    End If
                End If
            Loop
            Return TestStr

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        Return String.Empty ' Error.

    End Function

End Module
End Namespace
