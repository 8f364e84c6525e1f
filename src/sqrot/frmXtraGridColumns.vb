' Lets the user reorder, resize, show, hide and fix to the left the columns of another DevExpress
' grid, working on a copy held in a local DataTable shown in GridControl1. LoadData reads each
' column of PassedGridControl's main view into one row keyed by the field id that GridInfo gives
' for its field name, ranking the columns into a dense Position 0 to NCols - 1. Buttons, function
' keys, checkboxes, the width box and in-grid checkbox edits change only that table and set
' DirtyFlag. ApplyChanges writes the table back to PassedGridControl, and closing while dirty asks
' whether to do so. GridInfo and PassedGridControl must be assigned before the form loads, and
' LoadIpFlag, NavIpFlag and MoveIpFlag stop control-update code from feeding back into the table.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Resources
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace sqrot
Friend Class frmXtraGridColumns
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Source of field ids (FieldIdFromFieldName), of default widths (its default property indexed
    ''' by id) and of the id range used by Default All. It is read in LoadData and in several
    ''' handlers, so it must be assigned before the form loads.
    ''' </summary>
    Public GridInfo As clsGridDataInformation
    ''' <summary>
    ''' The grid being edited: LoadData reads the columns of its main view and ApplyChanges writes
    ''' the result back to it. The form drops this reference when it closes.
    ''' </summary>
    Public PassedGridControl As DevExpress.XtraGrid.GridControl
    ''' <summary>
    ''' When not empty it is appended to the window caption after " - ".
    ''' </summary>
    Public GridName As String = String.Empty

    '''''''' NOTE - THIS ASSUMES THAT THE FIRST COLUMN IS THE HIDDEN ID
    '''''''' THIS CAN BE CHANGED (AS LONG AS YOU CHANGE BOTH UP HERE AND DOWN BELOW)
    Private Const FIELDNAME_HIDDEN_ID As String = "ID"
    ''' <summary>
    ''' Column names of LocalGridDataTable. GridInit builds the table with them and every handler
    ''' reads and writes cells through them, so a rename must keep all uses in step.
    ''' </summary>
    Private Const FIELDNAME_POSITION As String = "Position"
    Private Const FIELDNAME_COLUMN As String = "Column"
    Private Const FIELDNAME_WIDTH As String = "Width"
    Private Const FIELDNAME_VISIBLE As String = "Visible"
    Private Const FIELDNAME_HIDDEN_FIELDNAME As String = "HiddenFieldName"
    Private Const FIELDNAME_FIXED As String = "FixedLeft"
    Private Const FIELDNAME_DEFAULT_WIDTH As String = "DefaultWidth"

    ''' <summary>
    ''' Set by ChangeWasMade on every edit, and cleared by apply, reset and the first activation. It
    ''' drives the Apply and Reset buttons and the save prompt on closing.
    ''' </summary>
    Private DirtyFlag As Boolean = False

    ''' <summary>
    ''' True while Me_Load runs, and cleared even when loading fails. While it is set, the change
    ''' handlers and UpdateMoveToButtons do nothing as the grid is filled.
    ''' </summary>
    Private LoadIpFlag As Boolean = True
    ''' <summary>
    ''' Re-entrancy guard shared by the four move methods and Default All. A second request that
    ''' arrives while positions are being rewritten is dropped, not queued.
    ''' </summary>
    Private MoveIpFlag As Boolean = False
    ''' <summary>
    ''' Set only inside AfterNavigate while the focused row's values are copied into the width box
    ''' and checkboxes. This keeps the change handlers from writing those same values back or
    ''' marking the form dirty.
    ''' </summary>
    Private NavIpFlag As Boolean = False

    Private ThisFormFtt As Boolean = True ' Is this the FIRST time the form is ACTIVATED (not loaded)?
    ''' <summary>
    ''' Highest Position value, NCols - 1. The bottom moves do nothing when the focused row already
    ''' has it.
    ''' </summary>
    Private LastPosition As Integer

    ''' <summary>
    ''' Column count of the edited grid's main view. It can exceed the number of rows in the local
    ''' table, because columns whose field name has no id get no row.
    ''' </summary>
    Private NCols As Integer

    Private LocalGridInfo As New clsGridDataInformation()
    ''' <summary>
    ''' Created by GridInit with ID as its key, which is what lets Rows.Find(hiddenId) locate a row.
    ''' Every edit lands here before ApplyChanges copies it out.
    ''' </summary>
    Private LocalGridDataTable As DataTable

    ''' <summary>
    ''' Both arrays are indexed by the edited grid's column index: SaveHiddenId maps that index to
    ''' the field id, and SaveWidth holds the column's width. A column switched back on can
    ''' therefore get its earlier width back.
    ''' </summary>
    Private SaveWidth() As Integer
    Private SaveHiddenId() As Integer

#Region "handles activated"
    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Try
            ' Only the first activation clears the dirty flag, lays out the controls, sets the
            ' buttons and focuses the grid. Later activations just refresh the width box and move
            ' buttons from the focused row.
            If ThisFormFtt Then
                ThisFormFtt = False
                DirtyFlag = False
                MeResize()
                UpdateButtons()
                Misc.SetFocusTo(GridControl1)
            End If
            UpdateWidth()
            UpdateMoveToButtons()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
#End Region

#Region "handles form load"
    ''' <summary>
    ''' Builds and fills the grid before any handler may act. LoadIpFlag stays True until the end,
    ''' so control changes made here are ignored.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Try
            ThisFormFtt = True
            LoadIpFlag = True
            txtWidth.Text = String.Empty

            BlueOrBlackInitCheckBox(chkVisible, 1)
            BlueOrBlackInitCheckBox(chkFixed, 1)
            '
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
            '
            Dim Caption As String = "Grid Column Editor"
            If GridName.Length > 0 Then
                Caption = Caption & " - " & GridName
            End If
            Text = Caption
            '
            GridInit()
            ' LoadData fills the table that GridInit creates, so GridInit must run first.
            LoadData()
            '
            XtraGridColumnWidthPut(GridControl1, FIELDNAME_COLUMN, 10000)
            XtraGridColumnWidthPut(GridControl1, FIELDNAME_POSITION, 40)
            XtraGridColumnWidthPut(GridControl1, FIELDNAME_WIDTH, 60)
            XtraGridColumnWidthPut(GridControl1, FIELDNAME_VISIBLE, 70)
            XtraGridColumnWidthPut(GridControl1, FIELDNAME_FIXED, 70)
            '
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
        ' Outside the Try, so the handlers are re-enabled even when loading threw.
        LoadIpFlag = False
    End Sub
#End Region

#Region "form closing, save changes"
    Private Sub Me_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Yes writes the changes back and lets the form close, and No closes without saving.
            ' Cancel, or any other answer, keeps the form open by cancelling the close.
            If DirtyFlag Then
                Dim msg As String = "Column positions and sizes have changed." & vbCrLf & vbCrLf & "Do you want to save the changes?"
                Dim result As MsgBoxResult = MyMsgBox2(msg, VB.MsgBoxStyle.YesNoCancel Or VB.MsgBoxStyle.Question, Text)
                Select Case result
                    Case MsgBoxResult.Yes
                        ApplyChanges()
                    Case MsgBoxResult.No
                        '
                    Case Else
                        eventArgs.Cancel = True
                End Select
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        PassedGridControl = Nothing
    End Sub
#End Region

#Region "move down one"
    ''' <summary>
    ''' Swaps the focused row with the one just below it by exchanging their Position values. For
    ''' example, focused Position 2 becomes 3 and the row at 3 becomes 2; the re-sort on Position
    ''' then makes the rows trade places.
    ''' </summary>
    Private Sub MoveDownOne()
        Dim Pos As Integer = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_POSITION)
        ' The limit check comes before the re-entrancy check, so a row already at LastPosition
        ' returns without touching MoveIpFlag.
        If Pos >= LastPosition Then
            Exit Sub
        End If
        If MoveIpFlag Then Exit Sub
        MoveIpFlag = True
        Try
            Dim Cha As Boolean
            Dim N As Integer
            With LocalGridDataTable
                For J As Integer = 0 To .Rows.Count - 1
                    With .Rows(J)
                        Cha = False
                        N = Convert.ToInt32(.Item(FIELDNAME_POSITION))
                        If N = Pos Then
                            Cha = True
                            N = Pos + 1
                        ElseIf N = Pos + 1 Then
                            Cha = True
                            N = Pos
                        End If
                        If Cha Then
                            .BeginEdit()
                            .Item(FIELDNAME_POSITION) = N
                            .EndEdit()
                        End If
                    End With
                Next J
            End With
            ' Re-sorting on Position makes the display order follow the new numbers.
            XtraGridSortByColumn(GridControl1, FIELDNAME_POSITION, XtraGridSort.Ascending, True)
            ChangeWasMade()
            UpdateMoveToButtons()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
        ' Cleared outside the Try, so a failed move does not block later moves.
        MoveIpFlag = False
    End Sub
