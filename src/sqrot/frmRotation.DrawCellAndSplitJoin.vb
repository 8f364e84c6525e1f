' Paints the rotation grid's status, role, category and paid cells itself: it fills a background,
' draws a 16x16 icon from MasterImageList at the left and draws the text beside it. In other
' columns it swaps in the system highlight colors for selected rows. The rest of the partial class
' handles menu actions that read or change dancer data. Tip generation runs in a loop, and one
' helper gathers dancer ids from the second grid's selected cells. The split-all and join-all
' actions write each stored dancer record and the in-memory DancerInfoRec entry together, then
' reload the grids, regroup and notify master or slave peers.
Imports System.Data.OleDb
Imports DataStructuresX.DataStructuresX
Imports sqrot.SQROTX
Imports sqrot.SQLX
Imports sqrot.RegistryX
Imports sqrot.SessionTotalsX
Imports RenvevikStringNumberX.RenvevikStringNumberX
Imports RenvevikInputBox3X.InputBox3X
Imports sqrot.RenvevikAuditX.RenvevikAuditX1X
Imports sqrot.XtraGridTableUpdateX.XtraGridTableUpdateX1X
Imports sqrot.XtraGridTableUpdateX
Imports RenvevikDateTimeX.RenvevikDateTimeX
Imports sqrot.SessionVariablesX
Imports System.Drawing.Text
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports sqrot.XtraGridRout1X
Imports sqrot.XtraGridStartupLayoutX
Imports sqrot.XtraGridStartupLayoutX.XtraGridStartupLayoutX1X
Imports sqrot.ReadWriteStringsX
Imports sqrot.ReadWriteStringsX.ReadWriteStringsX1X
Imports sqrot.ReadWriteLongIntegersX
Imports sqrot.ReadWriteIntegersX
Imports sqrot.ReadWriteSingleX
Imports sqrot.TrackBarX
Imports sqrot.TrackBarX.TrackBarX1X
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports sqrot.FontX
Imports sqrot.ColorsX
Imports RenvevikDevExpressUtilX.RenvevikDevExpressUtilX1X
Imports sqrot.LabelerX
Imports sqrot.MasterLabelsX
Imports sqrot.MasterLabelsX.MasterLabelsX1X
Imports sqrot.ClassicLabelsX
Imports sqrot.TCPX
Imports sqrot.SlaveX
Imports sqrot.DancerNameAddrX
Imports sqrot.DancerNameAddrX.DancerNameAddrX1X
Imports sqrot.LabelParmsX
Imports sqrot.DancerOrderX
Imports sqrot.NagScreenX
Imports RotationDatabaseX.RotationDatabaseX1X
Imports HowToRotateScriptDatabaseX.HowScriptDatabaseX1X
Imports TipGenerateDatabaseX.Tip1DatabaseX1X
Imports sqrot.PrevPartnersX
Imports sqrot.SqrotDatabaseX
Imports sqrot.TrackBarX.TrackBarX2X
Imports sqrot.RotationAskRecordX
Imports sqrot.RotationAskRecordX.RotationAskRecordX1X
Imports sqrot.PercentX
Imports sqrot.StatisticsX
Imports sqrot.RenvevikConfigX
Imports sqrot.SourceEditX
Imports sqrot.SourceEditX.SourceEditX1X
Imports sqrot.OutputX
Imports sqrot.DynamicRecordX
Imports System.Drawing.Printing
Imports sqrot.FontColorForm
Imports sqrot.XtraGridColumnsComboBoxListX
Imports sqrot.GenNextTipWrapperX
Imports sqrot.OptionsForm
Imports sqrot.ScannerScanSortX
Imports sqrot.AskIntNewX
Imports sqrot.MakeSortX
Imports sqrot.EditPrevTipX
Imports RenvevikSortX
Imports RenvevikSortX.RenvevikSortX1X
Imports RenvevikLimitX
Imports RenvevikLimitX.RenvevikLimitX1X
Imports sqrot.PrintReportsX
Imports sqrot.AskListX
Imports sqrot.PrintGridX
Imports TipToStringArrayX.TipToStringArrayX1X
Imports SqrotCloseX
Imports DevExpress.XtraGrid.Localization
Imports sqrot.MyMsgBox2X
Imports sqrot.XtraGridSelectX
Imports RenvevikMath
Imports sqrot.AdjHiddenX
Imports sqrot.EzmTimerX
Imports RenvevikQuestionX
Imports sqrot.ControlsX
Imports sqrot.Form2X
Imports sqrot.Form2X.Form2X3X
Imports sqrot.ValueX
Imports System.Drawing.Drawing2D
Imports RenvevikTimeX
Imports sqrot.JoinLabelRecordX
Imports GenCode128
Imports sqrot.SqrotEncodeX
Imports sqrot.ImagesX
Imports sqrot.MacroReplaceX
Imports sqrot.MiscX
Imports sqrot.RenvevikDataGridUnmovableX
Imports sqrot.StbPrintLabelCalibX
Imports RenvevikQueueX
Imports sqrot.AlgorithmX
Imports sqrot.TimeX
Imports sqrot.EngineConstantsX
Imports sqrot.EngineOutputX
Imports sqrot.AskMultipleChoiceAndTextX
Imports RenvevikDateFormatX
Imports sqrot.SlaveUpX
Imports RenvevikROTX
Imports sqrot.GenerateNTipsX
Imports sqrot.HistCompleteX
Imports sqrot.AboutBoxX
Imports sqrot.TeacherCheckBarX
Imports sqrot.StudentGenderX
Imports sqrot.AskForVolunteerX
Imports RenvevikWeightX
Imports sqrot.DrawTipX
Imports DateTimeException
Imports DeadwoodCleanerX
Namespace sqrot
Partial Class frmRotation
    Inherits System.Windows.Forms.Form

    '2011-11-18

    Private Sub GridView1_CustomDrawCell(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles GridView1.CustomDrawCell
        '2011-11-18 new sub...move from Paint to here
        Try
            ' Returning early leaves the cell to the grid's default drawing, so no dancer lookups
            ' run while LoadDataIpFlag is set.
            If LoadDataIpFlag Then Exit Sub 'NEW 2011-12-06 causing exceptions elsewhere since data changes while doing online scan

            ' Negative row handles are the grid's non-data rows, such as group rows, so only real
            ' dancer rows get custom painting.
            If e.RowHandle < 0 Then Exit Sub 'NEW 2011-12-15

            Dim S As String
            Dim ColorBackgr As Color
            Dim ImageIndex As Integer
            Dim FontDist As Font
            Dim BrushFore As Brush
            Dim BrushBack As Brush
            Dim RectH As Rectangle
            Dim RectD As Rectangle
            Dim RectTextD As Rectangle
            Dim RectTextC As Rectangle
            Dim RectTextP As Rectangle
            Dim FixedFlag As Boolean 'NEW 2015-07-29

            ' Selection is read once from the view that raised the event, so that any branch below
            ' can replace its colors with the system highlight pair.
            Dim SelectedFlag As Boolean = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView).IsRowSelected(e.RowHandle) 'NEW 2011-12-10

            ' The four image branches follow the same steps: turn off the column's own back color,
            ' read the cell text, map it to an image index, fill, draw the icon, then draw the
            ' text 20 pixels in.
            Select Case e.Column.FieldName

                Case FIELDNAME_STATUS
                    '2011-11-14...take over full paint

                    '2015-07-28
                    Dim View1 As ColumnView
                    ' Column options and cell text come from GridControl1's main view, while
                    ' e.RowHandle comes from the sender, so the two must be the same view for the
                    ' text to match the painted row.
                    View1 = GridControl1.MainView
                    With View1.Columns.Item(FIELDNAME_STATUS).AppearanceCell.Options 'NEW 2015-07-28
                        If .UseBackColor Then
                            .UseBackColor = False 'cause background color changes to fall through, otherwise Highlight gone if Status column is Fixed 
                        End If
                    End With
                    '2015-07-28


                    S = XtraGridGetCellValueStringByRowHandle(GridControl1, e.RowHandle, FIELDNAME_STATUS)

                    ' An index of -1 means no icon. A status text that matches none of the cases
                    ' below therefore paints red with its text and no icon.
                    ImageIndex = -1 '2011-11-17
                    ColorBackgr = Color.Red 'default 

                    ' The matching is exact against the Display* strings, and each case sets both
                    ' the icon and the background color.
                    Select Case S

                        Case DisplayStatusMustDance

                            ImageIndex = 15
                            ColorBackgr = SiColorMustDance

                        Case DisplayStatusReady

                            ImageIndex = 14
                            ColorBackgr = SiColorReady

                            '2011-10-04...new code
                            Dim DancerId As Integer = XtraGridGetCellValueIntegerByRowHandle(GridControl1, e.RowHandle, FIELDNAME_DANCERID)

                            ' The grid's DancerId is mapped to its DancerInfoRec slot. An index
                            ' not above 0 leaves the plain Ready look.
                            Dim DancerIdx As Integer = DancerIdToDancerIndex(DancerId)
                            If DancerIdx > 0 Then
                                ' Only the local copy S changes to "Out Next". The cell value
                                ' stays Ready, so sorting and filtering still see the stored
                                ' status.
                                If DancerInfoRec(DancerIdx).SitoutByInNOutMFlag Then
                                    ColorBackgr = SiColorOutNext
                                    S = "Out Next"
                                    ImageIndex = 127 'actual index of the Out_Next image in the Master ImageList
                                End If
                            End If

                        Case DisplayStatusSitout

                            ImageIndex = 16
                            ColorBackgr = SiColorSitout

                        Case DisplayStatusAbsent

                            ImageIndex = 17
                            ColorBackgr = SiColorAbsent


                        ' Absent-and-hidden reuses the Absent icon 17 and is told apart only by
                        ' its background color.
                        Case DisplayStatusAbsentAndHidden '2012-01-31

                            ImageIndex = 17
                            ColorBackgr = SiColorAbsentAndHidden

                    End Select

                    ' The font is built from the grid's current font size on every paint, so the
                    ' text follows size changes made to the grid, and it is disposed after
                    ' drawing.
                    FontDist = New Font(GridControl1.Font.Name, XtraGridFontSizeGet(GridControl1)) 'NEW 2012-07-25

                    ' Selected rows ignore the status color, so the selection stays visible even
                    ' though the column's own back color was switched off above.
                    If SelectedFlag Then
                        BrushBack = New SolidBrush(SystemColors.Highlight) 'NEW 2011-12-10
                        BrushFore = New SolidBrush(SystemColors.HighlightText) 'NEW 2011-12-10
                    Else
                        BrushBack = New SolidBrush(ColorBackgr)
                        BrushFore = New SolidBrush(Color.Black)
                    End If

                    ' Rectangle is a structure, so this copies the bounds. For bounds X=100 and
                    ' Width=80, the text starts at X=120 with width 60, leaving 20 pixels for the
                    ' 16-pixel icon and a gap.
                    RectTextP = e.Bounds 'copy everything
                    RectTextP.X = RectTextP.X + 20 'center alt line
                    RectTextP.Width = RectTextP.Width - 20

                    ' Handled stays False, so the grid's own drawing still runs for this cell. The
                    ' empty DisplayText gives that drawing no value text to put over the text
                    ' drawn here.
                    e.DisplayText = String.Empty

                    With e.Graphics

                        .FillRectangle(BrushBack, e.Bounds)

                        ' The icon is centred vertically with integer division. For a cell 22
                        ' pixels high it is drawn 3 pixels below the top. An index outside the
                        ' image list throws, and the Catch below reports it.
                        If ImageIndex <> -1 Then .DrawImage(MasterImageList.Images.Item(ImageIndex), e.Bounds.X, e.Bounds.Y + (e.Bounds.Height - 16) \ 2, 16, 16)
                        'NEW 2011-11-17 it always Pads if added image...note: array is zero-based; images are 16x16

                        .DrawString(S, FontDist, BrushFore, RectTextP)

                    End With

                    ' This handler runs for every visible cell on every repaint, so the per-cell
                    ' font and brushes are released here rather than left to collection.
                    FontDist.Dispose()
                    BrushBack.Dispose()
                    BrushFore.Dispose()

                    ' The custom drawing relies on the cleared DisplayText above rather than on
                    ' Handled to keep the grid's own text off this cell.
                    e.Handled = False

                ' Role is painted like Status, except that unselected cells use white, or
                ' ColorGridFixedColumnsBack when the column is pinned left, instead of a color per
                ' value.
                Case FIELDNAME_ROLE
                    '2011-11-17...take over full paint

                    FixedFlag = False '2015-07-29

                    '2015-07-29
                    Dim View1 As ColumnView
                    Dim Column1 As GridColumn
                    View1 = GridControl1.MainView
                    Column1 = View1.Columns.Item(FIELDNAME_ROLE)

                    ' Only a left-pinned column counts as fixed here. A column pinned right is
                    ' painted white.
                    FixedFlag = (Column1.Fixed = FixedStyle.Left) '2015-07-29

                    With Column1.AppearanceCell.Options 'NEW 2015-07-28
                        If .UseBackColor Then
                            .UseBackColor = False 'cause background color changes to fall through, otherwise Highlight gone if Status column is Fixed 
                        End If
                    End With
                    '2015-07-28


                    S = XtraGridGetCellValueStringByRowHandle(GridControl1, e.RowHandle, FIELDNAME_ROLE)

                    ImageIndex = -1
                    ' Role text outside the three known values is still drawn, but with no icon.
                    Select Case S
                        Case DisplayRoleAny : ImageIndex = 63
                        Case DisplayRoleBoy : ImageIndex = 61
                        Case DisplayRoleGirl : ImageIndex = 62
                    End Select

                    FontDist = New Font(GridControl1.Font.Name, XtraGridFontSizeGet(GridControl1)) 'NEW 2012-07-25

                    If SelectedFlag Then
                        BrushBack = New SolidBrush(SystemColors.Highlight) 'NEW 2011-12-10
                        BrushFore = New SolidBrush(SystemColors.HighlightText) 'NEW 2011-12-10
                    Else
                        If FixedFlag Then
                            BrushBack = New SolidBrush(ColorGridFixedColumnsBack)
                        Else
                            BrushBack = New SolidBrush(Color.White) 'NEW 2011-12-10
                        End If
                        BrushFore = New SolidBrush(Color.Black)
                    End If

                    RectTextP = e.Bounds 'copy everything
                    RectTextP.X = RectTextP.X + 20 'center alt line
                    RectTextP.Width = RectTextP.Width - 20

                    e.DisplayText = String.Empty 'blank out displaytext

                    With e.Graphics

                        .FillRectangle(BrushBack, e.Bounds)

                        If ImageIndex <> -1 Then .DrawImage(MasterImageList.Images.Item(ImageIndex), e.Bounds.X, e.Bounds.Y + (e.Bounds.Height - 16) \ 2, 16, 16)
                        'NEW 2011-11-17 it always Pads if added image...note: array is zero-based; images are 16x16

                        .DrawString(S, FontDist, BrushFore, RectTextP)

                    End With

                    e.Handled = False

                ' Category repeats the Role steps with its own three icons and the same 20-pixel
                ' text offset.
                Case FIELDNAME_CATEGORY
                    '2011-11-17...take over full paint

                    FixedFlag = False '2015-07-29

                    '2015-07-29
                    Dim View1 As ColumnView
                    Dim Column1 As GridColumn
                    View1 = GridControl1.MainView
                    Column1 = View1.Columns.Item(FIELDNAME_CATEGORY)

                    FixedFlag = (Column1.Fixed = FixedStyle.Left) '2015-07-29

                    With Column1.AppearanceCell.Options 'NEW 2015-07-28
                        If .UseBackColor Then
                            .UseBackColor = False 'cause background color changes to fall through, otherwise Highlight gone if Status column is Fixed 
                        End If
                    End With
                    '2015-07-28


                    S = XtraGridGetCellValueStringByRowHandle(GridControl1, e.RowHandle, FIELDNAME_CATEGORY)

                    ImageIndex = -1
                    Select Case S
                        Case DisplayCategoryNormal : ImageIndex = 20
                        Case DisplayCategoryAngel : ImageIndex = 19
                        Case DisplayCategoryStudent : ImageIndex = 18
                    End Select

                    FontDist = New Font(GridControl1.Font.Name, XtraGridFontSizeGet(GridControl1)) 'NEW 2012-07-25

                    If SelectedFlag Then
                        BrushBack = New SolidBrush(SystemColors.Highlight) 'NEW 2011-12-10
                        BrushFore = New SolidBrush(SystemColors.HighlightText) 'NEW 2011-12-10
                    Else
                        If FixedFlag Then
                            BrushBack = New SolidBrush(ColorGridFixedColumnsBack)
                        Else
                            BrushBack = New SolidBrush(Color.White) 'NEW 2011-12-10
                        End If
                        BrushFore = New SolidBrush(Color.Black)
                    End If

                    RectTextC = e.Bounds 'copy everything
                    RectTextC.X = RectTextC.X + 20 'center alt line
                    RectTextC.Width = RectTextC.Width - 20

                    e.DisplayText = String.Empty 'blank out displaytext

                    With e.Graphics

                        .FillRectangle(BrushBack, e.Bounds)

                        If ImageIndex <> -1 Then .DrawImage(MasterImageList.Images.Item(ImageIndex), e.Bounds.X, e.Bounds.Y + (e.Bounds.Height - 16) \ 2, 16, 16)
                        'NEW 2011-11-17 it always Pads if added image...note: array is zero-based; images are 16x16

                        .DrawString(S, FontDist, BrushFore, RectTextC)

                    End With

                    e.Handled = False

                ' Paid knows only the yes and no values. Anything else, including an empty cell,
                ' shows its text with no icon.
                Case FIELDNAME_PAID
                    '2011-11-17...take over full paint

                    FixedFlag = False '2015-07-29

                    '2015-07-29
                    Dim View1 As ColumnView
                    Dim Column1 As GridColumn
                    View1 = GridControl1.MainView
                    Column1 = View1.Columns.Item(FIELDNAME_PAID)

                    FixedFlag = (Column1.Fixed = FixedStyle.Left) '2015-07-29

                    With Column1.AppearanceCell.Options 'NEW 2015-07-28
                        If .UseBackColor Then
                            .UseBackColor = False 'cause background color changes to fall through, otherwise Highlight gone if Status column is Fixed 
                        End If
                    End With
                    '2015-07-28


                    S = XtraGridGetCellValueStringByRowHandle(GridControl1, e.RowHandle, FIELDNAME_PAID)

                    ImageIndex = -1
                    Select Case S
                        Case DisplayPaidYes : ImageIndex = 64
                        Case DisplayPaidNo : ImageIndex = 65
                    End Select

                    FontDist = New Font(GridControl1.Font.Name, XtraGridFontSizeGet(GridControl1)) 'NEW 2012-07-25

                    If SelectedFlag Then
                        BrushBack = New SolidBrush(SystemColors.Highlight) 'NEW 2011-12-10
                        BrushFore = New SolidBrush(SystemColors.HighlightText) 'NEW 2011-12-10
                    Else
                        If FixedFlag Then
                            BrushBack = New SolidBrush(ColorGridFixedColumnsBack)
                        Else
                            BrushBack = New SolidBrush(Color.White) 'NEW 2011-12-10
                        End If
                        BrushFore = New SolidBrush(Color.Black)
                    End If

                    RectTextC = e.Bounds 'copy everything
                    RectTextC.X = RectTextC.X + 20 'center alt line
                    RectTextC.Width = RectTextC.Width - 20

                    e.DisplayText = String.Empty 'blank out displaytext

                    With e.Graphics

                        .FillRectangle(BrushBack, e.Bounds)

                        If ImageIndex <> -1 Then .DrawImage(MasterImageList.Images.Item(ImageIndex), e.Bounds.X, e.Bounds.Y + (e.Bounds.Height - 16) \ 2, 16, 16)
                        'NEW 2011-11-17 it always Pads if added image...note: array is zero-based; images are 16x16

                        .DrawString(S, FontDist, BrushFore, RectTextC)

                    End With

                    e.Handled = False

                ' Other columns keep the grid's normal drawing. For selected rows, only
                ' e.Appearance is changed so that the normal drawing uses highlight colors.
                Case Else 'NEW 2011-11-18 what gets URmarked for specific rows?  if I do just a simple underline, then no images...

                    If SelectedFlag Then     'selected 'can't underline, because background colors blend (underline ends in white)...so use background
                        'NEW 2011-11-18...being a repeat column still draws the color, since somebody did it earlier
                        'override: must change e.Appearance, since this sub is after "the cake is baked" (changed a ton of code to prevent this earlier...not worth it)
                        With e.Appearance
                            .BackColor = SystemColors.Highlight
                            .ForeColor = SystemColors.HighlightText
                        End With
                    End If

            End Select

        Catch ex As Exception
            ' A painting error is reported rather than raised out of the grid's paint. Because
            ' this runs per cell, one fault can be reported once for each cell painted.
            ExceptionMessage(ex)
        End Try

    End Sub
    ''' <summary>
    ''' DisplayType 1 focuses the first grid and 2 the second. Any other value leaves focus where it
    ''' is.
    ''' </summary>
    Private Sub SetFocusToGrid()

        Select Case CurDynamicRec.DisplayType
            Case 1
                SetFocusTo(GridControl1)

            Case 2
                SetFocusTo(GridControl2)

        End Select

    End Sub

    Private Sub mnuStatisticsGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStatisticsGrid.Click

        Dim PresentatorId As Integer
        Dim SelectedIdArray() As Integer
        Dim SelectedIdArrayCount As Integer

        Try
            ' The selected-id array is read from element 1, so it is used 1-based. Only the first
            ' selected dancer is passed, even when several are selected, and -1 is kept when none
            ' is selected.
            PresentatorId = -1 '-1 default return all
            SelectedIdArray = GetSelectedIds(SelectedIdArrayCount)
            If SelectedIdArrayCount > 0 Then PresentatorId = SelectedIdArray(1)

            StatisticsGrid(PresentatorId, CurRotationRec)

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try

    End Sub

    Private Sub mnuGenerateNTips_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGenerateNTips.Click
        MeGenerateNTips()
    End Sub
    ''' <summary>
    ''' DebugGenerateFlag is set for the whole run and cleared at the end, so other code can tell
    ''' that tips are being made in bulk here.
    ''' </summary>
    Private Sub MeGenerateNTips()
        '2011-11-29 debugging

        Dim OkayFlag As Boolean
        Dim Status As Boolean

        DebugGenerateFlag = True

        Try

            Dim NTips As Integer
            ' The count defaults to 20 the first time and is limited to between 1 and
            ' MAX_NUMBER_OF_TIPS when asked.
            NTips = RegistryReadInt32(REG_GENERATE_N_TIPS, 20)

            ' AskInt32 fills NTips and OkayFlag and keeps the value between 1 and
            ' MAX_NUMBER_OF_TIPS. On cancel, OkayFlag stays False, and nothing is generated or
            ' saved.
            AskInt32("Generate N Tips", "Enter Tips to Generate:", _
                            NTips, OkayFlag, 1, MAX_NUMBER_OF_TIPS, 6)

            If OkayFlag Then

                ' The count is saved only after it is accepted, so the next prompt starts from the
                ' last accepted count rather than 20.
                RegistryWriteInt32(REG_GENERATE_N_TIPS, NTips)

                For I As Integer = 1 To NTips

                    ' The check runs before each tip and stops the loop at the first refusal, so
                    ' fewer than NTips tips may be generated with no separate message.
                    If Not OkayToGenerateTip(Me, CurRotationRec, 0, Status) Then Exit For

                    GenerateTipOne(Me, CurRotationRec, Status, 0, 1)

                    ' The display is refreshed after each tip rather than once at the end, so each
                    ' generated tip is applied before the next check runs.
                    UpdateAfterTipDisplay(False, True)

                Next I

            End If

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try

        ' This sits after the Try block, so the flag is cleared even when generation throws and
        ' the error is caught.
        DebugGenerateFlag = False

    End Sub

    ''' <summary>
    ''' Returns a 1-based array with one dancer id for each selected cell, with -1 in element 0. For
    ''' example, two selected cells give {-1, id1, id2}. Ids are not deduplicated, and if an error
    ''' occurs partway, the ids gathered so far are returned.
    ''' </summary>
    Private Function GridTwoGetSelectedArrayUniqueId(ByRef GridControl As DevExpress.XtraGrid.GridControl) As Integer()

        Dim SelectedIds(0) As Integer
        SelectedIds(0) = -1
        Dim Cnt As Integer = 0
        Dim View1 As GridView
        Dim Cells() As GridCell
        Dim CellIdx As Integer

        Try
            View1 = GridControl.MainView
            If View1 IsNot Nothing Then
                Cells = View1.GetSelectedCells()
                ' Resizing to Cells.Length leaves slots 1 to Length for the ids, while slot 0
                ' keeps its -1.
                ReDim Preserve SelectedIds(Cells.Length)
                For CellIdx = 0 To Cells.Length - 1
                    Cnt = Cnt + 1
                    With Cells(CellIdx)
                        ' Grid2DancerId is indexed by row from 1, while data row handles start at
                        ' 0, hence the +1. The column handle selects the column slot.
                        SelectedIds(Cnt) = Grid2DancerId(.RowHandle + 1, .Column.ColumnHandle)
                    End With
                Next CellIdx
            End If

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try

        ' The array is trimmed to the count actually filled. With no view or no selection, the
        ' result is just {-1}.
        ReDim Preserve SelectedIds(Cnt)
        Return SelectedIds

    End Function

    ''' <summary>
    ''' After confirmation, every dancer with a desired partner is made single, both in the stored
    ''' record and in DancerInfoRec. Both members of a couple carry partner ids, so each couple is
    ''' counted twice. For example, three couples give Cnt 6 and a message of 3.
    ''' </summary>
    Private Sub MeSplitAllCouples()
        '2014-03-12
        'allowed if any couple is selected, as long as "split all" is allowed

        Dim Message As String
        Dim Result As MsgBoxResult
        Dim DancerId As Integer
        Dim DancerRec As RotDancerRecord
        Dim Cnt As Integer

        Try

            Message = "Split all couples into singles?"

            Result = MyMsgBox2(Message, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Confirm Split All")

            If Not Result = MsgBoxResult.Ok Then Exit Sub

            Cnt = 0
            For DancerIdx As Integer = 1 To NumberOfDancers
                If DancerInfoRec(DancerIdx).DesiredPartnerId > 0 Then
                    DancerId = DancerInfoRec(DancerIdx).DancerId

                    ' The stored record for this rotation is read. When the result has DancerId
                    ' not above 0, the write and the count are skipped, but the in-memory entry
                    ' below is still cleared.
                    DancerRec = RotDancerRecRead(100, CurRotationRec.RotationId, DancerId, 1)

                    If DancerRec.DancerId > 0 Then
                        Cnt = Cnt + 1
                        DancerRec.PartnerId = -1 '2014-03-12
                        DancerRec.CoupleName = String.Empty '2014-03-12
                        RotDancerRecWrite(DancerRec)
                    End If

                    ' Clearing the in-memory entry keeps DancerInfoRec in step with what the
                    ' reload and the grouping code read next.
                    With DancerInfoRec(DancerIdx)
                        .DesiredPartnerId = -1 '2014-03-12
                        .CoupleName = String.Empty '2014-03-12
                    End With
                End If
            Next DancerIdx

            ' Data is reloaded and buttons refreshed only when at least one stored record was
            ' written.
            If Cnt > 0 Then

                LoadData(1)

                UpdateButtons()

            End If

            ' Couple grouping in either grid is refreshed even when nothing was written, because
            ' in-memory entries may still have been cleared.
            If GroupByCoupleOneFlag Then GroupByCoupleName( _
                                            13, True) 'refresh groups (order changed)
            If GroupByCoupleTwoFlag Then Grid2Reload()

            If Cnt <= 0 Then
                Message = "No changes made."
            Else
                ' Integer division halves the dancer count into couples. An odd count such as 5
                ' reports 2.
                Message = Plural(Cnt \ 2, "couple", 513) & "split into singles."

                ' Master or slave peers are told of a status change only when at least one stored
                ' record was written.
                If SlaveModeFlag Then SlaveDataChanged(-1, enumMS.StatusChanged, String.Empty)
                If MasterModeFlag Then MasterDataChanged(-1, enumMS.StatusChanged, String.Empty)

            End If
            MyMsgBox2NoReturn(Message, MsgBoxStyle.OkOnly, "Split All")

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try

    End Sub
    ''' <summary>
    ''' After confirmation, each single dancer whose lookup gives a partner who is present and also
    ''' single is joined to that partner. Both stored records and both DancerInfoRec entries get
    ''' each other's id and the same couple name, so Cnt counts couples.
    ''' </summary>
    Private Sub MeJoinAllCouples()
        '2016-06-18

        Dim Message As String
        Dim Result As MsgBoxResult
        Dim DancerId As Integer
        Dim PartnerId As Integer
        Dim CoupleName As String = String.Empty

        Dim DancerRec As RotDancerRecord
        Dim DancerIdx As Integer
        Dim PartnerIdx As Integer
        Dim Cnt As Integer

        Try

            Message = "Join all singles with their desired partners?"

            Result = MyMsgBox2(Message, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Confirm Join All")

            If Not Result = MsgBoxResult.Ok Then Exit Sub

            Cnt = 0
            For DancerIdx = 1 To NumberOfDancers
                If DancerInfoRec(DancerIdx).DesiredPartnerId <= 0 Then
                    DancerId = DancerInfoRec(DancerIdx).DancerId
                    ' PartnerId and CoupleName are read after this lookup. A PartnerId not above 0
                    ' means there is no one to join, and the dancer is skipped.
                    DancerIdToPartnerIdAndCoupleName(DancerId, PartnerId, CoupleName)
                    If PartnerId > 0 Then
                        PartnerIdx = DancerIdToDancerIndex(PartnerId)
                        If PartnerIdx > 0 Then

                            ' Requiring the partner to be single keeps an existing couple from
                            ' being broken up, and it keeps both sides of each link pointing at
                            ' each other.
                            If DancerInfoRec(PartnerIdx).DesiredPartnerId <= 0 Then 'single
                                Cnt = Cnt + 1

                                'add to dancer first...get file
                                DancerRec = RotDancerRecRead(200, CurRotationRec.RotationId, DancerId, 1)
                                DancerRec.PartnerId = PartnerId '2016-06-18
                                DancerRec.CoupleName = CoupleName '2016-06-18
                                RotDancerRecWrite(DancerRec)
                                With DancerInfoRec(DancerIdx)
                                    .DesiredPartnerId = PartnerId '2014-03-12
                                    .CoupleName = CoupleName '2014-03-12
                                End With

                                'add to partner
                                DancerRec = RotDancerRecRead(200, CurRotationRec.RotationId, PartnerId, 1)
                                ' Pointing the partner back at the dancer makes the link
                                ' symmetric. Because the partner's in-memory entry is updated too,
                                ' the loop skips the partner when it reaches that index. If A and
                                ' B want each other, A's pass joins both, Cnt becomes 1, and B's
                                ' pass skips B.
                                DancerRec.PartnerId = DancerId '2016-06-18
                                DancerRec.CoupleName = CoupleName '2016-06-18
                                RotDancerRecWrite(DancerRec)
                                With DancerInfoRec(PartnerIdx)
                                    .DesiredPartnerId = DancerId '2014-03-12
                                    .CoupleName = CoupleName '2014-03-12
                                End With

                            End If

                        End If

                    End If

                End If

            Next DancerIdx

            If Cnt > 0 Then

                LoadData(1)

                UpdateButtons()

            End If

            If GroupByCoupleOneFlag Then GroupByCoupleName( _
                                           12, True) 'refresh groups (order changed)
            If GroupByCoupleTwoFlag Then Grid2Reload()

            If Cnt <= 0 Then
                Message = "No changes made."
            Else
                ' Cnt already counts pairs here, so it is used as is, unlike the halved count in
                ' the split-all action.
                Message = Plural(Cnt, "couple", 513) & "created."

                If SlaveModeFlag Then SlaveDataChanged(-1, enumMS.StatusChanged, String.Empty)
                If MasterModeFlag Then MasterDataChanged(-1, enumMS.StatusChanged, String.Empty)

            End If
            MyMsgBox2NoReturn(Message, MsgBoxStyle.OkOnly, "Join All")

        Catch ex As Exception
            ExceptionMessage(ex)
        End Try

    End Sub


End Class
End Namespace
