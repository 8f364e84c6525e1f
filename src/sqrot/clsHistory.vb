' Keeps a newest-first list of at most MaxHistory entries. Each entry is a filename or pathname
' with an optional description and data string, held in three parallel arrays that start at index
' 1 and leave slot 0 unused. Add puts an entry at the top and pushes older ones down, and the
' delete routines shift later entries up, so slots 1 to NHistory stay packed. RegistryRead and
' RegistryWrite load and save the list under numbered keys built from RegistryKey, and DataType
' decides which parts are compared, stored and shown. ComboBoxRefresh and UpdateMenu copy the list
' into a combo box or a set of menu items. RegistryKey must be set first, or the registry methods
' do nothing.
Namespace sqrot
Friend Class clsHistory
    ''' <summary>
    ''' LocalNHistory counts the live entries and is kept between 0 and LocalMaxHistory. Slots above
    ''' it hold leftovers or empty strings, and the accessors never return them.
    ''' </summary>
    Private LocalMaxHistory As Int32 = 0, LocalNHistory As Int32 = 0
    Private History() As String     ' filename/pathname
    Private Description() As String ' description
    Private LocalData() As String   ' data pertaining to the file
    ''' <summary>
    ''' While this is empty, RegistryRead and RegistryWrite exit at once.
    ''' </summary>
    Private LocalRegistryKey As String = System.String.Empty
    Private LocalDataType As HistoryDataType
    ''' <summary>
    ''' These two are set only by the RegistryKey setter, as the key followed by "D" and by "S".
    ''' </summary>
    Private RegistryDescription As String = String.Empty
    Private RegistryData As String = String.Empty

    ''' <summary>
    ''' What a history combo box lists (the OptionMask of ComboBoxRefresh): Item is each entry's
    ''' whole text, with no filtering.
    ''' </summary>
    Public Enum cbColumns As Short
        Item = 0
    End Enum

    ''' <summary>
    ''' The default maximum of 6 gives arrays with bounds 0..6 until a caller changes MaxHistory.
    ''' </summary>
    Sub New()
        LocalRegistryKey = String.Empty
        LocalMaxHistory = 6 ' default value
        LocalNHistory = 0   ' default value
        LocalDataType = HistoryDataType.FilenameOnly

        ChangeSizeOfList()
    End Sub ' sub new

    ''' <summary>
    ''' Resizes all three arrays to upper bound LocalMaxHistory and keeps their contents. It blanks
    ''' the slots above the live entries. When the new size is below the live count, it drops the
    ''' oldest entries by lowering the count.
    ''' </summary>
    Private Sub ChangeSizeOfList()
        Try
            ReDim Preserve History(LocalMaxHistory)
            ReDim Preserve Description(LocalMaxHistory)
            ReDim Preserve LocalData(LocalMaxHistory)
            Dim I As Int32
            ' When shrinking, for example from 5 live entries to a maximum of 3, this loop runs
            ' zero times and the clamp below cuts the count to 3.
            For I = LocalNHistory + 1 To LocalMaxHistory
                History(I) = String.Empty
                Description(I) = String.Empty
                LocalData(I) = String.Empty
            Next
            If LocalNHistory > LocalMaxHistory Then
                LocalNHistory = LocalMaxHistory
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub ' sub ChangeSizeOfList

    Public Property MaxHistory() As Int32
        Get
            Return LocalMaxHistory
        End Get
        Set(ByVal value As Int32)
            ' Sizes below 1 are ignored and leave the list unchanged.
            If value >= 1 Then
                LocalMaxHistory = value
                ChangeSizeOfList()
            End If
        End Set
    End Property ' MaxHistory 

    Public ReadOnly Property NHistory() As Int32
        Get
            Return LocalNHistory
        End Get
    End Property

    Public Property DataType() As HistoryDataType
        Get
            Return LocalDataType
        End Get
        Set(ByVal value As HistoryDataType)
            ' Any value other than the four listed kinds is ignored, and the previous type is
            ' kept.
            Select Case value
                Case HistoryDataType.FilenameAndDescription, HistoryDataType.FilenameAndLocalData, HistoryDataType.FilenameDescriptionAndLocalData, HistoryDataType.FilenameOnly
                    LocalDataType = value
            End Select
        End Set
    End Property ' DataType 

    Public Property RegistryKey() As String
        Get
            Return LocalRegistryKey
        End Get
        Set(ByVal value As String)
            LocalRegistryKey = value
            ' With key "Hist", entry 3 is stored as "Hist3", its description as "HistD3" and its
            ' data as "HistS3".
            RegistryDescription = LocalRegistryKey + "D"
            RegistryData = LocalRegistryKey + "S"
        End Set
    End Property

    ''' <summary>
    ''' This is the default property, so h(1) reads the newest entry. An index outside 1..MaxHistory
    ''' returns a marker string rather than raising an error, and an index above the count returns
    ''' an empty string. The setter silently ignores both cases, so it can only change existing
    ''' entries; ItemDescription and ItemData below follow the same rules.
    ''' </summary>
    Default Public Property ItemText(ByVal Index As Int32) As String
        Get
            If Index < 1 OrElse Index > LocalMaxHistory Then
                Return "=== index value out of range: " & Index & " ==="
            End If

            If Index > LocalNHistory Then
                Return String.Empty
            End If

            Return History(Index)
        End Get

        Set(ByVal value As String)
            If Index < 1 OrElse Index > LocalMaxHistory Then Exit Property
            If Index > LocalNHistory Then Exit Property

            History(Index) = value
        End Set
    End Property

    Property ItemDescription(ByVal Index As Int32) As String
        Get
            If Index < 1 OrElse Index > LocalMaxHistory Then
                Return "=== index value out of range: " & Index & " ==="
            End If

            If Index > LocalNHistory Then
                Return String.Empty
            End If

            Return Description(Index)
        End Get

        Set(ByVal value As String)
            If Index < 1 OrElse Index > LocalMaxHistory Then Exit Property
            If Index > LocalNHistory Then Exit Property

            Description(Index) = value
        End Set
    End Property

    Property ItemData(ByVal Index As Int32) As String
        Get
            If Index < 1 OrElse Index > LocalMaxHistory Then
                Return "=== index value out of range: " & Index & " ==="
            End If

            If Index > LocalNHistory Then
                Return String.Empty
            End If

            Return LocalData(Index)
        End Get

        Set(ByVal value As String)
            If Index < 1 OrElse Index > LocalMaxHistory Then Exit Property
            If Index > LocalNHistory Then Exit Property

            LocalData(Index) = value
        End Set
    End Property


    ''' <summary>
    ''' Makes ItemStr the newest entry, whether it is new or already present.
    ''' </summary>
    Public Sub Add(ByVal ItemStr As String, ByVal DescriptionStr As String, Optional ByVal DataStr As String = "")
        Try
            ' if ItemStr is already in the list, move it the top
            Dim I As Int32
            Dim Index As Int32 = -1
            ' The loop does not stop at a match, so with duplicates Index ends at the last, oldest
            ' case-insensitive match.
            For I = 1 To LocalNHistory
                If StrComp(History(I), ItemStr, CompareMethod.Text) = 0 Then Index = I
            Next I

            ' The item is already at the top, so only its description and data are replaced, and
            ' the stored text keeps its old casing.
            If Index = 1 Then
                Description(1) = DescriptionStr
                LocalData(1) = DataStr
                Exit Sub
            End If

            If Index = -1 Then
                ' Shifting from the last slot downward drops the entry at LocalMaxHistory when the
                ' list is full, and the count stops growing at the maximum.
                For I = LocalMaxHistory To 2 Step -1
                    History(I) = History(I - 1)
                    Description(I) = Description(I - 1)
                    LocalData(I) = LocalData(I - 1)
                Next

                History(1) = ItemStr
                Description(1) = DescriptionStr
                LocalData(1) = DataStr
                If LocalNHistory < LocalMaxHistory Then LocalNHistory += 1
            Else ' i'th item was in list
                ' Example: with list A, B, C, Add("c") copies B into slot 3, A into slot 2 and "c"
                ' into slot 1, giving c, A, B. The count is unchanged and the new casing replaces
                ' the old one.
                For I = Index To 2 Step -1
                    History(I) = History(I - 1)
                    Description(I) = Description(I - 1)
                    LocalData(I) = LocalData(I - 1)
                Next

                History(1) = ItemStr
                Description(1) = DescriptionStr
                LocalData(1) = DataStr
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the registry, reading every slot up to MaxHistory.
    ''' </summary>
    Public Sub RegistryRead(ByVal ItemOneDefault As String)
        Try
            If String.IsNullOrEmpty(LocalRegistryKey) Then
                Exit Sub
            End If
            ' Entries are appended in slot order, so blank registry slots are skipped and the
            ' remaining entries close up.
            LocalNHistory = 0
            Dim ItemText As String
            Dim ItemDescriptionStr As String
            Dim ItemDataStr As String
            Dim I As Int32
            For I = 1 To LocalMaxHistory
                ' Only slot 1 passes ItemOneDefault as its default; the other slots pass an empty
                ' default.
                If I = 1 Then
                    ItemText = RegistryX.RegistryReadString(LocalRegistryKey & I, ItemOneDefault)
                Else
                    ItemText = RegistryX.RegistryReadString(LocalRegistryKey & I, "")
                End If

                If ItemText.Length > 0 Then
                    ItemDescriptionStr = RegistryX.RegistryReadString(RegistryDescription & I, "")
                    ItemDataStr = RegistryX.RegistryReadString(RegistryData & I, "")

                    Dim AddFlag As Boolean = True
                    Dim J As Int32 = 0
                    ' The duplicate check on the text is case-sensitive and, depending on
                    ' DataType, also requires the description and/or data to match. So under
                    ' FilenameAndDescription, the same file with a different description is kept
                    ' as a separate entry.
                    Do While AddFlag And J < LocalNHistory
                        J += 1
                        If History(J).Equals(ItemText) Then
                            Select Case LocalDataType
                                Case HistoryDataType.FilenameAndDescription
                                    If Description(J).Equals(ItemDescriptionStr) Then AddFlag = False
                                Case HistoryDataType.FilenameAndLocalData
                                    If LocalData(J) = ItemDataStr Then AddFlag = False
                                Case HistoryDataType.FilenameDescriptionAndLocalData
                                    If Description(J).Equals(ItemDescriptionStr) Then
                                        If LocalData(J) = ItemDataStr Then AddFlag = False
                                    End If
                                Case HistoryDataType.FilenameOnly
                                    AddFlag = False
                            End Select
                        End If
                    Loop

                    If AddFlag Then
                        LocalNHistory += 1
                        History(LocalNHistory) = ItemText
                        Description(LocalNHistory) = String.Empty
                        LocalData(LocalNHistory) = String.Empty

                        ' Parts that the current DataType does not use stay empty, even if the
                        ' registry holds values for them.
                        Select Case LocalDataType
                            Case HistoryDataType.FilenameAndDescription
                                Description(LocalNHistory) = ItemDescriptionStr
                            Case HistoryDataType.FilenameAndLocalData
                                LocalData(LocalNHistory) = ItemDataStr
                            Case HistoryDataType.FilenameDescriptionAndLocalData
                                Description(LocalNHistory) = ItemDescriptionStr
                                LocalData(LocalNHistory) = ItemDataStr
                        End Select
                    End If
                End If
            Next

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves entries 1..NHistory under numbered keys, writing descriptions and data only for the
    ''' data types that use them.
    ''' </summary>
    Public Sub RegistryWrite()
        Try
            If String.IsNullOrEmpty(LocalRegistryKey) Then
                Exit Sub
            End If

            Dim WriteDescription As Boolean = False
            Dim WriteLocalData As Boolean = False

            Select Case LocalDataType
                Case HistoryDataType.FilenameAndDescription
                    WriteDescription = True
                Case HistoryDataType.FilenameAndLocalData
                    WriteLocalData = True
                Case HistoryDataType.FilenameDescriptionAndLocalData
                    WriteDescription = True
                    WriteLocalData = True
            End Select

            Dim I As Int32
            For I = 1 To LocalNHistory
                RegistryX.RegistryWriteString(LocalRegistryKey & I, History(I))
                If WriteDescription Then RegistryX.RegistryWriteString(RegistryDescription & I, Description(I))
                If WriteLocalData Then RegistryX.RegistryWriteString(RegistryData & I, LocalData(I))
            Next

            ' Blanking the slots above the count overwrites values left by a longer earlier list.
            ' RegistryRead skips blank slots, so those values do not come back.
            For I = LocalNHistory + 1 To LocalMaxHistory
                RegistryX.RegistryWriteString(LocalRegistryKey & I, "")
                If WriteDescription Then RegistryX.RegistryWriteString(RegistryDescription & I, "")
                If WriteLocalData Then RegistryX.RegistryWriteString(RegistryData & I, "")
            Next
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the combo box from the list using these OptionMask bits: 1 cuts each text at its first
    ''' ";", 2 keeps the current selection by text, 4 lists only existing files and 8 lists only
    ''' existing folders.
    ''' </summary>
    Public Sub ComboBoxRefresh(ByVal ComboBox1 As ComboBox, ByVal OptionMask As Short)
        Dim Found As Boolean
        Try
            Dim FilesFlag As Boolean = ((OptionMask And 1) <> 0)
            Dim ComboboxFilename As Boolean = ((OptionMask And 4) <> 0)
            Dim ComboboxFoldename As Boolean = ((OptionMask And 8) <> 0)

            With ComboBox1
                Dim SelectedItemText As String = String.Empty
                ' With bit 2, the selected text is captured before repopulating and reselected by
                ' text afterward. Without bit 2, or with no selection, the first item is selected
                ' instead.
                If (OptionMask And 2) <> 0 Then
                    If .SelectedIndex >= 0 Then
                        SelectedItemText = ComboBoxRoutX.ComboBoxGetSelectedItemText(ComboBox1)
                    Else
                        SelectedItemText = String.Empty
                    End If
                End If

                ComboBoxRoutX.ComboBoxPopulateBegin(ComboBox1)
                Dim I As Int32
                Dim S As String
                Dim Pos As Int32
                Dim Exists As Boolean
                For I = 1 To LocalNHistory
                    S = GetFullText(I)
                    If FilesFlag Then
                        ' Example: "C:\a.txt;x" gives Pos 9, so S becomes "C:\a.txt". A ";" in the
                        ' first position leaves S whole.
                        Pos = InStr(S, ";")
                        If Pos > 1 Then S = S.Substring(0, Pos - 1)
                    End If

                    If ComboboxFilename Then
                        Exists = VdcMisc.ExistFile(S)
                    ElseIf ComboboxFoldename Then
                        Exists = VdcMisc.ExistFolder(S)
                    Else
                        Exists = True
                    End If

                    If Exists Then ComboBoxRoutX.ComboBoxAddItem(ComboBox1, S, I)
                Next I
                ComboBoxRoutX.ComboBoxPopulateEnd(ComboBox1)

                If SelectedItemText.Length > 0 Then
                    ComboBoxRoutX.ComboBoxSetListIndexByItem(ComboBox1, SelectedItemText, Found, 4)
                Else
                    ' Items.Count can be 0 even when entries exist, because the existence filter
                    ' may have hidden them all; that is why both tests are needed.
                    If LocalNHistory > 0 AndAlso ComboBox1.Items.Count > 0 Then
                        .SelectedIndex = 0
                    Else
                        .SelectedIndex = -1
                    End If
                End If
            End With
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub ' sub ComboBoxRefresh

    ''' <summary>
    ''' Removes each entry whose filename, combined with the trimmed folder, does not exist as a
    ''' file. A blank folder argument does nothing.
    ''' </summary>
    Public Sub RemoveItemsNotFoundInFolder(ByVal FolderPathname As String)
        Try
            Dim I As Int32
            Dim S As String = FolderPathname.Trim()
            If String.IsNullOrEmpty(S) Then Exit Sub

            I = LocalNHistory + 1
            ' The scan walks from the last entry upward. After each delete it restarts at the new
            ' end, so every remaining entry is checked again once the indexes have shifted.
            Do While I > 1
                I -= 1
                Dim Pathname As String = FileRoutX.FolderAndFilename(S, History(I))
                If Not VdcMisc.ExistFile(Pathname) Then
                    DeleteByIndex(I)
                    I = LocalNHistory + 1
                End If
            Loop
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Closes the gap by moving later entries up one slot, then blanks the freed last slot. Indexes
    ''' outside the live range are ignored.
    ''' </summary>
    Public Sub DeleteByIndex(ByVal ItemIndex As Int32)
        If ItemIndex < 1 OrElse ItemIndex > LocalNHistory Then Exit Sub

        Try
            Dim I As Int32
            For I = ItemIndex To LocalNHistory - 1
                History(I) = History(I + 1)
                Description(I) = Description(I + 1)
                LocalData(I) = LocalData(I + 1)
            Next I

            History(LocalNHistory) = String.Empty
            Description(LocalNHistory) = String.Empty
            LocalData(LocalNHistory) = String.Empty
            LocalNHistory -= 1
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub ' sub DeleteByIndex

    Public Sub DeleteByItemText(ByVal ItemText As String, _
                 ByVal IgnoreCaseFlag As Boolean)
        Try
            If String.IsNullOrEmpty(ItemText) Then Exit Sub

            Dim I As Int32
            Dim StrCompOption As CompareMethod
            If IgnoreCaseFlag Then
                StrCompOption = CompareMethod.Text
            Else
                StrCompOption = CompareMethod.Binary
            End If

            ' Walking backward means the entries moved up by a deletion were already checked, so
            ' every match is removed, not only the first.
            For I = LocalNHistory To 1 Step -1
                If StrComp(History(I), ItemText, StrCompOption) = 0 Then
                    Dim J As Int32
                    For J = I To LocalNHistory - 1
                        History(J) = History(J + 1)
                        Description(J) = Description(J + 1)
                        LocalData(J) = LocalData(J + 1)
                    Next J
                    History(LocalNHistory) = String.Empty
                    Description(LocalNHistory) = String.Empty
                    LocalData(LocalNHistory) = String.Empty
                    LocalNHistory -= 1
                End If
            Next I
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the 1-based index of the first matching entry, or -1 when nothing matches or an
    ''' error occurs.
    ''' </summary>
    Public Function IndexByItemText(ByVal ItemText As String, _
                        ByVal IgnoreCaseFlag As Boolean) As Int32
        Try
            Dim I As Int32
            Dim StrCompOption As CompareMethod
            If IgnoreCaseFlag Then
                StrCompOption = CompareMethod.Text
            Else
                StrCompOption = CompareMethod.Binary
            End If

            For I = 1 To LocalNHistory
                If StrComp(History(I), ItemText, StrCompOption) = 0 Then Return I
            Next I
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

        Return -1
    End Function

    ''' <summary>
    ''' For the description types, this returns the description, two spaces, and in parentheses the
    ''' result of FilenameLessExtensionFromPathname on the stored path. For the other types it
    ''' returns the stored text. An out-of-range index returns a marker string.
    ''' </summary>
    Public Function GetFullText(ByVal ItemIndex As Int32) As String
        Try
            If ItemIndex < 1 OrElse ItemIndex > NHistory Then Return "ItemIndex OOR: " & ItemIndex

            Select Case LocalDataType
                Case HistoryDataType.FilenameAndDescription, HistoryDataType.FilenameDescriptionAndLocalData
                    Return Description(ItemIndex) & "  (" & FileRoutX.FilenameLessExtensionFromPathname(History(ItemIndex)) & ")"
                Case Else
                    Return History(ItemIndex)
            End Select
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

        Return String.Empty
    End Function ' GetFullText 

    ''' <summary>
    ''' Only the count is reset. The old strings stay in the arrays but are hidden by the count
    ''' checks and are overwritten as Add fills the slots.
    ''' </summary>
    Public Sub Clear()
        LocalNHistory = 0
    End Sub

    ''' <summary>
    ''' Unlike ItemText, an out-of-range index here returns an empty string rather than a marker.
    ''' </summary>
    Public Function GetFilename(ByVal ItemIndex As Int32) As String
        If ItemIndex < 1 OrElse ItemIndex > NHistory Then Return String.Empty
        Return History(ItemIndex)
    End Function

    ''' <summary>
    ''' Works like RemoveItemsNotFoundInFolder, but tests each stored text as a full pathname.
    ''' </summary>
    Public Sub RemoveNonExistentPathnames()
        Try
            Dim I As Int32
            I = LocalNHistory + 1
            Do While I > 1
                I -= 1
                If Not VdcMisc.ExistFile(History(I)) Then
                    DeleteByIndex(I)
                    I = LocalNHistory + 1
                End If
            Loop
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub ' sub RemoveNonExistentPathnames 

    Public Sub UpdateMenu(ByRef mnuFileHistory() As ToolStripMenuItem, _
                ByVal mnuDash As ToolStripSeparator, _
                Optional ByVal OptionMask As Short = 0)

        Try
            Dim S As String
            Dim Prefix As String
            Dim Visible As Boolean = False

            ' Slot 0 of the menu array is never used, and entries beyond the array's last index
            ' are not shown.
            Dim UBoundmnuFileHistory As Int32 = mnuFileHistory.Length - 1
            Dim N As Int32 = LocalNHistory
            If N > UBoundmnuFileHistory Then N = UBoundmnuFileHistory

            Dim IncludeDescription As Boolean
            Select Case LocalDataType
                Case HistoryDataType.FilenameAndDescription, HistoryDataType.FilenameDescriptionAndLocalData
                    IncludeDescription = True
                Case Else
                    IncludeDescription = False
            End Select

            Dim IncludeAccessKey As Boolean = (OptionMask And 2) = 0
            Dim IndentMenuFlash As Boolean = ((OptionMask And 4) <> 0)

            Dim M As ToolStripMenuItem
            Dim I As Int32

            For I = 1 To N
                M = mnuFileHistory(I)
                S = History(I)
                ' Here the description follows the filename in parentheses, whereas GetFullText
                ' puts the description first.
                If IncludeDescription Then S &= "  (" & Description(I) & ")"

                If IncludeAccessKey Then
                    ' The first nine entries get "&1" to "&9" as access keys. Later entries get
                    ' four spaces instead, so their text lines up roughly with the numbered ones.
                    If I <= 9 Then
                        Prefix = "&" & I & "   "
                    Else
                        Prefix = Space(4)
                    End If
                Else
                    Prefix = ""
                End If

                If IndentMenuFlash Then
                    Prefix = Space(6) & Prefix
                End If
                ' Only the entry text goes through AmpersandX.Ampersand. The prefix is added
                ' afterward, so its "&" stays an access-key marker.
                M.Text = Prefix & AmpersandX.Ampersand(S)
                M.Visible = True
                Visible = True
                M = Nothing
            Next I

            For I = N + 1 To UBoundmnuFileHistory
                mnuFileHistory(I).Visible = False
            Next

            ' Bit 1 always hides the separator; otherwise it is shown only when at least one entry
            ' was placed in a menu item.
            If ((OptionMask And 1) <> 0) Then Visible = False
            mnuDash.Visible = Visible
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub ' sub UpdateMenu 

    ''' <summary>
    ''' Replaces the list with the combo box's item texts, with empty descriptions and data.
    ''' </summary>
    Public Sub ReplaceFromComboBox(ByVal ComboBox1 As ComboBox)
        Try
            Clear()
            Dim I As Int32
            With ComboBox1
                ' Adding from last to first makes combo item 0 end up as entry 1, because Add
                ' inserts at the top. For case-insensitive duplicates, the earliest combo position
                ' wins. When the combo holds more than MaxHistory distinct items, only the first
                ' MaxHistory of them survive.
                For I = .Items.Count - 1 To 0 Step -1
                    Add(ComboBoxRoutX.ComboBoxGetItemText(ComboBox1, I), "")
                Next
            End With
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every entry whose data string equals that of an earlier, newer entry, keeping the
    ''' newest one.
    ''' </summary>
    Public Sub RemoveDuplicatesByItemData()
        Try
            Dim I As Int32
            Dim J As Int32

            I = LocalNHistory + 1
            Do While I > 2
                I -= 1
                For J = 1 To I - 1
                    If ItemData(J) = ItemData(I) Then
                        DeleteByIndex(I)
                        Exit For
                    End If
                Next
            Loop

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub ' sub RemoveDuplicatesByItemData 

End Class ' clsHistory 
End Namespace