#End Region

#Region "move up one"
    ''' <summary>
    ''' Mirror of MoveDownOne: it swaps positions Pos and Pos - 1. For example, focused 3 becomes 2
    ''' and the row at 2 becomes 3; nothing happens at Position 0.
    ''' </summary>
    Private Sub MoveUpOne()
        Dim Pos As Integer = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_POSITION)
        If Pos <= 0 Then
            Exit Sub
        End If
        If MoveIpFlag Then Exit Sub
        MoveIpFlag = True
        Try
            Dim Cha As Boolean
            Dim N As Integer
            With LocalGridDataTable
                For J As Integer = 0 To .Rows.Count - 1
                    With .Rows(J)
                        Cha = False
                        N = Convert.ToInt32(.Item(FIELDNAME_POSITION))
                        If N = Pos Then
                            Cha = True
                            N = Pos - 1
                        ElseIf N = Pos - 1 Then
                            Cha = True
                            N = Pos
                        End If
                        If Cha Then
                            .BeginEdit()
                            .Item(FIELDNAME_POSITION) = N
                            .EndEdit()
                        End If
                    End With
                Next J
            End With
            XtraGridSortByColumn(GridControl1, FIELDNAME_POSITION, XtraGridSort.Ascending, True)
            ChangeWasMade()
            UpdateMoveToButtons()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
        MoveIpFlag = False
    End Sub
#End Region

