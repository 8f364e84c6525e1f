Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic

Namespace sqrot
''' <summary>
''' The entity converters share one table kept in these module-level fields. It is filled on the
''' first call to either HtmlEntitiesRemove or HtmlEntitiesAdd and kept for the life of the process.
''' </summary>
Module HtmlRoutX

    '*=====================================+
    '* HTML entity handling                *
    '* Reference: "HTML 4.01 Sepcification"*
    '*            Section 24.2.1 Character entity references in HTML 4*
    '*             http://www.w3.org/TR/html401/sgml/entities.html*
    '*=====================================+

    '*
    Const MAX_N_ITEM As Integer = 175   'We save 176 items starting with zero
    ''' <summary>
    ''' Set only at the end of MePopulate. Both converters check it before their first table lookup.
    ''' </summary>
    Dim MePopulatedFlag As Boolean = False
    ''' <summary>
    ''' Number of filled table slots. Entries sit in slots 1 to NEntity, and slot 0 is never
    ''' written.
    ''' </summary>
    Dim NEntity As Integer = 0
    ''' <summary>
    ''' The arrays run from 0 to MAX_N_ITEM, so at most 175 entries fit in slots 1 to 175.
    ''' MePopulate registers 173 of them.
    ''' </summary>
    Dim EntityStr(MAX_N_ITEM) As String
    Dim EntityCode(MAX_N_ITEM) As Short
    '*
    '*
    '*====================================================================+
    '*   FUNCTION:               HtmlEntitiesRemove                           *
    '*   DESCRIPTION:       Replaces HTML entities with their codes         *
    '*   INPUT:                 Html string containting entities            *
    '*   RETURNS:               Same string, without entities               *
    '*====================================================================+
    Public Function HtmlEntitiesRemove(ByVal PassedHtmlStr As String) As String

        Dim EntityText As String
        Dim EntityBeginIndex As Integer
        Dim EntityEndIndex As Integer
        Dim EntityLen As Integer
        Dim AfterEntityStr As String
        Dim BeforeEntityStr As String
        Dim e As String
        Dim CharCode As Integer
        Dim EntityNum As Integer

        ' Null or empty input returns an empty string and does not fill the table.
        If String.IsNullOrEmpty(PassedHtmlStr) Then Return String.Empty
        If Not MePopulatedFlag Then
            MePopulate()
        End If
        e = PassedHtmlStr
        Try
            ' InStr is 1-based and returns 0 when there is no match. Substring calls below
            ' subtract 1 to get 0-based positions.
            EntityBeginIndex = InStr(e, "&")
            While EntityBeginIndex > 0
                ' The candidate runs from this '&' to the next ';', whatever lies between. If no
                ' ';' follows, the scan stops and every later '&' is left as it is.
                EntityEndIndex = InStr(EntityBeginIndex, e, ";")
                If EntityEndIndex <= 0 Then Exit While
                CharCode = -1
                ' For example, "&amp;" with '&' at 3 and ';' at 7 gives 7 - 3 + 1 = 5.
                EntityLen = EntityEndIndex - EntityBeginIndex + 1
                EntityText = e.Substring(EntityBeginIndex - 1, EntityLen)
                ' These markup entities are matched before the table because the table holds no
                ' entry for them.
                Select Case EntityText
                    Case "&amp;"
                        CharCode = Asc("&")
                    Case "&lt;"
                        CharCode = Asc("<")
                    Case "&gt;"
                        CharCode = Asc(">")
                    Case "&#039;"
                        CharCode = Asc("'")
                    Case "&quot;"
                        CharCode = Asc(Chr(34))
                    Case Else
                        For EntityNum = 1 To NEntity
                            ' Equals is an ordinal, case-sensitive match, so "&Eacute;" and
                            ' "&eacute;" are distinct entries.
                            If EntityText.Equals(EntityStr(EntityNum)) Then
                                CharCode = EntityCode(EntityNum)
                                Exit For
                            End If
                        Next
                        If CharCode = -1 Then
                            ' A numeric reference needs at least one character between "&#" and
                            ' ';', so spans of three characters or fewer are skipped.
                            If EntityLen > 3 Then
                                ' This drops the first two characters and the trailing ';'. For
                                ' example, "&#233;" (length 6) gives Substring(2, 3) = "233".
                                EntityText = EntityText.Substring(2, EntityLen - 3)
                                ' Only text that StrIsDecimalNumeric accepts is converted. Any
                                ' other span that matched nothing keeps CharCode = -1 and is left
                                ' unchanged.
                                If StrIsDecimalNumericX.StrIsDecimalNumeric(EntityText, 0) Then
                                    CharCode = NetMisc.ValInt32(EntityText)
                                End If
                            End If
                        End If
                End Select

                If CharCode <> -1 Then ' we found a code
                    If EntityBeginIndex <= 1 Then
                        BeforeEntityStr = String.Empty
                    Else
                        BeforeEntityStr = e.Substring(0, EntityBeginIndex - 1)
                    End If
                    ' EntityEndIndex is 1-based, so reaching e.Length means the ';' is the last
                    ' character.
                    If EntityEndIndex >= e.Length Then
                        AfterEntityStr = String.Empty
                    Else
                        ' EntityBeginIndex + EntityLen - 1 equals EntityEndIndex. As a 0-based
                        ' start, this is the first character after the ';'.
                        AfterEntityStr = e.Substring(EntityBeginIndex + EntityLen - 1)
                    End If

                    ' ChrW throws for a code above 65535. The catch then ends the whole scan and
                    ' returns the text converted so far.
                    e = BeforeEntityStr + ChrW(CharCode) + AfterEntityStr    '  *
                End If

                ' The search resumes one past the current '&'. A '&' produced by "&amp;" is never
                ' rescanned, so "&amp;lt;" becomes "&lt;" and not "<". An unmatched span is also
                ' rechecked from its next '&'.
                EntityBeginIndex = InStr(EntityBeginIndex + 1, e, "&")

            End While
        Catch ex As Exception
            ' After a failure, e holds the replacements made before it and is returned as is.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        Return e

    End Function
    '*
    '*
    '*====================================================================+
    '*   FUNCTION:               HtmlEntitiesAdd                              *
    '*   DESCRIPTION:       Replaces characters with HTML entites           *
    '*   INPUT:                 Html string containting &                   *
    '*   RETURNS:               Same string, with entities                  *
    '*====================================================================+
    Public Function HtmlEntitiesAdd(ByVal PassedHtmlStr As String) As String
        Dim e As String = String.Empty
        Dim EntityNum As Integer
        Dim NewString As System.Text.StringBuilder
        Dim i As Integer
        Try
            ' Null or empty input returns an empty string and does not fill the table.
            If String.IsNullOrEmpty(PassedHtmlStr) Then Return String.Empty
            If Not MePopulatedFlag Then
                MePopulate()
            End If
            e = PassedHtmlStr
            ' Only characters in the table get named entities. '&', '<', '>' and quotes pass
            ' through unchanged, so this is not the inverse of HtmlEntitiesRemove for them.
            For EntityNum = 1 To NEntity
                e = e.Replace(ChrW(EntityCode(EntityNum)), EntityStr(EntityNum))
            Next
            NewString = New System.Text.StringBuilder
            ' This runs after the named pass. Named entities are plain ASCII, so this loop copies
            ' them unchanged.
            For i = 0 To e.Length - 1
                ' Characters above 127 that have no table entry become decimal references. For
                ' example, U+0101 becomes "&#257;". Each UTF-16 unit is encoded separately, so a
                ' character outside the Basic Multilingual Plane yields two references.
                If (AscW(e(i)) > 127) Then
                    NewString.Append("&#" + CStr(AscW(e(i))) + ";")
                Else
                    NewString.Append(e(i))
                End If
            Next
            e = NewString.ToString()
        Catch ex As Exception
            ' On failure, e holds whatever stage it had reached, either after the named pass or
            ' the input itself, and that is returned.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        Return e
    End Function
    '*
    Public Function HtmlSubstituteBadChars(ByVal PassedHtmlStr As String) As String
        ' Null or empty input returns an empty string. Each Replace matches a two-character
        ' sequence, and Chr maps codes above 127 through the system ANSI code page, so the result
        ' depends on that code page.
        If String.IsNullOrEmpty(PassedHtmlStr) Then Return String.Empty
        Return PassedHtmlStr.Replace(Chr(197) + Chr(153), "r").Replace(Chr(195) + Chr(189), "&yacute;")
    End Function

    '*===========================================================================+
    '*   FUNCTION:                HtmlColorStrFromColor                          *
    '*   DESCRIPTION:       Returns Html color string from VB color.            *
    '*   RETURNS:                         Html color string                     *
    '*===========================================================================+
    Public Function HtmlColorStrFromColor(ByVal PassedColor As System.Drawing.Color) As String
        ' The output is "#" followed by the red, green and blue parts, two hex digits each from
        ' Hex2. Alpha is not part of the output.
        Dim Red, Green, Blue As Integer
        ColorRout2X.ColorToRgb(PassedColor, Red, Green, Blue)
        ' Convert.ToByte throws for a component outside 0 to 255.
        Return "#" + HexRout.Hex2(Convert.ToByte(Red)) + HexRout.Hex2(Convert.ToByte(Green)) + HexRout.Hex2(Convert.ToByte(Blue))
    End Function

    '*===========================================================================+
    '*   FUNCTION:               ColorFromHtmlColorStr                     *
    '*   DESCRIPTION:       Returns a VB color value for a Html color.            *
    '*   RETURNS:                         Color value for Html color code       *
    '*===========================================================================+
    Public Function ColorFromHtmlColorStr(ByVal ColorStr As String) As System.Drawing.Color
        '*
        Try
            ' Only 7-character input is parsed, and the first character is not checked. Any other
            ' length, or null (which throws and is caught), falls through to the return below.
            If ColorStr.Length = 7 Then
                ' Each pair is read as hex through Val("&H.."). For example, "#1E90FF" gives 30,
                ' 144 and 255.
                Dim Red As Integer = Convert.ToInt32(Val("&H" + ColorStr.Substring(1, 2)))
                Dim Green As Integer = Convert.ToInt32(Val("&H" + ColorStr.Substring(3, 2)))
                Dim Blue As Integer = Convert.ToInt32(Val("&H" + ColorStr.Substring(5, 2)))
                Return System.Drawing.Color.FromArgb(Red, Green, Blue)
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        ' FromArgb(0) has alpha 0, unlike a parsed colour, which has alpha 255.
        Return System.Drawing.Color.FromArgb(0)
        '*
    End Function

    '*====================================================================+
    '*   FUNCTION:                ColorValFromHtmlColorStr                 *
    '*   DESCRIPTION:       Returns a VB color value for a Html color.     *
    '*   RETURNS:                  Color value for Html color code         *
    '*====================================================================+

    Public Function ColorValFromHtmlColorStr(ByVal ColorStr As String) As Integer
        '*
        Try
            ' Only 7-character input is parsed, and the first character is not checked.
            If ColorStr.Length = 7 Then
                Dim Red As Integer = Convert.ToInt32(Val("&H" + ColorStr.Substring(1, 2)))
                Dim Green As Integer = Convert.ToInt32(Val("&H" + ColorStr.Substring(3, 2)))
                Dim Blue As Integer = Convert.ToInt32(Val("&H" + ColorStr.Substring(5, 2)))
                ' RGB puts red in the low byte, the reverse of the string order. For example,
                ' "#1E90FF" gives 30 + 144 * 256 + 255 * 65536 = 16748574.
                Return RGB(Red, Green, Blue)
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        ' This fallback is the same value that "#000000" yields.
        Return 0
        '*
    End Function

    '*
    '*
    '*====================================================================+
    '*   FUNCTION:                HtmlRemoveTag                            *
    '*   DESCRIPTION:       Deletes complete tags e.g. <TAG xyz>  </TAG>        *
    '*   INPUT:                 Html string containting TAG                    *
    '*   RETURNS:               Substitutes TAG removed string          *
    '*====================================================================+
    '
    '---------------------------------------------------------------------
    Public Sub HtmlRemoveTag(ByRef ContentsStr As String, _
                             ByVal TagName As String)

        '---------------------------------------------------------------------
        Dim BeforeTagStr As String
        Dim AfterTagStr As String
        Dim BeginTag As String
        Dim EndTag As String
        Dim BeginTagPos As Integer
        Dim EndTagPos As Integer
        Dim MoreFlag As Boolean
        Dim CurPos As Integer

        ' This removes each "<NAME ...>" together with everything up to the first "/NAME>" after
        ' it. Matching ignores case, and nested tags of the same name are not paired.
        Try
            MoreFlag = ContentsStr.Length > 0
            CurPos = 1
            ' This is a prefix match, so TagName "B" also finds "<BR" or "<BODY".
            BeginTag = "<" + TagName
            EndTag = "/" + TagName + ">"

            While MoreFlag
                MoreFlag = False
                BeginTagPos = InStr(CurPos, ContentsStr, BeginTag, CompareMethod.Text)
                If BeginTagPos > 0 Then
                    EndTagPos = InStr(BeginTagPos, ContentsStr, EndTag, CompareMethod.Text)
                    If EndTagPos > 0 Then
                        ' This moves from the '/' to the 1-based position of '>', which is also
                        ' the 0-based start just after it. For example, in "x<B>y</B>z" the '/' is
                        ' at 7, so 7 + 1 + 1 = 9 and Substring(9) = "z", giving "xz".
                        EndTagPos = EndTagPos + 1 + TagName.Length
                        If BeginTagPos <= 1 Then
                            BeforeTagStr = String.Empty
                        Else
                            BeforeTagStr = ContentsStr.Substring(0, BeginTagPos - 1)
                        End If
                        ' A 1-based '>' at e.Length is the last character, so nothing follows.
                        If EndTagPos >= ContentsStr.Length Then
                            AfterTagStr = String.Empty
                        Else
                            AfterTagStr = ContentsStr.Substring(EndTagPos)
                        End If
                        ContentsStr = BeforeTagStr + AfterTagStr
                    End If
                    ' After a removal the following text has shifted into BeginTagPos, so the
                    ' search restarts there and an adjacent block is caught.
                    CurPos = If(EndTagPos > 0, BeginTagPos, BeginTagPos + 1)
                    ' The loop ends when no further begin tag is found from CurPos, or when CurPos
                    ' reaches the end.
                    MoreFlag = CurPos < ContentsStr.Length
                End If

            End While
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    '*
    '*
    '*===========================================================================+
    '*   FUNCTION:                  HtmlRemoveTagKeepInsides                     *
    '*   DESCRIPTION:       Deletes beginning and ending (close) tags of   *
    '*           e.g. <TAG xyz>Inside stuff kept</TAG>         *
    '*   INPUT:                 Html string containting TAG                    *
    '*   RETURNS:               Substitutes TAG removed string          *
    '*===========================================================================+
    Public Sub HtmlRemoveTagKeepInsides(ByRef ContentsStr As String, _
                                        ByVal TagName As String)
        '*
        '---------------------------------------------------------------------
        Dim BeforeTagStr As String
        Dim AfterTagStr As String
        Dim BeginTag As String
        Dim EndTag As String
        Dim BeginTagPos As Integer
        Dim EndTagPos As Integer
        Dim MoreFlag As Boolean
        Dim CurPos As Integer

        ' There are two passes. The first deletes each opening tag with its attributes, and the
        ' second deletes each closing tag. The text between them is kept. For example, "<B
        ' class=x>hi</B>" becomes "hi".
        Try
            MoreFlag = ContentsStr.Length > 0
            CurPos = 1
            ' This is a prefix match that ignores case, so TagName "B" also removes "<BR>" and
            ' "<BODY ...>".
            BeginTag = "<" + TagName
            While MoreFlag
                MoreFlag = False
                BeginTagPos = InStr(CurPos, ContentsStr, BeginTag, CompareMethod.Text)
                If BeginTagPos > 0 Then
                    ' The tag ends at the first '>' after its start, so attributes are removed
                    ' with it.
                    EndTagPos = InStr(BeginTagPos, ContentsStr, ">", CompareMethod.Text)
                    If EndTagPos > 0 Then
                        If BeginTagPos <= 1 Then
                            BeforeTagStr = String.Empty
                        Else
                            BeforeTagStr = ContentsStr.Substring(0, BeginTagPos - 1)
                        End If
                        If EndTagPos >= ContentsStr.Length Then
                            AfterTagStr = String.Empty
                        Else
                            AfterTagStr = ContentsStr.Substring(EndTagPos)
                        End If
                        ContentsStr = BeforeTagStr + AfterTagStr
                        ' The following text has shifted into BeginTagPos, so the search restarts
                        ' there and adjacent tags are caught.
                        CurPos = BeginTagPos
                    Else
                        ' With no '>' after it, the text is left and the search moves one
                        ' character on.
                        CurPos = BeginTagPos + 1
                    End If
                    MoreFlag = CurPos < ContentsStr.Length
                End If

            End While

            MoreFlag = ContentsStr.Length > 0
            CurPos = 1
            EndTag = "/" + TagName + ">"
            While MoreFlag
                MoreFlag = False
                ' The search is for "/NAME>" without the '<'. The walk below locates the '<'.
                EndTagPos = InStr(CurPos, ContentsStr, EndTag, CompareMethod.Text)
                If EndTagPos > 0 Then
                    BeginTagPos = EndTagPos
                    ' This is the 1-based position of '>', which is also the 0-based start of the
                    ' text after it.
                    EndTagPos = EndTagPos + EndTag.Length - 1
                    ' Starting at the '/', this steps back to the nearest '<' at or before it. VB
                    ' And does not short-circuit, but index BeginTagPos - 1 is always at least 0.
                    While BeginTagPos > 1 And ContentsStr(BeginTagPos - 1) <> "<"
                        BeginTagPos = BeginTagPos - 1
                    End While
                    ' If no '<' precedes the match, MoreFlag stays False and the pass ends there.
                    If ContentsStr(BeginTagPos - 1) = "<"c Then
                        If BeginTagPos <= 1 Then
                            BeforeTagStr = String.Empty
                        Else
                            BeforeTagStr = ContentsStr.Substring(0, BeginTagPos - 1)
                        End If
                        If EndTagPos >= ContentsStr.Length Then
                            AfterTagStr = String.Empty
                        Else
                            AfterTagStr = ContentsStr.Substring(EndTagPos)
                        End If
                        ContentsStr = BeforeTagStr + AfterTagStr

                        ' The removed span began at BeginTagPos, so the next search starts where
                        ' the remaining text now sits.
                        CurPos = BeginTagPos
                        MoreFlag = CurPos < ContentsStr.Length
                    End If
                End If
            End While
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    '*
    '*
    '*===========================================================================+
    '*   FUNCTION:                HtmlRemoveBoldAndItalicTags                    *
    '*   DESCRIPTION:       Deletes bold or italic beginning and ending    *
    '*                      (close) tags of e.g. <B>Inside stuff kept</B>  *
    '*   INPUT:                 Html string containting TAG                    *
    '*   RETURNS:               Substitutes TAG removed string          *
    '*===========================================================================+
    Public Function HtmlRemoveBoldAndItalicTags(ByVal ContentsStr As String) As String
        If String.IsNullOrEmpty(ContentsStr) Then Return String.Empty
        ' Replace is ordinal and case-sensitive. Only these exact upper-case forms go, and "<b>",
        ' "<I>" or "<B class=...>" stay.
        Return ContentsStr.Replace("<B>", "").Replace("</B>", "").Replace("<EM>", "").Replace("</EM>", "")
    End Function

    ''' <summary>
    ''' This fills 173 entries against a capacity of 175, so only two more fit before
    ''' MeEntityPopulate rejects them. HtmlEntitiesAdd replaces characters in this order.
    ''' </summary>
    Private Sub MePopulate()
        '* populate Entity arrays for most common entites, we can negotiate with
        '* Net Toolkit to get entire set
        MeEntityPopulate(128, "&euro;")
        MeEntityPopulate(130, "&sbquo;")
        MeEntityPopulate(131, "&fnof;")
        MeEntityPopulate(132, "&bdquo;")
        MeEntityPopulate(133, "&hellip;")
        MeEntityPopulate(134, "&dagger;")
        MeEntityPopulate(135, "&Dagger;")
        MeEntityPopulate(136, "&circ;")
        MeEntityPopulate(137, "&permil;")
        MeEntityPopulate(138, "&Scaron;")
        MeEntityPopulate(139, "&lsaquo;")
        MeEntityPopulate(140, "&OElig;")
        MeEntityPopulate(145, "&lsquo;")
        MeEntityPopulate(146, "&rsquo;")
        MeEntityPopulate(147, "&ldquo;")
        MeEntityPopulate(148, "&rdquo;")
        MeEntityPopulate(149, "&bull;")
        MeEntityPopulate(150, "&ndash;")
        MeEntityPopulate(151, "&mdash;")
        MeEntityPopulate(152, "&tilde;")
        MeEntityPopulate(153, "&trade;")
        MeEntityPopulate(154, "&scaron;")
        MeEntityPopulate(155, "&rsaquo;")
        MeEntityPopulate(156, "&oelig;")
        MeEntityPopulate(159, "&Yuml;")
        MeEntityPopulate(160, "&nbsp;") '       no-break space
        MeEntityPopulate(161, "&iexcl;") '        inverted exclamation mark, U+00A1 ISOnum -->
        MeEntityPopulate(162, "&cent;") '       cent sign, U+00A2 ISOnum -->
        MeEntityPopulate(163, "&pound;") '       pound sign, U+00A3 ISOnum -->
        MeEntityPopulate(164, "&curren;") '       currency sign, U+00A4 ISOnum -->
        MeEntityPopulate(165, "&yen;") '       yen sign, U+00A5 ISOnum -->
        MeEntityPopulate(166, "&brvbar;") '       broken bar, U+00A6 ISOnum -->
        MeEntityPopulate(167, "&sect;") '       section sign, U+00A7 ISOnum -->
        MeEntityPopulate(168, "&uml;") '       diaeresis, U+00A8 ISOdia -->
        MeEntityPopulate(169, "&copy;") '       copyright sign, U+00A9 ISOnum -->
        MeEntityPopulate(170, "&ordf;") '       feminine ordinal indicator, U+00AA ISOnum -->
        MeEntityPopulate(171, "&laquo;") '       left-pointing double angle quotation mark = left pointing guillemet, U+00AB ISOnum -->
        MeEntityPopulate(172, "&not;") '       not sign, U+00AC ISOnum -->
        MeEntityPopulate(173, "&shy;") '       soft hyphen = discretionary hyphen, U+00AD ISOnum -->
        MeEntityPopulate(174, "&reg;") '       registered sign = registered trade mark sign, U+00AE ISOnum -->
        MeEntityPopulate(175, "&macr;") '       macron = spacing macron = overline = APL overbar, U+00AF ISOdia -->
        MeEntityPopulate(176, "&deg;") '       degree sign, U+00B0 ISOnum -->
        MeEntityPopulate(177, "&plusmn;") '       plus-minus sign = plus-or-minus sign, U+00B1 ISOnum -->
        MeEntityPopulate(178, "&sup2;") '       superscript two = superscript digit two= squared, U+00B2 ISOnum -->
        MeEntityPopulate(179, "&sup3;") '       superscript three = superscript digit three = cubed, U+00B3 ISOnum -->
        MeEntityPopulate(180, "&acute;") '       acute accent = spacing acute, U+00B4 ISOdia -->
        MeEntityPopulate(181, "&micro;") '       micro sign, U+00B5 ISOnum -->
        MeEntityPopulate(182, "&para;") '       pilcrow sign = paragraph sign, U+00B6 ISOnum -->
        MeEntityPopulate(183, "&middot;") '       middle dot = Georgian comma, Greek middle dot, U+00B7 ISOnum -->
        MeEntityPopulate(184, "&cedil;") '       cedilla = spacing cedilla, U+00B8 ISOdia -->
        MeEntityPopulate(185, "&sup1;") '       superscript one = superscript digit one, U+00B9 ISOnum -->
        MeEntityPopulate(186, "&ordm;") '       masculine ordinal indicator, U+00BA ISOnum -->
        MeEntityPopulate(187, "&raquo;") '       right-pointing double angle quotation markright pointing guillemet, U+00BB ISOnum -->
        MeEntityPopulate(188, "&frac14;") '       vulgar fraction one quarter = fraction one quarterU+00BC ISOnum -->
        MeEntityPopulate(189, "&frac12;") '       vulgar fraction one half = fraction one half, U+00BD ISOnum -->
        MeEntityPopulate(190, "&frac34;") '       vulgar fraction three quarters = fraction three quarters, U+00BE ISOnum -->
        MeEntityPopulate(191, "&iquest;") '       inverted question mark = turned question mark, U+00BF ISOnum -->
        MeEntityPopulate(192, "&Agrave;") '       latin capital letter A with grave = latin capital letter A grave, U+00C0 ISOlat1 -->
        MeEntityPopulate(193, "&Aacute;") '       latin capital letter A with acute, U+00C1 ISOlat1 -->
        MeEntityPopulate(194, "&Acirc;") '       latin capital letter A with circumflex, U+00C2 ISOlat1 -->
        MeEntityPopulate(195, "&Atilde;") '       latin capital letter A with tilde, U+00C3 ISOlat1 -->
        MeEntityPopulate(196, "&Auml;") '       latin capital letter A with diaeresis, U+00C4 ISOlat1 -->
        MeEntityPopulate(197, "&Aring;") '       latin capital letter A with ring above = latin capital letter A ring, U+00C5 ISOlat1 -->
        MeEntityPopulate(198, "&AElig;") '       latin capital letter AE = latin capital ligature AE, U+00C6 ISOlat1 -->
        MeEntityPopulate(199, "&Ccedil;") '       latin capital letter C with cedilla, U+00C7 ISOlat1 -->
        MeEntityPopulate(200, "&Egrave;") '       latin capital letter E with grave, U+00C8 ISOlat1 -->
        MeEntityPopulate(201, "&Eacute;") '       latin capital letter E with acute, U+00C9 ISOlat1 -->
        MeEntityPopulate(202, "&Ecirc;") '       latin capital letter E with circumflex, U+00CA ISOlat1 -->
        MeEntityPopulate(203, "&Euml;") '       latin capital letter E with diaeresis, U+00CB ISOlat1 -->
        MeEntityPopulate(204, "&Igrave;") '       latin capital letter I with grave, U+00CC ISOlat1 -->
        MeEntityPopulate(205, "&Iacute;") '       latin capital letter I with acute, U+00CD ISOlat1 -->
        MeEntityPopulate(206, "&Icirc;") '       latin capital letter I with circumflex, U+00CE ISOlat1 -->
        MeEntityPopulate(207, "&Iuml;") '       latin capital letter I with diaeresis, U+00CF ISOlat1 -->
        MeEntityPopulate(208, "&ETH;") '       latin capital letter ETH, U+00D0 ISOlat1 -->
        MeEntityPopulate(209, "&Ntilde;") '       latin capital letter N with tilde, U+00D1 ISOlat1 -->
        MeEntityPopulate(210, "&Ograve;") '       latin capital letter O with grave, U+00D2 ISOlat1 -->
        MeEntityPopulate(211, "&Oacute;") '       latin capital letter O with acute, U+00D3 ISOlat1 -->
        MeEntityPopulate(212, "&Ocirc;") '       latin capital letter O with circumflex, U+00D4 ISOlat1 -->
        MeEntityPopulate(213, "&Otilde;") '       latin capital letter O with tilde, U+00D5 ISOlat1 -->
        MeEntityPopulate(214, "&Ouml;") '       latin capital letter O with diaeresis, U+00D6 ISOlat1 -->
        MeEntityPopulate(215, "&times;") '       multiplication sign, U+00D7 ISOnum -->
        MeEntityPopulate(216, "&Oslash;") '       latin capital letter O with stroke= latin capital letter O slash, U+00D8 ISOlat1 -->
        MeEntityPopulate(217, "&Ugrave;") '       latin capital letter U with grave, U+00D9 ISOlat1 -->
        MeEntityPopulate(218, "&Uacute;") '       latin capital letter U with acute, U+00DA ISOlat1 -->
        MeEntityPopulate(219, "&Ucirc;") '       latin capital letter U with circumflex, U+00DB ISOlat1 -->
        MeEntityPopulate(220, "&Uuml;") '       latin capital letter U with diaeresis, U+00DC ISOlat1 -->
        MeEntityPopulate(221, "&Yacute;") '       latin capital letter Y with acute, U+00DD ISOlat1 -->
        MeEntityPopulate(222, "&THORN;") '       latin capital letter THORN, U+00DE ISOlat1 -->
        MeEntityPopulate(223, "&szlig;") '       latin small letter sharp s = ess-zed, U+00DF ISOlat1 -->
        MeEntityPopulate(224, "&agrave;") '       latin small letter a with grave = latin small letter a grave, U+00E0 ISOlat1 -->
        MeEntityPopulate(225, "&aacute;") '       latin small letter a with acute, U+00E1 ISOlat1 -->
        MeEntityPopulate(226, "&acirc;") '       latin small letter a with circumflex, U+00E2 ISOlat1 -->
        MeEntityPopulate(227, "&atilde;") '       latin small letter a with tilde, U+00E3 ISOlat1 -->
        MeEntityPopulate(228, "&auml;") '       latin small letter a with diaeresis, U+00E4 ISOlat1 -->
        MeEntityPopulate(229, "&aring;") '       latin small letter a with ring above = latin small letter a ring, U+00E5 ISOlat1 -->
        MeEntityPopulate(230, "&aelig;") '       latin small letter ae = latin small ligature ae, U+00E6 ISOlat1 -->
        MeEntityPopulate(231, "&ccedil;") '       latin small letter c with cedilla, U+00E7 ISOlat1 -->
        MeEntityPopulate(232, "&egrave;") '       latin small letter e with grave, U+00E8 ISOlat1 -->
        MeEntityPopulate(233, "&eacute;") '       latin small letter e with acute, U+00E9 ISOlat1 -->
        MeEntityPopulate(234, "&ecirc;") '       latin small letter e with circumflex, U+00EA ISOlat1 -->
        MeEntityPopulate(235, "&euml;") '       latin small letter e with diaeresis, U+00EB ISOlat1 -->
        MeEntityPopulate(236, "&igrave;") '       latin small letter i with grave, U+00EC ISOlat1 -->
        MeEntityPopulate(237, "&iacute;") '       latin small letter i with acute, U+00ED ISOlat1 -->
        MeEntityPopulate(238, "&icirc;") '       latin small letter i with circumflex, U+00EE ISOlat1 -->
        MeEntityPopulate(239, "&iuml;") '       latin small letter i with diaeresis, U+00EF ISOlat1 -->
        MeEntityPopulate(240, "&eth;") '       latin small letter eth, U+00F0 ISOlat1 -->
        MeEntityPopulate(241, "&ntilde;") '       latin small letter n with tilde, U+00F1 ISOlat1 -->
        MeEntityPopulate(242, "&ograve;") '       latin small letter o with grave, U+00F2 ISOlat1 -->
        MeEntityPopulate(243, "&oacute;") '       latin small letter o with acute, U+00F3 ISOlat1 -->
        MeEntityPopulate(244, "&ocirc;") '       latin small letter o with circumflex, U+00F4 ISOlat1 -->
        MeEntityPopulate(245, "&otilde;") '       latin small letter o with tilde, U+00F5 ISOlat1 -->
        MeEntityPopulate(246, "&ouml;") '       latin small letter o with diaeresis, U+00F6 ISOlat1 -->
        MeEntityPopulate(247, "&divide;") '       division sign, U+00F7 ISOnum -->
        MeEntityPopulate(248, "&oslash;") '       latin small letter o with stroke, = latin small letter o slash, U+00F8 ISOlat1 -->
        MeEntityPopulate(249, "&ugrave;") '       latin small letter u with grave, U+00F9 ISOlat1 -->
        MeEntityPopulate(250, "&uacute;") '       latin small letter u with acute, U+00FA ISOlat1 -->
        MeEntityPopulate(251, "&ucirc;") '       latin small letter u with circumflex, U+00FB ISOlat1 -->
        MeEntityPopulate(252, "&uuml;") '       latin small letter u with diaeresis, U+00FC ISOlat1 -->
        MeEntityPopulate(253, "&yacute;") '       latin small letter y with acute, U+00FD ISOlat1 -->
        MeEntityPopulate(254, "&thorn;") '       latin small letter thorn, U+00FE ISOlat1 -->
        MeEntityPopulate(255, "&yuml;") '       latin small letter y with diaeresis, U+00FF ISOlat1 -->
        MeEntityPopulate(913, "&Alpha;") '       greek capital letter alpha, U+0391 -->
        MeEntityPopulate(914, "&Beta;") '       greek capital letter beta, U+0392 -->
        MeEntityPopulate(915, "&Gamma;") '       greek capital letter gamma, U+0393 ISOgrk3 -->
        MeEntityPopulate(916, "&Delta;") '       greek capital letter delta, U+0394 ISOgrk3 -->
        MeEntityPopulate(917, "&Epsilon;") '       greek capital letter epsilon, U+0395 -->
        MeEntityPopulate(918, "&Zeta;") '       greek capital letter zeta, U+0396 -->
        MeEntityPopulate(919, "&Eta;") '       greek capital letter eta, U+0397 -->
        MeEntityPopulate(920, "&Theta;") '       greek capital letter theta, U+0398 ISOgrk3 -->
        MeEntityPopulate(921, "&Iota;") '       greek capital letter iota, U+0399 -->
        MeEntityPopulate(922, "&Kappa;") '       greek capital letter kappa, U+039A -->
        MeEntityPopulate(923, "&Lambda;") '       greek capital letter lambda, U+039B ISOgrk3 -->
        MeEntityPopulate(924, "&Mu;") '       greek capital letter mu, U+039C -->
        MeEntityPopulate(925, "&Nu;") '       greek capital letter nu, U+039D -->
        MeEntityPopulate(926, "&Xi;") '       greek capital letter xi, U+039E ISOgrk3 -->
        MeEntityPopulate(927, "&Omicron;") '       greek capital letter omicron, U+039F -->
        MeEntityPopulate(928, "&Pi;") '       greek capital letter pi, U+03A0 ISOgrk3 -->
        MeEntityPopulate(929, "&Rho;") '       greek capital letter rho, U+03A1 -->
        MeEntityPopulate(931, "&Sigma;") '       greek capital letter sigma, U+03A3 ISOgrk3 -->
        MeEntityPopulate(932, "&Tau;") '       greek capital letter tau, U+03A4 -->
        MeEntityPopulate(933, "&Upsilon;") '       greek capital letter upsilon, U+03A5 ISOgrk3 -->
        MeEntityPopulate(934, "&Phi;") '       greek capital letter phi, U+03A6 ISOgrk3 -->
        MeEntityPopulate(935, "&Chi;") '       greek capital letter chi, U+03A7 -->
        MeEntityPopulate(936, "&Psi;") '       greek capital letter psi, U+03A8 ISOgrk3 -->
        MeEntityPopulate(937, "&Omega;") '       greek capital letter omega, U+03A9 ISOgrk3 -->
        MeEntityPopulate(945, "&alpha;") '       greek small letter alpha, U+03B1 ISOgrk3 -->
        MeEntityPopulate(946, "&beta;") '       greek small letter beta, U+03B2 ISOgrk3 -->
        MeEntityPopulate(947, "&gamma;") '       greek small letter gamma, U+03B3 ISOgrk3 -->
        MeEntityPopulate(948, "&delta;") '       greek small letter delta, U+03B4 ISOgrk3 -->
        MeEntityPopulate(949, "&epsilon;") '       greek small letter epsilon, U+03B5 ISOgrk3 -->
        MeEntityPopulate(950, "&zeta;") '       greek small letter zeta, U+03B6 ISOgrk3 -->
        MeEntityPopulate(951, "&eta;") '       greek small letter eta, U+03B7 ISOgrk3 -->
        MeEntityPopulate(952, "&theta;") '       greek small letter theta, U+03B8 ISOgrk3 -->
        MeEntityPopulate(953, "&iota;") '       greek small letter iota, U+03B9 ISOgrk3 -->
        MeEntityPopulate(954, "&kappa;") '       greek small letter kappa, U+03BA ISOgrk3 -->
        MeEntityPopulate(955, "&lambda;") '       greek small letter lambda, U+03BB ISOgrk3 -->
        MeEntityPopulate(956, "&mu;") '       greek small letter mu, U+03BC ISOgrk3 -->
        MeEntityPopulate(957, "&nu;") '       greek small letter nu, U+03BD ISOgrk3 -->
        MeEntityPopulate(958, "&xi;") '       greek small letter xi, U+03BE ISOgrk3 -->
        MeEntityPopulate(959, "&omicron;") '       greek small letter omicron, U+03BF NEW -->
        MeEntityPopulate(960, "&pi;") '       greek small letter pi, U+03C0 ISOgrk3 -->
        MeEntityPopulate(961, "&rho;") '       greek small letter rho, U+03C1 ISOgrk3 -->
        MeEntityPopulate(962, "&sigmaf;") '       greek small letter final sigma, U+03C2 ISOgrk3 -->
        MeEntityPopulate(963, "&sigma;") '       greek small letter sigma, U+03C3 ISOgrk3 -->
        MeEntityPopulate(964, "&tau;") '       greek small letter tau, U+03C4 ISOgrk3 -->
        MeEntityPopulate(965, "&upsilon;") '       greek small letter upsilon, U+03C5 ISOgrk3 -->
        MeEntityPopulate(966, "&phi;") '       greek small letter phi, U+03C6 ISOgrk3 -->
        MeEntityPopulate(967, "&chi;") '       greek small letter chi, U+03C7 ISOgrk3 -->
        MeEntityPopulate(968, "&psi;") '       greek small letter psi, U+03C8 ISOgrk3 -->
        MeEntityPopulate(969, "&omega;") '       greek small letter omega, U+03C9 ISOgrk3 -->
        MeEntityPopulate(977, "&thetasym;") '       greek small letter theta symbol, U+03D1 NEW -->
        MeEntityPopulate(978, "&upsih;") '       greek upsilon with hook symbol, U+03D2 NEW -->
        MeEntityPopulate(982, "&piv;") '       greek pi symbol, U+03D6 ISOgrk3 -->
        ' The flag is set only after every call above has run, including any call that was
        ' rejected for lack of room.
        MePopulatedFlag = True
    End Sub
    '*
    Private Sub MeEntityPopulate(ByVal PassedCode As Short, ByVal PassedStr As String)
        '*
        Dim s As String
        Try
            ' NEntity is incremented before it is stored, so the highest slot written is
            ' MAX_N_ITEM. Past that, the entry is shown in a message box and dropped.
            If NEntity >= MAX_N_ITEM Then
                s = "MeEntityPopulate error, NEntity=" & NEntity & vbCrLf _
                      & "Code = " & PassedCode & vbCrLf _
                      & "Entity = " & PassedStr
                MsgBox(s)
                Exit Sub
            End If
            ' Pre-increment leaves slot 0 unused. Both converters loop from 1 to NEntity.
            NEntity += 1
            ' A code below 256 is a Windows-1252 byte, stored as the Unicode character it stands
            ' for: 128 is the euro sign U+20AC, and from 160 up the two are the same.
            EntityCode(NEntity) = If(PassedCode < 256, CShort(AscW(System.Text.Encoding.GetEncoding(1252).GetString({CByte(PassedCode)}))), PassedCode)
            EntityStr(NEntity) = PassedStr

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
    '*
    '*
    '*===========================================================================+
    '*   FUNCTION:               HtmlFieldNameToValueStr                         *
    '*   DESCRIPTION:       Extracts value after fieldname e.g. name=Joe    *
    '*   INPUT:                 fieldname                               *
    '*   RETURNS:               joe                                     *
    '*===========================================================================+
    Public Function HtmlFieldNameToValueStr(ByVal StrToSearch As String, ByVal FieldName As String) As String
        ' This returns the double-quoted value of the first FieldName="..." found, ignoring case.
        ' Unquoted or single-quoted values, a missing closing quote, or null input give an empty
        ' string. A longer name ending in FieldName also matches.
        Dim LeftPos As Integer
        Dim BeginPos As Integer
        Dim EndPos As Integer
        Dim RightPos As Integer
        Try
            LeftPos = InStr(1, StrToSearch, FieldName + "=" + Chr(34), CompareMethod.Text)
            If LeftPos > 0 Then
                ' This is the 1-based position of the first value character. For 'name="Joe"', 1 +
                ' 4 + 2 = 7, which is 'J'.
                BeginPos = LeftPos + FieldName.Length + 2
                RightPos = InStr(BeginPos, StrToSearch, Chr(34), CompareMethod.Text)
                If RightPos > 0 Then
                    EndPos = RightPos - 1
                    ' Continuing that example, RightPos is 10, so Substring(6, 3) = "Joe". An
                    ' empty value ("") gives length 0.
                    Return StrToSearch.Substring(BeginPos - 1, EndPos - BeginPos + 1)
                End If
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        Return String.Empty
    End Function
    '*
    Public Function HtmlUrlEncode(ByVal PassedHtmlStr As String) As String
        ' Only ASCII letters and digits are kept. Every other character, including space, '-', '.'
        ' and '_', becomes '%' plus Hex2 of its code.
        Dim EncodedString As New System.Text.StringBuilder

        Try
            If String.IsNullOrEmpty(PassedHtmlStr) Then Return String.Empty

            Dim X As Integer
            Dim C As Char
            '*
            For X = 0 To PassedHtmlStr.Length - 1
                C = PassedHtmlStr(X)

                If (C >= "0"c AndAlso C <= "9"c) OrElse _
                   (C >= "A"c AndAlso C <= "Z"c) OrElse _
                   (C >= "a"c AndAlso C <= "z"c) Then
                    EncodedString.Append(PassedHtmlStr(X))
                Else
                    EncodedString.Append("%"c)
                    ' Asc gives the code in the system ANSI code page, not UTF-8, so the output
                    ' for non-ASCII text depends on that code page.
                    EncodedString.Append(Hex2(Convert.ToInt16(Asc(PassedHtmlStr(X)))))
                End If
            Next
        Catch ex As Exception
            Dim Msg As String = "PassedHtmlStr=" + PassedHtmlStr
            ExceptionRout.ExceptionMessage(ex, Msg)
        End Try
        ' After a caught failure, the part encoded before it is returned.
        Return EncodedString.ToString()

    End Function
    '*
End Module
End Namespace
