' Stand-in for DevExpress.XtraGrid.Views.Grid (GridView, its options, appearances, event arguments and hit
' info): only the members the program calls, written from its callers. The row engine is ColumnView
' (ColumnView.vb); GridView adds row/cell multi-selection, the auto-filter row (display row 0, handle
' GridControl.AutoFilterRowHandle), header sorting and its look; grouping, painting and panels are in
' GridGroups.vb, Painting.vb and Panels.vb. CardView is in CardView.vb.

Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid.Views.Grid

    ''' <summary>
    ''' Holds RowSelect and CellSelect only. DevExpress also offers CheckBoxRowSelect, which adds a
    ''' check-box column for selecting rows.
    ''' </summary>
    Public Enum GridMultiSelectMode
        RowSelect
        CellSelect
    End Enum

    Public Enum DrawFocusRectStyle
        None
        CellFocus
        RowFocus
        RowFullFocus
    End Enum

    Public Class GridOptionsView : Inherits ColumnViewOptionsView
        Private mShowColumnHeaders As Boolean = True
        Private mShowAutoFilterRow As Boolean
        Private mShowIndicator As Boolean = True
        Private mColumnAutoWidth As Boolean = True
        Private mRowAutoHeight As Boolean
        Private mShowHorizontalLines As DefaultBoolean = DefaultBoolean.Default
        Private mShowVerticalLines As DefaultBoolean = DefaultBoolean.Default

        Public Property AllowHtmlDrawHeaders As Boolean
        Private mShowGroupPanel As Boolean = True

        ''' <summary>Shows the group panel above the column headers (drop a header there to group by it).</summary>
        Public Property ShowGroupPanel As Boolean
            Get
                Return mShowGroupPanel
            End Get
            Set(value As Boolean)
                mShowGroupPanel = value : OnChanged()
            End Set
        End Property

        Public Property ShowColumnHeaders As Boolean
            Get
                Return mShowColumnHeaders
            End Get
            Set(value As Boolean)
                mShowColumnHeaders = value : OnChanged()
            End Set
        End Property

        ''' <summary>Shows the auto-filter row above the data rows.</summary>
        Public Property ShowAutoFilterRow As Boolean
            Get
                Return mShowAutoFilterRow
            End Get
            Set(value As Boolean)
                If value = mShowAutoFilterRow Then Return
                mShowAutoFilterRow = value
                Dim v = TryCast(Owner, GridView)
                If v IsNot Nothing Then v.RequestRows()
                OnChanged()
            End Set
        End Property

        ''' <summary>Shows the row indicator (row headers) at the left.</summary>
        Public Property ShowIndicator As Boolean
            Get
                Return mShowIndicator
            End Get
            Set(value As Boolean)
                mShowIndicator = value : OnChanged()
            End Set
        End Property

        ''' <summary>Columns share the grid's width (their Width values as weights).</summary>
        Public Property ColumnAutoWidth As Boolean
            Get
                Return mColumnAutoWidth
            End Get
            Set(value As Boolean)
                mColumnAutoWidth = value : OnChanged()
            End Set
        End Property

        ''' <summary>Rows grow to show wrapped text.</summary>
        Public Property RowAutoHeight As Boolean
            Get
                Return mRowAutoHeight
            End Get
            Set(value As Boolean)
                mRowAutoHeight = value : OnChanged()
            End Set
        End Property

        Public Property ShowHorizontalLines As DefaultBoolean
            Get
                Return mShowHorizontalLines
            End Get
            Set(value As DefaultBoolean)
                mShowHorizontalLines = value : OnChanged()
            End Set
        End Property

        Public Property ShowVerticalLines As DefaultBoolean
            Get
                Return mShowVerticalLines
            End Get
            Set(value As DefaultBoolean)
                mShowVerticalLines = value : OnChanged()
            End Set
        End Property
    End Class

    Public Class GridOptionsBehavior : Inherits ColumnViewOptionsBehavior
    End Class

    Public Class GridOptionsSelection : Inherits ViewBaseOptions
        Private mMultiSelect As Boolean
        Private mMode As GridMultiSelectMode

        ''' <summary>More than one row (or, with CellSelect, cell) can be selected.</summary>
        Public Property MultiSelect As Boolean
            Get
                Return mMultiSelect
            End Get
            Set(value As Boolean)
                mMultiSelect = value : OnChanged()
            End Set
        End Property

        Public Property MultiSelectMode As GridMultiSelectMode
            Get
                Return mMode
            End Get
            Set(value As GridMultiSelectMode)
                mMode = value : OnChanged()
            End Set
        End Property
    End Class

    Public Class GridOptionsCustomization : Inherits ViewBaseOptions
        Private mAllowColumnResizing As Boolean = True

        ''' <summary>The auto-filter row can be typed into.</summary>
        Public Property AllowFilter As Boolean = True
        ''' <summary>A click on a column header sorts by it.</summary>
        Public Property AllowSort As Boolean = True
        Public Property AllowGroup As Boolean = True

        Public Property AllowColumnResizing As Boolean
            Get
                Return mAllowColumnResizing
            End Get
            Set(value As Boolean)
                mAllowColumnResizing = value : OnChanged()
            End Set
        End Property
    End Class

    Public Class GridOptionsMenu : Inherits ViewBaseOptions
        Public Property EnableColumnMenu As Boolean = True
    End Class

    ''' <summary>Print and export settings; kept only.</summary>
    Public Class GridOptionsPrint : Inherits ViewBaseOptions
        Public Property ExpandAllDetails As Boolean
        Public Property PrintDetails As Boolean
        Public Property AutoWidth As Boolean = True
    End Class

    Public Class GridViewAppearances
        Public ReadOnly Property Row As New AppearanceObject
        Public ReadOnly Property EvenRow As New AppearanceObject
        Public ReadOnly Property OddRow As New AppearanceObject
        Public ReadOnly Property FocusedRow As New AppearanceObject
        Public ReadOnly Property SelectedRow As New AppearanceObject
        Public ReadOnly Property HeaderPanel As New AppearanceObject
        Public ReadOnly Property ViewCaption As New AppearanceObject
        Public ReadOnly Property GroupRow As New AppearanceObject
        Public ReadOnly Property GroupPanel As New AppearanceObject
        Public ReadOnly Property FilterPanel As New AppearanceObject
        Public ReadOnly Property Preview As New AppearanceObject

        Friend Sub New(changed As Action)
            For Each a In {Row, EvenRow, OddRow, FocusedRow, SelectedRow, HeaderPanel, ViewCaption, GroupRow, GroupPanel, FilterPanel, Preview}
                a.Changed = changed
            Next
        End Sub
    End Class

    Public Class RowStyleEventArgs : Inherits EventArgs
        Public Sub New(rowHandle As Integer, appearance As AppearanceObject)
            Me.RowHandle = rowHandle : Me.Appearance = appearance
        End Sub

        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As AppearanceObject
        ''' <summary>The row's colours win over those of focus and selection.</summary>
        Public Property HighPriority As Boolean
    End Class

    Public Class GroupLevelStyleEventArgs : Inherits EventArgs
        Public Sub New(level As Integer, levelAppearance As AppearanceObject)
            Me.Level = level : Me.LevelAppearance = levelAppearance
        End Sub

        Public ReadOnly Property Level As Integer
        Public ReadOnly Property LevelAppearance As AppearanceObject
    End Class

    Public Class ColumnHeaderCustomDrawEventArgs : Inherits CustomDrawEventArgs
        Public Sub New(cache As DevExpress.Utils.Drawing.GraphicsCache, column As GridColumn, info As DevExpress.Utils.Drawing.HeaderObjectInfoArgs)
            MyBase.New(cache, info.Bounds, info.Appearance)
            Me.Column = column : Me.Info = info
        End Sub

        ''' <summary>The column of the header (Nothing for the header above the row indicator).</summary>
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Info As DevExpress.Utils.Drawing.HeaderObjectInfoArgs
    End Class

    Public Delegate Sub RowStyleEventHandler(sender As Object, e As RowStyleEventArgs)
    Public Delegate Sub GroupLevelStyleEventHandler(sender As Object, e As GroupLevelStyleEventArgs)
    Public Delegate Sub ColumnHeaderCustomDrawEventHandler(sender As Object, e As ColumnHeaderCustomDrawEventArgs)

    Partial Public Class GridView : Inherits ColumnView
        Private ReadOnly mSelection As New GridOptionsSelection
        Private ReadOnly mCustomization As New GridOptionsCustomization
        Private ReadOnly mAppearance As GridViewAppearances
        Private ReadOnly mAutoFilterText As New Dictionary(Of GridColumn, String)

        Public Event CustomDrawCell As RowCellCustomDrawEventHandler
        Public Event GroupLevelStyle As GroupLevelStyleEventHandler
        Public Event RowStyle As RowStyleEventHandler
        Public Event CustomDrawColumnHeader As ColumnHeaderCustomDrawEventHandler
        Public Event CustomDrawFilterPanel As CustomDrawObjectEventHandler

        Public Sub New()
            MyBase.New(New GridOptionsView, New GridOptionsBehavior)
            mSelection.Owner = Me : mCustomization.Owner = Me
            mAppearance = New GridViewAppearances(AddressOf LayoutChanged)
        End Sub

        Public Sub New(grid As GridControl)
            Me.New()
            GridControl = grid
        End Sub

        Public Shadows ReadOnly Property OptionsView As GridOptionsView
            Get
                Return CType(mOptionsView, GridOptionsView)
            End Get
        End Property

        Public Shadows ReadOnly Property OptionsBehavior As GridOptionsBehavior
            Get
                Return CType(mOptionsBehavior, GridOptionsBehavior)
            End Get
        End Property

        Public ReadOnly Property OptionsSelection As GridOptionsSelection
            Get
                Return mSelection
            End Get
        End Property

        Public ReadOnly Property OptionsCustomization As GridOptionsCustomization
            Get
                Return mCustomization
            End Get
        End Property

        Public ReadOnly Property OptionsMenu As New GridOptionsMenu
        Public ReadOnly Property OptionsPrint As New GridOptionsPrint

        Public ReadOnly Property Appearance As GridViewAppearances
            Get
                Return mAppearance
            End Get
        End Property

        Private mRowHeight As Integer = -1

        ''' <summary>Height of the data rows in pixels (-1: from the font).</summary>
        Public Property RowHeight As Integer
            Get
                Return mRowHeight
            End Get
            Set(value As Integer)
                mRowHeight = value : LayoutChanged()
            End Set
        End Property

        Public Property FocusRectStyle As DrawFocusRectStyle = DrawFocusRectStyle.CellFocus
        ''' <summary>The images of the column headers (an ImageList or ImageCollection).</summary>
        Public Property Images As Object

        Friend Overrides ReadOnly Property IsMultiSelect As Boolean
            Get
                Return mSelection.MultiSelect
            End Get
        End Property

        Friend Overrides ReadOnly Property IsCellSelect As Boolean
            Get
                Return mSelection.MultiSelectMode = GridMultiSelectMode.CellSelect
            End Get
        End Property

        Friend Overrides ReadOnly Property AllowSortByClick As Boolean
            Get
                Return mCustomization.AllowSort
            End Get
        End Property

#Region "Rows shown"

        ''' <summary>Index of the first row shown at the top.</summary>
        Public Property TopRowIndex As Integer
            Get
                If Grid Is Nothing OrElse Grid.RowCount = 0 Then Return 0
                Return Math.Max(0, Grid.FirstDisplayedScrollingRowIndex)
            End Get
            Set(value As Integer)
                If Grid Is Nothing OrElse Grid.RowCount = 0 Then Return
                Try
                    Grid.FirstDisplayedScrollingRowIndex = Math.Max(0, Math.Min(value, Grid.RowCount - 1))
                Catch ex As InvalidOperationException
                End Try
            End Set
        End Property

        ''' <summary>Place of the row among the rows shown (-1 when not shown).</summary>
        Public Function GetVisibleIndex(rowHandle As Integer) As Integer
            Dim i As Integer
            Return If(DisplayIndexOf.TryGetValue(rowHandle, i), i, -1)
        End Function

        Public Function GetVisibleRowHandle(rowVisibleIndex As Integer) As Integer
            If rowVisibleIndex < 0 OrElse rowVisibleIndex >= Display.Count Then Return GridControl.InvalidRowHandle
            Return Display(rowVisibleIndex)
        End Function

        ''' <summary>Scrolls the row into view.</summary>
        Public Sub MakeRowVisible(rowHandle As Integer)
            Dim i = GetVisibleIndex(rowHandle)
            If Grid Is Nothing OrElse i < 0 OrElse i >= Grid.RowCount Then Return
            If Grid.Rows(i).Displayed Then Return
            TopRowIndex = i
        End Sub

        Public Function IsFilterRow(rowHandle As Integer) As Boolean
            Return rowHandle = GridControl.AutoFilterRowHandle
        End Function

        Friend Overrides Function IsFocusable(rowHandle As Integer) As Boolean
            Return IsValidRowHandle(rowHandle) OrElse (IsFilterRow(rowHandle) AndAlso OptionsView.ShowAutoFilterRow)
        End Function

