' Shows a folder picker and hands the chosen path back to the caller or into a control.
' BrowseForFolder wraps the standard FolderBrowserDialog, and BrowseForFolder2 uses
' frmBrowseForFolder, reading its FolderPathname and SelectedFlag after the modal form closes. The
' TextBox, ComboBox and Label helpers pass the control's trimmed text as the starting folder and
' overwrite that text only when a folder is confirmed. Exceptions are reported through
' ExceptionMessage instead of reaching the caller.
Namespace sqrot
Module BrowseForFolderRout
   Function BrowseForFolder2(ByVal InitialFolder As String, ByVal FormCaption As String, ByVal HelpStr As String, ByRef SelectedFlag As Boolean) As String
      '// This one uses the new frmBrowseForFolder form
      BrowseForFolder2 = String.Empty
      ' With these defaults, a cancel or an early exception both return an empty string with
      ' SelectedFlag False, so callers should test the flag rather than the string.
      SelectedFlag = False

      Try
         Dim Frm As New frmBrowseForFolder

         Frm.FormCaption = FormCaption
         Frm.FolderPathname = InitialFolder
         Frm.HelpStr = HelpStr

         Frm.ShowDialog()           ' Establish modal behavior for the form

         ' Only a confirmed choice is copied out; on cancel the caller keeps the empty default.
         If Frm.SelectedFlag Then   ' Make the selection
            SelectedFlag = True
            BrowseForFolder2 = Frm.FolderPathname
         End If

         Frm = Nothing

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Function

   Function BrowseForFolder(ByVal InitialFolder As String, ByVal Title As String, ByRef SelectedFlag As Boolean) As String
      Dim FbDlg As FolderBrowserDialog
      SelectedFlag = False

      BrowseForFolder = String.Empty

      Try
         FbDlg = New FolderBrowserDialog

         ' The tree is rooted at the desktop, SelectedPath preselects InitialFolder, and the New
         ' Folder button lets the user create the target.
         FbDlg.RootFolder = Environment.SpecialFolder.Desktop
         FbDlg.SelectedPath = InitialFolder
         FbDlg.Description = Title
         FbDlg.ShowNewFolderButton = True
         ' Only OK counts as a choice; Cancel or closing the dialog leaves SelectedFlag False.
         If (FbDlg.ShowDialog() = DialogResult.OK) Then
            SelectedFlag = True
            BrowseForFolder = FbDlg.SelectedPath()
         End If

         FbDlg = Nothing

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Function
   Sub TextBoxFolderBrowse(ByVal TextBox1 As System.Windows.Forms.TextBox, ByVal FolderName As String)
      ' Builds the title, e.g. FolderName "Output" gives "Select Output Folder".
      TextBoxGetFolder(TextBox1, "Select " & FolderName & " Folder")
   End Sub
   Sub TextBoxGetFolder(ByVal TextBox1 As System.Windows.Forms.TextBox, ByVal Title As String)
      Dim PathStr As String
      Dim SelectedFlag As Boolean

      Try
         ' Trimmed text seeds the dialog, so "  C:\Data " becomes "C:\Data"; the box is replaced
         ' only on OK, so cancelling keeps what was typed.
         PathStr = BrowseForFolder(TextBox1.Text.Trim, Title, SelectedFlag)
         If SelectedFlag Then TextBox1.Text = PathStr
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   Sub ComboBoxFolderBrowse(ByVal ComboBox1 As System.Windows.Forms.ComboBox, ByVal FolderName As String)
      ComboBoxGetFolder(ComboBox1, "Select " & FolderName & " Folder")
   End Sub
   Sub ComboBoxGetFolder(ByVal ComboBox1 As System.Windows.Forms.ComboBox, ByVal Title As String)
      Dim PathStr As String
      Dim SelectedFlag As Boolean

      Try
         ' Same pattern for the combo's edit text, replaced only on OK.
         PathStr = BrowseForFolder(ComboBox1.Text.Trim, Title, SelectedFlag)
         If SelectedFlag Then ComboBox1.Text = PathStr
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   Sub LabelGetFolder(ByVal Label1 As System.Windows.Forms.Label, ByVal Title As String)
      Dim PathStr As String
      Dim SelectedFlag As Boolean

      Try
         PathStr = BrowseForFolder(Label1.Text.Trim, Title, SelectedFlag)
         If SelectedFlag Then Label1.Text = PathStr
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
End Module
End Namespace
'// ==========End BROWSES\BrowseForFolderRout.vb=====================================
