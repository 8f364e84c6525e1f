' Shows a text error log as a grid with one row per entry, and lets the user copy, view, delete,
' clear, export and upload entries. LoadData splits the file at LogFilePathname into entries at
' dash separator lines, takes a date and a version from each entry's first line, and gives each
' row a hidden ID that counts up in file order. Deleting and clearing change only GridDataTable
' and add to DeletedCount. The file is rewritten in the same layout only if the user agrees when
' the form closes. AfterNavigate matches toolbar and menu states to the row and selection counts,
' and runs again on every grid focus, selection or row count change.
#Region "Imports"


Imports sqrot.XtraGridCustomizeX
Imports sqrot.XtraGridExportX
Imports sqrot.XtraGridRout1X
Imports DatabaseViewFilteredX.clsGridDataInformationCollection

#End Region ' Imports

Namespace sqrot
Public Class frmExceptionFileViewer
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ''' <summary>
    ''' Set by the caller before Load, because the captions, LoadData, clearing, saving, the folder
    ''' and properties menus and the upload all read it.
    ''' </summary>
    Public LogFilePathname As String = String.Empty
    ''' <summary>
    ''' Sent along with the file name in the follow-up request after an upload.
    ''' </summary>
    Public CurrentUserId As Integer

    ''' <summary>
    ''' Hidden key column that holds each entry's 1-based position in the file; deleting reselects
    ''' rows by it, and the copy actions treat a value of zero or less as no row.
    ''' </summary>
    Private Const FIELDNAME_HIDDEN_ID As String = "ID"

    Private Const FIELDNAME_DATETIME As String = "DateTime"
    Private Const FIELDNAME_VERSION As String = "Version"
    ''' <summary>
    ''' Holds the integer parsed from an entry's text before its first dash.
    ''' </summary>
    Private Const FIELDNAME_NUMBER As String = "ErrorNumn"
    Private Const FIELDNAME_TEXT As String = "ErrorText"

    ''' <summary>
    ''' Registry value that restores the word wrap check box on load and stores it on close.
    ''' </summary>
    Private Const REG_WORDWRAP_FLAG As String = "ExceptionWordwrapFlag"

    Private Const GRID_SAVE As String = "ExceptionFileViewer"

    ''' <summary>
    ''' Used both to parse each entry header and to write it back, so loading and saving agree; the
    ''' pattern is 20 characters long with two spaces between date and time.
    ''' </summary>
    Private Const FORMAT_DATE_TIME As String = "yyyy-MM-dd  HH:mm:ss"

    ''' <summary>
    ''' Stays True until the first Activated event, which then lays out the controls once the form
    ''' has its final size.
    ''' </summary>
    Private ThisFormFtt As Boolean = True
    Private UploadIpFlag As Boolean = False

    ''' <summary>
    ''' Counts rows removed since load by delete or clear; a nonzero value makes closing ask whether
    ''' to rewrite the file.
    ''' </summary>
    Private DeletedCount As Integer = 0

    Private OutputFolder As String = ""

    ''' <summary>
    ''' Column definitions filled in GridInit; GridDataTable is built from them and bound to the
    ''' grid.
    ''' </summary>
    Private MeGridInfo As New clsGridDataInformation
    Private GridDataTable As DataTable

    ''' <summary>
    ''' Removed from each header's version text so that only the version itself is kept.
    ''' </summary>
    Private ProgramName As String = My.Application.Info.ProductName

    ' ##########################################################

#End Region ' Declarations

