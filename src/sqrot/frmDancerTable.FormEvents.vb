Option Strict Off
Option Explicit On

Namespace sqrot
Partial Friend Class frmDancerTable
    Inherits System.Windows.Forms.Form

#Region "Form events"

    ''' <summary>
    ''' Runs before the form is first shown. It sets the title and the mode-dependent controls from
    ''' SelectForAddFlag, fills the display strings that the grid drawing compares against, and
    ''' reads back the display type, last selected dancer and notes option that Me_FormClosed writes
    ''' to the registry.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ' The dancers are loaded on the first activation (TimerFtt, MeActivate), once the form
            ' is on screen.
            ThisFormFtt = True
            SetPictureRout.FormSetIcon(Me, MIL.DANCER_LIST)
            ' GridSave is the key under which Me_FormClosed writes the grid settings, so the
            ' select-for-add table and the plain Dancer Table each keep their own layout.
            If SelectForAddFlag Then
                Me.Text = "Dancer Table - Select Dancers to Add to the Rotation"
                GridSave = GRID_SAVE_SELECTDANCERS
            Else
                Me.Text = "Dancer Table"
                GridSave = GRID_SAVE_DANCER_DATABASE
            End If

            ' The add-to-rotation buttons and pop-up items belong to the select-for-add mode only.
            PanelSelectDancers.Visible = SelectForAddFlag
            cmdAddAsReadyBottom.Visible = SelectForAddFlag
            cmdAddAsAbsentBottom.Visible = SelectForAddFlag
            mnuAddToRotationAsReady2.Visible = SelectForAddFlag
            mnuAddToRotationAsAbsent2.Visible = SelectForAddFlag
            mnuDashAdd.Visible = SelectForAddFlag
            ' Vaccinated is no longer edited: the edit forms and the rotation preferences hide it too.
            mnuVaccinated2.Visible = False

            ' The top and bottom add buttons get the same pictures, since both pairs run the same
            ' actions in different places on the form.
            SetPictureRout.ButtonSetPicture(cmdClose, MIL.CLOSE, 0)
            SetPictureRout.ButtonSetPicture(cmdAddAsReadyTop, MIL.STATUS_READY, 0)
            SetPictureRout.ButtonSetPicture(cmdAddAsReadyBottom, MIL.STATUS_READY, 0)
            SetPictureRout.ButtonSetPicture(cmdAddAsAbsentTop, MIL.STATUS_ABSENT, 0)
            SetPictureRout.ButtonSetPicture(cmdAddAsAbsentBottom, MIL.STATUS_ABSENT, 0)

            ' The grid shows these texts; GridView1_CustomDrawCell picks the icons by them.
            DisplayRoleBoy = RoleStr(ROLE_BOY)
            DisplayRoleGirl = RoleStr(ROLE_GIRL)
            DisplayRoleAny = RoleStr(ROLE_ANY)
            ' Each of these strings is matched exactly in the Role and Category cases of
            ' GridView1_CustomDrawCell, so changing how they are built changes which icon a cell
            ' gets.
            DisplayCategoryNormal = CategoryStr(CATEGORY_NORMAL, 2)
            DisplayCategoryStudent = CategoryStr(CATEGORY_STUDENT, 0)
            DisplayCategoryAngel = CategoryStr(CATEGORY_ANGEL, 0)

            ' Shows the full database path bottom right, where MeResize places it. The Id label
            ' starts empty until AfterNavigate fills it.
            lblDatabasePathname.Text = RotationDatabasePathname
            lblUniqueId.Text = String.Empty
            ' 1 is the standard grid and 2 the condensed list. The value is only stored here;
            ' MeActivate applies it through SetDisplay once the data is loaded.
            MeDisplayType = RegistryReadInt32(REG_GRID_TYPE, 1)
            ' A caller's DesiredSelectId wins over the dancer selected when the table was last closed.
            If DesiredSelectId > 0 Then
                MeGridSelectId = DesiredSelectId
            Else
                ' -1 when nothing was saved. The value is handed to LoadData by MeActivate, so it
                ' picks the row to select after the first load.
                MeGridSelectId = RegistryReadInt32(REG_ID, -1)
            End If

            ' The toolbar is built here, but its buttons are enabled only later, by UpdateToolbar
            ' at the end of SetDisplay, when there is a selection to judge by.
            ToolbarInitialize()
            GridInit()
            ' Set after GridInit: its CheckStateChanged shows the Notes preview of the grid.
            CheckBoxSetValue(chkShowNotes, RegistryReadBoolean(REG_SHOW_NOTES, False))
            ' Restores the form properties that Me_FormClosed saves with FormPropertiesSaveNew
            ' under the same Me.Name key.
            FormPropertiesRestoreNew(Me, Me.Name, 0)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains focus. ThisFormFtt lets only the first
    ''' activation start the timer, and the timer runs MeActivate after this handler has returned.
    ''' </summary>
    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        If ThisFormFtt Then
            ThisFormFtt = False
            ' TimerFtt_Tick stops the timer before calling MeActivate, so this start leads to
            ' exactly one run.
            TimerFtt.Start()
        End If
    End Sub

    ''' <summary>
    ''' First activation: lays out the form, loads the dancers and shows the saved display type.
    ''' </summary>
    Private Sub MeActivate()
        ' The order matters. MeResize sizes the grid before rows are loaded, and LoadData fills
        ' the rows before SetDisplay reads the selection to carry it between the grid and the
        ' list.
        Try
            MeResize()
            LoadData(MeGridSelectId)
            ' SetDisplay ends with SetFocusToGrid and UpdateToolbar, so after this call the
            ' visible view has the focus and the buttons match the loaded selection.
            SetDisplay(MeDisplayType)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Closing is refused while a load, a delete or an edit is running. Only a load remembers the
    ''' request; after a delete or an edit the user has to close again.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A load in progress is finished first; LoadData closes the form when UnloadMeFlag is set.
        If LoadDataIpFlag Then
            UnloadMeFlag = True
            eventArgs.Cancel = True
        ElseIf DeleteIpFlag Or EditIpFlag Then
            eventArgs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the notes option, the display type, the last single selection, the grid layout and the
    ''' form properties, then closes MainRecordSet last, because none of the saves before it reads
    ''' the recordset.
    ''' </summary>
    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            RegistryWriteBoolean(REG_SHOW_NOTES, CheckBoxIsChecked(chkShowNotes))
            RegistryWriteInt32(REG_GRID_TYPE, MeDisplayType)
            ' MeGridSelectId changes only when exactly one dancer was selected (AfterNavigate), so
            ' a multiple selection keeps the previous single Id for the next opening.
            RegistryWriteInt32(REG_ID, MeGridSelectId)
            XtraGridRout1X.XtraGridRegistryWriteSettings(GridControl1, GridSave)
            FormPropertiesSaveNew(Me, Me.Name)
            RecordsetClose(MainRecordSet)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keys reach this handler alongside the grid; Delete and Escape are the only ones taken, and
    ''' Handled stops them from being processed further.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case eventArgs.KeyCode
            Case Keys.Delete
                ' While the find panel has the focus, Delete stays with its text box.
                If Not XtraGridFindPanelHasFocus(Me, GridControl1) Then
                    eventArgs.Handled = True
                    ' Option 0 keeps the confirmation prompt in MeDelete, as the toolbar and menu
                    ' deletes do.
                    MeDelete(0)
                End If
            Case Keys.Escape
                eventArgs.Handled = True
                ' Escape goes through Me_FormClosing, so it is refused while a load, delete or
                ' edit is in progress.
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' MeActivate calls MeResize as well, so the layout is right even before the first resize event
    ''' after loading.
    ''' </summary>
    Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        MeResize()
    End Sub

    ''' <summary>
    ''' Toolbar centred under the menu, the check box and add-to-rotation panels below it, the
    ''' grid (or list) filling the middle, the buttons and the Id and database labels at the bottom.
    ''' </summary>
    Private Sub MeResize()
        ' Lays out top-down from the menu and bottom-up from the form's bottom edge; the grid
        ' takes whatever height is left between yTop and yBottom.
        Dim ScaleWidth, ScaleHeight, yTop, yBottom As Integer
        Try
            Misc.GetScaleWidthHeight(Me, ScaleWidth, 600, ScaleHeight, 300)
            ' The toolbar is centred but never closer than 8 pixels to the left edge. With a width
            ' of 800 and a 500-pixel toolbar X is 150; a 900-pixel toolbar would give -50, so 8 is
            ' used.
            Toolbar1.Location = New Point(Math.Max(8, (ScaleWidth - Toolbar1.Width) \ 2), MainMenu1.Bottom + 2)
            yTop = Toolbar1.Bottom + 4
            panelCheckboxes.Location = New Point(8, yTop)
            PanelSelectDancers.Location = New Point(panelCheckboxes.Right + 8, yTop)
            ' The hidden PanelSelectDancers still has its Height, so the taller of the two panels
            ' sets where the grid starts, in both modes.
            yTop += Math.Max(panelCheckboxes.Height, PanelSelectDancers.Height) + 4

            ' The Id label sits 6 pixels above the bottom, and the database label is right-aligned
            ' on the same row.
            lblUniqueId.Location = New Point(8, ScaleHeight - lblUniqueId.Height - 6)
            lblDatabasePathname.Location = New Point(ScaleWidth - lblDatabasePathname.Width - 8, lblUniqueId.Top)
            ' The button panel is stacked 6 pixels above the labels, and yBottom is its top, which
            ' caps the grid's height.
            yBottom = lblUniqueId.Top - PanelLowerButtons.Height - 6
            PanelLowerButtons.Location = New Point(ScaleWidth - PanelLowerButtons.Width - 8, yBottom)

            ' With yTop 80 and yBottom 400 the grid is 400 - 80 - 6 = 314 pixels high, across the
            ' full width less 8 pixels each side.
            GridControl1.SetBounds(8, yTop, ScaleWidth - 16, yBottom - yTop - 6)
            ' The list always shares the grid's bounds, so switching views in SetDisplay needs no
            ' layout of its own.
            ListView1.Bounds = GridControl1.Bounds
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' Each toolbar item's Tag holds its numeric button code, so the branches compare Val of the
    ''' Tag with TB of the matching IM value; an unmatched Tag does nothing.
    ''' </summary>
    Private Sub Toolbar1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
        ' Clicks that arrive while an earlier button's dialog is still open are dropped.
        Static InToolbar As Boolean = False
        ' InToolbar is Static, so it keeps its value between clicks and blocks a second click
        ' until the first handler has finished.
        If InToolbar Then Exit Sub
        InToolbar = True
        Try
            Dim TagVal As Double = Val(e.ClickedItem.Tag)
            If TagVal = TB(IM.ADD) Then
                ' The ways of adding are offered in a pop-up at the click (Toolbar1_MouseClick).
                PopupAdd.Show(Toolbar1, PopupLocation)
            ElseIf TagVal = TB(IM.EDIT) Then
                ' MeEditExisting works from ArraySelectedUniqueId, so the selection is refreshed
                ' first, as in mnuEditItem_Click. The other branches call routines that read the
                ' selection themselves or need none.
                GetSelectedIds()
                MeEditExisting()
            ElseIf TagVal = TB(IM.FLAGS) Then
                MeEditFlags()
            ElseIf TagVal = TB(IM.NOTES) Then
                MeEditNotes()
            ElseIf TagVal = TB(IM.TAG) Then
                MeEditTag()
            ElseIf TagVal = TB(IM.DELETE) Then
                MeDelete(0)
            ElseIf TagVal = TB(IM.GRID_CUSTOMIZE) Then
                MeGridCustomize()
            ElseIf TagVal = TB(IM.HELP) Then
                HelpDatabase.ShowUniqueId(7, 0)
            ElseIf TagVal = TB(IM.SHOW_STANDARD) Then
                SetDisplay(1)
            ElseIf TagVal = TB(IM.SHOW_CONDENSED) Then
                SetDisplay(2)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ' Reset after the Try, so an exception caught in a branch still leaves the toolbar usable.
        InToolbar = False
    End Sub

    ''' <summary>
    ''' e.Location is in Toolbar1 coordinates, the same ones PopupAdd.Show(Toolbar1, PopupLocation)
    ''' uses in Toolbar1_ItemClicked.
    ''' </summary>
    Private Sub Toolbar1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Toolbar1.MouseClick
        PopupLocation = e.Location
    End Sub

    ''' <summary>
    ''' Enables the toolbar buttons, menu items and add buttons for the current selection: notes,
    ''' tag and flags need exactly one dancer, the others at least one.
    ''' </summary>
    Private Sub UpdateToolbar()
        Try
            ' The counts come from a fresh GetSelectedIds, so this must run after any change of
            ' view or selection; SetDisplay and ListView1_SelectedIndexChanged call it for that
            ' reason.
            GetSelectedIds()
            Dim AnyFlag As Boolean = (NArraySelectedUniqueId > 0)
            Dim OneFlag As Boolean = (NArraySelectedUniqueId = 1)
            TbButtonEnable(Toolbar1, TB(IM.EDIT), AnyFlag)
            TbButtonEnable(Toolbar1, TB(IM.DELETE), AnyFlag)
            TbButtonEnable(Toolbar1, TB(IM.FLAGS), OneFlag)
            TbButtonEnable(Toolbar1, TB(IM.NOTES), OneFlag)
            TbButtonEnable(Toolbar1, TB(IM.TAG), OneFlag)
            ' The main-menu items and their pop-up twins (the names ending in 2) are listed
            ' together, so both copies always agree.
            For Each Item As ToolStripMenuItem In New ToolStripMenuItem() {mnuEditItem, mnuEditItem2, mnuSetFlags, mnuSetFlags2, mnuClearFlags, mnuClearFlags2,
                    mnuBarcodeForSelectedDancer, mnuBarcodeForSelectedDancer2, mnuDeleteItems, mnuDeleteItems2, mnuUploadToGlobalDatabase,
                    mnuUploadToGlobalDatabase2, mnuAddToRotationAsReady2, mnuAddToRotationAsAbsent2}
                Item.Enabled = AnyFlag
            Next
            For Each Item As ToolStripMenuItem In New ToolStripMenuItem() {mnuEditFlags, mnuEditFlags2, mnuEditNotes, mnuEditNotes2, mnuEditTag, mnuEditTag2}
                Item.Enabled = OneFlag
            Next
            ' Both the top and the bottom pair of add buttons follow AnyFlag, whether or not they
            ' are visible in the current mode.
            For Each Btn As Button In New Button() {cmdAddAsReadyTop, cmdAddAsAbsentTop, cmdAddAsReadyBottom, cmdAddAsAbsentBottom}
                Btn.Enabled = AnyFlag
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

#End Region

#Region "Selection"

    ''' <summary>
    ''' Fills ArraySelectedUniqueId(1..NArraySelectedUniqueId) with the DancerIds selected in the
    ''' grid, or in the list when the list is displayed.
    ''' </summary>
    Private Sub GetSelectedIds()
        ' The result is 1-based with slot 0 unused, so UBound is the count. The display type, not
        ' the visible control, decides which view is read.
        Try
            If MeDisplayType = 2 Then
                ArraySelectedUniqueId = ListViewSelectedArrayUniqueIdGet(ListView1)
            ElseIf XtraGridNothingIsSelected(GridControl1) Then
                ' An empty selection gives a one-slot array, so UBound is 0 and every loop over
                ' 1..NArraySelectedUniqueId runs zero times.
                ArraySelectedUniqueId = New Integer(0) {}
            Else
                ArraySelectedUniqueId = XtraGridGetSelectedArrayUniqueId(GridControl1, FIELDNAME_DANCER_ID)
            End If
            NArraySelectedUniqueId = UBound(ArraySelectedUniqueId)
        Catch ex As Exception
            ExceptionMessage(ex, "")
            ' On error the count is forced to 0, so callers behave as if nothing were selected
            ' even though the array may still hold older Ids.
            NArraySelectedUniqueId = 0
        End Try
    End Sub

    ''' <summary>
    ''' After the selection changed: shows the Id of a single selected dancer (kept for the next
    ''' opening of the table) or the number selected. Skipped while LoadData fills the grid.
    ''' </summary>
    Private Sub AfterNavigate()
        ' SkipAfterNavigateFlag lets LoadData change the selection without rewriting the label or
        ' MeGridSelectId on every row.
        If SkipAfterNavigateFlag Then Exit Sub
        Try
            GetSelectedIds()
            If NArraySelectedUniqueId = 1 Then
                ' The selected dancer's Id becomes the one Me_FormClosed saves, and the one
                ' Me_Load reselects the next time the table opens.
                MeGridSelectId = ArraySelectedUniqueId(1)
                lblUniqueId.Text = "ID: " & MeGridSelectId
            Else
                lblUniqueId.Text = Plural(NArraySelectedUniqueId, "dancer", 513) & "selected"
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every selection change in the list, including the ones that SetDisplay makes when it
    ''' carries a selection over.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' The list display's counterpart of GridView1_SelectionChanged.
        AfterNavigate()
        UpdateToolbar()
    End Sub

    Private Sub SetFocusToGrid()
        ' Follows MeDisplayType rather than Visible, the same rule GetSelectedIds uses.
        If MeDisplayType = 2 Then
            SetFocusTo(ListView1)
        Else
            SetFocusTo(GridControl1)
        End If
    End Sub

    ''' <summary>
    ''' The partner's DancerId from DataArray (filled by DataArrayPopulate), -1 when none.
    ''' </summary>
    Private Function PartnerIdFromUniqueId(ByVal DancerId As Integer) As Integer
        ' A linear search over the rows loaded by the last DataArrayPopulate, returning the first
        ' match. It returns -1 if the Id is absent or was added after that load.
        For I As Integer = 1 To DataArrayNRec
            If DataArray(I).Id = DancerId Then Return DataArray(I).PartnerId
        Next I
        Return -1
    End Function

    ''' <summary>
    ''' Rebuilds one dancer's grid row and list entry from the database.
    ''' </summary>
    Private Sub RefreshById(ByVal DancerId As Integer)
        Dim FlagsStr As String = String.Empty
        ' A dancer who is no longer in MainRecordSet is skipped, so its row stays as it is until
        ' the next LoadData.
        If RecordsetLocateByFieldAndInt32(MainRecordSet, "DancerId", DancerId, 0) Then
            MeDatasetRecordUpdate(False, DancerId, FlagsStr)
        End If
    End Sub

    ''' <summary>
    ''' One-letter Yes/No code of the text export, read back by the text import.
    ''' </summary>
    Private Function SingleChar(ByVal Flag As Boolean) As String
        ' The text export uses it for both the okay-with-single and the vaccinated flags of the
        ' four-character group.
        If Flag Then Return "Y"
        Return "N"
    End Function

#End Region

#Region "Menu and button events"

    ''' <summary>
    ''' The menu item and the Close button share this handler, and both go through Me_FormClosing's
    ''' guards.
    ''' </summary>
    Private Sub mnuFileClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileClose.Click, cmdClose.Click
        Me.Close()
    End Sub

    Private Sub mnuFlagTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFlagTable.Click
        Dim TableChangedFlag As Boolean
        ' The reload is skipped when the flag table did not change, which keeps the current grid
        ' state.
        DancerFlags.EditTable(TableChangedFlag)
        ' The Flags column shows the flag names.
        If TableChangedFlag Then LoadData(-1)
    End Sub

    Private Sub mnuAddDancer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddDancer.Click, mnuAddDancer2.Click
        MeAddDancer()
    End Sub

    Private Sub mnuAddCoupleByName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddCoupleByName.Click, mnuAddCoupleByName2.Click
        MeAddCoupleByName()
    End Sub

    Private Sub mnuEditItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditItem.Click, mnuEditItem2.Click
        ' MeEditExisting reads ArraySelectedUniqueId, so the selection is taken first.
        GetSelectedIds()
        MeEditExisting()
    End Sub

    Private Sub mnuEditNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditNotes.Click, mnuEditNotes2.Click
        MeEditNotes()
    End Sub

    Private Sub mnuDeleteItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteItems.Click, mnuDeleteItems2.Click
        ' Option 0 keeps the confirmation prompt.
        MeDelete(0)
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        MeSelectAll()
    End Sub

    Private Sub mnuSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectNone.Click
        MeSelectNone()
    End Sub

    Private Sub mnuSelectInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectInvert.Click
        MeSelectInvert()
    End Sub

    Private Sub mnuClearContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearContents.Click
        MeClearContents()
    End Sub

    Private Sub mnuImportFromTextFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportFromTextFile.Click
        MeImportText()
    End Sub

    Private Sub mnuToolsSetShortNameToXXXXFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsSetShortNameToXXXXFormat.Click
        MeSetShortNames()
    End Sub

    Private Sub mnuBarcodeForSelectedDancer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBarcodeForSelectedDancer.Click, mnuBarcodeForSelectedDancer2.Click
        ' One barcode per selected dancer, in selection-array order. With nothing selected the
        ' loop does not run.
        GetSelectedIds()
        For I As Integer = 1 To NArraySelectedUniqueId
            IndividualBarCode(Me, ArraySelectedUniqueId(I))
        Next I
    End Sub

    Private Sub mnuGlobalDatabaseUpdateFromWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGlobalDatabaseUpdateFromWeb.Click
        Try
            Dim ReportStr As String = String.Empty
            ' LoadData runs before the report is shown, so the table behind the message already
            ' holds the updated data.
            GlobalDatabaseUpdateFromWeb(-1, ReportStr, 1)
            LoadData(-1)
            MyMsgBox2NoReturn(ReportStr, MsgBoxStyle.OkOnly, "Update Global Database from Web", MMB2.NONE, 0, 0, 0, "", "", "")
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuLocalIDsToGlobalIDs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLocalIDsToGlobalIDs.Click
        ' Reloads afterwards so the grid shows the global Ids that were resolved.
        GlobalResolveLocalIds(Me)
        LoadData(-1)
    End Sub

    Private Sub mnuUploadToGlobalDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUploadToGlobalDatabase.Click, mnuUploadToGlobalDatabase2.Click
        MeUploadToGlobalDatabase()
    End Sub

    Private Sub mnuHelpDancerTableEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpDancerTableEdit.Click
        HelpDatabase.ShowUniqueId(HelpDatabaseX.EnumHelpDataBaseUniqueId.DANCER_TABLE_ENTRY, 0)
    End Sub

#End Region

#Region "Add, delete, clear"

    Private Sub MeAddCoupleByNumber(ByVal AaceFlag As Boolean)
        ' Passes AaceFlag through and adds True as the second argument of MeAddSeveralCouples.
        MeAddSeveralCouples(AaceFlag, True)
    End Sub

    ''' <summary>
    ''' Adds the couples typed in frmAddCoupleByName, two partnered dancers sharing one couple
    ''' name, for as long as the form asks for another. In select-for-add mode a couple can go
    ''' straight into the rotation.
    ''' </summary>
    Private Sub MeAddCoupleByName()
        ' Each pass shows a fresh frmAddCoupleByName. AddAnotherFlag is read before the success
        ' check, but a cancelled form still ends the loop through Exit Do.
        Dim AddAnotherFlag As Boolean = True
        Try
            Do While AddAnotherFlag
                Dim Frm As New frmAddCoupleByName
                Frm.SelectForAddFlag = SelectForAddFlag
                Frm.ShowDialog(Me)
                AddAnotherFlag = Frm.AddAnotherFlag
                If Not Frm.SuccessFlag Then Exit Do

                ' One couple name is built from both names and written to both dancers.
                Dim CoupleName As String = CoupleNameFromTwoNames(Frm.BoyFirstName, Frm.BoyLastName, Frm.GirlFirstName, Frm.GirlLastName)
                ' The boy is added first with partner -1, because the girl has no DancerId yet.
                ' The girl then gets BoyId as her partner, and the boy's link is fixed below. The
                ' boy's preferred role is ROLE_BOY and the girl's is ROLE_GIRL.
                Dim BoyId As Integer = MeAddCoupleDancer(Frm, Frm.BoyFirstName, Frm.BoyLastName, Frm.BoyRole, ROLE_BOY, Frm.BoyCategory, -1, CoupleName)
                Dim GirlId As Integer = MeAddCoupleDancer(Frm, Frm.GirlFirstName, Frm.GirlLastName, Frm.GirlRole, ROLE_GIRL, Frm.GirlCategory, BoyId, CoupleName)
                ' The girl's Id exists only now, so the boy's row is pointed at her afterwards.
                If RecordsetLocateByFieldAndInt32(MainRecordSet, "DancerId", BoyId, 1) Then
                    ' MainRecordSet is already positioned on the boy by the locate, so Edit and
                    ' Update change only his PartnerDancerId.
                    MainRecordSet.Edit()
                    RsUpdate_Int32(MainRecordSet, "PartnerDancerId", GirlId)
                    MainRecordSet.Update()
                End If

                ' -2 selects the range, so both dancers are selected for the add to the rotation.
                HighlightBegin = BoyId
                HighlightEnd = GirlId
                ' HighlightBegin and HighlightEnd must be set before this call for -2 to select
                ' the couple.
                LoadData(-2)
                ' MeAddToRotation reads the grid selection, so it relies on LoadData(-2) having
                ' just selected the two new dancers.
                If Frm.AddToCurrentRotationFlag And SelectForAddFlag Then MeAddToRotation()
            Loop
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one dancer of a couple from frmAddCoupleByName and returns the new DancerId.
    ''' </summary>
    Private Function MeAddCoupleDancer(ByVal Frm As frmAddCoupleByName, ByVal FirstName As String, ByVal LastName As String, ByVal Role As Integer,
                                       ByVal PrefRole As Integer, ByVal Category As Integer, ByVal PartnerId As Integer, ByVal CoupleName As String) As Integer
        ' ImportPopulate writes every field with defaults, including an empty couple name,
        ' category 0 and partner -1. The four overrides that follow must therefore come after it,
        ' or they would be overwritten.
        MainRecordSet.AddNew()
        ImportPopulate(FirstName, LastName, Role, PrefRole, Frm.OkayWithSingleFlag, Frm.VaccinatedFlag, Frm.TagStr)
        RsUpdate_Int16(MainRecordSet, FIELDNAME_CATEGORY, Category)
        RsUpdate_Text(MainRecordSet, "FlagsString", Frm.FlagsStr)
        RsUpdate_Text(MainRecordSet, FIELDNAME_COUPLE_NAME, CoupleName)
        RsUpdate_Int32(MainRecordSet, "PartnerDancerId", PartnerId)
        ' The AutoNumber is read before Update, as in MeImportText.
        MeAddCoupleDancer = RsGet_Int32OrNegOne(MainRecordSet, "DancerId")
        ' Update saves the new record. The Id returned is the one read just before.
        MainRecordSet.Update()
    End Function

    ''' <summary>
    ''' Select-for-add mode: adds the selected dancers to the rotation open in the Rotation window
    ''' with status SQROTX.StatusOnAddToRotation (MeAddAsAbsent sets ABSENT around the call), then
    ''' reloads, so they leave the table, which lists only dancers not yet in the rotation.
    ''' DancersAddedToRotationFlag tells the caller to refresh the rotation.
    ''' </summary>
    Private Sub MeAddToRotation()
        Dim OpenErrorFlag, AddedFlag As Boolean
        Try
            GetSelectedIds()
            ' Nothing happens without a selection or without an open Rotation window.
            If NArraySelectedUniqueId <= 0 OrElse FormRotation Is Nothing Then Exit Sub
            ' One RotDancerTable recordset serves every AddDancerById call and is closed after the
            ' loop, not per dancer.
            Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, "RotDancerTable", OpenErrorFlag, 0)
            If OpenErrorFlag Then Exit Sub
            For I As Integer = 1 To NArraySelectedUniqueId
                FormRotation.AddDancerById(Rs, ArraySelectedUniqueId(I), False, True, AddedFlag)
                ' The flag is only ever set to True here, so it stays set across later calls once
                ' any dancer was added.
                If AddedFlag Then DancersAddedToRotationFlag = True
            Next I
            RecordsetClose(Rs)
            ' Reloading drops the added dancers from the table and clears the selection that was
            ' used.
            LoadData(-1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected dancers from the Dancer Table; their partners become singles. Then the
    ''' table is reloaded on the row after them. OptionMask bit 1 deletes without asking (a new
    ''' dancer whose edit was cancelled).
    ''' </summary>
    Private Sub MeDelete(ByVal OptionMask As Integer)
        ' Blocks a second delete while one is running, and any delete during a load, when the grid
        ' and DataArray may not match.
        If DeleteIpFlag Or LoadDataIpFlag Then Exit Sub
        Try
            GetSelectedIds()
            If NArraySelectedUniqueId <= 0 Then Exit Sub
            ' Bit 1 skips the prompt: OptionMask 1 deletes at once, and 0 asks with No as the
            ' default button.
            If (OptionMask And 1) = 0 Then
                Dim Msg As String = "Delete " & Plural(NArraySelectedUniqueId, "dancer", 513) & "from the Dancer Table?"
                If MyMsgBox2(Msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Delete", MMB2.DELETE_RED_X, 0, 0, 0, "", "", "") <> MsgBoxResult.Yes Then Exit Sub
            End If

            ' While set, Me_FormClosing refuses to close the form.
            DeleteIpFlag = True
            Dim NextId As Integer = -1
            ' The row to land on is computed before anything is deleted. In the list view it stays
            ' -1.
            If MeDisplayType = 1 Then NextId = XtraGridUniqueIdAfterDelete(GridControl1)
            For I As Integer = 1 To NArraySelectedUniqueId
                Dim DancerId As Integer = ArraySelectedUniqueId(I)
                ' The partner is read from DataArray, which still holds the deleted dancer,
                ' because the record itself is gone after the next line.
                Dim PartnerId As Integer = PartnerIdFromUniqueId(DancerId)
                If RecordsetLocateByFieldAndInt32(MainRecordSet, "DancerId", DancerId, 0) Then MainRecordSet.Delete()
                ' If both partners A and B are selected, deleting A makes B single; on B's turn
                ' DataArray still names A, but A is no longer found, so nothing is edited.
                If PartnerId > 0 AndAlso RecordsetLocateByFieldAndInt32(MainRecordSet, "DancerId", PartnerId, 0) Then
                    MainRecordSet.Edit()
                    RsUpdate_Int32(MainRecordSet, "PartnerDancerId", -1)
                    RsUpdate_Text(MainRecordSet, FIELDNAME_COUPLE_NAME, "")
                    MainRecordSet.Update()
                End If
            Next I
            ' Cleared before LoadData so the reload is not blocked. The line after the Try clears
            ' it again when an exception skips this one.
            DeleteIpFlag = False
            LoadData(NextId)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        DeleteIpFlag = False
    End Sub

    Private Sub MeClearContents()
        Try
            Dim Msg As String = "Delete ALL dancers from the Dancer Table?" & vbCrLf & vbCrLf & "Warning:  this function can not be un-done."
            ' The prompt defaults to No, and nothing is cleared unless Yes is chosen.
            If MyMsgBox2(Msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2, "Confirm Clear Dancer Table", MMB2.CLEAR, 0, 0, 0, "", "", "") <> MsgBoxResult.Yes Then Exit Sub
            ' All rows of DancerTable are removed, and the reload then shows the empty table.
            TableClearContents(RotationDatabase, "DancerTable")
            LoadData(-1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

#End Region

#Region "Tools"

    ''' <summary>
    ''' Sets every dancer's Short Name to the XXX,X form of ShortNameFromFirstAndLast.
    ''' </summary>
    Private Sub MeSetShortNames()
        Try
            Dim Msg As String = "Set all Short Names to  ""XXX,X""  format?" & vbCrLf & vbCrLf & "Warning:  this function can not be un-done."
            If MyMsgBox2(Msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Short Names", MMB2.NONE, 0, 0, 0, "", "", "") <> MsgBoxResult.Yes Then Exit Sub

            Dim NChanged As Integer = 0
            ' MoveFirst is called only when there are records. On an empty recordset EOF is
            ' already true, so the loop does not run.
            If MainRecordSet.RecordCount > 0 Then MainRecordSet.MoveFirst()
            Do While Not MainRecordSet.EOF
                Dim ShortName As String = ShortNameFromFirstAndLast(RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_FIRST_NAME), RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_LAST_NAME))
                ' Only dancers whose short name differs are written and counted, so NChanged is
                ' the number of real changes.
                If RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_SHORT_NAME) <> ShortName Then
                    MainRecordSet.Edit()
                    RsUpdate_Text(MainRecordSet, FIELDNAME_SHORT_NAME, ShortName)
                    MainRecordSet.Update()
                    NChanged += 1
                End If
                MainRecordSet.MoveNext()
            Loop

            ' The reload is skipped when nothing changed; the notification is shown either way,
            ' with 0 changes if none.
            If NChanged > 0 Then LoadData(-1)
            Notification(Me, "", Plural(NChanged, "change", 513) & "made.", 12, 10, 0)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Requests Global Database entries for the selected dancers: their data is written to a TSV
    ''' file in the database folder and uploaded, as the Rotation window's upload does.
    ''' </summary>
    Private Sub MeUploadToGlobalDatabase()
        Const CAPTION As String = "Upload Selected Dancers to Global Database"
        Try
            GetSelectedIds()
            If NArraySelectedUniqueId <= 0 Then Exit Sub
            ' The connection is checked before the confirmation, so without one the user is never
            ' asked.
            If Not WebMiscRout.GotInternetConnection("UploadToGlobalDatabase", True) Then Exit Sub

            Dim Msg As String = "This function requests changes to the Global Database" & vbCrLf & vbCrLf _
                & "Data for selected " & Plural(NArraySelectedUniqueId, "dancer", 577) & vbCrLf _
                & "    ( ID, Name, Role, Preferred Role, Ok w/Single, Tag, Partner ID, Country, State )" & vbCrLf _
                & "is uploaded to www.ellavan.net." & vbCrLf & vbCrLf _
                & "Upon validation, changes are made to the Global Database." & vbCrLf _
                & "This process may take a few days." & vbCrLf & vbCrLf _
                & "Upload data for selected " & Plural(NArraySelectedUniqueId, "dancer", 641) & "?"
            If MyMsgBox2Owner(Me, Msg, MsgBoxStyle.OkCancel, CAPTION, MMB2.UPLOAD, 8386, 0, 0, "", "", "Upload Data") <> MsgBoxResult.Ok Then Exit Sub

            Dim FlagStr As String = String.Empty
            Dim OkFlag As Boolean
            ' The text entered goes into the Flag column of every uploaded row; an empty string
            ' leaves that column blank.
            EditTextOwner(Me, CAPTION, "Enter Flag if any (e.g., Colorado, NorCal, SoCal, TexPacc):", FlagStr, 12, OkFlag, EnumEditTextIconIndex.NONE, "", 16600)

            ' The columns and the folded role (4 = any preferring boy, 5 = any preferring girl) are
            ' those of the Rotation window's upload.
            Dim Sb As New System.Text.StringBuilder
            ' The header has 14 tab-separated columns, and each row below appends its values in
            ' the same order.
            Sb.AppendLine("RotationGlobalId" & vbTab & "FirstName" & vbTab & "LastName" & vbTab & "ShortName" & vbTab & "Role" & vbTab _
                & "OkayWithSingleFlag" & vbTab & "PartnerRotationGlobalId" & vbTab & "CreatedByUserId" & vbTab & "Tag" & vbTab _
                & "CountryId" & vbTab & "StateId" & vbTab & "LocalId" & vbTab & "PartnerLocalId" & vbTab & "Flag")
            For I As Integer = 1 To NArraySelectedUniqueId
                Dim LocalId As Integer = ArraySelectedUniqueId(I)
                ' A selected Id that MainRecordSet cannot find gives no row, so the file can hold
                ' fewer rows than dancers selected.
                If RecordsetLocateByFieldAndInt32(MainRecordSet, "DancerId", LocalId, 0) Then
                    Dim Role As Integer = ValidRole(RsGet_Int32OrNegOne(MainRecordSet, FIELDNAME_ROLE))
                    ' Only ROLE_ANY is folded. For example, any with preferred boy is sent as 4
                    ' and with preferred girl as 5; any other preferred role leaves ROLE_ANY
                    ' unchanged.
                    If Role = ROLE_ANY Then
                        Select Case RsGet_Int32OrNegOne(MainRecordSet, FIELDNAME_PREFERRED_ROLE)
                            Case ROLE_BOY : Role = 4
                            Case ROLE_GIRL : Role = 5
                        End Select
                    End If
                    ' The partner goes out twice: converted with DancerIdToGlobalId for
                    ' PartnerRotationGlobalId, and unchanged as PartnerLocalId.
                    Dim PartnerLocalId As Integer = RsGet_Int32OrNegOne(MainRecordSet, "PartnerDancerId")
                    Sb.AppendLine(RsGet_Int32OrNegOne(MainRecordSet, FIELDNAME_GLOBAL_ID) & vbTab & RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_FIRST_NAME) _
                        & vbTab & RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_LAST_NAME) & vbTab & RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_SHORT_NAME) _
                        & vbTab & Role & vbTab & BooleanToZeroOrOne(RsGet_BooleanOrFalse(MainRecordSet, "WillDanceWithSingle")) _
                        & vbTab & DancerIdToGlobalId(PartnerLocalId) & vbTab & CurrentUserId & vbTab & RsGet_TextOrEmpty(MainRecordSet, FIELDNAME_TAG) _
                        & vbTab & RsGet_Int32OrNegOne(MainRecordSet, "CountryId") & vbTab & RsGet_Int32OrNegOne(MainRecordSet, "StateId") _
                        & vbTab & LocalId & vbTab & PartnerLocalId & vbTab & FlagStr)
                End If
            Next I

            ' The file name includes CurrentUserId, and the same name is later passed to the
            ' after-request call.
            Dim Filename As String = FolderAndFilename(DatabaseFolder, "UploadToGlobalDatabase" & CurrentUserId & ".tsv")
            ' Any older file of the same name is removed first, so the upload holds only this
            ' request.
            FileRoutX.FileDelete(Filename, FileRoutX.SYSNCINGOPTION.SAVE)
            Dim WriteErrorFlag As Boolean
            FileRoutX.FileContentsWriteString(Filename, Sb.ToString, WriteErrorFlag)
            If WriteErrorFlag Then
                MsgBox("Write error", MsgBoxStyle.Exclamation, CAPTION)
                Exit Sub
            End If

            Dim SuccessFlag As Boolean
            UploadRoutHttp.HttpUploadAndWait(Me, CAPTION, "https://www.ellavan.net/helpdb/helpdbupload.php", Filename, "", SuccessFlag, 5)
            If Not SuccessFlag Then Exit Sub

            Dim FetchErrorFlag As Boolean
            ' The upload's success covers only the transfer. The Trim'd reply to this second
            ' request must contain SUCCESS for the success box; otherwise the reply is shown as a
            ' failure.
            Dim Response As String = WebMiscRout.GetUrlContentsText("https://www.ellavan.net/helpdb/after_global_request.php?Filename=" _
                & FilenameFromPathname(Filename), FetchErrorFlag, 0, 100, "", "").Trim
            If FetchErrorFlag Or Not Response.Contains("SUCCESS") Then
                MyMsgBox2NoReturn(Response, MsgBoxStyle.OkOnly, "Upload Data - Failure", MMB2.ME, 0, 0, 0, "", "", "")
            Else
                MyMsgBox2NoReturn(Response, MsgBoxStyle.OkOnly, "Upload Data - Success", MMB2.ME, 32, 0, 0, "", "", "")
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

#End Region

End Class
End Namespace
