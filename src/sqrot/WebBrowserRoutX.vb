' Drives a Windows Forms WebBrowser control for the rest of the program: navigating to files or
' URLs, clearing the page, showing its dialogs, clipboard and selection commands, scrolling,
' stepped zoom, reading and writing HTML, clicking links and taking thumbnails. Module state is
' the two public URL-conversion flags plus a cached IeVersion. WebBrowserRegistryRead fills all
' three and WebBrowserRegistryWrite saves the flags. WebBrowserNavigate reads the flags on every
' call and re-reads the version while it is zero or below. Waiting is done by polling IsBusy or
' ReadyState with short sleeps and NetMisc.DoEvents, so UI-thread callers keep pumping messages
' while they block. Nearly every member catches its own exceptions and either reports them through
' ExceptionRout or swallows them, returning a default such as an empty string or -1.
Imports System.Text
Imports System.Windows.Forms
Namespace sqrot
Public Module WebBrowserRoutX
''' <summary>
''' Registry value names for the two conversion flags, used only by the WebBrowserRegistryRead and
''' WebBrowserRegistryWrite pair.
''' </summary>
Private Const REG_CONVERT_SPACES As String = "WebConvertSpacesFlag"
Private Const REG_CONVERT_SLASHES As String = "WebConvertSlashesFlag"