#Region "Activated"

    ' ##########################################################

    Private Sub Me_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' The layout runs on the first activation only; later activations do nothing here.
        If ThisFormFtt Then
            ThisFormFtt = False
            MeResize()
        End If
    End Sub

    Private Sub Me_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosing has already run by now, so any save of the log is done; only the check box
        ' state and the window properties are stored here.
        RegistryWriteBoolean(REG_WORDWRAP_FLAG, CheckBoxIsChecked(chkWordwrap))

        FormPropertiesSaveNew(Me, "")

    End Sub

    Private Sub Me_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Keys typed in the find panel are left alone, so Delete edits the search text instead
            ' of removing rows.
            If XtraGridFindPanelHasFocus(Me, GridControl1) Then
                Return
            End If

            Select Case e.KeyCode
                Case Keys.Delete

                    If XtraGridFindPanelHasFocus(Me, GridControl1) Then
                    ElseIf ActiveControl Is GridControl1 Then
                        ' Marked handled so no other handler also processes the Delete key after
                        ' the rows are removed.
                        e.Handled = True
                        MeDelete()
                    End If
            End Select

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            ' Reset so that the first Activated after this load lays the form out again.
            ThisFormFtt = True

            FormSetIconFromImageList(Me, LocalImageList, 0, 0)

            BlueOrBlackInitCheckBox(chkWordwrap, 1)

            HandlerAddCloseFormOnEscapeOrControlQ(Me)

            ' Word wrap defaults to on when no registry value exists yet.
            CheckBoxSetValue(chkWordwrap, RegistryReadBoolean(REG_WORDWRAP_FLAG, True))


            Me.Text = "Error Log - " & RegistryAppName()


            txtFilePathname.Text = "File = " & LogFilePathname

            ' The menu captions include the file name so the user sees which file these actions
            ' act on.
            mnuOpenFolder.Text = "Open folder containing " & FilenameFromPathname(LogFilePathname)

            mnuFileProperties.Text = "File Properties - " & FilenameFromPathname(LogFilePathname)

            ' Order matters: the toolbar and its TB slots must exist before LoadData calls
            ' AfterNavigate, and GridInit must create GridDataTable before LoadData fills it.
            ToolbarInitialize()

            GridInit()

            LoadData()

            ' Window position and size are restored after the data is loaded, followed by best-fit
            ' widths for the short columns.
            FormPropertiesRestoreNew(Me, "", 0)

            XtraGridApplyBestFitByFieldName(GridControl1, FIELDNAME_DATETIME)
            XtraGridApplyBestFitByFieldName(GridControl1, FIELDNAME_VERSION)
            XtraGridApplyBestFitByFieldName(GridControl1, FIELDNAME_NUMBER)

            XtraGridApplyBestFitByFieldName(GridControl1, FIELDNAME_DATETIME)
            XtraGridApplyBestFitByFieldName(GridControl1, FIELDNAME_VERSION)
            XtraGridApplyBestFitByFieldName(GridControl1, FIELDNAME_NUMBER)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ' ##########################################################

#End Region ' Activated

#Region "GridInit"

    ''' <summary>
    ''' Defines the five columns, prepares the view, creates the bound table, reads the saved layout
    ''' and then sets the sort order.
    ''' </summary>
    Private Sub GridInit()
        Try
            With MeGridInfo
                ' The ID column gets width 0 so it stays out of view while still holding the key.
                .ColumnAdd(FIELDNAME_HIDDEN_ID, 0, -1, "", 129, "")

                .ColumnAdd(FIELDNAME_DATETIME, 100, -1, FORMAT_DATE_TIME, 4, "")

                .ColumnAdd(FIELDNAME_VERSION, 100, -1, "", 1024, "")

                .ColumnAdd(FIELDNAME_NUMBER, 50, -1, "", 257, "Error #")

                .ColumnAdd(FIELDNAME_TEXT, 1000, -1, "", 1024, "")
            End With

            XtraGridInitGridView(GridControl1, GRID_SAVE, 67, 3)

            ' The returned table is the one LoadData fills and closing reads; the hidden ID field
            ' is passed as its key.
            GridDataTable = XtraGridCreateFromGridInfo(GridControl1, MeGridInfo, Nothing, FIELDNAME_HIDDEN_ID)

            XtraGridRegistryReadSettings(GridControl1, GRID_SAVE, FIELDNAME_HIDDEN_ID, XtraGridSort.Ascending)

            ' Set after the saved layout is read, so entries always open newest first.
            XtraGridSortByColumn(GridControl1, FIELDNAME_DATETIME, XtraGridSort.Descending, True)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ' ##########################################################

#End Region ' GridInit

