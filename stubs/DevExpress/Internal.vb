' Part of the DevExpress stand-in (see Utils.vb): the helpers the program never names. InnerGrid is the
' DataGridView (virtual mode) that shows a ColumnView: it asks the view for every cell, mirrors the view's
' rows, focus and selection (ShowState) and reports the user's clicks, edits and header clicks back.

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.Stub.Internal

    ''' <summary>The control of a view: Rebuild lays it out from the view's columns and options, ShowState shows rows, focus and selection.</summary>
    Friend Interface IViewControl
        Sub Rebuild()
        Sub ShowState()
    End Interface

    Partial Friend Class InnerGrid : Inherits DataGridView : Implements IViewControl
        Private ReadOnly mView As ColumnView
        ''' <summary>True while the view changes the grid, so the grid's events are not reported back.</summary>
        Friend Syncing As Boolean
        Private mEditBox As Control
        Private mChangingRaised As Boolean
        ''' <summary>True while an edited value is being saved.</summary>
        Friend Pushing As Boolean

        Friend Sub New(view As ColumnView)
            mView = view
            VirtualMode = True
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            AllowUserToOrderColumns = False
            BorderStyle = BorderStyle.None
            BackgroundColor = SystemColors.Window
            DoubleBuffered = True
            EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            RowHeadersWidth = 24
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            StandardTab = True
        End Sub

        Private Function HandleAt(rowIndex As Integer) As Integer
            If rowIndex < 0 OrElse rowIndex >= mView.Display.Count Then Return DevExpress.XtraGrid.GridControl.InvalidRowHandle
            Return mView.Display(rowIndex)
        End Function

        Private Function ColumnAt(columnIndex As Integer) As GridColumn
            If columnIndex < 0 OrElse columnIndex >= Columns.Count Then Return Nothing
            Return CType(Columns(columnIndex).Tag, GridColumn)
        End Function

        Private Function IndexOfColumn(column As GridColumn) As Integer
            For Each dc As DataGridViewColumn In Columns
                If dc.Tag Is column Then Return dc.Index
            Next
            Return -1
        End Function

        ''' <summary>Builds the columns from the view's shown columns and applies its options.</summary>
        Friend Sub Rebuild() Implements IViewControl.Rebuild
            Syncing = True
            Try
                If IsCurrentCellInEditMode Then EndEdit()
                RowCount = 0
                Columns.Clear()
                mView.ApplyOptions(Me)
                For Each c In mView.VisibleColumnsInOrder().Where(Function(vc) Not mView.GroupList.Contains(vc))
                    Dim t = c.ColumnType
                    Dim dc As DataGridViewColumn
                    If t Is GetType(Boolean) AndAlso c.ColumnEdit Is Nothing Then
                        dc = New DataGridViewCheckBoxColumn
                    ElseIf t Is GetType(Byte()) OrElse GetType(Image).IsAssignableFrom(t) Then
                        dc = New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom}
                    Else
                        dc = New DataGridViewTextBoxColumn
                        If Type.GetTypeCode(t) >= TypeCode.SByte AndAlso Type.GetTypeCode(t) <= TypeCode.Decimal Then dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                    dc.Tag = c
                    dc.HeaderText = c.GetCaption()
                    dc.SortMode = DataGridViewColumnSortMode.Programmatic
                    dc.Frozen = c.Fixed = FixedStyle.Left
                    dc.MinimumWidth = 2
                    Dim a = Alignment(c.AppearanceCell.TextOptions.HAlignment)
                    If a <> DataGridViewContentAlignment.NotSet Then dc.DefaultCellStyle.Alignment = a
                    dc.HeaderCell.Style.Alignment = Alignment(c.AppearanceHeader.TextOptions.HAlignment)
                    DevExpress.XtraGrid.Views.Grid.GridView.ApplyAppearance(dc.HeaderCell.Style, c.AppearanceHeader, True)
                    If c.AppearanceHeader.Options.UseBackColor OrElse c.AppearanceHeader.Options.UseForeColor Then EnableHeadersVisualStyles = False
                    Columns.Add(dc)
                Next
                ApplyWidths()
                ShowSortGlyphs()
                If Columns.Count > 0 Then RowCount = mView.Display.Count
            Finally
                Syncing = False
            End Try
        End Sub

        Private Shared Function Alignment(h As DevExpress.Utils.HorzAlignment) As DataGridViewContentAlignment
            Select Case h
                Case DevExpress.Utils.HorzAlignment.Near : Return DataGridViewContentAlignment.MiddleLeft
                Case DevExpress.Utils.HorzAlignment.Center : Return DataGridViewContentAlignment.MiddleCenter
                Case DevExpress.Utils.HorzAlignment.Far : Return DataGridViewContentAlignment.MiddleRight
            End Select
            Return DataGridViewContentAlignment.NotSet
        End Function

        ''' <summary>Column widths; when the columns share the width, the Width values become weights (their sum kept under the grid's limit).</summary>
        Friend Sub ApplyWidths()
            Dim was = Syncing
            Syncing = True
            Try
                Dim fill = AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                Dim sum = Columns.Cast(Of DataGridViewColumn).Sum(Function(dc) CLng(CType(dc.Tag, GridColumn).Width))
                Dim scale = If(sum > 60000, 60000.0 / sum, 1.0)
                For Each dc As DataGridViewColumn In Columns
                    Dim w = CType(dc.Tag, GridColumn).Width
                    If fill Then dc.FillWeight = CSng(Math.Max(1.0, w * scale)) Else dc.Width = Math.Min(Math.Max(2, w), 65535)
                Next
            Finally
                Syncing = was
            End Try
        End Sub

        Friend Sub ShowSortGlyphs()
            For Each dc As DataGridViewColumn In Columns
                Select Case CType(dc.Tag, GridColumn).SortOrder
                    Case DevExpress.Data.ColumnSortOrder.Ascending : dc.HeaderCell.SortGlyphDirection = SortOrder.Ascending
                    Case DevExpress.Data.ColumnSortOrder.Descending : dc.HeaderCell.SortGlyphDirection = SortOrder.Descending
                    Case Else : dc.HeaderCell.SortGlyphDirection = SortOrder.None
                End Select
            Next
        End Sub

        ''' <summary>Shows the view's rows, focused cell and selection.</summary>
        Friend Sub ShowState() Implements IViewControl.ShowState
            If Columns.Count = 0 Then Return
            Dim was = Syncing
            Syncing = True
            Try
                If RowCount <> mView.Display.Count Then
                    If IsCurrentCellInEditMode Then EndEdit()
                    If mView.Display.Count < RowCount Then Rows.Clear()
                    RowCount = mView.Display.Count
                End If
                ShowSortGlyphs()
                Dim ri As Integer
                If mView.DisplayIndexOf.TryGetValue(mView.FocusedRowHandle, ri) Then
                    Dim ci = IndexOfColumn(mView.FocusedColumn)
                    If ci < 0 Then ci = If(CurrentCell IsNot Nothing, CurrentCell.ColumnIndex, FirstVisibleColumn())
                    If CurrentCell Is Nothing OrElse CurrentCell.RowIndex <> ri OrElse CurrentCell.ColumnIndex <> ci Then CurrentCell = Rows(ri).Cells(ci)
                ElseIf CurrentCell IsNot Nothing Then
                    CurrentCell = Nothing
                End If
                ClearSelection()
                If mView.IsCellSelect Then
                    For Each c In mView.SelectedCells()
                        Dim ci = IndexOfColumn(c.Item2)
                        If ci >= 0 Then Rows(mView.DisplayIndexOf(c.Item1)).Cells(ci).Selected = True
                    Next
                Else
                    For Each h In mView.GetSelectedRows()
                        Rows(mView.DisplayIndexOf(h)).Selected = True
                    Next
                End If
                Invalidate()
            Catch ex As Exception
                Debug.WriteLine("DevExpress stand-in: " & ex.ToString())
            Finally
                Syncing = was
            End Try
        End Sub

        Private Function FirstVisibleColumn() As Integer
            Dim dc = Columns.GetFirstColumn(DataGridViewElementStates.Visible)
            Return If(dc Is Nothing, 0, dc.Index)
        End Function

        Protected Overrides Sub OnCellValueNeeded(e As DataGridViewCellValueEventArgs)
            MyBase.OnCellValueNeeded(e)
            Dim c = ColumnAt(e.ColumnIndex)
            If c Is Nothing Then Return
            Dim v = mView.DisplayCellValue(HandleAt(e.RowIndex), c)
            If TypeOf Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
                v = If(TypeOf v Is Boolean, v, False)
            ElseIf TypeOf Columns(e.ColumnIndex) Is DataGridViewImageColumn AndAlso TypeOf v Is Byte() Then
                Try
                    v = Image.FromStream(New IO.MemoryStream(CType(v, Byte())))
                Catch ex As ArgumentException
                    v = Nothing
                End Try
            End If
            e.Value = If(IsDBNull(v), Nothing, v)
        End Sub

        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            Dim c = ColumnAt(e.ColumnIndex)
            If c Is Nothing OrElse e.RowIndex < 0 Then Return
            Dim h = HandleAt(e.RowIndex)
            If TypeOf Columns(e.ColumnIndex) Is DataGridViewTextBoxColumn Then
                e.Value = If(mView.IsDataRow(h), ColumnView.DisplayText(c, e.Value), If(e.Value Is Nothing, "", e.Value.ToString()))
                e.FormattingApplied = True
            End If
            mView.StyleCell(h, c, e.CellStyle)
        End Sub

        Protected Overrides Sub OnCellValuePushed(e As DataGridViewCellValueEventArgs)
            MyBase.OnCellValuePushed(e)
            Dim c = ColumnAt(e.ColumnIndex)
            If c Is Nothing OrElse Pushing Then Return
            Pushing = True
            Try
                ' Mono's check box saves its value at once, without a dirty state first.
                If TypeOf Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn AndAlso Not mChangingRaised Then
                    mChangingRaised = True
                    mView.RaiseCellValueChanging(HandleAt(e.RowIndex), c, e.Value)
                End If
                mView.PushCellValue(HandleAt(e.RowIndex), c, e.Value)
            Catch ex As Exception
                Debug.WriteLine("DevExpress stand-in: value not saved: " & ex.Message)
                Beep()
            Finally
                Pushing = False
                mChangingRaised = False
            End Try
        End Sub

        Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
            MyBase.OnCellBeginEdit(e)
            Dim c = ColumnAt(e.ColumnIndex)
            If c Is Nothing OrElse Not mView.CanEdit(HandleAt(e.RowIndex), c) Then e.Cancel = True
        End Sub

        ''' <summary>A check box clicked: CellValueChanging with the new value, then the value is saved.</summary>
        Protected Overrides Sub OnCurrentCellDirtyStateChanged(e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            If Syncing OrElse Not IsCurrentCellDirty OrElse Not TypeOf CurrentCell Is DataGridViewCheckBoxCell Then Return
            Dim cell = CurrentCell
            mView.RaiseCellValueChanging(HandleAt(cell.RowIndex), ColumnAt(cell.ColumnIndex), cell.EditedFormattedValue)
            mChangingRaised = True
            If IsCurrentCellDirty Then CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            If mEditBox IsNot Nothing Then RemoveHandler mEditBox.TextChanged, AddressOf OnEditTextChanged
            mEditBox = e.Control
            AddHandler mEditBox.TextChanged, AddressOf OnEditTextChanged
        End Sub

        Private Sub OnEditTextChanged(sender As Object, e As EventArgs)
            If Not IsCurrentCellInEditMode OrElse CurrentCell Is Nothing Then Return
            mView.RaiseCellValueChanging(HandleAt(CurrentCell.RowIndex), ColumnAt(CurrentCell.ColumnIndex), mEditBox.Text)
        End Sub

        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            If mEditBox IsNot Nothing Then RemoveHandler mEditBox.TextChanged, AddressOf OnEditTextChanged : mEditBox = Nothing
            MyBase.OnCellEndEdit(e)
        End Sub

        Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As DataGridViewDataErrorEventArgs)
            ' A plain DataGridView shows its default error dialog for a data error when no
            ' DataError handler is attached, but this grid never throws and never shows that
            ' dialog; the DataError event is still raised for any handler.
            e.ThrowException = False
            MyBase.OnDataError(False, e)
        End Sub

        ' Mono's grid moves its current cell to the first cell on these; the view's state is shown again.
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            Resync(Sub() MyBase.OnHandleCreated(e))
        End Sub

        Protected Overrides Sub OnBindingContextChanged(e As EventArgs)
            Resync(Sub() MyBase.OnBindingContextChanged(e))
        End Sub

        Private Sub Resync(baseHandler As Action)
            Syncing = True
            Try
                baseHandler()
            Finally
                Syncing = False
            End Try
            mView.PushToGrid()
        End Sub

        Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
            Syncing = True
            MyBase.OnHandleDestroyed(e)
        End Sub

        ' The grid moves its current cell and selection in steps while it handles a click or a key; the view
        ' takes the result once the message is handled, so its events fire once, with the final state.
        Private mInput As Integer
        Private mPending As Boolean

        Private Function AsInput(Of T)(handle As Func(Of T)) As T
            mInput += 1
            Dim r As T
            Try
                r = handle()
            Finally
                mInput -= 1
            End Try
            ' Mono's check box keeps a click or Space as an open edit (no dirty state) until the next mouse down: saved now.
            If mInput = 0 AndAlso IsCurrentCellInEditMode AndAlso TypeOf CurrentCell Is DataGridViewCheckBoxCell AndAlso CType(CurrentCell, DataGridViewCheckBoxCell).EditingCellValueChanged Then EndEdit()
            If mInput = 0 AndAlso mPending Then ReportState()
            Return r
        End Function

        Protected Overrides Sub WndProc(ByRef m As Message)
            Dim msg = m
            AsInput(Function()
                        MyBase.WndProc(msg)
                        Return True
                    End Function)
            m = msg
        End Sub

        ' Keys typed into a cell editor reach the grid through these.
        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            Return AsInput(Function() MyBase.ProcessDialogKey(keyData))
        End Function

        Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
            If GroupKey(e) Then Return True
            Return AsInput(Function() MyBase.ProcessDataGridViewKey(e))
        End Function

        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If Not Syncing Then If mInput > 0 Then mPending = True Else ReportState()
        End Sub

        Protected Overrides Sub OnSelectionChanged(e As EventArgs)
            MyBase.OnSelectionChanged(e)
            If Not Syncing Then If mInput > 0 Then mPending = True Else ReportState()
        End Sub

        ''' <summary>Tells the view the grid's current cell and selection, as the user left them.</summary>
        Private Sub ReportState()
            mPending = False
            If Syncing Then Return
            Dim rows As New List(Of DataRow), cells As New List(Of Tuple(Of DataRow, GridColumn)), groups As New List(Of Integer)
            If mView.IsCellSelect Then
                For Each cell As DataGridViewCell In SelectedCells
                    Dim h = HandleAt(cell.RowIndex), r = mView.GetDataRow(h)
                    If r IsNot Nothing Then cells.Add(Tuple.Create(r, ColumnAt(cell.ColumnIndex))) Else If mView.IsValidRowHandle(h) Then groups.Add(h)
                Next
            Else
                For Each row As DataGridViewRow In SelectedRows
                    Dim h = HandleAt(row.Index), r = mView.GetDataRow(h)
                    If r IsNot Nothing Then rows.Add(r) Else If mView.IsValidRowHandle(h) Then groups.Add(h)
                Next
            End If
            If CurrentCell Is Nothing Then
                mView.OnGridState(mView.FocusedRowHandle, mView.FocusedColumn, rows, cells, groups)
            Else
                mView.OnGridState(HandleAt(CurrentCell.RowIndex), ColumnAt(CurrentCell.ColumnIndex), rows, cells, groups)
            End If
        End Sub

        Protected Overrides Sub OnColumnHeaderMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            Dim c = ColumnAt(e.ColumnIndex)
            If e.Button = MouseButtons.Left AndAlso c IsNot Nothing AndAlso Not mDropped Then mView.SortByClick(c, (ModifierKeys And Keys.Shift) = Keys.Shift)
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            If Syncing OrElse AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill Then Return
            Syncing = True
            Try
                CType(e.Column.Tag, GridColumn).Width = e.Column.Width
            Finally
                Syncing = False
            End Try
        End Sub

        ''' <summary>A right click leaves focus and selection as they are (for the context menu).</summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            StartHeaderDrag(e)
            If e.Button <> MouseButtons.Right Then MyBase.OnMouseDown(e)
            mView.RaiseMouseDown(Me, e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            DropHeader(e)
            MyBase.OnMouseUp(e)
            mView.RaiseMouseUp(Me, e)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            mView.RaiseClick(e)
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            mView.RaiseDoubleClick(e)
        End Sub
    End Class

End Namespace
