' Stand-in for DevExpress.XtraGrid.Views.Card (CardView, its options, appearances and hit info): only the
' members the program calls, written from its callers. CardPanel draws the cards itself: rows of cards
' CardWidth wide, each a caption (CardCaptionFormat) above a caption/value line per shown column, the
' lines painted through CustomDrawCardField (the whole line) and CustomDrawCardFieldValue (the value),
' as GridView paints its cells (see Painting.vb). Focus and selection are the ColumnView's; cards are read-only.

Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card

Namespace DevExpress.XtraGrid.Views.Card

    Public Class CardOptionsView : Inherits ColumnViewOptionsView
        Public Property ShowLines As Boolean = True
        ''' <summary>
        ''' The card panel here draws no expand or quick-customize button, so this flag and
        ''' ShowQuickCustomizeButton only hold a value; DevExpress shows those buttons in the card
        ''' captions.
        ''' </summary>
        Public Property ShowCardExpandButton As Boolean = True
        Public Property ShowQuickCustomizeButton As Boolean = True
    End Class

    ''' <summary>
    ''' This adds nothing to ColumnViewOptionsBehavior in this stub, whereas the DevExpress class
    ''' carries card-specific behaviour options of its own, such as AutoHorzWidth.
    ''' </summary>
    Public Class CardOptionsBehavior : Inherits ColumnViewOptionsBehavior
    End Class

    ''' <summary>Print and export settings; kept only.</summary>
    Public Class CardOptionsPrint
        Public Property PrintCardCaption As Boolean = True
    End Class

    Public Class CardViewAppearances
        Public ReadOnly Property Card As New AppearanceObject
        Public ReadOnly Property CardCaption As New AppearanceObject
        Public ReadOnly Property FocusedCardCaption As New AppearanceObject
        Public ReadOnly Property FieldCaption As New AppearanceObject
        Public ReadOnly Property FieldValue As New AppearanceObject

        Friend Sub New(changed As Action)
            For Each a In {Card, CardCaption, FocusedCardCaption, FieldCaption, FieldValue}
                a.Changed = changed
            Next
        End Sub
    End Class

    ''' <summary>A view of one card per row: a caption (CardCaptionFormat) above one caption/value line per shown column.</summary>
    Public Class CardView : Inherits ColumnView
        Private ReadOnly mAppearance As CardViewAppearances

        Public Event CustomDrawCardField As RowCellCustomDrawEventHandler
        Public Event CustomDrawCardFieldValue As RowCellCustomDrawEventHandler

        Public Sub New()
            MyBase.New(New CardOptionsView, New CardOptionsBehavior)
            mAppearance = New CardViewAppearances(AddressOf LayoutChanged)
        End Sub

        Public Sub New(grid As GridControl)
            Me.New()
            GridControl = grid
        End Sub

        Friend Overrides Function NewViewControl() As Control
            Return New DevExpress.Stub.Internal.CardPanel(Me)
        End Function

        Public Shadows ReadOnly Property OptionsView As CardOptionsView
            Get
                Return CType(mOptionsView, CardOptionsView)
            End Get
        End Property

        Public Shadows ReadOnly Property OptionsBehavior As CardOptionsBehavior
            Get
                Return CType(mOptionsBehavior, CardOptionsBehavior)
            End Get
        End Property

        Public ReadOnly Property OptionsPrint As New CardOptionsPrint

        Public ReadOnly Property Appearance As CardViewAppearances
            Get
                Return mAppearance
            End Get
        End Property

        Public Property CardInterval As Integer = 10
        Public Property CardWidth As Integer = 200
        ''' <summary>
        ''' Only stored in this stub: the panel scrolls with a plain vertical scroll bar and draws
        ''' no card scroll buttons for this style to apply to, unlike DevExpress.
        ''' </summary>
        Public Property CardScrollButtonBorderStyle As DevExpress.XtraEditors.Controls.BorderStyles = DevExpress.XtraEditors.Controls.BorderStyles.Default
        ''' <summary>Caption of each card: {n} is the value of the n-th column (1-based), {0} the card's row number.</summary>
        Public Property CardCaptionFormat As String = ""
        ''' <summary>
        ''' Only stored here: each card is always drawn from its first shown field, whereas
        ''' DevExpress uses this index to scroll the fields inside the focused card.
        ''' </summary>
        Public Property FocusedCardTopFieldIndex As Integer
        Public Property VertScrollVisibility As ScrollVisibility = ScrollVisibility.Auto

        ''' <summary>The caption of a row's card: CardCaptionFormat filled in ("Record {0}" when it is empty).</summary>
        Friend Function CardCaption(rowHandle As Integer) As String
            Return Text.RegularExpressions.Regex.Replace(If(CardCaptionFormat = "", "Record {0}", CardCaptionFormat), "\{(\d+)\}",
                Function(m)
                    Dim n = CInt(m.Groups(1).Value)
                    If n = 0 Then Return (rowHandle + 1).ToString()
                    Return If(n <= Columns.Count, GetRowCellDisplayText(rowHandle, Columns(n - 1)), "")
                End Function)
        End Function

        Friend Sub RaiseCustomDrawCardField(e As RowCellCustomDrawEventArgs, valuePart As Boolean)
            If valuePart Then RaiseEvent CustomDrawCardFieldValue(Me, e) Else RaiseEvent CustomDrawCardField(Me, e)
        End Sub

        ''' <summary>What is under a point in GridControl client coordinates.</summary>
        Public Function CalcHitInfo(pt As Point) As ViewInfo.CardHitInfo
            Dim hi As New ViewInfo.CardHitInfo
            If GridControl Is Nothing OrElse Not GridControl.Controls.Contains(ViewControl) Then Return hi
            Dim column As GridColumn = Nothing
            hi.RowHandle = CType(ViewControl, DevExpress.Stub.Internal.CardPanel).HitAt(New Point(pt.X - ViewControl.Left, pt.Y - ViewControl.Top), column)
            hi.InCard = IsDataRow(hi.RowHandle)
            hi.Column = column
            hi.InField = column IsNot Nothing
            Return hi
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Card.ViewInfo

    ''' <summary>
    ''' In this stub the hit info holds just these four facts; the DevExpress CardHitInfo also
    ''' reports a HitTest kind and whether the point is on a card caption or button.
    ''' </summary>
    Public Class CardHitInfo
        Public Property InCard As Boolean
        Public Property InField As Boolean
        Public Property RowHandle As Integer = GridControl.InvalidRowHandle
        Public Property Column As DevExpress.XtraGrid.Columns.GridColumn
    End Class

