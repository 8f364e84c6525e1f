Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid

Namespace sqrot
''' <summary>
''' The grid helpers the forms share: views, selection, focus and cell values by unique id (the
''' GLOBAL_FIELDNAME_ID column), grid creation from clsGridDataInformation, layout, sorting,
''' grouping, filters, fonts, colours and the settings kept in the registry.
''' </summary>
Partial Module XtraGridRout1X

    ''' <summary>
    ''' These colours are shared by every grid set up through this module and take effect on a grid
    ''' only when XtraGridColorsUpdate runs for it. That call gives the cells of the fixed-left
    ''' columns this background and the next field's text colour. XtraGridColorsSetDefault or
    ''' XtraGridColorsRegistryRead must fill them first.
    ''' </summary>
    Public ColorGridFixedColumnsBack As System.Drawing.Color
    Public ColorGridFixedColumnsFore As System.Drawing.Color
    ''' <summary>
    ''' XtraGridColorsUpdate copies this pair into the grid view's GroupRow appearance. A change
    ''' made later reaches an existing grid only when that call is made again for it.
    ''' </summary>
    Public ColorGridGroupingBack As System.Drawing.Color
    Public ColorGridGroupingFore As System.Drawing.Color

    ''' <summary>
    ''' XtraGridSortByColumn turns Descending into the grid's descending order and any other value
    ''' into ascending. The registry keeps the order as the Boolean SortDescending.
    ''' </summary>
    Public Enum XtraGridSort
        Ascending
        Descending
    End Enum

    ''' <summary>
    ''' ColumnsLayoutGet writes FixedLeft as 1 and Normal as 0. XtraGridColumnsRestore2 turns
    ''' FixedLeft into FixedStyle.Left and anything else into FixedStyle.None, so restoring a layout
    ''' also unpins columns saved as Normal.
    ''' </summary>
    Public Enum EnumXtragridBand
        Normal
        FixedLeft
    End Enum

    ''' <summary>
    ''' OptionMask values of XtraGridSelectByUniqueId: globalid selects the row whose ID column holds
    ''' the id, as the only selected row.
    ''' </summary>
    Public Enum XtraJm
        ''' <summary>
        ''' The value 1 is the same bit that XtraGridSelectByFieldAndValue reads as "only selected
        ''' row". That is why an XtraJm value can be passed straight through as OptionMask.
        ''' </summary>
        globalid = 1
    End Enum

    ''' <summary>
    ''' GifIndex values of clsGridDataInformation.ColumnAdd: no header image (best fit sizes the
    ''' column to its widest value).
    ''' </summary>
    Public Enum FieldWidthMatchMode
        ''' <summary>
        ''' XtraGridCreateFromGridInfo sets ImageIndex to Math.Max(-1, GifIndex), so both values end
        ''' up as -1, no header image. For example, WIDEST_VALUE gives Max(-1, -2) = -1.
        ''' </summary>
        NONE = -1
        WIDEST_VALUE = -2
    End Enum

    ''' <summary>
    ''' OptionMask values of clsGridDataInformation.ColumnAdd (see its bit table).
    ''' </summary>
    Public Enum FormatTypeX As Short
        IntegerNoCommas = 1
        Text = 2
    End Enum

    Public Enum ColumnDataType As Short
        Hidden = 1
        [String] = 2
        ''' <summary>
        ''' Text aligned right, under a header image.
        ''' </summary>
        PictureEdit = 130
    End Enum

    Public Enum EnumColumnOptions As Short
        Hide = 129
        SortAscending = 2
        [Default] = 4
    End Enum

    ''' <summary>
    ''' Column layouts kept by XtraGridInternalColumnsSave, by key.
    ''' </summary>
    Private InternalColumns As New Dictionary(Of String, String)

#Region "Views"

    Public Function XtraGridViewGetColumnView(ByVal GridControl As GridControl) As ColumnView
        ' A Nothing grid gives Nothing rather than an exception. Every helper that starts from
        ' this call then quietly does nothing for a missing grid.
        If IsNothing(GridControl) Then Return Nothing
        ' ColumnView is the common base of GridView and CardView, so the helpers that need only
        ' columns, focus and selection work for both kinds of view. TryCast gives Nothing for a
        ' main view of any other kind.
        Return TryCast(GridControl.MainView, ColumnView)
    End Function

    ''' <summary>
    ''' Nothing while the grid shows a card view.
    ''' </summary>
    Public Function XtraGridViewGetGridView(ByVal GridControl As GridControl) As GridView
        If IsNothing(GridControl) Then Return Nothing
        Return TryCast(GridControl.MainView, GridView)
    End Function

    Public Function XtraGridViewGetCardView(ByVal GridControl As GridControl) As CardView
        If IsNothing(GridControl) Then Return Nothing
        Return TryCast(GridControl.MainView, CardView)
    End Function

    Public Function XtraGridIsCardView(ByVal GridControl As GridControl) As Boolean
        ' True only when the main view is a CardView. A GridView, another kind of view or a
        ' Nothing grid all give False.
        Return Not IsNothing(XtraGridViewGetCardView(GridControl))
    End Function

#End Region

#Region "Creation"

    ''' <summary>
    ''' OptionMaskOne: 1 columns share the grid's width, 2 several rows can be selected, 4 column
    ''' header menu, 64 auto-filter row, 512 no row indicator, 1024 no line wrap, 4096 the focus
    ''' frame spans the row. OptionMaskTwo: 1 group panel, 2 find panel, 4 cells are selected
    ''' instead of rows, 16 header clicks do not sort, 128 record navigator, 256 no column
    ''' filtering. With a RegistryKey the panels the user changed (XtraGridRegistryWriteSettings)
    ''' replace those of the masks. Also joins the module's draw, filter and sort handlers, once.
    ''' </summary>
    Public Sub XtraGridInitGridView(ByVal GridControl As GridControl, ByVal RegistryKey As String, ByVal OptionMaskOne As Integer, ByVal OptionMaskTwo As Integer)
        Try
            ' The grid-only options below (indicator, group panel, cell selection, focus frame)
            ' exist only on GridView, so a card view leaves this routine at once.
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then Exit Sub

            With LocalGridView
                ' BeginUpdate holds painting until EndUpdate at the end of the With block, so the
                ' dozen option changes and the handler swap show in one repaint.
                .BeginUpdate()
                ' Bit 1 example: OptionMaskOne = 67 (1 + 2 + 64) gives auto width, multi-select
                ' and the auto-filter row. It leaves the column menu off, and because bits 512 and
                ' 1024 are clear, the indicator and line wrap stay on.
                .OptionsView.ColumnAutoWidth = ((OptionMaskOne And 1) <> 0)
                .OptionsSelection.MultiSelect = ((OptionMaskOne And 2) <> 0)
                .OptionsMenu.EnableColumnMenu = ((OptionMaskOne And 4) <> 0)
                .OptionsView.ShowAutoFilterRow = ((OptionMaskOne And 64) <> 0)
                ' This bit is inverted: when 512 is clear the row indicator is shown, and setting
                ' the bit hides it.
                .OptionsView.ShowIndicator = ((OptionMaskOne And 512) = 0)
                ' Also inverted: bit 1024 clear turns wrapping on. XtraGridLineWrapEnabledPut sets
                ' both the row word wrap and RowAutoHeight, so rows grow to fit wrapped text.
                XtraGridLineWrapEnabledPut(GridControl, (OptionMaskOne And 1024) = 0)
                ' This only ever switches to RowFocus. Initialising again without bit 4096 leaves
                ' the focus frame as it was, and the same holds for bits 4, 16 and 256 of the
                ' second mask.
                If (OptionMaskOne And 4096) <> 0 Then .FocusRectStyle = DrawFocusRectStyle.RowFocus
                .OptionsView.ShowGroupPanel = ((OptionMaskTwo And 1) <> 0)
                ' The find panel goes through XtraGridFindPanelVisiblePut, which calls
                ' ShowFindPanel or HideFindPanel instead of setting an option.
                XtraGridFindPanelVisiblePut(GridControl, (OptionMaskTwo And 2) <> 0)
                If (OptionMaskTwo And 4) <> 0 Then .OptionsSelection.MultiSelectMode = GridMultiSelectMode.CellSelect
                If (OptionMaskTwo And 16) <> 0 Then .OptionsCustomization.AllowSort = False
                ' The record navigator belongs to the GridControl, not to the view, which is why
                ' it is set on GridControl.
                GridControl.UseEmbeddedNavigator = ((OptionMaskTwo And 128) <> 0)
                If (OptionMaskTwo And 256) <> 0 Then .OptionsCustomization.AllowFilter = False

                ' With no RegistryKey the masks alone decide the panels.
                If Not String.IsNullOrEmpty(RegistryKey) Then
                    ' The saved value is read under RegistryKey & "Options" (key "Main" reads
                    ' "MainOptions"). Its default is the mask of the panels as just set, so with
                    ' nothing saved the panels keep the masks' settings. ViewOptionsPut then
                    ' overrides the group panel, find panel, auto-filter row, preview, line wrap,
                    ' column auto width and navigator.
                    ViewOptionsPut(GridControl, RegistryReadInt32(RegistryKey & "Options", ViewOptionsGet(GridControl)))
                End If

                ' Removed first, so a grid initialised again keeps one handler of each.
                RemoveHandler .CustomDrawCell, AddressOf HandlerGridViewCustomDrawCell
                RemoveHandler .ColumnFilterChanged, AddressOf HandlerColumnFilterChanged
                RemoveHandler .EndSorting, AddressOf HandlerEndSorting
                RemoveHandler .CustomDrawColumnHeader, AddressOf HandlerGridViewCustomDrawColumnHeader
                RemoveHandler .RowStyle, AddressOf HandlerGridViewRowStyle
                RemoveHandler .CustomDrawFilterPanel, AddressOf HandlerCustomDrawFilterPanel
                AddHandler .CustomDrawCell, AddressOf HandlerGridViewCustomDrawCell
                AddHandler .ColumnFilterChanged, AddressOf HandlerColumnFilterChanged
                AddHandler .EndSorting, AddressOf HandlerEndSorting
                AddHandler .CustomDrawColumnHeader, AddressOf HandlerGridViewCustomDrawColumnHeader
                AddHandler .RowStyle, AddressOf HandlerGridViewRowStyle
                AddHandler .CustomDrawFilterPanel, AddressOf HandlerCustomDrawFilterPanel
                .EndUpdate()
            End With
        Catch ex As Exception
            ' The key is added to the report so a bad saved value can be traced to its grid.
            ExceptionMessage(ex, "RegistryKey = " & RegistryKey)
        End Try
    End Sub

    ''' <summary>
    ''' For the condensed grid: single cells are focused and selected, several of them when bit 1 of
    ''' OptionMask is set.
    ''' </summary>
    Public Sub XtraGridInitSingleCellInit(ByVal GridControl As GridControl, ByVal OptionMask As Integer)
        Try
            ' Cell selection is a GridView setting, so a card view returns here unchanged.
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then Exit Sub

            With LocalGridView
                ' Calling this after XtraGridInitGridView overrides its selection settings. It
                ' sets cell selection whatever the mask holds, and bit 1 alone decides
                ' MultiSelect.
                .OptionsSelection.MultiSelectMode = GridMultiSelectMode.CellSelect
                .OptionsSelection.MultiSelect = ((OptionMask And 1) <> 0)
                ' The focus frame surrounds the focused cell. This undoes a RowFocus set by bit
                ' 4096 of XtraGridInitGridView, so the order of the two calls matters.
                .FocusRectStyle = DrawFocusRectStyle.CellFocus
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the view's columns by those of GridInfo (caption, width, alignment, display format,
    ''' fixed band, header image; width 0 hides a column; none is editable) and binds a new, empty
    ''' DataTable with the same fields, keyed on UniqueIdFieldName so Rows.Find works.
    ''' </summary>
    Public Function XtraGridCreateFromGridInfo(ByVal GridControl As GridControl, ByVal GridInfo As clsGridDataInformation, ByVal GifImages As ImageList, ByVal UniqueIdFieldName As String) As DataTable
        ' The table is created before the Try, so the caller gets a DataTable in every case. It is
        ' empty and unbound when the grid has no column view, and it is the table built so far
        ' when an exception ends the build.
        Dim LocalDataTable As New DataTable
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then GoTo DoneNow

            ' Rec is reused for each field id; GetValuesFromFieldId overwrites its members and
            ' reports through GridInfoIndex whether the id has a column.
            Dim Rec As New GridDataRecord
            Dim GridInfoIndex As Integer
            With LocalColumnView
                .BeginUpdate()
                ' The old source is unbound before the columns are cleared, so the view is rebuilt
                ' with no data attached. The new table is bound only at the end, once its columns
                ' and key exist.
                GridControl.DataSource = Nothing
                .Columns.Clear()
                ' Columns are created in ascending field-id order, which becomes their order in
                ' both the table and the view. A negative GridInfoIndex marks an id with no
                ' column, so gaps in the range are skipped.
                For FieldId As Integer = GridInfo.MinFieldId To GridInfo.MaxFieldId
                    GridInfo.GetValuesFromFieldId(FieldId, Rec, GridInfoIndex)
                    If GridInfoIndex < 0 Then Continue For

                    ' A column whose xftType is not listed below is held as text.
                    Dim DataType As Type = GetType(String)
                    Select Case Rec.xftType
                        Case XftTypeEnum.xftInt32 : DataType = GetType(Integer)
                        Case XftTypeEnum.xftDate : DataType = GetType(Date)
                        Case XftTypeEnum.xftBoolean : DataType = GetType(Boolean)
                        Case XftTypeEnum.xftDouble : DataType = GetType(Double)
                        Case XftTypeEnum.xftUInt32 : DataType = GetType(UInteger)
                        Case XftTypeEnum.xftInt64 : DataType = GetType(Long)
                    End Select
                    ' The DataTable column and the grid column (AddField) share Rec.FieldName,
                    ' which is how the grid finds a cell's value. Field names must differ, as
                    ' Columns.Add rejects a second column of the same name.
                    LocalDataTable.Columns.Add(Rec.FieldName, DataType)

                    Dim LocalGridColumn As GridColumn = .Columns.AddField(Rec.FieldName)
                    With LocalGridColumn
                        .Caption = Rec.ColumnCaption
                        .OptionsColumn.AllowEdit = False
                        ' A DefaultWidth of 0 or less leaves the view's own width and hides the
                        ' column. For example, 80 gives a visible column 80 pixels wide, and 0
                        ' gives a hidden one.
                        If Rec.DefaultWidth > 0 Then .Width = Rec.DefaultWidth
                        .Visible = (Rec.DefaultWidth > 0)
                        If Rec.FixedLeftFlag Then .Fixed = FixedStyle.Left
                        ' Non-negative values index GifImages, which is attached to the view
                        ' below. The FieldWidthMatchMode values are folded to -1.
                        .ImageIndex = Math.Max(-1, Rec.GifIndex)
                        ' Left and any other alignment keep the view's default.
                        Select Case Rec.Alignment
                            Case HorizontalAlignment.Right : .AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                            Case HorizontalAlignment.Center : .AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                        End Select
                        ' A Date column gets FormatType.DateTime so FormatString is read as a date
                        ' pattern, e.g. "dd-MMM-yy". Other types use Custom with the string as
                        ' given.
                        If Not String.IsNullOrEmpty(Rec.DisplayFormat) Then
                            .DisplayFormat.FormatType = If(DataType Is GetType(Date), DevExpress.Utils.FormatType.DateTime, DevExpress.Utils.FormatType.Custom)
                            .DisplayFormat.FormatString = Rec.DisplayFormat
                        End If
                    End With
                Next FieldId

                ' The key is set only when UniqueIdFieldName is one of the fields. It makes
                ' Rows.Find usable, and the table then rejects a second row with the same or an
                ' empty id.
                If LocalDataTable.Columns.Contains(UniqueIdFieldName) Then
                    LocalDataTable.PrimaryKey = New DataColumn() {LocalDataTable.Columns(UniqueIdFieldName)}
                End If
                ' Header images are a GridView feature; a card view gets no image list.
                If TypeOf LocalColumnView Is GridView Then CType(LocalColumnView, GridView).Images = GifImages
                ' Binding comes last, after every column and the primary key exist.
                GridControl.DataSource = LocalDataTable
                .EndUpdate()
            End With
            ' Colours are applied after the build so the fixed-left columns just created get the
            ' ColorGridFixedColumns colours.
            XtraGridColorsUpdate(GridControl, 0)
        Catch ex As Exception
            ExceptionMessage(ex, "UniqueIdFieldName = " & UniqueIdFieldName)
        End Try
DoneNow:
        Return LocalDataTable
    End Function

    ''' <summary>
    ''' Empties Table and holds the grid until XtraGridPopulateAfter, so the rows added in between
    ''' are read once.
    ''' </summary>
    Public Sub XtraGridPopulateBefore(ByVal GridControl As GridControl, ByVal Table As DataTable)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
            ' BeginDataUpdate must be matched by EndDataUpdate in XtraGridPopulateAfter; until
            ' then the view does not react to the rows being cleared and added.
            If Not IsNothing(LocalColumnView) Then LocalColumnView.BeginDataUpdate()
            ' A Nothing table is allowed, and only the view is held.
            If Not IsNothing(Table) Then Table.Rows.Clear()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub XtraGridPopulateAfter(ByVal GridControl As GridControl, ByVal Table As DataTable)
        Try
            ' The comparison is by reference: a table already bound, such as the one from
            ' XtraGridCreateFromGridInfo, is not assigned again.
            If Not IsNothing(Table) AndAlso Not (GridControl.DataSource Is Table) Then GridControl.DataSource = Table
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
            ' EndDataUpdate releases the hold from XtraGridPopulateBefore, and the view reads the
            ' rows once.
            If Not IsNothing(LocalColumnView) Then LocalColumnView.EndDataUpdate()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the data source and every column.
    ''' </summary>
    Public Sub XtraGridClearAll(ByVal GridControl As GridControl)
        Try
            ' The source is detached before the columns go, so the view never shows columns being
            ' cleared against bound data.
            GridControl.DataSource = Nothing
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
            If Not IsNothing(LocalColumnView) Then LocalColumnView.Columns.Clear()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Rows of the bound DataTable, hidden ones included.
    ''' </summary>
    Public Function XtraGridDataTableRowCount(ByVal GridControl As GridControl) As Integer
        Try
            Dim Table As DataTable = TryCast(GridControl.DataSource, DataTable)
            ' A DataView source is counted through its underlying table, so its RowFilter has no
            ' effect: a table of 100 rows shown through a view of 10 gives 100.
            If IsNothing(Table) AndAlso TypeOf GridControl.DataSource Is DataView Then Table = CType(GridControl.DataSource, DataView).Table
            If Not IsNothing(Table) Then Return Table.Rows.Count
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Data rows the view shows (after filters).
    ''' </summary>
    Public Function XtraGridDataRowCount(ByVal GridControl As GridControl) As Integer
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
        If IsNothing(LocalColumnView) Then Return 0
        ' DataRowCount excludes group rows and filtered-out rows. The loops in this module use 0
        ' to DataRowCount - 1 as the data-row handles in view order.
        Return LocalColumnView.DataRowCount
    End Function

#End Region

#Region "Row handles and cell values"

    Private Function FocusedHandle(ByVal GridControl As GridControl) As Integer
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
        ' With no view, InvalidRowHandle is passed on to the cell readers instead of a real
        ' handle.
        If IsNothing(LocalColumnView) Then Return DevExpress.XtraGrid.GridControl.InvalidRowHandle
        Return LocalColumnView.FocusedRowHandle
    End Function

    ''' <summary>
    ''' RowHandles of the selected data rows (group rows left out), in the order the view gives them.
    ''' </summary>
    Private Function SelectedHandles(ByVal GridControl As GridControl) As Integer()
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
        If IsNothing(LocalColumnView) Then Return New Integer() {}
        ' IsDataRow drops group rows and any other non-data handle from the selection, so the
        ' counts and Nth lookups below count data rows only.
        Return LocalColumnView.GetSelectedRows().Where(Function(H) LocalColumnView.IsDataRow(H)).ToArray()
    End Function

    Private Function NthSelectedHandle(ByVal GridControl As GridControl, ByVal N As Integer) As Integer
        Dim RowHandles() As Integer = SelectedHandles(GridControl)
        ' N outside 0 to Length - 1 gives InvalidRowHandle. The Nth and first-selected readers
        ' then fall back to their defaults: -1, "", False or Date.MinValue.
        If N < 0 OrElse N >= RowHandles.Length Then Return DevExpress.XtraGrid.GridControl.InvalidRowHandle
        Return RowHandles(N)
    End Function

    Private Function CellValue(ByVal GridControl As GridControl, ByVal RowHandle As Integer, ByVal FieldName As String) As Object
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
        If IsNothing(LocalColumnView) Then Return Nothing
        Dim Value As Object = LocalColumnView.GetRowCellValue(RowHandle, FieldName)
        ' DBNull becomes Nothing, so an empty cell reads the same as a missing row: CellString
        ' returns "" and CellConverted returns the default.
        If IsDBNull(Value) Then Return Nothing
        Return Value
    End Function

    ''' <summary>
    ''' The cell's value made a T by Converter; DefaultValue for no row, an empty cell or an error.
    ''' </summary>
    Private Function CellConverted(Of T)(ByVal GridControl As GridControl, ByVal RowHandle As Integer, ByVal FieldName As String, ByVal Converter As Func(Of Object, T), ByVal DefaultValue As T) As T
        Try
            Dim Value As Object = CellValue(GridControl, RowHandle, FieldName)
            ' A Converter that throws is reported through ExceptionMessage with the field name,
            ' and then the default is returned.
            If Not IsNothing(Value) Then Return Converter(Value)
        Catch ex As Exception
            ExceptionMessage(ex, "FieldName = " & FieldName)
        End Try
        Return DefaultValue
    End Function

    ''' <summary>
    ''' Val reads the leading number of text.
    ''' </summary>
    Private Function CellInteger(ByVal GridControl As GridControl, ByVal RowHandle As Integer, ByVal FieldName As String, ByVal DefaultValue As Integer) As Integer
        ' Val reads the leading number of the value's text. "42abc" gives 42, while "abc" gives 0,
        ' not DefaultValue. Convert.ToInt32 rounds the Double to even, so 2.5 gives 2 and 3.5
        ' gives 4. A value beyond Int32 throws, and CellConverted turns that into DefaultValue.
        Return CellConverted(GridControl, RowHandle, FieldName, Function(V) Convert.ToInt32(Val(V)), DefaultValue)
    End Function

    Private Function CellString(ByVal GridControl As GridControl, ByVal RowHandle As Integer, ByVal FieldName As String) As String
        Dim Value As Object = CellValue(GridControl, RowHandle, FieldName)
        If IsNothing(Value) Then Return String.Empty
        ' ToString uses the current culture, so dates and decimals come out in the user's format.
        Return Value.ToString
    End Function

    Private Function CellBoolean(ByVal GridControl As GridControl, ByVal RowHandle As Integer, ByVal FieldName As String) As Boolean
        ' Convert.ToBoolean takes Booleans, the texts "True" and "False", and numbers (nonzero is
        ' True). Other text throws and so gives False through CellConverted.
        Return CellConverted(GridControl, RowHandle, FieldName, Function(V) Convert.ToBoolean(V), False)
    End Function

    Public Function XtraGridGetCellValueIntegerByRowHandle(ByVal GridControl As GridControl, ByVal RowHandle As Integer, ByVal FieldName As String) As Integer
        ' The row-handle and selected-row readers return -1 for a missing row or an empty cell.
        Return CellInteger(GridControl, RowHandle, FieldName, -1)
    End Function

    Public Function XtraGridGetCellValueStringByRowHandle(ByVal GridControl As GridControl, ByVal RowHandle As Integer, ByVal FieldName As String) As String
        Return CellString(GridControl, RowHandle, FieldName)
    End Function

    Public Function XtraGridGetCellValueBooleanByRowHandle(ByVal GridControl As GridControl, ByVal RowHandle As Integer, ByVal FieldName As String) As Boolean
        Return CellBoolean(GridControl, RowHandle, FieldName)
    End Function

    ''' <summary>
    ''' Unlike the other integer readers, this one defaults to 0 unless the caller passes a
    ''' DefaultValue, so -1 must be asked for explicitly.
    ''' </summary>
    Public Function XtraGridGetCellValueIntegerFromFocusedRow(ByVal GridControl As GridControl, ByVal FieldName As String, Optional ByVal DefaultValue As Integer = 0) As Integer
        Return CellInteger(GridControl, FocusedHandle(GridControl), FieldName, DefaultValue)
    End Function

    Public Function XtraGridGetCellValueStringFromFocusedRow(ByVal GridControl As GridControl, ByVal FieldName As String) As String
        Return CellString(GridControl, FocusedHandle(GridControl), FieldName)
    End Function

    Public Function XtraGridGetCellValueBooleanFromFocusedRow(ByVal GridControl As GridControl, ByVal FieldName As String) As Boolean
        Return CellBoolean(GridControl, FocusedHandle(GridControl), FieldName)
    End Function

    Public Function XtraGridGetCellValueIntegerFromFirstSelectedRow(ByVal GridControl As GridControl, ByVal FieldName As String) As Integer
        Return CellInteger(GridControl, NthSelectedHandle(GridControl, 0), FieldName, -1)
    End Function

    Public Function XtraGridGetCellValueStringFromFirstSelectedRow(ByVal GridControl As GridControl, ByVal FieldName As String) As String
        Return CellString(GridControl, NthSelectedHandle(GridControl, 0), FieldName)
    End Function

    ''' <summary>
    ''' Date.MinValue when nothing is selected or the cell is empty.
    ''' </summary>
    Public Function XtraGridGetCellValueDateFromFirstSelectedRow(ByVal GridControl As GridControl, ByVal FieldName As String) As Date
        ' Text is parsed by Convert.ToDateTime in the current culture, and an unreadable text
        ' gives Date.MinValue.
        Return CellConverted(GridControl, NthSelectedHandle(GridControl, 0), FieldName, Function(V) Convert.ToDateTime(V), Date.MinValue)
    End Function

    ''' <summary>
    ''' N counts the selected rows from 0.
    ''' </summary>
    Public Function XtraGridGetCellValueIntegerFromNthSelectedRow(ByVal GridControl As GridControl, ByVal N As Integer, ByVal FieldName As String) As Integer
        ' With three rows selected, N = 2 reads the last one and N = 3 gives -1. The order is that
        ' of GetSelectedRows.
        Return CellInteger(GridControl, NthSelectedHandle(GridControl, N), FieldName, -1)
    End Function

    Public Function XtraGridGetCellValueStringFromNthSelectedRow(ByVal GridControl As GridControl, ByVal N As Integer, ByVal FieldName As String) As String
        Return CellString(GridControl, NthSelectedHandle(GridControl, N), FieldName)
    End Function

    ''' <summary>
    ''' The unique ids return -1 when there is no such row.
    ''' </summary>
    Public Function XtraGridGetUniqueIdOfFocusedRow(ByVal GridControl As GridControl) As Integer
        ' A focused group row or empty id cell also gives -1, as no data row supplies an id.
        Return CellInteger(GridControl, FocusedHandle(GridControl), GLOBAL_FIELDNAME_ID, -1)
    End Function

    Public Function XtraGridGetUniqueIdOfFirstSelectedRow(ByVal GridControl As GridControl) As Integer
        Return CellInteger(GridControl, NthSelectedHandle(GridControl, 0), GLOBAL_FIELDNAME_ID, -1)
    End Function

    Public Function XtraGridGetUniqueIdOfOnlySelectedRow(ByVal GridControl As GridControl) As Integer
        ' Two or more selected rows give -1 even though each has an id.
        Return CellInteger(GridControl, XtraGridGetRowHandleOfOnlySelectedRow(GridControl), GLOBAL_FIELDNAME_ID, -1)
    End Function

    ''' <summary>
    ''' GridControl.InvalidRowHandle unless exactly one row is selected.
    ''' </summary>
    Public Function XtraGridGetRowHandleOfOnlySelectedRow(ByVal GridControl As GridControl) As Integer
        Dim RowHandles() As Integer = SelectedHandles(GridControl)
        ' Exactly one selected data row is required; zero or two both give InvalidRowHandle.
        If RowHandles.Length <> 1 Then Return DevExpress.XtraGrid.GridControl.InvalidRowHandle
        Return RowHandles(0)
    End Function

    ''' <summary>
    ''' Like XtraGridGetArrayUniqueIdByCellValue*: index 0 holds -1, the values of FieldName in the
    ''' selected rows follow from index 1.
    ''' </summary>
    Public Function XtraGridGetSelectedArrayUniqueId(ByVal GridControl As GridControl, ByVal FieldName As String) As Integer()
        ' The leading -1 makes the ids start at index 1. Selected rows with ids 7 and 9 give {-1,
        ' 7, 9}, and no selection gives {-1}. A row with an empty cell adds -1.
        Dim Ids As New List(Of Integer) From {-1}
        Try
            For Each H As Integer In SelectedHandles(GridControl)
                Ids.Add(CellInteger(GridControl, H, FieldName, -1))
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "FieldName = " & FieldName)
        End Try
        Return Ids.ToArray()
    End Function

    ''' <summary>
    ''' Index 0 holds -1 and the values of FieldName follow: of the rows the view shows, in view
    ''' order, when bit 1 of OptionMask is set, otherwise of every row of the data source.
    ''' </summary>
    Public Function XtraGridGetArrayUniqueId(ByVal GridControl As GridControl, ByVal OptionMask As Integer, ByVal FieldName As String) As Integer()
        Dim Ids As New List(Of Integer) From {-1}
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            ' With no view the result is {-1}.
            If IsNothing(LocalColumnView) Then GoTo DoneNow
            With LocalColumnView
                If (OptionMask And 1) <> 0 Then
                    ' View handles follow the current sort and filter, and a row with an empty
                    ' cell adds -1.
                    For H As Integer = 0 To .DataRowCount - 1
                        Ids.Add(CellInteger(GridControl, H, FieldName, -1))
                    Next
                Else
                    ' This branch reads the table itself, so rows hidden by the view's filters are
                    ' included.
                    Dim Source As DataTable = TryCast(GridControl.DataSource, DataTable)
                    If IsNothing(Source) AndAlso TypeOf GridControl.DataSource Is DataView Then Source = CType(GridControl.DataSource, DataView).Table
                    ' A source that is neither a DataTable nor a DataView yields {-1}.
                    If IsNothing(Source) Then GoTo DoneNow
                    For Each Row As DataRow In Source.Select()
                        ' Unlike the view branch, an empty cell here adds nothing, so the two
                        ' branches can return arrays of different lengths. A FieldName the table
                        ' lacks throws at the first row; the Catch reports it and the array keeps
                        ' only the leading -1.
                        If Not IsDBNull(Row(FieldName)) Then Ids.Add(Convert.ToInt32(Val(Row(FieldName))))
                    Next
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "FieldName = " & FieldName)
        End Try
DoneNow:
        Return Ids.ToArray()
    End Function

    ''' <summary>
    ''' Columns also holds hidden columns, so their texts are included, as in XtraGridGetRowHeaderText.
    ''' </summary>
    Public Function XtraGridGetRowDataDelimited(ByVal GridControl As GridControl, ByVal RowHandle As Integer, ByVal Delimiter As String, ByVal OptionMask As Integer) As String
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
            If Not IsNothing(LocalColumnView) Then
                ' Display texts are the formatted values, so DisplayFormat applies. They follow
                ' the Columns collection order, not the on-screen order. Columns a, b, c with a
                ' tab delimiter give "a<tab>b<tab>c".
                Return String.Join(Delimiter, LocalColumnView.Columns.Select(Function(C) LocalColumnView.GetRowCellDisplayText(RowHandle, C)))
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return String.Empty
    End Function

#End Region

#Region "Selection and focus"

    Public Function XtraGridSelectedCount(ByVal GridControl As GridControl) As Integer
        ' Group rows are not counted, through SelectedHandles.
        Return SelectedHandles(GridControl).Length
    End Function

    Public Function XtraGridNothingIsSelected(ByVal GridControl As GridControl) As Boolean
        Return XtraGridSelectedCount(GridControl) = 0
    End Function

    Public Function XtraGridFocusedRowIsSelected(ByVal GridControl As GridControl) As Boolean
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
        If IsNothing(LocalColumnView) Then Return False
        ' A focused group row is checked like any other handle, so a selected group row counts
        ' here.
        Return LocalColumnView.IsRowSelected(LocalColumnView.FocusedRowHandle)
    End Function

    ''' <summary>
    ''' Focuses RowHandles(0) and selects all RowHandles. Bit 1 of OptionMask: they become the only
    ''' selected rows; otherwise they are added to the selection (of a multi-select grid).
    ''' </summary>
    Private Sub SelectHandles(ByVal GridControl As GridControl, ByVal RowHandles As List(Of Integer), ByVal OptionMask As Integer)
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
        If IsNothing(LocalColumnView) Then Exit Sub

        With LocalColumnView
            ' BeginSelection and EndSelection turn the clear, focus and select steps into one
            ' selection change. Finally makes sure EndSelection runs even when a step throws.
            .BeginSelection()
            Try
                Dim LocalGridView As GridView = TryCast(LocalColumnView, GridView)
                ' Previous is captured before the focus change below, since that change leaves
                ' only the focused row selected. Selected rows 2 and 5 plus added row 8 give
                ' Previous {2, 5}; focusing 8 resets the selection to {8}, and the loop selects 2,
                ' 5 and 8.
                Dim Previous() As Integer = New Integer() {}
                If (OptionMask And 1) <> 0 Then
                    .ClearSelection()
                ElseIf Not IsNothing(LocalGridView) AndAlso LocalGridView.OptionsSelection.MultiSelect Then
                    Previous = .GetSelectedRows()
                End If
                ' An empty list leaves the focus alone. With bit 1 it still clears the selection,
                ' so nothing ends up selected.
                If RowHandles.Count > 0 Then
                    ' Focusing a row in code leaves it the only one selected.
                    .FocusedRowHandle = RowHandles(0)
                    For Each H As Integer In Previous.Concat(RowHandles)
                        .SelectRow(H)
                    Next
                End If
            Finally
                .EndSelection()
            End Try
            ' Scrolling waits until the selection has ended; XtraGridFocusedRowMakeVisible only
            ' scrolls a GridView.
            If RowHandles.Count > 0 Then XtraGridFocusedRowMakeVisible(GridControl)
        End With
    End Sub

    ''' <summary>
    ''' Selects and focuses the row whose FieldName equals Value. OptionMask bit 1: it becomes the
    ''' only selected row (otherwise it is added); bit 2: with no such row the first row is chosen.
    ''' </summary>
    Public Sub XtraGridSelectByFieldAndValue(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal Value As Object, ByVal OptionMask As Integer)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            With LocalColumnView
                ' LocateByValue gives the handle of the first row whose FieldName equals Value.
                ' When none matches, the handle is not a data row, which is what the IsDataRow
                ' check tests.
                Dim H As Integer = .LocateByValue(FieldName, Value)
                If Not .IsDataRow(H) Then
                    ' The fallback needs bit 2 and at least one row: an empty grid, or bit 2
                    ' clear, leaves the selection as it was.
                    If (OptionMask And 2) = 0 OrElse .DataRowCount = 0 Then Exit Sub
                    H = 0
                    ' The fallback forces bit 1, so row 0 becomes the sole selection. For example,
                    ' OptionMask 2 with an unknown id on a 10-row grid becomes mask 3 on row 0.
                    OptionMask = OptionMask Or 1
                End If
                SelectHandles(GridControl, New List(Of Integer) From {H}, OptionMask)
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "FieldName = " & FieldName)
        End Try
    End Sub

    ''' <summary>
    ''' XtraGridSelectByFieldAndValue on the ID column; OptionMask may also be an XtraJm value.
    ''' </summary>
    Public Sub XtraGridSelectByUniqueId(ByVal GridControl As GridControl, ByVal UniqueId As Integer, ByVal OptionMask As Integer)
        ' The Integer id is compared with the ID column's values, and the first matching row is
        ' taken.
        XtraGridSelectByFieldAndValue(GridControl, GLOBAL_FIELDNAME_ID, UniqueId, OptionMask)
    End Sub

    ''' <summary>
    ''' Selects the rows of Ids(LowIndex) onwards, NIds of them (-1: to the end of the array); the
    ''' first one found is focused. OptionMask bit 1: they become the only selected rows.
    ''' </summary>
    Public Sub XtraGridSelectByArrayUniqueId(ByVal GridControl As GridControl, ByVal Ids() As Integer, ByVal LowIndex As Integer, ByVal OptionMask As Integer, ByVal NIds As Integer)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) OrElse IsNothing(Ids) Then Exit Sub

            ' With Ids of length 10 and LowIndex 1, NIds 3 gives Min(9, 3) = 3, so indexes 1 to 3.
            ' NIds -1 gives 9, and NIds 0 gives HighIndex 0, below LowIndex, so nothing runs.
            ' LowIndex 1 fits the arrays above that keep -1 at index 0.
            Dim HighIndex As Integer = If(NIds < 0, Ids.Length - 1, Math.Min(Ids.Length - 1, LowIndex + NIds - 1))
            Dim RowHandles As New List(Of Integer)
            For I As Integer = LowIndex To HighIndex
                Dim H As Integer = LocalColumnView.LocateByValue(GLOBAL_FIELDNAME_ID, Ids(I))
                ' Ids not in the grid are skipped silently. RowHandles keeps the order of Ids, so
                ' the first id found is the one SelectHandles focuses.
                If LocalColumnView.IsDataRow(H) Then RowHandles.Add(H)
            Next
            SelectHandles(GridControl, RowHandles, OptionMask)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Selects the rows whose id lies from FirstId to LastId; OptionMask as in
    ''' XtraGridSelectByArrayUniqueId.
    ''' </summary>
    Public Sub XtraGridSelectByRangeUniqueId(ByVal GridControl As GridControl, ByVal FirstId As Integer, ByVal LastId As Integer, ByVal OptionMask As Integer)
        Try
            Dim RowHandles As New List(Of Integer)
            ' The scan runs over the shown data rows in view order, so rows filtered out are never
            ' selected and the first match in view order gets the focus.
            For H As Integer = 0 To XtraGridDataRowCount(GridControl) - 1
                Dim Id As Integer = CellInteger(GridControl, H, GLOBAL_FIELDNAME_ID, -1)
                ' Both ends are inclusive: 10 to 12 matches ids 10, 11 and 12. FirstId above
                ' LastId matches nothing, which with bit 1 still clears the selection. An empty id
                ' reads -1 and matches only a range containing -1.
                If Id >= FirstId AndAlso Id <= LastId Then RowHandles.Add(H)
            Next
            SelectHandles(GridControl, RowHandles, OptionMask)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub XtraGridSelectByFocusedRow(ByVal GridControl As GridControl)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
            ' SelectRow adds the focused row to whatever is selected and changes nothing else.
            If Not IsNothing(LocalColumnView) Then LocalColumnView.SelectRow(LocalColumnView.FocusedRowHandle)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' With nothing selected, the focused data row is selected, or else the first row.
    ''' </summary>
    Public Sub XtraGridSelectNodeIfNoneSelected(ByVal GridControl As GridControl)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) OrElse Not XtraGridNothingIsSelected(GridControl) Then Exit Sub

            With LocalColumnView
                ' A focused group row is not a data row, so the code falls through to row 0
                ' instead.
                If .IsDataRow(.FocusedRowHandle) Then
                    .SelectRow(.FocusedRowHandle)
                ElseIf .DataRowCount > 0 Then
                    ' The focus moves to row 0 first, because focusing resets the selection;
                    ' selecting afterwards leaves row 0 both focused and selected.
                    .FocusedRowHandle = 0
                    .SelectRow(0)
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub XtraGridSelectAll(ByVal GridControl As GridControl)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
            ' SelectAll uses the view's own selection rules, so on a single-select grid it may
            ' select less than every row.
            If Not IsNothing(LocalColumnView) Then LocalColumnView.SelectAll()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub XtraGridSelectNone(ByVal GridControl As GridControl)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
            If Not IsNothing(LocalColumnView) Then LocalColumnView.ClearSelection()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub XtraGridSelectInvert(ByVal GridControl As GridControl)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            With LocalColumnView
                .BeginSelection()
                ' Only data-row handles 0 to DataRowCount - 1 are flipped, so group rows keep
                ' their state. With rows 0 to 3 and {1, 2} selected, the result is {0, 3}. The
                ' Begin/EndSelection pair makes this one change.
                For H As Integer = 0 To .DataRowCount - 1
                    If .IsRowSelected(H) Then .UnselectRow(H) Else .SelectRow(H)
                Next
                .EndSelection()
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Focuses the row with the id, leaving it the only selected one. An unknown id changes nothing.
    ''' </summary>
    Public Sub XtraGridSetRowFocusByUniqueId(ByVal GridControl As GridControl, ByVal UniqueId As Integer)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            Dim H As Integer = LocalColumnView.LocateByValue(GLOBAL_FIELDNAME_ID, UniqueId)
            ' Unlike the select helpers, this does not call XtraGridFocusedRowMakeVisible
            ' afterwards.
            If LocalColumnView.IsDataRow(H) Then LocalColumnView.FocusedRowHandle = H
        Catch ex As Exception
            ExceptionMessage(ex, "UniqueId = " & UniqueId)
        End Try
    End Sub

    Public Sub XtraGridFocusedRowMakeVisible(ByVal GridControl As GridControl)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
            ' Card views are skipped, as MakeRowVisible is used here on GridView only.
            If Not IsNothing(LocalGridView) Then LocalGridView.MakeRowVisible(LocalGridView.FocusedRowHandle)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub XtraGridSelectedRowMakeVisible(ByVal GridControl As GridControl)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
            ' The row scrolled to is the first in GetSelectedRows order, not necessarily the top
            ' one on screen.
            If Not IsNothing(LocalGridView) AndAlso XtraGridSelectedCount(GridControl) > 0 Then LocalGridView.MakeRowVisible(NthSelectedHandle(GridControl, 0))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The id of the row to select once the selected rows are deleted: the first row below the
    ''' first selected one that is not selected, else the nearest one above it; -1 if none is left.
    ''' </summary>
    Public Function XtraGridUniqueIdAfterDelete(ByVal GridControl As GridControl) As Integer
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then GoTo DoneNow

            With LocalColumnView
                Dim RowHandles() As Integer = SelectedHandles(GridControl)
                If RowHandles.Length = 0 Then GoTo DoneNow
                ' Min picks the first selected row in view order, whatever order the rows were
                ' selected in.
                Dim First As Integer = RowHandles.Min()
                For H As Integer = First + 1 To .DataRowCount - 1
                    ' For example, rows 0 to 5 with 2 and 3 selected give First = 2; row 3 is
                    ' skipped and row 4's id is returned. With 4 and 5 selected the downward scan
                    ' finds nothing, and the upward scan returns row 3. With every row selected
                    ' the result is -1.
                    If Not .IsRowSelected(H) Then Return CellInteger(GridControl, H, GLOBAL_FIELDNAME_ID, -1)
                Next
                For H As Integer = First - 1 To 0 Step -1
                    If Not .IsRowSelected(H) Then Return CellInteger(GridControl, H, GLOBAL_FIELDNAME_ID, -1)
                Next
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
DoneNow:
        Return -1
    End Function

    ''' <summary>
    ''' Whether the first selected row can move up or down among the rows shown.
    ''' </summary>
    Public Sub XtraGridCanNavigate(ByVal GridControl As GridControl, ByRef CanMoveUp As Boolean, ByRef CanMoveDown As Boolean)
        CanMoveUp = False
        CanMoveDown = False
        Try
            Dim H As Integer = NthSelectedHandle(GridControl, 0)
            ' A negative handle means no data row is selected, and both flags stay False.
            If H < 0 Then Exit Sub
            ' With 5 shown rows, handle 0 gives up False and down True; handle 4 gives up True and
            ' down False.
            CanMoveUp = H > 0
            CanMoveDown = H < XtraGridDataRowCount(GridControl) - 1
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' True when the pointer is over a data row (not a header, group, filter or empty area), so a
    ''' double click or right click there means that row.
    ''' </summary>
    Public Function XtraGridDoubleClickOkay(ByVal GridControl As GridControl) As Boolean
        Try
            ' The pointer is read at call time in screen coordinates and converted to grid
            ' coordinates. Called from a mouse handler, it is where the click was, and no event
            ' arguments are needed.
            Dim MousePos As System.Drawing.Point = GridControl.PointToClient(Control.MousePosition)
            If XtraGridIsCardView(GridControl) Then
                Dim CardHI As DevExpress.XtraGrid.Views.Card.ViewInfo.CardHitInfo = XtraGridViewGetCardView(GridControl).CalcHitInfo(MousePos)
                ' On a card, a non-negative RowHandle marks a data card.
                Return CardHI.InCard AndAlso CardHI.RowHandle >= 0
            End If
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
            If IsNothing(LocalGridView) Then Return False
            Dim GridHI As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = LocalGridView.CalcHitInfo(MousePos)
            ' InRow alone would also be True on group rows, so IsDataRow narrows it to data rows.
            Return GridHI.InRow AndAlso LocalGridView.IsDataRow(GridHI.RowHandle)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' RowIndex gets the top row shown and ColumnIndex the place of the focused column.
    ''' </summary>
    Public Sub XtraGridPositionSave(ByVal GridControl As GridControl, ByRef RowIndex As Integer, ByRef ColumnIndex As Integer, ByVal OptionMask As Integer)
        ' These defaults are returned when the grid has no grid view.
        RowIndex = 0
        ColumnIndex = -1
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then Exit Sub

            RowIndex = LocalGridView.TopRowIndex
            ' The saved index is a VisibleIndex. XtraGridPositionRestore takes only RowIndex, so
            ' this module does not restore the focused column.
            If Not IsNothing(LocalGridView.FocusedColumn) Then ColumnIndex = LocalGridView.FocusedColumn.VisibleIndex
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub XtraGridPositionRestore(ByVal GridControl As GridControl, ByVal RowIndex As Integer, ByVal OptionMask As Integer)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
            ' Only the scroll position comes back; the focus and selection are left as they are.
            ' OptionMask is not read.
            If Not IsNothing(LocalGridView) Then LocalGridView.TopRowIndex = RowIndex
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

#End Region

#Region "Columns"

    Private Function ColumnByFieldName(ByVal GridControl As GridControl, ByVal FieldName As String) As GridColumn
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
        If IsNothing(LocalColumnView) Then Return Nothing
        ' Callers treat a Nothing result as an unknown field name or a grid without a view.
        Return LocalColumnView.Columns(FieldName)
    End Function

    Public Function XtraGridColumnIsVisible(ByVal GridControl As GridControl, ByVal FieldName As String) As Boolean
        Dim LocalGridColumn As GridColumn = ColumnByFieldName(GridControl, FieldName)
        ' An unknown field gives False rather than an error.
        Return Not IsNothing(LocalGridColumn) AndAlso LocalGridColumn.Visible
    End Function

    Public Sub XtraGridColumnVisiblePut(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal Visible As Boolean)
        Try
            ' When ColumnByFieldName gives Nothing, the assignment throws and the Catch reports
            ' the field name. The Put helpers below rely on this instead of a check.
            ColumnByFieldName(GridControl, FieldName).Visible = Visible
        Catch ex As Exception
            ExceptionMessage(ex, "FieldName = " & FieldName)
        End Try
    End Sub

    ''' <summary>
    ''' -1 for an unknown field.
    ''' </summary>
    Public Function XtraGridColumnWidthGet(ByVal GridControl As GridControl, ByVal FieldName As String) As Integer
        Dim LocalGridColumn As GridColumn = ColumnByFieldName(GridControl, FieldName)
        ' -1 is returned for an unknown field.
        If IsNothing(LocalGridColumn) Then Return -1
        Return LocalGridColumn.Width
    End Function

    Public Sub XtraGridColumnWidthPut(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal Width As Integer)
        Try
            ' A Nothing column throws here, and the Catch reports the field name.
            ColumnByFieldName(GridControl, FieldName).Width = Width
        Catch ex As Exception
            ExceptionMessage(ex, "FieldName = " & FieldName)
        End Try
    End Sub

    Public Sub XtraGridColumnEditablePut(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal Editable As Boolean)
        Try
            With ColumnByFieldName(GridControl, FieldName).OptionsColumn
                ' AllowEdit and ReadOnly are set together, so an editable column can take input
                ' and a non-editable one neither opens an editor nor accepts changes.
                .AllowEdit = Editable
                .ReadOnly = Not Editable
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "FieldName = " & FieldName)
        End Try
    End Sub

    Public Sub XtraGridColumnSetGifIndex(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal GifIndex As Integer)
        Try
            ' A Nothing column throws here, and the Catch reports the field name.
            ColumnByFieldName(GridControl, FieldName).ImageIndex = GifIndex
        Catch ex As Exception
            ExceptionMessage(ex, "FieldName = " & FieldName)
        End Try
    End Sub

    ''' <summary>
    ''' Narrows wider columns to MaxWidth, and best fit keeps them within it from now on.
    ''' </summary>
    Public Sub XtraGridColumnsMaxWidth(ByVal GridControl As GridControl, ByVal MaxWidth As Integer)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            For Each LocalGridColumn As GridColumn In LocalColumnView.Columns
                ' With MaxWidth 200, a column 350 wide becomes 200 and one 120 wide keeps its
                ' width but is capped from now on.
                LocalGridColumn.MaxWidth = MaxWidth
                If LocalGridColumn.Width > MaxWidth Then LocalGridColumn.Width = MaxWidth
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The field name of the column at ColumnHandle; empty past the last column.
    ''' </summary>
    Public Function XtraGridDbFieldToFieldNameByColumnHandle(ByVal GridControl As GridControl, ByVal ColumnHandle As Integer) As String
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
        ' ColumnHandle indexes the Columns collection in creation order, not VisibleIndex, so
        ' hidden columns take up handles too. With 5 columns, handle 5 gives "".
        If IsNothing(LocalColumnView) OrElse ColumnHandle < 0 OrElse ColumnHandle >= LocalColumnView.Columns.Count Then Return String.Empty
        Return LocalColumnView.Columns(ColumnHandle).FieldName
    End Function

    Public Function XtraGridGetColumnCaptionByColumnHandle(ByVal GridControl As GridControl, ByVal ColumnHandle As Integer) As String
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
        If IsNothing(LocalColumnView) OrElse ColumnHandle < 0 OrElse ColumnHandle >= LocalColumnView.Columns.Count Then Return String.Empty
        ' Range checks like those of the field name variant give "" outside the collection.
        Return LocalColumnView.Columns(ColumnHandle).GetCaption()
    End Function

    Public Sub XtraGridApplyBestFitAllColumns(ByVal GridControl As GridControl)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
            ' BestFitColumns applies only to GridView, so a card view is left alone.
            If Not IsNothing(LocalGridView) Then LocalGridView.BestFitColumns()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub XtraGridApplyBestFitByFieldName(ByVal GridControl As GridControl, ByVal FieldName As String)
        Try
            Dim LocalGridColumn As GridColumn = ColumnByFieldName(GridControl, FieldName)
            ' An unknown field leaves the widths untouched.
            If Not IsNothing(LocalGridColumn) Then LocalGridColumn.BestFit()
        Catch ex As Exception
            ExceptionMessage(ex, "FieldName = " & FieldName)
        End Try
    End Sub

    ''' <summary>
    ''' For each FieldNames(I) known to the grid: band Bands(I), width Widths(I) (0 or less hides
    ''' the column); the shown columns are ordered by Positions(I). OptionMask is not read.
    ''' </summary>
    Public Sub XtraGridColumnsRestore2(ByVal GridControl As GridControl, ByVal FieldNames() As String, ByVal Bands() As EnumXtragridBand, ByVal Positions() As Integer, ByVal Widths() As Integer, ByVal OptionMask As Integer)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            ' Keys are Positions(I) * 1000 + I, so ties keep their FieldNames order. Fields A, B
            ' and C with positions 2, 0 and 2 give keys 2000, 1 and 2002, hence the order B, A, C.
            ' The scheme assumes fewer than 1000 fields; a repeated key throws, and the Catch ends
            ' the restore.
            Dim Shown As New SortedList(Of Integer, GridColumn)
            LocalColumnView.BeginUpdate()
            ' FieldNames sets the length of the loop; Bands, Positions and Widths must be at least
            ' as long.
            For I As Integer = 0 To FieldNames.Length - 1
                If String.IsNullOrEmpty(FieldNames(I)) Then Continue For
                Dim LocalGridColumn As GridColumn = LocalColumnView.Columns(FieldNames(I))
                ' Names the grid does not know are skipped, so a layout saved for other columns
                ' still restores those that match. Columns not named keep their state.
                If IsNothing(LocalGridColumn) Then Continue For
                LocalGridColumn.Fixed = If(Bands(I) = EnumXtragridBand.FixedLeft, FixedStyle.Left, FixedStyle.None)
                If Widths(I) > 0 Then
                    LocalGridColumn.Width = Widths(I)
                    ' Equal positions keep their order in FieldNames.
                    Shown.Add(Positions(I) * 1000 + I, LocalGridColumn)
                Else
                    LocalGridColumn.Visible = False
                End If
            Next
            For K As Integer = 0 To Shown.Count - 1
                ' VisibleIndex is given in key order, so the shown columns become 0 to Count - 1
                ' and gaps in the saved positions close up. A VisibleIndex of 0 or more also makes
                ' a previously hidden column visible.
                Shown.Values(K).VisibleIndex = K
            Next
            LocalColumnView.EndUpdate()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The column layout as text: FieldName,VisibleIndex,Width,Fixed for each column, joined by |.
    ''' </summary>
    Private Function ColumnsLayoutGet(ByVal GridControl As GridControl) As String
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
        If IsNothing(LocalColumnView) Then Return String.Empty
        ' Hidden columns have VisibleIndex -1, e.g. "Name,0,120,1|Id,-1,75,0". For
        ' ColumnsLayoutPut to read the layout back, field names must contain neither a comma nor a
        ' bar.
        Return String.Join("|", LocalColumnView.Columns.Select(Function(C) C.FieldName & "," & C.VisibleIndex & "," & C.Width & "," & If(C.Fixed = FixedStyle.Left, 1, 0)))
    End Function

    Private Sub ColumnsLayoutPut(ByVal GridControl As GridControl, ByVal Layout As String)
        ' An empty layout, such as nothing saved in the registry, leaves the columns as they are.
        If String.IsNullOrEmpty(Layout) Then Exit Sub
        Dim Items() As String = Layout.Split("|"c)
        Dim FieldNames(Items.Length - 1) As String
        Dim Bands(Items.Length - 1) As EnumXtragridBand
        Dim Positions(Items.Length - 1), Widths(Items.Length - 1) As Integer
        For I As Integer = 0 To Items.Length - 1
            Dim Tok() As String = Items(I).Split(","c)
            ' An item with fewer than four parts leaves FieldNames(I) as Nothing, which
            ' XtraGridColumnsRestore2 skips; parts beyond the fourth are ignored.
            If Tok.Length < 4 Then Continue For
            FieldNames(I) = Tok(0)
            ' ValInt32 reads the position text as an integer.
            Positions(I) = ValInt32(Tok(1))
            ' A hidden column (VisibleIndex -1) stays hidden.
            Widths(I) = If(Positions(I) < 0, 0, ValInt32(Tok(2)))
            ' Only "1" means fixed left; any other text unpins the column.
            Bands(I) = If(Tok(3) = "1", EnumXtragridBand.FixedLeft, EnumXtragridBand.Normal)
        Next
        ' "Id,-1,75,0|Name,0,120,1" hides Id (its width is set to 0) and shows Name first, 120
        ' wide and fixed left.
        XtraGridColumnsRestore2(GridControl, FieldNames, Bands, Positions, Widths, 0)
    End Sub

    ''' <summary>
    ''' Keeps the column layout in memory under Key, for XtraGridInternalColumnsRestore.
    ''' </summary>
    Public Sub XtraGridInternalColumnsSave(ByVal Key As String, ByVal GridControl As GridControl)
        Try
            ' A second save under the same key replaces the first. The layouts live only in memory
            ' until the program ends, and keys are shared by every grid.
            InternalColumns(Key) = ColumnsLayoutGet(GridControl)
        Catch ex As Exception
            ExceptionMessage(ex, "Key = " & Key)
        End Try
    End Sub

    Public Sub XtraGridInternalColumnsRestore(ByVal Key As String, ByVal GridControl As GridControl)
        Try
            ' An unknown key changes nothing.
            If InternalColumns.ContainsKey(Key) Then ColumnsLayoutPut(GridControl, InternalColumns(Key))
        Catch ex As Exception
            ExceptionMessage(ex, "Key = " & Key)
        End Try
    End Sub

#End Region

#Region "Sort, group and filter"

    Public Sub XtraGridSortByColumn(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal Order As XtraGridSort, ByVal ClearOtherSortsFlag As Boolean)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            ' An unknown field returns before anything is cleared, so the existing sort stays even
            ' with ClearOtherSortsFlag.
            If IsNothing(LocalColumnView) OrElse IsNothing(LocalColumnView.Columns(FieldName)) Then Exit Sub

            With LocalColumnView
                ' BeginSort and EndSort make the clear and the new order one re-sort. Without the
                ' clear flag, the columns already sorted keep their order.
                .BeginSort()
                If ClearOtherSortsFlag Then .ClearSorting()
                .Columns(FieldName).SortOrder = If(Order = XtraGridSort.Descending, DevExpress.Data.ColumnSortOrder.Descending, DevExpress.Data.ColumnSortOrder.Ascending)
                .EndSort()
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "FieldName = " & FieldName)
        End Try
    End Sub

    ''' <summary>
    ''' Groups the rows by this column only.
    ''' </summary>
    Public Sub XtraGridGroupByFieldName(ByVal GridControl As GridControl, ByVal FieldName As String)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) OrElse IsNothing(LocalGridView.Columns(FieldName)) Then Exit Sub

            LocalGridView.BeginUpdate()
            ' ClearGrouping first, then GroupIndex 0, leaves a single grouping level on FieldName.
            LocalGridView.ClearGrouping()
            LocalGridView.Columns(FieldName).GroupIndex = 0
            LocalGridView.EndUpdate()
        Catch ex As Exception
            ExceptionMessage(ex, "FieldName = " & FieldName)
        End Try
    End Sub

    Public Sub XtraGridGroupClear(ByVal GridControl As GridControl)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
            If Not IsNothing(LocalGridView) Then LocalGridView.ClearGrouping()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Function XtraGridIsGrouped(ByVal GridControl As GridControl) As Boolean
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        ' A card view, or no view at all, counts as not grouped.
        Return Not IsNothing(LocalGridView) AndAlso LocalGridView.GroupCount > 0
    End Function

    Public Sub XtraGridGroupsExpandAll(ByVal GridControl As GridControl)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
            If Not IsNothing(LocalGridView) Then LocalGridView.ExpandAllGroups()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub XtraGridGroupsCollapseAll(ByVal GridControl As GridControl)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
            If Not IsNothing(LocalGridView) Then LocalGridView.CollapseAllGroups()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Column filters and the auto-filter row; the find panel's text too when AlsoFindPanelFlag.
    ''' </summary>
    Public Sub XtraGridFiltersClear(ByVal GridControl As GridControl, ByVal AlsoFindPanelFlag As Boolean)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            LocalColumnView.ClearColumnsFilter()
            ' An empty find text clears the find panel's search while the panel stays as it is.
            If AlsoFindPanelFlag Then LocalColumnView.ApplyFindFilter(String.Empty)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Function XtraGridIsFiltered(ByVal GridControl As GridControl) As Boolean
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
        ' Either a column filter (ActiveFilter) or find-panel text counts as filtered.
        Return Not IsNothing(LocalColumnView) AndAlso (LocalColumnView.ActiveFilter.Count > 0 OrElse LocalColumnView.FindFilterText.Length > 0)
    End Function

    Public Sub XtraGridFilterEditorShow(ByVal GridControl As GridControl)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
            ' The filter editor opens on the focused column, which may be Nothing when no column
            ' has the focus.
            If Not IsNothing(LocalColumnView) Then LocalColumnView.ShowFilterEditor(LocalColumnView.FocusedColumn)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Function XtraGridFindPanelIsVisible(ByVal GridControl As GridControl) As Boolean
        Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl)
        Return Not IsNothing(LocalColumnView) AndAlso LocalColumnView.IsFindPanelVisible
    End Function

    Public Sub XtraGridFindPanelVisiblePut(ByVal GridControl As GridControl, ByVal Visible As Boolean)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            ' These calls are used instead of an option, and ViewOptionsPut calls this only when
            ' the state must change.
            If Visible Then LocalColumnView.ShowFindPanel() Else LocalColumnView.HideFindPanel()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the find panel and searches for Text at once.
    ''' </summary>
    Public Sub XtraGridFindPanelTextPut(ByVal GridControl As GridControl, ByVal Text As String)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) Then Exit Sub

            LocalColumnView.ShowFindPanel()
            ' The panel is shown before the filter is applied, so the user sees the text that is
            ' filtering the rows.
            LocalColumnView.ApplyFindFilter(Text)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Card views have no auto-filter row, group panel or preview.
    ''' </summary>
    Public Sub XtraGridAutoFilterRowVisiblePut(ByVal GridControl As GridControl, ByVal Visible As Boolean)
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        ' On a card view the call does nothing.
        If Not IsNothing(LocalGridView) Then LocalGridView.OptionsView.ShowAutoFilterRow = Visible
    End Sub

    Public Function XtraGridGroupPanelIsVisible(ByVal GridControl As GridControl) As Boolean
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        Return Not IsNothing(LocalGridView) AndAlso LocalGridView.OptionsView.ShowGroupPanel
    End Function

    Public Sub XtraGridGroupPanelVisiblePut(ByVal GridControl As GridControl, ByVal Visible As Boolean)
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        If Not IsNothing(LocalGridView) Then LocalGridView.OptionsView.ShowGroupPanel = Visible
    End Sub

    Public Function XtraGridNavigationPanelIsVisible(ByVal GridControl As GridControl) As Boolean
        Return Not IsNothing(GridControl) AndAlso GridControl.UseEmbeddedNavigator
    End Function

    Public Sub XtraGridNavigationPanelVisiblePut(ByVal GridControl As GridControl, ByVal Visible As Boolean)
        If Not IsNothing(GridControl) Then GridControl.UseEmbeddedNavigator = Visible
    End Sub