#End Region

#Region "Cell selection"

        ''' <summary>The selected cells (with single selection the focused one), by row then column.</summary>
        Public Function GetSelectedCells() As GridCell()
            If Not IsCellSelect Then Return GetSelectedRows().SelectMany(Function(h) VisibleColumnsInOrder().Select(Function(c) New GridCell(h, c))).ToArray()
            Return SelectedCells().Select(Function(c) New GridCell(c.Item1, c.Item2)).ToArray()
        End Function

        Public Sub SelectCell(rowHandle As Integer, column As GridColumn)
            If IsCellSelect Then SetCellSelected(rowHandle, column, True) Else SelectRow(rowHandle)
        End Sub

        Public Sub UnselectCell(rowHandle As Integer, column As GridColumn)
            If IsCellSelect Then SetCellSelected(rowHandle, column, False) Else UnselectRow(rowHandle)
        End Sub

        Public Function IsCellSelected(rowHandle As Integer, column As GridColumn) As Boolean
            If Not IsCellSelect Then Return IsRowSelected(rowHandle)
            Dim r = RowOf(rowHandle)
            Return r IsNot Nothing AndAlso SelCells.Contains(Tuple.Create(r, column))
        End Function

#End Region

#Region "Auto-filter row"

        Friend Overrides Function DisplayCellValue(rowHandle As Integer, column As GridColumn) As Object
            If Not IsFilterRow(rowHandle) Then Return MyBase.DisplayCellValue(rowHandle, column)
            Dim s As String = Nothing
            If ActiveFilter.InfoOf(column) Is Nothing OrElse Not mAutoFilterText.TryGetValue(column, s) Then Return ""
            Return s
        End Function

        Friend Overrides Sub PushCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            If Not IsFilterRow(rowHandle) Then MyBase.PushCellValue(rowHandle, column, value) : Return
            Dim text = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString().Trim())
            ' Applied after the grid has finished saving the cell, as it changes the rows.
            If Grid IsNot Nothing AndAlso Grid.IsHandleCreated Then
                Grid.BeginInvoke(New Action(Sub() SetAutoFilter(column, text)))
            Else
                SetAutoFilter(column, text)
            End If
        End Sub

        ''' <summary>Filters the column by the text of its auto-filter cell: values beginning with it.</summary>
        Friend Sub SetAutoFilter(column As GridColumn, text As String)
            If text = "" Then
                mAutoFilterText.Remove(column)
                ActiveFilter.Remove(column)
                Return
            End If
            mAutoFilterText(column) = text
            Dim field = "[" & column.FieldName.Replace("]", "\]") & "]"
            Dim pattern = "'" & LikeEscape(text).Replace("'", "''") & "%'"
            Dim crit = If(column.ColumnType Is GetType(String), field, "CONVERT(" & field & ", 'System.String')") & " LIKE " & pattern
            ActiveFilter.Add(column, New ColumnFilterInfo(crit, "[" & column.GetCaption() & "] Like '" & text & "%'"))
        End Sub

        Friend Overrides Function CanEdit(rowHandle As Integer, column As GridColumn) As Boolean
            If IsFilterRow(rowHandle) Then Return mCustomization.AllowFilter
            Return MyBase.CanEdit(rowHandle, column)
        End Function

