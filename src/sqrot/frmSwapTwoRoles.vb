' A dialog for picking two dancers of one role in one tip, one from each of two side-by-side
' grids, and handing their dancer numbers back to the code that opened it. Before the form is
' shown, the public fields Role, Tip, TipOffset, PassedDancerId and OutIndicatorStr are set; Load
' uses them to set up the title and the OK button and to fill both grids from the same column
' layout. Any focus, selection or row-count change in either grid re-checks whether OK may be
' enabled. MeOk alone stores DancerIndexOne and DancerIndexTwo and sets ReturnValue to Ok; every
' other way of closing leaves it at Cancel. The chosen font size is kept in the registry and
' applied to both grids and the help label.
Option Strict Off
Option Explicit On
Namespace sqrot
Friend Class frmSwapTwoRoles
	Inherits System.Windows.Forms.Form

	Private Const REG_SAVE_LOCATION As String = "frmSwapTwoRoles"
    Private Const REG_FONT_SIZE As String = "SwapTwoRolesFontSize"

    Private Const FIELDNAME_HIDDEN_ID As String = "ID"
	Private Const FIELDNAME_DANCER As String = "Dancer"
	Private Const FIELDNAME_SQUARE As String = "Square"

    ''' <summary>
    ''' Stays True until the first activation, so the one-time focus and layout work in Me_Activated
    ''' is not repeated each time the form is reactivated.
    ''' </summary>
    Private ThisFormFtt As Boolean = True

	'Input variables

	Public Role As Integer
	Public Tip As Integer
	Public TipOffset As Integer

    'sharing variables

	Public PassedDancerId As Integer
	''' <summary>
	''' Filled only by MeOk from the hidden ID column, which holds the dancer number (1 to
	''' NumberOfDancers) written by GridPopulate.
	''' </summary>
	Public DancerIndexOne As Integer
	Public DancerIndexTwo As Integer
    ''' <summary>
    ''' Shown in the Square column for listed dancers whose set number for this tip is zero or
    ''' negative, except when it is -5.
    ''' </summary>
    Public OutIndicatorStr As String = ""

	''' <summary>
	''' Load sets this to Cancel, and only MeOk changes it to Ok, so the Cancel button, Escape and
	''' the window's close box all report Cancel.
	''' </summary>
	Public ReturnValue As MsgBoxResult

	Private LocalFontSize As Single
	Private MeGridInfo As clsGridDataInformation
    Private GridDataTable1 As DataTable
    Private GridDataTable2 As DataTable

    Private Sub Me_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Activated
        Try

            If ThisFormFtt Then
                ThisFormFtt = False

                UpdateButtons()

                'Position the focus where I want it when this form first becomes active

                Call SetFocusTo(GridControl1)
                MeResize()
            End If

        Catch ex As Exception

            Call ExceptionMessage(ex, "")

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Saves the window position under REG_SAVE_LOCATION; Load restores it from the same key.
    ''' </summary>
    Private Sub Me_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        FormPropertiesSaveNew(Me, REG_SAVE_LOCATION)

    End Sub
	
	Private Sub Me_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		'This form is loaded into memory with Show() from the calling routine
		'
		'All of the information necessary for the proper function of this
		'form is also passed from the calling routine.
		Try

			' Set first so that a close after any later failure in Load still reports Cancel.
			ReturnValue = MsgBoxResult.Cancel

            Call HandlerAddCloseFormOnEscapeOrControlQ(Me)

            ' A Role other than 1 or 2 leaves the icon and the OK button's picture and text
            ' unchanged.
            Select Case Role
                Case 1
                    Call FormSetIcon(Me, MIL.SWAP_BOYS)
                    Call ButtonSetPicture(cmdOK, MIL.SWAP_BOYS, 0)
                    cmdOK.Text = "  Swap Boys"
                Case 2
                    Call FormSetIcon(Me, MIL.SWAP_GIRLS)
                    Call ButtonSetPicture(cmdOK, MIL.SWAP_GIRLS, 0)
                    cmdOK.Text = "  Swap Girls"
            End Select

            ' The addition runs before the concatenation, so Tip 3 with TipOffset 10 gives "Tip #
            ' 13".
            Me.Text = "Tip # " & TipOffset + Tip & " - Swap Two " & RoleStr(Role) & "s"

            ' The arguments give a range of 7 to 18 and a default of 10.
            LocalFontSize = RegistryReadSingleWithRange(REG_FONT_SIZE, 7, 18, 10)
            lblHelp.Font = FontChangeSize(lblHelp.Font, LocalFontSize)
            
            ' Must come before GridInit, which builds both grids' columns from MeGridInfo.
            MeGridInfoInitialize()

            GridInit(GridControl1, GridDataTable1)
            GridInit(GridControl2, GridDataTable2)

            GridPopulate(GridControl1, GridDataTable1)
            GridPopulate(GridControl2, GridDataTable2)


            ' Runs after both GridPopulate calls, so in grid one it replaces the default
            ' selection. The ID is first converted to a dancer index to match the hidden ID
            ' column.
            If PassedDancerId > 0 Then
                XtraGridSelectByUniqueId(GridControl1, DancerIdToDancerIndex(PassedDancerId), 0)
            End If

			'Get the last screen position out of the registry

            Call FormPropertiesRestoreNew(Me, REG_SAVE_LOCATION, 0)

		Catch ex As Exception

            Call ExceptionMessage(ex, "")

		Finally
            
		End Try

    End Sub

    Private Sub MeOk()
        'This is all the ok button has to do when it's clicked.  Why put it in
        'two places when it bites?
        Try

            ' The unique ID of the focused row is the hidden ID column, which is the dancer
            ' number.
            DancerIndexOne = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
            DancerIndexTwo = XtraGridGetUniqueIdOfFocusedRow(GridControl2)

            ReturnValue = MsgBoxResult.Ok
            Close()

        Catch ex As Exception

            Call ExceptionMessage(ex, "")

        Finally

        End Try

    End Sub
	
	Private Sub MeGridInfoInitialize()
		Try
			
			MeGridInfo = New clsGridDataInformation
			
			With MeGridInfo
                ' The hidden ID column is the key that GridInit passes to
                ' XtraGridCreateFromGridInfo, and the key that lookups by unique ID use.
                .ColumnAdd(FIELDNAME_HIDDEN_ID, 0, -1, "", ColumnDataType.Hidden, "")
                .ColumnAdd(FIELDNAME_DANCER, 170, -1, "", ColumnDataType.String, "")
                .ColumnAdd(FIELDNAME_SQUARE, 67, 30, "", ColumnDataType.PictureEdit, "")
			End With
			
		Catch ex As Exception
			
			Call ExceptionMessage(ex, "")
			
		Finally
			
		End Try
		
    End Sub

    ''' <summary>
    ''' GridDataTable is ByRef so the newly created table is written back into GridDataTable1 or
    ''' GridDataTable2.
    ''' </summary>
    Private Sub GridInit(ByRef GridControl As DevExpress.XtraGrid.GridControl, ByRef GridDataTable As DataTable)
        Try

            Call XtraGridInitGridView(GridControl, "", 513, 0)
            GridDataTable = XtraGridCreateFromGridInfo(GridControl, MeGridInfo, GifImageList, FIELDNAME_HIDDEN_ID)
            XtraGridSortByColumn(GridControl, FIELDNAME_DANCER, XtraGridSort.Ascending, True)
            XtraGridFontSizePut(GridControl, LocalFontSize)

        Catch ex As Exception

            Call ExceptionMessage(ex, "")

        Finally

        End Try

    End Sub

    Private Sub UpdateButtons()
        Dim SelectionOk As Boolean
        Dim IdOne As Integer
        Dim IdTwo As Integer

        Try

            ' OK is enabled only when both grids have a selection and their focused rows are
            ' different dancers. The same dancer focused in both grids gives IdOne = IdTwo, which
            ' disables it.
            SelectionOk = Not XtraGridNothingIsSelected(GridControl1)
            If SelectionOk Then
                SelectionOk = Not XtraGridNothingIsSelected(GridControl2)
                If SelectionOk Then
                    IdOne = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
                    IdTwo = XtraGridGetUniqueIdOfFocusedRow(GridControl2)
                    SelectionOk = (IdOne <> IdTwo)
                End If
            End If

            cmdOK.Enabled = SelectionOk

        Catch ex As Exception

            Call ExceptionMessage(ex, "")

        End Try


    End Sub

    Private Sub GridPopulate(ByRef GridControl As DevExpress.XtraGrid.GridControl, ByRef GridDataTable As DataTable)
        Dim RvGridRowNew As System.Data.DataRow
        Dim Dancer As Integer
        Dim RoleT As Integer
        Dim Move As Integer

        Try

            ' Both grids get the same dancers, each checked against Role. When Move is above zero,
            ' only the dancer's role in this tip counts and it must equal Role. Otherwise the
            ' dancer's general role is used, and role 3 matches either Role. For example, with
            ' Role 2, a dancer whose general role is 3 is listed when Move is 0. If Move is 4 and
            ' the tip role is 1, that dancer is left out.
            For Dancer = 1 To NumberOfDancers

                Move = NameTipRec(Dancer, Tip).SetNumber

                Dim OkRole As Boolean

                OkRole = False

                If Move > 0 Then  'A caller entered value is acceptable for both
                    RoleT = NameTipRec(Dancer, Tip).Role
                    OkRole = (RoleT = Role)
                Else
                    RoleT = DancerInfoRec(Dancer).Role
                    OkRole = ((RoleT = Role) Or (RoleT = 3))
                End If

                If OkRole Then  'Dancer probably does need a position change
                    With GridDataTable
                        RvGridRowNew = .NewRow
                        RvGridRowNew(FIELDNAME_HIDDEN_ID) = Dancer
                        RvGridRowNew(FIELDNAME_DANCER) = CleanName(DancerInfoRec(Dancer).LongName)
                        ' Move above zero shows the set number padded to three characters (7
                        ' becomes "  7"). Move -5 shows RequestedOutStr, and any other zero or
                        ' negative value shows OutIndicatorStr.
                        If Move <= 0 Then  'Not over-ridden by the caller
                            If Move = -5 Then
                                RvGridRowNew(FIELDNAME_SQUARE) = RequestedOutStr
                            Else
                                RvGridRowNew(FIELDNAME_SQUARE) = OutIndicatorStr
                            End If
                        Else
                            RvGridRowNew(FIELDNAME_SQUARE) = Move.ToString.PadLeft(3)
                        End If
                        .Rows.Add(RvGridRowNew)
                    End With
                End If
            Next Dancer

            ' Tries to select dancer 1. If that dancer was not listed, the next call makes sure
            ' the grid still has a selection.
            XtraGridSelectByUniqueId(GridControl, 1, 1)
            XtraGridSelectNodeIfNoneSelected(GridControl)

        Catch ex As Exception

            Call ExceptionMessage(ex, "")

        Finally

        End Try

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Call MeOk()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Close()

    End Sub

    ''' <summary>
    ''' All six grid handlers call UpdateButtons, so the OK button follows the selection state of
    ''' both grids.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged

        UpdateButtons()

    End Sub

    Private Sub GridView1_RowCountChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridView1.RowCountChanged

        UpdateButtons()

    End Sub

    Private Sub GridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged

        UpdateButtons()

    End Sub

    Private Sub GridView2_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView2.FocusedRowChanged

        UpdateButtons()

    End Sub

    Private Sub GridView2_RowCountChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridView2.RowCountChanged

        UpdateButtons()

    End Sub

    Private Sub GridView2_SelectionChanged(ByVal sender As System.Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView2.SelectionChanged

        UpdateButtons()

    End Sub

    Private Sub Me_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        MeResize()

    End Sub

    ''' <summary>
    ''' Lays out the form. The space below the help label equals the space above it. The two grids
    ''' share the width, with three margins: at GridX 400, each grid is (400 - 48) \ 2 = 176 wide,
    ''' and the second starts at 208. The grid height leaves two margins plus one button height for
    ''' the button row.
    ''' </summary>
    Private Sub MeResize()
        Dim Margin As Integer = 16
        Dim Xpos As Integer
        Dim Ypos As Integer
        Dim GridX As Integer
        Dim GridY As Integer
        Dim GridWidth As Integer
        Dim GridHeight As Integer

        Try

            GetScaleWidthHeight(Me, GridX, 400, GridY, 200)

            Ypos = lblHelp.Top * 2 + lblHelp.Height

            'Grid one

            Xpos = Margin
            GridWidth = (GridX - 3 * Margin) \ 2
            GridHeight = GridY - Ypos - Margin * 2 - cmdOK.Height
            GridControl1.SetBounds(Xpos, Ypos, GridWidth, GridHeight)

            'Grid two

            Xpos = Xpos + GridWidth + Margin
            GridControl2.SetBounds(Xpos, Ypos, GridWidth, GridHeight)

            'Buttons

            Ypos = Ypos + GridHeight + Margin
            ' Cancel is aligned to the right edge, OK sits one margin to its left, and the font
            ' button sits at the left margin.
            Xpos = GridX - Margin - cmdCancel.Width
            ButtonMove(cmdCancel, Xpos, Ypos, -1)

            Xpos = Xpos - Margin - cmdOK.Width
            ButtonMove(cmdOK, Xpos, Ypos, -1)

            ButtonMove(cmdFontSize, Margin, Ypos, -1)

        Catch ex As Exception

            Call ExceptionMessage(ex, "")

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' The font is chosen on grid one, then copied to grid two, saved and applied to the help
    ''' label. MeResize then runs again because the grids' top depends on the label's height.
    ''' </summary>
    Private Sub cmdFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFontSize.Click

        Try

            Call XtraGridFontsizeSelect(Me, GridControl1)
            LocalFontSize = XtraGridFontSizeGet(GridControl1)
            XtraGridFontSizePut(GridControl2, LocalFontSize)

            Call RegistryWriteSingle(REG_FONT_SIZE, LocalFontSize)

            lblHelp.Font = FontChangeSize(lblHelp.Font, LocalFontSize)

            MeResize()

        Catch ex As Exception

            Call ExceptionMessage(ex, "")

        Finally

        End Try

    End Sub
End Class
End Namespace
