' Hosts the main window's menu and button handlers: opening or creating rotations, switching
' rotation databases, showing help documents, managing registry settings and toggling
' administrator mode. The current rotation is kept in the registry value DynamicRotationId and not
' in a field. MeRotation, the history menu and MeEditInfo write or read that value,
' OpenRotationWindow shows the rotation modally, and UpdateDescription reads it back to refresh
' labels, menus and buttons. Database switches follow one order: close the database, store the
' filename in the registry, reopen with RotationDatabaseOpen(""), move to the most recent
' rotation, then call UpdateDescription. Static BusyFlag guards in MeRotation and
' UpdateDescription, and the shared SkipUpdateDescriptionFlag, keep those two routines from
' running again while a call is still in progress.
#Region "Imports"

Imports VB = Microsoft.VisualBasic

#End Region

Namespace sqrot
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "MeRotation"

    '------------------------------------------------------------------------
    ' Create new Rotation, or open Rotation
    '(1) If there is already an open Rotation, redisplay it
    '(2) If no Rotations, create a new one
    '(3) If Action = NewRotation, create a new Rotation
    '(4) Otherwise, open the last Rotation or select an existing Rotation
    '------------------------------------------------------------------------
    Private Sub MeRotation(ByVal Action As ActionEnum)

        ' EntryId carries the rotation id through every branch. It is filled by RotationCreateNew,
        ' the registry or the selection prompt, and is reset to -1 when the stored id has no row.
        ' A value of zero or below at the end means nothing is opened.
        Dim EntryId As Integer
        Dim Sql As String
        Dim Rst As dao.Recordset
        Dim ErrFlag As Boolean
        Dim UpdatedCurrentFlag As Boolean

        '----- One procedure open at a time
        Static BusyFlag As Boolean = False
        ' BusyFlag is Static, so it keeps its value between calls. A second call made while the
        ' first is still running, including one made while the modal rotation window is up,
        ' returns at once. Every path after this point reaches ExitProc, where the flag is
        ' cleared.
        If BusyFlag Then Exit Sub
        BusyFlag = True

        ' The pointer pushed here is popped at ExitProc. The two stay paired only while no Exit
        ' Sub is placed between them.
        MousePointerX.MousePush((Me), True)
        Try

            '----- If a Rotation is already open, Activate it
            If RotationLoadedFlag Then
                ' With a rotation already loaded, focus moves to its window and no second one is
                ' created. Action is ignored in this case, so even New or Select only reactivates
                ' the open rotation.
                Misc.SetFocusTo(FormRotation)
                GoTo ExitProc
            End If

            '----- If Action = NewRotation or there are no Rotations, create a new Rotation
            '----- Else open the last Rotation or prompt to select from existing Rotations
            If Action = ActionEnum.NewRotation OrElse DataStructuresX.RotationNRec <= 0 Then
                '----- Create a new Rotation
                Call DataStructuresX.RotationCreateNew((Me), EntryId)
            Else
                '----- Last Rotation or prompt
                EntryId = RegistryReadInt32("DynamicRotationId", -1)

                '----- Does this Rotation exist?
                If EntryId > 0 Then

                    ' The id is joined into the SQL text as an Integer, and it is above zero here,
                    ' so the text is digits only. Example: EntryId 12 gives "SELECT * FROM
                    ' RotationTable WHERE RotationId = 12".
                    Sql = "SELECT * FROM RotationTable WHERE RotationId = " & EntryId
                    ' When the call sets ErrFlag, the procedure leaves without prompting or
                    ' opening anything.
                    Rst = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, Sql, ErrFlag, 0)
                    If ErrFlag Then GoTo ExitProc

                    ' A count of zero means the remembered id no longer has a row. Forcing EntryId
                    ' to -1 makes the next test fall through to the selection prompt.
                    If Rst.RecordCount <= 0 Then
                        '----- That Rotation no longer exists
                        EntryId = -1
                    End If
                    ' The recordset is closed on both the found and the not-found path, before any
                    ' prompt appears.
                    Call DatabaseRout2X.RecordsetClose(Rst)
                End If

                ' The prompt appears when selection was asked for explicitly, or when no valid
                ' remembered id exists. Example: Action CurrentRotation with a registry value of
                ' -1 skips the lookup and goes straight to the prompt.
                If Action = ActionEnum.SelectRotation Or EntryId <= 0 Then
                    ' UpdatedCurrentFlag is not consulted here. Only EntryId decides what happens next:
                    ' if it is still zero or below after the prompt, the check that follows leaves
                    ' without opening anything.
                    SQROTX.RotationSelect(EntryId, -1, UpdatedCurrentFlag, RotationAdminLevelEnum.PUBLIC_ROTATION)
                End If

            End If

            ' This one check covers all three sources of the id. Whichever branch produced it, a
            ' value of zero or below ends here, and the registry keeps its previous value.
            If EntryId <= 0 Then GoTo ExitProc
            ' The id is stored before the window opens, because UpdateDescription, called from
            ' OpenRotationWindow after the window closes, reads the current rotation back from
            ' this registry value and not from a parameter.
            RegistryWriteInt32("DynamicRotationId", EntryId)

            ' OpenRotationWindow returns only after the rotation window has closed, so BusyFlag
            ' stays set for the whole time the rotation is on screen.
            Call OpenRotationWindow()

        Catch ex As Exception
            ' After the report, execution continues to ExitProc, so the pointer and BusyFlag are
            ' restored after an error as well.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
