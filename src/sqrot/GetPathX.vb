' Wraps the Windows Forms open and save file dialogs so that a text box, label or combo box can be
' filled with a path the user picks. The browse helpers seed the dialog with the control's current
' text, pass it by reference to GetInputPathname or GetOutputPathname, and write it back only when
' the user confirms. GetOutputPathname deletes any existing file at the confirmed path unless
' option bit 16384 is set. GetOutputPathnameForImage sets that bit itself so it can check the
' extension before deleting. A multi-select input result is a single string of paths joined by the
' separator, which GipGetFiles splits back into an array.
Namespace sqrot
Module GetPathX
   ''' <summary>
   ''' GetInputPathname joins multi-selected paths with this separator and GipGetFiles splits on it,
   ''' so the two must agree.
   ''' </summary>
   Const FILENAME_SEPARATOR As String = "="

   '=== Query user for name of output file
   '  ProseName = prose name for dialog title
   '  TextBoxOrLabel = control holding the pathname
   Public Sub TxtBrowseOutputPathname( _
          ByVal ProseName As String, _
          ByVal TextBoxOrLabel As Control)
      Dim SelectedFlag As Boolean

      Try
         ' ReturnVal is passed by reference, so it holds the chosen path only after a confirmed
         ' dialog. An empty template gives the "All Files" filter, and OptionMask 0 prefixes
         ' "Select" to the title and deletes any existing file at the chosen path.
         Dim ReturnVal As String = TextBoxOrLabel.Text
         GetOutputPathname(ProseName, ReturnVal, "", 1, SelectedFlag, 0)
         If SelectedFlag Then
            TextBoxOrLabel.Text = ReturnVal
         End If

      Catch ex As Exception
         ExceptionRout.ExceptionMessage(ex, "")
      End Try
   End Sub

   Public Sub TxtBrowseOutputPathnameWithExtension( _
          ByVal ProseName As String, _
          ByVal TextBoxOrLabel As Control, _
          ByVal FileExtension As String, _
          Optional ByVal ExtensionProseName As String = "")
      Dim SelectedFlag As Boolean
      Dim Template As String
      Dim ReturnVal As String

      Try
         Dim sTemp As String
         If String.IsNullOrEmpty(ExtensionProseName) Then
            ' FileExtension is taken to start with a dot, e.g. ".csv" gives "CSV Files" and the
            ' filter "All Files (*.*)|*.*|CSV Files (*.csv)|*.csv".
            sTemp = FileExtension.Substring(1).ToUpper() + " Files"
         Else
            sTemp = ExtensionProseName
         End If
         Template = "All Files (*.*)|*.*|" & sTemp & " (*" & FileExtension & ")|*" & FileExtension
         ReturnVal = TextBoxOrLabel.Text
         ' Index 2 preselects the extension-specific pair, the second entry of Template.
         GetOutputPathname(ProseName, ReturnVal, Template, 2, SelectedFlag, 0)
         If SelectedFlag Then
            TextBoxOrLabel.Text = ReturnVal
         End If

      Catch ex As Exception
         ExceptionRout.ExceptionMessage(ex, "")
      End Try
   End Sub

   Public Sub TxtBrowseInputPathnameWithExtension( _
          ByVal DefaultFolder As String, _
          ByVal ProseName As String, _
          ByVal TextBoxOrLabel As Control, _
          ByVal FileExtension As String, _
          Optional ByVal ExtensionProseName As String = "")
      Dim SelectedFlag As Boolean
      Dim ReadonlyFlag As Boolean
      Dim PathName As String

      Try
         Dim ExtensionDesc As String
         Dim Template As String
         Dim TemplateIndex As Integer
         ' An empty FileExtension takes this branch, so Substring(1) is reached only when there is
         ' a leading character to skip.
         If String.IsNullOrEmpty(FileExtension) OrElse _
            Not String.IsNullOrEmpty(ExtensionProseName) Then
            ExtensionDesc = ExtensionProseName
         Else
            ExtensionDesc = FileExtension.Substring(1).ToUpper() + " Files"
         End If
         Template = "All Files (*.*)|*.*|" & ExtensionDesc & " (*" & FileExtension & ")|*" & FileExtension
         PathName = TextBoxOrLabel.Text.Trim()
         ' With an empty control, DefaultFolder plus a trailing backslash becomes the starting
         ' path handed to the dialog.
         If PathName.Length <= 0 Then
            PathName = DefaultFolder & "\"
         End If
         TemplateIndex = 2

         ' OptionMask 0 means single selection, a "Select" title, no read-only checkbox, and
         ' TemplateIndex left unchanged.
         GetInputPathname(ProseName, PathName, Template, TemplateIndex, SelectedFlag, ReadonlyFlag, 0)
         If SelectedFlag Then
            TextBoxOrLabel.Text = PathName
         End If

      Catch ex As Exception
         ExceptionRout.ExceptionMessage(ex, "")
      End Try
   End Sub

   Public Sub TxtBrowseInputPathname( _
          ByVal ProseName As String, _
          ByVal TextBoxOrLabel As Control)
      Dim SelectedFlag As Boolean
      Dim ReadonlyFlag As Boolean

      Try
         Dim ReturnVal As String = TextBoxOrLabel.Text
         GetInputPathname(ProseName, ReturnVal, "", 1, SelectedFlag, ReadonlyFlag, 0)
         If SelectedFlag Then
            TextBoxOrLabel.Text = ReturnVal
         End If

      Catch ex As Exception
         ExceptionRout.ExceptionMessage(ex, "")
      End Try
   End Sub

   Public Sub ComboBoxBrowseInputPathname( _
          ByVal ProseName As String, _
          ByVal ComboBox1 As ComboBox)
      Dim SelectedFlag As Boolean
      Dim ReadonlyFlag As Boolean

      Try
         ' Same flow as TxtBrowseInputPathname, but it reads and writes the combo box's editable
         ' text.
         Dim ReturnVal As String = ComboBox1.Text
         GetInputPathname(ProseName, ReturnVal, "", 1, SelectedFlag, ReadonlyFlag, 0)
         If SelectedFlag Then
            ComboBox1.Text = ReturnVal
         End If
      Catch ex As Exception
         ExceptionRout.ExceptionMessage(ex, "")
      End Try
   End Sub

   Public Sub GetOutputPathname( _
          ByVal ProseName As String, _
          ByRef Pathname As String, _
          ByVal Template As String, _
          ByVal TemplateIndex As Integer, _
          ByRef SelectedFlag As Boolean, _
          ByVal OptionMask As Short)
      ' OptionMask
      '    1 = prose name is used as the title as is; otherwise "Select" is prefixed
      '    16384 = an existing file at the chosen path is not deleted
      Dim TestPathname As String
      Dim ErrorMessage As String

      Try
         Using SaveFileDialog1 As New SaveFileDialog()
            With SaveFileDialog1
               .RestoreDirectory = True
               .AutoUpgradeEnabled = True
               If (OptionMask And 1) <> 0 Then
                  .Title = ProseName
               Else
                  .Title = "Select " & ProseName
               End If
               ' Illegal characters are stripped only from the seed copy used to set the folder
               ' and file name. The caller's Pathname changes only if the user confirms.
               TestPathname = RemoveCharX.RemoveIllegalPathnameCharacters(Pathname)
               .InitialDirectory = FileRoutX.FolderFromPathname(TestPathname, 0)
               .FileName = FileRoutX.FilenameFromPathname(TestPathname)
               ' The template has four forms: the ".txt" shorthand (case-insensitive); a bare
               ' extension with no "|", e.g. ".csv" becoming "All Files (*.*)|*.*|*.csv|*.csv"
               ' with the second entry selected; a full filter string using the caller's index;
               ' and empty, meaning all files.
               If Template.Length > 0 Then
                  If Template.ToUpper().Equals(".TXT") Then
                     .Filter = "All Files (*.*)|*.*|Text Files (*.txt)|*.txt"
                     .FilterIndex = 2
                  ElseIf InStr(Template, "|") <= 0 Then
                     .Filter = "All Files (*.*)|*.*|*" & Template & "|*" & Template
                     .FilterIndex = 2
                  Else
                     .Filter = Template
                     .FilterIndex = TemplateIndex
                  End If
               Else
                  .Filter = "All Files (*.*)|*.*"
                  .FilterIndex = 1
               End If
               ' On cancel, Pathname keeps the caller's value and SelectedFlag is False.
               SelectedFlag = (.ShowDialog() = DialogResult.OK)
               If SelectedFlag Then
                  Pathname = .FileName
               End If
            End With

            ' Unless bit 16384 is set, any existing file is deleted as soon as the user confirms,
            ' before the caller writes anything.
            If SelectedFlag AndAlso (OptionMask And &H4000S) = 0 Then
               If VdcMisc.ExistFile(Pathname) Then
                  Try
                     System.IO.File.Delete(Pathname)
                  Catch ex As Exception
                     If FileRoutX.FileIsReadonly(Pathname) Then
                        ErrorMessage = "File is read-only" & vbCrLf & vbCrLf & _
                                         Pathname
                     Else
                        ErrorMessage = ex.Message & vbCrLf & vbCrLf & _
                                       Pathname
                     End If
                     MsgBox(ErrorMessage, MsgBoxStyle.Critical, "File Delete Error")
                     SelectedFlag = False
                  End Try
               End If
            End If
         End Using

         ' Lets pending UI messages, such as repaints behind the closed dialog, be processed
         ' before returning.
         NetMisc.DoEvents()

      Catch ex As Exception
         ExceptionRout.ExceptionMessage(ex, "")
      End Try
   End Sub

   Public Sub GetInputPathname(ByVal ProseName As String, _
          ByRef Pathname As String, ByVal Template As String, _
               ByRef TemplateIndex As Integer, ByRef SelectedFlag As Boolean, _
               ByRef ReadonlyFlag As Boolean, _
               ByVal OptionMask As Short)
      '    OptionMask
      '      1 = select multiple file selection
      '      2 = unused
      '      4 = prose name begins with Open; otherwise "Select"
      '      8 = update TemplateIndex to last used selection
      '     16 = return read-only flag
      '     64 = ignore pathname parameter (set to empty string before displaying dialog)
      '    128 = prose name-based STARTS with Open

      Try
         Using OpenFileDialog1 As New OpenFileDialog()
           With OpenFileDialog1

              ' Pathname is by reference, so bit 64 clears the caller's variable even if the
              ' dialog is then cancelled.
              If (OptionMask And 64) <> 0 Then Pathname = String.Empty
              .RestoreDirectory = True
              .AutoUpgradeEnabled = True

              ' The dialog itself refuses names of files or folders that do not exist.
              .CheckFileExists = True
              .CheckPathExists = True
              If (OptionMask And 1) <> 0 Then
                 .Multiselect = True
              End If

              ' The read-only checkbox is shown only when the caller asked for the read-only flag.
              If (OptionMask And 16) = 0 Then
                 .ShowReadOnly = False
              End If

              ' Bit 4 takes precedence over bit 128. With 4 the title is ProseName unchanged, with
              ' 128 "Open " is prefixed, and otherwise "Select " is prefixed.
              If (OptionMask And 4) <> 0 Then
                 .Title = ProseName
              ElseIf (OptionMask And 128) <> 0 Then
                 .Title = "Open " & ProseName
              Else
                 .Title = "Select " & ProseName
              End If

              ' Any exception while deriving the folder from the seed path is swallowed, so a
              ' malformed path still lets the dialog open.
              Try
                 .InitialDirectory = FileRoutX.FolderFromPathname(Pathname, 0)
              Catch ex As Exception
              End Try

              .FileName = FileRoutX.FilenameFromPathname(Pathname)
              ' Only the ".txt" shorthand is recognised here. Any other non-empty template is used
              ' as the complete filter string.
              If Template.Length > 0 Then
                 If Template.ToUpper().Equals(".TXT") Then
                    .Filter = "All Files (*.*)|*.*|Text Files (*.txt)|*.txt"
                    .FilterIndex = 2
                 Else
                    .Filter = Template
                    .FilterIndex = TemplateIndex
                 End If
              Else
                 .Filter = "All Files (*.*)|*.*"
                 .FilterIndex = 1
              End If

              .ShowHelp = False
              SelectedFlag = (.ShowDialog() = DialogResult.OK)
              If SelectedFlag Then
                 If (OptionMask And 1) <> 0 Then
                    ' For example, picking C:\a.txt and C:\b.txt returns "C:\a.txt=C:\b.txt" for
                    ' GipGetFiles to split.
                    Pathname = Join(.FileNames, FILENAME_SEPARATOR)
                 Else
                    Pathname = .FileName
                 End If
                 If (OptionMask And 8) <> 0 Then
                    ' FilterIndex is 1-based. Copying it back lets the caller reopen the dialog on
                    ' the same filter.
                    TemplateIndex = Convert.ToInt16(.FilterIndex)
                 End If
              End If
              ' The flag is reset on every call, including a cancel, and reflects the checkbox
              ' only when bit 16 is set.
              ReadonlyFlag = False
              If (OptionMask And 16) <> 0 Then
                 ReadonlyFlag = .ReadOnlyChecked
              End If
           End With
         End Using
         NetMisc.DoEvents()

      Catch ex As Exception
         ExceptionRout.ExceptionMessage(ex, "")
      End Try
   End Sub

   ''' <summary>
   ''' Slot 0 of the result is always an empty string and paths start at index 1. For example,
   ''' "C:\a.txt=C:\b.txt" gives {"", "C:\a.txt", "C:\b.txt"}, and a null or empty list gives {""}.
   ''' </summary>
   Public Function GipGetFiles(ByVal PathnameList As String) As String()
      Dim PathnameCount As Integer
      Dim Pathname As String
      Dim MAXCOUNTINCREMENT As Integer = 100
      Dim PathnameListWork As String
      Dim iPos As Integer
      Dim Files() As String

      ReDim Files(MAXCOUNTINCREMENT)
      PathnameCount = 0
      Files(0) = String.Empty

      Try
         If Not String.IsNullOrEmpty(PathnameList) Then
            PathnameListWork = PathnameList
            iPos = InStr(PathnameListWork, FILENAME_SEPARATOR)
            Do While iPos > 0
               ' A separator at position 1 yields an empty entry, e.g. "=x" gives {"", "", "x"}.
               If iPos = 1 Then
                  Pathname = String.Empty   ' must truncate entire string
               Else
                  Pathname = PathnameListWork.Substring(0, iPos - 1)
               End If
               PathnameCount = PathnameCount + 1
               ' Upper bounds are indices, so capacity is MAXCOUNTINCREMENT+1 elements, and it
               ' grows by 100 whenever the count passes the bound.
               If PathnameCount > MAXCOUNTINCREMENT Then
                  MAXCOUNTINCREMENT = MAXCOUNTINCREMENT + 100
                  ReDim Preserve Files(MAXCOUNTINCREMENT)
               End If
               Files(PathnameCount) = Pathname
               ' InStr is 1-based, so Substring(iPos) starts just after the separator.
               PathnameListWork = PathnameListWork.Substring(iPos)
               iPos = InStr(PathnameListWork, FILENAME_SEPARATOR)

            Loop
            ' Text after the last separator is the final entry, so a list ending in "=" ends with
            ' an empty entry.
            PathnameCount = PathnameCount + 1
            If PathnameCount > MAXCOUNTINCREMENT Then
               MAXCOUNTINCREMENT = MAXCOUNTINCREMENT + 100
               ReDim Preserve Files(MAXCOUNTINCREMENT)
            End If
            Files(PathnameCount) = PathnameListWork
         End If
      Catch ex As Exception
         ExceptionRout.ExceptionMessage(ex, "")
      End Try

      ' Shrinks the array to exactly PathnameCount+1 elements, which also drops unused growth
      ' slots.
      ReDim Preserve Files(PathnameCount)
      GipGetFiles = Files
   End Function

   Public Sub GetOutputPathnameSaveRestoreFolder(ByVal RegistryVarName As String,
          ByVal ProseName As String, _
          ByRef Pathname As String, ByVal Template As String, _
          ByVal TemplateIndex As Integer, _
          ByRef SelectedFlag As Boolean, _
          ByVal OptionMask As Short)
      Dim FolderName As String

      Try
         ' A missing registry value or an invalid folder is ignored, and the dialog opens as
         ' usual. A successful change to the current directory is process-wide and persists after
         ' return.
         Dim s As String = RegistryX.RegistryReadString(RegistryVarName, "")
         System.IO.Directory.SetCurrentDirectory(s)
      Catch ex As Exception
      End Try
      GetOutputPathname(ProseName, Pathname, Template, TemplateIndex, SelectedFlag, OptionMask)
      If Not SelectedFlag Then Exit Sub

      ' The folder is remembered only after a confirmed choice, ready for the next call with the
      ' same registry name.
      FolderName = FileRoutX.FolderFromPathname(Pathname, 0)
      RegistryX.RegistryWriteString(RegistryVarName, FolderName)

   End Sub

   Public Sub GetOutputPathnameForImage(ByRef OutputPathname As String, _
             ByRef SelectedFlag As Boolean, Optional ByVal OptionMask As Short = 0)
      Dim Template As String
      Dim ErrorMessage As String
      Dim Ext As String
      Dim InvalidExtension As Boolean

      Try
         ' A cancel on any pass leaves SelectedFlag False and returns immediately.
         SelectedFlag = False
         Template = "Image Files (*.bmp;*.gif;*.jpg;*.png;*.tiff)|*.bmp;*.gif;*.jpg;*.png;*.tiff"
         Ext = ""
         InvalidExtension = True
         Do While InvalidExtension
            InvalidExtension = False
            ' Bit 16384 stops GetOutputPathname from deleting the file, so a rejected name never
            ' loses an existing file. OutputPathname, updated by each pass, seeds the next dialog.
            GetOutputPathname("Output file (bmp, gif, jpg, png, or tiff)", _
                              OutputPathname, Template, 1, SelectedFlag, OptionMask Or &H4000S)
            If Not SelectedFlag Then Exit Sub
            ' An existing file at a chosen path is deleted only after this check accepts it.
            Ext = FileRoutX.GetFileExtension(OutputPathname, True).ToLower()
            ' ".jpeg" is accepted here even though the filter lists only the shorter forms. Any
            ' other extension shows a message and reopens the dialog.
            Select Case Ext
               Case ".bmp", _
                    ".gif", _
                    ".jpg", ".jpeg", _
                    ".png", _
                    ".tiff"
               Case Else
                  ErrorMessage = "File extension must be one of the following: bmp, gif, jpg, png, or tiff"
                  MsgBox(ErrorMessage)
                  InvalidExtension = True
            End Select
         Loop

         ' Deletion happens only after the extension is accepted. As in GetOutputPathname, a
         ' failed delete reports the file and resets SelectedFlag.
         If VdcMisc.ExistFile(OutputPathname) Then
            Try
               System.IO.File.Delete(OutputPathname)
            Catch ex As Exception
               If FileRoutX.FileIsReadonly(OutputPathname) Then
                  ErrorMessage = "File is read-only" & vbCrLf & vbCrLf & OutputPathname
               Else
                  ErrorMessage = ex.Message & vbCrLf & vbCrLf & OutputPathname
               End If
               MsgBox(ErrorMessage, MsgBoxStyle.Critical, "File Delete Error")
               SelectedFlag = False
            End Try
         End If

      Catch ex As Exception
         ExceptionRout.ExceptionMessage(ex, "")
      End Try
   End Sub
End Module
End Namespace
