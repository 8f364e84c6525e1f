' Removes dancers from the current rotation, shows the right-click dancer popup, and holds a few
' menu, timer and reselection handlers of the rotation form. RemoveAlwaysAbsentDancers finds
' status -2 dancers with no set number above zero in any tip and passes their ids to
' OperatorRemoveTwo. That routine may add partners and deletes database rows for dancers who never
' danced a tip. It then compacts the in-memory TipDataRec, DancerInfoRec and NameTipRec arrays,
' writes the tips back, re-reads everything and refreshes both grids. PopupShow fills the shared
' PopupData structure from the grid selection before opening frmDancerInfo, and
' OperatorSwapWithPartner reselects a partner and reopens that popup. All of this relies on the
' form-level 1-based arrays staying in step with NumberOfDancers and NumberOfTips.
Imports System.Drawing.Printing
Imports System.Threading

Imports DevExpress.XtraGrid.Views.Base

Imports System.Text

Namespace sqrot
Partial Class frmRotation
    Inherits System.Windows.Forms.Form

    '
    '
    '
    '

    '
    Private Sub MeRestoreSelection(ByVal LocalIdList() As Integer)
        '*****************************************************************************************************************************
        ' Re-selects the desired rows after a Grid1 or Grid2 reload
        '*****************************************************************************************************************************
        Dim NSelected As Integer
        ' Stays True until the first matching cell is found, so only that cell becomes the focused
        ' cell; later matches are only added to the selection.
        Dim NewSelectionFlag As Boolean
        'grid2 only
        Dim Grid2RowIndex As Integer
        Dim Grid2ColumnIndex As Integer
        Dim GridView1 As DevExpress.XtraGrid.Views.Base.ColumnView
        Dim Grid2View As DevExpress.XtraGrid.Views.Grid.GridView
        '
        Try
            '
            '
            If MeCloseIpFlag Then Exit Sub
            '
            If GridControl2.Visible Then
                '
                Call XtraGridRout1X.XtraGridSelectNone(GridControl2)
                '
                NSelected = UBound(LocalIdList)
                ' Ids are stored from index 1, so UBound gives the last index searched in
                ' LocalIdList.
                NewSelectionFlag = True
                ' Grid2DancerId is a 1-based row-by-column matrix, while the view uses 0-based row
                ' handles, hence the -1 on the row below.
                For Grid2RowIndex = 1 To Grid2NRow
                    For Grid2ColumnIndex = 1 To Grid2NCol
                        ' A result above zero means this cell's dancer id is one of
                        ' LocalIdList(1..NSelected).
                        If ArraySearchX.IndexOfValueInInt32Array(Grid2DancerId(Grid2RowIndex, Grid2ColumnIndex), LocalIdList, 1, NSelected) > 0 Then
                            If NewSelectionFlag Then
                                NewSelectionFlag = False
                                GridView1 = GridControl2.MainView
                                GridView1.FocusedRowHandle = Grid2RowIndex - 1
                                ' Grid2 columns are found by name, GRID2_COLUMN_PREFIX followed by
                                ' the 1-based column number, so column 3 is the prefix followed by
                                ' "3".
                                GridView1.FocusedColumn = GridView1.Columns.Item(GRID2_COLUMN_PREFIX & Grid2ColumnIndex.ToString)
                                GridView1 = Nothing

                            End If
                            ' SelectCell adds to the selection that XtraGridSelectNone emptied
                            ' above, so every matching cell stays selected, not just the last one.
                            Grid2View = GridControl2.MainView
                            Grid2View.SelectCell(Grid2RowIndex - 1, Grid2View.Columns.Item(GRID2_COLUMN_PREFIX & Grid2ColumnIndex.ToString))
                            Grid2View = Nothing

                        End If
                    Next Grid2ColumnIndex
                Next Grid2RowIndex
                '
            Else
                ' When Grid2 is hidden, the whole id list is handed to the shared helper, which
                ' reselects the Grid1 rows.
                Call XtraGridRout1X.XtraGridSelectByArrayUniqueId(GridControl1, LocalIdList, 1, 1, -1)
            End If
            '
        Catch ex As Exception
            'this exception appears under reset button handling in frmPinWheel, perhaps because sequencing gets out of line
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub mnuStandardFontSize_Click(sender As Object, e As EventArgs) Handles mnuStandardFontSize.Click
        Call XtraGridFontsizeX.XtraGridFontsizeSelect(Me, GridControl1)
        ' Best fit runs after the font change so column widths are recomputed for the new text
        ' size.
        Call XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl1)
    End Sub

    ''' <summary>
    ''' The menu entry runs the removal with QuietFlag False, so the result message, the
    ''' confirmation and the partner prompts can all appear.
    ''' </summary>
    Private Sub mnuRemoveAlwaysAbsentDancers_Click(sender As Object, e As EventArgs) Handles mnuRemoveAlwaysAbsentDancers.Click
        '**************************************************************************************************************************
        ' Removes all dancers who have never danced from the rotation
        '**************************************************************************************************************************
        Call RemoveAlwaysAbsentDancers()

    End Sub

    ''' <summary>
    ''' With QuietFlag set, no message or confirmation is shown here, and the flag is passed on so
    ''' OperatorRemoveTwo skips partner prompts as well. Removal runs with SetToAbsentAndHiddenFlag
    ''' False and master/slave messages enabled.
    ''' </summary>
    Private Sub RemoveAlwaysAbsentDancers(Optional ByVal QuietFlag As Boolean = False)
        '
        Dim NRemove As Integer
        ' Indexed 1..NumberOfDancers in parallel with DancerInfoRec; element 0 is not used.
        Dim RemoveArray() As Boolean
        '
        Dim R As MsgBoxResult
        Dim L As String

        Dim DancerIndex As Integer
        Dim TipIndex As Integer
        '
        Dim N As Integer
        Dim DelIdArray() As Integer
        '
        Try
            '
            ReDim RemoveArray(NumberOfDancers)
            ' Example: a status -2 dancer whose SetNumber is 0 in every tip stays marked True. A
            ' SetNumber of 2 in tip 5 clears the mark and ends that dancer's tip scan.
            For DancerIndex = 1 To NumberOfDancers
                RemoveArray(DancerIndex) = False
                ' Only status -2 makes a dancer a candidate; any other status leaves the mark
                ' False.
                If DancerInfoRec(DancerIndex).Status = -2 Then
                    '
                    'candidate for deletion; disqualify if ever danced
                    RemoveArray(DancerIndex) = True
                    '
                    For TipIndex = 1 To NumberOfTips
                        If NameTipRec(DancerIndex, TipIndex).SetNumber > 0 Then
                            'this guy danced, do not remove
                            RemoveArray(DancerIndex) = False
                            Exit For
                            '
                        End If
                    Next TipIndex
                    '
                End If
            Next DancerIndex
            '
            'anyone to delete
            NRemove = 0
            ' Counted first so an empty result can exit early and DelIdArray can be sized exactly.
            For DancerIndex = 1 To NumberOfDancers
                If RemoveArray(DancerIndex) Then NRemove = NRemove + 1
            Next DancerIndex
            '
            If NRemove <= 0 Then
                If (Not QuietFlag) Then
                    L = "No dancers have always been absent."
                    Call MyMsgBox2X.MyMsgBox2NoReturn(L, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                End If
                Exit Sub
                '
            End If
            '
            'display, then delete
            N = 0
            ' Ids go into 1..NRemove, the 1-based layout OperatorRemoveTwo reads together with its
            ' count argument.
            ReDim DelIdArray(NRemove)
            For DancerIndex = 1 To NumberOfDancers
                If RemoveArray(DancerIndex) Then
                    N = N + 1
                    DelIdArray(N) = DancerInfoRec(DancerIndex).DancerId
                End If
            Next DancerIndex
            '
            If (Not QuietFlag) Then
                ' A single dancer is named in the prompt through IdentifyingName; several dancers
                ' are reported only by count.
                If NRemove = 1 Then
                    L = "Only 1 dancer has always been absent." & vbCrLf & vbCrLf & _
                        SqrotDatabaseX.IdentifyingName(CurRotationRec.RotationId, DelIdArray(1)) & vbCrLf & vbCrLf & _
                        "Remove this dancer from the rotation?"
                Else
                    L = NRemove & " dancers have always been absent." & vbCrLf & vbCrLf & _
                        "Remove these dancers from the rotation?"
                End If
                ' DefaultButton2 makes No the default answer, so pressing Enter does not remove
                ' anyone.
                R = MyMsgBox2X.MyMsgBox2(L, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Confirm Remove", MyMsgBox2X.MMB2.DELETE_RED_X, 514, 0, 0, "", "", "")
                ' Any answer but Yes leaves before anything is touched.
                If R <> MsgBoxResult.Yes Then Exit Sub
            End If
            '
            Call OperatorRemoveTwo(DelIdArray, NRemove, False, QuietFlag, True)
            '
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
        '
    End Sub

    ''' <summary>
    ''' Processes IdArray(1..NIdArray) in order. A dancer who has danced a tip keeps its database
    ''' rows and is only set to status -7 when SetToAbsentAndHiddenFlag is True. Every other dancer
    ''' loses its NameTipRecTable and RotDancerTable rows and is compacted out of the in-memory
    ''' arrays. A partner can join each dancer's turn when prompting is allowed; afterwards the tips
    ''' are saved, all structures are re-read and the grids, status bar and buttons are refreshed.
    ''' </summary>
    Private Sub OperatorRemoveTwo(ByVal IdArray() As Integer, ByVal NIdArray As Integer, ByVal SetToAbsentAndHiddenFlag As Boolean, ByVal QuietFlag As Boolean, ByVal SendMasterSlaveMessageFlag As Boolean)
        '***************************************************************************************************************************************************
        'quietflag will not display partner prompt
        'Always displays lack of removal
        'deletes the database records to remove them from the totals
        '
        '                                                                  SendMasterSlaveMessageFlag
        'SetToAbsentAndHiddenFlag   QuietFlag   CalledFromOperatorSubmitted (only if singleton message allowed)
        'True                       True        True
        'True                       False       True
        'False                      True        False
        'False                      False       True
        'False                      False       False
        '
        Dim CanDelId As Boolean
        '
        Dim DancerId As Integer
        ' Progress marker shown in the exception message. 1000+, 2000+ and higher ranges add the
        ' current IdArray position, and 111/222/333 mark the later save and refresh stages.
        Dim ErrSpot As Integer = 0
        '
        Dim R As MsgBoxResult
        Dim RemoveCommand As String
        Dim PartnerIndex As Integer
        ' The progress dialog is used in two stages: first with a gauge counting up to NIdArray,
        ' then without a gauge during the reload. It is closed again after the Try block.
        Dim IpDialog As New clsInProgress
        '
        Dim RichTextBox1 As System.Windows.Forms.RichTextBox
        ' Writes into an off-screen RichTextBox that exists only to build the RTF text of the
        ' partner prompt; the box is disposed at the end.
        Dim RtfWriter As clsRtfWriter
        Dim Ss As String
        '
        Dim NDancers As Integer
        Dim PartnerDancerId As Integer
        '
        Dim RotDancerRec As RotDancerRecord
        Dim PartnerRotDancerRec As RotDancerRecord
        '
        Dim DancerIndexI As Integer
        '
        Dim TipIndex As Integer
        Dim TipNDancersThisTip As Integer
        Dim DancerIndexJ As Integer
        '
        Dim TipIndexI As Integer
        Dim Sw As Boolean
        '
        Try
            '
            NDancers = NumberOfDancers

            ' NDancers, taken just above, keeps the count before removals so the trailing
            ' DancerInfoRec slots emptied by compaction can be marked afterwards.
            RichTextBox1 = New System.Windows.Forms.RichTextBox
            RtfWriter = New clsRtfWriter(RichTextBox1)
            '
            With IpDialog
                .SetCallingForm(Me)
                .FormCaption = CurRotationRec.Description
                .IpMsgFontSize = 10
                .IpMessage = "Removing dancer(s) from rotation..."
                .CancelButtonVisible = False
                .ParentHourglassCursor = True
                .GaugeVisible = True
                .GaugeMaxValue = NIdArray
                .BeginForm()
            End With
            '
            ErrSpot = 1
            ' Set for the whole removal and cleared only after the data has been re-read, just
            ' before LoadData.
            RemoveWorkingFlag = True
            '
            For DancerIndexI = 1 To NIdArray
                '
                ErrSpot = 1000 + DancerIndexI
                Call IpDialog.TryDoEvents()
                '
                DancerId = IdArray(DancerIndexI)
                ' PartnerIndex is also the bound of the loop below: 1 handles only the dancer, 2
                ' also handles the partner.
                PartnerIndex = 1
                RotDancerRec = RotDancerRecRead(414, CurRotationRec.RotationId, DancerId, 1)
                PartnerDancerId = RotDancerRec.PartnerId
                '
                'special adjustment for partners
                If (PartnerDancerId > 0) And (Not QuietFlag) Then
                    '
                    '(if arrayed) dont prompt if partner is in the removal array, taken care of then
                    R = ArraySearchX.IndexOfValueInInt32Array(PartnerDancerId, IdArray, 1, NIdArray)
                    ' A partner that is itself in IdArray gets removed in its own turn, so no
                    ' prompt is raised for it. Prompts need a partner id above zero and QuietFlag
                    ' False.
                    If R <= 0 Then
                        PartnerRotDancerRec = RotDancerRecRead(415, CurRotationRec.RotationId, PartnerDancerId, 1)
                        ' A DancerId of zero or less in the record read back means the partner has
                        ' no row in this rotation, so there is no prompt.
                        If PartnerRotDancerRec.DancerId > 0 Then
                            ' A partner already at status -7 is not offered for removal.
                            If PartnerRotDancerRec.Status <> -7 Then
                                'prompt
                                RtfWriter.Clear()
                                RtfWriter.FontName = "Lucida Sans Unicode"
                                RtfWriter.FontSize = 10
                                RtfWriter.FontBold = True
                                RtfWriter.Append(PartnerRotDancerRec.LongName, 0)
                                RtfWriter.FontBold = False
                                RtfWriter.Append("  --  partner of " & RotDancerRec.LongName, 0)
                                RtfWriter.AppendLine("", 0)
                                RtfWriter.AppendLine("", 0)
                                RtfWriter.AppendLine("Also remove this dancer?", 0)
                                ' No is the default button; only Yes widens this dancer's turn to
                                ' include the partner.
                                R = MyMsgBox2X.MyMsgBox2Owner(Me, RichTextBox1.Rtf, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Update Partner?", MyMsgBox2X.MMB2.NONE, 8192, 8, 0, "", "", "")
                                If R = MsgBoxResult.Yes Then
                                    '
                                    'yes, also update partner
                                    PartnerIndex = 2
                                    '
                                End If
                            End If
                        End If
                    End If
                End If
                '
                For PartnerIndex = 1 To PartnerIndex
                    '
                    'rec984 - not always need this
                    If PartnerIndex = 2 Then DancerId = PartnerDancerId
                    '
                    CanDelId = (Not SqrotDatabaseX.DancerHasDancedATip(CurRotationRec.RotationId, DancerId))
                    '
                    ErrSpot = 2000 + DancerIndexI
                    '
                    If Not CanDelId Then
                        ' A dancer who has danced a tip is never deleted. It is at most set to -7
                        ' through MeUpdateStatusByDancerId, and otherwise left unchanged.
                        If SetToAbsentAndHiddenFlag Then
                            'new call
                            Call MeUpdateStatusByDancerId(DancerId, -7)
                        End If
                        '
                    Else
                        'dancer can be removed from the database
                        '
                        'remove from source tables
                        RemoveCommand = "DELETE FROM NameTipRecTable WHERE RotationId = " & CurRotationRec.RotationId & " AND DancerId = " & DancerId
                        ' The tip rows are deleted before the rotation's dancer row; both
                        ' statements filter on the current rotation id and this dancer id.
                        Call DatabaseRout2X.SqlExecute(RotationDatabaseX.RotationDatabase, RemoveCommand, 0)
                        RemoveCommand = "DELETE FROM  RotDancerTable WHERE RotationId = " & CurRotationRec.RotationId & " AND DancerId = " & DancerId
                        Call DatabaseRout2X.SqlExecute(RotationDatabaseX.RotationDatabase, RemoveCommand, 0)
                        '
                        'adjust array
                        ErrSpot = 3000 + DancerIndexI
                        '
                        For TipIndex = 1 To NumberOfTips
                            ' Each tip keeps parallel arrays filled from 1 to NumDancersThisTip;
                            ' the matching entry is removed by shifting every later entry down one
                            ' slot.
                            With TipDataRec(TipIndex)

                                'slide array down removing all references to this dancer
                                Sw = False
                                ErrSpot = 5000 + DancerIndexI
                                '
                                For DancerIndexJ = 1 To (.NumDancersThisTip)

                                    ' Sw turns True at the match, and each later entry then moves
                                    ' down. For example, ids 4,9,7 with 9 removed become 4,7,7
                                    ' before the tail reset below.
                                    If Sw Then
                                        .PriorStatus(DancerIndexJ - 1) = .PriorStatus(DancerIndexJ)
                                        .RoleThisTip(DancerIndexJ - 1) = .RoleThisTip(DancerIndexJ)
                                        .PartnerIdThisTip(DancerIndexJ - 1) = .PartnerIdThisTip(DancerIndexJ)
                                        .DancerId(DancerIndexJ - 1) = .DancerId(DancerIndexJ)
                                        '
                                    ElseIf .DancerId(DancerIndexJ) = DancerId Then
                                        Sw = True
                                        '
                                    End If
                                Next DancerIndexJ
                                '
                                'adjust ndancersthistip
                                If Sw AndAlso .NumDancersThisTip > 0 Then
                                    ErrSpot = 6000 + DancerIndexI
                                    ' Resets every slot from NumDancersThisTip (left as a
                                    ' duplicate by the shift) through 600 to the empty values,
                                    ' then decrements the count. In the example slot 3 becomes -1,
                                    ' giving 4,7 with a count of 2. The tip arrays must therefore
                                    ' reach index 600.
                                    For TipNDancersThisTip = .NumDancersThisTip To 600
                                        ErrSpot = 7000 + DancerIndexI
                                        .PriorStatus(TipNDancersThisTip) = -2
                                        ErrSpot = 8000 + DancerIndexI
                                        .RoleThisTip(TipNDancersThisTip) = -1
                                        ErrSpot = 9000 + DancerIndexI
                                        .PartnerIdThisTip(TipNDancersThisTip) = -1
                                        ErrSpot = 10000 + DancerIndexI
                                        .DancerId(TipNDancersThisTip) = -1
                                    Next TipNDancersThisTip
                                    '
                                    .NumDancersThisTip = (.NumDancersThisTip - 1)
                                End If
                                '
                            End With
                        Next TipIndex
                        '
                        ErrSpot = 4000 + DancerIndexI
                        ' Applies the same compaction to the dancer list. DancerInfoRec and the
                        ' NameTipRec row for every tip shift down past the removed dancer, and
                        ' NumberOfDancers drops by one. Because NumberOfDancers is also the loop
                        ' bound, the next id in IdArray is searched in the shortened list.
                        Sw = False
                        For TipIndexI = 1 To NumberOfDancers
                            If Sw Then
                                DancerInfoRec(TipIndexI - 1) = DancerInfoRec(TipIndexI)
                                '
                                For TipIndex = 1 To NumberOfTips
                                    NameTipRec(TipIndexI - 1, TipIndex) = NameTipRec(TipIndexI, TipIndex)
                                Next TipIndex
                            ElseIf DancerInfoRec(TipIndexI).DancerId = DancerId Then
                                Sw = True
                            End If
                        Next TipIndexI
                        NumberOfDancers = NumberOfDancers - 1
                        '
                    End If
                    '
                    'send updates sent by the caller...
                    If SendMasterSlaveMessageFlag Then
                        ' Per-dancer DancerRemove messages go out only when a single id was
                        ' passed: once for the dancer, and once more for the partner if one was
                        ' added. Multi-id calls instead send one StatusChanged after the refresh.
                        If NIdArray = 1 Then
                            If SlaveModeFlag Then Call SlaveDataChanged(DancerId, SlaveX.enumMS.DancerRemove, "")
                            If MasterModeFlag Then Call MasterDataChanged(DancerId, SlaveX.enumMS.DancerRemove, "")
                        End If
                    End If
                    '
                Next PartnerIndex
                '
                IpDialog.GaugeValue = DancerIndexI
                Call IpDialog.TryDoEvents()
            Next DancerIndexI

            ' Slots between the new count and the original count now hold stale copies, so their
            ' DancerId is set to -1.
            For TipIndex = (NumberOfDancers + 1) To NDancers
                DancerInfoRec(TipIndex).DancerId = -1
            Next TipIndex
            '
            '
            ErrSpot = 111
            '
            'save table...
            Call TipDataWriteAll(CurRotationRec.RotationId)
            '
            Call IpDialog.EndForm()
            ' The second dialog stage covers the reload; its gauge is hidden because these steps
            ' are not counted.
            With IpDialog
                .FormCaption = CurRotationRec.Description
                .IpMsgFontSize = 10
                .IpMessage = "Refreshing grid..."
                .CancelButtonVisible = False
                .ParentHourglassCursor = True
                .GaugeVisible = False
                .SetCallingForm(Me)
                .BeginForm()
            End With
            '
            'update datastructures from database
            Call UpdateDancerInfoRecFromDatabase(False)
            ' The arrays are rebuilt from the database only after the compacted tip data has been
            ' written, so the form state matches the rows that remain.
            Call SqrotDatabaseX.TipDataReadAll(CurRotationRec.RotationId, "OperatorRemoveTwo")
            RemoveWorkingFlag = False
            Call LoadData(3)
            '
            ErrSpot = 222
            '
            If GroupByCoupleOneFlag Then
                ' Couple grouping is reapplied in whichever grid uses it, so the groups reflect
                ' the removed dancers.
                Call GroupByCoupleName(3, True)
            End If
            If GroupByCoupleTwoFlag Then
                Call Grid2Reload()
            End If
            Call StatusBarUpdateCounts()
            '
            Call XtraGridRout1X.XtraGridSelectByFocusedRow(GridControl1)
            Call UpdateButtons()
            '
            ErrSpot = 333
            '
            If GridControl1.Visible Then
                Call SetFocusTo(GridControl1)
            End If
            '
            DancerTableEditedFlag = True
            ' After DancerTableEditedFlag is set, remote clients are sent the updated dancer table
            ' when remote access is on.
            If RemoteAccessOnFlag Then Call RemoteUpdateDancers("OperatorRemoveTwo", True, False)
            If SendMasterSlaveMessageFlag Then
                ' A multi-dancer removal is announced to the master or slave side as a single
                ' StatusChanged with id -1.
                If NIdArray > 1 Then
                    If SlaveModeFlag Then Call SlaveDataChanged(-1, SlaveX.enumMS.StatusChanged, "")
                    If MasterModeFlag Then Call MasterDataChanged(-1, SlaveX.enumMS.StatusChanged, "")
                End If
            End If
            '
        Catch ex As Exception
            ' ErrSpot tells how far the removal got before the failure.
            Ss = "ErrSpot = " & ErrSpot
            Call ExceptionRout.ExceptionMessage(ex, Ss)
        End Try
        '
        Call IpDialog.EndForm()
        IpDialog = Nothing
        ' The box is created inside the Try, so it can still be Nothing if the failure happened
        ' first.
        If RichTextBox1 IsNot Nothing Then RichTextBox1.Dispose()
        '
    End Sub

    ''' <summary>
    ''' One-shot timer: it stops on its first tick and generates a tip of type NextTipType only
    ''' while the Display menu is enabled.
    ''' </summary>
    Private Sub TimerNextTip_Tick(sender As Object, e As EventArgs) Handles TimerNextTip.Tick
        '*****************************************************************************************************************************
        'called to reduce screen draw time when loading new rotation
        '*****************************************************************************************************************************
        TimerNextTip.Stop()
        '
        If mnuDisplay.Enabled Then
            Call MeGenerateNextTip(NextTipType)
        End If
    End Sub

    ''' <summary>
    ''' One-shot handler for the scanned control key held in ScannedControlKey. A loaded, undisposed
    ''' tip display form gets the key and nothing else happens. Otherwise the key is used as a
    ''' shortcut only while this form is the active form.
    ''' </summary>
    Private Sub TimerControlKey_Tick(sender As Object, e As EventArgs) Handles TimerControlKey.Tick
        '*****************************************************************************************************************************
        ' Apparently, timer goes off quickly and then the vb.net message loop is clogged while the key is pressed some # of ms.
        ' Using the control key, plus a function key we cannot find, because we cannot disable the control key
        '*****************************************************************************************************************************
        Try
            '
            TimerControlKey.Stop()
            '
            If SQROTX.TipDisplayLoadedFlag Then
                ' A form that is Nothing or disposed falls through the empty branches to this
                ' form's own handling.
                If (FormTipDisplay Is Nothing) Then
                ElseIf FormTipDisplay.IsDisposed Then

                Else
                    Call FormTipDisplay.ProcessFunctionKey(ScannedControlKey)
                    Exit Sub
                    '
                End If
            End If
            '
            If (System.Windows.Forms.Form.ActiveForm Is Me) Then
                'this form is active
                Select Case ScannedControlKey
                    ' Ctrl+A selects everything in the visible grid, checking Grid2 first. N
                    ' starts a new rotation, O opens an existing one, Q closes the form, T shows
                    ' the current tip and U undoes it.
                    Case Keys.A
                        If GridControl2.Visible Then
                            Call XtraGridRout1X.XtraGridSelectAll(GridControl2)
                        Else
                            Call XtraGridRout1X.XtraGridSelectAll(GridControl1)
                        End If
                    Case Keys.N
                        Call MeRotationNew()
                    Case Keys.O
                        Call MeRotationExisting()
                    Case Keys.Q
                        Me.Close()
                    Case Keys.T
                        Call MeDisplayCurrentTip()
                    Case Keys.U
                        Call TipUndoCurrent(0)
                    Case Else
                        'a key we dont process
                End Select
            End If
            '
        Catch Ex As Exception
            Call ExceptionRout.ExceptionMessage(Ex, "")
        End Try
        '
    End Sub

    Private Sub mnuScannerEmulatorNew_Click(sender As Object, e As EventArgs) Handles mnuScannerEmulator.Click
        Call SQROTX.ScannerEmulatorOpen()
    End Sub

    ''' <summary>
    ''' Builds several lines of text: role, optional category, the single-dancer line, the partner
    ''' line, then attribute text. OptionMask bit 16 wraps the role line in &lt;RV&gt;..&lt;/RV&gt;,
    ''' bit 32 adds a wrapped category line, bit 8 wraps the single line, and either of bits 64 or
    ''' 128 wraps each attribute line. Any exception returns an empty string.
    ''' </summary>
    Private Function DancerTraceData(ByRef RotDancerRec As DataStructuresX.RotDancerRecord, Optional OptionMask As Short = 0) As String
        '**********************************************************************************************************************
        'used in the new clipboard copy opera, as well as other grid menus; Options to be added
        'mask 16 = insert role header/ 32 = insert category header
        '**********************************************************************************************************************
        Dim ReturnString As String
        Dim PreferredRoleString As String
        Dim PartnerString As String
        Dim PartnerDancerIndex As Integer
        '
        Dim Sb As System.Text.StringBuilder
        '
        Dim StrTemp As String
        '
        Dim JunkString As String

        Try
            '
            Sb = New System.Text.StringBuilder
            '
            If (OptionMask And 16) <> 0 Then Sb.Append("<RV>")
            Sb.Append(SQROTX.RoleStr(RotDancerRec.Role))
            ' Only role 3 shows its preferred role. With an empty preference text and bit 16 set,
            ' the line reads "<RV>" + role text + ", no preference</RV>".
            If RotDancerRec.Role = 3 Then
                'only need to display preference for anys
                PreferredRoleString = SQROTX.PreferredRoleStr(RotDancerRec.PreferredRole)
                If PreferredRoleString.Length <= 0 Then
                    Sb.Append(", no preference")
                Else
                    Sb.Append(", prefer ")
                    Sb.Append(PreferredRoleString)
                End If
            End If
            If (OptionMask And 16) <> 0 Then Sb.Append("</RV>")
            Sb.Append(vbCrLf)
            '
            If (OptionMask And 32) <> 0 Then
                Sb.Append("<RV>")
                Sb.Append("Category --> ")
                Sb.Append(SQROTX.CategoryStr(RotDancerRec.Category, 2))
                Sb.Append("</RV>")
                Sb.Append(vbCrLf)
            End If
            '
            If (OptionMask And 8) <> 0 Then Sb.Append("<RV>")
            If RotDancerRec.OkWithSingleFlag Then
                Sb.Append("OK w/Single")
            Else
                Sb.Append("Not OK w/Single")
            End If
            If (OptionMask And 8) <> 0 Then Sb.Append("</RV>")
            Sb.Append(vbCrLf)
            '
            If RotDancerRec.PartnerId > 0 Then
                ' The partner block needs both a non-empty name and a partner index above zero in
                ' DancerInfoRec; otherwise the partner is reported as not in the rotation.
                PartnerString = SqrotDatabaseX.LongNameFromDancerId(CurRotationRec.RotationId, RotDancerRec.PartnerId)
                '*rptFlags indexes on actual
                PartnerDancerIndex = DancerIdToDancerIndex(RotDancerRec.PartnerId)
                If PartnerString.Length > 0 AndAlso PartnerDancerIndex > 0 Then
                    Sb.Append("partner ")
                    ' The partner's status becomes a marker: 0 gives #READY#, -1/-5/-6 give #OUT#,
                    ' -4 gives #MUST#, and any other value gives #ABSENT#. The name, " -- ", the
                    ' status text and #END# follow.
                    Select Case DancerInfoRec(PartnerDancerIndex).Status
                        Case 0
                            Sb.Append("#READY#")
                        Case -6, -5, -1
                            Sb.Append("#OUT#")
                        Case -4
                            Sb.Append("#MUST#")
                        Case Else
                            Sb.Append("#ABSENT#")
                    End Select
                    Sb.Append(PartnerString)
                    JunkString = StatusStr(DancerInfoRec(PartnerDancerIndex).Status)
                    If PartnerDancerIndex > 0 Then
                        ' When this flag is set, "Out Next" replaces the partner's status text.
                        If DancerInfoRec(PartnerDancerIndex).SitoutByInNOutMFlag Then
                            JunkString = "Out Next"
                        End If
                    End If
                    Sb.Append(" -- " & JunkString)
                    Sb.Append("#END#")
                Else
                    Sb.Append("partner not in rotation")
                End If
            Else
                Sb.Append("no partner")
            End If
            Sb.Append(vbCrLf)
            '
            'rec43z - add in attribute string
            StrTemp = AttributeMaskStr(RotDancerRec.AttributeMask, CurRotationRec.SquareN, 1)
            If StrTemp.Length > 0 Then
                If (OptionMask And 192) <> 0 Then
                    Sb.Append("<RV>")
                    ' Inner line breaks are rewritten so each attribute line gets its own pair.
                    ' For example, "a" & vbCrLf & "b" becomes <RV>a</RV>, a line break, <RV>b</RV>
                    ' once the outer tags are added.
                    StrTemp = StrTemp.Replace(vbCrLf, "</RV>" & vbCrLf & "<RV>")
                End If
                Sb.Append(StrTemp)
                If (OptionMask And 192) <> 0 Then
                    Sb.Append("</RV>")
                End If
            End If
            ReturnString = Sb.ToString
            '
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
            ' Jumping to ExitPoint makes a failure return an empty string rather than partly built
            ' text.
            GoTo ExitPoint
        End Try
        '
        Return ReturnString
        '
ExitPoint:
        ReturnString = String.Empty
        Return ReturnString
        '
    End Function

    ''' <summary>
    ''' Fills the shared PopupData from the current selection and opens a frmDancerInfo owned by
    ''' OwnerGrid. With no selection nothing is shown. One selected dancer fills every field from
    ''' its record. Several set all yes/no flags False and PreferredRole, DancerId and GlobalId to
    ''' -1, keeping only the count header and the star-tip texts.
    ''' </summary>
    Private Sub PopupShow(ByRef OwnerGrid As DevExpress.XtraGrid.GridControl, Location As Point)
        '**************************************************************************************************************
        'show window for single dancer or multiple
        'if single dancer, show this guy, or his partner
        'if multiple dancers, show dancer summary
        '**************************************************************************************************************
        Dim SelectIds() As Integer
        Dim NSelected As Integer
        Dim RotDancerRec As RotDancerRecord
        Dim VaccinatedFlag As Boolean
        Dim DancerInfoForm As frmDancerInfo
        '
        Try
            NetMisc.DoEvents()
            ' Ids come back 1-based, with the count returned through NSelected.
            SelectIds = GetSelectedIds(NSelected)
            If NSelected <= 0 Then Exit Sub
            '
            PopupData.NSelected = NSelected
            '
            If NSelected = 1 Then
                RotDancerRec = RotDancerRecRead(7, CurRotationRec.RotationId, SelectIds(1), 0)
                VaccinatedFlag = VaccinatedGet(SelectIds(1))
                PopupData.Header = SqrotDatabaseX.LongNameFromDancerId(CurRotationRec.RotationId, SelectIds(1))
                '
                PopupData.PartnerId = RotDancerRec.PartnerId
                ' HasPartnerFlag requires the partner to be present in DancerInfoRec, not merely a
                ' partner id on the record.
                PopupData.HasPartnerFlag = (SQROTX.DancerIdToDancerIndex(PopupData.PartnerId) > 0)
                PopupData.PartnerName = SqrotDatabaseX.LongNameFromDancerId(CurRotationRec.RotationId, RotDancerRec.PartnerId)
                PopupData.CoupleName = RotDancerRec.CoupleName
                '
                PopupData.StatusReady = (RotDancerRec.Status = 0)
                ' Status codes map to four exclusive flags: 0 ready, -1/-5/-6 sitout, -2/-7 absent
                ' and -4 must dance. Any other value leaves all four False.
                PopupData.StatusSitout = ((RotDancerRec.Status = -1) Or (RotDancerRec.Status = -5) Or (RotDancerRec.Status = -6))
                PopupData.StatusAbsent = ((RotDancerRec.Status = -2) Or (RotDancerRec.Status = -7))
                PopupData.StatusMustDance = (RotDancerRec.Status = -4)
                '
                PopupData.RoleAny = (RotDancerRec.Role = 3)
                ' Role 3 sets RoleAny, 1 sets RoleBoy and 2 sets RoleGirl; other values set none.
                PopupData.RoleBoy = (RotDancerRec.Role = 1)
                PopupData.RoleGirl = (RotDancerRec.Role = 2)
                PopupData.PreferredRole = RotDancerRec.PreferredRole
                '
                PopupData.CategoryNormal = (RotDancerRec.Category = CATEGORY_NORMAL)
                PopupData.CategoryAngel = (RotDancerRec.Category = CATEGORY_ANGEL)
                PopupData.CategoryStudent = (RotDancerRec.Category = CATEGORY_STUDENT)
                '
                PopupData.PaidNo = (Not RotDancerRec.PaidFlag)
                PopupData.PaidYes = RotDancerRec.PaidFlag
                PopupData.VaccinatedNo = (Not VaccinatedFlag)
                PopupData.VaccinatedYes = VaccinatedFlag
                PopupData.OkWithSingle = RotDancerRec.OkWithSingleFlag
                PopupData.NotOkWithSingle = (Not RotDancerRec.OkWithSingleFlag)
                '
                PopupData.StarTipAYes = RotDancerRec.DancesStarTipAFlag
                PopupData.StarTipANo = (Not RotDancerRec.DancesStarTipAFlag)
                PopupData.StarTipBYes = RotDancerRec.DancesStarTipBFlag
                PopupData.StarTipBNo = (Not RotDancerRec.DancesStarTipBFlag)
                PopupData.StarTipCYes = RotDancerRec.DancesStarTipCFlag
                PopupData.StarTipCNo = (Not RotDancerRec.DancesStarTipCFlag)
                PopupData.StarTipAText = CurRotationRec.StarTipAText
                PopupData.StarTipBText = CurRotationRec.StarTipBText
                PopupData.StarTipCText = CurRotationRec.StarTipCText
                '
                PopupData.DancerId = RotDancerRec.DancerId
                PopupData.GlobalId = DancerIdToGlobalId(PopupData.DancerId)
            Else
                PopupData.Header = NSelected & " dancers selected"
                PopupData.HasPartnerFlag = False
                PopupData.StatusReady = False
                PopupData.StatusSitout = False
                PopupData.StatusAbsent = False
                PopupData.StatusMustDance = False
                PopupData.RoleAny = False
                PopupData.RoleBoy = False
                PopupData.RoleGirl = False
                PopupData.PreferredRole = -1
                PopupData.CategoryNormal = False
                PopupData.CategoryAngel = False
                PopupData.CategoryStudent = False
                PopupData.PaidNo = False
                PopupData.PaidYes = False
                PopupData.VaccinatedNo = False
                PopupData.VaccinatedYes = False
                PopupData.OkWithSingle = False
                PopupData.NotOkWithSingle = False
                '
                PopupData.StarTipAYes = False
                PopupData.StarTipANo = False
                PopupData.StarTipBYes = False
                PopupData.StarTipBNo = False
                PopupData.StarTipCYes = False
                PopupData.StarTipCNo = False
                PopupData.StarTipAText = CurRotationRec.StarTipAText
                PopupData.StarTipBText = CurRotationRec.StarTipBText
                PopupData.StarTipCText = CurRotationRec.StarTipCText
                '
                PopupData.DancerId = -1
                PopupData.GlobalId = -1
            End If
            '
            ' rec1120 - add in whether or not we are to display what rotation fields
            PopupData.DisplayPaidFlag = CurRotationRec.ShowPaidFlag
            ' The display flags come from the rotation, so they are set the same way for single
            ' and multiple selections.
            PopupData.DisplayVaccinatedFlag = CurRotationRec.ShowVaccinatedFlag
            '
            'show popup window
            Try
                ' Location arrives relative to the form; adding Left and Top shifts it, so (10,20)
                ' on a form at (100,200) becomes (110,220) before it is passed to the popup.
                Location.X = Location.X + Me.Left
                Location.Y = Location.Y + Me.Top
                '
                DancerInfoForm = New frmDancerInfo
                With DancerInfoForm
                    .PassedLocation = Location
                    ' Show with the grid as owner opens the popup without blocking; any error
                    ' while opening it is dropped by the empty Catch below.
                    .Show(OwnerGrid)
                End With
                '
            Catch
            End Try
            '
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Moves the selection to the given partner in whichever grid is visible, then reopens the
    ''' popup there at the same Location. Grid2's selection is cleared explicitly before the partner
    ''' is selected in it.
    ''' </summary>
    Public Sub OperatorSwapWithPartner(PartnerId As Integer, Location As Point)

        Try
            If GridControl1.Visible Then
                Call GridOneSelectByDancerId(PartnerId)
                Call PopupShow(GridControl1, Location)
            Else
                Call XtraGridRout1X.XtraGridSelectNone(GridControl2)
                Call GridTwoSelectByDancerId(PartnerId)
                Call PopupShow(GridControl2, Location)
            End If

        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets PartnerId to -1 and clears CoupleName on both records, writing each record and updating
    ''' its dataset row. It then regroups whichever grids group by couple and updates the buttons.
    ''' The records are ByRef, so the caller sees the cleared fields. Exceptions are caught without
    ''' a message.
    ''' </summary>
    Public Sub SplitUpDancers(ByRef RotDancerRec As RotDancerRecord, ByRef PartnerRotDancerRec As RotDancerRecord)
        '*****************************************************************************************************************************
        'break up a couple into two dancers - as separate rows in rotdancerrecord
        '*****************************************************************************************************************************
        Try

            RotDancerRec.PartnerId = -1
            RotDancerRec.CoupleName = String.Empty
            Call DataStructuresX.RotDancerRecWrite(RotDancerRec)
            'surprised we dont have an update call, wrote by itself, need to still update our grid below if the user clicks on it...
            Call MeDatasetRecordUpdate(False, RotDancerRec, 17) 'corresponding call after done

            PartnerRotDancerRec.PartnerId = -1
            PartnerRotDancerRec.CoupleName = String.Empty
            Call DataStructuresX.RotDancerRecWrite(PartnerRotDancerRec)
            'surprised we dont have an update call, wrote by itself, need to still update our grid below if the user clicks on it...
            Call MeDatasetRecordUpdate(False, PartnerRotDancerRec, 18) 'corresponding call after done

            'shows smaller groups
            If GroupByCoupleOneFlag Then Call GroupByCoupleName(8, True)
            If GroupByCoupleTwoFlag Then Call Grid2Reload()
            '
            Call UpdateButtons()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Menu entry that runs MeQuickUpdate.
    ''' </summary>
    Private Sub mnuQuickUpdate_Click(sender As Object, e As EventArgs) Handles mnuQuickUpdate.Click
        Call MeQuickUpdate()
    End Sub

End Class

End Namespace
