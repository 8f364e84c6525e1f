' Stand-in for DevExpress.XtraGrid.Views.Base (BaseView, ColumnView, their options and event arguments):
' only the members the program calls, written from its callers.
'
' The engine. A ColumnView reads the rows of its GridControl's DataSource (a DataView; a DataTable gives its
' DefaultView, the "list source"). Rows: row handle -> list-source index, the rows that pass the filter in
' sort order (data row handles are 0..DataRowCount-1). Display: row of the DataGridView -> row handle, where
' GridView puts the auto-filter row (and later group rows). Focus and selection are held here by DataRow, so
' they survive sorting and filtering; the DataGridView (InnerGrid) is only a mirror that reports the user's
' clicks back. Snap/Fire around every change raise FocusedRowChanged, SelectionChanged, RowCountChanged and
' FocusedColumnChanged once, after the change, and not inside BeginUpdate/EndUpdate.

Imports System.ComponentModel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns

Namespace DevExpress.XtraGrid.Views.Base

    Public Enum ScrollVisibility
        Never
        Always
        Auto
    End Enum

    ''' <summary>Base of the option classes: a change tells the owning view to lay itself out again.</summary>
    Public Class ViewBaseOptions
        Friend Owner As BaseView

        Friend Sub OnChanged()
            If Owner IsNot Nothing Then Owner.LayoutChanged()
        End Sub
    End Class

    Public Class ColumnViewOptionsView : Inherits ViewBaseOptions
        Public Property ShowViewCaption As Boolean
    End Class

    Public Class ColumnViewOptionsBehavior : Inherits ViewBaseOptions
        ''' <summary>Cells can be edited (read when an edit starts).</summary>
        Public Property Editable As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property AllowAddRows As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property AllowDeleteRows As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
    End Class

    Public Class ColumnViewOptionsFind : Inherits ViewBaseOptions
        Private mAlwaysVisible As Boolean

        ''' <summary>Milliseconds between the last key typed in the find panel and the search (FindMode Always/Default).</summary>
        Public Property FindDelay As Integer = 1000
        Public Property FindMode As DevExpress.XtraEditors.FindMode = DevExpress.XtraEditors.FindMode.Default

        Public Property AlwaysVisible As Boolean
            Get
                Return mAlwaysVisible
            End Get
            Set(value As Boolean)
                mAlwaysVisible = value
                Dim v = TryCast(Owner, ColumnView)
                If v IsNot Nothing AndAlso value Then v.ShowFindPanel()
            End Set
        End Property
    End Class

    ''' <summary>The column filters of a view, combined with AND.</summary>
    Public Class ViewFilter
        Private ReadOnly mItems As New List(Of KeyValuePair(Of GridColumn, ColumnFilterInfo))
        Friend Changed As Action

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Public Sub Clear()
            If mItems.Count = 0 Then Return
            mItems.Clear()
            If Changed IsNot Nothing Then Changed()
        End Sub

        ''' <summary>Sets the filter of the column (replacing the column's previous one); an empty filter removes it.</summary>
        Public Sub Add(column As GridColumn, filter As ColumnFilterInfo)
            If column IsNot Nothing Then mItems.RemoveAll(Function(i) i.Key Is column)
            If filter IsNot Nothing AndAlso filter.FilterString.Trim() <> "" Then mItems.Add(New KeyValuePair(Of GridColumn, ColumnFilterInfo)(column, filter))
            If Changed IsNot Nothing Then Changed()
        End Sub

        Public Sub Remove(column As GridColumn)
            If mItems.RemoveAll(Function(i) i.Key Is column) > 0 AndAlso Changed IsNot Nothing Then Changed()
        End Sub

        Friend Function InfoOf(column As GridColumn) As ColumnFilterInfo
            Return mItems.Where(Function(i) i.Key Is column).Select(Function(i) i.Value).FirstOrDefault()
        End Function

        ''' <summary>All filters in the criteria syntax, joined with AND.</summary>
        Friend ReadOnly Property Criteria As String
            Get
                If mItems.Count = 1 Then Return mItems(0).Value.FilterString
                Return String.Join(" AND ", mItems.Select(Function(i) "(" & i.Value.FilterString & ")"))
            End Get
        End Property

        Friend ReadOnly Property DisplayText As String
            Get
                Return String.Join(" And ", mItems.Select(Function(i) If(i.Value.DisplayText <> "", i.Value.DisplayText, i.Value.FilterString)))
            End Get
        End Property
    End Class

    Public Class GridCell
        Public Sub New(rowHandle As Integer, column As GridColumn)
            Me.RowHandle = rowHandle : Me.Column = column
        End Sub

        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
    End Class

    Public Class FocusedRowChangedEventArgs : Inherits EventArgs
        Public Sub New(prevFocusedRowHandle As Integer, focusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = prevFocusedRowHandle : Me.FocusedRowHandle = focusedRowHandle
        End Sub

        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
    End Class

    Public Class FocusedColumnChangedEventArgs : Inherits EventArgs
        Public Sub New(prevFocusedColumn As GridColumn, focusedColumn As GridColumn)
            Me.PrevFocusedColumn = prevFocusedColumn : Me.FocusedColumn = focusedColumn
        End Sub

        Public ReadOnly Property PrevFocusedColumn As GridColumn
        Public ReadOnly Property FocusedColumn As GridColumn
    End Class

    Public Class CellValueChangedEventArgs : Inherits EventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, value As Object)
            Me.RowHandle = rowHandle : Me.Column = column : Me.Value = value
        End Sub

        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
    End Class

    ''' <summary>Asks whether a list-source row passes; with Handled set, Visible decides instead of the filter.</summary>
    Public Class RowFilterEventArgs : Inherits EventArgs
        Public Sub New(listSourceRow As Integer, visible As Boolean)
            Me.ListSourceRow = listSourceRow : Me.Visible = visible
        End Sub

        Public ReadOnly Property ListSourceRow As Integer
        Public Property Visible As Boolean
        Public Property Handled As Boolean
    End Class

    ''' <summary>Arguments of the custom-draw events: draw on Graphics within Bounds, or change Appearance.</summary>
    Public Class CustomDrawEventArgs : Inherits EventArgs
        Public Sub New(cache As DevExpress.Utils.Drawing.GraphicsCache, bounds As Rectangle, appearance As DevExpress.Utils.AppearanceObject)
            Me.Cache = cache : Me.Bounds = bounds : Me.Appearance = appearance
        End Sub

        Public ReadOnly Property Cache As DevExpress.Utils.Drawing.GraphicsCache
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
        Public Property Handled As Boolean

        Public ReadOnly Property Graphics As Graphics
            Get
                Return Cache.Graphics
            End Get
        End Property
    End Class

    Public Class RowCellCustomDrawEventArgs : Inherits CustomDrawEventArgs
        Public Sub New(cache As DevExpress.Utils.Drawing.GraphicsCache, bounds As Rectangle, appearance As DevExpress.Utils.AppearanceObject,
                       rowHandle As Integer, column As GridColumn, cellValue As Object, displayText As String)
            MyBase.New(cache, bounds, appearance)
            Me.RowHandle = rowHandle : Me.Column = column : Me.CellValue = cellValue : Me.DisplayText = displayText
        End Sub

        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property CellValue As Object
        Public Property DisplayText As String
    End Class

    Public Class CustomDrawObjectEventArgs : Inherits CustomDrawEventArgs
        Public Sub New(cache As DevExpress.Utils.Drawing.GraphicsCache, painter As DevExpress.Utils.Drawing.ObjectPainter, info As DevExpress.Utils.Drawing.ObjectInfoArgs)
            MyBase.New(cache, info.Bounds, info.Appearance)
            Me.Painter = painter : Me.Info = info
        End Sub

        Public ReadOnly Property Painter As DevExpress.Utils.Drawing.ObjectPainter
        Public ReadOnly Property Info As DevExpress.Utils.Drawing.ObjectInfoArgs
    End Class

    Public Delegate Sub FocusedRowChangedEventHandler(sender As Object, e As FocusedRowChangedEventArgs)
    Public Delegate Sub FocusedColumnChangedEventHandler(sender As Object, e As FocusedColumnChangedEventArgs)
    Public Delegate Sub CellValueChangedEventHandler(sender As Object, e As CellValueChangedEventArgs)
    Public Delegate Sub RowFilterEventHandler(sender As Object, e As RowFilterEventArgs)
    Public Delegate Sub RowCellCustomDrawEventHandler(sender As Object, e As RowCellCustomDrawEventArgs)
    Public Delegate Sub CustomDrawObjectEventHandler(sender As Object, e As CustomDrawObjectEventArgs)

    ''' <summary>A view of a GridControl: its name, its grid and the mouse events of its control.</summary>
    Public Class BaseView : Inherits Component : Implements ISupportInitialize
        Private mGridControl As GridControl
        Friend InitDepth As Integer

        Public Event DoubleClick As EventHandler
        Public Event Click As EventHandler
        ''' <summary>Mouse events; e.Location is in GridControl client coordinates.</summary>
        Public Event MouseDown As MouseEventHandler
        Public Event MouseUp As MouseEventHandler

        Public Sub New()
        End Sub

        Public Sub New(grid As GridControl)
            GridControl = grid
        End Sub

        Public Property Name As String = ""

        Public Property GridControl As GridControl
            Get
                Return mGridControl
            End Get
            Set(value As GridControl)
                If value Is mGridControl Then Return
                mGridControl = value
                If value IsNot Nothing AndAlso value.MainViewOrNothing Is Me Then Activate() : value.ArrangeChildren()
            End Set
        End Property

        Public Overridable Sub Invalidate()
        End Sub

        ''' <summary>Saves the value of the open cell editor; True when it could.</summary>
        Public Overridable Function PostEditor() As Boolean
            Return True
        End Function

        ''' <summary>Lays the view out again after changes of its columns or options.</summary>
        Public Overridable Sub LayoutChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            InitDepth += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If InitDepth > 0 Then InitDepth -= 1
            If InitDepth = 0 Then LayoutChanged()
        End Sub

        ''' <summary>The view became its grid's main view, or the grid's data source changed.</summary>
        Friend Overridable Sub Activate()
        End Sub

        Friend Overridable Sub Deactivate()
        End Sub

        ''' <summary>The grid has arranged its children around this view, its main view (after each change of layout).</summary>
        Friend Overridable Sub OnArranged()
        End Sub

        ' The view control's clicks and mouse events, raised on the view and then on its grid.
        Friend Sub RaiseDoubleClick(e As EventArgs)
            RaiseEvent DoubleClick(Me, e)
            If GridControl IsNot Nothing Then GridControl.ForwardDoubleClick(e)
        End Sub

        Friend Sub RaiseClick(e As EventArgs)
            RaiseEvent Click(Me, e)
            If GridControl IsNot Nothing Then GridControl.ForwardClick(e)
        End Sub

        Friend Sub RaiseMouseDown(source As Control, e As MouseEventArgs)
            e = ToGrid(source, e)
            RaiseEvent MouseDown(Me, e)
            If GridControl IsNot Nothing Then GridControl.ForwardMouseDown(e)
        End Sub

        Friend Sub RaiseMouseUp(source As Control, e As MouseEventArgs)
            e = ToGrid(source, e)
            RaiseEvent MouseUp(Me, e)
            If GridControl IsNot Nothing Then GridControl.ForwardMouseUp(e)
        End Sub

        ''' <summary>A mouse event of the view control (source) in GridControl coordinates.</summary>
        Private Shared Function ToGrid(source As Control, e As MouseEventArgs) As MouseEventArgs
            Return New MouseEventArgs(e.Button, e.Clicks, e.X + source.Left, e.Y + source.Top, e.Delta)
        End Function
    End Class

    Public Class ColumnView : Inherits BaseView
        Private ReadOnly mColumns As GridColumnCollection
        Friend ReadOnly VisibleOrder As New List(Of GridColumn)
        Friend ReadOnly SortList As New List(Of GridColumn)
        Private ReadOnly mSortDesc As New HashSet(Of GridColumn)
        Private ReadOnly mFilter As New ViewFilter
        Friend ReadOnly mOptionsView As ColumnViewOptionsView
        Friend ReadOnly mOptionsBehavior As ColumnViewOptionsBehavior
        Private ReadOnly mOptionsFind As New ColumnViewOptionsFind

        Private mList As DataView
        Friend ReadOnly Rows As New List(Of Integer)
        Friend ReadOnly HandleOf As New Dictionary(Of DataRow, Integer)
        Friend ReadOnly Display As New List(Of Integer)
        Friend ReadOnly DisplayIndexOf As New Dictionary(Of Integer, Integer)

        Private mFocused As Integer = GridControl.InvalidRowHandle
        Private mFocusedColumn As GridColumn
        Friend ReadOnly SelRows As New HashSet(Of DataRow)
        Friend ReadOnly SelCells As New HashSet(Of Tuple(Of DataRow, GridColumn))
        ''' <summary>Selected group rows (their handles; emptied when the rows are built again).</summary>
        Friend ReadOnly SelGroups As New HashSet(Of Integer)
        Private mSelVersion As Integer
        ''' <summary>The grouping columns in GroupIndex order (only GridView shows groups).</summary>
        Friend ReadOnly GroupList As New List(Of GridColumn)

        Private mOps, mPaintLock, mDataLock, mSortLock As Integer
        Private mRowsDirty, mLayoutDirty, mGridDirty As Boolean
        Private mSnapFocus, mSnapCount, mSnapSel As Integer
        Private mSnapRow As DataRow
        Private mSnapColumn As GridColumn

        Private mControl As Control
        Private mGrid As DevExpress.Stub.Internal.InnerGrid
        Private mFindBox As Controls.FindControl
        Private mFindShown As Boolean
        Private mFindText As String = ""
        Private WithEvents mFindTimer As New Timer

        Public Event FocusedRowChanged As FocusedRowChangedEventHandler
        Public Event SelectionChanged As DevExpress.Data.SelectionChangedEventHandler
        Public Event RowCountChanged As EventHandler
        Public Event FocusedColumnChanged As FocusedColumnChangedEventHandler
        Public Event ColumnFilterChanged As EventHandler
        ''' <summary>Raised while a cell is edited, with the new value before it is saved.</summary>
        Public Event CellValueChanging As CellValueChangedEventHandler
        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event CustomRowFilter As RowFilterEventHandler
        Public Event EndSorting As EventHandler

        Public Sub New()
            Me.New(New ColumnViewOptionsView, New ColumnViewOptionsBehavior)
        End Sub

        Public Sub New(grid As GridControl)
            Me.New()
            GridControl = grid
        End Sub

        ''' <summary>A derived view gives the option classes of its kind.</summary>
        Friend Sub New(optionsView As ColumnViewOptionsView, optionsBehavior As ColumnViewOptionsBehavior)
            mColumns = New GridColumnCollection(Me)
            mOptionsView = optionsView
            mOptionsBehavior = optionsBehavior
            mOptionsView.Owner = Me : mOptionsBehavior.Owner = Me : mOptionsFind.Owner = Me
            mFilter.Changed = AddressOf OnFilterChanged
        End Sub

#Region "Properties"

        Public ReadOnly Property Columns As GridColumnCollection
            Get
                Return mColumns
            End Get
        End Property

        Public ReadOnly Property OptionsView As ColumnViewOptionsView
            Get
                Return mOptionsView
            End Get
        End Property

        Public ReadOnly Property OptionsBehavior As ColumnViewOptionsBehavior
            Get
                Return mOptionsBehavior
            End Get
        End Property

        Public ReadOnly Property OptionsFind As ColumnViewOptionsFind
            Get
                Return mOptionsFind
            End Get
        End Property

        Public Property ViewCaption As String = ""
        Public Property ViewCaptionHeight As Integer = -1

        ''' <summary>The table of the data source (Nothing before one is bound).</summary>
        Friend ReadOnly Property SourceTable As DataTable
            Get
                Return If(mList Is Nothing, Nothing, mList.Table)
            End Get
        End Property

        ''' <summary>Number of data rows that pass the filter.</summary>
        Public ReadOnly Property DataRowCount As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>Number of rows in the view (data rows; group rows are added by grouping).</summary>
        Public Overridable ReadOnly Property RowCount As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Public Property FocusedRowHandle As Integer
            Get
                Return mFocused
            End Get
            Set(value As Integer)
                If Not IsFocusable(value) Then Return
                Snap()
                FocusRow(value)
                PushToGrid()
                Fire()
            End Set
        End Property

        Public Property FocusedColumn As GridColumn
            Get
                Return mFocusedColumn
            End Get
            Set(value As GridColumn)
                Snap()
                mFocusedColumn = value
                PushToGrid()
                Fire()
            End Set
        End Property

        Public ReadOnly Property SortedColumns As GridColumnReadOnlyCollection
            Get
                Return New GridColumnReadOnlyCollection(SortList.ToList())
            End Get
        End Property

        Public ReadOnly Property ActiveFilter As ViewFilter
            Get
                Return mFilter
            End Get
        End Property

        ''' <summary>The filter criteria, e.g. "[Field] IN (1,2)" or "[F] = 'x'"; setting it replaces all column filters.</summary>
        Public Property ActiveFilterString As String
            Get
                Return mFilter.Criteria
            End Get
            Set(value As String)
                mFilter.Changed = Nothing
                mFilter.Clear()
                mFilter.Changed = AddressOf OnFilterChanged
                mFilter.Add(Nothing, New ColumnFilterInfo(value, ""))
            End Set
        End Property

        ''' <summary>The text of the filter panel: the filters' display texts ("" when no filter is set).</summary>
        Public ReadOnly Property FilterPanelText As String
            Get
                Return mFilter.DisplayText
            End Get
        End Property

        Public ReadOnly Property IsFindPanelVisible As Boolean
            Get
                Return mFindShown
            End Get
        End Property

        ''' <summary>The text the find panel filters by.</summary>
        Public ReadOnly Property FindFilterText As String
            Get
                Return mFindText
            End Get
        End Property

#End Region

#Region "Rows and values"

        Friend Function RowOf(rowHandle As Integer) As DataRow
            ' Inside BeginDataUpdate the list may have changed under the row list.
            If rowHandle < 0 OrElse rowHandle >= Rows.Count OrElse mList Is Nothing OrElse Rows(rowHandle) >= mList.Count Then Return Nothing
            Return mList(Rows(rowHandle)).Row
        End Function

        Private Shared Function ValueOf(row As DataRow, fieldName As String) As Object
            If row Is Nothing OrElse row.RowState = DataRowState.Deleted OrElse row.RowState = DataRowState.Detached Then Return Nothing
            If Not row.Table.Columns.Contains(fieldName) Then Return Nothing
            Return row(fieldName)
        End Function

        ''' <summary>True for a data row handle.</summary>
        Public Function IsDataRow(rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < Rows.Count
        End Function

        ''' <summary>True for the handle of a data row (and, with grouping, of a group row).</summary>
        Public Overridable Function IsValidRowHandle(rowHandle As Integer) As Boolean
            Return IsDataRow(rowHandle)
        End Function

        Friend Overridable Function IsFocusable(rowHandle As Integer) As Boolean
            Return IsValidRowHandle(rowHandle)
        End Function

        ''' <summary>The cell's value as stored (DBNull for an empty cell); Nothing for an invalid handle or unknown field.</summary>
        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Return ValueOf(RowOf(rowHandle), fieldName)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            If column Is Nothing Then Return Nothing
            Return GetRowCellValue(rowHandle, column.FieldName)
        End Function

        Public Function GetFocusedRowCellValue(fieldName As String) As Object
            Return GetRowCellValue(mFocused, fieldName)
        End Function

        ''' <summary>The value in row listSourceRow of the unsorted, unfiltered data source.</summary>
        Public Function GetListSourceRowCellValue(listSourceRow As Integer, fieldName As String) As Object
            If mList Is Nothing OrElse listSourceRow < 0 OrElse listSourceRow >= mList.Count Then Return Nothing
            Return ValueOf(mList(listSourceRow).Row, fieldName)
        End Function

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Return RowOf(rowHandle)
        End Function

        Public Function GetFocusedDataRow() As DataRow
            Return RowOf(mFocused)
        End Function

        ''' <summary>The cell as shown: the column's editor text or display format applied.</summary>
        Public Function GetRowCellDisplayText(rowHandle As Integer, column As GridColumn) As String
            If column Is Nothing Then Return ""
            Return DisplayText(column, GetRowCellValue(rowHandle, column))
        End Function

        Public Function GetRowCellDisplayText(rowHandle As Integer, fieldName As String) As String
            Return GetRowCellDisplayText(rowHandle, mColumns(fieldName))
        End Function

        Public Overridable Function GetFocusedDisplayText() As String
            Return GetRowCellDisplayText(mFocused, mFocusedColumn)
        End Function

        Friend Shared Function DisplayText(column As GridColumn, value As Object) As String
            If column.ColumnEdit IsNot Nothing Then
                Dim s = column.ColumnEdit.DisplayText(value)
                If s IsNot Nothing Then Return s
            End If
            Return column.DisplayFormat.Format(value)
        End Function

        ''' <summary>Handle of the first row whose field equals the value (numbers compare by value), InvalidRowHandle if none.</summary>
        Public Function LocateByValue(fieldName As String, value As Object) As Integer
            For h As Integer = 0 To Rows.Count - 1
                If ValuesEqual(GetRowCellValue(h, fieldName), value) Then Return h
            Next
            Return GridControl.InvalidRowHandle
        End Function

        Private Shared Function IsNumber(v As Object) As Boolean
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function

        Friend Shared Function ValuesEqual(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse b Is Nothing OrElse IsDBNull(a) OrElse IsDBNull(b) Then
                Return (a Is Nothing OrElse IsDBNull(a)) AndAlso (b Is Nothing OrElse IsDBNull(b))
            End If
            If IsNumber(a) AndAlso IsNumber(b) Then Return Convert.ToDecimal(a) = Convert.ToDecimal(b)
            Return String.Equals(a.ToString(), b.ToString())
        End Function

        ''' <summary>Order of two cell values: empty first, numbers by value, text without case.</summary>
        Friend Shared Function CompareValues(a As Object, b As Object) As Integer
            Dim na = a Is Nothing OrElse IsDBNull(a), nb = b Is Nothing OrElse IsDBNull(b)
            If na OrElse nb Then Return If(na, If(nb, 0, -1), 1)
            If IsNumber(a) AndAlso IsNumber(b) Then Return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b))
            If TypeOf a Is String OrElse TypeOf b Is String OrElse a.GetType() IsNot b.GetType() OrElse Not TypeOf a Is IComparable Then
                Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase)
            End If
            Return CType(a, IComparable).CompareTo(b)
        End Function

#End Region

#Region "Binding and the row list"

        Friend Overrides Sub Activate()
            Dim src As Object = If(GridControl Is Nothing, Nothing, GridControl.DataSource)
            Dim dv As DataView = TryCast(src, DataView)
            If dv Is Nothing AndAlso TypeOf src Is DataTable Then dv = CType(src, DataTable).DefaultView
            If dv Is Nothing AndAlso TypeOf src Is DataSet AndAlso CType(src, DataSet).Tables.Count > 0 Then dv = CType(src, DataSet).Tables(0).DefaultView
            If dv IsNot mList Then
                If mList IsNot Nothing Then RemoveHandler mList.ListChanged, AddressOf OnListChanged
                mList = dv
                If mList IsNot Nothing Then AddHandler mList.ListChanged, AddressOf OnListChanged
            End If
            If mList IsNot Nothing AndAlso mColumns.Count = 0 Then PopulateColumns()
            If mControl IsNot Nothing Then mLayoutDirty = True
            RequestRows()
            RequestLayout()
        End Sub

        Friend Overrides Sub Deactivate()
            If mGrid IsNot Nothing Then mGrid.EndEdit()
        End Sub

        ''' <summary>One shown column for each field of the data source.</summary>
        Public Sub PopulateColumns()
            If mList Is Nothing Then Return
            BeginUpdate()
            For Each dc As DataColumn In mList.Table.Columns
                mColumns.AddVisible(dc.ColumnName, If(dc.Caption <> dc.ColumnName, dc.Caption, ""))
            Next
            EndUpdate()
        End Sub

        Private Sub OnListChanged(sender As Object, e As ListChangedEventArgs)
            Select Case e.ListChangedType
                Case ListChangedType.ItemChanged
                    Invalidate()
                Case ListChangedType.ItemAdded
                    If SortList.Count = 0 AndAlso mFilter.Count = 0 AndAlso mFindText = "" AndAlso CustomRowFilterEvent Is Nothing _
                       AndAlso Not GroupingActive() AndAlso e.NewIndex = mList.Count - 1 AndAlso Rows.Count = mList.Count - 1 AndAlso mDataLock = 0 Then
                        ' A row appended to an unsorted, unfiltered list: no need to build the list again.
                        Snap()
                        Rows.Add(e.NewIndex)
                        HandleOf(mList(e.NewIndex).Row) = Rows.Count - 1
                        If mFocused = GridControl.InvalidRowHandle Then FocusRow(0)
                        BuildDisplay()
                        PushToGrid()
                        Fire()
                    Else
                        RequestRows()
                    End If
                Case Else
                    RequestRows()
            End Select
        End Sub

        ''' <summary>Builds the row list now, or after EndDataUpdate/EndSort while those are pending.</summary>
        Friend Sub RequestRows()
            If mDataLock > 0 OrElse mSortLock > 0 Then mRowsDirty = True Else RebuildRows()
        End Sub

        ''' <summary>Reads the data source again: filter, sort, focus, selection, then the events.</summary>
        Public Sub RefreshData()
            RebuildRows()
        End Sub

        Private Sub RebuildRows()
            mRowsDirty = False
            If mFocusedColumn Is Nothing Then mFocusedColumn = VisibleColumnsInOrder().FirstOrDefault()
            Snap()
            Try
                Dim oldRow = RowOf(mFocused), oldHandle = mFocused
                Rows.Clear() : HandleOf.Clear()
                If mList IsNot Nothing Then
                    Dim pass = FilterPass()
                    Dim words = mFindText.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim findCols = If(words.Length = 0, Nothing, VisibleColumnsInOrder())
                    For i As Integer = 0 To mList.Count - 1
                        Dim r = mList(i).Row
                        Dim vis = (pass Is Nothing OrElse pass.Contains(r)) AndAlso
                                  words.All(Function(w) findCols.Any(Function(c) DisplayText(c, ValueOf(r, c.FieldName)).IndexOf(w, StringComparison.OrdinalIgnoreCase) >= 0))
                        If CustomRowFilterEvent IsNot Nothing Then
                            Dim e As New RowFilterEventArgs(i, vis)
                            RaiseEvent CustomRowFilter(Me, e)
                            If e.Handled Then vis = e.Visible
                        End If
                        If vis Then Rows.Add(i)
                    Next
                    Dim keys = SortKeys()
                    If keys.Count > 0 Then
                        Dim vals(mList.Count - 1)() As Object
                        For Each i In Rows
                            vals(i) = keys.Select(Function(k) ValueOf(mList(i).Row, k.Key.FieldName)).ToArray()
                        Next
                        Rows.Sort(Function(x, y)
                                      For k As Integer = 0 To keys.Count - 1
                                          Dim c = CompareValues(vals(x)(k), vals(y)(k))
                                          If c <> 0 Then Return If(keys(k).Value, -c, c)
                                      Next
                                      Return x.CompareTo(y)
                                  End Function)
                    End If
                    For h As Integer = 0 To Rows.Count - 1
                        HandleOf(mList(Rows(h)).Row) = h
                    Next
                End If
                If SelGroups.Count > 0 Then SelGroups.Clear() : mSelVersion += 1
                RowsBuilt()
                ' Focus stays on its row while the row is shown, else on the same place.
                If oldRow IsNot Nothing AndAlso HandleOf.ContainsKey(oldRow) Then
                    mFocused = HandleOf(oldRow)
                ElseIf Not IsFocusable(mFocused) OrElse IsDataRow(mFocused) OrElse oldHandle = GridControl.InvalidRowHandle Then
                    mFocused = If(Rows.Count = 0, GridControl.InvalidRowHandle, Math.Max(0, Math.Min(oldHandle, Rows.Count - 1)))
                End If
                Dim removed = SelRows.RemoveWhere(Function(r) Not HandleOf.ContainsKey(r)) + SelCells.RemoveWhere(Function(c) Not HandleOf.ContainsKey(c.Item1))
                If removed > 0 Then mSelVersion += 1
                If (Not IsMultiSelect OrElse (SelRows.Count = 0 AndAlso SelCells.Count = 0)) AndAlso RowOf(mFocused) IsNot oldRow Then SelectFocused()
                BuildDisplay()
                PushToGrid()
            Finally
                Fire()
            End Try
        End Sub

        ''' <summary>The rows that pass the column filters; Nothing when there is no filter (or it cannot be read).</summary>
        Private Function FilterPass() As HashSet(Of DataRow)
            Dim crit = ToRowFilter(mFilter.Criteria)
            If crit.Trim() = "" OrElse mList.Table Is Nothing Then Return Nothing
            Try
                Dim dv As New DataView(mList.Table, crit, "", DataViewRowState.CurrentRows)
                Return New HashSet(Of DataRow)(dv.Cast(Of DataRowView)().Select(Function(v) v.Row))
            Catch ex As Exception
                Debug.WriteLine("DevExpress stand-in: filter not understood: " & crit & ": " & ex.Message)
                Return Nothing
            End Try
        End Function

        ''' <summary>Criteria in DevExpress syntax as DataView.RowFilter: Contains/StartsWith/EndsWith become LIKE, IsNull([F]) IS NULL.</summary>
        Friend Shared Function ToRowFilter(criteria As String) As String
            ' Only Contains, StartsWith and EndsWith with one bracketed field and a quoted text,
            ' and IsNull with one bracketed field, are translated here. Other functions of the
            ' DevExpress criteria language, such as Upper or Lower, reach DataView.RowFilter
            ' unchanged. FilterPass drops whatever DataView cannot parse, so every row passes,
            ' whereas DevExpress evaluates the whole criteria language.
            Dim s = Text.RegularExpressions.Regex.Replace(criteria, "(Contains|StartsWith|EndsWith)\(\s*(\[[^\]]+\])\s*,\s*'((?:[^']|'')*)'\s*\)",
                Function(m)
                    Dim f = m.Groups(1).Value.ToLowerInvariant()
                    Dim v = LikeEscape(m.Groups(3).Value)
                    Return m.Groups(2).Value & " LIKE '" & If(f = "startswith", "", "%") & v & If(f = "endswith", "", "%") & "'"
                End Function, Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return Text.RegularExpressions.Regex.Replace(s, "IsNull\(\s*(\[[^\]]+\])\s*\)", "$1 IS NULL", Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function

        ''' <summary>Text for a LIKE pattern: the wildcard characters taken literally.</summary>
        Friend Shared Function LikeEscape(s As String) As String
            Dim sb As New Text.StringBuilder
            For Each ch In s
                If "[]*%".IndexOf(ch) >= 0 Then sb.Append("[").Append(ch).Append("]") Else sb.Append(ch)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>The sort keys in order (column, descending); grouping puts its columns first.</summary>
        Friend Overridable Function SortKeys() As List(Of KeyValuePair(Of GridColumn, Boolean))
            Return SortList.Select(Function(c) New KeyValuePair(Of GridColumn, Boolean)(c, mSortDesc.Contains(c))).ToList()
        End Function

        Friend Overridable Function GroupingActive() As Boolean
            Return False
        End Function

        Friend Overridable Sub OnGroupingChanged()
        End Sub

        ''' <summary>Called when the row list has been built, before focus and display are set.</summary>
        Friend Overridable Sub RowsBuilt()
        End Sub

        ''' <summary>Groups by the column at the place index among the grouping columns (-1: not grouped).</summary>
        Friend Sub SetGroupIndex(column As GridColumn, index As Integer)
            If column.GroupIndex = index Then Return
            GroupList.Remove(column)
            If index >= 0 Then GroupList.Insert(Math.Min(index, GroupList.Count), column)
            OnGroupingChanged()
        End Sub

        ''' <summary>Fills Display (grid row -> handle) from Rows.</summary>
        Friend Overridable Sub BuildDisplay()
            Display.Clear()
            Display.AddRange(Enumerable.Range(0, Rows.Count))
            IndexDisplay()
        End Sub

        Friend Sub IndexDisplay()
            DisplayIndexOf.Clear()
            For i As Integer = 0 To Display.Count - 1
                DisplayIndexOf(Display(i)) = i
            Next
        End Sub

#End Region

#Region "Focus, selection and events"

        ''' <summary>True when more than one row (or cell) can be selected.</summary>
        Friend Overridable ReadOnly Property IsMultiSelect As Boolean
            Get
                Return False
            End Get
        End Property

        Friend Overridable ReadOnly Property IsCellSelect As Boolean
            Get
                Return False
            End Get
        End Property

        Private Sub FocusRow(rowHandle As Integer)
            mFocused = rowHandle
            SelectFocused()
        End Sub

        ''' <summary>The focused row (or cell) becomes the only one selected.</summary>
        Private Sub SelectFocused()
            Dim r = RowOf(mFocused)
            Dim before = SelRows.Count + SelCells.Count + SelGroups.Count
            SelRows.Clear() : SelCells.Clear() : SelGroups.Clear()
            If mFocused < 0 AndAlso IsValidRowHandle(mFocused) Then
                SelGroups.Add(mFocused)
            ElseIf r IsNot Nothing Then
                If IsCellSelect Then
                    If mFocusedColumn IsNot Nothing Then SelCells.Add(Tuple.Create(r, mFocusedColumn))
                Else
                    SelRows.Add(r)
                End If
            End If
            If before > 0 OrElse SelRows.Count + SelCells.Count + SelGroups.Count > 0 Then mSelVersion += 1
        End Sub

        ''' <summary>Starts a change: the first call remembers focus, count and selection.</summary>
        Friend Sub Snap()
            If mOps = 0 Then
                mSnapFocus = mFocused : mSnapRow = RowOf(mFocused) : mSnapCount = RowCount
                mSnapSel = mSelVersion : mSnapColumn = mFocusedColumn
            End If
            mOps += 1
        End Sub

        ''' <summary>Ends a change: the last call raises the events of what changed.</summary>
        Friend Sub Fire()
            If mOps > 0 Then mOps -= 1
            If mOps > 0 Then Return
            Dim focusChanged = mFocused <> mSnapFocus OrElse RowOf(mFocused) IsNot mSnapRow
            Dim columnChanged = mFocusedColumn IsNot mSnapColumn
            Dim selChanged = mSelVersion <> mSnapSel
            Dim countChanged = RowCount <> mSnapCount
            Dim prevFocus = mSnapFocus, prevColumn = mSnapColumn
            If focusChanged Then RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prevFocus, mFocused))
            If columnChanged Then RaiseEvent FocusedColumnChanged(Me, New FocusedColumnChangedEventArgs(prevColumn, mFocusedColumn))
            If selChanged Then RaiseEvent SelectionChanged(Me, New DevExpress.Data.SelectionChangedEventArgs)
            If countChanged Then RaiseEvent RowCountChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Adds the row to the selection (with single selection it focuses the row).</summary>
        Public Sub SelectRow(rowHandle As Integer)
            ChangeSelection(rowHandle, True)
        End Sub

        Public Sub UnselectRow(rowHandle As Integer)
            ChangeSelection(rowHandle, False)
        End Sub

        Private Sub ChangeSelection(rowHandle As Integer, selectIt As Boolean)
            Dim r = RowOf(rowHandle)
            If r Is Nothing Then Return
            Snap()
            If Not IsMultiSelect Then
                If selectIt Then FocusRow(rowHandle)
            ElseIf IsCellSelect Then
                For Each c In VisibleOrder
                    If selectIt Then SelCells.Add(Tuple.Create(r, c)) Else SelCells.Remove(Tuple.Create(r, c))
                Next
                mSelVersion += 1
            ElseIf If(selectIt, SelRows.Add(r), SelRows.Remove(r)) Then
                mSelVersion += 1
            End If
            PushToGrid()
            Fire()
        End Sub

        Public Sub SelectRange(startRowHandle As Integer, endRowHandle As Integer)
            BeginSelection()
            For h As Integer = Math.Min(startRowHandle, endRowHandle) To Math.Max(startRowHandle, endRowHandle)
                SelectRow(h)
            Next
            EndSelection()
        End Sub

        Public Sub SelectAll()
            If Not IsMultiSelect Then Return
            SelectRange(0, Rows.Count - 1)
        End Sub

        Public Sub ClearSelection()
            If SelRows.Count = 0 AndAlso SelCells.Count = 0 AndAlso SelGroups.Count = 0 Then Return
            Snap()
            SelRows.Clear() : SelCells.Clear() : SelGroups.Clear()
            mSelVersion += 1
            PushToGrid()
            Fire()
        End Sub

        ''' <summary>Holds the selection events and the grid until EndSelection.</summary>
        Public Sub BeginSelection()
            BeginUpdate()
        End Sub

        Public Sub EndSelection()
            EndUpdate()
        End Sub

        ''' <summary>Handles of the selected rows in view order.</summary>
        Public Function GetSelectedRows() As Integer()
            Dim hs = If(IsCellSelect, SelCells.Select(Function(c) c.Item1).Distinct(), SelRows.AsEnumerable())
            Dim hh = hs.Where(Function(r) HandleOf.ContainsKey(r)).Select(Function(r) HandleOf(r)).Concat(SelGroups)
            Return hh.OrderBy(Function(h) If(DisplayIndexOf.ContainsKey(h), DisplayIndexOf(h), Integer.MaxValue)).ThenBy(Function(h) h).ToArray()
        End Function

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows().Length
            End Get
        End Property

        Public Function IsRowSelected(rowHandle As Integer) As Boolean
            Dim r = RowOf(rowHandle)
            If r Is Nothing Then Return SelGroups.Contains(rowHandle)
            If IsCellSelect Then Return SelCells.Any(Function(c) c.Item1 Is r)
            Return SelRows.Contains(r)
        End Function

        Friend Sub SetCellSelected(rowHandle As Integer, column As GridColumn, selectIt As Boolean)
            Dim r = RowOf(rowHandle)
            If r Is Nothing OrElse column Is Nothing Then Return
            Snap()
            If Not IsMultiSelect Then
                If selectIt Then mFocusedColumn = column : FocusRow(rowHandle)
            ElseIf If(selectIt, SelCells.Add(Tuple.Create(r, column)), SelCells.Remove(Tuple.Create(r, column))) Then
                mSelVersion += 1
            End If
            PushToGrid()
            Fire()
        End Sub

        Friend Function SelectedCells() As List(Of Tuple(Of Integer, GridColumn))
            Return SelCells.Where(Function(c) HandleOf.ContainsKey(c.Item1)).Select(Function(c) Tuple.Create(HandleOf(c.Item1), c.Item2)) _
                           .OrderBy(Function(c) c.Item1).ThenBy(Function(c) c.Item2.VisibleIndex).ToList()
        End Function

        ''' <summary>Holds the grid and the events until EndUpdate.</summary>
        Public Sub BeginUpdate()
            mPaintLock += 1
            Snap()
        End Sub

        Public Sub EndUpdate()
            If mPaintLock = 0 Then Return
            mPaintLock -= 1
            If mPaintLock = 0 Then
                If mLayoutDirty Then RequestLayout()
                If mGridDirty Then PushToGrid()
            End If
            Fire()
        End Sub

        ''' <summary>Also holds reading the data source until EndDataUpdate.</summary>
        Public Sub BeginDataUpdate()
            mDataLock += 1
            BeginUpdate()
        End Sub

        Public Sub EndDataUpdate()
            If mDataLock = 0 Then Return
            mDataLock -= 1
            If mDataLock = 0 AndAlso mRowsDirty Then RebuildRows()
            EndUpdate()
        End Sub

#End Region

#Region "Sorting and filtering"

        Public Sub BeginSort()
            mSortLock += 1
            BeginUpdate()
        End Sub

        Public Sub EndSort()
            If mSortLock = 0 Then Return
            mSortLock -= 1
            If mSortLock = 0 Then
                RebuildRows()
                RaiseEvent EndSorting(Me, EventArgs.Empty)
            End If
            EndUpdate()
        End Sub

        Public Sub ClearSorting()
            BeginSort()
            For Each c In SortList.ToList()
                SetSortOrder(c, DevExpress.Data.ColumnSortOrder.None, -1)
            Next
            EndSort()
        End Sub

        Friend Function GetSortOrder(column As GridColumn) As DevExpress.Data.ColumnSortOrder
            If Not SortList.Contains(column) Then Return DevExpress.Data.ColumnSortOrder.None
            Return If(mSortDesc.Contains(column), DevExpress.Data.ColumnSortOrder.Descending, DevExpress.Data.ColumnSortOrder.Ascending)
        End Function

        ''' <summary>Sorts by the column (a newly sorted column becomes the last key, or the key at sortIndex).</summary>
        Friend Sub SetSortOrder(column As GridColumn, order As DevExpress.Data.ColumnSortOrder, sortIndex As Integer)
            BeginSort()
            If order = DevExpress.Data.ColumnSortOrder.None Then
                SortList.Remove(column) : mSortDesc.Remove(column)
            Else
                If sortIndex >= 0 Then SortList.Remove(column)
                If Not SortList.Contains(column) Then SortList.Insert(If(sortIndex < 0, SortList.Count, Math.Min(sortIndex, SortList.Count)), column)
                If order = DevExpress.Data.ColumnSortOrder.Descending Then mSortDesc.Add(column) Else mSortDesc.Remove(column)
            End If
            EndSort()
        End Sub

        ''' <summary>A click on a header: sorts by the column, ascending first then toggling; with Shift the column is added to the sort.</summary>
        Friend Sub SortByClick(column As GridColumn, addToSort As Boolean)
            If column.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False OrElse Not AllowSortByClick Then Return
            Dim order = If(GetSortOrder(column) = DevExpress.Data.ColumnSortOrder.Ascending, DevExpress.Data.ColumnSortOrder.Descending, DevExpress.Data.ColumnSortOrder.Ascending)
            BeginSort()
            If Not addToSort Then
                For Each c In SortList.ToList()
                    If c IsNot column Then SetSortOrder(c, DevExpress.Data.ColumnSortOrder.None, -1)
                Next
            End If
            SetSortOrder(column, order, -1)
            EndSort()
        End Sub

        Friend Overridable ReadOnly Property AllowSortByClick As Boolean
            Get
                Return True
            End Get
        End Property

        Private Sub OnFilterChanged()
            RequestRows()
            Invalidate()
            If GridControl IsNot Nothing AndAlso GridControl.MainViewOrNothing Is Me Then GridControl.ArrangeChildren()
            RaiseEvent ColumnFilterChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub ClearColumnsFilter()
            mFilter.Clear()
        End Sub

        Public Sub ShowFindPanel()
            If mFindBox Is Nothing Then
                mFindBox = New Controls.FindControl With {.Dock = DockStyle.Top}
                AddHandler mFindBox.TextChanged, AddressOf OnFindTextChanged
                AddHandler mFindBox.KeyDown, AddressOf OnFindKeyDown
            End If
            mFindShown = True
            If GridControl IsNot Nothing Then GridControl.ArrangeChildren()
            If mFindBox.CanFocus Then mFindBox.Focus()
        End Sub

        ''' <summary>Hides the find panel and drops its filter.</summary>
        Public Sub HideFindPanel()
            mFindShown = False
            ApplyFindFilter("")
            If GridControl IsNot Nothing Then GridControl.ArrangeChildren()
        End Sub

        ''' <summary>Shows the rows where every word of the text is in one of the shown columns.</summary>
        Public Sub ApplyFindFilter(text As String)
            mFindTimer.Stop()
            If mFindBox IsNot Nothing AndAlso mFindBox.Text <> If(text, "") Then
                RemoveHandler mFindBox.TextChanged, AddressOf OnFindTextChanged
                mFindBox.Text = If(text, "")
                AddHandler mFindBox.TextChanged, AddressOf OnFindTextChanged
            End If
            If mFindText = If(text, "") Then Return
            mFindText = If(text, "")
            RequestRows()
        End Sub

        ''' <summary>The panels shown with the view, from the bottom one to the top one (here the find panel while shown).</summary>
        Friend Overridable Function PanelControls() As List(Of Control)
            Dim l As New List(Of Control)
            If mFindShown Then l.Add(mFindBox)
            Return l
        End Function

        Private Sub OnFindTextChanged(sender As Object, e As EventArgs)
            If mOptionsFind.FindMode = DevExpress.XtraEditors.FindMode.FindClick Then Return
            mFindTimer.Stop()
            mFindTimer.Interval = Math.Max(1, mOptionsFind.FindDelay)
            mFindTimer.Start()
        End Sub

        Private Sub mFindTimer_Tick(sender As Object, e As EventArgs) Handles mFindTimer.Tick
            ApplyFindFilter(mFindBox.Text)
        End Sub

        Private Sub OnFindKeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then ApplyFindFilter(mFindBox.Text) : e.Handled = True
            If e.KeyCode = Keys.Escape Then ApplyFindFilter("") : e.Handled = True
        End Sub

#End Region

#Region "Columns and layout"

        Friend Sub SetVisibleIndex(column As GridColumn, index As Integer)
            VisibleOrder.Remove(column)
            If index >= 0 Then VisibleOrder.Insert(Math.Min(index, VisibleOrder.Count), column)
            If mFocusedColumn Is column AndAlso index < 0 Then FocusedColumn = Nothing
            RequestLayout()
        End Sub

        Friend Sub ForgetColumn(column As GridColumn)
            VisibleOrder.Remove(column)
            SortList.Remove(column) : mSortDesc.Remove(column) : GroupList.Remove(column)
            mFilter.Remove(column)
            If mFocusedColumn Is column Then mFocusedColumn = Nothing
        End Sub

        Friend Sub OnColumnsChanged()
            RequestLayout()
        End Sub

        ''' <summary>Shown columns left to right: those fixed left first, then by VisibleIndex.</summary>
        Friend Function VisibleColumnsInOrder() As List(Of GridColumn)
            Return VisibleOrder.OrderBy(Function(c) If(c.Fixed = FixedStyle.Left, 0, If(c.Fixed = FixedStyle.Right, 2, 1))).ToList()
        End Function

        Public Overrides Sub LayoutChanged()
            RequestLayout()
        End Sub

        Public Overrides Sub Invalidate()
            If mControl IsNot Nothing Then mControl.Invalidate()
        End Sub

        Public Overrides Function PostEditor() As Boolean
            If mGrid Is Nothing OrElse mGrid.Pushing OrElse Not mGrid.IsCurrentCellInEditMode Then Return True
            Return mGrid.EndEdit()
        End Function

        ''' <summary>Ends the cell edit, saving its value.</summary>
        Public Sub CloseEditor()
            PostEditor()
        End Sub

        Friend Sub OnColumnWidthChanged(column As GridColumn)
            If mGrid IsNot Nothing AndAlso Not mGrid.Syncing Then mGrid.ApplyWidths()
        End Sub

        Public Sub BestFitColumns()
            BeginUpdate()
            For Each c In VisibleOrder.ToList()
                BestFitColumn(c)
            Next
            EndUpdate()
        End Sub

        Friend Sub BestFitColumn(column As GridColumn)
            Dim f = ViewFont()
            Dim w = TextRenderer.MeasureText(column.GetCaption(), f).Width + 24
            ' The stub measures only the caption and at most the first 2000 data rows, with fixed
            ' paddings of 24 and 10 pixels. DevExpress, with its default BestFitMaxRowCount of -1,
            ' measures every row.
            For h As Integer = 0 To Math.Min(Rows.Count, 2000) - 1
                w = Math.Max(w, TextRenderer.MeasureText(GetRowCellDisplayText(h, column), f).Width + 10)
            Next
            If column.MaxWidth > 0 Then w = Math.Min(w, column.MaxWidth)
            column.Width = w
        End Sub

        ''' <summary>The font of the rows.</summary>
        Friend Overridable Function ViewFont() As Font
            Return If(GridControl IsNot Nothing, GridControl.Font, Control.DefaultFont)
        End Function

        ''' <summary>The control that shows this view inside its GridControl.</summary>
        Friend ReadOnly Property ViewControl As Control
            Get
                If mControl Is Nothing Then
                    mControl = NewViewControl()
                    mGrid = TryCast(mControl, DevExpress.Stub.Internal.InnerGrid)
                    mLayoutDirty = True
                    RequestLayout()
                End If
                Return mControl
            End Get
        End Property

        ''' <summary>A new control for the view: a DataGridView (CardView draws its own cards).</summary>
        Friend Overridable Function NewViewControl() As Control
            Return New DevExpress.Stub.Internal.InnerGrid(Me)
        End Function

        Friend ReadOnly Property Grid As DevExpress.Stub.Internal.InnerGrid
            Get
                Return mGrid
            End Get
        End Property

        ''' <summary>Lays the grid out again (columns, options, rows), now or at EndUpdate/EndInit.</summary>
        Friend Sub RequestLayout()
            If mControl Is Nothing Then Return
            If mPaintLock > 0 OrElse InitDepth > 0 OrElse (GridControl IsNot Nothing AndAlso GridControl.Initializing) Then mLayoutDirty = True : Return
            mLayoutDirty = False
            CType(mControl, DevExpress.Stub.Internal.IViewControl).Rebuild()
            PushToGrid()
            If GridControl IsNot Nothing AndAlso GridControl.MainViewOrNothing Is Me Then GridControl.ArrangeChildren()
        End Sub

        ''' <summary>Shows rows, focus and selection in the grid.</summary>
        Friend Sub PushToGrid()
            If mControl Is Nothing Then Return
            If mPaintLock > 0 OrElse mLayoutDirty Then mGridDirty = True : Return
            mGridDirty = False
            CType(mControl, DevExpress.Stub.Internal.IViewControl).ShowState()
        End Sub

        ''' <summary>The user moved the grid's current cell or changed its selection.</summary>
        Friend Sub OnGridState(rowHandle As Integer, column As GridColumn, rows As IEnumerable(Of DataRow), cells As IEnumerable(Of Tuple(Of DataRow, GridColumn)), groups As IEnumerable(Of Integer))
            Snap()
            mFocused = rowHandle
            mFocusedColumn = column
            Dim newRows As New HashSet(Of DataRow)(rows), newCells As New HashSet(Of Tuple(Of DataRow, GridColumn))(cells)
            If Not newRows.SetEquals(SelRows) OrElse Not newCells.SetEquals(SelCells) OrElse Not SelGroups.SetEquals(groups) Then
                SelRows.Clear() : SelRows.UnionWith(newRows)
                SelCells.Clear() : SelCells.UnionWith(newCells)
                SelGroups.Clear() : SelGroups.UnionWith(groups)
                mSelVersion += 1
            End If
            Fire()
        End Sub

        Friend Sub RaiseCellValueChanging(rowHandle As Integer, column As GridColumn, value As Object)
            RaiseEvent CellValueChanging(Me, New CellValueChangedEventArgs(rowHandle, column, value))
        End Sub

        ''' <summary>Saves an edited value into the row (empty text as DBNull) and raises CellValueChanged.</summary>
        Friend Sub SetRowCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            Dim r = RowOf(rowHandle)
            If r Is Nothing OrElse Not r.Table.Columns.Contains(column.FieldName) Then Return
            Dim t = r.Table.Columns(column.FieldName).DataType
            Dim v As Object = value
            If v Is Nothing OrElse (TypeOf v Is String AndAlso t IsNot GetType(String) AndAlso CStr(v).Trim() = "") Then
                v = DBNull.Value
            ElseIf Not IsDBNull(v) AndAlso Not t.IsInstanceOfType(v) Then
                v = Convert.ChangeType(v, t)
            End If
            r(column.FieldName) = v
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, column, v))
        End Sub

        ''' <summary>Whether the cell may be edited.</summary>
        Friend Overridable Function CanEdit(rowHandle As Integer, column As GridColumn) As Boolean
            Return IsDataRow(rowHandle) AndAlso mOptionsBehavior.Editable AndAlso Not mOptionsBehavior.ReadOnly AndAlso
                   column.OptionsColumn.AllowEdit AndAlso Not column.OptionsColumn.ReadOnly AndAlso
                   SourceTable IsNot Nothing AndAlso SourceTable.Columns.Contains(column.FieldName)
        End Function

        ''' <summary>The value the grid shows in a cell of the display row.</summary>
        Friend Overridable Function DisplayCellValue(rowHandle As Integer, column As GridColumn) As Object
            Return GetRowCellValue(rowHandle, column)
        End Function

        ''' <summary>A value the user typed into a cell of the display row.</summary>
        Friend Overridable Sub PushCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            SetRowCellValue(rowHandle, column, value)
        End Sub

        ''' <summary>Applies the view's options and appearances to the grid (GridView adds its own).</summary>
        Friend Overridable Sub ApplyOptions(g As DataGridView)
            g.DefaultCellStyle.Font = ViewFont()
            g.RowTemplate.Height = ViewFont().Height + 8
            g.MultiSelect = IsMultiSelect
            g.SelectionMode = If(IsCellSelect, DataGridViewSelectionMode.CellSelect, DataGridViewSelectionMode.FullRowSelect)
        End Sub

        ''' <summary>Colours of a cell before drawing (row appearances).</summary>
        Friend Overridable Sub StyleCell(rowHandle As Integer, column As GridColumn, style As DataGridViewCellStyle)
        End Sub

#End Region

    End Class

End Namespace
