Namespace sqrot
Module StateRoutX
	''' <summary>
	''' One cached row of StateTable, kept in memory so lookups and combo box fills need no further
	''' queries.
	''' </summary>
	Private Structure StateListRecord
		Dim Id As Integer
		Dim Name As String
		Dim Abbreviation As String
		Dim CountryId As Integer
	End Structure

	''' <summary>
	''' Entries sit at indexes 1 through NStateList, and index 0 is left unused; zero means nothing
	''' is loaded.
	''' </summary>
	Private NStateList As Integer
	Private StateList() As StateListRecord

	''' <summary>
	''' Must run before the lookup and combo box routines, which only read the cached StateList
	''' array.
	''' </summary>
	Public Sub StateListRead()
		Dim FoundProblem As Boolean, SqlString As String
		Dim StateListRs As dao.Recordset
		Dim I As Integer
		Try
			SqlString = "SELECT StateId, StateName, StateAbbreviation, CountryId FROM StateTable " & _
			  "ORDER BY CountryId, StateAbbreviation"
			StateListRs = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, SqlString, FoundProblem, 0)
			' On a failed query the cache is left empty, so lookups then return "" and combo boxes
			' get no states.
			If FoundProblem Then
				NStateList = 0
				Exit Sub
			End If
			With StateListRs
				NStateList = StateListRs.RecordCount()
				' ReDim gives indexes 0 to NStateList, which is what lets the loop below be
				' 1-based.
				ReDim StateList(NStateList)
				If NStateList > 0 Then
					.MoveFirst()
					For I = 1 To NStateList
						StateList(I).Id = RsGet_Int32OrNegOne(StateListRs, "StateId")
						StateList(I).Name = RsGet_TextOrEmpty(StateListRs, "StateName")
						StateList(I).Abbreviation = RsGet_TextOrEmpty(StateListRs, "StateAbbreviation")
						StateList(I).CountryId = RsGet_Int32OrNegOne(StateListRs, "CountryId")
						.MoveNext()
					Next
				End If
			End With
			DatabaseRout2X.RecordsetClose(StateListRs)
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Public Function StateAbbreviationFromStateId(ByVal StateId As Integer) As String
		Dim I As Integer
		Try
			' Ids of zero or less are never searched and fall through to the empty result.
			If StateId > 0 Then
				For I = 1 To NStateList
					If StateId = StateList(I).Id Then
						StateAbbreviationFromStateId = StateList(I).Abbreviation
						Exit Function
					End If
				Next
			End If
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
		' Reached when no entry matches or an exception was caught.
		StateAbbreviationFromStateId = ""
	End Function

	Public Sub StateListPopulateComboBox(ByRef CurForm As Form, ByRef ComboBox1 As ComboBox, ByVal CountryId As Integer, Optional ByVal OptionMask As Int16 = 0)
		Dim FoundProblem As Boolean
		Try
			Dim CurListItemData As Integer, I As Integer
			' The current selection's item data is saved so it can be reselected after the list is
			' rebuilt.
			CurListItemData = ComboBoxItemDataOrNegOne(ComboBox1)
			ComboBoxPopulateBegin(ComboBox1)
			' Bit 1 of OptionMask (for example, 3 And 1 = 1) adds two marker items ahead of the
			' states, with item data -2 and -3.
			If (OptionMask And 1) <> 0 Then
				ComboBoxAddItem(ComboBox1, "NO CHANGE", -2)
				ComboBoxAddItem(ComboBox1, "CLEAR", -3)
			End If
			For I = 1 To NStateList
				If CountryId = StateList(I).CountryId Then
					ComboBoxAddItem(ComboBox1, StateList(I).Name & " (" & StateList(I).Abbreviation & ")", StateList(I).Id)
				End If
			Next
			ComboBoxPopulateEnd(ComboBox1)
			If CurListItemData <> -1 Then ComboBoxSetListIndexByItemData(ComboBox1, CurListItemData, FoundProblem, 1)
		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub
End Module
End Namespace
