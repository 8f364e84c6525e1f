' Keeps the ListView helpers for a Windows Forms list shared by the rest of the program. They
' select, check and find rows. They sort by a column and mark that column's header. They also turn
' each row's Tag into an integer id and back. Sorting puts a MeColumnSorter on the ListView and
' leaves the direction in the list's Sorting property. MeUpdateSortIcons then marks the header,
' either with an image key or with a text prefix. The id arrays are 1-based, so
' ListViewSelectedArrayUniqueIdGet and ListViewSelectedArrayUniqueIdPut can hand their results to
' each other.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Namespace sqrot
Module ListViewRout
	
	''' <summary>
	''' These negative codes ask ListViewSelectAndShow for a relative position. Real item indexes
	''' are zero or more, so they can't be mistaken for one.
	''' </summary>
	Public Const LVI_TOP As Int32 = -5
	Public Const LVI_BOTTOM As Int32 = -10
	Public Const LVI_PREVIOUS As Int32 = -15
	Public Const LVI_NEXT As Int32 = -20
	
	Private Const MINUS_STR As String = "-  "
	Private Const PLUS_STR As String = "+  "
	''' <summary>
	''' Both prefix strings are exactly this long, so MeUpdateSortIcons can test and strip a prefix
	''' with a single Substring.
	''' </summary>
	Private Const LEN_MP As Int16 = 3
	
	Public Sub ListViewSelectAndShow(ByVal ListView1 As System.Windows.Forms.ListView, ByVal ItemIndex As Int32, ByVal OptionMask As Int16)
		
		Try
			
			With ListView1
				
				' Any value that isn't one of the LVI_ codes is used as a literal index. NEXT and
				' PREVIOUS are clamped to the list ends, so on the last item NEXT stays put.
				Select Case ItemIndex
					Case LVI_NEXT
						' With no focused item, ItemIndex stays negative. Items(ItemIndex) then
						' throws, and the empty Catch swallows it, so nothing is highlighted and
						' focus isn't set. The same happens for LVI_BOTTOM on an empty list, where
						' the index is -1.
						If .FocusedItem Is Nothing Then Exit Select
						ItemIndex = .FocusedItem.Index + 1
						If ItemIndex > .Items.Count - 1 Then ItemIndex = .Items.Count - 1
						
					Case LVI_PREVIOUS
						If .FocusedItem Is Nothing Then Exit Select
						ItemIndex = .FocusedItem.Index - 1
						If ItemIndex < 0 Then ItemIndex = 0
						
					Case LVI_TOP
						ItemIndex = 0
						
					Case LVI_BOTTOM
						ItemIndex = .Items.Count - 1
						
				End Select
				
				' Other selections are cleared before the highlight, so only the target row stays
				' selected. This happens even when the highlight that follows fails.
				If .MultiSelect = True Then '       For multiple select, deselect others
					Dim i As Int32
					Dim LVITEM As System.Windows.Forms.ListViewItem
					For i = 0 To .Items.Count - 1
						LVITEM = .Items(i)
						If LVITEM.Selected = True Then
							LVITEM.Selected = False
						End If
					Next 
				End If
				
				MeHighlightItem(.Items(ItemIndex))
				
			End With
			
			' Bit 1 of OptionMask moves keyboard focus to the list after the row is shown.
			If (OptionMask And 1) <> 0 Then SetFocusTo(ListView1)
			
		Catch ex As System.Exception
			
		End Try
		
	End Sub
	
	Public Sub ListViewSortInit(ByVal ListView1 As System.Windows.Forms.ListView, ByVal DesiredKey As Int32, ByVal SortOrder As System.Windows.Forms.SortOrder, ByVal KeyTransBefore As Int16, ByVal KeyTransAfter As Int16, ByVal OptionMask As Int16)
		
		Try
			
			With ListView1
				' A list without columns has nothing to sort by, so the sub returns without
				' sorting and without a message.
				If Not (.Columns.Count > 0) Then Exit Sub
				' DesiredKey is a 0-based sub-item index, used as given.
				.ListViewItemSorter = New MeColumnSorter(ListView1, DesiredKey)
				' Sorting must be set before Sort(), because MeColumnSorter reads the direction
				' from the list at compare time.
				.Sorting = SortOrder
				.Sort()
			End With
			
			MeUpdateSortIcons(ListView1, DesiredKey, KeyTransBefore, KeyTransAfter, OptionMask)
			
		Catch ex As System.Exception
			MsgBox("ListViewSortInit Error: Order = " & CStr(SortOrder))
		End Try
		
	End Sub
	
	Public Sub ListViewColumnClick(ByVal ListView1 As System.Windows.Forms.ListView, ByVal ColumnHeaderIndex As Int32, ByVal KeyTransBefore As Int16, ByVal KeyTransAfter As Int16, ByVal OptionMask As Int16)
		
		Try
			
			Dim Key As Int32
			
			With ListView1
				
				' ColumnHeaderIndex is treated as 1-based.
				Key = ColumnHeaderIndex - 1
				
				' KeyTransBefore = -1 turns the remapping off. Example: Before 2 and After 5, with
				' column 3 clicked, gives Key 2 and then 5, so rows sort by sub-item 5.
				If KeyTransBefore <> -1 Then
					If Key = KeyTransBefore Then Key = KeyTransAfter
				End If
				
				' Every click flips the direction, whichever column is clicked. Unsorted (None)
				' becomes Ascending.
				If .Sorting = System.Windows.Forms.SortOrder.Ascending Then
					.Sorting = System.Windows.Forms.SortOrder.Descending
				Else
					.Sorting = System.Windows.Forms.SortOrder.Ascending
				End If
				.ListViewItemSorter = New MeColumnSorter(ListView1, Key)
				.Sort()
			End With
			
			' After the reorder, scrolls the focused row back into view if it is selected.
			Call ListViewFocusedItemEnsureVisible(ListView1)
			
			MeUpdateSortIcons(ListView1, Key, KeyTransBefore, KeyTransAfter, OptionMask)
			
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
	''' <summary>
	''' Key is the sorted column (after KeyTransBefore/KeyTransAfter); the column it came from
	''' gets the direction mark, and every other column is cleared.
	''' </summary>
	Private Sub MeUpdateSortIcons(ByVal ListView1 As System.Windows.Forms.ListView, ByVal Key As Int32, ByVal KeyTransBefore As Int16, ByVal KeyTransAfter As Int16, ByVal OptionMask As Int16)
		
		Try
			
			With ListView1
				
				' This undoes the remapping from ListViewColumnClick. With Before 2 and After 5,
				' Key 5 maps back to 2, so the header of the clicked column gets the mark.
				If KeyTransBefore <> -1 Then
					If Key = KeyTransAfter Then Key = KeyTransBefore
				End If
				
				Dim i As Int32
				
				For i = 0 To .Columns.Count - 1
					
					Dim imageIndex As Int32
					Dim plusminus As String
					
					If i = Key Then
						If .Sorting = System.Windows.Forms.SortOrder.Ascending Then
							imageIndex = 1
							plusminus = PLUS_STR
						Else
							imageIndex = 2
							plusminus = MINUS_STR
						End If
					Else
						imageIndex = 0 '0 is the blank arrow
						plusminus = String.Empty
					End If
					
					' The existing prefix is replaced rather than stacked. Example: "+  Name" on a
					' column now sorted descending becomes "-  Name". On a column that isn't the
					' key it becomes "Name", because plusminus is empty there.
					If (OptionMask And 64) <> 0 Then '            If 1, use Plus/Minus Method
						
						Dim s, x As String
						
						s = .Columns(i).Text
						
						If s.Length > LEN_MP Then
							x = s.Substring(0, LEN_MP)
							If x = PLUS_STR Then
								If plusminus <> PLUS_STR Then s = plusminus & s.Substring(LEN_MP)
							ElseIf x = MINUS_STR Then 
								If plusminus <> MINUS_STR Then s = plusminus & s.Substring(LEN_MP)
							Else
								s = plusminus & s
							End If
						Else
							s = plusminus & s
						End If
						
						.Columns.Item(i).Text = s
						
					Else
						'          Else, use picture method
						.Columns.Item(i).ImageKey = imageIndex.ToString
						
					End If
				Next 
			End With
			
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
	''' <summary>
	''' This checks the focused item, not the selection. It returns False only when there are items
	''' and one of them has focus. On an exception it returns True.
	''' </summary>
	Public Function ListViewNothingSelected(ByVal ListView1 As System.Windows.Forms.ListView) As Boolean
		
		Try
			
			With ListView1
				If .Items.Count > 0 Then
					If Not .FocusedItem Is Nothing Then Return False
				End If
			End With
			
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
		
		Return True
		
	End Function
	
	Public Sub ListViewSelectInvert(ByVal ListView1 As System.Windows.Forms.ListView)
		
		Try
			
			With ListView1
				
				' BeginUpdate and EndUpdate hold off repainting while each item toggles, and
				' Select() gives the list focus before drawing resumes.
				.BeginUpdate()
				
				Dim listX As System.Windows.Forms.ListViewItem
				For	Each listX In .Items
					
					With listX
						.Selected = Not .Selected
					End With
				Next listX
				
				.Select()
				.EndUpdate()
				
			End With
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
	End Sub
	
	Public Sub ListViewSelectAll(ByVal ListView1 As System.Windows.Forms.ListView)
		
		Try
			
			With ListView1
				
				.BeginUpdate()
				
				Dim listX As System.Windows.Forms.ListViewItem
				For	Each listX In .Items
					
					listX.Selected = True
					
				Next listX
				
				.Select()
				.EndUpdate()
				
			End With
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
	End Sub
	
	Public Sub ListViewSelectFirstItem(ByVal ListView1 As System.Windows.Forms.ListView)
		
		Try
			' On an empty list the index throws, and the empty Catch makes the call do nothing.
			ListView1.Items(0).Selected = True
		Catch ex As System.Exception
		End Try
		
	End Sub
	
	Public Sub ListViewSelectNone(ByVal ListView1 As System.Windows.Forms.ListView)
		
		Try
			
			With ListView1
				
				.BeginUpdate()
				
				Dim listX As System.Windows.Forms.ListViewItem
				For	Each listX In .Items
					
					listX.Selected = False
					
				Next listX
				
				.Select()
				.EndUpdate()
				
			End With
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
	End Sub
	
	Public Sub ListViewSelectOneOnly(ByVal ListView1 As System.Windows.Forms.ListView, ByVal Index As Int32) '
		
		Try
			
			Dim listX As System.Windows.Forms.ListViewItem
			For	Each listX In ListView1.Items
				
				' An Index that matches no item leaves every item deselected.
				listX.Selected = (listX.Index = Index)
				
			Next listX
			
			ListView1.Refresh()
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
	End Sub
	
	Public Function ListViewSelectedCount(ByVal ListView1 As System.Windows.Forms.ListView) As Int32
		
		Try
			ListViewSelectedCount = ListView1.SelectedItems.Count
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
			' Any error reaches the label and returns 0.
			GoTo Err_Renamed
		End Try
		
		Exit Function
		
