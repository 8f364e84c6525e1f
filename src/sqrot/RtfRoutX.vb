' Gives forms a set of RichTextBox operations, most taking the target box as a parameter and
' keeping no state beyond a static flag inside RtfFindPrevious. Scrolling works by moving the
' caret and calling ScrollToCaret. RtfScrollByLineCount is the shared path for line and page moves
' and is built on RtfGetTopLine, RtfGetBottomLine, RtfScrollToBottom and RtfSetCaretToStartOfLine.
' Saving runs through dialog and file helpers outside this module and writes RTF markup or
' CRLF-normalised plain text depending on the chosen path. RtfFontChange saves and restores the
' selection around its change, while the scroll, find, highlight and clear routines leave the
' caret wherever they put it.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace sqrot
''' <summary>
''' Helpers for a RichTextBox passed in by the caller. Most routines report exceptions through
''' ExceptionMessage rather than throwing; the scroll, line and tab-clear routines do not catch.
''' The tab-stop routines send native messages through NativeMethods below.
''' </summary>
Friend Module RtfRoutX

    '--------------------------------------------------------------------------
    Public Sub RtfSaveAs(ByVal RichTextBox1 As RichTextBox, _
                         ByVal DefaultFolder As String, _
                         ByVal DefaultFilenameWithoutExtension As String, _
                         ByRef WasSavedFlag As Boolean, _
                         ByRef CloseParentFlag As Boolean, _
                         ByVal OptionMask As Short)

        '--------------------------------------------------------------------
        'bit 0:       0=Save as .txt or 1=Save as .rtf
        'bit 1:       0=Don't close parent afterward or 1=Close parent 
        '               afterward (only if bit 2 = 1)
        'bit 2:       0=Don't open file just created or 1=Open file just 
        '               created
        '--------------------------------------------------------------------

        Try
            ' Both outputs start False, so every early exit (choice abandoned, dialog cancelled,
            ' write failed or exception) reports nothing saved and no close request.
            WasSavedFlag = False
            CloseParentFlag = False

            ' With no selection the whole contents are saved without asking. With a selection the
            ' user chooses between the whole contents and the selected region.
            Dim DoEntireContentsFlag As Boolean = True
            If RichTextBox1.SelectionLength > 0 Then
                Dim MaxChoice As Integer = 2
                Dim uzChoiceArray(MaxChoice) As String
                uzChoiceArray(1) = "Entire contents"
                uzChoiceArray(2) = "Selected region only"
                Dim DefaultChoice As Integer = 2
                ButtonBox(Nothing, "Confirm Save", "Save to file?", _
                        MaxChoice, uzChoiceArray, DefaultChoice, MMB2.NONE, 1, 0)
                ' DefaultChoice is read back after ButtonBox. Zero or less abandons the save, 1
                ' keeps the whole contents and any other value saves only the selection. The array
                ' is sized MaxChoice + 1 with slot 0 unused, so the choices are numbered from 1.
                If DefaultChoice <= 0 Then Exit Sub
                If DefaultChoice = 1 Then DoEntireContentsFlag = True Else _
                    DoEntireContentsFlag = False
            End If

            Dim FilenameWithoutExtension As String
            ' A missing name falls back to "temp", while a given name goes through
            ' RemoveIllegalFilenameCharacters before an extension is added.
            If String.IsNullOrEmpty(DefaultFilenameWithoutExtension) Then FilenameWithoutExtension = _
                "temp" Else FilenameWithoutExtension = RemoveIllegalFilenameCharacters( _
                DefaultFilenameWithoutExtension)

            ' Turns Nothing into an empty string so FolderAndFilename always receives a string.
            If String.IsNullOrEmpty(DefaultFolder) Then DefaultFolder = String.Empty

            Dim DefaultFilespec As String
            Dim uExtension As String
            Dim uzFilter As String
            Dim uFilterIndex As Integer
            ' With the B0000_0001 flag set, the dialog proposes name.rtf with the RTF filter
            ' first. Otherwise it proposes name.txt with the filter index on the text-file entry.
            ' Example: an empty folder, a name of Nothing and the flag clear give a default of
            ' temp.txt.
            If (OptionMask And CInt(B0000_0001)) Then
                DefaultFilespec = FolderAndFilename(DefaultFolder, FilenameWithoutExtension & ".rtf")
                uzFilter = "Rich Text Format (*.rtf)|*.rtf|Text Files (*.txt)|*.txt"
                uFilterIndex = 1
            Else
                DefaultFilespec = FolderAndFilename(DefaultFolder, FilenameWithoutExtension & ".txt")
                uzFilter = "All Files (*.*)|*.*|Text Files (*.txt)|*.txt"
                uFilterIndex = 2
            End If

            Dim PathnameForOutputFile As String
            Dim UserPressedOkFlag As Boolean
            GetOutputPathname("Output file", _
                            DefaultFilespec, _
                            uzFilter, _
                            uFilterIndex, _
                            UserPressedOkFlag, _
                            0)
            If Not UserPressedOkFlag Then Exit Sub
            ' The chosen path is read back from DefaultFilespec, the variable that was handed to
            ' the dialog helper.
            PathnameForOutputFile = DefaultFilespec

            Dim ItemToSave As String
            ' The format follows the chosen path, not the flag. A path containing ".rtf" anywhere
            ' (compared case-sensitively) gets RTF markup; any other path gets plain text with
            ' line ends normalised to CRLF.
            If PathnameForOutputFile.Contains(".rtf") Then
                If DoEntireContentsFlag Then
                    ItemToSave = RichTextBox1.Rtf
                Else
                    ItemToSave = RichTextBox1.SelectedRtf
                End If
            Else
                If DoEntireContentsFlag Then
                    ItemToSave = RtfTextWithCrlfFix(RichTextBox1)
                Else
                    ItemToSave = RtfSelectedTextWithCrlfFix(RichTextBox1)
                End If
            End If

            Dim UserCancelledOrErrorFlag As Boolean
            FileContentsWriteString(PathnameForOutputFile, ItemToSave, UserCancelledOrErrorFlag)
            If UserCancelledOrErrorFlag Then Exit Sub
            ' Set only after the write reports neither a cancel nor an error.
            WasSavedFlag = True

            ' Comparing with Nothing here means comparing with zero, so the follow-up runs only
            ' when the B0000_0100 flag is set. Only the call made when B0000_0010 is also set
            ' receives CloseParentFlag, so without that flag it stays False.
            If Not (OptionMask And B0000_0100) = Nothing Then
                Dim uAskToCloseParentAfterSavingMsg As String = _
                    "Open the file just created?"
                Dim hParent As Form = Form.ActiveForm
                If (OptionMask And B0000_0010) = Nothing Then
                    OutputFileCreated("", "Output File Created", PathnameForOutputFile, _
                                0)
                Else
                    OutputFileCreated("", "Output File Created", PathnameForOutputFile, _
                              CloseParentFlag, 32)
                End If
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfFindNext(ByVal RichTextBox1 As RichTextBox, _
                            ByVal StrToFind As String, _
                            ByVal OptionMask As Short)

        '--------------------------------------------------------------------
        'Bit 0:       0=Don't match case or 1=Match case
        '--------------------------------------------------------------------

        Try
            ' An empty search string does nothing. A Nothing string raises an exception, which is
            ' reported through ExceptionMessage.
            If StrToFind.Length > 0 Then
                Dim CompareMethod As CompareMethod
                ' Binary compares exact character codes and so matches case, while Text ignores
                ' case.
                If (OptionMask And CInt(B0000_0001)) Then _
                    CompareMethod = CompareMethod.Binary Else _
                    CompareMethod = CompareMethod.Text

                Dim iFoundAt As Integer
                iFoundAt = RichTextBox1.SelectionStart
                Dim StartPoint As Integer = iFoundAt

                Dim Increment As Integer
                ' InStr counts from 1 while SelectionStart counts from 0, so SelectionStart + 1
                ' searches from the caret itself. With a selection the start is SelectionStart +
                ' 2, which skips the first character of the current match so the same match is not
                ' found again. Example: a selection at index 4 makes the search begin at index 5.
                If RichTextBox1.SelectionLength <= 0 Then _
                    Increment = 1 Else _
                    Increment = 2

                Dim Index As Integer
                Index = InStr(StartPoint + Increment, RichTextBox1.Text, StrToFind, _
                            CompareMethod)
                ' When nothing lies after the start point, the search wraps to the beginning of
                ' the text.
                If Index <= 0 Then Index = InStr(1, RichTextBox1.Text, StrToFind, _
                            CompareMethod)

                If Index > 0 Then
                    ' Converts InStr's 1-based position back to a 0-based character index.
                    iFoundAt = Index - 1

                    ' A match at the old start, with a selection as long as the search string, is
                    ' taken as the search wrapping round to the same occurrence. The message is
                    ' shown and that match is selected again.
                    If iFoundAt = StartPoint Then
                        If RichTextBox1.SelectionLength = StrToFind.Length Then
                            Dim MsgText As String = _
                                "There is only one occurrence of the search string" & vbCrLf & vbCrLf & StrToFind
                            MsgBox(MsgText, , "Find")
                        End If
                    End If

                    With RichTextBox1
                        .SelectionStart = iFoundAt
                        .SelectionLength = StrToFind.Length
                    End With

                Else
                    Dim MsgText As String = _
                        "Search string not found:" & vbCrLf & vbCrLf & StrToFind
                    MsgBox(MsgText, , "Find")
                End If

            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfFindPrevious(ByVal RichTextBox1 As RichTextBox, _
                               ByVal StrToFind As String, _
                               ByVal OptionMask As Short)

        '--------------------------------------------------------------------
        'bit 0:         0=Don't match case or 1=Match case
        '--------------------------------------------------------------------

        Const SearchBehindFlag As Integer = 0
        Const SearchAheadFlag As Integer = 1

        Dim SearchDirection As Integer = SearchBehindFlag

        Try
            ' The search string is used as a regular-expression pattern, so characters such as a
            ' dot or a parenthesis carry pattern meaning. An invalid pattern raises an exception
            ' that is reported through ExceptionMessage. Case is ignored unless the B0000_0001
            ' flag is set.
            Dim rgx_Options As RegexOptions = RegexOptions.None
            If (OptionMask And B0000_0001) = Nothing Then rgx_Options = _
                    CType(rgx_Options, RegexOptions) Or RegexOptions.IgnoreCase

            ' Empty text returns at once without any message.
            If RichTextBox1.TextLength = 0 Then Exit Sub

            Dim iFoundAt As Integer
            iFoundAt = RichTextBox1.SelectionStart

            Static fLastFindPreviousFoundNothing As Boolean = True

            If fLastFindPreviousFoundNothing AndAlso _
                        iFoundAt = 0 AndAlso SearchDirection = SearchAheadFlag Then
                iFoundAt = -1   'No more instances of string
                fLastFindPreviousFoundNothing = False
            ElseIf Not fLastFindPreviousFoundNothing AndAlso _
                        iFoundAt = 0 AndAlso SearchDirection = SearchAheadFlag Then
                fLastFindPreviousFoundNothing = False
                iFoundAt = 0
            End If

            Dim MatchObject As MatchCollection
            ' SearchDirection holds SearchBehindFlag, so matching runs RightToLeft and the
            ' collection lists matches from the end of the text back toward the start.
            MatchObject = Regex.Matches(RichTextBox1.Text, StrToFind, _
                        rgx_Options Or If(SearchDirection = SearchBehindFlag, _
                        RegexOptions.RightToLeft, RegexOptions.None))

            If MatchObject.Count = 0 Then
                fLastFindPreviousFoundNothing = True
                Dim MsgText As String = _
                    "Search string not found:" & vbCrLf & vbCrLf & StrToFind
                MsgBox(MsgText, , "Find")
                Exit Sub
            End If

            Dim iMatchCount As Integer = 0

            Dim iMatches As Match
            For Each iMatches In MatchObject
                iMatchCount += 1

                Select Case SearchDirection

                    Case SearchAheadFlag
                        If iMatches.Index > iFoundAt Then
                            RichTextBox1.Select(iMatches.Index, iMatches.Length)
                            Exit For
                        ElseIf iMatches.Index <= iFoundAt AndAlso iMatchCount = MatchObject.Count Then
                            RichTextBox1.Select(MatchObject(0).Index, MatchObject(0).Length)
                            Exit For
                        End If

                    ' The first match in that order lying before the caret is the nearest earlier
                    ' occurrence. If none lies before it, the last pass selects MatchObject(0),
                    ' which in right-to-left order is the final occurrence, so the search wraps to
                    ' the end. Example: matches at 0, 3 and 6 arrive as 6, 3, 0; a caret at 5
                    ' selects 3, and a caret at 0 selects 6.
                    Case SearchBehindFlag
                        If iMatches.Index < iFoundAt Then
                            RichTextBox1.Select(iMatches.Index, iMatches.Length)
                            Exit For
                        ElseIf iMatches.Index >= iFoundAt AndAlso _
                            iMatchCount = _
                            MatchObject.Count Then

                            RichTextBox1.Select(MatchObject(0).Index, _
                                MatchObject(0).Length)

                            Exit For
                        End If

                End Select
            Next

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Function RtfAddExtra(ByVal PassedStr As String) As String
        'Used to add extra characters necessary for rich text controls
        'to display the desired characters on the screen.  Sometimes
        'this is needed for passwords containing the character "\",
        'and possibly others.

        If String.IsNullOrEmpty(PassedStr) Then
            ' Nothing and an empty string both give an empty result.
            Return (String.Empty)
        Else
            ' Backslashes are doubled first, because escaping the braces first would add
            ' backslashes that the next step would double again. Example: a\{b becomes a\\\{b.
            Dim TempStr As String = _
                PassedStr.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
            Return (TempStr)
        End If

    End Function
    '--------------------------------------------------------------------------
    Public Function RtfGetTopLine(ByVal RichTextBox1 As RichTextBox) As Integer

        ' The character at the top-left pixel of the client area lies on the topmost visible
        ' line. The result is zero-based.
        Dim RtfTopLine As Int32

        RtfTopLine = RichTextBox1.GetLineFromCharIndex( _
                            RichTextBox1.GetCharIndexFromPosition(New Point(0, 0)))

        Return (RtfTopLine)

    End Function
    '--------------------------------------------------------------------------
    Public Function RtfGetBottomLine(ByVal RichTextBox1 As RichTextBox) As Integer

        Dim RtfBottomLine As Int32

        Dim iCharIndex As Integer
        With RichTextBox1
            ' The character nearest the bottom-left pixel of the client area lies on the lowest
            ' visible line. When the text ends above that pixel the control returns the last
            ' character, so the result is the last line. The result is zero-based, like
            ' RtfGetTopLine.
            iCharIndex = .GetCharIndexFromPosition( _
                                New Point(0, .ClientSize.Height - 1))

            RtfBottomLine = .GetLineFromCharIndex(iCharIndex)
        End With

        Return (RtfBottomLine)

    End Function
    '--------------------------------------------------------------------------
    Public Sub RtfSetTopLine(ByVal RichTextBox1 As RichTextBox, _
                             ByVal RtfTopLine As Integer)

        Try
            ' A target of zero or less goes straight to the top; any other target is reached by
            ' scrolling the difference from the current top. Example: a top of 10 and a target of
            ' 4 scroll by -6. Targets past the last line are held back by the clamp in
            ' RtfScrollByLineCount.
            If RtfTopLine <= 0 Then
                RtfScrollToTop(RichTextBox1)
            Else
                Dim ScrollCount As Integer = RtfTopLine - _
                        RtfGetTopLine(RichTextBox1)
                RtfScrollByLineCount(RichTextBox1, ScrollCount)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfPastePictureFromClipboard(ByVal RichTextBox1 As RichTextBox)

        Try
            If ClipboardContainsImage() Then
                Const WM_PASTE = &H302
                Dim nResult As Int32
                ' WM_PASTE is sent straight to the control's window so the control inserts the
                ' clipboard image itself. Without an image nothing is sent, and the return value
                ' is not examined.
                nResult = NativeMethods.SendMessageByVal(RichTextBox1.Handle, _
                        WM_PASTE, 0, 0)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfScrollToTop(ByVal RichTextBox1 As RichTextBox)

        Const EM_SCROLL As Int32 = &HB5
        Const WM_VSCROLL As Int32 = &H115
        Const SB_BOTTOM As Int32 = 7
        Const SB_ENDSCROLL As Int32 = 8
        Const SB_LEFT As Int32 = 6
        Const SB_LINEDOWN As Int32 = 1
        Const SB_LINELEFT As Int32 = 0
        Const SB_LINERIGHT As Int32 = 1
        Const SB_LINEUP As Int32 = 0
        Const SB_PAGEDOWN As Int32 = 3
        Const SB_PAGELEFT As Int32 = 2
        Const SB_PAGERIGHT As Int32 = 3
        Const SB_PAGEUP As Int32 = 2
        Const SB_RIGHT As Int32 = 7
        Const SB_THUMBPOSITION As Int32 = 4
        Const SB_THUMBTRACK As Int32 = 5
        Const SB_TOP As Int32 = 6

        ' The caret goes to the start of the text and ScrollToCaret brings it into view.
        RichTextBox1.Select(0, 0)
        RichTextBox1.ScrollToCaret()

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfScrollToBottom(ByVal RichTextBox1 As RichTextBox)

        Const EM_SCROLL As Int32 = &HB5
        Const WM_VSCROLL As Int32 = &H115
        Const SB_BOTTOM As Int32 = 7
        Const SB_ENDSCROLL As Int32 = 8
        Const SB_LEFT As Int32 = 6
        Const SB_LINEDOWN As Int32 = 1
        Const SB_LINELEFT As Int32 = 0
        Const SB_LINERIGHT As Int32 = 1
        Const SB_LINEUP As Int32 = 0
        Const SB_PAGEDOWN As Int32 = 3
        Const SB_PAGELEFT As Int32 = 2
        Const SB_PAGERIGHT As Int32 = 3
        Const SB_PAGEUP As Int32 = 2
        Const SB_RIGHT As Int32 = 7
        Const SB_THUMBPOSITION As Int32 = 4
        Const SB_THUMBTRACK As Int32 = 5
        Const SB_TOP As Int32 = 6

        ' TextLength puts the caret after the last character, so ScrollToCaret brings the end into
        ' view. Any selection is replaced by that caret.
        RichTextBox1.Select(RichTextBox1.TextLength, 0)
        RichTextBox1.ScrollToCaret()

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfScrollPageUp(ByVal RichTextBox1 As RichTextBox)

        Const EM_SCROLL As Int32 = &HB5
        Const WM_VSCROLL As Int32 = &H115
        Const SB_BOTTOM As Int32 = 7
        Const SB_ENDSCROLL As Int32 = 8
        Const SB_LEFT As Int32 = 6
        Const SB_LINEDOWN As Int32 = 1
        Const SB_LINELEFT As Int32 = 0
        Const SB_LINERIGHT As Int32 = 1
        Const SB_LINEUP As Int32 = 0
        Const SB_PAGEDOWN As Int32 = 3
        Const SB_PAGELEFT As Int32 = 2
        Const SB_PAGERIGHT As Int32 = 3
        Const SB_PAGEUP As Int32 = 2
        Const SB_RIGHT As Int32 = 7
        Const SB_THUMBPOSITION As Int32 = 4
        Const SB_THUMBTRACK As Int32 = 5
        Const SB_TOP As Int32 = 6

        ' A page is the number of lines from the top visible line to the bottom one.
        RtfScrollByLineCount(RichTextBox1, RtfGetTopLine(RichTextBox1) - RtfGetBottomLine(RichTextBox1))

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfScrollPageDown(ByVal RichTextBox1 As RichTextBox)

        Const EM_SCROLL As Int32 = &HB5
        Const WM_VSCROLL As Int32 = &H115
        Const SB_BOTTOM As Int32 = 7
        Const SB_ENDSCROLL As Int32 = 8
        Const SB_LEFT As Int32 = 6
        Const SB_LINEDOWN As Int32 = 1
        Const SB_LINELEFT As Int32 = 0
        Const SB_LINERIGHT As Int32 = 1
        Const SB_LINEUP As Int32 = 0
        Const SB_PAGEDOWN As Int32 = 3
        Const SB_PAGELEFT As Int32 = 2
        Const SB_PAGERIGHT As Int32 = 3
        Const SB_PAGEUP As Int32 = 2
        Const SB_RIGHT As Int32 = 7
        Const SB_THUMBPOSITION As Int32 = 4
        Const SB_THUMBTRACK As Int32 = 5
        Const SB_TOP As Int32 = 6

        ' Scrolls down by the visible line span so the old bottom line becomes the new top.
        ' Example: a top of 20 and a bottom of 45 scroll by 25, giving a new top of 45.
        RtfScrollByLineCount(RichTextBox1, RtfGetBottomLine(RichTextBox1) - RtfGetTopLine(RichTextBox1))

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfScrollLineUp(ByVal RichTextBox1 As RichTextBox)

        Const EM_SCROLL As Int32 = &HB5
        Const WM_VSCROLL As Int32 = &H115
        Const SB_BOTTOM As Int32 = 7
        Const SB_ENDSCROLL As Int32 = 8
        Const SB_LEFT As Int32 = 6
        Const SB_LINEDOWN As Int32 = 1
        Const SB_LINELEFT As Int32 = 0
        Const SB_LINERIGHT As Int32 = 1
        Const SB_LINEUP As Int32 = 0
        Const SB_PAGEDOWN As Int32 = 3
        Const SB_PAGELEFT As Int32 = 2
        Const SB_PAGERIGHT As Int32 = 3
        Const SB_PAGEUP As Int32 = 2
        Const SB_RIGHT As Int32 = 7
        Const SB_THUMBPOSITION As Int32 = 4
        Const SB_THUMBTRACK As Int32 = 5
        Const SB_TOP As Int32 = 6

        RtfScrollByLineCount(RichTextBox1, -1)

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfScrollLineDown(ByVal RichTextBox1 As RichTextBox)

        Const EM_SCROLL As Int32 = &HB5
        Const WM_VSCROLL As Int32 = &H115
        Const SB_BOTTOM As Int32 = 7
        Const SB_ENDSCROLL As Int32 = 8
        Const SB_LEFT As Int32 = 6
        Const SB_LINEDOWN As Int32 = 1
        Const SB_LINELEFT As Int32 = 0
        Const SB_LINERIGHT As Int32 = 1
        Const SB_LINEUP As Int32 = 0
        Const SB_PAGEDOWN As Int32 = 3
        Const SB_PAGELEFT As Int32 = 2
        Const SB_PAGERIGHT As Int32 = 3
        Const SB_PAGEUP As Int32 = 2
        Const SB_RIGHT As Int32 = 7
        Const SB_THUMBPOSITION As Int32 = 4
        Const SB_THUMBTRACK As Int32 = 5
        Const SB_TOP As Int32 = 6

        ' Moves one line down; on the last line the clamp keeps the view on that line.
        RtfScrollByLineCount(RichTextBox1, 1)

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfScrollFarLeft(ByVal RichTextBox1 As RichTextBox)

        Const WM_HSCROLL As Int32 = &H114
        Const SB_BOTTOM As Int32 = 7
        Const SB_ENDSCROLL As Int32 = 8
        Const SB_LEFT As Int32 = 6
        Const SB_LINEDOWN As Int32 = 1
        Const SB_LINELEFT As Int32 = 0
        Const SB_LINERIGHT As Int32 = 1
        Const SB_LINEUP As Int32 = 0
        Const SB_PAGEDOWN As Int32 = 3
        Const SB_PAGELEFT As Int32 = 2
        Const SB_PAGERIGHT As Int32 = 3
        Const SB_PAGEUP As Int32 = 2
        Const SB_RIGHT As Int32 = 7
        Const SB_THUMBPOSITION As Int32 = 4
        Const SB_THUMBTRACK As Int32 = 5
        Const SB_TOP As Int32 = 6

        ' The caret goes to the start of its line, and ScrollToCaret scrolls fully left to it.
        RichTextBox1.Select(RichTextBox1.GetFirstCharIndexOfCurrentLine(), 0)
        RichTextBox1.ScrollToCaret()

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfScrollByLineCount(ByVal RichTextBox1 As RichTextBox, _
                                ByVal ScrollCount As Integer)

        ' Negative counts scroll up. The caret goes to the start of line top + ScrollCount, kept
        ' within the text. ScrollToCaret scrolls no further than it must, so going down the view
        ' first goes to the end, and then back up to leave that line at the top.
        With RichTextBox1
            Dim RtfLine As Integer = Math.Max(0, Math.Min(RtfGetTopLine(RichTextBox1) + ScrollCount, _
                                                          .GetLineFromCharIndex(.TextLength)))
            If ScrollCount > 0 Then RtfScrollToBottom(RichTextBox1)
            ' The caret replaces any selection, so the user's selection is lost after every scroll
            ' made this way.
            RtfSetCaretToStartOfLine(RichTextBox1, RtfLine)
            .ScrollToCaret()
        End With

    End Sub
    '--------------------------------------------------------------------------
    Public Function RtfColorStrFromColor(ByVal PassedColor As Color) As String

        'This routine returns a string which can be concatenated with
        'an RTB string to obtain the indicated color

        Dim iRed As Integer
        Dim iGreen As Integer
        Dim iBlue As Integer
        ColorToRgb(PassedColor, iRed, iGreen, iBlue)
        ' The pieces form one color-table entry ending in a semicolon. Example: components 255,
        ' 128 and 0 give \red255\green128\blue0;.
        Return ("\red" & iRed & "\green" & iGreen & "\blue" & iBlue & ";")

    End Function
    '--------------------------------------------------------------------------
    Public Sub RtfGetRowAndColumn(ByVal RichTextBox1 As RichTextBox, _
                                  ByRef IRow As Integer, _
                                  ByRef ICol As Integer)


        Try
            With RichTextBox1
                ' Both values are 1-based. Example: line starting at 40 and SelectionStart 43
                ' give ICol 4.
                IRow = .GetLineFromCharIndex(.SelectionStart) + 1
                ICol = .SelectionStart - .GetFirstCharIndexOfCurrentLine() + 1
            End With

        Catch ex As Exception
            ' An exception whose Err.Number is 5 is passed over silently, while others are
            ' reported. In either case IRow or ICol may keep whatever value they held before.
            If Not Err.Number = 5 Then ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfCopyPictureToRichTextBox(ByVal PictureBox1 As PictureBox, _
            ByVal RichTextBox1 As RichTextBox, _
            Optional ByVal UseClipboardToInsertImagesFlag As Boolean = False)

        Dim ReadOnlyFlag As Boolean = False
        Try
            ' Read-only is lifted for the insertion and set again after the Try block, so it comes
            ' back even when an exception was reported.
            ReadOnlyFlag = RichTextBox1.ReadOnly
            If ReadOnlyFlag Then RichTextBox1.ReadOnly = False

            If Not UseClipboardToInsertImagesFlag Then
                ' Without the clipboard option, RtfImageInsert does the insertion straight from
                ' the PictureBox image.
                RtfImageInsert(RichTextBox1, PictureBox1.Image)

            Else
                Dim clipboardData As IDataObject = Clipboard.GetDataObject()
                Dim formats() As String = clipboardData.GetFormats()

                Dim SavedClipboardContentsDictionary As New Dictionary(Of String, Object)
                ' Only data in the DeviceIndependentBitmap format is saved. The clipboard is later
                ' rebuilt from this dictionary alone, so it ends up holding that bitmap or, if
                ' there was none, an empty data object.
                For Each format2 As String In formats
                    If format2.ToString = "DeviceIndependentBitmap" _
                    Then SavedClipboardContentsDictionary.Add(format2, clipboardData.GetData(format2))
                Next format2

                ' The order matters: the picture must be on the clipboard before the paste
                ' message, and the saved bitmap is put back only after the paste.
                ClipboardImageSetFromPictureBox(PictureBox1)

                RtfPastePictureFromClipboard(RichTextBox1)

                Dim dataObj As New DataObject
                For Each NextItem As KeyValuePair(Of String, Object) In SavedClipboardContentsDictionary
                    dataObj.SetData(NextItem.Key, NextItem.Value)
                Next NextItem

                Clipboard.SetDataObject(dataObj)

            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        If ReadOnlyFlag Then RichTextBox1.ReadOnly = True
    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfSetFont(ByVal RichTextBox1 As RichTextBox, _
                            ByRef FontName As String, _
                            ByVal FontSize As Single, _
                            ByVal FontBoldFlag As Boolean, _
                            ByVal FontItalicFlag As Boolean)

        Try
            ' Bold and italic are OR-ed onto Regular, so both flags give Bold and Italic together
            ' and neither flag gives Regular.
            Dim uStyle As FontStyle = FontStyle.Regular
            If FontBoldFlag = True Then uStyle = uStyle _
                    Or FontStyle.Bold
            If FontItalicFlag = True Then uStyle = uStyle _
                    Or FontStyle.Italic

            ' Replaces the control's base Font. The Font constructor rejects a size of zero or
            ' less, which lands in the catch.
            RichTextBox1.Font = New Font(FontName, FontSize, uStyle)

        Catch ex As Exception
            ' The message lists the requested values so the failing combination can be seen.
            Dim MsgStr As String = _
              "Name = " & FontName & vbCrLf & _
              "Size = " & FontSize & vbCrLf & _
              "Bold = " & FontBoldFlag & vbCrLf & _
              "Italic = " & FontItalicFlag

            ExceptionMessage(ex, MsgStr)

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfFontSizeSet(ByVal RichTextBox1 As RichTextBox, _
                           ByVal FontSize As Single)

        Try
            With RichTextBox1
                ' Keeps the current name and style and changes only the size of the control's base
                ' font.
                .Font = New Font(.Font.Name, FontSize, .Font.Style)

            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfTabStopsClear(ByVal RichTextBox1 As RichTextBox)

        Const EM_SETTABSTOPS As Int32 = &HCB
        Dim ResultCode As Int32

        ' With a count of zero, EM_SETTABSTOPS returns the control to its default tab stops. The
        ' result code is not checked.
        ResultCode = NativeMethods.SendMessageByVal(RichTextBox1.Handle, _
            EM_SETTABSTOPS, 0, 0)

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfTabStopsSet(ByVal RichTextBox1 As RichTextBox, _
                     ByVal NumCharsBetweenStops As Integer)

        Try
            Const EM_SETTABSTOPS As Int32 = &HCB
            Dim ResultCode As Int32
            Dim TabStops(0) As Int32
            ' EM_SETTABSTOPS takes dialog template units, where one average character width is
            ' four units. Example: 8 characters between stops gives 32.
            TabStops(0) = NumCharsBetweenStops * 4

            ' A count of 1 makes the single value the spacing for every stop. Passing the Int32
            ' ByRef hands the control the address of that one-element list.
            ResultCode = NativeMethods.SendMessageByRef(RichTextBox1.Handle, _
                EM_SETTABSTOPS, 1, TabStops(0))

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfMaximizeVisibleLines(ByVal RichTextBox1 As RichTextBox)

        Try
            Dim FirstVisibleLine As Int32
            Dim iIndex As Int32


            Dim iFirstVisibleLine As Int32

            With RichTextBox1
                ' Layout is suspended while the view jumps to the start and the end, and resumed
                ' once the final position is set. The caret stays where the last step put it.
                .SuspendLayout()
                ' The top line is saved first. Scrolling to the start and then to the end leaves
                ' the last line at the bottom with the view as full as possible. The saved line is
                ' restored only when it lies above the new top; otherwise the view stays full.
                ' Example: with 100 lines and 30 fitting, a saved top of 85 ends at top 70, while
                ' a saved top of 40 goes back to 40.
                FirstVisibleLine = RtfGetTopLine(RichTextBox1)

                .SelectionStart = 0
                .ScrollToCaret()
                .SelectionStart = .TextLength
                .ScrollToCaret()

                iFirstVisibleLine = RtfGetTopLine(RichTextBox1)

                If FirstVisibleLine < iFirstVisibleLine Then
                    iIndex = .GetFirstCharIndexFromLine(FirstVisibleLine)

                    ' When moving upward, ScrollToCaret stops as soon as the line shows, which
                    ' leaves that line at the top.
                    .SelectionStart = iIndex
                    .ScrollToCaret()
                End If

                .ResumeLayout()
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfFontChange(ByVal RichTextBox1 As RichTextBox, _
                               ByVal FontName As String, _
                               ByVal FontSize As Single)

        Try
            Dim SaveSelectionStart As Int32
            Dim SaveSelectionLength As Int32
            Dim StyleFont As Font

            With RichTextBox1
                ' The user's selection is saved so the whole text can be selected for the change
                ' and then put back.
                SaveSelectionStart = .SelectionStart
                SaveSelectionLength = .SelectionLength

                .SelectionStart = 0
                .SelectionLength = .TextLength

                ' Text in more than one font has no SelectionFont, so the box's own font gives the
                ' style then.
                StyleFont = If(.SelectionFont, .Font)
                ' Every character takes the new name and size with one shared style and unit, so
                ' runs that were bold or italic all end up with the same style.
                .SelectionFont = New Font(FontName, FontSize, _
                    StyleFont.Style, StyleFont.Unit)

                .SelectionStart = SaveSelectionStart
                .SelectionLength = SaveSelectionLength
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Function RtfTextWithCrlfFix( _
        ByVal RichTextBox1 As RichTextBox) As String

        ' CRLF pairs are first reduced to LF so they are not doubled, and then every LF becomes
        ' CRLF. Example: a CRLF b LF c gives a CRLF b CRLF c. Lone CR characters stay as they are.
        Return (RichTextBox1.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))

    End Function
    '--------------------------------------------------------------------------
    Public Function RtfSelectedTextWithCrlfFix( _
        ByVal RichTextBox1 As RichTextBox) As String

        ' Same normalisation as RtfTextWithCrlfFix, applied to the selected text only.
        Return (RichTextBox1.SelectedText.Replace(vbCrLf, vbLf).Replace( _
            vbLf, vbCrLf))

    End Function
    '--------------------------------------------------------------------------
    Public Sub RtfClearAllowUndo(ByVal RichTextBox1 As RichTextBox)

        'This routine clears the text BUT leaves the undo list

        Try
            With RichTextBox1
                .SelectionStart = 0
                .SelectionLength = .Text.Length
                ' With no text, the selection length is 0 and this assignment changes nothing.
                .SelectedText = ""
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfClearUndoList(ByVal RichTextBox1 As RichTextBox)

        'This routine enables the undo list to be totally reset

        Try
            While RichTextBox1.CanUndo
                RichTextBox1.ClearUndo()
            End While

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfUndo(ByVal RichTextBox1 As RichTextBox)

        ' Checking CanUndo first makes the call do nothing when there is nothing to undo. There is
        ' no catch here.
        If RichTextBox1.CanUndo Then RichTextBox1.Undo()

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfRedo(ByVal RichTextBox1 As RichTextBox)

        ' Checking CanRedo first makes the call do nothing when there is nothing to redo.
        If RichTextBox1.CanRedo Then RichTextBox1.Redo()

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfHighlight(ByVal RichTextBox1 As RichTextBox, _
                      ByVal NormalForeColor As Color, _
                      ByVal SelectionForeColor As Color, _
                      ByVal SelStart As Integer, _
                      ByVal SelLength As Integer, _
                      ByVal OptionMask As Short)

        'bit 0:         0=Don't reset existing highlight or 
        '               1=Reset existing highlight
        'bit 1:         0=Reserved              or 1=Reserved
        'bit 2:         0=Reserved              or 1=Reserved
        'bit 3:         0=Reserved              or 1=Reserved
        'bit 4:         0=Reserved              or 1=Reserved
        'bit 5:         0=Reserved              or 1=Reserved
        'bit 6:         0=Reserved              or 1=Reserved
        'bit 7:         0=Reserved              or 1=Reserved

        Try
            With RichTextBox1
                ' With the B0000_0001 flag set, the whole text first gets NormalForeColor as its
                ' background, clearing earlier highlights. Without the flag, older highlights
                ' remain.
                If (OptionMask And CInt(B0000_0001)) <> 0 Then
                    .SelectionStart = 0
                    .SelectionLength = .Text.Length
                    .SelectionBackColor = NormalForeColor
                End If

                .SelectionStart = SelStart
                .SelectionLength = SelLength
                ' SelectionForeColor becomes the background of the range. Example: a SelStart of
                ' 10 and a SelLength of 5 color characters 10 to 14. A negative SelStart raises an
                ' exception, which is reported through ExceptionMessage.
                .SelectionBackColor = SelectionForeColor

                .SelectionStart = SelStart
                ' Collapsing the selection to a caret at SelStart leaves the colored range visible
                ' instead of covered by the selection highlight.
                .SelectionLength = 0

            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfWordwrapSet(ByVal RichTextBox1 As RichTextBox, _
                        ByVal WordWrapFlag As Boolean)

        RichTextBox1.WordWrap = WordWrapFlag

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfSetCaretToStartOfLine(ByVal RichTextBox1 As RichTextBox, _
            ByVal RtfLine As Integer)

        Dim CharIndex As Integer
        With RichTextBox1
            ' RtfLine must be an existing line. For a line past the end, GetFirstCharIndexFromLine
            ' returns -1, and setting SelectionStart to -1 throws with no catch here.
            ' RtfScrollByLineCount clamps its line before calling.
            CharIndex = .GetFirstCharIndexFromLine(RtfLine)
            .SelectionStart = CharIndex
            .SelectionLength = 0

        End With

    End Sub
    '--------------------------------------------------------------------------
    Friend NotInheritable Class NativeMethods
        '--------------------------------------------------------------------------
        '--------------------------------------------------------------------------

        Private Sub New()
        End Sub

        'SendMessageByVal(hWndVal, ... )
        '--------------------------------
        <DllImportAttribute("user32.dll", EntryPoint:="SendMessageA", ExactSpelling:=True, _
            CharSet:=CharSet.Ansi, SetLastError:=True)> _
        Friend Shared Function SendMessageByVal( _
            ByVal hWnd As IntPtr, ByVal wMsg As Int32, _
            ByVal wParam As Int32, ByVal lParam As Int32 _
            ) As Int32

        End Function
        'SendMessageByRef(hWndRef, ... )
        '--------------------------------
        <DllImportAttribute("user32.dll", EntryPoint:="SendMessageA", ExactSpelling:=True, _
            CharSet:=CharSet.Ansi, SetLastError:=True)> _
        Friend Shared Function SendMessageByRef( _
            ByVal hWnd As IntPtr, ByVal wMsg As Int32, _
            ByVal wParam As Int32, ByRef lParam As Int32 _
            ) As Int32

        End Function

        '--------------------------------------------------------------------------
    End Class

End Module
End Namespace
