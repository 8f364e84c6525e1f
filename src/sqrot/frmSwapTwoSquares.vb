' A dialog that lets the user pick two different square numbers for one tip, one from each of two
' side-by-side grids, and hands them back through public fields. The caller sets Tip and TipOffset
' before showing it. Load builds both grids the same way and fills each with rows 1 up to the
' highest SetNumber any dancer has at that tip. After the first activation, every focus, selection
' or row-count change in either grid re-runs UpdateButtons, so OK stays enabled only while both
' grids hold different squares. OK copies both focused IDs into SquareOne and SquareTwo; closing
' any other way leaves ReturnValue at Cancel.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraGrid.Views.Grid

Namespace sqrot
Friend Class frmSwapTwoSquares

    ''' <summary>
    ''' Must be set before the form loads, because GridPopulate reads NameTipRec at this index while
    ''' Load runs.
    ''' </summary>
    Public Tip As Integer
    Public TipOffset As Integer
    ''' <summary>
    ''' SquareOne and SquareTwo are only written by cmdOK_Click, so read them only when ReturnValue
    ''' is Ok.
    ''' </summary>
    Public SquareOne As Integer
    Public SquareTwo As Integer
    ''' <summary>
    ''' Load resets this to Cancel, so Escape, the Cancel button or the close box all report Cancel.
    ''' </summary>
    Public ReturnValue As MsgBoxResult

    Const REG_SAVE_LOCATION As String = "frmSwapTwoSquares"
    Const REG_FONT_SIZE As String = "SwapTwoSquaresFontSize"

    Const FIELDNAME_HIDDEN_ID As String = "ID"
    Const FIELDNAME_SQUARE As String = "Square"

    ''' <summary>
    ''' Stays True through Load so UpdateButtons ignores the grid events raised while rows are being
    ''' added; the first Activated clears it.
    ''' </summary>
    Private ThisFormFtt As Boolean = True
    Private LocalFontSize As Single

    ''' <summary>
    ''' Each grid owns its own column info and DataTable; both pairs are built identically but never
    ''' shared.
    ''' </summary>
    Private GridInfo1 As clsGridDataInformation
    Private GridDataTable1 As DataTable
    Private GridInfo2 As clsGridDataInformation
    Private GridDataTable2 As DataTable

    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        Try
            If ThisFormFtt Then
                ThisFormFtt = False
                ' This runs after the flag is cleared, because UpdateButtons returns at once while
                ' the flag is True.
                UpdateButtons()
                Call SetFocusTo(GridControl1)
                Call Me.MeResize()
            End If
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call FormPropertiesSaveNew(Me, REG_SAVE_LOCATION)
    End Sub

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Try
            ThisFormFtt = True
            ReturnValue = MsgBoxResult.Cancel
            Call HandlerAddCloseFormOnEscapeOrControlQ(Me)
            FormSetIcon(Me, 68)
            ' & binds more loosely than +, so the numbers are added first: Tip 3 with TipOffset 10
            ' gives "Tip # 13 - Swap Two Squares".
            Me.Text = "Tip # " & TipOffset + Tip & " - Swap Two Squares"

            ' The size must be read before GridInit, which applies LocalFontSize to each grid.
            LocalFontSize = RegistryReadSingleWithRange(REG_FONT_SIZE, 7, 18, 10)
            lblHelp.Font = FontChangeSize(lblHelp.Font, LocalFontSize)

            ButtonSetPicture(cmdOK, 68, 0)

            ' The order matters: the column info feeds GridInit, which creates the DataTable that
            ' GridPopulate then fills.
            Call MeGridInfoInitialize(GridInfo1)
            Call MeGridInfoInitialize(GridInfo2)
            Call GridInit(GridControl1, GridInfo1, GridDataTable1)
            Call GridInit(GridControl2, GridInfo2, GridDataTable2)
            Call GridPopulate(GridControl1, GridDataTable1)
            Call GridPopulate(GridControl2, GridDataTable2)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The unique ID equals the square number, because GridPopulate writes the same counter
        ' into both columns.
        SquareOne = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
        SquareTwo = XtraGridGetUniqueIdOfFocusedRow(GridControl2)
        ReturnValue = MsgBoxResult.Ok
        Me.Close()
    End Sub

    Private Sub MeGridInfoInitialize(ByRef MeGridInfo As clsGridDataInformation)

        Try
            MeGridInfo = New clsGridDataInformation
            With MeGridInfo
                ' The hidden ID column holds the key that the XtraGrid helpers select and read by;
                ' only the Square column is shown.
                .ColumnAdd(FIELDNAME_HIDDEN_ID, 0, -1, "", 1, "")
                .ColumnAdd(FIELDNAME_SQUARE, 67, 30, "", 129, "")
            End With
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub GridInit(ByRef GridControl As DevExpress.XtraGrid.GridControl, ByRef MeGridInfo As clsGridDataInformation, ByRef GridDataTable As DataTable)

        Try
            Call XtraGridInitGridView(GridControl, "", 513, 0)
            ' GridDataTable is passed ByRef, so the new table lands in the form's own field for
            ' GridPopulate to use.
            GridDataTable = XtraGridCreateFromGridInfo(GridControl, MeGridInfo, GifImageList, FIELDNAME_HIDDEN_ID)
            XtraGridSortByColumn(GridControl, FIELDNAME_SQUARE, XtraGridSort.Ascending, True)
            XtraGridFontSizePut(GridControl, LocalFontSize)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub UpdateButtons()
        Dim LocalOkEnabled As Boolean
        Dim SquareNumberLeft As Integer
        Dim SquareNumberRight As Integer
        Try
            If ThisFormFtt Then Exit Sub

            ' OK needs a selection in both grids and two different numbers; for example, left 2
            ' with right 2 disables it, and left 1 with right 3 enables it.
            LocalOkEnabled = Not XtraGridNothingIsSelected(GridControl1)
            If LocalOkEnabled Then
                LocalOkEnabled = Not XtraGridNothingIsSelected(GridControl2)
                If LocalOkEnabled Then
                    SquareNumberLeft = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
                    SquareNumberRight = XtraGridGetUniqueIdOfFocusedRow(GridControl2)
                    LocalOkEnabled = (SquareNumberLeft <> SquareNumberRight)
                End If
            End If

            cmdOK.Enabled = LocalOkEnabled

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub GridPopulate(ByRef PassedGrid As DevExpress.XtraGrid.GridControl, ByRef GridDataTable As DataTable)
        Dim DataRow As DataRow
        Dim TestSquares As Integer
        Dim MaximumSquare As Integer
        Dim SquareCounter As Integer
        Try
            MaximumSquare = 0
            ' This finds the highest SetNumber at this tip across all dancers. If there are no
            ' dancers, or no SetNumber is above 0, MaximumSquare stays 0 and no rows are added.
            For TestSquares = 1 To NumberOfDancers
                SquareCounter = NameTipRec(TestSquares, Tip).SetNumber
                If SquareCounter > MaximumSquare Then MaximumSquare = SquareCounter
            Next TestSquares

            ' Every number from 1 to the maximum gets a row, even one that no dancer uses; set
            ' numbers 1, 1 and 3 give rows 1, 2 and 3.
            For SquareCounter = 1 To MaximumSquare
                With GridDataTable
                    DataRow = .NewRow
                    DataRow.Item(FIELDNAME_HIDDEN_ID) = SquareCounter
                    DataRow.Item(FIELDNAME_SQUARE) = SquareCounter
                    .Rows.Add(DataRow)
                End With
            Next SquareCounter
            ' This tries to focus the row with ID 1, then falls back to selecting some row if none
            ' ended up selected. If both grids land on square 1, OK stays disabled until one of
            ' them changes.
            XtraGridSelectByUniqueId(PassedGrid, 1, 1)
            XtraGridSelectNodeIfNoneSelected(PassedGrid)
            XtraGridSortByColumn(PassedGrid, FIELDNAME_SQUARE, XtraGridSort.Ascending, True)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' All six grid handlers simply re-evaluate whether OK may be enabled.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        UpdateButtons()
    End Sub

    Private Sub GridView1_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.RowCountChanged
        UpdateButtons()
    End Sub

    Private Sub GridView1_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        UpdateButtons()
    End Sub

    Private Sub GridView2_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView2.FocusedRowChanged
        UpdateButtons()
    End Sub

    Private Sub GridView2_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView2.RowCountChanged
        UpdateButtons()
    End Sub

    Private Sub GridView2_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView2.SelectionChanged
        UpdateButtons()
    End Sub

    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Call MeResize()
    End Sub

    ''' <summary>
    ''' The layout puts two equal grids side by side under the help label, with a row of buttons
    ''' beneath them.
    ''' </summary>
    Private Sub MeResize()
        Dim ControlLeft As Integer
        Dim ControlHeight As Integer
        Dim ControlTop As Integer
        Dim ControlWidth As Integer
        Dim Margin As Integer = 16
        Dim ScaleWidth As Integer
        Dim ScaleHeight As Integer
        Try
            Call GetScaleWidthHeight(Me, ScaleWidth, 300, ScaleHeight, 200)

            ' The gap below the label equals the label's own top offset; a label at top 8 with
            ' height 40 puts the grids at 56.
            ControlTop = lblHelp.Top * 2 + lblHelp.Height
            ControlLeft = Margin
            ' Three margins are shared across the width: with ScaleWidth 600 each grid is
            ' (600-48)\2 = 276 wide, the left grid sits at 16 and the right at 308.
            ControlWidth = (ScaleWidth - 3 * Margin) \ 2
            ' The grid height leaves room for two margins and one button row below the grids.
            ControlHeight = ScaleHeight - ControlTop - Margin * 2 - cmdOK.Height
            GridControl1.SetBounds(ControlLeft, ControlTop, ControlWidth, ControlHeight)

            ControlLeft = ControlLeft + ControlWidth + Margin
            GridControl2.SetBounds(ControlLeft, ControlTop, ControlWidth, ControlHeight)

            ControlTop = ControlTop + ControlHeight + Margin
            ' Cancel is placed at the right edge and OK to its left, while the font button sits at
            ' the left margin.
            ControlLeft = ScaleWidth - Margin - cmdCancel.Width
            Call ButtonMove(cmdCancel, ControlLeft, ControlTop, -1)
            ControlLeft = ControlLeft - Margin - cmdOK.Width
            Call ButtonMove(cmdOK, ControlLeft, ControlTop, -1)
            Call ButtonMove(cmdFontSize, Margin, ControlTop, -1)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFontSize.Click
        Try

            ' The user picks a size on the left grid; that value is read back and copied to the
            ' right grid, the registry and the label.
            Call XtraGridFontsizeSelect(Me, GridControl1)
            LocalFontSize = XtraGridFontSizeGet(GridControl1)
            Call XtraGridFontSizePut(GridControl2, LocalFontSize)
            Call RegistryWriteSingle(REG_FONT_SIZE, LocalFontSize)
            lblHelp.Font = FontChangeSize(lblHelp.Font, LocalFontSize)

            ' The layout runs again because the label's new font can change its height, and the
            ' grid top depends on that height.
            Call MeResize()
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

End Class
End Namespace