#Region "update move to top, bottom, up, down"
    ''' <summary>
    ''' Up and Top are enabled only above position 0, and Down and Bottom only below NCols - 1. With
    ''' 5 columns, a row at 4 enables only Up and Top. Skipped during load.
    ''' </summary>
    Private Sub UpdateMoveToButtons()
        If LoadIpFlag Then Exit Sub
        Try
            Dim Pos As Integer = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_POSITION)
            Dim B As Boolean = Pos > 0
            cmdMoveUp.Enabled = B
            cmdMoveTop.Enabled = B
            B = Pos < (NCols - 1)
            cmdMoveDown.Enabled = B
            cmdMoveBottom.Enabled = B
            '
            Dim DefaultWidth As Integer = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_DEFAULT_WIDTH)
            ToolTip1.SetToolTip(cmdDefault, "Set field width = " & DefaultWidth.ToString & "  (default size)")
            cmdDefault.Enabled = (DefaultWidth <> NetMisc.ValInt32(txtWidth.Text.Trim))
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
#End Region

#Region "keydown, enter"
    ''' <summary>
    ''' Enter is consumed and focus goes back to the grid, which ends width entry without triggering
    ''' anything else.
    ''' </summary>
    Private Sub txtWidth_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtWidth.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                e.Handled = True
                Misc.SetFocusTo(GridControl1)
        End Select
    End Sub
#End Region

#Region "text changed"
    ''' <summary>
    ''' Writes a typed width into the focused row, found by its hidden id. It is ignored during load
    ''' and while AfterNavigate is filling the box; the dirty flag is set by the KeyPress handler,
    ''' not here.
    ''' </summary>
    Private Sub txtWidth_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWidth.TextChanged
        If LoadIpFlag Then Exit Sub
        If NavIpFlag Then Exit Sub
        Try
            Dim hiddenId As Integer = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_HIDDEN_ID)
            Dim W As Integer = NetMisc.ValInt32(txtWidth.Text)
            ' Zero or less, as for an emptied box, leaves the stored width as it was.
            If W <= 0 Then
                Exit Sub
            End If
            ' The new width is also recorded in SaveWidth under the field's column index, so
            ' hiding and re-showing the column brings this width back.
            Dim Ix As Integer = ArraySearchX.IndexOfValueInInt32Array(hiddenId, SaveHiddenId, 0, NCols - 1)
            If Ix > 0 Then
                SaveWidth(Ix) = W
            End If
            ''
            Dim DR As DataRow = LocalGridDataTable.Rows.Find(hiddenId)
            DR.BeginEdit()
            DR.Item(FIELDNAME_WIDTH) = W
            DR.EndEdit()
            DR = Nothing
            ''
            UpdateMoveToButtons()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
#End Region
#Region "enter"
    ''' <summary>
    ''' Highlighting the text is deferred to Timer1's first tick instead of being done during focus
    ''' entry.
    ''' </summary>
    Private Sub txtWidth_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWidth.Enter
        Timer1.Enabled = True
    End Sub
#End Region

#Region "update width"
    ''' <summary>
    ''' Copies the focused row's width, fixed flag and visible flag into the side controls. The
    ''' width controls and the Default button are enabled or shown only for a visible column.
    ''' </summary>
    Private Sub UpdateWidth()
        Try
            Dim W As Integer = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_WIDTH)
            ' Only widths from 1 to 999 are shown; any other value read, including 0, leaves the
            ' box empty.
            If W >= 1 And W <= 999 Then
                ' Setting these controls raises their change handlers, which return early only
                ' while LoadIpFlag or NavIpFlag is set.
                txtWidth.Text = W.ToString
            Else
                txtWidth.Text = String.Empty
            End If
            '
            Dim IsFixedLeftFlag As Boolean = XtraGridGetCellValueBooleanFromFocusedRow(GridControl1, FIELDNAME_FIXED)
            chkFixed.Checked = IsFixedLeftFlag
            '
            Dim IsVisibleFlag As Boolean = XtraGridGetCellValueBooleanFromFocusedRow(GridControl1, FIELDNAME_VISIBLE)
            chkVisible.Checked = IsVisibleFlag
            '
            lblWidth.Enabled = IsVisibleFlag
            txtWidth.Enabled = IsVisibleFlag
            lblWidthRange.Enabled = IsVisibleFlag
            cmdDefault.Visible = IsVisibleFlag
            '
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
#End Region

#Region "apply changes"
    ''' <summary>
    ''' Collects the table into four arrays indexed by field id, not by row or position, and hands
    ''' them to XtraGridColumnsRestore2 for the edited grid. Each id must lie in 0 to NCols - 1,
    ''' because each array has NCols entries.
    ''' </summary>
    Private Sub ApplyChanges()
        Dim HiddenId As Integer
        Dim bandType() As XtraGridRout1X.EnumXtragridBand
        Dim position(), width() As Integer
        Dim caption() As String
        Dim fieldName As String
        Try
            MousePointerX.MousePush(Me, True)
            ReDim bandType(NCols - 1)
            ReDim position(NCols - 1)
            ReDim width(NCols - 1)
            ReDim caption(NCols - 1)
            ' Rows are read by grid row handle J, which follows the displayed order. Because the
            ' arrays are indexed by HiddenId, that order does not affect them.
            For J As Integer = 0 To LocalGridDataTable.Rows.Count - 1
                HiddenId = XtraGridGetCellValueIntegerByRowHandle(GridControl1, J, FIELDNAME_HIDDEN_ID)
                fieldName = XtraGridGetCellValueStringByRowHandle(GridControl1, J, FIELDNAME_HIDDEN_FIELDNAME)
                ' The caption array receives the field name from the hidden column, not the
                ' display caption.
                caption(HiddenId) = fieldName
                If XtraGridGetCellValueBooleanByRowHandle(GridControl1, J, FIELDNAME_FIXED) Then
                    bandType(HiddenId) = XtraGridRout1X.EnumXtragridBand.FixedLeft
                Else
                    bandType(HiddenId) = XtraGridRout1X.EnumXtragridBand.Normal
                End If
                position(HiddenId) = XtraGridGetCellValueIntegerByRowHandle(GridControl1, J, FIELDNAME_POSITION)
                width(HiddenId) = XtraGridGetCellValueIntegerByRowHandle(GridControl1, J, FIELDNAME_WIDTH)
            Next
            XtraGridColumnsRestore2(PassedGridControl, caption, bandType, position, width, 1)
            ' Clearing the flag after the restore means a later close will not prompt again.
            DirtyFlag = False
            UpdateButtons()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
        ' Pop runs outside the Try, so the cursor pushed above is restored even when applying
        ' fails.
        MousePointerX.MousePop(Me)
    End Sub
