' Helpers for DevExpress XtraGrid controls: they attach in-place cell editors (image combo, radio
' group, lookup) to a named column, read cell values and captions, collect row ids that match a
' value, and adjust the find panel, auto-filter row, header visibility and group-row focus. Each
' routine first gets the grid's view through XtraGridViewGetColumnView or XtraGridViewGetGridView
' and quietly stops when none is returned. Rows are located through the column named by
' GLOBAL_FIELDNAME_ID. The id-array routines share one layout: slot 0 holds -1 and the ids start
' at index 1. XtraGridDataTableRemoveByArrayUniqueId reads arrays in that layout. Most exceptions
' are reported through ExceptionMessage, and the routine then returns its default.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace sqrot
Partial Module XtraGridRout1X

    ''' <summary>
    ''' Name of the column that holds each row's unique id; LocateByValue and the id-collecting
    ''' loops below look rows up by it.
    ''' </summary>
    Public Const GLOBAL_FIELDNAME_ID As String = "ID"

    ''' <summary>
    ''' Builds an image combo editor and assigns it to column FieldName. The arrays are parallel and
    ''' read from index 0 to NItem-1: MilArray picks images from PassedImageList, TextArray holds
    ''' the captions and IntArray holds the values stored in the cell. NItem must not exceed any
    ''' array's length, or the indexing throws and the exception is reported with the field name.
    ''' </summary>
    Public Sub XtraGridImageComboInitialize(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal PassedImageList As ImageList, ByVal NItem As Integer, ByRef MilArray() As Integer, ByRef TextArray() As String, ByRef IntArray() As Integer)
        Try
            Dim LocalImageCollection As New DevExpress.Utils.ImageCollection
            With LocalImageCollection
                .ImageSize = New System.Drawing.Size(16, 16)
                For I As Integer = 0 To NItem - 1
                    ' Images are added in item order, so the I-th image in the collection belongs
                    ' to the I-th combo item.
                    .AddImage(PassedImageList.Images(MilArray(I)))
                Next
            End With

            ' The repository item is registered with the grid before the view is checked, so it
            ' stays in RepositoryItems even when the method exits early below.
            Dim LocalRepositoryItemImageComboBox As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox = CType(GridControl.RepositoryItems.Add("ImageComboBoxEdit"), DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox)
            With LocalRepositoryItemImageComboBox
                .SmallImages = LocalImageCollection
                For I As Integer = 0 To NItem - 1
                    ' The third argument is the image index I, which matches the order in which
                    ' the images were added above. The cell stores IntArray(I) and shows
                    ' TextArray(I).
                    .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(TextArray(I), IntArray(I), I))
                Next
                .GlyphAlignment = DevExpress.Utils.HorzAlignment.Near
                .AutoComplete = False
                .HotTrackItems = False
            End With

            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)      'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            With LocalColumnView
                ' If no column has this FieldName, Columns returns Nothing, and the assignment
                ' raises an exception that the Catch reports with the field name.
                With .Columns(FieldName)
                    .ColumnEdit = LocalRepositoryItemImageComboBox
                End With
            End With

        Catch ex As Exception
            Dim ExtraInfo As String = "FieldName = " & FieldName
            ExceptionMessage(ex, ExtraInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a radio group editor from the parallel IntArray (values) and TextArray (captions) for
    ''' indexes 0 to NItem-1 and assigns it to column FieldName. The same handler is attached on
    ''' every call, so each radio group created here posts its value as soon as it changes.
    ''' </summary>
    Public Sub XtraGridRadioGroupInitialize(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal NItem As Integer, ByRef IntArray() As Integer, ByRef TextArray() As String)
        Try
            Dim LocalRepositoryItemRadioGroup As DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup = CType(GridControl.RepositoryItems.Add("RadioGroup"), DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup)
            With LocalRepositoryItemRadioGroup
                For I As Integer = 0 To NItem - 1
                    .Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(IntArray(I), TextArray(I)))
                Next
                ' Without this handler, a radio click would stay in the editor until the cell lost
                ' focus. The handler writes it to the data source right away.
                AddHandler .EditValueChanged, AddressOf HandlerRadioEditValueChanged
            End With

            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)      'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            With LocalColumnView
                With .Columns(FieldName)
                    .ColumnEdit = LocalRepositoryItemRadioGroup
                End With
            End With

        Catch ex As Exception
            Dim ExtraInfo As String = "FieldName = " & FieldName
            ExceptionMessage(ex, ExtraInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Expects sender to be the active in-place RadioGroup hosted inside the grid control. Any
    ''' other parent makes the cast fail, and nothing catches that exception here.
    ''' </summary>
    Private Sub HandlerRadioEditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Receive the owner RadioGroup object.
        Dim RadioGroup As RadioGroup = CType(sender, RadioGroup)
        ' Get the parent grid control. The grid control's MainView property 
        ' will contain a reference to the GridView object.
        Dim GridControl As GridControl = CType(RadioGroup.Parent, GridControl)
        ' PostEditor must run before LayoutChanged so that the redraw shows the committed value.
        GridControl.MainView.PostEditor()
        GridControl.MainView.LayoutChanged()

        GridControl = Nothing
        RadioGroup = Nothing
    End Sub

    ''' <summary>
    ''' Fills a two-column DataTable from the parallel arrays and binds it to a lookup editor for
    ''' column FieldName. The editor shows Text and stores Value in the cell. Unlike the other
    ''' editor initializers, this one checks for a missing column and shows a message instead of
    ''' letting an exception occur.
    ''' </summary>
    Public Sub XtraGridInPlaceEditorInitializeLookupEdit(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal NItem As Integer, ByRef TextArray() As String, ByRef IntArray() As Integer)

        Try
            '
            ' DECLARE NEW DataTable
            '
            Dim MyDataTable As New DataTable()
            ' Value is an Integer column, so the integers from IntArray keep their type.
            Dim MyDataColumnVal As New DataColumn("Value", GetType(Integer))
            ' Columns are added Text first and then Value. Rows are filled by column name, so this
            ' order only affects the layout of the lookup's drop-down table.
            Dim MyDataColumnText As New DataColumn("Text", GetType(String))
            MyDataTable.Columns.Add(MyDataColumnText)
            MyDataTable.Columns.Add(MyDataColumnVal)
            '
            ' DECLARE LookupEdit REPOSITORY ITEM
            '
            Dim LocalRepositoryItemLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit = CType(GridControl.RepositoryItems.Add("LookUpEdit"), DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit)
            '
            ' ADD ROWS TO DATA TABLE
            '
            For I As Integer = 0 To NItem - 1
                Dim myRow As DataRow = MyDataTable.NewRow()
                myRow("Value") = IntArray(I)
                myRow("Text") = TextArray(I)
                MyDataTable.Rows.Add(myRow)
            Next I
            '
            ' BIND REPOSITORY ITEM LOOKUP EDIT TO DATA TABLE
            '
            With LocalRepositoryItemLookUpEdit
                .DataSource = MyDataTable                   ' will bind to a DataTable
                .DisplayMember = "Text"
                .ValueMember = "Value"
                ' A cell whose value is not among the Value rows, or is null, shows blank rather
                ' than a placeholder caption.
                .NullText = String.Empty
            End With
            '
            ' SET COLUMN REPOSITORY EDIT
            '      
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)      'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            With LocalColumnView
                If IsNothing(.Columns(FieldName)) Then
                    Dim msg As String = "Field not found" & vbCrLf & vbCrLf _
                        & "FieldName = " & FieldName & vbCrLf _
                        & "NItem=" & NItem
                    ' The message names both the field and NItem, so the caller can see which
                    ' initialization asked for the missing column.
                    MyMsgBox2NoReturn(msg, MsgBoxStyle.OkOnly, "XtraGridInPlaceEditorInitializeLookupEdit", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                Else
                    .Columns(FieldName).ColumnEdit = LocalRepositoryItemLookUpEdit
                End If
            End With

        Catch ex As Exception
            Dim ExtraInfo As String = "FieldName = " & FieldName _
                    & vbCrLf & "NItem=" & NItem
            ExceptionMessage(ex, ExtraInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the column header row. Only a GridView has this option, so other view kinds
    ''' leave the method with nothing done.
    ''' </summary>
    Public Sub XtraGridColumnHeadersVisiblePut(ByVal GridControl As GridControl, ByVal VisibleFlag As Boolean)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then Exit Sub

            LocalGridView.OptionsView.ShowColumnHeaders = VisibleFlag
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the unique id of the single selected grid row and removes the row with that id from
    ''' GridDataTable. The id lookup and the removal are both left to the helper routines.
    ''' </summary>
    Public Sub XtraGridDataTableRemoveOnlySelectedRow(ByVal GridControl As GridControl, ByRef GridDataTable As DataTable)
        Try
            clsDataTable.RowRemoveByUniqueId(GridDataTable, XtraGridGetUniqueIdOfOnlySelectedRow(GridControl))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Expects the layout produced by the XtraGridGetArrayUniqueId functions. Index 0 holds the -1
    ''' marker and is skipped, so {-1, 7, 9} removes ids 7 and 9. An array with only the marker
    ''' removes nothing.
    ''' </summary>
    Public Sub XtraGridDataTableRemoveByArrayUniqueId(ByRef ArrayUniqueId() As Integer, ByRef GridDataTable As DataTable)
        Try
            For I As Integer = 1 To ArrayUniqueId.Length - 1
                clsDataTable.RowRemoveByUniqueId(GridDataTable, ArrayUniqueId(I))
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Function XtraGridGetRowArrayText(ByVal GridControl As GridControl) As String()
        Dim ArrayString(0) As String
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then GoTo DoneNow
            With LocalGridView
                ' ReDim to DataRowCount gives DataRowCount+1 slots, which leaves room for the
                ' unused slot 0.
                ReDim ArrayString(.DataRowCount)
                For I As Integer = 0 To .DataRowCount - 1
                    ArrayString(I + 1) = XtraGridGetRowDataDelimited(GridControl, I, vbTab, 0)
                Next I
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
            ' After an error, the rows already read are discarded and the caller gets the
            ' one-element empty array.
            ReDim ArrayString(0)
        End Try
DoneNow:
        Return ArrayString
    End Function

    ''' <summary>
    ''' Joins column captions with tabs, in the order of the view's Columns collection, to match the
    ''' rows from XtraGridGetRowArrayText.
    ''' </summary>
    Public Function XtraGridGetRowHeaderText(ByVal GridControl As DevExpress.XtraGrid.GridControl) As String
        Dim RowText As String = String.Empty
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)      'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then GoTo DoneNow

            With LocalColumnView
                ' The flag is False only before the first caption, so a tab goes between captions
                ' and never in front of the first. Captions A, B and C give "A<tab>B<tab>C".
                Dim FirstTime As Boolean = False
                For Each GridColumn As GridColumn In .Columns
                    If FirstTime = True Then RowText += vbTab
                    RowText += GridColumn.Caption
                    FirstTime = True
                Next
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
DoneNow:
        Return RowText
    End Function

    ''' <summary>
    ''' Returns the text of FieldName in the row whose ID equals UniqueId. It returns an empty
    ''' string when there is no view, when no row matches, when the cell is DBNull or Nothing, or
    ''' when an exception occurs.
    ''' </summary>
    Public Function XtraGridGetCellValueStringByUniqueId(ByVal GridControl As GridControl, ByVal UniqueId As Integer, ByVal FieldName As String) As String
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then GoTo DoneNow

            With LocalGridView
                ' LocateByValue gives a row handle. When nothing matches, that handle is invalid,
                ' and the IsValidRowHandle test below filters it out.
                Dim dc As Integer = .LocateByValue(GLOBAL_FIELDNAME_ID, UniqueId)
                If .IsValidRowHandle(dc) Then
                    If Not IsDBNull(.GetRowCellValue(dc, FieldName)) Then
                        If Not (.GetRowCellValue(dc, FieldName)) Is Nothing Then
                            Return (.GetRowCellValue(dc, FieldName)).ToString
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Dim ExtraInfo As String = "FieldName = " & FieldName _
                & vbCrLf & "UniqueId = " & UniqueId
            ExceptionMessage(ex, ExtraInfo)
        End Try
DoneNow:
        Return String.Empty
    End Function

    ''' <summary>
    ''' Same lookup as the string version, but it returns -1 when there is no view, no matching row,
    ''' a DBNull cell or an exception. A cell that really holds -1 therefore looks the same as a
    ''' miss.
    ''' </summary>
    Public Function XtraGridGetCellValueIntegerByUniqueId(ByVal GridControl As GridControl, ByVal UniqueId As Integer, ByVal FieldName As String) As Integer
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then GoTo DoneNow

            With LocalGridView
                Dim dc As Integer = .LocateByValue(GLOBAL_FIELDNAME_ID, UniqueId)
                If .IsValidRowHandle(dc) Then
                    If Not IsDBNull(.GetRowCellValue(dc, FieldName)) Then
                        ' Val reads the leading number from the cell, so a text value such as
                        ' "12abc" becomes 12, and text with no leading digits becomes 0.
                        Return Convert.ToInt32(Val(.GetRowCellValue(dc, FieldName)))
                    End If
                End If
            End With
        Catch ex As Exception
            Dim ExtraInfo As String = "FieldName = " & FieldName _
                & vbCrLf & "UniqueId = " & UniqueId
            ExceptionMessage(ex, ExtraInfo)
        End Try
