' Wraps the Visual Basic GetSetting, SaveSetting and DeleteSetting calls in typed readers and
' writers that store every value as text under one application name and section kept in module
' state. RegistryInitialize must run before use: until then readers return their defaults and
' writers skip saving, with a one-time warning. Every reader reaches the registry through
' GetSettingWrapper, directly or via another reader, treats empty or missing text as absent and
' falls back to the caller's default. Most writers read the current text first and save only when
' the value changes, while dates and fonts are encoded as a fixed text pattern or as several
' values that the matching reader parses back.
Namespace sqrot
Module RegistryX
    ''' <summary>
    ''' Standard key path, under HKEY_CURRENT_USER, where GetSetting and SaveSetting keep
    ''' application settings; RegistryExtrasClear builds its key from it.
    ''' </summary>
    Public Const VB_REGISTRY_SECTION As String = "Software\VB and VBA Program Settings"

    ''' <summary>
    ''' Placeholder held by the name and section until RegistryInitialize replaces them.
    ''' </summary>
    Private Const VALUE_NOT_SET As String = "Unknown"

    Private LocalRegistryAppName As String = VALUE_NOT_SET

    Private LocalRegistrySection As String = VALUE_NOT_SET

    ''' <summary>
    ''' Gates every writer and GetSettingWrapper; only RegistryInitialize sets it, so calling
    ''' RegistrySectionSet alone does not enable reads or writes.
    ''' </summary>
    Private RegistryInitializedFlag As Boolean = False

    Public Function RegistryAppName() As String
        Return LocalRegistryAppName
    End Function

    Public Function RegistrySection() As String
        Return LocalRegistrySection
    End Function

    ''' <summary>
    ''' Switches later reads and writes to another section under the same application name without
    ''' marking the module initialized.
    ''' </summary>
    Public Sub RegistrySectionSet(ByVal Section As String)
        LocalRegistrySection = Section
    End Sub

    Public Sub RegistryInitialize(ByVal AppName As String, ByVal Section As String)
        Try
            LocalRegistryAppName = AppName
            LocalRegistrySection = Section
            RegistryInitializedFlag = True

        Catch ex As Exception

            ExceptionMessage(ex, "")

        End Try
    End Sub

    Public Function RegistryHasKey(ByVal VarName As String) As Boolean

        ' Counts a key as present only when its stored text is non-empty, so an existing but empty
        ' value reports False.
        Return RegistryReadString(VarName, "").Length > 0

    End Function


    Public Function RegistryReadBoolean(ByVal VarName As String, ByVal DefaultValue As Boolean) As Boolean
        Dim StrValue As String

        Try
            StrValue = GetSettingWrapper(VarName)
            If Not String.IsNullOrEmpty(StrValue) Then
                ' Any non-empty text other than TRUE in any letter case reads as False rather than
                ' the default, so a stored Yes gives False.
                Return (StrComp(StrValue, "TRUE", CompareMethod.Text) = 0)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return DefaultValue

    End Function

    Public Function RegistryReadDouble(ByVal VarName As String, ByVal DefaultValue As Double) As Double
        Dim StrValue As String

        Try
            StrValue = GetSettingWrapper(VarName)
            If Not String.IsNullOrEmpty(StrValue) Then
                ' If ValDouble raises, the Catch reports it and DefaultValue is returned.
                Return ValDouble(StrValue)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return DefaultValue

    End Function

    Public Function RegistryReadInt16(ByVal VarName As String, ByVal DefaultValue As Short) As Short
        Dim StrValue As String

        Try
            StrValue = GetSettingWrapper(VarName)
            If Not String.IsNullOrEmpty(StrValue) Then
                Return ValInt16(StrValue)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return DefaultValue

    End Function

    Public Function RegistryReadWindowState(ByVal VarName As String, ByVal DefaultValue As FormWindowState) As FormWindowState
        Dim StrValue As String
        Dim IntValue As Short

        Try
            StrValue = GetSettingWrapper(VarName)
            If Not String.IsNullOrEmpty(StrValue) Then
                IntValue = ValInt16(StrValue)

                ' Only Normal (0) and Maximized (2) are restored; a saved Minimized (1) or any
                ' other number falls through to DefaultValue, so a form is not reopened minimized.
                If IntValue = FormWindowState.Maximized Then
                    Return FormWindowState.Maximized
                ElseIf IntValue = FormWindowState.Normal Then
                    Return FormWindowState.Normal
                End If
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return DefaultValue

    End Function

    Public Function RegistryReadDate(ByVal VarName As String, ByVal DefaultValue As Date) As Date
        Dim StrValue As String
        Dim Year As Short
        Dim Month As Short
        Dim Day As Short

        Try
            StrValue = GetSettingWrapper(VarName)
            If Not String.IsNullOrEmpty(StrValue) Then
                ' Accepts only the yyyy-MM-dd shape written by RegistryWriteDate: 10 characters
                ' with dashes at index 4 and 7; anything else exits to DefaultValue.
                If StrValue.Length <> 10 Then
                    Exit Try
                ElseIf StrValue.Chars(4) <> "-" Then
                    Exit Try
                ElseIf StrValue.Chars(7) <> "-" Then
                    Exit Try
                Else
                    Year = ValInt16(StrValue.Substring(0, 4))
                    Month = ValInt16(StrValue.Substring(5, 2))
                    Day = ValInt16(StrValue.Substring(8, 2))
                    ' Parts are clamped rather than rejected, year to 1900 through 2200, month to
                    ' 1 through 12, day to 1 through 31, so a stored month of 13 and day of 40
                    ' become 12 and 31 before DateSerialWrapper builds the date.
                    If Year < 1900 Then Year = 1900
                    If Year > 2200 Then Year = 2200
                    If Month < 1 Then Month = 1
                    If Month > 12 Then Month = 12
                    If Day < 1 Then Day = 1
                    If Day > 31 Then Day = 31
                    Return DateSerialWrapper(Year, Month, Day)
                End If
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return DefaultValue

    End Function

    Public Function RegistryReadInt16WithRange(ByVal VarName As String, ByVal MinValue As Short, ByVal MaxValue As Short, ByVal DefaultValue As Short) As Short
        Dim ReturnValue As Short = DefaultValue

        Try
            ReturnValue = RegistryReadInt16(VarName, DefaultValue)
            ' An out-of-range stored value is replaced by DefaultValue, not clamped: with range 1
            ' to 10 a stored 15 returns the default. DefaultValue itself is never range-checked.
            If ReturnValue < MinValue Or ReturnValue > MaxValue Then ReturnValue = DefaultValue
        Catch ex As Exception
            ExceptionMessage(ex, "")
        Finally

        End Try

        Return ReturnValue

    End Function

    Public Function RegistryReadInt32(ByVal VarName As String, ByVal DefaultValue As Integer) As Integer
        Dim StrValue As String

        Try
            StrValue = GetSettingWrapper(VarName)
            If Not String.IsNullOrEmpty(StrValue) Then
                Return ValInt32(StrValue)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return DefaultValue

    End Function

    Public Function RegistryReadInt32WithRange(ByVal VarName As String, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal DefaultValue As Integer) As Integer
        Dim ReturnValue As Integer = DefaultValue

        Try
            ReturnValue = RegistryReadInt32(VarName, DefaultValue)
            If ReturnValue < MinValue Or ReturnValue > MaxValue Then ReturnValue = DefaultValue
        Catch ex As Exception
            ExceptionMessage(ex, "")
        Finally

        End Try
        Return ReturnValue

    End Function

    '
    ' See also RegistryReadSingleWithRange
    '
    Public Function RegistryReadSingle(ByVal VarName As String, ByVal DefaultValue As Single) As Single
        Dim StrValue As String

        Try
            StrValue = GetSettingWrapper(VarName)
            If Not String.IsNullOrEmpty(StrValue) Then
                Return ValSingle(StrValue)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return DefaultValue
    End Function

    Public Function RegistryReadSingleWithRange(ByVal VarName As String, _
                                                ByVal MinValue As Single, _
                                                ByVal MaxValue As Single, _
                                                ByVal DefaultValue As Single _
                                               ) As Single

        Dim ReturnValue As Single
        Dim StrValue As String

        Try
            ' Reads the text directly rather than through RegistryReadSingle, then applies the
            ' same replace-if-out-of-range rule; the Catch also falls back to DefaultValue.
            StrValue = GetSettingWrapper(VarName)
            If String.IsNullOrEmpty(StrValue) Then
                ReturnValue = DefaultValue
            Else
                ReturnValue = ValSingle(StrValue)
            End If
            If ReturnValue < MinValue Or ReturnValue > MaxValue Then ReturnValue = DefaultValue
        Catch ex As Exception
            ExceptionMessage(ex, "")
            ReturnValue = DefaultValue
        End Try

        Return ReturnValue
    End Function

    Public Function RegistryReadString(ByVal VarName As String, ByVal DefaultValue As String) As String
        Dim StrValue As String

        Try
            StrValue = GetSettingWrapper(VarName)
            ' Empty stored text is treated as missing, so an empty string comes back only when
            ' DefaultValue is empty.
            If Not String.IsNullOrEmpty(StrValue) Then
                Return StrValue
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return DefaultValue

    End Function

    Public Function RegistryReadColor(ByVal VarName As String, ByVal DefaultValue As Color) As Color
        Dim StrValue As String

        Try
            StrValue = GetSettingWrapper(VarName)
            If Not String.IsNullOrEmpty(StrValue) Then
                ' Colors are kept as OLE color integers, the form RegistryWriteColor saves, and
                ' turned back into a Color with ColorTranslator.FromOle.
                Return ColorTranslator.FromOle(ValInt32(StrValue))
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return DefaultValue

    End Function

    Public Sub RegistryWriteBoolean(ByVal VarName As String, ByVal VarValue As Boolean)
        Dim SaveFlag As Boolean
        Dim ExistingSz As String
        Dim ExistingFlag As Boolean

        ' Before RegistryInitialize the write is dropped after the one-time warning, since the app
        ' name and section still hold the placeholder.
        If Not RegistryInitializedFlag Then
            RegistryNotInitialized()
            Exit Sub
        End If

        Try
            ExistingSz = GetSettingWrapper(VarName)
            If String.IsNullOrEmpty(ExistingSz) Then
                SaveFlag = True
            Else
                ' The stored text is compared as a flag, so True, TRUE and true all count as equal
                ' and cause no rewrite.
                ExistingFlag = (StrComp(ExistingSz, "TRUE", CompareMethod.Text) = 0)
                SaveFlag = (VarValue <> ExistingFlag)
            End If
            If SaveFlag Then
                If VarValue Then
                    ' Writes True or False, which RegistryReadBoolean matches against TRUE
                    ' regardless of letter case.
                    ExistingSz = "True"
                Else
                    ExistingSz = "False"
                End If
                SaveSetting(LocalRegistryAppName, LocalRegistrySection, VarName, ExistingSz)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub RegistryWriteDouble(ByVal VarName As String, ByVal VarValue As Double)
        Dim SaveFlag As Boolean
        Dim ExistingSz As String
        Dim ExistingVal As Double

        If Not RegistryInitializedFlag Then
            RegistryNotInitialized()
            Exit Sub
        End If

        Try
            ExistingSz = GetSettingWrapper(VarName)
            If String.IsNullOrEmpty(ExistingSz) Then
                SaveFlag = True
            Else
                Try
                    ExistingVal = ValDouble(ExistingSz)
                    SaveFlag = (VarValue <> ExistingVal)
                Catch
                    ' When the stored text makes the parse raise, SaveFlag stays False and the old
                    ' text is left in place.
                    SaveFlag = False
                End Try
            End If
            If SaveFlag Then
                ' Str puts a leading space before non-negative numbers, which Trim removes;
                ' replacing commas keeps a period as the decimal separator.
                ExistingSz = Str(VarValue).Trim.Replace(",", ".")
                SaveSetting(LocalRegistryAppName, LocalRegistrySection, VarName, ExistingSz)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    Public Sub RegistryWriteWindowState(ByVal VarName As String, ByVal VarValue As FormWindowState)

        Try
            ' Stored as its numeric value through the Int16 writer, which also performs the
            ' initialization check.
            RegistryWriteInt16(VarName, CType(VarValue, Short))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub RegistryWriteInt16(ByVal VarName As String, ByVal VarValue As Short)
        Dim SaveFlag As Boolean
        Dim ExistingSz As String
        Dim ExistingVal As Short

        If Not RegistryInitializedFlag Then
            RegistryNotInitialized()
            Exit Sub
        End If

        Try
            ExistingSz = GetSettingWrapper(VarName)
            If String.IsNullOrEmpty(ExistingSz) Then
                SaveFlag = True
            Else
                Try
                    ExistingVal = ValInt16(ExistingSz)
                    SaveFlag = (VarValue <> ExistingVal)
                Catch
                    SaveFlag = False
                End Try
            End If
            ' Writes only when the new value differs from the parsed stored one, so repeated saves
            ' of an unchanged value touch nothing.
            If SaveFlag Then SaveSetting(LocalRegistryAppName, LocalRegistrySection, VarName, VarValue.ToString)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub RegistryWriteDate(ByVal VarName As String, ByVal VarValue As Date)
        Dim ExistingSz As String

        If Not RegistryInitializedFlag Then
            RegistryNotInitialized()
            Exit Sub
        End If

        Try
            '
            ' This sort format makes it easy to parse and extract year, month, day
            '
            ExistingSz = Format(VarValue, "yyyy-MM-dd")
            SaveSetting(LocalRegistryAppName, LocalRegistrySection, VarName, ExistingSz)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub RegistryWriteInt32(ByVal VarName As String, ByVal VarValue As Integer)
        Dim SaveFlag As Boolean
        Dim ExistingSz As String
        Dim ExistingVal As Integer

        If Not RegistryInitializedFlag Then
            RegistryNotInitialized()
            Exit Sub
        End If

        Try
            ExistingSz = GetSettingWrapper(VarName)
            If String.IsNullOrEmpty(ExistingSz) Then
                SaveFlag = True
            Else
                Try
                    ExistingVal = ValInt32(ExistingSz)
                    SaveFlag = (VarValue <> ExistingVal)
                Catch
                    SaveFlag = False
                End Try
            End If
            If SaveFlag Then SaveSetting(LocalRegistryAppName, LocalRegistrySection, VarName, VarValue.ToString)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub RegistryWriteColor(ByVal VarName As String, ByVal VarValue As Color)

        If Not RegistryInitializedFlag Then
            RegistryNotInitialized()
            Exit Sub
        End If

        Try
            ' Always written, as the OLE color integer from ColorTranslator.ToOle that
            ' RegistryReadColor turns back into a Color.
            SaveSetting(LocalRegistryAppName, LocalRegistrySection, VarName, ColorTranslator.ToOle(VarValue).ToString)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '
    ' See RegistryReadSingle above
    '
    Public Sub RegistryWriteSingle(ByVal VarName As String, ByVal VarValue As Single)
        Dim SaveFlag As Boolean
        Dim ExistingSz As String
        Dim ExistingVal As Single

        If Not RegistryInitializedFlag Then
            RegistryNotInitialized()
            Exit Sub
        End If

        Try
            ExistingSz = GetSettingWrapper(VarName)
            If String.IsNullOrEmpty(ExistingSz) Then
                SaveFlag = True
            Else
                Try
                    ExistingVal = ValSingle(ExistingSz)
                    SaveFlag = (VarValue <> ExistingVal)
                Catch
                    SaveFlag = False
                End Try
            End If
            If SaveFlag Then
                ' ToString follows the current culture, so a size that formats as 9,75 is stored
                ' as 9.75 to keep a period separator.
                ExistingSz = VarValue.ToString.Replace(",", ".")
                SaveSetting(LocalRegistryAppName, LocalRegistrySection, VarName, ExistingSz)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub RegistryWriteString(ByVal VarName As String, ByVal VarValue As String)
        Dim ExistingSz As String

        If Not RegistryInitializedFlag Then
            RegistryNotInitialized()
            Exit Sub
        End If

        Try
            ' An empty or Nothing value removes the setting instead of storing empty text, which
            ' readers would treat as missing anyway.
            If String.IsNullOrEmpty(VarValue) Then
                DeleteSettingIfExists(VarName)
            Else
                ExistingSz = GetSettingWrapper(VarName)
                ' Saves only when the text changed; a missing value reads as empty and so always
                ' differs from the non-empty VarValue.
                If VarValue <> ExistingSz Then SaveSetting(LocalRegistryAppName, LocalRegistrySection, VarName, VarValue)

            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub RegistryWriteFont(ByVal VarName As String, ByVal Font1 As Font)

        If Not RegistryInitializedFlag Then
            RegistryNotInitialized()
            Exit Sub
        End If

        Try
            If Font1 Is Nothing Then
                '
                ' Passing Nothing deletes the registry settings
                '
                DeleteSettingIfExists(VarName & "N")
                DeleteSettingIfExists(VarName & "S")
                DeleteSettingIfExists(VarName & "B")
                DeleteSettingIfExists(VarName & "I")
            Else
                ' Splits the font into four values named by suffix: for VarName Main these are
                ' MainN for the name, MainS for the size, MainB for bold and MainI for italic.
                RegistryWriteString(VarName & "N", Font1.Name)
                RegistryWriteSingle(VarName & "S", Font1.Size)
                RegistryWriteBoolean(VarName & "B", Font1.Bold)
                RegistryWriteBoolean(VarName & "I", Font1.Italic)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Function RegistryReadFont(ByVal VarName As String, ByVal DefaultFont As Font) As Font
        Dim ReturnFont As Font = DefaultFont
        Dim FontName As String
        Dim FontSize As Single
        Dim FontBold As Boolean
        Dim FontItalic As Boolean
        Dim FontStyle As FontStyle

        Try
            ' Each part falls back to the matching part of DefaultFont, so a partly saved font
            ' mixes stored and default parts; if DefaultFont is Nothing, reading its Name raises
            ' and Nothing is returned.
            FontName = RegistryReadString(VarName & "N", ReturnFont.Name)
            FontSize = RegistryReadSingle(VarName & "S", ReturnFont.Size)
            FontBold = RegistryReadBoolean(VarName & "B", ReturnFont.Bold)
            FontItalic = RegistryReadBoolean(VarName & "I", ReturnFont.Italic)
            FontStyle = System.Drawing.FontStyle.Regular
            If FontBold Then FontStyle = FontStyle Or System.Drawing.FontStyle.Bold
            If FontItalic Then FontStyle = FontStyle Or System.Drawing.FontStyle.Italic
            ' A new Font object is built from the parts; if construction raises, the Catch leaves
            ' DefaultFont itself as the result.
            ReturnFont = New Font(FontName, FontSize, FontStyle)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return ReturnFont

    End Function

    Public Function RegistryReadFontsize(ByVal VarName As String, ByVal DefaultValue As Single) As Single
        Dim ReturnValue As Single

        Try
            If Not RegistryInitializedFlag Then
                RegistryNotInitialized()
            Else
                ReturnValue = RegistryReadSingle(VarName, DefaultValue)
                ' Sizes outside 2 to 400 are discarded for DefaultValue, as is any read made
                ' before initialization.
                If ReturnValue >= 2.0 And ReturnValue <= 400.0 Then
                    Return ReturnValue
                End If
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return DefaultValue

    End Function
    Private Sub RegistryNotInitialized()
        ' Static so the warning appears only once per run, however many reads and writes reach the
        ' uninitialized module.
        Static ShownNotInitializedFlag As Boolean = False
        Dim ErrorMessage As String

        If Not ShownNotInitializedFlag Then
            ShownNotInitializedFlag = True
            ErrorMessage = "Program must Call RegistryInitialize(AppName, Section)"
            MsgBox(ErrorMessage, MsgBoxStyle.Exclamation, "Oops - Registry Not Initialized")
        End If
    End Sub

    Public Sub RegistryRestoreWidth(ByVal PassedForm As System.Windows.Forms.Form, _
                                    ByVal RegSaveWidth As String, _
                                    ByVal MinWidth As Integer, _
                                    ByVal MaxWidth As Integer, _
                                    ByVal DefaultWidth As Integer)
        Dim NewWidth As Integer
        Dim NewLeft As Integer

        Try

            NewWidth = RegistryReadInt32WithRange(RegSaveWidth, MinWidth, MaxWidth, DefaultWidth)

            With PassedForm
                ' Keeps the form's horizontal center: with Left 100, Width 800 and a new width of
                ' 600, the new Left is 100 + 200 \ 2 = 200.
                NewLeft = .Left + ((.Width - NewWidth) \ 2)
                ' BoundsSpecified limits the change to X and Width, so the zero Y and Height
                ' arguments are ignored.
                .SetBounds(NewLeft, 0, NewWidth, 0, BoundsSpecified.Width Or BoundsSpecified.X)
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub

    Private Function GetSettingWrapper(ByVal VarName As String) As String
        Dim ErrorMessage As String

        Try
            ' Each failure path, an uninitialized module, an empty name or an exception, ends at
            ' the String.Empty return, which callers read as no value.
            If Not RegistryInitializedFlag Then
                RegistryNotInitialized()
            ElseIf String.IsNullOrEmpty(VarName) Then
                ErrorMessage = "Empty VarName passed to GetSettingWrapper"
                MyMsgBoxExclamation(ErrorMessage)
            Else
                ' The empty-string default makes a missing value indistinguishable from an empty
                ' one.
                Return GetSetting(LocalRegistryAppName, LocalRegistrySection, VarName, "")
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return String.Empty

    End Function
    Private Sub DeleteSettingIfExists(ByVal VarName As String)
        Dim ExistingSz As String

        ' DeleteSetting is called only for a value that reads back non-empty, because deleting a
        ' missing value raises an error; any error here is swallowed silently.
        ExistingSz = GetSettingWrapper(VarName)

        Try
            If Not String.IsNullOrEmpty(ExistingSz) Then DeleteSetting(LocalRegistryAppName, LocalRegistrySection, VarName)
        Catch ex As Exception

        End Try

    End Sub

End Module
End Namespace