#Region "LoadData"

    ''' <summary>
    ''' Reads the log line by line with a small state machine: the first line of an entry is its
    ''' header, the blank line after it is skipped, the rest is collected into SBText, and a
    ''' separator line turns the collected entry into a row.
    ''' </summary>
    Private Sub LoadData()

        Dim First As Boolean = True

        Dim I, IFirst As Integer
        Dim LineText As String

        ' ----------------------------------------------------------
        Dim NextHeaderWaiting As Boolean = False

        Dim DateTimeString As String
        Dim DateTimeValue As DateTime

        Dim VersionString As String = ""

        ' Fallback date for an entry with no header line, such as when two separator lines follow
        ' each other.
        DateTimeValue = Now


        ' ----------------------------------------------------------

        Dim SBText As New System.Text.StringBuilder

        Dim TextData As String
        Dim Br As DataRow
        Dim CurrentFieldIndex As Integer

        ' ----------------------------------------------------------

        Try
            ' The row adds are bracketed by the populate before and after calls on the grid.
            XtraGridPopulateBefore(GridControl1, GridDataTable)

            ' Filters are cleared so every parsed row is visible after loading.
            XtraGridFiltersClear(GridControl1, True)

            CurrentFieldIndex = 0

            ' A missing or unreadable file throws here and goes to the Catch, leaving the grid
            ' without rows.
            Using Sr As New System.IO.StreamReader(LogFilePathname)
                Do While Not Sr.EndOfStream
                    LineText = Sr.ReadLine

                    ' InStr is 1-based and returns 1 only when the line begins with the dash run;
                    ' the longer separator written on save also begins with it, so saved files
                    ' load back.
                    IFirst = InStr(LineText, "--------------------------------------")

                    If IFirst = 1 Then
                        ' Removes the final line break that AppendLine added, LF first and then
                        ' CR, so the stored text does not end with an empty line.
                        If SBText.ToString.EndsWith(vbLf) Then
                            SBText.Length -= 1
                            If SBText.ToString.EndsWith(vbCr) Then SBText.Length -= 1
                        End If

                        ' Gives IDs 1, 2, 3 in file order; this counter also tells later whether
                        ' any row was added.
                        CurrentFieldIndex += 1

                        With GridDataTable
                            Br = .NewRow
                            Br(FIELDNAME_HIDDEN_ID) = CurrentFieldIndex

                            Br(FIELDNAME_DATETIME) = DateTimeValue

                            Br(FIELDNAME_VERSION) = VersionString

                            TextData = SBText.ToString

                            ' Example: for text starting "Error 5 - Bad value", InStr finds the
                            ' dash at 9, Substring(0, 8) gives "Error 5 ", and removing "Error"
                            ' and trimming leaves "5". Without a dash the column stays empty.
                            I = InStr(TextData, "-")
                            If I > 0 Then
                                Br(FIELDNAME_NUMBER) = ValInt32(TextData.Substring(0, I - 1).Replace("Error", "").Trim)
                            End If

                            ' Collapses a line of two spaces that sits right before a line
                            ' starting with "at" into a single line break.
                            Br(FIELDNAME_TEXT) = SBText.ToString.Replace(Chr(13) & Chr(10) & "  " & Chr(13) & Chr(10) & "at", Chr(13) & Chr(10) & "at")

                            .Rows.Add(Br)
                        End With

                        ' The date and version are reset so the next entry does not take this
                        ' entry's header values.
                        DateTimeValue = Now

                        VersionString = ""
                        SBText.Length = 0
                        First = True
                    ElseIf NextHeaderWaiting AndAlso LineText.Length = 0 Then
                        NextHeaderWaiting = False
                    Else
                        ' The first line after a separator, or the first line of the file, is
                        ' taken as the entry header.
                        If First Then
                            First = False

                            ' Characters 0 to 19 hold the 20-character date and time. ParseExact
                            ' throws on any mismatch, which ends the load in the Catch and skips
                            ' the steps after the loop.
                            DateTimeString = LineText.Substring(0, 20)

                            DateTimeValue = DateTime.ParseExact(DateTimeString, FORMAT_DATE_TIME, Nothing)

                            ' Characters 20 and 21 are the two spaces written on save, so the
                            ' version starts at index 22; a header shorter than 22 characters
                            ' throws.
                            VersionString = LineText.Substring(22)

                            ' String.Replace throws on an empty old value, which is why the name
                            ' is checked before it is removed.
                            If ProgramName.Length > 0 Then VersionString = VersionString.Replace(ProgramName, "")
                            VersionString = VersionString.Trim

                            NextHeaderWaiting = True
                        Else
                            ' AppendLine ends each line with CRLF; the last one is trimmed when
                            ' the separator arrives.
                            SBText.AppendLine(LineText)
                        End If
                    End If
                Loop
            End Using

            ' The populate after call closes the bracket opened before the loop, once every row
            ' has been added.
            XtraGridPopulateAfter(GridControl1, GridDataTable)

            XtraGridApplyBestFitAllColumns(GridControl1)

            ' Sets the toolbar and menu states from the rows that were just loaded.
            AfterNavigate()

            ' Text after the last separator never becomes a row, so a file with no separator hides
            ' the grid and shows the empty label.
            GridControl1.Visible = (CurrentFieldIndex > 0)
            lblEmpty.Visible = Not (CurrentFieldIndex > 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        ' Runs outside the Try, so the grid gets focus even when loading fails.
        SetFocusTo(GridControl1)
    End Sub

    ' ##########################################################

#End Region ' LoadData

#Region "Exit"

    Private Sub mnuClose_Click(sender As System.Object, e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    ' ##########################################################

#End Region ' Exit

#Region "Delete"

    Private Sub mnuDeleteItem_Click(sender As Object, e As System.EventArgs) Handles mnuDeleteItem.Click
        MeDelete()
    End Sub

    ''' <summary>
    ''' Deletes the selected rows from GridDataTable after confirmation; the file changes only if
    ''' the user agrees when closing.
    ''' </summary>
    Private Sub MeDelete()
        Try
            Dim WhichData() As Integer

            Dim ConfirmText As String
            Dim ConfirmDate As DateTime
            Dim I, LastIndex, HiddenId As Integer

            If XtraGridNothingIsSelected(GridControl1) Then Exit Try

            ' The loop reads entries 1 through LastIndex, and LastIndex is used as the count, so
            ' slot 0 is never read as an ID.
            WhichData = XtraGridGetSelectedArrayUniqueId(GridControl1, FIELDNAME_HIDDEN_ID)

            LastIndex = WhichData.Length - 1

            ' Leaves when fewer than one ID is available.
            If LastIndex <= 0 Then Exit Try

            ' One row selected gives LastIndex 1, and the prompt shows that row's date; three rows
            ' give LastIndex 3, and the prompt shows the count.
            If LastIndex = 1 Then
                ConfirmDate = XtraGridGetCellValueDateFromFirstSelectedRow(GridControl1, FIELDNAME_DATETIME)

                ConfirmText = Format(ConfirmDate, FORMAT_DATE_TIME) & ControlChars.CrLf & ControlChars.CrLf &
                "Delete this item?"
            Else
                ConfirmText = Plural(LastIndex, "item", 513) & "selected." & ControlChars.CrLf & ControlChars.CrLf &
                "Delete these items?"
            End If

            ' Declining the confirmation leaves the table unchanged.
            If ConfirmDeleteOwner(Me, ConfirmText, MMB2.DELETE_ROW, 514, "Item", 2, "") = False Then Exit Try

            ' The row to select afterwards is worked out while the selection still exists, before
            ' any row is removed.
            HiddenId = XtraGridUniqueIdAfterDelete(GridControl1)

            ' Each removal adds one to DeletedCount, so closing will offer to rewrite the file.
            For I = 1 To LastIndex
                clsDataTable.RowRemoveByUniqueId(GridDataTable, WhichData(I))

                DeletedCount += 1
            Next I

            ' Selects the row found before the removal and scrolls it into view.
            XtraGridSelectByUniqueId(GridControl1, HiddenId, 1)
            XtraGridSelectedRowMakeVisible(GridControl1)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        SetFocusTo(GridControl1)
    End Sub

    ' ##########################################################

#End Region ' Delete

#Region "Resize"

    ''' <summary>
    ''' Places the controls top to bottom: the toolbar below the menu, the path box 4 pixels lower,
    ''' then the grid filling the rest.
    ''' </summary>
    Private Sub MeResize()
        Try
            Dim YY As Integer
            Dim GridHeight As Integer
            Dim XX As Integer
            Dim Wid, Hit As Integer

            ' Gets the client width and height into Wid and Hit.
            GetScaleWidthHeight(Me, Wid, 200, Hit, 267)

            ToolbarMove(Toolbar1, 8, MenuStrip1.Top + MenuStrip1.Height, -1)

            TextBoxMove(txtFilePathname, 8, Toolbar1.Top + Toolbar1.Height + 4, Wid)

            YY = txtFilePathname.Top + txtFilePathname.Height + 4
            ' The grid takes the height left below the path box minus an 8-pixel bottom margin;
            ' width Wid - 16 leaves 8 pixels on each side.
            GridHeight = Hit - YY - 8
            GridControl1.SetBounds(8, YY, Wid - 16, GridHeight)

            XX = Toolbar1.Left + Toolbar1.Width + 32
            ' Centers the check box on the toolbar with integer division; for example, a 40-pixel
            ' toolbar and a 17-pixel box give an offset of 11.
            YY = Toolbar1.Top + (Toolbar1.Height - chkWordwrap.Height) \ 2
            CheckBoxMove(chkWordwrap, XX, YY)

            ' The empty label is centered in the whole client area and shows only when LoadData
            ' hid the grid.
            LabelCenter(lblEmpty, Wid, Hit)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        MeResize()
    End Sub

    ' ##########################################################

#End Region ' Resize

#Region "GridCustomize"

    Private Sub mnuGridCustomize_Click(sender As Object, e As System.EventArgs) Handles mnuGridCustomize.Click
        MeGridCustomize()
    End Sub

    Private Sub MeGridCustomize()
        ' The form caption is passed as the title for the customize dialog.
        XtraGridCustomize(GridControl1, MeGridInfo, Text, OutputFolder)
    End Sub

    ' ##########################################################

#End Region ' GridCustomize

#Region "ToolbarInitialize"

    ''' <summary>
    ''' Indexes into LocalImageList; UPLOAD is set to 10, so 9 is skipped and NOTEPAD becomes 11.
    ''' </summary>
    Private Enum LIL
        DATABASE_VIEW
        CLOSE
        RECORD_DELETE
        GRID_CUSTOMIZE
        COPY

        EXPORT
        CLEAR
        PROPERTIES
        OPEN_FOLDER
        UPLOAD = 10
        NOTEPAD
    End Enum

    ''' <summary>
    ''' Slots in TB, one per toolbar button; dimension equals 6, so TB has seven slots, 0 to 6.
    ''' </summary>
    Private Enum IM As Integer
        OPEN_WITH_NOTEPAD
        COPY_TO_CLIPBOARD
        RECORD_DELETE
        CLEAR
        GRID_CUSTOMIZE
        EXPORT

        dimension
    End Enum

    ''' <summary>
    ''' Holds the values passed for each button in ToolbarInitialize; Toolbar1_ItemClicked compares
    ''' a clicked item's Tag with these.
    ''' </summary>
    Private TB(IM.dimension) As Integer

    Private Sub ToolbarInitialize()

        Try
            TbInit(Toolbar1, LocalImageList, TB)

            ' Each button is paired with a menu item whose click handler calls the same method.
            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.OPEN_WITH_NOTEPAD), LIL.NOTEPAD, "Open with Notepad", "Open with" & vbCrLf & "Notepad", mnuOpenWithNotepad)

            TbSep(Toolbar1)

            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.COPY_TO_CLIPBOARD), LIL.COPY, "Copy error to clipboard", "Copy to" & vbCrLf & "Clipboard", mnuCopyErrorToClipboard)

            TbSep(Toolbar1)

            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.RECORD_DELETE), LIL.RECORD_DELETE, "Delete selected row(s)", "Delete", mnuDeleteItem)

            TbSep(Toolbar1)

            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.CLEAR), LIL.CLEAR, "Clear error log", "Clear" & vbCrLf & "Error Log", mnuClearErrorLog)

            TbSep(Toolbar1)

            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.GRID_CUSTOMIZE), LIL.GRID_CUSTOMIZE, "Grid customize", "Grid" & vbCrLf & "Customize", mnuGridCustomize)

            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.EXPORT), LIL.EXPORT, "Grid export", "Grid" & vbCrLf & "Export", mnuExport)

            ' Called once, after every button has been added.
            TbMinimizeWidth(Toolbar1, False)

            ' --------

            MenuSetIconFromImageList(mnuUploadToEllavanNet, LocalImageList, LIL.UPLOAD, 0)

            MenuSetIconFromImageList(mnuOpenFolder, LocalImageList, LIL.OPEN_FOLDER, 0)
            MenuSetIconFromImageList(mnuFileProperties, LocalImageList, LIL.PROPERTIES, 0)

            MenuSetIconFromImageList(mnuClose, LocalImageList, LIL.CLOSE, 0)

            MenuSetIconFromImageList(mnuOpenWithNotepad2, LocalImageList, LIL.NOTEPAD, 0)

            MenuSetIconFromImageList(mnuPopupCopyValue, LocalImageList, LIL.COPY, 0)
            MenuSetIconFromImageList(mnuPopupDeleteItem, LocalImageList, LIL.RECORD_DELETE, 0)


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ' ##########################################################

#End Region ' ToolbarInitialize

#Region "Toolbar1_ItemClicked"

    ''' <summary>
    ''' Sends a toolbar click to the action whose TB slot matches the clicked item's Tag.
    ''' </summary>
    Private Sub Toolbar1_ItemClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
        ' Static keeps the value between calls, so a click that comes in while an action is still
        ' running is ignored.
        Static InToolbar As Boolean

        Dim ButtonNumber As Double

        ' -------------------------------

        If InToolbar Then Return

        InToolbar = True
        ' Val turns the Tag into a number; a Tag that matches no TB slot selects no action.
        ButtonNumber = Val(eventArgs.ClickedItem.Tag)

        If ButtonNumber = TB(IM.OPEN_WITH_NOTEPAD) Then
            MeOpenWithNotepad()

        ElseIf ButtonNumber = TB(IM.COPY_TO_CLIPBOARD) Then
            MeCopy()


        ElseIf ButtonNumber = TB(IM.RECORD_DELETE) Then
            MeDelete()

        ElseIf ButtonNumber = TB(IM.CLEAR) Then
            MeClear()

        ElseIf ButtonNumber = TB(IM.GRID_CUSTOMIZE) Then
            MeGridCustomize()

        ElseIf ButtonNumber = TB(IM.EXPORT) Then
            MeExport()

        End If

        InToolbar = False
    End Sub

    ' ##########################################################

