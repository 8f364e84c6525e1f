' Provides helpers for DevExpress XtraGrid controls: finding the cell under the mouse, styling
' column headers and captions, rewriting date display formats, filtering, focusing rows inside
' groups and reading a column's values. Each public routine resolves a view from the GridControl
' through the XtraGridView* helpers, returns early when none is found, and passes exceptions to
' ExceptionMessage. The private Handler* routines have grid-event signatures and read the
' module-level colors and the shared font, so those fields must be set before the handlers paint.
' The all-forms date routine walks every open form's control tree, including TabControl pages, and
' applies the single-grid update to each grid it finds.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Card
Namespace sqrot
Partial Module XtraGridRout1X

    ''' <summary>
    ''' Read by HandlerGridViewRowStyle for the auto-filter row; until assigned it holds the default
    ''' Color.Empty.
    ''' </summary>
    Public ColorGridAutoFilterRowBack As System.Drawing.Color
    Public ColorGridAutoFilterRowFore As System.Drawing.Color

    ''' <summary>
    ''' Read by HandlerCustomDrawFilterPanel each time the filter panel is painted.
    ''' </summary>
    Public ColorGridFilterPanelBack As System.Drawing.Color
    Public ColorGridFilterPanelFore As System.Drawing.Color

    ''' <summary>
    ''' One Font instance created once for the module and reused on every filter panel paint, rather
    ''' than a new font per paint.
    ''' </summary>
    Private FilterPanelFont As New System.Drawing.Font("Tahoma", 10)


    ''' <summary>
    ''' Uses the current screen mouse position, not an event argument, so the result reflects
    ''' wherever the pointer is at the moment of the call.
    ''' </summary>
    Public Sub XtraGridGetClickedUponCell(ByVal GridControl As DevExpress.XtraGrid.GridControl, ByRef RowHandle As Integer, ByRef ColumnHandle As Integer)
        ' Both outputs stay -1 unless a data cell is actually hit, so -1 is the caller's "nothing
        ' clicked" value.
        RowHandle = -1
        ColumnHandle = -1

        Try
            If XtraGridIsCardView(GridControl) Then
                Dim Card_View As DevExpress.XtraGrid.Views.Card.CardView

                Card_View = XtraGridViewGetCardView(GridControl)
                If Card_View Is Nothing Then Return

                With Card_View
                    Dim CardPos As System.Drawing.Point

                    Dim CardHI As DevExpress.XtraGrid.Views.Card.ViewInfo.CardHitInfo

                    ' MousePosition is in screen coordinates; CalcHitInfo needs client coordinates
                    ' of the grid control.
                    CardPos = .GridControl.PointToClient(Windows.Forms.Control.MousePosition)

                    CardHI = .CalcHitInfo(CardPos)

                    ' Only a hit on a card field sets the outputs; card captions and empty space
                    ' leave both at -1.
                    If CardHI.InField Then
                        ColumnHandle = CardHI.Column.ColumnHandle
                        RowHandle = CardHI.RowHandle
                    End If
                End With
            Else
                Dim Grid_View As DevExpress.XtraGrid.Views.Grid.GridView

                Grid_View = XtraGridViewGetGridView(GridControl)
                If Grid_View Is Nothing Then Return

                With Grid_View
                    Dim GridPos As System.Drawing.Point

                    Dim GridHI As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo

                    GridPos = .GridControl.PointToClient(Windows.Forms.Control.MousePosition)

                    GridHI = .CalcHitInfo(GridPos)

                    If GridHI.InRow OrElse GridHI.InRowCell Then
                        Try
                            ' InRow is also true over parts of a row without a column, such as the
                            ' indicator. There Column is Nothing, this line throws before
                            ' RowHandle is set, and the empty Catch leaves both outputs at -1.
                            ColumnHandle = GridHI.Column.ColumnHandle
                            RowHandle = GridHI.RowHandle
                        Catch ex As Exception
                        End Try
                    End If
                End With
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Works on any ColumnView, so card views are handled as well as grid views.
    ''' </summary>
    Sub XtraGridColumnHeadersCenterAll(ByVal GridControl As DevExpress.XtraGrid.GridControl)
        Dim ColumnView As DevExpress.XtraGrid.Views.Base.ColumnView

        Try
            ColumnView = XtraGridViewGetColumnView(GridControl)
            If ColumnView Is Nothing Then Return

            With ColumnView

                For i As Integer = 0 To .Columns.Count - 1
                    .Columns(i).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                Next

            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    Sub XtraGridColumnHeadersMultiLine(ByVal GridControl As DevExpress.XtraGrid.GridControl)
        Dim GridView As DevExpress.XtraGrid.Views.Grid.GridView

        Try
            GridView = XtraGridViewGetGridView(GridControl)
            If GridView Is Nothing Then Return

            With GridView
                .OptionsView.AllowHtmlDrawHeaders = True
                .Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' EnableFlag is applied directly; False hides the column header context menu for this grid
    ''' view.
    ''' </summary>
    Sub XtraGridColumnContextMenuEnable(ByVal GridControl As DevExpress.XtraGrid.GridControl, ByVal EnableFlag As Boolean)
        Dim GridView As DevExpress.XtraGrid.Views.Grid.GridView

        Try
            GridView = XtraGridViewGetGridView(GridControl)
            If GridView Is Nothing Then Return

            GridView.OptionsMenu.EnableColumnMenu = EnableFlag

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' Returns String.Empty when there is no grid view, no selection, an invalid handle, a first
    ''' selected row that is a data row rather than a group row, or an exception.
    ''' </summary>
    Function XtraGridGetGroupTextFromFirstSelectedRow(ByVal GridControl As DevExpress.XtraGrid.GridControl) As String
        Dim GridView As DevExpress.XtraGrid.Views.Grid.GridView
        Dim rowHandle As Integer

        Try
            GridView = XtraGridViewGetGridView(GridControl)
            ' Jumps past the Try block straight to the empty-string return.
            If GridView Is Nothing Then GoTo GRP_ERR

            With GridView
                If .SelectedRowsCount > 0 Then
                    rowHandle = .GetSelectedRows()(0)
                    If .IsValidRowHandle(rowHandle) Then
                        ' The check and the returned text both use the first selected row.
                        If .IsGroupRow(rowHandle) Then
                            Return .GetGroupRowDisplayText(rowHandle)
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
GRP_ERR:
        Return String.Empty
    End Function

    ''' <summary>
    ''' DateTime columns get DisplayFormat as given; Object columns get it with a time part
    ''' appended. Columns of any other type are left unchanged.
    ''' </summary>
    Sub XtraGridColumnsDateFormatUpdate(ByVal GridControl As DevExpress.XtraGrid.GridControl, ByVal DisplayFormat As String)
        Dim ColumnView As DevExpress.XtraGrid.Views.Base.ColumnView

        Try
            ColumnView = XtraGridViewGetColumnView(GridControl)
            If ColumnView Is Nothing Then Return

            With ColumnView

                For i As Integer = .Columns.Count - 1 To 0 Step -1

                    With .Columns(i)
                        ' ColumnType.ToString() yields the full type name, so the cases compare
                        ' against "System.Object" and "System.DateTime".
                        Select Case .ColumnType.ToString()
                            Case "System.Object"
                                ' With DisplayFormat "dd/MM/yyyy" the result is "dd/MM/yyyy
                                ' HH:mm:ss", with two spaces between date and time.
                                .DisplayFormat.FormatString = DisplayFormat + "  HH:mm:ss"
                            Case "System.DateTime"
                                .DisplayFormat.FormatString = DisplayFormat
                        End Select
                    End With

                Next

            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the date format to every GridControl on every open form, searching nested containers
    ''' and TabControl pages.
    ''' </summary>
    Sub XtraGridColumnsDateFormatUpdateAllFormsAllGrids(ByVal DisplayFormat As String)
        Try
            Dim OFC As System.Windows.Forms.Form

            ' Enumerate through each Form in the OpenForms collection. 
            For Each OFC In Windows.Forms.Application.OpenForms

                ' Forms owned by another thread (InvokeRequired) and forms without a window handle
                ' are skipped, so their grids keep their old formats.
                If OFC.InvokeRequired = False Then

                    If OFC.IsHandleCreated Then

                        For Each ctrl As Windows.Forms.Control In OFC.Controls


                            If TypeOf (ctrl) Is DevExpress.XtraGrid.GridControl Then
                                ' ctrl is typed as Control and is passed to a GridControl
                                ' parameter through an implicit narrowing conversion; the TypeOf
                                ' test guarantees the cast succeeds.
                                XtraGridColumnsDateFormatUpdate(ctrl, DisplayFormat)
                            ElseIf TypeOf (ctrl) Is System.Windows.Forms.TabControl Then
                                With CType(ctrl, System.Windows.Forms.TabControl)

                                    For Each tabX As System.Windows.Forms.TabPage In .TabPages

                                        For Each innerCntrl As System.Windows.Forms.Control In tabX.Controls
                                            If TypeOf (innerCntrl) Is DevExpress.XtraGrid.GridControl Then
                                                XtraGridColumnsDateFormatUpdate(innerCntrl, DisplayFormat)
                                            Else
                                                ' Every non-grid control on a tab page is handed to
                                                ' the recursion, even one without children, where
                                                ' the loop then simply finds nothing.
                                                DateFormatUpdateAllFormsAllGridsRecursion(innerCntrl, DisplayFormat)
                                            End If
                                        Next

                                    Next
                                End With
                            ElseIf ctrl.HasChildren Then
                                DateFormatUpdateAllFormsAllGridsRecursion(ctrl, DisplayFormat)
                            End If


                        Next ctrl

                    End If

                End If

            Next OFC


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same grid, TabControl and HasChildren tests as the top-level routine, recursing to
    ''' any depth. Exceptions here are swallowed silently, so one failing branch ends the walk of
    ''' that subtree without a message.
    ''' </summary>
    Private Sub DateFormatUpdateAllFormsAllGridsRecursion(ByVal PassedControl As Windows.Forms.Control, ByVal DisplayFormat As String)
        Try
            For Each innerctrl As Windows.Forms.Control In PassedControl.Controls
                If TypeOf (innerctrl) Is DevExpress.XtraGrid.GridControl Then
                    XtraGridColumnsDateFormatUpdate(innerctrl, DisplayFormat)
                ElseIf TypeOf (innerctrl) Is System.Windows.Forms.TabControl Then
                    With CType(innerctrl, System.Windows.Forms.TabControl)

                        For Each tabX As System.Windows.Forms.TabPage In .TabPages

                            For Each innerCntrl As System.Windows.Forms.Control In tabX.Controls
                                If TypeOf (innerCntrl) Is DevExpress.XtraGrid.GridControl Then
                                    XtraGridColumnsDateFormatUpdate(innerCntrl, DisplayFormat)
                                Else
                                    DateFormatUpdateAllFormsAllGridsRecursion(innerCntrl, DisplayFormat)
                                End If
                            Next

                        Next
                    End With
                ElseIf innerctrl.HasChildren Then
                    DateFormatUpdateAllFormsAllGridsRecursion(innerctrl, DisplayFormat)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The returned array is 1-based: element 0 is left Nothing and data row i goes to element i +
    ''' 1. For 3 data rows the result has length 4.
    ''' </summary>
    Function XtraGridGetColumnArrayText(ByVal GridControl As DevExpress.XtraGrid.GridControl, ByVal FieldName As String) As String()
        ' With no grid view the one-element array is returned unchanged, so a length of 1 means
        ' "no values".
        Dim RetStr(0) As String

        Try
            Dim GridView As DevExpress.XtraGrid.Views.Grid.GridView

            GridView = XtraGridViewGetGridView(GridControl)
            If GridView Is Nothing Then GoTo FLD_END

            With GridView
                ' ReDim with DataRowCount as the upper bound gives DataRowCount + 1 elements,
                ' leaving room for the unused slot 0.
                ReDim RetStr(.DataRowCount)

                For i As Integer = 0 To .DataRowCount - 1
                    ' A Nothing cell value makes ToString throw; the Catch then discards every
                    ' value already read.
                    RetStr(i + 1) = .GetRowCellValue(i, FieldName).ToString()
                Next
            End With

        Catch ex As Exception
            Dim ExcptStr As String

            ExcptStr = "FieldName = " + FieldName

            ExceptionMessage(ex, ExcptStr)

            ' Any failure resets the result to the single empty slot, the same shape as the
            ' no-view case.
            ReDim RetStr(0)
        End Try

FLD_END:
        Return RetStr
    End Function

    ''' <summary>
    ''' Custom cell-draw handler that paints cells of selected rows in the system highlight colors,
    ''' even when the cell itself is not focused.
    ''' </summary>
    Private Sub HandlerGridViewCustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs)
        Try
            ' A sender that is not a GridView makes the CType throw, and the Catch reports it.
            If CType(sender, DevExpress.XtraGrid.Views.Grid.GridView).IsRowSelected(e.RowHandle) Then

                With e.Appearance

                    .BackColor = System.Drawing.SystemColors.Highlight
                    .ForeColor = System.Drawing.SystemColors.HighlightText

                End With

            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' When the auto-filter row is focused, moves the focused column to the column under the mouse
    ''' so the filter cell the user is pointing at becomes the active one.
    ''' </summary>
    Private Sub HandlerColumnFilterChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim GridView As DevExpress.XtraGrid.Views.Grid.GridView

            ' Implicit conversion from Object; a sender of another type throws here instead of
            ' yielding Nothing.
            GridView = sender

            If GridView Is Nothing Then Return

            With GridView
                ' Rows other than the auto-filter row are left alone.
                If .FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle Then
                    Dim MousePos As System.Drawing.Point

                    Dim GridHI As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo

                    MousePos = .GridControl.PointToClient(Windows.Forms.Control.MousePosition)

                    GridHI = .CalcHitInfo(MousePos)

                    If GridHI.InRow OrElse GridHI.InRowCell Then
                        If Not (GridHI.Column Is Nothing) Then
                            .FocusedColumn = GridHI.Column
                        End If
                    End If

                End If
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub


    ''' <summary>
    ''' After sorting, headers of sorted columns get the active-caption colors and all other headers
    ''' revert to the view's header panel colors.
    ''' </summary>
    Private Sub HandlerEndSorting(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim GridView As DevExpress.XtraGrid.Views.Grid.GridView

            GridView = sender

            If GridView Is Nothing Then Return

            Dim ColBackColor As System.Drawing.Color   'BackColor
            Dim ColForeColor As System.Drawing.Color   'ForeColor

            With GridView
                For Each CurCol As DevExpress.XtraGrid.Columns.GridColumn In .Columns

                    Dim IsHighlighted As Boolean
                    Dim FieldName As String

                    IsHighlighted = False

                    ' With no sorted columns every header falls to the Else branch and is reset.
                    If .SortedColumns.Count > 0 Then
                        FieldName = CurCol.FieldName

                        ' Columns are matched by FieldName, not by object identity.
                        For SortClmnNmbr As Integer = 0 To .SortedColumns.Count - 1
                            If .SortedColumns(SortClmnNmbr).FieldName = FieldName Then
                                IsHighlighted = True
                                Exit For
                            End If
                        Next
                    End If

                    If IsHighlighted Then
                        ColBackColor = System.Drawing.SystemColors.ActiveCaption
                        ColForeColor = System.Drawing.SystemColors.ActiveCaptionText

                        ' Runs for every sorted column in Columns order, so the last sorted column
                        ' in that order ends up focused.
                        .FocusedColumn = CurCol
                    Else
                        ' Copies the view-level header colors so a column highlighted by an
                        ' earlier sort loses its highlight.
                        ColBackColor = .Appearance.HeaderPanel.BackColor
                        ColForeColor = .Appearance.HeaderPanel.ForeColor
                    End If

                    With CurCol.AppearanceHeader
                        .BackColor = ColBackColor
                        .ForeColor = ColForeColor
                    End With
                Next
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub


    ''' <summary>
    ''' Custom header-draw handler that removes the sort arrow glyph from the header's inner
    ''' elements, so sort state is shown only by the header colors.
    ''' </summary>
    Private Sub HandlerGridViewCustomDrawColumnHeader(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.ColumnHeaderCustomDrawEventArgs)
        Try
            ' Headers without a column, such as the empty area right of the last column, are drawn
            ' unchanged.
            If e.Column Is Nothing Then Return
            Dim info As DevExpress.Utils.Drawing.DrawElementInfo
            For Each info In e.Info.InnerElements
                If TypeOf info.ElementInfo Is DevExpress.Utils.Drawing.SortedShapeObjectInfoArgs Then
                    e.Info.InnerElements.Remove(info)
                    ' Leaving the loop right after Remove prevents the For Each enumerator from
                    ' continuing over a collection that has just changed.
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Row-style handler that colors only the auto-filter row, using the module-level auto-filter
    ''' colors.
    ''' </summary>
    Private Sub HandlerGridViewRowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs)
        Try
            If (e.RowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle) Then
                e.Appearance.BackColor = ColorGridAutoFilterRowBack
                e.Appearance.ForeColor = ColorGridAutoFilterRowFore
                ' HighPriority makes this row appearance take precedence over column appearances
                ' in the auto-filter row.
                e.HighPriority = True
            End If

        Catch etr As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Custom filter panel painter: applies the module colors and font, draws the panel with the
    ''' default painter and then adds a raised 3D border.
    ''' </summary>
    Private Sub HandlerCustomDrawFilterPanel(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomDrawObjectEventArgs)
        Try
            With e.Appearance

                .BackColor = ColorGridFilterPanelBack
                .ForeColor = ColorGridFilterPanelFore
                .Font = FilterPanelFont

            End With

            ' The default painter draws using the appearance just modified, so the colors and font
            ' must be set before this call.
            DevExpress.Utils.Drawing.ObjectPainter.DrawObject(e.Cache, e.Painter, e.Info)
            System.Windows.Forms.ControlPaint.DrawBorder3D(e.Graphics, e.Bounds, Windows.Forms.Border3DStyle.RaisedInner)
            ' Handled = True stops the grid from drawing the panel again over the custom result.
            e.Handled = True
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' OptionMask bit 0 chooses the caption alignment: 1 or 3 center it, 0 or 2 align it near.
    ''' CaptionHeight is passed straight to ViewCaptionHeight.
    ''' </summary>
    Sub XtraGridCaption(ByVal GridControl As DevExpress.XtraGrid.GridControl, ByVal CaptionStr As String, ByVal CaptionHeight As Integer, ByVal OptionMask As Short)
        Dim GridView As DevExpress.XtraGrid.Views.Grid.GridView
        Dim ColumnView As DevExpress.XtraGrid.Views.Base.ColumnView

        Try
            GridView = XtraGridViewGetGridView(GridControl)
            ' The caption font is set through GridView appearance, so the routine does nothing
            ' when the grid has no grid view, even if a column view exists.
            If GridView Is Nothing Then Return

            ColumnView = XtraGridViewGetColumnView(GridControl)
            If ColumnView Is Nothing Then Return

            With ColumnView
                .ViewCaption = CaptionStr
                .OptionsView.ShowViewCaption = True
                .ViewCaptionHeight = CaptionHeight
            End With

            With GridView.Appearance.ViewCaption
                ' A new bold Tahoma font is created on every call.
                .Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold)

                With .TextOptions
                    If (OptionMask And 1) <> 0 Then
                        .HAlignment = DevExpress.Utils.HorzAlignment.Center
                    Else
                        .HAlignment = DevExpress.Utils.HorzAlignment.Near
                    End If

                    .VAlignment = DevExpress.Utils.VertAlignment.Top
                End With
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Reports whether the filter panel would show text, that is whether a filter is active; any
    ''' failure yields False.
    ''' </summary>
    Function XtraGridFilterPanelTextIsVisible(ByVal GridControl As DevExpress.XtraGrid.GridControl) As Boolean
        Dim ColumnView As DevExpress.XtraGrid.Views.Base.ColumnView

        Try
            ColumnView = XtraGridViewGetColumnView(GridControl)
            If ColumnView Is Nothing Then Return False

            Return ColumnView.FilterPanelText.Length > 0

        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Focuses the first row whose FieldName cell equals FieldValue, collapses all groups, expands
    ''' only the group containing that row and scrolls toward it.
    ''' </summary>
    Public Sub XtraGridGroupSelectByStr(ByVal GridControl As DevExpress.XtraGrid.GridControl, ByVal FieldName As String, ByVal FieldValue As String)
        Dim GridView As DevExpress.XtraGrid.Views.Grid.GridView

        Try
            GridView = XtraGridViewGetGridView(GridControl)
            If GridView Is Nothing Then Return

            Dim FocRowIdx As Integer
            Dim ParRowIdx As Integer

            With GridView
                ' LocateByValue returns an invalid handle when nothing matches, and the routine
                ' then changes nothing.
                FocRowIdx = .LocateByValue(FieldName, FieldValue)

                If .IsValidRowHandle(FocRowIdx) Then
                    .FocusedRowHandle = FocRowIdx

                    ' Collapsing runs after focusing and before expanding, so only the found row's
                    ' parent group stays open.
                    XtraGridGroupsCollapseAll(GridControl)

                    ' For an ungrouped grid the parent handle is invalid and no group is expanded.
                    ParRowIdx = .GetParentRowHandle(FocRowIdx)
                    If .IsValidRowHandle(ParRowIdx) Then
                        .ExpandGroupRow(ParRowIdx)
                    End If

                    .TopRowIndex = .GetVisibleIndex(ParRowIdx)
                End If

            End With
        Catch ex As Exception
            Dim ExcptStr As String

            ExcptStr = "FieldName = " + FieldName

            ExceptionMessage(ex, ExcptStr)
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence as XtraGridGroupSelectByStr, but searches with an Integer value, so the match
    ''' compares integers.
    ''' </summary>
    Public Sub XtraGridGroupSelectByInt(ByVal GridControl As DevExpress.XtraGrid.GridControl, ByVal FieldName As String, ByVal FieldValue As Integer)
        Dim GridView As DevExpress.XtraGrid.Views.Grid.GridView

        Try
            GridView = XtraGridViewGetGridView(GridControl)
            If GridView Is Nothing Then Return

            Dim FocRowIdx As Integer
            Dim ParRowIdx As Integer

            With GridView
                FocRowIdx = .LocateByValue(FieldName, FieldValue)

                If .IsValidRowHandle(FocRowIdx) Then
                    .FocusedRowHandle = FocRowIdx

                    XtraGridGroupsCollapseAll(GridControl)

                    ParRowIdx = .GetParentRowHandle(FocRowIdx)
                    If .IsValidRowHandle(ParRowIdx) Then
                        .ExpandGroupRow(ParRowIdx)
                    End If

                    .TopRowIndex = .GetVisibleIndex(ParRowIdx)
                End If

            End With
        Catch ex As Exception
            Dim ExcptStr As String

            ExcptStr = "FieldName = " + FieldName

            ExceptionMessage(ex, ExcptStr)
        End Try

    End Sub
    ''' <summary>
    ''' Replaces every active filter with a single IN filter on FieldName; DisplayText is what the
    ''' filter panel shows instead of the raw expression.
    ''' </summary>
    Sub XtraGridFilterByFieldAndIdList(ByVal GridControl As DevExpress.XtraGrid.GridControl, ByVal FieldName As String, ByVal IdList As String, ByVal DisplayText As String)
        Dim GridView As DevExpress.XtraGrid.Views.Grid.GridView

        Try
            GridView = XtraGridViewGetGridView(GridControl)
            If GridView Is Nothing Then Return

            Dim ClmnFilterInfo As Columns.ColumnFilterInfo

            ' IdList is inserted verbatim, so it must already be a comma-separated list; FieldName
            ' "Id" with IdList "3,5,8" gives "Id IN (3,5,8)".
            ClmnFilterInfo = New Columns.ColumnFilterInfo(FieldName & " IN (" & IdList & ")", DisplayText)

            With GridView
                ' Clearing first drops filters on all other columns, so only this filter remains
                ' active.
                .ActiveFilter.Clear()
                .ActiveFilter.Add(.Columns(FieldName), ClmnFilterInfo)
            End With


        Catch ex As Exception
            Dim ErrMessage As String

            ErrMessage = "FieldName = " + FieldName

            ExceptionMessage(ex, ErrMessage)
        End Try
    End Sub

End Module
End Namespace