#End Region

#Region "change WAS made"
    ''' <summary>
    ''' The single place that marks the form dirty, keeping the Apply and Reset buttons in step with
    ''' the flag.
    ''' </summary>
    Private Sub ChangeWasMade()
        DirtyFlag = True
        UpdateButtons()
    End Sub
#End Region

#Region "update buttons"
    Private Sub UpdateButtons()
        cmdReset.Enabled = DirtyFlag
        cmdApply.Enabled = DirtyFlag
    End Sub
#End Region

#Region "move up"
    Private Sub cmdMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveUp.Click
        MoveUpOne()
        Misc.SetFocusTo(GridControl1)
    End Sub
#End Region

#Region "move down"
    Private Sub cmdMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveDown.Click
        MoveDownOne()
        Misc.SetFocusTo(GridControl1)
    End Sub
#End Region

#Region "reset"
    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        MeReset()
    End Sub
    ''' <summary>
    ''' Discards local edits by rebuilding the table from the edited grid. It then refocuses the row
    ''' with the same unique id and marks the form clean.
    ''' </summary>
    Private Sub MeReset()
        Try
            ' Captured before LoadData replaces the rows, so focus can return to the same field
            ' after the reload.
            Dim uniqueId As Integer = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
            LoadData()
            XtraGridSelectByUniqueId(GridControl1, uniqueId, 2)
            DirtyFlag = False
            UpdateButtons()
            UpdateWidth()
            Misc.SetFocusTo(GridControl1)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
#End Region

#Region "default all"
    Private Sub cmdDefaultAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaultAll.Click
        MeDefaultAll()
    End Sub
    ''' <summary>
    ''' Resets rows to GridInfo's defaults. For each field id from MinFieldId to MaxFieldId, it
    ''' finds rows whose hidden field name matches the record's field name and sets their position
    ''' to that id. Width and default width are set to the record's default width, visible is set
    ''' when that width is above 0, and the fixed flag comes from the record.
    ''' </summary>
    Private Sub MeDefaultAll()
        If MoveIpFlag Then Exit Sub
        MoveIpFlag = True
        MousePointerX.MousePush(Me, True)
        Try
            Dim DR As DataRow
            Dim GridDataRecord As New GridDataRecord
            Dim DefaultWidth As Integer
            With GridInfo
                For J As Integer = .MinFieldId To .MaxFieldId
                    GridInfo.GetValuesFromFieldId(J, GridDataRecord, DefaultWidth)
                    ' Position equals the field id, so the default order follows ids: ids 0, 1 and
                    ' 2 get positions 0, 1 and 2. A row whose field name matches no id keeps its
                    ' old position.
                    Dim Pos As Integer = J
                    With LocalGridDataTable
                        For K As Integer = 0 To .Rows.Count - 1
                            DR = .Rows(K)
                            If DR.Item(FIELDNAME_HIDDEN_FIELDNAME).ToString.Equals(GridDataRecord.FieldName) Then
                                DR.BeginEdit()
                                DR.Item(FIELDNAME_VISIBLE) = (GridDataRecord.DefaultWidth > 0)
                                DR.Item(FIELDNAME_POSITION) = Pos
                                ' A default width of 0 is stored here as 0, whereas cmdDefault
                                ' stores DBNull in that case.
                                DR.Item(FIELDNAME_WIDTH) = GridDataRecord.DefaultWidth
                                DR.Item(FIELDNAME_FIXED) = GridDataRecord.FixedLeftFlag
                                DR.Item(FIELDNAME_DEFAULT_WIDTH) = GridDataRecord.DefaultWidth
                                DR.EndEdit()
                            End If
                        Next K
                    End With
                Next J
            End With
            XtraGridSortByColumn(GridControl1, FIELDNAME_POSITION, XtraGridSort.Ascending, True)
            UpdateMoveToButtons()
            ChangeWasMade()
            UpdateWidth()
            Misc.SetFocusTo(GridControl1)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
        ' The cursor and the guard are both restored outside the Try.
        MousePointerX.MousePop(Me)
        MoveIpFlag = False
    End Sub
