' A Windows Forms dialog that edits one barcode configuration: label grid size, offsets, padding,
' bar height, description, notes, and a font and colour for each of three text lines. On load the
' form fills its controls and its font and colour fields from a default record when
' ConfigurationId is zero or less, or from the stored record otherwise. The user's edits stay in
' the controls and in those private fields until the form closes, when a Yes/No/Cancel prompt
' decides whether MeSave writes them back. Import and export move the same settings to and from a
' plain-text file of "Name = value" lines. Callers can read ConfigurationId and ModifiedFlag after
' the dialog has closed.
Namespace sqrot
Public Class frmBarcodeConfiguration

    ''' <summary>
    ''' A value of zero or less means a new configuration: MeRegistryRead then loads defaults, and
    ''' the label reads "New configuration". MeSave copies the record's id back here after each
    ''' write, so the caller sees the id the record holds after saving.
    ''' </summary>
    Public ConfigurationId As Integer = -1
    ''' <summary>
    ''' Set to True after a successful MeSave and after any import that reaches its end. Load resets
    ''' it to False. It is never set back to False once the form is open.
    ''' </summary>
    Public ModifiedFlag As Boolean = False

    ''' <summary>
    ''' A one-line token that stands in for a line break in the notes. Export turns each line break
    ''' into this token, and import turns it back, so multi-line notes fit on one "Notes = ..." line
    ''' of the text file.
    ''' </summary>
    Const CRLF = "<CRLF>"

    ''' <summary>
    ''' The current font choice for each of the three printed lines. These are set from the record
    ''' on load, replaced by the font dialogs or by import, and copied into the record on save or
    ''' export. Export reads Name, Size, Bold and Italic from each one.
    ''' </summary>
    Dim FontForName As Font
    Dim FontForId As Font
    Dim FontForExtraLine As Font

    ''' <summary>
    ''' The current colour choice for each of the three lines. The matching preview label's
    ''' ForeColor is refreshed from these after load, after each colour dialog, and after import.
    ''' Export writes them as OLE colour integers.
    ''' </summary>
    Dim ColorForName As System.Drawing.Color
    Dim ColorForId As System.Drawing.Color
    Dim ColorForExtraLine As System.Drawing.Color

    ''' <summary>
    ''' The prompt runs on every close, including cmdClose and the Escape or Ctrl+Q handler added in
    ''' Me_Load. Cancel sets e.Cancel and keeps the form open. Yes saves and lets the close go
    ''' ahead. Any other answer closes without saving. MeSave catches its own exceptions, so a
    ''' failed save still lets the form close.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim s As MsgBoxResult
        Try
            s = MyMsgBox2X.MyMsgBox2("Save changes to Barcode Configuration?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "", MyMsgBox2X.MMB2.ME, 16640, 0, 0, "", "", "")
            Select Case s
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                Case MsgBoxResult.Yes
                    MeSave()
                Case Else
            End Select
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: MeRegistryRead fills txtDescription before UpdateTitle builds the
    ''' caption from it. The numeric up-downs are given select-all-on-enter behaviour, and the three
    ''' buttons are given their pictures, before any data is shown.
    ''' </summary>
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ModifiedFlag = False
            SelectAllOnEnterRout.SelectAllOnEnterNumericUpDown(UpDownNRow)
            SelectAllOnEnterRout.SelectAllOnEnterNumericUpDown(UpDownNCol)
            SetPictureRout.ButtonSetPicture(cmdClose, 32, 0)
            SetPictureRout.ButtonSetPicture(cmdImport, 140, 0)
            SetPictureRout.ButtonSetPicture(cmdExport, 141, 0)
            MeRegistryRead()
            UpdateTitle()
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
            ' The same zero-or-less rule that MeRegistryRead uses to choose between the default
            ' record and the stored one.
            If ConfigurationId <= 0 Then
                lblConfigurationId.Text = "New configuration"
            Else
                lblConfigurationId.Text = "Configuration ID: " & ConfigurationId
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' The source is chosen by ConfigurationId: the default record for a new configuration,
    ''' otherwise the record read by id. Integer settings are shown as text in their boxes. Fonts
    ''' and colours go into the form fields, and the preview labels are updated from those fields at
    ''' the end. An exception at any step is reported, and the controls after it keep their designer
    ''' values.
    ''' </summary>
    Private Sub MeRegistryRead()
        Dim BarcodeConfigurationRecord As BarcodeConfigurationRecord
        Try

            If ConfigurationId <= 0 Then
                BarcodeConfigurationRecord = BarcodeConfigurationDefault()
            Else
                BarcodeConfigurationRecord = BarcodeConfigurationReadById(ConfigurationId)
            End If

            ' Assigning Value on a NumericUpDown throws if the number lies outside the control's
            ' Minimum and Maximum. The Catch below then reports it, and the remaining fields are
            ' skipped.
            UpDownNRow.Value = BarcodeConfigurationRecord.NRow
            UpDownNCol.Value = BarcodeConfigurationRecord.NCol
            txtXUpperLeft.Text = BarcodeConfigurationRecord.XUpperLeft.ToString
            txtYUpperLeft.Text = BarcodeConfigurationRecord.YUpperLeft.ToString
            txtXIndent.Text = BarcodeConfigurationRecord.XIndent.ToString
            txtYIndent.Text = BarcodeConfigurationRecord.YIndent.ToString
            txtXDelta.Text = BarcodeConfigurationRecord.XDelta.ToString
            txtYDelta.Text = BarcodeConfigurationRecord.YDelta.ToString
            txtPad1.Text = BarcodeConfigurationRecord.Pad1.ToString
            txtPad2.Text = BarcodeConfigurationRecord.Pad2.ToString
            txtPad3.Text = BarcodeConfigurationRecord.Pad3.ToString
            txtBarcodeHeight.Text = BarcodeConfigurationRecord.BarcodeHeight.ToString
            txtDescription.Text = BarcodeConfigurationRecord.Description
            txtNotes.Text = BarcodeConfigurationRecord.Notes

            FontForName = BarcodeConfigurationRecord.FontForName
            FontForId = BarcodeConfigurationRecord.FontForId
            FontForExtraLine = BarcodeConfigurationRecord.FontForExtraLine

            ColorForName = BarcodeConfigurationRecord.ColorForName
            ColorForId = BarcodeConfigurationRecord.ColorForId
            ColorForExtraLine = BarcodeConfigurationRecord.ColorForExtraLine

            ' UpdateFont applies only the fonts, so the three ForeColor assignments after it are
            ' needed to show the loaded colours.
            UpdateFont()
            lblFontName.ForeColor = ColorForName
            lblFontId.ForeColor = ColorForId
            lblFontExtraLine.ForeColor = ColorForExtraLine

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' Builds a fresh record from the current on-screen state and writes it. Integer fields are
    ''' parsed from trimmed text with NetMisc.ValInt32. Description and notes are stored trimmed,
    ''' and fonts and colours come from the form fields. The record's ConfigurationId is copied back
    ''' afterwards, so any id the write leaves on the record becomes the form's id.
    ''' </summary>
    Private Sub MeSave()
        Dim BarcodeConfigurationRecord As BarcodeConfigurationRecord
        Try

            BarcodeConfigurationRecord = New BarcodeConfigurationRecord
            BarcodeConfigurationRecord.ConfigurationId = ConfigurationId
            BarcodeConfigurationRecord.NRow = UpDownNRow.Value
            BarcodeConfigurationRecord.NCol = UpDownNCol.Value
            BarcodeConfigurationRecord.XUpperLeft = NetMisc.ValInt32(txtXUpperLeft.Text.Trim)
            BarcodeConfigurationRecord.YUpperLeft = NetMisc.ValInt32(txtYUpperLeft.Text.Trim)
            BarcodeConfigurationRecord.XIndent = NetMisc.ValInt32(txtXIndent.Text.Trim)
            BarcodeConfigurationRecord.YIndent = NetMisc.ValInt32(txtYIndent.Text.Trim)
            BarcodeConfigurationRecord.XDelta = NetMisc.ValInt32(txtXDelta.Text.Trim)
            BarcodeConfigurationRecord.YDelta = NetMisc.ValInt32(txtYDelta.Text.Trim)
            BarcodeConfigurationRecord.Pad1 = NetMisc.ValInt32(txtPad1.Text.Trim)
            BarcodeConfigurationRecord.Pad2 = NetMisc.ValInt32(txtPad2.Text.Trim)
            BarcodeConfigurationRecord.Pad3 = NetMisc.ValInt32(txtPad3.Text.Trim)
            BarcodeConfigurationRecord.BarcodeHeight = NetMisc.ValInt32(txtBarcodeHeight.Text.Trim)
            BarcodeConfigurationRecord.Description = txtDescription.Text.Trim
            BarcodeConfigurationRecord.Notes = txtNotes.Text.Trim
            BarcodeConfigurationRecord.FontForName = FontForName
            BarcodeConfigurationRecord.FontForId = FontForId
            BarcodeConfigurationRecord.FontForExtraLine = FontForExtraLine

            BarcodeConfigurationRecord.ColorForName = ColorForName
            BarcodeConfigurationRecord.ColorForId = ColorForId
            BarcodeConfigurationRecord.ColorForExtraLine = ColorForExtraLine

            BarcodeConfigurationWriteById(BarcodeConfigurationRecord)
            ConfigurationId = BarcodeConfigurationRecord.ConfigurationId
            ' Placed after the write, so an exception from BarcodeConfigurationWriteById skips the
            ' flag and lands in the Catch.
            ModifiedFlag = True

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Each font field is applied to its preview label, and its FontDescription text goes to the
    ''' caption label beside it. The font dialog handlers and import both call this after changing a
    ''' font field.
    ''' </summary>
    Private Sub UpdateFont()
        Try
            lblFontName.Font = FontForName
            lblFont1.Text = FontDescription(FontForName)
            lblFontId.Font = FontForId
            lblFont2.Text = FontDescription(FontForId)
            lblFontExtraLine.Font = FontForExtraLine
            lblFont3.Text = FontDescription(FontForExtraLine)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Load and import set the Text of these boxes directly, so this key filter governs only typed
    ''' input. Saving and exporting still parse every box with NetMisc.ValInt32. The three Pad boxes
    ''' pass 2 as the second argument, while the other numeric boxes pass 0.
    ''' </summary>
    Private Sub txtXUpperLeft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtXUpperLeft.KeyPress
        KeyPressForceNumericValue(e, 0)
    End Sub

    Private Sub txtYUpperLeft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtYUpperLeft.KeyPress
        KeyPressForceNumericValue(e, 0)
    End Sub

    Private Sub txtXIndent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtXIndent.KeyPress
        KeyPressForceNumericValue(e, 0)
    End Sub

    Private Sub txtYIndent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtYIndent.KeyPress
        KeyPressForceNumericValue(e, 0)
    End Sub

    Private Sub txtXDelta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtXDelta.KeyPress
        KeyPressForceNumericValue(e, 0)
    End Sub

    Private Sub txtYDelta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtYDelta.KeyPress
        KeyPressForceNumericValue(e, 0)
    End Sub

    Private Sub txtPad1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPad1.KeyPress
        KeyPressForceNumericValue(e, 2)
    End Sub

    Private Sub txtPad2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPad2.KeyPress
        KeyPressForceNumericValue(e, 2)
    End Sub

    Private Sub txtPad3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPad3.KeyPress
        KeyPressForceNumericValue(e, 2)
    End Sub

    ''' <summary>
    ''' The font field is passed to the dialog helper, and the preview is then rebuilt from the
    ''' field with UpdateFont. The same pattern, with the same size limits of 6 to 48, applies to
    ''' the ID and extra-line buttons.
    ''' </summary>
    Private Sub cmdFontName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFontName.Click
        FontDialogNewWithLimitSize(FontForName, 6.0F, 48.0F, False, 0)
        UpdateFont()
    End Sub

    Private Sub cmdFontId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFontId.Click
        FontDialogNewWithLimitSize(FontForId, 6.0F, 48.0F, False, 0)
        UpdateFont()
    End Sub

    ''' <summary>
    ''' Keeps the caption in step with the description while typing. Setting the text during load or
    ''' import also raises this event.
    ''' </summary>
    Private Sub txtDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        UpdateTitle()
    End Sub

    Private Sub UpdateTitle()
        Text = "Barcode Configuration - " & txtDescription.Text.Trim
    End Sub


    Private Sub cmdFontExtraLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFontExtraLine.Click
        FontDialogNewWithLimitSize(FontForExtraLine, 6.0F, 48.0F, False, 0)
        UpdateFont()
    End Sub

    ''' <summary>
    ''' After the dialog call, the preview label is repainted from ColorForName. The ID and
    ''' extra-line colour buttons follow the same pattern.
    ''' </summary>
    Private Sub cmdColorName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColorName.Click
        ColorDialogWithTitle(ColorForName, "Select color for Name", True)
        lblFontName.ForeColor = ColorForName
    End Sub

    Private Sub cmdColorId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColorId.Click
        ColorDialogWithTitle(ColorForId, "Select color for ID", True)
        lblFontId.ForeColor = ColorForId
    End Sub

    Private Sub cmdColorExtraLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColorExtraLine.Click
        ColorDialogWithTitle(ColorForExtraLine, "Select color for Extra Line", True)
        lblFontExtraLine.ForeColor = ColorForExtraLine
    End Sub

    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        MeImport()
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        MeExport()
    End Sub

    ''' <summary>
    ''' Reads a text file of "Name = value" lines chosen by the user and applies each recognised
    ''' name to its control or field. Names missing from the file keep their current values, and
    ''' lines may come in any order. Nothing is saved here: the imported values only reach storage
    ''' through MeSave when the form closes. A cancelled file choice or a read error exits silently.
    ''' </summary>
    Private Sub MeImport()
        Dim ErrorFlag As Boolean
        Dim Buffer As String
        Dim AllLines() As String
        Dim i As Integer
        Dim EqualPosition As Integer
        Dim ReadonlyFlag As Boolean
        Dim Filename As String
        Dim AllLinesCount As Integer
        Dim FilterIndex As Integer
        Dim VariableName As String
        Dim FilenameWasProvided As Boolean
        Try
            FilterIndex = -1
            Filename = String.Empty
            GetInputPathname("file to import", Filename, "", FilterIndex, FilenameWasProvided, ReadonlyFlag, 0)
            If Not FilenameWasProvided Then Exit Sub
            Buffer = FileContentsReadString(Filename, ErrorFlag)
            If ErrorFlag Then Exit Sub
            ' The file is split on CR+LF only. A line that ends with a bare LF stays joined to the
            ' next one. A bare CR at the end of a line is removed by the TrimEnd below.
            AllLines = Split(Buffer, vbCrLf, -1, CompareMethod.Text)
            AllLinesCount = AllLines.Length
            i = 0
            While i < AllLinesCount
                i = i + 1
                Buffer = AllLines(i - 1).TrimEnd
                If Buffer.Length > 0 Then
                    EqualPosition = InStr(Buffer, "=")
                    ' InStr is 1-based and returns 0 when there is no '='. A result of 0 or 1
                    ' means no name, and a result equal to the trimmed length means no value. So
                    ' "Notes =" is reported as unexpected and leaves the notes unchanged. For
                    ' "NRow = 5" the length is 8 and the '=' is at 6, so the line is accepted.
                    If EqualPosition <= 1 Or EqualPosition >= Buffer.Length Then
                        MsgBox("Unexpected line:" & vbCrLf & vbCrLf & Buffer)
                    Else
                        ' Tracing "NRow = 5": Substring(0, 5) is "NRow ", trimmed to "NRow".
                        ' Substring(6) starts just past the '=' (0-based index 5), giving " 5",
                        ' trimmed to "5".
                        VariableName = Buffer.Substring(0, EqualPosition - 1).Trim
                        Buffer = Buffer.Substring(EqualPosition).Trim
                        Select Case VariableName
                            Case "Description"
                                txtDescription.Text = Buffer
                            Case "NRow"
                                ' An out-of-range number makes the Value assignment throw.
                                ' Convert.ToBoolean below throws on any text other than True or
                                ' False, ignoring case. Either exception jumps to the Catch, which
                                ' abandons the rest of the file, skips the preview refresh and
                                ' ModifiedFlag, and shows no "Done".
                                UpDownNRow.Value = NetMisc.ValInt32(Buffer)
                            Case "NCol"
                                UpDownNCol.Value = NetMisc.ValInt32(Buffer)
                            Case "XUpperLeft"
                                txtXUpperLeft.Text = Buffer
                            Case "YUpperLeft"
                                txtYUpperLeft.Text = Buffer
                            Case "XIndent"
                                txtXIndent.Text = Buffer
                            Case "YIndent"
                                txtYIndent.Text = Buffer
                            Case "XDelta"
                                txtXDelta.Text = Buffer
                            Case "YDelta"
                                txtYDelta.Text = Buffer
                            Case "Pad1"
                                txtPad1.Text = Buffer
                            Case "Pad2"
                                txtPad2.Text = Buffer
                            Case "Pad3"
                                txtPad3.Text = Buffer
                            Case "BarcodeHeight"
                                txtBarcodeHeight.Text = Buffer
                            Case "Notes"
                                ' This reverses the notes encoding done by export, turning each
                                ' CRLF token back into a line break.
                                txtNotes.Text = Buffer.Replace(CRLF, vbCrLf)

                            Case "FontForName(N)"
                                FontForName = FontChangeName(FontForName, Buffer)
                            Case "FontForName(S)"
                                FontForName = FontChangeSize(FontForName, Val(Buffer))
                            Case "FontForName(B)"
                                FontForName = FontChangeBold(FontForName, Convert.ToBoolean(Buffer))
                            Case "FontForName(I)"
                                FontForName = FontChangeItalic(FontForName, Convert.ToBoolean(Buffer))

                            Case "FontForId(N)"
                                FontForId = FontChangeName(FontForId, Buffer)
                            Case "FontForId(S)"
                                FontForId = FontChangeSize(FontForId, Val(Buffer))
                            Case "FontForId(B)"
                                FontForId = FontChangeBold(FontForId, Convert.ToBoolean(Buffer))
                            Case "FontForId(I)"
                                FontForId = FontChangeItalic(FontForId, Convert.ToBoolean(Buffer))

                            Case "FontForExtraLine(N)"
                                FontForExtraLine = FontChangeName(FontForExtraLine, Buffer)
                            Case "FontForExtraLine(S)"
                                FontForExtraLine = FontChangeSize(FontForExtraLine, Val(Buffer))
                            Case "FontForExtraLine(B)"
                                FontForExtraLine = FontChangeBold(FontForExtraLine, Convert.ToBoolean(Buffer))
                            Case "FontForExtraLine(I)"
                                FontForExtraLine = FontChangeItalic(FontForExtraLine, Convert.ToBoolean(Buffer))

                            Case "ColorForName"
                                ' Colours are read as OLE colour integers, the form
                                ' ColorTranslator.ToOle produces in export.
                                ColorForName = System.Drawing.ColorTranslator.FromOle(NetMisc.ValInt32(Buffer))

                            Case "ColorForId"
                                ColorForId = System.Drawing.ColorTranslator.FromOle(NetMisc.ValInt32(Buffer))
                            Case "ColorForExtraLine"
                                ColorForExtraLine = System.Drawing.ColorTranslator.FromOle(NetMisc.ValInt32(Buffer))

                            Case Else
                                ' An unknown name is reported, and the import goes on with the
                                ' next line.
                                MsgBox("Variable not found" & vbCrLf & vbCrLf & "V" & VariableName & vbCrLf & "C" & Buffer)
                        End Select
                    End If
                End If
            End While
            ' The fonts and colours were changed only in the fields, so the previews are refreshed
            ' once all lines have been applied.
            UpdateFont()
            lblFontName.ForeColor = ColorForName
            lblFontId.ForeColor = ColorForId
            lblFontExtraLine.ForeColor = ColorForExtraLine
            ModifiedFlag = True
            MsgBox("Done")
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' Writes the current on-screen state, including edits not yet saved, as "Name = value" lines
    ''' that MeImport can read back. The record is filled exactly as in MeSave, and the lines are
    ''' then appended in a fixed order. The suggested file name is in AppDataFolder and includes the
    ''' trimmed description. If the user declines the output path or the write fails, the method
    ''' exits without a message of its own.
    ''' </summary>
    Private Sub MeExport()
        Dim BarcodeConfigurationRecord As BarcodeConfigurationRecord
        Dim Filename As String
        Dim CreatedUserChoiceFlag As Boolean
        Dim ErrorFlag As Boolean
        Dim StringBuilder As System.Text.StringBuilder
        Try

            Filename = FolderAndFilename(AppDataFolder, RegistryAppName() & " barcode config - " & txtDescription.Text.Trim & ".txt")
            GetOutputPathname("output file", Filename, ".TXT", 1, CreatedUserChoiceFlag, 0)
            If CreatedUserChoiceFlag = False Then Exit Sub
            StringBuilder = New System.Text.StringBuilder

            BarcodeConfigurationRecord = New BarcodeConfigurationRecord
            BarcodeConfigurationRecord.ConfigurationId = ConfigurationId
            BarcodeConfigurationRecord.NRow = UpDownNRow.Value
            BarcodeConfigurationRecord.NCol = UpDownNCol.Value
            BarcodeConfigurationRecord.XUpperLeft = NetMisc.ValInt32(txtXUpperLeft.Text.Trim)
            BarcodeConfigurationRecord.YUpperLeft = NetMisc.ValInt32(txtYUpperLeft.Text.Trim)
            BarcodeConfigurationRecord.XIndent = NetMisc.ValInt32(txtXIndent.Text.Trim)
            BarcodeConfigurationRecord.YIndent = NetMisc.ValInt32(txtYIndent.Text.Trim)
            BarcodeConfigurationRecord.XDelta = NetMisc.ValInt32(txtXDelta.Text.Trim)
            BarcodeConfigurationRecord.YDelta = NetMisc.ValInt32(txtYDelta.Text.Trim)
            BarcodeConfigurationRecord.Pad1 = NetMisc.ValInt32(txtPad1.Text.Trim)
            BarcodeConfigurationRecord.Pad2 = NetMisc.ValInt32(txtPad2.Text.Trim)
            BarcodeConfigurationRecord.Pad3 = NetMisc.ValInt32(txtPad3.Text.Trim)
            BarcodeConfigurationRecord.BarcodeHeight = NetMisc.ValInt32(txtBarcodeHeight.Text.Trim)
            BarcodeConfigurationRecord.Description = txtDescription.Text.Trim
            BarcodeConfigurationRecord.Notes = txtNotes.Text.Trim
            BarcodeConfigurationRecord.FontForName = FontForName
            BarcodeConfigurationRecord.FontForId = FontForId
            BarcodeConfigurationRecord.FontForExtraLine = FontForExtraLine

            BarcodeConfigurationRecord.ColorForName = ColorForName
            BarcodeConfigurationRecord.ColorForId = ColorForId
            BarcodeConfigurationRecord.ColorForExtraLine = ColorForExtraLine


            StringBuilder.AppendLine("Description = " & BarcodeConfigurationRecord.Description)
            StringBuilder.AppendLine("NRow = " & BarcodeConfigurationRecord.NRow)
            StringBuilder.AppendLine("NCol = " & BarcodeConfigurationRecord.NCol)
            StringBuilder.AppendLine("XUpperLeft = " & BarcodeConfigurationRecord.XUpperLeft)
            StringBuilder.AppendLine("YUpperLeft = " & BarcodeConfigurationRecord.YUpperLeft)
            StringBuilder.AppendLine("XIndent = " & BarcodeConfigurationRecord.XIndent)
            StringBuilder.AppendLine("YIndent = " & BarcodeConfigurationRecord.YIndent)
            StringBuilder.AppendLine("XDelta = " & BarcodeConfigurationRecord.XDelta)
            StringBuilder.AppendLine("YDelta = " & BarcodeConfigurationRecord.YDelta)
            StringBuilder.AppendLine("Pad1 = " & BarcodeConfigurationRecord.Pad1)
            StringBuilder.AppendLine("Pad2 = " & BarcodeConfigurationRecord.Pad2)
            StringBuilder.AppendLine("Pad3 = " & BarcodeConfigurationRecord.Pad3)
            StringBuilder.AppendLine("BarcodeHeight = " & BarcodeConfigurationRecord.BarcodeHeight)
            ' The notes are forced onto one line: each CR+LF, then each remaining bare LF, becomes
            ' the CRLF token, and any leftover bare CR is dropped. For example, "a" CR LF "b" LF
            ' "c" is written as "a<CRLF>b<CRLF>c".
            StringBuilder.AppendLine("Notes = " & BarcodeConfigurationRecord.Notes.Replace(vbCrLf, CRLF).Replace(vbLf, CRLF).Replace(vbCr, ""))

            StringBuilder.AppendLine("FontForName(N) = " & BarcodeConfigurationRecord.FontForName.Name)
            ' The invariant culture always writes '.' as the decimal separator, so a size of 10.5
            ' is written as "10.5" whatever the user's locale; import parses it with Val.
            StringBuilder.AppendLine("FontForName(S) = " & BarcodeConfigurationRecord.FontForName.Size.ToString(System.Globalization.CultureInfo.InvariantCulture))
            ' Concatenating a Boolean gives "True" or "False", which Convert.ToBoolean in import
            ' accepts.
            StringBuilder.AppendLine("FontForName(B) = " & BarcodeConfigurationRecord.FontForName.Bold)
            StringBuilder.AppendLine("FontForName(I) = " & BarcodeConfigurationRecord.FontForName.Italic)

            StringBuilder.AppendLine("FontForId(N) = " & BarcodeConfigurationRecord.FontForId.Name)
            StringBuilder.AppendLine("FontForId(S) = " & BarcodeConfigurationRecord.FontForId.Size.ToString(System.Globalization.CultureInfo.InvariantCulture))
            StringBuilder.AppendLine("FontForId(B) = " & BarcodeConfigurationRecord.FontForId.Bold)
            StringBuilder.AppendLine("FontForId(I) = " & BarcodeConfigurationRecord.FontForId.Italic)

            StringBuilder.AppendLine("FontForExtraLine(N) = " & BarcodeConfigurationRecord.FontForExtraLine.Name)
            StringBuilder.AppendLine("FontForExtraLine(S) = " & BarcodeConfigurationRecord.FontForExtraLine.Size.ToString(System.Globalization.CultureInfo.InvariantCulture))
            StringBuilder.AppendLine("FontForExtraLine(B) = " & BarcodeConfigurationRecord.FontForExtraLine.Bold)
            StringBuilder.AppendLine("FontForExtraLine(I) = " & BarcodeConfigurationRecord.FontForExtraLine.Italic)

            ' ToOle gives an integer. For a plain RGB colour, red sits in the low byte, for
            ' example pure red becomes 255. FromOle in import turns it back into a colour.
            StringBuilder.AppendLine("ColorForName = " & System.Drawing.ColorTranslator.ToOle(BarcodeConfigurationRecord.ColorForName).ToString)
            StringBuilder.AppendLine("ColorForId = " & System.Drawing.ColorTranslator.ToOle(BarcodeConfigurationRecord.ColorForId).ToString)
            StringBuilder.AppendLine("ColorForExtraLine = " & System.Drawing.ColorTranslator.ToOle(BarcodeConfigurationRecord.ColorForExtraLine).ToString)

            ' AppendLine ends each line with Environment.NewLine, which on Windows is the CR+LF
            ' that MeImport splits on.
            FileContentsWriteString(Filename, StringBuilder.ToString, ErrorFlag)
            If ErrorFlag Then Exit Sub
            OutputFileCreated("", "Barcode Configuation Export", Filename, 0)


        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub txtBarcodeHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBarcodeHeight.KeyPress
        KeyPressForceNumericValue(e, 0)
    End Sub
End Class
End Namespace