#End Region ' Toolbar1_ItemClicked

#Region "Popup"

    Private Sub mnuPopupDeleteItem_Click(sender As Object, e As System.EventArgs) Handles mnuPopupDeleteItem.Click
        MeDelete()
    End Sub

    Private Sub mnuPopupCopyValue_Click(sender As Object, e As System.EventArgs) Handles mnuPopupCopyValue.Click
        MeCopy()
    End Sub

    ''' <summary>
    ''' Copies the first selected entry to the clipboard as date, two spaces, version, a blank line
    ''' and the text, which is the same layout as a header in the file.
    ''' </summary>
    Private Sub MeCopy()
        Try
            Dim FocusUniqueId As Integer
            Dim DateTime As DateTime
            Dim TextData, VersionString As String

            If XtraGridNothingIsSelected(GridControl1) Then Exit Try

            FocusUniqueId = XtraGridGetUniqueIdOfFirstSelectedRow(GridControl1)

            ' IDs start at 1, so a value of zero or less means there is no real row.
            If FocusUniqueId <= 0 Then Exit Try

            DateTime = XtraGridGetCellValueDateFromFirstSelectedRow(GridControl1, FIELDNAME_DATETIME)
            VersionString = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_VERSION)
            TextData = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_TEXT)

            TextData = Format(DateTime, FORMAT_DATE_TIME) & "  " & VersionString & vbCrLf & vbCrLf & TextData

            ClipboardTextSet(TextData, 0)

            ' Shows the copied text so the user can see what was placed on the clipboard.
            MyMsgBox2OwnerNoReturn(Me, TextData, MsgBoxStyle.OkOnly, "Copied to clipboard", MMB2.NONE, 0, 0, 0, "", "", "")

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ' ##########################################################

