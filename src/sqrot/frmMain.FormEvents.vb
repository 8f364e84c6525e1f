' Handles the main form's window events: Load prepares icons, menus, history lists and saved
' settings and sets the first-activation flag. The first Activated then runs program start-up and
' opens the help database, and every later activation refreshes the user name and description.
' Resize keeps the user-name, revision and button panels placed within the client area, and the
' button and menu clicks hand off to routines elsewhere in the class.
#Region "Imports statements"

Imports sqrot.Registry

#End Region

Namespace sqrot
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub cmdRotationDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDancerTable.Click
        DancerTableShow()
    End Sub

    Private Sub cmdPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreferences.Click
        ShowPreferencesGlobal(0, False)
    End Sub

    Private Sub cmdCards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCards.Click
        MeCards()
    End Sub

    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        ' Static, so its value survives between calls; it stops Activated from running again while
        ' an earlier run is still in progress, as when a dialog opened here closes and reactivates
        ' the form.
        Static InsideFlag As Boolean = False

        If InsideFlag Then Exit Sub

        InsideFlag = True

        Try

            Dim SqrotInitErrorFlag As Boolean

            Dim EnumDlir As DownloadIfRequiredX.EnumDlir

            Dim SqrotHelpFilename As String

            ' ThisFormFtt is set True only in Me_Load and cleared at once, so this start-up block
            ' runs on the first activation only.
            If ThisFormFtt Then

                ThisFormFtt = False

                Visible = True

                ApplicationSetFocus("")

                WindowRoutX.WindowBringToForeground(Handle)

                ' Setting TopMost on and then off brings the window to the front without leaving
                ' it pinned above other windows.
                TopMost = True
                TopMost = False

                SqrotInit(SqrotInitErrorFlag)

                ' If start-up fails, the form closes and the jump skips the rest of the handler,
                ' while still clearing InsideFlag at ExitSub.
                If SqrotInitErrorFlag Then

                    ProgramAbortedFlag = True

                    Me.Close()

                    GoTo ExitSub

                End If

                ' ORs in a match on one fixed user id, so admin mode already set from InIDE in
                ' Me_Load is never cleared here.
                AdministratorModeFlag = AdministratorModeFlag Or (CurrentUserId = -21846)

                UpdateAdminVisible()

                SqrotHelpFilename = FolderAndFilename(MdbFolder, "sqrot_help.mdb")

                ' Runs before the help database is opened, so the file at SqrotHelpFilename can be
                ' fetched first if needed.
                DownloadIfRequired("Help Database", "", SqrotHelpFilename, "sqrot_help.mdb", EnumDlir, 8)

                HelpDatabase = New clsHelpDatabase

                HelpDatabase.DatabaseOpen(2, SqrotHelpFilename, 1)

                HelpDatabase.FormCaption = "SQROT Help"

                HelpUpdateUserDependent()

                CheckForBarCodeDll()

                BackgroundCheckForExeUpdate()

                DatabaseHistoryUpdateMenu()

                RotationHistoryUpdateMenu()

                SetFocusTo(cmdRotation2)

            End If

            ' These per-activation updates are skipped while the form is closing, after an abort,
            ' or while any of the upload or slave/master flags is set.
            If Not FormMainIsClosedFlag Then

                If Not ProgramAbortedFlag Then

                    If Not UploadMdbIpFlag Then

                        If Not SlaveX.SlaveInitIpFlag Then

                            If Not SlaveX.MasterinitIpFlag Then

                                UpdateCurrentUserName()

                                UpdateDescription()

                            End If

                        End If

                    End If

                End If

            End If

            If SlaveX.SlaveExitProgramFlag Then
                Close()
            End If

        Catch Ex As Exception

            ExceptionMessage(Ex, "")

        End Try

