' Turns the message-box form's buttons, letter keys and Escape into an answer by passing a
' MyMsgboxResponseEnum value to SelectButton; Close, OK and Yes all give YES, and DebugOff and No
' both give NO. The first activation, detected through ThisFormFtt, sets up the icon, the editing
' menus and toolbar buttons from the option masks and UserCanEditContentsFlag, then chooses which
' button gets focus. Both key handlers do nothing while InitIpFlag is set, and that flag is
' cleared only during the first activation's focus step. WndProc stores the time of each title-bar
' mouse press in TitlebarDownTime.
Namespace sqrot
Partial Friend Class frmMyMsgBox
    Inherits System.Windows.Forms.Form

	Public WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditSource As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOpenWith As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDashEditSource As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuEditCopy As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDashQQQ As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuEditSelectAll As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditSelectNone As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents cmdNewDance As System.Windows.Forms.Button

    ''' <summary>
    ''' Stores the time of a title-bar press without consuming the message, so moving and other
    ''' default title-bar behaviour still happen.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case &HA1S
                'WM_NCLBUTTONDOWN = &HA1S
                TitlebarDownTime = Now
        End Select
        ' Every message, including the one just timed, must reach the base handler or the window
        ' would stop responding to it.
        MyBase.WndProc(m)
    End Sub

    Private Sub cmdAbort_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAbort.Click
        SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.ABORT)
    End Sub

    Private Sub cmdCallFromScreen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCallFromScreen.Click
        SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.CFS)
    End Sub

    ''' <summary>
    ''' Escape while the Close button has focus is marked handled and answers YES, the same as
    ''' clicking Close.
    ''' </summary>
    Private Sub cmdClose_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdClose.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            eventArgs.Handled = True
            SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.YES)
        End If
    End Sub

    ''' <summary>
    ''' The DebugOff button gives the same NO answer as the No button.
    ''' </summary>
    Private Sub cmdDebugOff_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDebugOff.Click
        SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.NO)
    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.YES)
    End Sub

    Private Sub cmdNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNo.Click
        SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.NO)
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.YES)
    End Sub

    Private Sub cmdReEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReEdit.Click

        SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.RE_EDIT)
    End Sub

    Private Sub cmdYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdYes.Click
        SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.YES)

    End Sub

    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Try
            ' Copies the first-time flag before it is cleared, so the focus step further down
            ' still knows this is the first activation.
            Dim FirstActivationFlag As Boolean = ThisFormFtt
            If ThisFormFtt Then
                ThisFormFtt = False
                InitializeLineNumbers()
                ' The image list is initialized before the next line takes the caption icon out of
                ' it.
                MyMsgBox2X.ImageListForMsgBoxInitialize()
                SetPictureRout.FormSetIconFromImageList(Me, MyMsgBox2X.ImageListForMsgBox, CaptionIconId, 1)
                ' Bit 16384 of OptionMaskOne disables the Font menu and the toolbar button at
                ' TB(3), turns on URL detection and forces a white background.
                If (OptionMaskOne And 16384) Then
                    mnuFont.Enabled = False
                    Call ToolbarRoutX.TbButtonEnable(Toolbar1, TB(3), False)

                    With RichTextBox1
                        .DetectUrls = True
                        .BackColor = Color.White
                    End With
                End If

                ' A read-only box hides Replace, Undo, Redo, Cut, Paste and Delete, plus the
                ' toolbar button at TB(9) and the one just before it.
                If UserCanEditContentsFlag Then
                    RichTextBox1.ReadOnly = False
                Else
                    mnuReplace.Visible = False
                    mnuDashBeforeReplace.Visible = False
                    ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(9), False)
                    ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(9) - 1, False)

                    mnuEditUndo.Visible = False
                    mnuEditRedo.Visible = False
                    mnuDashAfterRedo.Visible = False
                    mnuEditCut.Visible = False

                    mnuEditPaste.Visible = False
                    mnuEditDelete.Visible = False
                End If


                ' Find Next and Find Previous, in the menu and at TB(7) and TB(8), are enabled
                ' only when a search string exists; an empty string disables all four.
                Dim B As Boolean = MyMsgBoxSearchStr.Length > 0

                mnuFindPrevious.Enabled = B
                mnuFindNext.Enabled = B
                Call ToolbarRoutX.TbButtonEnable(Toolbar1, TB(7), B)
                Call ToolbarRoutX.TbButtonEnable(Toolbar1, TB(8), B)

                ' Bit 8 of OptionMaskOne removes the minimize box, and bit 16384 of OptionMaskTwo
                ' puts the window in the taskbar.
                If (OptionMaskOne And 8) Then
                    MinimizeBox = False
                End If

                If (OptionMaskTwo And 16384) Then
                    ShowInTaskbar = True
                End If

                SetFocusTo(cmdHidden)
            End If
            ' Errors while moving focus are swallowed here, so the selection, toolbar and size
            ' updates below still run on every activation.
            Try
                ' DoEvents before and after focusing the text box lets pending messages be handled
                ' first, so the focus change takes effect.
                DoEvents()
                SetFocusTo(RichTextBox1)
                DoEvents()
                If FirstActivationFlag Then

                    InitIpFlag = False
                    If UserCanEditContentsFlag = False Then
                        SetFocusTo(RichTextBox1)
                    End If
                    ' With one button, focus goes to the first visible of Yes, No, DebugOff and
                    ' Abort; otherwise to OK if it is visible. The two mask checks below can
                    ' override this, and the last one wins: with one button, cmdNo visible and bit
                    ' 16 of OptionMaskThree set, focus ends on cmdYes.
                    If ButtonCount = 1 Then
                        If cmdYes.Visible Then
                            SetFocusTo(cmdYes)
                        ElseIf cmdNo.Visible Then
                            SetFocusTo(cmdNo)
                        ElseIf cmdDebugOff.Visible Then
                            SetFocusTo(cmdDebugOff)
                        ElseIf cmdAbort.Visible Then
                            SetFocusTo(cmdAbort)
                        End If
                    Else
                        If cmdOK.Visible Then
                            SetFocusTo(cmdOK)
                        End If
                    End If

                    If (OptionMaskTwo And 32) Then
                        SetFocusTo(cmdClose)
                    End If

                    If (OptionMaskThree And 16) Then
                        SetFocusTo(cmdYes)
                    End If

                End If
            Catch ex As Exception
            End Try
            ' These updates run on every activation, not only the first.
            MeSelectionChanged()
            ToolbarRoutX.TbMinimizeWidth(Toolbar1, False)
            UpdateButtons()
            MeResize()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Keys are ignored until the first activation has placed focus and cleared InitIpFlag.
        If InitIpFlag Then Exit Sub

        Try
            Select Case eventArgs.KeyCode
                Case Keys.Escape
                    ' Escape answers YES only when there is at most one button or the Close button
                    ' is visible; otherwise the key is left unhandled.
                    If ButtonCount <= 1 Or cmdClose.Visible Then
                        ' With bit 1024 of OptionMaskTwo, the close must be confirmed first. If it
                        ' is refused, the key is marked handled and no answer is given.
                        If (OptionMaskTwo And 1024) Then
                            If OkayToCloseWindow() = False Then
                                eventArgs.Handled = True
                                Exit Sub
                            End If
                        End If

                        eventArgs.Handled = True

                        SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.YES)

                    End If
                Case Else
                    ' With Control held, minus zooms out, plus zooms in, and 0, NumPad0 or Insert
                    ' resets the zoom to 100 percent; each exits before the key could be forwarded
                    ' below.
                    If eventArgs.Control Then
                        Select Case eventArgs.KeyCode
                            Case Keys.Subtract, Keys.OemMinus
                                eventArgs.Handled = True
                                MeZoomOut()
                                Exit Sub
                            Case Keys.Add, Keys.Oemplus
                                eventArgs.Handled = True
                                MeZoomIn()
                                Exit Sub
                            Case Keys.D0, Keys.NumPad0, System.Windows.Forms.Keys.Insert
                                eventArgs.Handled = True
                                MeZoom100()
                                Exit Sub

                            ' Ctrl+C has no action here and drops through to the forwarding below.
                            Case Keys.C
                        End Select
                    End If
                    ' Keys not handled above are passed to SQROTX.MyKeyDown only when
                    ' CatchKeystrokesFlag is set.
                    If CatchKeystrokesFlag Then SQROTX.MyKeyDown(eventArgs)
            End Select

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub Me_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If InitIpFlag Then Exit Sub
        ' A character that matches one of the KC codes gives that button's answer only while the
        ' button is visible; otherwise the character is left unhandled for the focused control.
        Select Case Asc(eventArgs.KeyChar)
            Case KC.AKEY
                If cmdAbort.Visible Then
                    eventArgs.Handled = True
                    SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.ABORT)
                End If
            ' The DebugOff key gives NO, the same answer as the No key.
            Case KC.DKEY
                If cmdDebugOff.Visible Then
                    eventArgs.Handled = True
                    SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.NO)
                End If
            Case KC.NKEY
                If cmdNo.Visible Then
                    eventArgs.Handled = True
                    SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.NO)
                End If
            Case KC.OKEY
                If cmdOK.Visible Then
                    eventArgs.Handled = True
                    SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.YES)
                End If
            Case KC.YKEY
                If cmdYes.Visible Then
                    eventArgs.Handled = True
                    SelectButton(MYMSGBOXX.MyMsgboxResponseEnum.YES)
                End If
        End Select

    End Sub

End Class
End Namespace
