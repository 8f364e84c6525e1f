' Shows the rotations stored in the rotation table in a grid so the user can pick one to open or,
' when bit 0 of OptionMask is set, pick a source for importing a dancer list. The same dialog can
' create, rename, edit preferences for, delete, clone, clear the web ID of, and undo all tips of
' rotations. The caller sets CurRotationId, IgnoreRotationId and OptionMask before showing the
' form. On load, the incoming id is moved aside and the outputs are reset, so only the OK path
' returns a rotation. Rows are loaded on first activation, and every action that changes records
' reloads through LoadData with the id that should stay selected. Grid focus, selection and
' row-count events all go through AfterNavigate to keep the buttons and status line in step, and
' the rotation already loaded elsewhere is shielded from delete, undo and clear-web-ID.
Imports System.Text
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace sqrot
Friend Class frmRotationSelect

	''' <summary>
	''' Both input and output. Before showing, it names the rotation to preselect. Me_Load then
	''' resets it to -1, and only MeOk sets it again, so a cancelled dialog leaves -1.
	''' </summary>
	Public CurRotationId As Integer

	'Input field
	Public IgnoreRotationId As Integer = -1

	'Output fields
	Public UpdatedCurrentFlag As Boolean = False
	''' <summary>
	''' Starts as Cancel in Me_Load and becomes Ok only in MeOk, just before the form closes.
	''' </summary>
	Public ReturnValue As MsgBoxResult
	''' <summary>
	''' Bit 0 switches the dialog to import mode: it changes the title and OK caption, and it
	''' disables the New button.
	''' </summary>
	Public OptionMask As Short = 0

	''' <summary>
	''' Registry key for the grid layout. It is read in GridInit and written in Me_FormClosed.
	''' </summary>
	Const GRID_SAVE As String = "ReadRotation2"
	''' <summary>
	''' Registry key holding the last rotation opened with OK. Me_Load falls back to it when no
	''' current id was passed in.
	''' </summary>
	Const REG_ROTATION_ID As String = "ReadRotationSaveId"

	''' <summary>
	''' Column names shared by the grid definition, the DataTable rows built in LoadData, and every
	''' cell lookup by name.
	''' </summary>
	Const FIELDNAME_DESCRIPTION As String = "Rotation"
	Const FIELDNAME_NUM_DANCERS As String = "Dancers"
	Const FIELDNAME_NUM_BOY As String = "Boys"
	Const FIELDNAME_NUM_GIRL As String = "Girls"
	Const FIELDNAME_NUM_ANY As String = "Any"
	Const FIELDNAME_NUM_TIPS As String = "Tips"
	Const FIELDNAME_TIP_OFFSET As String = "TipOffset"
	Const FIELDNAME_ATTRIBUTES As String = "Attributes"
	Const FIELDNAME_STUDENTS As String = "Students"
	Const FIELDNAME_ANGELS As String = "Angels"
	Const FIELDNAME_STAR_TIPS As String = "Star Tips"
	Const FIELDNAME_TLM As String = "LastModified"
	''' <summary>
	''' The unique-key column. GridInit registers it as the key, and selection by id, selected-id
	''' arrays and cell updates by id all depend on it.
	''' </summary>
	Const FIELDNAME_ID As String = "ID"
	Const FIELDNAME_WEB_ROTATION_ID As String = "WebId"
	Const FIELDNAME_WEB_PASSWORD As String = "WebPassword"

	''' <summary>
	''' True until Me_Load finishes. AfterNavigate exits while it is set, so events raised while the
	''' grid is being built do not touch the toolbar.
	''' </summary>
	Dim FormLoadIpFlag As Boolean = True

	''' <summary>
	''' True until the first Activated event. Data is loaded only then, and AfterNavigate also stays
	''' inert while this is set.
	''' </summary>
	Dim ThisFormFtt As Boolean = True
	''' <summary>
	''' Id of the rotation loaded elsewhere when the dialog opened, or -1 if none. Delete, undo all
	''' tips and clear web ID refuse to act on it.
	''' </summary>
	Private DontDeleteRotationId As Integer

	''' <summary>
	''' The rotation to preselect on first load. It comes from CurRotationId or, failing that, from
	''' the registry.
	''' </summary>
	Dim OrigCurRotationId As Integer
	Dim MeGridInfo As clsGridDataInformation

    Dim GridDataTable As DataTable

    ''' <summary>
    ''' Holds one entry per IM value, 0 through 8 (dimension). The toolbar click handler matches a
    ''' button's Tag against these entries to find which action was clicked.
    ''' </summary>
    Private TB(8) As Integer

    Private Enum IM
        [NEW]
        RENAME
        PROPERTIES
        DELETE
        CLONE
        UNDO_ALL_TIPS
        GRID_CUSTOMIZE
        HELP
        dimension
    End Enum

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the per-rotation preferences form for the single selected row. The star-tips display
    ''' flag lives in the dynamic record, so it is passed in and written back here, but only when
    ''' the form reports a change.
    ''' </summary>
    Private Sub MeEdit()
        Dim RotationId As Integer
        Dim Description As String = ""
        Dim RotationRecord As DataStructuresX.DynamicRecord
        Dim NTip As Integer
        Dim WebRotationId As Integer

        Try

            ' If the selection is not exactly one row (and the user does not collapse it to the
            ' focused row), nothing happens.
            If NotOneSelected("Edit", 0) Then Exit Sub

            ' The empty literal passed for the last-modified value is a temporary, so that reading
            ' is discarded.
            GetFields(RotationId, "", NTip, Description, WebRotationId)

            Dim ThisForm = New frmPreferencesThisRotation

            RotationRecord = New DataStructuresX.DynamicRecord
            DataStructuresX.DynamicRecRead(RotationRecord, RotationId)
            ThisForm.DisplayStarTipsFlag = RotationRecord.DisplayStarTipsFlag

            ThisForm.NewFlag = False
            ThisForm.RotationId = RotationId
            ThisForm.ShowDialog()
            Dim ValueReturned As Boolean = ThisForm.ModifiedFlag
            If ValueReturned Then
                RotationRecord.DisplayStarTipsFlag = ThisForm.DisplayStarTipsFlag
                DataStructuresX.DynamicRecWrite(RotationRecord, RotationId)

                ' Tells the caller that the rotation it currently has loaded was changed.
                If RotationId = DontDeleteRotationId Then UpdatedCurrentFlag = True
            End If

            ThisForm = Nothing

            ' Reloads so the edited values show, with the same rotation selected again.
            If ValueReturned Then LoadData(RotationId)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Renames the selected rotation through the shared rename routine. The grid is reloaded only
    ''' when that routine reports a change, and the caller is flagged if the renamed rotation is its
    ''' loaded one.
    ''' </summary>
    Private Sub MeRename()

        Dim RotationId As Integer
        Dim Description As String = ""
        Dim NTips As Integer
        Dim WebRotationId As Integer
        Dim PreferencesChangedFlag As Boolean
        Dim frmRotationSelectlocal As Form = Me
        Try

            If NotOneSelected("Edit", 0) Then Exit Sub

            GetFields(RotationId, "", NTips, Description, WebRotationId)
            SQROTX.RotationRename(frmRotationSelectlocal, RotationId, PreferencesChangedFlag)

            If PreferencesChangedFlag Then
                LoadData(RotationId)
                If RotationId = DontDeleteRotationId Then UpdatedCurrentFlag = True
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        MeOk()
    End Sub

    ' Select a rotation for opening the program and continue
    Private Sub MeOk()

        Try

            If NotOneSelected("Open", 0) Then Exit Sub

            CurRotationId = XtraGridRout1X.XtraGridGetUniqueIdOfOnlySelectedRow(GridControl1)
            ' The stored value is what Me_Load reads back when the caller passes no current id.
            RegistryX.RegistryWriteInt32(REG_ROTATION_ID, CurRotationId)

            ReturnValue = MsgBoxResult.Ok 'Return with something to process
            Me.Close()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the cells of the only selected row into the ByRef arguments. Callers first make sure
    ''' exactly one row is selected with NotOneSelected.
    ''' </summary>
    Private Sub GetFields(ByRef RotationId As Integer, ByRef TlmString As String, ByRef NTip As Integer, ByRef Description As String, ByRef WebRotationId As Integer)
        Dim RowHandle As Integer
        Try

            RowHandle = XtraGridRout1X.XtraGridGetRowHandleOfOnlySelectedRow(GridControl1)
            RotationId = XtraGridRout1X.XtraGridGetCellValueIntegerByRowHandle(GridControl1, RowHandle, FIELDNAME_ID)
            NTip = XtraGridRout1X.XtraGridGetCellValueIntegerByRowHandle(GridControl1, RowHandle, FIELDNAME_NUM_TIPS)
            Description = XtraGridRout1X.XtraGridGetCellValueStringByRowHandle(GridControl1, RowHandle, FIELDNAME_DESCRIPTION)
            TlmString = XtraGridRout1X.XtraGridGetCellValueStringByRowHandle(GridControl1, RowHandle, FIELDNAME_TLM)
            WebRotationId = XtraGridRout1X.XtraGridGetCellValueIntegerByRowHandle(GridControl1, RowHandle, FIELDNAME_WEB_ROTATION_ID)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Loading is deferred to the first activation. The flag is cleared before LoadData so that the
    ''' AfterNavigate call at the end of LoadData is not skipped.
    ''' </summary>
    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        If ThisFormFtt Then

            ThisFormFtt = False

            LoadData(OrigCurRotationId)
        End If


    End Sub

    ''' <summary>
    ''' Ctrl+A selects all rows, and Ctrl+D or Delete deletes the selection. Marking the event
    ''' handled keeps the key from reaching other handlers.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode
        Select Case KeyCode

            'ctrl + A
            Case System.Windows.Forms.Keys.A : If eventArgs.Control Then XtraGridRout1X.XtraGridSelectAll(GridControl1)

            'ctrl + D
            Case System.Windows.Forms.Keys.D
                If eventArgs.Control Then
                    eventArgs.Handled = True
                    MeDelete()
                End If

            'Del keys
            Case System.Windows.Forms.Keys.Delete
                ' While the grid's find panel has focus, Delete is left alone so it edits the
                ' search text instead of deleting rotations.
                If XtraGridRout1X.XtraGridFindPanelHasFocus(Me, GridControl1) Then

                Else
                    eventArgs.Handled = True
                    MeDelete()
                End If

        End Select

    End Sub
    ''' <summary>
    ''' Enter (character code 13) acts like OK, but only while the grid itself is the active
    ''' control.
    ''' </summary>
    Private Sub Me_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyascii As Integer = Asc(eventArgs.KeyChar)
        If keyascii = 13 Then
            If Me.ActiveControl Is GridControl1 Then
                eventArgs.Handled = True
                MeOk()
            End If
        End If

    End Sub

    Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        MeResize()
    End Sub

    ''' <summary>
    ''' Lays out the toolbar at the top, the grid below it with 8-pixel margins, and the button
    ''' panels underneath. For example, with a form height of 400, a toolbar of height 40 at top 0
    ''' and an OK button of height 30: ControlTop is 48, GridHeight is 400-48-30-16=306, and
    ''' ButtonTop is 362, which leaves an 8-pixel bottom margin.
    ''' </summary>
    Private Sub MeResize()

        Dim FormHeight As Integer
        Dim FormWidth As Integer
        Dim ControlTop As Integer
        Dim GridHeight As Integer
        Dim GridWidth As Integer
        Dim ButtonTop As Integer
        Dim ButtonLeft As Integer

        Try

            GetScaleWidthHeight(Me, FormWidth, 266, FormHeight, 133)

            ToolbarMove(Toolbar1, 8, 0, -1)
            ControlTop = Toolbar1.Top + Toolbar1.Height + 8

            GridHeight = FormHeight - ControlTop - cmdOK.Height - 16
            GridWidth = FormWidth - 16
            GridControl1.SetBounds(8, ControlTop, GridWidth, GridHeight)

            ButtonTop = ControlTop + GridHeight + 8
            ' Right-aligns the lower button panel with the grid's right edge. For example, a form
            ' width of 600 gives a GridWidth of 584, so the panel ends at x=592.
            ButtonLeft = 8 + GridWidth - PanelLowerButtons.Width
            PanelMove(PanelLowerButtons, ButtonLeft, ButtonTop, -1)
            ' The last-updated panel sits at the left, 8 pixels lower than the button panel.
            PanelMove(PanelLastUpdated, 8, ButtonTop + 8, -1)


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Saves the grid layout and window placement so that GridInit and Me_Load restore them
        ' next time.
        XtraGridRout1X.XtraGridRegistryWriteSettings(GridControl1, GRID_SAVE)
        FormPropertiesNewX.FormPropertiesSaveNew(Me, Me.Name)

    End Sub

    ''' <summary>
    ''' Records the caller's rotation before clearing CurRotationId. That rotation is protected only
    ''' when RotationLoadedFlag says one is actually loaded. The layout and grid are built before
    ''' FormLoadIpFlag is cleared, and data waits for Me_Activated.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try

            ThisFormFtt = True
            ReturnValue = MsgBoxResult.Cancel ' If they quit this form, then this is the return value
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me) ' To allow Escape key closes this form
            SetPictureRout.FormSetIcon(Me, 1)

            OrigCurRotationId = CurRotationId
            If RotationLoadedFlag Then
                DontDeleteRotationId = CurRotationId
            Else
                DontDeleteRotationId = -1
            End If

            CurRotationId = -1

            ' A non-positive incoming id means none was given, so the last rotation opened with OK
            ' (from the registry) is preselected instead.
            If OrigCurRotationId <= 0 Then OrigCurRotationId = RegistryX.RegistryReadInt32(REG_ROTATION_ID, -1)

            PanelLowerButtons.BackColor = System.Drawing.SystemColors.Control
            PanelLastUpdated.BackColor = System.Drawing.SystemColors.Control

            ' Import mode: the title and OK caption change. Otherwise the OK button gets an icon
            ' instead.
            If (OptionMask And 1) Then
                Me.Text = "Select source for import dancer list"
                cmdOK.Text = "Import Dancer List"
            Else
                Me.Text = "Open Rotation"
                SetPictureRout.ButtonSetPicture(cmdOK, 1, 0)
            End If


            ToolbarInitialize()
            MeResize()
            GridInit()

            FormLoadIpFlag = False
            FormPropertiesNewX.FormPropertiesRestoreNew(Me, Me.Name, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Defines the columns and then builds the grid. The order matters: the view is initialized
    ''' first, then the DataTable is created with ID as its unique key, and only then is the saved
    ''' layout restored, sorting by Rotation ascending by default.
    ''' </summary>
    Private Sub GridInit()

        Try

            MeGridInfo = New clsGridDataInformation
            With MeGridInfo
                .ColumnAdd(FIELDNAME_DESCRIPTION, 266, 5, "", 66, "")
                .ColumnAdd(FIELDNAME_NUM_DANCERS, 80, -1, "", 129, "")
                .ColumnAdd(FIELDNAME_NUM_BOY, 66, 19, "", 129, "")
                .ColumnAdd(FIELDNAME_NUM_GIRL, 66, 20, "", 129, "")
                .ColumnAdd(FIELDNAME_NUM_ANY, 66, 21, "", 129, "")
                .ColumnAdd(FIELDNAME_NUM_TIPS, 80, -1, "", 129, "")
                .ColumnAdd(FIELDNAME_TIP_OFFSET, 66, -1, "", 129, "")
                .ColumnAdd(FIELDNAME_ATTRIBUTES, 133, -1, "", 1024, "")
                .ColumnAdd(FIELDNAME_STUDENTS, 133, 28, "", 1024, "")
                .ColumnAdd(FIELDNAME_ANGELS, 133, 29, "", 1024, "")
                .ColumnAdd(FIELDNAME_STAR_TIPS, 66, 26, "", 1024, "")
                .ColumnAdd(FIELDNAME_TLM, 80, 6, DateFormatGrid, 4, "")
                .ColumnAdd(FIELDNAME_ID, 40, -1, "", 129, FIELDNAME_ID)
                .ColumnAdd(FIELDNAME_WEB_ROTATION_ID, 0, -1, "", 129, "Web ID")
                .ColumnAdd(FIELDNAME_WEB_PASSWORD, 0, -1, "", 2, "")

            End With

            XtraGridRout1X.XtraGridInitGridView(GridControl1, GRID_SAVE, 2, 2)
            GridDataTable = XtraGridRout1X.XtraGridCreateFromGridInfo(GridControl1, MeGridInfo, GifImageList, FIELDNAME_ID)
            XtraGridRout1X.XtraGridRegistryReadSettings(GridControl1, GRID_SAVE, FIELDNAME_DESCRIPTION, XtraGridRout1X.XtraGridSort.Ascending)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Layout is suspended while the buttons are added and then resumed once. Each button is
    ''' registered under its TB entry, which Toolbar1_ButtonClick compares against the clicked
    ''' item's Tag.
    ''' </summary>
    Private Sub ToolbarInitialize()

        Try

            Toolbar1.SuspendLayout()
            TbInit(Toolbar1, MasterImageList, TB)

            TbAddWithCaption(Toolbar1, TB(IM.[NEW]), 0, "Create new rotation", "New")
            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.RENAME), 121, "Rename rotation", "Rename", mnuRename)
            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.PROPERTIES), 83, "Preferences - this Rotation", "Preferences", mnuEdit)
            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.DELETE), 31, "Delete rotation  (Del or Ctrl+D)", "Delete", mnuDelete)

            TbSep(Toolbar1)

            TbAddWithCaptionAndMenu(Toolbar1, TB(IM.CLONE), 28, "Make a copy of selected rotation", "Clone", mnuClone)
            TbSep(Toolbar1)

            TbAddWithCaption(Toolbar1, TB(IM.UNDO_ALL_TIPS), 11, "Undo all tips", "Undo All Tips")
            TbSep(Toolbar1)
            TbAddWithCaption(Toolbar1, TB(IM.GRID_CUSTOMIZE), 46, "Customize grid", "Grid")
            TbSep(Toolbar1)
            TbAddWithCaption(Toolbar1, TB(IM.HELP), 113, "Help - Open Rotation", "Help")

            TbMinimizeWidth(Toolbar1, False)
            Toolbar1.ResumeLayout()

            ' Creating a rotation is not offered while choosing an import source.
            If (OptionMask And 1) Then
                ' Disable "&New"
                TbButtonEnable(Toolbar1, TB(IM.[NEW]), False)
            End If


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ' Checks to see if only one item is selected
    ' If more than one item is selected, offer to set the selection to the focused row
    Private Function NotOneSelected(ByVal ActionStr As String, ByVal LocalOptionMask As Short) As Boolean

        Dim Response As MsgBoxResult
        Dim RotationCell As String
        Dim RotationUniqueId As Integer

        Dim PromptStr As String

        Try

            If XtraGridNothingIsSelected(GridControl1) Then
                Return True
            End If

            ' See if more than one row is selected
            NotOneSelected = (XtraGridSelectedCount(GridControl1) > 1)
            If NotOneSelected Then
                ' More than one item is selected

                If XtraGridFocusedRowIsSelected(GridControl1) Then
                    RotationUniqueId = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
                    RotationCell = XtraGridGetCellValueStringFromFocusedRow(GridControl1, FIELDNAME_DESCRIPTION)

                    PromptStr = "'" & RotationCell & "'" & vbNewLine & "was the last selected item." & vbNewLine & vbNewLine _
                        & ActionStr & " this item?"
                    Response = MyMsgBox2(PromptStr, vbOKCancel, "Several items selected", MMB2.NONE, 2, 0, 0, "", "", "")
                    If Response = MsgBoxResult.Ok Then
                        ' Unless specified otherwise, select the current row
                        ' If LocalOptionMask bit 0 is set, the DO NOT change the selection  - used with import dancer list
                        If (LocalOptionMask And 1) = 0 Then
                            XtraGridSelectNone(GridControl1)
                            XtraGridSelectByFocusedRow(GridControl1)

                        End If
                        NotOneSelected = False 'Now only one is selected, and we want to process 
                    End If
                Else
                    PromptStr = "Please select one item only, then try again."
                    MyMsgBox2NoReturn(PromptStr, MsgBoxStyle.OkOnly, "Several items selected", MMB2.NONE, 0, 0, 0, "", "", "")
                End If
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Function

    Private Sub Toolbar1_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked

        ' Static flag that ignores a second click arriving while a previous action is still
        ' running, for example while one of its dialogs is open.
        Static inside As Boolean = False
        Dim TagVal As Double

        If inside Then Exit Sub
        inside = True

        ' The Tag is converted with Val and compared with the numbers held in TB, one branch per
        ' IM value.
        TagVal = Val(eventArgs.ClickedItem.Tag)
        If TagVal = TB(IM.[NEW]) Then
            MeNew()
        ElseIf TagVal = TB(IM.RENAME) Then
            MeRename()
        ElseIf TagVal = TB(IM.PROPERTIES) Then
            MeEdit()
        ElseIf TagVal = TB(IM.DELETE) Then
            MeDelete()
        ElseIf TagVal = TB(IM.CLONE) Then
            MeClone()
        ElseIf TagVal = TB(IM.UNDO_ALL_TIPS) Then
            MeUndoAllTips()
        ElseIf TagVal = TB(IM.GRID_CUSTOMIZE) Then
            MeGridCustomize()
        ElseIf TagVal = TB(IM.HELP) Then
            HelpDatabaseX.HelpDatabase.ShowUniqueId(3, 0)
        End If

        inside = False

    End Sub

    ''' <summary>
    ''' Rebuilds the grid's DataTable from every row of RotationTable except IgnoreRotationId, adds
    ''' role counts and summary text per row, then reselects DesiredId and refreshes the button
    ''' state. When the open call reports IsLoaded, it returns without touching the grid.
    ''' </summary>
    Private Sub LoadData(ByVal DesiredId As Integer)

        Dim SrcTableRss As dao.Recordset = Nothing
        Dim PhysicalRecord As DataStructuresX.RotationRecord
        Dim NumRecords As Integer

        Try

            Dim PleaseNote As New StringBuilder
            Dim IsLoaded As Boolean

            SrcTableRss = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "RotationTable", IsLoaded, 0)

            ' Returns before the grid is cleared, so existing rows stay as they are in that case.
            If IsLoaded Then Exit Sub

            XtraGridRout1X.XtraGridPopulateBefore(GridControl1, GridDataTable)

            With SrcTableRss

                NumRecords = .RecordCount
                If NumRecords > 0 Then


                    .MoveFirst()

                    Do While Not .EOF
                        ' Boy, girl and any counts are not stored in the rotation record, so they
                        ' are looked up per rotation.
                        PhysicalRecord = DataStructuresX.RotationRecFromRecordset(SrcTableRss)
                        If PhysicalRecord.RotationId <> IgnoreRotationId Then

                            Dim NumBoysInRotation As Integer
                            Dim NumGirlsInRotation As Integer
                            Dim NumAnyInRotation As Integer
                            SqrotDatabaseX.CountRolesFromRotationId(PhysicalRecord.RotationId, NumBoysInRotation, NumGirlsInRotation, NumAnyInRotation)

                            With GridDataTable

                                Dim NewRow As DataRow = GridDataTable.NewRow
                                NewRow(FIELDNAME_ID) = PhysicalRecord.RotationId
                                NewRow(FIELDNAME_DESCRIPTION) = PhysicalRecord.Description
                                NewRow(FIELDNAME_NUM_DANCERS) = PhysicalRecord.NumDancers
                                NewRow(FIELDNAME_NUM_BOY) = NumBoysInRotation
                                NewRow(FIELDNAME_NUM_GIRL) = NumGirlsInRotation
                                NewRow(FIELDNAME_NUM_ANY) = NumAnyInRotation
                                NewRow(FIELDNAME_NUM_TIPS) = PhysicalRecord.NumTips
                                NewRow(FIELDNAME_TIP_OFFSET) = PhysicalRecord.TipOffset
                                NewRow(FIELDNAME_TLM) = PhysicalRecord.TLM

                                ' Attributes
                                PleaseNote.Length = 0
                                If PhysicalRecord.LimitSquaresFlag Then
                                    If PleaseNote.Length > 0 Then PleaseNote.Append(", ")
                                    PleaseNote.Append(CStr(PhysicalRecord.LimitSquaresVal) & " square limit")
                                End If
                                If PhysicalRecord.SetFourCouplesOutFlag Then
                                    If PleaseNote.Length > 0 Then PleaseNote.Append(", ")
                                    PleaseNote.Append("four couples sitout if even squares")
                                End If
                                NewRow(FIELDNAME_ATTRIBUTES) = PleaseNote.ToString

                                ' Students
                                PleaseNote.Length = 0
                                If PhysicalRecord.StudentsMustDanceFlag Then
                                    If PleaseNote.Length > 0 Then PleaseNote.Append(", ")
                                    PleaseNote.Append("must dance each tip")
                                End If
                                If PhysicalRecord.StudentsEvenDistributionFlag Then
                                    If PleaseNote.Length > 0 Then PleaseNote.Append(", ")
                                    PleaseNote.Append("evenly distributed")
                                End If
                                NewRow(FIELDNAME_STUDENTS) = PleaseNote.ToString

                                ' Angels
                                PleaseNote.Length = 0
                                If PhysicalRecord.AngelsWillSitoutFlag Then
                                    If PleaseNote.Length > 0 Then PleaseNote.Append(", ")
                                    PleaseNote.Append("have sitout priority")
                                End If
                                If PhysicalRecord.AngelsEvenDistributionFlag Then
                                    If PleaseNote.Length > 0 Then PleaseNote.Append(", ")
                                    PleaseNote.Append("evenly distributed")
                                End If
                                NewRow(FIELDNAME_ANGELS) = PleaseNote.ToString

                                ' Whether star tips are shown comes from the separate dynamic
                                ' record, not the rotation record.
                                Dim RotationRecord As New DataStructuresX.DynamicRecord
                                DataStructuresX.DynamicRecRead(RotationRecord, PhysicalRecord.RotationId)

                                Dim StarTips As String
                                If RotationRecord.DisplayStarTipsFlag = False Then
                                    StarTips = String.Empty
                                Else
                                    ' Joins the three star-tip texts, skipping empty ones without
                                    ' leaving stray commas. For example, A="x", B="", C="z" gives
                                    ' "x, z".
                                    StarTips = PhysicalRecord.StarTipAText
                                    If StarTips.Length > 0 And PhysicalRecord.StarTipBText.Length > 0 Then StarTips = StarTips & ", "
                                    StarTips = StarTips & PhysicalRecord.StarTipBText
                                    If StarTips.Length > 0 And PhysicalRecord.StarTipCText.Length > 0 Then StarTips = StarTips & ", "
                                    StarTips = StarTips & PhysicalRecord.StarTipCText

                                End If
                                NewRow(FIELDNAME_STAR_TIPS) = StarTips

                                ' A web id of 0 or less leaves the cell unset, so the grid shows
                                ' it blank.
                                If PhysicalRecord.WebRotationId > 0 Then
                                    NewRow(FIELDNAME_WEB_ROTATION_ID) = PhysicalRecord.WebRotationId
                                End If
                                NewRow(FIELDNAME_WEB_PASSWORD) = PhysicalRecord.WebPassword

                                .Rows.Add(NewRow)

                            End With
                        End If
                        .MoveNext()
                    Loop
                End If
            End With

            XtraGridRout1X.XtraGridPopulateAfter(GridControl1, GridDataTable)
            XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl1)
            AfterNavigate()

            ' Reselects the requested rotation. If it is not present, a row is still selected when
            ' none is, so the single-row actions keep a target.
            XtraGridRout1X.XtraGridSelectByUniqueId(GridControl1, DesiredId, 1)
            XtraGridRout1X.XtraGridSelectNodeIfNoneSelected(GridControl1)

            DatabaseRout2X.RecordsetClose(SrcTableRss)
            SrcTableRss = Nothing

            SetFocusTo(GridControl1)

            Exit Sub

        Catch ex As Exception
            ' On error, the recordset is still closed if it was opened.
            If SrcTableRss IsNot Nothing Then DatabaseRout2X.RecordsetClose(SrcTableRss)
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Enables Delete, Preferences, Clone and OK only when the table has rows. It also shows
    ''' "ID:&lt;id&gt;    last updated &lt;date&gt;" when exactly one row is selected, and clears
    ''' that text otherwise.
    ''' </summary>
    Private Sub AfterNavigate()

        Dim EnableButtons As Boolean
        Dim LineCount As Integer
        Dim RotationId As Integer
        Dim ModifiedDate As String
        Dim TlmString As String

        ' Grid events fire while the form is still being built or before the first load, and
        ' nothing should be updated then.
        If FormLoadIpFlag Then Exit Sub
        If ThisFormFtt Then Exit Sub

        Try

            If GridDataTable Is Nothing Then
                LineCount = 0
            Else
                LineCount = GridDataTable.Rows.Count
            End If

            EnableButtons = (LineCount > 0)

            TbButtonEnable(Toolbar1, TB(IM.DELETE), EnableButtons)
            mnuDelete.Enabled = EnableButtons
            cmdOK.Enabled = EnableButtons

            TbButtonEnable(Toolbar1, TB(IM.PROPERTIES), EnableButtons)
            mnuEdit.Enabled = EnableButtons

            TbButtonEnable(Toolbar1, TB(IM.CLONE), EnableButtons)
            mnuClone.Enabled = EnableButtons

            If XtraGridSelectedCount(GridControl1) <> 1 Then
                TlmString = ""
            Else
                RotationId = XtraGridRout1X.XtraGridGetUniqueIdOfOnlySelectedRow(GridControl1)
                ModifiedDate = XtraGridRout1X.XtraGridGetCellValueStringByRowHandle(GridControl1, XtraGridRout1X.XtraGridGetRowHandleOfOnlySelectedRow(GridControl1), FIELDNAME_TLM)
                TlmString = "ID:" & CStr(RotationId) & "    last updated " & ModifiedDate
            End If
            lblLastUpdated.Text = TlmString & " "
            ' The panel's width follows the label's, so the status text is not clipped.
            PanelLastUpdated.Width = lblLastUpdated.Width

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every selected rotation after one confirmation. If the protected rotation is among
    ''' the selection, only a warning is shown and nothing is deleted. The static guard blocks
    ''' re-entry from the keyboard, menu or toolbar while this is running.
    ''' </summary>
    Private Sub MeDelete()
        Static MeqActive As Boolean = False
        Dim LastDeleted As Integer
        Dim RotationId As Integer
        Dim Description As String
        Dim KountSel As Integer
        Dim DataTableIndex As Integer
        Dim KountDeleted As Integer
        Dim SelectedArray() As Integer
        Dim PutNoteIfInUse As Boolean
        Dim PromptStr As String
        Dim ResponseHeader As String

        If XtraGridNothingIsSelected(GridControl1) Then Exit Sub
        If MeqActive Then Exit Sub
        MeqActive = True

        Try

            MousePointerX.MousePush(Me, True)
            ' Taken before deleting: this is the id to select after the reload.
            LastDeleted = XtraGridRout1X.XtraGridUniqueIdAfterDelete(GridControl1)

            KountDeleted = 0
            SelectedArray = XtraGridGetSelectedArrayUniqueId(GridControl1, FIELDNAME_ID)
            ' The selected ids are read from index 1 up to the upper bound, so the upper bound
            ' equals the number of selected rows.
            KountSel = UBound(SelectedArray)

            PutNoteIfInUse = True

            ' Check that they aren't trying to delete the active one, while also selecting other ones...
            For DataTableIndex = 1 To KountSel
                If SelectedArray(DataTableIndex) = DontDeleteRotationId Then
                    Description = RotationDescriptionFromRotationId(DontDeleteRotationId, 0)
                    PromptStr = Description & "" & vbNewLine & vbNewLine & _
                        "Unable to delete because this rotation is" & vbNewLine & _
                        "active in the 'Rotation' window."
                    MyMsgBox2NoReturn(PromptStr, MsgBoxStyle.Exclamation, "Unable to delete rotation", MMB2.DOCUMENT, 2, 0, 0, "", "", "")
                    PutNoteIfInUse = False
                End If
            Next DataTableIndex

            ' Check if these deletes will (all) be Okay
            If KountSel > 0 And PutNoteIfInUse Then
                If KountSel = 1 Then
                    RotationId = SelectedArray(1)
                    Description = RotationDescriptionFromRotationId(RotationId, 0)
                    PromptStr = Description & "" & vbNewLine & vbNewLine & "Delete this rotation?"
                    ResponseHeader = "Delete Rotation"
                Else
                    PromptStr = CStr(KountSel) & " rotations selected." & vbNewLine & vbNewLine & _
                        "Delete these rotations?"
                    ResponseHeader = "Delete Rotations"
                End If
                ' Nothing is deleted unless the user confirms, and all selected rotations are
                ' deleted together.
                If ConfirmDelete(PromptStr, MMB2.DELETE_RED_X, 8706, "", 0, ResponseHeader) Then

                    For DataTableIndex = 1 To KountSel
                        RotationDeleteByRotationId(SelectedArray(DataTableIndex))
                        KountDeleted += 1


                    Next DataTableIndex
                End If
            End If

            ' The wait cursor is restored before reloading. The catch block restores it too, so
            ' the push and pop stay balanced.
            MousePointerX.MousePop(Me)

            ' The grid is reloaded only if something was actually deleted.
            If KountDeleted > 0 Then
                LoadData(LastDeleted)
            End If

        Catch ex As Exception
            MousePointerX.MousePop(Me)
            ExceptionMessage(ex, "")
        End Try

        MeqActive = False
    End Sub

    Private Sub MeGridCustomize()

        XtraGridCustomizeX.XtraGridCustomize(GridControl1, MeGridInfo, Me.Text, OutputFolder)

    End Sub

    Private Sub mnuDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDelete.Click
        MeDelete()
    End Sub

    Private Sub mnuEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEdit.Click
        MeEdit()
    End Sub

    Private Sub GridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.DoubleClick

        If XtraGridDoubleClickOkay(GridControl1) Then MeOk()
    End Sub

    ''' <summary>
    ''' A right click opens the context menu only where the grid helper accepts the click location.
    ''' </summary>
    Private Sub GridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridView1.MouseDown
        If XtraGridDoubleClickOkay(GridControl1) Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.ContextMenuStrip1.Show(GridControl1, e.Location)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a rotation through the shared routine and reloads with the new one selected. A
    ''' non-positive id means nothing was created, so it just returns.
    ''' </summary>
    Private Sub MeNew()
        Dim RotationId As Integer
        Dim frmRotationSelectlocal As Form = Me
        Try


            DataStructuresX.RotationCreateNew(frmRotationSelectlocal, RotationId)
            If RotationId <= 0 Then Exit Sub

            LoadData(RotationId)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        AfterNavigate()
    End Sub

    Private Sub GridView1_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.RowCountChanged
        AfterNavigate()
    End Sub

    Private Sub GridView1_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        AfterNavigate()
    End Sub

    Private Sub mnuClone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClone.Click
        MeClone()
    End Sub

    ''' <summary>
    ''' Clones the single selected rotation after a Yes/No prompt that defaults to No. It then
    ''' reloads with the clone selected, so the following rename acts on the clone. The local
    ''' CurRotationId hides the form field, so the dialog's output is left untouched.
    ''' </summary>
    Private Sub MeClone()

        Dim CurRotationId As Integer
        Dim Description As String = ""
        Dim Response As MsgBoxResult
        Dim PromptStr As String
        Dim NTip As Integer
        Dim WebRotationId As Integer
        Dim NewRotationId As Integer

        Try

            If NotOneSelected("Clone", 0) Then Exit Sub

            GetFields(CurRotationId, "", NTip, Description, WebRotationId)
            PromptStr = Description & vbNewLine & vbNewLine & "Clone this rotation?"
            Response = MyMsgBox2(PromptStr, vbYesNo Or MsgBoxStyle.Question Or vbDefaultButton2, "Confirm Clone", MMB2.ME, 514, 0, 0, "", "", "")
            If Response <> MsgBoxResult.Yes Then Exit Sub

            RotationCloneByRotationId(CurRotationId, NewRotationId)
            If NewRotationId <= 0 Then Exit Sub

            LoadData(NewRotationId)

            ' rename new one
            MeRename()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub mnuRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRename.Click
        MeRename()
    End Sub

    Private Sub mnuClearWebRotationId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearWebRotationId.Click
        MeClearWebId()
    End Sub

    ''' <summary>
    ''' Clears the web id of the single selected rotation, unless it is the protected one. The
    ''' record is written and the grid reloaded first, and the web copy is then removed using the
    ''' old id captured from the grid before the change.
    ''' </summary>
    Private Sub MeClearWebId()
        Dim RotationId As Integer
        Dim Description As String = ""
        Dim NTip As Integer
        Dim WebRotationId As Integer
        Dim RotationRecord As DataStructuresX.RotationRecord
        Dim firstname As String


        Try
            If NotOneSelected("Clear Web ID", 0) Then Exit Sub

            GetFields(RotationId, "", NTip, Description, WebRotationId)
            ' Rows with no positive web id have nothing to clear.
            If WebRotationId <= 0 Then Exit Sub

            If RotationId = DontDeleteRotationId Then
                firstname = RotationDescriptionFromRotationId(DontDeleteRotationId, 0)
                Dim PromptStr As String = firstname & "" & vbNewLine & vbNewLine & _
                        "Unable to clear web ID because this rotation is" & vbNewLine & _
                        "active in the 'Rotation' window."
                MyMsgBox2NoReturn(PromptStr, MsgBoxStyle.Exclamation, "Unable to clear web ID", MMB2.DOCUMENT, 2, 0, 0, "", "", "")
                Exit Sub
            End If

            RotationRecord = DataStructuresX.RotationRecRead(RotationId, 0)
            RotationRecord.WebRotationId = 0
            DataStructuresX.RotationRecWrite(RotationRecord)
            LoadData(RotationId)

            SQROTX.RemoteAccessDeleteFromWeb(WebRotationId, RotationRecord.Description)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the tip count to 0 for every selected rotation after one Yes/No prompt that defaults to
    ''' No. Only rotations whose grid cell shows tips are rewritten, and their cells are updated in
    ''' place instead of reloading. The protected rotation blocks the whole operation, and the
    ''' static guard blocks re-entry.
    ''' </summary>
    Private Sub MeUndoAllTips()

        Static MeqActive As Boolean = False
        Dim RotationId As Integer
        Dim Description As String
        Dim KountSel As Integer
        Dim response As MsgBoxResult
        Dim DataTableIndex As Integer
        Dim KountDeleted As Integer
        Dim RotationRecord As DataStructuresX.RotationRecord
        Dim NumTips As Integer
        Dim SelectedArray() As Integer
        Dim PromptStr As String
        Dim ResponseHeader As String
        Dim PutNoteIfInUse As Boolean

        If XtraGridNothingIsSelected(GridControl1) Then Exit Sub
        If MeqActive Then Exit Sub
        MeqActive = True

        MousePointerX.MousePush(Me, True)

        Try

            KountDeleted = 0
            SelectedArray = XtraGridGetSelectedArrayUniqueId(GridControl1, FIELDNAME_ID)
            KountSel = UBound(SelectedArray)

            PutNoteIfInUse = True

            ' Check that they aren't trying to change the active one, while also selecting other ones...
            For DataTableIndex = 1 To KountSel
                If SelectedArray(DataTableIndex) = DontDeleteRotationId Then
                    Description = RotationDescriptionFromRotationId(DontDeleteRotationId, 0)
                    PromptStr = Description & "" & vbNewLine & vbNewLine & _
                        "Unable to undo tips because this rotation is" & vbNewLine & _
                        "active in the 'Rotation' window."
                    MyMsgBox2NoReturn(PromptStr, MsgBoxStyle.Exclamation, "Unable to undo all tips", MMB2.DOCUMENT, 2, 0, 0, "", "", "")
                    PutNoteIfInUse = False
                End If
            Next DataTableIndex

            ' Check if these changes will (all) be Okay
            If KountSel > 0 And PutNoteIfInUse Then
                If KountSel = 1 Then
                    RotationId = SelectedArray(1)
                    Description = RotationDescriptionFromRotationId(RotationId, 0)
                    PromptStr = Description & "" & vbNewLine & vbNewLine & "Undo all tips for this rotation?"
                    ResponseHeader = "Undo All Tips"
                Else
                    PromptStr = CStr(KountSel) & " rotations selected." & vbNewLine & vbNewLine & _
                        "Undo all tips for  these rotations?"
                    ResponseHeader = "Undo All Tips"
                End If
                response = MyMsgBox2Owner(Me, PromptStr, vbYesNo Or vbQuestion Or vbDefaultButton2, "Confirm Undo All Tips", MMB2.ME, 514, 0, 0, ResponseHeader, "", "")
                ' Jumps to my_exit on No, so the cursor is still popped and the guard still reset.
                If response <> MsgBoxResult.Yes Then GoTo my_exit

                For DataTableIndex = 1 To KountSel
                    RotationId = SelectedArray(DataTableIndex)
                    NumTips = XtraGridGetCellValueIntegerByUniqueId(GridControl1, RotationId, FIELDNAME_NUM_TIPS)
                    If NumTips > 0 Then
                        RotationRecord = DataStructuresX.RotationRecRead(RotationId, 0)
                        RotationRecord.NumTips = 0
                        DataStructuresX.RotationRecWrite(RotationRecord)

                        ' Updates the cell in the DataTable directly, which keeps the current
                        ' selection and scroll position.
                        clsDataTable.CellPutByUniqueId_Integer(GridDataTable, RotationId, FIELDNAME_NUM_TIPS, 0, 0)
                    End If

                    KountDeleted += 1

                Next DataTableIndex
            End If


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

' Reached normally, on No, and after the catch block, so the cursor pop and the guard reset always
' run once the guard has been taken.
my_exit:

        MousePointerX.MousePop(Me)


        MeqActive = False
    End Sub

End Class ' frmRotationSelect
End Namespace