#End Region

#Region "apply"
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        ApplyChanges()
        Misc.SetFocusTo(GridControl1)
    End Sub
#End Region

#Region "default"
    ''' <summary>
    ''' Resets only the focused row. A positive default width makes it visible at that width, while
    ''' 0 or less hides it and sets the width to DBNull.
    ''' </summary>
    Private Sub cmdDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefault.Click
        Try
            Dim hiddenId As Integer = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_HIDDEN_ID)
            ' GridInfo's default value for this id, the same number LoadData stored in the
            ' DefaultWidth column.
            Dim defaultW As Integer = GridInfo(hiddenId)
            Dim IsVisible As Boolean = defaultW > 0
            Dim DR As DataRow = LocalGridDataTable.Rows.Find(hiddenId)
            DR.BeginEdit()
            If IsVisible Then
                DR.Item(FIELDNAME_WIDTH) = defaultW
            Else
                DR.Item(FIELDNAME_WIDTH) = System.DBNull.Value
            End If
            DR.Item(FIELDNAME_VISIBLE) = IsVisible
            DR.EndEdit()
            '
            DR = Nothing
            UpdateWidth()
            ChangeWasMade()
            '
            Misc.SetFocusTo(GridControl1)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
#End Region

#Region "load data"
    ''' <summary>
    ''' Rebuilds the table from the edited grid. It refills the table between the populate calls,
    ''' ranks the columns into positions 0 to NCols - 1, then sorts and best-fits; AfterNavigate
    ''' runs afterwards even if loading failed.
    ''' </summary>
    Private Sub LoadData()
        Dim GridView As DevExpress.XtraGrid.Views.Base.ColumnView
        Dim column As DevExpress.XtraGrid.Columns.GridColumn
        Try
            XtraGridPopulateBefore(GridControl1, LocalGridDataTable)
            GridView = CType(PassedGridControl.MainView, DevExpress.XtraGrid.Views.Base.ColumnView)
            With GridView
                NCols = .Columns.Count
                LastPosition = NCols - 1
                ReDim SaveWidth(NCols)
                ReDim SaveHiddenId(NCols)
                ''
                ' Create our own position array in case
                '   1) Some columns have notfixed and some have not fixed
                '   2) Some columns are notvisible
                ''
                Dim ColumnPosition(), UniquePosition() As Integer
                ReDim ColumnPosition(NCols - 1)
                ReDim UniquePosition(NCols - 1)
                ' Scores each column so fixed columns come first, and hidden or zero-width columns
                ' follow the shown ones of the same kind: fixed 0, other 1000, plus 500 if hidden,
                ' plus VisibleIndex. A fixed shown column at index 0 scores 0, a shown one at
                ' index 3 scores 1003, and a hidden one whose VisibleIndex is -1 scores 1499.
                For I As Integer = 0 To NCols - 1
                    column = .Columns(I)
                    Dim Pos As Integer
                    If column.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left Then
                        Pos = 0
                    Else
                        Pos = 1000
                    End If
                    If Not column.Visible Then
                        Pos = Pos + 500
                    ElseIf column.Width <= 0 Then
                        Pos = Pos + 500
                    End If
                    Pos = Pos + column.VisibleIndex
                    UniquePosition(I) = Pos
                    ColumnPosition(I) = 0
                Next I
                ''
                Dim Best, BestJ As Integer
                ' Selection ranking: each pass picks the lowest score still left and gives it the
                ' next rank; on a tie the first column wins, because the test is strict. The
                ' picked score is then set to 30000 so it is not chosen again. The scores 0, 1003
                ' and 1499 above get ranks 0, 1 and 2.
                For I As Integer = 0 To NCols - 1
                    Best = 20000
                    BestJ = 0
                    For J As Integer = 0 To NCols - 1
                        If UniquePosition(J) < Best Then
                            Best = UniquePosition(J)
                            BestJ = J
                        End If
                    Next J
                    ColumnPosition(BestJ) = I
                    UniquePosition(BestJ) = 30000
                Next I
                ''
                For J As Integer = 0 To NCols - 1
                    column = .Columns(J)
                    ' Save current or default width (column.Width is -1 if column is not visible)
                    SaveWidth(J) = column.Width
                    '
                    Dim fixed As Boolean = (column.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left)
                    Dim Pos As Integer = ColumnPosition(J)
                    Dim Width As Integer
                    ' A hidden column counts as width 0. Like a shown column of zero width, it
                    ' becomes a row marked not visible with a DBNull width.
                    If column.Visible Then
                        Width = column.Width
                    Else
                        Width = 0
                    End If
                    Dim Caption As String = column.GetCaption
                    Dim FieldName As String = column.FieldName

                    ' A field name that gives -1 gets no row, but its column index still keeps its
                    ' SaveHiddenId entry and its rank.
                    Dim HiddenId As Integer = GridInfo.FieldIdFromFieldName(FieldName)
                    ''
                    SaveHiddenId(J) = HiddenId
                    ''
                    If HiddenId <> -1 Then
                        Dim IsVisibleFlag As Boolean = (Width > 0)
                        With LocalGridDataTable
                            Dim DR As DataRow = .NewRow()
                            DR.Item(FIELDNAME_HIDDEN_ID) = HiddenId
                            DR.Item(FIELDNAME_VISIBLE) = IsVisibleFlag
                            DR.Item(FIELDNAME_COLUMN) = Caption
                            DR.Item(FIELDNAME_POSITION) = Pos
                            If IsVisibleFlag Then
                                DR.Item(FIELDNAME_WIDTH) = Width
                            Else
                                DR.Item(FIELDNAME_WIDTH) = DBNull.Value
                            End If
                            DR.Item(FIELDNAME_HIDDEN_FIELDNAME) = FieldName
                            DR.Item(FIELDNAME_FIXED) = fixed
                            DR.Item(FIELDNAME_DEFAULT_WIDTH) = GridInfo(HiddenId)
                            .Rows.Add(DR)
                        End With
                    End If
                Next J
            End With
            '
            XtraGridPopulateAfter(GridControl1, LocalGridDataTable)
            ' Sorting by rank shows the rows in column order.
            XtraGridSortByColumn(GridControl1, FIELDNAME_POSITION, XtraGridSort.Ascending, True)
            XtraGridApplyBestFitAllColumns(GridControl1)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
        AfterNavigate()
    End Sub
#End Region

#Region "move to top/bottom"
    Private Sub cmdMoveTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveTop.Click
        MoveToTop()
        Misc.SetFocusTo(GridControl1)
    End Sub
    Private Sub cmdMoveBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveBottom.Click
        MoveToBottom()
        Misc.SetFocusTo(GridControl1)
    End Sub
#End Region
#Region "close"
    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
#End Region

#Region "grid init"
    ''' <summary>
    ''' Defines the eight columns of the local table in LocalGridInfo and creates GridControl1's
    ''' view and table from them, keyed on ID. It then makes the Visible and FixedLeft columns
    ''' editable so they can be ticked in the grid.
    ''' </summary>
    Private Sub GridInit()
        Try
            With LocalGridInfo
                .ColumnAdd(FIELDNAME_HIDDEN_ID, 0, -1, "", 129, "")
                .ColumnAdd(FIELDNAME_POSITION, 40, -1, "", 129, "#")
                .ColumnAdd(FIELDNAME_COLUMN, 10000, -1, "", 2, "Field")
                .ColumnAdd(FIELDNAME_WIDTH, 60, -1, "", 129, "")
                .ColumnAdd(FIELDNAME_VISIBLE, 70, -1, "", 512, FIELDNAME_VISIBLE)
                .ColumnAdd(FIELDNAME_HIDDEN_FIELDNAME, 0, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_FIXED, 70, -1, "", 512, "")
                .ColumnAdd(FIELDNAME_DEFAULT_WIDTH, 0, -1, "", 129, "")
            End With
            '
            XtraGridInitGridView(GridControl1, "", 1537, 20)
            ''
            LocalGridDataTable = XtraGridCreateFromGridInfo(GridControl1, LocalGridInfo, GifImageList, FIELDNAME_HIDDEN_ID)
            XtraGridFontSizePut(GridControl1, 10)
            XtraGridColumnEditablePut(GridControl1, FIELDNAME_VISIBLE, True)
            XtraGridColumnEditablePut(GridControl1, FIELDNAME_FIXED, True)
            ''
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
#End Region