#End Region

#Region "Preview, line wrap, width and grid lines"

    ''' <summary>
    ''' Shows the text of FieldName in a preview section under each row while VisibleFlag is True.
    ''' </summary>
    Public Sub XtraGridPreviewInit(ByVal GridControl As GridControl, ByVal FieldName As String, ByVal VisibleFlag As Boolean, ByVal OptionMask As Integer)
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        If IsNothing(LocalGridView) Then Exit Sub
        ' The field name is stored even when no such column exists;
        ' XtraGridPreviewFieldNameIsValid checks that. OptionMask is not read.
        LocalGridView.PreviewFieldName = FieldName
        LocalGridView.OptionsView.ShowPreview = VisibleFlag
    End Sub

    Public Function XtraGridPreviewIsVisible(ByVal GridControl As GridControl) As Boolean
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        Return Not IsNothing(LocalGridView) AndAlso LocalGridView.OptionsView.ShowPreview
    End Function

    Public Sub XtraGridPreviewVisiblePut(ByVal GridControl As GridControl, ByVal Visible As Boolean)
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        If Not IsNothing(LocalGridView) Then LocalGridView.OptionsView.ShowPreview = Visible
    End Sub

    ''' <summary>
    ''' True when the preview field is a column of the view.
    ''' </summary>
    Public Function XtraGridPreviewFieldNameIsValid(ByVal GridControl As GridControl) As Boolean
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        Return Not IsNothing(LocalGridView) AndAlso Not String.IsNullOrEmpty(LocalGridView.PreviewFieldName) AndAlso Not IsNothing(LocalGridView.Columns(LocalGridView.PreviewFieldName))
    End Function

    Public Function XtraGridPreviewFontGet(ByVal GridControl As GridControl) As System.Drawing.Font
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        ' Without a grid view, the shared default font of all appearances is returned.
        If IsNothing(LocalGridView) Then Return DevExpress.Utils.AppearanceObject.DefaultFont
        Return LocalGridView.Appearance.Preview.Font
    End Function

    Public Sub XtraGridPreviewFontPut(ByVal GridControl As GridControl, ByVal F As System.Drawing.Font)
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        If Not IsNothing(LocalGridView) Then LocalGridView.Appearance.Preview.Font = F
    End Sub

    Public Sub XtraGridPreviewColorGet(ByVal GridControl As GridControl, ByRef ForeColor As System.Drawing.Color, ByRef BackColor As System.Drawing.Color)
        ' System window colours are returned when there is no grid view or when the preview does
        ' not use a colour of its own.
        ForeColor = System.Drawing.SystemColors.WindowText
        BackColor = System.Drawing.SystemColors.Window
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        If IsNothing(LocalGridView) Then Exit Sub
        With LocalGridView.Appearance.Preview
            ' A colour counts only when its Use option is on. Otherwise the system colour is
            ' returned even if the appearance stores another value.
            If .Options.UseForeColor Then ForeColor = .ForeColor
            If .Options.UseBackColor Then BackColor = .BackColor
        End With
    End Sub

    Public Sub XtraGridPreviewColorPut(ByVal GridControl As GridControl, ByVal ForeColor As System.Drawing.Color, ByVal BackColor As System.Drawing.Color)
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        If IsNothing(LocalGridView) Then Exit Sub
        LocalGridView.Appearance.Preview.ForeColor = ForeColor
        LocalGridView.Appearance.Preview.BackColor = BackColor
    End Sub

    ''' <summary>
    ''' Line wrap: long cell texts wrap and rows grow to show them.
    ''' </summary>
    Public Function XtraGridLineWrapEnabledGet(ByVal GridControl As GridControl) As Boolean
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        Return Not IsNothing(LocalGridView) AndAlso LocalGridView.OptionsView.RowAutoHeight
    End Function

    Public Sub XtraGridLineWrapEnabledPut(ByVal GridControl As GridControl, ByVal Enabled As Boolean)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then Exit Sub

            With LocalGridView
                ' Word wrap and RowAutoHeight change together. XtraGridLineWrapEnabledGet reads
                ' RowAutoHeight alone, so the two must stay in step.
                .Appearance.Row.TextOptions.WordWrap = If(Enabled, DevExpress.Utils.WordWrap.Wrap, DevExpress.Utils.WordWrap.NoWrap)
                .OptionsView.RowAutoHeight = Enabled
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Span available width: the columns share the grid's width.
    ''' </summary>
    Public Function XtraGridSpanAvailableWidthGet(ByVal GridControl As GridControl) As Boolean
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        Return Not IsNothing(LocalGridView) AndAlso LocalGridView.OptionsView.ColumnAutoWidth
    End Function

    Public Sub XtraGridSpanAvailableWidthPut(ByVal GridControl As GridControl, ByVal Enabled As Boolean)
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        ' On a card view this does nothing, and the Get reads False.
        If Not IsNothing(LocalGridView) Then LocalGridView.OptionsView.ColumnAutoWidth = Enabled
    End Sub

    Public Sub XtraGridShowGridLines(ByVal GridControl As GridControl, ByVal ShowFlag As Boolean)
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        If IsNothing(LocalGridView) Then Exit Sub
        ' DefaultBoolean is set to an explicit True or False, so the grid's default no longer
        ' decides whether lines are drawn.
        Dim Lines As DevExpress.Utils.DefaultBoolean = If(ShowFlag, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
        LocalGridView.OptionsView.ShowHorizontalLines = Lines
        LocalGridView.OptionsView.ShowVerticalLines = Lines
    End Sub

#End Region

#Region "Fonts"

    ''' <summary>
    ''' The font size of the part of a grid view's appearance that Part picks (card views have none
    ''' of these parts).
    ''' </summary>
    Private Function GridViewFontSizeGet(ByVal GridControl As GridControl, ByVal Part As Func(Of GridView, DevExpress.Utils.AppearanceObject)) As Single
        Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
        If IsNothing(LocalGridView) Then Return DevExpress.Utils.AppearanceObject.DefaultFont.Size
        ' Part picks one appearance of the view, e.g. Function(V) V.Appearance.HeaderPanel for the
        ' column headers.
        Return Part(LocalGridView).Font.Size
    End Function

    Private Sub GridViewFontSizePut(ByVal GridControl As GridControl, ByVal Part As Func(Of GridView, DevExpress.Utils.AppearanceObject), ByVal FontSize As Single)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
            ' Without a grid view the size is left unchanged; an exception is reported with the
            ' size asked for.
            If Not IsNothing(LocalGridView) Then FontSizePut(Part(LocalGridView), FontSize)
        Catch ex As Exception
            ExceptionMessage(ex, "FontSize = " & FontSize)
        End Try
    End Sub

    ''' <summary>
    ''' The appearance's font in another size, its family and style kept.
    ''' </summary>
    Private Sub FontSizePut(ByVal Appearance As DevExpress.Utils.AppearanceObject, ByVal FontSize As Single)
        ' A new Font is built from the old one's family and style: 9 pt bold at size 11 becomes 11
        ' pt bold in the same family.
        Appearance.Font = New System.Drawing.Font(Appearance.Font.FontFamily, FontSize, Appearance.Font.Style)
    End Sub

    ''' <summary>
    ''' The size of the data rows' font (card views: of the field values).
    ''' </summary>
    Public Function XtraGridFontSizeGet(ByVal GridControl As GridControl) As Single
        Try
            Dim LocalCardView As CardView = XtraGridViewGetCardView(GridControl)
            ' For cards the field values' size is returned; the caption size set alongside it is
            ' not read back.
            If Not IsNothing(LocalCardView) Then Return LocalCardView.Appearance.FieldValue.Font.Size
            Return GridViewFontSizeGet(GridControl, Function(V) V.Appearance.Row)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return DevExpress.Utils.AppearanceObject.DefaultFont.Size
    End Function

    Public Sub XtraGridFontSizePut(ByVal GridControl As GridControl, ByVal FontSize As Single)
        Try
            Dim LocalCardView As CardView = XtraGridViewGetCardView(GridControl)
            If Not IsNothing(LocalCardView) Then
                ' Cards get the same size for values and captions, while a grid view changes its
                ' data rows only.
                FontSizePut(LocalCardView.Appearance.FieldValue, FontSize)
                FontSizePut(LocalCardView.Appearance.FieldCaption, FontSize)
            End If
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl)
            If Not IsNothing(LocalGridView) Then FontSizePut(LocalGridView.Appearance.Row, FontSize)
        Catch ex As Exception
            ExceptionMessage(ex, "FontSize = " & FontSize)
        End Try
    End Sub

    Public Function XtraGridHeaderFontSizeGet(ByVal GridControl As GridControl) As Single
        Return GridViewFontSizeGet(GridControl, Function(V) V.Appearance.HeaderPanel)
    End Function

    Public Sub XtraGridHeaderFontSizePut(ByVal GridControl As GridControl, ByVal FontSize As Single)
        GridViewFontSizePut(GridControl, Function(V) V.Appearance.HeaderPanel, FontSize)
    End Sub

    Public Function XtraGridGroupRowFontSizeGet(ByVal GridControl As GridControl) As Single
        Return GridViewFontSizeGet(GridControl, Function(V) V.Appearance.GroupRow)
    End Function

    Public Sub XtraGridGroupRowFontSizePut(ByVal GridControl As GridControl, ByVal FontSize As Single)
        GridViewFontSizePut(GridControl, Function(V) V.Appearance.GroupRow, FontSize)
    End Sub

    ''' <summary>
    ''' The size of the font every grid part uses that has none of its own.
    ''' </summary>
    Public Sub XtraGridAppearanceDefaultFontSizePut(ByVal FontSize As Single)
        Try
            With DevExpress.Utils.AppearanceObject.DefaultFont
                ' DefaultFont is a static setting shared by every grid in the program, so this
                ' changes every appearance that has no font of its own. The current family and
                ' style are kept.
                DevExpress.Utils.AppearanceObject.DefaultFont = New System.Drawing.Font(.FontFamily, FontSize, .Style)
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "FontSize = " & FontSize)
        End Try
    End Sub

#End Region

#Region "Colours"

    ''' <summary>
    ''' The eight ColorGrid* colours as they are when nothing is saved.
    ''' </summary>
    Public Sub XtraGridColorsSetDefault()
        ' These are the values used when the registry holds none; see XtraGridColorsRegistryRead.
        ColorGridFixedColumnsBack = System.Drawing.Color.FromArgb(255, 255, 225)
        ColorGridFixedColumnsFore = System.Drawing.Color.Black
        ColorGridGroupingBack = System.Drawing.Color.FromArgb(220, 230, 245)
        ColorGridGroupingFore = System.Drawing.Color.Black
        ColorGridAutoFilterRowBack = System.Drawing.Color.FromArgb(255, 250, 205)
        ColorGridAutoFilterRowFore = System.Drawing.Color.Black
        ColorGridFilterPanelBack = System.Drawing.Color.FromArgb(255, 235, 200)
        ColorGridFilterPanelFore = System.Drawing.Color.Black
    End Sub

    ''' <summary>
    ''' Reads the colours saved by XtraGridColorsRegistryWrite; those not saved get their default.
    ''' </summary>
    Public Sub XtraGridColorsRegistryRead()
        Try
            ' Defaults are set first, so each RegistryReadColor below gets the default colour as
            ' its fallback and a missing value keeps it.
            XtraGridColorsSetDefault()
            ColorGridFixedColumnsBack = RegistryReadColor("GridColorFixedColumnsBack", ColorGridFixedColumnsBack)
            ColorGridFixedColumnsFore = RegistryReadColor("GridColorFixedColumnsFore", ColorGridFixedColumnsFore)
            ColorGridGroupingBack = RegistryReadColor("GridColorGroupingBack", ColorGridGroupingBack)
            ColorGridGroupingFore = RegistryReadColor("GridColorGroupingFore", ColorGridGroupingFore)
            ColorGridAutoFilterRowBack = RegistryReadColor("GridColorAutoFilterRowBack", ColorGridAutoFilterRowBack)
            ColorGridAutoFilterRowFore = RegistryReadColor("GridColorAutoFilterRowFore", ColorGridAutoFilterRowFore)
            ColorGridFilterPanelBack = RegistryReadColor("GridColorFilterPanelBack", ColorGridFilterPanelBack)
            ColorGridFilterPanelFore = RegistryReadColor("GridColorFilterPanelFore", ColorGridFilterPanelFore)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub XtraGridColorsRegistryWrite()
        Try
            ' The value names here must match those read in XtraGridColorsRegistryRead.
            RegistryWriteColor("GridColorFixedColumnsBack", ColorGridFixedColumnsBack)
            RegistryWriteColor("GridColorFixedColumnsFore", ColorGridFixedColumnsFore)
            RegistryWriteColor("GridColorGroupingBack", ColorGridGroupingBack)
            RegistryWriteColor("GridColorGroupingFore", ColorGridGroupingFore)
            RegistryWriteColor("GridColorAutoFilterRowBack", ColorGridAutoFilterRowBack)
            RegistryWriteColor("GridColorAutoFilterRowFore", ColorGridAutoFilterRowFore)
            RegistryWriteColor("GridColorFilterPanelBack", ColorGridFilterPanelBack)
            RegistryWriteColor("GridColorFilterPanelFore", ColorGridFilterPanelFore)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Gives the fixed columns and group rows of one grid the ColorGrid* colours; the auto-filter
    ''' row and filter panel read theirs at each paint (HandlerGridViewRowStyle,
    ''' HandlerCustomDrawFilterPanel). OptionMask is not read.
    ''' </summary>
    Public Sub XtraGridColorsUpdate(ByVal GridControl As GridControl, ByVal OptionMask As Integer)
        Try
            Dim LocalGridView As GridView = XtraGridViewGetGridView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalGridView) Then Exit Sub

            With LocalGridView
                .BeginUpdate()
                For Each LocalGridColumn As GridColumn In .Columns
                    ' Only fixed-left columns are coloured. A column unpinned later keeps the
                    ' colours an earlier call gave it, as nothing here resets them.
                    If LocalGridColumn.Fixed = FixedStyle.Left Then
                        LocalGridColumn.AppearanceCell.BackColor = ColorGridFixedColumnsBack
                        LocalGridColumn.AppearanceCell.ForeColor = ColorGridFixedColumnsFore
                    End If
                Next
                .Appearance.GroupRow.BackColor = ColorGridGroupingBack
                .Appearance.GroupRow.ForeColor = ColorGridGroupingFore
                ' EndUpdate applies the batched appearance changes, and Invalidate forces a
                ' repaint.
                .EndUpdate()
                .Invalidate()
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

