' Lets the user pick an image file through GetInputPathname and writes the result back into
' ImagePathname. Bits of OptionMask choose the prompt wording, and bit 8 is also passed on as bit
' 1 of the mask given to GetInputPathname. ImagePathname changes only when SelectedFlag comes back
' True.
Namespace sqrot
Module BrowseForImageFileX
   Public Sub BrowseForImageFile(ByRef ImagePathname As String, ByRef SelectedFlag As Boolean, ByVal OptionMask As Short)

      '// BrowseForImageFile(Str,Bool,Short)
      '// BrowseForImageFile(Str,OUT Bool,Short)

      SelectedFlag = False

      Try
         Dim InitialPath = ImagePathname
         ' A null or empty path starts browsing at C:\.
         If String.IsNullOrEmpty(InitialPath) Then InitialPath = "C:\"

         Dim FileTypes = "All Files (*.*)|*.*|Image Files (*.bmp;*.ico;*.jpg;*.gif;*.png)|*.bmp;*.ico;*.jpg;*.gif;*.png"
         ' The 1-based filter index 2 preselects the image filter instead of All Files.
         Dim FilterIndexBase1 = 2
         Dim PromptStr As String
         ' Bits are tested in order, so the first set bit wins: a mask of 3 gives the main-window
         ' prompt.
         If (OptionMask And 1S) <> 0 Then
            PromptStr = "background image for main window"
         ElseIf (OptionMask And 2S) <> 0 Then
            PromptStr = "background image"
         ElseIf (OptionMask And 8S) <> 0 Then
            PromptStr = "one or more image file(s)"
         Else
            PromptStr = "image"
         End If

         Dim OptionMask2 As Short = 0

         If (OptionMask And 8S) <> 0 Then
            OptionMask2 = OptionMask2 Or 1S
         End If

         Dim ReadonlyFlag As Boolean

         GetInputPathname(PromptStr, InitialPath, FileTypes, FilterIndexBase1, SelectedFlag,
                          ReadonlyFlag, OptionMask2)

         If SelectedFlag Then
            ' ImagePathname takes the value now held in InitialPath.
            ImagePathname = InitialPath
         End If

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
End Module
End Namespace
'// ==========End BROWSES\BrowseForImageFileX.vb=====================================
