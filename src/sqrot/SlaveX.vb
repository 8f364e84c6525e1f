' Lets one computer act as master and others as slaves by sharing a copy of the rotation database
' in a network folder. MasterInit copies the local rotation database into the master's public
' share, repoints RotationDatabasePathname at it and records the master in MasterTable through
' RotationMasterInit. SlaveInit opens that same shared file, requires exactly one MasterTable row
' before joining, then registers the slave in SlaveTable. From then on both sides pass changes as
' rows in SharedTable addressed by computer name, using the slave list that SlaveListGet rebuilds
' from SlaveTable. MasterTerm and SlaveTerm remove their own entries, and MasterTerm copies the
' shared database back over the saved local file.
Option Explicit On
Option Strict On
Option Compare Binary

Namespace sqrot
Module SlaveX

    ''' <summary>
    ''' Set for the whole of MasterInit and cleared at the Finally1 label, which every exit path
    ''' reaches.
    ''' </summary>
    Public MasterinitIpFlag As Boolean = False              '---true = initialization in progress
    Public SlaveInitIpFlag As Boolean = False

    Public MasterModeFlag As Boolean = False                        '---set by MasterInit
    Public MasterComputerName As String = String.Empty              '---exists in database after RotationSlaveInit
    ''' <summary>
    ''' Keeps the local database path so MasterTerm can copy the shared database back over it.
    ''' </summary>
    Public MasterSaveRotationPathname As String                     '---saved during MasterInit
    ''' <summary>
    ''' Written into MasterTable by RotationMasterInit, so slaves learn which rotation the master
    ''' opened.
    ''' </summary>
    Public MasterSaveRotationId As Integer                          '---saved during MasterInit

    Public SlaveModeFlag As Boolean = False                         '---set by SlaveInit
    Public SlaveComputerName As String = String.Empty               '---exists in database after RotationSlaveInit
    ''' <summary>
    ''' Lets SlaveInit reopen the local database whenever joining the shared one fails or is
    ''' cancelled.
    ''' </summary>
    Public SlaveSaveRotationPathname As String                      '---saved during SlaveInit
    Public SlaveRotationId As Integer                               '---set in slave database during SlaveInit

    Public SlaveExitProgramFlag As Boolean = False                  '---exitmode is in progress

    ''' <summary>
    ''' Path of SqrotShared.mdb inside SharedFolder; both MasterInit and SlaveInit set it before any
    ''' shared access.
    ''' </summary>
    Private SharedDatabasePathname As String = String.Empty         '---created during MasterInit

    Private Const SHARED_DATABASE_FILENAME As String = "SqrotShared.mdb"

    Public SharedFolder As String = String.Empty                    '---folder shared with slave computers

    ''' <summary>
    ''' Filled by SlaveListGet and read from index 1 to NSlave; element 0 stays unused.
    ''' </summary>
    Private SlaveList() As String                                   '---array of slave computer names
    Private NSlave As Integer = 0                                   '--number of slaves

    '----------------------------------------------------------------SLAVE INIT
    Public Sub SlaveInit()
        ' The flag is cleared after End Try, so it is reset on every exit path, including a caught
        ' exception.
        SlaveInitIpFlag = True

        Try
            If SlaveModeFlag Then
                Dim msgStr As String = "Close program to exit slave mode"
                MyMsgBox2NoReturn(msgStr, MsgBoxStyle.OkOnly, "Slave mode", MMB2.ME, 8384, 0, 0, "", "", "")
                Exit Try
            End If

            ' Saved before RotationDatabasePathname is repointed, so each failure branch below can
            ' restore the local database.
            SlaveSaveRotationPathname = RotationDatabasePathname
            Dim ok As Boolean
            Dim rsError As Boolean
            SharedFolder = BrowseForFolder2("", "Select Shared Network Folder on Master Computer", "Select folder on Master Computer" & vbCrLf & "e.g., \\MAINPC.example\Users\Public", ok)
            If Not ok Then Exit Try
            ' Only a UNC path is accepted, because the shared database must be reachable from the
            ' network.
            If Not SharedFolder.StartsWith("\\") Then
                Dim msgStr As String = "Network folder must start with \\"
                MyMsgBox2NoReturn(msgStr, MsgBoxStyle.OkOnly, "Slave mode", MMB2.ME, 8384, 0, 0, "", "", "")
                Exit Try
            End If

            SlaveComputerName = Net.Dns.GetHostName
            ' Deleting and then recreating a per-computer test file shows that this computer can
            ' write to the share before the database is switched over.
            Dim sharedFilePathname As String = FolderAndFilename(SharedFolder, SlaveComputerName & "_test.txt")
            FileDelete(sharedFilePathname, 8)
            If Not FileCanBeCreated(sharedFilePathname) Then
                Dim msgStr As String = "Unable to create file in network folder " & SharedFolder
                MyMsgBox2NoReturn(msgStr, MsgBoxStyle.Exclamation, "Slave mode", MMB2.ME, 8384, 0, 0, "", "", "")
                Exit Try
            End If

            SharedDatabasePathname = FolderAndFilename(SharedFolder, SHARED_DATABASE_FILENAME)
            ' From here on, the open database is the shared file; any early exit must restore
            ' SlaveSaveRotationPathname.
            RotationDatabasePathname = SharedDatabasePathname
            MdbDatabaseClose(RotationDatabase)
            Dim readyFlag As Boolean = True
            ' Runs once, and again only when the user picks Try Again, which sets readyFlag back
            ' to True before Continue Do.
            Do
                If Not readyFlag Then Exit Do
                readyFlag = False

                RotationDatabaseOpen(RotationDatabasePathname)

                '----find the MasterComputerName in database (set during MasterInit)

                Dim rs1 As dao.Recordset = RecordsetOpenTable(RotationDatabase, "MasterTable", rsError, 0)
                If rsError Then
                    RecordsetClose(rs1)
                    MdbDatabaseClose(RotationDatabase)
                    RotationDatabasePathname = SlaveSaveRotationPathname
                    RotationDatabaseOpen(RotationDatabasePathname)
                    Dim msgStr As String = "Open TABLE_MASTER error"
                    MyMsgBox2NoReturn(msgStr, MsgBoxStyle.Exclamation, "Slave mode", MMB2.ME, 8384, 0, 0, "", "", "")
                    Exit Try
                End If
                With rs1
                    ' RotationMasterInit writes exactly one MasterTable row and MasterTerm deletes
                    ' it, so a count other than 1 means no master is running.
                    If .RecordCount <> 1 Then       '---if not started on master computer
                        RecordsetClose(rs1)
                        ' The shared database is closed before the prompt; a retry reopens it at
                        ' the top of the loop.
                        MdbDatabaseClose(RotationDatabase)
                        Dim msgStr As String = "Rotation not yet started on master computer"
                        Dim ans1 As MsgBoxResult = MyMsgBox2(msgStr, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Slave mode", MMB2.ME, 8384, 0, 0, "", "", "Try Again")
                        If ans1 = MsgBoxResult.Ok Then
                            readyFlag = True
                            Continue Do
                        End If
                        RotationDatabasePathname = SlaveSaveRotationPathname
                        RotationDatabaseOpen(RotationDatabasePathname)
                        Exit Try
                    End If
                    .MoveFirst()
                    ' The slave takes the master's rotation id, not its own registry value.
                    SlaveRotationId = RsGet_Int32OrNegOne(rs1, "RotationId")
                    MasterComputerName = RsGet_TextOrEmpty(rs1, "MasterComputerName")
                    RecordsetClose(rs1)
                End With
            Loop

            '----------delete this slave computer from "slave" table in shared database

            Dim s As String = "DELETE FROM SlaveTable WHERE SlaveComputerName = '" & SlaveComputerName.Replace("'", "''") & "'"
            SqlExecute(RotationDatabase, s, 0)

            '-------insert this slave computer into "slave" table in shared database

            Dim rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, "SlaveTable", rsError, 0)
            If rsError Then
                RecordsetClose(rs)
                MdbDatabaseClose(RotationDatabase)
                RotationDatabasePathname = SlaveSaveRotationPathname
                RotationDatabaseOpen(RotationDatabasePathname)
                Dim msgStr As String = "Open TABLE_SLAVE error"
                MyMsgBox2NoReturn(msgStr, MsgBoxStyle.Exclamation, "Slave mode", MMB2.ME, 8384, 0, 0, "", "", "")
                Exit Try
            End If
            With rs
                .AddNew()
                RsUpdate_Text(rs, "SlaveComputerName", SlaveComputerName)
                .Update()
            End With
            RecordsetClose(rs)

            MeInterfaceChange("Slave")

            ' SlaveModeFlag is set only after registration succeeds, so the Catch below can still
            ' tell whether the local database must be restored.
            SlaveModeFlag = True
            With frmMain
                MenuCheckItem(.mnuSlaveMode, True)
            End With
            ' A computer cannot be master and slave in the same session.
            frmMain.mnuMasterMode.Enabled = False
            ' Closing and reopening the shared database leaves RotationDatabase in a fresh state
            ' after the direct SQL and recordset writes above.
            MdbDatabaseClose(RotationDatabase)
            RotationDatabaseOpen(RotationDatabasePathname)

            RotationSlaveInit()

            frmMain.OpenRotationWindow()

        Catch ex As Exception
            ExceptionMessage(ex, "")
            ' Restores the local database only if the exception happened after the switch to the
            ' shared file and before slave mode was reached.
            If Not SlaveModeFlag AndAlso RotationDatabasePathname = SharedDatabasePathname Then
                MdbDatabaseClose(RotationDatabase)
                RotationDatabasePathname = SlaveSaveRotationPathname
                RotationDatabaseOpen(RotationDatabasePathname)
            End If
        End Try

        SlaveInitIpFlag = False
    End Sub

    '----------------------------------------------------------------MASTER INIT
    Public Sub MasterInit()
        MasterinitIpFlag = True
        Try
            ' Leaving master mode is handled by closing the program, where MasterTerm runs.
            If MasterModeFlag Then
                Dim msgStr As String = "Close program to exit master mode"
                MyMsgBox2NoReturn(msgStr, MsgBoxStyle.OkOnly, "Master - Open Rotation", MMB2.ME, 0, 0, 0, "", "", "")
                GoTo Finally1
            End If

            ' The rotation to share is the one stored in the registry; a value of 0 or below means
            ' none is selected.
            Dim masterRotationId As Integer = RegistryReadInt32("DynamicRotationId", -1)
            If masterRotationId <= 0 Then
                Dim msgStr As String = "Please select a rotation"
                MyMsgBox2NoReturn(msgStr, MsgBoxStyle.OkOnly, "Master - Open Rotation", MMB2.ME, 0, 0, 0, "", "", "")
                GoTo Finally1
            End If
            Dim masterRotationDescription As String = RotationDescriptionFromRotationId(masterRotationId, 1)

            Dim msg As String = "Open this rotation?" & vbCrLf & vbCrLf
            ' RotationDatabasePathname still names the local database here, so the prompt shows
            ' the file that will be copied.
            msg += Space(4) & RotationDatabasePathname & vbCrLf
            msg += Space(4) & masterRotationDescription
            Dim ans As MsgBoxResult = MyMsgBox2Owner(frmMain, msg, MsgBoxStyle.OkCancel, "Master - Open Rotation", MMB2.ME, 8202, 0, 0, "", "", "")
            If ans <> MsgBoxResult.Ok Then GoTo Finally1

            MasterComputerName = Net.Dns.GetHostName
            ' The share is always the master's own Users\Public folder, which a slave then picks
            ' in SlaveInit's folder dialog.
            SharedFolder = "\\" & MasterComputerName & "\Users\Public"
            If Not ExistFolder(SharedFolder) Then
                msg = "Network shared folder not found" & vbCrLf & vbCrLf & SharedFolder & vbCrLf & vbCrLf & "Create this folder?"
                ans = MyMsgBox2Owner(frmMain, msg, MsgBoxStyle.OkCancel, "Master - Open Rotation", MMB2.ME, 8202, 0, 0, "", "", "")
                If ans <> MsgBoxResult.Ok Then GoTo Finally1
                FolderCreate(SharedFolder)
                If Not ExistFolder(SharedFolder) Then
                    msg = "Unable to create network shared folder" & vbCrLf & vbCrLf & SharedFolder
                    MyMsgBox2NoReturn(msg, MsgBoxStyle.Exclamation, "Master - Open Rotation", MMB2.ME, 8384, 0, 0, "", "", "")
                    GoTo Finally1
                End If
            End If
            SharedDatabasePathname = FolderAndFilename(SharedFolder, SHARED_DATABASE_FILENAME)

            ' Same retry pattern as in SlaveInit: the loop repeats only after Try Again, for
            ' example while slaves still hold the old shared file open.
            Dim readyFlag As Boolean = True
            Do
                If Not readyFlag Then Exit Do
                readyFlag = False
                If ExistFile(SharedDatabasePathname) Then
                    FileDelete(SharedDatabasePathname, 0)
                    If ExistFile(SharedDatabasePathname) Then
                        msg = "Unable to delete network file" & vbCrLf & vbCrLf & SharedDatabasePathname & vbCrLf & vbCrLf & "Close the rotation program on all slave computers, then try again."
                        ans = MyMsgBox2Owner(frmMain, msg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Master - Open Rotation", MMB2.ME, 8384, 0, 0, "", "", "Try Again")
                        If ans = MsgBoxResult.Ok Then
                            readyFlag = True
                            Continue Do
                        End If
                        GoTo Finally1
                    End If
                End If
            Loop

            ' The shared database starts as a full copy of the local one, so both sides begin from
            ' the same data.
            FileCopy(RotationDatabasePathname, SharedDatabasePathname)
            ' If the copy did not appear, the method stops before any mode flag or path has
            ' changed.
            If Not ExistFile(SharedDatabasePathname) Then GoTo Finally1

            MeInterfaceChange("Master")

            ' Saved before the repoint below; MasterTerm depends on this order to copy the data
            ' back.
            MasterSaveRotationPathname = RotationDatabasePathname
            MasterSaveRotationId = masterRotationId
            RotationDatabasePathname = SharedDatabasePathname

            MasterModeFlag = True
            With frmMain
                MenuCheckItem(.mnuMasterMode, True)
            End With
            frmMain.mnuSlaveMode.Enabled = False
            MdbDatabaseClose(RotationDatabase)
            RotationDatabaseOpen(RotationDatabasePathname)

            ' Runs against the freshly reopened shared database, so MasterTable then holds this
            ' computer's single row.
            RotationMasterInit()

            frmMain.OpenRotationWindow()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

' Every GoTo above lands here, as does the normal path, so the in-progress flag is always cleared.
Finally1:
        MasterinitIpFlag = False
    End Sub

    '--------------------------------------------------------------MASTER TERM
    Public Sub MasterTerm()
        Try
            ' Queues an ExitProgram message for every listed slave before the master row
            ' disappears.
            MasterDataChanged(-1, enumMS.ExitProgram, "")

            Dim s As String = "DELETE FROM MasterTable"
            ' With MasterTable empty, a slave that later runs SlaveInit reports that the rotation
            ' has not started.
            SqlExecute(RotationDatabase, s, 0)
            RotationDatabaseClose()

            RotationDatabasePathname = MasterSaveRotationPathname
            ' The shared file, with this session's changes, replaces the local database at the
            ' saved path, which is then reopened.
            FileCopyX(SharedDatabasePathname, RotationDatabasePathname, False, 16)
            RotationDatabaseOpen("")

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '---------------------------------------------------------------SLAVE TERM
    Public Sub SlaveTerm()
        Try
            ' When SlaveLostCount is above zero the slave writes nothing to the shared database.
            If SlaveLostCount > 0 Then Exit Sub

            Dim s As String = "DELETE FROM SlaveTable WHERE SlaveComputerName = '" & SlaveComputerName.Replace("'", "''") & "'"
            SqlExecute(RotationDatabase, s, 0)

            ' Messages still waiting for this slave are discarded along with its registration.
            s = "DELETE FROM SharedTable WHERE ToComputerName = '" & SlaveComputerName.Replace("'", "''") & "'"
            SqlExecute(RotationDatabase, s, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '------------------------------------------------------------ROTATION MASTER INIT
    Private Sub RotationMasterInit()
        Try
            ' Clears messages, slaves and master left over from a previous session in the copied
            ' database.
            Dim s As String = "DELETE FROM SharedTable"
            SqlExecute(RotationDatabase, s, 0)

            s = "DELETE FROM SlaveTable"
            SqlExecute(RotationDatabase, s, 0)

            s = "DELETE FROM MasterTable"
            SqlExecute(RotationDatabase, s, 0)

            Dim OpenErrorFlag As Boolean
            ' If the table cannot be opened, no master row is written and slaves will keep seeing
            ' "Rotation not yet started".
            Dim rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, "MasterTable", OpenErrorFlag, 0)
            If Not OpenErrorFlag Then
                With rs
                    .AddNew()
                    MasterComputerName = Net.Dns.GetHostName
                    RsUpdate_Text(rs, "MasterComputerName", MasterComputerName)
                    RsUpdate_Int32(rs, "RotationId", MasterSaveRotationId)
                    .Update()
                End With
                RecordsetClose(rs)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '---------------------------------------------------------------ROTATION SLAVE INIT
    Private Sub RotationSlaveInit()
    End Sub

    '--------------------------------------------------------------ME INTERFACE CHANGE
    Private Sub MeInterfaceChange(ByVal TypeStr As String)
        Try
            With frmMain
                ' y1 is the running top edge: each control is placed at y1, then y1 grows by its
                ' height plus a gap. A 20-pixel label puts the path label at 24, and the button 24
                ' pixels below that label.
                Dim y1 As Integer = 0
                Dim X As Integer = frmMain.panelButton.Width

                ' The database and rotation choices are hidden so the user cannot switch databases
                ' while the shared file is in use.
                .GroupBoxDatabaseAndRotation.Visible = False
                .mnuDatabase.Visible = False
                .mnuRotation.Visible = False
                .mnuDashY.Visible = False

                With .lblMasterSlave
                    .Text = TypeStr & " Computer"
                    .Top = y1
                    LabelCenterX(frmMain.lblMasterSlave, X)
                    .Visible = True
                    y1 += .Height + 4
                End With

                With .lblSharedDatabase
                    .Text = SharedDatabasePathname
                    .Top = y1
                    LabelCenterX(frmMain.lblSharedDatabase, X)
                    .Visible = True
                    y1 += .Height + 24
                End With

                .cmdRotationWindow.Top = y1
                ButtonCenterX(.cmdRotationWindow, X)
                .cmdRotationWindow.Visible = True

                .Refresh()
                ' Repaints the panel at once, before the rotation window opens.
                DoEvents()
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '-------------------------------------------------------------------SLAVE DATA CHANGED
    Public Sub SlaveDataChanged(ByVal ParameterInt As Integer, ByVal ActionInd As enumMS, Optional ByVal ParameterText As String = "")
        Try
            '----allows insert into shared database to not use recordset in shared database which is very slow

            If SlaveLostCount > 0 Then Exit Sub
            ' One message goes from this slave to the master.
            Dim s As String = "INSERT INTO SharedTable (FromComputerName, ToComputerName, ParameterInt, ParameterText, ActionInd) VALUES (" &
                AddSurroundingQuotes(SlaveComputerName) & ", " &
                AddSurroundingQuotes(MasterComputerName) & "," &
                CStr(ParameterInt) & "," &
                AddSurroundingQuotes(ParameterText) & "," &
                CStr(ActionInd) & ")"
            SqlExecute(RotationDatabase, s, 0)

            SlaveListGet()
            ' The same message is then addressed from the master's name to each other slave and
            ' skips this one; with slaves A, B and C, a call on A writes A to master, master to B
            ' and master to C.
            For X As Integer = 1 To NSlave
                If SlaveList(X) <> SlaveComputerName Then
                    s = "INSERT INTO SharedTable (FromComputerName, ToComputerName, ParameterInt, ParameterText, ActionInd) VALUES (" &
                        AddSurroundingQuotes(MasterComputerName) & ", " &
                        AddSurroundingQuotes(SlaveList(X)) & "," &
                        CStr(ParameterInt) & "," &
                        AddSurroundingQuotes(ParameterText) & "," &
                        CStr(ActionInd) & ")"

                    SqlExecute(RotationDatabase, s, 0)
                End If
            Next

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '--------------------------------------------------------------------MASTER DATA CHANGED
    Public Sub MasterDataChanged(ByVal ParameterInt As Integer, ByVal ActionInd As enumMS, Optional ByVal ParameterText As String = "")
        Try
            SlaveListGet()
            ' Writes one SharedTable row per listed slave; with no slaves, nothing is written.
            For X As Integer = 1 To NSlave
                Dim s As String = "INSERT INTO SharedTable (FromComputerName, ToComputerName, ParameterInt, ParameterText, ActionInd) VALUES (" &
                    AddSurroundingQuotes(MasterComputerName) & ", " &
                    AddSurroundingQuotes(SlaveList(X)) & "," &
                    CStr(ParameterInt) & "," &
                    AddSurroundingQuotes(ParameterText) & "," &
                    CStr(ActionInd) & ")"

                SqlExecute(RotationDatabase, s, 0)
            Next

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '--------------------------------------------------------SLAVE LIST GET
    '----creates array SlaveList
    Private Sub SlaveListGet()
        Try
            ' Reset first, so callers loop zero times if the table cannot be opened.
            NSlave = 0

            Dim OpenErrorFlag As Boolean
            Dim rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, "SlaveTable", OpenErrorFlag, 0)
            If OpenErrorFlag Then Exit Sub

            With rs
                NSlave = .RecordCount
                ' Sized NSlave so that indexes 1 to NSlave hold names; with 2 rows the array is 0
                ' to 2 and slots 1 and 2 are filled.
                ReDim SlaveList(NSlave)

                Dim N As Integer = 0
                If NSlave > 0 Then
                    .MoveFirst()
                    Do Until .EOF
                        N += 1
                        SlaveList(N) = RsGet_TextOrEmpty(rs, "SlaveComputerName")

                        .MoveNext()
                    Loop
                End If
            End With
            RecordsetClose(rs)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Action codes written into SharedTable's ActionInd column, grouped in tens by area;
    ''' ExitProgram is sent by MasterTerm.
    ''' </summary>
    Public Enum enumMS As Integer
        StatusChanged = 1

        TipDisplayOpen = 10
        TipDisplayClose = 11
        TipDisplayNext = 12
        TipUndo = 13

        OpenTipOpen = 20
        OpenTipClose = 21

        DancerAdd = 30
        DancerRemove = 31

        PreferencesChanged = 40

        ExitProgram = 100
    End Enum

End Module
End Namespace
