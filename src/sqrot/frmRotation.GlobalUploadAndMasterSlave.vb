' Adds three things to the rotation form: uploading selected dancers to a global database,
' processing the master/slave commands that keep computers sharing one rotation in step, and a few
' menu handlers. The upload runs one query per selected dancer and builds a tab-separated file
' from the results. It writes that file to the database folder, uploads it by HTTP, then asks the
' server by file name to act on it. Sharing runs off TimerShared: each tick reads the SharedTable
' rows addressed to this computer in SharedId order, acts on each command, then deletes it. Slave
' and master modes also hide menu items and toolbar buttons they must not use.
Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation and a flag, builds one tab-separated row per selected dancer in the
    ''' current rotation, uploads the file, then reports the server's reply; any step that fails or
    ''' is cancelled ends the upload quietly.
    ''' </summary>
    Private Sub UploadFromRotationToGlobalDatabase()
        Try
            Dim SelectCount As Integer
            ' The returned array is indexed from 1 to SelectCount, which the loop below relies on.
            Dim id() As Integer = GetSelectedIds(SelectCount)
            ' With no dancer selected there is nothing to upload, so it stops here.
            If SelectCount <= 0 Then Exit Sub

            ' Nothing is prompted or written without a connection.
            If Not WebMiscRout.GotInternetConnection("UploadToGlobalDatabase", True) Then Exit Sub

            Dim s As String = "This function requests changes to the Global Database" & vbCrLf & vbCrLf _
                & "Data for selected " & PluralX.Plural(SelectCount, "dancer", 577) & vbCrLf _
                & "    ( ID, Name, Role, Preferred Role, Ok w/Single, Tag, Partner ID, Country, State )" & vbCrLf _
                & "is uploaded to www.ellavan.net." & vbCrLf & vbCrLf _
                & "Upon validation, changes are made to the Global Database." & vbCrLf _
                & "This process may take a few days." & vbCrLf & vbCrLf _
                & "Upload data for selected " & PluralX.Plural(SelectCount, "dancer", 641) & "?"

            Dim MsgResult As MsgBoxResult
            MsgResult = MyMsgBox2X.MyMsgBox2Owner(Me, s, MsgBoxStyle.OkCancel, "Upload Selected Dancers to Global Database", _
                MyMsgBox2X.MMB2.UPLOAD, 8386, 0, 0, "", "", "Upload Data")
            ' Anything but OK, including closing the box, cancels before any file is written.
            If MsgResult <> MsgBoxResult.Ok Then Exit Sub

            Dim ToCtr As String = ""
            Dim EditResult As Boolean
            ' EditResult is not checked, so whatever ToCtr holds after the prompt goes into the
            ' Flag column of every row.
            EditTextX.EditTextOwner(Me, "Upload Selected Dancers to Global Database", _
                "Enter Flag if any (e.g., Colorado, NorCal, SoCal, TexPacc):", ToCtr, 12, EditResult, _
                EditTextX.EnumEditTextIconIndex.NONE, "", 16600)
            Dim GlobalStr As New System.Text.StringBuilder
            ' The header fixes the column order, and each data row appended below must keep the
            ' same fourteen columns in the same order.
            GlobalStr.AppendLine("RotationGlobalId" & vbTab & "FirstName" & vbTab & "LastName" & vbTab & "ShortName" _
                & vbTab & "Role" & vbTab & "OkayWithSingleFlag" & vbTab & "PartnerRotationGlobalId" & vbTab _
                & "CreatedByUserId" & vbTab & "Tag" & vbTab & "CountryId" & vbTab _
                & "StateId" & vbTab & "LocalId" & vbTab & "PartnerLocalId" & vbTab & "Flag")

            For i = 1 To SelectCount

                Dim LocalId As Integer = id(i)

                ' One query per selected dancer joins the rotation entry to its dancer record, so
                ' name, country and state come from DancerTable and role and tag from
                ' RotDancerTable.
                Dim sql As String = "SELECT RotDancerTable.*, DancerTable.GlobalId, DancerTable.FirstName, DancerTable.LastName, DancerTable.CountryId, DancerTable.StateId" _
                & " FROM RotDancerTable LEFT JOIN DancerTable ON RotDancerTable.DancerId = DancerTable.DancerId" _
                & " WHERE RotDancerTable.RotationId = " & CurRotationRec.RotationId _
                & " AND RotDancerTable.DancerId = " & LocalId _
                & " ORDER BY RotDancerTable.RotDancerId"
                Dim OpenError As Boolean
                Dim RsMaster As dao.Recordset = RecordsetOpenSql(RotationDatabase, sql, OpenError, 0)
                ' An open error abandons the whole upload, including rows already built, and no
                ' file is written.
                If OpenError Then Exit Sub
                ' A dancer is written only when exactly one rotation row matches; zero or several
                ' matches skip that dancer silently.
                If RsMaster.RecordCount = 1 Then
                    RsMaster.MoveFirst()
                    Dim GlobalId As Integer = RsGet_Int32OrNegOne(RsMaster, "GlobalId")
                    Dim FirstName As String = RsGet_TextOrEmpty(RsMaster, FIELDNAME_FIRST_NAME)
                    Dim LastName As String = RsGet_TextOrEmpty(RsMaster, FIELDNAME_LAST_NAME)
                    Dim ShortName As String = RsGet_TextOrEmpty(RsMaster, FIELDNAME_SHORT_NAME)
                    Dim rd1 As Integer = RsGet_Int32OrZero(RsMaster, FIELDNAME_ROLE)
                    Dim rd2 As Integer = RsGet_Int32OrZero(RsMaster, FIELDNAME_PREFERRED_ROLE)
                    Dim Role As Integer
                    ' Packs role and preferred role into one code: role 1 or 2 passes through, and
                    ' any other role becomes 3, refined by preference to 4 (preferred 1) or 5
                    ' (preferred 2). For example, role 3 with preferred role 2 gives 5.
                    Select Case rd1
                        Case 1 : Role = 1
                        Case 2 : Role = 2
                        Case Else
                            Role = 3
                            Select Case rd2
                                Case 1 : Role = 4
                                Case 2 : Role = 5
                            End Select
                    End Select
                    Dim OkWithSingle As Integer = BooleanToZeroOrOne(RsGet_BooleanOrFalse(RsMaster, "WillDanceWithSingle"))
                    Dim Tag As String = RsGet_TextOrEmpty(RsMaster, FIELDNAME_TAG)
                    Dim CountryId As Integer = RsGet_Int32OrNegOne(RsMaster, "CountryId")
                    Dim StateId As Integer = RsGet_Int32OrNegOne(RsMaster, "StateId")
                    Dim PartnerLocalId As Integer = RsGet_Int32OrNegOne(RsMaster, "PartnerDancerId")
                    ' Both the partner's local and global ids are sent, so the server can resolve
                    ' the pair either way.
                    Dim PartnerGlobalId As Integer = DancerIdToGlobalId(PartnerLocalId)
                    GlobalStr.AppendLine(GlobalId & vbTab & FirstName & vbTab & LastName & vbTab & ShortName _
                        & vbTab & Role & vbTab & OkWithSingle & vbTab _
                        & PartnerGlobalId & vbTab _
                        & CurrentUserId & vbTab & Tag _
                        & vbTab & CountryId & vbTab & StateId & vbTab & LocalId & vbTab & PartnerLocalId _
                        & vbTab & ToCtr)
                End If
                RecordsetClose(RsMaster)
            Next i
            ' CurrentUserId in the name keeps users' upload files apart; the same name is later
            ' passed to the server.
            Dim Filename As String = FolderAndFilename(DatabaseFolder, "UploadToGlobalDatabase" & CurrentUserId & ".tsv")
            ' Any earlier file of the same name is deleted first so the new contents replace it.
            FileRoutX.FileDelete(Filename, FileRoutX.SYSNCINGOPTION.SAVE)
            Dim FileWriteError As Boolean
            FileRoutX.FileContentsWriteString(Filename, GlobalStr.ToString, FileWriteError)
            If FileWriteError Then
                MsgBox("Write error", MsgBoxStyle.Exclamation, "Upload Selected Dancers to Global Database")
                Exit Sub
            End If

            Dim Success As Boolean
            UploadRoutHttp.HttpUploadAndWait(Me, "Upload Selected Dancers to Global Database", _
                "https://www.ellavan.net/helpdb/helpdbupload.php", Filename, "", Success, 5)
            ' The processing request is only made after the upload reports success.
            If Not Success Then Exit Sub

            ' globalrequest
            Dim Url As String = "https://www.ellavan.net/helpdb/after_global_request.php?Filename=" _
                & FilenameFromPathname(Filename)
            Dim FetchError As Boolean
            Dim Response As String = WebMiscRout.GetUrlContentsText(Url, FetchError, 0, 100, "", "").Trim
            Dim Result As String
            Dim Icon As Short = 0
            ' Success needs both a clean fetch and "SUCCESS" somewhere in the trimmed reply; the
            ' reply text is shown either way, and only the icon and title differ.
            If FetchError Or Not Response.Contains("SUCCESS") Then
                Result = "Failure"
            Else
                Result = "Success"
                Icon = 32
            End If
            MyMsgBox2NoReturn(Response, MsgBoxStyle.OkOnly, "Upload Data - " & Result, MyMsgBox2X.MMB2.ME, Icon, 0, 0, "", "", "")
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuHelpMultiLevelDance_Click(sender As Object, e As EventArgs) Handles mnuHelpMultiLevelDance.Click
        HelpDatabase.ShowUniqueId(1008, 0)
    End Sub
    Private Sub mnuPopupTipNumberFont_Click(sender As Object, e As EventArgs) Handles mnuPopupTipNumberFont.Click
        TipNumberFontChange()
    End Sub

    Private Sub TipNumberFontChange()
        Try
            Dim tipFont As System.Drawing.Font = lblTip.Font
            Dim result As Boolean
            ' The dialog limits the size to between 6 and 24 and edits tipFont in place; nothing
            ' changes unless result is True.
            FontDialogNewWithLimitSize(tipFont, 6, 24, result, 0)
            If result Then
                ' Saving to the registry before applying keeps the chosen font for later runs.
                RegistryWriteFont(REG_TIP_NUMBER_FONT, tipFont)
                lblTip.Font = tipFont
                lblTip.Invalidate()
                ' Redrawing and refreshing the tip number lets the label show the new font at
                ' once.
                UpdateTipNumber()
            End If
        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try
    End Sub

    Private Sub mnuDisplayNextTipFont_Click(sender As Object, e As EventArgs) Handles mnuDisplayNextTipFont.Click
        TipNumberFontChange()
    End Sub
    Private Sub mnuEditAnyNoPreference_Click(sender As Object, e As EventArgs) Handles mnuEditAnyNoPreference.Click
        ' The three "Any" menu items all set role 3 and differ only in preference: 3 for none, 1
        ' and 2 for the two preferences, matching the codes the upload packs as 3, 4 and 5.
        OperatorUpdateRole(3, 3)
    End Sub
    Private Sub mnuEditAnyPreferBoy_Click(sender As Object, e As EventArgs) Handles mnuEditAnyPreferBoy.Click
        OperatorUpdateRole(3, 1)
    End Sub
    Private Sub mnuEditAnyPreferGirl_Click(sender As Object, e As EventArgs) Handles mnuEditAnyPreferGirl.Click
        OperatorUpdateRole(3, 2)
    End Sub

    Private Sub mnuEditDescription_Click(sender As Object, e As EventArgs) Handles mnuEditDescription.Click
        Dim success As Boolean
        RotationRename(Me, CurRotationRec.RotationId, success)
        ' The display is refreshed only when the rename reports success.
        If success Then AfterEditInfo()
    End Sub
    ''' <summary>
    ''' Only the first selected dancer is examined, so the direct toggle applies when exactly one is
    ''' selected.
    ''' </summary>
    Private Sub CycleSelected()
        Try
            Dim SelectCount As Integer
            Dim DancerIds() As Integer = GetSelectedIds(SelectCount)
            If SelectCount <= 0 Then Exit Sub
            Dim DancerId As Integer = DancerIds(1)
            Dim r As RotDancerRecord = RotDancerRecRead(28, CurRotationRec.RotationId, DancerId, 0)
            ' No need to update rotindex
            Dim OosOrBalanceMask As Int16 = 126
            If SelectCount = 1 _
                    And ((r.AttributeMask And OosOrBalanceMask) <> 0) Then
                ' Above condition duplicates CycleEnabled
                ' Take out out of sequence in one iteration (OOS <==> IN)
                Select Case r.Status
                    ' Status -4 goes to -5, and any other status goes to -4, so repeated use
                    ' alternates between the two.
                    Case -4
                        OperatorUpdateStatus(-5)
                    Case Else
                        OperatorUpdateStatus(-4)
                End Select
            Else
                ' Several selected dancers, or one without a masked attribute, use the grid's
                ' normal status cycling.
                GridOneCycleStatus()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuScannerReset_Click(sender As Object, e As EventArgs) Handles mnuScannerReset.Click
        ScannerReset(True)
    End Sub

    ''' <summary>
    ''' Once the slave has been told to exit, ticks do nothing, so the closing form is not
    ''' refreshed.
    ''' </summary>
    Private Sub TimerShared_Tick(sender As Object, e As EventArgs) Handles TimerShared.Tick
        If SlaveExitProgramFlag Then
            Exit Sub
        End If
        ' The static flag persists across ticks and skips any tick that arrives while a refresh is
        ' still running, for example while a message box pumps messages.
        Static cIsSharedRefresh As Boolean = False
        If cIsSharedRefresh = False Then
            cIsSharedRefresh = True
        Else
            Exit Sub
        End If

        Try
            SharedRefresh()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ' The flag is cleared after the Try, so an exception in SharedRefresh does not leave ticks
        ' blocked forever.
        cIsSharedRefresh = False
    End Sub

    ''' <summary>
    ''' Drains the command queue addressed to this computer; master and slave read the same table
    ''' under their own computer names and handle different sets of commands.
    ''' </summary>
    Private Sub SharedRefresh()
        Dim Debug As Boolean = False
        Dim DebugStr As String

        Dim DancerUpdate, Merging As Boolean
        Dim Action As enumMS
        Dim sql, ParaText As String
        Dim RsMaster As dao.Recordset
        Dim Result As Boolean
        Dim PInt, ActionInd As Integer
        Dim LocalExitProgramFlag As Boolean
        Try
            ' DancerUpdate marks that a full grid refresh has happened in this batch; later
            ' StatusChanged rows in the same batch are then skipped.
            DancerUpdate = False
            LocalExitProgramFlag = False
            ParaText = String.Empty
            If MasterModeFlag Then
                ' SharedTable(SharedId, ActionInd, FromComputerName, ToComputerName, ParameterInt)
                sql = "SELECT * FROM SharedTable WHERE ToComputerName = " & AddSurroundingQuotes(MasterComputerName) & " ORDER BY SharedId"
                RsMaster = RecordsetOpenSql(RotationDatabase, sql, Result, 0)
                ' Here Result is the error flag from opening, so True means the queue could not be
                ' read this tick.
                If Result Then Exit Sub

                Merging = False
                If RsMaster.RecordCount > 0 Then
                    RsMaster.MoveFirst()
                    While Not RsMaster.EOF
                        PInt = RsGet_Int32OrNegOne(RsMaster, "ParameterInt")
                        ParaText = RsGet_TextOrEmpty(RsMaster, "ParameterText")
                        ActionInd = RsGet_Int32OrNegOne(RsMaster, "ActionInd")
                        ' A missing ActionInd reads as -1 and lands in Case Else as an unknown
                        ' command.
                        Action = System.Enum.ToObject(GetType(enumMS), ActionInd)
                        Select Case Action
                            Case enumMS.StatusChanged
                                If Not DancerUpdate Then
                                    ' ParameterInt -1 means refresh everything; any other value is
                                    ' one dancer id to refresh.
                                    If PInt = -1 Then
                                        ' Splash Refresh
                                        LvAllUpdateGrid()
                                        UpdateButtons()
                                        UpdateTipNumber()
                                        StatusBarUpdateCounts()
                                        DancerUpdate = True
                                    Else
                                        DancerRefresh(PInt)
                                    End If
                                End If
                            Case enumMS.DancerAdd
                                MasterSlaveDancerAdd(PInt)
                                ' Merging records that the dancer list changed, so remote access
                                ' is updated once after the whole batch.
                                Merging = True
                            Case enumMS.DancerRemove
                                MasterSlaveDancerRemove(PInt)
                                Merging = True
                            Case Else
                                MsgBox("MASTER - RECEIVED UNKNOWN COMMAND: " & Action)
                        End Select
                        ' Debug is fixed at False, so this block runs only if that line is
                        ' changed.
                        If Debug Then
                            DebugStr = "Action = " & Action.ToString & vbCrLf _
                                & "Int = " & PInt & vbCrLf & "Text = " & ParaText
                            Select Case Action
                                Case enumMS.DancerAdd, enumMS.DancerRemove, enumMS.StatusChanged
                                    If PInt <> -1 Then DebugStr &= vbCrLf & DancerNameFromDancerId(PInt)
                            End Select
                            FormScannerPopup.OutputDebug(DebugStr)
                        End If

                        ' Every row is deleted after handling, unknown commands included, so no
                        ' command is processed twice.
                        RsMaster.Delete()
                        RsMaster.MoveNext()
                    End While
                End If
                RecordsetClose(RsMaster)
                ' Only additions and removals trigger the remote update, and only with remote
                ' access switched on.
                If Merging Then
                    ' Master version too
                    If RemoteAccessOnFlag Then
                        RemoteUpdateDancers("SharedRefresh", True, False)
                    End If
                End If
            ElseIf SlaveModeFlag Then
                ' SharedTable(SharedId, ActionInd, FromComputerName, ToComputerName, ParameterInt)
                If SlaveExitProgramFlag Then Exit Sub ' dont want current info overwritten
                ' While the connection to the master is counted as lost, the queue is left
                ' untouched.
                If SlaveLostCount > 0 Then Exit Sub

                sql = "SELECT * FROM SharedTable WHERE ToComputerName = " & AddSurroundingQuotes(SlaveComputerName) & " ORDER BY SharedId"

                RsMaster = RecordsetOpenSql(RotationDatabase, sql, Result, RosOptionMask)
                If Result Then
                    ' Not important. Will try again in 2 seconds
                    If SlaveModeFlag Then SlaveModeTestConnection()
                    Exit Sub
                End If

                If RsMaster.RecordCount > 0 Then
                    RsMaster.MoveFirst()
                    While Not RsMaster.EOF
                        PInt = RsGet_Int32OrNegOne(RsMaster, "ParameterInt")
                        ParaText = RsGet_TextOrEmpty(RsMaster, "ParameterText")
                        ActionInd = RsGet_Int32OrNegOne(RsMaster, "ActionInd")
                        Action = System.Enum.ToObject(GetType(enumMS), ActionInd)
                        Select Case Action
                            Case enumMS.StatusChanged
                                If Not DancerUpdate Then
                                    If PInt = -1 Then
                                        ' Splash Refresh
                                        LvAllUpdateGrid()
                                        UpdateButtons()
                                        UpdateTipNumber()
                                        StatusBarUpdateCounts()
                                        DancerUpdate = True
                                    Else
                                        DancerRefresh(PInt)
                                    End If
                                End If
                            Case enumMS.TipDisplayOpen
                                ' The tip display is opened at tip PInt only if it is not already
                                ' showing, after the rotation record and tip data are re-read so
                                ' the tip count is current.
                                If Not TipDisplayLoadedFlag Then
                                    CurRotationRec = RotationRecRead(CurRotationRec.RotationId, 0)
                                    NumberOfTips = CurRotationRec.NumTips
                                    UpdateTipNumber()
                                    TipDataReadAll(CurRotationRec.RotationId, "SharedRefresh")
                                    DisplayGivenTip(PInt, False)
                                End If
                            Case enumMS.TipDisplayClose
                                If TipDisplayLoadedFlag Then
                                    If FormTipDisplay IsNot Nothing Then
                                        FormTipDisplay.Close()
                                    End If
                                End If
                            Case enumMS.TipDisplayNext
                                CurRotationRec = RotationRecRead(CurRotationRec.RotationId, 0)
                                NumberOfTips = CurRotationRec.NumTips
                                UpdateTipNumber()
                                ' Dont want to intervene with another instance of reading
                                TipDataReadAll(CurRotationRec.RotationId, "SharedRefresh")
                                ' When the display is closed it opens at tip PInt; when it is open
                                ' it moves to tip NumberOfTips, the newest just re-read.
                                If Not TipDisplayLoadedFlag Then
                                    DisplayGivenTip(PInt, False)
                                Else
                                    If TipDisplayLoadedFlag Then
                                        If FormTipDisplay IsNot Nothing Then
                                            FormTipDisplay.ChangeTip(NumberOfTips)
                                        End If
                                    End If
                                End If
                            Case enumMS.OpenTipOpen
                                If Not OpenTipLoadedFlag Then
                                    TipOpenSelectedPhrase = ParaText
                                    ' The open-tip window is shown from a timer, outside this tick
                                    ' and its recordset loop, with the phrase stored first for it
                                    ' to use.
                                    TimerSlaveOpenTipOpen.Start()
                                End If
                            Case enumMS.OpenTipClose
                                If OpenTipLoadedFlag Then
                                    TimerSlaveOpenTipClose.Start()
                                End If
                            Case enumMS.DancerAdd
                                MasterSlaveDancerAdd(PInt)
                                ' No need to update RS2
                            Case enumMS.DancerRemove
                                MasterSlaveDancerRemove(PInt)
                                ' No need to update RS2
                            Case enumMS.PreferencesChanged
                                ' The slave reacts to preference changes made on the master by
                                ' re-running its own post-edit refresh.
                                AfterEditInfo()
                            Case enumMS.TipUndo
                                ' Undo changes the tip count and possibly every dancer, so the
                                ' rotation record is re-read and the whole grid redrawn, marking
                                ' the batch as fully refreshed.
                                CurRotationRec = RotationRecRead(CurRotationRec.RotationId, 0)
                                NumberOfTips = CurRotationRec.NumTips
                                LvAllUpdateGrid()
                                UpdateButtons()
                                UpdateTipNumber()
                                StatusBarUpdateCounts()
                                DancerUpdate = True
                            Case enumMS.ExitProgram
                                ' Exit is deferred until the loop has finished and the recordset
                                ' is closed.
                                LocalExitProgramFlag = True
                            Case Else
                                MsgBox("SharedRefresh" & vbCrLf & vbCrLf & "SLAVE - RECEIVED UNKNOWN COMMAND: " & Action, _
                                    MsgBoxStyle.Exclamation)
                        End Select
                        If Debug Then
                            DebugStr = "Action = " & Action.ToString & vbCrLf _
                                & "Int = " & PInt & vbCrLf & "Text = " & ParaText
                            Select Case Action
                                Case enumMS.DancerAdd, enumMS.DancerRemove, enumMS.StatusChanged
                                    If PInt <> -1 Then DebugStr &= vbCrLf & DancerNameFromDancerId(PInt)
                            End Select
                            FormScannerPopup.OutputDebug(DebugStr)
                        End If

                        RsMaster.Delete()
                        RsMaster.MoveNext()
                    End While
                End If
                RecordsetClose(RsMaster)
            End If

            ' The tip display is closed before the form, and SlaveExitProgramFlag stops further
            ' ticks and skips the remaining shared refreshes.
            If LocalExitProgramFlag Then
                If TipDisplayLoadedFlag Then
                    If FormTipDisplay IsNot Nothing Then
                        FormTipDisplay.Close()
                    End If
                End If
                SlaveExitProgramFlag = True
                ' FormRotation
                Me.Close()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' Hides, among toolbar buttons, status bar items and menu items, everything that would change
    ''' the rotation or its tips from a slave, leaving viewing functions.
    ''' </summary>
    Private Sub SlaveHideFunctionality()
        Try
            TbButtonSetVisible(ToolbarTop, BB(1) - 1, False)
            TbButtonSetVisible(ToolbarTop, BB(1), False)
            TbButtonSetVisible(ToolbarTop, BB(2), False)
            TbButtonSetVisible(ToolbarTop, BB(3), False)
            ' Unlike the others, this button is made visible on a slave.
            TbButtonSetVisible(ToolbarTop, BB(4), True)
            TbButtonSetVisible(ToolbarTop, BB(13), False)

            StatusStripRout.StatusStripItemVisible(StatusStrip1, SB_NEXT_TIP, False)
            StatusStripRout.StatusStripItemVisible(StatusStrip1, SB_REMOTE_ACCESS, False)
            lblSettings.Visible = False

            mnuNewRotation.Visible = False
            mnuOpenRotation.Visible = False
            mnuDashA.Visible = False
            mnuDeleteRotation.Visible = False
            mnuDashIIEQ.Visible = False
            mnuPreferencesThisRotation.Visible = False
            mnuRemoteAccess.Visible = False
            mnuDashOpt.Visible = False
            mnuFileHistoryPlaceHolder.Visible = False
            mnuDashGE.Visible = False
            mnuEditDescription.Visible = False
            mnuQuickUpdate.Visible = False
            mnuImportDancerListFromExistingRotation.Visible = False
            mnuDashTipA.Visible = False
            mnuTipGenerate.Visible = False
            mnuGenerateNTips.Visible = False
            mnuTipOpen.Visible = False
            mnuTipDashB.Visible = False
            mnuTipUndoLast.Visible = False
            mnuTipUndoAll.Visible = False
            mnuTipDashC.Visible = False
            mnuGenerateStarTipA.Visible = False
            mnuGenerateStarTipB.Visible = False
            mnuGenerateStarTipC.Visible = False
            mnuTipDashD.Visible = False
            mnuGenerateAllSinglesTip.Visible = False
            mnuTipDashE.Visible = False
            mnuTipDelete.Visible = False
            mnuTipDeleteSquareFromTip.Visible = False
            mnuTipDashF.Visible = False
            mnuAddASquareToATip.Visible = False
            mnuToolsDashB.Visible = False
            mnuToolsSetAllCoupleNamesToTheirDefault.Visible = False
            mnuToolsDashC.Visible = False
            mnuToolsOptimizeNames.Visible = False
            mnuToolsUnOptimizeNames.Visible = False
            mnuToolsGenerateTipDebug.Visible = False
            mnuToolsUploadSelectedDancersToGlobalDb.Visible = False
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Hides only rotation file management, renaming, quick update and importing, a subset of what
    ''' the slave hides; the master keeps tip generation, preferences and tools.
    ''' </summary>
    Private Sub MasterHideFunctionality()
        Try
            mnuNewRotation.Visible = False
            mnuOpenRotation.Visible = False
            mnuDashA.Visible = False
            mnuDeleteRotation.Visible = False
            mnuDashIIEQ.Visible = False
            mnuDashOpt.Visible = False
            mnuFileHistoryPlaceHolder.Visible = False
            mnuDashGE.Visible = False
            mnuEditDescription.Visible = False
            mnuQuickUpdate.Visible = False
            mnuImportDancerListFromExistingRotation.Visible = False
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes one dancer's row from the database rather than reloading the grid.
    ''' </summary>
    Private Sub DancerRefresh(ByVal DancerId As Integer)
        Try
            MousePointerX.MousePush(Me, True)
            Dim r As RotDancerRecord = RotDancerRecRead(1212, CurRotationRec.RotationId, DancerId, 0)
            ' DancerRefresh
            MeDatasetRecordUpdate(False, r, 1212)
            UpdateButtons()
            StatusBarUpdateCounts()
            GridView2.Invalidate()
            ' Status -4 can need a wider status column, so only then is that column refit.
            If r.Status = -4 Then
                XtraGridApplyBestFitByFieldName(GridControl1, FIELDNAME_STATUS)
            End If
            ' Starting this timer passes the change on to remote access.
            TimerRemoteAccessUpload.Start()
            MousePointerX.MousePop(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub TimerSlaveOpenTipOpen_Tick(sender As Object, e As EventArgs) Handles TimerSlaveOpenTipOpen.Tick
        ' The timer is stopped first so it fires once per request.
        TimerSlaveOpenTipOpen.Stop()
        TipOpenWindowShow()
    End Sub

    ''' <summary>
    ''' A DancerId of -1 adds nothing but still saves and reloads everything below, forcing a full
    ''' refresh.
    ''' </summary>
    Private Sub MasterSlaveDancerAdd(DancerId As Integer)
        Try
            Dim DancerAlreadyInRotation As Boolean
            If DancerId = -1 Then
            Else
                Dim RsMaster As dao.Recordset = RecordsetOpenTable(RotationDatabase, "RotDancerTable", DancerAlreadyInRotation, 0)
                Dim ResultAdd As Boolean
                AddDancerById(RsMaster, DancerId, False, False, ResultAdd)
                RecordsetClose(RsMaster)
            End If
            MeRotationSave()
            UpdateDancerInfoRecFromDatabase(False)
            TipDataReadAll(CurRotationRec.RotationId, "MasterSlaveDancerAdd")
            StatusBarUpdateCounts()
            LoadData(3)
            XtraGridApplyBestFitAllColumns(GridControl1)
            ' Flags the dancer table as edited after a shared addition.
            DancerTableEditedFlag = True
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ' Outside the Try, so the buttons are updated even when adding fails.
        UpdateButtons()
    End Sub
    Private Sub MasterSlaveDancerRemove(ByVal DancerId As Integer)
        ' Only single selection
        Dim id(1) As Integer
        id(1) = DancerId
        OperatorRemoveTwo(id, 1, False, True, False)
    End Sub
    Private Sub TimerSlaveOpenTipClose_Tick(sender As Object, e As EventArgs) Handles TimerSlaveOpenTipClose.Tick
        TimerSlaveOpenTipClose.Stop()
        ' The flag is checked again because the window may have closed between the command and
        ' this tick.
        If OpenTipLoadedFlag Then
            FormTipOpen.InvokeClose()
        End If
    End Sub

    Private Sub SlaveFunctionNotAllowed()
        Try
            Dim s As String = "Function not allowed from slave computer"
            ' Tells the user in a notification that a function is not allowed on a slave computer.
            Notification(Me, "Slave mode", s, 12, 10, 0)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Class
End Namespace
