' Opens the frmBigEdit editor on a file's contents, a string, a TextBox or a RichTextBox, and
' hands the edited text back. Each entry point resets ModifiedFlag, builds a new form, and copies
' the text, length limit, icon, caption and prompt into it. On a modal Ok ReturnValue, it sets
' ModifiedFlag and copies the result back, then disposes the form. The variants differ in where
' the text comes from and returns to, whether ShowDialog gets an owner window, and how the icon is
' chosen. Errors go to ExceptionMessage and leave the caller's value as it was.
Imports System
Imports System.Windows.Forms
Namespace sqrot
Module BigEditX
   ''' <summary>
   ''' Largest limit worth naming in the caption; zero, negatives and anything above count as no
   ''' limit there. A RichTextBox at its default MaxLength of Int32.MaxValue therefore gets no
   ''' suffix. A TextBox at its default 32767 shows "(32767 chars max)".
   ''' </summary>
   Private Const RTF_MAX_POSSIBLE_LENGTH As Integer = 2140000000

   Friend Delegate Sub BigEditDelegateCallBack(ByVal StringToModify As String)

   ''' <summary>
   ''' Built-in icon choices for the form; NONE is used when the caller supplies its own image list.
   ''' </summary>
   Public Enum EnumBigEditIconIndex As Integer
      NONE = -1
      DOCUMENT = 0
      PENCIL = 1
      ADD_NOTE = 2
      HTML = 3
      WRENCH = 4
      DATA = 5
      NOTE = 6
      TEXT = 7
   End Enum

   '****************************************************************************************************
   ' BigEdit 
   '****************************************************************************************************
   Public Sub BigEditFile(ByVal FormCaption As String, ByRef FilePathname As String, ByVal ModalFlag As Boolean, ByRef ModifiedFlag As Boolean, ByVal OptionMask As Int16, Optional ByVal PromptStr As String = "")
      ' Reset first so an early exit, a cancel, the non-modal path or an exception all report no
      ' change.
      ModifiedFlag = False
      Try
         ' A missing file or a failed read ends the call without showing anything.
         If FileNotFound("", FilePathname, "File", 0) Then Exit Sub

         Dim ErrFlag As Boolean
         Dim contents = FileContentsReadString(FilePathname, ErrFlag)

         If ErrFlag Then Exit Sub

         ' &HFFFDS is the Short -3, every bit except the one worth 2; an OptionMask of 7 becomes
         ' 5.
         Dim NewOptionMask As Int16 = OptionMask And &HFFFDS 'remove load flag (prevent reload every time window is maximized)

         Dim F As New frmBigEdit
         F.InitiallyReadFromFileFlag = True
         F.OptionMask = NewOptionMask
         F.IconIndex = EnumBigEditIconIndex.PENCIL
         F.FormCaption = FormCaption
         F.MaxLenTextToEdit = 0
         F.TextToEdit = contents
         F.FilePathname = FilePathname
         F.PromptStr = PromptStr
         ' Show returns at once, so ModifiedFlag stays False here and the open form is not
         ' disposed by this method.
         If ModalFlag = False Then
            F.Show()
         Else
            NewOptionMask = CType(NewOptionMask Or &H8, Short)
            F.ShowDialog()
            ' Only after a modal Ok does the caller's ByRef path take the form's FilePathname.
            If F.ReturnValue = MsgBoxResult.Ok Then
               ModifiedFlag = True
               FilePathname = F.FilePathname
            End If
            ' A form closed from ShowDialog is not disposed automatically, so it is disposed here
            ' after ReturnValue and FilePathname have been read.
            F.Dispose()
         End If
         F = Nothing
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   Public Sub BigEditString(ByVal FormCaption As String, ByRef StringToModify As String, ByVal MaxLength As Int32, ByVal IconIndex As EnumBigEditIconIndex, ByRef ModifiedFlag As Boolean, ByVal OptionMask As Int16, Optional ByVal PromptStr As String = "")
      ModifiedFlag = False
      Try
         Dim F As New frmBigEdit
         F.OptionMask = OptionMask
         F.IconIndex = IconIndex

         ' The caption gains a suffix only for limits from 1 to RTF_MAX_POSSIBLE_LENGTH. For
         ' example, 500 gives "Title  --  (500 chars max)", while 0 leaves the title bare. The raw
         ' value still goes to MaxLenTextToEdit.
         If MaxLength <= 0 Or MaxLength > RTF_MAX_POSSIBLE_LENGTH Then
            F.FormCaption = FormCaption
         Else
            F.FormCaption = FormCaption & "  --  (" & CStr(MaxLength) & " chars max)"
         End If

         F.MaxLenTextToEdit = MaxLength
         F.TextToEdit = StringToModify
         F.FilePathname = String.Empty
         F.PromptStr = PromptStr

         F.ShowDialog()
         If F.ReturnValue = MsgBoxResult.Ok Then
            ModifiedFlag = True
            ' StringToModify is ByRef, so the edited text replaces the caller's variable only on
            ' Ok; a cancel keeps the original.
            StringToModify = F.TextToEdit
         End If
         F.Dispose()
         F = Nothing
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   Public Sub BigEditTextBox(ByVal FormCaption As String, ByVal TextBoxToModify As TextBox, ByVal IconIndex As EnumBigEditIconIndex, ByRef ModifiedFlag As Boolean, ByVal OptionMask As Int16, Optional ByVal PromptStr As String = "")
      ModifiedFlag = False
      Try
         Dim F As New frmBigEdit
         F.OptionMask = OptionMask
         F.IconIndex = IconIndex

         ' Same caption rule as BigEditString, applied to the box's own MaxLength, so the box's
         ' limit carries into the editor.
         If TextBoxToModify.MaxLength <= 0 Or TextBoxToModify.MaxLength > RTF_MAX_POSSIBLE_LENGTH Then
            F.FormCaption = FormCaption
         Else
            F.FormCaption = FormCaption & "  --  (" & CStr(TextBoxToModify.MaxLength) & " chars max)"
         End If

         F.MaxLenTextToEdit = TextBoxToModify.MaxLength
         F.TextToEdit = TextBoxToModify.Text
         F.FilePathname = String.Empty
         F.PromptStr = PromptStr

         F.ShowDialog()
         If F.ReturnValue = MsgBoxResult.Ok Then
            ModifiedFlag = True
            ' The box is written only on Ok, and the new Text raises TextChanged just as typing
            ' would.
            TextBoxToModify.Text = F.TextToEdit
         End If
         F.Dispose()
         F = Nothing
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Same as BigEditTextBox, except the dialog is owned by OwnerForm, which keeps it in front of
   ''' that window.
   ''' </summary>
   Public Sub BigEditTextBoxWithOwner(ByVal OwnerForm As Form, ByVal FormCaption As String, ByVal TextBoxToModify As TextBox, ByVal IconIndex As EnumBigEditIconIndex, ByRef ModifiedFlag As Boolean, ByVal OptionMask As Int16, Optional ByVal PromptStr As String = "")
      ModifiedFlag = False
      Try
         Dim F As New frmBigEdit
         F.OptionMask = OptionMask
         F.IconIndex = IconIndex

         If TextBoxToModify.MaxLength <= 0 Or TextBoxToModify.MaxLength > RTF_MAX_POSSIBLE_LENGTH Then
            F.FormCaption = FormCaption
         Else
            F.FormCaption = FormCaption & "  --  (" & CStr(TextBoxToModify.MaxLength) & " chars max)"
         End If

         F.MaxLenTextToEdit = TextBoxToModify.MaxLength
         F.TextToEdit = TextBoxToModify.Text
         F.FilePathname = String.Empty
         F.PromptStr = PromptStr

         F.ShowDialog(OwnerForm)
         If F.ReturnValue = MsgBoxResult.Ok Then
            ModifiedFlag = True
            TextBoxToModify.Text = F.TextToEdit
         End If
         F.Dispose()
         F = Nothing
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' The icon comes from PassedImageList at IndexIntoImageList, so IconIndex is set to NONE and no
   ''' built-in icon is chosen.
   ''' </summary>
   Public Sub BigEditTextBoxWithOwnerAndPrivateIcon(ByVal OwnerForm As Form, ByVal FormCaption As String, ByVal TextBoxToModify As TextBox, ByVal PassedImageList As ImageList, ByVal IndexIntoImageList As Integer, ByRef ModifiedFlag As Boolean, ByVal OptionMask As Int16, Optional ByVal PromptStr As String = "")
      ModifiedFlag = False
      Try
         Dim F As New frmBigEdit
         F.OptionMask = OptionMask
         F.IconIndex = EnumBigEditIconIndex.NONE

         If TextBoxToModify.MaxLength <= 0 Or TextBoxToModify.MaxLength > RTF_MAX_POSSIBLE_LENGTH Then
            F.FormCaption = FormCaption
         Else
            F.FormCaption = FormCaption & "  --  (" & CStr(TextBoxToModify.MaxLength) & " chars max)"
         End If

         F.MaxLenTextToEdit = TextBoxToModify.MaxLength
         F.TextToEdit = TextBoxToModify.Text
         F.FilePathname = String.Empty
         F.CustomImageList = PassedImageList
         F.CustomIconId = IndexIntoImageList
         F.PromptStr = PromptStr

         F.ShowDialog(OwnerForm)
         If F.ReturnValue = MsgBoxResult.Ok Then
            ModifiedFlag = True
            TextBoxToModify.Text = F.TextToEdit
         End If

         F.Dispose()
         F = Nothing
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   ''' <summary>
   ''' Only the Text property crosses over, so the editor works on plain text and writing it back
   ''' replaces any formatting in the box. The ByRef parameter is never reassigned; the change
   ''' reaches the caller through the box object itself.
   ''' </summary>
   Public Sub BigEditRtfBox(ByVal FormCaption As String, ByRef RtfBoxToModify As RichTextBox, ByVal IconIndex As EnumBigEditIconIndex, ByRef ModifiedFlag As Boolean, ByVal OptionMask As Int16, Optional ByVal PromptStr As String = "")
      ModifiedFlag = False
      Try
         Dim F As New frmBigEdit
         F.OptionMask = OptionMask
         F.IconIndex = IconIndex

         If RtfBoxToModify.MaxLength <= 0 Or RtfBoxToModify.MaxLength > RTF_MAX_POSSIBLE_LENGTH Then
            F.FormCaption = FormCaption
         Else
            F.FormCaption = FormCaption & "  --  (" & CStr(RtfBoxToModify.MaxLength) & " chars max)"
         End If

         F.MaxLenTextToEdit = RtfBoxToModify.MaxLength
         F.TextToEdit = RtfBoxToModify.Text
         F.FilePathname = String.Empty
         F.PromptStr = PromptStr

         F.ShowDialog()
         If F.ReturnValue = MsgBoxResult.Ok Then
            ModifiedFlag = True
            RtfBoxToModify.Text = F.TextToEdit
         End If
         F.Dispose()
         F = Nothing
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   ''' <summary>
   ''' Owned variant of BigEditRtfBox, which passes OwnerForm to ShowDialog.
   ''' </summary>
   Public Sub BigEditRtfBoxWithOwner(ByVal OwnerForm As Form, ByVal FormCaption As String, ByRef RtfBoxToModify As RichTextBox, ByVal IconIndex As EnumBigEditIconIndex, ByRef ModifiedFlag As Boolean, ByVal OptionMask As Int16, Optional ByVal PromptStr As String = "")
      ModifiedFlag = False
      Try
         Dim F As New frmBigEdit
         F.OptionMask = OptionMask
         F.IconIndex = IconIndex

         If RtfBoxToModify.MaxLength <= 0 Or RtfBoxToModify.MaxLength > RTF_MAX_POSSIBLE_LENGTH Then
            F.FormCaption = FormCaption
         Else
            F.FormCaption = FormCaption & "  --  (" & CStr(RtfBoxToModify.MaxLength) & " chars max)"
         End If

         F.MaxLenTextToEdit = RtfBoxToModify.MaxLength
         F.TextToEdit = RtfBoxToModify.Text
         F.FilePathname = String.Empty
         F.PromptStr = PromptStr

         F.ShowDialog(OwnerForm)
         If F.ReturnValue = MsgBoxResult.Ok Then
            ModifiedFlag = True
            RtfBoxToModify.Text = F.TextToEdit
         End If
         F.Dispose()
         F = Nothing
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

End Module
End Namespace
