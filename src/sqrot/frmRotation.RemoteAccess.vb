' Manages the rotation form's remote web access, scanner debugging, couple grouping and a set of
' menu, popup and grid handlers. Turning remote access on tests the internet connection, sets
' RemoteAccessOnFlag and may prompt for a password stored in CurRotationRec. It then syncs the
' status strip and the paired main-menu and popup items, and calls RemoteUpdateRotation. That
' routine registers or updates the rotation on the web service, then calls RemoteUpdateDancers to
' upload dancer names and statuses in blocks of 20. RemoteAccessOnFlag must be set before
' RemoteUpdateRotation runs, because that routine returns at once while the flag is false.
Imports System.Text
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base

Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Switches remote access on or off and brings every related control into line with the result.
    ''' WithPasswordFlag False clears any stored password. With UseLastPasswordFlag True, the stored
    ''' password is kept and no prompt is shown. Turning off skips the connection test, clears
    ''' nothing and only updates the UI and timers.
    ''' </summary>
    Private Sub RemoteAccessOnOff(ByVal EnableFlag As Boolean, Optional ByVal WithPasswordFlag As Boolean = False, Optional ByVal UseLastPasswordFlag As Boolean = False)
        ' True when remote access is on and a non-empty password is stored; it decides which of
        ' the two "on" menu items is checked.
        Dim EnableWithPasswordFlag As Boolean

        Try
            ' The connection test runs only when enabling; a failed test turns the request into an
            ' "off" state instead of aborting.
            If EnableFlag = True Then
                Dim IP As clsInProgress
                IP = New clsInProgress
                With IP
                    .SetCallingForm(Me)
                    .FormCaption = "Remote Access"
                    .IpMsgFontSize = 10
                    .IpMessage = "Testing internet connection..."
                    .CancelButtonVisible = False
                    .ParentHourglassCursor = True
                    .MakeModal = True
                    ' The modal progress form is shown before the possibly slow connection test
                    ' and closed right after it.
                    .BeginForm()
                    .ShowFormIcon(True, SQROTX.MasterImageList, MIL.REMOTE_ACCESS)
                End With
                If WebMiscRout.GotInternetConnection("RemoteAccessOnOff", True) = False Then
                    ' Forcing EnableFlag to False lets the rest of the routine run the normal
                    ' "off" path, which sets the status strip, menus and QR display to off.
                    EnableFlag = False
                End If
                IP.EndForm()
                IP = Nothing
            End If

            ' Set before RemoteUpdateRotation further down, which exits immediately while this
            ' flag is False.
            RemoteAccessOnFlag = EnableFlag
            If RemoteAccessOnFlag = False Then TimerRemoteAccessUpload.Stop()

            If RemoteAccessOnFlag = True Then
                StatusStripRout.StatusStripItemText(StatusStrip1, SB_REMOTE_ACCESS, " Remote Access On ")
                StatusStripRout.StatusStripItemColor(StatusStrip1, SB_REMOTE_ACCESS, Color.Black, Color.LightGreen)
                If WithPasswordFlag = False Then
                    ' An empty password is written to the rotation record, so later uploads send a
                    ' blank password.
                    CurRotationRec.WebPassword = ""
                    DataStructuresX.RotationRecWrite(CurRotationRec)
                Else
                    If UseLastPasswordFlag = False Then
                        Dim Response As String
                        Dim Prompt As String

                        ' The current password is preloaded so the edit dialog shows it; the value
                        ' the dialog returns replaces it, and blank means no password.
                        Response = CurRotationRec.WebPassword

                        Prompt = "Enter password for remote access" & vbNewLine & "Leave blank for no password"
                        EditTextX.EditTextOwner(Me, "Remote Access - Password", Prompt, Response, True, False, EditTextX.EnumEditTextIconIndex.NONE, "", 2)
                        CurRotationRec.WebPassword = Response
                        DataStructuresX.RotationRecWrite(CurRotationRec)
                    End If
                End If
            Else
                StatusStripRout.StatusStripItemText(StatusStrip1, SB_REMOTE_ACCESS, " Remote Access Off ")
                StatusStripRout.StatusStripItemColor(StatusStrip1, SB_REMOTE_ACCESS, Color.Black, Color.LightPink)
            End If

            EnableWithPasswordFlag = False
            ' WebPassword may be Nothing, so it is tested before Length is read; Nothing counts
            ' the same as empty.
            If CurRotationRec.WebPassword IsNot Nothing Then
                EnableWithPasswordFlag = (CurRotationRec.WebPassword.Length > 0)
            End If

            ' The main menu and the popup hold the same three choices and are always checked
            ' identically, so exactly one choice is checked in each.
            MenuRout.MenuCheckItem(mnuRemoteAccessOn, RemoteAccessOnFlag And Not EnableWithPasswordFlag)
            MenuRout.MenuCheckItem(mnuRemoteAccessOnWithPassword, RemoteAccessOnFlag And EnableWithPasswordFlag)
            MenuRout.MenuCheckItem(mnuRemoteAccessOff, Not RemoteAccessOnFlag)

            MenuRout.MenuCheckItem(PopupRemoteAccessOn, RemoteAccessOnFlag And Not EnableWithPasswordFlag)
            MenuRout.MenuCheckItem(PopupRemoteAccessOnWithPassword, RemoteAccessOnFlag And EnableWithPasswordFlag)
            MenuRout.MenuCheckItem(PopupRemoteAccessOff, Not RemoteAccessOnFlag)

            ' Each "on" item is disabled only while it is the active mode, e.g. on without a
            ' password disables mnuRemoteAccessOn but leaves the password variant usable to switch
            ' modes.
            mnuRemoteAccessOn.Enabled = Not RemoteAccessOnFlag Or Not EnableWithPasswordFlag
            mnuRemoteAccessOnWithPassword.Enabled = Not RemoteAccessOnFlag Or EnableWithPasswordFlag
            mnuRemoteAccessOpenWebRotation.Enabled = RemoteAccessOnFlag
            mnuRemoteAccessOffAndDelete.Enabled = RemoteAccessOnFlag

            PopupRemoteAccessOn.Enabled = Not RemoteAccessOnFlag Or Not EnableWithPasswordFlag
            PopupRemoteAccessOnWithPassword.Enabled = Not RemoteAccessOnFlag Or EnableWithPasswordFlag
            PopupRemoteAccessOpenWebRotation.Enabled = RemoteAccessOnFlag
            PopupRemoteAccessOffAndDelete.Enabled = RemoteAccessOnFlag

            ' Runs on both paths; when turning off it returns at once because RemoteAccessOnFlag
            ' is already False.
            RemoteUpdateRotation()
            ' Timers start only after the first full upload attempt, so periodic work never runs
            ' before the initial update.
            If RemoteAccessOnFlag = True Then
                TimerRemoteAccessUpload.Start()
            End If
            If RemoteAccessOnFlag = True Then
                TimerRemoteAccessDownload.Start()
            End If
            If RemoteAccessOnFlag = True Then
                QrShow()
            Else
                QrHide()
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        ' Caption and QR refresh run after the Try block, so they happen even when an exception
        ' was reported.
        MeUpdateCaption()
        MeUpdateQr()

    End Sub

    ''' <summary>
    ''' Pushes the current rotation to the web service. A rotation without a web id is first
    ''' registered, and the reply becomes its id; an existing one gets password, tip count and
    ''' description. Dancers are uploaded only after the rotation request succeeds.
    ''' </summary>
    Private Sub RemoteUpdateRotation()
        Dim URL, TextRet As String
        Dim AuthFailureFlag As Boolean
        Dim IP As clsInProgress
        Dim OkFlag As Boolean

        ' Nothing is sent while remote access is off, so callers can call this unconditionally.
        If RemoteAccessOnFlag = False Then Exit Sub
        If GotInternetConnection("RemoteUpdateRotation", True) = False Then Exit Sub

        ' Set only after the dancer upload has been started without an exception.
        OkFlag = False

        IP = New clsInProgress
        Try
            ' A WebRotationId of zero or less means the rotation has never been registered with
            ' the service.
            If CurRotationRec.WebRotationId <= 0 Then
                ' URL is reused here to hold the progress message before it holds the request
                ' address.
                URL = "Updating new rotation..."
            Else
                URL = "Updating rotation..."
            End If
            With IP
                .FormCaption = "Remote Access"
                .IpMsgFontSize = 10
                .IpMessage = URL
                .CancelButtonVisible = False
                .ParentHourglassCursor = True
                .MakeModal = True
                .SetCallingForm(Me)
                .BeginForm()
                .ShowFormIcon(True, SQROTX.MasterImageList, MIL.REMOTE_ACCESS)
            End With

            If CurRotationRec.WebRotationId <= 0 Then
                ' Registration sends the user id and URL-encoded description; the service is
                ' expected to answer with the new numeric id.
                URL = "https://www.rotation-service.example/rotation/sqrot_new.php?user=" & CStr(CurrentUserId) & "&desc=" & HtmlUrlEncode(CurRotationRec.Description)
                TextRet = WebMiscRout.GetUrlContentsText(URL, AuthFailureFlag, 0, 15, "", "")

                ' A reply whose first character is a digit is taken as success and parsed as the
                ' id, e.g. "57" stores 57 and saves the record so later calls take the edit path.
                If TextRet.Length >= 0 AndAlso IsNumeric(Mid(TextRet, 1, 1)) = True Then
                    CurRotationRec.WebRotationId = ValInt32(TextRet)
                    DataStructuresX.RotationRecWrite(CurRotationRec)
                Else
                    RemoteUploadError("RemoteUpdateRotation, new rotation", URL, TextRet)
                    ' On a failed reply the error is reported and dancers are not uploaded;
                    ' ExitProc still closes the progress form.
                    GoTo ExitProc
                End If
            Else
                ' The tip count sent is TipOffset plus NumberOfTips; the password and description
                ' are URL-encoded because they are user text.
                URL = "https://www.rotation-service.example/rotation/sqrot_edit.php?user=" & CStr(CurrentUserId) & "&r=" & CurRotationRec.WebRotationId & "&pw=" & HtmlUrlEncode(CurRotationRec.WebPassword) & "&t=" & CStr(CurRotationRec.TipOffset + NumberOfTips) & "&desc=" & HtmlUrlEncode(CurRotationRec.Description)
                TextRet = WebMiscRout.GetUrlContentsText(URL, AuthFailureFlag, 0, 15, "", "")

                ' For an edit, a reply starting with a digit is success and its value is not used.
                If TextRet.Length >= 0 AndAlso IsNumeric(Mid(TextRet, 1, 1)) = True Then
                Else
                    If InStr(1, TextRet, "unable to connect", CompareMethod.Text) > 0 Then
                        ' The extra message box appears only when running under the development
                        ' environment.
                        If InIDE() = True Then
                            MsgBox("DEV - UNABLE TO CONNECT")
                        End If
                    End If
                    RemoteUploadError("RemoteUpdateRotation, existing rotation", URL, TextRet)
                    GoTo ExitProc
                End If
            End If

            ' The same progress form is reused for the dancer stage, so the dancer upload below is
            ' told not to open its own.
            IP.IpMessage = "Updating dancers..."

            ' The connection test is skipped because it already passed at the top of this routine.
            RemoteUpdateDancers("RemoteUpdateRotation", False, False)

            OkFlag = True
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

' Reached from both error branches and after normal completion or a caught exception, so the
' progress form is always closed.
ExitProc:

        If IP IsNot Nothing Then
            IP.EndForm()
            IP = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Uploads every dancer's ids, status and names to the web rotation in numbered parts of up to
    ''' 20 dancers. Names come from DancerTable, and a failed query stops the upload before anything
    ''' is sent. DancerTableEditedFlag is cleared only when every part was sent without an
    ''' authentication failure.
    ''' </summary>
    Public Sub RemoteUpdateDancers(ByVal FromWhere As String, ByVal TestConnectionFlag As Boolean, ByVal ShowInProgressFlag As Boolean)
        Dim FirstNameAry() As String
        Dim LastNameAry() As String
        Dim DancerId, NameStatusStartBlock, NameStatusEndBlock As Integer
        Dim NameStatusCntr As Integer
        Dim StringBuilder As StringBuilder
        Dim NameStrBlockNum As Integer
        Dim NamesStatus As String
        Dim AuthFailureFlag As Boolean
        Dim BlockCount As Integer
        Dim URL, TextRet As String
        Dim Sql As String
        Dim HadErrFlag As Boolean
        Dim InProgress As clsInProgress
        Dim StatusValue As Integer
        Dim rsTemp As dao.Recordset

        ' Callers that have just checked the connection pass False to skip a second test.
        If TestConnectionFlag = True Then
            If GotInternetConnection(FromWhere, True) = False Then Exit Sub
        End If

        ' Set to Nothing first so ExitProc can tell whether a progress form was actually created.
        InProgress = Nothing
        Try
            If ShowInProgressFlag = True Then
                InProgress = New clsInProgress
                With InProgress
                    .SetCallingForm(Me)
                    .FormCaption = "Remote Access"
                    .IpMsgFontSize = 10
                    .IpMessage = "Updating dancers..."
                    .CancelButtonVisible = False
                    .ParentHourglassCursor = True
                    .MakeModal = True
                    .BeginForm()
                End With
            End If

            'load first and last names
            ReDim FirstNameAry(NumberOfDancers)
            ' Arrays are indexed by position 1 to NumberOfDancers to match DancerInfoRec; index 0
            ' is unused.
            ReDim LastNameAry(NumberOfDancers)
            For DancerId = 1 To NumberOfDancers
                FirstNameAry(DancerId) = ""
                ' Names default to blank, so a dancer with no matching row, or more than one, is
                ' sent with empty names.
                LastNameAry(DancerId) = ""

                Sql = "SELECT * FROM DancerTable WHERE DancerId = " & DancerInfoRec(DancerId).DancerId
                rsTemp = RecordsetOpenSql(RotationDatabase, Sql, HadErrFlag, 0)
                If HadErrFlag = True Then
                    ' A query error abandons the whole upload; no part is sent and
                    ' DancerTableEditedFlag stays set.
                    GoTo ExitProc
                End If
                With rsTemp
                    If .RecordCount = 1 Then
                        .MoveFirst()
                        FirstNameAry(DancerId) = RsGet_TextOrEmpty(rsTemp, FIELDNAME_FIRST_NAME).Trim
                        LastNameAry(DancerId) = RsGet_TextOrEmpty(rsTemp, FIELDNAME_LAST_NAME).Trim
                    End If
                End With
                ' Each recordset is closed inside the loop, so only one is open at a time.
                RecordsetClose(rsTemp)
            Next

            StringBuilder = New StringBuilder
            NameStrBlockNum = 0
            DancerId = 0
            ' Splits dancers into parts of at most 20. For 45 dancers, part 1 covers 1 to 20, part
            ' 2 covers 21 to 40 and part 3 covers 41 to 45.
            Do While (DancerId < NumberOfDancers)
                NameStrBlockNum += 1
                NameStatusCntr = 0
                ' The first and last positions of the part are kept so a failed part can be resent
                ' dancer by dancer.
                NameStatusStartBlock = DancerId + 1
                ' Clearing Length reuses one builder for each part.
                StringBuilder.Length = 0
                Do While DancerId < NumberOfDancers And NameStatusCntr < 20
                    DancerId += 1
                    NameStatusCntr += 1
                    With DancerInfoRec(DancerId)
                        ' Dancers flagged with SitoutByInNOutMFlag are sent with status -22 in
                        ' place of their Status.
                        If .SitoutByInNOutMFlag = True Then
                            StatusValue = -22
                        Else
                            StatusValue = .Status
                        End If
                        ' Each entry has the form
                        ' DancerId=GlobalId:Status,LongName,FirstName,LastName followed by "|".
                        ' Name fields pass through HtmlEntitiesAdd, and the whole part is
                        ' URL-encoded when the request is built.
                        StringBuilder.Append(CStr(.DancerId) & "=" & CStr(GlobalDatabaseX.DancerIdToGlobalId(.DancerId)) & ":" & CStr(StatusValue) & "," & HtmlEntitiesAdd(.LongName) & "," & HtmlEntitiesAdd(FirstNameAry(DancerId)) & "," & HtmlEntitiesAdd(LastNameAry(DancerId)) & "|")
                    End With
                Loop
                NameStatusEndBlock = DancerId
                ' The part number p lets the service put the parts in order; r identifies the
                ' rotation registered by RemoteUpdateRotation.
                URL = "https://www.rotation-service.example/rotation/sqrot_dancers.php?r=" & CurRotationRec.WebRotationId & "&p=" & NameStrBlockNum & "&v=" & HtmlUrlEncode(StringBuilder.ToString)
                TextRet = WebMiscRout.GetUrlContentsText(URL, AuthFailureFlag, 8, 15, "", "")
                If AuthFailureFlag = True Then
                    ' A reply containing "(403)" triggers a resend of this part with one dancer
                    ' per request. Any other authentication failure shows the reply and stops.
                    If TextRet.Contains("(403)") = True Then
                        'send failed - try again
                        NameStrBlockNum -= 1
                        For BlockCount = NameStatusStartBlock To NameStatusEndBlock
                            NameStrBlockNum += 1
                            StringBuilder.Length = 0
                            With DancerInfoRec(BlockCount)
                                If .SitoutByInNOutMFlag = True Then
                                    StatusValue = -22
                                Else
                                    StatusValue = .Status
                                End If
                                StringBuilder.Append(CStr(.DancerId) & "=" & CStr(GlobalDatabaseX.DancerIdToGlobalId(.DancerId)) & ":" & CStr(StatusValue) & "," & HtmlEntitiesAdd(.LongName) & "," & HtmlEntitiesAdd(FirstNameAry(BlockCount)) & "," & HtmlEntitiesAdd(LastNameAry(BlockCount)) & "|")
                            End With
                            URL = "https://www.rotation-service.example/rotation/sqrot_dancers.php?r=" & CurRotationRec.WebRotationId & "&p=" & NameStrBlockNum & "&v=" & HtmlUrlEncode(StringBuilder.ToString)
                            TextRet = WebMiscRout.GetUrlContentsText(URL, AuthFailureFlag, 8, 15, "", "")
                            ' Each single-dancer request that still fails shows its reply, and the
                            ' loop carries on with the next dancer.
                            If AuthFailureFlag = True Then
                                NamesStatus = "Results = '" & TextRet & "'"
                                MyMsgBox2NoReturn(NamesStatus, MsgBoxStyle.OkOnly, "RemoteUpdateDancers - Error", MMB2.ME, 1, 0, 0, "", "", "")
                            End If
                        Next
                    Else
                        NamesStatus = "Results = '" & TextRet & "'"
                        MyMsgBox2NoReturn(NamesStatus, MsgBoxStyle.OkOnly, "RemoteUpdateDancers - Error", MMB2.ME, 1, 0, 0, "", "", "")
                    End If
                    ' After any authentication failure, including the resend path, the remaining
                    ' parts are not sent and the edited flag is left set.
                    GoTo ExitProc
                End If
            Loop
            ' Reached only when every part went through, so later code can tell the web copy
            ' matches the dancer table.
            DancerTableEditedFlag = False

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

ExitProc:
        ' Only a progress form this routine created is closed; one owned by the caller is left
        ' open.
        If ShowInProgressFlag = True Then
            If InProgress IsNot Nothing Then
                InProgress.EndForm()
                InProgress = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Switches scanner key debugging and keeps the four paired menu and popup checks opposite to
    ''' each other.
    ''' </summary>
    Public Sub ScannerDebugOnOff(ByVal EnableFlag As Boolean)
        Try
            ScannerDebugFlag = EnableFlag

            MenuRout.MenuCheckItem(mnuScannerDebuggerOn, ScannerDebugFlag)
            MenuRout.MenuCheckItem(mnuScannerDebuggerOff, Not ScannerDebugFlag)
            MenuRout.MenuCheckItem(mnuPopupScannerDebuggerOn, ScannerDebugFlag)
            MenuRout.MenuCheckItem(mnuPopupScannerDebuggerOff, Not ScannerDebugFlag)

            If ScannerDebugFlag = True Then
                ' The timer starts before the initial append call, so debug output is processed
                ' from the moment debugging is on.
                TimerKeyDebug.Start()
                ScannerDebugAppend("", False, 0)
            Else
                TimerKeyDebug.Stop()
                ' Both counters are reset to zero so the next "on" starts with empty fill and
                ' processed positions.
                KeyDebugLastFilled = 0
                KeyDebugLastProcessed = 0

                ' The debug window is closed and released only when turning off, and only if it
                ' exists.
                If FormScannerDebug IsNot Nothing Then
                    FormScannerDebug.Close()
                    FormScannerDebug = Nothing
                End If
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Every focus, row count and selection change in GridView2 refreshes the buttons, so their
    ''' enabled state follows the grid.
    ''' </summary>
    Private Sub GridView2_FocusedColumnChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles GridView2.FocusedColumnChanged
        UpdateButtons()
    End Sub

    Private Sub GridView2_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView2.FocusedRowChanged
        UpdateButtons()
    End Sub

    Private Sub GridView2_RowCountChanged(sender As Object, e As EventArgs) Handles GridView2.RowCountChanged
        UpdateButtons()
    End Sub

    Private Sub GridView2_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView2.SelectionChanged
        UpdateButtons()
    End Sub

    Private Sub mnuHelpRotation_Click(sender As Object, e As EventArgs) Handles mnuHelpRotation.Click
        HelpDatabase.ShowUniqueId(EnumHelpId.HLP_ROTATION, 0)
    End Sub

    Private Sub mnuRemoteAccessHandyPage_Click(sender As Object, e As EventArgs) Handles mnuRemoteAccessHandyPage.Click
        ShellRoutX.ShellOpenUrl("https://www.rotation-service.example/rotation")
    End Sub

    Private Sub mnuRemoteAccessRotationList_Click(sender As Object, e As EventArgs) Handles mnuRemoteAccessRotationList.Click
        ShowRemoteAccessRotationList()
    End Sub
    Private Sub ShowRemoteAccessRotationList()
        ShellRoutX.ShellOpenUrl("https://www.rotation-service.example/rotation/private/rotation_list.php")
    End Sub

    Private Sub mnuHelpRemoteAccess_Click(sender As Object, e As EventArgs) Handles mnuHelpRemoteAccess.Click
        HelpDatabase.ShowUniqueId(EnumHelpId.HLP_REMOTE_ACCESS, 0)
    End Sub

    Private Sub mnuHelpScanner_Click(sender As Object, e As EventArgs) Handles mnuHelpScanner.Click
        HelpDatabase.ShowUniqueId(EnumHelpId.HLP_SCANNER, 0)
    End Sub

    ''' <summary>
    ''' Deletion is not done here: after confirmation the id is stored in RotationIdToDelete and the
    ''' form closes, leaving the delete for after the form has closed.
    ''' </summary>
    Private Sub mnuDeleteRotation_Click(sender As Object, e As EventArgs) Handles mnuDeleteRotation.Click
        Dim Prompt As String

        ' ScannerDropPush is paired with ScannerDropPop at ExitProc, which runs after a cancel,
        ' after a confirmed delete and after a caught exception.
        ScannerDropPush()
        Try
            Prompt = RotationDescriptionFromRotationId(CurRotationRec.RotationId, 0) & vbNewLine & vbNewLine & "Delete this rotation?"
            If ConfirmDeleteOwner(Me, Prompt, MMB2.ME, 8706, "", 0, "Delete Rotation") = False Then GoTo ExitProc
            RotationIdToDelete = CurRotationRec.RotationId
            Me.Close()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
ExitProc:
        ScannerDropPop()

    End Sub

    ''' <summary>
    ''' Each menu and popup handler ignores a click that asks for the state already in force, so the
    ''' on/off routine runs only on a real change.
    ''' </summary>
    Private Sub mnuScannerDebuggerOn_Click(sender As System.Object, e As System.EventArgs) Handles mnuScannerDebuggerOn.Click
        If ScannerDebugFlag = True Then Exit Sub

        ScannerDebugOnOff(True)
    End Sub

    Private Sub mnuScannerDebuggerOff_Click(sender As System.Object, e As System.EventArgs) Handles mnuScannerDebuggerOff.Click
        If ScannerDebugFlag = False Then Exit Sub

        ScannerDebugOnOff(False)
    End Sub

    Private Sub mnuScannerOn_Click(sender As System.Object, e As System.EventArgs) Handles mnuScannerOn.Click
        If ScannerOnFlag = True Then Exit Sub

        ScannerOnOff(True)
    End Sub

    Private Sub mnuScannerOff_Click(sender As System.Object, e As System.EventArgs) Handles mnuScannerOff.Click
        If ScannerOnFlag = False Then Exit Sub

        ScannerOnOff(False)
    End Sub

    Private Sub mnuRemoteAccessOn_Click(sender As System.Object, e As System.EventArgs) Handles mnuRemoteAccessOn.Click
        If RemoteAccessOnFlag = True Then Exit Sub

        ' Called with defaults, so turning on from this item clears any stored password.
        RemoteAccessOnOff(True)
    End Sub

    Private Sub mnuRemoteAccessOff_Click(sender As System.Object, e As System.EventArgs) Handles mnuRemoteAccessOff.Click
        If RemoteAccessOnFlag = False Then Exit Sub

        RemoteAccessOnOff(False)
    End Sub

    Private Sub PopupScannerOn_Click(sender As System.Object, e As System.EventArgs) Handles PopupScannerOn.Click
        If ScannerOnFlag = True Then Exit Sub

        ScannerOnOff(True)
    End Sub

    Private Sub PopupScannerOff_Click(sender As System.Object, e As System.EventArgs) Handles PopupScannerOff.Click
        If ScannerOnFlag = False Then Exit Sub

        ScannerOnOff(False)
    End Sub

    Private Sub PopupRemoteAccessOn_Click(sender As System.Object, e As System.EventArgs) Handles PopupRemoteAccessOn.Click
        If RemoteAccessOnFlag = True Then Exit Sub

        RemoteAccessOnOff(True)
    End Sub

    Private Sub PopupRemoteAccessOff_Click(sender As System.Object, e As System.EventArgs) Handles PopupRemoteAccessOff.Click
        If RemoteAccessOnFlag = False Then Exit Sub

        RemoteAccessOnOff(False)
    End Sub

    ''' <summary>
    ''' The expand and collapse buttons are resized to the grid while it is visible and hidden
    ''' otherwise.
    ''' </summary>
    Private Sub GridView1_GroupLevelStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.GroupLevelStyleEventArgs) Handles GridView1.GroupLevelStyle
        If GridControl1.Visible = True Then
            XtraGridGroupButtonsResize(GridControl1, cmdGridExpandAll, cmdGridCollapseAll, ToolTip1)
        Else
            cmdGridExpandAll.Visible = False
            cmdGridCollapseAll.Visible = False
        End If
    End Sub

    Private Sub cmdGridExpandAll_Click(sender As Object, e As System.EventArgs) Handles cmdGridExpandAll.Click
        XtraGridGroupsExpandAll(GridControl1)
    End Sub

    Private Sub cmdGridCollapseAll_Click(sender As Object, e As System.EventArgs) Handles cmdGridCollapseAll.Click
        XtraGridGroupsCollapseAll(GridControl1)
    End Sub

    ''' <summary>
    ''' Groups the main grid by couple name, or removes the grouping, and keeps the user's selection
    ''' across the regroup. FromWhere is accepted but not read by the code shown.
    ''' </summary>
    Private Sub GroupByCoupleName(FromWhere As Integer, PassedOnFlag As Boolean)
        ' Static flag blocks re-entry, e.g. when the regroup or the menu check raises events that
        ' call this routine again.
        Static BusyFlag As Boolean

        If BusyFlag = True Then Exit Sub
        BusyFlag = True

        Try
            Dim Selection() As Integer
            Dim GridView3 As GridView

            ' The selection is captured before grouping changes row order and is restored after
            ' it.
            Selection = MeGetSelection()
            If PassedOnFlag = True Then
                XtraGridGroupByFieldName(GridControl1, FIELDNAME_COUPLE_NAME)

                GridView3 = GridControl1.MainView
                If GridView3 IsNot Nothing Then
                    With GridView3
                        ' Sorting changes are batched between BeginSort and EndSort; Finally keeps
                        ' EndSort paired even if setting a column fails.
                        .BeginSort()
                        Try
                            .ClearSorting()
                            ' Rows are sorted by name and by couple name, both ascending, after
                            ' sorting is cleared.
                            .Columns(FIELDNAME_NAME).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                            .Columns(FIELDNAME_COUPLE_NAME).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                        Finally
                            .EndSort()
                        End Try
                    End With
                End If

                XtraGridGroupsExpandAll(GridControl1)
            Else
                ' Turning grouping off also restores a plain ascending sort by name.
                XtraGridGroupClear(GridControl1)
                XtraGridSortByColumn(GridControl1, FIELDNAME_NAME, XtraGridSort.Ascending, True)
            End If
            MeRestoreSelection(Selection)
            ' The flag and menu check are updated only after the grid change succeeded; an
            ' exception skips them.
            GroupByCoupleOneFlag = PassedOnFlag
            MenuRout.MenuCheckItem(mnuStandardGroupByCouple, GroupByCoupleOneFlag)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        ' Cleared after the Try block, so a caught exception does not leave the routine locked.
        BusyFlag = False
    End Sub

    Private Sub chkNormalGroupByCouple_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkNormalGroupByCouple.CheckedChanged
        ' Ignores check changes made while LoadIpFlag is set, so setting the box programmatically
        ' does not regroup.
        If LoadIpFlag = True Then Exit Sub

        GroupByCoupleName(FromWhere:=14, PassedOnFlag:=CheckBoxRoutX.CheckBoxIsChecked(chkNormalGroupByCouple))
    End Sub

    ''' <summary>
    ''' Returns the selected dancer ids from whichever grid is visible, using a 1-based array where
    ''' index 0 is unused. A single selected entry of 0 means nothing real is selected and is turned
    ''' into an empty array.
    ''' </summary>
    Private Function MeGetSelection() As Integer()
        Dim Selection() As Integer

        Try
            If GridControl2.Visible = True Then
                Selection = GridTwoGetSelectedArrayUniqueId(GridControl2)
                ' For example, a result of {_, 0} has UBound 1 and Selection(1) = 0, so it becomes
                ' an array holding only index 0.
                If UBound(Selection) = 1 Then
                    If Selection(1) = 0 Then ReDim Selection(0)
                End If
            Else
                Selection = XtraGridGetSelectedArrayUniqueId(GridControl1, FIELDNAME_DANCERID)
                If UBound(Selection) = 1 Then
                    If Selection(1) = 0 Then ReDim Selection(0)
                End If
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
            ' On an exception an array with only index 0 is returned, the same shape as "nothing
            ' selected", so callers need no separate error case.
            Dim ArrayEmpty() As Integer
            ReDim ArrayEmpty(0)
            Return ArrayEmpty
        End Try

        Return Selection
    End Function


End Class
End Namespace
