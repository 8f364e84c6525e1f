' Shows a Microsoft Access database, opened through DAO, in a DevExpress grid, and lets the user
' browse tables, run SQL, and change rows, columns and tables. Me_Load opens the database and the
' file history. The first Activated either loads the preset SqlStr or asks for a table. Each table
' switch sets SqlStr to a SELECT of that table and calls LoadData, which rebuilds the grid from a
' DAO recordset with a hidden MyID column first. Changes go to the database through DAO, then
' either reload the grid or patch GridDataTable by MyID. Schema changes close and reopen dbs;
' settings and file history are written to the registry on close.
Imports dao
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid

Namespace sqrot
Friend Class frmMdbViewer
    ''' <summary>
    ''' Rebuilt in Me_Load from the database filename, so a value set by the caller is overwritten;
    ''' later code appends the table name or SQL to it for the window text.
    ''' </summary>
    Public FormCaption As String = String.Empty
    ''' <summary>
    ''' Pathname of the database to open; it must be set before the form loads, because Me_Load
    ''' opens it and MeDatabaseOpen replaces it when another file is chosen.
    ''' </summary>
    Public DatabasePathname As String = String.Empty
    Public OutputFolder As String = String.Empty
    ''' <summary>
    ''' SELECT statement behind the grid. If the caller fills it before the form is shown, the first
    ''' activation loads it directly instead of asking for a table; LoadData returns early when it
    ''' is blank.
    ''' </summary>
    Public SqlStr As String = String.Empty
    ''' <summary>
    ''' Registry key under which clsHistory reads and writes the recent-database list.
    ''' </summary>
    Public RegHistoryList As String = String.Empty
    ''' <summary>
    ''' Registry name that MeDatabaseOpen writes the newly opened pathname to, so the caller can
    ''' find the last database used.
    ''' </summary>
    Public RegDatabasePathname As String = String.Empty

    ''' <summary>
    ''' Registry name for the table that was showing when the form closed; Me_Load reads it back
    ''' into PreviousTableName.
    ''' </summary>
    Const REG_PREVIOUS_TABLE = "DbViewerPreviousTable"
    ''' <summary>
    ''' Passed to ColumnAdd as the image index when a column shows no GIF image.
    ''' </summary>
    Const GIF_NONE As Integer = -1

    ''' <summary>
    ''' Name of the extra first grid column that numbers rows 1, 2, 3 in load order; MeCellEditTwo
    ''' uses it to find the grid row to update.
    ''' </summary>
    Const FIELDNAME_MY_ID As String = "MyID"
    Const MY_ID_INDEX As Int32 = 0

    Const ME_TITLE As String = "MDB Viewer"
    ''' <summary>
    ''' Registry value names under which the grid font size, span-width flag and word-wrap flag
    ''' survive between sessions.
    ''' </summary>
    Const GRID_SAVE_FONT As String = "MdbViewerFontsize"
    Const GRID_SPAN_AVAILABLE_WIDTH As String = "MdbViewerSpanAvailableWidth"
    Const GRID_WORD_WRAP As String = "MdbViewerWordWrap"
    ''' <summary>
    ''' Fallback table selected in the combo when the remembered table is not in the list.
    ''' </summary>
    Const DEFAULT_TABLE_NAME = "VersionTable"

    ''' <summary>
    ''' True only while Me_Activated does its first-time setup; ComboTableUpdate exits while it is
    ''' set, so PromptForTable alone decides which table loads.
    ''' </summary>
    Dim ActivateIpFlag As Boolean = False
    ''' <summary>
    ''' While True, ComboTable's SelectedIndexChanged handler does nothing, so filling or selecting
    ''' in the combo from code does not load a table.
    ''' </summary>
    Dim ComboTableIpFlag As Boolean = True
    ''' <summary>
    ''' True until the first LoadData, which then skips saving the grid font size because the grid
    ''' has not yet had the saved size applied.
    ''' </summary>
    Dim GridFontFtt As Boolean = True
    Dim GridSpanAvailableWidthFlag As Boolean = False
    Dim GridWordWrapFlag As Boolean = True
    ''' <summary>
    ''' Remembers whether the card view was showing, so LoadData can switch back to it after
    ''' rebuilding the views.
    ''' </summary>
    Dim IsCardViewFlag As Boolean = False
    ''' <summary>
    ''' Makes Me_Activated run its setup only on the first activation; Me_Load sets it again.
    ''' </summary>
    Dim ThisFormFtt As Boolean = True
    ''' <summary>
    ''' Column handle under the mouse when the context menu opened; mnuPopupEditCell_Click turns it
    ''' into a field index.
    ''' </summary>
    Dim ClickedUponColumnHandle As Int32 = -1

    Dim CurrentTableName As String = String.Empty
    Dim PreviousTableName As String = String.Empty
    ''' <summary>
    ''' Rows behind the grid, rebuilt by each LoadData; column 0 is MyID and the rest follow the
    ''' recordset fields in order.
    ''' </summary>
    Dim GridDataTable As DataTable
    ''' <summary>
    ''' Column definitions for the grid, cleared and refilled on each LoadData.
    ''' </summary>
    Dim MeGridInfo As New clsGridDataInformation
    ''' <summary>
    ''' Open DAO database shared by every action on the form; closed and reopened after schema
    ''' changes and closed in FormClosing.
    ''' </summary>
    Dim dbs As dao.Database = Nothing
    Dim NTableName As Int32 = 0
    ''' <summary>
    ''' One-based list of table names, with index 0 unused, filled by TableListRefresh; NTableName
    ''' holds the count, and ComboTable item ids are indexes into this array.
    ''' </summary>
    Dim TableNameArray() As String

    Const MaxNFileHistory As Integer = 10
    Dim FileHistory As clsHistory
    ''' <summary>
    ''' Menu items for the recent-file list; Me_Load sizes it to MaxHistory + 1 elements, 11 for a
    ''' MaxHistory of 10.
    ''' </summary>
    Dim mnuFileHistory() As ToolStripMenuItem

    ''' <summary>
    ''' Lets the user edit SqlStr in a large text editor. When the editor reports OK, the grid is
    ''' reloaded with the new statement and the statement is shown in the window text.
    ''' </summary>
    Private Sub MeSelectSql()
        Dim OkFlag As Boolean

        Try
            BigEditX.BigEditString("Edit SQL Select Statement", SqlStr, -1, BigEditX.EnumBigEditIconIndex.PENCIL, OkFlag, 0, "")
            If OkFlag Then
                LoadData()
                Text = FormCaption & " - " & SqlStr
            End If

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs its body only on the first activation, after the form has been laid out and shown.
    ''' ActivateIpFlag is held True throughout, so the ComboTableUpdate reached through
    ''' PromptForTable and TableListRefresh returns at once and does not load the table a second
    ''' time.
    ''' </summary>
    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        Try
            If ThisFormFtt Then
                ThisFormFtt = False
                ActivateIpFlag = True
                MeResize()
                Me.Show()
                WindowBringToForeground(Me.Handle)
                ' With no SQL preset by the caller, the user picks a table; otherwise the caller's
                ' SQL is loaded as is and the table combo is not filled here.
                If SqlStr.Length <= 0 Then
                    PromptForTable()
                Else
                    LoadData()
                End If
                UpdateMenuCheckboxes()
                ActivateIpFlag = False
            End If

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window placement and grid settings. The remembered table is written only when the
    ''' combo holds a selected table, because an id of 0 or less has no entry in TableNameArray.
    ''' </summary>
    Private Sub Me_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim TableId As Int32
        Dim TableName As String

        Try
            FormPropertiesSaveNew(Me, "")
            RegistryWriteSingle(GRID_SAVE_FONT, XtraGridFontSizeGet(GridControl1))
            RegistryWriteBoolean(GRID_SPAN_AVAILABLE_WIDTH, GridSpanAvailableWidthFlag)
            RegistryWriteBoolean(GRID_WORD_WRAP, GridWordWrapFlag)
            TableId = ComboBoxGetSelectedItemId(ComboTable)
            If TableId <= 0 Then Return
            TableName = TableNameArray(TableId)
            RegistryWriteString(REG_PREVIOUS_TABLE, TableName)

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs before FormClosed: the database is closed and the history written to the registry here,
    ''' and clearing FileHistory keeps a later call from writing it twice.
    ''' </summary>
    Private Sub Me_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MdbDatabaseClose(dbs)
        If FileHistory IsNot Nothing Then FileHistory.RegistryWrite()
        FileHistory = Nothing
    End Sub
    ''' <summary>
    ''' Sets up the caption, grid options, database and history menu, but does not load data; that
    ''' waits for the first Activated. If the database cannot be opened, the rest of the setup,
    ''' including restoring the window and making it visible, is skipped.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim ErrFlag As Boolean

        Try
            ThisFormFtt = True
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
            FormCaption = "MDB Viewer - " & FilenameFromPathname(DatabasePathname)
            Text = FormCaption
            GridSpanAvailableWidthFlag = RegistryReadBoolean(GRID_SPAN_AVAILABLE_WIDTH, False)
            GridWordWrapFlag = RegistryReadBoolean(GRID_WORD_WRAP, True)
            dbs = MdbDatabaseOpen(DatabasePathname, ErrFlag)
            If ErrFlag Then Return
            ' The grid and card view menu items appear only when InIDE returns True.
            mnuGridCardView.Visible = InIDE()
            mnuGridGridView.Visible = InIDE()
            PreviousTableName = RegistryReadString(REG_PREVIOUS_TABLE, DEFAULT_TABLE_NAME)

            FileHistory = New clsHistory
            With FileHistory
                .MaxHistory = MaxNFileHistory
                .RegistryKey = RegHistoryList
                .RegistryRead("")
                .RemoveNonExistentPathnames()
            End With
            ' ReDim takes the upper bound, so the array gets MaxHistory + 1 slots, and index 0 is
            ' available to HistoryMenuCreate.
            ReDim mnuFileHistory(FileHistory.MaxHistory)
            HistoryMenuCreate(mnuDatabase, mnuFileHistoryPlaceHolder, mnuFileHistory, AddressOf mnuFileHistoryClick)
            FileHistory.UpdateMenu(mnuFileHistory, mnuDashFileHistory, 0)

            ' Puts the current database at the top of the history and refreshes the menu.
            UpdateFileHistory(DatabasePathname)

            XtraGridColorsUpdate(GridControl1, 0)
            MeResize()
            ' NTableName is still 0 here, so the table-dependent menus stay disabled until a table
            ' list has been loaded.
            UpdateAfterTableNameChange()
            FormPropertiesRestoreNew(Me, "", 0)
            FormMakeVisible(Me, 1)

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        MeResize()
    End Sub
    ''' <summary>
    ''' Fills the space below PanelTop with the grid, leaving 8 pixels at the left, right and
    ''' bottom. For a 800 x 600 client area with PanelTop ending at 40, the grid gets bounds (8, 40,
    ''' 784, 552).
    ''' </summary>
    Private Sub MeResize()
        Dim FormHeight As Int32
        Dim FormWidth As Int32
        Dim X, Y, H, W As Int32
        Try
            GetScaleWidthHeight(Me, FormWidth, 200, FormHeight, 267)
            Y = PanelTop.Top + PanelTop.Height
            H = FormHeight - Y - 8
            W = FormWidth - 16
            GridControl1.SetBounds(8, Y, W, H)
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from SqlStr: it opens a DAO recordset, defines one column per field after
    ''' the MyID column, copies every record into GridDataTable, then adds a card view. Bit 1 of
    ''' OptionMask keeps focus off the grid; bit 2 adds 1 to the grid option mask. On an exception,
    ''' the recordset and progress form are closed before the message is shown.
    ''' </summary>
    Private Sub LoadData(Optional OptionMask As Int16 = 0)
        Dim BadFlag As Boolean
        Dim CardViewInitFlag As Boolean
        Dim ColumnFieldName As String
        Dim DateFormatStr As String
        Dim DefaultColWidth As Int32
        Dim DesiredFontSize As Single
        Dim FieldCount As Int32
        Dim Fields() As String
        Dim ColumnOptionMask As Int16
        Dim GridDataRow As DataRow
        Dim I As Integer
        Dim IpForm As clsInProgress
        Dim MyGifImageList As ImageList
        Dim MyId As Int32
        Dim MyOptionMask As Int16
        Dim ColumnCaption As String
        Dim R As Recordset
        Dim RowCount As Int32

        Try
            CardViewInitFlag = IsCardViewFlag
            ' The view collection is cleared next, so a card view must be swapped out first; the
            ' card view is re-created near the end and restored when it was showing.
            If CardViewInitFlag Then ViewChangeToGrid()
            GridControl1.ViewCollection.Clear()
            ' With no SQL the grid is left with no views, which is how a dropped table leaves the
            ' grid empty.
            If SqlStr.Trim.Length <= 0 Then Return
            R = RecordsetOpenSql(dbs, SqlStr, BadFlag, 0)
            ' On a SQL error the editor opens; accepting there calls LoadData again, so the user
            ' can keep correcting the statement until it opens or they back out.
            If BadFlag Then
                MeSelectSql()
                Return
            End If
            IpForm = New clsInProgress
            With IpForm
                .SetCallingForm(Me)
                .FormCaption = Me.Text
                .IpMessage = "Loading..." & vbCrLf & SqlStr
                .CancelButtonVisible = False
                .ParentHourglassCursor = True
                .BeginForm()
            End With
            MyOptionMask = 70S
            If (OptionMask And 2S) <> 0 Then
                MyOptionMask = MyOptionMask Or 1S
            End If
            ' The first call only clears the flag; later calls save the current font size so that
            ' reinitialising the grid below does not lose a size the user chose.
            If GridFontFtt Then
                GridFontFtt = False
            Else
                RegistryWriteSingle(GRID_SAVE_FONT, XtraGridFontSizeGet(GridControl1))
            End If
            If GridSpanAvailableWidthFlag Then
                MyOptionMask = MyOptionMask Or 1S
            End If
            If Not GridWordWrapFlag Then
                MyOptionMask = MyOptionMask Or 1024S
            End If
            XtraGridInitGridView(GridControl1, "", MyOptionMask, 3)
            ' Reapplies the saved font size, accepted only within 5 to 40 and otherwise the
            ' current size.
            XtraGridFontSizePut(GridControl1, RegistryReadSingleWithRange(GRID_SAVE_FONT, 5, 40, XtraGridFontSizeGet(GridControl1)))
            FieldCount = R.Fields.Count
            MeGridInfo.Clear()
            For I = 0 To FieldCount
                DateFormatStr = String.Empty
                If I = MY_ID_INDEX Then
                    DefaultColWidth = 0
                    ColumnFieldName = FIELDNAME_MY_ID
                    ColumnOptionMask = 129
                Else
                    DefaultColWidth = 1000
                    ColumnFieldName = RemoveSurroundingQuotes(R.Fields(I - 1).Name)
                    ColumnOptionMask = 2
                    Select Case R.Fields(I - 1).Type
                        ' Integer and long fields get the same column option mask, 129, as the
                        ' MyID column; date fields get a fixed display format; memo fields get
                        ' mask 1024.
                        Case dao.DataTypeEnum.dbInteger, dao.DataTypeEnum.dbLong
                            ColumnOptionMask = 129
                        Case dao.DataTypeEnum.dbDate
                            ColumnOptionMask = 4
                            DateFormatStr = "yyyy-MM-dd HH:mm:ss"
                        Case dao.DataTypeEnum.dbMemo
                            ColumnOptionMask = 1024
                    End Select
                End If
                ' The trailing space lets " Id " match a final word: if ConvertFromCamelCase turns
                ' "CustomerId" into "Customer Id", the caption becomes "Customer ID". Trim then
                ' removes the added space.
                ColumnCaption = (ConvertFromCamelCase(ColumnFieldName) & " ").Replace(" Id ", " ID ").Trim
                MeGridInfo.ColumnAdd(ColumnFieldName, DefaultColWidth, GIF_NONE, DateFormatStr, ColumnOptionMask, ColumnCaption)
            Next
            GridDataTable = XtraGridCreateFromGridInfo(GridControl1, MeGridInfo, GifImageList, FIELDNAME_MY_ID)
            Call XtraGridPopulateBefore(GridControl1, GridDataTable)
            ' MyID values are a running count in recordset order, not database keys, and are valid
            ' only until the next load.
            RowCount = 0
            ' A record count of 0 skips MoveFirst, so an empty result still gives a grid with
            ' columns and no rows.
            If R.RecordCount > 0 Then
                R.MoveFirst()
                Do Until R.EOF
                    GridDataRow = GridDataTable.NewRow
                    RowCount += 1
                    GridDataRow(0) = RowCount
                    For I = 0 To FieldCount - 1
                        Select Case CType(R.Fields(I).Type, dao.DataTypeEnum)
                            ' Long binary fields are shown as text: the bytes are read as Int32
                            ' values and at most 40 are listed. A 200-byte value gives JLen = 50,
                            ' a text starting "Len=50, Int32(dec) = " and then 40 comma-separated
                            ' numbers.
                            Case dao.DataTypeEnum.dbLongBinary
                                Dim MyByteArray() As Byte
                                Dim MyByteArrayLen As Int32
                                MyByteArray = RsGet_ByteArrayLongBinary(R, R.Fields(I).Name)
                                Dim SB As New System.Text.StringBuilder
                                MyByteArrayLen = MyByteArray.Length
                                If True Then
                                    Dim JLen As Int32 = MyByteArrayLen \ 4
                                    Dim K As Int32
                                    Dim KLen As Int32
                                    Dim L() As Int32
                                    L = ByteArrayToInt32Array(MyByteArray, JLen)
                                    SB.Append("Len=" & CStr(JLen) & ", Int32(dec) = ")
                                    ' The length reported in the text is taken before this cap, so
                                    ' it always shows the full count of Int32 values.
                                    If JLen > 40 Then JLen = 40
                                    KLen = JLen
                                    For K = 1 To KLen
                                        SB.Append(L(K).ToString)
                                        If K < JLen Then SB.Append(", ")
                                    Next
                                End If
                                GridDataRow(I + 1) = SB.ToString
                            Case Else
                                GridDataRow(I + 1) = R.Fields(I).Value
                        End Select
                    Next
                    GridDataTable.Rows.Add(GridDataRow)
                    R.MoveNext()
                Loop
            End If
            XtraGridPopulateAfter(GridControl1, GridDataTable)
            ' Columns are best-fitted to their content, then held to at most 500 pixels wide.
            XtraGridApplyBestFitAllColumns(GridControl1)
            XtraGridColumnsMaxWidth(GridControl1, 500)
            ' The card view becomes ViewCollection(1), the index ViewChangeToCard selects; index 0
            ' is the grid view set up above.
            GridControl1.ViewCollection.Add(New CardView(GridControl1))
            XtraGridCardViewInit(GridControl1, 1, GridDataTable, FIELDNAME_MY_ID, 0)
            If (OptionMask And 1S) = 0 Then SetFocusTo(GridControl1)
            If CardViewInitFlag Then ViewChangeToCard()
            RecordsetClose(R)
            R = Nothing
            MeResize()
            IpForm.EndForm()
            IpForm = Nothing

        Catch ex As Exception
            If R IsNot Nothing Then RecordsetClose(R)
            If IpForm IsNot Nothing Then IpForm.EndForm()
            ExceptionMessage(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Picks the table to show: the only table if there is one; the remembered table if it is still
    ''' in the list; otherwise whatever the user picks. It then selects the table in the combo
    ''' without firing its handler, builds SqlStr for it and loads the grid. With no tables it
    ''' returns at once.
    ''' </summary>
    Private Sub PromptForTable()
        Dim Cancelled As Boolean
        Dim TableName As String

        Try
            TableListRefresh()
            If NTableName <= 0 Then Return
            If NTableName = 1 Then
                TableName = TableNameArray(1)
            Else
                TableName = PreviousTableName
                ' The search covers indexes 1 to NTableName; a result of 0 or less means the
                ' remembered name is gone, for example after a drop.
                If IndexOfValueInStringArray(PreviousTableName, TableNameArray, 1, NTableName, 0) <= 0 Then
                    CollectionSelectItemFromStringArray("Select Table to View", TableNameArray, 1, NTableName, "Table", TableName, Cancelled, MMB2.FIND_RECORD, 0, 0, "")
                    ' The picker reports through Cancelled; the code continues only when it comes
                    ' back True and returns otherwise.
                    If Not Cancelled Then Return
                End If
            End If
            ' The combo handler is held off while it is set here, because LoadData is called
            ' explicitly below.
            ComboTableIpFlag = True
            ComboBoxSetListIndexByItem(ComboTable, NameToDisplay(TableName))
            ComboTableIpFlag = False
            CurrentTableName = TableName
            PreviousTableName = TableName
            UpdateAfterTableNameChange()
            ' The table name is put into the SQL in square brackets.
            SqlStr = "SELECT * FROM [" & CurrentTableName & "]"
            LoadData()
            Text = FormCaption & " - " & CurrentTableName

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the selected grid rows from the current table, one DELETE per primary-key value,
    ''' after confirmation, then reloads the grid. It needs a primary field, since rows are matched
    ''' by that field's value.
    ''' </summary>
    Private Sub MeRowDelete()
        Dim DeleteSqlStr As String
        Dim FieldName As String
        Dim IdArray() As Int32
        Dim IdCount As Int32
        Dim MsgStr As String
        Dim String2 As String
        Dim I As Integer

        Try
            If XtraGridNothingIsSelected(GridControl1) Then Return
            FieldName = TablePrimaryFieldGetName(dbs, CurrentTableName, 1)
            If FieldName.Length <= 0 Then Return
            ' The returned array is one-based, so IdCount is Length - 1; with 3 rows selected the
            ' array has 4 elements and IdCount is 3.
            IdArray = XtraGridGetSelectedArrayUniqueId(GridControl1, FieldName)
            IdCount = IdArray.Length - 1
            If IdCount <= 0 Then Return
            ' A single row is named by its key in the prompt, for example "Id = 17"; several rows
            ' only give a count.
            If IdCount = 1 Then
                String2 = "Row"
                MsgStr = FieldName & " = " & CStr(IdArray(1)) & vbCrLf & vbCrLf & "Delete this row?"
            Else
                String2 = "Rows"
                MsgStr = CStr(IdCount) & " rows selected." & vbCrLf & vbCrLf & "Delete these rows?"
            End If
            If Not ConfirmDeleteOwner(Me, MsgStr, MMB2.DELETE_ROW, 514, String2, 0, "") Then Return
            MousePush(Me, True)
            Try
                For I = 1 To IdCount
                    ' The key value is written into the SQL as a plain number, so this works only
                    ' for numeric key fields.
                    DeleteSqlStr = "DELETE FROM [" & CurrentTableName & "] WHERE " & FieldName & " = " & CStr(IdArray(I))
                    SqlExecute(dbs, DeleteSqlStr, 0)
                Next
                ' Reloading rebuilds the grid from the database, so the deleted rows disappear and
                ' MyID numbers are reassigned.
                LoadData()
            Catch ex As Exception
                ExceptionMessage(ex)
            End Try
            MousePop(Me)
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user pick another database and switches to it. DatabaseCanBeOpened is checked
    ''' before the current database is closed, so a file that fails the check leaves the present
    ''' database open.
    ''' </summary>
    Private Sub MeDatabaseSelect()
        Dim Cancelled As Boolean
        Dim NewPathname As String
        Try
            NewPathname = DatabasePathname
            MdbViewerGetDatabase(NewPathname, Cancelled)
            ' MdbViewerGetDatabase reports through Cancelled; the switch goes ahead only when it
            ' comes back True.
            If Not Cancelled Then Return
            If Not DatabaseCanBeOpened(NewPathname) Then Return
            MdbDatabaseClose(dbs)
            MeDatabaseOpen(NewPathname)

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Closes the database so the file can be compacted and repaired, then reopens it. As in
    ''' Me_Load, the flag from MdbDatabaseOpen is set when opening fails, so the grid is reloaded
    ''' only after a successful reopen.
    ''' </summary>
    Private Sub MeCompactAndRepair()
        Dim DatabaseOpened As Boolean

        Try
            MdbDatabaseClose(dbs)
            DatabaseCompactAndRepair(Me, DatabasePathname, 0)
            dbs = MdbDatabaseOpen(DatabasePathname, DatabaseOpened)
            If DatabaseOpened Then Return
            LoadData()

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Drops the current table after confirmation, clears the grid and reopens the database. If
    ''' reopening fails the form closes; otherwise PromptForTable runs, and since PreviousTableName
    ''' still names the dropped table, the user is asked to pick one when several remain.
    ''' </summary>
    Private Sub MeTableDrop()
        Dim DatabaseOpened As Boolean
        Dim Result As MsgBoxResult
        Dim TempStr As String

        Try
            TempStr = CurrentTableName & vbCrLf & vbCrLf & "Drop this Table?"
            Result = MyMsgBox2Owner(Me, TempStr, vbYesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Drop Table",
                                    MMB2.NONE, 514, 0, 0, "Drop Table", "Cancel", "")
            If Result <> MsgBoxResult.Yes Then Return
            TableDelete(dbs, CurrentTableName)
            CurrentTableName = String.Empty
            UpdateAfterTableNameChange()
            ' The grid is cleared before reopening so it no longer shows the dropped table's rows.
            XtraGridClearAll(GridControl1)

            MdbDatabaseClose(dbs)
            FormCaption = "MDB Viewer - " & FilenameFromPathname(DatabasePathname)
            Text = FormCaption
            dbs = MdbDatabaseOpen(DatabasePathname, DatabaseOpened)
            If DatabaseOpened Then
                Me.Close()
            Else
                PromptForTable()
            End If

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks which of three styles to describe the current table in and shows the text produced by
    ''' TableDescribe in a viewer. Button starts at 1 so ACCESS is preselected; a result outside 1
    ''' to 3 leaves DatabaseStyle at its default value.
    ''' </summary>
    Private Sub MeTableDescribe()
        Dim BDArray() As String
        Dim Button As Int32
        Dim ButtonMax As Int32
        Dim Cancelled As Boolean
        Dim DatabaseStyle As EnumDatabaseStyle
        Dim TempStr As String

        Try
            ButtonMax = 3
            ReDim BDArray(ButtonMax)
            Button = 1
            BDArray(1) = "ACCESS"
            BDArray(2) = "MYSQL"
            BDArray(3) = "DAO"
            ButtonBox(Me, "Describe Table", "Select Style:", ButtonMax, BDArray, Button, MMB2.NONE, 262, 0)
            Select Case Button
                Case 1
                    DatabaseStyle = EnumDatabaseStyle.ACCESS
                Case 2
                    DatabaseStyle = EnumDatabaseStyle.MYSQL
                Case 3
                    DatabaseStyle = EnumDatabaseStyle.DAO
            End Select
            TempStr = "Describe Table - " & CurrentTableName
            MyTextViewerWithRegistryOwner(Me, -1, -1, MMB2.PROPERTIES, TempStr, "", TableDescribe(dbs, CurrentTableName, DatabaseStyle),
                                          "", "TableDescribe", 4611, 0, 8194)

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' After the customize dialog, the span and word-wrap settings are read back from the grid so
    ''' the menu checks and the values saved on close match what the dialog set.
    ''' </summary>
    Private Sub mnuGridCustomize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGridCustomize.Click
        XtraGridCustomize(GridControl1, MeGridInfo, Text, OutputFolder)
        GridSpanAvailableWidthFlag = XtraGridSpanAvailableWidthGet(GridControl1)
        GridWordWrapFlag = XtraGridLineWrapEnabledGet(GridControl1)
        UpdateMenuCheckboxes()
    End Sub
    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub
    Private Sub mnuTableDrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableDrop.Click
        MeTableDrop()
    End Sub
    Private Sub mnuGridGridView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridGridView.Click
        ViewChangeToGrid()
    End Sub
    ''' <summary>
    ''' Makes the first view, the grid view, the main view and updates the view menus; LoadData also
    ''' calls this before clearing the views.
    ''' </summary>
    Private Sub ViewChangeToGrid()
        Try
            IsCardViewFlag = False
            GridControl1.MainView = GridControl1.ViewCollection(0)
            UpdateAfterViewChange()

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    Private Sub mnuGridCardView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridCardView.Click
        ViewChangeToCard()
    End Sub
    ''' <summary>
    ''' Makes the card view that LoadData adds as ViewCollection(1) the main view; before the first
    ''' LoadData that view does not exist and the exception handler reports it.
    ''' </summary>
    Private Sub ViewChangeToCard()
        Try
            IsCardViewFlag = True
            GridControl1.MainView = GridControl1.ViewCollection(1)
            UpdateAfterViewChange()

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    Private Sub mnuTableDescribe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableDescribe.Click
        MeTableDescribe()
    End Sub
    Private Sub mnuToolsCompactAndRepair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsCompactAndRepair.Click
        MeCompactAndRepair()
    End Sub
    ''' <summary>
    ''' Shows the backup parameters dialog without the version table option and, when it reports
    ''' success, opens the SQL backup viewer for the current table with the chosen option mask.
    ''' </summary>
    Private Sub mnuSqlBackupViewerForTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSqlBackupViewerForTable.Click
        Dim OptionMask As Int16

        Try
            Dim Frm As New frmDatabaseBackupParameters
            Frm.VersionTableCheckBoxVisibleFlag = False
            Frm.ShowDialog(Me)
            If Not Frm.SuccessFlag Then Return
            OptionMask = Frm.OptionMask
            Frm = Nothing
            SqlBackupViewerForTable(Me, dbs, CurrentTableName, OptionMask)

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    Private Sub mnuRowDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRowDelete.Click
        MeRowDelete()
    End Sub
    Private Sub mnuSelectSql_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableSelectSql.Click
        MeSelectSql()
    End Sub
    Private Sub mnuDatabaseSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabaseSelect.Click
        MeDatabaseSelect()
    End Sub
    Private Sub mnuDatabaseDescribe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabaseDescribe.Click
        MeDatabaseDescribe()
    End Sub
    ''' <summary>
    ''' Same style choice as MeTableDescribe, but describes the whole database file by pathname
    ''' instead of one table.
    ''' </summary>
    Private Sub MeDatabaseDescribe()
        Dim BDArray() As String
        Dim Button As Int32
        Dim ButtonMax As Int32
        Dim DatabaseStyle As EnumDatabaseStyle

        Try
            ButtonMax = 3
            ReDim BDArray(ButtonMax)
            Button = 1
            BDArray(1) = "ACCESS"
            BDArray(2) = "MYSQL"
            BDArray(3) = "DAO"
            ButtonBox(Me, "Describe Database", "Select Style:", ButtonMax, BDArray, Button, MMB2.NONE, 262, 0)
            Select Case Button
                Case 1
                    DatabaseStyle = EnumDatabaseStyle.ACCESS
                Case 2
                    DatabaseStyle = EnumDatabaseStyle.MYSQL
                Case 3
                    DatabaseStyle = EnumDatabaseStyle.DAO
            End Select
            DatabaseDescribe(Me, DatabasePathname, DatabaseStyle)

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        MeRefresh()
    End Sub
    ''' <summary>
    ''' Reloads the grid and reselects the row that was selected, found by its primary-key value. A
    ''' value of 0 or less, or a table without a primary field, means no reselection after the
    ''' reload.
    ''' </summary>
    Private Sub MeRefresh()
        Dim FieldName As String
        Dim Id As Int32

        Try
            If SqlStr.Trim.Length <= 0 Then Return
            Id = -1
            FieldName = TablePrimaryFieldGetName(dbs, CurrentTableName, 0)
            If Not String.IsNullOrEmpty(FieldName) Then
                Id = XtraGridGetCellValueIntegerFromFirstSelectedRow(GridControl1, FieldName)
            End If
            LoadData()
            If Id > 0 Then XtraGridSelectByFieldAndValue(GridControl1, FieldName, Id, 1)

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a column to the current table: name, then one of ten DAO types, then for text and memo
    ''' fields whether zero-length strings are allowed and a maximum length. Each prompt continues
    ''' only when its flag comes back True. Other types pass 0 for both extra parameters.
    ''' </summary>
    Private Sub mnuColumnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColumnAdd.Click
        Dim BDArray() As String
        Dim Button As Int32
        Dim ButtonMax As Int32
        Dim Cancelled As Boolean
        Dim ColumnName As String
        Dim ColumnType As String
        Dim DatabaseStyle As EnumDatabaseStyle
        Dim DaoType As dao.DataTypeEnum
        Dim New1 As Integer
        Dim New2 As Int16
        Dim OkFlag As Boolean
        Dim TempStr As String

        Try
            ' The helper fills Cancelled; the dialog's result is acted on only when it comes back
            ' True.
            Cancelled = Nothing
            ColumnName = String.Empty
            EditTextOwner(Me, "New Column", "Enter name for new column", ColumnName, -1, Cancelled, EditTextX.EnumEditTextIconIndex.[NEW], "", 4174)
            If Not Cancelled Then Return
            ButtonMax = 10
            ReDim BDArray(ButtonMax)
            BDArray(1) = DaoFieldTypeToFieldTypeStr(dao.DataTypeEnum.dbBoolean)
            BDArray(2) = DaoFieldTypeToFieldTypeStr(dao.DataTypeEnum.dbInteger)
            BDArray(3) = DaoFieldTypeToFieldTypeStr(dao.DataTypeEnum.dbLong)
            BDArray(4) = DaoFieldTypeToFieldTypeStr(dao.DataTypeEnum.dbText)
            BDArray(5) = DaoFieldTypeToFieldTypeStr(dao.DataTypeEnum.dbSingle)
            BDArray(6) = DaoFieldTypeToFieldTypeStr(dao.DataTypeEnum.dbDouble)
            BDArray(7) = DaoFieldTypeToFieldTypeStr(dao.DataTypeEnum.dbDate)
            BDArray(8) = DaoFieldTypeToFieldTypeStr(dao.DataTypeEnum.dbMemo)
            BDArray(9) = DaoFieldTypeToFieldTypeStr(dao.DataTypeEnum.dbLongBinary)
            BDArray(10) = DaoFieldTypeToFieldTypeStr(dao.DataTypeEnum.dbBigInt)
            ColumnType = String.Empty
            CollectionSelectItemFromStringArray("Select Column Type", BDArray, 1, ButtonMax, "Type", ColumnType, Cancelled, MMB2.FIND_RECORD, 0, 0, "")
            If Not Cancelled Then Return
            New2 = 0
            Select Case FieldTypeStrToDaoFieldType(ColumnType)
                Case dao.DataTypeEnum.dbText, dao.DataTypeEnum.dbMemo
                    TempStr = "Allow zero-length text strings?"
                    Select Case MyMsgBox2Owner(Me, TempStr, vbYesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2,
                                               "Additional Field Parameter", MMB2.NONE, 514, 0, 0, "", "", "")
                        Case MsgBoxResult.Cancel : Exit Sub
                        Case MsgBoxResult.Yes : New2 = 1
                    End Select
                    Dim MaxLen As Integer
                    ' Text fields accept a maximum length of 0 to 255, memo fields 0 to
                    ' Int32.MaxValue; 0 is offered as no limit.
                    If FieldTypeStrToDaoFieldType(ColumnType) = dao.DataTypeEnum.dbMemo Then
                        MaxLen = Int32.MaxValue
                    Else
                        MaxLen = 255
                    End If
                    AskInt32("Max length of string", "Enter max length of string (0 = no limit):", New1,
                           OkFlag, 0, MaxLen, 6, AskIntNewX.Ask2IconIndex.NONE)
                    If Not OkFlag Then Exit Sub
            End Select
            TableFieldNew(dbs, CurrentTableName, ColumnName, FieldTypeStrToDaoFieldType(ColumnType), New2, New1)
            LoadData()

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Drops a column chosen from the table's one-based field list after confirmation, then reloads
    ''' the grid. A table with no fields returns at once.
    ''' </summary>
    Private Sub mnuColumnDrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColumnDrop.Click
        Dim BDArray() As String
        Dim ColumnName As String
        Dim ColumnsCount As Int32
        Dim MsgResult As MsgBoxResult
        Dim SelectedFlag As Boolean
        Dim TempStr As String
        Dim TempStr2 As String

        Try
            BDArray = DatabaseGetFieldList(dbs, CurrentTableName, 0)
            ColumnsCount = BDArray.Length - 1
            If ColumnsCount <= 0 Then Return
            ColumnName = String.Empty
            CollectionSelectItemFromStringArray("Select Column to Drop", BDArray, 1, ColumnsCount, "Column", ColumnName, SelectedFlag,
                                                MMB2.FIND_RECORD, 0, 0, "")
            If Not SelectedFlag Then Return
            TempStr = ColumnName
            TempStr2 = CurrentTableName & " - " & TempStr & vbCrLf & vbCrLf & "Drop this Column?"
            MsgResult = MyMsgBox2Owner(Me, TempStr2, vbYesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2,
                                       "Confirm Drop Column", MMB2.NONE, 514, 0, 0, "Drop Column", "Cancel", "")
            If MsgResult <> MsgBoxResult.Yes Then Return
            TableFieldDelete(dbs, CurrentTableName, TempStr)
            LoadData()

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Renames a column chosen from the one-based field list. Nothing is changed when the new name
    ''' equals the old one, compared case-sensitively, or when the prompt's flag is not True.
    ''' </summary>
    Private Sub mnuColumnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColumnRename.Click
        Dim BDArray() As String
        Dim Cancelled As Boolean
        Dim ColumnName As String
        Dim ColumnsCount As Int32
        Dim NewColumnName As String
        Dim SelectedFlag As Boolean
        Dim TempStr As String

        Try
            BDArray = DatabaseGetFieldList(dbs, CurrentTableName, 0)
            ColumnsCount = BDArray.Length - 1
            If ColumnsCount <= 0 Then Return
            ColumnName = String.Empty
            CollectionSelectItemFromStringArray("Select Column to Rename", BDArray, 1, ColumnsCount, "Column", ColumnName, SelectedFlag,
                                                 MMB2.FIND_RECORD, 0, 0, "")
            If Not SelectedFlag Then Return
            TempStr = ColumnName
            NewColumnName = TempStr
            EditTextOwner(Me, "Rename Column", "Enter new name for " & TempStr, NewColumnName, -1, Cancelled, EditTextX.EnumEditTextIconIndex.REPLACE, "", 4174)
            If Not Cancelled Then Return
            If TempStr.Equals(NewColumnName) Then Return
            TableFieldRename(dbs, CurrentTableName, TempStr, NewColumnName)
            LoadData()

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    Private Sub mnuCellEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCellEdit.Click
        MeCellEdit(-1)
    End Sub
    ''' <summary>
    ''' Edits one field of the single selected row. PassedFieldIndex is a recordset field index, or
    ''' -1 to let the user pick the field. It finds the matching database record, using the table's
    ''' primary field, a column the user names, or the only row of a one-row table, then passes the
    ''' field to MeCellEditTwo.
    ''' </summary>
    Private Sub MeCellEdit(ByVal PassedFieldIndex As Int32)
        Dim BDArray() As String
        Dim BDTypeArray() As Int32
        Dim BDValueArray() As Object
        Dim BDNameArray() As String
        Dim BDHeaderArray() As String
        Dim ComboFlag As Boolean
        Dim DatabaseOpened As Boolean
        Dim ErrorFlag As Boolean
        Dim FieldCount As Integer
        Dim FieldIndex As Int32
        Dim FieldName As String
        Dim FieldType As Int32
        Dim FieldValue As Object
        Dim MsgResult As MsgBoxResult
        Dim Modified As Boolean
        Dim PrimaryFieldId As Int32
        Dim PrimaryFieldName As String = String.Empty
        Dim NoPrimaryFieldAndOneRowFlag As Boolean
        Dim SelectId As Boolean
        Dim TempStr As String
        Dim TempStr2 As String = String.Empty
        Dim R As Recordset
        Dim FieldCount2 As Int32
        Dim FieldCount3 As Int32
        Dim SelectOkFlag As Boolean

        Try
            If XtraGridSelectedCount(GridControl1) <> 1 Then
                MyMsgBox2NoReturn("Please select exactly one row")
                Exit Sub
            End If
            NoPrimaryFieldAndOneRowFlag = False
            '-- Attempt to calculate PrimaryFieldName
            PrimaryFieldName = TablePrimaryFieldGetName(dbs, CurrentTableName, 0)
            If PrimaryFieldName.Length <= 0 Then
                R = RecordsetOpenTable(dbs, CurrentTableName, ErrorFlag, 0)
                If ErrorFlag Then Exit Sub
                NoPrimaryFieldAndOneRowFlag = R.RecordCount = 1
                RecordsetClose(R)
                If Not NoPrimaryFieldAndOneRowFlag Then
                    TempStr = "Table does not have a primary field" & vbCrLf & vbCrLf & "Select column to use as primary field?"
                    MsgResult = MyMsgBox2(TempStr, MsgBoxStyle.OkCancel, "Cell Edit")
                    If MsgResult <> MsgBoxResult.Ok Then Exit Sub
                    BDArray = DatabaseGetFieldList(dbs, CurrentTableName, 0)
                    FieldCount2 = BDArray.Length - 1
                    If FieldCount2 <= 0 Then Exit Sub
                    TempStr = String.Empty
                    CollectionSelectItemFromStringArray("Select Primary Field", BDArray, 1, FieldCount2, "Column", TempStr, SelectId, MMB2.NONE, 0, 0, "")
                    If Not SelectId Then Exit Sub
                    PrimaryFieldName = TempStr
                End If
            End If
            If NoPrimaryFieldAndOneRowFlag Then
                R = RecordsetOpenTable(dbs, CurrentTableName, ErrorFlag, 0)
                If ErrorFlag Then Exit Sub
                R.MoveFirst()
            Else
                ' The key value comes from the selected grid row and is looked up in a new
                ' recordset built from SqlStr. If no record matches, nothing is edited.
                PrimaryFieldId = XtraGridGetCellValueIntegerFromFirstSelectedRow(GridControl1, PrimaryFieldName)
                R = RecordsetOpenSql(dbs, SqlStr, ErrorFlag, 0)
                If ErrorFlag Then Exit Sub
                ComboFlag = RecordsetLocateByFieldAndInt32(R, PrimaryFieldName, PrimaryFieldId, 1)
                If Not ComboFlag Then
                    RecordsetClose(R)
                    Exit Sub
                End If
            End If
            FieldCount3 = R.Fields.Count
            ReDim BDArray(FieldCount3 - 1)
            ReDim BDTypeArray(FieldCount3 - 1)
            ReDim BDValueArray(FieldCount3 - 1)
            ReDim BDHeaderArray(FieldCount3 - 1)
            For FieldIndex = 0 To FieldCount3 - 1
                BDArray(FieldIndex) = R.Fields(FieldIndex).Name
                BDTypeArray(FieldIndex) = R.Fields(FieldIndex).Type
                BDValueArray(FieldIndex) = R.Fields(FieldIndex).Value
                ' Entries read "index:name", for example "2:Last Name", so ValInt32 below can take
                ' the leading number 2 back as the field index.
                BDHeaderArray(FieldIndex) = FieldIndex.ToString & ":" & RemoveSurroundingQuotes(ConvertFromCamelCase(BDArray(FieldIndex)))
            Next
            If PassedFieldIndex >= 0 Then
                FieldIndex = PassedFieldIndex
            Else
                CollectionSelectItemFromStringArray("Select cell to edit (current row)", BDHeaderArray, 0, FieldCount3 - 1, "Index:Column",
                                                    TempStr2, SelectOkFlag, MMB2.FIND_RECORD, 529, 0, "")
                If SelectOkFlag Then
                    FieldIndex = ValInt32(TempStr2)
                Else
                    FieldIndex = -1
                End If
            End If
            ' An index from the popup can be out of range when the grid has other columns than the
            ' recordset; such values, and a cancelled pick, end the edit.
            If FieldIndex < 0 Or FieldIndex > FieldCount3 - 1 Then
                RecordsetClose(R)
                Exit Sub
            End If
            MeCellEditTwo(R, FieldIndex, BDArray(FieldIndex), BDTypeArray(FieldIndex), BDValueArray(FieldIndex), NoPrimaryFieldAndOneRowFlag, Modified)
            RecordsetClose(R)
            Exit Sub
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Prompts for a new value with an editor that fits the DAO type, writes it to the record at
    ''' Rst's current position with Edit and Update, then copies it into GridDataTable so the grid
    ''' shows it without a reload. Null values start the editor at False, 0, empty text or today's
    ''' date. ModifiedFlag tells the caller whether anything was written.
    ''' </summary>
    Private Sub MeCellEditTwo(ByVal Rst As Recordset, ByVal FieldIndex As Int32, ByVal FieldName As String, ByVal FieldType As Int32,
                              ByVal FieldValue As Object, ByVal NoPrimaryFieldAndOneRowFlag As Boolean, ByRef ModifiedFlag As Boolean)
        Dim BDArray() As String
        Dim BooleanValue As Boolean
        Dim ColName As String
        Dim DateTimeValue As Date
        Dim EditDateTime As Date
        Dim DoubleValue As Double
        Dim Int32Value As Int32
        Dim Int64Value As Int64
        Dim SingleValue As Single
        Dim StringValue As String = String.Empty
        Dim TempStr As String
        Dim TempStr2 As String

        ModifiedFlag = False
        Try
            ColName = ConvertFromCamelCase(FieldName)
            TempStr = "Cell Edit - " & ColName
            TempStr2 = "Enter " & ColName
            Select Case FieldType
                Case dao.DataTypeEnum.dbBoolean
                    ' One-based button list: 1 is False and 2 is True. The current value
                    ' preselects its button, and any positive result counts as a change.
                    ReDim BDArray(2)
                    BDArray(1) = "False" : BDArray(2) = "True"
                    If IsDBNull(FieldValue) Then BooleanValue = False Else BooleanValue = CBool(FieldValue)
                    If BooleanValue Then Int32Value = 2 Else Int32Value = 1
                    ButtonBox(Me, TempStr, "", 2, BDArray, Int32Value, MMB2.NONE, 1, 0)
                    If Int32Value > 0 Then
                        ModifiedFlag = True
                        BooleanValue = Int32Value = 2
                    End If
                Case dao.DataTypeEnum.dbInteger
                    ' dbInteger is a 16-bit field, so the editor is limited to Int16.MinValue
                    ' through Int16.MaxValue even though the value is held in an Int32.
                    If IsDBNull(FieldValue) Then Int32Value = 0 Else Int32Value = CShort(FieldValue.ToString)
                    AskInt32(TempStr, TempStr2, Int32Value, ModifiedFlag, Int16.MinValue, Int16.MaxValue, 6, AskIntNewX.Ask2IconIndex.NONE)
                Case dao.DataTypeEnum.dbLong
                    If IsDBNull(FieldValue) Then Int32Value = 0 Else Int32Value = CInt(FieldValue)
                    AskInt32(TempStr, TempStr2, Int32Value, ModifiedFlag, Int32.MinValue, Int32.MaxValue, 6, AskIntNewX.Ask2IconIndex.NONE)
                Case dao.DataTypeEnum.dbText
                    If IsDBNull(FieldValue) Then StringValue = String.Empty Else StringValue = FieldValue.ToString
                    EditTextOwner(Me, TempStr, TempStr2, StringValue, -1, ModifiedFlag, EditTextX.EnumEditTextIconIndex.PENCIL, "", 4618)
                Case dao.DataTypeEnum.dbSingle
                    If IsDBNull(FieldValue) Then SingleValue = 0 Else SingleValue = CSng(FieldValue.ToString)
                    AskSingle(TempStr, TempStr2, SingleValue, ModifiedFlag, Single.MinValue, Single.MaxValue, 132)
                Case dao.DataTypeEnum.dbDouble
                    If IsDBNull(FieldValue) Then DoubleValue = 0 Else DoubleValue = CDbl(FieldValue.ToString)
                    AskDouble(TempStr, TempStr2, DoubleValue, ModifiedFlag, Double.MinValue, Double.MaxValue, 132)
                Case dao.DataTypeEnum.dbDate
                    If IsDBNull(FieldValue) Then EditDateTime = Today Else EditDateTime = CDate(FieldValue)
                    DateTimeEdit(TempStr, EditDateTime, ModifiedFlag, "", 0)
                    If ModifiedFlag Then DateTimeValue = EditDateTime
                Case dao.DataTypeEnum.dbMemo
                    If IsDBNull(FieldValue) Then StringValue = String.Empty Else StringValue = FieldValue.ToString
                    BigEditX.BigEditString(TempStr, StringValue, -1, BigEditX.EnumBigEditIconIndex.PENCIL, ModifiedFlag, 592, "")
                Case dao.DataTypeEnum.dbLongBinary
                    MyMsgBox2NoReturn("dbLongBinary - not yet implemented")
                Case dao.DataTypeEnum.dbBigInt
                    If IsDBNull(FieldValue) Then Int64Value = 0 Else Int64Value = CLng(FieldValue)
                    AskInt64(TempStr, TempStr2, Int64Value, ModifiedFlag, Int64.MinValue, Int64.MaxValue, 6, AskIntNewX.Ask2IconIndex.NONE)
                Case Else
                    MyMsgBox2NoReturn("MeCellEditTwo: Unknown FieldType=" & CStr(FieldType))
            End Select
            ' Cancelled editors, long binary fields and unknown types leave ModifiedFlag False, so
            ' neither the database nor the grid is touched.
            If ModifiedFlag = False Then Exit Sub

            '-- Write Result to database and dataset/datarow
            '--- Write to database
            With Rst
                .Edit()
                Select Case FieldType
                    Case dao.DataTypeEnum.dbBoolean
                        .Fields(FieldIndex).Value = BooleanValue
                    Case dao.DataTypeEnum.dbInteger
                        .Fields(FieldIndex).Value = Int32Value
                    Case dao.DataTypeEnum.dbLong
                        .Fields(FieldIndex).Value = Int32Value
                    Case dao.DataTypeEnum.dbText
                        .Fields(FieldIndex).Value = StringValue
                    Case dao.DataTypeEnum.dbSingle
                        .Fields(FieldIndex).Value = SingleValue
                    Case dao.DataTypeEnum.dbDouble
                        .Fields(FieldIndex).Value = DoubleValue
                    Case dao.DataTypeEnum.dbDate
                        .Fields(FieldIndex).Value = DateTimeValue
                    Case dao.DataTypeEnum.dbMemo
                        .Fields(FieldIndex).Value = StringValue
                    Case dao.DataTypeEnum.dbLongBinary
                    Case dao.DataTypeEnum.dbBigInt
                        .Fields(FieldIndex).Value = Int64Value
                End Select
                .Update()
            End With

            '--- Write to GridDataTable/dataset
            If NoPrimaryFieldAndOneRowFlag Then
                Dim DR As DataRow
                DR = GridDataTable.Rows(0)
                If DR Is Nothing Then Return
                DR.BeginEdit()
                Select Case FieldType
                    Case dao.DataTypeEnum.dbBoolean : DR.Item(FieldName) = BooleanValue
                    Case dao.DataTypeEnum.dbInteger : DR.Item(FieldName) = Int32Value
                    Case dao.DataTypeEnum.dbLong : DR.Item(FieldName) = Int32Value
                    Case dao.DataTypeEnum.dbText : DR.Item(FieldName) = StringValue
                    Case dao.DataTypeEnum.dbSingle : DR.Item(FieldName) = SingleValue
                    Case dao.DataTypeEnum.dbDouble : DR.Item(FieldName) = DoubleValue
                    Case dao.DataTypeEnum.dbDate : DR.Item(FieldName) = DateTimeValue
                    Case dao.DataTypeEnum.dbMemo : DR.Item(FieldName) = StringValue
                    Case dao.DataTypeEnum.dbLongBinary
                    Case dao.DataTypeEnum.dbBigInt : DR.Item(FieldName) = Int64Value
                End Select
                DR.EndEdit()
            Else
                Dim MyId As Int32
                ' Other cases find the grid row by its MyID value, which is unique within the
                ' current load.
                MyId = XtraGridGetCellValueIntegerFromFirstSelectedRow(GridControl1, FIELDNAME_MY_ID)
                Select Case FieldType
                    Case dao.DataTypeEnum.dbBoolean : clsDataTable.CellPutByUniqueId_Boolean(GridDataTable, MyId, FieldName, BooleanValue, 0)
                    Case dao.DataTypeEnum.dbInteger : clsDataTable.CellPutByUniqueId_Integer(GridDataTable, MyId, FieldName, Int32Value, 0)
                    Case dao.DataTypeEnum.dbLong : clsDataTable.CellPutByUniqueId_Integer(GridDataTable, MyId, FieldName, Int32Value, 0)
                    Case dao.DataTypeEnum.dbText : clsDataTable.CellPutByUniqueId_String(GridDataTable, MyId, FieldName, StringValue, 0)
                    Case dao.DataTypeEnum.dbSingle : clsDataTable.CellPutByUniqueId_Single(GridDataTable, MyId, FieldName, SingleValue, 0)
                    Case dao.DataTypeEnum.dbDouble : clsDataTable.CellPutByUniqueId_Double(GridDataTable, MyId, FieldName, DoubleValue, 0)
                    Case dao.DataTypeEnum.dbDate : clsDataTable.CellPutByUniqueId_Date(GridDataTable, MyId, FieldName, DateTimeValue, 0)
                    Case dao.DataTypeEnum.dbMemo : clsDataTable.CellPutByUniqueId_String(GridDataTable, MyId, FieldName, StringValue, 0)
                    Case dao.DataTypeEnum.dbLongBinary
                    Case dao.DataTypeEnum.dbBigInt : clsDataTable.CellPutByUniqueId_Int64(GridDataTable, MyId, FieldName, Int64Value, 0)
                End Select
            End If

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Renames the current table, clears the grid and reopens the database. PreviousTableName is
    ''' set to the new name first, so PromptForTable finds it in the refreshed list and loads it
    ''' without asking. If reopening fails the form closes.
    ''' </summary>
    Private Sub MeTableRename()
        Dim Cancelled As Boolean
        Dim DatabaseOpened As Boolean
        Dim NewTableName As String
        Dim TempStr As String

        Try
            TempStr = CurrentTableName
            NewTableName = CurrentTableName
            EditTextOwner(Me, "Rename Table", "Enter new name for " & CurrentTableName, NewTableName, -1, Cancelled, EditTextX.EnumEditTextIconIndex.REPLACE, "", 4174)
            If Not Cancelled Then Return
            ' An unchanged name, compared case-sensitively, leaves the table as it is.
            If CurrentTableName.Equals(NewTableName) Then Return
            DatabaseTableRename(dbs, CurrentTableName, NewTableName)
            CurrentTableName = String.Empty
            PreviousTableName = NewTableName
            UpdateAfterTableNameChange()
            XtraGridClearAll(GridControl1)

            MdbDatabaseClose(dbs)
            FormCaption = "MDB Viewer - " & FilenameFromPathname(DatabasePathname)
            Text = FormCaption
            dbs = MdbDatabaseOpen(DatabasePathname, DatabaseOpened)
            If DatabaseOpened Then
                Me.Close()
            Else
                PromptForTable()
            End If

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    Private Sub mnuTableRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableRename.Click
        MeTableRename()
    End Sub
    Private Sub mnuRowAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRowAdd.Click
        MeRowAdd()
    End Sub
    ''' <summary>
    ''' Appends a record to the current table with a placeholder value in every field but the
    ''' primary field: False, 0, the literal text "dbText" or "dbMemo", or the current date and
    ''' time. It then reloads the grid and selects the new row by the table's last auto-increment
    ''' value.
    ''' </summary>
    Private Sub MeRowAdd()
        Dim BadFlag As Boolean
        Dim FieldCount As Int32
        Dim FieldNameArray() As String
        Dim FieldNameReturned As String
        Dim FieldNameSupplied As String
        Dim J As Integer
        Dim PreviousRowId As Int32
        Dim R As Recordset
        Dim MaxField As Int32
        Dim FieldTypeString As String

        Try
            FieldNameArray = DatabaseGetFieldList(dbs, CurrentTableName, 0)
            ' The field list is one-based, so FieldCount is its length minus 1; the loop below
            ' walks the recordset's zero-based fields 0 to FieldCount - 1.
            FieldCount = FieldNameArray.Length - 1
            If FieldCount <= 0 Then Return
            FieldNameSupplied = TablePrimaryFieldGetName(dbs, CurrentTableName, 1)
            ' A table without a primary field gets no new row, because the new row could not be
            ' found again to select it.
            If FieldNameSupplied.Length <= 0 Then Return
            R = RecordsetOpenTable(dbs, CurrentTableName, BadFlag, 0)
            If BadFlag Then Return
            With R
                .AddNew()
                MaxField = FieldCount - 1
                For J = 0 To MaxField
                    FieldNameReturned = .Fields(J).Name
                    ' The primary field is left unset so the database supplies its value.
                    If FieldNameReturned = FieldNameSupplied Then

                    Else
                        FieldTypeString = .Fields(J).Type
                        Select Case Val(FieldTypeString)
                            Case dao.DataTypeEnum.dbBoolean : RsUpdate_Boolean(R, FieldNameReturned, False)
                            ' dbBigInt fields are filled through the Int32 helper with 0 as well.
                            Case dao.DataTypeEnum.dbInteger, dao.DataTypeEnum.dbLong, dao.DataTypeEnum.dbBigInt : RsUpdate_Int32(R, FieldNameReturned, 0)
                            Case dao.DataTypeEnum.dbText : RsUpdate_Text(R, FieldNameReturned, "dbText")
                            Case dao.DataTypeEnum.dbMemo : RsUpdate_Text(R, FieldNameReturned, "dbMemo")
                            Case dao.DataTypeEnum.dbSingle : RsUpdate_Single(R, FieldNameReturned, 0)
                            Case dao.DataTypeEnum.dbDouble : RsUpdate_Double(R, FieldNameReturned, 0)
                            Case dao.DataTypeEnum.dbDate : RsUpdate_Date(R, FieldNameReturned, Now, 0)
                            Case dao.DataTypeEnum.dbLongBinary
                        End Select
                    End If
                Next
                .Update()
            End With
            RecordsetClose(R)
            LoadData()
            PreviousRowId = DbLastAutoIncrementValue(dbs, CurrentTableName, FieldNameSupplied)
            XtraGridSelectByFieldAndValue(GridControl1, FieldNameSupplied, PreviousRowId, 1)

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the grid context menu only when a data cell was clicked: it is cancelled when the grid
    ''' refuses the click, nothing is selected, no column was hit (-1) or the hidden MyID column (0)
    ''' was hit. The clicked column is kept for the edit command, which is enabled only for a single
    ''' selected row.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim Flag As Boolean
        Dim GridFocusedRowHandle As Int32
        If Not XtraGridDoubleClickOkay(GridControl1) Then
            e.Cancel = True
        ElseIf XtraGridNothingIsSelected(GridControl1) Then
            e.Cancel = True
        Else
            XtraGridGetClickedUponCell(GridControl1, GridFocusedRowHandle, ClickedUponColumnHandle)
            If ClickedUponColumnHandle = -1 Then
                e.Cancel = True
            ElseIf ClickedUponColumnHandle = 0 Then
                e.Cancel = True
            Else
                Flag = XtraGridSelectedCount(GridControl1) = 1
                mnuPopupEditCell.Enabled = Flag
                If Flag Then
                    mnuPopupEditCell.Text = "Edit - " & XtraGridGetColumnCaptionByColumnHandle(GridControl1, ClickedUponColumnHandle)
                Else
                    mnuPopupEditCell.Text = "Edit cell"
                End If
            End If
        End If
    End Sub