#Region "after navigate"
    ''' <summary>
    ''' Runs after any focus or row change: it brings the focused row into view and refreshes the
    ''' side controls and buttons. NavIpFlag is set meanwhile, so the resulting control changes are
    ''' not treated as user edits.
    ''' </summary>
    Private Sub AfterNavigate()
        NavIpFlag = True
        XtraGridFocusedRowMakeVisible(GridControl1)
        UpdateWidth()
        UpdateMoveToButtons()
        NavIpFlag = False
    End Sub
#End Region

#Region "timer tick"
    ''' <summary>
    ''' Stopped on the first tick, so the timer acts as a one-shot delay after the width box gains
    ''' focus.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Misc.TextBoxHighlight(txtWidth)
    End Sub
#End Region

#Region "move to bottom"
    ''' <summary>
    ''' Moves the focused row to LastPosition and shifts every row after it up by one. With
    ''' positions 0 to 4 and focus at 1, 1 becomes 4 and 2, 3 and 4 become 1, 2 and 3, keeping
    ''' positions dense.
    ''' </summary>
    Private Sub MoveToBottom()
        Dim Pos As Integer = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_POSITION)
        If Pos >= LastPosition Then
            Exit Sub
        End If
        If MoveIpFlag Then Exit Sub
        MoveIpFlag = True
        Try
            Dim Cha As Boolean
            Dim N As Integer
            With LocalGridDataTable
                For J As Integer = 0 To .Rows.Count - 1
                    With .Rows(J)
                        Cha = False
                        N = Convert.ToInt32(.Item(FIELDNAME_POSITION))
                        If N = Pos Then
                            Cha = True
                            N = LastPosition
                        ElseIf N > Pos Then
                            Cha = True
                            N = N - 1
                        End If
                        If Cha Then
                            .BeginEdit()
                            .Item(FIELDNAME_POSITION) = N
                            .EndEdit()
                        End If
                    End With
                Next J
            End With
            XtraGridSortByColumn(GridControl1, FIELDNAME_POSITION, XtraGridSort.Ascending, True)
            ' The focused row may now lie below the visible area, so it is scrolled into view.
            XtraGridFocusedRowMakeVisible(GridControl1)
            ChangeWasMade()
            UpdateMoveToButtons()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
        MoveIpFlag = False
    End Sub
#End Region

#Region "move to top"
    ''' <summary>
    ''' Moves the focused row to 0 and shifts every row before it down by one. With positions 0 to 4
    ''' and focus at 3, 3 becomes 0, 0, 1 and 2 become 1, 2 and 3, and 4 is unchanged.
    ''' </summary>
    Private Sub MoveToTop()
        Dim Pos As Integer = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_POSITION)
        If Pos <= 0 Then
            Exit Sub
        End If
        If MoveIpFlag Then Exit Sub
        MoveIpFlag = True
        Try
            Dim Cha As Boolean
            Dim N As Integer
            With LocalGridDataTable
                For J As Integer = 0 To .Rows.Count - 1
                    With .Rows(J)
                        Cha = False
                        N = Convert.ToInt32(.Item(FIELDNAME_POSITION))
                        If N = Pos Then
                            Cha = True
                            N = 0
                        ElseIf N < Pos Then
                            Cha = True
                            N = N + 1
                        End If
                        If Cha Then
                            .BeginEdit()
                            .Item(FIELDNAME_POSITION) = N
                            .EndEdit()
                        End If
                    End With
                Next J
            End With
            XtraGridSortByColumn(GridControl1, FIELDNAME_POSITION, XtraGridSort.Ascending, True)
            XtraGridFocusedRowMakeVisible(GridControl1)
            ChangeWasMade()
            UpdateMoveToButtons()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
        MoveIpFlag = False
    End Sub
#End Region

#Region "fixed"
    ''' <summary>
    ''' Writes the checkbox state into the focused row's FixedLeft cell; ignored during load and
    ''' navigation.
    ''' </summary>
    Private Sub chkFixed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFixed.CheckedChanged
        If LoadIpFlag Then Exit Sub
        If NavIpFlag Then Exit Sub
        Try
            Dim hiddenId As Integer = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_HIDDEN_ID)
            Dim IsFixed As Boolean = CheckBoxIsChecked(chkFixed)
            Dim DR As DataRow = LocalGridDataTable.Rows.Find(hiddenId)
            DR.BeginEdit()
            DR.Item(FIELDNAME_FIXED) = IsFixed
            DR.EndEdit()
            '
            DR = Nothing
            ChangeWasMade()
            UpdateMoveToButtons()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
#End Region

#Region "resize"
    Private Sub Me_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        MeResize()
    End Sub
    ''' <summary>
    ''' Lays out the form by hand: the four move buttons stack down the right edge from Y 32 with
    ''' 8-pixel gaps, and Close and Apply sit at the bottom right. The grid fills the space to the
    ''' left of the move buttons above the bottom-left panel. With a client width of 600 and an
    ''' 80-wide move button, the buttons sit at X 512 and the grid spans 8 to 504.
    ''' </summary>
    Private Sub MeResize()
        Try
            Dim cr As Rectangle = Me.ClientRectangle
            Dim MaxWidth As Integer = cr.Width
            Dim MaxHeight As Integer = cr.Height
            Dim X, Y, MaxX As Integer
            '
            Y = 32
            MaxX = MaxWidth - 8 - cmdMoveTop.Width
            ButtonMove(cmdMoveTop, MaxX, Y)
            Y = Y + cmdMoveTop.Height + 8
            ButtonMove(cmdMoveUp, MaxX, Y)
            Y = Y + cmdMoveUp.Height + 8
            ButtonMove(cmdMoveDown, MaxX, Y)
            Y = Y + cmdMoveDown.Height + 8
            ButtonMove(cmdMoveBottom, MaxX, Y)
            ' X becomes the grid's width; with the grid starting at 8, its right edge falls 8
            ' pixels left of the move buttons.
            X = MaxX - 16
            '
            Y = MaxHeight - 8 - cmdClose.Height
            MaxX = MaxWidth - 8 - cmdClose.Width
            ButtonMove(cmdClose, MaxX, Y)
            MaxX = MaxX - cmdApply.Width - 8
            ButtonMove(cmdApply, MaxX, Y)
            cmdApply.BringToFront()
            '
            Y = MaxHeight - 8 - PanelBottomLeft.Height
            PanelBottomLeft.SetBounds(8, Y, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
            ' The grid starts at 8 and its height is Y - 16, so it ends 8 pixels above the
            ' bottom-left panel.
            Dim GridHeight As Integer = Y - 16
            GridControl1.SetBounds(8, 8, X, GridHeight)
            ''
            MaxX = GridControl1.Left + X - PanelCheckboxes.Width
            PanelMove(PanelCheckboxes, MaxX, Y)
            ''
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
#End Region

#Region "width key press"
    ''' <summary>
    ''' Any key the numeric filter does not mark handled counts as an edit. The form therefore
    ''' becomes dirty as soon as such a key is typed, before TextChanged stores the width.
    ''' </summary>
    Private Sub txtWidth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWidth.KeyPress
        KeyPressForceNumericValue(e)
        If Not e.Handled Then
            ChangeWasMade()
        End If
    End Sub
#End Region
#Region "grid nav"
    ''' <summary>
    ''' Focus, row-count and selection changes all route to AfterNavigate, so the side controls
    ''' follow the focused row.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        AfterNavigate()
    End Sub
    Private Sub GridView1_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.RowCountChanged
        AfterNavigate()
    End Sub
    Private Sub GridView1_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        AfterNavigate()
    End Sub
