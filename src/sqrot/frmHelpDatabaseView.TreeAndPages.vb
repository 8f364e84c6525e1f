Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Namespace sqrot
''' <summary>
''' The help viewer's code: the topics of the help database in TreeView1 (and, for administrators,
''' its images), the chosen one in WebBrowser1. Pages link to each other through UNIQUEID_LINK
''' addresses and show images through IMAGE_LINK ones; both are read from the database. An
''' administrator edits a page's HTML or an image in the desktop's own program; the change is read
''' back when this window is activated again.
''' </summary>
Partial Friend Class frmHelpDatabaseView

    ''' <summary>
    ''' The values 0, 1 and 2 index the ORDER BY array in TreeLoad and the sort menu array in
    ''' mnuSortBy_Click, so their order must match both. The value is stored in the registry as an
    ''' integer.
    ''' </summary>
    Private Enum EnumAdminSort
        Title
        Id
        XML_lastmodified
    End Enum

    ''' <summary>
    ''' A page visited: a topic and its title, or (UniqueId = HISTORY_SEARCHSTR) the results of a
    ''' search for Text.
    ''' </summary>
    Private Structure HistoryRecord
        ''' <summary>
        ''' Either a row's id with its title, or HISTORY_SEARCHSTR with the search text, which
        ''' HistoryGo runs again through SearchShow.
        ''' </summary>
        Dim UniqueId As Integer
        Dim Text As String
    End Structure

    ''' <summary>
    ''' One page of HelpList: its title as shown in the tree, and its id.
    ''' </summary>
    Private Structure NameAndIdRecord
        Dim Name As String
        Dim Id As Integer
    End Structure

    ''' <summary>
    ''' Both uploads post to this address: one item with "uid=" and its id as form data, or the
    ''' whole database file with none.
    ''' </summary>
    Private Const HELP_UPLOAD_URL As String = "https://www.uploads.example/helpdb/helpdbupload.php"
    ''' <summary>
    ''' File extension and MIME subtype of each DataType value (HELP_DATATYPE_*).
    ''' </summary>
    Private Shared ReadOnly DataTypeExtension As String() = {"", ".html", ".jpg", ".gif", ".png", ".bmp", ".ico"}
    ''' <summary>
    ''' Indexed in parallel with DataTypeExtension by the DataType field; for example, index 2 gives
    ''' ".jpg" and "jpeg". Index 0 is empty in both.
    ''' </summary>
    Private Shared ReadOnly DataTypeMime As String() = {"", "html", "jpeg", "gif", "png", "bmp", "x-icon"}
    ''' <summary>
    ''' The file an item was handed out in for editing, and its time then.
    ''' </summary>
    Private EditPathname As String = ""
    ''' <summary>
    ''' Me_Activated compares the file's write time with this value, so only a save made after the
    ''' file was handed out is read back.
    ''' </summary>
    Private EditFileTime As Date

    ''' <summary>
    ''' The item shown, or HISTORY_SEARCHSTR while a search page is shown.
    ''' </summary>
    Friend ReadOnly Property CurrentUniqueId As Integer
        Get
            Return NavUniqueId
        End Get
    End Property

