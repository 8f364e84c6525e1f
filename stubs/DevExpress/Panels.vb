' Part of the DevExpress stand-in (see Utils.vb): the panels a GridView shows around its rows. The group
' panel (top) holds a box for each grouping column: drop a column header on it to group by the column,
' click a box to reverse its order, drag a box off the panel to ungroup. The filter panel (bottom)
' shows FilterPanelText while a filter is set, painted through CustomDrawFilterPanel; its "×" clears it.

Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid.Views.Grid

    Partial Public Class GridView
        Private mGroupPanel As DevExpress.Stub.Internal.GroupPanel
        Private mFilterPanel As DevExpress.Stub.Internal.FilterPanel

        Friend ReadOnly Property GroupPanelControl As DevExpress.Stub.Internal.GroupPanel
            Get
                If mGroupPanel Is Nothing Then mGroupPanel = New DevExpress.Stub.Internal.GroupPanel(Me)
                Return mGroupPanel
            End Get
        End Property

        Friend Overrides Function PanelControls() As List(Of Control)
            Dim l As New List(Of Control)
            If FilterPanelText <> "" Then
                If mFilterPanel Is Nothing Then mFilterPanel = New DevExpress.Stub.Internal.FilterPanel(Me)
                l.Add(mFilterPanel)
            End If
            If OptionsView.ShowGroupPanel Then l.Add(GroupPanelControl) : mGroupPanel.Height = mGroupPanel.Boxes().Select(Function(b) b.Value.Bottom).DefaultIfEmpty(mGroupPanel.Font.Height + 14).Max() + 8
            l.AddRange(MyBase.PanelControls())
            Return l
        End Function
    End Class

End Namespace

Namespace DevExpress.Stub.Internal

    Friend Class GroupPanel : Inherits Control
        Private ReadOnly mView As GridView
        Private mPressed As GridColumn

        Friend Sub New(view As GridView)
            mView = view
            Dock = DockStyle.Top
            DoubleBuffered = True
        End Sub

        ''' <summary>The box of each grouping column, stepped down by level.</summary>
        Friend Function Boxes() As List(Of KeyValuePair(Of GridColumn, Rectangle))
            Dim l As New List(Of KeyValuePair(Of GridColumn, Rectangle))
            Dim x = 8
            For i As Integer = 0 To mView.GroupList.Count - 1
                Dim c = mView.GroupList(i)
                Dim w = TextRenderer.MeasureText(c.GetCaption(), Font).Width + 26
                l.Add(New KeyValuePair(Of GridColumn, Rectangle)(c, New Rectangle(x, 6 + i * 8, w, Font.Height + 8)))
                x += w + 8
            Next
            Return l
        End Function

        Friend Function ColumnAt(p As Point) As GridColumn
            Return Boxes().Where(Function(b) b.Value.Contains(p)).Select(Function(b) b.Key).FirstOrDefault()
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim a = mView.Appearance.GroupPanel
            InnerGrid.Fill(e.Graphics, ClientRectangle, If(a.Options.UseBackColor, a.BackColor, SystemColors.ControlDark))
            Dim fore = If(a.Options.UseForeColor, a.ForeColor, SystemColors.ControlLightLight)
            If mView.GroupList.Count = 0 Then
                TextRenderer.DrawText(e.Graphics, "Drag a column header here to group by that column", Font, New Rectangle(8, 0, Width - 8, Height), fore,
                                      TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            End If
            For Each b In Boxes()
                e.Graphics.FillRectangle(SystemBrushes.Control, b.Value)
                ControlPaint.DrawBorder3D(e.Graphics, b.Value, Border3DStyle.RaisedInner)
                TextRenderer.DrawText(e.Graphics, b.Key.GetCaption(), Font, New Rectangle(b.Value.X + 4, b.Value.Y, b.Value.Width - 20, b.Value.Height),
                                      SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
                InnerGrid.DrawSortGlyph(e.Graphics, New Rectangle(b.Value.Right - 14, b.Value.Y + (b.Value.Height - 5) \ 2, 9, 5),
                                        b.Key.SortOrder <> DevExpress.Data.ColumnSortOrder.Descending, SystemColors.ControlText)
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            mPressed = If(e.Button = MouseButtons.Left, ColumnAt(e.Location), Nothing)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim c = mPressed
            mPressed = Nothing
            If c Is Nothing Then Return
            If Not ClientRectangle.Contains(e.Location) Then
                c.GroupIndex = -1
            ElseIf ColumnAt(e.Location) Is c Then
                c.SortOrder = If(c.SortOrder = DevExpress.Data.ColumnSortOrder.Descending, DevExpress.Data.ColumnSortOrder.Ascending, DevExpress.Data.ColumnSortOrder.Descending)
            End If
        End Sub
    End Class

    Friend Class FilterPanel : Inherits Control
        Private ReadOnly mView As GridView

        Friend Sub New(view As GridView)
            mView = view
            Dock = DockStyle.Bottom
            DoubleBuffered = True
            Height = Font.Height + 10
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim info As New ObjectInfoArgs With {.Bounds = ClientRectangle, .Appearance = mView.Appearance.FilterPanel.Clone(), .Text = " ×  " & mView.FilterPanelText}
            Dim painter As New ObjectPainter
            Dim args As New CustomDrawObjectEventArgs(New GraphicsCache(e.Graphics), painter, info)
            mView.RaiseCustomDrawFilterPanel(args)
            If Not args.Handled Then painter.DrawObject(args.Cache, info)
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            Height = Font.Height + 10
        End Sub

        ''' <summary>A click on the "×" at the left clears the filter.</summary>
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            ' The "×" is the panel's only active part here, whereas the DevExpress filter panel
            ' also offers a check box that turns the filter on or off and a button that opens the
            ' filter editor.
            If e.Button = MouseButtons.Left AndAlso e.X < TextRenderer.MeasureText(" ×  ", Font).Width Then mView.ClearColumnsFilter()
        End Sub
    End Class

End Namespace
