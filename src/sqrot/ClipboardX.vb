Namespace sqrot
    Module ClipboardX


#Disable Warning IDE1006 ' Naming Styles
        Public Function ClipboardContainsText() As Boolean
            Return My.Computer.Clipboard.ContainsText()
        End Function

        Public Function ClipboardContainsImage() As Boolean
            Return My.Computer.Clipboard.ContainsImage()
        End Function

        Public Sub ClipboardImageSetFromPictureBox(ByVal PictureBox1 As PictureBox)
            'copy the blank image from the drawing box to the clipboard
            Try
                With My.Computer.Clipboard
                    ' Setting a 1x1 bitmap first means earlier clipboard content is always
                    ' replaced, even when there is no picture box or image.
                    .SetImage(New System.Drawing.Bitmap(1, 1))
                    If PictureBox1 IsNot Nothing Then         'holder picture box
                        If PictureBox1.Image IsNot Nothing Then
                            .SetImage(PictureBox1.Image)    'field picture box
                        End If
                    End If
                End With
            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
        End Sub

        Public Sub ClipboardTextSet(ByVal TextStr As String, Optional ByVal OptionMask As Short = Nothing)
            Dim PromptStr As String
            Try

                With My.Computer.Clipboard

                    ' Cleared first so an empty or Nothing TextStr leaves the clipboard empty
                    ' instead of keeping old text. SetText rejects an empty string, hence the
                    ' check.
                    .Clear()
                    If Not String.IsNullOrEmpty(TextStr) Then
                        .SetText(TextStr)
                    End If
                End With

                ' Bit 1 shows a confirmation, and bit 2 adds TextStr to it only when bit 1 is set.
                ' The default Nothing is 0, so no message.
                If (OptionMask And 1) Then
                    ' prompt that we put the string on the clipboard
                    ' 1 = yes, 0 = no
                    PromptStr = "Data copied to clipboard"
                    If (OptionMask And 2) Then
                        ' 2 = show TextStr
                        PromptStr = PromptStr & vbNewLine & vbNewLine & TextStr
                    End If
                    MyMsgBox2NoReturn(PromptStr, MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
                End If
            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
        End Sub

        ''' <summary>
        ''' Never returns Nothing: the result is empty when there is no text or access fails.
        ''' </summary>
        Public Function ClipboardTextGet() As String
            ' 7/2/08, move here from jinputvalbase so it can be used by jcomputergraphall
            ' check if clipboard contains text before grabbing it, otherwise return null string
            Try
                If ClipboardContainsText() Then
                    Return My.Computer.Clipboard.GetText()
                End If
            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
            Return String.Empty
        End Function

        ' check if clipboard contains image before grabbing it, otherwise return Nothing
        Public Function ClipboardImageGet() As System.Drawing.Image
            Try
                If ClipboardContainsImage() Then
                    Return My.Computer.Clipboard.GetImage()
                End If
            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Existing text is left alone; only an image is replaced, and an empty TextStr leaves the
        ''' clipboard empty.
        ''' </summary>
        Public Sub ClipboardIfImageRestoreText(ByVal TextStr As String)
            ' if there is an image in the clipboard
            ' paste in some text instead
            Try
                With My.Computer.Clipboard
                    If .ContainsImage Then
                        .Clear()
                        If Not String.IsNullOrEmpty(TextStr) Then
                            .SetText(TextStr)
                        End If
                    End If
                End With
            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
        End Sub
#Enable Warning IDE1006 ' Naming Styles

        Public Sub PromptCopyToClipboard(ByVal TextString As String)
            ' prompt to copy passed string to clipboard
            If MyMsgBox2("Copy " & TextString & " to clipboard?", MsgBoxStyle.OkCancel, "", MMB2.NONE, 0, 0, 0, "", "", "") = MsgBoxResult.Ok Then
                ' Mask 0, so no second message after the user has already confirmed.
                ClipboardTextSet(TextString, 0)
            End If
        End Sub
    End Module
End Namespace