#End Region

#Region "grid"
    ''' <summary>
    ''' F1 and F5 toggle the Visible and Fixed checkboxes, whose handlers then update the focused
    ''' row. F11 and F12 move the row up or down one place, or to the top or bottom with Ctrl, and
    ''' keep focus on the grid.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F1 ' Toggle value of checkbox
                e.Handled = True
                CheckBoxToggleValue(chkVisible)
            Case System.Windows.Forms.Keys.F5
                e.Handled = True
                CheckBoxToggleValue(chkFixed)
            Case System.Windows.Forms.Keys.F11
                If e.Control Then
                    MoveToTop()
                Else
                    MoveUpOne()
                End If
                e.Handled = True
                Misc.SetFocusTo(GridControl1)
            Case System.Windows.Forms.Keys.F12
                If e.Control Then
                    MoveToBottom()
                Else
                    MoveDownOne()
                End If
                e.Handled = True
                Misc.SetFocusTo(GridControl1)
        End Select
    End Sub
#End Region
#Region "visible"
    ''' <summary>
    ''' When ticked, the width comes back from SaveWidth for the field's column, or else from
    ''' GridInfo's default. When cleared, the width becomes DBNull. Ignored during load and
    ''' navigation.
    ''' </summary>
    Private Sub chkVisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVisible.CheckedChanged
        If LoadIpFlag Then Exit Sub
        If NavIpFlag Then Exit Sub
        Try
            Dim hiddenId As Integer = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_HIDDEN_ID)
            Dim IsVisible As Boolean = CheckBoxIsChecked(chkVisible)
            ''
            Dim Ix, W As Integer
            W = 0
            If IsVisible Then
                Ix = ArraySearchX.IndexOfValueInInt32Array(hiddenId, SaveHiddenId, 0, NCols - 1)
                If Ix > 0 Then
                    W = SaveWidth(Ix)
                Else
                    W = GridInfo(hiddenId)
                End If
            End If
            ''
            Dim DR As DataRow = LocalGridDataTable.Rows.Find(hiddenId)
            DR.BeginEdit()
            If IsVisible Then
                DR.Item(FIELDNAME_WIDTH) = W
            Else
                DR.Item(FIELDNAME_WIDTH) = System.DBNull.Value
            End If
            DR.Item(FIELDNAME_VISIBLE) = IsVisible
            DR.EndEdit()
            '
            DR = Nothing
            ChangeWasMade()
            UpdateWidth()
            '
            Misc.SetFocusTo(GridControl1)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
#End Region

#Region "cell value changed"
    ''' <summary>
    ''' Handles ticking Visible or FixedLeft inside the grid itself while the cell is being edited.
    ''' The new value is written straight to the table row for the focused row's unique id, using
    ''' the same width restore as chkVisible.
    ''' </summary>
    Private Sub GridView1_CellValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles GridView1.CellValueChanging
        Try
            Dim uniqueId As Integer = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
            ' A negative id leaves nothing to update.
            If uniqueId < 0 Then
                Exit Sub
            End If
            Select Case e.Column.FieldName
                Case FIELDNAME_VISIBLE
                    Dim IsVisible As Boolean = CBool(e.Value)
                    clsDataTable.CellPutByUniqueId_Boolean(LocalGridDataTable, uniqueId, FIELDNAME_VISIBLE, IsVisible, 0)
                    ''''
                    Dim Ix, W As Integer
                    W = 0
                    If IsVisible Then
                        ' The unique id is looked up as a field id, the same role hiddenId plays
                        ' in chkVisible_CheckedChanged.
                        Ix = ArraySearchX.IndexOfValueInInt32Array(uniqueId, SaveHiddenId, 0, NCols - 1)
                        If Ix > 0 Then
                            W = SaveWidth(Ix)
                        Else
                            W = GridInfo(uniqueId)
                        End If
                    End If
                    ''''
                    If IsVisible Then
                        clsDataTable.CellPutByUniqueId_Integer(LocalGridDataTable, uniqueId, FIELDNAME_WIDTH, W, 0)
                    Else
                        clsDataTable.CellPutByUniqueId_DbNull(LocalGridDataTable, uniqueId, FIELDNAME_WIDTH, 0)
                    End If
                Case FIELDNAME_FIXED
                    Dim FixedFlag As Boolean = CBool(e.Value)
                    clsDataTable.CellPutByUniqueId_Boolean(LocalGridDataTable, uniqueId, FIELDNAME_FIXED, FixedFlag, 0)
                ' Edits to any other column change nothing here and do not mark the form dirty.
                Case Else
                    Exit Sub
            End Select
            ' Repaints the grid and closes the in-cell editor, then refreshes the buttons and side
            ' controls from the updated row and marks the form dirty.
            GridView1.Invalidate()
            GridView1.CloseEditor()
            UpdateMoveToButtons()
            UpdateWidth()
            ChangeWasMade()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex)
        End Try
    End Sub
#End Region

End Class
End Namespace