#End Region ' Popup

#Region "Me_FormClosing"
    ''' <summary>
    ''' Saves the grid layout, then asks whether to write back the log when rows were removed.
    ''' </summary>
    Private Sub Me_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Runs before the prompt, so the layout is stored even when the close is cancelled.
            XtraGridRegistryWriteSettings(GridControl1, GRID_SAVE)

            If DeletedCount > 0 Then
                Dim ErrText As String

                Dim Er As MsgBoxResult
                Dim SB As New System.Text.StringBuilder
                Dim DateTime As DateTime
                Dim VersionString, TextData As String
                Dim WriteFlag As Boolean
                ' --------------------------------------

                ErrText = Plural(DeletedCount, "item", 513) & "deleted." & ControlChars.CrLf & ControlChars.CrLf &
                "Save changes to error log?"

                ' DefaultButton3 makes Cancel the default answer.
                Er = MyMsgBox2(ErrText, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, "Confirm Save Changes", MMB2.NONE, 512, 0, 0, "", "", "")

                Select Case Er
                    Case MsgBoxResult.Cancel
                        ' Cancelling keeps the form open; DeletedCount is unchanged, so the next
                        ' close asks again.
                        e.Cancel = True
                        Return

                    Case MsgBoxResult.No
                        ' Closing without writing leaves the file with all its entries.
                        Return

                    Case MsgBoxResult.Yes
                        ' The grid is sorted by ID and its filters and groups are cleared; the
                        ' rows are then read from GridDataTable by index, where they keep file
                        ' order because rows were only appended and removed.
                        XtraGridSortByColumn(GridControl1, FIELDNAME_HIDDEN_ID, XtraGridSort.Ascending, True)

                        XtraGridFiltersClear(GridControl1, True)
                        XtraGridGroupClear(GridControl1)

                        For I As Integer = 0 To XtraGridDataTableRowCount(GridControl1) - 1
                            DateTime = clsDataTable.CellGetByRowIndex_Date(GridDataTable, I, FIELDNAME_DATETIME)

                            VersionString = clsDataTable.CellGetByRowIndex_String(GridDataTable, I, FIELDNAME_VERSION)

                            TextData = clsDataTable.CellGetByRowIndex_String(GridDataTable, I, FIELDNAME_TEXT)

                            ' Writes the layout LoadData reads: header with two spaces, a blank
                            ' line, the text with its trimmed line break restored by AppendLine,
                            ' and a separator that starts with the dash run the loader looks for.
                            SB.AppendLine(Format(DateTime, FORMAT_DATE_TIME) & "  " & VersionString)
                            SB.AppendLine()
                            SB.AppendLine(TextData)
                            SB.AppendLine("--------------------------------------------------------------------------------")
                        Next I

                        ' After a clear the table is empty, so an empty log is written.
                        FileContentsWriteString(LogFilePathname, SB.ToString, WriteFlag)
                End Select
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region

#Region "chkWordwrap_CheckedChanged"

    ''' <summary>
    ''' Turns grid line wrapping on or off while keeping the focused row in view.
    ''' </summary>
    Private Sub chkWordwrap_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkWordwrap.CheckedChanged
        Dim SelectedRowIndex, SelectedColumnIndex As Integer

        Try
            ' The position is saved before wrapping changes the row heights.
            XtraGridPositionSave(GridControl1, SelectedRowIndex, SelectedColumnIndex, -1)

            XtraGridLineWrapEnabledPut(GridControl1, CheckBoxIsChecked(chkWordwrap))

            ' The saved row is restored only when wrapping is turned off; in both cases the
            ' focused row is then scrolled into view.
            If CheckBoxIsChecked(chkWordwrap) = False Then XtraGridPositionRestore(GridControl1, SelectedRowIndex, 1)

            XtraGridFocusedRowMakeVisible(GridControl1)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ' ##########################################################

