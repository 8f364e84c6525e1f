' Builds the HTML view of one tip's square assignments and shows it in the form's square browser.
' The page has one table cell per set, each listing that set's dancers sorted by name, plus a tall
' sit-out cell for dancers whose set number is -5 or -1. PopulateSquareGrid first collects each
' set's entries into TempNameData. It then lays those cells out in rows of NumColumns with
' alternating background classes and builds a stylesheet from the passed style struct. The page is
' written as TopStr, stylesheet, MiddleStr, body and BotStr, so InitTopAndBot must fill those
' strings before the first write. UpdateWeighting separately labels the tip from its flag mask
' bits.
Imports System.Text

Namespace sqrot
Partial Friend Class frmTipDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name of the empty page created in the app data folder and navigated to before the generated
    ''' document is written.
    ''' </summary>
    Private Const HTML_BLANK_FILENAME As String = "sqrot_blank.html"
    ''' <summary>
    ''' Label and panel that UpdateWeighting fills and raises so the tip's weighting text shows
    ''' above the other controls.
    ''' </summary>
    Public WithEvents lblWeighted As System.Windows.Forms.Label
    Public WithEvents panelWeighted As System.Windows.Forms.Panel

    '/////////////////////////////////////////////////////////////////////////////////////////
    '
    '       Populate square grid on left (previously was web browser).
    '
    '/////////////////////////////////////////////////////////////////////////////////////////

    Public Sub PopulateSquareGrid(ByVal PassedStyleStruct As SQROTX.TipDisplayStyleStruct)

        ' Note that if ME tip is displayed, everybody looks like a boy.
        '
        ' Tips that are relevant:
        '
        '      0   0 ' Set number
        '     -1   1 ' Boy (or girl or person)
        '     -2   2 ' Girl
        '     -3   3 ' Partner of Boy
        '     -4   4 ' Partner of Girl
        '     -5   5 ' Sit out

        Dim AddFlag As Boolean
        Dim AltPattern As Integer
        Dim ColFirst As Integer
        Dim ColorOne As Color
        Dim ColorTwo As Color
        Dim DancerIndex As Integer
        Dim GotBoyFlag As Boolean
        Dim IdealSpacingColumn As Integer
        Dim IdealSpacingRow As Integer
        Dim IPartner As Integer
        Dim ISet As Integer
        Dim ISetMax As Integer
        Dim kPartner As Integer
        Dim kPosition As Integer
        Dim MyDancerId As Integer
        Dim MyName As String
        Dim MyPartnerId As String
        Dim MyStyleStr As String
        Dim MyTitle As String
        Dim NumberOfColumns As Integer
        Dim OutputColor As Boolean
        Dim RowFirst As Integer
        Dim SetBuilder As System.Text.StringBuilder
        Dim Square1 As New System.Text.StringBuilder
        Dim TempLineStuff As String
        Dim TempNameData() As String
        Dim TempNameDataSort() As String
        Dim TempNameListCount As Integer
        Dim TempOrigListCount As Integer
        Dim TempOrigListSort() As String
        Dim WithOtherName As Boolean
        Dim WithOrig As Boolean

        ' Any exception while building the page lands in the outer handler and is reported there.
        ' The method then returns without writing the document or restarting the remote timer.
        Try 'Continue on error

            ' NumColumns is the number of set cells placed across each row. It is later used as a
            ' divisor, so a zero would throw into the outer handler.
            NumberOfColumns = PassedStyleStruct.NumColumns
            AltPattern = PassedStyleStruct.AlternatePattern

            ' Colors are chosen in order of precedence. The rotating palette entry at the current
            ' index wins, then the struct's two alternate colors. Otherwise both are white, so
            ' cells of class one and two look the same.
            If (RotateColorsFlag = True) Then
                ColorOne = TipDisplayColorsRout.TipDispColorOneArray(TipDisplayColorsRout.TipDispColorIndex)
                ColorTwo = TipDisplayColorsRout.TipDispColorTwoArray(TipDisplayColorsRout.TipDispColorIndex)
            ElseIf (PassedStyleStruct.UseAlternateColorsFlag = True) Then ' Else use two colors.
                ColorOne = PassedStyleStruct.ColorOne
                ColorTwo = PassedStyleStruct.ColorTwo
            Else
                ColorOne = Color.White
                ColorTwo = Color.White
            End If

            '-----------------------------------------------------------------------
            '   Initialize HTML document.
            '-----------------------------------------------------------------------

            MyTitle = SQROTX.GetSquareStr(PassedStyleStruct.SquareStyle)

            '-------------------------------------------------------------------------------------------
            '   Show square mathematically without actual names.
            '-------------------------------------------------------------------------------------------

            Square1.AppendLine("<DIV CLASS=""top"">")

            Square1.AppendLine("<DIV CLASS=""vtbig"">")

            Square1.Append("<TABLE ")

            ' With SpanAvailableWidthFlag the table stretches to the browser width; otherwise it
            ' sizes to its content.
            If (PassedStyleStruct.SpanAvailableWidthFlag = True) Then
                Square1.Append("WIDTH=""100%"" ")
            End If

            Square1.AppendLine("STYLE=""text-align:center;"" BORDER=1 CELLPADDING=4 CELLSPACING=0>")

            '-------------------------------------------------------------------------------------------
            '   Find out how many sets are defined for this couple.
            '       ISetMax now equals the number of sets in that couple's tip data, starting
            '       at one.
            '-------------------------------------------------------------------------------------------

            ISetMax = 0

            ' The highest set number among all dancers for this tip gives the number of sets.
            ' Sit-out numbers are negative and never raise it, so if everyone sits out ISetMax
            ' stays 0 and no set cells are built.
            For DancerIndex = 1 To SQROTX.NumberOfDancers
                ISet = SQROTX.NameTipRec(DancerIndex, TipToDisplay).SetNumber
                If (ISet > ISetMax) Then ISetMax = ISet
            Next DancerIndex

            ' Index 0 is unused; entries 1 through ISetMax receive one HTML block per set.
            ReDim TempNameData(ISetMax)

            TempNameListCount = 0

            ' Each set gets a header made of the square style title and the set number, e.g. the
            ' title followed by " 3".
            For ISet = 1 To ISetMax

                SetBuilder = New System.Text.StringBuilder

                SetBuilder.AppendLine("<DIV STYLE=""text-align:center;"" CLASS=header>" & MyTitle & " " & ISet & "</DIV>")

                '---------------------------------------------
                '
                '   Sort the names for a particular set.
                '
                '---------------------------------------------

                TempOrigListCount = 0

                ' Both arrays are 1-based with room for eight entries per set. The HTML entries
                ' and their plain-text sort keys sit at matching indexes.
                ReDim TempNameDataSort(8)
                ReDim TempOrigListSort(8)

                For DancerIndex = 1 To SQROTX.NumberOfDancers

                    ' Only dancers placed in the set being built contribute to it.
                    If (SQROTX.NameTipRec(DancerIndex, TipToDisplay).SetNumber <> ISet) Then Continue For

                    ' This tip's partner is stored as a dancer id, and DancerIdToDancerIndex turns
                    ' it into an index into DancerInfoRec.
                    IPartner = SQROTX.DancerIdToDancerIndex(SQROTX.TipDataRec(TipToDisplay).PartnerIdThisTip(DancerIndex))

                    ' A partner lookup that gives zero or less raises a message box with the tip,
                    ' set, dancer, id, name and status. Processing of this dancer then continues.
                    If (IPartner <= 0) Then

                        Dim MessageTemp As String

                        If (PassedStyleStruct.UseShortNamesFlag = True) Then
                            MyName = SQROTX.DancerInfoRec(DancerIndex).ShortName
                        Else
                            MyName = SQROTX.DancerInfoRec(DancerIndex).LongName
                        End If

                        MessageTemp = "PopulateSquareGrid - IPartner <= 0" & vbCrLf & vbCrLf & _
                            "TipToDisplay = " & CStr(TipToDisplay) & vbCrLf & _
                            "ISet         = " & CStr(ISet) & vbCrLf & _
                            "DancerIndex  = " & CStr(DancerIndex) & vbCrLf & _
                            "DancerId     = " & CStr(SQROTX.DancerInfoRec(DancerIndex).DancerId) & vbCrLf & _
                            "Name         = " & MyName & vbCrLf & _
                            "Status       = " & GenNextTipWrapperX.StatusStr(SQROTX.DancerInfoRec(DancerIndex).Status) & vbCrLf & _
                            "PartnerIndex = " & CStr(IPartner)

                        MyMsgBox2X.MyMsgBox2NoReturn(MessageTemp, MsgBoxStyle.Exclamation, "", MyMsgBox2X.MMB2.ME, 10, 16384, 0, "", "", "")
                    End If

                    ' It has taken me a long time, but I have concluded that the underlying tip machinery
                    ' is too complicated to untangle.  I will write an alternate which takes more
                    ' advantage of what we know to finally screen this stuff.

                    WithOrig = False

                    ' WithOrig marks a dancer who should appear as one couple entry with its
                    ' partner rather than as a dancer-plus-partner pair.
                    MyDancerId = SQROTX.DancerInfoRec(DancerIndex).DesiredPartnerId

                    ' A DesiredPartnerId of zero or less means the dancer asked for no one, so
                    ' WithOrig stays False.
                    If (MyDancerId > 0) Then

                        ' Only want to do this if partner says they want to do something with us!

                        Select Case ISet

                            Case -5, -1
                                For kPosition = 1 To SQROTX.NumberOfDancers
                                    ' Finds the requested dancer by id and marks a couple only
                                    ' when that dancer is also in a sit-out set (-5 or -1).
                                    If (SQROTX.DancerInfoRec(kPosition).DancerId = MyDancerId) Then
                                        Select Case SQROTX.NameTipRec(kPosition, TipToDisplay).SetNumber

                                            ' Well, if that dancer is in the ISet set of interest,
                                            ' that tells us everything we need to know.

                                            Case -5, -1

                                                WithOrig = True

                                            Case Else
                                        End Select
                                    End If
                                Next kPosition

                            Case Else
                                ' A pair counts as a couple only when the partner given for this
                                ' tip is the one this dancer asked for, and that partner asked for
                                ' this dancer.
                                If (IPartner > 0) Then
                                    If (SQROTX.DancerInfoRec(IPartner).DancerId = MyDancerId) AndAlso (SQROTX.DancerInfoRec(IPartner).DesiredPartnerId = SQROTX.DancerInfoRec(DancerIndex).DancerId) Then WithOrig = True
                                End If

                        End Select
                    End If

                    ' When pairs are merged, either as a mutual couple or through
                    ' CombineSinglesFlag, only the dancer whose role this tip is 1 adds the entry.
                    ' This keeps each pair from appearing once from each side. Otherwise every
                    ' dancer adds its own entry, naming itself first.
                    If (WithOrig = True) Or (PassedStyleStruct.CombineSinglesFlag = True) Then
                        AddFlag = (SQROTX.TipDataRec(TipToDisplay).RoleThisTip(DancerIndex) = 1)
                    Else
                        AddFlag = True
                    End If

                    ' Skipping here also skips the count increment and the closing DIV, so nothing
                    ' is stored for this dancer.
                    If (AddFlag = False) Then GoTo NextDancer

                    ' A couple entry is a single link in the "couple" class. Its long name comes
                    ' from LocalGetCurName, and its short name joins the two short names with
                    ' CoupleDelimiter.
                    If (WithOrig = True) Then
                        If (PassedStyleStruct.UseShortNamesFlag = True) Then
                            MyName = SQROTX.DancerInfoRec(DancerIndex).ShortName & SQROTX.CoupleDelimiter & SQROTX.DancerInfoRec(IPartner).ShortName
                        Else
                            MyName = LocalGetCurName(DancerIndex, IPartner)
                        End If
                        MyStyleStr = "couple"
                        ' The link target holds both indexes: dancer 3 with partner 7 gives HREF
                        ' "oink3,7".
                        MyPartnerId = DancerIndex.ToString & "," & IPartner.ToString
                    Else
                        If (PassedStyleStruct.UseShortNamesFlag = True) Then
                            MyName = SQROTX.DancerInfoRec(DancerIndex).ShortName
                        Else
                            MyName = SQROTX.CleanName(SQROTX.DancerInfoRec(DancerIndex).LongName)
                        End If
                        ' The role this tip is turned into the class name of the link, which the
                        ' .boy, .girl or .couple rules written later style.
                        MyStyleStr = StyleFromRole(SQROTX.TipDataRec(TipToDisplay).RoleThisTip(DancerIndex))
                        MyPartnerId = DancerIndex.ToString
                    End If

                    ' TempOrigListCount is the 1-based slot for this entry within the set.
                    TempOrigListCount = TempOrigListCount + 1

                    ' The DIV stays open here so the partner link can be appended. The plain name
                    ' goes into the matching sort-key slot.
                    TempNameDataSort(TempOrigListCount) = "<DIV><A CLASS=" & MyStyleStr & " HREF=""oink" & MyPartnerId & """>" & MyName & "</A>"
                    TempOrigListSort(TempOrigListCount) = MyName

                    ' Non-couple entries append a delimiter span and a second link for the
                    ' partner. The sort key becomes "name partnername", so pairs sort by the first
                    ' dancer's name.
                    If (WithOrig = False) Then
                        ' If the partner part fails, the error is reported and the entry keeps
                        ' only the dancer's own link plus whatever was appended before the
                        ' failure.
                        Try

                            ' Spaces in the delimiter become &nbsp; so HTML does not collapse
                            ' them.
                            TempNameDataSort(TempOrigListCount) = TempNameDataSort(TempOrigListCount) & _
                                " <SPAN CLASS=""delim"">" & SQROTX.CoupleDelimiter.Replace(" ", "&nbsp;") & "</SPAN> "

                            If (PassedStyleStruct.UseShortNamesFlag = True) Then
                                MyName = SQROTX.DancerInfoRec(IPartner).ShortName
                            Else
                                MyName = SQROTX.CleanName(SQROTX.DancerInfoRec(IPartner).LongName)
                            End If
                            MyStyleStr = StyleFromRole(SQROTX.TipDataRec(TipToDisplay).RoleThisTip(IPartner))
                            MyPartnerId = IPartner.ToString
                            TempNameDataSort(TempOrigListCount) = TempNameDataSort(TempOrigListCount) & _
                                "<A CLASS=" & MyStyleStr & " HREF=""oink" & MyPartnerId & """>" & MyName & "</A>"

                            TempOrigListSort(TempOrigListCount) = TempOrigListSort(TempOrigListCount) & " " & MyName

                        Catch ex As Exception

                            Dim MessageTemp As String

                            MessageTemp = "PopulateSquareGrid - Unexpected error" & vbCrLf & vbCrLf & _
                                    "IDancer = " & CStr(DancerIndex) & vbCrLf & _
                                    "IPartner = " & CStr(IPartner)

                            MyMsgBox2X.MyMsgBox2NoReturn(MessageTemp, MsgBoxStyle.Exclamation, "", MyMsgBox2X.MMB2.ME, 10, 0, 0, "", "", "")

                        End Try


                    End If

                    ' Closes the entry's DIV and ends the line, for both couple and pair entries.
                    TempNameDataSort(TempOrigListCount) = TempNameDataSort(TempOrigListCount) & "</DIV>" & vbCrLf