ExitProc:
        MousePointerX.MousePop((Me))
        BusyFlag = False

    End Sub

#End Region

#Region "OpenRotationWindow"

    '------------------------------------------------------------------------
    ' Open Rotation
    '------------------------------------------------------------------------
    Public Sub OpenRotationWindow()

        ' Zero means "delete nothing". A positive value is read back from the rotation window once
        ' it has closed.
        Dim RotationIdToDelete As Integer

        Try

            RotationIdToDelete = 0
            ' A new frmRotation is created on each call and kept in the shared FormRotation field.
            ' MeRotation gives this window focus when a rotation is already loaded.
            FormRotation = New frmRotation
            With FormRotation
                WindowShowAsDialog(FormRotation, Me)
                ' The id is read after WindowShowAsDialog returns. The rotation is therefore only deleted
                ' once its window has closed.
                RotationIdToDelete = .RotationIdToDelete
            End With ' FormRotation

            '----- Is this Rotation slated for deletion?
            If RotationIdToDelete > 0 Then
                ' Any positive id is removed from the rotation database. Zero or a negative value
                ' leaves every rotation in place.
                RotationDatabaseX.RotationDeleteByRotationId(RotationIdToDelete)
            End If

            ' This runs whether or not a deletion happened, so the description, menu enablement
            ' and history menus match whatever state the window left behind.
            Call UpdateDescription()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "mnuFaqDatabase_Click"

    '------------------------------------------------------------------------
    ' Show Faq Database (for the administrator, add administrator button)
    '------------------------------------------------------------------------
    Private Sub mnuFaqDatabase_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuFaqDatabase.Click

        '----- FAQ = Frequently Asked Questions
        Dim Mode As Short = 1S
        ' Mode is a set of bits. It starts at 1 and gains bit 2 only when CurrentUserId equals
        ' this fixed value, which gives 3. Every other user gets 1.
        If CurrentUserId = -21846 Then Mode = Mode Or 2S
        FaqDatabaseX.FaqDatabase.ItemShow(-1, Mode)

    End Sub

#End Region

#Region "MeShowDocFile"

    '-------------------------------------------------------------------------------------------------------------
    ' Show a document or project file
    '-------------------------------------------------------------------------------------------------------------
    Private Sub MeShowDocFile(ByVal ProseName As String, ByVal Filename As String)

        Dim Pathname As String
        Dim Dlir As DownloadIfRequiredX.EnumDlir

        Try

            '----- Create the pathname
            Pathname = FileRoutX.FolderAndFilename(AppDataFolderX.AppDataFolder, Filename)

            '----- Download the doc file if it doesn't exist
            Call DownloadIfRequiredX.DownloadIfRequired(ProseName, "", Pathname, Filename, Dlir, 56)
            ' Only a negative download result stops here, so zero and positive results both go on
            ' to open the file. MeCards stops on zero as well.
            If Dlir < 0 Then GoTo ExitProc
            ' The path always joins the application data folder with the same file name that was
            ' downloaded. The shell opens the file with the program associated with its type.
            Call ShellRoutX.ShellDocument(Pathname, 0)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
ExitProc:

    End Sub

#End Region

#Region "mnuHelpJackson_Click"

    '------------------------------------------------------------------------
    ' Show manual
    '------------------------------------------------------------------------
    Private Sub mnuHelpJackson_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuHelpJackson.Click

        ' The menu caption, with its access-key ampersand removed, becomes the display name passed
        ' to the download step. Renaming the menu item therefore changes that name too.
        Call Me.MeShowDocFile(AmpersandX.RemoveAmpersand(mnuHelpJackson.Text), "sqrot_manual_v21.pdf")

    End Sub

#End Region

#Region "mnuOtherEnterUserKey_Click"

    '------------------------------------------------------------------------
    ' Enter user key
    '------------------------------------------------------------------------
    Private Sub mnuOtherEnterUserKey_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuOtherEnterUserKey.Click

        ' The user name panel is refreshed straight after the prompt, whatever the prompt's
        ' result, so a changed user shows at once.
        USERROUTX.UserPromptForKey(2, 1)
        UpdateCurrentUserName()

    End Sub

#End Region

#Region "mnuRegistryClear_Click"

    '------------------------------------------------------------------------
    ' Clear registry
    '------------------------------------------------------------------------
    Private Sub mnuRegistryClear_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuRegistryClear.Click

        Call MeRegistryClear()

    End Sub

#End Region

