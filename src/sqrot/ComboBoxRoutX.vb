' Helper routines for WinForms ComboBox, ListBox and CheckedListBox controls whose items are
' clsTextAndId objects, each carrying display Text and an integer Id. The add routines wrap values
' in clsTextAndId. The getters cast items back and fall back to String.Empty or -1 for a bad
' index, no selection or an item of another type, and the find and select routines are built on
' those getters. The select-by-text and select-by-id searches share one OptionMask scheme that
' decides what happens on a miss. Bulk filling uses a PopulateBegin call (clear plus BeginUpdate)
' that must be paired with PopulateEnd, and owner drawing is attached through
' ComboBoxDropdownInit. Most routines catch exceptions themselves and report them through
' ExceptionMessage instead of throwing.
Imports System.Windows.Forms
Imports System.Drawing

Namespace sqrot
Module ComboBoxRoutX
    ''' <summary>
    ''' Item ids of a clsHistory combo box: the history index, 1 being the most recent entry.
    ''' </summary>
    Public Enum EnumSortIndex
        MRU = 1
    End Enum
    ''' <summary>
    ''' OptionMask of ComboBoxSetListIndexByItemData. MODIFY_INTERNAL_TEXT sets no bit, so a miss
    ''' selects the first item and the combo text changes to it.
    ''' </summary>
    Public Enum EnumComboBoxFoundFlag As Short
        MODIFY_INTERNAL_TEXT = 0
    End Enum

#Region "AutoIncrement ComboBox"
    'the autocomplete function is controlled by these two properties
    'This function enables the AutoIncrement Autofill logic
    Public Sub ComboBoxAutoIncrementEnable(ByVal ComboBox1 As ComboBox)

        ' With ListItems as the source, SuggestAppend proposes and completes typed text only from
        ' entries already in the list, so it has nothing to offer until items are added.
        Try
            With ComboBox1
                .AutoCompleteSource = AutoCompleteSource.ListItems
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

#End Region

#Region "Combo Box Object  - Start"

    Public Sub ComboBoxClear(ByVal ComboBox1 As ComboBox)

        Try
            With ComboBox1
                .Items.Clear()
                ' Text is emptied as well as the items, so an editable combo box is left blank.
                ' ComboBoxPopulateBegin and the non-append path of ComboBoxAddItemIntegerRange
                ' both get this full reset.
                .Text = String.Empty
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub ComboBoxSortToggle(ByVal ComboBox1 As ComboBox)

        Dim Memtext As String

        Try
            With ComboBox1
                ' The current text is captured before Sorted is flipped and written back
                ' afterwards, so toggling the order leaves the shown text as it was even when the
                ' items are re-sorted.
                Memtext = .Text
                .Sorted = Not .Sorted
                .Text = Memtext
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub


    ''' <summary>
    ''' There is no Try block here, so an error reaches the caller. Ids are not checked for
    ''' uniqueness, and the id searches below settle on the first item with a given id.
    ''' </summary>
    Public Sub ComboBoxAddItem(ByVal ComboBox1 As ComboBox, ByVal Text As String, ByVal Id As Int32)
        ComboBox1.Items.Add(New clsTextAndId(Text, Id))
    End Sub

    Public Sub ComboBoxAddItemInteger(ByVal ComboBox1 As ComboBox, ByVal IVal As Int32)
        ComboBox1.Items.Add(New clsTextAndId(IVal.ToString, IVal))
    End Sub

    Public Sub ComboBoxAddItemIntegerArray(ByVal ComboBox1 As ComboBox _
                         , ByVal IntArray() As Int32)

        Dim I As Int32

        With ComboBox1
            ' BeginUpdate suspends repainting while the items go in, and EndUpdate repaints once.
            ' Each value becomes both text and id, e.g. 25 gives text "25" with id 25.
            .BeginUpdate()
            With .Items
                For I = 0 To IntArray.Length - 1
                    .Add(New clsTextAndId(IntArray(I).ToString, IntArray(I)))
                Next I
            End With
            .EndUpdate()
        End With

    End Sub

    Public Sub ComboBoxAddItemIntegerRange(ByVal ComboBox1 As ComboBox _
                                           , ByVal FirstVal As Int32 _
                                           , ByVal LastVal As Int32 _
                                           , ByVal OptionMask As Int16)

        Dim I As Int32

        ' Bit 1 of OptionMask means append. Without it the list and its text are cleared first;
        ' with it the new numbers go after the existing items.
        If (OptionMask And &H1S) = 0 Then ComboBoxClear(ComboBox1)
        With ComboBox1
            .BeginUpdate()
            With .Items
                ' The range is inclusive and ascending. FirstVal 1 and LastVal 3 add "1", "2", "3"
                ' with ids 1 to 3, while a FirstVal greater than LastVal adds nothing.
                For I = FirstVal To LastVal
                    .Add(New clsTextAndId(I.ToString, I))
                Next I
            End With
            .EndUpdate()
        End With

    End Sub

    Public Function ComboBoxGetItemText(ByVal ComboBox1 As ComboBox, ByVal ListIndex As Int32) As String

        Try
            ' The bounds check returns String.Empty for an index below zero or past the last item,
            ' rather than letting Items throw.
            If ListIndex >= 0 And ListIndex <= ComboBox1.Items.Count - 1 Then
                ' CType raises InvalidCastException for an item that is not a clsTextAndId, and
                ' the catch turns that into the empty-string result too.
                Return (CType(ComboBox1.Items(ListIndex), clsTextAndId).Text)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return String.Empty

    End Function

    Public Function ComboBoxGetItemId(ByVal ComboBox1 As ComboBox, ByVal ListIndex As Int32) As Int32

        Try
            If ListIndex >= 0 And ListIndex <= ComboBox1.Items.Count - 1 Then
                Return (CType(ComboBox1.Items(ListIndex), clsTextAndId).Id)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ' -1 is the fallback for a bad index or an unreadable item, so callers can't tell it apart
        ' from an item whose stored Id really is -1.
        Return -1

    End Function

    Public Function ComboBoxGetSelectedItemText(ByVal ComboBox1 As ComboBox) As String

        Try
            With ComboBox1
                ' SelectedIndex is -1 when no item is selected, e.g. after typing free text, so
                ' only a real selection is read.
                If .SelectedIndex >= 0 Then
                    Return (CType(.Items(.SelectedIndex), clsTextAndId).Text)
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return String.Empty

    End Function

    Public Function ComboBoxGetSelectedItemId(ByVal ComboBox1 As ComboBox) As Int32

        Dim OneItem As clsTextAndId

        Try
            With ComboBox1
                If .SelectedIndex >= 0 Then
                    OneItem = CType(.Items(.SelectedIndex), clsTextAndId)
                    Return OneItem.Id
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return -1

    End Function


    ''' <summary>
    ''' Moves the selection by NewPosition: -1 goes one up, any other negative goes to the top, 1
    ''' goes one down, any other positive goes to the last item, and 0 does nothing. OptionMask bit
    ''' 1 makes index 1 the top. Example: with five items, SelectedIndex 3, NewPosition -5 and bit 1
    ''' set, LowerLimit is 1 and the selection jumps to index 1.
    ''' </summary>
    Public Sub ComboBoxChangeSelection(ByVal ComboBox1 As ComboBox _
                                       , ByVal NewPosition As Int32 _
                                       , ByVal OptionMask As Int16)

        Dim LowerLimit As Integer
        Dim UpperLimit As Integer

        Try
            With ComboBox1
                If NewPosition < 0 Then
                    If (OptionMask And &H1S) <> 0 Then
                        LowerLimit = 1
                    Else
                        LowerLimit = 0
                    End If
                    ' At or above the lower limit nothing happens. This also covers no selection
                    ' (-1), so moving up never starts from an empty selection.
                    If .SelectedIndex <= LowerLimit Then Exit Sub
                    If NewPosition = -1 Then
                        .SelectedIndex = (.SelectedIndex - 1)
                    Else
                        .SelectedIndex = LowerLimit
                    End If
                ElseIf NewPosition > 0 Then
                    UpperLimit = .Items.Count - 1
                    ' At or past the last item nothing changes. With no selection and at least one
                    ' item, -1 is below UpperLimit, so NewPosition 1 selects index 0. With an
                    ' empty list, UpperLimit is -1 and the routine exits.
                    If .SelectedIndex >= UpperLimit Then Exit Sub
                    If NewPosition = 1 Then
                        .SelectedIndex = (.SelectedIndex + 1)
                    Else
                        .SelectedIndex = UpperLimit
                    End If
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub


    Public Function ComboBoxNothingIsSelected(ByVal ComboBox1 As ComboBox) As Boolean

        Try

            With ComboBox1
                If .SelectedIndex = -1 Then
                    Return True
                ' Trim makes whitespace-only text count as empty, so a selection that shows only
                ' blanks is still reported as nothing selected.
                ElseIf .Text.Trim.Length <= 0 Then
                    Return True
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return False

    End Function

#End Region

#Region " List Box  - Start "

    Public Sub ListBoxClear(ByVal ListBox1 As System.Windows.Forms.ListBox)
        ListBox1.Items.Clear()
    End Sub

    Public Sub ListBoxSelectionClear(ByVal ListBox1 As System.Windows.Forms.ListBox)
        Try
            ListBox1.SelectedIndex = -1
        Catch ex As Exception
            'errors are silenced on this function
            'because the scenario to have the deselection and no error is very common, don't clutter up the log file with it
        End Try
    End Sub


    Public Sub ListBoxAddItem(ByVal ListBox1 As System.Windows.Forms.ListBox _
                              , ByVal Text As String _
                              , ByVal Id As Int32 _
                              , Optional ByVal SelectMeFlag As Boolean = False)

        Dim ListIndex As Int32

        Try
            ' Items.Add returns the index where the item landed, which is its sorted position when
            ' the list box is sorted, so SelectMeFlag selects the new item rather than the last
            ' row.
            ListIndex = ListBox1.Items.Add(New clsTextAndId(Text, Id))
            If SelectMeFlag Then ListBox1.SelectedIndex = ListIndex
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub ListBoxAddItemInteger(ByVal ListBox1 As System.Windows.Forms.ListBox, ByVal IVal As Integer)
        ListBox1.Items.Add(New clsTextAndId(IVal.ToString, IVal))
    End Sub

    Public Function ListBoxGetItemText(ByVal ListBox1 As System.Windows.Forms.ListBox, ByVal ListIndex As Integer) As String

        Try
            If ListIndex >= 0 And ListIndex <= ListBox1.Items.Count - 1 Then
                Return (CType(ListBox1.Items(ListIndex), clsTextAndId).Text)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return String.Empty

    End Function

    Public Function ListBoxGetItemId(ByVal ListBox1 As System.Windows.Forms.ListBox, ByVal ListIndex As Integer) As Integer

        Dim OneItem As clsTextAndId

        Try
            If ListIndex >= 0 And ListIndex <= ListBox1.Items.Count - 1 Then
                OneItem = CType(ListBox1.Items(ListIndex), clsTextAndId)
                Return OneItem.Id
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return -1

    End Function

    Public Function ListBoxGetSelectedItemText(ByVal ListBox1 As System.Windows.Forms.ListBox) As String

        Try
            With ListBox1
                If .SelectedIndex >= 0 Then
                    Return (CType(.Items(.SelectedIndex), clsTextAndId).Text)
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return String.Empty

    End Function

    Public Function ListBoxGetSelectedItemId(ByVal ListBox1 As System.Windows.Forms.ListBox) As Integer

        Dim OneItem As clsTextAndId

        Try
            With ListBox1
                If .SelectedIndex >= 0 Then
                    OneItem = CType(.Items(.SelectedIndex), clsTextAndId)
                    Return OneItem.Id
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return -1

    End Function


    Public Sub ComboBoxSetListIndexByItem(ByVal ComboBox1 As ComboBox _
                                          , ByVal ItemToFind As String)
        Dim DummyFoundFlag As Boolean
        ' Mask 0 means a case-sensitive match on the whole text, and a miss selects index 0. The
        ' found flag is discarded.
        ComboBoxSetListIndexByItem(ComboBox1, ItemToFind, DummyFoundFlag, 0)
    End Sub

    ''' <summary>
    ''' OptionMask bits: 1 keeps the selection on a miss; 2 clears it on a miss (ignored when 1 is
    ''' also set); 4 compares with StrComp in text mode instead of Equals; 8 cuts each item's text
    ''' at its first "(" before comparing. Without bit 1 or 2, a miss selects index 0.
    ''' </summary>
    Public Sub ComboBoxSetListIndexByItem(ByVal ComboBox1 As ComboBox _
                                          , ByVal ItemToFind As String _
                                          , ByRef FoundFlag As Boolean _
                                          , ByVal OptionMask As Short)

        Dim ItemString As String
        Dim CompareWholeString As Boolean
        Dim IdxFirst As Integer, IdxLast As Integer

        FoundFlag = False
        Try
            ' Nothing becomes "" so Equals can be called on it. An empty search then matches only
            ' items whose text, after any cut, is empty.
            If String.IsNullOrEmpty(ItemToFind) Then
                ItemToFind = ""
            End If
            ' StrComp with CompareMethod.Text ignores case, so with bit 4 "abc" matches "ABC". The
            ' default Equals is ordinal and case-sensitive.
            CompareWholeString = (OptionMask And &H4S) <> 0

            With ComboBox1
                ' An empty list is left untouched and FoundFlag stays False, whatever the mask.
                If .Items.Count > 0 Then
                    IdxFirst = -1
                    IdxLast = .Items.Count - 1
                    ' IdxFirst starts at -1 and is incremented before use, so when the loop ends
                    ' on a match it already holds that item's index. The loop stops at the first
                    ' match, so later duplicates are never reached.
                    While Not FoundFlag _
                    AndAlso IdxFirst < IdxLast
                        IdxFirst = IdxFirst + 1
                        ItemString = ComboBoxGetItemText(ComboBox1, IdxFirst)
                        ' With bit 8, an item "Blue (3)" is compared as "Blue", because
                        ' RemoveLeftParenAndBeyond drops the paren part and trailing spaces.
                        ' ItemToFind itself is not cut.
                        If (OptionMask And &H8S) <> 0 Then
                            'compare only to the first left paren
                            ItemString = (RemoveLeftParenAndBeyond(ItemString))
                        End If
                        If CompareWholeString Then
                            If StrComp(ItemToFind, ItemString, CompareMethod.Text) = 0 Then
                                FoundFlag = True
                            End If
                        Else
                            If ItemToFind.Equals(ItemString) Then
                                FoundFlag = True
                            End If
                        End If
                    End While

                    ' Bit 1 is tested first, so a mask of 3 keeps the selection rather than
                    ' clearing it.
                    If Not FoundFlag Then
                        If (OptionMask And &H1S) <> 0 Then
                            'do not change the selection 
                        ElseIf (OptionMask And &H2S) <> 0 Then
                            'set selection to -1
                            .SelectedIndex = -1
                        Else
                            'default to index zero
                            .SelectedIndex = 0
                        End If
                    Else
                        .SelectedIndex = IdxFirst
                    End If
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub ListBoxSetListIndexByItem(ByVal ListBox1 As ListBox _
                                          , ByVal ItemToFind As String)
        Dim DummyFoundFlag As Boolean
        ListBoxSetListIndexByItem(ListBox1, ItemToFind, DummyFoundFlag, 0)
    End Sub

    ''' <summary>
    ''' Same search, OptionMask bits and miss handling as the ComboBox version above, applied to a
    ''' ListBox through ListBoxGetItemText.
    ''' </summary>
    Public Sub ListBoxSetListIndexByItem(ByVal ListBox1 As ListBox _
                                          , ByVal ItemToFind As String _
                                          , ByRef FoundFlag As Boolean _
                                          , ByVal OptionMask As Short)

        Dim ItemString As String
        Dim CompareWholeString As Boolean
        Dim IdxFirst As Integer, IdxLast As Integer

        FoundFlag = False
        Try
            If String.IsNullOrEmpty(ItemToFind) Then
                ItemToFind = ""
            End If
            CompareWholeString = (OptionMask And &H4S) <> 0

            With ListBox1
                If .Items.Count > 0 Then
                    IdxFirst = -1
                    IdxLast = .Items.Count - 1
                    While Not FoundFlag _
                    AndAlso IdxFirst < IdxLast
                        IdxFirst = IdxFirst + 1
                        ItemString = ListBoxGetItemText(ListBox1, IdxFirst)
                        If (OptionMask And &H8S) <> 0 Then
                            'compare only to the first left paren
                            ItemString = (RemoveLeftParenAndBeyond(ItemString))
                        End If
                        If CompareWholeString Then
                            If StrComp(ItemToFind, ItemString, CompareMethod.Text) = 0 Then
                                FoundFlag = True
                            End If
                        Else
                            If ItemToFind.Equals(ItemString) Then
                                FoundFlag = True
                            End If
                        End If
                    End While

                    If Not FoundFlag Then
                        If (OptionMask And &H1S) <> 0 Then
                            'do not change the selection 
                        ElseIf (OptionMask And &H2S) <> 0 Then
                            'set selection to -1
                            .SelectedIndex = -1
                        Else
                            'default to index zero
                            .SelectedIndex = 0
                        End If
                    Else
                        .SelectedIndex = IdxFirst
                    End If
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub ComboBoxSetListIndexByItemData(ByVal ComboBox1 As ComboBox _
                                          , ByVal ItemDataToFind As Int32 _
                                          , Optional ByVal OptionMask As Short = 0)

        Dim DummyFoundFlag As Boolean
        ' The found flag is discarded. With the default mask of 0, a miss selects index 0.
        ComboBoxSetListIndexByItemData(ComboBox1, ItemDataToFind, DummyFoundFlag, OptionMask)

    End Sub

    ''' <summary>
    ''' Searches by Id with the same miss handling as the text search: bit 1 keeps the selection,
    ''' bit 2 (without 1) clears it, and otherwise index 0 is selected. An empty list is left alone.
    ''' </summary>
    Public Sub ComboBoxSetListIndexByItemData(ByVal ComboBox1 As ComboBox _
                                              , ByVal ItemDataToFind As Int32 _
                                              , ByRef FoundFlag As Boolean _
                                              , ByVal OptionMask As Short)

        Dim IdxFirst As Int32 _
            , IdxLast As Int32

        FoundFlag = False

        Try

            With ComboBox1
                If (.Items.Count > 0) Then
                    IdxFirst = -1
                    IdxLast = .Items.Count - 1
                    While Not FoundFlag _
                    AndAlso IdxFirst < IdxLast
                        IdxFirst = IdxFirst + 1
                        ' ComboBoxGetItemId yields -1 for an item it can't read as clsTextAndId,
                        ' so a search for -1 can stop on such an item.
                        If ItemDataToFind = ComboBoxGetItemId(ComboBox1, IdxFirst) Then
                            FoundFlag = True
                        End If
                    End While
                    If Not FoundFlag Then
                        If (OptionMask And &H1S) <> 0 Then
                            'do not touch the list index  
                        ElseIf (OptionMask And &H2S) <> 0 Then
                            'clear selection 
                            .SelectedIndex = -1
                        Else
                            'set to first item by default
                            .SelectedIndex = 0
                        End If
                    Else
                        .SelectedIndex = IdxFirst
                    End If
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub ListBoxSetListIndexByItemData(ByVal ListBox1 As ListBox _
                                          , ByVal ItemDataToFind As Int32 _
                                          , Optional ByVal OptionMask As Short = 0)

        Dim DummyFoundFlag As Boolean
        ListBoxSetListIndexByItemData(ListBox1, ItemDataToFind, DummyFoundFlag, OptionMask)

    End Sub

    ''' <summary>
    ''' Same scan and miss handling as ComboBoxSetListIndexByItemData, reading ids through
    ''' ListBoxGetItemId.
    ''' </summary>
    Public Sub ListBoxSetListIndexByItemData(ByVal ListBox1 As ListBox _
                                              , ByVal ItemDataToFind As Int32 _
                                              , ByRef FoundFlag As Boolean _
                                              , ByVal OptionMask As Short)

        Dim IdxFirst As Int32 _
            , IdxLast As Int32

        FoundFlag = False

        Try

            With ListBox1
                If (.Items.Count > 0) Then
                    IdxFirst = -1
                    IdxLast = .Items.Count - 1
                    While Not FoundFlag _
                    AndAlso IdxFirst < IdxLast
                        IdxFirst = IdxFirst + 1
                        If ItemDataToFind = ListBoxGetItemId(ListBox1, IdxFirst) Then
                            FoundFlag = True
                        End If
                    End While
                    If Not FoundFlag Then
                        If (OptionMask And &H1S) <> 0 Then
                            'do not touch the list index  
                        ElseIf (OptionMask And &H2S) <> 0 Then
                            'clear selection 
                            .SelectedIndex = -1
                        Else
                            'set to first item by default
                            .SelectedIndex = 0
                        End If
                    Else
                        .SelectedIndex = IdxFirst
                    End If
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Reports the first index whose Id matches, or leaves -1 when none does. Unlike the Set
    ''' routines, it never touches the selection.
    ''' </summary>
    Public Sub ComboBoxFindListIndexByItemData(ByVal ComboBox1 As ComboBox _
                                             , ByVal ItemDataToFind As Int32 _
                                             , ByRef ListIndex As Int32)
        Dim IX As Int32

        ListIndex = -1

        Try
            For IX = 0 To ComboBox1.Items.Count - 1
                If ItemDataToFind = ComboBoxGetItemId(ComboBox1, IX) Then
                    ListIndex = IX
                    ' Exit Sub ends the scan at the first hit, so ListIndex points at the earliest
                    ' duplicate.
                    Exit Sub
                End If
            Next IX
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' ListBox counterpart of ComboBoxFindListIndexByItemData; the selection is left as it is, and
    ''' a miss leaves -1.
    ''' </summary>
    Public Sub ListBoxFindListIndexByItemData(ByVal ListBox1 As ListBox _
                                             , ByVal ItemDataToFind As Int32 _
                                             , ByRef ListIndex As Int32)
        Dim IX As Int32

        ListIndex = -1

        Try
            For IX = 0 To ListBox1.Items.Count - 1
                If ItemDataToFind = ListBoxGetItemId(ListBox1, IX) Then
                    ListIndex = IX
                    Exit Sub
                End If
            Next IX
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub ComboBoxSetMaxLength(ByVal ComboBox1 As ComboBox, ByVal lMaxLength As Int32)
        ComboBox1.MaxLength = lMaxLength
    End Sub
    Public Function ComboBoxItemDataOrNegOne(ByVal ComboBox1 As ComboBox) As Int32

        Try
            ' SelectedIndex is checked here and again inside ComboBoxGetSelectedItemId, so the
            ' result is -1 with no selection either way.
            If ComboBox1.SelectedIndex >= 0 Then _
                Return ComboBoxGetSelectedItemId(ComboBox1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return -1

    End Function

    Public Function ListBoxItemDataOrNegOne(ByVal ListBox1 As System.Windows.Forms.ListBox) As Int32

        Try
            If ListBox1.SelectedIndex >= 0 Then _
                Return ListBoxGetSelectedItemId(ListBox1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return -1

    End Function

    Public Sub ListBoxChangeItem(ByVal ListBox1 As ListBox _
                                   , ByVal ListIndex As Int32 _
                                   , ByVal Text As String _
                                   , ByVal Id As Int32)
        Dim OneItem As clsTextAndId
        Try
            ' An out-of-range ListIndex or a non-clsTextAndId item throws inside the Try and
            ' leaves the list unchanged.
            OneItem = CType(ListBox1.Items.Item(ListIndex), clsTextAndId)
            OneItem.Text = Text
            OneItem.Id = Id
            ' The item is changed in place, then stored back into its slot. The assignment makes
            ' the list box redisplay the new text, which editing the object's fields alone does
            ' not trigger.
            ListBox1.Items.Item(ListIndex) = OneItem
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub ComboBoxChangeItem(ByVal ComboBox1 As ComboBox _
                                  , ByVal ListIndex As Int32 _
                                  , ByVal Text As String _
                                  , ByVal Id As Int32)
        Dim OneItem As clsTextAndId
        Try
            OneItem = CType(ComboBox1.Items.Item(ListIndex), clsTextAndId)
            OneItem.Text = Text
            OneItem.Id = Id
            ' Writing the changed item back into its slot makes the combo box show the new text.
            ComboBox1.Items.Item(ListIndex) = OneItem
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub ComboBoxChangeText(ByVal ComboBox1 As ComboBox _
                                  , ByVal ListIndex As Int32 _
                                  , ByVal Text As String)
        Dim OneItem As clsTextAndId
        Try
            OneItem = CType(ComboBox1.Items.Item(ListIndex), clsTextAndId)
            ' Only Text is replaced; the item keeps its Id.
            OneItem.Text = Text
            ComboBox1.Items.Item(ListIndex) = OneItem
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub ComboBoxSelectionClear(ByVal ComboBox1 As System.Windows.Forms.ComboBox)
        Try
            ComboBox1.SelectedIndex = -1
        Catch ex As Exception
            'errors are silenced on this function
            'because the scenario to have the deselection and no error is very common, don't clutter up the log file with it
        End Try
    End Sub


    Public Function ListBoxSelectedCount(ByVal ListBox1 As System.Windows.Forms.ListBox) As Int32
        Return ListBox1.SelectedItems.Count
    End Function

    Public Sub ListBoxRemoveAllSelectedItems(ByVal ListBox1 As System.Windows.Forms.ListBox)

        Dim ListIndex As Int32

        Try
            With ListBox1
                ' Walking from the last index down means each RemoveAt only shifts items already
                ' checked, so no selected item is skipped. E.g. with rows 1 and 2 selected, row 2
                ' goes first and row 1 keeps its index.
                For ListIndex = .Items.Count - 1 To 0 Step -1
                    If .GetSelected(ListIndex) Then .Items.RemoveAt(ListIndex)
                Next ListIndex
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub ListBoxRemoveByListIndex(ByVal ListBox1 As System.Windows.Forms.ListBox, ByVal ListIndex As Int32)
        Try
            ' An index outside the list throws ArgumentOutOfRangeException, which the catch
            ' reports.
            ListBox1.Items.RemoveAt(ListIndex)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    Public Sub ListBoxPopulateBegin(ByVal ListBox1 As ListBox)
        ListBoxClear(ListBox1)
        ' The items are cleared, then repainting is suspended. ListBoxPopulateEnd must follow, or
        ' repainting stays suspended.
        ListBox1.BeginUpdate()
    End Sub

    Public Sub ListBoxPopulateEnd(ByVal ListBox1 As ListBox)
        ListBox1.EndUpdate()
    End Sub

#End Region

#Region " Check List Box - Start "

    Public Sub CheckedListBoxAddItem(ByVal CheckedListBox1 As System.Windows.Forms.CheckedListBox _
                              , ByVal Text As String _
                              , ByVal Id As Int32 _
                              , Optional ByVal SelectMeFlag As Boolean = False _
                              , Optional ByVal CheckMeFlag As Boolean = False)

        Dim ListIndex As Int32

        Try
            ListIndex = CheckedListBox1.Items.Add(New clsTextAndId(Text, Id))
            If SelectMeFlag Then CheckedListBox1.SelectedIndex = ListIndex
            ' The index returned by Add is used both to select and to check the new item.
            ' SetItemChecked is only called when CheckMeFlag is True; otherwise the item is left
            ' as added.
            If CheckMeFlag Then CheckedListBox1.SetItemChecked(ListIndex, CheckMeFlag)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Every item is checked regardless of its current state; an empty list is a no-op. There is no
    ''' Try block, so errors reach the caller.
    ''' </summary>
    Public Sub CheckedListBoxSetAll(ByVal CheckedListBox1 As System.Windows.Forms.CheckedListBox)
        Dim ListIndex As Integer
        With CheckedListBox1
            For ListIndex = 0 To .Items.Count - 1
                .SetItemChecked(ListIndex, True)
            Next ListIndex
        End With
    End Sub

    Public Sub CheckedListBoxClearAll(ByVal CheckedListBox1 As System.Windows.Forms.CheckedListBox)
        Dim ListIndex As Integer
        With CheckedListBox1
            For ListIndex = 0 To .Items.Count - 1
                .SetItemChecked(ListIndex, False)
            Next ListIndex
        End With
    End Sub

    Public Sub CheckedListBoxInvertAll(ByVal CheckedListBox1 As System.Windows.Forms.CheckedListBox)
        Dim ListIndex As Integer
        With CheckedListBox1
            For ListIndex = 0 To .Items.Count - 1
                ' GetItemChecked is True for both Checked and Indeterminate, so both end up
                ' unchecked, while unchecked items become checked.
                .SetItemChecked(ListIndex, Not .GetItemChecked(ListIndex))
            Next ListIndex
        End With
    End Sub

#End Region

#Region "Unique Logic - ComboBox"

    ''' <summary>
    ''' Uses the Window colour when enabled and the Control colour when disabled. It has to be
    ''' called again after Enabled changes, since nothing here tracks that change.
    ''' </summary>
    Public Sub ComboBoxBackgroundUpdate(ByVal ComboBox1 As System.Windows.Forms.ComboBox)

        With ComboBox1
            If .Enabled Then
                .BackColor = SystemColors.Window
            Else
                .BackColor = SystemColors.Control
            End If
        End With

    End Sub
#End Region

#Region "Additional Logic - ListBox  - Start "

    Public Function ListBoxNothingIsSelected(ByVal ListBox1 As ListBox) As Boolean

        Try

            With ListBox1
                ' An empty list counts as nothing selected before SelectedIndex is even looked at.
                If .Items.Count <= 0 Then
                    Return True
                ElseIf .SelectedIndex = -1 Then
                    Return True
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return False

    End Function

#End Region

#Region " Owner Drawing - Combo Box - Start"

    Public Sub ComboBoxDropdownInit(ByVal ComboBox1 As ComboBox)

        Try
            With ComboBox1
                ' OwnerDrawFixed hands item painting to ComboBoxDrawItem at a fixed item height.
                ' Each call attaches one more handler, so two calls on one control paint every
                ' item twice.
                .DrawMode = DrawMode.OwnerDrawFixed
                AddHandler .DrawItem, AddressOf ComboBoxDrawItem
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub ComboBoxDrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        'this logic is doing the owner-drawing
        Dim lItemIndex As Int32
        Dim OrigBrushBack As Brush, OrigBrushFore As Brush
        Dim RectFig As Rectangle
        Dim myComboBox As ComboBox
        Dim DrawingGDI As Graphics

        Try
            lItemIndex = e.Index
            ' e.Index is -1 when there is no item to paint, such as the edit area with nothing
            ' selected, so nothing is drawn then.
            If lItemIndex < 0 Then
                'do nothing
                Exit Sub
            End If

            RectFig = e.Bounds
            ' The Selected flag picks the system highlight colours; any other state uses the
            ' normal window colours.
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                OrigBrushBack = SystemBrushes.Highlight
                OrigBrushFore = SystemBrushes.HighlightText
            Else
                OrigBrushBack = SystemBrushes.Window
                OrigBrushFore = SystemBrushes.WindowText
            End If

            myComboBox = CType(sender, ComboBox)
            With myComboBox
                'select colors for text box
                DrawingGDI = e.Graphics
                With DrawingGDI
                    .FillRectangle(OrigBrushBack, RectFig)
                    ' Text comes from ComboBoxGetItemText, so an item that isn't a clsTextAndId is
                    ' painted as a filled row with no text. The string starts at the top-left
                    ' corner of the bounds, with no padding.
                    .DrawString(ComboBoxGetItemText(myComboBox, lItemIndex), myComboBox.Font, OrigBrushFore, RectFig.X, RectFig.Y)
                End With
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "Populate with Benching - ComboBox and ListBox "

    Public Sub ComboBoxPopulateBegin(ByVal ComboBox1 As ComboBox)
        ' ComboBoxClear also empties Text. Pair every call with ComboBoxPopulateEnd so repainting
        ' resumes.
        ComboBoxClear(ComboBox1)
        ComboBox1.BeginUpdate()
    End Sub

    Public Sub ComboBoxPopulateEnd(ByVal ComboBox1 As ComboBox)
        ComboBox1.EndUpdate()
    End Sub

#End Region

#Region "Miscellaneous Logic - Combo Box"

    Public Sub ComboBoxSetListIndexByClosestItemData(ByVal ComboBox1 As ComboBox, ByVal RVal As Single)

        Dim RDelta As Single
        Dim FoundFlag As Boolean
        Dim Rclosest As Single
        Dim OneItem As clsTextAndId
        Dim IX As Int32, IndexClosest As Int32, IndexMax As Int32

        Try
            ' CInt rounds to the nearest integer with halves going to even, so 2.5 looks for id 2
            ' and 3.5 looks for id 4. Mask 1 keeps the selection when that exact id is missing. A
            ' value beyond Int32 range throws OverflowException, which the catch below reports.
            ComboBoxSetListIndexByItemData(ComboBox1, CInt(RVal), FoundFlag, 1)
            If FoundFlag Then Exit Sub 'found the exact match

            'no exact match found - get closest match from list
            Rclosest = Int32.MaxValue
            ' Rclosest starts at Int32.MaxValue, far above usual deltas. IndexClosest stays -1 for
            ' an empty list, and then the selection is not changed.
            IndexClosest = -1
            IndexMax = ComboBox1.Items.Count - 1
            For IX = 0 To IndexMax
                OneItem = CType(ComboBox1.Items(IX), clsTextAndId)
                ' Example: ids 10, 20, 30 and RVal 17.4 give no exact 17, so the deltas are 7.4,
                ' 2.6 and 12.6, and index 1 is selected.
                RDelta = Math.Abs(RVal - OneItem.Id)
                ' The strict < keeps the earlier item on ties, e.g. 15 against ids 10 and 20 picks
                ' 10.
                If RDelta < Rclosest _
                Then
                    Rclosest = RDelta
                    IndexClosest = IX
                End If
            Next IX
            'this will select the closest item, if found, and leave untouched otherwise
            If IndexClosest >= 0 Then ComboBox1.SelectedIndex = IndexClosest

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Function RemoveLeftParenAndBeyond(ByVal PassedStr As String) As String

        Dim StrPos As Int32

        If String.IsNullOrEmpty(PassedStr) Then
            Return String.Empty
        End If
        ' InStr is 1-based and returns 0 when "(" is absent. "Red (2)" gives StrPos 5,
        ' Substring(0, 4) is "Red ", and TrimEnd leaves "Red". "(2)" gives an empty string, and
        ' "Red" stays "Red".
        StrPos = InStr(PassedStr, "(")
        If StrPos <= 0 Then
            Return PassedStr.TrimEnd
        ElseIf StrPos = 1 Then
            Return String.Empty
        End If
        Return (PassedStr.Substring(0, StrPos - 1)).TrimEnd
    End Function

    Public Sub ComboBoxNavigate(ByVal ComboBox1 As ComboBox, ByVal Offset As Int32)
        Try
            With ComboBox1
                ' The target SelectedIndex + Offset is passed to RangeLimitInt32 with 0 and the
                ' last index as bounds. With no selection, -1 plus an Offset of 1 targets index 0.
                .SelectedIndex = RangeLimitInt32(.SelectedIndex + Offset, 0, .Items.Count - 1)
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub ComboBoxRemoveByItemData(ByVal ComboBox1 As ComboBox, ByVal ItemDataToFind As Int32)

        Dim IX As Int32

        Try

            ' Counting down lets RemoveAt drop every item with the id, duplicates included,
            ' without skipping the item that slides into a freed slot.
            For IX = ComboBox1.Items.Count - 1 To 0 Step -1
                If ItemDataToFind = ComboBoxGetItemId(ComboBox1, IX) Then _
                   ComboBox1.Items.RemoveAt(IX)
            Next IX

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub ComboBoxAutosize(ByVal ComboBox1 As ComboBox)

        Dim DrawingGDI As System.Drawing.Graphics = Nothing
        Dim I As Integer
        Dim W As Integer
        Dim WMax As Integer

        Try
            With ComboBox1
                WMax = 0
                DrawingGDI = .CreateGraphics()

                For I = 0 To .Items.Count - 1
                    ' Width comes from each item's ToString, measured in the combo box's Font on a
                    ' Graphics created for this control.
                    W = CType(DrawingGDI.MeasureString(.Items(I).ToString(), .Font).Width, Integer)
                    If W > WMax Then WMax = W
                Next I
                ' 32 pixels are added to the widest item to leave room beyond the text; an empty
                ' list makes the width 32.
                .Width = WMax + 32
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        Finally
            ' The Graphics from CreateGraphics is disposed in Finally, so it is released even when
            ' measuring throws.
            If DrawingGDI IsNot Nothing Then DrawingGDI.Dispose()
        End Try

    End Sub

#End Region


End Module
End Namespace
