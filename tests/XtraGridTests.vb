Imports DevExpress.XtraGrid

''' <summary>
''' Rules the grid forms rest on, through a GridControl on a DataTable built as the forms build it.
''' </summary>
<Collection("Program")>
Public Class XtraGridTests

    ''' <summary>
    ''' A grid of a hidden ID column and Name, filled with the names in order (ID 1, 2, ...).
    ''' </summary>
    Private Shared Function NewGrid(ByVal ParamArray Names() As String) As GridControl
        Dim Grid As GridControl = NewEmptyGrid("")
        Dim Table As DataTable = CType(Grid.DataSource, DataTable)
        XtraGridRout1X.XtraGridPopulateBefore(Grid, Table)
        For I As Integer = 0 To Names.Length - 1
            Table.Rows.Add(I + 1, Names(I), "")
        Next
        XtraGridRout1X.XtraGridPopulateAfter(Grid, Table)
        Return Grid
    End Function

    ''' <summary>
    ''' Initialised and given its columns as the forms do, with the saved settings of RegistryKey.
    ''' </summary>
    Private Shared Function NewEmptyGrid(ByVal RegistryKey As String) As GridControl
        Dim Grid As New GridControl
        Grid.MainView = New DevExpress.XtraGrid.Views.Grid.GridView(Grid)
        Dim Info As New clsGridDataInformation
        Info.ColumnAdd("ID", 0, -1, "", 129, "")
        Info.ColumnAdd("Name", 100, -1, "", 2, "")
        Info.ColumnAdd("Notes", 100, -1, "", 1024, "")
        XtraGridRout1X.XtraGridInitGridView(Grid, RegistryKey, 67, 3)
        XtraGridRout1X.XtraGridCreateFromGridInfo(Grid, Info, Nothing, "ID")
        XtraGridRout1X.XtraGridRegistryReadSettings(Grid, RegistryKey, "ID", XtraGridRout1X.XtraGridSort.Ascending)
        Return Grid
    End Function

    <Fact>
    Public Sub SelectionByUniqueIdSurvivesASort()
        Dim Grid As GridControl = NewGrid("Carol", "Alice", "Bob")
        XtraGridRout1X.XtraGridSelectByUniqueId(Grid, 3, 1)
        XtraGridRout1X.XtraGridSortByColumn(Grid, "Name", XtraGridRout1X.XtraGridSort.Ascending, True)

        Assert.Equal(1, XtraGridRout1X.XtraGridSelectedCount(Grid))
        Assert.Equal(3, XtraGridRout1X.XtraGridGetUniqueIdOfFirstSelectedRow(Grid))
        Assert.Equal("Bob", XtraGridRout1X.XtraGridGetCellValueStringFromFocusedRow(Grid, "Name"))
        Assert.Equal(3, XtraGridRout1X.XtraGridGetCellValueIntegerByRowHandle(Grid, 1, "ID"))
        ' Option 0 adds to the selection.
        XtraGridRout1X.XtraGridSelectByUniqueId(Grid, 1, 0)
        Assert.Equal(New Integer() {-1, 3, 1}, XtraGridRout1X.XtraGridGetSelectedArrayUniqueId(Grid, "ID"))
    End Sub

    <Fact>
    Public Sub TheRowAfterTheDeletedOnesIsFocusedNext()
        Dim Grid As GridControl = NewGrid("A", "B", "C", "D", "E")
        Dim Table As DataTable = CType(Grid.DataSource, DataTable)
        XtraGridRout1X.XtraGridSelectByArrayUniqueId(Grid, New Integer() {0, 2, 3}, 1, 1, -1)
        Dim NextId As Integer = XtraGridRout1X.XtraGridUniqueIdAfterDelete(Grid)
        Assert.Equal(4, NextId)

        For Each Id As Integer In XtraGridRout1X.XtraGridGetSelectedArrayUniqueId(Grid, "ID").Skip(1)
            clsDataTable.RowRemoveByUniqueId(Table, Id)
        Next
        XtraGridRout1X.XtraGridSelectByUniqueId(Grid, NextId, 1)
        Assert.Equal(4, XtraGridRout1X.XtraGridGetUniqueIdOfFocusedRow(Grid))
        Assert.Equal(3, XtraGridRout1X.XtraGridDataRowCount(Grid))

        ' Deleting the last rows moves to the row above them.
        XtraGridRout1X.XtraGridSelectByRangeUniqueId(Grid, 4, 5, 1)
        Assert.Equal(1, XtraGridRout1X.XtraGridUniqueIdAfterDelete(Grid))
    End Sub

    <Fact>
    Public Sub GridSettingsComeBackFromTheRegistry()
        Const KEY As String = "XtraGridTestsGrid"
        Try
            Dim Grid As GridControl = NewGrid("Carol", "Alice", "Bob")
            XtraGridRout1X.XtraGridSortByColumn(Grid, "Name", XtraGridRout1X.XtraGridSort.Descending, True)
            XtraGridRout1X.XtraGridColumnWidthPut(Grid, "Name", 140)
            XtraGridRout1X.XtraGridColumnVisiblePut(Grid, "Notes", False)
            XtraGridRout1X.XtraGridFontSizePut(Grid, 12)
            XtraGridRout1X.XtraGridAutoFilterRowVisiblePut(Grid, False)
            XtraGridRout1X.XtraGridRegistryWriteSettings(Grid, KEY)

            Dim Again As GridControl = NewEmptyGrid(KEY)
            Dim View As DevExpress.XtraGrid.Views.Grid.GridView = XtraGridRout1X.XtraGridViewGetGridView(Again)
            Assert.Equal("Name", View.SortedColumns(0).FieldName)
            Assert.Equal(DevExpress.Data.ColumnSortOrder.Descending, View.SortedColumns(0).SortOrder)
            Assert.Equal(140, XtraGridRout1X.XtraGridColumnWidthGet(Again, "Name"))
            Assert.False(XtraGridRout1X.XtraGridColumnIsVisible(Again, "Notes"))
            Assert.True(XtraGridRout1X.XtraGridColumnIsVisible(Again, "Name"))
            Assert.Equal(12.0F, XtraGridRout1X.XtraGridFontSizeGet(Again))
            Assert.False(XtraGridRout1X.XtraGridAutoFilterRowIsVisible(Again))
            Assert.True(XtraGridRout1X.XtraGridFindPanelIsVisible(Again))
        Finally
            For Each Name As String In {"Options", "FontSize", "Columns", "SortField", "SortDescending"}
                RegistryX.RegistryWriteString(KEY & Name, "")
            Next
        End Try
    End Sub
End Class