ExitSub:

        InsideFlag = False

    End Sub

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try

            HandlerAddCloseFormOnEscapeOrControlQ(Me)

            InitializeVbNetStyle()

            XtraGridRout1X.XtraGridAppearanceDefaultFontSizePut(10)

            ' Comes before clsToolbarColors.RegistryRead and SqrotRegistryRead further down in
            ' this method.
            RegistryX.RegistryInitialize("SQROT2", "Startup")

            MasterImageListInitialize(imageMasterImageList)

            MyMsgBox2X.InitializeMmb2Me(imageMasterImageList.Images.Item(35))

            ' Admin mode starts from InIDE here, and the first Activated may widen it to the fixed
            ' user id.
            AdministratorModeFlag = InIDE()

            ' Arms the one-time start-up block in Me_Activated.
            ThisFormFtt = True

            MasterImageList = imageMasterImageList

            lblCurrentDatabase2.Text = String.Empty

            lblCurrentRotation2.Text = String.Empty

            lblClickToOpen.Visible = False

            FormSetIcon(Me, 35)

            ButtonSetPicture(cmdDancerTable, 94, 14)

            ButtonSetPicture(cmdBarcodes, 100, 10)

            ButtonSetPicture(cmdCards, 34, 10)

            ButtonSetPicture(cmdHelp, 113, 10)

            ButtonSetPicture(cmdPreferences, 3, 14)

            ButtonSetPicture(cmdRotation2, 33, 10)

            ButtonSetPicture(cmdDatabase2, 70, 0)

            ButtonSetPicture(cmdRotationWindow, 33, 10)

            clsToolbarColors.RegistryRead()

            panelButton.BackColor = SystemColors.Control

            lblRevision.Text = Space(2) & "Version " & ProgramVersion(0) & "  --  " & My.Application.Info.Description & Space(2)

            ' Sized from the label after its text is set, leaving an 8-pixel margin.
            PanelRevision.Width = lblRevision.Width + 8

            ' *** Menus ***

            MenuSetIcon(mnuDancerTable, 94)
            MenuSetIcon(mnuBarcodes, 100)
            MenuSetIcon(mnuCards, 34)
            MenuSetIcon(mnuPreferences, 3)
            MenuSetIcon(mnuExitProgram, 32)

            MenuSetIcon(mnuFaqDatabase, 93)

            MenuSetIcon(mnuUpgradeProgramFromWeb, 107)
            MenuSetIcon(mnuHelpDatabase, 113)
            MenuSetIcon(mnuHelpHowToUseScanner, 113)

            MenuSetIcon(mnuErrorLogViewer, 119)

            MenuSetIcon(mnuDatabase, 70)
            MenuSetIcon(mnuGlobalDatabase, 136)
            MenuSetIcon(mnuCardSetsAtCedernet, 117)
            MenuSetIcon(mnuFlagTable, 70)

            MenuSetIcon(mnuRotation, 33)

            MenuSetIcon(mnuRotationNew, 0)
            MenuSetIcon(mnuRotationNew2, 0)
            MenuSetIcon(mnuRotationOpen, 1)
            MenuSetIcon(mnuRotationOpen2, 1)

            MenuSetIcon(mnuDatabaseNew, 0)
            MenuSetIcon(mnuDatabaseNew2, 0)
            MenuSetIcon(mnuDatabaseSelect, 1)
            MenuSetIcon(mnuDatabaseSelect2, 1)
            MenuSetIcon(mnuDatabaseUpload, 128)
            MenuSetIcon(mnuDatabaseUpload2, 128)

            MenuSetIcon(mnuRotationEditInfo, 83)
            MenuSetIcon(mnuRotationEditInfo2, 83)

            SqrotRegistryRead()

            GifImageList = ImageGifList

            lblCurrentUserName.Text = ""
            panelCurrentUserName.Visible = False

            ' The main menus and their popup copies register the same click handlers, so either
            ' history list opens the same item.
            History2X.HistoryMenuCreate(mnuDatabase, mnuDatabaseHistoryPlaceHolder, mnuDatabaseHistory, AddressOf MenuDatabaseHistoryClick)
            History2X.HistoryMenuCreate(mnuRotation, mnuRotationHistoryPlaceHolder, mnuRotationHistory, AddressOf MenuRotationHistoryClick)

            History2X.HistoryMenuCreate(mnuPopupDatabase, mnuPopupDatabaseHistoryPlaceHolder, mnuPopupDatabaseHistory, AddressOf MenuDatabaseHistoryClick)
            History2X.HistoryMenuCreate(mnuPopupRotation, mnuPopupRotationHistoryPlaceHolder, mnuPopupRotationHistory, AddressOf MenuRotationHistoryClick)

            GenDebugInit()

            TipDispColorInit()

            ' Runs last, after icons and menus are in place, to restore the form's saved
            ' properties.
            FormPropertiesRestoreNew(Me, Name, 0)

        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try

    End Sub

    Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        Dim W3 As Integer
        Dim H3 As Integer
        Dim X4 As Integer
        Dim Y4 As Integer

        Try

            GetScaleWidthHeight(Me, W3, 510, H3, 400)

            panelCurrentUserName.Left = W3 - panelCurrentUserName.Width - 8
            PanelCenterX(PanelRevision, W3)

            ' Centers horizontally, e.g. W3 = 600 and a 300-wide panel give X4 = 150.
            X4 = (W3 - panelButton.Width) \ 2
            ' Centers vertically in the space below the revision panel, e.g. revision bottom 30,
            ' H3 = 400 and panel height 200 give Y4 = (30 + 200) \ 2 = 115.
            Y4 = ((PanelRevision.Top + PanelRevision.Height) + (H3 - panelButton.Height)) \ 2

            ' Keeps an 8-pixel gap under the revision panel, e.g. H3 = 220 gives Y4 = 25, which is
            ' raised to 38.
            If Y4 < (PanelRevision.Top + PanelRevision.Height + 8) Then
                Y4 = PanelRevision.Top + PanelRevision.Height + 8
            End If

            PanelMove(panelButton, X4, Y4, -1)

        Catch Ex As Exception
            ExceptionMessage(Ex, "")
        End Try

    End Sub

    Private Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click

        MeAbout()

    End Sub

    Private Sub mnuCards_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCards.Click

        MeCards()

    End Sub

    Private Sub mnuDancerTable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDancerTable.Click

        DancerTableShow()

    End Sub

    Private Sub mnuExitProgram_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExitProgram.Click

        ' Also used by Me_Activated, which calls Close when the slave exit flag is set.
        Me.Close()

    End Sub
End Class
End Namespace