#Region "MeRegistryClear"

    '------------------------------------------------------------------------
    ' Clear registry
    '------------------------------------------------------------------------
    Private Sub MeRegistryClear()

        Dim ClearFlag As Boolean
        Dim Exceptions() As String

        '----- Exception registry items
        Try

            ' ReDim to 2 gives three slots, indexes 0 to 2. Each slot names a registry value that
            ' the clear must keep.
            ReDim Exceptions(2)
            Exceptions(0) = "UserKey"
            Exceptions(1) = "Revision"
            Exceptions(2) = "AppDataFolder"
            ' ClearFlag reports the outcome, and the program closes only when it comes back set.
            ' The exception list is passed in so its three values survive.
            Call RegistryExtrasX.RegistryExtrasClear("SQROT2", ClearFlag, MyMsgBox2X.MMB2.ME, Exceptions)

            If ClearFlag Then
                ' ProgramAbortedFlag is set before Close, so the flag is already visible to any
                ' code that runs while the form closes.
                ProgramAbortedFlag = True
                Me.Close()
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "mnuRegistryExport_Click"

    '------------------------------------------------------------------------
    ' Export registry
    '------------------------------------------------------------------------
    Private Sub mnuRegistryExport_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuRegistryExport.Click

        Dim Pathname As String

        Try

            '----- Initialize
            Pathname = String.Empty

            '----- Get an output file name
            Call SQROTX.InitOutputPathname(Pathname, RegistryX.RegistryAppName & " registry.txt")
            ' An empty Pathname after the call means there is no target file, and Exit Try skips
            ' the export. The suggested name is the registry app name followed by " registry.txt".
            If Pathname.Length <= 0 Then Exit Try

            '----- Export the registry file
            RegistryExtrasX.RegistryExtrasExport(Pathname)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "mnuRegistryImport_Click"

    '------------------------------------------------------------------------
    ' Import registry
    '------------------------------------------------------------------------
    Private Sub mnuRegistryImport_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuRegistryImport.Click

        Dim ImportFlag As Boolean
        Dim RestartFlag As Boolean
        Dim ExeFilename As String
        Dim ExeStartupPath As String

        Try

            '----- Import the registry
            RegistryExtrasX.RegistryExtrasImport(ImportFlag, RestartFlag)
            ' After a successful import the settings are read back from the registry, before the
            ' restart decision is made.
            If ImportFlag Then
                INIFILEX.SqrotRegistryRead()
            End If

            '----- Need to restart?
            If RestartFlag Then

                '----- Close everything else
                PromptForExitProgramFlag = False
                ' PromptForExitProgramFlag is cleared just before the other windows close, so any
                ' exit prompt guarded by this flag is off during the restart.
                CloseAllOpenWindowsX.CloseAllFormsExcept(Nothing, 2)

                '----- Start new program
                ExeFilename = My.Application.Info.AssemblyName & ".exe"
                ' The running program's path is rebuilt from the assembly name plus ".exe" inside
                ' the program folder. Example: assembly name sqrot gives the file sqrot.exe in
                ' that folder.
                ExeStartupPath = FileRoutX.FolderAndFilename(My.Application.Info.DirectoryPath, ExeFilename)
                ShellRoutX.ShellProgram(ExeStartupPath, "", 0)
                ' The new copy is started before Application.Exit is called, so for a short time
                ' both processes are running.
                Application.Exit()

            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "mnuPreferences_Click"

    '------------------------------------------------------------------------
    ' Preferences
    '------------------------------------------------------------------------
    Private Sub mnuPreferences_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuPreferences.Click

        SQROTX.ShowPreferencesGlobal(0, False)

    End Sub

#End Region

#Region "MeCards"

    '------------------------------------------------------------------------
    ' Show the card file
    '------------------------------------------------------------------------
    Private Sub MeCards()

        Dim Dlir As DownloadIfRequiredX.EnumDlir

        Try

            '----- Download the file if we don't have it
            DownloadIfRequiredX.DownloadIfRequired("Card File", "", CardPathname, "sqrot.crd", Dlir, 8)
            ' Unlike MeShowDocFile, a zero result also stops here, and only a positive result
            ' shows the card window. The download target is the shared CardPathname, not a path
            ' built in this method.
            If Dlir <= 0 Then GoTo ExitProc
            With New frmCards
                Call .ShowDialog()
            End With ' frmCards

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
ExitProc:

    End Sub

#End Region

#Region "MeAbout"

    '------------------------------------------------------------------------
    ' About dialog
    '------------------------------------------------------------------------
    Private Sub MeAbout()

        Try

        '----- Show dialog
        With New frmAbout
            Call .ShowDialog()
        End With ' frmAbout

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "UpdateCurrentUserName"

    '------------------------------------------------------------------------
    ' Show the current user name in a panel
    '------------------------------------------------------------------------
    Public Sub UpdateCurrentUserName()

        Dim LabelWidth As Integer
        Dim XPos As Integer
        Dim YPos As Integer

        Try

            '----- Put the name in a label
            With lblCurrentUserName

                ' A space on each side pads the name. Width is read right after Text is set, and
                ' the panel is sized from it below.
                .Text = " " & CurrentUserName & " "
                LabelWidth = .Width

                '----- Licensed user shows up in caption text color, anyone else in red
                If CurrentUserId = USERROUTX.LicensedUserId Then
                    .ForeColor = System.Drawing.SystemColors.ActiveCaptionText
                Else
                    .ForeColor = System.Drawing.Color.Red
                End If

            End With ' lblCurrentUserName

            '----- Put the label in a panel
            With panelCurrentUserName

                '----- Licensed user shows up in caption color, anyone else on white
                If CurrentUserId = USERROUTX.LicensedUserId Then
                    .BackColor = System.Drawing.SystemColors.ActiveCaption
                Else
                    .BackColor = System.Drawing.Color.White
                End If

                ' The panel is right-aligned with an 8-pixel margin and sits 2 pixels below the
                ' menu bar. Its width is the label width plus 6. Example: client width 800 and
                ' label width 120 give X 672 and width 126, so the panel ends at 798.
                XPos = Me.ClientRectangle.Width - LabelWidth - 8
                YPos = MainMenu1.Height + 2
                CenterRout.PanelMove(panelCurrentUserName, XPos, YPos, LabelWidth + 6)
                ' An empty user name hides the panel completely instead of showing an empty
                ' coloured box.
                .Visible = (CurrentUserName.Length > 0)
                .Refresh()

            End With ' panelCurrentUserName

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "ChangeApplicationDataFolderToolStripMenuItem_Click"

    '---------------------------------------------------------------------------------------
    ' Change application data folder
    '---------------------------------------------------------------------------------------
    Private Sub ChangeApplicationDataFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeApplicationDataFolderToolStripMenuItem.Click

        SqrotChangeAppDataFolder(0)

    End Sub

