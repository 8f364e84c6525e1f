' Keeps the tip display form's menus, toolbars, panels and browsers in step with its state flags
' (protect mode, generation in progress, slave and master mode, full height) and with the
' displayed tip index, and routes toolbar clicks to the form's actions. UpdateTipDisplay is the
' central refresh: it first chooses which of the three toolbars is visible, then enables
' navigation and swap controls from TipToDisplay, NumberOfTips and the highest square set number,
' and finally focuses the active browser and repaints. The generate, regenerate, open-tip, protect
' and display-type actions change flags or the tip count and then call the refresh routines.
' Several handlers guard themselves with a Static Busy flag, held per form instance, so a
' re-entrant call during the same handler is ignored.
Option Strict Off
Option Explicit On

Namespace sqrot
Partial Friend Class frmTipDisplay
	Inherits System.Windows.Forms.Form
	
	'===========================================================================================================
	'===========================================================================================================
	'78901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890
	'        10        20        30        40        50        60        70        80        90       100
	
	'---------------------------------------------------------------------------------------------------------------
	Private Sub UpdateTipDisplay()
		
		' Any exception is reported through ExceptionMessage, and the rest of the refresh is
		' skipped.
		Try
			
			Dim Action As Boolean
			Dim BrowserChangeFlag As Boolean
			Dim EnableChangeTipFlag As Boolean
			Dim FocusWebBrowserName As Boolean
			Dim FocusWebBrowserSquare As Boolean
			
			Dim CurrentSquareSetNo As Integer
			Dim NewSquareSetNo As Integer
			Dim SquareSetCount As Integer
			Dim WorkDancer As Integer
			
			' Runs first because it can resize the form when the standard toolbar is shown or
			' hidden, before the controls below are set.
			ToolbarVisibility()
			
			FocusWebBrowserName = False
			FocusWebBrowserSquare = False
			
			' Protect mode and generation in progress both lock navigation; EnableChangeTipFlag
			' False also shows lblProtectMode and imageLocked and disables Protect and Close.
			' Otherwise navigation needs more than one tip.
			If ProtectedFlag Or GenerationIpFlag Then
				BrowserChangeFlag = False
				EnableChangeTipFlag = False
			Else
				BrowserChangeFlag = (NumberOfTips > 1)
				EnableChangeTipFlag = True
			End If
			
			' While generating, neither focus flag is set, so both browsers and their panels are
			' hidden below; an unmatched TipDisplayType has the same effect.
			If GenerationIpFlag Then
				BrowserChangeFlag = False
			Else
				Select Case TipDisplayType
					Case SQROTX.enumTipDisplayType.SQ
						FocusWebBrowserSquare = True
					Case SQROTX.enumTipDisplayType.NAME
						FocusWebBrowserName = True
				End Select
			End If
			
			' Tips are numbered from 1. Example: tip 1 of 3 disables First and Previous (menus and
			' TB(9), TB(10)) and enables Next and Last (TB(11), TB(12)); tip 3 of 3 does the
			' reverse.
			If BrowserChangeFlag Then
				mnuTipChangeFirst.Enabled = (TipToDisplay > 1)
				mnuTipChangePrevious.Enabled = (TipToDisplay > 1)
				mnuTipChangeNext.Enabled = (TipToDisplay < NumberOfTips)
				mnuTipChangeLast.Enabled = (TipToDisplay < NumberOfTips)
				
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(9), (TipToDisplay > 1))
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(10), (TipToDisplay > 1))
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(11), (TipToDisplay < NumberOfTips))
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(12), (TipToDisplay < NumberOfTips))
				mnuTipChangeSpecific.Enabled = (NumberOfTips > 1)
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(13), (NumberOfTips > 1))
			Else
				mnuTipChangeFirst.Enabled = False
				mnuTipChangePrevious.Enabled = False
				mnuTipChangeNext.Enabled = False
				mnuTipChangeLast.Enabled = False
				
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(9), False)
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(10), False)
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(11), False)
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(12), False)
				mnuTipChangeSpecific.Enabled = False
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(13), False)
				
			End If
			
			' Regenerate and undo apply only while the newest tip is displayed, whatever the
			' protect state.
			mnuRegenerateLastTip.Enabled = (TipToDisplay = NumberOfTips)
			mnuUndoLastTip.Enabled = (TipToDisplay = NumberOfTips)
			
			lblProtectMode.Visible = Not EnableChangeTipFlag
			imageLocked.Visible = Not EnableChangeTipFlag
			mnuProtect.Enabled = EnableChangeTipFlag
			mnuClose.Enabled = EnableChangeTipFlag
			mnuDisplay.Enabled = Not GenerationIpFlag
			
			MeUpdateHotKey()
			
			' In protect mode the right-click menus are removed from the tip number and comment
			' labels.
			If ProtectedFlag Then
				lblTipNumber.ContextMenuStrip = Nothing
				lblComment.ContextMenuStrip = Nothing
			Else
				lblTipNumber.ContextMenuStrip = popupTipN
				lblComment.ContextMenuStrip = popupComment
			End If
			
			' The empty Then branch leaves menu and toolbar visibility untouched in slave mode;
			' otherwise protect mode hides the editing menus and buttons TB(2) to TB(8), plus one
			' more item addressed as TB(8) + 1.
			If SlaveModeFlag Then
			Else
				Action = Not ProtectedFlag
				mnuTip.Visible = Action
				mnuSwap.Visible = Action
				mnuStatistics.Visible = Action
				mnuDisplay.Visible = Action
				mnuGenerateNextTip.Visible = Action
				mnuNextTipOpen.Visible = Action
				mnuSwap.Visible = Action
				ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(2), Action)
				ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(3), Action)
				ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(4), Action)
				ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(6), Action)
				ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(5), Action)
				ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(7), Action)
				ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(8), Action)
				ToolbarRoutX.TbButtonSetVisible(Toolbar1, TB(8) + 1, Action)
			End If
			
			' A browser shows whenever its view is selected, but its panel also requires protect
			' mode to be off.
			WebBrowserName.Visible = FocusWebBrowserName
			WebBrowserSquare.Visible = FocusWebBrowserSquare
			PanelName.Visible = FocusWebBrowserName And Not ProtectedFlag
			PanelSquare.Visible = FocusWebBrowserSquare And Not ProtectedFlag
			PanelMinusPlus.Visible = Not ProtectedFlag
			
			' Finds the highest SetNumber among all dancers for the displayed tip. Example:
			' dancers in sets 1, 1 and 2 give 2, so the square and couple swaps are enabled; one
			' set, or no dancers (result 0), disables them.
			CurrentSquareSetNo = 0
			For WorkDancer = 1 To NumberOfDancers
				NewSquareSetNo = NameTipRec(WorkDancer, TipToDisplay).SetNumber
				If NewSquareSetNo > CurrentSquareSetNo Then
					CurrentSquareSetNo = NewSquareSetNo
				End If
			Next 
			
			If SlaveModeFlag Then
			Else
				Action = (CurrentSquareSetNo > 1)
				mnuSwapSquares.Enabled = Action
				mnuSwapCouples.Enabled = Action
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(5), Action)
				ToolbarRoutX.TbButtonEnable(Toolbar1, TB(6), Action)
			End If
			
			' Focus, weighting and the grid-option menu texts are updated last, and Refresh
			' repaints the form at once.
			TipDisplaySetFocus()
			UpdateWeighting()
			UpdateEnabled()
			Me.Refresh()
			
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
	'---------------------------------------------------------------------------------------------------------------
	Private Sub TipDisplaySetFocus()
		
		' Any other display type leaves focus where it is.
		Select Case TipDisplayType
			Case SQROTX.enumTipDisplayType.SQ
				SetFocusTo(WebBrowserSquare)
			Case SQROTX.enumTipDisplayType.NAME
				SetFocusTo(WebBrowserName)
		End Select
		
	End Sub
	
	'--------------------------------------------------------------------------------
	Public Sub TipDispGenerateNextTip(ByVal TypeOfTipToGenerate As Integer)
		
		' The branch is chosen by NextTipType, not by the parameter. Types 1, 2 and 5 only set
		' ReturnCommand and close the form, leaving generation to whoever reads ReturnCommand; the
		' parameter is used only in Case Else.
		Select Case NextTipType
			Case 1    'A
				ReturnCommand = SQROTX.ReturnCommandEnum.GenerateStarTipA
				Close()
			Case 2    'B
				ReturnCommand = SQROTX.ReturnCommandEnum.GenerateStarTipB
				Close()
			Case 5    'C
				ReturnCommand = SQROTX.ReturnCommandEnum.GenerateStarTipC
				Close()
			Case Else
				' This guard covers only the Case Else path; Busy is cleared after the Try, so an
				' exception does not leave it stuck.
				Static Busy As Boolean = False
				If Busy Then Exit Sub
				Busy = True
				Try
					' The rotation form is updated before TipToDisplay is moved one past the
					' current last tip, so the index points at the position the generated tip
					' takes.
					FormRotation.UpdateAfterTipDisplay(False, JustGeneratedFlag)
					TipToDisplay = NumberOfTips + 1
					GenerateTipOne(Me, PassedRotationRec, False, TypeOfTipToGenerate, 0)
					MeResize()
					MeRefresh()
					' In master mode the new TipToDisplay is reported with the TipDisplayNext
					' code.
					If MasterModeFlag Then MasterDataChanged(TipToDisplay, SlaveX.enumMS.TipDisplayNext, "")
				Catch ex As Exception
					ExceptionMessage(ex, "")
				End Try
				Busy = False
		End Select
		
	End Sub
	
	'---------------------------------------------------------------------------------------------------------------
	Private Sub MeRegenerateLastTip()
		
		' ScannerDropPush is paired with ScannerDropPop at ExitSub; a No answer jumps there and an
		' exception falls through to it, so the pop and the Busy reset run in every case.
		Static Busy As Boolean = False
		If Busy Then Exit Sub
		Busy = True
		ScannerDropPush()
		Try
			Dim Number As Integer
			Dim Message As String
			
			Message = "Regenerate Tip # " & NumberOfTips & " ?"
			Number = MyMsgBox2Owner(Me, Message, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Confirm Regenerate Tip", MyMsgBox2X.MMB2.NONE, 514, 0, 0, "", "", "")
			
			' DefaultButton2 makes No the default, so pressing Enter declines.
			If Number <> MsgBoxResult.Yes Then GoTo ExitSub
			
			' Unlike plain generation, this passes True and generation type 0 for the replacement
			' tip.
			FormRotation.UpdateAfterTipDisplay(True, JustGeneratedFlag)
			TipToDisplay = NumberOfTips + 1
			GenerateTipOne(Me, PassedRotationRec, False, 0, 0)
			MeResize()
			MeRefresh()
			
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		
ExitSub: 
		ScannerDropPop()
		Busy = False
		
	End Sub
	
	'--------------------------------------------------------------------------------
	Private Sub MeTipNextOpen()
		Static Busy As Boolean = False
		If Busy Then Exit Sub
		Busy = True
		Try
			Dim Reject As Boolean
			
			' TipOpen sets Reject by reference; if rejected the form stays open, otherwise it
			' closes with DisplayOpenTip as its ReturnCommand.
			FormRotation.TipOpen(Reject, 1)
			If Reject Then GoTo ExitSub
			
			ReturnCommand = SQROTX.ReturnCommandEnum.DisplayOpenTip
			Close()
			
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
ExitSub: 
		Busy = False
	End Sub
	'--------------------------------------------------------------------------------
	Private Sub ToolbarInitialize()
		
		Try
			
			' Layout is suspended while Toolbar1 is built so its buttons are laid out once at
			' ResumeLayout.
			Toolbar1.SuspendLayout()
			
			' The TB entries become the button tags that Toolbar1_ButtonClick matches against, so
			' each must be distinct.
			ToolbarRoutX.TbInit(Toolbar1, MasterImageList, TB)
			ToolbarRoutX.TbAdd(Toolbar1, TB(0), 96, "Toggle between 'by Name' and 'by Square'")
			ToolbarRoutX.TbSep(Toolbar1)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(1), 43, "Customize...", mnuCustomize)
			ToolbarRoutX.TbSep(Toolbar1)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(2), 5, "Generate next tip", mnuGenerateNextTip)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(3), 6, "Next tip is OPEN", mnuNextTipOpen)
			ToolbarRoutX.TbSep(Toolbar1)
			ToolbarRoutX.TbAdd(Toolbar1, TB(4), 69, "Edit comment at top")
			ToolbarRoutX.TbSep(Toolbar1)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(5), 68, "Swap two squares", mnuSwapSquares)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(6), 67, "Swap two couples", mnuSwapCouples)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(7), 109, "Swap two boys", mnuSwapBoys)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(8), 110, "Swap two girls", mnuSwapGirls)
			ToolbarRoutX.TbSep(Toolbar1)
			' Position on the toolbar does not follow TB index order: TB(14) and TB(13) come
			' before TB(9) to TB(12). Clicks are dispatched by tag value, not by position.
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(14), 42, "Protect mode", mnuProtect)
			ToolbarRoutX.TbSep(Toolbar1)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(13), 41, "View specific tip  (F8)", mnuTipChangeSpecific)
			ToolbarRoutX.TbSep(Toolbar1)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(9), 37, "First tip  (Ctrl+F11)", mnuTipChangeFirst)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(10), 38, "Previous tip  (F11)", mnuTipChangePrevious)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(11), 39, "Next tip  (F12)", mnuTipChangeNext)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(12), 40, "Last tip  (Ctrl+F12)", mnuTipChangeLast)
			ToolbarRoutX.TbSep(Toolbar1)
			ToolbarRoutX.TbAddWithMenu(Toolbar1, TB(15), 113, "Help - Tip Display", mnuHelpTipDisplay)
			ToolbarRoutX.TbMinimizeWidth(Toolbar1, False)
			
			Toolbar1.ResumeLayout()
			
			' The full-height toolbar carries a subset of the buttons under TD, and the protected
			' toolbar carries only the view toggle under TC(0).
			ToolbarRoutX.TbInit(ToolbarFullHeight, MasterImageList, TD)
			ToolbarRoutX.TbAdd(ToolbarFullHeight, TD(0), 96, "Toggle between 'by Name' and 'by Square'")
			ToolbarRoutX.TbSep(ToolbarFullHeight)
			ToolbarRoutX.TbAdd(ToolbarFullHeight, TD(1), 43, "Customize...")
			ToolbarRoutX.TbSep(ToolbarFullHeight)
			ToolbarRoutX.TbAdd(ToolbarFullHeight, TD(2), 5, "Generate next tip")
			ToolbarRoutX.TbAdd(ToolbarFullHeight, TD(3), 6, "Next tip is OPEN")
			ToolbarRoutX.TbSep(ToolbarFullHeight)
			ToolbarRoutX.TbAdd(ToolbarFullHeight, TD(4), 113, "Help - Tip Display")
			ToolbarRoutX.TbMinimizeWidth(ToolbarFullHeight, False)
			
			ToolbarRoutX.TbInit(ToolbarProtected, MasterImageList, TC)
			ToolbarRoutX.TbAdd(ToolbarProtected, TC(0), 96, "Toggle between 'by Name' and 'by Square'")
			ToolbarRoutX.TbMinimizeWidth(ToolbarProtected, False)
			
			SetPictureRout.MenuSetIcon(mnuStatisticsByDancer, 29)
			SetPictureRout.MenuSetIcon(mnuStatisticsGrid, 29)
			SetPictureRout.MenuSetIcon(mnuClose, 32)
			
			
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
	Private Sub Toolbar1_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
		Static Busy As Boolean = False
		If Busy Then Exit Sub
		Busy = True
		Try
			' The clicked item's Tag is converted with Val and compared with the TB values.
			' Previous on tip 1 would ask for tip 0, but UpdateTipDisplay disables that button
			' there.
			Select Case Val(eventArgs.ClickedItem.Tag)
				Case TB(0) : DisplayToggle()
				Case TB(1) : HtmlCustomize()
				Case TB(2) : TipDispGenerateNextTip(0)
				Case TB(3) : MeTipNextOpen()
				Case TB(4) : MeCommentText()
				Case TB(6) : MeSwapTwoCouples()
				Case TB(5) : MeSwapTwoSquares()
				Case TB(7) : MeSwapTwoRoles(1, -1)
				Case TB(8) : MeSwapTwoRoles(2, -1)
				Case TB(9) : ChangeTip(1)
				Case TB(10) : ChangeTip(TipToDisplay - 1)
				Case TB(11) : ChangeTip(TipToDisplay + 1)
				Case TB(12) : ChangeTip(NumberOfTips)
				Case TB(13) : DoSpecificTip()
				Case TB(14) : DoProtectMode()
				Case TB(15) : HelpDatabase.ShowUniqueId(80, 0)
			End Select
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		Busy = False
	End Sub
	
	''' <summary>
	''' While protected, the view toggle is the only toolbar action.
	''' </summary>
	Private Sub ToolbarProtected_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarProtected.ItemClicked
		Static Busy As Boolean = False
		If Busy Then Exit Sub
		Busy = True
		Try
			Select Case Val(eventArgs.ClickedItem.Tag)
				Case TC(0) : DisplayToggle()
			End Select
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		Busy = False
	End Sub
	
	Private Sub DoProtectMode()
		ScannerDropPush()
		Try
			Dim Number As Microsoft.VisualBasic.MsgBoxResult
			Dim Message As String
			Message = "Window will be locked, and tip number can not be changed." & vbNewLine & vbNewLine & "Press Ctrl+C to exit protect mode."
			' Cancel is the default button; only OK sets ProtectedFlag, and the refresh then swaps
			' in the protected toolbar and locks navigation.
			Number = MyMsgBox2Owner(Me, Message, MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2, "Tip Display  [Protect Mode]", MyMsgBox2X.MMB2.ME, 0, 0, 0, "", "", "")
			If Number = MsgBoxResult.Ok Then
				ProtectedFlag = True
				UpdateTipDisplay()
			End If
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		ScannerDropPop()
	End Sub
	
	'---------------------------------------------------------------------------------------------------------------
	Private Sub DoSpecificTip()
		
		' Protect mode blocks this action even when it is reached by menu or hot key.
		If ProtectedFlag Then Exit Sub
		
		ScannerDropPush()
		
		Try
			
			Dim Answer As Boolean
			Dim NewTipToDisplay As Integer
			Dim LowTipNumber As Integer
			Dim HighTipNumber As Integer
			
			' Tip numbers shown to the user are shifted by TipOffset. Example: offset 10, 5 tips,
			' showing tip 2: the dialog starts at 12 with range 11 to 15, and entering 14 calls
			' ChangeTip(4).
			NewTipToDisplay = PassedRotationRec.TipOffset + TipToDisplay
			LowTipNumber = PassedRotationRec.TipOffset + 1
			HighTipNumber = PassedRotationRec.TipOffset + NumberOfTips
			
			AskInt32Owner(Me, "View Specific Tip", "Enter Tip Number", NewTipToDisplay, Answer, LowTipNumber, HighTipNumber, 6, AskIntNewX.Ask2IconIndex.FIND_BY_NUMBER)
			If Not Answer Then GoTo ExitSub
			
			' Choosing the tip already shown makes no ChangeTip call.
			If (NewTipToDisplay - PassedRotationRec.TipOffset) <> TipToDisplay Then
				ChangeTip(NewTipToDisplay - PassedRotationRec.TipOffset)
			End If
			
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
ExitSub: 
		ScannerDropPop()
		
	End Sub
	
	'--------------------------------------------------------------------------------
	Private Sub DoDisplay(ByVal PassedTipDisplayType As Integer)
		
		Try
			
			MousePush(Me, True)
			
			' The check marks follow the new type, and UpdateTipDisplay then swaps the visible
			' browser and its panel.
			TipDisplayType = PassedTipDisplayType
			mnuDispByName.Checked = (TipDisplayType = SQROTX.enumTipDisplayType.NAME)
			mnuDispBySquare.Checked = (TipDisplayType = SQROTX.enumTipDisplayType.SQ)
			
			UpdateTipDisplay()
			UpdateFormCaption()
			
			MousePop(Me)
			
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
	'--------------------------------------------------------------------------------
	Private Sub UpdateEnabled()
		
		Try
			
			' Each grid's options are enabled only in that grid's own view.
			mnuCombineSinglesNameGrid.Enabled = (TipDisplayType = SQROTX.enumTipDisplayType.NAME)
			mnuUseShortNamesNameGrid.Enabled = (TipDisplayType = SQROTX.enumTipDisplayType.NAME)
			mnuCombineSinglesSquareGrid.Enabled = (TipDisplayType = SQROTX.enumTipDisplayType.SQ)
			mnuUseShortNamesSquareGrid.Enabled = (TipDisplayType = SQROTX.enumTipDisplayType.SQ)
			
			If PassedTipDisplayRec.Name.CombineSinglesFlag Then
				' The checked state is shown in the text itself: a marker after 7 spaces, or 10
				' spaces with no marker, so the labels start at about the same place.
				mnuCombineSinglesNameGrid.Text = Space(7) & "֍ Combine Singles"
			Else
				mnuCombineSinglesNameGrid.Text = Space(10) & "Combine Singles"
			End If
			
			If PassedTipDisplayRec.Square.CombineSinglesFlag Then
				mnuCombineSinglesSquareGrid.Text = Space(7) & "֍ Combine Singles"
			Else
				mnuCombineSinglesSquareGrid.Text = Space(10) & "Combine Singles"
			End If
			
			If PassedTipDisplayRec.Name.UseShortNamesFlag Then
				mnuUseShortNamesNameGrid.Text = Space(7) & "֍ Use Short Names"
			Else
				mnuUseShortNamesNameGrid.Text = Space(10) & "Use Short Names"
			End If
			
			If PassedTipDisplayRec.Square.UseShortNamesFlag Then
				mnuUseShortNamesSquareGrid.Text = Space(7) & "֍ Use Short Names"
			Else
				mnuUseShortNamesSquareGrid.Text = Space(10) & "Use Short Names"
			End If
			
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
	Private Sub ToolbarVisibility()
		Static Busy As Boolean = False
		If Busy Then Exit Sub
		Busy = True
		Try
			' The protected and full-height toolbars each follow their own flag and are brought to
			' the front when shown; the standard toolbar shows only when neither flag is set, and
			' MeResize runs only when its visibility actually changes.
			ToolbarProtected.Visible = ProtectedFlag
			If ProtectedFlag Then
				ToolbarProtected.BringToFront()
			End If
			ToolbarFullHeight.Visible = FullHeightFlag
			If FullHeightFlag Then
				ToolbarFullHeight.BringToFront()
			End If
			Dim flagStandardToolbarVisibile As Boolean
			flagStandardToolbarVisibile = Not ProtectedFlag And Not FullHeightFlag
			If Toolbar1.Visible <> flagStandardToolbarVisibile Then
				Toolbar1.Visible = flagStandardToolbarVisibile
				MeResize()
			End If
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		Busy = False
	End Sub
	
	Private Sub UpdateMinuteGenerated()
		Dim workDeltaTime As Long
		Dim workComma As String
		Dim workAction As String
		Dim workNoMinutes As String
		
		Dim workX1 As Integer
		Dim workX2 As Integer
		Dim workX3 As Integer
		
		Dim workTimeStamp As Date
		
		Try
			' Absolute minutes between now and the tip's generation time, capped at 100 to mean
			' "over 99".
			workDeltaTime = Math.Abs(DateDiff(DateInterval.Minute, Now, TipDataRec(TipToDisplay).TipGenerationDateTime))
			If workDeltaTime > 99 Then
				workDeltaTime = 100
			End If
			' PreviousDeltaMinute caches the last value shown, so the labels are rebuilt only when
			' the minute count changes.
			If workDeltaTime <> PreviousDeltaMinute Then
				PreviousDeltaMinute = workDeltaTime
				' Example: 150 minutes is capped to 100 and shown as "Tip generated over 99
				' minutes ago". Exactly 1 minute uses the singular "minute ago".
				If workDeltaTime = 100 Then
					workDeltaTime = 99
					workAction = "Tip generated over"
					workNoMinutes = "minutes ago"
				Else
					workAction = "Tip generated"
					If workDeltaTime = 1 Then
						workNoMinutes = "minute ago"
					Else
						workNoMinutes = "minutes ago"
					End If
				End If
				' Beyond 30 minutes the clock time and date of generation are appended.
				If workDeltaTime > 30 Then
					' https://msdn.microsoft.com/en-us/library/zdtaw1bw(v=vs.110).aspx
					workTimeStamp = TipDataRec(TipToDisplay).TipGenerationDateTime
					workComma = "  ---  at " & Format(workTimeStamp, "hh:mm tt") & " on " & Format(workTimeStamp, "dd-MMM-yy")
				Else
					workComma = ""
				End If
				
				lblTipTimeBefore.Text = workAction
				lblTipTimeValue.Text = workDeltaTime.ToString()
				lblTipTimeAfter.Text = workNoMinutes & workComma
				
				' Lays the three labels out in a row with 4-pixel gaps, starting at
				' lblTipTimeBefore.Left, and repeats that left margin on the right. Example:
				' Before at 4 and 100 wide, Value at 108 and 20 wide, After at 132 and 80 wide, so
				' the panel is 216 wide and is then centered in ScaleWidth.
				workX1 = 4
				workX2 = lblTipTimeBefore.Left + lblTipTimeBefore.Width + workX1
				lblTipTimeValue.Left = workX2
				workX2 = workX2 + lblTipTimeValue.Width + workX1
				lblTipTimeAfter.Left = workX2
				workX3 = workX2 + lblTipTimeAfter.Width + lblTipTimeBefore.Left
				panelTipGenerationTime.Width = workX3
				
				PanelMove(panelTipGenerationTime, (ScaleWidth - workX3) \ 2, panelTipGenerationTime.Top, -1)
			End If
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
End Class
End Namespace
