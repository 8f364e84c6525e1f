' Runs the tip display form's menu commands, its plus/minus stepping, its dancer popup menu and
' its remote upload of the grids. Clicks on dancer links in either web browser are cancelled in
' Navigating, which stores the chosen dancer indexes in PopupDancerOne and PopupDancerTwo; the
' popup items then pass those indexes to the statistics and edit routines. Edits persist their
' data, rebuild the square and name grids, and redraw the display. The remote update writes each
' grid to a temporary HTML file, uploads it and deletes it. Most handlers read shared form state
' such as TipToDisplay, NumberOfTips, DancerInfoRec, PassedRotationRec and ProtectedFlag.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Math

Namespace sqrot
Partial Friend Class frmTipDisplay
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Steps the combo boxes of whichever panel is showing one entry back. Square view moves its
    ''' two boxes; name view moves its three.
    ''' </summary>
    Private Sub MeMinus()
        ' A Static local keeps its value between calls on this form. It makes a call that arrives
        ' while one is running (for example, from a combo box change event) return at once.
        Static IsMinusFlag As Boolean = False
        If IsMinusFlag = True Then Exit Sub
        IsMinusFlag = True
        Try
            If PanelSquare.Visible = True Then
                ComboBoxRoutX.ComboBoxNavigate(ComboBoxSquareName, -1)
                ComboBoxRoutX.ComboBoxNavigate(ComboBoxSquareHeader, -1)
            Else
                ComboBoxRoutX.ComboBoxNavigate(ComboBoxNameName, -1)
                ComboBoxRoutX.ComboBoxNavigate(ComboBoxNameSquare, -1)
                ComboBoxRoutX.ComboBoxNavigate(ComboBoxNameHeader, -1)
            End If

        Catch ex As Exception
            ' Errors are reported here rather than thrown, so the flag below is still cleared and
            ' later calls are not blocked.
            Call ExceptionMessage(ex, "")
        End Try
        IsMinusFlag = False
    End Sub
    Private Sub cmdPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlus.Click
        Call MePlus()
    End Sub
    ''' <summary>
    ''' Mirror of MeMinus: moves the same combo boxes one entry forward, with its own reentry guard.
    ''' </summary>
    Private Sub MePlus()
        Static IsPlusFlag As Boolean = False
        If IsPlusFlag = True Then Exit Sub
        IsPlusFlag = True
        Try
            If PanelSquare.Visible = True Then
                ComboBoxRoutX.ComboBoxNavigate(ComboBoxSquareName, +1)
                ComboBoxRoutX.ComboBoxNavigate(ComboBoxSquareHeader, +1)
            Else
                ComboBoxRoutX.ComboBoxNavigate(ComboBoxNameName, +1)
                ComboBoxRoutX.ComboBoxNavigate(ComboBoxNameSquare, +1)
                ComboBoxRoutX.ComboBoxNavigate(ComboBoxNameHeader, +1)
            End If
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        IsPlusFlag = False
    End Sub
    Private Sub Me_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        ' Focus changes only update this shared flag; other code reads it.
        TipDisplayHasFocusFlag = False
    End Sub
    Private Sub Me_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        TipDisplayHasFocusFlag = True
    End Sub

    Private Sub TimerControlQ_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerControlQ.Tick
        ' The timer is stopped first so that it closes the form once and does not tick again.
        TimerControlQ.Stop()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Flips the mode and applies it at once, so calling it twice returns the form to its original
    ''' layout.
    ''' </summary>
    Private Sub ToggleFullHeightMode()
        FullHeightFlag = Not FullHeightFlag
        Call UpdateFullHeightMode()
    End Sub
    Private Sub UpdateFullHeightMode()
        Try
            ' Full height mode hides the toolbar, menu and title bar and shows a help label in
            ' their place. The content is then redrawn and resized to fill the space that was
            ' freed.
            Toolbar1.Visible = Not FullHeightFlag
            MainMenu1.Visible = Not FullHeightFlag
            lblHelpFullHeight.Visible = FullHeightFlag
            WindowTitleBarShow(Me, Not FullHeightFlag)
            Me.BringToFront()
            UpdateTipDisplay()
            MeResize()
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdToggleFullHeightMode_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdToggleFullHeightMode.Click
        Call ToggleFullHeightMode()
    End Sub


    Private Sub mnuHelpTipDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpTipDisplay.Click
        HelpDatabase.ShowUniqueId(80, 0)
    End Sub

    Private Sub mnuViewDancerData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewDancerData.Click
        MeViewDancerData()
    End Sub

    ''' <summary>
    ''' Builds one colon-separated row per dancer for the current tip and shows the rows in a
    ''' selection list whose column names come from Tag. Each row holds index, name, status or set,
    ''' role, preferred role, partner, desired partner and the single flag, in the same order as
    ''' Tag.
    ''' </summary>
    Private Sub MeViewDancerData()
        Try
            Dim Tag As String = "Index:Name:Square:Role This Tip:Preferred Role:Partner This Tip:Desired Partner:OK/w Single"
            ' Indexes run from 1 to NumberOfDancers, so element 0 is never filled.
            Dim Item(NumberOfDancers) As String
            Dim IDancer As Integer, IPartner As Integer
            Dim SetNumber As Integer
            Dim DancerName As String, DancerNumber As String, DancerString As String, PreferredString As String, PartnerName As String, DesiredPartnerName As String
            Dim RoleString As String
            Dim Response As String
            For IDancer = 1 To NumberOfDancers
                SetNumber = NameTipRec(IDancer, TipToDisplay).SetNumber
                DancerNumber = IDancer.ToString()
                DancerName = DancerInfoRec(IDancer).LongName
                ' Dancers who can take either role show their preference with an "Any" prefix.
                ' Other dancers show only their preferred role.
                If DancerInfoRec(IDancer).Role = ROLE_ANY Then
                    If DancerInfoRec(IDancer).PreferredRole = ROLE_ANY Then
                        PreferredString = "Any - no pref"
                    Else
                        PreferredString = "Any - pref " & RoleStr(DancerInfoRec(IDancer).PreferredRole)
                    End If
                Else
                    PreferredString = RoleStr(DancerInfoRec(IDancer).PreferredRole)
                End If
                ' These set numbers get their text from StatusStr and leave role and partner
                ' blank. The remaining values, including -1, are handled in the Else branch.
                If SetNumber = -2 Or SetNumber = -7 Or SetNumber = -6 Or SetNumber = 0 Then
                    DancerString = StatusStr(SetNumber)
                    RoleString = "" : PartnerName = ""
                Else
                    ' -5 shows the user's sit-out-by-request text, or "Out" if that text is blank.
                    ' Other values of 0 or below show "Out", and a positive set number is padded
                    ' to width 3, so set 7 becomes "  7".
                    Select Case SetNumber
                        Case -5
                            DancerString = RequestedOutStr
                            If DancerString.Trim.Length <= 0 Then DancerString = "Out"
                        Case Is <= 0
                            DancerString = "Out"
                        Case Else
                            DancerString = (SetNumber.ToString()).PadLeft(3)
                    End Select
                    If SetNumber <= 0 Then
                        RoleString = ""
                    Else
                        RoleString = RoleStr(TipDataRec(TipToDisplay).RoleThisTip(IDancer))
                    End If
                    IPartner = DancerIdToDancerIndex(TipDataRec(TipToDisplay).PartnerIdThisTip(IDancer))
                    ' A missing partner is flagged only when the dancer is actually placed in a
                    ' set, so a sitting-out dancer does not show a warning.
                    If IPartner <= 0 Then
                        If SetNumber <= 0 Then
                            PartnerName = ""
                        Else
                            PartnerName = "NO PARTNER!"
                        End If
                    Else
                        PartnerName = CleanName(DancerInfoRec(IPartner).LongName)
                    End If
                End If
                IPartner = DancerIdToDancerIndex(DancerInfoRec(IDancer).DesiredPartnerId)
                If IPartner <= 0 Then
                    DesiredPartnerName = ""
                Else
                    DesiredPartnerName = CleanName(DancerInfoRec(IPartner).LongName)
                    ' Adds a note with the desired partner's status for this tip. For example, a
                    ' set number of -6 adds " - Star", and a positive set number adds nothing.
                    Select Case NameTipRec(IPartner, TipToDisplay).SetNumber
                        Case -7, -2
                            DesiredPartnerName = DesiredPartnerName & " - Absent"
                        Case -1
                            DesiredPartnerName = DesiredPartnerName & " - Out"
                        Case -5
                            DesiredPartnerName = DesiredPartnerName & " - " & RequestedOutStr
                        Case -6
                            DesiredPartnerName = DesiredPartnerName & " - Star"
                        Case 0
                            DesiredPartnerName = DesiredPartnerName & " - Zero"
                    End Select
                End If
                Response = Y_Or_N.BooleanToStrYesOrEmpty(DancerInfoRec(IDancer).OkWithSingleFlag)
                Item(IDancer) = DancerNumber & ":" & _
                                 DancerName & ":" & _
                                 DancerString & ":" & _
                                 RoleString & ":" & _
                                         PreferredString & ":" & _
                                         PartnerName & ":" & _
                                         DesiredPartnerName & ":" & _
                                         Response
            Next IDancer
            ' The temporary display is hidden while the modal list is open and shown again
            ' afterwards.
            QrTempShow(False)
            Dim SearchString As String = String.Empty
            Dim RowOfTextFlag As Boolean
            ' The title shows the tip number including the rotation offset. For example, an offset
            ' of 10 and tip 3 gives "Tip 13".
            CollectionSelectItemFromStringArray("Dancer Data -- Tip " & (PassedRotationRec.TipOffset + TipToDisplay), Item, 1, NumberOfDancers, Tag, SearchString, RowOfTextFlag, MMB2.NONE, 3097, 0, "")
            QrTempShow(True)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Function StyleFromRole(ByVal Role As Integer) As String
        ' Any role other than boy or girl, including ROLE_ANY, maps to "couple".
        Select Case Role
            Case ROLE_BOY : Return "boy"
            Case ROLE_GIRL : Return "girl"
            Case Else : Return "couple"
        End Select
    End Function
    Private Sub WebBrowserName_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowserName.Navigating
        Call Navigating(e)
    End Sub


    Private Sub WebBrowserSquare_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowserSquare.Navigating
        Call Navigating(e)
    End Sub

    ''' <summary>
    ''' Shared handler for both grid browsers. Page loads whose URL contains ".html" go ahead; any
    ''' other navigation is a click on a dancer link, so it is cancelled and turned into a popup
    ''' menu.
    ''' </summary>
    Private Sub Navigating(ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs)
        Try
            Dim S As String = e.Url.ToString
            If InStr(S, ".html") > 0 Then Exit Sub
            e.Cancel = True
            ' In protected mode the link is still cancelled, but no menu appears.
            If ProtectedFlag = True Then Exit Sub
            Dim StartPosition As Integer = InStr(S, DANCER_INDEX_HEADER)
            ' A cancelled URL that lacks the dancer index header is shown as is and goes no
            ' further.
            If StartPosition <= 0 Then
                MsgBox(S)
                Exit Sub
            End If
            ' The text after the header holds the first dancer index, with a second index after a
            ' comma when the link names a couple.
            S = Mid(S, StartPosition + DANCER_INDEX_HEADER.Length)
            Dim IDancerOne As Integer = ValInt32(S)
            Dim DancerNameOne As String = DancerInfoRec(IDancerOne).LongName
            mnuHeader1.Text = DancerNameOne
            mnuStat1.Text = "    Statistics"
            mnuEditThisRotation1.Text = "    Edit in This Rotation"
            mnuEditRotationDatabase1.Text = "    Edit in Dancer Table"
            mnuSwapWith1.Text = "    Swap with ..."
            ' The popup click handlers act on these stored indexes, so they must be set before the
            ' menu is shown.
            PopupDancerOne = IDancerOne
            ' The icon on the swap item follows the dancer's role in the displayed tip: one icon
            ' for boy, another for every other role.
            If TipDataRec(TipToDisplay).RoleThisTip(PopupDancerOne) = ROLE_BOY Then
                MenuSetIcon(mnuSwapWith1, 109)
            Else
                MenuSetIcon(mnuSwapWith1, 110)
            End If
            StartPosition = InStr(S, ",")
            Dim CoupleFlag As Boolean = StartPosition > 0
            If CoupleFlag = True Then
                S = Mid(S, StartPosition + 1)
                Dim IDancerTwo As Integer = ValInt32(S)
                Dim DancerNameTwo As String = DancerInfoRec(IDancerTwo).LongName
                mnuHeader2.Text = DancerNameTwo
                mnuStat2.Text = "    Statistics"
                mnuEditThisRotation2.Text = "    Edit in This Rotation"
                mnuEditRotationDatabase2.Text = "    Edit in Dancer Table"
                mnuSwapWith2.Text = "    Swap with ..."
                PopupDancerTwo = IDancerTwo
                If TipDataRec(TipToDisplay).RoleThisTip(PopupDancerTwo) = ROLE_BOY Then
                    MenuSetIcon(mnuSwapWith2, 109)
                Else
                    MenuSetIcon(mnuSwapWith2, 110)
                End If
            End If
            ' The second dancer's items, and the couple-name items, are shown only for couple
            ' links. This hides values left over from an earlier couple popup.
            mnuHeader2.Visible = CoupleFlag
            mnuStat2.Visible = CoupleFlag
            mnuSwapWith2.Visible = CoupleFlag
            mnuEditThisRotation2.Visible = CoupleFlag
            mnuEditRotationDatabase2.Visible = CoupleFlag
            mnuDashBeforeTwo.Visible = CoupleFlag
            mnuDashBefEditCoupleName.Visible = CoupleFlag
            mnuEditCoupleName.Visible = CoupleFlag
            popupNameLeft.Show(Control.MousePosition)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuStat1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStat1.Click
        Call MeStatShow(PopupDancerOne)
    End Sub


    Private Sub mnuStat2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStat2.Click
        Call MeStatShow(PopupDancerTwo)
    End Sub
    ''' <summary>
    ''' Turns the grid index into the database DancerId that the statistics routine expects.
    ''' </summary>
    Private Sub MeStatShow(ByVal IDancer As Integer)
        Try
            Dim DancerId As Integer = DancerInfoRec(IDancer).DancerId
            Call StatisticsByDancer(DancerId, PassedRotationRec)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the per-rotation edit dialog for one dancer. Its caches and display are rebuilt only
    ''' when the dialog reports a change.
    ''' </summary>
    Private Sub MeEditDancerThisRotation(ByVal IDancer As Integer)
        Try
            Dim DancerId As Integer = DancerInfoRec(IDancer).DancerId
            Dim ModifiedFlag As Boolean = False
            Dim DancerOnePartnerId As Integer = RotDancerRecRead(11, PassedRotationRec.RotationId, DancerId, 0).PartnerId
            Dim frmOne As New frmRotationItemEdit
            frmOne.ShowDancerInfoButtonFlag = False
            frmOne.PassedRotationRec = PassedRotationRec
            frmOne.DancerId = DancerId
            frmOne.ShowDialog()
            ModifiedFlag = frmOne.ModifiedFlag
            frmOne.Dispose()
            frmOne = Nothing
            If ModifiedFlag = True Then
                ' Refresh order: couple names first, then the dancer cache from the database, then
                ' both grids built from that cache, and finally the visible display.
                GlobalUpdateCoupleNames()
                FormRotation.UpdateDancerInfoRecFromDatabase(False)
                PopulateSquareGrid(PassedTipDisplayRec.Square)
                PopulateNameGrid(PassedTipDisplayRec.Name)
                Call DoDisplay(TipDisplayType)
            End If
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuEditThisRotation1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditThisRotation1.Click
        Call MeEditDancerThisRotation(PopupDancerOne)
    End Sub
    Private Sub mnuEditThisRotation2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditThisRotation2.Click
        Call MeEditDancerThisRotation(PopupDancerTwo)
    End Sub

    Private Sub mnuStatisticsByDancer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStatisticsByDancer.Click
        ' -1 is passed instead of a dancer id, unlike MeStatShow, which passes a specific one.
        Call StatisticsByDancer(-1, PassedRotationRec)
    End Sub

    Private Sub mnuStatisticsGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStatisticsGrid.Click
        Call StatisticsGrid(-1, PassedRotationRec)
    End Sub
    Private Sub mnuRegenerateLastTip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRegenerateLastTip.Click
        Call MeRegenerateLastTip()
    End Sub

    Private Sub mnuUndoLastTip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUndoLastTip.Click
        Call MeUndoLastTip()
    End Sub
    ''' <summary>
    ''' Undo is offered only while the last tip is displayed. On confirmation, it records the
    ''' request in ReturnCommand and closes the form so that the caller can carry it out.
    ''' </summary>
    Private Sub MeUndoLastTip()
        If TipToDisplay <> NumberOfTips Then Exit Sub
        Static IsUndoFlag As Boolean = False
        If IsUndoFlag = True Then Exit Sub
        IsUndoFlag = True
        Try
            Dim S As String = "Undo Tip # " & NumberOfTips & vbCrLf & "and return to rotation window?"
            Dim Answer As Integer = MyMsgBox2Owner(Me, S, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Undo Tip", MMB2.NONE, 514, 0, 0, "", "", "")
            ' Any answer other than Yes leaves the Try. The flag is still cleared and the form
            ' stays open.
            If Answer <> MsgBoxResult.Yes Then Exit Try
            ReturnCommand = ReturnCommandEnum.UndoLastTip
            Me.Close()
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        IsUndoFlag = False
    End Sub
    ''' <summary>
    ''' Uploads the name grid and then the square grid as HTML while remote access is on and a
    ''' network is available. Each grid is written to a temporary file in DatabaseFolder and deleted
    ''' after its upload.
    ''' </summary>
    Private Sub RemoteUpdateGrids()
        Try
            If RemoteAccessOnFlag = False Then Exit Try
            If My.Computer.Network.IsAvailable = False Then Exit Try
            ' UnloadedFlag is checked again after each upload because the form may have closed
            ' while it waited.
            If UnloadedFlag = True Then Exit Try
            Dim MsgText As String = "Remote Access  -  Uploading Name Grid..."
            StatusStripItemText(StatusStrip1, SS_REMOTE_ACCESS, " " & MsgText)
            StatusStripItemVisible(StatusStrip1, SS_REMOTE_ACCESS, True)
            StatusStrip1.Refresh()
            ' The file name is made from the web rotation id plus a grid letter. For example, id
            ' 42 gives "r42n" for the name grid and "r42s" for the square grid.
            Dim LocalFileName As String = "r" & PassedRotationRec.WebRotationId & "n"
            Dim OutputPathname As String = FolderAndFilename(DatabaseFolder, LocalFileName)
            ' Display type 2 writes the name grid; type 1 (below) writes the square grid.
            Call TipDisplayHtmlToFile(2, OutputPathname)
            Dim RowOfTextFlag As Boolean
            HttpUploadAndWait(Me, MsgText, "https://upload.example/rotationupload.php", OutputPathname, String.Empty, RowOfTextFlag, 93)
            Call FileDelete(OutputPathname, 0)
            If UnloadedFlag = True Then Exit Try
            MsgText = "Remote Access  -  Uploading Square Grid..."
            StatusStripItemText(StatusStrip1, SS_REMOTE_ACCESS, " " & MsgText)
            StatusStrip1.Refresh()
            LocalFileName = "r" & PassedRotationRec.WebRotationId & "s"
            OutputPathname = FolderAndFilename(DatabaseFolder, LocalFileName)
            Call TipDisplayHtmlToFile(1, OutputPathname)
            HttpUploadAndWait(Me, MsgText, "https://upload.example/rotationupload.php", OutputPathname, String.Empty, RowOfTextFlag, 93)
            Call FileDelete(OutputPathname, 0)
            If UnloadedFlag = True Then Exit Try
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        ' Runs after the Try, so the status item is hidden on success, on an early exit and after
        ' an error.
        StatusStripItemVisible(StatusStrip1, SS_REMOTE_ACCESS, False)
    End Sub
    ''' <summary>
    ''' Writes a standalone HTML page for one grid. It uses the saved grid HTML and its style sheet,
    ''' adds a tip header and turns links into plain text.
    ''' </summary>
    Private Sub TipDisplayHtmlToFile(ByVal PassedDisplayType As Integer, ByVal OutputPathname As String)
        Dim HtmlString As String = "<!DOCTYPE HTML>" & vbCrLf & "<HTML>" & vbCrLf & "<HEAD>" & vbCrLf
        HtmlString &= "<META HTTP-EQUIV=""Content-Type"" CONTENT=""text/html;charset=UTF-8"">" & vbCrLf
        If PassedDisplayType = 1 Then HtmlString &= "<TITLE>Square Grid</TITLE>" & vbCrLf Else HtmlString &= "<TITLE>Name Grid</TITLE>" & vbCrLf
        HtmlString &= "<STYLE TYPE=""text/css"">" & vbCrLf
        If PassedDisplayType = 1 Then
            HtmlString &= SquareSaveStyleSheet & vbCrLf
        Else
            HtmlString &= NameSaveStyleSheet & vbCrLf
        End If
        HtmlString &= "</STYLE>" & vbCrLf & "</HEAD>" & vbCrLf & "<BODY style=""FONT-SIZE: 10pt; FONT-FAMILY: Verdana, Arial, Helvetica, sans-serif"">"
        Dim S As String
        If PassedDisplayType = 1 Then
            S = HtmlEntitiesAdd(SquareSaveHtml)
        Else
            S = HtmlEntitiesAdd(NameSaveHtml)
        End If
        ' Anchors become spans so the uploaded page has no clickable dancer links. The loop below
        ' then removes each HREF attribute from the space before it through its closing quote.
        S = S.Replace("<A ", "<SPAN ").Replace("</A>", "</SPAN>")
        Dim Found As Boolean = True
        Dim StartA_Position As Integer, EndA_Position As Integer
        Do While Found = True
            StartA_Position = InStr(S, " HREF=""")
            If StartA_Position <= 0 Then
                Found = False
            Else
                ' The search starts 7 characters after the match, which is the length of `
                ' HREF="`, so the opening quote is skipped. For example, `<SPAN HREF="x">Bob`
                ' becomes `<SPAN>Bob`.
                EndA_Position = InStr(StartA_Position + 7, S, """")
                If EndA_Position <= 0 Then
                    Found = False
                Else
                    S = Mid(S, 1, StartA_Position - 1) & Mid(S, EndA_Position + 1)
                End If
            End If
        Loop
        Dim TipHeader As String = "<DIV STYLE=""text-align:center; font-size:180%; font-weight:bold;"">Tip " & (PassedRotationRec.TipOffset + TipToDisplay) & "</DIV>" & vbCrLf & _
                                  "<DIV STYLE=""text-align:center; font-size:120%;"">" & PassedRotationRec.Description & "</DIV>"
        Dim TopMarker As String = "<DIV CLASS=""top"">"
        ' The tip number and rotation description are inserted right after each occurrence of the
        ' top marker.
        S = S.Replace(TopMarker, vbCrLf & TopMarker & vbCrLf & TipHeader)
        HtmlString &= S & vbCrLf & "</BODY>" & vbCrLf & "</HTML>" & vbCrLf
        ' Any existing file is removed first so the new contents replace it completely.
        FileDelete(OutputPathname, 5)
        Dim ReturnResponse As Boolean
        FileContentsWriteString(OutputPathname, HtmlString, ReturnResponse)
    End Sub
    ''' <summary>
    ''' One-shot timer: it stops itself and uploads only if remote access is still on when it fires.
    ''' </summary>
    Private Sub TimerRemoteAccess_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerRemoteAccess.Tick
        TimerRemoteAccess.Stop()
        If RemoteAccessOnFlag = True Then Call RemoteUpdateGrids()
    End Sub
    Private Sub mnuSitoutByRequestText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSitoutByRequestText.Click
        ' Scanner input is suspended during the text dialog and restored after the Try, including
        ' after an error.
        ScannerDropPush()
        Try
            Dim Response As String = RequestedOutStr
            Dim ItemFlag As Boolean
            SitoutByRequestGetText(Me, Response, ItemFlag)
            If ItemFlag = False Then Exit Try
            ' The text is read back from the registry, with a default, instead of being taken from
            ' Response. The grids are then rebuilt because they show this text.
            RequestedOutStr = RegistryReadString("RequestedOutStr", "Out ®")
            PopulateSquareGrid(PassedTipDisplayRec.Square)
            PopulateNameGrid(PassedTipDisplayRec.Name)
            Call UpdateTipDisplay()
            Call MeUpdateRemoteAccess()
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
    End Sub
    ''' <summary>
    ''' Handles a key passed in from outside the form. Every key except C is ignored in protected
    ''' mode, and U works only on the last tip.
    ''' </summary>
    Public Sub ProcessFunctionKey(ByVal PassedKey As Keys)
        Try
            Select Case PassedKey
                Case Keys.C
                    TimerControlC.Start()
                Case Keys.Q
                    If ProtectedFlag = False Then Me.Close()
                Case Keys.U
                    If ProtectedFlag = False Then
                        If TipToDisplay = NumberOfTips Then Call MeUndoLastTip()
                    End If
                Case Keys.F11
                    If ProtectedFlag = False Then Call ChangeTip(1)
                Case Keys.F12
                    If ProtectedFlag = False Then Call ChangeTip(NumberOfTips)
            End Select
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens two viewers, the name grid's HTML first and then the square grid's.
    ''' </summary>
    Private Sub MeShowHtml()
        Dim HtmlString As String = WebBrowserAllHtmlGet(WebBrowserName)
        Call MyTextViewer(-1, -1, MMB2.MSIE, "Html - by Name", String.Empty, HtmlString, String.Empty, 4099, 0, 8192)
        HtmlString = WebBrowserAllHtmlGet(WebBrowserSquare)
        Call MyTextViewer(-1, -1, MMB2.MSIE, "Html - by Square", String.Empty, HtmlString, String.Empty, 4099, 0, 8192)
    End Sub

    Private Sub mnuShowHtmlSource_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShowHtmlSource.Click
        Call MeShowHtml()
    End Sub

    Private Sub mnuCombineSinglesNameGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCombineSinglesNameGrid.Click
        ' Both combine-singles handlers toggle one grid's setting, save the display record, then
        ' rebuild the display and check that the page fits.
        PassedTipDisplayRec.Name.CombineSinglesFlag = Not PassedTipDisplayRec.Name.CombineSinglesFlag
        TipDisplayRecWrite(PassedTipDisplayRec)
        Call TipDisplayInit()
        Call MeCheckHtmlPageFits()
    End Sub

    Private Sub mnuCombineSinglesSquareGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCombineSinglesSquareGrid.Click
        PassedTipDisplayRec.Square.CombineSinglesFlag = Not PassedTipDisplayRec.Square.CombineSinglesFlag
        TipDisplayRecWrite(PassedTipDisplayRec)
        Call TipDisplayInit()
        Call MeCheckHtmlPageFits()
    End Sub
    Private Sub UpdateAfterEdit()
        ' ORs in the value 2, which sets that bit and keeps all the other tip flags. All tip data
        ' for the rotation is then saved before the display is rebuilt and the remote update
        ' starts.
        TipDataRec(TipToDisplay).TipFlagsMask = TipDataRec(TipToDisplay).TipFlagsMask Or 2S
        TipDataWriteAll(PassedRotationRec.RotationId)
        Call TipDisplayInit()
        Call MeUpdateRemoteAccess()
    End Sub
    ''' <summary>
    ''' Returns the couple name for two dancers. A name is built from both dancers' first and last
    ''' names only when the stored name is the "=== empty name ===" placeholder.
    ''' </summary>
    Private Function LocalGetCurName(ByVal IDancer As Integer, ByVal IPartner As Integer) As String
        Dim CoupleName As String = String.Empty
        Try
            CoupleName = CleanName(DancerInfoRec(IDancer).CoupleName)
            If CoupleName <> "=== empty name ===" Then Exit Try
            Dim IDancerRole As Integer = DancerInfoRec(IDancer).Role, IPartnerRole As Integer = DancerInfoRec(IPartner).Role
            Dim IDancerPreferredRole As Integer = DancerInfoRec(IDancer).PreferredRole, IPartnerPreferredRole As Integer = DancerInfoRec(IPartner).PreferredRole
            Dim IDancerFirstName As String = String.Empty, IDancerLastName As String = String.Empty, IPartnerFirstName As String = String.Empty, IPartnerLastName As String = String.Empty
            FirstAndLastNameFromDancerId(DancerInfoRec(IDancer).DancerId, IDancerFirstName, IDancerLastName)
            FirstAndLastNameFromDancerId(DancerInfoRec(IPartner).DancerId, IPartnerFirstName, IPartnerLastName)
            Dim IDancerIsBoy As Boolean
            ' Decides who is named first: fixed roles are checked before preferred roles. If
            ' neither is conclusive, IDancerIsBoy stays False and the partner's name comes first.
            If IDancerRole = ROLE_BOY Or IPartnerRole = ROLE_GIRL Then
                IDancerIsBoy = True
            ElseIf IDancerRole = ROLE_GIRL Or IPartnerRole = ROLE_BOY Then
                IDancerIsBoy = False
            ElseIf IDancerPreferredRole = ROLE_BOY Or IPartnerPreferredRole = ROLE_GIRL Then
                IDancerIsBoy = True
            ElseIf IDancerPreferredRole = ROLE_GIRL Or IPartnerPreferredRole = ROLE_BOY Then
                IDancerIsBoy = False
            End If
            If IDancerIsBoy = True Then
                CoupleName = CoupleNameFromTwoNames(IDancerFirstName, IDancerLastName, IPartnerFirstName, IPartnerLastName)
            Else
                CoupleName = CoupleNameFromTwoNames(IPartnerFirstName, IPartnerLastName, IDancerFirstName, IDancerLastName)
            End If
            ' The new name is stored in both dancers' cached records and in both rotation dancer
            ' records, so each member of the couple reads the same name later.
            DancerInfoRec(IDancer).CoupleName = CoupleName
            DancerInfoRec(IPartner).CoupleName = CoupleName
            Dim RotDancerRec As DataStructuresX.RotDancerRecord
            RotDancerRec = RotDancerRecRead(222, PassedRotationRec.RotationId, DancerInfoRec(IDancer).DancerId, 0)
            RotDancerRec.CoupleName = CoupleName
            RotDancerRecWrite(RotDancerRec)
            RotDancerRec = RotDancerRecRead(222, PassedRotationRec.RotationId, DancerInfoRec(IPartner).DancerId, 0)
            RotDancerRec.CoupleName = CoupleName
            RotDancerRecWrite(RotDancerRec)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        ' On an error, this returns whatever name was set before the failure, which may be the
        ' placeholder.
        Return CoupleName
    End Function

    Private Sub mnuSwapRoles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSwapRoles.Click
        Call MeSwapRolesInACouple()
    End Sub

    Private Sub mnuEditRotationDatabase1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRotationDatabase1.Click
        Call MeEditDancerRotationDatabase(PopupDancerOne)
    End Sub

    Private Sub mnuEditRotationDatabase2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRotationDatabase2.Click
        Call MeEditDancerRotationDatabase(PopupDancerTwo)
    End Sub

End Class
End Namespace
