Imports System.Windows.Forms
Imports System.Drawing
Imports System.Xml.Linq
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The grid rules the jobs rest on, through the program's grids: the sample grid of Grid Colors
''' (grouped by Category, filtered by an ID list) and the MDB viewer's grid.
''' </summary>
<Collection("Program")>
Public Class GridTests

    Public Sub New(Fixture As ProgramFixture)
    End Sub

    ''' <summary>The IDs of the data rows in view order.</summary>
    Private Shared Function Ids(Grid As GridControl) As Integer()
        Return XtraGridGetArrayUniqueId(Grid, 1, "ID").Skip(1).ToArray()
    End Function

    ''' <summary>Grid Colors' sample grid, loaded as the dialog shows it.</summary>
    Private Shared Function OpenColors() As frmXtraGridColors
        Dim F As New frmXtraGridColors
        F.Show()
        Application.DoEvents()
        Return F
    End Function

    ''' <summary>Activated starts a form's first load; Xvfb without a window manager never activates one.</summary>
    Private Shared Sub Activate(F As Form)
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ColorsSampleIsGroupedByCategory()
        Dim F As frmXtraGridColors = OpenColors()
        Try
            Dim Grid As GridControl = F.GridControl1
            Dim View As GridView = XtraGridViewGetGridView(Grid)
            ' Data rows lie group by group (Fish, Insect, Mammal), each group in table order.
            Assert.Equal(New Integer() {2, 3, 5, 1, 4, 6}, Ids(Grid))
            Assert.Equal(New Object() {"Fish", "Insect", "Mammal"}, {-1, -2, -3}.Select(Function(H) View.GetGroupRowValue(H)).ToArray())
            Assert.Equal(New Integer() {-1, -1, -1, -2, -2, -3}, Enumerable.Range(0, 6).Select(Function(H) View.GetParentRowHandle(H)).ToArray())
            Assert.Equal(3, View.GetChildRowHandle(-2, 0))
            Assert.False(View.IsValidRowHandle(-4))
            Assert.Equal(5, XtraGridGetUniqueIdOfFocusedRow(Grid))
            Assert.Equal(9, View.RowCount)
            XtraGridGroupsCollapseAll(Grid)
            Assert.Equal(3, View.RowCount)
            XtraGridGroupsExpandAll(Grid)
            Assert.Equal(9, View.RowCount)
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub IdListFilterAndSortKeepHandlesInViewOrder()
        Dim F As frmXtraGridColors = OpenColors()
        Try
            Dim Grid As GridControl = F.GridControl1
            XtraGridSelectByUniqueId(Grid, 1, 1)
            XtraGridFilterByFieldAndIdList(Grid, "ID", "1,4,6", "")
            Assert.True(XtraGridIsFiltered(Grid))
            Assert.Equal(New Integer() {1, 4, 6}, Ids(Grid))
            Assert.Equal(6, XtraGridDataTableRowCount(Grid))

            XtraGridSortByColumn(Grid, "CommonName", XtraGridSort.Descending, True)
            Assert.Equal(New Integer() {4, 1, 6}, Ids(Grid))
            Assert.Equal("Luna Moth", XtraGridGetCellValueStringByRowHandle(Grid, 0, "CommonName"))
            Assert.Equal(New Integer() {-1, 1}, XtraGridGetSelectedArrayUniqueId(Grid, "ID"))
            ' A row the filter hides is not found by its id.
            Assert.Equal("", XtraGridGetCellValueStringByUniqueId(Grid, 2, "CommonName"))
            Assert.Equal("Luna Moth", XtraGridGetCellValueStringByUniqueId(Grid, 4, "CommonName"))

            XtraGridFindPanelTextPut(Grid, "moth")
            Assert.Equal(New Integer() {4}, Ids(Grid))
            XtraGridFiltersClear(Grid, True)
            Assert.False(XtraGridIsFiltered(Grid))
            Assert.Equal(New Integer() {3, 5, 2, 4, 1, 6}, Ids(Grid))
            Assert.Equal("", ProgramFixture.ErrorLog())
        Finally
            F.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The MDB viewer, opened as MdbViewer opens it, on a new database whose one table it loads:
    ''' three callers with an evening and a number of squares.
    ''' </summary>
    Private Shared Function OpenViewer() As frmMdbViewer
        Dim P As String = FolderAndFilename(AppDataFolder, "Grid" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".mdb")
        Dim Bad As Boolean
        Dim Dbs As dao.Database = DatabaseRout2X.MdbDatabaseCreate(P, Bad)
        Dbs.Execute("CREATE TABLE CallerTable (Caller TEXT(50), Evening DATETIME, Squares INTEGER)")
        Dim Rs As dao.Recordset = DatabaseRout2X.RecordsetOpenTable(Dbs, "CallerTable", Bad, 0)
        For Each Row In {New Object() {"Carol", #3/5/2024 19:30:00#, 4}, New Object() {"Alice", #1/9/2023 20:00:00#, 7}, New Object() {"Bob", #12/24/2022 18:15:00#, 2}}
            Rs.AddNew()
            RsUpdate_Text(Rs, "Caller", Row(0)) : RsUpdate_Date(Rs, "Evening", Row(1)) : RsUpdate_Int32(Rs, "Squares", Row(2))
            Rs.Update()
        Next
        DatabaseRout2X.RecordsetClose(Rs)
        Dbs.Close()
        MdbViewerX.MdbViewer(Nothing, AppDataFolder, 0, P)
        Dim F As frmMdbViewer = Application.OpenForms.OfType(Of frmMdbViewer).Last()
        Activate(F)
        Return F
    End Function

    ''' <summary>The pointer put over a cell in row RowIndex of the grid's table.</summary>
    Private Shared Sub PointAt(Grid As GridControl, RowIndex As Integer, Caption As String)
        Dim Dgv As DataGridView = Grid.Controls.OfType(Of DataGridView).First()
        Dim Ci As Integer = Dgv.Columns.Cast(Of DataGridViewColumn).First(Function(C) C.HeaderText = Caption).Index
        Dim R As Rectangle = Dgv.GetCellDisplayRectangle(Ci, RowIndex, False)
        Cursor.Position = Dgv.PointToScreen(New Point(R.X + R.Width \ 2, R.Y + R.Height \ 2))
    End Sub

    ''' <summary>The viewer's context menu as the grid opens it where the pointer is; its edit item's text.</summary>
    Private Shared Function MenuText(F As frmMdbViewer) As String
        F.ContextMenuStrip1.Show(F.GridControl1, F.GridControl1.PointToClient(Cursor.Position))
        Application.DoEvents()
        Dim Text As String = If(F.ContextMenuStrip1.Visible, F.mnuPopupEditCell.Text & If(F.mnuPopupEditCell.Enabled, "", " (off)"), "")
        F.ContextMenuStrip1.Close()
        Return Text
    End Function

    <Fact>
    Public Sub ViewerContextMenuNamesTheCellUnderThePointer()
        Dim F As frmMdbViewer = OpenViewer()
        Try
            Dim Grid As GridControl = F.GridControl1
            XtraGridSelectByFieldAndValue(Grid, "MyID", 2, 1)
            ' Row 0 of the table is the auto-filter row; Alice is in row 2.
            PointAt(Grid, 2, "Squares")
            Dim RowHandle, ColumnHandle As Integer
            XtraGridGetClickedUponCell(Grid, RowHandle, ColumnHandle)
            Assert.Equal({1, 3}, {RowHandle, ColumnHandle})
            Assert.Equal("Edit - Squares", MenuText(F))
            XtraGridSelectByFieldAndValue(Grid, "MyID", 3, 0)
            Assert.Equal("Edit cell (off)", MenuText(F))
            PointAt(Grid, 0, "Caller")
            Assert.Equal("", MenuText(F))
            Assert.Equal("", ProgramFixture.ErrorLog())
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ViewerExportHasTheShownColumnsAndRows()
        Dim F As frmMdbViewer = OpenViewer()
        Try
            Dim Grid As GridControl = F.GridControl1
            XtraGridSortByColumn(Grid, "Caller", XtraGridSort.Ascending, True)
            XtraGridColumnVisiblePut(Grid, "Squares", False)
            XtraGridFilterByFieldAndIdList(Grid, "MyID", "1,2", "")
            Dim P As String = FolderAndFilename(AppDataFolder, "Viewer.xls")
            XtraGridExport(Grid, XgExportType.XLS, "Viewer.xls", AppDataFolder, 2)

            Dim Ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
            Dim Rows = XDocument.Load(P).Descendants(Ss + "Row").Select(Function(R) String.Join("|", R.Descendants(Ss + "Data").Select(Function(D) D.Value)))
            Assert.Equal(New String() {"Caller|Evening", "Alice|2023-01-09 20:00:00", "Carol|2024-03-05 19:30:00"}, Rows.ToArray())
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ViewerCardsAreCaptionedWithTheRowId()
        Dim F As frmMdbViewer = OpenViewer()
        Try
            Dim Grid As GridControl = F.GridControl1
            F.mnuGridCardView.PerformClick()
            Assert.True(XtraGridIsCardView(Grid))
            ' The caption is drawn, not exposed: read through the card view's own caption function.
            Dim Card = XtraGridViewGetCardView(Grid)
            Dim Caption = Card.GetType().GetMethod("CardCaption", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.Equal("My I D:  2", Caption.Invoke(Card, {Card.LocateByValue("Caller", "Alice")}))
            F.mnuGridGridView.PerformClick()
            Assert.False(XtraGridIsCardView(Grid))
            Assert.Equal(3, XtraGridDataRowCount(Grid))
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ColumnEditorHidesAColumnWhoseVisibleBoxIsClicked()
        ' A grid as the forms build it: a hidden ID, Name and Notes.
        Dim Grid As New GridControl
        Grid.MainView = New GridView(Grid)
        Dim Info As New clsGridDataInformation
        Info.ColumnAdd("ID", 0, -1, "", 129, "")
        Info.ColumnAdd("Name", 100, -1, "", 2, "")
        Info.ColumnAdd("Notes", 100, -1, "", 1024, "")
        XtraGridInitGridView(Grid, "", 67, 3)
        XtraGridCreateFromGridInfo(Grid, Info, Nothing, "ID")
        Dim F As New frmXtraGridColumns With {.GridInfo = Info, .PassedGridControl = Grid, .GridName = "Test", .StartPosition = FormStartPosition.Manual, .Location = New Point(0, 0)}
        Try
            F.Show()
            Activate(F)
            Assert.False(F.cmdApply.Enabled)
            ' A real click on the Notes row's Visible box, a row that is not the current one.
            Dim Dgv As DataGridView = F.GridControl1.Controls.OfType(Of DataGridView).First()
            Dim Row As Integer = Dgv.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells.Cast(Of DataGridViewCell).Any(Function(C) "Notes".Equals(C.FormattedValue))).Index
            PointAt(F.GridControl1, Row, "Visible")
            Process.Start("xdotool", "click 1").WaitForExit(3000)
            Dim Until As Date = Now.AddSeconds(3)
            While Not F.cmdApply.Enabled AndAlso Now < Until
                Application.DoEvents()
            End While
            F.cmdApply.PerformClick()
            Assert.False(XtraGridColumnIsVisible(Grid, "Notes"))
            Assert.True(XtraGridColumnIsVisible(Grid, "Name"))
        Finally
            F.Close()
        End Try
    End Sub
End Class
