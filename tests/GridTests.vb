Imports System.Windows.Forms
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

    Private Shared Sub Pump(Ms As Integer)
        Dim Until As Date = Now.AddMilliseconds(Ms)
        While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Private Shared Function Ids(Grid As GridControl) As Integer()
        Return XtraGridRout1X.XtraGridGetArrayUniqueId(Grid, 1, "ID").Skip(1).ToArray()
    End Function

    <Fact>
    Public Sub ColorsSampleIsGroupedByCategory()
        Dim F As New frmXtraGridColors
        Try
            F.Show() : Pump(200)
            Dim Grid As GridControl = F.GridControl1
            Dim View As GridView = XtraGridRout1X.XtraGridViewGetGridView(Grid)
            Console.WriteLine("ids " & String.Join(",", Ids(Grid)) & " rowcount " & View.RowCount & " focused " & XtraGridRout1X.XtraGridGetUniqueIdOfFocusedRow(Grid))
            For H = -4 To 6
                Console.WriteLine(H & " valid=" & View.IsValidRowHandle(H) & " group=" & View.IsGroupRow(H) & " parent=" & View.GetParentRowHandle(H) & " child0=" & View.GetChildRowHandle(H, 0) & " val=" & If(View.IsGroupRow(H), View.GetGroupRowValue(H), View.GetRowCellValue(H, "CommonName")))
            Next
            XtraGridRout1X.XtraGridGroupsCollapseAll(Grid)
            Console.WriteLine("collapsed " & View.RowCount)
            XtraGridRout1X.XtraGridGroupsExpandAll(Grid)
            Console.WriteLine("expanded " & View.RowCount)
            XtraGridRout1X.XtraGridFilterByFieldAndIdList(Grid, "ID", "1,4,6", "")
            Console.WriteLine("filtered ids " & String.Join(",", Ids(Grid)) & " rowcount " & View.RowCount & " focused " & XtraGridRout1X.XtraGridGetUniqueIdOfFocusedRow(Grid))
            XtraGridRout1X.XtraGridSortByColumn(Grid, "CommonName", XtraGridRout1X.XtraGridSort.Descending, True)
            Console.WriteLine("sorted ids " & String.Join(",", Ids(Grid)) & " rowcount " & View.RowCount)
            Console.WriteLine("loc 2: '" & XtraGridRout1X.XtraGridGetCellValueStringByUniqueId(Grid, 2, "CommonName") & "' 4: '" & XtraGridRout1X.XtraGridGetCellValueStringByUniqueId(Grid, 4, "CommonName") & "'")
            XtraGridRout1X.XtraGridFindPanelTextPut(Grid, "moth")
            Console.WriteLine("find ids " & String.Join(",", Ids(Grid)) & " rowcount " & View.RowCount)
            XtraGridRout1X.XtraGridFiltersClear(Grid, True)
            Console.WriteLine("clear ids " & String.Join(",", Ids(Grid)) & " rowcount " & View.RowCount & " filtered " & XtraGridRout1X.XtraGridIsFiltered(Grid))
            Console.WriteLine("log: " & ProgramFixture.ErrorLog())
        Finally
            F.Close()
        End Try
    End Sub
End Class
