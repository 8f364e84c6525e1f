' Pages a tall tip through its browser view on a timer, runs an auto-close countdown, and handles
' popup-menu actions for swapping roles and rotating colors. PaginateStart measures the active
' browser, which is the name view when TipDisplayType is 2 and the square view otherwise. It fills
' PagePosition with pixel offsets and starts TimerScroll, which shows each page in turn through
' PageDisplayCurrent. Menu and label handlers change pagination settings and then call
' AfterPageChange, which stops the timer before rebuilding. MeConfigureAutoClose restarts the
' countdown that TimerAutoClose_Tick decrements until the form closes.
Imports System.Windows.Forms
Imports System
Imports DevExpress.XtraGrid.Views.Grid
Imports LOADING_RELATED
Imports System.Threading

Namespace sqrot
Partial Friend Class frmTipDisplay
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' PageCount is reset to 1 first, so a tip that fits in the view leaves a single page and the
    ''' timer is not started.
    ''' </summary>
    Private Sub PaginateStart()
        Dim SquareToDisplay As Int32
        Dim TipHeight As Int32
        Dim WebBrowserPageHeight As Int32
        Try
            PageCount = 1

            Select Case TipDisplayType
                Case 2
                    WebBrowserRoutX.WebBrowserGetHeightInfo(WebBrowserName, TipHeight, WebBrowserPageHeight)
                    SquareToDisplay = WebBrowserRoutX.WebBrowserScrollPositionGet(WebBrowserName)
                Case Else
                    WebBrowserRoutX.WebBrowserGetHeightInfo(WebBrowserSquare, TipHeight, WebBrowserPageHeight)
                    SquareToDisplay = WebBrowserRoutX.WebBrowserScrollPositionGet(WebBrowserSquare)
            End Select

            ' When the whole tip fits, no paging is done. The view is only scrolled back to the
            ' top if it is not already there.
            If TipHeight <= WebBrowserPageHeight Then
                If SquareToDisplay <> 0 Then
                    Select Case TipDisplayType
                        Case 2
                            WebBrowserRoutX.WebBrowserScrollToTop(WebBrowserName)
                        Case Else
                            WebBrowserRoutX.WebBrowserScrollToTop(WebBrowserSquare)
                    End Select
                End If
                Exit Sub
            End If

            ' Each step drops PageOverlap pixels, when the overlap is smaller than the view, so the
            ' last lines of one page repeat at the top of the next.
            If PageOverlap < WebBrowserPageHeight Then
                ' If the overlap is equal to or larger than the view, the full view height is used
                ' as the step and pages do not overlap.
                WebBrowserPageHeight -= PageOverlap
            End If
            ' This is ceiling division. Example: a tip height of 2500, a view of 800 and an
            ' overlap of 100 give a step of 700, so PageCount is 3199 \ 700 = 4, with offsets 0,
            ' 700, 1400 and 2100.
            PageCount = (TipHeight + WebBrowserPageHeight - 1) \ WebBrowserPageHeight

            PageCurrent = 1
            For LoopIndex As Int32 = 1 To PageCount
                PagePosition(LoopIndex) = (LoopIndex - 1) * WebBrowserPageHeight
            Next LoopIndex

            ' Page 1 is shown right away instead of waiting for the first tick.
            PageDisplayCurrent()

            With TimerScroll
                .Interval = PageRateMs
                .Start()
            End With

        Catch Except As Exception
            ExceptionRout.ExceptionMessage(Except, "")
        End Try
    End Sub
    Private Sub TimerScroll_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerScroll.Tick
        ' The static flag keeps its value between ticks, so a tick that arrives while the previous
        ' one is still running returns without doing anything.
        Static BusyFlag As Boolean
        If BusyFlag Then
            Exit Sub
        End If

        BusyFlag = True

        Try
            PageCurrent += 1
            ' Wrapping back to page 1 makes the pages cycle until the timer is stopped.
            If PageCurrent > PageCount Then
                PageCurrent = 1
            End If

            PageDisplayCurrent()
        Catch Except As Exception
            ExceptionRout.ExceptionMessage(Except, "")
        End Try
        ' The flag is cleared after the Try block, so a caught exception does not block later
        ' ticks.
        BusyFlag = False
    End Sub
    Private Sub PageDisplayCurrent()
        Dim SquareToDisplay As Int32
        Try

            lblPage.Text = "Page " & CStr(PageCurrent) & " of " & CStr(PageCount)
            ' Refresh repaints the label now rather than waiting for the next paint pass.
            lblPage.Refresh()     'present picture

            SquareToDisplay = PagePosition(PageCurrent)

            Select Case TipDisplayType
                Case 2
                    WebBrowserRoutX.WebBrowserScrollToPosition(WebBrowserName, SquareToDisplay)
                Case Else
                    WebBrowserRoutX.WebBrowserScrollToPosition(WebBrowserSquare, SquareToDisplay)
            End Select
        Catch Except As Exception
            ExceptionRout.ExceptionMessage(Except, "")
        End Try
    End Sub
    Private Sub mnuPagination_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPagination.Click
        PaginationParameters()
    End Sub
    Private Sub PaginationParameters()
        Dim ResultFlag As Boolean
        Try
            ' The rate is edited in whole seconds, limited to 1 to 15, and the overlap is limited
            ' to PAGE_OVERLAP_MIN through PAGE_OVERLAP_MAX. RateSeconds and PageOverlap are read
            ' back after the dialog.
            Dim RateSeconds As Int32 = PageRateMs \ 1000

            AskIntTwoValuesX.AskIntTwoValuesWithCheckBox("Pagination active", PaginationActiveFlag,
                                                         "Pagination parameters",
                                                         "Rate (sec)", 1, 15, RateSeconds,
                                                         "Overlap (pixels)", PAGE_OVERLAP_MIN, PAGE_OVERLAP_MAX, PageOverlap,
                                                         ResultFlag, 0, AskIntTwoValuesX.AskTwoValuesIconIndex.NONE)
            ' On cancel nothing is saved, and paging keeps running with the old settings.
            If Not ResultFlag Then
                Return
            End If

            ' For example, 5 seconds becomes 5000 ms, which is stored as the page rate. The active
            ' flag itself is not written to the registry here.
            PageRateMs = RateSeconds * 1000
            RegistryX.RegistryWriteInt32(REG_PAGE_RATE, PageRateMs)
            RegistryX.RegistryWriteInt32(REG_PAGE_OVERLAP, PageOverlap)
            AfterPageChange()
        Catch Except As Exception
            ExceptionRout.ExceptionMessage(Except, "")

        End Try
    End Sub
    ''' <summary>
    ''' The timer is stopped first, so a restart picks up the new rate and an inactive mode leaves
    ''' no timer running. Passing False skips the fit check when pagination is off.
    ''' </summary>
    Private Sub AfterPageChange(Optional ByVal TryPageFitFlag As Boolean = True)
        TimerScroll.Stop()
        MenuRout.MenuCheckItem(mnuPaginate, PaginationActiveFlag)
        lblPage.Visible = PaginationActiveFlag

        If PaginationActiveFlag Then
            PaginateStart()
        ElseIf TryPageFitFlag Then
            MeCheckHtmlPageFits()
        End If
    End Sub
    Private Sub mnuPaginate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaginate.Click
        PaginationActiveFlag = Not PaginationActiveFlag
        AfterPageChange()
    End Sub
    Private Sub lblPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPage.Click
        PaginationParameters()
    End Sub
    Private Sub TimerAutoClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerAutoClose.Tick
        Try

            ' Each tick removes one from the count, and the label presents the count as seconds.
            AutoCLoseValue -= 1
            lblAutoCloseValue.Text = "Close in " & CStr(AutoCLoseValue) & " seconds"

            If AutoCLoseValue <= 0 Then
                ' The timer is stopped before Close, so no further ticks run against a closing
                ' form.
                TimerAutoClose.Stop()
                Close()
            End If
        Catch Except As Exception
            ExceptionRout.ExceptionMessage(Except, "")
        End Try
    End Sub

    Private Sub mnuPopupAutoStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupAutoStart.Click
        SQROTX.TipDispAutoCloseEnabled = True
        ' The setting is saved before reconfiguring, so it holds for later displays as well.
        RegistryX.RegistryWriteBoolean("TipDispAutoCloseEnabled", SQROTX.TipDispAutoCloseEnabled)
        MeConfigureAutoClose()
    End Sub

    Private Sub mnuPopupAutoStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupAutoStop.Click
        SQROTX.TipDispAutoCloseEnabled = False
        RegistryX.RegistryWriteBoolean("TipDispAutoCloseEnabled", SQROTX.TipDispAutoCloseEnabled)
        MeConfigureAutoClose()
    End Sub

    Private Sub mnuPopupAutoMinutes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupAutoMinutes.Click
        Try

            Dim ResultFlag As Boolean
            ' The new minute count is saved only when the dialog returns a result. The running
            ' countdown keeps its old value unless the user chooses to restart it.
            AskIntNewX.AskInt32Owner(Me, "Tip Display Auto Close", "Enter # of minutes",
                                     SQROTX.TipDispAutoCloseNumberOfMinutes, ResultFlag, 4, 16, 134, AskIntNewX.Ask2IconIndex.NONE)
            If ResultFlag Then
                RegistryX.RegistryWriteInt32("TipDispAutoCloseNMinutes", SQROTX.TipDispAutoCloseNumberOfMinutes)

                Dim MyAnswer As MsgBoxResult = _
                 MyMsgBox2X.MyMsgBox2Owner(Me, "Restart timer?", Microsoft.VisualBasic.MsgBoxStyle.YesNo, "Tip Display Auto Close", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")

                If MyAnswer = MsgBoxResult.Yes Then
                    MeConfigureAutoClose()
                End If
            End If
        Catch Except As Exception
            ExceptionRout.ExceptionMessage(Except, "")
        End Try
    End Sub
    Private Sub MeConfigureAutoClose()
        Try

            If SQROTX.TipDispAutoCloseEnabled Then
                ' The countdown always restarts from the full period, for example 3 minutes gives
                ' 180.
                AutoCLoseValue = SQROTX.TipDispAutoCloseNumberOfMinutes * 60
                lblAutoCloseValue.Text = "Close in " & CStr(AutoCLoseValue) & " seconds"
                TimerAutoClose.Start()
            Else
                TimerAutoClose.Stop()
            End If
            PanelAutoClose.Visible = SQROTX.TipDispAutoCloseEnabled
            ' Only the opposite action is offered: Start while the countdown is stopped, Stop
            ' while it runs.
            mnuPopupAutoStart.Enabled = Not SQROTX.TipDispAutoCloseEnabled
            mnuPopupAutoStop.Enabled = SQROTX.TipDispAutoCloseEnabled
        Catch Except As Exception
            ExceptionRout.ExceptionMessage(Except, "")
        End Try
    End Sub
    Private Sub cmdTimer_MouseClick(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdTimer.MouseClick
        'Install popup menu
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A left click focuses the form and then sends a right click at pixel (8, 8) inside
            ' cmdTimer, so a left click produces the same result as a right click.
            TipDisplaySetFocus()
            Call MouseClickX.MouseSendClickByPixels(Me.cmdTimer.Handle, 8, 8, MouseButtons.Right)
        End If
    End Sub

    Private Sub mnuSwapWith1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSwapWith1.Click
        Try

            Dim TipWindowDancerId As Int32 = SQROTX.DancerInfoRec(PopupDancerOne).DancerId
            ' A role of 1 selects swap mode 1, and any other role value selects mode 2. The same
            ' rule applies to the second dancer below.
            If SQROTX.TipDataRec(TipToDisplay).RoleThisTip(PopupDancerOne) = 1 Then
                MeSwapTwoRoles(1, TipWindowDancerId)
            Else
                MeSwapTwoRoles(2, TipWindowDancerId)
            End If
        Catch Except As Exception
            ExceptionRout.ExceptionMessage(Except, "")
        End Try
    End Sub
    Private Sub mnuSwapWith2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSwapWith2.Click
        Try

            Dim TipWindowDancerId As Int32 = SQROTX.DancerInfoRec(PopupDancerTwo).DancerId
            If SQROTX.TipDataRec(TipToDisplay).RoleThisTip(PopupDancerTwo) = 1 Then
                MeSwapTwoRoles(1, TipWindowDancerId)
            Else
                MeSwapTwoRoles(2, TipWindowDancerId)
            End If
        Catch Except As Exception
            ExceptionRout.ExceptionMessage(Except, "")
        End Try
    End Sub

    Private Sub MeUpdateRemoteAccess()
        Try

            ' Nothing happens when remote access is off. Otherwise TimerRemoteAccess is stopped
            ' before the grids and the tip are pushed.
            If SQROTX.RemoteAccessOnFlag Then
                TimerRemoteAccess.Stop()
                RemoteUpdateGrids()
                GenNextTipWrapperX.RemoteUpdateTip(Me, PassedRotationRec, TipToDisplay)
            End If

        Catch Except As Exception
            ExceptionRout.ExceptionMessage(Except, "")
        End Try
    End Sub
    Private Sub mnuDisplayNextColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDisplayNextColor.Click
        ' Rotation is forced on for a single TipDisplayInit call and then restored, which advances
        ' one color without changing the saved setting.
        Dim TempFlag As Boolean = RotateColorsFlag
        RotateColorsFlag = True
        TipDisplayInit()
        RotateColorsFlag = TempFlag
    End Sub

    Private Sub mnuDisplayUseRotatingColors_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDisplayUseRotatingColors.Click
        ' The display is rebuilt with the new flag before the flag is saved and the menu check
        ' mark is updated.
        RotateColorsFlag = Not RotateColorsFlag
        TipDisplayInit()

        RegistryX.RegistryWriteBoolean(REG_ROTATE_COLORS_FLAG, RotateColorsFlag)
        mnuDisplayUseRotatingColors.Checked = RotateColorsFlag
    End Sub

    ''' <summary>
    ''' Members take implicit values from 0, so the final dimension member equals the count of the
    ''' members before it: 5 here, 16 in IM and 1 in JM.
    ''' </summary>
    Private Enum ID
        TOGGLE_NAME_SQUARE
        CUSTOMIZE

        GENERATE

        OPEN_TIP

        HELP
        dimension
    End Enum
    Private Enum IM
        TOGGLE_NAME_SQUARE
        CUSTOMIZE

        GENERATE

        OPEN_TIP
        EDIT_COMMENT

        SWAP_SQUARES
        SWAP_COUPLES
        SWAP_BOYS
        SWAP_GIRLS

        FIRST
        PREVIOUS
        ''' <summary>
        ''' The brackets allow the keyword Next to be used as a member name.
        ''' </summary>
        [NEXT]
        LAST
        SPECIFIC
        PROTECT

        HELP
        dimension
    End Enum

    Private Enum JM
        TOGGLE_NAME_SQUARE

        dimension
    End Enum
End Class
End Namespace
