' Stand-in for DevExpress.XtraGrid (GridControl and its parts) and DevExpress.XtraGrid.Columns: only the
' members the program calls, written from its callers. GridControl hosts the control of its MainView
' (a DataGridView for grid views, see ColumnView.vb) and, above it, the view's find panel.

Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid

    ''' <summary>
    ''' GridControl holds a main view and its collection of views, and makes a GridView the main
    ''' view the first time MainView is read while none is set. Setting MainView, setting DataSource
    ''' or the final EndInit activates the view. Setting MainView and the final EndInit also dock
    ''' the view's control and panels inside the grid. BeginInit calls nest, and no arranging
    ''' happens until the count falls back to zero. Columns join a view when added to its Columns. A
    ''' visible or group index set before then is held and applied on Attach.
    ''' </summary>
    Public Class GridControl : Inherits Control : Implements ISupportInitialize
        ''' <summary>Row handle of the auto-filter row.</summary>
        Public Const AutoFilterRowHandle As Integer = -2147483646
        ''' <summary>Row handle that names no row (what LocateByValue returns on a miss).</summary>
        Public Const InvalidRowHandle As Integer = Integer.MinValue

        Private mMainView As BaseView
        Private ReadOnly mViews As ViewRepositoryCollection
        Private mDataSource As Object
        Private mInit As Integer

        ''' <summary>Raised when MainView changes.</summary>
        Public Event DefaultViewChanged As EventHandler

        Public Sub New()
            mViews = New ViewRepositoryCollection(Me)
            SetStyle(ControlStyles.Selectable, True)
            Size = New Size(400, 200)
        End Sub

        Public ReadOnly Property ViewCollection As ViewRepositoryCollection
            Get
                Return mViews
            End Get
        End Property

        Public ReadOnly Property RepositoryItems As New DevExpress.XtraEditors.Repository.RepositoryItemCollection
        Public ReadOnly Property EmbeddedNavigator As New ControlNavigator
        ''' <summary>
        ''' Setting this to True shows no navigator in this stub, unlike DevExpress, which shows the
        ''' record navigator at the grid's foot.
        ''' </summary>
        Public Property UseEmbeddedNavigator As Boolean
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property LevelTree As New GridLevelTree

        ''' <summary>The view shown. Read while none is set, it makes a GridView the main view.</summary>
        Public Property MainView As BaseView
            Get
                If mMainView Is Nothing Then Me.MainView = New GridView(Me)
                Return mMainView
            End Get
            Set(value As BaseView)
                If value Is mMainView Then Return
                If mMainView IsNot Nothing Then mMainView.Deactivate()
                mMainView = value
                If value IsNot Nothing Then
                    If value.GridControl IsNot Me Then value.GridControl = Me
                    If Not mViews.Contains(value) Then mViews.Add(value)
                    value.Activate()
                End If
                ArrangeChildren()
                RaiseEvent DefaultViewChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Friend ReadOnly Property MainViewOrNothing As BaseView
            Get
                Return mMainView
            End Get
        End Property

        ''' <summary>A DataTable or DataView; the main view shows its rows.</summary>
        Public Property DataSource As Object
            Get
                Return mDataSource
            End Get
            Set(value As Object)
                ' Only a DataTable or DataView is shown by this stub, unlike DevExpress, which
                ' also binds other list sources such as a BindingSource or a List(Of T).
                mDataSource = value
                If mMainView IsNot Nothing Then mMainView.Activate()
            End Set
        End Property

        Friend ReadOnly Property Initializing As Boolean
            Get
                Return mInit > 0
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInit += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If mInit > 0 Then mInit -= 1
            If mInit = 0 AndAlso mMainView IsNot Nothing Then mMainView.Activate() : ArrangeChildren()
        End Sub

        Public Sub BeginUpdate()
            Dim v = TryCast(MainView, ColumnView)
            If v IsNot Nothing Then v.BeginUpdate()
        End Sub

        Public Sub EndUpdate()
            Dim v = TryCast(MainView, ColumnView)
            If v IsNot Nothing Then v.EndUpdate()
        End Sub

        ''' <summary>Reads the rows of the DataSource again.</summary>
        Public Sub RefreshDataSource()
            Dim v = TryCast(MainView, ColumnView)
            If v IsNot Nothing Then v.RefreshData()
        End Sub

        Public Sub ForceInitialize()
            MainView.Activate()
        End Sub

        ''' <summary>Repaints the grid with everything inside it.</summary>
        Public Shadows Sub Invalidate()
            MyBase.Invalidate(True)
        End Sub

        ''' <summary>Shows the main view's control filling the grid, with its panels (find, group, filter) around it.</summary>
        Friend Sub ArrangeChildren()
            If mInit > 0 Then Return
            Dim wanted As New List(Of Control)
            Dim v = TryCast(mMainView, ColumnView)
            If v IsNot Nothing Then
                wanted.Add(v.ViewControl)
                wanted.AddRange(v.PanelControls())
                v.ViewControl.Dock = DockStyle.Fill
            End If
            SuspendLayout()
            For Each c As Control In Controls.Cast(Of Control).ToList()
                If Not wanted.Contains(c) Then Controls.Remove(c)
            Next
            ' Docking goes from the last child to the first: the fill control is first, the topmost panel last.
            For i As Integer = 0 To wanted.Count - 1
                If Not Controls.Contains(wanted(i)) Then Controls.Add(wanted(i))
                Controls.SetChildIndex(wanted(i), i)
                wanted(i).ContextMenuStrip = ContextMenuStrip
                wanted(i).Invalidate()
            Next
            ResumeLayout()
            If mMainView IsNot Nothing Then mMainView.OnArranged()
        End Sub

        Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
            MyBase.OnContextMenuStripChanged(e)
            For Each c As Control In Controls
                c.ContextMenuStrip = ContextMenuStrip
            Next
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            For Each v In mViews
                v.LayoutChanged()
            Next
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Dim v = TryCast(mMainView, ColumnView)
            If v IsNot Nothing AndAlso Controls.Contains(v.ViewControl) AndAlso v.ViewControl.CanFocus Then v.ViewControl.Focus()
        End Sub

        ' The inner control's mouse events, raised again on the grid in the grid's coordinates.
        Friend Sub ForwardDoubleClick(e As EventArgs)
            OnDoubleClick(e)
        End Sub

        Friend Sub ForwardClick(e As EventArgs)
            OnClick(e)
        End Sub

        Friend Sub ForwardMouseDown(e As MouseEventArgs)
            OnMouseDown(e)
        End Sub

        Friend Sub ForwardMouseUp(e As MouseEventArgs)
            OnMouseUp(e)
        End Sub

        Public Sub ExportToXlsx(filePath As String)
            Export(filePath, "xlsx")
        End Sub

        Public Sub ExportToXls(filePath As String)
            Export(filePath, "xls")
        End Sub

        Public Sub ExportToHtml(filePath As String)
            Export(filePath, "html")
        End Sub

        Public Sub ExportToText(filePath As String)
            Export(filePath, "text")
        End Sub

        Public Sub ExportToPdf(filePath As String)
            Export(filePath, "pdf")
        End Sub

        Public Sub ExportToRtf(filePath As String)
            Export(filePath, "rtf")
        End Sub

        ''' <summary>Writes the main view's visible columns and rows (in view order) to a file of the format.</summary>
        Private Sub Export(filePath As String, format As String)
            ' This stub writes only a caption row and the display text of each data row, unlike
            ' DevExpress, whose exports also carry the view's group rows and cell formatting.
            Dim v = TryCast(MainView, ColumnView)
            If v Is Nothing Then Return
            Dim cols = v.VisibleColumnsInOrder()
            Dim cells As New List(Of String())
            cells.Add(cols.Select(Function(c) c.GetCaption()).ToArray())
            For h As Integer = 0 To v.DataRowCount - 1
                Dim hh = h
                cells.Add(cols.Select(Function(c) v.GetRowCellDisplayText(hh, c)).ToArray())
            Next
            DevExpress.Stub.Internal.GridExport.Write(filePath, format, cells)
        End Sub
    End Class

    ''' <summary>The views of a grid; the main view always stays in it.</summary>
    Public Class ViewRepositoryCollection : Inherits System.Collections.ObjectModel.Collection(Of BaseView)
        Private ReadOnly mGrid As GridControl

        Friend Sub New(grid As GridControl)
            mGrid = grid
        End Sub

        Public Sub AddRange(views As BaseView())
            For Each v In views
                Add(v)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseView)
            If Contains(item) Then Return
            If item.GridControl Is Nothing Then item.GridControl = mGrid
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If mGrid.MainViewOrNothing IsNot Nothing Then MyBase.InsertItem(0, mGrid.MainViewOrNothing)
        End Sub
    End Class

    ''' <summary>The record navigator at the grid's foot; its settings are kept only.</summary>
    Public Class ControlNavigator
        Public Property Margin As Padding
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
    End Class

    Public Class GridLevelTree
        Public ReadOnly Property Nodes As New GridLevelNodeCollection
    End Class

    Public Class GridLevelNodeCollection : Inherits System.Collections.ObjectModel.Collection(Of GridLevelNode)
        Public Sub AddRange(nodes As GridLevelNode())
            For Each n In nodes
                Add(n)
            Next
        End Sub
    End Class

    ''' <summary>A detail level of the grid (master-detail relations are not shown by the stand-in).</summary>
    Public Class GridLevelNode
        Public Property RelationName As String = ""
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Controls

    ''' <summary>The text box of a view's find panel: while it has the focus it is the form's ActiveControl.</summary>
    Public Class FindControl : Inherits TextBox
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Public Enum FixedStyle
        None
        Left
        Right
    End Enum

    ''' <summary>A filter on a column: the criteria (DataView.RowFilter syntax, e.g. "Id IN (1,2)") and the text shown for it.</summary>
    Public Class ColumnFilterInfo
        Public Sub New()
            Me.New("", "")
        End Sub

        Public Sub New(filterString As String, displayText As String)
            Me.FilterString = If(filterString, "")
            Me.DisplayText = If(displayText, "")
        End Sub

        Public ReadOnly Property FilterString As String
        Public ReadOnly Property DisplayText As String
    End Class

    Public Class OptionsColumn
        Friend Column As GridColumn
        Private mAllowEdit As Boolean = True
        Private mReadOnly As Boolean

        Public Property AllowEdit As Boolean
            Get
                Return mAllowEdit
            End Get
            Set(value As Boolean)
                mAllowEdit = value : Column.OnLayoutChanged()
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return mReadOnly
            End Get
            Set(value As Boolean)
                mReadOnly = value : Column.OnLayoutChanged()
            End Set
        End Property

        Public Property AllowSort As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
    End Class

    ''' <summary>A column of a view, bound to the field FieldName of the rows.</summary>
    Public Class GridColumn
        Friend View As ColumnView
        Private mFieldName As String = ""
        Private mCaption As String = ""
        Private mWidth As Integer = 75
        Private mFixed As FixedStyle
        Private mPendingGroupIndex As Integer = -1
        Private mPendingVisibleIndex As Integer = -1
        Private mColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem

        Public Sub New()
            OptionsColumn = New OptionsColumn With {.Column = Me}
            Dim changed As Action = AddressOf OnLayoutChanged
            DisplayFormat.Changed = changed
            AppearanceHeader.Changed = changed
            AppearanceCell.Changed = Sub() If View IsNot Nothing Then View.Invalidate()
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object
        Public ReadOnly Property OptionsColumn As OptionsColumn
        Public ReadOnly Property DisplayFormat As New DevExpress.Utils.FormatInfo
        Public ReadOnly Property AppearanceHeader As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceCell As New DevExpress.Utils.AppearanceObject
        ''' <summary>Largest width BestFit gives (0: no limit).</summary>
        Public Property MaxWidth As Integer
        ''' <summary>Index of the header image in the view's Images (-1: none).</summary>
        Public Property ImageIndex As Integer = -1

        Public Property FieldName As String
            Get
                Return mFieldName
            End Get
            Set(value As String)
                mFieldName = If(value, "") : OnLayoutChanged()
            End Set
        End Property

        Public Property Caption As String
            Get
                Return mCaption
            End Get
            Set(value As String)
                mCaption = If(value, "") : OnLayoutChanged()
            End Set
        End Property

        ''' <summary>The header text: Caption, or FieldName when no caption is set.</summary>
        Public Function GetCaption() As String
            Return If(mCaption <> "", mCaption, mFieldName)
        End Function

        Public Property Width As Integer
            Get
                Return mWidth
            End Get
            Set(value As Integer)
                mWidth = Math.Max(1, value)
                If View IsNot Nothing Then View.OnColumnWidthChanged(Me)
            End Set
        End Property

        ''' <summary>Place among the visible columns, -1 when hidden; setting it shows the column there.</summary>
        Public Property VisibleIndex As Integer
            Get
                If View Is Nothing Then Return mPendingVisibleIndex
                Return View.VisibleOrder.IndexOf(Me)
            End Get
            Set(value As Integer)
                If View Is Nothing Then mPendingVisibleIndex = value Else View.SetVisibleIndex(Me, value)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return VisibleIndex >= 0
            End Get
            Set(value As Boolean)
                If value = Visible Then Return
                VisibleIndex = If(value, Integer.MaxValue, -1)
            End Set
        End Property

        Public Property Fixed As FixedStyle
            Get
                Return mFixed
            End Get
            Set(value As FixedStyle)
                mFixed = value : OnLayoutChanged()
            End Set
        End Property

        Public Property SortOrder As DevExpress.Data.ColumnSortOrder
            Get
                If View Is Nothing Then Return DevExpress.Data.ColumnSortOrder.None
                Return View.GetSortOrder(Me)
            End Get
            Set(value As DevExpress.Data.ColumnSortOrder)
                If View IsNot Nothing Then View.SetSortOrder(Me, value, -1)
            End Set
        End Property

        ''' <summary>Place among the sorted columns, -1 when not sorted.</summary>
        Public Property SortIndex As Integer
            Get
                If View Is Nothing Then Return -1
                Return View.SortList.IndexOf(Me)
            End Get
            Set(value As Integer)
                If View Is Nothing Then Return
                View.SetSortOrder(Me, If(value < 0, DevExpress.Data.ColumnSortOrder.None,
                                         If(SortOrder = DevExpress.Data.ColumnSortOrder.None, DevExpress.Data.ColumnSortOrder.Ascending, SortOrder)), value)
            End Set
        End Property

        ''' <summary>Place among the grouping columns, -1 when the rows are not grouped by this column.</summary>
        Public Property GroupIndex As Integer
            Get
                If View Is Nothing Then Return mPendingGroupIndex
                Return View.GroupList.IndexOf(Me)
            End Get
            Set(value As Integer)
                If View Is Nothing Then mPendingGroupIndex = value Else View.SetGroupIndex(Me, value)
            End Set
        End Property

        ''' <summary>Index of the column in its view's Columns.</summary>
        Public ReadOnly Property ColumnHandle As Integer
            Get
                Return AbsoluteIndex
            End Get
        End Property

        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                If View Is Nothing Then Return -1
                Return View.Columns.IndexOf(Me)
            End Get
        End Property

        ''' <summary>Type of the bound field (Object for a field the data source lacks).</summary>
        Public ReadOnly Property ColumnType As Type
            Get
                Dim t = If(View Is Nothing, Nothing, View.SourceTable)
                If t IsNot Nothing AndAlso t.Columns.Contains(mFieldName) Then Return t.Columns(mFieldName).DataType
                Return GetType(Object)
            End Get
        End Property

        Public Property ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
            Get
                Return mColumnEdit
            End Get
            Set(value As DevExpress.XtraEditors.Repository.RepositoryItem)
                mColumnEdit = value : OnLayoutChanged()
            End Set
        End Property

        ''' <summary>The column's filter (empty when it has none); setting it replaces the column's filter.</summary>
        Public Property FilterInfo As ColumnFilterInfo
            Get
                If View Is Nothing Then Return New ColumnFilterInfo
                Return If(View.ActiveFilter.InfoOf(Me), New ColumnFilterInfo)
            End Get
            Set(value As ColumnFilterInfo)
                If View IsNot Nothing Then View.ActiveFilter.Add(Me, value)
            End Set
        End Property

        ''' <summary>Sets the width that shows the header and every value.</summary>
        Public Sub BestFit()
            If View IsNot Nothing Then View.BestFitColumn(Me)
        End Sub

        Friend Sub OnLayoutChanged()
            If View IsNot Nothing Then View.RequestLayout()
        End Sub

        Friend Sub Attach(view As ColumnView)
            Me.View = view
            If mPendingVisibleIndex >= 0 Then view.SetVisibleIndex(Me, mPendingVisibleIndex)
            If mPendingGroupIndex >= 0 Then view.SetGroupIndex(Me, mPendingGroupIndex)
            mPendingVisibleIndex = -1 : mPendingGroupIndex = -1
        End Sub

        Friend Sub Detach()
            mPendingVisibleIndex = VisibleIndex
            View = Nothing
        End Sub

        Public Overrides Function ToString() As String
            Return GetCaption()
        End Function
    End Class

    Public Class GridColumnCollection : Inherits System.Collections.ObjectModel.Collection(Of GridColumn)
        Private ReadOnly mView As ColumnView

        Friend Sub New(view As ColumnView)
            mView = view
        End Sub

        ''' <summary>The column bound to the field, Nothing when there is none.</summary>
        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return ColumnByFieldName(fieldName)
            End Get
        End Property

        Public Function ColumnByFieldName(fieldName As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Adds a hidden column bound to the field.</summary>
        Public Function AddField(fieldName As String) As GridColumn
            Dim c As New GridColumn With {.FieldName = fieldName, .Name = "col" & fieldName}
            Add(c)
            Return c
        End Function

        ''' <summary>Adds a shown column bound to the field.</summary>
        Public Function AddVisible(fieldName As String, Optional caption As String = "") As GridColumn
            Dim c = AddField(fieldName)
            c.Caption = caption
            c.Visible = True
            Return c
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            item.Attach(mView)
            mView.OnColumnsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim c = Me(index)
            mView.ForgetColumn(c)
            c.Detach()
            MyBase.RemoveItem(index)
            mView.OnColumnsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each c In Me
                mView.ForgetColumn(c)
                c.Detach()
            Next
            MyBase.ClearItems()
            mView.OnColumnsChanged()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As GridColumn)
            RemoveItem(index)
            InsertItem(index, item)
        End Sub
    End Class

    Public Class GridColumnReadOnlyCollection : Inherits System.Collections.ObjectModel.ReadOnlyCollection(Of GridColumn)
        Friend Sub New(list As IList(Of GridColumn))
            MyBase.New(list)
        End Sub
    End Class

End Namespace
