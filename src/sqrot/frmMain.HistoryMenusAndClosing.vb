' Keeps the main window's database-history and rotation-history menus in step with the database
' folder and the rotation table, and handles several menu commands and the closing of the form.
' Both update routines fill matching slots of the main menu and popup menu arrays from index 1
' upward, copy the shown strings (and rotation ids) into parallel history arrays, hide the unused
' slots, and show each separator only when at least one slot was filled. Closing sets
' FormMainIsClosedFlag before teardown, so a repeated close, or a later database-history update,
' returns at once. Choosing slave mode can close the form itself, which runs the same closing
' sequence.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.Odbc
Imports System.Drawing.Printing


Namespace sqrot
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    '************************* mnuDatabaseHistory() ****************************************************
    '
    'Description: This array contains the main menu database history items
    '************************* mnuDatabaseHistory() ****************************************************

    '************************* mnuRotationHistory() ****************************************************
    '
    'Description: This array contains the main menu rotation history items
    '************************* mnuRotationHistory() ****************************************************

    '************************* mnuPopupDatabaseHistory() ****************************************************
    '
    'Description: This array contains the popup menu database history items
    '************************* mnuPopupDatabaseHistory() ****************************************************

    '************************* mnuPopupRotationHistory() ****************************************************
    '
    'Description: This array contains the popup menu rotation history items
    '************************* mnuPopupRotationHistory() ****************************************************

    '************************* DatabaseHistory() ****************************************************
    '
    'Description: Database History List strings
    '************************* DatabaseHistory() ****************************************************

    '************************* RotationHistory() ****************************************************
    '
    'Description: Rotation History List strings
    '************************* RotationHistory() ****************************************************

    '************************* RotationHistId() ****************************************************
    '
    'Description: Rotation History List Id
    '************************* RotationHistId() ****************************************************

    '************************* DatabaseHistoryUpdateMenu() ****************************************************
    '
    'Description: Update the Database history field
    '
    '
    'Parameters: 
    '
    '
    'Returns:
    '
    'Example: DatabaseHistoryUpdateMenu()
    '
    '************************* DatabaseHistoryUpdateMenu() ****************************************************

    Private Sub DatabaseHistoryUpdateMenu()
        Dim MenuText As String
        Dim MenuCheck As Boolean
        Dim FileList() As String

        Dim FilesFound As Integer

        Dim S As String
        Dim dindex As Integer
        Dim M0 As Integer
        Dim Mmax As Integer

        Try

            ' Both guards stop the menu from being touched while the program is aborting or after
            ' the closing handler has started tearing the form down.
            If ProgramAbortedFlag Then Exit Sub
            If FormMainIsClosedFlag Then Exit Sub

            ' The result is read from index 1 up, and its usable count is taken as Length - 1, so
            ' element 0 is never shown as a history entry.
            FileList = FileListX.FileList(DatabaseFolder, "*.mdb", 64)

            FilesFound = FileList.Length - 1

            MenuCheck = False
            ' Slot 0 of the menu arrays is not used, so the highest usable slot is Length - 1.
            Mmax = mnuDatabaseHistory.Length - 1

            M0 = FilesFound
            ' Only as many files as there are menu slots are shown. For example, with 12 files and
            ' 10 slots, M0 is 10 and the last two files are left out.
            If M0 > Mmax Then M0 = Mmax

            For dindex = 1 To M0

                ' DatabaseHistory keeps the bare file name for each slot, without the accelerator
                ' prefix added to the menu text below.
                DatabaseHistory(dindex) = FileList(dindex)

                ' Slots 1 to 9 get an ampersand before the digit, so that digit becomes the
                ' keyboard accelerator; slot 3 shows as "&3" followed by three spaces and the
                ' name. From slot 10 on, four spaces keep the names roughly lined up.
                If dindex <= 9 Then
                    MenuText = "&" & dindex & "   "
                Else
                    MenuText = Space(4)
                End If

                S = MenuText & FileList(dindex)

                With mnuDatabaseHistory(dindex)
                    .Text = S
                    .Visible = True
                    MenuCheck = True
                End With

                ' The popup menu is given exactly the same text and visibility as the main menu,
                ' so both lists always match slot for slot.
                With mnuPopupDatabaseHistory(dindex)
                    .Text = S
                    .Visible = True
                    MenuCheck = True
                End With

            Next dindex

            ' Clears and hides every slot after the last filled one; with 3 files and 10 slots,
            ' slots 4 to 10 are hidden. When M0 already equals Mmax, the loop does not run.
            For dindex = M0 + 1 To Mmax

                DatabaseHistory(dindex) = String.Empty
                mnuDatabaseHistory(dindex).Visible = False
                mnuPopupDatabaseHistory(dindex).Visible = False

            Next dindex

            ' The separator appears only when MenuCheck was set in the fill loop, that is, when at
            ' least one file was listed.
            mnuDashDatabaseHistory.Visible = MenuCheck
            mnuPopupDashDatabaseHistory.Visible = MenuCheck

        Catch ex As Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub
    '************************* RotationHistoryUpdateMenu() ****************************************************
    '
    'Description: Update the Rotation history field
    '
    '
    'Parameters: 
    '
    '
    'Returns:
    '
    'Example: RotationHistoryUpdateMenu()
    '
    '************************* RotationHistoryUpdateMenu() ****************************************************

    Private Sub RotationHistoryUpdateMenu()
        Dim ErrFlag As Boolean
        Dim MenuText As String
        Dim MenuCheck As Boolean
        Dim MapColString() As String
        Dim MapColId() As Integer

        Dim MapColNum As Integer
        Dim SqlString As String
        Dim Rs10 As dao.Recordset
        Dim SMapMenuText As String

        Dim mapindex As Integer
        Dim dindex As Integer
        Dim M0 As Integer
        Dim Mmax As Integer

        Try

            ' In slave mode, or when no rotation database is open, the menus are left exactly as
            ' they are.
            If SlaveModeFlag Then Exit Sub
            If RotationDatabaseIsOpenFlag = False Then Exit Sub

            MapColNum = 0
            ' The arrays are sized at the start so they exist even if no records are read later.
            ReDim MapColString(MapColNum), MapColId(MapColNum)

            ' Rows come back ordered by TLM, largest value first, so slot 1 holds the row with the
            ' highest TLM.
            SqlString = "SELECT * FROM RotationTable ORDER BY TLM DESC"
            Rs10 = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, SqlString, ErrFlag, RosOptionMask)

            ' When ErrFlag comes back set, the routine leaves before anything is changed, so the
            ' menus keep their previous contents.
            If ErrFlag Then
                Exit Sub
            End If

            With Rs10
                MapColNum = .RecordCount
                ' The arrays are resized to RecordCount with index 0 unused, which matches the
                ' 1-based mapindex used in the loop.
                ReDim MapColString(MapColNum), MapColId(MapColNum)

                If MapColNum > 0 Then
                    mapindex = 0
                    .MoveFirst()
                    Do Until .EOF

                        mapindex = mapindex + 1
                        ' A missing description gives empty text, and a missing id comes back from
                        ' the helper as -1.
                        MapColString(mapindex) = DatabaseRoutX.RsGet_TextOrEmpty(Rs10, "Description")
                        MapColId(mapindex) = DatabaseRoutX.RsGet_Int32OrNegOne(Rs10, "RotationId")
                        .MoveNext()

                    Loop
                End If

            End With

            ' The recordset is closed before any menu is changed; only the copied arrays are used
            ' from here on.
            DatabaseRout2X.RecordsetClose(Rs10)

            MenuCheck = False
            Mmax = mnuRotationHistory.Length - 1

            M0 = MapColNum
            If M0 > Mmax Then M0 = Mmax

            For dindex = 1 To M0

                ' RotationHistory and RotationHistId keep the description and id for each slot, so
                ' a click on a slot can be matched to its rotation without another query.
                RotationHistory(dindex) = MapColString(dindex)
                RotationHistId(dindex) = MapColId(dindex)

                If dindex <= 9 Then
                    ' The same accelerator scheme as the database list: an ampersand and digit for
                    ' slots 1 to 9, four spaces for later slots.
                    MenuText = "&" & dindex & "   "
                Else
                    MenuText = Space(4)
                End If

                SMapMenuText = MenuText & MapColString(dindex)

                With mnuRotationHistory(dindex)
                    .Text = SMapMenuText
                    .Visible = True
                    MenuCheck = True
                End With

                With mnuPopupRotationHistory(dindex)
                    .Text = SMapMenuText
                    .Visible = True
                    MenuCheck = True
                End With

            Next dindex

            For dindex = M0 + 1 To Mmax

                ' Slots past the last record are emptied and hidden in both menus. RotationHistId
                ' is left unchanged for those slots.
                RotationHistory(dindex) = String.Empty
                mnuRotationHistory(dindex).Visible = False
                mnuPopupRotationHistory(dindex).Visible = False

            Next dindex

            mnuDashRotationHistory.Visible = MenuCheck
            mnuPopupDashRotationHistory.Visible = MenuCheck

        Catch ex As Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub
    '****************************** WebPageToolStripMenuItem_Click **************************************
    '
    'Description:  Open web page
    '
    'Parameters: sender, e
    '
    'Returns: 
    '
    'Example: WebPageToolStripMenu_Click
    '
    '****************************** WebPage_Click **************************************

    Private Sub WebPageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebPageToolStripMenuItem.Click

        ' Opens a fixed training video address through the shell helper. The address is written
        ' directly into this line.
        ShellRoutX.ShellOpenUrl("https://www.rotation-videos.example/training/rotation_training_2019.mp4")

    End Sub

    '*************************************** Me_FormClosing  ******************************************
    '
    'Description: Finish up the form.
    '
    'Parameters:
    '
    'Returns:
    '
    'Example:
    '
    '******************************* Me_FormClosing **************************************

    Private Sub Me_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        Dim ex1 As Exception
        Dim ex2 As Exception

        Try

            ' The closed flag is checked and then set before any teardown, so a second FormClosing
            ' event, or a Close called during teardown, does nothing.
            If ProgramAbortedFlag Then Exit Sub
            If FormMainIsClosedFlag Then Exit Sub

            FormMainIsClosedFlag = True

            ' Master or slave networking is ended first. DoEvents then lets pending window
            ' messages run before the child windows are closed.
            If MasterModeFlag Then MasterTerm()
            If SlaveModeFlag Then SlaveTerm()

            NetMisc.DoEvents()

            ' Hiding and closing the rotation window are each wrapped in their own empty Try, so a
            ' failure there does not stop the rest of the shutdown. The reference is cleared in
            ' either case.
            Try
                FormRotation.Visible = False
            Catch ex1
            End Try

            Try
                FormRotation.Close()
            Catch ex2
            End Try
            FormRotation = Nothing

            ' The scanner popup is closed only if it was ever created.
            If FormScannerPopup Is Nothing = False Then
                FormScannerPopup.Close()
                FormScannerPopup = Nothing
            End If

            ' The form's properties are saved before SqrotTerm runs, while the form is still
            ' intact.
            FormPropertiesNewX.FormPropertiesSaveNew(Me, Me.Name)

            SqrotTerm()

            ' The help and FAQ databases are closed and their references released, so nothing else
            ' in the program can use them after this point.
            HelpDatabaseX.HelpDatabase.DatabaseClose()
            HelpDatabaseX.HelpDatabase = Nothing

            FaqDatabaseX.FaqDatabase.DatabaseClose()
            FaqDatabaseX.FaqDatabase = Nothing

            ' When the master computer ended the program, the main window is hidden first. The
            ' information box appears only when SlaveLostCount is zero or less.
            If SlaveExitProgramFlag Then
                Me.Visible = False
                If SlaveLostCount <= 0 Then
                    MyMsgBox2X.MyMsgBox2NoReturn("Rotation Program closed via Master computer", MsgBoxStyle.Information, "Square Rotation Program (SQROT)", MMB2.ME, 8384, 0, 0, "", "", "")
                End If
            End If

        Catch ex As Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub
    '*************************************** mnuFrontDeskMode_Click ******************************************
    '
    'Description: Switch to front desk mode.
    '
    'Parameters:
    '
    'Returns:
    '
    'Example:
    '
    '******************************* mnuFrontDeskMode_Click **************************************

    Private Sub mnuFrontDeskMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFrontDeskMode.Click

        Dim FDok As Boolean
        Dim PasswordAttempt As String

        Dim FDF As frmFrontDesk

        '
        'Check Internet access
        '
        Try

            ' Front desk mode needs an Internet connection. Without one, the routine returns
            ' before the password prompt is shown.
            If WebMiscRout.GotInternetConnection("Front Desk Mode", True) = False Then
                Return
            End If

            FDok = False
            PasswordAttempt = PasswordX.PasswordPrompt(0)
            ' Access is granted only for a six-character entry that matches one of two codes
            ' written in the code below. Each code is compared as two three-character halves using
            ' Mid, and any other length leaves FDok False.
            If PasswordAttempt.Length > 0 Then
                If PasswordAttempt.Length = 6 Then
                    If Mid(PasswordAttempt, 1, 3) = "VDC" Then
                        If Mid(PasswordAttempt, 4, 3) = "TFA" Then
                            FDok = True
                        End If
                    End If
                    If Mid(PasswordAttempt, 1, 3) = "TRE" Then
                        If Mid(PasswordAttempt, 4, 3) = "ATS" Then
                            FDok = True
                        End If
                    End If
                End If
            End If

            If FDok = False Then

                Return
            End If
            '
            'Show the window
            '
            FDF = New frmFrontDesk

            With FDF
                ' The front desk window is shown as a modal dialog owned by the main form, so the
                ' main form waits until the dialog is closed.
                .ShowDialog(Me)
            End With

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub
    '******************************** cmdHelp_Click *********************************************************
    '
    'PURPOSE: process a click on the help button.
    '
    'PARAMETERS: sender, e
    '
    'RETURNS:
    '
    '********************************* cmdHelp_Click ******************************************************

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        HelpDatabaseX.HelpDatabase.ShowUniqueId(-1, 0)
    End Sub

    Private Sub mnuFlagTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFlagTable.Click
        Dim TableChanged As Boolean
        ' The flag table editor reports through TableChanged whether the table was changed.
        DancerFlags.EditTable(TableChanged)
    End Sub

    Private Sub mnuSlaveMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSlaveMode.Click
        ' SlaveInit can set SlaveExitProgramFlag. In that case the form is closed at once, and
        ' FormClosing then shows the "closed via Master computer" message.
        SlaveX.SlaveInit()
        If SlaveExitProgramFlag Then
            Call Close()
        End If
    End Sub

    Private Sub mnuMasterMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMasterMode.Click

        ' The shared SlaveX module sets up master mode; FormClosing later calls MasterTerm when
        ' MasterModeFlag is set.
        SlaveX.MasterInit()

    End Sub

    Private Sub cmdRotationWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRotationWindow.Click
        ' The rotation window opened here is the same FormRotation that FormClosing hides, closes
        ' and clears.
        OpenRotationWindow()
    End Sub

    Private Enum ActionEnum As Integer
        NewRotation = 0
        CurrentRotation = 1
        SelectRotation = 2
    End Enum
End Class

End Namespace