#Region "Form"

    Private Sub Me_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            ' Window placement, splitter position, zoom, sort, tree font and the view-source mode
            ' are all read back from the registry, where Me_FormClosing stores them.
            FormPropertiesRestoreNew(Me, Me.Name)
            panelResizeRL.Left = RegistryReadInt32(REG_RESIZE_PANEL_LEFT, panelResizeRL.Left)
            ZoomPercent = RegistryReadInt32(REG_BROWSER_ZOOM_PERCENT, 100)
            AdminTreeviewSort = CType(RegistryReadInt32(REG_ADMIN_SORT, EnumAdminSort.Title), EnumAdminSort)
            TreeView1.Font = RegistryReadFont(REG_TREEVIEW_FONT, TreeView1.Font)
            mnuViewSource.Checked = RegistryReadBoolean(REG_VIEW_HTML_SOURCE, False)
            ' The image list is set before TreeLoad, because NodeMark gives each node an image
            ' index into it.
            TreeView1.ImageList = TreeViewImageList
            ' The nodes' colour and image carry the marks (NodeMark), so the tree draws itself.
            TreeView1.DrawMode = TreeViewDrawMode.Normal
            TreeView1.ContextMenuStrip = ContextMenuStrip1
            WebBrowser1.ContextMenuStrip = ContextMenuStrip1
            ' The zoom is applied only when it differs from 100 percent.
            If ZoomPercent <> 100 Then WebBrowserZoomPercent(WebBrowser1, ZoomPercent)
            MaxNHistory = 50
            ' The history is a fixed array of MaxNHistory entries; HistoryAdd shifts it when it is
            ' full.
            HistoryList = New HistoryRecord(MaxNHistory - 1) {}
            ToolbarInitialize()
            ' AdminVisible runs before TreeLoad and ShowItem so that the administrator's panel is
            ' sized in before the page is first shown.
            AdminVisible()
            TreeLoad()
            ' TreeLoad must come first: it sets MinId and builds the nodes that ShowItem selects.
            ' InitialUniqueId wins when it is 0 or more, otherwise the last item viewed; if that
            ' row is gone, the first page is shown. With no pages at all, MinId stays
            ' Integer.MaxValue and nothing is shown.
            If Not ShowItem(If(InitialUniqueId >= 0, InitialUniqueId, RegistryReadInt32(REG_LAST_UNIQUE_ID, MinId))) Then ShowItem(MinId)
            ' The timer that enables the menus starts only once the history and the current item
            ' exist.
            TimerEnable.Enabled = True
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            IsClosingFlag = True
            ' Stops the timer before the settings are saved and the controls go away.
            TimerEnable.Enabled = False
            FormPropertiesSaveNew(Me, Me.Name)
            RegistryWriteInt32(REG_RESIZE_PANEL_LEFT, panelResizeRL.Left)
            RegistryWriteInt32(REG_BROWSER_ZOOM_PERCENT, ZoomPercent)
            RegistryWriteInt32(REG_ADMIN_SORT, AdminTreeviewSort)
            RegistryWriteBoolean(REG_VIEW_HTML_SOURCE, mnuViewSource.Checked)
            ' A non-positive NavUniqueId leaves the id saved before in place, so the window
            ' reopens on a real item.
            If NavUniqueId > 0 Then RegistryWriteInt32(REG_LAST_UNIQUE_ID, NavUniqueId)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' An item still open in another program is no longer read back.
    ''' </summary>
    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the recordset ends the read-back; a file still open in the other program is not
        ' stored after this.
        If EditHtmlRecordset IsNot Nothing Then EditHtmlRecordset.Close()
        EditHtmlRecordset = Nothing
    End Sub

    ''' <summary>
    ''' Reads back the item handed out for editing when its file has changed.
    ''' </summary>
    Private Sub Me_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated, Me.GotFocus
        Try
            ' Runs on every activation, but does nothing unless an item is out for editing and its
            ' file still exists.
            If EditHtmlRecordset Is Nothing OrElse Not ExistFile(EditPathname) Then Exit Sub
            ' An unchanged write time means there is nothing to read; this keeps each activation
            ' from rewriting the row.
            If File.GetLastWriteTime(EditPathname) = EditFileTime Then Exit Sub
            ' The new time is kept before the row is written, so the same save is read back only
            ' once.
            EditFileTime = File.GetLastWriteTime(EditPathname)
            EditHtmlRecordset.Edit()
            ' The DataType is kept from the row. RowStore also marks the row changed and, for an
            ' image, decodes it to get its size, so a file that is not a valid image throws here
            ' and ends up in the Catch.
            RowStore(EditHtmlRecordset, File.ReadAllBytes(EditPathname), RsGet_Int32OrZero(EditHtmlRecordset, HELP_DATABASE_DATATYPE))
            EditHtmlRecordset.Update()
            ' Rebuilds the tree, so the node turns red, and shows the new content.
            ItemChanged(RsGet_Int32OrNegOne(EditHtmlRecordset, HELP_DATABASE_UNIQUE_ID))
        Catch ex As Exception
            ExceptionMessage(ex, EditPathname)
        End Try
    End Sub

    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' The first true case wins. Escape closes the window with or without Ctrl; without Ctrl
        ' every other key leaves before Handled is set.
        Select Case True
            Case e.KeyCode = Keys.Escape : Me.Close()
            Case Not e.Control : Exit Sub
            Case e.KeyCode = Keys.Oemplus OrElse e.KeyCode = Keys.Add : mnuZoomIn.PerformClick()
            Case e.KeyCode = Keys.OemMinus OrElse e.KeyCode = Keys.Subtract : mnuZoomOut.PerformClick()
            Case e.KeyCode = Keys.D0 OrElse e.KeyCode = Keys.NumPad0 : mnuZoom100.PerformClick()
            Case Else : Exit Sub
        End Select
        ' Reached only for keys that were acted on.
        e.Handled = True
    End Sub

    Private Sub Me_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        MeResize()
    End Sub

    ''' <summary>
    ''' Toolbar under the menu; below it the tree, the splitter panelResizeRL and the page (under
    ''' the administrator's buttons).
    ''' </summary>
    Private Sub MeResize()
        Try
            ' Skipped while minimized, when the client area has no size to lay out in.
            If Me.WindowState = FormWindowState.Minimized Then Exit Sub
            Toolbar1.Location = New Point(0, MainMenu1.Bottom)
            ' The height is kept at 20 pixels or more, even in a very short window.
            Dim Top As Integer = Toolbar1.Bottom, Height As Integer = Math.Max(Me.ClientSize.Height - Toolbar1.Bottom, 20)
            ' Keeps the splitter between 50 pixels and 100 pixels short of the right edge. For
            ' example, with a width of 600, a Left of 580 becomes 500 and a Left of 10 becomes 50.
            ' In a window narrower than 150, the result is 50.
            panelResizeRL.Left = Math.Max(Math.Min(panelResizeRL.Left, Me.ClientSize.Width - 100), 50)
            TreeView1.SetBounds(0, Top, panelResizeRL.Left, Height)
            panelResizeRL.SetBounds(panelResizeRL.Left, Top, panelResizeRL.Width, Height)
            panelAdmin.Location = New Point(panelResizeRL.Right, Top)
            ' The administrator's panel takes its height from the top of the page area only while
            ' it is visible.
            If panelAdmin.Visible Then Top += panelAdmin.Height : Height -= panelAdmin.Height
            WebBrowser1.SetBounds(panelResizeRL.Right, Top, Math.Max(Me.ClientSize.Width - panelResizeRL.Right, 20), Math.Max(Height, 20))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub panelResizeRL_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles panelResizeRL.MouseDown
        ' The press position is kept in the panel's own coordinates.
        panelResizeStartRLX = e.X
    End Sub

    Private Sub panelResizeRL_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles panelResizeRL.MouseMove
        If e.Button <> MouseButtons.Left Then Exit Sub
        ' e.X is measured from the panel, which moves with Left, so adding the difference keeps
        ' the splitter under the mouse. For example, pressed at X = 3 and dragged to X = 10, Left
        ' grows by 7.
        panelResizeRL.Left += e.X - panelResizeStartRLX
        MeResize()
    End Sub

    Private Sub ToolbarInitialize()
        Try
            ' TB is filled with the buttons' ids; positions 0 to 7 must match the Menus array in
            ' Toolbar1_ItemClicked.
            TbInit(Toolbar1, LocalImageList, TB)
            TbAddWithMenu(Toolbar1, TB(0), 1, "Back (F1)", mnuBack)
            TbAddWithMenu(Toolbar1, TB(1), 2, "Forward (F2)", mnuForward)
            TbSep(Toolbar1)
            TbAddWithMenu(Toolbar1, TB(2), 3, "Print", mnuPrint)
            TbAddWithMenu(Toolbar1, TB(3), 13, "Zoom in", mnuZoomIn)
            TbAddWithMenu(Toolbar1, TB(4), 12, "Zoom out", mnuZoomOut)
            TbAddWithMenu(Toolbar1, TB(5), 33, "Zoom 100%", mnuZoom100)
            TbAddWithMenu(Toolbar1, TB(6), 34, "Find in all pages", mnuFindInAllPages)
            TbSep(Toolbar1)
            TbAddWithMenu(Toolbar1, TB(7), 14, "Close", mnuClose)
            TbMinimizeWidth(Toolbar1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Toolbar1_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
        ' Separators and any item without an integer Tag are ignored.
        If Not TypeOf e.ClickedItem.Tag Is Integer Then Exit Sub
        Dim Menus As ToolStripMenuItem() = {mnuBack, mnuForward, mnuPrint, mnuZoomIn, mnuZoomOut, mnuZoom100, mnuFindInAllPages, mnuClose}
        ' The position of the clicked button's id in TB picks the menu at the same position in
        ' Menus.
        Dim I As Integer = Array.IndexOf(TB, CInt(e.ClickedItem.Tag))
        If I >= 0 AndAlso I < Menus.Length Then Menus(I).PerformClick()
    End Sub

    ''' <summary>
    ''' Keeps Back, Forward and the items for one kind of item (page or image) enabled as they apply.
    ''' </summary>
    Private Sub TimerEnable_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerEnable.Tick
        Try
            ' Back is enabled when the pointer is past the first entry, Forward when it is before
            ' the last.
            mnuBack.Enabled = HistoryPtr > 0
            mnuForward.Enabled = HistoryPtr < NHistory - 1
            TbButtonEnable(Toolbar1, TB(0), mnuBack.Enabled)
            TbButtonEnable(Toolbar1, TB(1), mnuForward.Enabled)
            ' Image commands follow CurItemIsImageFlag and page commands the opposite; a search
            ' page clears the flag, so it counts as a page here.
            For Each Item As ToolStripItem In {mnuAdminReplaceImage, mnuPopupReplaceImage, mnuImageProperties, mnuPopupImageProperties, mnuAdminImageData,
                                               mnuAdminImageToFile, mnuPopupImageSaveAs, mnuImageView, mnuPopupImageView, mnuAdminRunPaint, mnuPopupRunPaint}
                Item.Enabled = CurItemIsImageFlag
            Next
            For Each Item As ToolStripItem In {mnuAdminEditHtml, mnuPopupEditHtml, mnuViewSource, mnuPopupViewSource, mnuHtmlSourceForValidator, mnuPopupHtmlSourceForValidator}
                Item.Enabled = Not CurItemIsImageFlag
            Next
            cmdAdminEditHtml.Enabled = Not CurItemIsImageFlag
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The administrator's menus, buttons and images show only while edits are allowed.
    ''' </summary>
    Private Sub AdminVisible()
        ' Every administrator menu item, popup item and button follows AllowEditFlag.
        For Each Item As ToolStripItem In {mnuAdmin, ToolsToolStripMenuItem, mnuHtmlSourceForValidator, mnuDashBeforeSort, mnuSortByTitle, mnuSortByID, mnuSortByLastModified,
                                           mnuPopupEditHtml, mnuPopupReplaceImage, mnuPopupEditTitle, mnuPopupToggleDone, mnuPopupUploadOneRecord, ToolStripMenuItemOne,
                                           mnuPopupHtmlSourceForValidator, mnuPopupRunPaint}
            Item.Visible = AllowEditFlag
        Next
        ' No web service deletes a single item.
        mnuDeleteUniqueIdOnWeb.Visible = False
        ' The check marks show which of the three sorts is in use.
        mnuSortByTitle.Checked = AdminTreeviewSort = EnumAdminSort.Title
        mnuSortByID.Checked = AdminTreeviewSort = EnumAdminSort.Id
        mnuSortByLastModified.Checked = AdminTreeviewSort = EnumAdminSort.XML_lastmodified
        panelAdmin.Visible = AllowEditFlag
        TreeView1.LabelEdit = AllowEditFlag
        ' Showing or hiding panelAdmin changes the page's bounds, so the layout is done again.
        MeResize()
    End Sub

#End Region

#Region "Database"

    ''' <summary>
    ''' The row UniqueId, current in a recordset of the whole table; Nothing when there is none.
    ''' </summary>
    Private Function RowOpen(ByVal UniqueId As Integer) As dao.Recordset
        ' A dynaset of the whole table is opened so that the caller can Edit or Delete the found
        ' row; the caller must close it.
        Dim Rs As dao.Recordset = dbs.OpenRecordset(TABLE_HELP_DATA, dao.RecordsetTypeEnum.dbOpenDynaset)
        If RecordsetLocateByFieldAndInt32(Rs, HELP_DATABASE_UNIQUE_ID, UniqueId, 0) Then Return Rs
        Rs.Close()
        Return Nothing
    End Function

    Private Function RowsAll(ByVal OrderBy As String) As dao.Recordset
        ' OrderBy goes straight into the SQL; callers pass field names, optionally with " DESC".
        Return dbs.OpenRecordset("SELECT * FROM " & TABLE_HELP_DATA & " ORDER BY " & OrderBy, dao.RecordsetTypeEnum.dbOpenDynaset)
    End Function

    Private Function InProgram(ByVal Rs As dao.Recordset) As Boolean
        ' Rows of other programs share the table; the tree, search and counts skip them with this
        ' check.
        Return RsGet_Int32OrZero(Rs, HELP_DATABASE_PROGRAM_ID) = HelpDatabase.ProgramId
    End Function

    Private Function RowIsImage(ByVal Rs As dao.Recordset) As Boolean
        ' Every DataType other than HTML counts as an image, including 0.
        Return RsGet_Int32OrZero(Rs, HELP_DATABASE_DATATYPE) <> HELP_DATATYPE_HTML
    End Function

    Private Function RowText(ByVal Rs As dao.Recordset) As String
        ' The blob is read as UTF-8, and trailing NUL characters are cut off.
        Return Encoding.UTF8.GetString(RsGet_ByteArrayLongBinary(Rs, HELP_DATABASE_DATABLOB)).TrimEnd(ChrW(0))
    End Function

    ''' <summary>
    ''' Stores Blob as the data of the row in Edit or AddNew, with its kind and (for an image) its
    ''' size, and marks the row changed since the last upload.
    ''' </summary>
    Private Sub RowStore(ByVal Rs As dao.Recordset, ByVal Blob As Byte(), ByVal DataType As Integer)
        RsUpdate_ByteArrayLongBinary(Rs, HELP_DATABASE_DATABLOB, Blob, Blob.Length)
        RsUpdate_Int32(Rs, HELP_DATABASE_DATATYPE, DataType)
        ' The modification time and the changed mark are set on every store. The mark shows the
        ' node red until an upload clears it in DirtyClear.
        RsUpdate_Date(Rs, HELP_DATABASE_MOD_DATE_TIME, Now)
        RsUpdate_Int32(Rs, HELP_DATABASE_PC_DIRTY_FLAG, 1)
        ' Pages stop here; only images get a size.
        If DataType = HELP_DATATYPE_HTML Then Exit Sub
        ' Decoding the blob throws on data that is not an image, which aborts before the caller's
        ' Update. The width and height are used later by mnuAdminImageData and mnuImageProperties.
        Using Img As Image = Image.FromStream(New MemoryStream(Blob))
            RsUpdate_Int32(Rs, HELP_DATABASE_IMAGE_WIDTH, Img.Width)
            RsUpdate_Int32(Rs, HELP_DATABASE_IMAGE_HEIGHT, Img.Height)
        End Using
    End Sub

    ''' <summary>
    ''' A new row with the next free UniqueId, in AddNew until the caller's Update.
    ''' </summary>
    Private Function RowNew(ByVal Title As String) As dao.Recordset
        Dim Rs As dao.Recordset = dbs.OpenRecordset(TABLE_HELP_DATA, dao.RecordsetTypeEnum.dbOpenDynaset)
        ' MaxId is the largest id TreeLoad saw across all rows, including other programs' rows and
        ' hidden images, so MaxId + 1 is unused among them. Callers read NextUniqueId after Update
        ' to show the new item.
        MaxId += 1
        NextUniqueId = MaxId
        Rs.AddNew()
        RsUpdate_Int32(Rs, HELP_DATABASE_UNIQUE_ID, NextUniqueId)
        RsUpdate_Text(Rs, HELP_DATABASE_TITLE, Title)
        RsUpdate_Int32(Rs, HELP_DATABASE_PROGRAM_ID, HelpDatabase.ProgramId)
        ' A new item starts out not done.
        RsUpdate_Boolean(Rs, HELP_DATABASE_DONE_FLAG, False)
        Return Rs
    End Function

    ''' <summary>
    ''' Clears the changed mark of the row UniqueId, or of every row for -1.
    ''' </summary>
    Private Sub DirtyClear(ByVal UniqueId As Integer)
        ' Walks every row; for -1, each marked row is cleared, and rows already clear are not
        ' written.
        Dim Rs As dao.Recordset = RowsAll(HELP_DATABASE_UNIQUE_ID)
        Do While Not Rs.EOF
            If (UniqueId = -1 OrElse RsGet_Int32OrNegOne(Rs, HELP_DATABASE_UNIQUE_ID) = UniqueId) AndAlso RsGet_Int32OrZero(Rs, HELP_DATABASE_PC_DIRTY_FLAG) <> 0 Then
                Rs.Edit()
                RsUpdate_Int32(Rs, HELP_DATABASE_PC_DIRTY_FLAG, 0)
                Rs.Update()
            End If
            Rs.MoveNext()
        Loop
        Rs.Close()
    End Sub

#End Region

#Region "Tree"

    ''' <summary>
    ''' The pages under KEY_ROOT_HTML and, for administrators, the images under KEY_ROOT_IMAGE, in
    ''' the order AdminTreeviewSort. Also sets HelpList, MinId (the first page) and MaxId.
    ''' </summary>
    Private Sub TreeLoad()
        Try
            TreeView1.BeginUpdate()
            TreeView1.Nodes.Clear()
            ' The pages' root always exists. The images' root exists only for administrators;
            ' otherwise it is Nothing, and the loop never adds images then.
            Dim RootHtml As TreeNode = TreeView1.Nodes.Add(KEY_ROOT_HTML, "Help Topics", TVIL_BOOK_OPEN, TVIL_BOOK_OPEN)
            Dim RootImage As TreeNode = If(AllowEditFlag, TreeView1.Nodes.Add(KEY_ROOT_IMAGE, "Images", TVIL_BOOK_CLOSED, TVIL_BOOK_CLOSED), Nothing)
            ' The sort picks one of three ORDER BY clauses by index: title, id, or last modified
            ' with the newest first.
            Dim Rs As dao.Recordset = RowsAll({HELP_DATABASE_TITLE, HELP_DATABASE_UNIQUE_ID, HELP_DATABASE_MOD_DATE_TIME & " DESC"}(AdminTreeviewSort))
            ' HelpList is sized from the recordset's count; NHelpList counts the pages actually
            ' stored.
            HelpList = New NameAndIdRecord(Rs.RecordCount) {}
            NHelpList = 0
            ' MinId starts at Integer.MaxValue so the first page lowers it; with no pages it stays
            ' there, and ShowItem(MinId) finds nothing.
            MinId = Integer.MaxValue
            MaxId = 0
            Do While Not Rs.EOF
                Dim Id As Integer = RsGet_Int32OrNegOne(Rs, HELP_DATABASE_UNIQUE_ID)
                ' MaxId is taken before the filter, so RowNew's next id also stays clear of rows
                ' the tree does not show.
                MaxId = Math.Max(MaxId, Id)
                ' Only this program's rows are listed, and images only for administrators.
                If InProgram(Rs) AndAlso (AllowEditFlag OrElse Not RowIsImage(Rs)) Then
                    ' The key KEY_CHILD & Id is what TreeSelect finds with Nodes.Find. The title
                    ' is the node's text.
                    Dim Node As TreeNode = If(RowIsImage(Rs), RootImage, RootHtml).Nodes.Add(KEY_CHILD & Id, RsGet_TextOrEmpty(Rs, HELP_DATABASE_TITLE))
                    ' The id in Tag is read by AfterSelect, by the label edit handlers and by the
                    ' tree dump.
                    Node.Tag = Id
                    NodeMark(Node, Rs)
                    If Not RowIsImage(Rs) Then
                        HelpList(NHelpList) = New NameAndIdRecord With {.Name = Node.Text, .Id = Id}
                        NHelpList += 1
                        MinId = Math.Min(MinId, Id)
                    End If
                End If
                Rs.MoveNext()
            Loop
            Rs.Close()
            ' Only the pages' root is opened; the images' root stays collapsed.
            RootHtml.Expand()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        Finally
            ' EndUpdate sits in Finally so that an error while loading does not leave the tree
            ' frozen.
            TreeView1.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Red: changed since the last upload. The green check (administrators): the page is done.
    ''' </summary>
    Private Sub NodeMark(ByVal Node As TreeNode, ByVal Rs As dao.Recordset)
        ' The done check is shown only to administrators; everyone else always sees the document
        ' icon.
        Node.ImageIndex = If(AllowEditFlag AndAlso RsGet_BooleanOrFalse(Rs, HELP_DATABASE_DONE_FLAG), TVIL_GREEN_CHECK, TVIL_DOCUMENT)
        Node.SelectedImageIndex = TVIL_SELECTED
        ' Color.Empty gives the tree's default colour, so only changed rows stand out.
        Node.ForeColor = If(RsGet_Int32OrZero(Rs, HELP_DATABASE_PC_DIRTY_FLAG) <> 0, COLOR_DIRTY, Color.Empty)
    End Sub

    Private Sub TreeSelect(ByVal UniqueId As Integer)
        Dim Found As TreeNode() = TreeView1.Nodes.Find(KEY_CHILD & UniqueId, True)
        ' Selecting from code raises AfterSelect; the flag keeps it from calling ShowItem a second
        ' time, which would show the item again and add a history entry.
        SkipNodeClickFlag = True
        If Found.Length > 0 Then TreeView1.SelectedNode = Found(0)
        SkipNodeClickFlag = False
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' The roots have no Tag, so clicking one shows nothing.
        If Not SkipNodeClickFlag AndAlso e.Node.Tag IsNot Nothing Then ShowItem(CInt(e.Node.Tag))
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' A right-click selects the node, and AfterSelect then shows it, so the context menu acts
        ' on that item through NavUniqueId.
        If e.Button = MouseButtons.Right Then TreeView1.SelectedNode = e.Node
    End Sub

    Private Sub TreeView1_BeforeLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles TreeView1.BeforeLabelEdit
        ' Only items can be renamed; the roots have no Tag.
        e.CancelEdit = e.Node.Tag Is Nothing
    End Sub

    ''' <summary>
    ''' A title edited in the tree is the item's new title.
    ''' </summary>
    Private Sub TreeView1_AfterLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles TreeView1.AfterLabelEdit
        Try
            ' The label is Nothing when the edit was cancelled or left unchanged; blank titles are
            ' refused and the old text comes back.
            If e.Label Is Nothing OrElse e.Label.Trim.Length = 0 Then
                e.CancelEdit = True
                Exit Sub
            End If
            Dim Rs As dao.Recordset = RowOpen(CInt(e.Node.Tag))
            If Rs Is Nothing Then Exit Sub
            Rs.Edit()
            RsUpdate_Text(Rs, HELP_DATABASE_TITLE, e.Label.Trim)
            RsUpdate_Date(Rs, HELP_DATABASE_MOD_DATE_TIME, Now)
            ' A new title counts as a change to upload, like new content.
            RsUpdate_Int32(Rs, HELP_DATABASE_PC_DIRTY_FLAG, 1)
            Rs.Update()
            Rs.Close()
            ' The node turns red at once, without rebuilding the tree.
            e.Node.ForeColor = COLOR_DIRTY
            ' Keeps the current title for the caption, links and messages; the page's heading
            ' keeps the old title until it is shown again.
            If CInt(e.Node.Tag) = NavUniqueId Then NavHelpTitle = e.Label.Trim
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

#End Region

#Region "Pages"

    ''' <summary>
    ''' Shows the item UniqueId (page or image) and selects it in the tree; False when there is none.
    ''' </summary>
    Friend Function ShowItem(ByVal UniqueId As Integer) As Boolean
        Try
            Dim Rs As dao.Recordset = RowOpen(UniqueId)
            If Rs Is Nothing Then Return False
            ' The current item is set before the body is built; menus and commands act on
            ' NavUniqueId from here on.
            NavUniqueId = UniqueId
            NavHelpTitle = RsGet_TextOrEmpty(Rs, HELP_DATABASE_TITLE)
            CurItemIsImageFlag = RowIsImage(Rs)
            Dim Body As String
            If CurItemIsImageFlag Then
                ' An image is shown inline as a data address with its MIME subtype.
                Body = "<img src=""" & ByteArrayToHtmlImageSrc(RsGet_ByteArrayLongBinary(Rs, HELP_DATABASE_DATABLOB), DataTypeMime(RsGet_Int32OrZero(Rs, HELP_DATABASE_DATATYPE))) & """>"
            ElseIf mnuViewSource.Checked Then
                ' In source mode the HTML is encoded and shown as text, so image links are not
                ' replaced.
                Body = "<pre>" & WebUtility.HtmlEncode(RowText(Rs)) & "</pre>"
            Else
                ' Each IMAGE_LINK followed by digits becomes that image's data address; for
                ' example, IMAGE_LINK & "12" takes the data of row 12. A number with no row leaves
                ' the text as it was.
                Body = Regex.Replace(RowText(Rs), Regex.Escape(IMAGE_LINK) & "(\d+)", Function(m) ImageSource(CInt(m.Groups(1).Value), m.Value))
            End If
            ' Administrators see the id, modification time and done mark above the page unless
            ' chkHideAdminInfo is ticked.
            If AllowEditFlag AndAlso Not chkHideAdminInfo.Checked Then
                Body = "<p><small>ID " & UniqueId & " &middot; modified " & RsGet_Date(Rs, HELP_DATABASE_MOD_DATE_TIME) &
                       If(RsGet_BooleanOrFalse(Rs, HELP_DATABASE_DONE_FLAG), " &middot; done", "") & "</small></p>" & Body
            End If
            ' The recordset is closed before the page is shown, which can itself open rows again.
            Rs.Close()
            PageShow(PageHtml(NavHelpTitle, Body))
            Me.Text = HelpDatabase.FormCaption & " - " & NavHelpTitle
            ' HistoryAdd does nothing while HistoryGo is navigating, and nothing when this is the
            ' current entry again.
            HistoryAdd(UniqueId, NavHelpTitle)
            ' Selected last, with AfterSelect held back by TreeSelect.
            TreeSelect(UniqueId)
            Return True
        Catch ex As Exception
            ExceptionMessage(ex, "UniqueId = " & UniqueId)
        End Try
        ' Reached only after an error.
        Return False
    End Function

    ''' <summary>
    ''' The image UniqueId as a data address, or Default when there is no such image.
    ''' </summary>
    Private Function ImageSource(ByVal UniqueId As Integer, ByVal [Default] As String) As String
        Dim Rs As dao.Recordset = RowOpen(UniqueId)
        If Rs Is Nothing Then Return [Default]
        ' Assigning to the function name sets the result, so the recordset can still be closed
        ' before returning.
        ImageSource = ByteArrayToHtmlImageSrc(RsGet_ByteArrayLongBinary(Rs, HELP_DATABASE_DATABLOB), DataTypeMime(RsGet_Int32OrZero(Rs, HELP_DATABASE_DATATYPE)))
        Rs.Close()
    End Function

    Private Function PageHtml(ByVal Title As String, ByVal Body As String) As String
        ' The title is HTML-encoded in both places; the body goes in as it is.
        Return "<!DOCTYPE html>" & vbCrLf & "<html><head><meta charset=""utf-8""><title>" & WebUtility.HtmlEncode(Title) & "</title></head>" & vbCrLf &
               "<body><h2>" & WebUtility.HtmlEncode(Title) & "</h2>" & vbCrLf & Body & vbCrLf & "</body></html>"
    End Function

    Private Sub PageShow(ByVal Html As String)
        ' Setting DocumentText loads the string as a page; its navigation matches neither branch
        ' in WebBrowser1_Navigating, so it goes ahead.
        WebBrowser1.DocumentText = Html
    End Sub

    ''' <summary>
    ''' After a change to the item UniqueId: the tree shows its marks and the page its content.
    ''' </summary>
    Private Sub ItemChanged(ByVal UniqueId As Integer)
        ' The tree is rebuilt for the new marks and titles, and the item is then shown and
        ' selected again.
        TreeLoad()
        ShowItem(UniqueId)
    End Sub

    ''' <summary>
    ''' Links to other topics open here; other web addresses open in the desktop's browser.
    ''' </summary>
    Private Sub WebBrowser1_Navigating(ByVal sender As Object, ByVal e As WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        Try
            Dim Url As String = e.Url.ToString
            ' Topic links are checked before the general web address branch, so they stay in this
            ' window even if UNIQUEID_LINK itself starts with http. Val reads the leading digits;
            ' for example, UNIQUEID_LINK & "42" shows item 42.
            If Url.StartsWith(UNIQUEID_LINK, StringComparison.OrdinalIgnoreCase) Then
                e.Cancel = True
                ShowItem(CInt(Val(Url.Substring(UNIQUEID_LINK.Length))))
            ElseIf Url.StartsWith("http", StringComparison.OrdinalIgnoreCase) OrElse Url.StartsWith("mailto:", StringComparison.OrdinalIgnoreCase) Then
                e.Cancel = True
                ShellOpenUrl(Url)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub chkHideAdminInfo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkHideAdminInfo.CheckedChanged
        ' Shows the page again, with or without the administrator's line; HistoryAdd skips it
        ' because it is the current entry.
        ShowItem(NavUniqueId)
    End Sub

#End Region

#Region "History"

    ''' <summary>
    ''' A new page after the current one of the history; later ones are dropped, and the oldest
    ''' when the list is full.
    ''' </summary>
    Private Sub HistoryAdd(ByVal UniqueId As Integer, ByVal Text As String)
        ' While HistoryGo is moving through the list, showing a page must not add to it.
        If NavByHistoryFlag Then Exit Sub
        ' The same item with the same text as the current entry adds nothing, so showing the page
        ' again keeps the list as it is.
        If NHistory > 0 AndAlso HistoryList(HistoryPtr).UniqueId = UniqueId AndAlso HistoryList(HistoryPtr).Text = Text Then Exit Sub
        ' Entries after the pointer are dropped. For example, with 5 entries and the pointer at 2,
        ' the count becomes 3; the new entry goes to index 3, the pointer moves to 3 and the count
        ' to 4.
        If NHistory > 0 Then NHistory = HistoryPtr + 1
        ' When full, everything shifts down one place and the oldest entry is lost. For example,
        ' with 50 entries and the pointer at 49, entries 1 to 49 move to 0 to 48 and the new one
        ' takes 49.
        If NHistory = MaxNHistory Then
            Array.Copy(HistoryList, 1, HistoryList, 0, MaxNHistory - 1)
            NHistory -= 1
        End If
        HistoryList(NHistory) = New HistoryRecord With {.UniqueId = UniqueId, .Text = Text}
        HistoryPtr = NHistory
        NHistory += 1
        HistoryMenuFill()
    End Sub

    Private Sub HistoryGo(ByVal Index As Integer)
        ' Indexes outside the list are ignored, so Back on the first entry and Forward on the last
        ' do nothing.
        If Index < 0 OrElse Index >= NHistory Then Exit Sub
        HistoryPtr = Index
        HistoryMoveIpFlag = True
        ' Set around the display, so ShowItem and SearchShow do not add the entry again.
        NavByHistoryFlag = True
        ' A search entry runs the search again with its text; any other entry shows its item.
        If HistoryList(Index).UniqueId = HISTORY_SEARCHSTR Then SearchShow(HistoryList(Index).Text) Else ShowItem(HistoryList(Index).UniqueId)
        NavByHistoryFlag = False
        HistoryMoveIpFlag = False
        HistoryMenuFill()
    End Sub

    ''' <summary>
    ''' Navigate - History lists the pages visited, newest first; the current one is checked.
    ''' </summary>
    Private Sub HistoryMenuFill()
        mnuHistory.DropDownItems.Clear()
        For I As Integer = NHistory - 1 To 0 Step -1
            ' The Tag holds the entry's index for HistoryGo; search entries are prefixed "Find: ".
            Dim Item As New ToolStripMenuItem(If(HistoryList(I).UniqueId = HISTORY_SEARCHSTR, "Find: ", "") & HistoryList(I).Text) With {.Tag = I, .Checked = (I = HistoryPtr)}
            ' Each fill makes new items with new handlers; the old ones are removed by Clear
            ' above.
            AddHandler Item.Click, Sub(s As Object, a As EventArgs) HistoryGo(CInt(CType(s, ToolStripItem).Tag))
            mnuHistory.DropDownItems.Add(Item)
        Next
    End Sub

    Private Sub mnuBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBack.Click
        HistoryGo(HistoryPtr - 1)
    End Sub

    Private Sub mnuForward_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuForward.Click
        HistoryGo(HistoryPtr + 1)
    End Sub

#End Region

#Region "Menus for everyone"

    Private Sub mnuAutoUpdateFromWeb_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAutoUpdateFromWeb.Click
        HelpDatabase.AutoUpdateFromWeb(Me)
    End Sub

    ''' <summary>
    ''' Replaces the current item by its copy in the help database on the web site.
    ''' </summary>
    Private Sub mnuUpdateItemFromWeb_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUpdateItemFromWeb.Click, mnuPopupUpdateItemFromWeb.Click
        ' The downloaded copy goes to a temp file that is deleted before the download and again in
        ' Finally.
        Dim TempPathname As String = FolderAndFilename(GetTempFolder(), "sqrot_help_web.mdb")
        Try
            Dim SuccessFlag As Boolean
            FileDelete(TempPathname, 0)
            clsWebDownloadWithProgressBar.DoIt(HELP_DATABASE_URL, TempPathname, SuccessFlag, 1)
            If Not SuccessFlag Then Exit Sub
            ' The downloaded database is opened read-only, with exclusive access off.
            Dim WebDbs As dao.Database = New dao.DBEngine().OpenDatabase(TempPathname, False, True)
            Dim WebRs As dao.Recordset = WebDbs.OpenRecordset(TABLE_HELP_DATA, dao.RecordsetTypeEnum.dbOpenDynaset)
            ' Only the current item is looked up, by its id.
            If RecordsetLocateByFieldAndInt32(WebRs, HELP_DATABASE_UNIQUE_ID, NavUniqueId, 0) Then
                Dim Rs As dao.Recordset = RowOpen(NavUniqueId)
                Rs.Edit()
                ' The listed fields are copied; the id and program id of the local row stay as
                ' they are.
                For Each Name As String In {HELP_DATABASE_TITLE, HELP_DATABASE_DATABLOB, HELP_DATABASE_DATATYPE, HELP_DATABASE_MOD_DATE_TIME,
                                            HELP_DATABASE_IMAGE_WIDTH, HELP_DATABASE_IMAGE_HEIGHT, HELP_DATABASE_DONE_FLAG}
                    Rs.Fields(Name).Value = WebRs.Fields(Name).Value
                Next
                ' The row now equals the web copy, so it is no longer marked changed.
                RsUpdate_Int32(Rs, HELP_DATABASE_PC_DIRTY_FLAG, 0)
                Rs.Update()
                Rs.Close()
                ItemChanged(NavUniqueId)
            Else
                MyMsgBoxExclamation("Item " & NavUniqueId & " is not in the help database on the web.")
            End If
            WebRs.Close()
            WebDbs.Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        Finally
            FileDelete(TempPathname, 0)
        End Try
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPrint.Click, mnuPopupPrint.Click
        WebBrowserPrint(WebBrowser1)
    End Sub

    Private Sub mnuDatabaseProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDatabaseProperties.Click
        Try
            ' Only this program's rows are counted.
            Dim NItem, NImage, NChanged As Integer
            Dim Rs As dao.Recordset = RowsAll(HELP_DATABASE_UNIQUE_ID)
            Do While Not Rs.EOF
                If InProgram(Rs) Then
                    NItem += 1
                    If RowIsImage(Rs) Then NImage += 1
                    If RsGet_Int32OrZero(Rs, HELP_DATABASE_PC_DIRTY_FLAG) <> 0 Then NChanged += 1
                End If
                Rs.MoveNext()
            Loop
            Rs.Close()
            ' Pages are the items minus the images.
            MyMsgBoxInfo("Help database: " & dbs.Name & vbCrLf & "Size: " & FileLen(dbs.Name) & " bytes, modified " & FileDateTime(dbs.Name) & vbCrLf &
                         "Updated from the web: " & RegistryReadString(RegUpgradedDate(FilenameFromPathname(dbs.Name)), "never") & vbCrLf & vbCrLf &
                         "Pages: " & NItem - NImage & vbCrLf & "Images: " & NImage & vbCrLf & "Changed since the last upload: " & NChanged)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuEditSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditSelectAll.Click
        WebBrowserSelectAll(WebBrowser1)
    End Sub

    Private Sub mnuEditSelectNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditSelectNone.Click
        WebBrowserSelectNone(WebBrowser1)
    End Sub

    Private Sub mnuEditCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditCopy.Click
        WebBrowserCopyToClipboard(WebBrowser1)
    End Sub

    Private Sub mnuFindOnThisPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFindOnThisPage.Click, mnuPopupFindOnThisPage.Click
        WebBrowserFindOnPage(WebBrowser1)
    End Sub

    Private Sub mnuFindInAllPages_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFindInAllPages.Click
        ' On a search page, the box starts with that search's text; otherwise it starts empty.
        Dim SearchStr As String = If(NHistory > 0 AndAlso HistoryList(HistoryPtr).UniqueId = HISTORY_SEARCHSTR, HistoryList(HistoryPtr).Text, "")
        Dim ModifiedFlag As Boolean
        EditTextOwner(Me, "Find in All Pages", "Text to find in the titles and pages", SearchStr, 100, ModifiedFlag, EnumEditTextIconIndex.NONE, "", 2)
        ' Searches only when ModifiedFlag comes back True and the text is not blank.
        If ModifiedFlag AndAlso SearchStr.Trim.Length > 0 Then SearchShow(SearchStr.Trim)
    End Sub

    ''' <summary>
    ''' A page of links to the pages whose title or text holds SearchStr (case ignored).
    ''' </summary>
    Private Sub SearchShow(ByVal SearchStr As String)
        Try
            Dim Html As New StringBuilder
            Dim N As Integer = 0
            Dim Rs As dao.Recordset = RowsAll(HELP_DATABASE_TITLE)
            Do While Not Rs.EOF
                ' Tags are replaced by spaces before the search, so markup never matches; for
                ' example, "<b>Tip</b>" becomes " Tip ". The title is searched with the text, case
                ' ignored.
                If InProgram(Rs) AndAlso Not RowIsImage(Rs) AndAlso (RsGet_TextOrEmpty(Rs, HELP_DATABASE_TITLE) & " " & Regex.Replace(RowText(Rs), "<[^>]*>", " ")).IndexOf(SearchStr, StringComparison.OrdinalIgnoreCase) >= 0 Then
                    ' Each hit links through UNIQUEID_LINK, which WebBrowser1_Navigating opens
                    ' here.
                    Html.Append("<li><a href=""" & UNIQUEID_LINK & RsGet_Int32OrNegOne(Rs, HELP_DATABASE_UNIQUE_ID) & """>" & WebUtility.HtmlEncode(RsGet_TextOrEmpty(Rs, HELP_DATABASE_TITLE)) & "</a></li>")
                    N += 1
                End If
                Rs.MoveNext()
            Loop
            Rs.Close()
            ' The search page has no row, so NavUniqueId takes HISTORY_SEARCHSTR; item commands
            ' find no row for it.
            NavUniqueId = HISTORY_SEARCHSTR
            NavHelpTitle = "Find: " & SearchStr
            ' A search page counts as a page, so the timer enables the page commands.
            CurItemIsImageFlag = False
            PageShow(PageHtml(NavHelpTitle, "<p>" & Plural(N, "page", 0) & " found.</p><ul>" & Html.ToString & "</ul>"))
            Me.Text = HelpDatabase.FormCaption & " - " & NavHelpTitle
            HistoryAdd(HISTORY_SEARCHSTR, SearchStr)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuFindByID_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFindByID.Click
        ' The box starts with the id entered last.
        Dim IdStr As String = RegistryReadString(REG_FIND_BY_UNIQUE_ID, "")
        Dim ModifiedFlag As Boolean
        EditTextOwner(Me, "Find by ID", "ID of the help item", IdStr, 10, ModifiedFlag, EnumEditTextIconIndex.NONE, "", 2)
        If Not ModifiedFlag Then Exit Sub
        RegistryWriteString(REG_FIND_BY_UNIQUE_ID, IdStr.Trim)
        ' ShowItem returns False for any id with no row, and the message then shows what was
        ' typed.
        If Not ShowItem(ValInt32(IdStr)) Then MyMsgBoxExclamation("There is no help item with ID " & IdStr.Trim)
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRefresh.Click
        ' Shows the current entry again, search or item, without adding history.
        HistoryGo(HistoryPtr)
    End Sub

    Private Sub mnuZoomIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuZoomIn.Click
        ' ZoomPercent goes to the helper with the browser and is saved to the registry on close.
        WebBrowserZoomIn(WebBrowser1, ZoomPercent)
    End Sub

    Private Sub mnuZoomOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuZoomOut.Click
        WebBrowserZoomOut(WebBrowser1, ZoomPercent)
    End Sub

    Private Sub mnuZoom100_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuZoom100.Click
        WebBrowserZoom100(WebBrowser1, ZoomPercent)
    End Sub

    Private Sub mnuTreeViewFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTreeViewFont.Click
        Using Dlg As New FontDialog With {.Font = TreeView1.Font}
            If Dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            TreeView1.Font = Dlg.Font
            RegistryWriteFont(REG_TREEVIEW_FONT, Dlg.Font)
        End Using
    End Sub

    Private Sub mnuSortBy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSortByTitle.Click, mnuSortByID.Click, mnuSortByLastModified.Click
        ' The position of the clicked item among the three menus is the EnumAdminSort value, so
        ' their order must match the enum's.
        AdminTreeviewSort = CType(Array.IndexOf({mnuSortByTitle, mnuSortByID, mnuSortByLastModified}, sender), EnumAdminSort)
        ' Updates the check marks.
        AdminVisible()
        TreeLoad()
        ' The tree was rebuilt, so the current item is selected again without being shown again.
        TreeSelect(NavUniqueId)
    End Sub

    ''' <summary>
    ''' Shows the page's HTML as text, or the page again.
    ''' </summary>
    Private Sub mnuViewSource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewSource.Click, mnuPopupViewSource.Click
        ' The setting is saved on close and read back on load.
        mnuViewSource.Checked = Not mnuViewSource.Checked
        ShowItem(NavUniqueId)
    End Sub

    ''' <summary>
    ''' The whole page as a validator reads it, to the clipboard.
    ''' </summary>
    Private Sub mnuHtmlSourceForValidator_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHtmlSourceForValidator.Click, mnuPopupHtmlSourceForValidator.Click
        Dim Rs As dao.Recordset = RowOpen(NavUniqueId)
        If Rs Is Nothing Then Exit Sub
        ' Copies the stored HTML as it is, with image links not replaced, wrapped in the same page
        ' frame ShowItem uses.
        Clipboard.SetText(PageHtml(NavHelpTitle, RowText(Rs)))
        Rs.Close()
    End Sub

    Private Sub mnuViewItemOnWeb_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewItemOnWeb.Click, mnuPopupViewItemOnWeb.Click
        ' Images and pages open under different address prefixes, each followed by the id.
        ShellOpenUrl(If(CurItemIsImageFlag, IMAGE_LINK, UNIQUEID_LINK) & NavUniqueId)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAbout.Click
        ' NHelpList counts only this program's pages.
        MyMsgBoxInfo(HelpDatabase.FormCaption & vbCrLf & vbCrLf & NHelpList & " help pages (help database version " & HELP_DATABASE_VERSION & ")" & vbCrLf & dbs.Name)
    End Sub

    Private Sub mnuFeedback_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFeedback.Click
        ' The subject carries the current id and title.
        ShellOpenEmail("support@squaredance.example", "Help page " & NavUniqueId & " - " & NavHelpTitle)
    End Sub

#End Region

#Region "Administrator"

    Private Sub mnuAdminEditTitle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdminEditTitle.Click, mnuPopupEditTitle.Click, cmdAdminEditTitle.Click
        ' The node is selected first so that the edit is on the current item; AfterLabelEdit
        ' stores the result.
        TreeSelect(NavUniqueId)
        If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Tag IsNot Nothing Then TreeView1.SelectedNode.BeginEdit()
    End Sub

    ''' <summary>
    ''' Hands the page's HTML to the desktop's text editor, or the image to its image program; the
    ''' saved file is read back when this window is activated (Me_Activated).
    ''' </summary>
    Private Sub mnuAdminEditHtml_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdminEditHtml.Click, mnuPopupEditHtml.Click, cmdAdminEditHtml.Click,
                                                                                               mnuAdminRunPaint.Click, mnuPopupRunPaint.Click
        Try
            ' Only one item is out for editing at a time; handing out another ends the read-back
            ' of the last.
            If EditHtmlRecordset IsNot Nothing Then EditHtmlRecordset.Close()
            EditHtmlRecordset = RowOpen(NavUniqueId)
            If EditHtmlRecordset Is Nothing Then Exit Sub
            ' Pages go out as .txt so the text editor opens them, images with the extension of
            ' their DataType; for example, page 7 becomes "sqrot_help_7.txt".
            EditPathname = FolderAndFilename(GetTempFolder(), "sqrot_help_" & NavUniqueId & If(CurItemIsImageFlag, DataTypeExtension(RsGet_Int32OrZero(EditHtmlRecordset, HELP_DATABASE_DATATYPE)), ".txt"))
            ByteArrayToFile(RsGet_ByteArrayLongBinary(EditHtmlRecordset, HELP_DATABASE_DATABLOB), EditPathname, 0)
            ' The time is taken after the file is written, so only a later save counts as an edit.
            EditFileTime = File.GetLastWriteTime(EditPathname)
            ' The recordset stays open until the window closes or another item is handed out;
            ' Me_Activated writes through it.
            ShellOpenWith(EditPathname)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuToggleDone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToggleDone.Click, mnuPopupToggleDone.Click
        Dim Rs As dao.Recordset = RowOpen(NavUniqueId)
        If Rs Is Nothing Then Exit Sub
        Rs.Edit()
        ' Toggles the done mark; unlike title and content changes, this does not set the changed
        ' mark.
        RsUpdate_Boolean(Rs, HELP_DATABASE_DONE_FLAG, Not RsGet_BooleanOrFalse(Rs, HELP_DATABASE_DONE_FLAG))
        Rs.Update()
        Rs.Close()
        ItemChanged(NavUniqueId)
    End Sub

    ''' <summary>
    ''' Sends the current item to the web site as a file named by its ID.
    ''' </summary>
    Private Sub mnuAdminUploadOneRecord_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdminUploadOneRecord.Click, mnuPopupUploadOneRecord.Click
        Try
            Dim Rs As dao.Recordset = RowOpen(NavUniqueId)
            If Rs Is Nothing Then Exit Sub
            Dim Pathname As String = FolderAndFilename(GetTempFolder(), "uid_" & NavUniqueId & DataTypeExtension(RsGet_Int32OrZero(Rs, HELP_DATABASE_DATATYPE)))
            ' Pages are sent as a whole page built by PageHtml, images as their raw data.
            ByteArrayToFile(If(CurItemIsImageFlag, RsGet_ByteArrayLongBinary(Rs, HELP_DATABASE_DATABLOB), Encoding.UTF8.GetBytes(PageHtml(NavHelpTitle, RowText(Rs)))), Pathname, 0)
            Rs.Close()
            Dim SuccessFlag As Boolean
            HttpUploadAndWait(Me, "Upload Help Item", HELP_UPLOAD_URL, Pathname, "uid=" & NavUniqueId, SuccessFlag, 1)
            ' The temp file is removed whether or not the upload worked.
            FileDelete(Pathname, 0)
            ' Only a successful upload clears the item's changed mark and redraws it.
            If SuccessFlag Then DirtyClear(NavUniqueId) : ItemChanged(NavUniqueId)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sends the whole help database to the web site.
    ''' </summary>
    Private Sub mnuAdminUploadAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdminUploadAll.Click
        Dim SuccessFlag As Boolean
        ' Uploads the database file itself.
        HttpUploadAndWait(Me, "Upload Help Database", HELP_UPLOAD_URL, dbs.Name, "", SuccessFlag, 1)
        ' After success, every row's changed mark is cleared.
        If SuccessFlag Then DirtyClear(-1) : ItemChanged(NavUniqueId)
    End Sub

    ''' <summary>
    ''' The image files chosen (several when MultiSelect), from the folder used last; none on Cancel.
    ''' </summary>
    Private Function ImageFilesChoose(ByVal MultiSelect As Boolean) As String()
        Using Dlg As New OpenFileDialog With {.Multiselect = MultiSelect, .InitialDirectory = RegistryReadString(REG_HELPDB_IMAGE_FOLDER, ""),
                                              .Filter = "Images|*.jpg;*.jpeg;*.gif;*.png;*.bmp;*.ico"}
            ' Cancel gives an empty array, so callers' For Each loops run zero times.
            If Dlg.ShowDialog(Me) <> DialogResult.OK Then Return New String() {}
            ' The folder of the first file chosen is remembered for next time.
            RegistryWriteString(REG_HELPDB_IMAGE_FOLDER, FolderFromPathname(Dlg.FileName, 0))
            Return Dlg.FileNames
        End Using
    End Function

    Private Function ImageDataType(ByVal Pathname As String) As Integer
        ' The extension is lowercased and ".jpeg" becomes ".jpg". Any index below
        ' HELP_DATATYPE_JPG, including -1 for an extension not in the table, becomes
        ' HELP_DATATYPE_JPG.
        Return Math.Max(Array.IndexOf(DataTypeExtension, GetFileExtension(Pathname, False).ToLower.Replace(".jpeg", ".jpg")), HELP_DATATYPE_JPG)
    End Function

    Private Sub mnuAdminAddImages_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdminAddImages.Click
        Try
            For Each Pathname As String In ImageFilesChoose(True)
                ' Each file becomes a new row titled with its file name.
                Dim Rs As dao.Recordset = RowNew(FilenameFromPathname(Pathname))
                RowStore(Rs, File.ReadAllBytes(Pathname), ImageDataType(Pathname))
                Rs.Update()
                Rs.Close()
                ' NextUniqueId was set by RowNew; each image is shown in turn as it is added.
                ItemChanged(NextUniqueId)
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuAdminNewHtmlPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdminNewHtmlPage.Click
        Try
            Dim Rs As dao.Recordset = RowNew("New page")
            ' A new page starts as an empty paragraph.
            RowStore(Rs, Encoding.UTF8.GetBytes("<p></p>"), HELP_DATATYPE_HTML)
            Rs.Update()
            Rs.Close()
            ItemChanged(NextUniqueId)
            ' Opens the new page's title for editing in the tree straight away.
            mnuAdminEditTitle.PerformClick()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuAdminReplaceImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdminReplaceImage.Click, mnuPopupReplaceImage.Click
        Try
            ' MultiSelect is off, so this loop runs at most once.
            For Each Pathname As String In ImageFilesChoose(False)
                Dim Rs As dao.Recordset = RowOpen(NavUniqueId)
                Rs.Edit()
                RowStore(Rs, File.ReadAllBytes(Pathname), ImageDataType(Pathname))
                Rs.Update()
                Rs.Close()
                ItemChanged(NavUniqueId)
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuImageProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImageProperties.Click, mnuPopupImageProperties.Click
        Dim Rs As dao.Recordset = RowOpen(NavUniqueId)
        If Rs Is Nothing Then Exit Sub
        MyMsgBoxInfo(NavHelpTitle & vbCrLf & vbCrLf & "ID: " & NavUniqueId & vbCrLf & "Type: " & DataTypeMime(RsGet_Int32OrZero(Rs, HELP_DATABASE_DATATYPE)) & vbCrLf &
                     "Size: " & RsGet_Int32OrZero(Rs, HELP_DATABASE_IMAGE_WIDTH) & " x " & RsGet_Int32OrZero(Rs, HELP_DATABASE_IMAGE_HEIGHT) & " pixels, " &
                     RsGet_ByteArrayLongBinary(Rs, HELP_DATABASE_DATABLOB).Length & " bytes" & vbCrLf & "Modified: " & RsGet_Date(Rs, HELP_DATABASE_MOD_DATE_TIME))
        Rs.Close()
    End Sub

    ''' <summary>
    ''' The tag that shows this image in a page, to the clipboard.
    ''' </summary>
    Private Sub mnuAdminImageData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdminImageData.Click
        Dim Rs As dao.Recordset = RowOpen(NavUniqueId)
        If Rs Is Nothing Then Exit Sub
        ' The tag uses IMAGE_LINK and the id, which ShowItem replaces with the image data; width
        ' and height come from the size RowStore saved.
        Clipboard.SetText("<img src=""" & IMAGE_LINK & NavUniqueId & """ width=""" & RsGet_Int32OrZero(Rs, HELP_DATABASE_IMAGE_WIDTH) &
                          """ height=""" & RsGet_Int32OrZero(Rs, HELP_DATABASE_IMAGE_HEIGHT) & """ alt=""" & WebUtility.HtmlEncode(NavHelpTitle) & """>")
        Rs.Close()
    End Sub

    Private Sub mnuAdminImageToFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdminImageToFile.Click, mnuPopupImageSaveAs.Click
        Dim Rs As dao.Recordset = RowOpen(NavUniqueId)
        If Rs Is Nothing Then Exit Sub
        ' The file name defaults to the title, with the extension of the image's DataType.
        Using Dlg As New SaveFileDialog With {.FileName = NavHelpTitle, .DefaultExt = DataTypeExtension(RsGet_Int32OrZero(Rs, HELP_DATABASE_DATATYPE))}
            If Dlg.ShowDialog(Me) = DialogResult.OK Then ByteArrayToFile(RsGet_ByteArrayLongBinary(Rs, HELP_DATABASE_DATABLOB), Dlg.FileName, 0)
        End Using
        Rs.Close()
    End Sub

    Private Sub mnuImageView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImageView.Click, mnuPopupImageView.Click
        Dim Rs As dao.Recordset = RowOpen(NavUniqueId)
        If Rs Is Nothing Then Exit Sub
        ' The image is written to a temp file and opened in the desktop's program for that file
        ' type.
        Dim Pathname As String = FolderAndFilename(GetTempFolder(), "sqrot_help_view_" & NavUniqueId & DataTypeExtension(RsGet_Int32OrZero(Rs, HELP_DATABASE_DATATYPE)))
        ByteArrayToFile(RsGet_ByteArrayLongBinary(Rs, HELP_DATABASE_DATABLOB), Pathname, 0)
        Rs.Close()
        ShellDocument(Pathname, 0)
    End Sub

    Private Sub mnuRemoveItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRemoveItem.Click
        Dim Rs As dao.Recordset = RowOpen(NavUniqueId)
        If Rs Is Nothing Then Exit Sub
        ' The row is removed only from the database on this PC; the tree is rebuilt and the first
        ' page shown.
        If MsgBox("Remove """ & NavHelpTitle & """ (ID " & NavUniqueId & ") from the help database on this PC?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
            Rs.Delete()
            TreeLoad()
            ShowItem(MinId)
        End If
        Rs.Close()
    End Sub

    Private Sub mnuOpenHelpWebPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenHelpWebPage.Click
        ShellOpenUrl(UNIQUEID_LINK)
    End Sub

    Private Sub mnuTurnOffAdministratorMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTurnOffAdministratorMode.Click
        AllowEditFlag = False
        AdminVisible()
        ' Images leave the tree once edits are off, so a shown image gives way to the first page.
        ItemChanged(If(CurItemIsImageFlag, MinId, NavUniqueId))
    End Sub

    ''' <summary>
    ''' A link to the current item, for pasting into another page.
    ''' </summary>
    Private Sub cmdAdminCopyLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAdminCopyLink.Click
        ' The link uses UNIQUEID_LINK, which WebBrowser1_Navigating opens in this window.
        Clipboard.SetText("<a href=""" & UNIQUEID_LINK & NavUniqueId & """>" & WebUtility.HtmlEncode(NavHelpTitle) & "</a>")
    End Sub

    Private Sub mnuToolsClearDatabase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToolsClearDatabase.Click
        If MsgBox("Delete every item of the help database on this PC?" & vbCrLf & vbCrLf & dbs.Name, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, Me.Text) <> MsgBoxResult.Yes Then Exit Sub
        ' Deletes every row of the table, including other programs' rows.
        dbs.Execute("DELETE FROM " & TABLE_HELP_DATA)
        TreeLoad()
        PageShow(PageHtml("Empty", "<p>The help database is empty. File - Auto update from web loads it again.</p>"))
    End Sub

    Private Sub mnuToolsTreeViewDump_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToolsTreeViewDump.Click
        Dim Dump As New StringBuilder
        For Each Root As TreeNode In TreeView1.Nodes
            Dump.AppendLine(Root.Text)
            For Each Node As TreeNode In Root.Nodes
                ' Each item is listed under its root with its id and title, separated by tabs.
                Dump.AppendLine(vbTab & CStr(Node.Tag) & vbTab & Node.Text)
            Next
        Next
        OpenWithNotepad(Dump.ToString)
    End Sub

    ''' <summary>
    ''' For each image, the pages that show it.
    ''' </summary>
    Private Sub mnuImageCrossReference_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImageCrossReference.Click
        Try
            Dim Pages As New List(Of KeyValuePair(Of String, String)), Images As New List(Of KeyValuePair(Of Integer, String))
            Dim Rs As dao.Recordset = RowsAll(HELP_DATABASE_UNIQUE_ID)
            Do While Not Rs.EOF
                Dim Name As String = RsGet_Int32OrNegOne(Rs, HELP_DATABASE_UNIQUE_ID) & vbTab & RsGet_TextOrEmpty(Rs, HELP_DATABASE_TITLE)
                ' Name is the id and title with a tab between; pages also keep their text for the
                ' search below.
                If RowIsImage(Rs) Then Images.Add(New KeyValuePair(Of Integer, String)(RsGet_Int32OrNegOne(Rs, HELP_DATABASE_UNIQUE_ID), Name)) Else Pages.Add(New KeyValuePair(Of String, String)(Name, RowText(Rs)))
                Rs.MoveNext()
            Loop
            Rs.Close()
            Dim Report As New StringBuilder
            For Each Img As KeyValuePair(Of Integer, String) In Images
                Report.AppendLine(Img.Value)
                ' The (?!\d) keeps image 1 from matching a link to image 12; IMAGE_LINK & "1" must
                ' not be followed by another digit.
                For Each PageItem As KeyValuePair(Of String, String) In Pages.Where(Function(p) Regex.IsMatch(p.Value, Regex.Escape(IMAGE_LINK & Img.Key) & "(?!\d)"))
                    Report.AppendLine(vbTab & PageItem.Key)
                Next
            Next
            ' The report is empty only when there are no images.
            OpenWithNotepad(If(Report.Length = 0, "No images", Report.ToString))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

#End Region

End Class
End Namespace