#End Region

#Region "mnuMdbViewer_Click"

    Private Sub mnuMdbViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMdbViewer.Click

        MdbViewerX.MdbViewer(Me, OutputFolder, 1, "")

    End Sub

#End Region

#Region "mnuUpgradeProgramFromWeb_Click"

    '------------------------------------------------------------------------
    ' Upgrade program from web
    '------------------------------------------------------------------------
    Private Sub mnuUpgradeProgramFromWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpgradeProgramFromWeb.Click

        Dim UpdateAvailableFlag As Boolean

        ' UpdateExe runs only when the check sets UpdateAvailableFlag. Otherwise the click does
        ' nothing more.
        Call UpdateProgram.CheckForExeUpdate(UpdateAvailableFlag)
        If Not UpdateAvailableFlag Then Exit Sub
        Call UpdateProgram.UpdateExe(Me, False)

    End Sub

#End Region

#Region "cmdBarcodes_Click"

    '------------------------------------------------------------------------
    ' Barcode entry
    '------------------------------------------------------------------------
    Private Sub cmdBarcodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBarcodes.Click

        ' The toolbar button and the menu item share this one action. UpdateDescription keeps
        ' their enabled states in step.
        SQROTX.BarcodesShow()

    End Sub

    Private Sub mnuBarcodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBarcodes.Click

        SQROTX.BarcodesShow()

    End Sub

#End Region

#Region "mnuRegistryView_Click"

    '------------------------------------------------------------------------
    ' Registry viewer
    '------------------------------------------------------------------------
    Private Sub mnuRegistryView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegistryView.Click

        With New frmRegistryViewer
            .ShowDialog()
        End With ' frmRegistryViewer

    End Sub

#End Region

#Region "CheckForBarCodeDll"

    '----------------------------------------------------------------------------------------------
    ' Look to see if barcode DLL is around; if not, download it
    '----------------------------------------------------------------------------------------------
    Private Sub CheckForBarCodeDll()

        Dim Filename As String
        Dim Dlir As DownloadIfRequiredX.EnumDlir

        Try

            '----- Do we have the program file?
            Filename = FileRoutX.FolderAndFilename(VdcMisc.AppExeFolder, "GenCode128.dll")
            ' The DLL is looked for in the executable's folder, not in the application data
            ' folder. Dlir is not examined afterwards, so the method finishes the same way whether
            ' or not the file arrives.
            Call DownloadIfRequiredX.DownloadIfRequired("Bar Code DLL", "", Filename, "GenCode128.dll", Dlir, 8)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "mnuHelpHowToUseScanner_Click"

    Private Sub mnuHelpHowToUseScanner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpHowToUseScanner.Click

        HelpDatabaseX.HelpDatabase.ShowUniqueId(300, 0)

    End Sub

#End Region

#Region "mnuHelpDatabase_Click"

    '------------------------------------------------------------------------
    ' Help - How To Use Database
    '------------------------------------------------------------------------
    Private Sub mnuHelpDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpDatabase.Click

        HelpDatabaseX.HelpDatabase.ShowUniqueId(-1, 0)

    End Sub

#End Region