NextDancer:
                Next DancerIndex

                '
                '   Sort names.
                '

                Dim ActualPos() As Integer
                Dim SortNum() As Integer

                ' Index arrays sized to the entry count for the two sorts below.
                ReDim ActualPos(TempOrigListCount), SortNum(TempOrigListCount)

                ' The plain-text keys are sorted first, and the index arrays filled there are
                ' passed to QSSort2. That call reorders the HTML entries the same way, so the set
                ' lists in name order.
                QSSORTX.QSSort(TempOrigListSort, TempOrigListCount, SortNum, ActualPos, False)
                QSSORT2X.QSSort2(TempNameDataSort, TempOrigListCount, SortNum, ActualPos)

                For DancerIndex = 1 To TempOrigListCount

                    SetBuilder.Append(TempNameDataSort(DancerIndex))

                Next DancerIndex

                ' TempNameListCount rises once per set, so set N's block lands in TempNameData(N).
                TempNameListCount = TempNameListCount + 1

                TempNameData(TempNameListCount) = SetBuilder.ToString

            Next ISet

            '-------------------------------------------------------------------------
            '   Display the live dancer line-up.
            '-------------------------------------------------------------------------

            ColFirst = 0

            ' Rows are the ceiling of sets over columns: 5 sets in 3 columns gives (5+3-1)\3 = 7\3
            ' = 2 rows.
            IdealSpacingRow = (TempNameListCount + NumberOfColumns - 1) \ NumberOfColumns
            ' With no sets at all, one row is still produced so the sit-out cell is emitted.
            If (IdealSpacingRow <= 0) Then IdealSpacingRow = 1 ' If nobody in list - happens with indirect screen.

            For RowFirst = 1 To IdealSpacingRow

                ' Each row starts with a color state: odd rows True, even rows False. The patterns
                ' below either replace this state or continue from it.
                If ((RowFirst \ 2) * 2 = RowFirst) Then
                    OutputColor = False
                Else
                    OutputColor = True
                End If

                Square1.AppendLine("<TR STYLE=""vertical-align:top;"" CLASS=""white"">")

                For IdealSpacingColumn = 1 To NumberOfColumns

                    ' ColFirst walks the grid row by row. With 3 columns, row 2 starts at set 4.
                    ColFirst = ColFirst + 1

                    ' On the first row, positions past the last set get no cell, so the sit-out
                    ' cell follows the last set directly. Later rows pad with empty cells. For
                    ' example, 2 sets in 3 columns gives no third cell in row 1.
                    AddFlag = (ColFirst <= TempNameListCount) Or (RowFirst <> 1)

                    If (ColFirst > TempNameListCount) Then
                        If (AddFlag = True) Then Square1.AppendLine("<TD>&nbsp;")
                    Else

                        ' Pattern 1 colors by column parity, and pattern 2 by row parity. Any
                        ' other value flips the state before each cell. With 3 columns, row 1
                        ' gives two, one, two and row 2 gives one, two, one, which is a
                        ' checkerboard.
                        Select Case AltPattern

                            Case 1

                                ' Alternate Pattern = 1  ???
                                ' There has to be a logic reason for this complicated stuff, but
                                ' I cannot think of it.  I can't even right now even make it do
                                ' what I do in practice.

                                If ((IdealSpacingColumn \ 2) * 2 = IdealSpacingColumn) Then
                                    OutputColor = False
                                Else
                                    OutputColor = True
                                End If

                            Case 2
                                ' '2' reads the same as the first one.

                                If ((RowFirst \ 2) * 2 = RowFirst) Then
                                    OutputColor = False
                                Else
                                    OutputColor = True
                                End If

                            Case Else

                                OutputColor = Not OutputColor

                        End Select

                        ' True selects class one (ColorOne) and False selects class two
                        ' (ColorTwo).
                        If (OutputColor = True) Then
                            TempLineStuff = "one"
                        Else
                            TempLineStuff = "two"
                        End If

                        Square1.AppendLine("<TD CLASS=" & TempLineStuff & " STYLE=""text-align:left;"">")
                        Square1.AppendLine(TempNameData(ColFirst))

                    End If

                    ' A closing TD is written only when a cell was opened or padded for this
                    ' position.
                    If (AddFlag = True) Then Square1.AppendLine("</TD>")

                Next IdealSpacingColumn

                ' The sit-out cell is written once, in the first row. ROWSPAN=500 lets it run down
                ' beside every later row.
                If (RowFirst = 1) Then
                    Square1.AppendLine("<TD ROWSPAN=500 CLASS=""sitout"" STYLE=""text-align:left;"">")
                    Square1.AppendLine("<DIV STYLE=""text-align:center;"" CLASS=""header"">Out</DIV>")

                    Dim CounterTemp As Integer
                    Dim NameListCount As Integer
                    Dim NameListData() As String
                    Dim NameListSort() As String
                    Dim ActualPos() As Integer
                    Dim SortNum() As Integer

                    NameListCount = 0
                    ' Sized to the dancer count; entries are 1-based.
                    ReDim NameListData(SQROTX.NumberOfDancers)
                    ReDim NameListSort(SQROTX.NumberOfDancers)

                    For DancerIndex = 1 To SQROTX.NumberOfDancers

                        ' Only dancers sitting out (-5 or -1) go in this list.
                        If (SQROTX.NameTipRec(DancerIndex, TipToDisplay).SetNumber <> -5) And _
                            (SQROTX.NameTipRec(DancerIndex, TipToDisplay).SetNumber <> -1) Then Continue For

                        WithOtherName = False

                        MyDancerId = SQROTX.DancerInfoRec(DancerIndex).DesiredPartnerId

                        If (MyDancerId > 0) Then 'Only want to do this if the other person really wanted to do something with us!

                            ' A partner counts only if the two requested each other and the
                            ' partner is also out. If more than one dancer matches, the last match
                            ' is kept in IPartner.
                            For kPartner = 1 To SQROTX.NumberOfDancers
                                If (SQROTX.DancerInfoRec(kPartner).DancerId = MyDancerId) AndAlso (SQROTX.DancerInfoRec(kPartner).DesiredPartnerId = SQROTX.DancerInfoRec(DancerIndex).DancerId) Then

                                    Select Case SQROTX.NameTipRec(kPartner, TipToDisplay).SetNumber

                                        ' If that dancer is in the -5 set, we win.

                                        Case -5, -1
                                            IPartner = kPartner
                                            WithOtherName = True
                                        Case Else
                                            ' We won't do this in this case.
                                    End Select
                                End If
                            Next kPartner

                            If (WithOtherName = True) Then
                                ' Don't want to screw up DancerIndex.
                                MeAssignBoyGirl(DancerIndex, IPartner)
                            End If

                        End If

                        ' We now need to decide whether we want to add this dancer to the name list.
                        '
                        '   Case 1 - If we didn't find him or her in the -5 set on the first loop,
                        '   we want to add their name to the list.
                        '
                        '   Case 2 - If found, and the index of the -5 set is greater than our index,
                        '   don't add the name to the list because the other name will add it.
                        '
                        '   Case 3 - If we found and number is lower than ours, add this name.

                        If (WithOtherName = True) Then
                            ' A mutual pair is listed once, by the lower index. Dancers 4 and 9
                            ' give "4,9" from dancer 4, and dancer 9 adds nothing.
                            If (DancerIndex < IPartner) Then
                                AddFlag = True
                            Else
                                AddFlag = False
                            End If
                        Else
                            AddFlag = True
                        End If

                        If (AddFlag = True) Then

                            ' We want to add a formatted name.

                            If (WithOtherName = True) Then

                                If (PassedStyleStruct.UseShortNamesFlag = True) Then
                                    MyName = SQROTX.DancerInfoRec(DancerIndex).ShortName & SQROTX.CoupleDelimiter & SQROTX.DancerInfoRec(IPartner).ShortName
                                Else
                                    ' The long form uses the dancer's stored CoupleName, cleaned,
                                    ' instead of joining two names.
                                    MyName = SQROTX.CleanName(SQROTX.DancerInfoRec(DancerIndex).CoupleName)
                                End If

                                MyStyleStr = "couple"
                                MyPartnerId = DancerIndex.ToString & "," & IPartner.ToString
                            Else
                                If (PassedStyleStruct.UseShortNamesFlag = True) Then
                                    MyName = SQROTX.DancerInfoRec(DancerIndex).ShortName
                                Else
                                    MyName = SQROTX.CleanName(SQROTX.DancerInfoRec(DancerIndex).LongName)
                                End If

                                MyStyleStr = StyleFromRole(SQROTX.TipDataRec(TipToDisplay).RoleThisTip(DancerIndex))
                                MyPartnerId = DancerIndex.ToString
                            End If

                            NameListCount = NameListCount + 1
                            ' The sort key is stored before any suffix is added, so the
                            ' requested-out text does not affect ordering.
                            NameListSort(NameListCount) = MyName

                            ' The suffix applies when either member of the entry has set number -5
                            ' rather than -1.
                            GotBoyFlag = SQROTX.NameTipRec(DancerIndex, TipToDisplay).SetNumber = -5

                            'Did we get a ME assigned name?
                            If (WithOtherName = True) And (GotBoyFlag = False) Then
                                GotBoyFlag = SQROTX.NameTipRec(IPartner, TipToDisplay).SetNumber = -5
                            End If

                            If (GotBoyFlag = True) Then
                                ' The literal "<null>" in RequestedOutStr means no suffix is
                                ' shown.
                                If (SQROTX.RequestedOutStr <> "<null>") Then
                                    MyName = MyName & "&nbsp;-&nbsp;" & SQROTX.RequestedOutStr
                                End If

                            End If

                            NameListData(NameListCount) = "<DIV><A CLASS=" & MyStyleStr & " HREF=""oink" & MyPartnerId & """>" & MyName & "</A></DIV>"

                        End If ' Means that addflag = false and so have to hide this dude.

                    Next DancerIndex

                    ReDim ActualPos(NameListCount)
                    ReDim SortNum(NameListCount)

                    ' Same paired sort as for the sets: plain keys first, then the HTML entries
                    ' reordered to match.
                    QSSORTX.QSSort(NameListSort, NameListCount, SortNum, ActualPos, False)
                    QSSORT2X.QSSort2(NameListData, NameListCount, SortNum, ActualPos)

                    For CounterTemp = 1 To NameListCount
                        Square1.AppendLine(NameListData(CounterTemp))
                    Next CounterTemp

                    Square1.AppendLine("</TD>")

                End If

                Square1.AppendLine("</TR>")

            Next RowFirst

            Square1.AppendLine("</TABLE>")
            Square1.AppendLine("</DIV>")

            Square1.AppendLine("</DIV>")

            ' An empty, hidden vtsmall block is written after the main table.
            Square1.AppendLine("<DIV CLASS=""vtsmall"" STYLE=""display:none;"">")
            Square1.AppendLine("</DIV>")

            ' A blank file is created and navigated to so the browser control has a document
            ' loaded when Write is called.
            MyStyleStr = FileRoutX.FolderAndFilename(AppDataFolderX.AppDataFolder, HTML_BLANK_FILENAME)
            HtmlRout2.HtmlCreateBlankFile(MyStyleStr, "")
            WebBrowserRoutX.WebBrowserNavigate(WebBrowserSquare, MyStyleStr, False, 1)

            Dim Css As New StringBuilder

            ' Each rule matches a class used in the body: top, header, boy, girl, couple, delim,
            ' one, two, white and sitout.
            Css.AppendLine(".top {background-color: white; margin:0px;}")

            ' The boy, girl and couple rules share the struct's text font settings and differ only
            ' in color.
            Css.AppendLine(".boy {" & _
                CssBold(PassedStyleStruct.TextFontBoldFlag) & _
                CssItalic(PassedStyleStruct.TextFontItalicFlag) & _
                "font-family:" & PassedStyleStruct.TextFontName & ",sans-serif; " & _
                "font-size:" & CStr(PassedStyleStruct.TextFontSize) & "pt; " & _
                "color:" & HtmlRoutX.HtmlColorStrFromColor(PassedStyleStruct.ColorBoy) & "; " & _
                "text-decoration:none; }")

            Css.AppendLine(".center, tr.center, td.center {text-align:center;}")

            Css.AppendLine(".header {color:" & HtmlRoutX.HtmlColorStrFromColor(PassedStyleStruct.ColorHeaderForeground) & "; " & _
                "background-color:" & HtmlRoutX.HtmlColorStrFromColor(PassedStyleStruct.ColorHeaderBackground) & "; " & _
                "font-family:" & PassedStyleStruct.HeaderFontName & ",sans-serif; " & _
                "font-size:" & CStr(PassedStyleStruct.HeaderFontSize) & "pt; " & _
                CssBold(PassedStyleStruct.HeaderFontBoldFlag) & _
                CssItalic(PassedStyleStruct.HeaderFontItalicFlag) & _
                "}")

            Css.AppendLine(".girl {" & _
                CssBold(PassedStyleStruct.TextFontBoldFlag) & _
                CssItalic(PassedStyleStruct.TextFontItalicFlag) & _
                "font-family:" & PassedStyleStruct.TextFontName & ",sans-serif; " & _
                "font-size:" & CStr(PassedStyleStruct.TextFontSize) & "pt; " & _
                "color:" & HtmlRoutX.HtmlColorStrFromColor(PassedStyleStruct.ColorGirl) & "; " & _
                "text-decoration:none; }")

            Css.AppendLine(".couple {" & _
                CssBold(PassedStyleStruct.TextFontBoldFlag) & _
                CssItalic(PassedStyleStruct.TextFontItalicFlag) & _
                "font-family:" & PassedStyleStruct.TextFontName & ",sans-serif; " & _
                "font-size:" & CStr(PassedStyleStruct.TextFontSize) & "pt; " & _
                "color:" & HtmlRoutX.HtmlColorStrFromColor(PassedStyleStruct.ColorCouple) & "; " & _
                "text-decoration:none; }")

            ' The delimiter between two names uses the text font but is always black.
            Css.AppendLine(".delim {" & _
                CssBold(PassedStyleStruct.TextFontBoldFlag) & _
                CssItalic(PassedStyleStruct.TextFontItalicFlag) & _
                "font-family:" & PassedStyleStruct.TextFontName & ",sans-serif; " & _
                "font-size:" & CStr(PassedStyleStruct.TextFontSize) & "pt;" & _
                "color: black; }")

            ' The one and two classes carry the colors chosen at the start, from the rotating
            ' palette, the struct, or white.
            Css.AppendLine(".one {background-color: " & HtmlRoutX.HtmlColorStrFromColor(ColorOne) & ";}")
            Css.AppendLine(".two {background-color: " & HtmlRoutX.HtmlColorStrFromColor(ColorTwo) & ";}")
            Css.AppendLine(".white {background-color: white;}")
            Css.AppendLine(".sitout {background-color: " & HtmlRoutX.HtmlColorStrFromColor(PassedStyleStruct.ColorSitoutBackground) & ";}")

            ' The last stylesheet and body are kept in these fields after the page is written.
            SquareSaveStyleSheet = Css.ToString
            SquareSaveHtml = Square1.ToString
            ' The style element opened in TopStr is closed in MiddleStr, so the stylesheet must be
            ' written between them and the body after.
            WebBrowserSquare.Document.Write(TopStr & _
                SquareSaveStyleSheet & MiddleStr & _
                SquareSaveHtml & BotStr)

            ' Stop then Start restarts the remote access timer's interval from this moment.
            If (SQROTX.RemoteAccessOnFlag = True) Then
                ' -----------------------------------------------------------------------
                ' Restart the remote access timer.
                ' -----------------------------------------------------------------------
                TimerRemoteAccess.Stop()
                TimerRemoteAccess.Start()
            End If

        Catch ex As Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub


    ''' <summary>
    ''' Fills the fixed text around each generated page. TopStr opens head and style, MiddleStr
    ''' closes style and opens a body with 8px side margins, and BotStr ends the document.
    ''' </summary>
    Private Sub InitTopAndBot()

        TopStr = "<!DOCTYPE html>" & vbCrLf & _
            "<html><head>" & vbCrLf & _
            "<style type=""text/css"">" & vbCrLf

        MiddleStr = "</style>" & vbCrLf & _
            "</head>" & vbCrLf & _
            "<body style=""margin: 0px 8px 0px 8px;"" text=""#000000"" bgcolor=""#FFFFFF"">" & vbCrLf

        BotStr = "</body></html>"
    End Sub


    ''' <summary>
    ''' Bit value 2 of TipFlagsMask takes precedence over bit value 1. A mask of 3 shows "edited", 1
    ''' shows "weighted", and 0 clears the label.
    ''' </summary>
    Private Sub UpdateWeighting()
        Dim kWeighting As String
        Try


            kWeighting = ""

            With SQROTX.TipDataRec(TipToDisplay)
                If (.TipFlagsMask And 2) <> 0 Then
                    kWeighting = "edited"
                ElseIf (.TipFlagsMask And 1) <> 0 Then
                    kWeighting = "weighted"
                End If
            End With

            lblWeighted.Text = kWeighting
            ' Raises the panel so the label shows above overlapping controls, even when its text
            ' is empty.
            panelWeighted.BringToFront()

        Catch ex As Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try
    End Sub


End Class
End Namespace
