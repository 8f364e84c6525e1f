' Maintains four ordered lists of dancer IDs for this dancer: preferred partners, partners to
' avoid, preferred square-mates and square-mates to avoid. Each list is kept as a comma-separated
' string field and shown in its own grid, with a toolbar and a remove button. The index 1 to 4
' picks the same list, grid, toolbar and button in GridInit, GridRefresh, GetCurList, GetCurGrid
' and UpdateListFromIntArray. Every edit (remove, move to top, move up, move down, move to bottom)
' rewrites the string, has GridRefresh rebuild that grid from it, reselects the row and sets the
' dirty flag. GridInit must run before any GridRefresh, because it creates the GridInfo and
' GridDataTable entries that GridRefresh fills. The file also handles changing the Global ID, the
' vaccinated checkbox and the two phone call buttons.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid
Imports DevExpress.Data
Imports sqrot.ShellRoutX
Imports sqrot.ToolbarRoutX
Imports sqrot.XtraGridRout1X
Imports sqrot.ExceptionRout
Imports sqrot.NetMisc
Imports sqrot.SqrotDatabaseX
Imports sqrot.SQROTX
Imports sqrot.GlobalDatabaseX
Imports sqrot.MyMsgBox2X
Imports sqrot.AskIntNewX
Namespace sqrot
Partial Friend Class frmDancerTableItemEdit
    Inherits System.Windows.Forms.Form

    '   Grids

    Private Enum JM
        BOY = 0
        GIRL
        ANY
        dimension
    End Enum
    Private Enum KM
        NORMAL = 0
        STUDENT
        ANGEL
        dimension
    End Enum
    '   Tool button indexes
    Private Enum AM
        MOVE_TOP = 0
        MOVE_UP
        MOVE_DOWN
        MOVE_BOTTOM
        dimension
    End Enum
    Private Enum IM
        SAVE = 0
        RESET
        HELP
        dimension
    End Enum


    ''' <summary>
    ''' Changing the Global ID takes a warning confirmation and then a number from 0 to 10,000,000,
    ''' where 0 clears the ID; a value already held by another dancer is refused.
    ''' </summary>
    Private Sub cmdGlobalId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGlobalId.Click
        '   Change the Global Id
        Dim g1 As Int32
        Dim ans As MsgBoxResult
        Dim o As String
        Dim ok As Boolean
        Dim g2, x As Int32

        Try
            o = "An incorrect value for Global ID may cause errant program behavior." & _
                vbCrLf & vbCrLf & "Do you want to continue?"
            ' DefaultButton2 makes Cancel the default button of the OkCancel pair, so pressing
            ' Enter leaves the ID unchanged.
            ans = MyMsgBox2Owner(Me, o, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2, MsgBoxStyle), "Warning", _
                                 MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
            If ans <> MsgBoxResult.Ok Then Exit Sub
            '   Get the current Global Id
            g1 = ValInt32(lblGlobalId.Text)
            g2 = g1
            '   Ask for a new Global Id
            AskInt32("Change Global ID", "Enter Global ID:" & vbCrLf & "(0 = none)", g2, ok, 0, _
                     CInt(10 ^ 7), 4, AskIntNewX.Ask2IconIndex.NONE)
            If Not ok Then Exit Sub
            ' Leaving here when nothing changed means the form is not marked dirty.
            If g2 = g1 Then Exit Sub

            If g2 = 0 Then
                lblGlobalId.Text = "none"
            Else
                '   Get the current list of in-use Global ID requests
                GlobalIdListUpdate()
                '   Make sure the new Global Id is not in use
                x = GlobalIdToDancerId(g2)
                ' A match held by this same dancer is allowed, so re-entering the dancer's own ID
                ' passes; only an owner other than DancerId with x > 0 blocks the change.
                If (x > 0) AndAlso (x <> DancerId) Then
                    '   It is in use by another Dancer
                    o = "Global ID " & CStr(g2) & " is already is use by Dancer ID " & CStr(x) & "  --  " & _
                        DancerNameFromDancerId(x)
                    MsgBox(o)
                    Exit Sub
                End If
                '   OK, the Global Id is now changed
                lblGlobalId.Text = g2.ToString
            End If
            SetDirtyFlag(True)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '
    '   Preferred and Do Not: Partners and Square
    '
    Private Sub PreferListRemove(ByVal ListField As String)
        ' Removes the dancer ID selected in one of the four grids from the matching list string,
        ' rebuilds that grid and reselects the row that followed the removed one.
        Dim g As GridControl
        Dim n As Int32
        Dim x, z As String
        Dim IListItem, k As Int32

        Try
            z = ""
            Select Case ListField
                Case "PreferredPartnerList"
                    IListItem = 1
                    g = GridPreferPartners
                    ' z starts as a copy of the list string; the list field itself is only
                    ' replaced once the new string is built below.
                    z = PreferPartnerWithList
                Case "AvoidPartnerList"
                    IListItem = 2
                    g = GridAvoidPartners
                    z = DoNotPartnerWithList
                Case "PreferredSquareWithList"
                    IListItem = 3
                    g = GridPreferDancers
                    z = PreferSquareWithList
                Case "AvoidSquareList"
                    IListItem = 4
                    g = GridAvoidDancers
                    z = DoNotSquareWithList
                Case Else
                    Exit Sub
            End Select
            '   Get the selected Dancer ID
            n = XtraGridGetCellValueIntegerFromFirstSelectedRow(g, FIELDNAME_ID)
            ' Nothing is selected, or the ID is not positive, so the list is left unchanged.
            If n <= 0 Then Exit Sub
            '   Remove the selected Dancer ID - the easy way
            z = "," & z & ","
            x = "," & CStr(n) & ","
            z = z.Replace(x, ",")
            '   Strip the trailing and leading commas or, if there are no ID's left, 
            '   return an empty string
            If z.Length <= 2 Then
                z = String.Empty
            Else
                If z.EndsWith(",") Then z = z.Substring(0, z.Length - 1)
                If z.StartsWith(",") Then z = z.Substring(1)
            End If
            '   Update the list
            Select Case ListField
                Case "PreferredPartnerList"
                    PreferPartnerWithList = z
                Case "AvoidPartnerList"
                    DoNotPartnerWithList = z
                Case "PreferredSquareWithList"
                    PreferSquareWithList = z
                Case "AvoidSquareList"
                    DoNotSquareWithList = z
            End Select
            '   Get the Global ID of the row after the row to be deleted
            k = XtraGridUniqueIdAfterDelete(g)
            '   Update the grid
            GridRefresh(IListItem)
            '   Select the Grid Row for the Global ID of the row that came after the row to be deleted
            If k > 0 Then XtraGridSelectByUniqueId(g, k, XtraGridRout1X.XtraJm.globalid)

            SetDirtyFlag(True)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub cmdRemovePreferPartners_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemovePreferPartners.Click
        PreferListRemove("PreferredPartnerList")
    End Sub
    Private Sub cmdRemoveAvoidPartners_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAvoidPartners.Click
        PreferListRemove("AvoidPartnerList")
    End Sub
    Private Sub cmdRemovePreferDancers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemovePreferDancers.Click
        PreferListRemove("PreferredSquareWithList")
    End Sub
    Private Sub cmdRemoveAvoidDancers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAvoidDancers.Click
        PreferListRemove("AvoidSquareList")
    End Sub
    '
    '   GRID INITIALIZATION
    '
    Private Sub GridInit()
        ' Sets up the four grids the same way: ordinal, name and ID columns, no column headers,
        ' and a DataTable stored in GridDataTable at the grid's index 1 to 4.
        Dim G As GridControl
        Dim i As Int32
        Dim Gi As clsGridDataInformation

        Try
            For i = 1 To 4
                '   CREATE DATA GRID INFORMATION FOR THIS GRID
                GridInfo(i) = New clsGridDataInformation
                Gi = GridInfo(i)
                ' The ordinal column holds each row's position in the list; the move methods read
                ' it back as an array index, so it has to keep counting from 1.
                Gi.ColumnAdd(FIELDNAME_ORDINAL, 40, FieldWidthMatchMode.NONE, "", FormatTypeX.IntegerNoCommas, "#")
                Gi.ColumnAdd(FIELDNAME_NAME, 200, FieldWidthMatchMode.WIDEST_VALUE, "", FormatTypeX.Text, "")
                Gi.ColumnAdd(FIELDNAME_ID, 40, FieldWidthMatchMode.NONE, "", FormatTypeX.IntegerNoCommas, _
                             FIELDNAME_ID)
                Gi = Nothing
                '   Initialize the Grid
                Select Case i
                    Case 1
                        G = GridPreferPartners
                    Case 2
                        G = GridAvoidPartners
                    Case 3
                        G = GridPreferDancers
                    Case 4
                        G = GridAvoidDancers
                    Case Else
                        Exit Sub
                End Select
                XtraGridInitGridView(G, "", 513, 20)
                '   Create DataTable
                GridDataTable(i) = XtraGridCreateFromGridInfo(G, GridInfo(i), GifImageList, FIELDNAME_ORDINAL)
                '   Hide the column headers to save screen real estate
                XtraGridColumnHeadersVisiblePut(G, False)
                '   Size the grid column widths to fill the grid view
                XtraGridApplyBestFitAllColumns(G)
            Next i

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub GridRefresh(ByVal IGrid As Int32)
        ' Rebuilds one grid from its list string, numbering the rows 1, 2, 3 in list order. For
        ' example, "12,7" gives rows (1, name of 12, 12) and (2, name of 7, 7).
        Dim g As GridControl
        Dim DancerId, M(), i, N, j As Int32
        Dim dr As DataRow

        Try
            '   Get Current Control
            Select Case IGrid
                Case 1
                    g = GridPreferPartners
                Case 2
                    g = GridAvoidPartners
                Case 3
                    g = GridPreferDancers
                Case 4
                    g = GridAvoidDancers
                Case Else
                    Exit Sub
            End Select
            '   Set up grid
            XtraGridPopulateBefore(g, GridDataTable(IGrid))
            '   Convert contents to an array of Dancer ID numbers
            M = GetListIntArray(GetCurList(IGrid))
            ' The loop reads elements 1 through N, so element 0 of the array from GetListIntArray
            ' is not treated as a list entry.
            N = M.Length - 1
            '   Add elements to grid
            i = 0
            For j = 1 To N
                DancerId = M(j)
                With GridDataTable(IGrid)
                    dr = .NewRow
                    dr.Item(FIELDNAME_ID) = DancerId
                    i += 1
                    ' i counts up in step with j, so a row's ordinal equals the array index of its
                    ' dancer ID, which MoveTop, MoveUp, MoveDown and MoveBottom depend on.
                    dr.Item(FIELDNAME_ORDINAL) = i
                    dr.Item(FIELDNAME_NAME) = DancerNameFromDancerId(DancerId)
                    .Rows.Add(dr)
                End With
            Next j
            XtraGridPopulateAfter(g, GridDataTable(IGrid))

            '   Update the Remove From List button
            Select Case IGrid
                Case 1
                    ' A remove button is enabled only when its grid got at least one row.
                    cmdRemovePreferPartners.Enabled = i > 0
                Case 2
                    cmdRemoveAvoidPartners.Enabled = i > 0
                Case 3
                    cmdRemovePreferDancers.Enabled = i > 0
                Case 4
                    cmdRemoveAvoidDancers.Enabled = i > 0
            End Select

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '
    '   UPDATE THE BUTTONS, ETC.
    '
    Private Sub ToolbarPreferPartners_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarPreferPartners.ItemClicked
        ' Busy is Static, so it lasts across calls of this handler and drops a click that arrives
        ' while a move is still being handled.
        Static Busy As Boolean = False
        Dim MessageTag As Double

        If Busy Then Exit Sub
        Busy = True

        ' Val turns the item's tag into a number. A tag that matches none of the four AB entries
        ' does nothing.
        MessageTag = Val(e.ClickedItem.Tag)
        If MessageTag = Me.AB(AM.MOVE_TOP) Then
            MoveTop(1)
        ElseIf MessageTag = Me.AB(AM.MOVE_UP) Then
            MoveUp(1)
        ElseIf MessageTag = Me.AB(AM.MOVE_DOWN) Then
            MoveDown(1)
        ElseIf MessageTag = Me.AB(AM.MOVE_BOTTOM) Then
            MoveBottom(1)
        End If
        Busy = False
    End Sub
    Private Sub UpdateMoveToButtons(ByVal MightBeUsedLater As Int32)
        ' Sets the enabled state of the move buttons on all four toolbars from each grid's current
        ' selection: Top and Up share one flag, and Down and Bottom share the other.
        Dim tb As ToolStrip = Nothing
        Dim g As GridControl = Nothing
        Dim CanMoveUp, CanMoveDown As Boolean
        Dim i As Int32

        Try
            For i = 1 To 4
                Select Case i
                    Case 1
                        tb = ToolbarPreferPartners
                        g = GridPreferPartners
                    Case 2
                        tb = ToolbarAvoidPartners
                        g = GridAvoidPartners
                    Case 3
                        tb = ToolbarPreferDancers
                        g = GridPreferDancers
                    Case 4
                        tb = ToolbarAvoidDancers
                        g = GridAvoidDancers
                End Select
                XtraGridCanNavigate(g, CanMoveUp, CanMoveDown)
                TbButtonEnable(tb, AB(AM.MOVE_TOP), CanMoveUp)
                TbButtonEnable(tb, AB(AM.MOVE_UP), CanMoveUp)
                TbButtonEnable(tb, AB(AM.MOVE_DOWN), CanMoveDown)
                TbButtonEnable(tb, AB(AM.MOVE_BOTTOM), CanMoveDown)
            Next i

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the list string for grid index 1 to 4, or an empty string for any other index.
    ''' </summary>
    Private Function GetCurList(ByVal IGrid As Int32) As String
        Select Case IGrid
            Case 1
                Return PreferPartnerWithList
            Case 2
                Return DoNotPartnerWithList
            Case 3
                Return PreferSquareWithList
            Case 4
                Return DoNotSquareWithList
            Case Else
                Return String.Empty
        End Select
    End Function
    ''' <summary>
    ''' Returns the grid for index 1 to 4, or Nothing for any other index; the move methods pass
    ''' this straight to the grid helpers.
    ''' </summary>
    Private Function GetCurGrid(ByVal IGrid As Int32) As GridControl
        Select Case IGrid
            Case 1
                Return GridPreferPartners
            Case 2
                Return GridAvoidPartners
            Case 3
                Return GridPreferDancers
            Case 4
                Return GridAvoidDancers
            Case Else
                Return Nothing
        End Select
    End Function
    Private Sub MoveTop(ByVal IGrid As Int32)
        ' Moves the selected dancer to the front of the list while keeping the others in order. It
        ' swaps the entry toward index 1 one step at a time; for example, [_,10,20,30] with
        ' ordinal 3 becomes [_,10,30,20] and then [_,30,10,20].
        Dim A(), N, i, j, t As Int32
        Dim DancerId As Int32

        Try
            '   Convert the list to and integer array
            A = GetListIntArray(GetCurList(IGrid))
            i = XtraGridGetCellValueIntegerFromFirstSelectedRow(GetCurGrid(IGrid), FIELDNAME_ORDINAL)
            ' The ID is read before the refresh so the same dancer can be reselected after the
            ' grid is rebuilt in its new order.
            DancerId = XtraGridGetCellValueIntegerFromFirstSelectedRow(GetCurGrid(IGrid), FIELDNAME_ID)
            N = A.Length - 1
            ' The ordinal is used directly as an array index, so a value past the end is reported
            ' and the move is skipped.
            If i > A.Length - 1 Then
                MsgBox("Ordinal = " & CStr(i) & " but N = " & CStr(N))
                Exit Sub
            End If
            For j = i To 2 Step -1
                t = A(j)
                A(j) = A(j - 1)
                A(j - 1) = t
            Next j
            UpdateListFromIntArray(IGrid, A)
            GridRefresh(IGrid)
            XtraGridSelectByUniqueId(GetCurGrid(IGrid), DancerId, XtraJm.globalid)
            SetDirtyFlag(True)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Joins elements 1 through Length-1 with commas into the list field chosen by IGrid, skipping
    ''' element 0. For example, [_,30,10,20] gives "30,10,20", and an array of length 1 gives an
    ''' empty string.
    ''' </summary>
    Private Sub UpdateListFromIntArray(ByVal IGrid As Int32, ByVal CurIntArray() As Int32)
        Dim s As String
        Dim j As Int32

        Try
            s = String.Empty
            For j = 1 To CurIntArray.Length - 1
                If j > 1 Then s += ","
                s += CurIntArray(j).ToString
            Next j
            Select Case IGrid
                Case 1
                    PreferPartnerWithList = s
                Case 2
                    DoNotPartnerWithList = s
                Case 3
                    PreferSquareWithList = s
                Case 4
                    DoNotSquareWithList = s
            End Select

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub MoveUp(ByVal IGrid As Int32)
        ' Swaps the selected entry with the one before it; the first entry (ordinal 1) stays where
        ' it is, but the list is still rewritten and the grid refreshed.
        Dim A(), N, i, t As Int32
        Dim DancerId As Int32

        Try
            '   Convert the list to and integer array
            A = GetListIntArray(GetCurList(IGrid))
            i = XtraGridGetCellValueIntegerFromFirstSelectedRow(GetCurGrid(IGrid), FIELDNAME_ORDINAL)
            DancerId = XtraGridGetCellValueIntegerFromFirstSelectedRow(GetCurGrid(IGrid), FIELDNAME_ID)
            N = A.Length - 1
            If i > A.Length - 1 Then
                MsgBox("Ordinal = " & CStr(i) & " but N = " & CStr(N))
                Exit Sub
            End If
            If i > 1 Then
                t = A(i)
                A(i) = A(i - 1)
                A(i - 1) = t
            End If
            UpdateListFromIntArray(IGrid, A)
            GridRefresh(IGrid)
            XtraGridSelectByUniqueId(GetCurGrid(IGrid), DancerId, XtraJm.globalid)
            SetDirtyFlag(True)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub MoveDown(ByVal IGrid As Int32)
        ' Swaps the selected entry with the one after it; the last entry (ordinal N) stays where
        ' it is.
        Dim A(), N, i, t As Int32
        Dim DancerId As Int32

        Try
            '   Convert the list to and integer array
            A = GetListIntArray(GetCurList(IGrid))
            i = XtraGridGetCellValueIntegerFromFirstSelectedRow(GetCurGrid(IGrid), FIELDNAME_ORDINAL)
            DancerId = XtraGridGetCellValueIntegerFromFirstSelectedRow(GetCurGrid(IGrid), FIELDNAME_ID)
            N = A.Length - 1
            If i > A.Length - 1 Then
                MsgBox("Ordinal = " & CStr(i) & " but N = " & CStr(N))
                Exit Sub
            End If
            If i < N Then
                t = A(i)
                A(i) = A(i + 1)
                A(i + 1) = t
            End If
            UpdateListFromIntArray(IGrid, A)
            GridRefresh(IGrid)
            XtraGridSelectByUniqueId(GetCurGrid(IGrid), DancerId, XtraJm.globalid)
            SetDirtyFlag(True)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub MoveBottom(ByVal IGrid As Int32)
        ' Moves the selected dancer to the end of the list while keeping the others in order. For
        ' example, [_,10,20,30] with ordinal 1 becomes [_,20,10,30] and then [_,20,30,10].
        Dim A(), N, i, j, t As Int32
        Dim DancerId As Int32

        Try
            '   Convert the list to and integer array
            A = GetListIntArray(GetCurList(IGrid))
            i = XtraGridGetCellValueIntegerFromFirstSelectedRow(GetCurGrid(IGrid), FIELDNAME_ORDINAL)
            DancerId = XtraGridGetCellValueIntegerFromFirstSelectedRow(GetCurGrid(IGrid), FIELDNAME_ID)
            N = A.Length - 1
            If i > A.Length - 1 Then
                MsgBox("Ordinal = " & CStr(i) & " but N = " & CStr(N))
                Exit Sub
            End If
            For j = i To N - 1
                t = A(j)
                A(j) = A(j + 1)
                A(j + 1) = t
                i = j
            Next j
            UpdateListFromIntArray(IGrid, A)
            GridRefresh(IGrid)
            XtraGridSelectByUniqueId(GetCurGrid(IGrid), DancerId, XtraJm.globalid)
            SetDirtyFlag(True)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub GridViewPreferPartners_FocusedRowChanged(ByVal sender As System.Object, _
            ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles _
            GridViewPreferPartners.FocusedRowChanged
        ' The focus, row count and selection events of each grid all update the move buttons, so
        ' they stay correct after a click or after GridRefresh rebuilds the rows.
        UpdateMoveToButtons(1)
    End Sub
    Private Sub GridViewPreferPartners_RowCountChanged(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles GridViewPreferPartners.RowCountChanged
        UpdateMoveToButtons(1)
    End Sub
    Private Sub GridViewPreferPartners_SelectionChanged(ByVal sender As System.Object, _
            ByVal e As SelectionChangedEventArgs) Handles GridViewPreferPartners.SelectionChanged
        UpdateMoveToButtons(1)
    End Sub
    Private Sub GridViewAvoidPartners_FocusedRowChanged(ByVal sender As System.Object, _
            ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles _
            GridViewAvoidPartners.FocusedRowChanged
        ' Same button update for the partners-to-avoid grid.
        UpdateMoveToButtons(2)
    End Sub
    Private Sub GridViewAvoidPartners_RowCountChanged(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles GridViewAvoidPartners.RowCountChanged
        UpdateMoveToButtons(2)
    End Sub
    Private Sub GridViewAvoidPartners_SelectionChanged(ByVal sender As System.Object, _
            ByVal e As SelectionChangedEventArgs) Handles GridViewAvoidPartners.SelectionChanged
        UpdateMoveToButtons(2)
    End Sub
    Private Sub GridViewPreferDancers_FocusedRowChanged(ByVal sender As Object, _
            ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles _
            GridViewPreferDancers.FocusedRowChanged
        ' Same button update for the preferred square-mates grid.
        UpdateMoveToButtons(3)
    End Sub
    Private Sub GridViewPreferDancers_RowCountChanged(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles GridViewPreferDancers.RowCountChanged
        UpdateMoveToButtons(3)
    End Sub
    Private Sub GridViewPreferDancers_SelectionChanged(ByVal sender As System.Object, _
            ByVal e As SelectionChangedEventArgs) Handles GridViewPreferDancers.SelectionChanged
        UpdateMoveToButtons(3)
    End Sub
    Private Sub GridViewAvoidDancers_FocusedRowChanged(ByVal sender As System.Object, _
            ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles _
            GridViewAvoidDancers.FocusedRowChanged
        ' Same button update for the square-mates-to-avoid grid.
        UpdateMoveToButtons(4)
    End Sub
    Private Sub GridViewAvoidDancers_RowCountChanged(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles GridViewAvoidDancers.RowCountChanged
        UpdateMoveToButtons(4)
    End Sub
    Private Sub GridViewAvoidDancers_SelectionChanged(ByVal sender As System.Object, _
            ByVal e As SelectionChangedEventArgs) Handles GridViewAvoidDancers.SelectionChanged
        UpdateMoveToButtons(4)
    End Sub
    '
    '   TOOLBAR CLICK EVENTS
    '
    Private Sub ToolbarAvoidPartners_ItemClicked(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarAvoidPartners.ItemClicked
        ' Same guard and tag dispatch as the preferred partners toolbar, applied to list 2.
        Static Busy As Boolean = False
        Dim MessageTag As Double

        If Busy Then Exit Sub
        Busy = True

        MessageTag = Val(e.ClickedItem.Tag)
        If MessageTag = Me.AB(AM.MOVE_TOP) Then
            MoveTop(2)
        ElseIf MessageTag = Me.AB(AM.MOVE_UP) Then
            MoveUp(2)
        ElseIf MessageTag = Me.AB(AM.MOVE_DOWN) Then
            MoveDown(2)
        ElseIf MessageTag = Me.AB(AM.MOVE_BOTTOM) Then
            MoveBottom(2)
        End If
        Busy = False
    End Sub
    Private Sub ToolbarPreferDancers_ItemClicked(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarPreferDancers.ItemClicked
        ' Same guard and tag dispatch, applied to list 3.
        Static Busy As Boolean = False
        Dim MessageTag As Double

        If Busy Then Exit Sub
        Busy = True

        MessageTag = Val(e.ClickedItem.Tag)
        If MessageTag = Me.AB(AM.MOVE_TOP) Then
            MoveTop(3)
        ElseIf MessageTag = Me.AB(AM.MOVE_UP) Then
            MoveUp(3)
        ElseIf MessageTag = Me.AB(AM.MOVE_DOWN) Then
            MoveDown(3)
        ElseIf MessageTag = Me.AB(AM.MOVE_BOTTOM) Then
            MoveBottom(3)
        End If
        Busy = False
    End Sub
    Private Sub ToolbarAvoidDancers_ItemClicked(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarAvoidDancers.ItemClicked
        ' Same guard and tag dispatch, applied to list 4.
        Static Busy As Boolean = False
        Dim MessageTag As Double

        If Busy Then Exit Sub
        Busy = True

        MessageTag = Val(e.ClickedItem.Tag)
        If MessageTag = Me.AB(AM.MOVE_TOP) Then
            MoveTop(4)
        ElseIf MessageTag = Me.AB(AM.MOVE_UP) Then
            MoveUp(4)
        ElseIf MessageTag = Me.AB(AM.MOVE_DOWN) Then
            MoveDown(4)
        ElseIf MessageTag = Me.AB(AM.MOVE_BOTTOM) Then
            MoveBottom(4)
        End If
        Busy = False
    End Sub
    '
    '   CHECKBOX CLICK EVENT
    '
    Private Sub chkVaccinated_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVaccinated.CheckStateChanged
        ' The form is marked dirty before UpdateButtons runs, so the button states can reflect the
        ' unsaved change.
        SetDirtyFlag(True)
        UpdateButtons()
    End Sub
    Private Sub cmdCall1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCall1.Click
        '   Call the phone number shown in the Phone 1 text box
        ShellCallPhoneNumber(txtPhone1.Text.Trim)
    End Sub
    Private Sub cmdCall2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCall2.Click
        '   Call the phone number shown in the Phone 2 text box
        ShellCallPhoneNumber(txtPhone2.Text.Trim)
    End Sub
End Class
End Namespace
