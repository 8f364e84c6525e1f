' Wraps basic RichTextBox edit commands (select all, deselect, cut, copy, delete, paste,
' plain-text paste and moving the caret to the end) so that any exception is reported through
' ExceptionMessage instead of reaching the caller. Each routine acts only on the box passed in and
' keeps no state between calls.
Namespace sqrot
Friend Module RtfRout3

    '--------------------------------------------------------------------------
    Public Sub RtfSelectAll(ByVal RichTextBox1 As RichTextBox)

        Try
            RichTextBox1.SelectAll()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfSelectNone(ByVal RichTextBox1 As RichTextBox)

        Try
            RichTextBox1.DeselectAll()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfCut(ByVal RichTextBox1 As RichTextBox)

        Try
            RichTextBox1.Cut()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfCopy(ByVal RichTextBox1 As RichTextBox)

        Try
            RichTextBox1.Copy()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfDelete(ByVal RichTextBox1 As RichTextBox)

        Try
            With RichTextBox1
                ' Replacing the selection with an empty string removes it; with no selection
                ' nothing changes.
                If .SelectionLength > 0 Then .SelectedText = String.Empty
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfPaste(ByVal RichTextBox1 As RichTextBox)

        Try
            RichTextBox1.Paste()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfPasteText(ByVal RichTextBox1 As RichTextBox)

        Try
            ' Whatever string ClipboardTextGet returns replaces the selection as plain characters.
            ' Unlike RtfPaste, which lets the control pick the clipboard format, no formatting
            ' from the clipboard comes in.
            RichTextBox1.SelectedText = ClipboardTextGet()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    '--------------------------------------------------------------------------
    Public Sub RtfSetInsertPointToEnd(ByVal RichTextBox1 As RichTextBox)

        Try
            With RichTextBox1
                ' TextLength is one past the last character, so the caret lands after the end of
                ' the text and any selection is dropped. ScrollToCaret then brings that end into
                ' view.
                .SelectionStart = .TextLength
                .ScrollToCaret()
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    '--------------------------------------------------------------------------


End Module
End Namespace
