Namespace sqrot
Module ButtonBoxX
   Public Const DEFAULT_RTF_BUTTON_BOX_WIDTH = 200  'default is replaced with actual new max width on creation
   Public RtfButtonBoxWidth As Integer = DEFAULT_RTF_BUTTON_BOX_WIDTH     'keeps width of widest triple entry

   Public WithEvents RtfButtonBox As New RichTextBox                'used to get sizes of triple entries

   Private Sub RichTextBox1_ContentsResized(sender As Object, e As ContentsResizedEventArgs) Handles RtfButtonBox.ContentsResized
      ' Keeps the box as tall as its content plus 8 pixels, e.g. content 120 high gives a height
      ' of 128.
      RtfButtonBox.Height = e.NewRectangle.Height + 8
   End Sub

   ''' <summary>
   ''' Maps between caller values and buttons: SelectedValue comes in as the value to preselect and
   ''' goes out as the value of the chosen button.
   ''' </summary>
   Public Sub ButtonBoxWithValue(ByVal OwnerForm As Form, ByVal FormCaption As String, ByVal PromptStr As String, ByVal NButton As Integer,
                                 ByVal ButtonText As String(), ByVal ButtonValue() As Integer,
                                 ByRef SelectedValue As Integer, ByVal CaptionIconId As MMB2, ByVal OptionMaskOne As Short,
                                 Optional ByVal OptionMaskTwo As Short = 0)
      Try
         ' Button 1 is preselected when no value matches, including when NButton is zero.
         Dim ButtonIndexSelected As Integer = 1
         ' ButtonValue is read at indexes 1 to NButton, so it needs NButton + 1 elements; element
         ' 0 is never read.
         For ButtonIndex = 1 To NButton
            If SelectedValue = ButtonValue(ButtonIndex) Then
               ButtonIndexSelected = ButtonIndex
               Exit For
            End If
         Next

         ButtonBox(OwnerForm, FormCaption, PromptStr, NButton, ButtonText, ButtonIndexSelected, CaptionIconId, OptionMaskOne, OptionMaskTwo)
         ' An index of zero or less, such as closing the box with the X, leaves SelectedValue as
         ' the caller passed it.
         If ButtonIndexSelected <= 0 Then Exit Sub

         ' An index above NButton finds no match here, so it also leaves SelectedValue unchanged.
         For ButtonIndex = 1 To NButton       'RETURN SELECTED VALUE
            If ButtonIndexSelected = ButtonIndex Then
               SelectedValue = ButtonValue(ButtonIndex)
               Exit For
            End If
         Next

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' SelectedButtonIndex is both the button to preselect and the returned choice; if anything
   ''' throws, it keeps the value passed in.
   ''' </summary>
   Public Sub ButtonBox(ByVal OwnerForm As Form, ByVal FormCaption As String, ByVal PromptStr As String, ByVal NButton As Integer,
                        ByVal ButtonText As String(), ByRef SelectedButtonIndex As Integer, ByVal CaptionIconId As MMB2, ByVal OptionMaskOne As Short,
                        Optional ByVal OptionMaskTwo As Short = 0)
      Try
         '// if SelectedButtonIndex is not set then SELECTED = 0 based
         '//  if the button is closed with the X then SELECTED = -1 

         SplashScreenClose(1)

         Dim FrmMB As New frmButtonBox           ' replacement for MsgBox2 that uses a form rather than a dialog

         FrmMB.CaptionIconId = CaptionIconId
         FrmMB.FormCaption = FormCaption
         FrmMB.PromptStr = PromptStr

         FrmMB.NButton = NButton
         FrmMB.ButtonText = ButtonText
         FrmMB.OptionMaskOne = OptionMaskOne
         FrmMB.OptionMaskTwo = OptionMaskTwo

         FrmMB.SelectedButtonIndex = SelectedButtonIndex

         ' ShowDialog blocks until the box closes, and a form closed this way is hidden, not
         ' disposed, so its properties can still be read below.
         FrmMB.ShowDialog(OwnerForm)               ' Establish modal behavior for the form

         SelectedButtonIndex = FrmMB.SelectedButtonIndex          'SelectedButtonIndex is 0 based

         FrmMB.Dispose()
         FrmMB = Nothing

         ' Brings the owner back in front once the box is gone.
         OwnerFormBringToFront(OwnerForm)

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   ''' <summary>
   ''' Same as the ButtonBox above plus ToolTipText; this overload always adds bit 4096 to
   ''' OptionMaskOne, while the one without tooltips passes the caller's mask unchanged.
   ''' </summary>
   Public Sub ButtonBox(ByVal OwnerForm As Form, ByVal FormCaption As String, ByVal PromptStr As String, ByVal NButton As Integer,
                        ByVal ButtonText As String(), ByVal ToolTipText As String(), ByRef SelectedButtonIndex As Integer, ByVal CaptionIconId As MMB2, ByVal OptionMaskOne As Short,
                        Optional ByVal OptionMaskTwo As Short = 0)
      Try
         '// if SelectedButtonIndex is not set then SELECTED = 0 based
         '//  if the button is closed with the X then SELECTED = -1 

         SplashScreenClose(1)

         Dim FrmMB As New frmButtonBox           ' replacement for MsgBox2 that uses a form rather than a dialog

         FrmMB.CaptionIconId = CaptionIconId
         FrmMB.FormCaption = FormCaption
         FrmMB.PromptStr = PromptStr

         FrmMB.NButton = NButton
         FrmMB.ButtonText = ButtonText
         FrmMB.ToolTipText = ToolTipText
         FrmMB.OptionMaskOne = OptionMaskOne Or 4096S
         FrmMB.OptionMaskTwo = OptionMaskTwo

         FrmMB.SelectedButtonIndex = SelectedButtonIndex

         FrmMB.ShowDialog(OwnerForm)               ' Establish modal behavior for the form

         SelectedButtonIndex = FrmMB.SelectedButtonIndex          'SelectedButtonIndex is 0 based

         FrmMB.Dispose()
         FrmMB = Nothing

         OwnerFormBringToFront(OwnerForm)

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   ''' <summary>
   ''' No owner form is used here: the box is shown without a parent, and no owner is brought to
   ''' front afterwards.
   ''' </summary>
   Public Sub ButtonBoxWithIcon(ByVal PassedImageList As ImageList, ByVal PassedIconId As Integer,
                                ByVal FormCaption As String, ByVal PromptStr As String, ByVal NButton As Integer,
                                ByVal ButtonText As String(), ByRef SelectedButtonIndex As Integer, ByVal OptionMaskOne As Short,
                                Optional ByVal OptionMaskTwo As Short = 0)
      Try
         '// if SelectedButtonIndex is not set then SELECTED = 0 based
         '//  if the button is closed with the X then SELECTED = -1 

         SplashScreenClose(1)

         Dim FrmMB As New frmButtonBox           ' replacement for MsgBox2 that uses a form rather than a dialog

         ' The caption icon stays at NONE because the form icon comes from PassedImageList below.
         FrmMB.CaptionIconId = MMB2.NONE
         FrmMB.FormCaption = FormCaption
         FrmMB.PromptStr = PromptStr

         FrmMB.NButton = NButton
         FrmMB.ButtonText = ButtonText

         FrmMB.OptionMaskOne = OptionMaskOne
         FrmMB.OptionMaskTwo = OptionMaskTwo

         FrmMB.SelectedButtonIndex = SelectedButtonIndex

         ' Set before ShowDialog so the icon is in place when the box appears.
         FrmMB.InitializeFormIcon(PassedImageList, PassedIconId)   ' assign icon to form

         FrmMB.ShowDialog()   ' Make it a modal form so it will not continue until unload

         SelectedButtonIndex = FrmMB.SelectedButtonIndex          'SelectedButtonIndex is 0 based
         FrmMB.Dispose()
         FrmMB = Nothing

         DoEvents()

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Combines the image-list form icon with one MMB2 icon id per button from ButtonIconId.
   ''' </summary>
   Public Sub ButtonBoxWithIconAndButtonIcons(ByVal PassedImageList As ImageList, ByVal PassedIconId As Integer,
                                              ByVal FormCaption As String, ByVal PromptStr As String, ByVal NButton As Integer,
                                              ByVal ButtonText As String(), ByVal ButtonIconId As MMB2(),
                                              ByRef SelectedButtonIndex As Integer, ByVal OptionMaskOne As Short,
                                              Optional ByVal OptionMaskTwo As Short = 0)
      '// if SelectedButtonIndex is not set then SELECTED = 0 based
      '//  if the button is closed with the X then SELECTED = -1 

      Try
         SplashScreenClose(1)

         Dim FrmMB As New frmButtonBox           ' replacement for MsgBox2 that uses a form rather than a dialog

         FrmMB.CaptionIconId = MMB2.NONE
         FrmMB.FormCaption = FormCaption
         FrmMB.PromptStr = PromptStr

         FrmMB.NButton = NButton
         FrmMB.ButtonText = ButtonText

         FrmMB.OptionMaskOne = OptionMaskOne
         FrmMB.OptionMaskTwo = OptionMaskTwo

         FrmMB.SelectedButtonIndex = SelectedButtonIndex

         ' Button icons and the form icon are both assigned before the box is shown.
         FrmMB.SetButtonIcons(ButtonIconId)

         FrmMB.InitializeFormIcon(PassedImageList, PassedIconId)   ' assign icon to form

         FrmMB.ShowDialog()   ' Make it a modal form so it will not continue until unload

         SelectedButtonIndex = FrmMB.SelectedButtonIndex          'SelectedButtonIndex is 0 based
         FrmMB.Dispose()
         FrmMB = Nothing

         DoEvents()

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Takes its caption icon from CaptionIconId instead of an image list, and has no owner form.
   ''' </summary>
   Public Sub ButtonBoxWithButtonIcons(ByVal FormCaption As String, ByVal PromptStr As String, ByVal NButton As Integer,
                                       ByVal ButtonText As String(), ByVal ButtonIconId As MMB2(), ByRef SelectedButtonIndex As Integer, ByVal CaptionIconId As MMB2,
                                       ByVal OptionMaskOne As Short, Optional ByVal OptionMaskTwo As Short = 0)
      Try
         '// if SelectedButtonIndex is not set then SELECTED = 0 based
         '//  if the button is closed with the X then SELECTED = -1 

         SplashScreenClose(1)

         Dim FrmMB As New frmButtonBox           ' replacement for MsgBox2 that uses a form rather than a dialog

         FrmMB.CaptionIconId = CaptionIconId
         FrmMB.FormCaption = FormCaption
         FrmMB.PromptStr = PromptStr

         FrmMB.NButton = NButton
         FrmMB.ButtonText = ButtonText
         FrmMB.OptionMaskOne = OptionMaskOne
         FrmMB.OptionMaskTwo = OptionMaskTwo
         FrmMB.SelectedButtonIndex = SelectedButtonIndex
         FrmMB.SetButtonIcons(ButtonIconId)

         FrmMB.ShowDialog()  'Established modal behavior for the form

         SelectedButtonIndex = FrmMB.SelectedButtonIndex          'SelectedButtonIndex is 0 based
         FrmMB.Dispose()
         FrmMB = Nothing

         DoEvents()        ' currently displayed forms are handled

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub
   ''' <summary>
   ''' Tooltip variant of the overload above; like the tooltip ButtonBox, it always adds bit 4096 to
   ''' OptionMaskOne.
   ''' </summary>
   Public Sub ButtonBoxWithButtonIcons(ByVal FormCaption As String, ByVal PromptStr As String, ByVal NButton As Integer,
                                       ByVal ButtonText As String(), ByVal ToolTipText As String(),
                                       ByVal ButtonIconId As MMB2(), ByRef SelectedButtonIndex As Integer, ByVal CaptionIconId As MMB2,
                                       ByVal OptionMaskOne As Short, Optional ByVal OptionMaskTwo As Short = 0)
      '// if SelectedButtonIndex is not set then SELECTED = 0 based
      '//  if the button is closed with the X then SELECTED = -1 
      Try
         SplashScreenClose(1)

         Dim FrmMB As New frmButtonBox           ' replacement for MsgBox2 that uses a form rather than a dialog

         FrmMB.CaptionIconId = CaptionIconId
         FrmMB.FormCaption = FormCaption
         FrmMB.PromptStr = PromptStr

         FrmMB.NButton = NButton
         FrmMB.ButtonText = ButtonText
         FrmMB.ToolTipText = ToolTipText
         FrmMB.OptionMaskOne = OptionMaskOne Or 4096S
         FrmMB.OptionMaskTwo = OptionMaskTwo
         FrmMB.SelectedButtonIndex = SelectedButtonIndex
         FrmMB.SetButtonIcons(ButtonIconId)
         FrmMB.ShowDialog()  'Established modal behavior for the form

         SelectedButtonIndex = FrmMB.SelectedButtonIndex          'SelectedButtonIndex is 0 based
         FrmMB.Dispose()
         FrmMB = Nothing

         DoEvents()        ' currently displayed forms are handled

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   ''' <summary>
   ''' Like ButtonBoxWithIcon, but with an owner form and per-button image ids from ButtonImageId
   ''' instead of MMB2 icons.
   ''' </summary>
   Public Sub ButtonBoxWithImages(ByVal OwnerForm As Form, ByVal PassedImageList As ImageList, ByVal FormImageId As Integer,
                                  ByVal FormCaption As String, ByVal PromptStr As String, ByVal NButton As Integer,
                                  ByVal ButtonText As String(), ByVal ButtonImageId As Integer(),
                                  ByRef SelectedButtonIndex As Integer, ByVal OptionMaskOne As Short, Optional ByVal OptionMaskTwo As Short = 0)
      '// if SelectedButtonIndex is not set then SELECTED = 0 based
      '//  if the button is closed with the X then SELECTED = -1 

      Try
         SplashScreenClose(1)

         Dim FrmMB As New frmButtonBox               ' replacement for MsgBox2 that uses a form rather than a dialog

         ' NONE because the caption icon comes from PassedImageList and FormImageId.
         FrmMB.CaptionIconId = MMB2.NONE              ' NEW icon from object list
         FrmMB.FormCaption = FormCaption
         FrmMB.PromptStr = PromptStr

         FrmMB.NButton = NButton
         FrmMB.ButtonText = ButtonText

         FrmMB.OptionMaskOne = OptionMaskOne
         FrmMB.OptionMaskTwo = OptionMaskTwo

         FrmMB.SelectedButtonIndex = SelectedButtonIndex

         FrmMB.SetButtonImageIds(ButtonImageId)

         FrmMB.InitializeFormIcon(PassedImageList, FormImageId)        ' NEW assign icon to menu form

         FrmMB.ShowDialog(OwnerForm)       ' Establish modal behavior for the form

         SelectedButtonIndex = FrmMB.SelectedButtonIndex          'SelectedButtonIndex is 0 based

         FrmMB.Dispose()
         FrmMB = Nothing
         OwnerFormBringToFront(OwnerForm)

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   ''' <summary>
   ''' Adds HotKeys, set after the image ids and before the form icon and ShowDialog.
   ''' </summary>
   Public Sub ButtonBoxWithImagesAndHotKeys(ByVal OwnerForm As Form, ByVal PassedImageList As ImageList, ByVal FormImageId As Integer,
                                            ByVal FormCaption As String, ByVal PromptStr As String, ByVal NButton As Integer,
                                            ByVal ButtonText As String(), ByVal ButtonImageId As Integer(), ByVal HotKeys As String(),
                                            ByRef SelectedButtonIndex As Integer, ByVal OptionMaskOne As Short, Optional ByVal OptionMaskTwo As Short = 0)
      '// if SelectedButtonIndex is not set then SELECTED = 0 based
      '//  if the button is closed with the X then SELECTED = -1 

      Try
         SplashScreenClose(1)

         Dim FrmMB As New frmButtonBox               ' replacement for MsgBox2 that uses a form rather than a dialog

         FrmMB.CaptionIconId = MMB2.NONE              ' NEW icon from object list
         FrmMB.FormCaption = FormCaption
         FrmMB.PromptStr = PromptStr

         FrmMB.NButton = NButton
         FrmMB.ButtonText = ButtonText
         FrmMB.OptionMaskOne = OptionMaskOne
         FrmMB.OptionMaskTwo = OptionMaskTwo
         FrmMB.SelectedButtonIndex = SelectedButtonIndex

         FrmMB.SetButtonImageIds(ButtonImageId)
         FrmMB.SetHotKeys(HotKeys)

         FrmMB.InitializeFormIcon(PassedImageList, FormImageId)        ' NEW assign icon to menu form

         FrmMB.ShowDialog(OwnerForm)  'Establishes modal behavior for the form

         SelectedButtonIndex = FrmMB.SelectedButtonIndex          'SelectedButtonIndex is 0 based

         FrmMB.Dispose()
         FrmMB = Nothing
         OwnerFormBringToFront(OwnerForm)

      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

End Module
End Namespace
'// ==========End MSGBOXES\ButtonBoxX.vb=====================================