Err_Renamed: 
		
		Return 0
		
	End Function
	
	Public Sub ListViewInitReportMode(ByVal ListView1 As System.Windows.Forms.ListView, ByVal ImageList1 As System.Windows.Forms.ImageList)
		
		Try
			
			With ListView1
				
				.SmallImageList = ImageList1
				.View = System.Windows.Forms.View.Details
				.LabelEdit = False
				
				' Items and columns are both cleared, so the caller has to add columns again after
				' this call.
				.Items.Clear()
				.Columns.Clear()
				
				.BorderStyle = System.Windows.Forms.BorderStyle.None
				
			End With
			
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
	Public Sub ListViewFocusedItemEnsureVisible(ByVal ListView1 As System.Windows.Forms.ListView)
		
		Try
			' If no item has focus, FocusedItem is Nothing and the call does nothing.
			With ListView1.FocusedItem
				
				If .Selected Then .EnsureVisible()
				
			End With
		Catch ex As System.Exception
		End Try
		
	End Sub
	
	Public Sub ListViewFirstSelectedItemEnsureVisible(ByVal ListView1 As System.Windows.Forms.ListView)
		
		Try
			With ListView1.SelectedItems
				
				If .Count > 0 Then
					
					.Item(0).EnsureVisible()
					
				End If
				
			End With
		Catch ex As System.Exception
		End Try
		
	End Sub
	
	Private Sub MeHighlightItem(ByVal listX As System.Windows.Forms.ListViewItem)
		
		Try
			
			With listX
				
				.Selected = True
				' Selected, Focused and EnsureVisible are set in this order, so that keyboard
				' navigation and the scroll position both follow the row.
				.Focused = True
				.EnsureVisible()
				
			End With
		Catch ex As System.Exception
		End Try
		
	End Sub
	
	Public Sub ListViewCheckInvert(ByVal ListView1 As System.Windows.Forms.ListView)
		
		Try
			
			Dim i As Int32
			
			For i = 0 To ListView1.Items.Count - 1
				With ListView1.Items.Item(i)
					.Checked = Not .Checked
				End With
			Next 
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
	End Sub
	
	Public Sub ListViewCheckAll(ByVal ListView1 As System.Windows.Forms.ListView)
		
		Try
			
			Dim i As Int32
			
			For i = 0 To ListView1.Items.Count - 1
				ListView1.Items(i).Checked = True
			Next 
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
	End Sub
	
	Public Sub ListViewCheckNone(ByVal ListView1 As System.Windows.Forms.ListView)
		
		Try
			
			Dim i As Int32
			
			For i = 0 To ListView1.Items.Count - 1
				ListView1.Items(i).Checked = False
			Next 
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
	End Sub
	
	Public Function ListViewSelectedArrayUniqueIdGet(ByVal ListView1 As System.Windows.Forms.ListView) As Int32()
		
		' The result has SelectedItems.Count + 1 slots. Slot 0 is left at 0 and the ids fill
		' 1..Count. Example: three selected rows give a length of 4. If a Tag is Nothing, ToString
		' throws, and the array comes back with only the slots filled so far.
		Dim UniqueIdArray(0) As Int32
		
		Try
			
			Dim ListViewItemX As System.Windows.Forms.ListViewItem
			Dim k As Int32
			
			ReDim UniqueIdArray(ListView1.SelectedItems.Count)
			
			k = 0
			For	Each ListViewItemX In ListView1.SelectedItems
				k = k + 1
				UniqueIdArray(k) = ValInt32(ListViewItemX.Tag.ToString)
			Next ListViewItemX
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
		Return UniqueIdArray
		
	End Function
	
	Public Function ListViewGetArrayUniqueId(ByVal ListView1 As System.Windows.Forms.ListView, Optional ByVal OptionMask As Int16 = 0) As Int32()
		
		Dim UniqueIdArray(0) As Int32
		' Example with bit 1 set: Tags 7 and 9, with 9 selected, give {0, 7, -9}. An id of 0 can't
		' show as selected this way.
		Dim tf_NegativeBit As Boolean = ((OptionMask And 1) <> 0) 'when 1, identify selected records with negative numbers
		
		Try
			
			ReDim UniqueIdArray(ListView1.Items.Count)
			
			Dim i As Int32 = 0
			
			Dim listX As System.Windows.Forms.ListViewItem
			For	Each listX In ListView1.Items
				i = i + 1
				UniqueIdArray(i) = ValInt32(listX.Tag.ToString)
				If tf_NegativeBit Then
					If listX.Selected Then UniqueIdArray(i) = -UniqueIdArray(i)
				End If
			Next listX
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
		Return UniqueIdArray
		
	End Function
	
	Public Sub ListViewSortAscending(ByVal ListView1 As System.Windows.Forms.ListView)
		
		Try
			
			With ListView1
				
				.BeginUpdate()
				.Sorting = System.Windows.Forms.SortOrder.Ascending
				.Sort()
				.EndUpdate()
				
			End With
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
	End Sub
	
	Public Sub ListViewSelectedArrayUniqueIdPut(ByVal ListView1 As System.Windows.Forms.ListView, ByRef UniqueIdArray() As Int32)
		
		Try
			
			Dim ListViewItemX As System.Windows.Forms.ListViewItem
			Dim UniqueId As Int32
			Dim i, NumIds As Int32
			
			' NumIds is the last index, because the array keeps the 1-based layout in which slot 0
			' is ignored. That is why the search runs from 1 to NumIds.
			NumIds = UniqueIdArray.Length - 1
			
			
			With ListView1
				
				.BeginUpdate()
				.SelectedItems.Clear()
				
				For	Each ListViewItemX In .Items
					
					UniqueId = ValInt32(ListViewItemX.Tag.ToString)

					i = IndexOfValueInInt32Array(UniqueId, UniqueIdArray, 1, NumIds)
					' A result above 0 counts as found. Slot 0 is never searched.
					If i > 0 Then ListViewItemX.Selected = True
					
				Next ListViewItemX
				
				.Select()
				.EndUpdate()
				
			End With
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
	End Sub
	
	Public Sub ListViewFindTextAndSelect(ByVal ListView1 As System.Windows.Forms.ListView, ByVal StrToFind As String)
		
		' There is no Try here. If no item's text starts with StrToFind, FindItemWithText gives
		' Nothing, and the exception it causes in MeHighlightItem is swallowed there.
		MeHighlightItem(ListView1.FindItemWithText(StrToFind, True, 0, False))
		
	End Sub
	
	Public Sub ListViewRemoveByUniqueId(ByVal ListView1 As System.Windows.Forms.ListView, ByVal UniqueId As Int32)
		
		Try
			
			Dim i, j As Int32
			
			For i = 0 To ListView1.Items.Count - 1
				j = ValInt32(ListView1.Items(i).Tag.ToString)
				If j = UniqueId Then
					' Only the first row with that id is removed. Leaving right away keeps the
					' loop from going past the end of the shortened collection, since its bound
					' was fixed at the start.
					ListView1.Items.Item(i).Remove()
					Exit Sub
				End If
			Next 
			
		Catch ex As System.Exception
			
			ExceptionMessage(ex, "")
			
		End Try
		
	End Sub
	
	''' <summary>
	''' Orders rows by the text of column Key, reversed when the list sorts Descending. A row
	''' without that column, such as one still being filled, sorts as empty text.
	''' </summary>
	Private Class MeColumnSorter
		Implements System.Collections.IComparer
		
		Private ReadOnly MeListView As System.Windows.Forms.ListView
		Private ReadOnly MeKey As Int32
		
		Public Sub New(ByVal ListView1 As System.Windows.Forms.ListView, ByVal Key As Int32)
			MeListView = ListView1
			MeKey = Key
		End Sub
		
		Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
			' String.Compare works on text, so numbers sort as strings. For example, "10" comes
			' before "9".
			Dim Result As Int32 = String.Compare(MeKeyText(x), MeKeyText(y))
			If MeListView.Sorting = System.Windows.Forms.SortOrder.Descending Then Result = -Result
			Return Result
		End Function
		
		Private Function MeKeyText(ByVal Item As Object) As String
			With CType(Item, System.Windows.Forms.ListViewItem).SubItems
				If MeKey < .Count Then Return .Item(MeKey).Text
			End With
			Return String.Empty
		End Function
		
	End Class
	
	Public Sub ListViewSelectByTag(ByVal ListView1 As System.Windows.Forms.ListView, ByVal TagId As Int32, Optional ByVal IsSelectedFlag As Boolean = True)
		
		Try
			
			With ListView1
				
				Dim listX As System.Windows.Forms.ListViewItem
				For	Each listX In .Items
					
					' Only the first row whose Tag matches is changed. IsSelectedFlag False
					' deselects it instead.
					If ValInt32(listX.Tag.ToString) = TagId Then
						listX.Selected = IsSelectedFlag
						Exit For
					End If
					
				Next listX
				
			End With
			
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
End Module
End Namespace
