' Handles editing and keyboard input for the tip display form. It swaps couples, squares or single
' dancers within the tip being shown, edits the top comment, routes key presses (including those
' from an embedded WebBrowser) to tip navigation and generation, and stores font-size and column
' choices. Each swap follows the same sequence: ScannerDropPush, a modal picker whose ReturnValue
' of 1 means accepted, rewriting NameTipRec and TipDataRec for TipToDisplay, UpdateAfterEdit, then
' ScannerDropPop. Key handling funnels into MeProcessKeyDown, which defers next-tip generation and
' the protection toggle to one-shot timers. Combo handlers write into PassedTipDisplayRec and call
' AfterParameterChange, except while LoadIpFlag is set.
Namespace sqrot
Partial Friend Class frmTipDisplay
   Inherits System.Windows.Forms.Form

   Private Const CONTENT_DELTA As Int32 = 10

   Public WithEvents mnuGenerateNextTip As System.Windows.Forms.ToolStripMenuItem
   Public WithEvents lblComment As System.Windows.Forms.Label
   Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip

   ''' <summary>
   ''' Swaps two couples. The two picked dancers exchange their NameTipRec entries for this tip, and
   ''' so do their partners, so each couple moves as a unit. ScannerDropPop runs after the Try
   ''' block, so it still runs when the Catch has reported an exception.
   ''' </summary>
   Private Sub MeSwapTwoCouples()

      ScannerDropPush()

      Try
         Dim F0 As New frmSwapTwoCouples
         Dim Response As Int32
         Dim DancerIndex1 As Int32
         Dim DancerIndex2 As Int32
         With F0
            .Tip = TipToDisplay
            .TipOffset = PassedRotationRec.TipOffset
            ' A TipDisplayType of 2 takes the out indicator from the Name style. Any other value
            ' takes it from the Square style.
            If TipDisplayType = 2 Then
               .OutIndicatorStr = GetOutIndicatorStr(PassedTipDisplayRec.Name.OutIndicator)
            Else
               .OutIndicatorStr = GetOutIndicatorStr(PassedTipDisplayRec.Square.OutIndicator)
            End If
            .ShowDialog(Me)

            Response = .ReturnValue
            ' The indices are read only on acceptance. Otherwise they stay 0, and the Exit Try
            ' below skips the edit.
            If Response = 1 Then
               DancerIndex1 = .DancerIndexOne
               DancerIndex2 = .DancerIndexTwo
            End If

         End With
         F0 = Nothing

         ' Exit Try jumps past the Catch to ScannerDropPop, so the push stays balanced on cancel.
         If Response <> 1 Then Exit Try

         Dim DancerId1 As Int32
         Dim DancerId2 As Int32
         DancerId1 = DancerInfoRec(DancerIndex1).DancerId
         DancerId2 = DancerInfoRec(DancerIndex2).DancerId

         Dim PartnerId1 As Int32
         Dim PartnerId2 As Int32
         PartnerId1 = TipDataRec(TipToDisplay).PartnerIdThisTip(DancerIndex1)
         PartnerId2 = TipDataRec(TipToDisplay).PartnerIdThisTip(DancerIndex2)

         ' A PartnerIdThisTip of zero or less is treated as no partner for this tip. The dancer's
         ' desired partner is then used and written in both directions. Example: dancer index 3
         ' (id 17) with desired partner id 22 at index 5 gives slot 3 = 22 and slot 5 = 17.
         If PartnerId1 <= 0 Then
            PartnerId1 = DancerInfoRec(DancerIndex1).DesiredPartnerId
            TipDataRec(TipToDisplay).PartnerIdThisTip(DancerIndex1) = PartnerId1

            TipDataRec(TipToDisplay).PartnerIdThisTip(DancerIdToDancerIndex(PartnerId1)) = DancerId1
         End If

         If PartnerId2 <= 0 Then
            PartnerId2 = DancerInfoRec(DancerIndex2).DesiredPartnerId
            TipDataRec(TipToDisplay).PartnerIdThisTip(DancerIndex2) = PartnerId2

            TipDataRec(TipToDisplay).PartnerIdThisTip(DancerIdToDancerIndex(PartnerId2)) = DancerId2
         End If

         Dim PartnerIndex1 As Int32
         Dim PartnerIndex2 As Int32
         ' Partner indices come from the ids after the fill-in above, so the partner exchange
         ' below also covers filled-in partners.
         PartnerIndex1 = DancerIdToDancerIndex(PartnerId1)
         PartnerIndex2 = DancerIdToDancerIndex(PartnerId2)

         Dim TempNameTipRec As NameTipRecord
         ' Three-step exchange of the two dancers' records through TempNameTipRec.
         TempNameTipRec = NameTipRec(DancerIndex1, TipToDisplay)
         NameTipRec(DancerIndex1, TipToDisplay) = NameTipRec(DancerIndex2, TipToDisplay)
         NameTipRec(DancerIndex2, TipToDisplay) = TempNameTipRec

         ' If the two picked dancers are each other's partners, this second exchange swaps the
         ' same two slots back, so their records end where they started.
         TempNameTipRec = NameTipRec(PartnerIndex1, TipToDisplay)
         NameTipRec(PartnerIndex1, TipToDisplay) = NameTipRec(PartnerIndex2, TipToDisplay)
         NameTipRec(PartnerIndex2, TipToDisplay) = TempNameTipRec

         UpdateAfterEdit()
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

      ScannerDropPop()

   End Sub
   ''' <summary>
   ''' Exchanges two whole squares by renumbering. Every dancer whose SetNumber is SquareOne gets
   ''' SquareTwo, and the reverse. Example: picking squares 2 and 4 turns 2 into 4 and 4 into 2,
   ''' while a dancer in square 3 keeps 3.
   ''' </summary>
   Private Sub MeSwapTwoSquares()

      ScannerDropPush()
      Try

         Dim F0 As New frmSwapTwoSquares
         Dim Response As Int32
         Dim SquareOne As Int32
         Dim SquareTwo As Int32
         With F0
            .Tip = TipToDisplay
            .TipOffset = PassedRotationRec.TipOffset

            .ShowDialog(Me)

            Response = .ReturnValue
            If Response = 1 Then
               SquareOne = .SquareOne
               SquareTwo = .SquareTwo
            End If

         End With
         F0 = Nothing

         Dim Couple As Int32
         ' On cancel the whole loop and UpdateAfterEdit are skipped, but ScannerDropPop still
         ' runs.
         If Response = 1 Then

            ' Couple is used as a dancer index here, covering 1 through NumberOfDancers.
            For Couple = 1 To NumberOfDancers
               With NameTipRec(Couple, TipToDisplay)
                  ' Select Case takes the first matching case. If both squares are the same
                  ' number, Case SquareOne matches and assigns the same value, so nothing changes.
                  Select Case .SetNumber
                     Case SquareOne
                        .SetNumber = SquareTwo
                     Case SquareTwo
                        .SetNumber = SquareOne
                  End Select
               End With
            Next Couple

            UpdateAfterEdit()

         End If

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
      ScannerDropPop()

   End Sub
   ''' <summary>
   ''' Edits the comment shown at the top of the display. The code relies on EditTextOwner writing
   ''' the edited text back into S0 and setting UpdatedFlag.
   ''' </summary>
   Private Sub MeCommentText()

      Try
         Dim S0 As String
         Dim UpdatedFlag As Boolean
         S0 = TipDisplayTopComment
         EditTextOwner(Me, "Edit Text", "Comment at top", S0, -1, UpdatedFlag, _
                       EnumEditTextIconIndex.PENCIL, "Square 1 is to the caller's left  -  3 squares across", _
                       4618)
         ' Only an accepted edit replaces TipDisplayTopComment. The label gets the Ampersand
         ' result, while the stored comment keeps the text as edited.
         If UpdatedFlag Then
            TipDisplayTopComment = S0
            lblComment.Text = Ampersand(TipDisplayTopComment)
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub
   ''' <summary>
   ''' Keys typed while a WebBrowser has focus are ignored here. WebBrowserPreviewKeyDown is the
   ''' method that passes browser key presses into MeProcessKeyDown.
   ''' </summary>
   Private Sub Me_KeyDown(ByVal sender As Object, _
                          ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
      Try
         If Me.ActiveControl IsNot Nothing Then
            If TypeOf Me.ActiveControl Is WebBrowser Then Exit Sub
         End If

         MeProcessKeyDown(EventArgs)

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Shared key dispatcher with three stages. First come the dynamic hot keys (not in slave mode).
   ''' Then comes either the slave table or the normal table. Last comes the minus/plus handling,
   ''' which runs in every mode unless a hot key already exited.
   ''' </summary>
   Private Sub MeProcessKeyDown(ByVal EventArgs As System.Windows.Forms.KeyEventArgs)

      Try
         If SlaveModeFlag = False Then
            If DynamicHotKeyEnabledFlag Then
               If EventArgs.Control Then
                  Dim HotKeyVal As Int32
                  ' Maps a letter key to its 1-based alphabet position, because KeyValue for a
                  ' letter is its uppercase character code. Ctrl+A gives 1 and Ctrl+N gives 14,
                  ' while the digit 0 gives 48 - 65 + 1 = -16.
                  HotKeyVal = EventArgs.KeyValue - Asc("A") + 1
                  ' Every matched hot key is marked handled and exits, even while GenerationIpFlag
                  ' is set. The key is therefore consumed without starting a second generation.
                  ' The tip types 0, 1, 2 and 5 are passed on through NextTipType.
                  If HotKeyVal = HotKeyValNextTip Then
                     EventArgs.Handled = True
                     If GenerationIpFlag = False Then
                        NextTipType = 0
                        ' Generation starts from the TimerNextTip tick instead of inside the key
                        ' event. The tick reads NextTipType, so NextTipType must be set before
                        ' Start.
                        TimerNextTip.Start()
                     End If
                     Exit Sub
                  ElseIf HotKeyVal = HotKeyValStarTipA Then
                     EventArgs.Handled = True
                     If GenerationIpFlag = False Then
                        NextTipType = 1
                        TimerNextTip.Start()
                     End If
                     Exit Sub
                  ElseIf HotKeyVal = HotKeyValStarTipB Then
                     EventArgs.Handled = True
                     If GenerationIpFlag = False Then
                        NextTipType = 2
                        TimerNextTip.Start()
                     End If
                     Exit Sub
                  ElseIf HotKeyVal = HotKeyValStarTipC Then
                     EventArgs.Handled = True
                     If GenerationIpFlag = False Then
                        NextTipType = 5
                        TimerNextTip.Start()
                     End If
                     Exit Sub
                  End If
               End If
            End If
         End If

         ' In slave mode only Ctrl+Q (close, unless protected) and Escape (toggle full height) are
         ' acted on.
         If SlaveModeFlag Then
            Select Case EventArgs.KeyCode
               Case Keys.Q
                  If EventArgs.Control Then
                     EventArgs.Handled = True
                     If ProtectedFlag = False Then Me.Close()
                  End If
               Case Keys.Escape
                  EventArgs.Handled = True
                  ToggleFullHeightMode()
            End Select
         Else

            Select Case EventArgs.KeyCode

               Case Keys.C
                  If EventArgs.Control Then
                     EventArgs.Handled = True

                     ' Ctrl+C is not gated by ProtectedFlag. The timer tick flips that flag, so
                     ' Ctrl+C is how protection is turned off again.
                     TimerControlC.Start()
                  End If

               Case Keys.Q
                  If EventArgs.Control Then
                     EventArgs.Handled = True
                     If ProtectedFlag = False Then Me.Close()
                  End If

               ' U (no modifier needed) and F5 act only when the last tip is shown. On any earlier
               ' tip the key is left unhandled.
               Case Keys.U
                  If ProtectedFlag = False Then
                     If TipToDisplay = NumberOfTips Then
                        EventArgs.Handled = True
                        MeUndoLastTip()
                     End If
                  End If


               Case Keys.F5
                  If ProtectedFlag = False Then
                     If TipToDisplay = NumberOfTips Then
                        EventArgs.Handled = True
                        MeRegenerateLastTip()
                     End If
                  End If

               Case Keys.F8
                  If ProtectedFlag = False Then
                     EventArgs.Handled = True
                     DoSpecificTip()
                  End If

               ' F11 steps back one tip, and Ctrl+F11 jumps to tip 1. No bounds check is made
               ' here, so on tip 1 a plain F11 passes 0 and any clamping is up to ChangeTip.
               Case Keys.F11
                  If ProtectedFlag = False Then
                     EventArgs.Handled = True
                     If EventArgs.Control Then
                        ChangeTip(1)
                     Else
                        ChangeTip(TipToDisplay - 1)
                     End If
                  End If

               ' F12 steps forward one tip, and Ctrl+F12 jumps to NumberOfTips, passed on to
               ' ChangeTip the same way.
               Case Keys.F12
                  If ProtectedFlag = False Then
                     EventArgs.Handled = True
                     If EventArgs.Control Then
                        ChangeTip(NumberOfTips)
                     Else
                        ChangeTip(TipToDisplay + 1)
                     End If
                  End If

               Case Keys.Escape
                  EventArgs.Handled = True
                  ToggleFullHeightMode()

            End Select
         End If

         ' Both the numeric-keypad and main-keyboard minus and plus keys are accepted, and
         ' ProtectedFlag does not block them.
         Select Case EventArgs.KeyCode
            Case Keys.Subtract, Keys.OemMinus
               EventArgs.Handled = True
               MeMinus()
            Case Keys.Add, Keys.Oemplus
               EventArgs.Handled = True
               MePlus()
         End Select

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub
   ''' <summary>
   ''' Opens the customize dialog on the style for the current display mode, either Name or Square.
   ''' QrTempShow(False) and QrTempShow(True) bracket the dialog.
   ''' </summary>
   Private Sub HtmlCustomize()

      ScannerDropPush()

      Try
         Dim ModifiedFlag As Boolean = False
         QrTempShow(False)

         Dim ByNameFlag As Boolean
         ByNameFlag = (TipDisplayType = SQROTX.enumTipDisplayType.NAME)

         Dim F0 As New frmTipDispCustomize
         With F0
            .PassedParentForm = Me
            .ByNameFlag = ByNameFlag
            If ByNameFlag Then
               .PassedStyleStruct = PassedTipDisplayRec.Name
            Else
               .PassedStyleStruct = PassedTipDisplayRec.Square
            End If
            .ShowDialog(Me)
            ModifiedFlag = .ModifiedFlag
            ' The style is copied back and persisted with TipDisplayRecWrite only when the dialog
            ' reports a change, so a cancelled dialog leaves the saved record untouched.
            If ModifiedFlag Then
               If ByNameFlag Then
                  PassedTipDisplayRec.Name = .PassedStyleStruct
               Else
                  PassedTipDisplayRec.Square = .PassedStyleStruct
               End If
               TipDisplayRecWrite(PassedTipDisplayRec)
            End If
         End With
         F0 = Nothing

         QrTempShow(True)

         ' The grid is repopulated after QrTempShow(True), and MeCheckHtmlPageFits then checks the
         ' new layout.
         If ModifiedFlag Then
            If ByNameFlag Then
               PopulateNameGrid(PassedTipDisplayRec.Name)
            Else
               PopulateSquareGrid(PassedTipDisplayRec.Square)
            End If
            MeCheckHtmlPageFits()
         End If

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
      ScannerDropPop()

   End Sub
   ''' <summary>
   ''' Builds a CSS declaration with a trailing "; " so several results can be concatenated. For
   ''' example, True gives "font-weight: bold; ".
   ''' </summary>
   Private Function CssBold(ByVal BoldFlag As Boolean) As String

      Dim ReturnString As String
      If BoldFlag Then
         ReturnString = "bold"
      Else
         ReturnString = "normal"
      End If
      ReturnString = "font-weight: " & ReturnString & "; "

      Return ReturnString

   End Function
   ''' <summary>
   ''' Same form as CssBold. For example, False gives "font-style: normal; ".
   ''' </summary>
   Private Function CssItalic(ByVal ItalicFlag As Boolean) As String

      Dim ReturnString As String
      If ItalicFlag Then
         ReturnString = "italic"
      Else
         ReturnString = "normal"
      End If
      ReturnString = "font-style: " & ReturnString & "; "

      Return ReturnString

   End Function

   ''' <summary>
   ''' PreviewKeyDown has no Handled property, so setting IsInputKey = True is how this handler
   ''' claims a key. F11 and F12 are handled directly. Other keys are rebuilt as a KeyEventArgs and
   ''' sent through MeProcessKeyDown.
   ''' </summary>
   Private Sub WebBrowserPreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)

      Try
         If ProtectedFlag = False Then
            Select Case e.KeyCode
               Case Keys.F11
                  e.IsInputKey = True
                  If e.Control Then
                     ChangeTip(1)
                  Else
                     ChangeTip(TipToDisplay - 1)
                  End If
                  Exit Sub

               Case Keys.F12
                  e.IsInputKey = True
                  If e.Control Then
                     ChangeTip(NumberOfTips)
                  Else
                     ChangeTip(TipToDisplay + 1)
                  End If
                  Exit Sub

            End Select
         End If

         Dim KeyData As Keys

         KeyData = e.KeyCode
         ' Control and Alt are OR'd into KeyData so the new KeyEventArgs reports them. Shift is
         ' not carried over.
         If e.Control Then KeyData = KeyData Or Keys.Control
         If e.Alt Then KeyData = KeyData Or Keys.Alt

         Dim NewKeyEventArgs As KeyEventArgs
         NewKeyEventArgs = New KeyEventArgs(KeyData)
         NewKeyEventArgs.Handled = False

         ' Ctrl+Q from the browser is handed to TimerControlQ instead of closing inside the
         ' browser's key event. When protected, Ctrl+Q falls through to MeProcessKeyDown, which
         ' also refuses to close.
         If e.Control Then
            If e.KeyCode = Keys.Q Then
               If ProtectedFlag = False Then
                  e.IsInputKey = True
                  TimerControlQ.Start()
                  Exit Sub
               End If
            End If
         End If

         MeProcessKeyDown(NewKeyEventArgs)

         ' A key that MeProcessKeyDown marked handled is claimed from the browser in the same way.
         If NewKeyEventArgs.Handled Then e.IsInputKey = True

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub
   ''' <summary>
   ''' NAME switches to SQ, and any other type switches to NAME. The page fit is then rechecked for
   ''' the new layout.
   ''' </summary>
   Private Sub DisplayToggle()

      Select Case TipDisplayType
         Case SQROTX.enumTipDisplayType.NAME
            DoDisplay(SQROTX.enumTipDisplayType.SQ)

         Case Else
            DoDisplay(SQROTX.enumTipDisplayType.NAME)
      End Select
      MeCheckHtmlPageFits()

   End Sub
   Private Sub UpdateFormCaption()

      Try
         Dim S0 As String
         Dim S1 As String

         If TipDisplayType = 1 Then
            S0 = "by Square"
         Else
            S0 = "by Name"
         End If

         ' In VB, + binds tighter than &, so the tip number is added before concatenation.
         ' TipOffset 10 and TipToDisplay 3 give "Tip 13".
         S1 = _
            PassedRotationRec.Description & " - Tip " & PassedRotationRec.TipOffset + TipToDisplay & _
            "  -  " & S0 & _
            "  -  licensed to " & CurrentUserName

         ' The remote access note is appended only when remote access is on, and the password part
         ' only when it is non-empty.
         If RemoteAccessOnFlag Then
            S1 = S1 & "  -  remote access at https://www.rotation-service.example/rotation"
            If PassedRotationRec.WebPassword.Length > 0 Then
               S1 = S1 & "  -  password = " & PassedRotationRec.WebPassword
            End If
         End If

         Me.Text = S1
         ' Refresh repaints the form right away, so the new caption shows without waiting for the
         ' next paint.
         Me.Refresh()
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub
   ''' <summary>
   ''' Shows the current next-tip hot key as the inverse of the mapping in MeProcessKeyDown.
   ''' HotKeyValNextTip 14 gives "Ctrl+N". Both the menu item and toolbar button TB(2) are updated,
   ''' and both show no shortcut when hot keys are disabled.
   ''' </summary>
   Private Sub MeUpdateHotKey()
      Try

         If DynamicHotKeyEnabledFlag Then
            Dim S0 As String = "Ctrl+" & Chr(Asc("A") + HotKeyValNextTip - 1)
            mnuGenerateNextTip.ShortcutKeyDisplayString = S0
            TbButtonSetTooltip(Toolbar1, TB(2), "Generate next tip  (" & S0 & ")")
         Else
            mnuGenerateNextTip.ShortcutKeyDisplayString = ""
            TbButtonSetTooltip(Toolbar1, TB(2), "Generate next tip")
         End If
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   Private Sub TimerControlC_Tick(ByVal sender As Object, _
                                  ByVal e As System.EventArgs) Handles TimerControlC.Tick

      ' Stopping first makes the timer one-shot, so each Ctrl+C toggles ProtectedFlag once.
      TimerControlC.Stop()

      ' ProtectedFlag gates the close, undo, regenerate, specific-tip and navigation keys in both
      ' key handlers.
      ProtectedFlag = Not ProtectedFlag
      UpdateTipDisplay()

   End Sub
   Private Sub TimerNextTip_Tick(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles TimerNextTip.Tick
      ' Stopped first so each Start generates a single tip, using the NextTipType in effect at
      ' tick time.
      TimerNextTip.Stop()
      TipDispGenerateNextTip(NextTipType)
   End Sub

   ''' <summary>
   ''' Selects the list entry whose item data is closest to FontSize, so a size missing from
   ''' FontSizeArray still selects the nearest one.
   ''' </summary>
   Private Sub MeComboBoxFontsizeInit(ByRef ComboBox1 As ComboBox, FontSize As Single)

      Try
         ComboBoxClear(ComboBox1)
         ComboBoxAddItemIntegerArray(ComboBox1, FontSizeArray)
         ComboBoxSetListIndexByClosestItemData(ComboBox1, FontSize)

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub
   ''' <summary>
   ''' Unlike the font-size init, this one looks for an exact item-data match to NCol.
   ''' </summary>
   Private Sub MeComboBoxColumnsInit(ByRef ComboBox1 As ComboBox, NCol As Int32)

      Try
         ComboBoxClear(ComboBox1)
         ComboBoxAddItemIntegerArray(ComboBox1, ColumnArray)

         Dim FoundFlag As Boolean
         ComboBoxSetListIndexByItemData(ComboBox1, NCol, FoundFlag, 1)

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try

   End Sub
   ''' <summary>
   ''' Persists the record first, then repopulates whichever grid panel is visible.
   ''' AfterPageChange(False) runs in either case.
   ''' </summary>
   Private Sub AfterParameterChange()

      TipDisplayRecWrite(PassedTipDisplayRec)
      If PanelSquare.Visible Then
         PopulateSquareGrid(PassedTipDisplayRec.Square)
      Else
         PopulateNameGrid(PassedTipDisplayRec.Name)
      End If
      AfterPageChange(False)
   End Sub
   Private Sub ComboBoxNameName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxNameName.SelectedIndexChanged
      ' LoadIpFlag suppresses this handler while the combos are being filled, so initial selection
      ' does not write or persist the record.
      If LoadIpFlag Then Exit Sub

      ' The selected item id is the numeric value itself. Here it is the Name style's text font
      ' size.
      PassedTipDisplayRec.Name.TextFontSize = ComboBoxGetSelectedItemId(ComboBoxNameName)
      AfterParameterChange()
   End Sub

   Private Sub ComboBoxNameSquare_SelectedIndexChanged(ByVal sender As Object, _
                                                       ByVal e As System.EventArgs) Handles ComboBoxNameSquare.SelectedIndexChanged
      If LoadIpFlag Then Exit Sub

      ' The Name style's number font size comes from ComboBoxNameSquare.
      PassedTipDisplayRec.Name.NumberFontSize = ComboBoxGetSelectedItemId(ComboBoxNameSquare)
      AfterParameterChange()
   End Sub

   Private Sub ComboBoxNameHeader_SelectedIndexChanged(ByVal sender As Object, _
                                                       ByVal e As System.EventArgs) Handles ComboBoxNameHeader.SelectedIndexChanged
      If LoadIpFlag Then Exit Sub

      PassedTipDisplayRec.Name.HeaderFontSize = ComboBoxGetSelectedItemId(ComboBoxNameHeader)
      AfterParameterChange()
   End Sub

   Private Sub ComboBoxNameColumns_SelectedIndexChanged(ByVal sender As Object, _
                                                        ByVal e As System.EventArgs) Handles ComboBoxNameColumns.SelectedIndexChanged
      If LoadIpFlag Then Exit Sub

      ' The item id is the column count for the name layout.
      PassedTipDisplayRec.Name.NumColumns = ComboBoxGetSelectedItemId(ComboBoxNameColumns)
      AfterParameterChange()
   End Sub

   Private Sub ComboBoxSquareName_SelectedIndexChanged(ByVal sender As Object, _
                                                       ByVal e As System.EventArgs) Handles ComboBoxSquareName.SelectedIndexChanged
      If LoadIpFlag Then Exit Sub

      PassedTipDisplayRec.Square.TextFontSize = ComboBoxGetSelectedItemId(ComboBoxSquareName)
      AfterParameterChange()
   End Sub

   Private Sub ComboBoxSquareHeader_SelectedIndexChanged(ByVal sender As Object, _
                                                         ByVal e As System.EventArgs) Handles ComboBoxSquareHeader.SelectedIndexChanged
      If LoadIpFlag Then Exit Sub

      PassedTipDisplayRec.Square.HeaderFontSize = ComboBoxGetSelectedItemId(ComboBoxSquareHeader)
      AfterParameterChange()
   End Sub

   Private Sub ComboBoxSquareColumns_SelectedIndexChanged(ByVal sender As Object, _
                                                          ByVal e As System.EventArgs) Handles ComboBoxSquareColumns.SelectedIndexChanged
      If LoadIpFlag Then Exit Sub

      ' The item id is the column count for the square layout.
      PassedTipDisplayRec.Square.NumColumns = ComboBoxGetSelectedItemId(ComboBoxSquareColumns)
      AfterParameterChange()
   End Sub

   ''' <summary>
   ''' Passes role 1 to MeSwapTwoRoles.
   ''' </summary>
   Private Sub mnuSwapBoys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSwapBoys.Click
      MeSwapTwoRoles(1)
   End Sub
   ''' <summary>
   ''' Passes role 2 to MeSwapTwoRoles.
   ''' </summary>
   Private Sub mnuSwapGirls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSwapGirls.Click
      MeSwapTwoRoles(2)
   End Sub
   ''' <summary>
   ''' Swaps two dancers' places: each takes the other's set, partner and role, in both NameTipRec
   ''' and TipDataRec. The two former partners have their back-references repointed. Unlike the
   ''' couple swap, missing partners are not filled in from DesiredPartnerId. PassedDancerId
   ''' defaults to -1 and is forwarded to the dialog.
   ''' </summary>
   Private Sub MeSwapTwoRoles(Role As Int32, Optional PassedDancerId As Int32 = -1)

      ScannerDropPush()

      Try

         Dim F0 As New frmSwapTwoRoles
         Dim Response As Int32
         Dim DancerIndex1 As Int32
         Dim DancerIndex2 As Int32
         With F0
            .PassedDancerId = PassedDancerId
            .Role = Role
            .Tip = TipToDisplay
            .TipOffset = PassedRotationRec.TipOffset
            If TipDisplayType = 2 Then
               .OutIndicatorStr = GetOutIndicatorStr(PassedTipDisplayRec.Name.OutIndicator)
            Else
               .OutIndicatorStr = GetOutIndicatorStr(PassedTipDisplayRec.Square.OutIndicator)
            End If
            .ShowDialog(Me)

            Response = .ReturnValue
            If Response = 1 Then
               DancerIndex1 = .DancerIndexOne
               DancerIndex2 = .DancerIndexTwo
            End If

         End With
         F0 = Nothing

         If Response <> 1 Then Exit Try

         Dim DancerId1 As Int32
         Dim DancerId2 As Int32
         DancerId1 = DancerInfoRec(DancerIndex1).DancerId
         DancerId2 = DancerInfoRec(DancerIndex2).DancerId

         Dim PartnerId1 As Int32
         Dim PartnerId2 As Int32
         PartnerId1 = TipDataRec(TipToDisplay).PartnerIdThisTip(DancerIndex1)
         PartnerId2 = TipDataRec(TipToDisplay).PartnerIdThisTip(DancerIndex2)

         Dim PartnerIndex1 As Int32
         Dim PartnerIndex2 As Int32
         ' Partner indices are taken before any record is rewritten, so they still refer to the
         ' original partners.
         PartnerIndex1 = DancerIdToDancerIndex(PartnerId1)
         PartnerIndex2 = DancerIdToDancerIndex(PartnerId2)

         ' Sets and roles for both dancers are captured before either record is written. The
         ' second With block needs the first dancer's original values.
         Dim Set1 As Int32
         Dim Set2 As Int32
         Set1 = NameTipRec(DancerIndex1, TipToDisplay).SetNumber
         Set2 = NameTipRec(DancerIndex2, TipToDisplay).SetNumber

         Dim Role1 As Int32
         Dim Role2 As Int32
         Role1 = NameTipRec(DancerIndex1, TipToDisplay).Role
         Role2 = NameTipRec(DancerIndex2, TipToDisplay).Role

         With NameTipRec(DancerIndex1, TipToDisplay)
            .SetNumber = Set2
            .PartnerId = PartnerId2
            .Role = Role2
         End With
         With NameTipRec(DancerIndex2, TipToDisplay)
            .SetNumber = Set1
            .PartnerId = PartnerId1
            .Role = Role1
         End With

         With TipDataRec(TipToDisplay)
            .PartnerIdThisTip(DancerIndex1) = PartnerId2
            .PartnerIdThisTip(DancerIndex2) = PartnerId1

            .RoleThisTip(DancerIndex1) = Role2
            .RoleThisTip(DancerIndex2) = Role1
            ' Back-references are written only when the partner index is positive. Example: A (id
            ' 10) with C, and B (id 20) with D. After the swap, C's slot holds 20 and D's slot
            ' holds 10.
            If PartnerIndex1 > 0 Then .PartnerIdThisTip(PartnerIndex1) = DancerId2
            If PartnerIndex2 > 0 Then .PartnerIdThisTip(PartnerIndex2) = DancerId1
         End With

         UpdateAfterEdit()

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
      ScannerDropPop()

   End Sub

   ''' <summary>
   ''' The button does the same as the minus key.
   ''' </summary>
   Private Sub cmdMinus_Click(ByVal sender As Object, _
                              ByVal e As System.EventArgs) Handles cmdMinus.Click
      MeMinus()
   End Sub

End Class
End Namespace