#Region "UpdateDescription"

    '------------------------------------------------------------------------
    ' Update the Rotation description, menus and buttons
    '------------------------------------------------------------------------
    Private Sub UpdateDescription()

        Dim EnabledFlag As Boolean
        Dim RotationId As Integer
        Dim Description As String
        Dim RotationHasFlag As Boolean
        Dim ChildDesc As String
        Dim X As Integer
        Dim Y As Integer

        ' This test comes before the busy guard. While MeDatabaseSelect has the flag set, the call
        ' returns without touching BusyFlag.
        If SkipUpdateDescriptionFlag Then Exit Sub

        '----- One procedure open at a time
        Static BusyFlag As Boolean = False
        ' This Static flag is separate from MeRotation's and blocks a nested refresh. The method
        ' has no GoTo exit, and BusyFlag is reset after the Try block on every path.
        If BusyFlag Then Exit Sub
        BusyFlag = True

        Try

            '----- Is there a Rotation ?
            RotationId = RegistryReadInt32("DynamicRotationId", -1)
            ' The registry value is the only source of the current rotation here. An id of zero or
            ' below means there is none.
            RotationHasFlag = (RotationId > 0)

            '----- Get Rotation description
            Description = String.Empty
            If RotationHasFlag Then
                Description = RotationDatabaseX.RotationDescriptionFromRotationId(RotationId, 1)
                ' An id whose description comes back empty is treated as no rotation, which
                ' disables the open and edit-info items further down.
                If Description.Length <= 0 Then RotationHasFlag = False
            End If

            '----- Place Rotation name in active area
            lblCurrentRotation2.Text = Description

            '----- Show "Open" flag to right of Rotation name
            With lblClickToOpen
                ' The "open" label is placed 4 pixels to the right of the rotation name and
                ' centred on it vertically. Example: a name at Left 10, Width 200, Top 20, Height
                ' 30 and a label 14 pixels high give X 214 and Y 20 + 16 \ 2 = 28.
                X = lblCurrentRotation2.Left + lblCurrentRotation2.Width + 4
                Y = lblCurrentRotation2.Top + (lblCurrentRotation2.Height - lblClickToOpen.Height) \ 2
                CenterRout.LabelMove(lblClickToOpen, X, Y, -1)
                ' The label is hidden when its right edge would come within 16 pixels of the group
                ' box's width. A long rotation name therefore pushes it out of view instead of
                ' past the border.
                .Visible = (lblClickToOpen.Left + lblClickToOpen.Width < GroupBoxDatabaseAndRotation.Width - 16)
            End With ' lblClickToOpen

            '----- Update menu options
            If RotationId <= 0 Then
                ' This branch tests RotationId, not RotationHasFlag. A positive id with an empty
                ' description gives "Preferences  -  " followed by nothing.
                ChildDesc = "Preferences - this Rotation"
            Else
                ChildDesc = "Preferences  -  " & Description
            End If
            mnuRotationEditInfo.Text = ChildDesc
            mnuRotationEditInfo2.Text = ChildDesc

            '----- Update form window title
            Me.Text = "Square Rotation Program  -  " & RotationDatabaseX.RotationDatabaseFilename

            '----- Update buttons and menu items
            EnabledFlag = (RotationGetCount() > 0)
            mnuRotation.Enabled = EnabledFlag
            mnuRotationOpen.Enabled = EnabledFlag
            ' From here on, EnabledFlag means "a rotation database object exists". The
            ' dancer-table and barcode controls follow it, while the open and edit-info items
            ' follow RotationHasFlag.
            EnabledFlag = Not (RotationDatabase Is Nothing)
            mnuRotation.Enabled = EnabledFlag
            mnuRotationNew.Enabled = EnabledFlag
            mnuRotationNew2.Enabled = EnabledFlag
            mnuRotationOpen.Enabled = RotationHasFlag
            mnuRotationOpen2.Enabled = RotationHasFlag
            mnuRotationEditInfo.Enabled = RotationHasFlag
            mnuRotationEditInfo2.Enabled = RotationHasFlag
            cmdDancerTable.Enabled = EnabledFlag
            mnuDancerTable.Enabled = EnabledFlag
            cmdBarcodes.Enabled = EnabledFlag
            mnuBarcodes.Enabled = EnabledFlag

            '----- Update Rotation Database on screen
            Call UpdateLabelRotationDatabase()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

        BusyFlag = False

    End Sub

#End Region

#Region "UpdateLabelRotationDatabase"

    '------------------------------------------------------------------------
    ' Update the Rotation Database path and history
    '------------------------------------------------------------------------
    Public Sub UpdateLabelRotationDatabase()

        Try

            '----- Update form to show Database Filename
            lblCurrentDatabase2.Text = FileRoutX.FilenameFromPathname(RotationDatabaseX.RotationDatabasePathname)

            '----- Update menu to show Database History
            DatabaseHistoryUpdateMenu()
            ' The history lists shown in these menus are read by position in
            ' MenuDatabaseHistoryClick and MenuRotationHistoryClick.
            RotationHistoryUpdateMenu()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "mnuWebExecuteSql_Click"

    '------------------------------------------------------------------------
    ' Execute custom SQL on web database
    '------------------------------------------------------------------------
    Private Sub mnuWebExecuteSql_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWebExecuteSql.Click

        With New frmWebExecuteSql
            .ShowDialog()
        End With ' frmWebExecuteSql

    End Sub

#End Region

#Region "mnuErrorLogViewer_Click"

    '------------------------------------------------------------------------
    ' View the error log file
    '------------------------------------------------------------------------
    Private Sub mnuErrorLogViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuErrorLogViewer.Click

        ExceptionRout3.ExceptionLogFileViewGrid(USERROUTX.CurrentUserId)

    End Sub

#End Region

#Region "ToolsQrCode_Click"

    '-------------------------------------------------------------------------------------------------------------
    ' Get QR Code image
    '--------------------------------------------------------------------------------------------------------------
    Private Sub ToolsQrCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsQrCode.Click

        Dim Source As String
        Dim Dest As String
        Dim OkFlag As Boolean

        Try

            '----- Request the source
            Source = "http://www.ellavan.net/bees"
            ' The text box starts with a default value. When the dialog is not confirmed, OkFlag
            ' stays False and Exit Try skips the web request.
            EditTextX.EditTextOwner(Me, "Get QR Code", "Enter text", Source, -1, OkFlag, EditTextX.EnumEditTextIconIndex.NONE, "", 8704)
            If Not OkFlag Then Exit Try

            ' The text is URL-encoded before it is appended as the data parameter of a chart
            ' request for a 250 by 250 pixel QR image. Encoding keeps characters such as spaces or
            ' & from splitting the query.
            Dest = "https://chart.googleapis.com/chart?chs=250x250&cht=qr&chl=" & _
                   HtmlRoutX.HtmlUrlEncode(Source)

            '----- Show the image
            ImageViewX.ImageView(Me, WebGetImageFromUrlX.WebGetImageFromUrl(Dest, 0), " QR Code", "", 1)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "mnuCreateShortcut_Click"

    '------------------------------------------------------------------------
    ' Create shortcut to this app
    '------------------------------------------------------------------------
    Private Sub mnuCreateShortcut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateShortcut.Click

        Call Shortcut.ShortcutPromptAndCreateWithIcon((Me), PictureSqrot32)

    End Sub

