Namespace sqrot
''' <summary>
''' Shared font-picker helpers. In OptionMask, bit 4 limits the list to fixed-pitch fonts, bit 64
''' limits sizes to 8–24 and bit 128 limits them to 6–20. In FontDialogBasic bit 256 (FD.EVENS_ONLY)
''' rounds the chosen size to an even number. Errors go to ExceptionMessage, and the ByRef values
''' are then left as they were.
''' </summary>
Module FontDialogX
    Public Enum FD As Short
        EVENS_ONLY = 256
    End Enum

    '===============================================================================================================================================================
    Sub FontDialogWithBoldAndItalic(ByRef FontName As String,
                                    ByRef FontSize As Single, ByRef BoldFlag As Boolean, ByRef ItalicFlag As Boolean,
                                    ByRef ModifiedFlag As Boolean, ByVal OptionMask As Short)
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        ModifiedFlag = False

        ' Bold and italic are passed as flags and returned as flags, so underline and strikeout
        ' never reach the caller.
        Try
            Dim TempFontStyle As FontStyle = FontStyle.Regular
            If BoldFlag Then TempFontStyle = TempFontStyle Or FontStyle.Bold
            If ItalicFlag Then TempFontStyle = TempFontStyle Or FontStyle.Italic

            Dim FontDialog1 As New FontDialog

            Try
                FontDialog1.Font = New Font(FontName, FontSize, TempFontStyle)
            Catch ex As Exception
                ' If the name, size and style can't be combined, a second try keeps the name and
                ' size but uses Regular alone. If that also throws, the outer Catch reports it and
                ' nothing is changed.
                FontDialog1.Font = New Font(FontName, FontSize, FontStyle.Regular)
            End Try

            If (OptionMask And 64) Then
                FontDialog1.MinSize = 8
                FontDialog1.MaxSize = 24
            End If

            ' This check comes after the 64 check, so when both bits are set the 6–20 range wins.
            If (OptionMask And 128) Then
                FontDialog1.MinSize = 6
                FontDialog1.MaxSize = 20
            End If

            ' OptionMask And 4 gives 0 or 4, and any nonzero value converts to True.
            FontDialog1.FixedPitchOnly = (OptionMask And 4)
            FontDialog1.AllowScriptChange = False   'I believe this turns off the 'Script' pull down and forces only English.
            FontDialog1.ShowEffects = False         'I believe this turns off the 'Effects:	STRIKEOUT and UNDERLINE' check boxes

            If FontDialog1.ShowDialog() = DialogResult.OK Then
                ' ModifiedFlag is set on every OK, even if the same font was picked again. On
                ' Cancel it stays False and the ByRef values keep their input.
                ModifiedFlag = True

                FontName = FontDialog1.Font.Name
                FontSize = FontDialog1.Font.Size
                BoldFlag = FontDialog1.Font.Bold
                ItalicFlag = FontDialog1.Font.Italic
            End If

            FontDialog1 = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' This works on the Font object itself instead of name and size. It has no inner fallback, so
    ''' a failing assignment goes straight to the outer Catch.
    ''' </summary>
    Sub FontDialogWithBoldAndItalic2(ByRef FontToModify As Font, ByRef ModifiedFlag As Boolean, ByVal OptionMask As Short)
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        ModifiedFlag = False

        Try
            Dim FontDialog1 As FontDialog = New FontDialog()

            FontDialog1.Font = FontToModify

            If (OptionMask And 64) Then
                FontDialog1.MinSize = 8
                FontDialog1.MaxSize = 24
            End If

            If (OptionMask And 128) Then
                FontDialog1.MinSize = 6
                FontDialog1.MaxSize = 20
            End If

            FontDialog1.FixedPitchOnly = (OptionMask And 4)
            FontDialog1.AllowScriptChange = False   'I believe this turns off the 'Script' pull down and forces only English.
            FontDialog1.ShowEffects = False         'I believe this turns off the 'Effects:	STRIKEOUT and UNDERLINE' check boxes

            If FontDialog1.ShowDialog() = DialogResult.OK Then
                ModifiedFlag = True

                ' The caller's reference is replaced by the dialog's font, so the style comes back
                ' whole, not as separate flags.
                FontToModify = FontDialog1.Font
            End If

            FontDialog1 = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    '===============================================================================================================================================================
    Sub FontDialogBasic(ByRef FontName As String, ByRef FontSize As Single,
                        ByRef ModifiedFlag As Boolean, ByVal OptionMask As Short)
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        'Single if button[OK] was pressed. If[Cancel] was pressed, the values sent in are the same values returned.
        ModifiedFlag = False

        Try
            Dim FontDialog1 As New FontDialog
            Dim TempFontName As String
            Dim TempFontSize As Single

            Try
                FontDialog1.Font = New Font(FontName, FontSize, FontStyle.Regular)
            Catch ex As Exception
                ' If the passed name and size can't make a font, the dialog opens on Arial 9.
                ' Pressing OK then compares against the original values, so ModifiedFlag turns
                ' True.
                FontDialog1.Font = New Font("Arial", 9)
            End Try

            If (OptionMask And 64) Then
                FontDialog1.MinSize = 8
                FontDialog1.MaxSize = 24
            End If

            If (OptionMask And 128) Then
                FontDialog1.MinSize = 6
                FontDialog1.MaxSize = 20
            End If

            FontDialog1.FixedPitchOnly = (OptionMask And 4)
            FontDialog1.AllowScriptChange = False   'I believe this turns off the 'Script' pull down and forces only English.
            FontDialog1.ShowEffects = False         'I believe this turns off the 'Effects:	STRIKEOUT and UNDERLINE' check boxes

            If FontDialog1.ShowDialog() = DialogResult.OK Then
                TempFontName = FontDialog1.Font.Name
                TempFontSize = FontDialog1.Font.Size
                If (OptionMask And FD.EVENS_ONLY) Then TempFontSize = CSng(2 * Math.Round(TempFontSize / 2))

                ' ModifiedFlag is True only when the name or size differs from what was passed in.
                ' Picking only a different style leaves it False, and the style is not returned.
                If TempFontName <> FontName Then ModifiedFlag = True
                ' This is an exact Single comparison, so 9 and 9.0001 count as different.
                If TempFontSize <> FontSize Then ModifiedFlag = True

                FontName = TempFontName
                FontSize = TempFontSize
            End If

            FontDialog1 = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    '===============================================================================================================================================================
    Sub FontDialogWithLimitSize(ByRef FontName As String, ByRef FontSize As Single, ByVal MinFontSize As Single, ByVal MaxFontSize As Single, _
                                ByRef ModifiedFlag As Boolean, ByVal OptionMask As Short)
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        'Single if button[OK] was pressed. If[Cancel] was pressed, the values sent in are the same values returned.
        ModifiedFlag = False

        Try
            Dim FontDialog1 As New FontDialog
            Dim TempFontName As String
            Dim TempFontSize As Single

            Try
                FontDialog1.Font = New Font(FontName, FontSize, FontStyle.Regular)
            Catch ex As Exception
                FontDialog1.Font = New Font("Arial", 9)
            End Try

            ' The caller sets the size range here, so bits 64 and 128 of OptionMask are ignored
            ' and only bit 4 is used.
            FontDialog1.MinSize = MinFontSize
            FontDialog1.MaxSize = MaxFontSize

            FontDialog1.FixedPitchOnly = (OptionMask And 4)
            FontDialog1.AllowScriptChange = False   'I believe this turns off the 'Script' pull down and forces only English.
            FontDialog1.ShowEffects = False         'I believe this turns off the 'Effects:	STRIKEOUT and UNDERLINE' check boxes

            If FontDialog1.ShowDialog() = DialogResult.OK Then
                TempFontName = FontDialog1.Font.Name
                TempFontSize = FontDialog1.Font.Size

                If TempFontName <> FontName Then ModifiedFlag = True
                If TempFontSize <> FontSize Then ModifiedFlag = True

                FontName = TempFontName
                FontSize = TempFontSize
            End If

            FontDialog1 = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' This is the Font-based form of FontDialogWithLimitSize. It returns the whole chosen font,
    ''' including bold and italic.
    ''' </summary>
    Sub FontDialogNewWithLimitSize(ByRef PassedFont As Font, ByVal MinFontSize As Single, ByVal MaxFontSize As Single, _
                                   ByRef ModifiedFlag As Boolean, ByVal OptionMask As Short)
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------
        'Single if button[OK] was pressed. If[Cancel] was pressed, the values sent in are the same values returned.
        ModifiedFlag = False

        Try
            Dim FontDialog1 As New FontDialog

            Try
                ' Arial 9 is used only if the Font setter itself throws.
                FontDialog1.Font = PassedFont
            Catch ex As Exception
                FontDialog1.Font = New Font("Arial", 9)
            End Try

            FontDialog1.MinSize = MinFontSize
            FontDialog1.MaxSize = MaxFontSize

            FontDialog1.FixedPitchOnly = (OptionMask And 4)
            FontDialog1.AllowScriptChange = False   'I believe this turns off the 'Script' pull down and forces only English.
            FontDialog1.ShowEffects = False         'I believe this turns off the 'Effects:	STRIKEOUT and UNDERLINE' check boxes

            If FontDialog1.ShowDialog() = DialogResult.OK Then
                PassedFont = FontDialog1.Font

                ' Unlike FontDialogBasic, this flag does not compare old and new values. Any OK
                ' counts as a change.
                ModifiedFlag = True
            End If

            FontDialog1 = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
