' Loads the country table into a module-level array with entries 1 through NCountryList, answers
' id-to-name and id-to-code lookups from it, and fills a combo box ordered either by name or by
' most recent use. It also writes last-used dates to both the database and the array.
' CountryListRead must run first, because every other member walks CountryList up to NCountryList.
' Until then NCountryList is zero and the lookups return empty strings. The sort mode is saved to
' the registry when toggled and reloaded on each read.
Option Strict Off
Option Explicit On

Imports dao
Imports VB = Microsoft.VisualBasic

Namespace sqrot
Module CountryRoutX
	
	' holds name and other data for country
	Private Structure GenericRecord
		Public Id As Integer
		Public Name As String
		Public Code As String
		Public LastUsed As Date
	End Structure
	
	Private Const REG_LAST_USED_FLAG As String = "CountryListSortByMruFlag"
	
	''' <summary>
	''' Element 0 is never filled, and the entries run from index 1 through NCountryList.
	''' </summary>
	Private CountryList() As GenericRecord
	Private CountryListSortByLastUsedFlag As Boolean = False
	
	Private NCountryList As Integer = 0
	
	Public Sub CountryListToggleSortByMru()
		CountryListSortByLastUsedFlag = Not CountryListSortByLastUsedFlag
		RegistryX.RegistryWriteBoolean(REG_LAST_USED_FLAG, CountryListSortByLastUsedFlag)
	End Sub
	
	' read data into list
	Public Sub CountryListRead()
		Try
			
			Dim strSql As String
			strSql = "SELECT * FROM CountryTable ORDER BY CountryName"
			
			Dim ThisRecordset As Recordset
			
			Dim NoRecordsFlag As Boolean
			ThisRecordset = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, strSql, NoRecordsFlag, 0)
			
			With ThisRecordset
				If NoRecordsFlag Then
					' With no rows the old array stays allocated, but a count of zero hides it
					' from every loop.
					NCountryList = 0
					Exit Sub
				End If
				
				NCountryList = .RecordCount
				' ReDim to NCountryList gives NCountryList + 1 elements, so the 1-based loop can
				' reach index NCountryList.
				ReDim CountryList(NCountryList)
				
				If NCountryList > 0 Then
					.MoveFirst()
					
					Dim I As Integer
					For I = 1 To NCountryList
						With CountryList(I)
							.Id = DatabaseRoutX.RsGet_Int32OrNegOne(ThisRecordset, "CountryId")
							.Name = DatabaseRoutX.RsGet_TextOrEmpty(ThisRecordset, "CountryName")
							.Code = DatabaseRoutX.RsGet_TextOrEmpty(ThisRecordset, "CountryCode")
							.LastUsed = DatabaseRoutX.RsGet_Date(ThisRecordset, "LastUsed")
						End With
						.MoveNext()
					Next
				End If
			End With
			
			DatabaseRout2X.RecordsetClose(ThisRecordset)
			
			' The mode is read after loading, so a toggle made in an earlier session takes effect
			' here.
			CountryListSortByLastUsedFlag = RegistryX.RegistryReadBoolean(REG_LAST_USED_FLAG, False)
		Catch ex As Exception
			ExceptionRout.ExceptionMessage(ex, "")
		End Try
	End Sub
	
	Public Function CountryNameFromCountryId(ByVal CountryId As Integer) As String
		Try
			' Ids of zero or below never match, which also covers the -1 that RsGet_Int32OrNegOne
			' yields for a missing id.
			If CountryId > 0 Then
				Dim I As Integer
				For I = 1 To NCountryList
					If CountryId = CountryList(I).Id Then Return CountryList(I).Name
				Next 
			End If
		Catch ex As Exception
			ExceptionRout.ExceptionMessage(ex, "")
		End Try
		Return String.Empty
	End Function
	
	Public Function CountryCodeFromCountryId(ByVal CountryId As Integer) As String
		Try
			If CountryId > 0 Then
				Dim I As Integer
				For I = 1 To NCountryList
					If CountryId = CountryList(I).Id Then Return CountryList(I).Code
				Next 
			End If
		Catch ex As Exception
			ExceptionRout.ExceptionMessage(ex, "")
		End Try
		Return String.Empty
	End Function
	
	' interface with gui
	Public Sub CountryListPopulateComboBox(ByRef CurForm As System.Windows.Forms.Form, ByRef ComboBox1 As System.Windows.Forms.ComboBox)
			Try

				' The current selection's item data is saved so it can be reselected after the
				' list is rebuilt. A value of -1 means nothing was selected.
				Dim CurrentCountry As Integer = ComboBoxRoutX.ComboBoxItemDataOrNegOne(ComboBox1)
				ComboBoxRoutX.ComboBoxPopulateBegin(ComboBox1)

				' The blank first entry, with item data -1, lets the user choose no country.
				ComboBoxRoutX.ComboBoxAddItem(ComboBox1, "", -1)

				' sort country names ascending, then populate
				Dim SortedNames() As String
				ReDim SortedNames(NCountryList)

				Dim SortedIndexInc() As Integer
				Dim SortedIndexDec() As Integer

				ReDim SortedIndexInc(NCountryList)
				ReDim SortedIndexDec(NCountryList)

				Dim I As Integer
				Dim J As Integer
				If CountryListSortByLastUsedFlag Then
					For I = 1 To NCountryList
						' The year-first, fixed-width, 24-hour format makes string order match
						' time order.
						SortedNames(I) = VB.Format(CountryList(I).LastUsed, "yyyy-MM-dd HH:mm:ss")
					Next
				Else
					For I = 1 To NCountryList
						' Uppercasing makes the name order ignore case.
						SortedNames(I) = CountryList(I).Name.ToUpper
					Next
				End If

				QSSORTX.QSSort(SortedNames, NCountryList, SortedIndexInc, SortedIndexDec, False)

				' In most-recently-used mode the decreasing chain is used instead, so the newest
				' date comes first.
				If CountryListSortByLastUsedFlag Then
					For I = 0 To NCountryList
						SortedIndexInc(I) = SortedIndexDec(I)
					Next
				End If

				' The walk below treats the arrays as a linked chain. Index 0 holds the first
				' entry, and each entry's slot holds the index of the next. For names B and A at 1
				' and 2, it visits 2, then 1.
				J = SortedIndexInc(0)
				For I = 1 To NCountryList
					ComboBoxRoutX.ComboBoxAddItem(ComboBox1, CountryList(J).Name, CountryList(J).Id)
					J = SortedIndexInc(J)
				Next

            ComboBoxRoutX.ComboBoxPopulateEnd(ComboBox1)

            If Not CurrentCountry = -1 Then
                ComboBoxRoutX.ComboBoxSetListIndexByItemData(ComboBox1, CurrentCountry, 1)
            End If


        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub CountryListUpdateLastUsed(ByVal CountryId As Integer, ByVal LastUsed As Date)
        Try
            Dim strSql As String
            ' The id is an Integer, so the text joined into the SQL is always numeric.
            strSql = "SELECT * FROM CountryTable WHERE CountryId = " & CountryId
            Dim ThisRecordset As Recordset
            Dim NoRecordsFlag As Boolean
            ThisRecordset = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, strSql, NoRecordsFlag, 0)
            With ThisRecordset
                If NoRecordsFlag Then Exit Sub
                If .RecordCount > 0 Then
                    .MoveFirst()
                    .Edit()
                    DatabaseRoutX.RsUpdate_Date(ThisRecordset, "LastUsed", LastUsed, 0)
                    .Update(1, False)
                End If
            End With
            DatabaseRout2X.RecordsetClose(ThisRecordset)
            Dim I As Integer
            ' The array is updated too, so the next rebuild in most-recently-used mode shows the
            ' new order without rereading the table.
            For I = 1 To NCountryList
                If CountryList(I).Id = CountryId Then CountryList(I).LastUsed = LastUsed
            Next
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
