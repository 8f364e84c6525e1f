' Builds and edits WinForms menus at run time. New entries become a ToolStripMenuItem or, when the
' text is "-", a ToolStripSeparator, with a name and an optional Click handler. Each is inserted
' before an index, or appended when the index is negative or past the item count. A "menu array"
' is a run of items named prefix plus number, placed at a hidden placeholder; MenuArrayIndex turns
' a clicked item's name back into that number. Deleting and enabling find an item by Name in a
' MenuStrip's top level, then recursively through the drop-downs.
Option Strict On
Option Explicit On

Namespace sqrot
Module MenuRout

  Public Sub MenuAddItem(ByVal MainMenu1 As System.Windows.Forms.MenuStrip, ByVal ParentMenuName As String, ByVal InsertBeforeIndex As Integer, ByVal Text As String, ByVal Name As String, ByRef ClickHandler As System.EventHandler)
    Try
      Dim OurMenuItem As New ToolStripMenuItem
      With OurMenuItem
        .Text = Text
        .Name = Name
        If ClickHandler IsNot Nothing Then
          AddHandler .Click, ClickHandler
        End If
      End With ' OurMenuItem

      ' An index above Count becomes -1, meaning append, so Insert does not throw. An index equal
      ' to Count still goes to Insert, which places the item at the end.
      If InsertBeforeIndex > MainMenu1.Items.Count Then InsertBeforeIndex = -1

      ' Only an empty ParentMenuName adds an item to the strip itself.
      If ParentMenuName.Length <= 0 Then ' 1st level menu to be added
        If InsertBeforeIndex < 0 Then
          MainMenu1.Items.Add(OurMenuItem)
        Else
          MainMenu1.Items.Insert(InsertBeforeIndex, OurMenuItem) ' https://msdn.microsoft.com/en-us/library/2k2f2bzh(v=vs.110).aspx
        End If
      Else
        MsgBox("MenuAddItem - not yet implemented")
      End If
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Adds to a ToolStripMenuItem's drop-down using the same index rule as MenuAddItem. The text "-"
  ''' creates a separator that carries only the name, and the handler is ignored for it.
  ''' </summary>
  Public Sub MenuAddSubItem(ByVal ParentMenu As ToolStripMenuItem, ByVal BeforeIndex As Integer, ByVal Text As String, ByVal Name As String, ByRef ClickHandler As EventHandler)
    Try
      Dim OurMenuItem As ToolStripMenuItem
      Dim OurMenuSeparator As ToolStripSeparator
      If BeforeIndex > ParentMenu.DropDownItems.Count Then BeforeIndex = -1
      Select Case Text
        Case "-" ' Separator
          OurMenuSeparator = New ToolStripSeparator
          OurMenuSeparator.Name = Name
          If BeforeIndex < 0 Then
            ParentMenu.DropDownItems.Add(OurMenuSeparator)
          Else
            ParentMenu.DropDownItems.Insert(BeforeIndex, OurMenuSeparator)
          End If
        Case Else
          OurMenuItem = New ToolStripMenuItem
          With OurMenuItem
            .Text = Text
            .Name = Name
            If ClickHandler IsNot Nothing Then
              AddHandler .Click, ClickHandler
            End If
          End With ' OurMenuItem

          If BeforeIndex < 0 Then
            ParentMenu.DropDownItems.Add(OurMenuItem)
          Else
            ParentMenu.DropDownItems.Insert(BeforeIndex, OurMenuItem)
          End If

      End Select
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Same as the ToolStripMenuItem overload, but targets the top-level Items of a ContextMenuStrip.
  ''' </summary>
  Public Sub MenuAddSubItem(ByVal ParentMenu As ContextMenuStrip, ByVal BeforeIndex As Integer, ByVal Text As String, ByVal Name As String, ByRef ClickHandler As EventHandler)
    Try
      Dim OurMenuItem As ToolStripMenuItem
      Dim OurMenuSeparator As ToolStripSeparator
      If BeforeIndex > ParentMenu.Items.Count Then BeforeIndex = -1
      Select Case Text
        Case "-" ' Separator
          OurMenuSeparator = New ToolStripSeparator
          OurMenuSeparator.Name = Name
          If BeforeIndex < 0 Then
            ParentMenu.Items.Add(OurMenuSeparator)
          Else
            ParentMenu.Items.Insert(BeforeIndex, OurMenuSeparator)
          End If
        Case Else
          OurMenuItem = New ToolStripMenuItem
          With OurMenuItem
            .Text = Text
            .Name = Name
            If ClickHandler IsNot Nothing Then
              AddHandler .Click, ClickHandler
            End If
          End With ' OurMenuItem

          If BeforeIndex < 0 Then
            ParentMenu.Items.Add(OurMenuItem)
          Else
            ParentMenu.Items.Insert(BeforeIndex, OurMenuItem)
          End If

      End Select
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Returns the index of the first drop-down item whose Name equals ChildMenuName with a
  ''' case-sensitive comparison. Returns -1 when nothing matches or an exception is reported.
  ''' </summary>
  Private Function MenuGetPosition(ByVal ParentMenu As ToolStripMenuItem, ByVal ChildMenuName As String) As Integer
    Try
      With ParentMenu
        For i = 0 To .DropDownItems.Count - 1
          If .DropDownItems.Item(i).Name.Equals(ChildMenuName) Then Return i
        Next i
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
    Return -1
  End Function

  Public Sub MenuItemDeleteByName(ByVal MainMenu1 As System.Windows.Forms.MenuStrip, ByVal MenuName As String)
    Try
      Dim SuccessFlag As Boolean = False
      With MainMenu1
        For i = 0 To .Items.Count - 1
          If .Items.Item(i).Name.Equals(MenuName) Then
            ' Leaving at once after RemoveAt matters because the loop bound was fixed when the
            ' loop started; going on would index past the shrunk collection.
            .Items.RemoveAt(i)
            SuccessFlag = True
            Exit Sub
          End If
          ' Each top-level item is cast to ToolStripMenuItem so its drop-downs can be searched
          ' depth-first.
          MeDeleteDrilldown(CType(.Items.Item(i), ToolStripMenuItem), MenuName, SuccessFlag)
          If SuccessFlag Then Exit Sub

        Next i
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Sets SuccessFlag to False on entry and to True when a match is removed at any depth, so every
  ''' caller up the recursion stops at once.
  ''' </summary>
  Private Sub MeDeleteDrilldown(ByRef MenuItem As ToolStripMenuItem, ByVal MenuItemName As String, ByRef SuccessFlag As Boolean)
    SuccessFlag = False
    Try
      With MenuItem
        For i = 0 To .DropDownItems.Count - 1
          If .DropDownItems.Item(i).Name.Equals(MenuItemName) Then
            .DropDownItems.RemoveAt(i)
            SuccessFlag = True
            Exit Sub
          End If

          ' Items with empty Text, such as separators added by MenuAddSubItem, are not descended
          ' into. Any other item is cast to ToolStripMenuItem.
          If .DropDownItems.Item(i).Text.Length > 0 Then
            MeDeleteDrilldown(CType(.DropDownItems.Item(i), ToolStripMenuItem), MenuItemName, SuccessFlag)
            If SuccessFlag Then Exit Sub
          End If
        Next i
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ' ****************************************************************************************************
  ' Menu array creation module.
  ' ****************************************************************************************************
  Public Sub MenuArrayCreate(ByVal ParentMenu As ToolStripMenuItem, ByVal mnuPlaceHolder As ToolStripMenuItem, ByVal PrefixStr As String,
                             ByRef MenuArray() As ToolStripMenuItem, ByRef ClickHandler As System.EventHandler, ByVal OptionMask As Int16)
    Try
      Dim sNewMenuName As String
      Dim iFirstArrayMember As Integer
      ' Bit 0 of OptionMask decides whether slot 0 of MenuArray gets an item. When it is clear,
      ' slots start at 1 and MenuArray(0) is left as it was.
      If (OptionMask And 1) <> 0 Then
        iFirstArrayMember = 0
      Else
        iFirstArrayMember = 1
      End If

      ' Load empties in
      Dim iMenuIndex As Integer = MenuGetPosition(ParentMenu, mnuPlaceHolder.Name)
      ' The placeholder stays in the menu, hidden, as the insertion anchor.
      mnuPlaceHolder.Visible = False

      ' Slots are created from highest to lowest, each inserted at the placeholder's index. With
      ' prefix "mnuX", length 3 and bit 0 clear, mnuX2 goes in at k, then mnuX1 at k pushes it
      ' down, so the menu reads mnuX1, mnuX2, placeholder. If the placeholder is not found, the
      ' index is -1 and the items are appended in reverse order.
      For j = MenuArray.Length - 1 To iFirstArrayMember Step -1
        ' Load 'blanks' in - at top so the blanks end up in bottom of array
        sNewMenuName = PrefixStr & CStr(j)
        MenuAddSubItem(ParentMenu, iMenuIndex, sNewMenuName, sNewMenuName, ClickHandler)
        ' The new item is looked up again by its name, so MenuArray(j) holds the item named
        ' PrefixStr followed by j, whose Text is the same string.
        MenuArray(j) = CType(ParentMenu.DropDownItems(sNewMenuName), System.Windows.Forms.ToolStripMenuItem)
      Next j
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Public Sub MenuArrayCreate(ByVal ParentMenu As ContextMenuStrip, ByVal mnuPlaceHolder As ToolStripMenuItem, ByVal PrefixStr As String,
                             ByRef MenuArray() As ToolStripMenuItem, ByRef ClickHandler As EventHandler, ByVal OptionMask As Int16)
    Try
      Dim sNewMenuName As String
      Dim iFirstArrayMember As Integer
      If (OptionMask And 1) <> 0 Then
        iFirstArrayMember = 0
      Else
        iFirstArrayMember = 1
      End If

      ' Load empties in
      Dim iMenuIndex As Integer
      ' A missing placeholder leaves iMenuIndex at 0, so the items go at the top rather than being
      ' appended as in the other overload. If several items match, the last one wins.
      With ParentMenu
        For j = 0 To .Items.Count - 1
          If .Items(j).Name.Equals(mnuPlaceHolder.Name) Then iMenuIndex = j
        Next j
      End With ' ParentMenu
      mnuPlaceHolder.Visible = False

      For j = MenuArray.Length - 1 To iFirstArrayMember Step -1
        ' Load 'blanks' in - at top so the blanks end up in bottom of array
        sNewMenuName = PrefixStr & CStr(j)
        MenuAddSubItem(ParentMenu, iMenuIndex, sNewMenuName, sNewMenuName, ClickHandler)
        MenuArray(j) = CType(ParentMenu.Items(sNewMenuName), System.Windows.Forms.ToolStripMenuItem)
      Next j
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Strips PrefixStr from the sender's Name and converts the rest with ValInt32: the name "mnuX12"
  ''' with prefix "mnuX" gives 12. Returns -1 when the sender is not a ToolStripMenuItem or its name
  ''' is shorter than the prefix, because the cast or Substring throws and the exception is
  ''' reported.
  ''' </summary>
  Public Function MenuArrayIndex(ByVal eventSender As System.Object, ByVal PrefixStr As String) As Integer
    Try
      Dim TempStr As String = CType(eventSender, ToolStripMenuItem).Name.Substring(PrefixStr.Length)
      Return ValInt32(TempStr)
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
    Return -1
  End Function

  ''' <summary>
  ''' On uses the system highlight colors; off restores ControlText on Control.
  ''' </summary>
  Public Sub MenuHighlight(ByRef MenuItem As ToolStripMenuItem, ByVal HighlightFlag As Boolean)
    With MenuItem
      If HighlightFlag Then
        .ForeColor = SystemColors.HighlightText
        .BackColor = System.Drawing.SystemColors.Highlight
      Else
        .ForeColor = SystemColors.ControlText
        .BackColor = System.Drawing.SystemColors.Control
      End If
    End With ' MenuItem
  End Sub

  Public Sub MenuRadio(ByRef MenuItem As ToolStripMenuItem, ByVal CheckedFlag As Boolean)
    Try
      ' Called before images 38 and 39 of ImageListForMsgBox are read. Checked follows the flag,
      ' so the item's check state matches the image.
      ImageListForMsgBoxInitialize()
      With MenuItem
        If CheckedFlag Then
          .Image = ImageListForMsgBox.Images.Item(38)
          .Checked = True
        Else
          .Image = ImageListForMsgBox.Images.Item(39)
          .Checked = False
        End If
      End With ' MenuItem
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Checked items also get a darker ControlDark background; unchecked items go back to Control.
  ''' </summary>
  Public Sub MenuCheckItem(ByRef MenuItem As ToolStripMenuItem, ByVal CheckedFlag As Boolean)
    With MenuItem
      .Checked = CheckedFlag
      If CheckedFlag Then
        .BackColor = System.Drawing.SystemColors.ControlDark
      Else
        .BackColor = System.Drawing.SystemColors.Control
      End If
    End With ' MenuItem
  End Sub

  ''' <summary>
  ''' Uses the same top-level-then-recursive search as MenuItemDeleteByName, but sets Enabled on the
  ''' first match instead of removing it.
  ''' </summary>
  Public Sub MenuItemEnableByName(ByVal MainMenu1 As System.Windows.Forms.MenuStrip, ByVal MenuItemName As String, ByVal EnabledFlag As Boolean)
    Dim SuccessFlag As Boolean = False
    Try
      With MainMenu1
        For i = 0 To .Items.Count - 1
          If .Items.Item(i).Name.Equals(MenuItemName) Then
            .Items.Item(i).Enabled = EnabledFlag
            SuccessFlag = True
            Exit Sub
          End If
          MeEnableDrilldown(CType(.Items.Item(i), ToolStripMenuItem), MenuItemName, EnabledFlag, SuccessFlag)
          If SuccessFlag Then Exit Sub
        Next i
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Counterpart of MeDeleteDrilldown, with the same SuccessFlag reset and the same rule of
  ''' skipping items with empty Text.
  ''' </summary>
  Private Sub MeEnableDrilldown(ByRef MenuItem As ToolStripMenuItem, ByVal MenuItemName As String, ByVal EnabledFlag As Boolean, ByRef SuccessFlag As Boolean)
    SuccessFlag = False
    Try
      With MenuItem
        For i = 0 To .DropDownItems.Count - 1
          If .DropDownItems.Item(i).Name.Equals(MenuItemName) Then
            .DropDownItems.Item(i).Enabled = EnabledFlag
            SuccessFlag = True
            Exit Sub
          End If

          If .DropDownItems.Item(i).Text.Length > 0 Then
            MeEnableDrilldown(CType(.DropDownItems.Item(i), ToolStripMenuItem), MenuItemName, EnabledFlag, SuccessFlag)
            If SuccessFlag Then Exit Sub
          End If
        Next i
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

End Module
End Namespace