DoneNow:
        Return -1
    End Function

    ''' <summary>
    ''' Reports a grouped column through the ByRef arguments. They are reset first, so -1 and an
    ''' empty string come back when there is no view or no column is grouped.
    ''' </summary>
    Public Sub XtraGridGroupGet(ByVal GridControl As GridControl, ByRef GroupIndex As Integer, ByRef FieldName As String)

        GroupIndex = -1
        FieldName = String.Empty

        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)  'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            With LocalColumnView
                For I As Integer = 0 To .Columns.Count - 1
                    Dim LocalGridColumn As GridColumn = .Columns(I)
                    ' The loop does not stop at the first grouped column. With several grouping
                    ' levels, the outputs hold the last grouped column in collection order,
                    ' whatever its group level.
                    If (LocalGridColumn.GroupIndex <> -1) Then
                        GroupIndex = LocalGridColumn.GroupIndex
                        FieldName = LocalGridColumn.FieldName
                    End If
                    LocalGridColumn = Nothing
                Next
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' True when the focused row is the auto-filter row or when the form's active control is the
    ''' find panel's FindControl. A missing view or any exception gives False, and exceptions are
    ''' not reported.
    ''' </summary>
    Public Function XtraGridFindPanelHasFocus(ByVal PassedForm As Form, ByVal GridControl As GridControl) As Boolean
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then GoTo FalseExit
            With LocalGridView
                If .IsFilterRow(.FocusedRowHandle) Then Return True
            End With

            Return TypeOf PassedForm.ActiveControl Is DevExpress.XtraGrid.Controls.FindControl
        Catch ex As Exception
        End Try
FalseExit:
        Return False
    End Function

    Public Sub XtraGridFindPanelSetFocus(ByVal GridControl As GridControl)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)  'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            With LocalColumnView
                ' Acts only when the find panel is already open. Focus goes to the grid first, so
                ' that ShowFindPanel can then put focus into the panel's editor.
                If .IsFindPanelVisible Then
                    Misc.SetFocusTo(GridControl)
                    .ShowFindPanel()
                    .ShowFindPanel()
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text currently entered in the find panel, or an empty string when there is no
    ''' GridView or an exception occurs.
    ''' </summary>
    Public Function XtraGridFindPanelTextGet(ByVal GridControl As GridControl) As String
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then GoTo FalseExit

            Return LocalGridView.FindFilterText
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
FalseExit:
        Return String.Empty
    End Function

    Public Sub XtraGridFindPanelSetDelay(ByVal GridControl As GridControl, ByVal DelayMs As Integer)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then Exit Sub

            With LocalGridView.OptionsFind
                .FindDelay = DelayMs
                ' With FindMode.Always, the search runs by itself once typing has paused for
                ' DelayMs milliseconds, so the user does not have to start it.
                .FindMode = FindMode.Always
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Does something only when the focused row is a group row. Focus then moves to the group's
    ''' first child row (child index 0), which is scrolled into view and becomes the only selected
    ''' row. With nested grouping, that child can itself be a group row.
    ''' </summary>
    Public Sub XtraGridSetRowFocusToNextChildNode(ByVal GridControl As GridControl)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then Exit Sub

            With LocalGridView
                Dim FocusedRowHandle As Integer = .FocusedRowHandle
                If .IsValidRowHandle(FocusedRowHandle) Then
                    If .IsGroupRow(FocusedRowHandle) Then
                        FocusedRowHandle = .GetChildRowHandle(FocusedRowHandle, 0)
                        If .IsValidRowHandle(FocusedRowHandle) Then
                            .FocusedRowHandle = FocusedRowHandle
                            XtraGridFocusedRowMakeVisible(GridControl)
                            XtraGridSelectNone(GridControl)
                            .SelectRow(FocusedRowHandle)
                            .RefreshData()
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Collects the ID of every data row whose FieldName cell converts to BoolVal. Ids go into
    ''' indexes 1 to count, with -1 in index 0. Two matches with ids 4 and 8 give {-1, 4, 8}, and no
    ''' match gives {-1}.
    ''' </summary>
    Public Function XtraGridGetArrayUniqueIdByCellValueBoolean(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal BoolVal As Boolean) As Integer()
        Dim ArrayWorkingUniqueId() As Integer
        Dim TmpId As Integer
        ' The buffer starts with room for 500 ids and grows by 500 each time it fills. The final
        ' ReDim Preserve trims it to exactly count+1 slots.
        Dim nRows As Integer = 500
        ReDim ArrayWorkingUniqueId(nRows)
        Dim ArrayWorkingUniqueIdCount As Integer = 0
        ArrayWorkingUniqueId(0) = -1

        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then GoTo DoneNow

            With LocalGridView
                For I As Integer = 0 To .DataRowCount - 1
                    ' A cell that Convert.ToBoolean cannot convert raises an exception, which ends
                    ' the scan. The ids found before it are still trimmed and returned at DoneNow.
                    If (BoolVal = Convert.ToBoolean(.GetRowCellValue(I, FieldName))) Then
                        TmpId = Convert.ToInt32(.GetRowCellValue(I, GLOBAL_FIELDNAME_ID))
                        ArrayWorkingUniqueIdCount += 1
                        ' The count is raised before the slot is written. The 501st match pushes
                        ' the count past 500, so the buffer grows to 1000 before id 501 is stored.
                        If ArrayWorkingUniqueIdCount > nRows Then
                            nRows += 500
                            ReDim Preserve ArrayWorkingUniqueId(nRows)
                        End If
                        ArrayWorkingUniqueId(ArrayWorkingUniqueIdCount) = TmpId
                    End If
                Next I
            End With
        Catch ex As Exception
            Dim ExtraInfo As String = "FieldName = " & FieldName
            ExceptionMessage(ex, ExtraInfo)
        End Try
DoneNow:
        ReDim Preserve ArrayWorkingUniqueId(ArrayWorkingUniqueIdCount)
        Return ArrayWorkingUniqueId
    End Function

    ''' <summary>
    ''' Same collection as the Boolean version, but a row matches when its FieldName cell, converted
    ''' with Convert.ToInt32, equals ValueToFind. The result has the same layout, with the -1 marker
    ''' at index 0.
    ''' </summary>
    Public Function XtraGridGetArrayUniqueIdByCellValueInteger(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal ValueToFind As Integer) As Integer()
        Dim ArrayWorkingUniqueId() As Integer
        Dim TmpId As Integer
        Dim nRows As Integer = 500
        ReDim ArrayWorkingUniqueId(nRows)
        Dim ArrayWorkingUniqueIdCount As Integer = 0
        ArrayWorkingUniqueId(0) = -1

        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then GoTo DoneNow

            With LocalGridView
                For I As Integer = 0 To .DataRowCount - 1
                    If (ValueToFind = Convert.ToInt32(.GetRowCellValue(I, FieldName))) Then
                        TmpId = Convert.ToInt32(.GetRowCellValue(I, GLOBAL_FIELDNAME_ID))
                        ArrayWorkingUniqueIdCount += 1
                        If ArrayWorkingUniqueIdCount > nRows Then
                            nRows += 500
                            ReDim Preserve ArrayWorkingUniqueId(nRows)
                        End If
                        ArrayWorkingUniqueId(ArrayWorkingUniqueIdCount) = TmpId
                    End If
                Next I
            End With
        Catch ex As Exception
            Dim ExtraInfo As String = "FieldName = " & FieldName
            ExceptionMessage(ex, ExtraInfo)
        End Try