End Namespace

Namespace DevExpress.Stub.Internal

    ''' <summary>The control of a CardView: cards left to right in rows, scrolled up and down.</summary>
    Friend Class CardPanel : Inherits Control : Implements IViewControl
        Private ReadOnly mView As CardView
        Private WithEvents mScroll As New VScrollBar With {.Dock = DockStyle.Right}
        Private mBoldFont As Font

        Friend Sub New(view As CardView)
            mView = view
            SetStyle(ControlStyles.Selectable Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = SystemColors.ControlLight
            Controls.Add(mScroll)
        End Sub

#Region "Layout"

        Private Function Fields() As List(Of GridColumn)
            Return mView.VisibleColumnsInOrder()
        End Function

        Private Function LineHeight() As Integer
            Return mView.ViewFont().Height + 4
        End Function

        Private Function CaptionFont() As Font
            Dim a = mView.Appearance.CardCaption
            Return If(a.Options.UseFont, a.Font, InnerGrid.Bold(mView.ViewFont(), mBoldFont))
        End Function

        Private Function CaptionHeight() As Integer
            Return CaptionFont().Height + 6
        End Function

        Private Function CardSize() As Size
            Return New Size(mView.CardWidth, CaptionHeight() + Math.Max(1, Fields().Count) * LineHeight() + 3)
        End Function

        Private Function PerRow() As Integer
            Return Math.Max(1, (ClientSize.Width - If(mScroll.Visible, mScroll.Width, 0) - mView.CardInterval) \ (mView.CardWidth + mView.CardInterval))
        End Function

        ''' <summary>The card of the index-th row shown, in client coordinates.</summary>
        Private Function CardRect(index As Integer) As Rectangle
            Dim s = CardSize(), gap = mView.CardInterval, n = PerRow()
            Return New Rectangle(gap + (index Mod n) * (s.Width + gap), gap + (index \ n) * (s.Height + gap) - mScroll.Value, s.Width, s.Height)
        End Function

        ''' <summary>The line of the k-th field in a card: the whole line, or (valuePart) its value part.</summary>
        Private Function FieldRect(card As Rectangle, k As Integer, valuePart As Boolean) As Rectangle
            Dim r As New Rectangle(card.X + 1, card.Y + CaptionHeight() + k * LineHeight(), card.Width - 2, LineHeight())
            If valuePart Then r = Rectangle.FromLTRB(r.X + r.Width * 2 \ 5, r.Y, r.Right, r.Bottom)
            Return r
        End Function

        ''' <summary>Row handle of the card at a point (InvalidRowHandle if none), and the field there.</summary>
        Friend Function HitAt(p As Point, ByRef column As GridColumn) As Integer
            column = Nothing
            Dim fs = Fields()
            For i As Integer = 0 To mView.Display.Count - 1
                Dim r = CardRect(i)
                If r.Y > ClientSize.Height Then Exit For
                If Not r.Contains(p) Then Continue For
                For k As Integer = 0 To fs.Count - 1
                    If FieldRect(r, k, False).Contains(p) Then column = fs(k)
                Next
                Return mView.Display(i)
            Next
            Return DevExpress.XtraGrid.GridControl.InvalidRowHandle
        End Function

        Private Sub UpdateScroll()
            Dim rows = (mView.Display.Count + PerRow() - 1) \ PerRow()
            Dim total = mView.CardInterval + rows * (CardSize().Height + mView.CardInterval)
            Select Case mView.VertScrollVisibility
                Case ScrollVisibility.Always : mScroll.Visible = True
                Case ScrollVisibility.Never : mScroll.Visible = False
                Case Else : mScroll.Visible = total > ClientSize.Height
            End Select
            mScroll.LargeChange = Math.Max(1, ClientSize.Height)
            mScroll.SmallChange = CardSize().Height + mView.CardInterval
            mScroll.Maximum = Math.Max(0, total - 1)
            ScrollTo(mScroll.Value)
        End Sub

        Friend Sub Rebuild() Implements IViewControl.Rebuild
            UpdateScroll()
            Invalidate()
        End Sub

        ''' <summary>Scrolls the focused card into view.</summary>
        Friend Sub ShowState() Implements IViewControl.ShowState
            UpdateScroll()
            Dim i = mView.Display.IndexOf(mView.FocusedRowHandle)
            If i >= 0 Then
                Dim r = CardRect(i)
                If r.Y < 0 Then ScrollTo(mScroll.Value + r.Y - mView.CardInterval)
                If r.Bottom > ClientSize.Height Then ScrollTo(mScroll.Value + r.Bottom - ClientSize.Height + mView.CardInterval)
            End If
            Invalidate()
        End Sub

        Private Sub ScrollTo(y As Integer)
            mScroll.Value = Math.Max(0, Math.Min(y, mScroll.Maximum - mScroll.LargeChange + 1))
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            UpdateScroll()
        End Sub

        Private Sub mScroll_ValueChanged(sender As Object, e As EventArgs) Handles mScroll.ValueChanged
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            ScrollTo(mScroll.Value - Math.Sign(e.Delta) * mScroll.SmallChange)
        End Sub

#End Region

#Region "Painting"

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim fs = Fields()
            For i As Integer = 0 To mView.Display.Count - 1
                Dim r = CardRect(i)
                If r.Y > ClientSize.Height Then Exit For
                If r.Bottom >= 0 Then PaintCard(e.Graphics, mView.Display(i), r, fs)
            Next
        End Sub

        ''' <summary>Colours and font of an appearance, with the defaults where it sets none.</summary>
        Private Shared Function Merged(a As AppearanceObject, back As Color, fore As Color, font As Font) As AppearanceObject
            Return New AppearanceObject With {.BackColor = If(a.Options.UseBackColor, a.BackColor, back), .ForeColor = If(a.Options.UseForeColor, a.ForeColor, fore),
                                              .Font = If(a.Options.UseFont, a.Font, font)}
        End Function

        Private Sub PaintCard(g As Graphics, h As Integer, r As Rectangle, fs As List(Of GridColumn))
            Dim ap = mView.Appearance, focused = h = mView.FocusedRowHandle
            Dim back = If(ap.Card.Options.UseBackColor, ap.Card.BackColor, SystemColors.Window)
            InnerGrid.Fill(g, r, back)
            Dim cap = Merged(If(focused, ap.FocusedCardCaption, ap.CardCaption), If(focused, SystemColors.Highlight, SystemColors.Control),
                             If(focused, SystemColors.HighlightText, SystemColors.ControlText), CaptionFont())
            Dim capRect As New Rectangle(r.X, r.Y, r.Width, CaptionHeight())
            InnerGrid.Fill(g, capRect, cap.BackColor)
            InnerGrid.DrawText(g, mView.CardCaption(h), cap, Rectangle.FromLTRB(capRect.X + 2, capRect.Y, capRect.Right, capRect.Bottom), False)
            Dim font = mView.ViewFont(), cache As New DevExpress.Utils.Drawing.GraphicsCache(g)
            For k As Integer = 0 To fs.Count - 1
                Dim line = FieldRect(r, k, False), valueRect = FieldRect(r, k, True)
                Dim value = mView.GetRowCellValue(h, fs(k))
                Dim a1 = Merged(ap.FieldCaption, back, SystemColors.GrayText, font)
                Dim e1 As New RowCellCustomDrawEventArgs(cache, line, a1, h, fs(k), value, fs(k).GetCaption() & ":")
                mView.RaiseCustomDrawCardField(e1, False)
                If Not e1.Handled Then
                    If a1.BackColor <> back Then InnerGrid.Fill(g, line, a1.BackColor)
                    InnerGrid.DrawText(g, e1.DisplayText, a1, Rectangle.FromLTRB(line.X, line.Y, valueRect.X, line.Bottom), False)
                End If
                Dim a2 = Merged(ap.FieldValue, If(e1.Handled, back, a1.BackColor), SystemColors.WindowText, font)
                Dim before = a2.BackColor
                Dim e2 As New RowCellCustomDrawEventArgs(cache, valueRect, a2, h, fs(k), value, mView.GetRowCellDisplayText(h, fs(k)))
                mView.RaiseCustomDrawCardField(e2, True)
                If Not e2.Handled Then
                    If a2.BackColor <> before Then InnerGrid.Fill(g, valueRect, a2.BackColor)
                    InnerGrid.DrawText(g, e2.DisplayText, a2, valueRect, False)
                End If
                If mView.OptionsView.ShowLines Then g.DrawLine(SystemPens.ControlLight, line.X, line.Bottom - 1, line.Right, line.Bottom - 1)
                If focused AndAlso fs(k) Is mView.FocusedColumn AndAlso ContainsFocus Then
                    DevExpress.Utils.Paint.XPaint.Current.DrawFocusRectangle(g, valueRect, a2.ForeColor, a2.BackColor)
                End If
            Next
            Using p As New Pen(If(mView.IsRowSelected(h), SystemColors.Highlight, SystemColors.ControlDark), If(mView.IsRowSelected(h), 2, 1))
                g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            End Using
        End Sub