#End Region

#Region "Look"

        Friend Overrides Function ViewFont() As Font
            If mAppearance.Row.Options.UseFont Then Return mAppearance.Row.Font
            Return MyBase.ViewFont()
        End Function

        Friend Overrides Sub ApplyOptions(g As DataGridView)
            MyBase.ApplyOptions(g)
            Dim o = OptionsView
            g.ColumnHeadersVisible = o.ShowColumnHeaders
            g.RowHeadersVisible = o.ShowIndicator
            g.AutoSizeColumnsMode = If(o.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            g.AutoSizeRowsMode = If(o.RowAutoHeight, DataGridViewAutoSizeRowsMode.AllCells, DataGridViewAutoSizeRowsMode.None)
            g.DefaultCellStyle.WrapMode = If(o.RowAutoHeight, DataGridViewTriState.True, DataGridViewTriState.False)
            Dim h = o.ShowHorizontalLines <> DefaultBoolean.False, v = o.ShowVerticalLines <> DefaultBoolean.False
            g.CellBorderStyle = If(h, If(v, DataGridViewCellBorderStyle.Single, DataGridViewCellBorderStyle.SingleHorizontal),
                                   If(v, DataGridViewCellBorderStyle.SingleVertical, DataGridViewCellBorderStyle.None))
            g.AllowUserToResizeColumns = mCustomization.AllowColumnResizing
            ApplyAppearance(g.DefaultCellStyle, mAppearance.Row, False)
            If mAppearance.SelectedRow.Options.UseBackColor Then g.DefaultCellStyle.SelectionBackColor = mAppearance.SelectedRow.BackColor
            If mAppearance.SelectedRow.Options.UseForeColor Then g.DefaultCellStyle.SelectionForeColor = mAppearance.SelectedRow.ForeColor
            Dim hp = mAppearance.HeaderPanel
            g.EnableHeadersVisualStyles = Not (hp.Options.UseBackColor OrElse hp.Options.UseForeColor)
            ApplyAppearance(g.ColumnHeadersDefaultCellStyle, hp, False)
            g.ColumnHeadersDefaultCellStyle.Font = If(hp.Options.UseFont, hp.Font, ViewFont())
            If mRowHeight > 0 Then g.RowTemplate.Height = mRowHeight
        End Sub

        ''' <summary>Copies the set colours (and font) of an appearance onto a cell style.</summary>
        Friend Shared Sub ApplyAppearance(style As DataGridViewCellStyle, a As AppearanceObject, withFont As Boolean)
            If a.Options.UseBackColor Then style.BackColor = a.BackColor
            If a.Options.UseForeColor Then style.ForeColor = a.ForeColor
            If withFont AndAlso a.Options.UseFont Then style.Font = a.Font
        End Sub

        Friend Overrides Sub StyleCell(rowHandle As Integer, column As GridColumn, style As DataGridViewCellStyle)
            If IsFilterRow(rowHandle) Then style.BackColor = SystemColors.Info : Return
            ' EvenRow and OddRow are applied on every call, unlike DevExpress, which uses them
            ' only when OptionsView.EnableAppearanceEvenRow or EnableAppearanceOddRow is set. Here
            ' handles 1, 3, ... take EvenRow, while handles 0, 2, ... and every negative handle
            ' take OddRow, because a negative handle never gives 1 for Mod 2.
            ApplyAppearance(style, If(rowHandle Mod 2 = 1, mAppearance.EvenRow, mAppearance.OddRow), True)
            ApplyAppearance(style, column.AppearanceCell, True)
        End Sub

#End Region

        ''' <summary>What is under a point in GridControl client coordinates.</summary>
        Public Function CalcHitInfo(pt As Point) As ViewInfo.GridHitInfo
            Dim hi As New ViewInfo.GridHitInfo With {.HitPoint = pt}
            If Grid Is Nothing Then Return hi
            If mGroupPanel IsNot Nothing AndAlso mGroupPanel.Parent IsNot Nothing AndAlso mGroupPanel.Bounds.Contains(pt) Then
                hi.Column = mGroupPanel.ColumnAt(New Point(pt.X - mGroupPanel.Left, pt.Y - mGroupPanel.Top))
                hi.HitTest = If(hi.Column Is Nothing, ViewInfo.GridHitTest.GroupPanel, ViewInfo.GridHitTest.GroupPanelColumn)
                Return hi
            End If
            Dim ht = Grid.HitTest(pt.X - Grid.Left, pt.Y - Grid.Top)
            Select Case ht.Type
                Case DataGridViewHitTestType.Cell
                    hi.RowHandle = Display(ht.RowIndex)
                    If IsGroupRow(hi.RowHandle) Then
                        hi.HitTest = ViewInfo.GridHitTest.Row
                    Else
                        hi.HitTest = ViewInfo.GridHitTest.RowCell
                        hi.Column = CType(Grid.Columns(ht.ColumnIndex).Tag, GridColumn)
                    End If
                Case DataGridViewHitTestType.RowHeader
                    hi.RowHandle = Display(ht.RowIndex)
                    hi.HitTest = If(IsGroupRow(hi.RowHandle), ViewInfo.GridHitTest.Row, ViewInfo.GridHitTest.RowIndicator)
                Case DataGridViewHitTestType.ColumnHeader
                    hi.HitTest = ViewInfo.GridHitTest.Column
                    If ht.ColumnIndex >= 0 Then hi.Column = CType(Grid.Columns(ht.ColumnIndex).Tag, GridColumn)
                Case DataGridViewHitTestType.TopLeftHeader
                    hi.HitTest = ViewInfo.GridHitTest.ColumnPanel
                Case Else
                    If Grid.ClientRectangle.Contains(pt.X - Grid.Left, pt.Y - Grid.Top) Then hi.HitTest = ViewInfo.GridHitTest.EmptyRow
            End Select
            Return hi
        End Function

    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo

    Public Enum GridHitTest
        None
        Column
        ColumnPanel
        RowIndicator
        RowCell
        ''' <summary>A group row.</summary>
        Row
        EmptyRow
        GroupPanel
        GroupPanelColumn
    End Enum

    Public Class GridHitInfo
        Public Property HitTest As GridHitTest
        Public Property HitPoint As Point
        Public Property RowHandle As Integer = GridControl.InvalidRowHandle
        Public Property Column As DevExpress.XtraGrid.Columns.GridColumn

        ''' <summary>On a row: a cell, the row indicator or a group row.</summary>
        Public ReadOnly Property InRow As Boolean
            Get
                Return HitTest = GridHitTest.RowCell OrElse HitTest = GridHitTest.RowIndicator OrElse HitTest = GridHitTest.Row
            End Get
        End Property

        Public ReadOnly Property InRowCell As Boolean
            Get
                Return HitTest = GridHitTest.RowCell
            End Get
        End Property

        ''' <summary>On a column header.</summary>
        Public ReadOnly Property InColumn As Boolean
            Get
                Return HitTest = GridHitTest.Column
            End Get
        End Property

        Public ReadOnly Property InColumnPanel As Boolean
            Get
                Return HitTest = GridHitTest.Column OrElse HitTest = GridHitTest.ColumnPanel
            End Get
        End Property
    End Class

End Namespace