''' <summary>
''' Poll interval and cap for the busy loop in WebBrowserNavigate. The counter only adds sleep time,
''' so the timeout branch runs on the 451st poll, when 451 x 100 = 45100 first exceeds 45000. Time
''' spent inside DoEvents is not counted.
''' </summary>
Private Const SLEEP_TIME_MILLISEC As Integer = 100
Private Const TIMEOUT_MILLISEC As Integer = 45000

''' <summary>
''' When set, WebBrowserNavigate turns every space in the URL into %20. On read it defaults to True
''' only when the registry version is below 7.
''' </summary>
Public WebConvertSpacesFlag As Boolean
''' <summary>
''' When set, WebBrowserNavigate turns every backslash in the URL into a forward slash. It defaults
''' to True on read.
''' </summary>
Public WebConvertSlashesFlag As Boolean
''' <summary>
''' Starts at 0 and holds -1 if the registry read failed. Because WebBrowserNavigate re-reads while
''' this is 0 or less, a failed read is retried on each navigation.
''' </summary>
Private IeVersion As Single

'******************************************************************************
'SUB: WebBrowserNavigateBlank
'
'PURPOSE: Navigate the web browser to the "about:blank" page.
'
'RETURN: none
'******************************************************************************
Public Sub WebBrowserNavigateBlank(ByVal WebBrowser1 As WebBrowser)
  ' Waits on IsBusy only. ReadyState is not checked here, so the blank page may still be
  ' completing when this returns.
  Try
    WebBrowser1.Navigate(New Uri("about:blank"))
    WebBrowserWaitUntiLNotBusy(WebBrowser1)
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserNavigate
'
'PURPOSE: Display a web or file page.
'
'RETURN: ErrorFlag, False=success
'******************************************************************************
Public Sub WebBrowserNavigate( _
    ByVal WebBrowser1 As WebBrowser, _
    ByRef FilePathname As String, _
    ByRef ErrorFlag As Boolean, _
    Optional ByVal OptionMask As Short = 0)

  Const METHOD_NAME As String = "WebBrowserNavigate"
  ' Marks how far the With block got (1, 4, 5), so the error message tells which step failed. It
  ' stays 0 when the exception came before the browser was touched.
  Dim ErrorSpot As Integer

  ' OptionMask bits: 1 shows messages, 2 marks the target as a web page so a timeout offers a
  ' retry, 4 suppresses the optional DoEvents calls, and 8 also waits for ReadyState Complete. For
  ' example, 3 shows messages, offers a retry and pumps messages, but does not wait for Complete.
  Dim ExplicitFlag As Boolean
  Dim DoisApageFlag As Boolean
  Dim DoeventsFlag As Boolean
  Dim sUrl As String = String.Empty

  Dim Msg As String
  Dim SleepCnt As Integer

  '- Init
  ErrorFlag = True

  '- Process option mask flags
  ExplicitFlag = ((OptionMask And 1) <> 0)
  DoisApageFlag = ((OptionMask And 2) <> 0)
  ' The test is inverted, so OptionMask 0 means DoEvents is pumped.
  DoeventsFlag = ((OptionMask And 4) = 0) 'inverted

  Try
    '- Process doevents
    If DoeventsFlag Then NetMisc.DoEvents()

    '- Is there a valid filename?
    If String.IsNullOrEmpty(FilePathname.Trim) Then
      ' A blank or whitespace-only path shows this message whatever the explicit bit says, and
      ' ErrorFlag stays True.
      Msg = "WebBrowserNavigate -- No file specified."
      MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, "", MyMsgBox2X.MMB2.MSIE, 0, 0, 0, "", "", "")
      Exit Sub
    End If

    '- Test if URL was passed, else assume its a file
    Dim HasProtocolFlag As Boolean = WebMiscRout.HasProtocol(FilePathname, 1)
    ' Anything HasProtocol rejects is treated as a local path and must exist on disk. Paths with a
    ' protocol skip the existence check.
    If (Not (HasProtocolFlag)) Then
      '- Does the file exist?
      If (Not (VdcMisc.ExistFile(FilePathname))) Then
        ' The missing-file message appears only with bit 1. ErrorFlag stays True either way.
        If ExplicitFlag Then
          Msg = METHOD_NAME & " -- File not found." & vbCrLf & vbCrLf & _
            "File = " & FilePathname
          MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, "", MyMsgBox2X.MMB2.MSIE, 0, 0, 0, "", "", "")
        End If
        Exit Sub
      End If
    End If

    '- If its a DOC file, use method to show
    Dim ext As String = FileRoutX.GetFileExtension(FilePathname, True)
    ' The comparison relies on the extension coming back upper-case with its leading dot. Word
    ' files are converted and shown by WebBrowserImbedDocFile, and this path leaves ErrorFlag True
    ' even when the document displays.
    If ext = ".DOC" OrElse ext = ".DOCX" Then
      WebBrowserImbedDocFile(WebBrowser1, FilePathname)
      Exit Sub
    End If

    '- If needed, get version 
    If (IeVersion <= 0.0) Then
      ' In this method the version is used only in the error message text.
      IeVersion = RegistryGetInternetExplorerVersion()
    End If

    '- Remove doubled slash after the drive letter
    Dim s As String = FilePathname.Replace(":\\", ":\")

    '- Handle file with protocol
    If HasProtocolFlag Then
      ' A URL with a protocol is used as given, apart from the drive-slash cleanup above.
      sUrl = s
    Else
      sUrl = "file://" & s
    End If

    '- Convert backslash to frontslash for IE compatability
    If WebConvertSlashesFlag Then
      ' This also applies to URLs that arrived with a protocol, not just to file paths.
      sUrl = sUrl.Replace("\", "/")
    End If

    '- Convert spaces for IE compatability
    If WebConvertSpacesFlag Then
      sUrl = sUrl.Replace(" ", "%20")
    End If

    '- Start process
    With WebBrowser1
      ErrorSpot = 1

      '- Make sure web browser control is visible
      .Visible = True
      ' Reached only after Visible was set without error.
      ErrorSpot = 4

      '- Perform browser navigate
      .Navigate(New Uri(sUrl))

      If DoeventsFlag Then NetMisc.DoEvents()

      SleepCnt = 0
      ErrorSpot = 5
      ' Each pass sleeps 100 ms and then calls DoEvents, even when bit 4 asked to suppress the
      ' optional pumping.
      Do While .IsBusy
        '- Sleep thread a baby bit
        Threading.Thread.Sleep(SLEEP_TIME_MILLISEC)

        '- Only need to check timeout every so often
        SleepCnt += SLEEP_TIME_MILLISEC
        NetMisc.DoEvents()

        ' Without both bits 1 and 2, or when the user answers No, the sub exits with ErrorFlag
        ' still True. On Yes, the navigation restarts and the counter resets, so the wait can
        ' repeat for as long as the user keeps answering Yes.
        If SleepCnt > TIMEOUT_MILLISEC Then
          Dim TryAgainFlag As Boolean = False
          If ExplicitFlag Then
            If DoisApageFlag Then
              Msg = "Navigation Timeout" & vbCrLf & vbCrLf & _
                sUrl
              Dim Ans As MsgBoxResult = MyMsgBox2X.MyMsgBox2( _
                Msg, _
                MsgBoxStyle.YesNo Or _
                MsgBoxStyle.Question, _
                METHOD_NAME & " - Timeout", MyMsgBox2X.MMB2.MSIE, 0, 128, 0, "", "", "")
              If Ans = MsgBoxResult.Yes Then
                TryAgainFlag = True

                'clear the page before trying a 2nd time
                WebBrowserStopNavigation(WebBrowser1)
                WebBrowserNavigateBlank(WebBrowser1)
                .Navigate(New Uri(sUrl))

                If DoeventsFlag Then NetMisc.DoEvents()

                SleepCnt = 0
              End If 'try again answer=yes?
            End If 'web page?
          End If 'explicit?

          If (Not (TryAgainFlag)) Then Exit Sub
        End If 'timeout exceeded?
      Loop 'busy?

      ' Success is reported only once IsBusy has dropped within the time window.
      ErrorFlag = False
      If DoeventsFlag Then NetMisc.DoEvents()
      ' With bit 8 the sub also blocks until ReadyState is Complete. That second wait has no
      ' timeout.
      If ((OptionMask And 8) <> 0) Then
        WebbrowserWaitUntiLLoaded(WebBrowser1)
      End If

    End With

  Catch ex As Exception
    If ExplicitFlag Then
      ' Err.Description reflects the exception just caught. A message containing "disposed object"
      ' is ignored silently, and every other message is shown only with bit 1. ErrorFlag stays
      ' True in all cases.
      If Err.Description.Contains("disposed object") Then
      Else
        Msg = METHOD_NAME & " -- Error Spot=" & ErrorSpot & vbCrLf & vbCrLf & _
          "File = " & FilePathname & vbCrLf & vbCrLf & _
          "URL = " & sUrl & vbCrLf & vbCrLf & _
          Err.Description & vbCrLf & vbCrLf & _
          "IeVersion = " & IeVersion & vbCrLf & _
          "Convert Spaces = " & WebConvertSpacesFlag & vbCrLf & _
          "Convert Slashes = " & WebConvertSlashesFlag
        MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, "", MyMsgBox2X.MMB2.MSIE, 0, 0, 0, "", "", "")
      End If
    End If
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserClear
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserClear(ByVal WebBrowser1 As WebBrowser, _
  ByRef SuccessFlag As Boolean, _
  ByVal OptionMask As Short)

  Const METHOD_NAME As String = "WebBrowserClear"

  Dim DoeventsFlag As Boolean
  Dim ExplicitFlag As Boolean

  'init
  SuccessFlag = False
  ' The bit meanings differ from WebBrowserNavigate: here 1 turns DoEvents on rather than off, and
  ' 2 enables the error message.
  DoeventsFlag = ((OptionMask And 1) <> 0)
  ExplicitFlag = ((OptionMask And 2) <> 0)

  Try
    ' A missing or disposed browser has nothing to clear, so it is reported as success.
    If WebBrowser1 Is Nothing OrElse WebBrowser1.IsDisposed Then
      SuccessFlag = True
      Exit Sub
    End If

    ' The DoEvents bit also forces the control visible before pumping.
    If DoeventsFlag Then
      WebBrowser1.Visible = True
      NetMisc.DoEvents()
    End If

    'clear out the web browser
    'this is a way to abort loading in case is is slow
    WebBrowserNavigateBlank(WebBrowser1)

    ' Set even when WebBrowserNavigateBlank failed, because that sub catches and reports its own
    ' exceptions.
    SuccessFlag = True
  Catch ex As Exception
    If ExplicitFlag Then
      Dim Msg As String = METHOD_NAME & " Error"
      MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, _
        "VDC Error", MyMsgBox2X.MMB2.SQUARE_SHEET, 11, 1040, 0, "", "", "")
    End If
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserRegistryRead
'
'PURPOSE: Read user settings from the windows registry.
'
'RETURN: OUTPUT parameters
'******************************************************************************
Public Sub WebBrowserRegistryRead()
  ' The version must be read before the spaces flag, because that flag's default depends on it.
  ' For example, 6 gives a default of True and 11 gives False. A failed read returns -1, which is
  ' below 7, so the default is True.
  IeVersion = RegistryGetInternetExplorerVersion()
  WebConvertSpacesFlag = _
    RegistryX.RegistryReadBoolean(REG_CONVERT_SPACES, _
    (IeVersion < 7.0))
  WebConvertSlashesFlag = _
    RegistryX.RegistryReadBoolean(REG_CONVERT_SLASHES, True)
End Sub

'******************************************************************************
'SUB: WebBrowserRegistryWrite
'
'PURPOSE: Write user setting to the windows registry.
'******************************************************************************
Public Sub WebBrowserRegistryWrite()
  ' Saves the current in-memory values so the next WebBrowserRegistryRead restores them.
  RegistryX.RegistryWriteBoolean(REG_CONVERT_SPACES, WebConvertSpacesFlag)
  RegistryX.RegistryWriteBoolean(REG_CONVERT_SLASHES, WebConvertSlashesFlag)
End Sub

'******************************************************************************
'SUB: WebBrowserPageSetup
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserPageSetup(ByVal WebBrowser1 As WebBrowser)
  Try
    WebBrowser1.ShowPageSetupDialog()
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserPrint
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserPrint(ByVal WebBrowser1 As WebBrowser)
  Try
    Dim Msg As String = "Print page content?"
    ' Cancel is the default button. Any answer other than Yes skips printing.
    Dim Ans As MsgBoxResult = MyMsgBox2X.MyMsgBox2(Msg, _
      MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or _
      MsgBoxStyle.DefaultButton2, _
      "Confirm Print", MyMsgBox2X.MMB2.NONE, 512, 0, 0, _
      "Print", "Cancel", "")
    If (Ans <> MsgBoxResult.Yes) Then Exit Sub

    WebBrowser1.Print()

  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserProperties
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserProperties(ByVal WebBrowser1 As WebBrowser)
  Try
    WebBrowser1.ShowPropertiesDialog()
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserPrintPreview
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserPrintPreview(ByVal WebBrowser1 As WebBrowser)
  Try
    WebBrowser1.ShowPrintPreviewDialog()
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserCopyToClipboard
'
'PURPOSE: Execute webpage COPY command
'******************************************************************************
Public Sub WebBrowserCopyToClipboard(ByVal WebBrowser1 As WebBrowser)
  Try
    ' Goes through the document's command interface. A Nothing Document raises an exception that
    ' is reported here.
    WebBrowser1.Document.ExecCommand("Copy", True, Nothing)
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserSelectAll
'
'PURPOSE: Select all page content.
'******************************************************************************
Public Sub WebBrowserSelectAll(ByVal WebBrowser1 As WebBrowser)
  Try
    WebBrowser1.Document.ExecCommand("SelectAll", False, Nothing)
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserSelectNone
'
'PURPOSE: Unselect page content.
'******************************************************************************
Public Sub WebBrowserSelectNone(ByVal WebBrowser1 As WebBrowser)
  Try
    WebBrowser1.Document.ExecCommand("Unselect", False, Nothing)
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserSaveAs
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserSaveAs(ByVal WebBrowser1 As WebBrowser)
  Try
    WebBrowser1.ShowSaveAsDialog()
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserSearch
'
'PURPOSE: Show search window.
'******************************************************************************
Public Sub WebBrowserSearch(ByVal WebBrowser1 As WebBrowser)
  Try
    ' Errors are swallowed silently here, unlike the dialog helpers, which report them.
    WebBrowser1.GoSearch()
  Catch ex As Exception
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserFindOnPage
'
'PURPOSE: Show the Find dialog control-F.
'******************************************************************************
Public Sub WebBrowserFindOnPage(ByVal WebBrowser1 As WebBrowser)
  Try
    ' Pump, select, focus, then send Ctrl+F, so the keystroke reaches the browser rather than
    ' whichever control held focus. SendWait blocks until the keys are processed.
    NetMisc.DoEvents()

    WebBrowser1.Select()

    WebBrowserSetFocus(WebBrowser1)

    System.Windows.Forms.SendKeys.SendWait("^f")
    NetMisc.DoEvents()
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserSetFocus
'
'PURPOSE: Set focus to the browser control.
'******************************************************************************
Public Sub WebBrowserSetFocus(ByVal WebBrowser1 As WebBrowser)
  Try
    ' Any failure to take focus is ignored.
    Misc.SetFocusTo(WebBrowser1)
  Catch ex As Exception
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserScrollToBottom
'
'PURPOSE:
'******************************************************************************
Public Sub WebBrowserScrollToBottom(ByVal WebBrowser1 As WebBrowser)
  Try
    If WebBrowser1 Is Nothing Then Exit Sub
    If WebBrowser1.IsDisposed Then Exit Sub
    If WebBrowser1.Document Is Nothing Then Exit Sub

    ' Late-bound call into the page's DOM window. Asking for y = 50000 lands at the bottom of any
    ' page whose scroll range does not exceed that value.
    WebBrowser1.Document.DomDocument.parentWindow.scrollTo(0, 50000)
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserScrollToTop
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserScrollToTop(ByVal WebBrowser1 As WebBrowser)
  Try
    If WebBrowser1 Is Nothing Then Exit Sub
    If WebBrowser1.IsDisposed Then Exit Sub
    If WebBrowser1.Document Is Nothing Then Exit Sub

    ' Scrolls to x = 0, y = 0 through the same late-bound window call.
    WebBrowser1.Document.DomDocument.parentWindow.scrollTo( _
      0, _
      0)

  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebbrowserScrollToPosition
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserScrollToPosition( _
    ByVal WebBrowser1 As WebBrowser, _
    ByVal Position As Integer)

  Try
    If WebBrowser1 Is Nothing Then Exit Sub
    If WebBrowser1.IsDisposed Then Exit Sub
    If WebBrowser1.Document Is Nothing Then Exit Sub

    ' Position is a vertical pixel offset. The horizontal position is always reset to 0.
    WebBrowser1.Document.DomDocument.parentWindow.scrollTo(0, Position)
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'FUNC: WebBrowserScrollPositionGet
'
'PURPOSE: Get current web browser scroll position.
'
'RETURN: scroll position
'******************************************************************************
Public Function WebBrowserScrollPositionGet(ByVal WebBrowser1 As WebBrowser) As Integer
  ' There are no guards or Try here: a Nothing Document, or a page with no HTML element, raises to
  ' the caller. It returns the html element's ScrollTop, the same value WebBrowserTopLineGet
  ' reads.
  Dim doc As HtmlDocument = WebBrowser1.Document
  Dim e As HtmlElement = doc.GetElementsByTagName("HTML")(0)
  Return e.ScrollTop
End Function

'******************************************************************************
'SUB; WebBrowserGoBack
'
'PURPOSE: Emulate the browser back button functionality.
'******************************************************************************
Public Sub WebBrowserGoBack(ByVal WebBrowser1 As WebBrowser)
  Try
    ' Any exception is swallowed, so the call is a no-op on failure.
    WebBrowser1.GoBack()
  Catch ex As Exception
  End Try
End Sub

'******************************************************************************
'SUB; WebBrowserGoForward
'
'PURPOSE: Emulate the browser forward button functionality.
'******************************************************************************
Public Sub WebBrowserGoForward(ByVal WebBrowser1 As WebBrowser)
  Try
    WebBrowser1.GoForward()
  Catch ex As Exception
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserGoHome
'
'PURPOSE: Emulate the browser Home button functionality.
'******************************************************************************
Public Sub WebBrowserGoHome(ByVal WebBrowser1 As WebBrowser)
  Try
    WebBrowser1.GoHome()
  Catch ex As Exception
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserRefresh
'
'FUNC: Emulate the browser refresh button functionality.
'******************************************************************************
Public Sub WebBrowserRefresh(ByVal WebBrowser1 As WebBrowser)
  Try
    ' Any exception, including one from a Nothing Url, is swallowed.
    If WebBrowser1.Url.Equals("about:blank") Then
    Else
      WebBrowser1.Refresh()
    End If
  Catch ex As Exception
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserStopNavigation
'
'PURPOSE: Emulate the browser Stop button functionality.
'******************************************************************************
Public Sub WebBrowserStopNavigation(ByVal WebBrowser1 As WebBrowser)
  Try
    WebBrowser1.Stop()
  Catch ex As Exception
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserZoomPercent
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserZoomPercent( _
    ByVal WebBrowser1 As WebBrowser, _
    ByVal ZoomPercent As Integer)
  Try
    If WebBrowser1 Is Nothing Then Exit Sub
    If WebBrowser1.IsDisposed Then Exit Sub
    If WebBrowser1.ActiveXInstance Is Nothing Then Exit Sub
    ' The percent is passed unchanged to the control's ActiveX ExecWB call. Callers in this module
    ' pass 100 or a value from ZoomArray.
    WebBrowser1.ActiveXInstance.ExecWB(63, 2, ZoomPercent, IntPtr.Zero)
  Catch ex As Exception
    ' One specific COM error number is ignored silently. Every other error is reported.
    If Err.Number = -2147221248 Then
      Exit Sub
    End If
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'FUNC: WebBrowserZoom100
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserZoom100( _
    ByVal WebBrowser1 As WebBrowser, _
    ByRef ZoomPercent As Integer)

  ' A Static flag blocks re-entry while a zoom is in progress. Each of Zoom100, ZoomIn and ZoomOut
  ' has its own flag, so they do not block one another. The flag is cleared after the Try because
  ' the Catch handles every exception.
  Static ZoomBusyFlag As Boolean = False
  If ZoomBusyFlag Then Exit Sub
  ZoomBusyFlag = True
  Try
    ' ZoomPercent is ByRef so the caller keeps the current zoom for the next step.
    ZoomPercent = 100
    WebBrowserZoomPercent(WebBrowser1, ZoomPercent)
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
  ZoomBusyFlag = False
End Sub

''' <summary>
''' Zoom steps from 10 to 400. They must stay in ascending order, because WebBrowserZoomIn and
''' WebBrowserZoomOut search the array assuming sorted values.
''' </summary>
Private ZoomArray() As Integer = { _
    10, 20, 40, 50, 55, 60, 65, 70, 75, 80, 85, 90, 95, 100, 105, 110, 115, _
    120, 125, 130, 135, 140, 145, 150, 160, 175, 200, 225, 250, 300, 350, 400}


'******************************************************************************
'SUB: WebBrowserZoomOut
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserZoomOut( _
    ByVal WebBrowser1 As WebBrowser, _
    ByRef ZoomPercent As Integer)

  Static ZoomBusyFlag As Boolean = False
  If ZoomBusyFlag Then Exit Sub
  ZoomBusyFlag = True

  Try
    ' A zero or negative current zoom is treated as 100.
    If ZoomPercent <= 0 Then ZoomPercent = 100

    Dim idx As Integer
    Dim MaxIdx As Integer = ZoomArray.Length - 1
    ' Finds the first step at or above the current zoom, then moves back one. For example, 100 is
    ' at index 13, giving 95, and 97 also stops at 100, giving 95. At 10, the index -1 is clamped
    ' to 0, so the zoom stays 10. At 500 the loop completes with idx = 32, which becomes 31,
    ' giving 400.
    For idx = 0 To MaxIdx
      If ZoomPercent <= ZoomArray(idx) Then
        Exit For
      End If
    Next

    idx -= 1
    If idx < 0 Then idx = 0
    ZoomPercent = ZoomArray(idx)

    WebBrowserZoomPercent(WebBrowser1, ZoomPercent)

  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try

  ZoomBusyFlag = False
End Sub

'******************************************************************************
'SUB: WebBrowserZoomIn
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserZoomIn( _
    ByVal WebBrowser1 As WebBrowser, _
    ByRef ZoomPercent As Integer)

  Static ZoomBusyFlag As Boolean = False
  If ZoomBusyFlag Then Exit Sub
  ZoomBusyFlag = True

  Try
    If ZoomPercent <= 0 Then ZoomPercent = 100

    Dim MaxIdx As Integer = ZoomArray.Length - 1
    Dim idx As Integer = MaxIdx
    ' Scans down from the top for the last step at or below the current zoom, then moves up one.
    ' For example, 100 gives 105 and 102 also gives 105. At 400, index 32 is clamped to 31, so it
    ' stays 400. At 5 the scan ends at -1, giving index 0 and a zoom of 10.
    Do While idx >= 0
      If ZoomPercent < ZoomArray(idx) Then
        idx -= 1
      Else
        Exit Do
      End If
    Loop

    idx += 1
    If idx > MaxIdx Then idx = MaxIdx
    ZoomPercent = ZoomArray(idx)

    WebBrowserZoomPercent(WebBrowser1, ZoomPercent)

  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try

  ZoomBusyFlag = False
End Sub

'******************************************************************************
'SUB: WebBrowserInnerHtmlSet
'
'PURPOSE: Set the web page body inner html.
'******************************************************************************
Public Sub WebBrowserInnerHtmlSet(ByVal WebBrowser1 As WebBrowser, _
    ByRef InnerHtml As String)
  Dim o As Object
  Try
    ' The wait runs before the guards. WebBrowserWaitUntiLNotBusy checks for Nothing and disposed
    ' on its own.
    WebBrowserWaitUntiLNotBusy(WebBrowser1)
    If WebBrowser1 Is Nothing Then Exit Sub
    If WebBrowser1.IsDisposed Then Exit Sub
    If WebBrowser1.Document Is Nothing Then Exit Sub
    ' A Nothing argument becomes an empty string, which empties the body.
    If String.IsNullOrEmpty(InnerHtml) Then InnerHtml = ""

    '- Set html contents
    o = WebBrowser1.Document.DomDocument.body
    ' Late-bound on the DOM body. A page with no body raises an exception, which is reported by
    ' the Catch.
    o.InnerHtml = InnerHtml

    '- Scroll back to top
    o.scrollTop = 0

    '- Tell vb this objet is gone, so it can be reclaimed
    o = Nothing

  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'FUNC: WebBrowserInnerHtmlGet
'
'PURPOSE: Get the web page body inner html.
'
'RETURN: html
'******************************************************************************
Public Function WebBrowserInnerHtmlGet(ByVal WebBrowser1 As WebBrowser) As String
  Try
    If WebBrowser1 IsNot Nothing Then
      If WebBrowser1.Document IsNot Nothing Then
        If WebBrowser1.Document.DomDocument IsNot Nothing Then
          ' A Nothing body raises an exception, which is reported, and the empty string is
          ' returned.
          Return WebBrowser1.Document.DomDocument.body.InnerHtml
        End If
      End If
    End If
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
  Return String.Empty
End Function

'******************************************************************************
'FUNC: WebBrowserOuterHtmlGet
'
'PURPOSE: Get the web page body outer html.
'
'RETURN: html
'******************************************************************************
Public Function WebBrowserOuterHtmlGet(ByVal WebBrowser1 As WebBrowser) As String
  Try
    ' There are no guards here. Any Nothing along the chain is reported and the empty string
    ' returned.
    Return WebBrowser1.Document.DomDocument.body.OuterHtml
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
  Return String.Empty
End Function

'******************************************************************************
'FUNC: WebBrowserAllHtmlGet
'
'PURPOSE: Get the web page all html.
'
'RETURN: html
'******************************************************************************
Public Function WebBrowserAllHtmlGet(ByVal WebBrowser1 As WebBrowser) As String
  Try
    ' DocumentText gives the full document source, not only the body.
    Return WebBrowser1.DocumentText
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
  Return String.Empty
End Function

'******************************************************************************
'SUB: WebBrowserTopLineSet
'
'PURPOSE: Scroll the webpage to show the requested top line number.
'******************************************************************************
Public Sub WebBrowserTopLineSet(ByVal WebBrowser1 As WebBrowser, ByVal TopLine As Integer)
  Try
    If WebBrowser1 Is Nothing Then Exit Sub
    If WebBrowser1.IsDisposed Then Exit Sub
    If WebBrowser1.Document Is Nothing Then Exit Sub

    Dim doc As HtmlDocument = WebBrowser1.Document
    Dim e As HtmlElement = doc.GetElementsByTagName("HTML")(0)
    ' The value is written to the html element's ScrollTop, so it is a pixel offset.
    e.ScrollTop = TopLine

  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'FUNC: WebBrowserTopLineGet
'
'PURPOSE: Get the topline number currently displayed.
'
'RETURN: topline number
'******************************************************************************
Public Function WebBrowserTopLineGet(ByVal WebBrowser1 As WebBrowser) As Integer
  Try
    ' A Nothing browser raises an exception that is reported. That case and a Nothing Document
    ' both return -1.
    If Not (WebBrowser1.IsDisposed) Then
      If WebBrowser1.Document IsNot Nothing Then
        Dim doc As HtmlDocument = WebBrowser1.Document
        Dim e As HtmlElement = doc.GetElementsByTagName("HTML")(0)
        Return e.ScrollTop
      End If
    End If
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try

  Return -1 'default error return
End Function

'******************************************************************************
'FUNC: RegistryGetInternetExplorerVersion
'
'PURPOSE: Get the Internet Explorer version from the registry.
'
'RETURN: Ie Version
'******************************************************************************
Private Function RegistryGetInternetExplorerVersion() As Single
  Try
    ' Reads the Version value under the Internet Explorer key and converts it with
    ' NetMisc.ValSingle. On any exception it returns -1, which WebBrowserRegistryRead treats as
    ' below 7.
    Return NetMisc.ValSingle(RegFuncX.ReadRegistryGetValue(&H80000002, _
        "SOFTWARE\Microsoft\Internet Explorer", "Version"))
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
  Return -1 'default error return
End Function

'******************************************************************************
'SUB: WebBrowserLinkClick
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserLinkClick( _
    ByVal WebBrowser1 As WebBrowser, _
    ByRef LinkTitle As String, _
    ByRef FoundFlag As Boolean, _
    ByVal OptionMask As Short)
  Const METHOD_NAME As String = "WebBrowerLinkClick"

  FoundFlag = False

  Try

    '- Determine filter type
    Dim FilterType As String
    ' Bits 8 (innerText), 16 (name) and 32 (id) are tested in that order, so the lowest set bit
    ' picks the attribute. Bit 64 searches frames instead of the top document, and bit 1 reports a
    ' miss. For example, 73 = 64 + 8 + 1 matches innerText inside frames and reports a miss.
    If (OptionMask And 8) <> 0 Then
      FilterType = "innerText"
    ElseIf (OptionMask And 16) <> 0 Then
      FilterType = "name"
    ElseIf (OptionMask And 32) <> 0 Then
      FilterType = "id"
    Else
      MsgBox(METHOD_NAME & " - " & "OptionMask needs 10, 20, or 40")
      Exit Sub
    End If

    Dim elems As HtmlElementCollection
    If (OptionMask And 64) = 0 Then
      ' Only anchor tags are searched. The first exact, case-sensitive match is clicked and the
      ' sub returns at once.
      elems = WebBrowser1.Document.GetElementsByTagName("a")

      Dim el As HtmlElement
      Dim sVal As String
      For Each el In elems
        sVal = el.GetAttribute(FilterType).ToString()
        If sVal.Equals(LinkTitle) Then
          FoundFlag = True
          el.InvokeMember("click")
          Exit Sub
        End If
      Next

    Else

      'Get document window object .
      Dim di As HtmlWindow = WebBrowser1.Document.Window
      'Now get the all frames within that window.
      Dim hColl As HtmlWindowCollection = di.Frames
      'Loop three the htmlwindow collection inside each document.
      For Each dict As HtmlWindow In hColl
        ' Exit For leaves only this frame's loop, so later frames are still searched and one link
        ' per frame can be clicked. Exceptions inside a frame skip that frame silently.
        Try
          'Here you will get elements of frames(Document).
          elems = dict.Document.GetElementsByTagName("a")
          For Each el As HtmlElement In elems
            Dim sVal As String = _
                el.GetAttribute(FilterType).ToString()
            If sVal.Equals(LinkTitle) Then
              FoundFlag = True
              el.InvokeMember("click")
              Exit For
            End If
          Next
        Catch ex As Exception
        End Try
      Next
    End If

    If Not (FoundFlag) Then
      ' Numeric And treated as a Boolean: any nonzero result shows the not-found message.
      If OptionMask And 1 Then
        MsgBox("Link '" & FilterType & "' not found: '" & LinkTitle & "'")
      End If
    End If

  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try

End Sub

'******************************************************************************
'FUNC: WebBrowserTextIsSelected
'
'PURPOSE: Determine if text selection exist on web browser page.
'
'RETURN: Success
'******************************************************************************
Public Function WebBrowserTextIsSelected(ByVal WebBrowser1 As WebBrowser) As Boolean
  Try
    ' Late-bound read of the selection type. Any failure, including a missing document, gives
    ' False.
    Return (WebBrowser1.Document.DomDocument.Selection.Type <> "None")
  Catch ex As Exception
  End Try
  Return False
End Function

'******************************************************************************
'FUNC: WebBrowserActiveElementType
'
'PURPOSE: 
'
'RETURN: TYPE
'******************************************************************************
Public Function WebBrowserActiveElementType(ByVal WebBrowser1 As WebBrowser) As String
  Try
    ' Returns the focused element's type attribute, or the empty string on any failure.
    Return WebBrowser1.Document.DomDocument.activeElement.Type
  Catch ex As Exception
  End Try
  Return String.Empty
End Function

'******************************************************************************
'FUNC: WebBrowserActiveElementAcceptsTextInput
'
'PURPOSE: Determine if focus is in element where is waiting for text input.
'
'RETURN: Success
'******************************************************************************
Public Function WebBrowserActiveElementAcceptsTextInput(ByVal WebBrowser1 As WebBrowser) As Boolean
  Dim Typ As String = WebBrowserActiveElementType(WebBrowser1)
  Select Case Typ
    ' Only these input types count as text entry. The empty string returned on failure falls to
    ' Case Else and gives False.
    Case "password", "text", "textarea", _
        "select-one", "select-multiple", "file"
      Return True
    Case Else
      Return False
  End Select
End Function

'******************************************************************************
'FUNC: WebBrowserGetUrl
'
'PURPOSE: Get the current web browser document url.
'
'RETURN: Url
'******************************************************************************
Public Function WebBrowserGetUrl(ByVal WebBrowser1 As WebBrowser) As String
  Try
    ' Each empty branch represents one missing precondition and falls through to the empty-string
    ' return.
    If WebBrowser1 Is Nothing Then
    ElseIf WebBrowser1.IsDisposed Then
    ElseIf WebBrowser1.Url Is Nothing Then
    ElseIf String.IsNullOrEmpty(WebBrowser1.Url.ToString) Then
    Else
      Return WebBrowser1.Url.ToString
    End If
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
  Return String.Empty
End Function

'******************************************************************************
'SUB: WebBrowserScrollToAnchorName
'
'PURPOSE: Scroll to a specific place in the webpage.
'******************************************************************************
Public Sub WebBrowserScrollToAnchorName(ByVal WebBrowser1 As WebBrowser, _
  ByRef AnchorName As String)

  Try
    ' A Nothing AnchorName raises an exception that the outer Catch swallows.
    If AnchorName.Length > 0 Then
      Try
        Dim o As Object = AnchorName
        ' Looks the anchor up in the DOM's All collection. scrollIntoView(True) aligns the element
        ' with the top of the view, and a failed lookup is ignored.
        WebBrowser1.Document.DomDocument.All(o).scrollIntoView(True)

      Catch ex As Exception
      End Try
    End If
  Catch ex As Exception
  End Try
End Sub

'******************************************************************************
'FUNC: WebBrowserShowElements
'
'PURPOSE: Show all elements in content for debugging.
'******************************************************************************
Public Sub WebBrowserShowElements(ByVal WebBrowser1 As WebBrowser)
  Try
    Dim OutStr As New System.Text.StringBuilder
    OutStr.AppendLine(WebBrowserGetUrl(WebBrowser1))
    OutStr.AppendLine()

    ' Document.All is flat, so children printed by MeShowChildElements also appear again later as
    ' their own top-level entries.
    Dim HtmlColl As HtmlElementCollection = WebBrowser1.Document.All
    Dim min As Integer = 0
    Dim max As Integer = HtmlColl.Count - 1
    Dim idx As Integer
    Dim el As HtmlElement
    For idx = min To max
      el = HtmlColl(idx)
      With el
        ' Each line reads "index - tag - name". The index is the element's position in the flat
        ' All collection.
        OutStr.AppendLine(idx.ToString & " - " & .TagName & " - " & .Name)
        If .Children.Count > 0 Then MeShowChildElements(el, OutStr, 1)
      End With
    Next
    MyMsgBox2X.MyMsgBox2NoReturn(OutStr.ToString, MsgBoxStyle.Information, _
      "Web Page Elements", MyMsgBox2X.MMB2.MSIE, 8, 0, 0, "", "", "")

  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'FUNC: MeShowChildElements
'
'PURPOSE: 
'******************************************************************************
Private Sub MeShowChildElements(ByVal elm As HtmlElement, _
    ByRef OutStr As StringBuilder, _
    ByVal Depth As Integer)
  Dim el As HtmlElement
  Dim idx As Integer
  Dim min As Integer = 0
  Dim max As Integer = elm.Children.Count - 1
  For idx = min To max
    el = elm.Children(idx)
    With el
      ' Indents by four spaces per level. The index here counts siblings under the same parent,
      ' and the recursion depth equals the DOM nesting depth.
      OutStr.AppendLine(Space(Depth * 4) & idx.ToString & " - " & .TagName & " - " & .Name)
      If .Children.Count > 0 Then MeShowChildElements(el, OutStr, Depth + 1)
    End With
  Next
End Sub

'******************************************************************************
'SUB: WebBrowserImbedDocFile
'
'PURPOSE: Convert a Word document to html and show it in the web browser.
'******************************************************************************
Public Sub WebBrowserImbedDocFile(ByVal WebBrowser1 As WebBrowser, _
    ByVal FilePathname As String)
  Dim application As System.Type
  Dim documents, document As Object
  Dim saveformat As Integer
  Dim fileArray(), newDocArray() As Object
  Try
    ' Late binding by ProgID. When Word is not registered this returns Nothing and the sub exits
    ' silently without showing anything.
    application = System.Type.GetTypeFromProgID("Word.Application")

    If application Is Nothing Then
      Exit Sub
    End If

    Dim wordApplication As Object
    wordApplication = Activator.CreateInstance(application)
    saveformat = 8 'htm file

    fileArray = New Object() {FilePathname}
    ' Every conversion targets the same fixed WordDoc.HTML path in the startup folder. The second
    ' element is the format passed to SaveAs.
    newDocArray = New Object() {System.Windows.Forms.Application.StartupPath + "\WordDoc.HTML", saveformat}

    ' Documents, Open and SaveAs are called through reflection. Open receives the source path, and
    ' SaveAs receives the output name and the format.
    documents = application.InvokeMember("Documents", Reflection.BindingFlags.GetProperty, Nothing, wordApplication, Nothing)

    document = documents.GetType.InvokeMember("Open", Reflection.BindingFlags.InvokeMethod, Nothing, documents, fileArray)
    document.GetType.InvokeMember("SaveAs", Reflection.BindingFlags.InvokeMethod, Nothing, document, newDocArray)

    ' Word is quit before navigating. The saved HTML file remains on disk for the browser to load.
    wordApplication.quit()
    ' Navigates directly rather than through WebBrowserNavigate, so neither the conversion flags
    ' nor the busy wait apply.
    WebBrowser1.Navigate(newDocArray(0).ToString())
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'FUNC: WebBrowserStyleSheetAdd
'
'PURPOSE: Make style changes to the active web page.
'******************************************************************************
Public Sub WebBrowserStyleSheetAdd(ByVal WebBrowser1 As WebBrowser, _
    ByVal StyleSheet As String)
  Try
    With WebBrowser1.Document
      ' Takes the first head element. The style element's DOM node is set late-bound so its
      ' styleSheet.cssText can be assigned, and any failure is swallowed.
      Dim head As HtmlElement = .GetElementsByTagName("head")(0)
      Dim s As HtmlElement = .CreateElement("style")
      Dim el As Object = s.DomElement
      el.type = "text/css"
      el.styleSheet.cssText = StyleSheet
      ' Appended after existing styles, so its rules win over earlier rules of equal specificity.
      head.AppendChild(s)
    End With

  Catch ex As Exception
  End Try
End Sub

'******************************************************************************
'FUNC: WebBrowerContextMenuInitialize
'
'PURPOSE: Set the web browser default menu to the given context menu.
'******************************************************************************
Public Sub WebBrowerContextMenuInitialize( _
    ByVal WebBrowser1 As WebBrowser, _
    ByRef ContextMenuStrip1 As ContextMenuStrip)
  Try
    With WebBrowser1
      ' Disables the built-in menu so the assigned strip shows instead. The ContextMenuStrip1
      ' parameter is ByRef, but it is not reassigned.
      .IsWebBrowserContextMenuEnabled = False
      .ContextMenuStrip = ContextMenuStrip1
    End With
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'FUNC: WebBrowserThumbnailImage
'
'PURPOSE: Return a snapshot of the active browser page (bound to given coords)
' as an image.
'******************************************************************************
Public Function WebBrowserThumbnailImage( _
    ByVal WebBrowser1 As WebBrowser, _
    ByVal Width As Integer, _
    ByVal Height As Integer) As Drawing.Image

  Try
    With WebBrowser1
      ' Forcing visibility, hiding scrollbars and bringing the control to the front lets
      ' DrawToBitmap capture the full control bounds. These changes stay in place after the
      ' function returns.
      .Visible = True
      .ScrollBarsEnabled = False
      .BringToFront()

      Dim bitmap As New Bitmap(.Bounds.Width, .Bounds.Height)
      .DrawToBitmap(bitmap, New Drawing.Rectangle(0, 0, .Bounds.Width, .Bounds.Height)) 'canvas

      Dim ThumbNail As Bitmap
      ' Scales to exactly Width by Height without keeping the aspect ratio. The full-size bitmap
      ' is disposed, and the caller owns the returned thumbnail.
      ThumbNail = bitmap.GetThumbnailImage(Width, Height, Nothing, IntPtr.Zero)
      bitmap.Dispose()

      Return ThumbNail
    End With
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
  Return Nothing
End Function

'******************************************************************************
'SUB: WebBrowserWaitUntiLNotBusy
'
'PURPOSE: 
'******************************************************************************
Public Sub WebBrowserWaitUntiLNotBusy(ByVal WebBrowser1 As WebBrowser)
  Try
    NetMisc.DoEvents()

    If WebBrowser1 Is Nothing Then Exit Sub
    If WebBrowser1.IsDisposed Then Exit Sub

    With WebBrowser1
      ' Polls every 20 ms with no timeout, so it blocks until IsBusy drops.
      Do While .IsBusy
        Threading.Thread.Sleep(20)
        NetMisc.DoEvents()
      Loop
    End With

  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try

End Sub

'******************************************************************************
'SUB: WebbrowserWaitUntiLLoaded
'
'PURPOSE: 
'******************************************************************************
Public Sub WebbrowserWaitUntiLLoaded(ByVal WebBrowser1 As WebBrowser)
  Try
    NetMisc.DoEvents()

    If WebBrowser1 Is Nothing Then Exit Sub
    If WebBrowser1.IsDisposed Then Exit Sub

    With WebBrowser1
      'Wait for page to load
      Do Until .ReadyState = WebBrowserReadyState.Complete
        Threading.Thread.Sleep(20)
        NetMisc.DoEvents()
      Loop
    End With

  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserGetHeightInfo
'
'PURPOSE: Get the height of the document and of the viewport.
'******************************************************************************
Public Sub WebBrowserGetHeightInfo(ByVal WebBrowser1 As WebBrowser, _
    ByRef ContentHeight As Integer, _
    ByRef ViewportHeight As Integer)
  ContentHeight = -1
  ViewportHeight = -1

  Try
    If WebBrowser1.Document IsNot Nothing Then
      ' The viewport height comes from the root element's offsetHeight and the content height from
      ' the body's scrollHeight. Both stay -1 when the Document is Nothing or a call fails.
      ViewportHeight = WebBrowser1.Document.DomDocument.documentElement.offsetHeight
      ContentHeight = WebBrowser1.Document.DomDocument.body.scrollHeight
    End If
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserGetWidthInfo
'
'PURPOSE: Get the width of the document and of the viewport.
'******************************************************************************
Public Sub WebBrowserGetWidthInfo(ByVal WebBrowser1 As WebBrowser, _
    ByRef ContentWidth As Integer, _
    ByRef ViewportWidth As Integer)
  ContentWidth = -1
  ViewportWidth = -1

  Try
    If WebBrowser1.Document IsNot Nothing Then
      ' Same approach as WebBrowserGetHeightInfo, using offsetWidth and scrollWidth. Both stay -1
      ' on failure.
      ViewportWidth = WebBrowser1.Document.DomDocument.documentElement.offsetWidth
      ContentWidth = WebBrowser1.Document.DomDocument.body.scrollWidth
    End If
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try
End Sub

'******************************************************************************
'SUB: WebBrowserDocumentPut
'
'PURPOSE: Write data into the document.
'******************************************************************************
Public Sub WebBrowserDocumentPut(ByVal WebBrowser1 As WebBrowser, _
    ByVal HtmlContents As String)

  Try
    ' Writes into the currently loaded document. A Nothing Document raises an exception that is
    ' reported.
    WebBrowser1.Document.Write(HtmlContents)
  Catch ex As Exception
    ExceptionRout.ExceptionMessage(ex, "")
  End Try

End Sub

End Module
End Namespace