#End Region

#Region "Mouse and keys"

        ''' <summary>Focuses (and selects) the card of a row, with the field of a column.</summary>
        Private Sub FocusCard(rowHandle As Integer, column As GridColumn)
            Dim r = mView.GetDataRow(rowHandle)
            If r Is Nothing Then Return
            mView.OnGridState(rowHandle, If(column, mView.FocusedColumn), {r}, {}, {})
            mView.PushToGrid()
        End Sub

        ''' <summary>A left press focuses the card and field under the mouse (a right press leaves them, for the context menu).</summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If CanFocus Then Focus()
            Dim column As GridColumn = Nothing
            Dim h = HitAt(e.Location, column)
            If e.Button = MouseButtons.Left AndAlso mView.IsDataRow(h) Then FocusCard(h, column)
            mView.RaiseMouseDown(Me, e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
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

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End : Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>Up/Down move among the fields (on to the next card), Left/Right, PageUp/PageDown, Home/End among the cards.</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim fs = Fields(), n = mView.Display.Count
            If n = 0 OrElse fs.Count = 0 Then Return
            Dim i = Math.Max(0, mView.Display.IndexOf(mView.FocusedRowHandle)), k = Math.Max(0, fs.IndexOf(mView.FocusedColumn))
            Dim page = PerRow() * Math.Max(1, ClientSize.Height \ (CardSize().Height + mView.CardInterval))
            Select Case e.KeyCode
                Case Keys.Up : k -= 1 : If k < 0 AndAlso i > 0 Then i -= 1 : k = fs.Count - 1
                Case Keys.Down : k += 1 : If k >= fs.Count AndAlso i < n - 1 Then i += 1 : k = 0
                Case Keys.Left : i -= 1
                Case Keys.Right : i += 1
                Case Keys.PageUp : i -= page
                Case Keys.PageDown : i += page
                Case Keys.Home : i = 0
                Case Keys.End : i = n - 1
                Case Else : Return
            End Select
            FocusCard(mView.Display(Math.Max(0, Math.Min(i, n - 1))), fs(Math.Max(0, Math.Min(k, fs.Count - 1))))
            e.Handled = True
        End Sub

#End Region

    End Class

End Namespace
