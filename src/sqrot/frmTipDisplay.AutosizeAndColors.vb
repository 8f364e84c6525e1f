' Lets the tip display form edit dancers, couple names and roles, and keeps the rendered HTML page
' sized to its browser control. The active view is chosen by TipDisplayType: 2 means the Name
' browser, any other value means the Square browser. Edits write into the shared
' TipDataRec(TipToDisplay) and DancerInfoRec tables, then refresh in a fixed order: reload dancer
' info from the database, rebuild both grids, then redisplay. A fit check compares content size
' plus CONTENT_DELTA with the viewport and can shrink or grow the page through loops of MeMinus
' and MePlus. The fonts and colours of the comment and tip-number labels are written to the
' registry, and MeInitTopArea reads them back.
Option Strict Off
Option Explicit On

Imports sq1
Imports System.Convert
Imports sqcore

Namespace sqrot
Partial Friend Class frmTipDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the dancer edit dialog for the dancer at index IDancer and refreshes the display only
    ''' if the dialog reports a change. A dancer id of zero or below has no database record, so the
    ''' method returns without showing anything.
    ''' </summary>
    Private Sub MeEditDancerRotationDatabase(ByVal IDancer As Integer)
        Dim DancerIdX As Integer
        Dim Modified As Boolean
        Dim PartnerIdXOld As Integer
        Dim RotDancerRecX As DataStructuresX.RotDancerRecord

        Try
            DancerIdX = DancerInfoRec(IDancer).DancerId
            If DancerIdX <= 0 Then Exit Sub

            ' Reads this dancer's rotation record for the current rotation and keeps the partner
            ' id that was in effect before the edit.
            RotDancerRecX = DataStructuresX.RotDancerRecRead(1212, PassedRotationRec.RotationId, DancerIdX, 0)
            PartnerIdXOld = RotDancerRecX.PartnerId

            Dim FormX As New frmDancerTableItemEdit
            FormX.IsNewFlag = False
            FormX.DancerId = DancerIdX
            FormX.ShowDialog()
            ' ModifiedFlag is read before the dialog is disposed and released.
            Modified = FormX.ModifiedFlag
            FormX.Dispose()
            FormX = Nothing

            ' Couple names depend on dancer names, so they are rebuilt first; DancerInfoRec is
            ' then reloaded and both grids are rebuilt so that either view is current, and only
            ' then is the active view redrawn.
            If Modified = True Then
                DataStructuresX.GlobalUpdateCoupleNames()
                FormRotation.UpdateDancerInfoRecFromDatabase(False)
                PopulateSquareGrid(PassedTipDisplayRec.Square)
                PopulateNameGrid(PassedTipDisplayRec.Name)

                DoDisplay(TipDisplayType)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Lists each dancer in the current tip who has role 1 and is not with their desired partner,
    ''' lets the user pick one pair, and swaps the roles of that pair. ScannerDropPush is matched by
    ''' ScannerDropPop on each exit: the two early returns and the final call, which the Catch also
    ''' falls through to.
    ''' </summary>
    Private Sub MeSwapRolesInACouple()
        Dim DancerFemale As Integer
        Dim DancerMale As Integer
        Dim FlagOK As Boolean
        Dim SelectOK As Boolean
        Dim IDancer As Integer
        Dim NSqStrings As Integer
        Dim IPerson1() As Integer
        Dim IPerson2() As Integer
        Dim PairIndex As Integer
        Dim SqStrings() As String
        Dim Str As String

        ScannerDropPush()

        Try
            NSqStrings = 0
            ' The arrays are used from index 1, and index 0 is left empty. Each dancer adds at
            ' most one entry, so NumberOfDancers slots are always enough.
            ReDim IPerson1(NumberOfDancers)
            ReDim IPerson2(NumberOfDancers)
            ReDim SqStrings(NumberOfDancers)
            For IDancer = 1 To NumberOfDancers
                ' The empty branch skips dancers who are not in a set this tip (SetNumber of zero
                ' or below).
                If NameTipRec(IDancer, TipToDisplay).SetNumber <= 0 Then
                ElseIf TipDataRec(TipToDisplay).RoleThisTip(IDancer) = 1 Then
                    FlagOK = False
                    DancerFemale = TipDataRec(TipToDisplay).PartnerIdThisTip(IDancer)
                    ' FlagOK becomes True only for a positive partner id that equals
                    ' DesiredPartnerId. With no partner (id 0), FlagOK stays False and the dancer
                    ' is still listed.
                    If DancerFemale > 0 Then FlagOK = DancerFemale = DancerInfoRec(IDancer).DesiredPartnerId
                    If FlagOK = False Then
                        ' PartnerIdThisTip holds a dancer id, not an index, so it is converted
                        ' before it is used with DancerInfoRec.
                        DancerMale = DancerIdToDancerIndex(DancerFemale)
                        NSqStrings = NSqStrings + 1
                        IPerson1(NSqStrings) = IDancer
                        IPerson2(NSqStrings) = DancerMale
                        ' Each entry has the form "index:name1:name2", which matches the three
                        ' columns "Index:Boy:Girl". The leading number is what ValInt32 turns back
                        ' into PairIndex, so "3:..." selects IPerson1(3) and IPerson2(3).
                        SqStrings(NSqStrings) = NSqStrings & ":" & DancerInfoRec(IDancer).LongName & ":" & DancerInfoRec(DancerMale).LongName
                    End If
                End If
            Next IDancer

            If NSqStrings <= 0 Then
                MyMsgBox2OwnerNoReturn(Me, "All are paired with desired partner", MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                ScannerDropPop() : Exit Sub
            End If

            Str = ""
            CollectionSelectItemFromStringArray("Select a Couple to swap roles", SqStrings, 1, NSqStrings, "Index:Boy:Girl", Str, SelectOK, MMB2.ME, 2139, 0, "")
            If SelectOK = False Then ScannerDropPop() : Exit Sub

            PairIndex = ValInt32(Str)

            ' The listed dancer had role 1 and now gets 2, and the partner gets 1. UpdateAfterEdit
            ' then redraws the display with the new roles.
            TipDataRec(TipToDisplay).RoleThisTip(IPerson1(PairIndex)) = 2
            TipDataRec(TipToDisplay).RoleThisTip(IPerson2(PairIndex)) = 1

            UpdateAfterEdit()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        ScannerDropPop()
    End Sub

    ''' <summary>
    ''' Measures content and viewport in the active browser. If either dimension lacks the
    ''' CONTENT_DELTA margin, offers to resize, to paginate, or to leave it to the user.
    ''' </summary>
    Private Sub MeCheckHtmlPageFits()
        Dim ContentHeight As Integer
        Dim ContentWidth As Integer
        Dim Msg As String
        Dim MsgTitle As String
        Dim ViewportHeight As Integer
        Dim ViewportWidth As Integer
        Dim WinType As String

        Try

            Select Case TipDisplayType
                Case 2
                    WinType = "Name"
                    WebBrowserGetHeightInfo(WebBrowserName, ContentHeight, ViewportHeight)
                    WebBrowserGetWidthInfo(WebBrowserName, ContentWidth, ViewportWidth)
                Case Else
                    WinType = "Square"
                    WebBrowserGetHeightInfo(WebBrowserSquare, ContentHeight, ViewportHeight)
                    WebBrowserGetWidthInfo(WebBrowserSquare, ContentWidth, ViewportWidth)
            End Select

            If False Then
                Msg = "Viewport W,H = " & ViewportWidth & "," & ViewportHeight & vbCrLf & "Content W,H = " & ContentWidth & ", " & ContentHeight
                MsgTitle = "VDC Debug"
                MyMsgBox2OwnerNoReturn(Me, Msg, MsgBoxStyle.Exclamation, MsgTitle, MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
            End If

            ' The content plus CONTENT_DELTA must fit in the viewport. For example, viewport 600
            ' and content 600 counts as too small whenever CONTENT_DELTA is positive, since 600 <
            ' 600 + CONTENT_DELTA. Height and width are tested separately, and failing either one
            ' triggers the prompt.
            If ViewportHeight < (ContentHeight + CONTENT_DELTA) Or ViewportWidth < (ContentWidth + CONTENT_DELTA) Then
                ' The form is made visible before the dialog so the prompt has a shown owner.
                Visible = True
                Msg = "Rotation data does not fit in window."
                If False Then
                    Msg = Msg & vbCrLf & vbCrLf
                    If WindowState <> FormWindowState.Maximized Then
                        Msg = Msg & "Resize the window, or use controls" & vbCrLf
                    Else
                        Msg = Msg & "Press 'Resize automatically', or use controls "
                    End If
                    Msg = Msg & "in upper right to fix the issue."
                End If

                Const NPOSSIBLE As Integer = 3
                ' Answers is used from 1 to 3, and index 0 is left empty.
                Dim Answers(NPOSSIBLE) As String
                Answers(1) = "Resize automatically"
                Answers(2) = "Paginate automatically"
                Answers(3) = "Manually fix the issue" & vbCrLf & "via controls in upper right"
                Dim DefaultAnswer As Integer = 3

                ' DefaultAnswer goes in as the preselected choice 3 and is read afterwards as the
                ' button chosen. Choice 3 matches no case below, so it changes nothing.
                ButtonBox(Me, "Window too small - by " & WinType,
Msg, NPOSSIBLE, Answers, DefaultAnswer, MyMsgBox2X.MMB2.CUSTOM, 848, 64)
                Select Case DefaultAnswer
                    Case 1
                        AutosizeMinus()
                    Case 2
                        ' Pagination is switched on first because AfterPageChange needs the flag
                        ' set to lay out pages.
                        PaginationActiveFlag = True
                        AfterPageChange(True)
                End Select

            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try
    End Sub

    ''' <summary>
    ''' Shrinks the active page one MeMinus step at a time, measuring after each step, until both
    ''' dimensions fit with the CONTENT_DELTA margin. MeMinus always runs at least once, even when
    ''' the page already fits.
    ''' </summary>
    Private Sub AutosizeMinus()
        ' just like AutosizePlus except the opposite

        Dim ContentHeight As Integer
        Dim ContentWidth As Integer
        Dim Count As Integer
        Dim FlagOK As Boolean
        Dim ViewportHeight As Integer
        Dim ViewportWidth As Integer
        Dim WinType As String

        Try

            Select Case TipDisplayType
                Case 2
                    WinType = "Name"
                Case Else
                    WinType = "Square"
            End Select

            FlagOK = True
            Count = 0
            Do While FlagOK = True
                Count = Count + 1
                Select Case TipDisplayType
                    Case 2
                        MeMinus()
                        WebBrowserGetHeightInfo(WebBrowserName, ContentHeight, ViewportHeight)
                        WebBrowserGetWidthInfo(WebBrowserName, ContentWidth, ViewportWidth)
                    Case Else
                        MeMinus()
                        WebBrowserGetHeightInfo(WebBrowserSquare, ContentHeight, ViewportHeight)
                        WebBrowserGetWidthInfo(WebBrowserSquare, ContentWidth, ViewportWidth)
                End Select

                ' VB Or evaluates both sides; either dimension that still overflows keeps the loop
                ' going.
                FlagOK = ViewportHeight < ContentHeight + CONTENT_DELTA Or ViewportWidth < ContentWidth + CONTENT_DELTA
                ' Count reaches 16 on the sixteenth pass, so at most 16 MeMinus steps run. This
                ' ends the loop even when shrinking never makes the page fit.
                If Count > 15 Then FlagOK = False
            Loop

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the largest size that fits. It first shrinks until the page fits, then steps up with
    ''' MePlus until a step overflows, then backs off one step with MeMinus.
    ''' </summary>
    Private Sub AutosizePlus()
        Dim ContentHeight As Integer
        Dim ContentWidth As Integer
        Dim Count As Integer
        Dim FlagOK As Boolean
        Dim ViewportHeight As Integer
        Dim ViewportWidth As Integer
        Dim WinType As String

        'ALGORITHM:  KEEP +'ing UNTIL SUMMARY!=OK, THEN - ONE, RETURN

        Try
            ' Starting from a fitting state means the grow loop below begins at a size known to
            ' fit.
            Call AutosizeMinus()
            Select Case TipDisplayType
                Case 2
                    WinType = "Name"
                Case Else
                    WinType = "Square"
            End Select
            FlagOK = True
            Count = 0
            Do While FlagOK = True
                Count = Count + 1
                Select Case TipDisplayType
                    Case 2
                        MePlus()
                        WebBrowserGetHeightInfo(WebBrowserName, ContentHeight, ViewportHeight)
                        WebBrowserGetWidthInfo(WebBrowserName, ContentWidth, ViewportWidth)
                    Case Else
                        MePlus()
                        WebBrowserGetHeightInfo(WebBrowserSquare, ContentHeight, ViewportHeight)
                        WebBrowserGetWidthInfo(WebBrowserSquare, ContentWidth, ViewportWidth)
                End Select
                ' Growth continues only while both dimensions still fit. For example, fits, then
                ' plus fits, then plus overflows: the loop stops and the final MeMinus returns to
                ' the last size that fitted.
                FlagOK = ViewportHeight >= ContentHeight + CONTENT_DELTA And ViewportWidth >= ContentWidth + CONTENT_DELTA
                ' If 16 steps still fit, the loop ends anyway, and the final MeMinus leaves the
                ' page one step below the last measured size.
                If Count > 15 Then FlagOK = False
            Loop

            MeMinus()


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub TimerCheckHeight_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles TimerCheckHeight.Tick

        '7/9/2005

        'This routine tests if the page does not fit.


        If TimerCheckHeightSemphore < 2 Then
            'not initialized
            Exit Sub
        End If
        ' The timer is stopped before the check so further ticks cannot re-enter while the modal
        ' fit prompt is open. Each start of the timer yields one check.
        TimerCheckHeight.Stop()
        MeCheckHtmlPageFits()

        ApplicationSetFocus("")

    End Sub

    ''' <summary>
    ''' Completes the roles of two partners in the current tip (1 and 2 as the case labels mark, 3
    ''' handled as undefined). A known role on one side gives the opposite role to the other side
    ''' only when that side is exactly 3. When neither side is 1 or 2, IDancer's PreferredRole
    ''' decides first, then IPartner's, and otherwise IDancer takes 1. For example, both 3, dancer
    ''' preference 0 and partner preference 2: the partner gets 2 and the dancer gets 1.
    ''' </summary>
    Private Sub MeAssignBoyGirl(ByVal IDancer As Integer, ByVal IPartner As Integer)
        Try
            With TipDataRec(TipToDisplay)
                Select Case .RoleThisTip(IDancer)
                    Case 1      'MALE
                        'Is IPartner also defined?
                        If .RoleThisTip(IPartner) = 3 Then .RoleThisTip(IPartner) = 2
                    Case 2      'FEMALE
                        If .RoleThisTip(IPartner) = 3 Then .RoleThisTip(IPartner) = 1
                    Case Else   'UNDEFINED - try partner
                        Select Case .RoleThisTip(IPartner)
                            Case 1      'MALE
                                If .RoleThisTip(IDancer) = 3 Then .RoleThisTip(IDancer) = 2
                            Case 2      'FEMALE
                                If .RoleThisTip(IDancer) = 3 Then .RoleThisTip(IDancer) = 1
                            Case Else   'UNDEFINED
                                Select Case DancerInfoRec(IDancer).PreferredRole
                                    Case 1
                                        .RoleThisTip(IDancer) = 1
                                        .RoleThisTip(IPartner) = 2
                                    Case 2
                                        .RoleThisTip(IDancer) = 2
                                        .RoleThisTip(IPartner) = 1
                                    Case Else
                                        Select Case DancerInfoRec(IPartner).PreferredRole
                                            Case 1
                                                .RoleThisTip(IPartner) = 1
                                                .RoleThisTip(IDancer) = 2
                                            Case 2
                                                .RoleThisTip(IPartner) = 2
                                                .RoleThisTip(IDancer) = 1
                                            Case Else
                                                .RoleThisTip(IDancer) = 1
                                                .RoleThisTip(IPartner) = 2
                                        End Select
                                End Select
                        End Select
                End Select
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Seeds the font dialog with the comment label's current font. On OK it applies the new font,
    ''' re-lays out the form with MeResize because the label size can change, and saves name, size,
    ''' bold and italic under the keys MeInitTopArea reads. Cancel leaves the label and the registry
    ''' as they were.
    ''' </summary>
    Private Sub MeCommentFont()

        Dim Bold As Boolean
        Dim FFont As System.Drawing.Font
        Dim FontName As String
        Dim FontSize As Single
        Dim Italic As Boolean
        Dim OkCancel As Boolean

        Try
            FFont = lblComment.Font
            FontName = FFont.Name
            FontSize = FFont.Size
            Bold = FFont.Bold
            Italic = FFont.Italic
            FontDialogWithBoldAndItalic(FontName, FontSize, Bold, Italic, OkCancel, 64)
            If OkCancel = True Then
                FFont = FontChangeNameSizeBoldItalic(FFont, FontName, FontSize, Bold, Italic)
                lblComment.Font = FFont
                Call MeResize()
                RegistryWriteString(REG_COMMENT_AT_TOP_FONT_NAME, FontName)
                RegistryWriteSingle(REG_COMMENT_AT_TOP_FONT_SIZE, FontSize)
                RegistryWriteBoolean(REG_COMMENT_AT_TOP_FONT_BOLD, Bold)
                RegistryWriteBoolean(REG_COMMENT_AT_TOP_FONT_ITALIC, Italic)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Restores the tip-number and comment labels from the registry. Defaults are black on white,
    ''' 12 point bold for the tip number and WindowText on transparent, 10 point regular for the
    ''' comment.
    ''' </summary>
    Private Sub MeInitTopArea()
        Dim Bold As Boolean
        Dim FName As String
        Dim FSize As Single
        Dim Italic As Boolean

        Try
            With lblTipNumber
                .ForeColor = RegistryReadColor(REG_TIP_N_FORE_COLOR, System.Drawing.Color.Black)
                .BackColor = RegistryReadColor(REG_TIP_N_BACK_COLOR, System.Drawing.Color.White)
                FName = RegistryReadString(REG_TIP_N_FONT_NAME, "Microsoft Sans Serif")
                FSize = RegistryReadSingle(REG_TIP_N_FONT_SIZE, 12)
                Bold = RegistryReadBoolean(REG_TIP_N_FONT_BOLD, True)
                Italic = RegistryReadBoolean(REG_TIP_N_FONT_ITALIC, False)
                .Font = FontChangeNameSizeBoldItalic(.Font, FName, FSize, Bold, Italic)
                ' lblTipType takes the same font as lblTipNumber.
                lblTipType.Font = .Font
            End With
            With lblComment
                .ForeColor = RegistryReadColor(REG_COMMENT_AT_TOP_FORE_COLOR, System.Drawing.SystemColors.WindowText)
                .BackColor = RegistryReadColor(REG_COMMENT_AT_TOP_BACK_COLOR, System.Drawing.Color.Transparent)
                FName = RegistryReadString(REG_COMMENT_AT_TOP_FONT_NAME, "Microsoft Sans Serif")
                FSize = RegistryReadSingle(REG_COMMENT_AT_TOP_FONT_SIZE, 10)
                Bold = RegistryReadBoolean(REG_COMMENT_AT_TOP_FONT_BOLD, False)
                Italic = RegistryReadBoolean(REG_COMMENT_AT_TOP_FONT_ITALIC, False)
                .Font = FontChangeNameSizeBoldItalic(.Font, FName, FSize, Bold, Italic)
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Whatever colour CColor holds after the dialog is applied and saved; no separate OK result is
    ''' checked here.
    ''' </summary>
    Private Sub MeCommentForeColor()
        Dim CColor As System.Drawing.Color

        Try
            CColor = lblComment.ForeColor
            ColorDialogWithTitle(CColor, "Comment Fore Color", True)
            lblComment.ForeColor = CColor
            RegistryWriteColor(REG_COMMENT_AT_TOP_FORE_COLOR, CColor)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as MeCommentForeColor, but for the comment back colour and its registry key.
    ''' </summary>
    Private Sub MeCommentBackColor()
        Dim CColor As System.Drawing.Color
        Try
            CColor = lblComment.BackColor
            ColorDialogWithTitle(CColor, "Comment Back Color", True)
            lblComment.BackColor = CColor
            RegistryWriteColor(REG_COMMENT_AT_TOP_BACK_COLOR, CColor)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' The popup menu and the main menu items call the same routines, so both paths apply and save
    ''' the same settings.
    ''' </summary>
    Private Sub mnuPopupCommentText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupCommentText.Click
        MeCommentText()
    End Sub

    Private Sub mnuPopupCommentColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupCommentForeColor.Click
        MeCommentForeColor()
    End Sub

    Private Sub mnuPopupCommentFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupCommentFont.Click
        MeCommentFont()
    End Sub

    ''' <summary>
    ''' Flips short names for the Name grid, saves the whole display record, rebuilds the display,
    ''' and runs the fit check again because name length changes the page width.
    ''' </summary>
    Private Sub mnuUseShortNamesNameGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUseShortNamesNameGrid.Click
        PassedTipDisplayRec.Name.UseShortNamesFlag = Not PassedTipDisplayRec.Name.UseShortNamesFlag
        TipDisplayRecWrite(PassedTipDisplayRec)
        TipDisplayInit()
        MeCheckHtmlPageFits()
    End Sub

    ''' <summary>
    ''' Same steps as the Name grid toggle, applied to the Square grid settings.
    ''' </summary>
    Private Sub mnuUseShortNamesSquareGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUseShortNamesSquareGrid.Click
        PassedTipDisplayRec.Square.UseShortNamesFlag = Not PassedTipDisplayRec.Square.UseShortNamesFlag
        TipDisplayRecWrite(PassedTipDisplayRec)
        TipDisplayInit()
        MeCheckHtmlPageFits()
    End Sub

    Private Sub ToolbarFullHeight_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarFullHeight.ItemClicked
        ' The Static flag ignores clicks that arrive while one is still being handled. It is
        ' cleared after the Try so that an exception does not leave it set.
        Static AlreadyProcessingToolbarHeight As Boolean = False
        Dim J As Double

        If AlreadyProcessingToolbarHeight = True Then Exit Sub

        AlreadyProcessingToolbarHeight = True

        Try

            ' Val turns the clicked item's Tag into a number. A Tag that matches none of the five
            ' compared entries does nothing.
            J = Val(e.ClickedItem.Tag)

            If J = TD(0) Then
                DisplayToggle()
            ElseIf J = TD(1) Then
                HtmlCustomize()
            ElseIf J = TD(2) Then
                TipDispGenerateNextTip(0)
            ElseIf J = TD(3) Then
                MeTipNextOpen()
            ElseIf J = TD(4) Then
                HelpDatabase.ShowUniqueId(80, 0)
            End If


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        AlreadyProcessingToolbarHeight = False
    End Sub

    Private Sub mnuPopupCommentBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupCommentBackColor.Click
        MeCommentBackColor()
    End Sub

    ''' <summary>
    ''' The menu item and the button both run the full shrink then grow search.
    ''' </summary>
    Private Sub mnuAutosizePlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoResize.Click
        AutosizePlus()

    End Sub

    Private Sub cmdAutoResize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutoResize.Click
        AutosizePlus()

    End Sub

    Private Sub mnuCommentText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommentText.Click
        MeCommentText()
    End Sub

    Private Sub mnuCommentForeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommentForeColor.Click
        MeCommentForeColor()
    End Sub

    Private Sub mnuCommentBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommentBackColor.Click
        MeCommentBackColor()
    End Sub

    Private Sub mnuCommentFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommentFont.Click
        MeCommentFont()
    End Sub

    Private Sub mnuTipNFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTipNFont.Click
        MeTipNFont()
    End Sub

    Private Sub mnuTipNForeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTipNForeColor.Click
        MeTipNForeColor()
    End Sub

    Private Sub mnuTipNBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTipNBackColor.Click
        MeTipNBackColor()
    End Sub

    ''' <summary>
    ''' Same flow as the comment colour routines, applied to lblTipNumber and the REG_TIP_N keys.
    ''' </summary>
    Private Sub MeTipNForeColor()
        Dim Color1 As System.Drawing.Color

        Try
            With lblTipNumber
                Color1 = .ForeColor
                ColorDialogWithTitle(Color1, "Tip N Fore Color", True)
                .ForeColor = Color1
                RegistryWriteColor(REG_TIP_N_FORE_COLOR, Color1)
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeTipNBackColor()
        Dim Color1 As System.Drawing.Color

        Try
            With lblTipNumber
                Color1 = .BackColor
                ColorDialogWithTitle(Color1, "Tip N Back Color", True)
                .BackColor = Color1
                RegistryWriteColor(REG_TIP_N_BACK_COLOR, Color1)
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors MeCommentFont for lblTipNumber, saving to the REG_TIP_N font keys.
    ''' </summary>
    Private Sub MeTipNFont()
        Dim Bold As Boolean
        Dim FFont As System.Drawing.Font
        Dim FontName As String
        Dim FontSize As Single
        Dim Italic As Boolean
        Dim OkCancel As Boolean

        Try
            FFont = lblTipNumber.Font
            FontName = FFont.Name
            FontSize = FFont.Size
            Bold = FFont.Bold
            Italic = FFont.Italic
            FontDialogWithBoldAndItalic(FontName, FontSize, Bold, Italic, OkCancel, 64)
            If OkCancel = True Then
                FFont = FontChangeNameSizeBoldItalic(FFont, FontName, FontSize, Bold, Italic)
                lblTipNumber.Font = FFont
                Call MeResize()
                RegistryWriteString(REG_TIP_N_FONT_NAME, FontName)
                RegistryWriteSingle(REG_TIP_N_FONT_SIZE, FontSize)
                RegistryWriteBoolean(REG_TIP_N_FONT_BOLD, Bold)
                RegistryWriteBoolean(REG_TIP_N_FONT_ITALIC, Italic)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuTIpNForeColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTIpNForeColor2.Click
        MeTipNForeColor()
    End Sub

    Private Sub mnuTipNBackColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTipNBackColor2.Click
        MeTipNBackColor()
    End Sub

    Private Sub mnuTIpNFont2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTIpNFont2.Click
        MeTipNFont()
    End Sub

    ''' <summary>
    ''' Hides the menu items for opening, regenerating, undoing and changing tips, plus protect and
    ''' swap, and a set of toolbar entries.
    ''' </summary>
    Private Sub SlaveHideFunctionality()
        Try

            mnuNextTipOpen.Visible = False
            mnuRegenerateLastTip.Visible = False
            mnuUndoLastTip.Visible = False
            mnuDashReg.Visible = False
            mnuTipChangeSpecific.Visible = False
            mnuDashIIQQ.Visible = False
            mnuTipChangeFirst.Visible = False
            mnuTipChangePrevious.Visible = False
            mnuTipChangeNext.Visible = False
            mnuTipChangeLast.Visible = False
            mnuDahsII.Visible = False
            mnuProtect.Visible = False
            mnuDashIEW.Visible = False
            mnuSwap.Visible = False

            TbButtonSetVisible(Toolbar1, TB(2), False)
            TbButtonSetVisible(Toolbar1, TB(3), False)
            ' Each "+ 1" call also hides the entry one position after the TB entry it follows.
            TbButtonSetVisible(Toolbar1, TB(3) + 1, False)
            TbButtonSetVisible(Toolbar1, TB(4), False)
            TbButtonSetVisible(Toolbar1, TB(4) + 1, False)
            TbButtonSetVisible(Toolbar1, TB(5), False)
            TbButtonSetVisible(Toolbar1, TB(6), False)
            TbButtonSetVisible(Toolbar1, TB(7), False)
            TbButtonSetVisible(Toolbar1, TB(8), False)
            TbButtonSetVisible(Toolbar1, TB(8) + 1, False)
            TbButtonSetVisible(Toolbar1, TB(14), False)
            TbButtonSetVisible(Toolbar1, TB(14) + 1, False)
            TbButtonSetVisible(Toolbar1, TB(13), False)
            TbButtonSetVisible(Toolbar1, TB(13) + 1, False)
            TbButtonSetVisible(Toolbar1, TB(9), False)
            TbButtonSetVisible(Toolbar1, TB(10), False)
            TbButtonSetVisible(Toolbar1, TB(11), False)
            TbButtonSetVisible(Toolbar1, TB(12), False)
            TbButtonSetVisible(Toolbar1, TB(12) + 1, False)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuEditCoupleName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCoupleName.Click
        MeEditCoupleName()
    End Sub

    ''' <summary>
    ''' Edits the name of the couple formed by PopupDancerOne and PopupDancerTwo, which are dancer
    ''' indexes converted here to ids. On OK it refreshes in the same order as
    ''' MeEditDancerRotationDatabase.
    ''' </summary>
    Private Sub MeEditCoupleName()
        Dim DancerId1 As Integer
        Dim DancerId2 As Integer
        Dim OKCancel As Boolean

        Try
            DancerId1 = DancerInfoRec(PopupDancerOne).DancerId
            DancerId2 = DancerInfoRec(PopupDancerTwo).DancerId
            FormRotation.CoupleNameEditTwo(DancerId1, DancerId2, OKCancel)
            If OKCancel = True Then
                GlobalUpdateCoupleNames()
                FormRotation.UpdateDancerInfoRecFromDatabase(False)
                PopulateSquareGrid(PassedTipDisplayRec.Square)
                PopulateNameGrid(PassedTipDisplayRec.Name)
                DoDisplay(TipDisplayType)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every size change but prompts only when the window is maximized. It is ignored while
    ''' LoadIpFlag is True.
    ''' </summary>
    Private Sub Me_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Dim MsgBox2y As Integer
        Dim MsgText As String

        If LoadIpFlag = True Then Exit Sub

        Try

            If WindowState = FormWindowState.Maximized Then
                MsgText = "Resize automatically?"
                ' DefaultButton2 makes No the default, so only an explicit Yes runs AutosizePlus.
                MsgBox2y = MyMsgBox2Owner(Me, MsgText, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Window Maximized", MyMsgBox2X.MMB2.NONE, 8704, 0, 0, "", "", "")
                If MsgBox2y <> MsgBoxResult.Yes Then Exit Sub

                AutosizePlus()
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
End Class
End Namespace