DoneNow:
        ReDim Preserve ArrayWorkingUniqueId(ArrayWorkingUniqueIdCount)
        Return ArrayWorkingUniqueId
    End Function

    ''' <summary>
    ''' Same collection again, but the match is a case-sensitive comparison of StrValue with the
    ''' cell's ToString text. A Nothing cell value throws, which ends the scan and keeps the ids
    ''' found so far.
    ''' </summary>
    Public Function XtraGridGetArrayUniqueIdByCellValueString(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal StrValue As String) As Integer()
        Dim ArrayWorkingUniqueId() As Integer
        Dim TmpId As Integer
        Dim nRows As Integer = 500
        ReDim ArrayWorkingUniqueId(nRows)
        Dim ArrayWorkingUniqueIdCount As Integer = 0
        ArrayWorkingUniqueId(0) = -1

        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then GoTo DoneNow

            With LocalGridView
                For I As Integer = 0 To .DataRowCount - 1
                    If (StrValue.Equals((.GetRowCellValue(I, FieldName)).ToString)) Then
                        TmpId = Convert.ToInt32(.GetRowCellValue(I, GLOBAL_FIELDNAME_ID))
                        ArrayWorkingUniqueIdCount += 1
                        If ArrayWorkingUniqueIdCount > nRows Then
                            nRows += 500
                            ReDim Preserve ArrayWorkingUniqueId(nRows)
                        End If
                        ArrayWorkingUniqueId(ArrayWorkingUniqueIdCount) = TmpId
                    End If
                Next I
            End With
        Catch ex As Exception
            Dim ExtraInfo As String = "FieldName = " & FieldName
            ExceptionMessage(ex, ExtraInfo)
        End Try
DoneNow:
        ReDim Preserve ArrayWorkingUniqueId(ArrayWorkingUniqueIdCount)
        Return ArrayWorkingUniqueId
    End Function

    ''' <summary>
    ''' A card view has no auto-filter row, so it is answered False before any GridView is
    ''' requested.
    ''' </summary>
    Public Function XtraGridAutoFilterRowIsVisible(ByVal GridControl As GridControl) As Boolean
        Try
            If XtraGridIsCardView(GridControl) Then Return False

            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then GoTo FalseExit

            Return (LocalGridView.OptionsView.ShowAutoFilterRow)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
FalseExit:
        Return False
    End Function

End Module
End Namespace