#End Region ' chkWordwrap_CheckedChanged

#Region "Export"

    Private Sub mnuExport_Click(sender As Object, e As System.EventArgs) Handles mnuExport.Click
        MeExport()
    End Sub

    Private Sub MeExport()
        XtraGridExport2(GridControl1, Text, OutputFolder)
    End Sub

    ' ##########################################################

#End Region ' Export

    Private Sub mnuCopyErrorToClipboard_Click(sender As Object, e As System.EventArgs) Handles mnuCopyErrorToClipboard.Click
        MeCopy()
    End Sub

#Region "AfterNavigate"

    ''' <summary>
    ''' Delete needs at least one selected row, copy needs exactly one, and clear, export, the Edit
    ''' menu and upload need at least one row in the table.
    ''' </summary>
    Private Sub AfterNavigate()
        Dim EnableButtons As Boolean
        Dim SelectedCount As Integer

        Try

            mnuUploadToEllavanNet.Enabled = XtraGridDataTableRowCount(GridControl1) > 0

            SelectedCount = XtraGridSelectedCount(GridControl1)

            EnableButtons = SelectedCount > 0

            TbButtonEnable(Toolbar1, TB(IM.RECORD_DELETE), EnableButtons)
            mnuDeleteItem.Enabled = EnableButtons
            mnuPopupDeleteItem.Enabled = EnableButtons


            ' Copy reads only the first selected row, so it is enabled only for a single
            ' selection.
            EnableButtons = (SelectedCount = 1)

            TbButtonEnable(Toolbar1, TB(IM.COPY_TO_CLIPBOARD), EnableButtons)
            mnuCopyErrorToClipboard.Enabled = EnableButtons
            mnuPopupCopyValue.Enabled = EnableButtons

            EnableButtons = XtraGridDataTableRowCount(GridControl1) > 0

            TbButtonEnable(Toolbar1, TB(IM.CLEAR), EnableButtons)
            mnuClearErrorLog.Enabled = EnableButtons

            TbButtonEnable(Toolbar1, TB(IM.EXPORT), EnableButtons)
            mnuExport.Enabled = EnableButtons

            mnuEdit.Enabled = EnableButtons

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ' ##########################################################

