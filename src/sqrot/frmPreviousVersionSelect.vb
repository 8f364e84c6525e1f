' Shows a caller-supplied list of file names from one folder in a grid so the user can pick one,
' and also lets the user change the grid font size, export the grid, or delete selected files from
' disk. Init must run before the form loads, because Load builds the toolbar and grid columns and
' then LoadData fills GridDataTable from the stored array. The hidden ID column is the key that
' the OK, delete and double-click paths use to find selected rows. Grid events call AfterNavigate
' to enable Delete and OK. LoadDataIpFlag holds those updates off during loading. OK stores the
' chosen file name in SelectedItem for the caller to read after the form closes.
#Region "Imports statements"

Option Strict On
Option Explicit On

#End Region

Namespace sqrot
Friend Class frmPreviousVersionSelect

    ''' <summary>
    ''' Set by the caller before showing the form to preselect that file in LoadData. Load then
    ''' clears it, so it stays empty unless MeOk picks exactly one row.
    ''' </summary>
    Public SelectedItem As String = String.Empty


#Region "Variables"

    ''' <summary>
    ''' Passed as the image index for every column so that no column shows an image.
    ''' </summary>
    Private Const GIF_NONE As Integer = -1

    ''' <summary>
    ''' Registry value name under which MeFont stores the grid font size and MeGridInit reads it
    ''' back.
    ''' </summary>
    Private Const REG_FONT_SIZE As String = "CollectionSelectionFontSize"

    Private Const MIN_HEIGHT As Integer = 300
    Private Const MIN_WIDTH As Integer = 300
    Private Const DEFAULT_HEIGHT As Integer = 550
    Private Const DEFAULT_WIDTH As Integer = 400

    Private Const FIELDNAME_ID As String = "ID"
    Private Const FIELDNAME_FILE As String = "File"
    Private Const FIELDNAME_DATE As String = "Date"

    ''' <summary>
    ''' True while LoadData adds rows, so AfterNavigate ignores the burst of grid events fired
    ''' during population.
    ''' </summary>
    Private LoadDataIpFlag As Boolean = False
    ''' <summary>
    ''' First-time flag so that the Activated handler resizes and focuses only once.
    ''' </summary>
    Private ThisFormFtt As Boolean = True
    Private MeGridInfo As clsGridDataInformation = New clsGridDataInformation
    Private GridDataTable As DataTable

    Private ExeFolder As String
    ''' <summary>
    ''' One-based copy of the caller's names; element 0 is never filled.
    ''' </summary>
    Private PreviousVersion() As String
    ''' <summary>
    ''' Entry count for PreviousVersion. MeDelete and AfterNavigate declare their own local N, which
    ''' hides this field.
    ''' </summary>
    Private N As Integer

    ''' <summary>
    ''' Sized by IM.dimension, so it has elements 0 to 3. Its values are passed to TbAdd and
    ''' compared with the numeric Tag of a clicked toolbar item.
    ''' </summary>
    Private TB(IM.dimension) As Integer

    Private Enum IM
        FONT
        EXPORT
        DELETE
        dimension
    End Enum

    ''' <summary>
    ''' Image positions in ImageList1. The order differs from IM, so a value of one enum must not be
    ''' used for the other.
    ''' </summary>
    Private Enum LIL 'ImageListIndexToolbar
        FONT
        EXPORT
        CLOSE
        DELETE
    End Enum

#End Region


#Region "Public Interface"



    ''' <summary>
    ''' Copies entries 1 to N into a fresh array, so the passed array needs at least N+1 elements.
    ''' With N = 0 the grid comes up empty. Errors are reported, not thrown.
    ''' </summary>
    Public Sub Init(ByVal PassedExeFolder As String, _
    ByRef PassedPreviousVersion() As String, ByVal PassedN As Integer)
        'Initialize the data set with items from an array.

        Try

            ExeFolder = PassedExeFolder
            N = PassedN
            ReDim PreviousVersion(N)
            For J As Integer = 1 To N
                PreviousVersion(J) = PassedPreviousVersion(J)
            Next

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub


#End Region


#Region "Form Events"


    Private Sub Me_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        'Modifications to the form's appearance during runtime are best done here
        'rather than in the Load() handler.

        Try

            ' Layout and focus wait for the first activation, when control sizes are final.
            If ThisFormFtt Then
                ThisFormFtt = False
                MeResize()
                SetFocusTo(GridControl1)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub Me_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'Do any non-interactive initialization here (reading size and position
        'variables from the registry, adding items to list boxes, etc.).
        'Do not write code that sets the size, position or appearance of a form
        'here - do that in the Activated() handler or an Options dialog.

        ThisFormFtt = True

        Try

            Me.Text = "Select SQROT version to run"

            ' The grid and GridDataTable must exist before LoadData adds rows to that table.
            MeGridInit()

            XtraGridFindPanelSetDelay(GridControl1, 100)

            ToolbarInitialize()

            HandlerAddCloseFormOnEscapeOrControlQ(Me)

            ImageListForMsgBoxInitialize()
            FormSetIconFromImageList(Me, ImageListForMsgBox, 0, 1)

            LoadData()

            ' Cleared only after LoadData has used the caller's value for preselection, so closing
            ' without OK returns an empty string.
            SelectedItem = String.Empty

            DialogSizeRestore(Me, MIN_WIDTH, DEFAULT_WIDTH, MIN_HEIGHT, DEFAULT_HEIGHT)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Save size and position, cleanup any resources allocated here
        'Do not write code that references the form's controls here due to a bug
        'in .Net 2.0 in which the form's controls have been set to nothing when
        'this handler is called.

        DialogSizeSave(Me)

    End Sub

    Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode

        Select Case KeyCode

            Case System.Windows.Forms.Keys.Enter
                eventArgs.Handled = True
                MeOk()

        End Select

    End Sub

    Private Sub MeOk()

        Try

            If XtraGridNothingIsSelected(GridControl1) Then
                MyMsgBox2NoReturn("Nothing selected.", MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
                Exit Sub
            End If

            Dim RowHandle() As Integer = XtraGridGetSelectedArrayUniqueId(GridControl1, FIELDNAME_ID)
            ' Selection arrays from XtraGridGetSelectedArrayUniqueId start at index 1, so Length -
            ' 1 is the count. One selected row gives Length 2. Anything other than exactly one row
            ' exits silently.
            If RowHandle.Length - 1 <> 1 Then Exit Sub
            SelectedItem = XtraGridGetCellValueStringByUniqueId(GridControl1, RowHandle(1), FIELDNAME_FILE)
            Me.Close()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        'If you design with Me.Scale(twips) = Screen.TwipsPerPixelY then
        'the resize code need not do any scaling on a per pixel basis.

        MeResize()

    End Sub

    Private Sub MeResize()

        Dim ThisWidth As Integer
        Dim ThisHeight As Integer

        Try

            ' Fills ThisWidth and ThisHeight, with the minimum sizes passed along.
            Call GetScaleWidthHeight(Me, ThisWidth, MIN_WIDTH, ThisHeight, MIN_HEIGHT)

            ToolbarMove(Toolbar1, 8, 0, -1)

            Dim L As Integer = 8
            Dim T As Integer = Toolbar1.Top + Toolbar1.Height + 4
            Dim W As Integer = ThisWidth - (2 * L)
            ' Example: toolbar at top 0 with height 25 gives T = 29. A 400 by 550 area with a
            ' 23-pixel Cancel button gives W = 384 and H = 550 - 29 - 23 - 16 = 482.
            Dim H As Integer = ThisHeight - T - cmdCancel.Height - (2 * L)

            Call GridControl1.SetBounds(L, T, W, H)

            ' Puts the buttons one margin below the grid. In the example that is 29 + 482 + 8 =
            ' 519.
            T = T + H + L
            cmdOK.Top = T
            cmdCancel.Top = T
            ButtonConsistentSpacing(True, Me.ClientRectangle.Width - 8, cmdOK, cmdCancel, Nothing, Nothing)

        Catch ex As System.Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub


#End Region


#Region "Toolbar"


    Private Sub ToolbarInitialize()

        Try

            TbInit(Toolbar1, ImageList1, TB)

            TbAdd(Toolbar1, TB(IM.FONT), CInt(LIL.FONT), "Font size")

            TbSep(Toolbar1)

            TbAdd(Toolbar1, TB(IM.EXPORT), CInt(LIL.EXPORT), "Export")

            TbSep(Toolbar1)

            TbAdd(Toolbar1, TB(IM.DELETE), CInt(LIL.DELETE), "Delete selected file(s)")

            TbMinimizeWidth(Toolbar1, False)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub MeFont()

        XtraGridFontsizeSelect(Me, GridControl1)

        ' Saves the chosen size so that MeGridInit applies it the next time the form opens.
        RegistryWriteSingle(REG_FONT_SIZE, XtraGridFontSizeGet(GridControl1))
    End Sub

    Private Sub MeExport()

        XtraGridExport2(GridControl1, "Grid Data", "")

    End Sub

    Private Sub MeDelete()
        'Deletes the file from the disk and the grid.

        Try

            Dim RowHandle() As Integer = Nothing
            Dim N As Integer
            Dim Prompt As String
            Dim FileSpec As String
            Dim FileId As Integer
            Dim Filename As String

            RowHandle = XtraGridGetSelectedArrayUniqueId(GridControl1, FIELDNAME_ID)

            ' The array starts at index 1, so N is the number of selected rows and 0 means nothing
            ' is selected.
            N = RowHandle.Length - 1
            If N <= 0 Then
                MyMsgBox2NoReturn("Nothing selected.", MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
                Exit Sub
            End If

            If N = 1 Then
                Filename = XtraGridGetCellValueStringByUniqueId(GridControl1, RowHandle(1), FIELDNAME_FILE)
                Prompt = Filename & vbCrLf & vbCrLf & "Delete this file?"
            Else
                Prompt = N & " files selected." & vbCrLf & vbCrLf & "Delete these files?"
            End If

            If Not ConfirmDelete(Prompt, MMB2.ME, 4098, FIELDNAME_FILE, 0, "") Then
                Exit Sub
            End If

            Call ApplicationSetFocus("")

            ' Each row is looked up by its ID, not by its position, because removing rows from
            ' GridDataTable during the loop can shift positions.
            For J As Integer = 1 To N

                Filename = XtraGridGetCellValueStringByUniqueId(GridControl1, RowHandle(J), FIELDNAME_FILE)
                FileId = XtraGridGetCellValueIntegerByUniqueId(GridControl1, RowHandle(J), FIELDNAME_ID)

                'Delete the file(s) first, then the grid.
                FileSpec = FolderAndFilename(ExeFolder, Filename)
                Call FileDelete(FileSpec, 1)

                ' The row is removed only when the file is really gone, so a failed delete leaves
                ' the grid matching the disk.
                If Not ExistFile(FileSpec) Then
                    'Belt and suspenders - I test as well as try/catch on .Delete.
                    Call clsDataTable.RowRemoveByFieldAndValueInteger(GridDataTable, FIELDNAME_ID, FileId)
                End If

            Next

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region


#Region "Data and Grid Options"


    Private Sub MeGridInit()

        Try

            ' A fresh object each time, so columns are never added twice.
            MeGridInfo = New clsGridDataInformation()

            With MeGridInfo
                ' Hidden ID column, filled with the array index, which the selection and delete
                ' code uses as a unique key.
                .ColumnAdd(FIELDNAME_ID, 0, GIF_NONE, "", EnumColumnOptions.Hide, "")
                .ColumnAdd(FIELDNAME_FILE, 60, GIF_NONE, "", EnumColumnOptions.SortAscending, "")
                .ColumnAdd(FIELDNAME_DATE, 100, GIF_NONE, DateFormatGrid, EnumColumnOptions.Default, "")
            End With

            XtraGridInitGridView(GridControl1, "", 3, 2)

            ' Builds the DataTable bound to the grid from the column list above; LoadData and
            ' MeDelete change this table.
            GridDataTable = XtraGridCreateFromGridInfo(GridControl1, MeGridInfo, GifImageList, FIELDNAME_FILE)

            Call XtraGridSortByColumn(GridControl1, FIELDNAME_FILE, XtraGridSort.Ascending, True)

            ' Uses the stored size if there is one, otherwise the grid's current size.
            Call XtraGridFontSizePut(GridControl1, RegistryReadSingle(REG_FONT_SIZE, XtraGridFontSizeGet(GridControl1)))

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub LoadData()

        ' Paired with MousePop at the end, which sits outside the Try so it runs after an error as
        ' well.
        Call MousePush(Me, True)

        Try

            Me.LoadDataIpFlag = True

            Call XtraGridPopulateBefore(GridControl1, GridDataTable)

            Dim Drow As DataRow

            With GridControl1
                For J As Integer = 1 To N
                    With GridDataTable

                        Drow = .NewRow
                        ' ID is the array position J, so IDs run 1 to N with no repeats.
                        Drow(FIELDNAME_ID) = J
                        Drow(FIELDNAME_FILE) = PreviousVersion(J)
                        ' The date column comes from the file's timestamp on disk in ExeFolder.
                        Drow(FIELDNAME_DATE) = FileDateTime(FolderAndFilename(ExeFolder, PreviousVersion(J)))

                        .Rows.Add(Drow)

                    End With
                Next
            End With

            Call XtraGridPopulateAfter(GridControl1, GridDataTable)

            Call XtraGridApplyBestFitAllColumns(GridControl1)

            ' Highlights the row whose file name matches the caller's SelectedItem, if there is
            ' one.
            Call XtraGridSelectByFieldAndValue(GridControl1, FIELDNAME_FILE, SelectedItem, 3)

            Call XtraGridSelectedRowMakeVisible(GridControl1)

            ' The flag is cleared before AfterNavigate so that the call below sets the buttons for
            ' the initial selection.
            Me.LoadDataIpFlag = False

            Call AfterNavigate()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Call MousePop(Me)

    End Sub


#End Region


#Region "Control events"

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        MeOk()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub Toolbar1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
        ' Static flag that keeps its value between clicks and blocks re-entry while an action is
        ' still running, for example a click that arrives during the font or delete dialogs.
        Static I As Boolean = False
        If I Then Exit Sub
        I = True

        ' The clicked item's Tag is turned into a number and matched against the button values in
        ' TB.
        Dim V As Double = Val(e.ClickedItem.Tag)

        Select Case V

            Case TB(IM.FONT)
                Call MeFont()

            Case TB(IM.EXPORT)
                Call MeExport()

            Case TB(IM.DELETE)
                Call MeDelete()

        End Select

        I = False

    End Sub

    Private Sub GridControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridControl1.DoubleClick
        If XtraGridDoubleClickOkay(GridControl1) Then
            ' Double-click confirms only when exactly one row is selected, the same rule MeOk
            ' enforces.
            If XtraGridSelectedCount(GridControl1) = 1 Then
                Call MeOk()
            End If
        End If

    End Sub


#End Region


#Region "Grid Events"

    Private Sub GridView1_ColumnFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.ColumnFilterChanged

        ' Whatever the user types in the find panel is used to select matching file rows after
        ' each filter change.
        Dim CF As String = XtraGridFindPanelTextGet(GridControl1)
        Call XtraGridSelectByFieldAndValue(GridControl1, FIELDNAME_FILE, CF, 2)

    End Sub

    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged

        Call AfterNavigate()

    End Sub

    Private Sub GridView1_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.RowCountChanged

        Call AfterNavigate()

    End Sub

    Private Sub GridView1_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged

        Call AfterNavigate()

    End Sub

    ''' <summary>
    ''' Delete is enabled for any selection, but OK only for exactly one row, matching what MeDelete
    ''' and MeOk accept.
    ''' </summary>
    Private Sub AfterNavigate()
        If LoadDataIpFlag Then
            Exit Sub
        End If

        Try

            Dim N As Integer = XtraGridSelectedCount(GridControl1)

            Dim F As Boolean = (N > 0)
            TbButtonEnable(Toolbar1, TB(IM.DELETE), F)

            F = (N = 1)
            cmdOK.Enabled = F

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region


End Class
End Namespace