#End Region

#Region "Registry"

    ''' <summary>
    ''' Bits: 1 group panel, 2 find panel, 4 auto-filter row, 8 preview, 16 line wrap, 32 span
    ''' available width, 64 record navigator.
    ''' </summary>
    Private Function ViewOptionsGet(ByVal GridControl As GridControl) As Integer
        Dim Mask As Integer = 0
        ' Group panel, line wrap and span width on gives 1 + 16 + 32 = 49.
        If XtraGridGroupPanelIsVisible(GridControl) Then Mask = Mask Or 1
        If XtraGridFindPanelIsVisible(GridControl) Then Mask = Mask Or 2
        If XtraGridAutoFilterRowIsVisible(GridControl) Then Mask = Mask Or 4
        If XtraGridPreviewIsVisible(GridControl) Then Mask = Mask Or 8
        If XtraGridLineWrapEnabledGet(GridControl) Then Mask = Mask Or 16
        If XtraGridSpanAvailableWidthGet(GridControl) Then Mask = Mask Or 32
        If XtraGridNavigationPanelIsVisible(GridControl) Then Mask = Mask Or 64
        Return Mask
    End Function

    Private Sub ViewOptionsPut(ByVal GridControl As GridControl, ByVal Mask As Integer)
        XtraGridGroupPanelVisiblePut(GridControl, (Mask And 1) <> 0)
        ' The find panel is switched only when its state differs, since it is driven by Show and
        ' Hide calls. The other parts are assigned directly.
        If XtraGridFindPanelIsVisible(GridControl) <> ((Mask And 2) <> 0) Then XtraGridFindPanelVisiblePut(GridControl, (Mask And 2) <> 0)
        ' Mask 49 turns the group panel, line wrap and span width on and the find panel,
        ' auto-filter row, preview and navigator off.
        XtraGridAutoFilterRowVisiblePut(GridControl, (Mask And 4) <> 0)
        XtraGridPreviewVisiblePut(GridControl, (Mask And 8) <> 0)
        XtraGridLineWrapEnabledPut(GridControl, (Mask And 16) <> 0)
        XtraGridSpanAvailableWidthPut(GridControl, (Mask And 32) <> 0)
        XtraGridNavigationPanelVisiblePut(GridControl, (Mask And 64) <> 0)
    End Sub

    ''' <summary>
    ''' Saves under RegistryKey the panels shown, the row font size, the column layout and the
    ''' first sort column with its direction.
    ''' </summary>
    Public Sub XtraGridRegistryWriteSettings(ByVal GridControl As GridControl, ByVal RegistryKey As String)
        Try
            Dim LocalColumnView As ColumnView = XtraGridViewGetColumnView(GridControl) 'RETURN IF NOTHING
            If IsNothing(LocalColumnView) OrElse String.IsNullOrEmpty(RegistryKey) Then Exit Sub

            ' Value names are RegistryKey followed by Options, FontSize, Columns, SortField and
            ' SortDescending; key "Main" writes "MainOptions" and so on.
            RegistryWriteInt32(RegistryKey & "Options", ViewOptionsGet(GridControl))
            RegistryWriteSingle(RegistryKey & "FontSize", XtraGridFontSizeGet(GridControl))
            RegistryWriteString(RegistryKey & "Columns", ColumnsLayoutGet(GridControl))
            ' Only the first sorted column is kept, so a multi-column sort comes back as a single
            ' column.
            Dim SortColumn As GridColumn = LocalColumnView.SortedColumns.FirstOrDefault()
            If IsNothing(SortColumn) Then
                ' With no sort, an empty field is saved and SortDescending keeps any earlier
                ' value; the reader ignores it when SortField is empty.
                RegistryWriteString(RegistryKey & "SortField", String.Empty)
            Else
                RegistryWriteString(RegistryKey & "SortField", SortColumn.FieldName)
                RegistryWriteBoolean(RegistryKey & "SortDescending", SortColumn.SortOrder = DevExpress.Data.ColumnSortOrder.Descending)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "RegistryKey = " & RegistryKey)
        End Try
    End Sub

    ''' <summary>
    ''' Restores what XtraGridRegistryWriteSettings saved (the panels are restored by
    ''' XtraGridInitGridView). With no saved sort the rows are sorted by DefaultSortField.
    ''' </summary>
    Public Sub XtraGridRegistryReadSettings(ByVal GridControl As GridControl, ByVal RegistryKey As String, ByVal DefaultSortField As String, ByVal DefaultOrder As XtraGridSort)
        Try
            If String.IsNullOrEmpty(RegistryKey) Then Exit Sub

            ' The column layout is restored before the font size and the sort.
            ColumnsLayoutPut(GridControl, RegistryReadString(RegistryKey & "Columns", String.Empty))
            ' The saved size is read with bounds 5 and 40, and the grid's current row font size is
            ' the fallback.
            XtraGridFontSizePut(GridControl, RegistryReadSingleWithRange(RegistryKey & "FontSize", 5, 40, XtraGridFontSizeGet(GridControl)))
            Dim SortField As String = RegistryReadString(RegistryKey & "SortField", String.Empty)
            Dim SortOrder As XtraGridSort = If(RegistryReadBoolean(RegistryKey & "SortDescending", False), XtraGridSort.Descending, XtraGridSort.Ascending)
            ' An empty saved field falls back to DefaultSortField and DefaultOrder. If that is
            ' empty or unknown as well, XtraGridSortByColumn returns and the current sort stays.
            If String.IsNullOrEmpty(SortField) Then
                SortField = DefaultSortField
                SortOrder = DefaultOrder
            End If
            ' ClearOtherSortsFlag True leaves this column as the only sort.
            XtraGridSortByColumn(GridControl, SortField, SortOrder, True)
        Catch ex As Exception
            ExceptionMessage(ex, "RegistryKey = " & RegistryKey)
        End Try
    End Sub

#End Region

End Module
End Namespace
