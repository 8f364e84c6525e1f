' Part of the DevExpress stand-in (see GridView.vb): grouping of a GridView. The grouping columns
' (GroupIndex order) sort first, so the data rows (handles 0..DataRowCount-1) of one group lie together;
' above them stands a tree of group rows with handles -1, -2, ... in tree order. Display shows a group
' row and, while it is expanded, the rows under it. Expanded groups are remembered by their values.

Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid.Views.Grid

    Partial Public Class GridView

        ''' <summary>A group row: the data rows FirstRow..LastRow, which share Value in Column (and the values above).</summary>
        Friend Class GroupNode
            Friend Handle, Level, FirstRow, LastRow As Integer
            Friend Column As GridColumn
            Friend Value As Object
            Friend Parent As GroupNode
            Friend Key As String
            ''' <summary>Handles of the rows under it: group rows, or data rows at the last level.</summary>
            Friend ReadOnly Children As New List(Of Integer)
        End Class

        Private ReadOnly mGroups As New Dictionary(Of Integer, GroupNode)
        Private ReadOnly mTopGroups As New List(Of Integer)
        Private mDataParent As Integer() = {}
        Private ReadOnly mExpanded As New HashSet(Of String)
        ''' <summary>The appearance of each group level, as the GroupLevelStyle handlers left it.</summary>
        Friend ReadOnly LevelStyles As New List(Of AppearanceObject)

        Public ReadOnly Property GroupCount As Integer
            Get
                Return GroupList.Count
            End Get
        End Property

        Public Sub ClearGrouping()
            BeginUpdate()
            For Each c In GroupList.ToList()
                c.GroupIndex = -1
            Next
            EndUpdate()
        End Sub

        Friend Overrides Function GroupingActive() As Boolean
            Return GroupList.Count > 0
        End Function

        ''' <summary>Sorts again (grouping columns first) and shows the grouping columns as group rows instead of cells.</summary>
        Friend Overrides Sub OnGroupingChanged()
            RequestRows()
            RequestLayout()
        End Sub

        Friend Overrides Function SortKeys() As List(Of KeyValuePair(Of GridColumn, Boolean))
            Dim keys = GroupList.Select(Function(c) New KeyValuePair(Of GridColumn, Boolean)(c, c.SortOrder = DevExpress.Data.ColumnSortOrder.Descending)).ToList()
            keys.AddRange(MyBase.SortKeys().Where(Function(k) Not GroupList.Contains(k.Key)))
            Return keys
        End Function

        ''' <summary>Rows: data and group rows shown (those under collapsed groups not counted).</summary>
        Public Overrides ReadOnly Property RowCount As Integer
            Get
                Return Display.Count - If(DisplayIndexOf.ContainsKey(GridControl.AutoFilterRowHandle), 1, 0)
            End Get
        End Property

        Friend Overrides Sub RowsBuilt()
            mGroups.Clear() : mTopGroups.Clear()
            mDataParent = Enumerable.Repeat(GridControl.InvalidRowHandle, Rows.Count).ToArray()
            If GroupList.Count > 0 Then BuildLevel(Nothing, 0, Rows.Count - 1, mTopGroups)
        End Sub

        Private Sub BuildLevel(parent As GroupNode, first As Integer, last As Integer, into As List(Of Integer))
            Dim level = If(parent Is Nothing, 0, parent.Level + 1)
            Dim col = GroupList(level)
            Dim i = first
            While i <= last
                Dim v = GetRowCellValue(i, col), j = i
                While j < last AndAlso CompareValues(GetRowCellValue(j + 1, col), v) = 0
                    j += 1
                End While
                Dim g As New GroupNode With {.Handle = -1 - mGroups.Count, .Level = level, .FirstRow = i, .LastRow = j, .Column = col, .Value = v, .Parent = parent,
                                             .Key = If(parent Is Nothing, "", parent.Key & ChrW(0)) & col.FieldName & "=" & Convert.ToString(v)}
                mGroups(g.Handle) = g
                into.Add(g.Handle)
                If level + 1 < GroupList.Count Then
                    BuildLevel(g, i, j, g.Children)
                Else
                    For k = i To j
                        g.Children.Add(k) : mDataParent(k) = g.Handle
                    Next
                End If
                i = j + 1
            End While
        End Sub

        Friend Overrides Sub BuildDisplay()
            Display.Clear()
            If OptionsView.ShowAutoFilterRow Then Display.Add(GridControl.AutoFilterRowHandle)
            If GroupList.Count = 0 Then Display.AddRange(Enumerable.Range(0, Rows.Count)) Else ShowRows(mTopGroups)
            IndexDisplay()
        End Sub

        Private Sub ShowRows(rowHandles As List(Of Integer))
            For Each h In rowHandles
                Display.Add(h)
                If h < 0 AndAlso mExpanded.Contains(mGroups(h).Key) Then ShowRows(mGroups(h).Children)
            Next
        End Sub

        Public Overrides Function IsValidRowHandle(rowHandle As Integer) As Boolean
            Return IsDataRow(rowHandle) OrElse mGroups.ContainsKey(rowHandle)
        End Function

        Public Function IsGroupRow(rowHandle As Integer) As Boolean
            Return mGroups.ContainsKey(rowHandle)
        End Function

        Friend Function GroupOf(rowHandle As Integer) As GroupNode
            Dim g As GroupNode = Nothing
            Return If(mGroups.TryGetValue(rowHandle, g), g, Nothing)
        End Function

        ''' <summary>The group row just above a data or group row; InvalidRowHandle at the top level or while not grouped.</summary>
        Public Function GetParentRowHandle(rowHandle As Integer) As Integer
            If IsDataRow(rowHandle) AndAlso rowHandle < mDataParent.Length Then Return mDataParent(rowHandle)
            Dim g = GroupOf(rowHandle)
            Return If(g Is Nothing OrElse g.Parent Is Nothing, GridControl.InvalidRowHandle, g.Parent.Handle)
        End Function

        ''' <summary>The index-th row under a group row (a group row, or a data row at the last level).</summary>
        Public Function GetChildRowHandle(rowHandle As Integer, index As Integer) As Integer
            Dim g = GroupOf(rowHandle)
            If g Is Nothing OrElse index < 0 OrElse index >= g.Children.Count Then Return GridControl.InvalidRowHandle
            Return g.Children(index)
        End Function

        ''' <summary>The value a group row groups by (Nothing for other rows).</summary>
        Public Function GetGroupRowValue(rowHandle As Integer) As Object
            Dim g = GroupOf(rowHandle)
            Return If(g Is Nothing, Nothing, g.Value)
        End Function

        ''' <summary>The text of a group row: "Caption: value".</summary>
        Friend Function GroupRowText(rowHandle As Integer) As String
            Dim g = GroupOf(rowHandle)
            If g Is Nothing Then Return ""
            Return g.Column.GetCaption() & ": " & DisplayText(g.Column, g.Value)
        End Function

        Public Function GetGroupRowDisplayText(rowHandle As Integer) As String
            Return GroupRowText(rowHandle)
        End Function

        Public Overrides Function GetFocusedDisplayText() As String
            If IsGroupRow(FocusedRowHandle) Then Return GroupRowText(FocusedRowHandle)
            Return MyBase.GetFocusedDisplayText()
        End Function

        Friend Function GetRowExpanded(rowHandle As Integer) As Boolean
            Dim g = GroupOf(rowHandle)
            Return g IsNot Nothing AndAlso mExpanded.Contains(g.Key)
        End Function

        ''' <summary>Shows the rows of a group row, expanding the groups above it so that it is shown too.</summary>
        Public Sub ExpandGroupRow(rowHandle As Integer)
            SetExpanded(rowHandle, True)
        End Sub

        Friend Sub SetExpanded(rowHandle As Integer, expand As Boolean)
            Dim g = GroupOf(rowHandle)
            If g Is Nothing Then Return
            If expand Then
                While g IsNot Nothing
                    mExpanded.Add(g.Key) : g = g.Parent
                End While
            Else
                mExpanded.Remove(g.Key)
            End If
            ShowGroups()
        End Sub

        Public Sub ExpandAllGroups()
            mExpanded.UnionWith(mGroups.Values.Select(Function(g) g.Key))
            ShowGroups()
        End Sub

        Public Sub CollapseAllGroups()
            mExpanded.Clear()
            ShowGroups()
        End Sub

        Private Sub ShowGroups()
            Snap()
            BuildDisplay()
            PushToGrid()
            Fire()
        End Sub

        ''' <summary>Raises GroupLevelStyle for each group level (once when not grouped), after each change of layout.</summary>
        Friend Overrides Sub OnArranged()
            LevelStyles.Clear()
            For level = 0 To Math.Max(1, GroupList.Count) - 1
                Dim e As New GroupLevelStyleEventArgs(level, New AppearanceObject)
                RaiseEvent GroupLevelStyle(Me, e)
                LevelStyles.Add(e.LevelAppearance)
            Next
        End Sub

    End Class

End Namespace
