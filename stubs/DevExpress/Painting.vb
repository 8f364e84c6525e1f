' Part of the DevExpress stand-in (see Utils.vb): how a GridView paints. The InnerGrid paints every data
' cell itself: the background from the row's appearance (RowStyle, with HighPriority over selection),
' then CustomDrawCell, whose handler may change e.Appearance/e.DisplayText, or draw e.Bounds itself with
' Handled left False (the background is then painted again only if e.Appearance.BackColor changed),
' then the text and the focus frame, drawn through XPaint's shared painter. Group rows, headers with
' CustomDrawColumnHeader handlers, and dropping a header onto the group panel are here too.

Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid.Views.Grid

    Partial Public Class GridView

        Friend Sub RaiseCustomDrawCell(e As RowCellCustomDrawEventArgs)
            RaiseEvent CustomDrawCell(Me, e)
        End Sub

        Friend Sub RaiseRowStyle(e As RowStyleEventArgs)
            RaiseEvent RowStyle(Me, e)
        End Sub

        Friend Sub RaiseCustomDrawFilterPanel(e As CustomDrawObjectEventArgs)
            RaiseEvent CustomDrawFilterPanel(Me, e)
        End Sub

        ''' <summary>Raises CustomDrawColumnHeader; False when nobody handles it (the grid then paints the header as usual).</summary>
        Friend Function RaiseCustomDrawColumnHeader(e As ColumnHeaderCustomDrawEventArgs) As Boolean
            If CustomDrawColumnHeaderEvent Is Nothing Then Return False
            RaiseEvent CustomDrawColumnHeader(Me, e)
            Return True
        End Function

    End Class

End Namespace

Namespace DevExpress.Stub.Internal

    Partial Friend Class InnerGrid
        ''' <summary>The RowStyle result of the row being painted.</summary>
        Private mRowStyle As RowStyleEventArgs
        Private mDragColumn As GridColumn
        Private mDragStart As Point
        ''' <summary>True when the last header press ended on the group panel (it then does not sort).</summary>
        Private mDropped As Boolean
        Private mBoldFont As Font

        Private ReadOnly Property GView As GridView
            Get
                Return TryCast(mView, GridView)
            End Get
        End Property

        Protected Overrides Sub OnRowPrePaint(e As DataGridViewRowPrePaintEventArgs)
            MyBase.OnRowPrePaint(e)
            mRowStyle = Nothing
            Dim gv = GView
            If gv Is Nothing OrElse e.Handled Then Return
            Dim h = HandleAt(e.RowIndex)
            If gv.IsGroupRow(h) Then
                PaintGroupRow(gv, e, h)
                e.Handled = True
            Else
                mRowStyle = New RowStyleEventArgs(h, New AppearanceObject)
                gv.RaiseRowStyle(mRowStyle)
            End If
        End Sub

        Protected Overrides Sub OnRowPostPaint(e As DataGridViewRowPostPaintEventArgs)
            MyBase.OnRowPostPaint(e)
            Dim gv = GView
            If gv Is Nothing OrElse CurrentCell Is Nothing OrElse CurrentCell.RowIndex <> e.RowIndex OrElse Not ContainsFocus Then Return
            If gv.FocusRectStyle <> DrawFocusRectStyle.RowFocus AndAlso gv.FocusRectStyle <> DrawFocusRectStyle.RowFullFocus Then Return
            Dim x = If(RowHeadersVisible, RowHeadersWidth, 0)
            Dim r As New Rectangle(x, e.RowBounds.Y, Math.Min(e.RowBounds.Right, Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Sum(Function(c) c.Width) + x - HorizontalScrollingOffset) - x - 1, e.RowBounds.Height - 1)
            DevExpress.Utils.Paint.XPaint.Current.DrawFocusRectangle(e.Graphics, r, DefaultCellStyle.SelectionForeColor, DefaultCellStyle.SelectionBackColor)
        End Sub

        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            Dim gv = GView
            If gv Is Nothing OrElse e.Handled Then Return
            If e.RowIndex = -1 Then
                PaintHeader(gv, e)
            ElseIf e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                PaintCell(gv, e)
            End If
        End Sub

        Private Sub PaintCell(gv As GridView, e As DataGridViewCellPaintingEventArgs)
            Dim h = HandleAt(e.RowIndex), c = ColumnAt(e.ColumnIndex), st = e.CellStyle
            Dim sel = (e.State And DataGridViewElementStates.Selected) <> 0
            Dim a As New AppearanceObject With {.BackColor = If(sel, st.SelectionBackColor, st.BackColor), .ForeColor = If(sel, st.SelectionForeColor, st.ForeColor), .Font = st.Font}
            If mRowStyle IsNot Nothing AndAlso (Not sel OrElse mRowStyle.HighPriority) Then
                Dim rs = mRowStyle.Appearance
                If rs.Options.UseBackColor Then a.BackColor = rs.BackColor
                If rs.Options.UseForeColor Then a.ForeColor = rs.ForeColor
                If rs.Options.UseFont Then a.Font = rs.Font
            End If
            a.TextOptions.HAlignment = If(c.AppearanceCell.TextOptions.HAlignment <> HorzAlignment.Default, c.AppearanceCell.TextOptions.HAlignment, HorzOf(st.Alignment))
            Dim bounds As New Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width - 1, e.CellBounds.Height - 1)
            Dim g = e.Graphics
            Dim back = a.BackColor
            Fill(g, bounds, back)
            e.Paint(e.ClipBounds, DataGridViewPaintParts.Border)
            Dim isText = TypeOf Columns(e.ColumnIndex) Is DataGridViewTextBoxColumn
            ' Only text-box columns pass their formatted text as DisplayText here; every other
            ' column gets an empty DisplayText in the CustomDrawCell arguments, whereas DevExpress
            ' passes each cell's display text whatever its editor.
            Dim text = If(isText AndAlso e.FormattedValue IsNot Nothing, e.FormattedValue.ToString(), "")
            Dim args As New RowCellCustomDrawEventArgs(New GraphicsCache(g), bounds, a, h, c, gv.GetRowCellValue(h, c), text)
            gv.RaiseCustomDrawCell(args)
            If Not args.Handled Then
                If a.BackColor <> back Then Fill(g, bounds, a.BackColor)
                If isText Then
                    DrawText(g, args.DisplayText, a, bounds, st.WrapMode = DataGridViewTriState.True)
                Else
                    e.Paint(e.ClipBounds, DataGridViewPaintParts.ContentForeground)
                End If
            End If
            If gv.FocusRectStyle = DrawFocusRectStyle.CellFocus AndAlso CurrentCell IsNot Nothing AndAlso CurrentCell.RowIndex = e.RowIndex AndAlso
               CurrentCell.ColumnIndex = e.ColumnIndex AndAlso ContainsFocus Then
                DevExpress.Utils.Paint.XPaint.Current.DrawFocusRectangle(g, bounds, a.ForeColor, a.BackColor)
            End If
            e.Handled = True
        End Sub

        ''' <summary>The bold form of a font, kept in cache until the font changes.</summary>
        Friend Shared Function Bold(f As Font, ByRef cache As Font) As Font
            If cache Is Nothing OrElse cache.Name <> f.Name OrElse cache.Size <> f.Size Then cache = New Font(f, FontStyle.Bold)
            Return cache
        End Function

        Friend Shared Sub Fill(g As Graphics, r As Rectangle, color As Color)
            Using b As New SolidBrush(color)
                g.FillRectangle(b, r)
            End Using
        End Sub

        Private Shared Function HorzOf(a As DataGridViewContentAlignment) As HorzAlignment
            Select Case a
                Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight : Return HorzAlignment.Far
                Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter : Return HorzAlignment.Center
            End Select
            Return HorzAlignment.Near
        End Function

        ''' <summary>Draws text in the appearance's font, colour and horizontal alignment, centred vertically.</summary>
        Friend Shared Sub DrawText(g As Graphics, text As String, a As AppearanceObject, r As Rectangle, wrap As Boolean)
            Dim f = TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or
                    If(wrap, TextFormatFlags.WordBreak, TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
            Select Case a.TextOptions.HAlignment
                Case HorzAlignment.Far : f = f Or TextFormatFlags.Right
                Case HorzAlignment.Center : f = f Or TextFormatFlags.HorizontalCenter
            End Select
            r.Inflate(-2, 0)
            TextRenderer.DrawText(g, text, a.Font, r, a.ForeColor, f)
        End Sub

        ''' <summary>A group row across the grid: level indent, expand box, "Caption: value".</summary>
        Private Sub PaintGroupRow(gv As GridView, e As DataGridViewRowPrePaintEventArgs, h As Integer)
            Dim node = gv.GroupOf(h)
            Dim a As New AppearanceObject With {.BackColor = SystemColors.Control, .ForeColor = SystemColors.ControlText, .Font = Bold(DefaultCellStyle.Font, mBoldFont)}
            For Each s In {gv.Appearance.GroupRow, If(node.Level < gv.LevelStyles.Count, gv.LevelStyles(node.Level), Nothing)}
                If s Is Nothing Then Continue For
                If s.Options.UseBackColor Then a.BackColor = s.BackColor
                If s.Options.UseForeColor Then a.ForeColor = s.ForeColor
                If s.Options.UseFont Then a.Font = s.Font
            Next
            If (e.State And DataGridViewElementStates.Selected) <> 0 Then a.BackColor = DefaultCellStyle.SelectionBackColor : a.ForeColor = DefaultCellStyle.SelectionForeColor
            Dim r As New Rectangle(0, e.RowBounds.Y, ClientSize.Width, e.RowBounds.Height - 1)
            Fill(e.Graphics, r, a.BackColor)
            e.Graphics.DrawLine(SystemPens.ControlDark, r.Left, r.Bottom, r.Right, r.Bottom)
            Dim box = GroupBox(r, node.Level)
            e.Graphics.FillRectangle(SystemBrushes.Window, box)
            e.Graphics.DrawRectangle(SystemPens.ControlDarkDark, box)
            Dim mid = box.Y + box.Height \ 2
            e.Graphics.DrawLine(SystemPens.ControlText, box.X + 2, mid, box.Right - 2, mid)
            If Not gv.GetRowExpanded(h) Then e.Graphics.DrawLine(SystemPens.ControlText, box.X + box.Width \ 2, box.Y + 2, box.X + box.Width \ 2, box.Bottom - 2)
            Dim tr = Rectangle.FromLTRB(box.Right + 6, r.Top, r.Right, r.Bottom)
            DrawText(e.Graphics, gv.GroupRowText(h), a, tr, False)
            If CurrentCell IsNot Nothing AndAlso CurrentCell.RowIndex = e.RowIndex AndAlso ContainsFocus AndAlso gv.FocusRectStyle <> DrawFocusRectStyle.None Then
                DevExpress.Utils.Paint.XPaint.Current.DrawFocusRectangle(e.Graphics, r, a.ForeColor, a.BackColor)
            End If
        End Sub

        ''' <summary>The expand box of a group row of the level, in the row's rectangle.</summary>
        Private Function GroupBox(row As Rectangle, level As Integer) As Rectangle
            Return New Rectangle(If(RowHeadersVisible, RowHeadersWidth, 0) + 6 + level * 16 - HorizontalScrollingOffset, row.Y + (row.Height - 9) \ 2, 8, 8)
        End Function

        ''' <summary>A click on a group row's expand box, or a double click on the row, expands or collapses it.</summary>
        Protected Overrides Sub OnCellMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            Dim gv = GView, h = HandleAt(e.RowIndex)
            If gv Is Nothing OrElse Not gv.IsGroupRow(h) OrElse e.Button <> MouseButtons.Left Then Return
            Dim cell = GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
            Dim box = GroupBox(GetRowDisplayRectangle(e.RowIndex, False), gv.GroupOf(h).Level)
            box.Inflate(3, 3)
            If box.Contains(cell.X + e.X, cell.Y + e.Y) Then gv.SetExpanded(h, Not gv.GetRowExpanded(h))
        End Sub

        Protected Overrides Sub OnCellMouseDoubleClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDoubleClick(e)
            Dim gv = GView, h = HandleAt(e.RowIndex)
            If gv IsNot Nothing AndAlso gv.IsGroupRow(h) AndAlso e.Button = MouseButtons.Left Then gv.SetExpanded(h, Not gv.GetRowExpanded(h))
        End Sub

        ''' <summary>Right/+ expands and Left/- collapses the focused group row.</summary>
        Private Function GroupKey(e As KeyEventArgs) As Boolean
            Dim gv = GView
            If gv Is Nothing OrElse CurrentCell Is Nothing OrElse Not gv.IsGroupRow(HandleAt(CurrentCell.RowIndex)) Then Return False
            Select Case e.KeyCode
                Case Keys.Right, Keys.Add : gv.SetExpanded(HandleAt(CurrentCell.RowIndex), True)
                Case Keys.Left, Keys.Subtract : gv.SetExpanded(HandleAt(CurrentCell.RowIndex), False)
                Case Else : Return False
            End Select
            Return True
        End Function

        ''' <summary>Paints a header through CustomDrawColumnHeader; the sort glyph only while its element is left in Info.InnerElements.</summary>
        Private Sub PaintHeader(gv As GridView, e As DataGridViewCellPaintingEventArgs)
            Dim c = ColumnAt(e.ColumnIndex), st = e.CellStyle
            Dim a As New AppearanceObject With {.BackColor = st.BackColor, .ForeColor = st.ForeColor, .Font = st.Font}
            a.TextOptions.HAlignment = If(c Is Nothing, HorzAlignment.Near, c.AppearanceHeader.TextOptions.HAlignment)
            Dim info As New HeaderObjectInfoArgs With {.Bounds = e.CellBounds, .Appearance = a, .Text = If(c Is Nothing, "", c.GetCaption())}
            Dim glyph As New Rectangle(e.CellBounds.Right - 14, e.CellBounds.Y + (e.CellBounds.Height - 5) \ 2, 9, 5)
            If c IsNot Nothing AndAlso c.SortOrder <> DevExpress.Data.ColumnSortOrder.None Then
                info.InnerElements.Add(New DrawElementInfo(New SortedShapeObjectInfoArgs With {.Bounds = glyph, .Ascending = c.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending}))
            End If
            Dim back = a.BackColor
            Dim args As New ColumnHeaderCustomDrawEventArgs(New GraphicsCache(e.Graphics), c, info)
            If Not gv.RaiseCustomDrawColumnHeader(args) Then Return
            e.Handled = True
            If args.Handled Then Return
            e.Paint(e.ClipBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border)
            If a.BackColor <> back Then Fill(e.Graphics, Rectangle.FromLTRB(e.CellBounds.X + 1, e.CellBounds.Y + 1, e.CellBounds.Right - 1, e.CellBounds.Bottom - 1), a.BackColor)
            Dim sorted = info.InnerElements.Select(Function(i) TryCast(i.ElementInfo, SortedShapeObjectInfoArgs)).FirstOrDefault(Function(i) i IsNot Nothing)
            DrawText(e.Graphics, info.Text, a, Rectangle.FromLTRB(e.CellBounds.X + 2, e.CellBounds.Y, e.CellBounds.Right - If(sorted Is Nothing, 2, 16), e.CellBounds.Bottom), False)
            If sorted IsNot Nothing Then DrawSortGlyph(e.Graphics, sorted.Bounds, sorted.Ascending, a.ForeColor)
        End Sub

        Friend Shared Sub DrawSortGlyph(g As Graphics, r As Rectangle, ascending As Boolean, color As Color)
            Dim pts = If(ascending, {New Point(r.X, r.Bottom), New Point(r.Right, r.Bottom), New Point(r.X + r.Width \ 2, r.Y)},
                                    {New Point(r.X, r.Y), New Point(r.Right, r.Y), New Point(r.X + r.Width \ 2, r.Bottom)})
            Using b As New SolidBrush(color)
                g.FillPolygon(b, pts)
            End Using
        End Sub

        ''' <summary>A press on a column header may start dragging it to the group panel.</summary>
        Private Sub StartHeaderDrag(e As MouseEventArgs)
            mDropped = False
            Dim ht = HitTest(e.X, e.Y)
            mDragColumn = If(e.Button = MouseButtons.Left AndAlso ht.Type = DataGridViewHitTestType.ColumnHeader AndAlso GView IsNot Nothing AndAlso
                             GView.OptionsCustomization.AllowGroup, ColumnAt(ht.ColumnIndex), Nothing)
            mDragStart = e.Location
        End Sub

        ''' <summary>A header released over the group panel groups by its column.</summary>
        Private Sub DropHeader(e As MouseEventArgs)
            Dim c = mDragColumn
            mDragColumn = Nothing
            If c Is Nothing OrElse Math.Abs(e.Y - mDragStart.Y) < 4 OrElse Parent Is Nothing Then Return
            Dim panel = GView.GroupPanelControl
            If Not panel.Visible OrElse Not Parent.Controls.Contains(panel) Then Return
            If panel.Bounds.Contains(e.X + Left, e.Y + Top) Then
                mDropped = True
                ' The dropped column is always appended as the last grouping column, wherever it
                ' lands on the panel, whereas DevExpress inserts it at the drop position among the
                ' existing group boxes.
                c.GroupIndex = GView.GroupCount
            End If
        End Sub
    End Class

End Namespace