#End Region ' AfterNavigate

#Region "Clear"

    ''' <summary>
    ''' Clears every row from the table after confirmation; the file is emptied only if the user
    ''' agrees when closing.
    ''' </summary>
    Private Sub MeClear()
        Try
            Dim ConfirmText As String
            Dim Er As MsgBoxResult

            ' --------------------------------------

            ConfirmText = "Clear error log?" & ControlChars.CrLf & ControlChars.CrLf &
            "File = " & LogFilePathname & _
            ControlChars.CrLf & "Size = " & FileLen(LogFilePathname) & " bytes"

            ' The size shown is the file's size on disk, which still includes rows deleted but not
            ' yet saved.
            Er = MyMsgBox2Owner(Me, ConfirmText, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Confirm Clear", MMB2.NONE, 512, 0, 0, "Clear Log", "Cancel", "")

            If Er <> MsgBoxResult.Yes Then
                Exit Try
            End If

            ' Adds every remaining row; for example, 5 rows left after 2 deletes raise
            ' DeletedCount to 7.
            DeletedCount += XtraGridDataTableRowCount(GridControl1)

            GridDataTable.Clear()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ' ##########################################################

#End Region ' Clear

#Region "AfterNavigate Events"

    ''' <summary>
    ''' Each of these grid events reruns AfterNavigate so the button states follow the focus, row
    ''' count and selection.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        AfterNavigate()
    End Sub

    Private Sub GridView1_RowCountChanged(sender As Object, e As System.EventArgs) Handles GridView1.RowCountChanged
        AfterNavigate()
    End Sub

    Private Sub GridView1_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        AfterNavigate()
    End Sub

    ' ##########################################################

#End Region ' AfterNavigate Events

    Private Sub mnuClearErrorLog_Click(sender As Object, e As System.EventArgs) Handles mnuClearErrorLog.Click
        MeClear()
    End Sub

    Private Sub mnuFileProperties_Click(sender As Object, e As System.EventArgs) Handles mnuFileProperties.Click
        FileProperties(LogFilePathname)
    End Sub

#Region "GridControl1_DoubleClick"

    ''' <summary>
    ''' Shows the double-clicked entry in a message dialog, using the same text layout as copying.
    ''' </summary>
    Private Sub GridControl1_DoubleClick(sender As Object, e As System.EventArgs) Handles GridControl1.DoubleClick
        Try
            Dim FocusUniqueId As Integer
            Dim DateTime As DateTime
            Dim TextData, VersionString As String

            ' --------------------------------------

            If XtraGridDoubleClickOkay(GridControl1) = False Then Exit Try

            FocusUniqueId = XtraGridGetUniqueIdOfFirstSelectedRow(GridControl1)

            If FocusUniqueId <= 0 Then Exit Try

            DateTime = XtraGridGetCellValueDateFromFirstSelectedRow(GridControl1, FIELDNAME_DATETIME)
            VersionString = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_VERSION)
            TextData = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_TEXT)

            TextData = Format(DateTime, FORMAT_DATE_TIME) & "  " & VersionString & vbCrLf & vbCrLf & TextData

            MyMsgBox2NoReturn(TextData, MsgBoxStyle.Exclamation, "Simulated Unexpected Error - " & ProgramName, MMB2.NONE, 2057, 16, 0, "", "", "")


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ' ##########################################################

