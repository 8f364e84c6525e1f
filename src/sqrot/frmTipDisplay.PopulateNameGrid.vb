' Builds an HTML table listing the dancers of one tip with the square each is in, then loads it
' into the form's WebBrowserName control. Each visible dancer yields at most one cell pair: the
' name or couple link plus the square text. The cells go into TD under a placeholder class, are
' sorted by the uppercased names in TDName, and are laid out column by column. As each cell is
' placed, the placeholder gets its alternating colour class. A stylesheet built from the passed
' style struct is then written into the browser together with the table, and both strings are kept
' in NameSaveStyleSheet and NameSaveHtml.
Option Explicit On
Option Strict On

Namespace sqrot
Partial Friend Class frmTipDisplay
    Inherits System.Windows.Forms.Form


    '************************************************************************************************************************
    '*  Procedure:  PopulateNameGrid
    '*
    '*  Purpose:    Populate the Name grid.
    '*
    '************************************************************************************************************************
    Public Sub PopulateNameGrid(ByVal PassedStyleStruct As SQROTX.TipDisplayStyleStruct)
        ' Done1 is true when the dancer or their original partner has set number -5. Done2 picks
        ' the "one" or "two" background class for the cell being placed.
        Dim Done1 As Boolean
        Dim Done2 As Boolean

        Dim NavigateFlag As Boolean

        ' Chooses how row colours alternate: 1 by column, 2 by row, and any other value cell by
        ' cell along each row.
        Dim AlternatePattern As Int32

        Dim ColorOne As System.Drawing.Color
        Dim ColorTwo As System.Drawing.Color

        Dim TipStringBuilder As System.Text.StringBuilder

        Dim CurSquare As String

        Dim AddSpot As Int32

        Dim PartnerIndex As Int32

        Dim ShortName As String

        Dim NumColumns As Int32

        Dim OutStart As Boolean

        Dim SquareStyleStr As String
        Dim CurOutIndicatorStr As String
        Dim OutStr As String

        Dim PartnerWithOrig As Boolean

        ' TD holds each finished cell pair as HTML, and TDName holds the matching uppercased sort
        ' key. Both are 1-based, with entries 1 to TDIndex.
        Dim TD() As String
        Dim TDName() As String

        ' Order arrays handed to both sort calls so that TD can follow the order worked out from
        ' TDName.
        Dim TDOrder() As Int32
        Dim IDancerOrder() As Int32

        Dim LastRow As Int32
        Dim TDIndex As Int32
        Dim CellIndex As Int32

        Dim ISet As Int32

        Dim PartnerId As Int32
        Dim PartnerIndexFromPartnerId As Int32
        Dim ISetPartner As Int32

        Dim AddFlag As Boolean

        Dim ObjectivePartnerId As Int32

        Dim PartnerText As String

        Dim DesiredPartnerId As Int32
        Dim DesiredPartnerIndex As Int32

        ' One builder is reused for every cell; its Length is reset before each cell is built.
        Dim Str As Text.StringBuilder = New Text.StringBuilder

        Dim StyleFromRoleStr As String
        Dim HrefDancerIndexStr As String

        ' Fixed at False, so the diagnostic message boxes guarded by this flag are not shown.
        Dim BatchOutputFlag As Boolean = False

        Try
            NumColumns = PassedStyleStruct.NumColumns

            AlternatePattern = PassedStyleStruct.AlternatePattern

            ' Rotating colours take precedence over the style's own pair. When neither applies,
            ' both colours are white, so the "one" and "two" classes look the same.
            If RotateColorsFlag Then
                ColorOne = TipDispColorOneArray(TipDispColorIndex)
                ColorTwo = TipDispColorTwoArray(TipDispColorIndex)
            Else
                If PassedStyleStruct.UseAlternateColorsFlag Then
                    ColorOne = PassedStyleStruct.ColorOne
                    ColorTwo = PassedStyleStruct.ColorTwo
                Else
                    ColorOne = System.Drawing.Color.White
                    ColorTwo = System.Drawing.Color.White
                End If
            End If

            ' Text for the square column header and the indicator shown for dancers who are not in
            ' a numbered square.
            SquareStyleStr = GetSquareStr(PassedStyleStruct.SquareStyle)
            CurOutIndicatorStr = GetOutIndicatorStr(PassedStyleStruct.OutIndicator)

            TipStringBuilder = New Text.StringBuilder

            ' Outer container div; the "vtbig" div holds the visible table and "vtsmall" below
            ' stays empty and hidden.
            TipStringBuilder.AppendLine("<DIV CLASS=""top"">")

            TipStringBuilder.AppendLine("<DIV CLASS=""vtbig"">")

            TipStringBuilder.Append("<TABLE CLASS=""tab"" ")
            ' With this flag the table is stretched to the full width of the browser area.
            If PassedStyleStruct.SpanAvailableWidthFlag Then
                TipStringBuilder.Append("STYLE=""width:100%;"" ")
            End If
            TipStringBuilder.AppendLine("BORDER=2 CELLPADDING=3 CELLSPACING=0>")

            ' Each display column has a Name header and a square header, with a narrow spacer cell
            ' between columns. For example, 3 columns give 3 + 3 + 2 = 8 header cells.
            If PassedStyleStruct.HeaderVisibleFlag Then
                TipStringBuilder.AppendLine("<TR CLASS=""header"">")

                For CurColumn As Int32 = 1 To NumColumns
                    If CurColumn > 1 Then
                        TipStringBuilder.AppendLine("<TD CLASS=""hspace""></TD>")
                    End If

                    TipStringBuilder.AppendLine("<TD>Name</TD><TD CLASS=""center"">" & SquareStyleStr & "</TD>")

                Next CurColumn

                TipStringBuilder.AppendLine("</TR>")
            End If  'If PassedStyleStruct.HeaderVisibleFlag Then


            ' At most one cell is added per dancer, so NumberOfDancers slots are enough. TDIndex
            ' is incremented before each store, so slot 0 is never used.
            ReDim TD(NumberOfDancers)
            ReDim TDName(NumberOfDancers)

            TDIndex = 0

            If BatchOutputFlag Then
                OutStr = "Tip = " & TipToDisplay & ControlChars.CrLf & "Number of Dancers = " & SQROTX.NumberOfDancers
                MyMsgBox2NoReturn(OutStr, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
            End If


            ' Dancers are visited by index from 1. Whether a dancer becomes a cell depends on
            ' their set number for TipToDisplay.
            For IDancer As Int32 = 1 To SQROTX.NumberOfDancers
                ISet = SQROTX.NameTipRec(IDancer, TipToDisplay).SetNumber

                ' Dancers with set number -2, -7, -6 or 0 get no cell at all.
                If ISet = -2 Or ISet = -7 Or ISet = -6 Or ISet = 0 Then

                    If BatchOutputFlag Then
                        If PassedStyleStruct.UseShortNamesFlag Then
                            ShortName = SQROTX.DancerInfoRec(IDancer).ShortName
                        Else
                            ShortName = SQROTX.DancerInfoRec(IDancer).LongName
                        End If

                        OutStr = ShortName & ControlChars.CrLf _
                                & "IDancer = " & IDancer & ControlChars.CrLf _
                                & "Set  " & ISet & ControlChars.CrLf & ControlChars.CrLf _
                                & "ABSENT, HIDDEN, or OTHERWISE NOT VISIBLE"

                        MyMsgBox2NoReturn(OutStr, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                    End If

                Else

                    ' All CombineSinglesFlag has already been taken into account in  GenNextTip, when forming
                    ' the partner info.  So UsePartner1Flag can be used here.

                    PartnerIndex = SQROTX.DancerIdToDancerIndex(SQROTX.TipDataRec(TipToDisplay).PartnerIdThisTip(IDancer))

                    ' When the tip data gives no valid partner index, a warning box is raised
                    ' unless the set is -5 or -1. Those two sets are matched to a partner further
                    ' down instead.
                    If PartnerIndex <= 0 Then
                        ' Dancer is phantom, partner index and id = 0.

                        Select Case ISet
                            Case -5, -1

                            Case Else

                                PartnerText = "<none>"
                                If PartnerIndex > 0 Then
                                    If PassedStyleStruct.UseShortNamesFlag Then
                                        PartnerText = SQROTX.DancerInfoRec(PartnerIndex).ShortName
                                    Else
                                        PartnerText = SQROTX.DancerInfoRec(PartnerIndex).LongName
                                    End If
                                End If

                                If PassedStyleStruct.UseShortNamesFlag Then
                                    ShortName = SQROTX.DancerInfoRec(IDancer).ShortName
                                Else
                                    ShortName = SQROTX.DancerInfoRec(IDancer).LongName
                                End If

                                OutStr = "PopulateNameGrid - IPartner <= 0" & ControlChars.CrLf & ControlChars.CrLf _
                                        & "TipToDisplay = " & TipToDisplay & ControlChars.CrLf _
                                        & "ISet         = " & ISet & ControlChars.CrLf _
                                        & "DancerIndex  = " & IDancer & ControlChars.CrLf _
                                        & "DancerId     = " & SQROTX.DancerInfoRec(IDancer).DancerId & ControlChars.CrLf _
                                        & "Name         = " & ShortName & ControlChars.CrLf _
                                        & "Status       = " & StatusStr(SQROTX.DancerInfoRec(IDancer).Status) & ControlChars.CrLf _
                                        & "PartnerInde  = " & PartnerIndex

                                ' The message is informational; processing continues with
                                ' PartnerIndex still at or below zero.
                                MyMsgBox2NoReturn(OutStr, MsgBoxStyle.Exclamation, "", MyMsgBox2X.MMB2.ME, 10, 16384, 0, "", "", "")
                        End Select

                    End If

                    ' Becomes true only when the dancer is paired with the dancer whose DancerId
                    ' equals their DesiredPartnerId.
                    PartnerWithOrig = False

                    ' A DesiredPartnerId of zero or less skips the original-partner check, leaving
                    ' PartnerWithOrig False.
                    ObjectivePartnerId = SQROTX.DancerInfoRec(IDancer).DesiredPartnerId
                    If ObjectivePartnerId > 0 Then
                        ' For sets -5 and -1 the tip's partner is not used. All dancers are
                        ' searched for the desired partner, who must also be in set -5 or -1.
                        ' PartnerIndex is overwritten with that dancer's index, and the last match
                        ' in the loop wins.
                        Select Case ISet
                            Case -5, -1
                                For JDancer As Int32 = 1 To SQROTX.NumberOfDancers
                                    If SQROTX.DancerInfoRec(JDancer).DancerId = ObjectivePartnerId Then
                                        ' The desired partner counts only when they share one of
                                        ' these two sets. Otherwise PartnerIndex keeps the value
                                        ' from the tip data.
                                        Select Case SQROTX.NameTipRec(JDancer, TipToDisplay).SetNumber
                                            Case -5, -1

                                                PartnerIndex = JDancer
                                                PartnerWithOrig = True

                                        End Select
                                    End If
                                Next JDancer

                                ' MeAssignBoyGirl is called with the matched pair before the cell
                                ' is built.
                                If PartnerWithOrig Then
                                    MeAssignBoyGirl(IDancer, PartnerIndex)
                                End If

                            Case Else
                                ' For other sets, the dancer pairs with their original partner
                                ' only if this tip's partner already has the desired DancerId.
                                If PartnerIndex > 0 Then
                                    If SQROTX.DancerInfoRec(PartnerIndex).DancerId = ObjectivePartnerId Then
                                        PartnerWithOrig = True
                                    End If
                                End If
                        End Select
                    End If


                    ' AddSpot records which branch set AddFlag and is shown only in the diagnostic
                    ' box. AddFlag decides whether a cell is emitted.
                    AddSpot = 0

                    ' Original couples appear once, as a single "couple" cell. In a numbered set,
                    ' only the dancer whose role this tip is 1 adds it. Otherwise the lower of the
                    ' two indexes adds it, so dancers 3 and 8 produce one cell, from dancer 3.
                    If PartnerWithOrig Then
                        If ISet > 0 Then
                            AddFlag = SQROTX.TipDataRec(TipToDisplay).RoleThisTip(IDancer) = 1
                            AddSpot = 1
                        Else
                            If IDancer < PartnerIndex Then
                                AddFlag = True
                                AddSpot = 5
                            Else
                                AddFlag = False
                                AddSpot = 6
                            End If
                        End If

                    Else

                        ' With combining on, an unpaired dancer in a numbered set is shown only
                        ' from the role-1 side, and the partner's name is appended to that cell.
                        ' Dancers not in a numbered set each get their own cell.
                        If PassedStyleStruct.CombineSinglesFlag Then
                            If ISet <= 0 Then
                                AddFlag = True
                                AddSpot = 2
                            Else
                                AddFlag = SQROTX.TipDataRec(TipToDisplay).RoleThisTip(IDancer) = 1
                                AddSpot = 3
                            End If

                        Else
                            ' Without combining, every remaining dancer gets a cell. Dancers in a
                            ' numbered set also show their partner, so such a pair appears twice,
                            ' once under each name.
                            AddFlag = True
                            AddSpot = 4

                        End If

                    End If

                    ' As a work around for the bug that missed the lateral allemande left/right/left in square 2 & 3, patch the following code
                    ' so that square 4 target is included for allemande thar as a girlcast off as if it were supposed to go to square 2.
                    Done1 = (ISet = -5)
                    ' PartnerIndex is valid here, because PartnerWithOrig is only set when a
                    ' partner index above zero was found.
                    If PartnerWithOrig AndAlso Not Done1 Then
                        Done1 = (SQROTX.NameTipRec(PartnerIndex, TipToDisplay).SetNumber = -5)
                    End If
                    ' For set -5 on either side of the couple, RequestedOutStr is shown. The
                    ' literal "<null>" means none was requested, and the standard out indicator is
                    ' used instead.
                    If Done1 Then
                        If SQROTX.RequestedOutStr = "<null>" Then
                            CurSquare = CurOutIndicatorStr
                        Else
                            CurSquare = SQROTX.RequestedOutStr
                        End If
                    ElseIf ISet <= 0 Then
                        ' Non-positive sets show the out indicator; positive sets show the set
                        ' number, e.g. 3 shows "3".
                        CurSquare = CurOutIndicatorStr
                    Else
                        CurSquare = ISet.ToString
                    End If

                    If BatchOutputFlag Then
                        If PassedStyleStruct.UseShortNamesFlag Then
                            ShortName = SQROTX.DancerInfoRec(IDancer).ShortName
                        Else
                            ShortName = SQROTX.DancerInfoRec(IDancer).LongName
                        End If

                        PartnerText = "<none>"
                        If PartnerIndex > 0 Then
                            If PassedStyleStruct.UseShortNamesFlag Then
                                PartnerText = SQROTX.DancerInfoRec(PartnerIndex).ShortName
                            Else
                                PartnerText = SQROTX.DancerInfoRec(PartnerIndex).LongName
                            End If
                        End If

                        OutStr = ShortName & ControlChars.CrLf _
                                & "IDancer = " & IDancer & ControlChars.CrLf _
                                & "ISet = " & ISet & "    CurSquare = " & CurSquare & ControlChars.CrLf _
                                & "Role = " & RoleStr(SQROTX.TipDataRec(TipToDisplay).RoleThisTip(IDancer)) & ControlChars.CrLf _
                                & "IPartner = " & PartnerIndex & "  --  " & PartnerText & ControlChars.CrLf _
                                & "WithOrig = " & PartnerWithOrig & ControlChars.CrLf _
                                & "AddFlag = " & AddFlag & ControlChars.CrLf _
                                & "AddSpot = " & AddSpot

                        MyMsgBox2NoReturn(OutStr, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                    End If

                    ' Cells for couples carry both indexes in the link. Cells for single dancers
                    ' carry one index and a role-based class.
                    If AddFlag Then

                        If PartnerWithOrig Then

                            If PassedStyleStruct.UseShortNamesFlag Then
                                ' Short names are joined with SQROTX.CoupleDelimiter. Long names
                                ' for a couple come from LocalGetCurName instead.
                                ShortName = SQROTX.DancerInfoRec(IDancer).ShortName & SQROTX.CoupleDelimiter & SQROTX.DancerInfoRec(PartnerIndex).ShortName
                            Else
                                ShortName = LocalGetCurName(IDancer, PartnerIndex)
                            End If

                            StyleFromRoleStr = "couple"
                            ' The link target is "oink" followed by the index text, e.g. "oink3,8"
                            ' for a couple or "oink3" for a single dancer.
                            HrefDancerIndexStr = IDancer.ToString & "," & PartnerIndex.ToString

                        Else
                            If PassedStyleStruct.UseShortNamesFlag Then
                                ShortName = SQROTX.DancerInfoRec(IDancer).ShortName
                            Else
                                ShortName = CleanName(SQROTX.DancerInfoRec(IDancer).LongName)
                            End If

                            ' The CSS class comes from the dancer's role this tip, so it links to
                            ' the .boy, .girl or .couple rules built below.
                            StyleFromRoleStr = StyleFromRole(SQROTX.TipDataRec(TipToDisplay).RoleThisTip(IDancer))
                            HrefDancerIndexStr = IDancer.ToString

                            ' Only when running in the IDE, a leading "*" marks a dancer whose
                            ' desired partner is also in a numbered set this tip. The star is also
                            ' part of the sort key.
                            If InIDE() Then
                                If ISet > 0 Then
                                    DesiredPartnerId = SQROTX.DancerInfoRec(IDancer).DesiredPartnerId

                                    If DesiredPartnerId > 0 Then
                                        DesiredPartnerIndex = SQROTX.DancerIdToDancerIndex(DesiredPartnerId)

                                        If DesiredPartnerIndex > 0 Then

                                            ISetPartner = SQROTX.NameTipRec(DesiredPartnerIndex, TipToDisplay).SetNumber

                                            If ISetPartner > 0 Then
                                                ShortName = "*" & ShortName
                                            End If
                                        End If

                                    End If

                                End If
                            End If


                        End If

                        ' The cell starts with the "<TDFUNKY>" placeholder, which becomes a class
                        ' attribute once the cell's position is known.
                        Str.Length = 0
                        Str.Append("<TDFUNKY>")
                        Str.Append("<A CLASS=""" & StyleFromRoleStr & """ HREF=""oink" & HrefDancerIndexStr & """>" & ShortName & "</A>")

                        ' PartnerText is reused here as the sort key for the cell: the first name
                        ' now, and the partner's name appended below.
                        PartnerText = ShortName

                        ' Only dancers in a numbered set who are not with their original partner
                        ' get a second name. Original couples already carry both names in the
                        ' first link.
                        If ISet > 0 And Not PartnerWithOrig Then

                            ' If the partner lookup fails, a message box reports the indexes. The
                            ' cell then keeps only the first name and is still added.
                            Try

                                If PassedStyleStruct.UseShortNamesFlag Then
                                    ShortName = SQROTX.DancerInfoRec(PartnerIndex).ShortName
                                Else
                                    ShortName = CleanName(SQROTX.DancerInfoRec(PartnerIndex).LongName)
                                End If

                                ' The partner's link uses the partner's own role class and index,
                                ' so each name in the pair can be selected separately.
                                StyleFromRoleStr = StyleFromRole(SQROTX.TipDataRec(TipToDisplay).RoleThisTip(PartnerIndex))
                                HrefDancerIndexStr = PartnerIndex.ToString

                                If InIDE() Then
                                    If ISet > 0 Then

                                        PartnerId = SQROTX.DancerInfoRec(PartnerIndex).DesiredPartnerId

                                        If PartnerId > 0 Then
                                            PartnerIndexFromPartnerId = SQROTX.DancerIdToDancerIndex(PartnerId)

                                            If PartnerIndexFromPartnerId > 0 Then

                                                ISetPartner = SQROTX.NameTipRec(PartnerIndexFromPartnerId, TipToDisplay).SetNumber

                                                If ISetPartner > 0 Then
                                                    ShortName = "*" & ShortName
                                                End If
                                            End If

                                        End If

                                    End If

                                End If

                                ' Spaces in the delimiter become &nbsp; so the browser neither
                                ' collapses them nor breaks the line there.
                                Str.Append(" <SPAN CLASS=""delim"">" & CoupleDelimiter.Replace(" ", "&nbsp;") & "</SPAN> ")
                                ' The delimiter is wrapped in a "delim" span so the CSS can give
                                ' it the text font without a role colour.
                                Str.Append("<A CLASS=""" & StyleFromRoleStr & """ HREF=""oink" & HrefDancerIndexStr & """>" & ShortName & "</A>")

                                ' E.g. "Ann" and "Bob" give the key "Ann Bob", stored as "ANN
                                ' BOB", so sorting ignores case.
                                PartnerText = PartnerText & " " & ShortName

                            Catch ex As Exception
                                OutStr = "PopulateNameGrid - Unexpected error" & ControlChars.CrLf & ControlChars.CrLf _
                                        & "ISet = " & ISet & ControlChars.CrLf _
                                        & "IDancer = " & IDancer & ControlChars.CrLf _
                                        & "IPartner = " & PartnerIndex

                                MyMsgBox2NoReturn(OutStr, MsgBoxStyle.Exclamation, "", MyMsgBox2X.MMB2.ME, 10, 0, 0, "", "", "")

                            End Try

                        End If

                        ' FUNKY is replaced later with the correct variety of style for alternate row stuff.

                        Str.AppendLine("</TD><TD CLASS=""center""FUNKY>" & "<SPAN CLASS=""square"">" & CurSquare & "</SPAN></TD>")

                        ' TDIndex ends as the number of cells, which is at most NumberOfDancers.
                        TDIndex = TDIndex + 1
                        TD(TDIndex) = Str.ToString
                        TDName(TDIndex) = PartnerText.ToUpper

                    End If
                End If
            Next IDancer

            ' Sized to the cell count, so both sorts work only on entries 1 to TDIndex.
            ReDim TDOrder(TDIndex)
            ReDim IDancerOrder(TDIndex)

            OutStart = False
            ' TDName is sorted on its own first. QSSort2 then receives TD with the same order
            ' arrays, so the HTML cells line up with the sorted names.
            QSSort(TDName, TDIndex, IDancerOrder, TDOrder, OutStart)
            QSSort2(TD, TDIndex, IDancerOrder, TDOrder)

            ' Ceiling division gives rows per column. For example, 10 cells in 3 columns give (10
            ' + 2) \ 3 = 4 rows, and 0 cells give no rows.
            LastRow = (TDIndex + NumColumns - 1) \ NumColumns

            For Row As Int32 = 1 To LastRow
                ' For every pattern except 1, Done2 starts from the row's parity: odd rows start
                ' True ("one") and even rows start False ("two").
                Select Case AlternatePattern
                    Case 1  ' AlternatePattern = 1 - alternate by column, set per column below
                        ' Nothing for this one
                    Case Else
                        If 2 * (Row \ 2) = Row Then
                            Done2 = False
                        Else
                            Done2 = True
                        End If
                End Select

                TipStringBuilder.AppendLine("<TR CLASS=""white"">")

                ' A "colbot" spacer sits before every column after the first, matching the header
                ' spacers so the columns line up.
                For Column As Int32 = 1 To NumColumns
                    If Column > 1 Then
                        TipStringBuilder.AppendLine("<TD CLASS=""colbot""></TD>")
                    End If

                    ' Cells fill column by column. With 4 rows, row 2 of column 3 is cell 2 + 2 *
                    ' 4 = 10. Row 3 of column 3 would be 11, which is past 10 cells and is left
                    ' empty.
                    CellIndex = Row + (Column - 1) * LastRow

                    ' An empty slot only happens in the last column. Skipping it also skips the
                    ' toggle below, so empty slots do not shift the alternation.
                    If CellIndex > TDIndex Then
                        Continue For
                    End If

                    ' Under pattern 1, odd columns get "one" and even columns "two". Under pattern
                    ' 2, the row's value is kept for every cell. Under any other pattern, the
                    ' value flips before each cell, so row 1 goes "two", "one", "two".
                    Select Case AlternatePattern
                        Case 1  ' AlternatePattern = 1 - alternate by line (column by column)
                            If 2 * (Column \ 2) = Column Then
                                Done2 = False
                            Else
                                Done2 = True
                            End If
                        Case 2  ' AlternatePattern = 2 - alternate by row, set per row above
                            ' Nothing for this one
                        Case Else
                            Done2 = Not Done2   ' Alternate for each name on a row.
                    End Select

                    If Done2 Then
                        StyleFromRoleStr = "one"
                    Else
                        StyleFromRoleStr = "two"
                    End If

                    ' The first Replace turns "<TDFUNKY>" into "<TD CLASS="one">". It also gives
                    ' the square cell a second class attribute, which the second Replace merges,
                    ' e.g. into CLASS="center one".
                    TD(CellIndex) = TD(CellIndex).Replace("FUNKY", " CLASS=""" & StyleFromRoleStr & """").Replace("CLASS=""center"" CLASS=""", "CLASS=""center ")

                    ' Each placed cell is a name cell followed by a square cell, matching the two
                    ' header cells per column.
                    TipStringBuilder.AppendLine(TD(CellIndex))
                Next Column

                TipStringBuilder.AppendLine("</TR>")

            Next Row

            ' The footer row has zero height and uses the header colours, spacers and two-column
            ' cells, forming a closing border under each column.
            TipStringBuilder.AppendLine("<TR CLASS=""footer"">")
            For CurColumn As Int32 = 1 To NumColumns
                If CurColumn > 1 Then
                    TipStringBuilder.AppendLine("<TD CLASS=""colspacer""></TD>")
                End If
                TipStringBuilder.AppendLine("<TD COLSPAN=2 CLASS=""colsp2"">&nbsp;</TD>")
            Next CurColumn
            TipStringBuilder.AppendLine("</TR>")

            TipStringBuilder.AppendLine("</TABLE>")
            TipStringBuilder.AppendLine("</DIV>")

            ' This hidden, empty div completes the container layout; nothing is written into it
            ' here.
            TipStringBuilder.AppendLine("<DIV CLASS=""vtsmall"" STYLE=""display:none;"">")
            TipStringBuilder.AppendLine("</DIV>")

            TipStringBuilder.AppendLine("</DIV>")


            Dim HTMLBlankFilepath As String
            ' The browser is pointed at a freshly recreated blank file in the app data folder.
            ' This gives it a document to write the page into.
            HTMLBlankFilepath = FolderAndFilename(AppDataFolder, HTML_BLANK_FILENAME)

            FileDelete(HTMLBlankFilepath, 0)
            HtmlCreateBlankFile(HTMLBlankFilepath, "")
            ' NavigateFlag is passed along but not read afterwards in this method.
            WebBrowserNavigate(WebBrowserName, HTMLBlankFilepath, NavigateFlag, 1)


            Dim SBCSS As Text.StringBuilder

            SBCSS = New Text.StringBuilder

            ' The stylesheet defines every class used in the HTML above: the table, role link
            ' colours, header, square numbers, spacers, footer and the two alternating
            ' backgrounds.
            SBCSS.AppendLine(".top {background-color: white; margin:0px;}")
            SBCSS.AppendLine(".tab {border-top-width:0; border-bottom-width:0; }")

            ' The .boy, .girl and .couple rules share the text font settings and differ only in
            ' colour. Links lose their underline through text-decoration:none.
            SBCSS.AppendLine(".boy {" & CssBold(PassedStyleStruct.TextFontBoldFlag) & CssItalic(PassedStyleStruct.TextFontItalicFlag) _
                             & "font-family:" & PassedStyleStruct.TextFontName & ",sans-serif; font-size:" & PassedStyleStruct.TextFontSize & "pt; color:" & HtmlColorStrFromColor(PassedStyleStruct.ColorBoy) & "; text-decoration:none; }")

            SBCSS.AppendLine(".center, tr.center, td.center {text-align:center;}")
            SBCSS.AppendLine(".header {color:" & HtmlColorStrFromColor(PassedStyleStruct.ColorHeaderForeground) & "; background-color:" & HtmlColorStrFromColor(PassedStyleStruct.ColorHeaderBackground) _
                             & "; font-family:" & PassedStyleStruct.HeaderFontName & ",sans-serif; font-size:" & PassedStyleStruct.HeaderFontSize & "pt; " & CssBold(PassedStyleStruct.HeaderFontBoldFlag) & CssItalic(PassedStyleStruct.HeaderFontItalicFlag) & "}")

            SBCSS.AppendLine(".girl {" & CssBold(PassedStyleStruct.TextFontBoldFlag) & CssItalic(PassedStyleStruct.TextFontItalicFlag) _
                             & "font-family:" & PassedStyleStruct.TextFontName & ",sans-serif; font-size:" & PassedStyleStruct.TextFontSize & "pt; color:" & HtmlColorStrFromColor(PassedStyleStruct.ColorGirl) & "; text-decoration:none; }")

            SBCSS.AppendLine(".couple {" & CssBold(PassedStyleStruct.TextFontBoldFlag) & CssItalic(PassedStyleStruct.TextFontItalicFlag) _
                             & "font-family:" & PassedStyleStruct.TextFontName & ",sans-serif; font-size:" & PassedStyleStruct.TextFontSize & "pt; color:" & HtmlColorStrFromColor(PassedStyleStruct.ColorCouple) & "; text-decoration:none; }")

            SBCSS.AppendLine(".square {font-family:" & PassedStyleStruct.NumberFontName & ",sans-serif; font-size:" & PassedStyleStruct.NumberFontSize & "pt; " & CssBold(PassedStyleStruct.NumberFontBoldFlag) & CssItalic(PassedStyleStruct.NumberFontItalicFlag) & "}")
            SBCSS.AppendLine(".delim {font-family:" & PassedStyleStruct.TextFontName & ",sans-serif; font-size:" & PassedStyleStruct.TextFontSize & "pt;}")

            SBCSS.AppendLine(".hspace {width:2px; background-color:white; border-top-width:0; border-bottom-width:0; }")
            SBCSS.AppendLine(".colbot {width:2px; color:" & HtmlColorStrFromColor(PassedStyleStruct.ColorHeaderForeground) & "; background-color:white; border-top-width:0; border-bottom-width:0; }")

            SBCSS.AppendLine(".colspacer {width:2px; padding:0px; line-height:0px; height:0px; background-color:white; border-top-width:0; border-bottom-width:0; }")
            SBCSS.AppendLine(".colsp2 {padding:0px; line-height:0px; height:0px;}")

            SBCSS.AppendLine(".footer {line-height:0px; color:" & HtmlColorStrFromColor(PassedStyleStruct.ColorHeaderForeground) & "; background-color:" & HtmlColorStrFromColor(PassedStyleStruct.ColorHeaderBackground) & "; font-size:0pt; }")

            ' These are the only rules that use ColorOne and ColorTwo, and they give the
            ' backgrounds the "one"/"two" placeholder classes resolve to.
            SBCSS.AppendLine(".one {background-color: " & HtmlColorStrFromColor(ColorOne) & ";}")
            SBCSS.AppendLine(".two {background-color: " & HtmlColorStrFromColor(ColorTwo) & ";}")


            SBCSS.AppendLine(".white {background-color: white;}")

            ' The stylesheet and the body HTML are kept separately in form fields, not just
            ' written into the browser.
            NameSaveStyleSheet = SBCSS.ToString
            NameSaveHtml = TipStringBuilder.ToString

            ' The page is put together as TopStr, stylesheet, MiddleStr, table HTML and BotStr, so
            ' those form strings must wrap the CSS and body correctly.
            WebBrowserName.Document.Write(TopStr & NameSaveStyleSheet & MiddleStr & NameSaveHtml & BotStr)

            ' Stopping and then starting the timer restarts its interval from now whenever the
            ' grid is redrawn.
            If RemoteAccessOnFlag Then
                TimerRemoteAccess.Stop()
                TimerRemoteAccess.Start()
            End If

        Catch ex As Exception
            ' Any exception in the build ends the method here, so the browser document is not
            ' written for that call.
            ExceptionMessage(ex, "")
        End Try

    End Sub

End Class
End Namespace
