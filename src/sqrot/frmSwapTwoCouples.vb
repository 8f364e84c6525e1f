' Shows a dialog where the user picks one couple from each of two identical lists for the current
' tip, and accepts the pair only when the two couples are in different squares. On load, both
' grids are built from one shared column layout and filled from the SQROTX data, one row per
' role-1 dancer who has a partner. Every focus, selection or row-count change in either grid
' re-runs UpdateButtons, which enables or disables OK. OK copies the focused row IDs into
' DancerIndexOne and DancerIndexTwo and sets ReturnValue to vbOK. Every other way of closing
' leaves the vbCancel value that Load sets.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo


Namespace sqrot
Friend Class frmSwapTwoCouples
    Inherits System.Windows.Forms.Form

    Const REG_SAVE_LOCATION As String = "frmSwapTwoCouples"
    Const REG_FONT_SIZE As String = "SwapTwoCouplesFontSize"
    ''' <summary>
    ''' The hidden ID column holds the dancer index IDancer of the row's role-1 dancer, and it is
    ''' the unique id the grid helpers look rows up by.
    ''' </summary>
    Const FIELDNAME_HIDDEN_ID As String = "ID"
    Const FIELDNAME_COUPLE As String = "Couple"
    Const FIELDNAME_SQUARE As String = "Square"

    ''' <summary>
    ''' Tip indexes the SQROTX per-tip tables, while TipOffset + Tip is used only in the window
    ''' title, so both must be set before the form loads.
    ''' </summary>
    Public Tip As Integer
    Public TipOffset As Integer

    ''' <summary>
    ''' These are the outputs, and they are only meaningful when ReturnValue is vbOK. Each holds a
    ''' dancer index, not a DancerId.
    ''' </summary>
    Public DancerIndexOne As Integer
    Public DancerIndexTwo As Integer

    ''' <summary>
    ''' This is the text put in the Square column for an out couple whose square code is not -5.
    ''' </summary>
    Public OutIndicatorStr As String = ""

    Public ReturnValue As MsgBoxResult

    ''' <summary>
    ''' This first-time flag limits the Activated work to a single run, because Activated fires
    ''' again each time the form regains focus.
    ''' </summary>
    Dim ThisFormFtt As Boolean = True
    Dim LocalFontSize As Single

    Dim MeGridInfo As clsGridDataInformation

    Dim GridDataTable1 As DataTable
    Dim GridDataTable2 As DataTable

    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        Try

            If ThisFormFtt Then
                ThisFormFtt = False

                UpdateButtons()
                Call SetFocusTo(GridControl1)

                Call MeResize()

            End If

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' The form's properties are saved under REG_SAVE_LOCATION on every close, whether it ends in
    ''' OK or Cancel.
    ''' </summary>
    Private Sub Me_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Call FormPropertiesNewX.FormPropertiesSaveNew(Me, REG_SAVE_LOCATION)
    End Sub

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ' Cancel is the default, so closing by Escape, Ctrl+Q, Cancel or the window box all
            ' report cancel to the caller.
            ReturnValue = vbCancel

            Call CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
            Call SetPictureRout.FormSetIcon(Me, 67)

            Me.Text = "Tip # " & (TipOffset + Tip) & " - Swap Two Couples"

            ' One font size, read from the registry with range bounds 7 and 18, is shared by the
            ' help label and both grids.
            LocalFontSize = RegistryX.RegistryReadSingleWithRange(REG_FONT_SIZE, 7.0!, 18.0!, 10)
            lblHelp.Font = FontRout.FontChangeSize(lblHelp.Font, LocalFontSize)

            Call SetPictureRout.ButtonSetPicture(cmdOK, 67, 0)

            ' The order matters: MeGridInfo must exist before GridInit reads it, and GridInit
            ' stores the new DataTable through ByRef before GridPopulate adds rows to it.
            Call MeGridInfoInitialize()
            Call GridInit(GridControl1, GridDataTable1)
            Call GridInit(GridControl2, GridDataTable2)
            Call GridPopulate(GridControl1, GridDataTable1)
            Call GridPopulate(GridControl2, GridDataTable2)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeOk()
        Try

            ' The unique id is the hidden ID column, so the caller receives dancer indexes here.
            DancerIndexOne = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
            DancerIndexTwo = XtraGridGetUniqueIdOfFocusedRow(GridControl2)

            ReturnValue = vbOK
            Me.Close()

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeGridInfoInitialize()
        Try

            MeGridInfo = New clsGridDataInformation

            With MeGridInfo
                Call .ColumnAdd(FIELDNAME_HIDDEN_ID, 0, -1, "", 1, "")
                Call .ColumnAdd(FIELDNAME_COUPLE, 170, -1, "", 2, "")
                Call .ColumnAdd(FIELDNAME_SQUARE, 67, 30, "", 130, "")
            End With

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Both parameters are ByRef so that the DataTable created here is written back into the form
    ''' field the caller passed in.
    ''' </summary>
    Private Sub GridInit(ByRef GridControl As GridControl, ByRef GridDataTable As DataTable)
        Try

            Call XtraGridInitGridView(GridControl, "", 513, 0)
            GridDataTable = XtraGridCreateFromGridInfo(GridControl, MeGridInfo, GifImageList, FIELDNAME_HIDDEN_ID)
            ' Rows are shown sorted by couple name, so their display order differs from dancer
            ' index order.
            Call XtraGridSortByColumn(GridControl, FIELDNAME_COUPLE, XtraGridSort.Ascending, True)
            Call XtraGridFontSizePut(GridControl, LocalFontSize)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub UpdateButtons()
        Dim MeOkX As Boolean
        Dim IdOne As Integer
        Dim IdTwo As Integer
        Dim SquareOne As Integer
        Dim SquareTwo As Integer

        Try

            ' OK is enabled only if both grids have a selection, the two focused rows differ, and
            ' their Square values differ. For example, ID 4 in both grids disables OK. ID 4 and ID
            ' 9 both in square 2 also disable it.
            MeOkX = (Not XtraGridNothingIsSelected(GridControl1))

            If MeOkX Then
                MeOkX = (Not XtraGridNothingIsSelected(GridControl2))
            End If

            If MeOkX Then
                IdOne = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
                IdTwo = XtraGridGetUniqueIdOfFocusedRow(GridControl2)
                ' Both grids list the same rows, so picking the same couple twice is possible here
                ' and must be rejected.
                MeOkX = (IdOne <> IdTwo)

                If MeOkX Then
                    SquareOne = ValInt32(clsDataTable.CellGetByUniqueId_String(GridDataTable1, IdOne, FIELDNAME_SQUARE, 0))
                    SquareTwo = ValInt32(clsDataTable.CellGetByUniqueId_String(GridDataTable2, IdTwo, FIELDNAME_SQUARE, 0))
                    MeOkX = (SquareOne <> SquareTwo)
                End If

            End If

            cmdOK.Enabled = MeOkX

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub GridPopulate(ByRef GridControl As GridControl, ByRef GridDataTable As DataTable)
        Dim NewCoupleFl As Boolean
        Dim CoupleName As String
        Dim NewRow As DataRow

        Dim AllowOneSexNSquaresFl As Boolean

        Dim IDancer, IPartner, JDancer As Integer
        Dim ISquare As Integer
        Dim IPartnerId, DancerId As Integer
        Dim DesiredPartnerId As Integer

        Dim IsDancerRecodrIdx As Integer

        Dim TempString As String

        Dim NewCp1Fl As Boolean
        Dim NewCp2Fl As Boolean

        Dim ICod As Integer

        Try

            ' For each dancer, JDancer becomes the index of this tip's partner, and a value of 0
            ' or less means no partner is assigned.
            For IDancer = 1 To SQROTX.NumberOfDancers
                ISquare = SQROTX.NameTipRec(IDancer, Tip).SetNumber

                JDancer = SQROTX.DancerIdToDancerIndex(SQROTX.TipDataRec(Tip).PartnerIdThisTip(IDancer))

                If JDancer <= 0 Then
                    ' For square codes -6, -5 and -1, the desired partner is used as a fallback,
                    ' but only if that partner is also not placed in a square this tip. Code -3
                    ' keeps no partner. Any other code shows a warning and the loop goes on.
                    Select Case ISquare
                        Case -6, -5, -1
                            IPartnerId = SQROTX.DancerInfoRec(IDancer).DesiredPartnerId

                            If (IPartnerId > 0) Then
                                IPartner = SQROTX.DancerIdToDancerIndex(IPartnerId)

                                If (SQROTX.NameTipRec(IPartner, Tip).SetNumber <= 0) Then
                                    JDancer = IPartner

                                End If
                            End If

                        Case -3        '   final round.offender OR see tbone

                        Case Else
                            Call MyMsgBox2NoReturn("frmSwapTwoCouples.GridPopulate: ISquare=" & ISquare & vbCrLf & "IDancer=" & IDancer & "   JDancer=" & JDancer, MsgBoxStyle.Exclamation, "", MyMsgBox2X.MMB2.ME, 10, 0, 0, "", "", "")
                    End Select

                End If

                ' NewCoupleFl is true only when this tip's partner is the dancer's desired
                ' partner, and in that case the stored couple name is shown instead of two joined
                ' names.
                NewCoupleFl = False

                If (JDancer > 0) Then

                    DancerId = SQROTX.DancerInfoRec(IDancer).DancerId
                    IPartnerId = SQROTX.DancerInfoRec(IDancer).DesiredPartnerId
                    DesiredPartnerId = -1

                    If (IPartnerId > 0) Then

                        If SQROTX.DancerInfoRec(JDancer).DancerId = IPartnerId Then
                            NewCoupleFl = True

                        End If
                    End If
                End If

                ' Only role-1 dancers produce rows, so each couple appears once, keyed by that
                ' dancer's index.
                NewCp1Fl = (SQROTX.TipDataRec(Tip).RoleThisTip(IDancer) = 1)

                If NewCp1Fl Then

                    If NewCoupleFl Then
                        TempString = SQROTX.CleanName(SQROTX.DancerInfoRec(IDancer).CoupleName)
                    ElseIf JDancer <= 0 Then
                        ' A role-1 dancer with no partner gets no row at all.
                        NewCp1Fl = False
                        TempString = String.Empty
                    Else
                        ' Otherwise the name is built from both long names joined by
                        ' CoupleDelimiter.
                        TempString = SQROTX.CleanName(SQROTX.DancerInfoRec(IDancer).LongName) & SQROTX.CoupleDelimiter & SQROTX.CleanName(SQROTX.DancerInfoRec(JDancer).LongName)
                    End If

                    If NewCp1Fl Then

                        With GridDataTable
                            NewRow = .NewRow

                            NewRow(FIELDNAME_HIDDEN_ID) = IDancer
                            NewRow(FIELDNAME_COUPLE) = TempString

                            ' A positive square is left-padded to width 3, so 7 becomes "  7".
                            ' Code -5 shows RequestedOutStr, and any other code of 0 or less shows
                            ' OutIndicatorStr.
                            If (ISquare <= 0) Then

                                If (ISquare = -5) Then
                                    NewRow(FIELDNAME_SQUARE) = SQROTX.RequestedOutStr
                                Else
                                    NewRow(FIELDNAME_SQUARE) = OutIndicatorStr
                                End If
                            Else
                                NewRow(FIELDNAME_SQUARE) = ISquare.ToString.PadLeft(3)
                            End If

                            .Rows.Add(NewRow)

                        End With
                    End If
                End If
            Next IDancer

            ' The grid first tries a selection by unique id, and then falls back so that some row
            ' is selected whenever rows exist, which lets UpdateButtons start from a selection.
            Call XtraGridSelectByUniqueId(GridControl, 1, 1)
            Call XtraGridSelectNodeIfNoneSelected(GridControl)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Call MeOk()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' All six grid event handlers route to UpdateButtons, so the OK state always follows both
    ''' grids.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Call UpdateButtons()
    End Sub

    Private Sub GridView1_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.RowCountChanged
        Call UpdateButtons()
    End Sub

    Private Sub GridView1_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        Call UpdateButtons()
    End Sub

    Private Sub GridView2_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView2.FocusedRowChanged
        Call UpdateButtons()
    End Sub

    Private Sub GridView2_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView2.RowCountChanged
        Call UpdateButtons()
    End Sub

    Private Sub GridView2_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView2.SelectionChanged
        Call UpdateButtons()
    End Sub


    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call MeResize()
    End Sub
    ''' <summary>
    ''' The two grids split the width equally with three margins. With a ScaleWidth of 400, each
    ''' grid is (400-48)\2 = 176 wide, placed at 16 and 208, which leaves a 16 margin on the right.
    ''' </summary>
    Private Sub MeResize()
        Dim Left As Integer
        Dim Margin As Integer = 16
        Dim Top As Integer
        Dim Width As Integer
        Dim Height As Integer
        Dim X As Integer
        Dim ScaleHeight As Integer
        Dim ScaleWidth As Integer

        Try

            Call GetScaleWidthHeight(Me, ScaleWidth, 400, ScaleHeight, 200)

            ' The grids start below the help label, with a gap equal to the label's own top
            ' offset.
            Top = lblHelp.Top * 2 + lblHelp.Height
            Left = Margin
            Width = (ScaleWidth - (3 * Margin)) \ 2
            ' The height leaves room for two margins and one row of buttons under the grids.
            Height = ScaleHeight - Top - Margin * 2 - cmdOK.Height

            Call GridControl1.SetBounds(Left, Top, Width, Height)

            Left = Left + (Width + Margin)

            Call GridControl2.SetBounds(Left, Top, Width, Height)

            ' Buttons go one margin below the grids, with Cancel at the right edge, OK to its
            ' left, and the font button at the left margin.
            Top = Top + Height + Margin
            X = ScaleWidth - Margin - cmdCancel.Width

            Call ButtonMove(cmdCancel, X, Top, -1)

            X = X - Margin - cmdOK.Width

            Call ButtonMove(cmdOK, X, Top, -1)

            Call ButtonMove(cmdFontSize, Margin, Top, -1)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' The size chosen on grid 1 is copied to grid 2, saved to the registry, and applied to the
    ''' label. The layout is then redone so it follows the label's current height.
    ''' </summary>
    Private Sub cmdFontSize_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFontSize.Click
        Try

            Call XtraGridFontsizeSelect(Me, GridControl1)
            LocalFontSize = XtraGridFontSizeGet(GridControl1)
            Call XtraGridFontSizePut(GridControl2, LocalFontSize)
            Call RegistryWriteSingle(REG_FONT_SIZE, LocalFontSize)
            lblHelp.Font = FontRout.FontChangeSize(lblHelp.Font, LocalFontSize)
            Call MeResize()

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub
End Class
End Namespace
