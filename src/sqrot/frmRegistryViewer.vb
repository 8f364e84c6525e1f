' Lists the name/value pairs in this application's current-user registry section in a grid, and
' lets the user add, edit, delete, copy, export or bulk-clear them. Me_Load builds the registry
' path, the toolbar and the grid columns. LoadData then reads the section entry by entry into
' GridDataTable, whose hidden ID column is what the edit, delete and copy methods use to find
' their row. Changes go to the registry through RegistryWriteString or RegistryDeleteValue, and
' then the table is either patched in place or reloaded. AfterNavigate re-enables commands after
' every load, focus, selection or row-count change, and the grid layout read in GridInit is
' written back when the form closes.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base

Namespace sqrot
Public Class frmRegistryViewer

    ''' <summary>
    ''' Each member is passed together with LocalImageList to give the form, menus and toolbar
    ''' buttons their icons, so its numeric value, from 0 for DATABASE_VIEW to 10 for REGEDIT, is
    ''' what those calls receive.
    ''' </summary>
    Private Enum LIL            '   LocalImageList
        DATABASE_VIEW
        REFRESH
        CLOSE
        RECORD_EDIT
        RECORD_DELETE
        CLEAR_ALL
        GRID_CUSTOMIZE
        EXPORT
        [NEW]
        COPY
        REGEDIT
    End Enum

    ''' <summary>
    ''' Column names shared by GridInit, LoadData and every grid lookup. The ID column holds the
    ''' 1-based position at which each row was read, and it is the unique id the grid helpers search
    ''' by.
    ''' </summary>
    Private Const FIELDNAME_HIDDEN_ID As String = "ID"
    Private Const FIELDNAME_KEY As String = "Key"
    Private Const FIELDNAME_VALUE As String = "Value"

    ''' <summary>
    ''' Win32 handle value for the current-user hive, passed to the registry enumeration and delete
    ''' helpers.
    ''' </summary>
    Private Const HKEY_CURRENT_USER As Integer = &H80000001
    ''' <summary>
    ''' Name under which the grid layout is read in GridInit and saved in Me_FormClosing.
    ''' </summary>
    Private Const GRID_SAVE As String = "RegistryViewer"

    ''' <summary>
    ''' First-time flag: it is set in Me_Load and cleared by the first Activated event, so the
    ''' initial layout pass runs once per load.
    ''' </summary>
    Private ThisFormFtt As Boolean = True
    ''' <summary>
    ''' Passed to grid customization and used as the directory of the export file; it starts empty.
    ''' </summary>
    Private OutputFolder As String = String.Empty
    ''' <summary>
    ''' Full path including the hive name, built in Me_Load. It is shown by mnuShowRegistryLocation
    ''' and written to regedit's last-key value.
    ''' </summary>
    Private RegPath As String = String.Empty

    ''' <summary>
    ''' Column definitions filled in GridInit and reused by MeGridCustomize.
    ''' </summary>
    Dim MeGridInfo As New clsGridDataInformation
    ''' <summary>
    ''' Table bound to the grid and created in GridInit. LoadData adds its rows, and the edit and
    ''' delete methods change it in place.
    ''' </summary>
    Dim GridDataTable As DataTable

    ''' <summary>
    ''' One entry per toolbar command, indexed by IM. Toolbar1_ItemClicked compares the clicked
    ''' item's Tag with these entries, and AfterNavigate passes them to TbButtonEnable. Slots 0 to 6
    ''' cover IM's six commands plus dimension.
    ''' </summary>
    Private TB(6) As Integer            'toolbar button arrays    

    ''' <summary>
    ''' Positions within TB, not image indexes; dimension is 6, matching TB's upper bound.
    ''' </summary>
    Private Enum IM     'Image index for toolbar or menu
        RECORD_NEW
        RECORD_EDIT
        RECORD_DELETE
        REFRESH
        GRID_CUSTOMIZE
        EXPORT
        dimension
    End Enum


    Private Sub Me_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If ThisFormFtt Then
            ThisFormFtt = False
            MeResize()
        End If

    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FormPropertiesSaveNew(Me, "")
    End Sub

    ''' <summary>
    ''' FormClosing fires before FormClosed, so the grid settings are saved before the form
    ''' properties.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        XtraGridRegistryWriteSettings(GridControl1, GRID_SAVE)
    End Sub

    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try

            ' Leaves Delete and Enter alone while the find panel has focus, so those keys act on
            ' the search text instead of deleting or editing rows.
            If XtraGridFindPanelHasFocus(Me, GridControl1) = True Then
                Exit Sub
            End If
            Select Case e.KeyCode
                Case Keys.Delete
                    ' Acts only when the grid is the active control; marking the key handled stops
                    ' it from being processed further.
                    If Me.ActiveControl Is GridControl1 Then
                        e.Handled = True
                        MeDelete()
                    End If

                Case Keys.Enter
                    If Me.ActiveControl Is GridControl1 Then
                        e.Handled = True
                        MeEdit()
                    End If

            End Select

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Set again here so that the first Activated event after loading performs the initial
            ' layout.
            ThisFormFtt = True
            RegPath = "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & RegistryAppName() & "\" & RegistrySection()

            FormSetIconFromImageList(Me, LocalImageList, LIL.DATABASE_VIEW, 0)

            HandlerAddCloseFormOnEscapeOrControlQ(Me)
            Me.Text = "Registry Viewer - " & RegistryAppName()
            ' The toolbar must exist before LoadData, because LoadData ends in AfterNavigate,
            ' which enables and disables toolbar buttons through TB.
            ToolbarInitialize()

            GridInit()
            LoadData()

            ' Form position and size are restored last, once the grid and toolbar exist.
            FormPropertiesRestoreNew(Me, "", 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub GridInit()

        Try

            With MeGridInfo

                ' The ID column is given width 0, while Key and Value get 100 each; the other
                ' arguments go to the helper unchanged.
                .ColumnAdd(FIELDNAME_HIDDEN_ID, 0, -1, "", 129, "")
                .ColumnAdd(FIELDNAME_KEY, 100, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_VALUE, 100, -1, "", 2, "")

            End With

            XtraGridInitGridView(GridControl1, GRID_SAVE, 67, 3)

            ' The returned table is keyed on the hidden ID column, and every later lookup by
            ' unique id depends on that.
            GridDataTable = XtraGridCreateFromGridInfo(GridControl1, MeGridInfo, Nothing, FIELDNAME_HIDDEN_ID)

            'SAVE INITIAL SORT STRING AND SET TO SORT
            XtraGridSortByColumn(GridControl1, FIELDNAME_KEY, XtraGridSort.Ascending, True)

            ' Read after the default sort is set, so a stored layout is applied over the ascending
            ' Key default.
            XtraGridRegistryReadSettings(GridControl1, GRID_SAVE, FIELDNAME_HIDDEN_ID, XtraGridSort.Ascending)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub LoadData()
        Try
            ' Rows are added between the Before and After calls. Filters are cleared so the
            ' reloaded entries are not hidden; Refresh, New and Clear All all come through here.
            XtraGridPopulateBefore(GridControl1, GridDataTable)
            XtraGridFiltersClear(GridControl1, True)


            Dim str As String = "Software\VB and VBA Program Settings\" & RegistryAppName() & "\" & RegistrySection()

            ' Shown in Regedit address-bar style, with the Computer prefix.
            txtLocation.Text = "Computer\HKEY_CURRENT_USER\" & str


            Dim Key As String = String.Empty
            Dim value As String = String.Empty

            Dim i As Integer
            Dim oRow As DataRow

            With GridDataTable

                Dim lmi_hiddenid As Integer = .Columns.IndexOf(FIELDNAME_HIDDEN_ID)
                Dim lmi_key As Integer = .Columns.IndexOf(FIELDNAME_KEY)
                Dim lmi_value As Integer = .Columns.IndexOf(FIELDNAME_VALUE)
                i = 0
                ' The index argument says which entry to read, and the loop below ends when value
                ' comes back as the text Not Found. The first read uses 0; after row n is added,
                ' the next read uses n.
                ReadRegistryGetAll(HKEY_CURRENT_USER, str, i, Key, value)

                Do While value <> "Not Found"

                    ' Incremented before the row is built, so IDs run 1, 2, 3. With three entries
                    ' the reads use indexes 0, 1, 2 and 3, and the fourth read returns Not Found.
                    ' IDs therefore stay positive, which the <= 0 checks in the edit, delete and
                    ' copy methods rely on.
                    i += 1
                    oRow = .NewRow
                    oRow(lmi_hiddenid) = i
                    oRow(lmi_key) = Key
                    oRow(lmi_value) = value
                    .Rows.Add(oRow)
                    ReadRegistryGetAll(HKEY_CURRENT_USER, str, i, Key, value)

                Loop

            End With

            XtraGridPopulateAfter(GridControl1, GridDataTable)
            AfterNavigate()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        ' Outside the Try, so the grid receives focus even when loading fails.
        SetFocusTo(GridControl1)
    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuEditValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditValue.Click
        MeEdit()
    End Sub

    Private Sub MeEdit()
        Try
            If XtraGridNothingIsSelected(GridControl1) Then Exit Sub

            ' The hidden ID locates the row in GridDataTable afterwards; zero or less means there
            ' is no usable row.
            Dim lngID As Integer = XtraGridGetUniqueIdOfFirstSelectedRow(GridControl1)
            If lngID <= 0 Then Exit Sub
            Dim str As String = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_KEY)
            Dim value As String = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_VALUE)
            Dim bolFlag As Boolean
            ' bolFlag comes back False when the dialog is cancelled; otherwise value holds the
            ' edited text.
            EditTextOwner(Me, "Edit Value", "Value of " & str & ":", value, -1, bolFlag, EnumEditTextIconIndex.PENCIL, "", 4618)
            If bolFlag = False Then Exit Sub
            ' The registry is written first. The grid cell is then patched by ID instead of
            ' calling LoadData, so the table is not rebuilt.
            RegistryWriteString(str, value)
            clsDataTable.CellPutByUniqueId_String(GridDataTable, lngID, FIELDNAME_VALUE, value, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteItem.Click
        MeDelete()
    End Sub

    Private Sub MeDelete()

        Try
            If XtraGridNothingIsSelected(GridControl1) Then Exit Sub

            Dim i As Integer
            Dim k As Integer
            Dim str As String


            Dim id() As Integer = XtraGridGetSelectedArrayUniqueId(GridControl1, FIELDNAME_HIDDEN_ID)

            i = id.Length - 1
            'Numerically index the id array - The first element will contain an irrelevant 'id'. This so the id array looks the
            'same as the indexed aray (ie starts at 1 aand runs to lngcount)

            If i <= 0 Then Exit Sub


            ' Example: one selected row gives an array of length 2 and i = 1, so the message shows
            ' that key and value. Three rows give length 4 and i = 3, so a count message is shown
            ' instead.
            If i = 1 Then   'one record selected, get the text to display in confirm message
                k = XtraGridGetUniqueIdOfFirstSelectedRow(GridControl1)
                If k <= 0 Then Exit Sub
                Dim mestr As String = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_KEY)
                Dim value As String = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_VALUE)
                str = mestr & " = " & value & vbCrLf & vbCrLf & "Delete this item?"
            Else                'more than one record selected
                str = Plural(i, "item", 513) & "selected." & vbCrLf & vbCrLf & "Delete these items?"
            End If

            If ConfirmDeleteOwner(Me, str, MMB2.DELETE_ROW, 514, "", 0, "") = False Then Exit Sub


            ' Taken before any row is removed, so the selection can then move to the row that
            ' follows the deleted ones.
            Dim lngNextID As Integer = XtraGridUniqueIdAfterDelete(GridControl1)

            For k = 1 To i
                ' The key name is read from the grid before its row is removed; its registry value
                ' is then written as an empty string.
                str = XtraGridGetCellValueStringByUniqueId(GridControl1, id(k), FIELDNAME_KEY)
                RegistryWriteString(str, "")
                clsDataTable.RowRemoveByUniqueId(GridDataTable, id(k))
            Next
            XtraGridSelectByUniqueId(GridControl1, lngNextID, 1)
            XtraGridSelectedRowMakeVisible(GridControl1)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Sub


    Private Sub MeResize()

        Try

            Dim lngMeHeight As Integer
            Dim lngMeWidth As Integer
            GetScaleWidthHeight(Me, lngMeWidth, 200, lngMeHeight, 267)

            CenterRout.ToolbarMove(Toolbar1, 8, MenuStrip1.Top + MenuStrip1.Height, -1)
            Dim lngTop As Integer = Toolbar1.Top + Toolbar1.Height

            Const BORDER As Integer = 8
            Const EACH_CONTROL_SPACING As Integer = 4

            ' The grid fills the space between the toolbar and the location box. Example: a height
            ' of 400, a toolbar bottom of 60 and a 20-pixel box give 400 - 60 - 8 - 20 - 4 = 308,
            ' and the box then sits at 60 + 308 + 4 = 372.
            Dim lngGridHeight As Integer = lngMeHeight - lngTop - (BORDER * 1) - txtLocation.Height - EACH_CONTROL_SPACING


            ' One BORDER on each side; the location box below uses the same width, so both line
            ' up.
            Dim lngGridWidth As Integer = lngMeWidth - (BORDER * 2)
            GridControl1.SetBounds(BORDER, lngTop, lngGridWidth, lngGridHeight)
            CenterRout.TextBoxMove(txtLocation, 8, lngTop + lngGridHeight + EACH_CONTROL_SPACING, lngMeWidth - (BORDER * 2))

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        MeResize()
    End Sub

    Private Sub mnuGridCustomize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridCustomize.Click
        MeGridCustomize()
    End Sub

    Private Sub MeGridCustomize()
        XtraGridCustomize(GridControl1, MeGridInfo, Me.Text, OutputFolder)
    End Sub

    Private Sub mnuClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearAll.Click
        MeClearAll()
    End Sub

    Private Sub MeClearAll()
        Try


            Dim str As String

            str = "Clear registry?" & vbCrLf & vbCrLf & "All data in this registry section will be deleted."
            ' Two confirmations are required, a Yes/No and then an OK/Cancel, each with the
            ' cancelling button as default. Any answer other than Yes followed by OK leaves the
            ' registry untouched.
            Dim response As Microsoft.VisualBasic.MsgBoxResult = MyMsgBox2(str, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Confirm Clear", MMB2.CLEAR_ALL, 514, 0, "Clear All", "Cancel", "", "")

            If response <> MsgBoxResult.Yes Then Exit Sub

            str = "ALL DATA FOR THIS REGISTRY SECTION WILL BE DELETED" & vbCrLf & vbCrLf & "Do you want to continue?"
            response = MyMsgBox2(str, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "Last Chance Warning", MMB2.CLEAR_ALL, 18, 0, 0, "", "", "")

            If response <> MsgBoxResult.Ok Then Exit Sub

            Dim lngTop As Integer = 50
            Dim sType As String = "Software\VB and VBA Program Settings\" & RegistryAppName() & "\" & RegistrySection()
            Dim key As String = String.Empty
            Dim value As String = String.Empty
            ' Names kept by Clear All; every other value in the section is deleted.
            Dim s(2) As String
            s(0) = "UserKey"
            s(1) = "Revision"
            s(2) = "AppDataFolder"
            Dim Sremove() As String = s

            ' Starts with slots 0 to 50. Slot 0 stays unused because x is incremented before each
            ' store.
            Dim Sadd(lngTop) As String

            Dim x As Integer = 0
            ReadRegistryGetAll(HKEY_CURRENT_USER, sType, x, key, value)
            Do While value <> "Not Found"
                x += 1
                ' Grows in steps of 50: the 51st key makes x = 51, which exceeds 50, so the array
                ' is resized to 0..100 with the stored names kept.
                If x > lngTop Then
                    lngTop += 50
                    ReDim Preserve Sadd(lngTop)
                End If
                Sadd(x) = key
                ' All names are gathered before any delete, so the index-based reads run over an
                ' unchanged section.
                ReadRegistryGetAll(HKEY_CURRENT_USER, sType, x, key, value)
            Loop

            'at this point Sadd() contains the values in the registry already

            'Now delete all those with keys that don't appear in the Sremove array here
            Dim i As Integer
            For i = 1 To x
                ' Searches Sremove from index 0 to its last index; -1 means the name is not one of
                ' the kept ones.
                If IndexOfValueInStringArray(Sadd(i), Sremove, 0, Sremove.Length - 1, 1) = -1 Then
                    RegistryDeleteValue(HKEY_CURRENT_USER, sType, Sadd(i))
                End If
            Next


            ' Reloads so the grid shows only what remains in the section.
            LoadData()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub GridControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridControl1.DoubleClick
        ' Edits only when the double-click helper approves it.
        If XtraGridDoubleClickOkay(GridControl1) Then MeEdit()
    End Sub

    Private Sub ToolbarInitialize()
        Try

            ' TB is passed in before any button is added. Each button then takes its TB entry, an
            ' image from LIL and a linked menu item.
            TbInit(Toolbar1, LocalImageList, TB)

            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.RECORD_NEW), LIL.NEW, "New Key/Value Pair", "New", mnuNewKeyValuePair)
            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.RECORD_EDIT), LIL.RECORD_EDIT, "Edit Value", "Edit Value", mnuEditValue)
            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.RECORD_DELETE), LIL.RECORD_DELETE, "Delete", "Delete", mnuDeleteItem)

            TbSep(Toolbar1)

            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.REFRESH), LIL.REFRESH, "Refresh  (F5)", "Refresh", mnuRefresh)

            TbSep(Toolbar1)

            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.GRID_CUSTOMIZE), LIL.GRID_CUSTOMIZE, "Grid customize", "Grid", mnuGridCustomize)
            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.EXPORT), LIL.EXPORT, "Export contents", "Export", mnuExport)

            TbMinimizeWidth(Toolbar1, False)

            MenuSetIconFromImageList(mnuClose, LocalImageList, LIL.CLOSE, 0)
            MenuSetIconFromImageList(mnuClearAll, LocalImageList, LIL.CLEAR_ALL, 0)
            MenuSetIconFromImageList(mnuOpenRegEdit, LocalImageList, LIL.REGEDIT, 0)
            'popups
            MenuSetIconFromImageList(mnuPopupEditValue, LocalImageList, LIL.RECORD_EDIT, 0)
            MenuSetIconFromImageList(mnuPopupCopyKeyAndValue, LocalImageList, LIL.COPY, 0)
            MenuSetIconFromImageList(mnuPopupCopyValue, LocalImageList, LIL.COPY, 0)
            MenuSetIconFromImageList(mnuPopupDeleteItem, LocalImageList, LIL.RECORD_DELETE, 0)

        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Toolbar1_ItemClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
        ' The static flag keeps its value between calls and blocks re-entry while a command is
        ' still running. Finally clears it even when the command throws.
        Static Busy As Boolean
        If Busy Then Exit Sub
        Busy = True

        Try
            ' The clicked item's Tag is read as a number and matched against the TB entries; a Tag
            ' that matches none of them does nothing.
            Dim setting As Double = Val(eventArgs.ClickedItem.Tag)
            Select Case setting
                Case TB(IM.RECORD_NEW) : MeNew()
                Case TB(IM.RECORD_EDIT) : MeEdit()
                Case TB(IM.RECORD_DELETE) : MeDelete()
                Case TB(IM.REFRESH) : LoadData()
                Case TB(IM.GRID_CUSTOMIZE) : MeGridCustomize()
                Case TB(IM.EXPORT) : MeExport()
            End Select
        Finally
            Busy = False
        End Try
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        LoadData()
    End Sub

    Private Sub mnuPopupEditValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupEditValue.Click
        MeEdit()
    End Sub

    Private Sub mnuPopupDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupDeleteItem.Click
        MeDelete()
    End Sub

    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click
        MeExport()
    End Sub

    Private Sub MeExport()

        ' The export file is named after the application and placed in OutputFolder.
        Dim str As String = FolderAndFilename(OutputFolder, RegistryAppName() & " registry.txt")
        RegistryExtrasExport(str)

    End Sub

    Private Sub mnuNewKeyValuePair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewKeyValuePair.Click
        MeNew()
    End Sub

    Private Sub MeNew()
        Try

            Dim str As String = ""
            Dim value As String = ""
            Dim flag As Boolean
            Const MAX_TEXT_LENGTH As Integer = 72
            ' str and value come back from the dialog, and flag tells whether it was confirmed.
            ' MAX_TEXT_LENGTH is passed to the dialog with them.
            EditTextTwoX.EditTextTwo(-1, -1, -1, "Enter New Key + Value Pair", FIELDNAME_KEY, FIELDNAME_VALUE, str, value, flag, MAX_TEXT_LENGTH)
            If flag = False Then Exit Sub       'button click was "Cancel"
            ' An empty key name is ignored.
            If str.Length <= 0 Then Exit Sub

            RegistryWriteString(str, value)

            ' Reloads instead of patching, because a new key needs a new row and ID. The new row
            ' is then found by its Key text.
            LoadData()
            XtraGridSelectByFieldAndValue(GridControl1, FIELDNAME_KEY, str, 1)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub txtLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLocation.KeyDown
        ' Ctrl+A selects the whole location text.
        If e.Control Then       'CTRL KEY
            Select Case e.KeyCode
                Case Keys.A
                    e.Handled = True
                    txtLocation.SelectAll()

            End Select
        End If
    End Sub


    Private Sub mnuPopupCopyValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupCopyValue.Click
        MeCopyValue()
    End Sub

    Private Sub mnuPopupCopyKeyAndValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupCopyKeyAndValue.Click
        MeCopyKeyAndValue()
    End Sub


    Private Sub MeCopyValue()
        Try
            If XtraGridNothingIsSelected(GridControl1) Then Exit Sub

            Dim lngID As Integer = XtraGridGetUniqueIdOfFirstSelectedRow(GridControl1)
            ' Same selection checks as MeEdit. Only the first selected row is copied, and
            ' AfterNavigate enables this item only when exactly one row is selected.
            If lngID <= 0 Then Exit Sub

            Dim str As String = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_VALUE)
            ClipboardTextSet(str, 0)
            MyMsgBox2OwnerNoReturn(Me, str, MsgBoxStyle.OkOnly, "Value copied to clipboard", MMB2.NONE, 2, 0, 0, "", "", "")

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    Private Sub MeCopyKeyAndValue()
        Try
            If XtraGridNothingIsSelected(GridControl1) Then Exit Sub

            Dim lngID As Integer = XtraGridGetUniqueIdOfFirstSelectedRow(GridControl1)
            If lngID <= 0 Then Exit Sub

            Dim key As String = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_KEY)
            Dim value As String = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_VALUE)
            ' Key and value are separated by a blank line.
            Dim str As String = key & vbCrLf & vbCrLf & value
            ClipboardTextSet(str, 0)
            MyMsgBox2OwnerNoReturn(Me, str, MsgBoxStyle.OkOnly, "Key and value copied to clipboard", MMB2.NONE, 0, 64, 0, "", "", "")

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuShowRegistryLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowRegistryLocation.Click
        ' Shows the path built in Me_Load, including the hive name.
        MyMsgBox2NoReturn(RegPath, MsgBoxStyle.OkOnly, "Registry location", MMB2.NONE, 0, 1040, 0, "", "", "")
    End Sub

    Private Sub mnuOpenRegEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenRegEdit.Click
        Try
            Dim oWS As IWshRuntimeLibrary.WshShellClass = New IWshRuntimeLibrary.WshShellClass
            ' Regedit opens at the key stored in this LastKey value, so writing RegPath before Run
            ' makes it open at this application's section.
            oWS.RegWrite("HKCU\Software\Microsoft\Windows\CurrentVersion\Applets\Regedit\Lastkey", RegPath, "REG_SZ")
            oWS.Run("regedit")
            oWS = Nothing

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub GridView1_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        AfterNavigate()
    End Sub

    Private Sub GridView1_RowCountChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridView1.RowCountChanged
        AfterNavigate()
    End Sub

    Private Sub GridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        AfterNavigate()
    End Sub

    Private Sub AfterNavigate()
        Try
            ' Delete needs at least one selected row, Edit and the copy items need exactly one,
            ' and Clear All and Export need the table to have rows.
            Dim bol As Boolean = XtraGridSelectedCount(GridControl1) > 0

            'Enable/disable delete menu and toolbar button - multiple selected records
            TbButtonEnable(Toolbar1, TB(IM.RECORD_DELETE), bol)
            mnuDeleteItem.Enabled = bol
            mnuPopupDeleteItem.Enabled = bol
            
            bol = XtraGridSelectedCount(GridControl1) = 1
            mnuPopupCopyValue.Enabled = bol
            mnuPopupCopyKeyAndValue.Enabled = bol

            'Enable/disable EditValue menu and toolbar button - single selected record
            mnuEditValue.Enabled = bol
            mnuPopupEditValue.Enabled = bol
            TbButtonEnable(Toolbar1, TB(IM.RECORD_EDIT), bol)

            ' Counts table rows rather than selected rows, so Clear All and Export stay enabled
            ' even when nothing is selected.
            bol = XtraGridDataTableRowCount(GridControl1) > 0

            mnuClearAll.Enabled = bol

            TbButtonEnable(Toolbar1, TB(IM.EXPORT), bol)
            mnuExport.Enabled = bol


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Class
End Namespace