#End Region

#Region "mnuAdministratorMode_Click"

    '------------------------------------------------------------------------
    ' Set administrator mode
    '------------------------------------------------------------------------
    Private Sub mnuAdministratorMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdministratorMode.Click

        Dim OldMode As Boolean
        Dim Password As String
        Dim AbbrevPassword As String

        Try

            ' OldMode is kept so that a message appears only when the mode actually changes, not
            ' when a wrong password leaves it off.
            OldMode = AdministratorModeFlag

            ' The click toggles the mode. When administrator mode is already on, it turns off
            ' without asking for a password.
            If AdministratorModeFlag Then
                '----- Turn administrator mode off
                AdministratorModeFlag = False
            Else

                Password = PasswordX.PasswordPrompt(1)

                '----- Master password
                If Password = "<ADMIN_PASSWORD>" Then
                    AdministratorModeFlag = True

                    '----- Six-character password
                ElseIf Password.Length = 6 Then
                    ' A six-character entry is upper-cased first, so the letter checks below
                    ' ignore case. Its characters are then compared in three pieces with Mid,
                    ' which counts from 1.
                    Password = Password.ToUpper
                    If Mid(Password, 4, 3) = "TFA" Then
                        AbbrevPassword = Mid(Password, 1, 1)
                        If AbbrevPassword = "V" Then
                            AbbrevPassword = Mid(Password, 2, 2)
                            If AbbrevPassword = "DC" Then
                                AdministratorModeFlag = True
                            End If
                        End If
                    End If
                End If

                ' Every failed check leaves the flag False. The warning is shown only for a
                ' non-empty entry, so an empty one produces no message.
                If Not AdministratorModeFlag Then
                    '----- Bad password
                    If Password.Length > 0 Then
                        MyMsgBox2NoReturn("Incorrect Password", VB.MsgBoxStyle.Exclamation, "Administrator mode", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                    End If
                End If
            End If

            ' Visibility is refreshed on every path, including a failed attempt, so the admin-only
            ' items always match AdministratorModeFlag.
            Call UpdateAdminVisible()

            '----- Report
            If OldMode <> AdministratorModeFlag Then
                If AdministratorModeFlag Then
                    MyMsgBox2NoReturn("Administrator mode is ON", VB.MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                Else
                    MyMsgBox2NoReturn("Administrator mode is off", VB.MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                End If
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    '------------------------------------------------------------------------
    ' Set visibility of administrator mode elements
    '------------------------------------------------------------------------
    Private Sub UpdateAdminVisible()

        ' These five items are shown only in administrator mode. A new admin-only tool needs its
        ' own line here, or it stays visible to everyone.
        mnuMdbViewer.Visible = AdministratorModeFlag
        mnuWebExecuteSql.Visible = AdministratorModeFlag
        mnuRegistryView.Visible = AdministratorModeFlag
        ToolsQrCode.Visible = AdministratorModeFlag
        mnuToolsWebAdministratorPage.Visible = AdministratorModeFlag

    End Sub

#End Region

#Region "mnuRunPreviousVersion_Click"

    '------------------------------------------------------------------------
    ' Run previous version of this program
    '------------------------------------------------------------------------
    Private Sub mnuRunPreviousVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRunPreviousVersion.Click

        PreviousVersionRout.PreviousVersionRun((Me))

    End Sub

#End Region

#Region "MeDatabaseSelect"

    '-----------------------------------------------------------------------------------------------
    ' Select database
    '-----------------------------------------------------------------------------------------------
    Private Sub MeDatabaseSelect()

        Dim DatabaseSelectForm As frmDatabaseSelect
        Dim Selected As Boolean
        Dim SelectedDb As String

        Try

            '----- Close the current Database
            RotationDatabaseClose()

            '----- Form will be closed when it's deactivated
            '      Skip activation code until form is closed
            SkipUpdateDescriptionFlag = True

            ' The database was closed before the dialog appears, and SkipUpdateDescriptionFlag
            ' stays True until the choice is known. This keeps UpdateDescription from running
            ' against the closed database while the dialog is up.
            DatabaseSelectForm = New frmDatabaseSelect
            With DatabaseSelectForm

                .ShowDialog()
                ' Both values are read after ShowDialog returns, while the form object is still
                ' referenced. The reference is dropped right after.
                Selected = .SelectedFlag
                SelectedDb = .SelectedItem

            End With ' DatabaseSelectForm
            DatabaseSelectForm = Nothing

            If Selected Then
                ' Only the chosen name plus ".mdb" is stored, so selecting "club" writes
                ' "club.mdb". When Selected is False, the previous filename stays in the registry.
                RegistryWriteString("RotationDatabaseFilename", SelectedDb & ".mdb")
            End If

            '----- Activate form events now
            SkipUpdateDescriptionFlag = False

            '----- Open the apparent current database
            RotationDatabaseOpen("")

            '----- And the Rotation we were working on
            If Selected Then
                ' The database is reopened whether or not a new one was chosen, because it was
                ' closed unconditionally above. Only a new choice also moves the current rotation
                ' to the most recent one.
                SQROTX.SetCurrentRotationToMostRecent()
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

        ' UpdateDescription sits outside the Try, so it is reached after an exception as well as
        ' after normal completion.
        Call UpdateDescription()

    End Sub

#End Region

#Region "mnuCardSetsAtCedernet_Click"

    '------------------------------------------------------------------------
    ' Go to card download page
    '------------------------------------------------------------------------
    Private Sub mnuCardSetsAtCedernet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCardSetsAtCedernet.Click

        ShellRoutX.ShellOpenUrl("https://www.ellavan.net/sqrot/sqrot_cards.php")

    End Sub

#End Region

#Region "mnuSeltedor218CRPOI_Click"

    Private Sub mnuSeltedor218CRPOI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSeltedor218CRPOI.Click

        ' This follows the same path as the manual item: the caption becomes the display name, and
        ' the PDF is fetched into the application data folder when needed.
        MeShowDocFile(AmpersandX.RemoveAmpersand(mnuSeltedor218CRPOI.Text), "seltedor_sqrot_operator_instructions_2018.pdf")

    End Sub

#End Region

#Region "mnuSeltedor2018CRPTE_Click"

    Private Sub mnuSeltedor2018CRPTE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSeltedor2018CRPTE.Click

        MeShowDocFile(AmpersandX.RemoveAmpersand(mnuSeltedor2018CRPTE.Text), "seltedor_sqrot_training_exercises_and_operating_instructions_2018.pdf")

    End Sub

#End Region

#Region "mnuUpdateHelpDatabaseFromWeb_Click"

    '------------------------------------------------------------------------
    ' Update Help Database from Web
    '------------------------------------------------------------------------
    Private Sub mnuUpdateHelpDatabaseFromWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdateHelpDatabaseFromWeb.Click

        HelpDatabaseX.HelpDatabase.AutoUpdateFromWeb((Me))

    End Sub

#End Region

#Region "mnuToolsWebAdministratorPage_Click"

    '---------------------------------------------------------------------------------------
    ' Show the administrator's web page
    '---------------------------------------------------------------------------------------
    Private Sub mnuToolsWebAdministratorPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsWebAdministratorPage.Click

        Dim Url As String

        Url = "https://www.ellavan.net//rotation/private/"
        ShellRoutX.ShellOpenUrl((Url))

    End Sub

#End Region

#Region "mnuRotationNew2_Click"

    Private Sub mnuRotationNew2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRotationNew2.Click

        MeRotation(ActionEnum.NewRotation)

    End Sub

#End Region

#Region "mnuRotationSelect2_Click"

    Private Sub mnuRotationSelect2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRotationOpen2.Click

        MeRotation(ActionEnum.SelectRotation)

    End Sub

#End Region

#Region "mnuDatabaseSelect2_Click"

    Private Sub mnuDatabaseSelect2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabaseSelect2.Click

        MeDatabaseSelect()

    End Sub

#End Region

#Region "mnuDatabaseOpenFolder2_Click"

    Private Sub mnuDatabaseOpenFolder2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabaseOpenFolder2.Click

        ShellRoutX.ShellOpenFolderWithExplorer(DatabaseFolder, 0)

    End Sub

#End Region

#Region "mnuDatabaseNew2_Click"

    Private Sub mnuDatabaseNew2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabaseNew2.Click

        Call Me.MeDatabaseNew()

    End Sub

    Private Sub cmdDatabase2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdDatabase2.MouseDown

        ' The popup opens at the clicked point, relative to the button that was pressed. Any mouse
        ' button opens it, since e.Button is not checked.
        mnuPopupDatabase.Show(CType(sender, Control), e.Location)

    End Sub

    Private Sub cmdRotation2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdRotation2.MouseDown

        mnuPopupRotation.Show(CType(sender, Control), e.Location)

    End Sub

    Private Sub mnuRotationEditInfo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRotationEditInfo2.Click

        MeEditInfo()

    End Sub

#End Region

#Region "MeDatabaseNew"

    '-----------------------------------------------------------------------------------------------
    ' New database
    '-----------------------------------------------------------------------------------------------
    Private Sub MeDatabaseNew()

        Dim Pathname As String

        Try

            '----- Create a new database
            Pathname = String.Empty
            Call SQROTX.NewDatabase((Me), Pathname)
            ' NewDatabase fills Pathname, and an empty value skips the rest. Unlike
            ' MeDatabaseSelect, the whole returned value is stored, without ".mdb" appended.
            If Pathname.Length <= 0 Then Exit Try

            '----- Change to the new database
            RegistryWriteString("RotationDatabaseFilename", Pathname)
            ' The flag is cleared before the refresh, so the UpdateDescription call at the end is
            ' not skipped.
            SkipUpdateDescriptionFlag = False

            '----- Open the apparent current database
            RotationDatabaseOpen("")

            '----- And the Rotation we were working on
            Call SQROTX.SetCurrentRotationToMostRecent()
            Call UpdateDescription()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

    Private Sub mnuDatabaseOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabaseOpenFolder.Click

        ShellRoutX.ShellOpenFolderWithExplorer(DatabaseFolder, 0)

    End Sub

    Private Sub mnuDatabaseSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabaseSelect.Click

        MeDatabaseSelect()

    End Sub

    Private Sub mnuDatabaseNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabaseNew.Click

        Call Me.MeDatabaseNew()

    End Sub

    '-----------------------------------------------------------------------------------------------
    ' Upload database to web Rotation file
    '-----------------------------------------------------------------------------------------------
    Private Sub mnuDatabaseUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabaseUpload.Click

        Call Me.MeDatabaseUpload()

    End Sub

    Private Sub mnuDatabaseUpload2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabaseUpload2.Click

        Call Me.MeDatabaseUpload()

    End Sub

#Region "MeDatabaseUpload"

    '------------------------------------------------------------------------
    ' Upload Rotation database to web
    '------------------------------------------------------------------------
    Private Sub MeDatabaseUpload()

        Try

            ' When no database path is known, the upload is skipped.
            If RotationDatabasePathname.Length <= 0 Then Exit Try
            Call SQROTX.UploadRotationDatabase((Me), RotationDatabasePathname)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "mnuRotationEditInfo_Click"

    Private Sub mnuRotationEditInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRotationEditInfo.Click

        MeEditInfo()

    End Sub

#End Region

#Region "MeEditInfo"

    '-----------------------------------------------------------------------------------------------
    ' Display and edit record information
    '-----------------------------------------------------------------------------------------------
    Private Sub MeEditInfo()

        Dim Modified As Boolean
        Dim RotationId As Integer
        Dim DynamicRecord As DataStructuresX.DynamicRecord

        Try

            ' This uses the same registry id as UpdateDescription, so it edits the rotation the
            ' main form shows. With no id, the dialog never opens.
            RotationId = RegistryReadInt32("DynamicRotationId", -1)
            If RotationId <= 0 Then Exit Try

            '----- Preferences
            With New frmPreferencesThisRotation

                '----- Read the record
                DynamicRecord = New DataStructuresX.DynamicRecord
                ' The record is read first, so the dialog starts with the stored star-tips
                ' setting. Only that field is copied in, and back out when modified, so the
                ' record's other fields are written back as they were read.
                DataStructuresX.DynamicRecRead(DynamicRecord, RotationId)
                .DisplayStarTipsFlag = DynamicRecord.DisplayStarTipsFlag

                '----- Display and allow user editing
                .NewFlag = False
                .RotationId = RotationId
                Call .ShowDialog()
                ' ModifiedFlag is read after the dialog closes. When it is False, nothing is
                ' written and no refresh follows.
                Modified = .ModifiedFlag

                '----- Save changes if any
                If Modified Then
                    DynamicRecord.DisplayStarTipsFlag = .DisplayStarTipsFlag
                    DataStructuresX.DynamicRecWrite(DynamicRecord, RotationId)
                End If

            End With ' frmPreferencesThisRotation

            '----- Update title bar if modified
            If Modified Then UpdateDescription()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "mnuRotationNew_Click"

    Private Sub mnuRotationNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRotationNew.Click

        MeRotation(ActionEnum.NewRotation)

    End Sub

#End Region

#Region "mnuRotationSelect_Click"

    Private Sub mnuRotationSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRotationOpen.Click

        MeRotation(ActionEnum.SelectRotation)

    End Sub

#End Region

#Region "lblEmailAddress_LinkClicked"

    ''' <summary>
    ''' The link uses CurrentRotation. Through MeRotation this reopens the remembered rotation,
    ''' prompts only when that rotation is missing, and creates a new one when none exist.
    ''' </summary>
    Private Sub lblEmailAddress_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblCurrentRotation2.LinkClicked

        '----- Start or continue a Rotation
        MeRotation(ActionEnum.CurrentRotation)

    End Sub

#End Region

#Region "mnuGlobalDatabase_Click"

    Private Sub mnuGlobalDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGlobalDatabase.Click

        Call WindowShowAsDialog(New frmGlobalDatabase, Me)

    End Sub

#End Region

#Region "MenuDatabaseHistoryClick"

    Private Sub MenuDatabaseHistoryClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer

        '----- Get the index based on which menu item was selected
        Index = History2X.HistoryMenuIndex(eventSender)
        ' HistoryMenuIndex maps the clicked item to a position starting at 1. Zero or below means
        ' the item was not recognised, and nothing happens.
        If Index <= 0 Then Exit Sub

        Try

            '----- Change the program to the selected database
            Dim ChangedFlag As Boolean
            ' Only the first entry is compared with the open database, and any other index always
            ' switches. Example: clicking item 1 while that same file is open does nothing.
            If Index = 1 Then
                ChangedFlag = (RotationDatabaseFilename <> DatabaseHistory(Index))
            Else
                ChangedFlag = True
            End If
            ' A switch follows the same order as MeDatabaseSelect: close, store the filename,
            ' reopen from the registry, move to the most recent rotation, then refresh.
            If ChangedFlag Then
                RotationDatabaseClose()
                RegistryWriteString("RotationDatabaseFilename", DatabaseHistory(Index))
                RotationDatabaseOpen("")
                SQROTX.SetCurrentRotationToMostRecent()
                UpdateDescription()
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "MenuRotationHistoryClick"

    Private Sub MenuRotationHistoryClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim Index As Integer

        '----- Get the index based on which menu item was selected
        Index = History2X.HistoryMenuIndex(eventSender)
        If Index <= 0 Then Exit Sub

        Try

            '----- Open the Rotation
            RegistryWriteInt32("DynamicRotationId", RotationHistId(Index))
            ' The chosen id is written to the registry before the window opens, because
            ' UpdateDescription reads the current rotation from there afterwards. This path skips
            ' MeRotation's busy guard, its already-loaded check and its existence check.
            OpenRotationWindow()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

End Class
End Namespace