#End Region ' GridControl1_DoubleClick

    Private Sub mnuOpenFolder_Click(sender As Object, e As System.EventArgs) Handles mnuOpenFolder.Click
        Try
            ' Opens the folder only if it exists; otherwise FolderNotFound handles the missing
            ' folder and the method returns.
            Dim FolderName As String = FolderFromPathname(LogFilePathname, 0)

            If FolderNotFound("", FolderName, "Folder", 2, "") Then Exit Sub

            ShellOpenFolderWithExplorer(FolderName, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

#Region "GridView1_CustomDrawCell"

    ''' <summary>
    ''' Draws the text column black on white whatever appearance the rest of the row has.
    ''' </summary>
    Private Sub GridView1_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles GridView1.CustomDrawCell
        Try
            If e.Column.FieldName = FIELDNAME_TEXT Then
                e.Appearance.BackColor = Color.White
                e.Appearance.ForeColor = Color.Black
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ' ##########################################################

#End Region ' GridView1_CustomDrawCell

    ''' <summary>
    ''' Uploads the log file after a connection check and a confirmation, then asks the server for a
    ''' result and shows it.
    ''' </summary>
    Private Sub UploadToEllavanNet()
        Dim UploadComplete As Boolean
        Dim HasTimedOut As Boolean

        ' Set for the whole upload and cleared at the end.
        UploadIpFlag = True

        Try
            Dim Ret, Filename As String

            Dim ConfirmText, ResultText, UploadUrl As String

            Dim Er As MsgBoxResult
            Dim Icon As Short

            ' --------------------------------------

            If GotInternetConnection("Upload error log to uploads.example", True) = False Then
                Exit Try
            End If

            Filename = FilenameFromPathname(LogFilePathname)

            ConfirmText = "Upload error log to uploads.example ?"

            Er = MyMsgBox2(ConfirmText, CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, MsgBoxStyle), "Confirm Upload", MMB2.NONE, 8704, 0, 0, "", "", "")

            If Er <> MsgBoxResult.Yes Then
                Exit Try
            End If

            ' The form is disabled during the upload; it is enabled again after the Try, so early
            ' exits and exceptions also restore it.
            Me.Enabled = False

            HttpUploadAndWait(Me, "Upload error log to uploads.example",
                 "https://www.uploads.example/helpdb/helpdbupload.php",
                 LogFilePathname,
                 "", UploadComplete, 5)

            If UploadComplete = False Then
                Exit Try
            End If

            ' The follow-up request tells the server which upload to process, using the user ID
            ' and the file name.
            UploadUrl = "https://www.uploads.example/helpdb/after_errorlog_upload.php?UserId=" & CurrentUserId & "&Filename=" & Filename

            ResultText = GetUrlContentsText(UploadUrl, HasTimedOut, 0, 100, "", "").Trim

            Icon = 8192

            ' The result counts as success only if the request did not time out and the reply
            ' contains "SUCCESS".
            If HasTimedOut Or ResultText.Contains("SUCCESS") = False Then
                Ret = "Failure"
            Else
                Ret = "Success"

                ResultText &= ControlChars.CrLf & ControlChars.CrLf & "Please send Sam an email about this upload" & ControlChars.CrLf & _
                     "mailto:support@uploads.example"

                Icon = 8224
            End If

            MyMsgBox2NoReturn(ResultText, MsgBoxStyle.OkOnly, "Upload Error Log - " & Ret, MMB2.ME, Icon, 0, 0, "", "", "")

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Me.Enabled = True

        UploadIpFlag = False
    End Sub


    Private Sub mnuUploadToEllavanNet_Click(sender As Object, e As System.EventArgs) Handles mnuUploadToEllavanNet.Click
        UploadToEllavanNet()
    End Sub

    Private Sub mnuOpenWithNotepad_Click(sender As Object, e As System.EventArgs) Handles mnuOpenWithNotepad.Click
        MeOpenWithNotepad()
    End Sub

    Private Sub mnuOpenWithNotepad2_Click(sender As Object, e As System.EventArgs) Handles mnuOpenWithNotepad2.Click
        MeOpenWithNotepad()
    End Sub

    ''' <summary>
    ''' Builds the same text as copying for the first selected entry and opens it in Notepad.
    ''' </summary>
    Private Sub MeOpenWithNotepad()
        Try
            Dim FocusUniqueId As Integer
            Dim DateTime As DateTime
            Dim TextData, VersionString As String

            If XtraGridNothingIsSelected(GridControl1) Then Exit Try

            FocusUniqueId = XtraGridGetUniqueIdOfFirstSelectedRow(GridControl1)

            If FocusUniqueId <= 0 Then Exit Try

            DateTime = XtraGridGetCellValueDateFromFirstSelectedRow(GridControl1, FIELDNAME_DATETIME)
            VersionString = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_VERSION)
            TextData = XtraGridGetCellValueStringFromFirstSelectedRow(GridControl1, FIELDNAME_TEXT)

            TextData = Format(DateTime, FORMAT_DATE_TIME) & "  " & VersionString & vbCrLf & vbCrLf & TextData

            OpenWithNotepad(TextData)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Class
End Namespace