#Region "Event Handlers"
    Private Sub mnuPopupEditCell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupEditCell.Click
        ' Grid column handles are one past recordset field indexes because of the MyID column, so
        ' column handle 3 edits field 2.
        MeCellEdit(ClickedUponColumnHandle - 1)
    End Sub
    ''' <summary>
    ''' Enables the per-table commands only when a table is current, and the table and database
    ''' commands only when the database has at least one table, then refreshes the view menu state.
    ''' </summary>
    Private Sub UpdateAfterTableNameChange()
        Dim TempFlag As Boolean
        Try
            TempFlag = CurrentTableName.Length > 0
            mnuSqlBackupViewerForTable.Enabled = TempFlag
            mnuXmllBackupViewerForTable.Enabled = TempFlag
            mnuTableDescribe.Enabled = TempFlag
            mnuTableDrop.Enabled = TempFlag
            mnuTableRename.Enabled = TempFlag
            mnuRow.Enabled = TempFlag
            mnuColumn.Enabled = TempFlag

            TempFlag = NTableName > 0
            mnuTable.Enabled = TempFlag
            mnuTableSelectSql.Enabled = TempFlag
            mnuDatabaseDescribe.Enabled = TempFlag
            mnuSqlBackupViewerForDatabase.Enabled = TempFlag

            UpdateAfterViewChange()

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the menu item of the active view; Refresh is disabled while the card view is showing.
    ''' </summary>
    Private Sub UpdateAfterViewChange()
        Dim TempFlag As Boolean

        TempFlag = XtraGridIsCardView(GridControl1)
        mnuGridGridView.Checked = Not TempFlag
        mnuGridCardView.Checked = TempFlag
        mnuRefresh.Enabled = Not TempFlag
    End Sub
    Private Sub GridControl1_DefaultViewChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridControl1.DefaultViewChanged
        XtraGridGroupButtonsResize(GridControl1, cmdGridExpandAll, cmdGridCollapseAll, ToolTip1)
    End Sub
    Private Sub GridView1_GroupLevelStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.GroupLevelStyleEventArgs) Handles GridView1.GroupLevelStyle
        XtraGridGroupButtonsResize(GridControl1, cmdGridExpandAll, cmdGridCollapseAll, ToolTip1)
    End Sub
    Private Sub cmdGridExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGridExpandAll.Click
        XtraGridGroupsExpandAll(GridControl1)
    End Sub
    Private Sub cmdGridCollapseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGridCollapseAll.Click
        XtraGridGroupsCollapseAll(GridControl1)
    End Sub
    ''' <summary>
    ''' Same as the per-table backup command, but for the whole database, with the version table
    ''' option left visible.
    ''' </summary>
    Private Sub mnuSqlBackupViewerForDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSqlBackupViewerForDatabase.Click
        Dim OptionMask As Int16

        Try
            Dim Frm As New frmDatabaseBackupParameters
            Frm.ShowDialog(Me)
            If Not Frm.SuccessFlag Then Exit Sub
            OptionMask = Frm.OptionMask
            Frm = Nothing
            SqlBackupViewerForDatabase(Me, DatabasePathname, dbs, OptionMask)

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the single selected row as formatted text: each grid field name in bold blue, followed
    ''' by its value in black, one field per line, in a message box. Columns are read by handle from
    ''' 0 until a handle returns an empty field name, for at most 5001 handles.
    ''' </summary>
    Private Sub mnuRowView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRowView.Click
        Dim Buttons As MMB2
        Dim FieldName As String
        Dim Loopx As Int32
        Dim Response As MyMsgboxResponseEnum
        Dim RichTextBox1 As RichTextBox
        Dim Rtf As clsRtfWriter

        Try
            If XtraGridSelectedCount(GridControl1) <> 1 Then
                MyMsgBox2NoReturn("Please select exactly one row")
                Exit Sub
            End If
            RichTextBox1 = New RichTextBox
            RichTextBox1.Text = ""
            Rtf = New clsRtfWriter(RichTextBox1)
            With Rtf
                .FontName = "Courier New"
                For Loopx = 0 To 5000
                    FieldName = XtraGridDbFieldToFieldNameByColumnHandle(GridControl1, Loopx)
                    If FieldName.Length <= 0 Then Exit For
                    With Rtf
                        .ForeColor = Color.Blue
                        .FontSize = 9
                        .FontBold = True
                        .Append(FieldName, 0)
                        .Append(" = ", 0)

                        .ForeColor = Color.Black
                        .FontSize = 8
                        .FontBold = False
                        .AppendLine(XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FieldName), 0)
                    End With
                Next
            End With
            With RichTextBox1
                .Refresh()
                MyMsgBoxOwner(Me, 0, 0, MMB2.SPECTACLES, "View Row", "", .Rtf, "", Response, 16907, 32, 0)
                .Text = ""
            End With
            RichTextBox1 = Nothing

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try

    End Sub
    Private Sub mnuGridExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridExport.Click
        XtraGridExport2(GridControl1, Text, OutputFolder)
    End Sub
    Private Sub mnuToolsExecuteSqlFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsExecuteSqlFile.Click
        MeExecuteSqlFile()
    End Sub
    ''' <summary>
    ''' Runs a file of SQL statements against the database. Lines are read with one line of
    ''' lookahead and joined until a statement is judged complete; MySQL-style column types in
    ''' CREATE TABLE are rewritten for Access, and each statement is executed. Afterwards the
    ''' database is reopened, the table list and grid are reloaded, and the good and bad counts are
    ''' shown.
    ''' </summary>
    Private Sub MeExecuteSqlFile()
        Dim BadFileFlag As Boolean
        Dim BadFlag As Boolean
        Dim ReadonlyFlag As Boolean
        Dim GoodFlag As Boolean
        Dim ErrCount As Int32
        Dim GoodCount As Int32
        Dim Len1 As Int32
        Dim Line As String
        Dim LineCount As Int32
        Dim Loopx As Integer
        Dim MsgBoxResult1 As MsgBoxResult
        Dim MsgStr As String
        Dim MsgStr2 As String
        Dim NewLineFlag As Boolean
        Dim NRecord As Int32
        Dim LineBuffered As String
        Dim LineConcat As String
        Dim PercentFactor As Single
        Dim PseudoLineCount As Integer
        Dim LineBufferedFlag As Boolean
        Dim SqlFilePathname As String

        Try
            SqlFilePathname = RegistryReadString("InputSqlPathname", "")
            GetInputPathname("SQL File to Execute", SqlFilePathname, "", -1, GoodFlag, ReadonlyFlag, 0)
            If Not GoodFlag Then Exit Sub
            RegistryWriteString("InputSqlPathname", SqlFilePathname)
            ' Progress is measured in characters read against the file length, with each line
            ' counted as its length plus 2 for the line break.
            NRecord = CInt(FileLen(SqlFilePathname))
            Len1 = 0
            Dim IpForm As New clsInProgress
            With IpForm
                .SetCallingForm(Me)
                .FormCaption = "Execute File of SQL Statements"
                .IpMessage = "Executing SQL statements..."
                .LowerText = "Input File  =  " & FilenameFromPathname(SqlFilePathname)
                .CancelButtonVisible = False
                .ParentHourglassCursor = True
                .MakeModal = True
                .GaugeVisible = True
                .GaugeMaxValue = 100
                .BeginForm()
            End With
            PercentFactor = GetDeltaPercent(NRecord)

            LineCount = 0
            GoodCount = 0
            ErrCount = 0
            PseudoLineCount = 0
            LineConcat = String.Empty
            LineBufferedFlag = False
            LineBuffered = String.Empty
            Using StreamReader As New System.IO.StreamReader(SqlFilePathname)
                ' The loop goes on after the end of the stream while a lookahead line is still
                ' waiting to be processed.
                Do Until StreamReader.EndOfStream And Not LineBufferedFlag
                    IpForm.TryDoEvents()
                    If LineBufferedFlag Then
                        LineBufferedFlag = False
                        Line = LineBuffered
                    Else
                        Line = StreamReader.ReadLine()
                    End If
                    ' Only the first line of a CREATE TABLE statement is rewritten here; the
                    ' leading and trailing spaces and punctuation keep " int" from matching inside
                    ' longer words.
                    If Line.StartsWith("CREATE TABLE") Then
                        Line = Line.Replace("int PRIMARY KEY AUTO_INCREMENT", "AUTOINCREMENT PRIMARY KEY")
                        Line = Line.Replace(" int,", " LONG,")
                        Line = Line.Replace(" int)", " LONG)")
                        Line = Line.Replace(" int ", " LONG ")
                        Line = Line.Replace("varchar(300)", "varchar(255)")
                        Line = Line.Replace("varchar(600)", "varchar(255)")
                        Line = Line.Replace("datetime binary", "DATETIME")
                    End If
                    Len1 = Len1 + Line.Length + 2
                    LineCount = LineCount + 1
                    ' Lines are joined with CRLF, which is added at the end of each pass that does
                    ' not complete a statement; blank lines before a statement add nothing because
                    ' LineConcat is still empty then.
                    LineConcat = LineConcat & Line
                    NewLineFlag = False
                    If Line.Trim.Length > 0 Then
                        ' A statement can end only on a line whose last character is ";". The next
                        ' line is read ahead: a statement is complete at the end of the file,
                        ' before an empty line, or before a line starting with REPLACE INTO,
                        ' INSERT INTO, DROP TABLE or CREATE TABLE, ignoring case.
                        If Line.Substring(Line.Length - 1) = ";" Then
                            If Not StreamReader.EndOfStream Then
                                LineBufferedFlag = True
                                LineBuffered = StreamReader.ReadLine()
                            Else
                                LineBuffered = String.Empty
                            End If
                            If LineBuffered.Length <= 0 Then
                                NewLineFlag = True
                            Else
                                NewLineFlag = False
                                If InStr(1, LineBuffered, "REPLACE INTO", vbTextCompare) = 1 Then
                                    NewLineFlag = True
                                ElseIf InStr(1, LineBuffered, "INSERT INTO", vbTextCompare) = 1 Then
                                    NewLineFlag = True
                                ElseIf InStr(1, LineBuffered, "DROP TABLE", vbTextCompare) = 1 Then
                                    NewLineFlag = True
                                ElseIf InStr(1, LineBuffered, "CREATE TABLE", vbTextCompare) = 1 Then
                                    NewLineFlag = True
                                End If
                            End If
                            ' INSERT and REPLACE statements must also end with ");", line breaks
                            ' ignored. A ";" after anything else is treated as part of a value that
                            ' continues on the next line.
                            If NewLineFlag Then
                                If InStr(1, LineConcat, "REPLACE INTO", vbTextCompare) = 1 Then
                                    If Not LineConcat.Replace(vbCrLf, "").EndsWith(");", StringComparison.Ordinal) Then NewLineFlag = False
                                ElseIf InStr(1, LineConcat, "INSERT INTO", vbTextCompare) = 1 Then
                                    If Not LineConcat.Replace(vbCrLf, "").EndsWith(");", StringComparison.Ordinal) Then NewLineFlag = False
                                End If
                            End If
                            If NewLineFlag Then
                                Dim LineConcat2 As String
                                ' An odd number of single quotes, after each \' becomes '', means
                                ' a string literal is still open, so the ";" belongs to the text.
                                ' For example the two lines "INSERT INTO T VALUES ('x;" and "y');"
                                ' join into one statement with two quotes, which is then run.
                                LineConcat2 = LineConcat.Replace("\'", "''")
                                Dim QuoteCount As Integer
                                QuoteCount = 0
                                For Loopx = 0 To LineConcat2.Length - 1
                                    If LineConcat2(Loopx) = "'" Then QuoteCount = QuoteCount + 1
                                Next
                                If (QuoteCount \ 2 * 2) <> QuoteCount Then
                                    NewLineFlag = False
                                End If
                            End If
                        End If
                    End If
                    If NewLineFlag Then
                        ' GoodCount counts completed statements; the summary reports
                        ' PseudoLineCount instead, which counts only the statements that reached
                        ' Execute without an error being reported.
                        GoodCount += 1
                        Dim LineCleanedSql As String
                        Dim NotIdenticalFlag As Boolean
                        LineCleanedSql = MeCleanSql(LineConcat)
                        NotIdenticalFlag = LineCleanedSql <> LineConcat
                        Try
                            Dim LineCleanedSql2 As String
                            LineCleanedSql2 = LineCleanedSql.Replace("\'", "''")
                            ' When MeCleanSql changed the statement, an error from Execute is
                            ' ignored and the statement still counts as good; unchanged statements
                            ' report errors below.
                            If NotIdenticalFlag Then
                                Try
                                    dbs.Execute(LineCleanedSql2)
                                Catch ex As Exception
                                End Try
                                PseudoLineCount += 1
                            Else
                                dbs.Execute(LineCleanedSql2)
                                PseudoLineCount += 1
                            End If
                            IpForm.CounterValue = PseudoLineCount
                        Catch ex As Exception
                            Dim TempStr2 As String
                            TempStr2 = ex.Message & vbCrLf & vbCrLf & "via SqlExecute" & vbCrLf & vbCrLf & "SQL (buol) = " & BreakUpOutputLine(LineCleanedSql, 0, 12, 120, 1)
                            ExceptionMessage(ex, TempStr2)
                            ErrCount += 1
                            ' After a reported error the user chooses whether to go on with the
                            ' rest of the file; No ends the loop, but the database is still
                            ' reopened and the results shown.
                            MsgBoxResult1 = MyMsgBox2("Continue processing?", MsgBoxStyle.YesNo, "Execute file of SQL statements")
                            If MsgBoxResult1 <> vbYes Then Exit Do
                        End Try
                        LineConcat = ""
                    Else
                        If LineConcat.Length > 0 Then LineConcat = LineConcat & vbCrLf
                    End If
                    IpForm.GaugeValue = CInt(Len1 * PercentFactor)
                Loop
                StreamReader.Close()
            End Using
            IpForm.EndForm()
            IpForm = Nothing

            ' Reopening the database lets the table list below include the tables the file created
            ' or dropped.
            MdbDatabaseClose(dbs)
            dbs = MdbDatabaseOpen(DatabasePathname, BadFlag)
            If BadFlag Then Exit Sub
            TableListRefresh()
            LoadData()
            MsgStr = SqlFilePathname & vbCrLf & vbCrLf & "Good count = " & CStr(PseudoLineCount) & vbCrLf & "Bad count = " & CStr(ErrCount)
            MsgBoxResult1 = MyMsgBox2Owner(Me, MsgStr, MsgBoxStyle.OkOnly, "Results - Execute file of SQL statements")

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    Private Sub mnuToolsExecuteSqlStatement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsExecuteSqlStatement.Click
        MeExecuteSqlStatement()
    End Sub
    ''' <summary>
    ''' Lets the user run SQL statements one after another, starting from the last statement
    ''' entered, which is kept in the registry. Each statement is cleaned like file statements and
    ''' executed; CREATE TABLE and DROP TABLE also reopen the database and rebuild the table list.
    ''' The loop ends when the editor's flag is not True or a statement fails.
    ''' </summary>
    Private Sub MeExecuteSqlStatement()
        Dim BadFlag As Boolean
        Dim Cancelled As Boolean
        Dim LoopFlag As Boolean
        Dim SqlConcat As String
        Dim SqlModified As String
        Dim SqlStmt As String
        Dim TableChangedFlag As Boolean

        Try
            SqlStmt = RegistryReadString("PreviousSqlStr", "")
            LoopFlag = True
            Do While LoopFlag
                BigEditX.BigEditString("Enter SQL Statement", SqlStmt, -1, BigEditX.EnumBigEditIconIndex.WRENCH, Cancelled, 832, "")
                If Not Cancelled Then Exit Do
                RegistryWriteString("PreviousSqlStr", SqlStmt)
                Try
                    If SqlStmt.Trim.Length > 0 Then
                        SqlConcat = MeCleanSql(SqlStmt)
                        SqlModified = SqlConcat.Replace("\'", "''")
                        dbs.Execute(SqlModified)
                        TableChangedFlag = False
                        If SqlStmt.ToUpper.Contains("CREATE TABLE ") Then
                            TableChangedFlag = True
                        ElseIf SqlStmt.ToUpper.Contains("DROP TABLE ") Then
                            TableChangedFlag = True
                            ' After a DROP TABLE the grid SQL is cleared, so the LoadData and
                            ' MeRefresh below leave the grid empty instead of querying a table
                            ' that may be gone.
                            SqlStr = String.Empty
                        End If
                        If TableChangedFlag Then
                            MdbDatabaseClose(dbs)
                            dbs = MdbDatabaseOpen(DatabasePathname, BadFlag)
                            ' If reopening fails, the editor opens again without refreshing the
                            ' table list.
                            If BadFlag Then Continue Do
                            TableListRefresh()
                            LoadData()
                        End If
                        MeRefresh()
                    End If
                Catch ex As Exception
                    LoopFlag = False
                    Dim TempStr2 As String
                    TempStr2 = ex.Message & vbCrLf & vbCrLf & "via SqlExecute" & vbCrLf & vbCrLf & "SQL (buol) = " & BreakUpOutputLine(SqlStmt, 0, 12, 120, 1)
                    ExceptionMessage(ex, TempStr2)
                End Try
            Loop

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the table names from the database into TableNameArray and the combo, using each
    ''' array index as the item id. It selects the remembered table, or VersionTable when that is
    ''' missing, with the change handler held off, then calls ComboTableUpdate once to load whatever
    ''' ended up selected.
    ''' </summary>
    Private Sub TableListRefresh()
        Dim Flag As Boolean
        Dim Loopx As Integer

        Try
            TableNameArray = DatabaseGetTableList(dbs)
            NTableName = TableNameArray.Length - 1
            ComboTableIpFlag = True
            ComboBoxClear(ComboTable)
            For Loopx = 1 To NTableName
                ComboBoxAddItem(ComboTable, NameToDisplay(TableNameArray(Loopx)), Loopx)
            Next
            ComboBoxAutosize(ComboTable)
            ' Items are matched by display name, so the stored table name is passed through
            ' NameToDisplay first.
            ComboBoxSetListIndexByItem(ComboTable, NameToDisplay(PreviousTableName), Flag, 2)
            If ComboTable.SelectedIndex < 0 Then ComboBoxSetListIndexByItem(ComboTable,
                                                                             NameToDisplay(DEFAULT_TABLE_NAME))
            ComboTableIpFlag = False
            ComboTableUpdate()

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    Private Sub mnuDatabaseProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabaseProperties.Click
        FileProperties(DatabasePathname)
    End Sub
    ''' <summary>
    ''' Toggles the span setting on the grid at once; the value is also applied on the next LoadData
    ''' and saved on close.
    ''' </summary>
    Private Sub mnuGridSpanAvailableWidth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridSpanAvailableWidth.Click
        GridSpanAvailableWidthFlag = Not GridSpanAvailableWidthFlag
        UpdateMenuCheckboxes()
        XtraGridSpanAvailableWidthPut(GridControl1, GridSpanAvailableWidthFlag)
    End Sub
    Private Sub mnuGridWordwrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridWordwrap.Click
        GridWordWrapFlag = Not GridWordWrapFlag
        UpdateMenuCheckboxes()
        XtraGridLineWrapEnabledPut(GridControl1, GridWordWrapFlag)
    End Sub
    Private Sub UpdateMenuCheckboxes()
        mnuGridSpanAvailableWidth.Checked = GridSpanAvailableWidthFlag
        mnuGridWordwrap.Checked = GridWordWrapFlag
    End Sub
    Private Sub mnuGridBestFitAllColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridBestFitAllColumns.Click
        XtraGridApplyBestFitAllColumns(GridControl1)
    End Sub
    Private Sub mnuXmllBackupViewerForTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuXmllBackupViewerForTable.Click
        XmlBackupViewerForTable(Me, dbs, CurrentTableName)
    End Sub
    Private Sub ComboTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboTable.SelectedIndexChanged
        If Not ComboTableIpFlag Then ComboTableUpdate()
    End Sub
    ''' <summary>
    ''' Loads the table chosen in the combo: it sets the current and remembered table, builds a
    ''' SELECT of the whole table and reloads with option 1 so focus stays on the combo. Nothing
    ''' happens during first activation. With no item selected the table name is cleared, but the
    ''' grid keeps its rows.
    ''' </summary>
    Private Sub ComboTableUpdate()
        Dim Id As Int32
        Dim TableName As String

        If ActivateIpFlag Then Exit Sub
        Try
            Id = ComboBoxGetSelectedItemId(ComboTable)
            If Id <= 0 Then
                CurrentTableName = String.Empty
            Else
                TableName = TableNameArray(Id)
                CurrentTableName = TableName
                PreviousTableName = TableName
                UpdateAfterTableNameChange()
                SqlStr = "SELECT * FROM [" & CurrentTableName & "]"
                LoadData(1)
                SetFocusTo(ComboTable)
                Text = FormCaption & " - " & CurrentTableName
            End If

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    Private Sub mnuGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGrid.Click
        UpdateAfterViewChange()
    End Sub
    ''' <summary>
    ''' Display name for a table in the combo: the camel-case split with every "Table" removed, so
    ''' "VersionTable" would show as "Version" if the split gives "Version Table".
    ''' </summary>
    Private Shared Function NameToDisplay(ByVal PassedTableName As String) As String
        Return ConvertFromCamelCase(PassedTableName).Replace("Table", "").Trim
    End Function
    Private Sub mnuGridFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridFontSize.Click
        XtraGridFontsizeSelect(Me, GridControl1)
    End Sub
    ''' <summary>
    ''' Creates a new database at a pathname the user chooses, closes the handle returned by the
    ''' create call and opens the file through MeDatabaseOpen. When the create call sets
    ''' Overwritten, the method stops without opening anything.
    ''' </summary>
    Private Sub mnuNewDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewDatabase.Click
        Dim db As dao.Database
        Dim NewPathname As String
        Dim Overwritten As Boolean
        Dim TempStr As String
        Dim Ok As Boolean
        Try
            NewPathname = ""
            TempStr = "Microsoft Access Databases (*.*mdb)|*.*mdb"
            GetOutputPathname("New Databse", NewPathname, TempStr, 1, Ok, 0)
            If Not Ok Then Exit Sub
            db = MdbDatabaseCreate(NewPathname, Overwritten, "")
            If Overwritten Then Exit Sub
            MdbDatabaseClose(db)
            MeDatabaseOpen(NewPathname)
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the form to another database file: it resets the table state and grid, opens the
    ''' file and, on success, asks for a table, adds the file to the history and records it under
    ''' the caller's registry name. If the file cannot be opened the form closes. The caller must
    ''' close the previous database first.
    ''' </summary>
    Private Sub MeDatabaseOpen(ByVal NewPathname As String)
        Dim ErrFlag As Boolean
        Try
            DatabasePathname = NewPathname
            CurrentTableName = String.Empty
            UpdateAfterTableNameChange()
            XtraGridClearAll(GridControl1)
            FormCaption = "MDB Viewer - " & FilenameFromPathname(DatabasePathname)
            Text = FormCaption
            dbs = MdbDatabaseOpen(DatabasePathname, ErrFlag)
            If ErrFlag Then
                Close()
            Else
                PromptForTable()
                UpdateFileHistory(DatabasePathname)
                RegistryWriteString(RegDatabasePathname, DatabasePathname)
            End If
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the pathname to the recent-file list and rebuilds the history menu items.
    ''' </summary>
    Private Sub UpdateFileHistory(ByVal PassedPathname As String)
        Try
            With FileHistory
                .Add(PassedPathname, "", "")
                .UpdateMenu(mnuFileHistory, mnuDashFileHistory, 0)
            End With
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the database behind a clicked history menu item. A file that no longer exists is
    ''' reported and the current database stays open; otherwise the current one is closed before
    ''' switching.
    ''' </summary>
    Private Sub mnuFileHistoryClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim ErrFlag As Boolean
        Dim FileHistoryPathname As String
        Dim Index As Integer
        Dim TempStr As String
        Try
            Index = HistoryMenuIndex(eventSender)
            If Index <= 0 Then Exit Sub
            If Index > 0 Then
                FileHistoryPathname = FileHistory(Index)
                If Not ExistFile(FileHistoryPathname) Then
                    TempStr = "Database file does not exist." & vbCrLf & vbCrLf & FileHistoryPathname
                    MsgBox(TempStr)
                    Exit Sub
                End If
                MdbDatabaseClose(dbs)
                MeDatabaseOpen(FileHistoryPathname)
            End If
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites a MySQL-style statement for Access: DROP TABLE IF EXISTS becomes DROP TABLE, and in
    ''' a CREATE TABLE statement upper-case MySQL type names followed by "," or ")" become DAO type
    ''' names. The type replacements are case-sensitive, although the CREATE TABLE check ignores
    ''' case.
    ''' </summary>
    Private Shared Function MeCleanSql(ByVal ConcatStr As String) As String
        Dim NewStr As String
        Dim _TypeString As String
        Dim I As Integer
        Dim J As Integer
        NewStr = ConcatStr.Replace("DROP TABLE IF EXISTS", "DROP TABLE")
        Try
            If InStr(1, NewStr, "CREATE TABLE", vbTextCompare) > 0 Then
                ' The longer auto-increment phrase must be replaced before "INT PRIMARY KEY",
                ' which would otherwise strip it first.
                NewStr = NewStr.Replace("INT PRIMARY KEY AUTO_INCREMENT", "AUTOINCREMENT PRIMARY KEY")
                NewStr = NewStr.Replace("INT PRIMARY KEY", "INT")
                Dim MySqlStr As String
                Dim DaoStr As String
                MySqlStr = String.Empty
                DaoStr = String.Empty
                For I = 1 To 8
                    Select Case I
                        Case 1 : MySqlStr = "TINYINT" : DaoStr = "LOGICAL"
                        Case 2 : MySqlStr = "SMALLINT" : DaoStr = "SHORT"
                        Case 3 : MySqlStr = "INT" : DaoStr = "LONG"
                        Case 4 : MySqlStr = "VARCHAR(255)" : DaoStr = "VARCHAR"
                        Case 5 : MySqlStr = "FLOAT" : DaoStr = "SINGLE"
                        Case 6 : MySqlStr = "LONGBLOB" : DaoStr = "LONGBINARY"
                        Case 7 : MySqlStr = "BIGINT" : DaoStr = "LONG"
                        Case 8 : MySqlStr = "INT UNSIGNED" : DaoStr = "LONG"
                    End Select
                    For J = 1 To 2
                        If J = 1 Then _TypeString = "," Else _TypeString = ")"
                        ' The leading space keeps " INT," from matching inside " TINYINT," or "
                        ' SMALLINT,". For example "(Id INT PRIMARY KEY AUTO_INCREMENT, Name
                        ' VARCHAR(255), Flag TINYINT)" becomes "(Id AUTOINCREMENT PRIMARY KEY,
                        ' Name VARCHAR, Flag LOGICAL)".
                        NewStr = NewStr.Replace(" " & MySqlStr & _TypeString, " " & DaoStr & _TypeString)
                    Next
                Next
            End If

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
        Return NewStr
    End Function

    ''' <summary>
    ''' Exports the current table as CSV to a file named after the table in OutputFolder, passing a
    ''' one-element column index array with zero entries and no extra fields.
    ''' </summary>
    Private Sub mnuTableExportCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableExportCsv.Click
        Dim Ciarray() As Int32
        Dim Ciarray_Nentry As Int32

        Dim OutputPathname As String = FolderAndFilename(OutputFolder, CurrentTableName & ".csv")
        Dim SuppressDeliminatorOnTextFields As Boolean = Nothing
        ReDim Ciarray(0)
        Ciarray_Nentry = 0
        Dim IncludeExtraFields As Boolean = False
        TableExportWrapper(dbs, CurrentTableName, DatabaseExportImport.TableExportTypeEnum.CSV, OutputPathname, SuppressDeliminatorOnTextFields,
            Ciarray, Ciarray_Nentry, IncludeExtraFields)

    End Sub

    ''' <summary>
    ''' Same as the CSV export but in TSV format, with an empty output pathname passed to
    ''' TableExportWrapper.
    ''' </summary>
    Private Sub mnuTableExportTsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableExportTsv.Click
        Dim Ciarray() As Int32
        Dim Ciarray_Nentry As Int32

        Dim OutputPathname As String = ""
        Dim SuppressDeliminatorOnTextFields As Boolean = Nothing
        ReDim Ciarray(0)
        Ciarray_Nentry = 0
        Dim IncludeExtraFields As Boolean = False
        TableExportWrapper(dbs, CurrentTableName, DatabaseExportImport.TableExportTypeEnum.TSV, OutputPathname, SuppressDeliminatorOnTextFields,
            Ciarray, Ciarray_Nentry, IncludeExtraFields)
    End Sub

    ''' <summary>
    ''' Imports a CSV or TSV file chosen by the user into the database, then reloads the grid from
    ''' the current SQL; the table list is not refreshed here.
    ''' </summary>
    Private Sub mnuTableImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableImport.Click

        Dim ReadonlyFlag As Boolean
        Dim InputPathname As String = ""
        Dim SelectPathnameFlag As Boolean = Nothing


        Try
            Dim Sel As String = "CSV and TSV Files (*.csv;*.tsv)|*.csv;*.tsv"
            GetInputPathname("CSV or TSV File", InputPathname, Sel, 1, SelectPathnameFlag, ReadonlyFlag, 0)
            If Not SelectPathnameFlag Then Return

            Dim BypassFlag As Boolean
            TableImport(dbs, InputPathname, BypassFlag)
            LoadData()
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try

    End Sub

    Private Sub mnuTableClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableClear.Click
        MeTableClear()
    End Sub
    ''' <summary>
    ''' Deletes every row of the current table after confirmation, keeping the table itself, then
    ''' reloads the grid.
    ''' </summary>
    Private Sub MeTableClear()
        Dim Result As MsgBoxResult

        Try
            Dim TempStr As String = CurrentTableName & vbCrLf & vbCrLf & "Clear this table?"
            Result = MyMsgBox2Owner(Me, TempStr, vbYesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Clear Table",
                                    MMB2.NONE, 514, 0, 0, "", "", "")
            If Not Result = MsgBoxResult.Yes Then Exit Sub
            TableClearContents(dbs, CurrentTableName)
            LoadData()
        Catch ex As Exception
            ExceptionMessage(ex)
        End Try
    End Sub

#End Region

End Class
End Namespace
