' Works out a usable folder for the program's data files and stores it in the shared AppDataFolder
' field. It reads the saved path from the registry, or builds a default of the form
' "<drive>:\<Programname>Data" from the executable's drive. It then checks the path and keeps
' showing frmAppFolder until a path passes every check or the user cancels. Each path chosen in
' the dialog is written back to the registry before it is checked again. On success the stored
' path always ends in a backslash.
Namespace sqrot
Module AppDataFolderX
    Public Const REG_APP_DATA_FOLDER As String = "AppDataFolder"
    Public AppDataFolder As String = ""

    '=================================================================================
    'Set AppDataFolder. If the current app-data-folder is not usable the user is asked
    '   for a folder. SuccessFlag is False if the user clicks Cancel.
    'Also, save the new folder-path into the registry, the next time the prog is run.
    '=================================================================================
    Public Sub GetAppDataFolder(ByVal ParentForm As Form, ByVal ProgramName As String, ByVal AdditionalHeader As String, ByRef SuccessFlag As Boolean, ByVal OptionMask As Int16)
        'OptionMask  0x01 0001 = Always show the folder dialog.

        SuccessFlag = False 'Assume unsuccessful

        Try
            Dim DriveString, InitialPresetParentFolder As String
            Dim BadFlag As Boolean
            Dim IgnoreBadSuppress As Boolean
            Dim F As frmAppFolder
            Dim CancelFlag As Boolean
            Dim i As Integer

            ' Bit 0x01 forces the dialog on the first pass only, because the flag is cleared as
            ' soon as it is used below.
            IgnoreBadSuppress = (OptionMask And &H1I) <> 0

            'Set AppDataFolder$ for initial display.
            InitialPresetParentFolder = My.Application.Info.DirectoryPath
            ' Example: DirectoryPath "C:\Apps\Bin" with ProgramName "sqROT" gives the preset
            ' "C:\SqrotData". With no colon in the path, the preset stays the executable's own
            ' directory.
            i = InStr(InitialPresetParentFolder, ":")
            If i > 0 Then
                DriveString = Mid(InitialPresetParentFolder, 1, i - 1)
                InitialPresetParentFolder = DriveString + ":\" + ProgramName.Substring(0, 1).ToUpper() + ProgramName.Substring(1).ToLower() + "Data"
            End If
            'Get existing or preset value from registry.
            AppDataFolder = RegistryX.RegistryReadString(REG_APP_DATA_FOLDER, InitialPresetParentFolder)

            BadFlag = True
Again:
            ' BadFlag is reset on every pass, so a path picked in the dialog is judged by the same
            ' checks as the registry value.
            BadFlag = False
            If IgnoreBadSuppress Then
                IgnoreBadSuppress = False
                BadFlag = True
            ElseIf AppDataFolder.Length <= 0 Then
                BadFlag = True
            ElseIf InStr(AppDataFolder, "\debug", CompareMethod.Text) > 0 Then
                BadFlag = True
                MsgBox("Folder can not be under \debug")
                AppDataFolder = ""
            ElseIf AppDataFolder.ToUpper() = VdcMisc.AppExeFolder().ToUpper() Then
                BadFlag = True
                MsgBox("Folder should not be the same folder that contains the executable")
                AppDataFolder = ""
            Else
                ' Paths longer than 50 characters are rejected but kept, so the user can edit them
                ' in the dialog.
                If AppDataFolder.Length > 50 Then
                    BadFlag = True
                    MsgBox("Application data folder name must be fewer than 50 characters" + Constants.vbCrLf + Constants.vbCrLf + AppDataFolder)
                ElseIf Not (ExistFolder(AppDataFolder)) Then
                    BadFlag = True
                    ' No message is shown for a missing preset folder, because pressing OK in the
                    ' dialog creates the default folder.
                    If AppDataFolder <> InitialPresetParentFolder Then
                        MsgBox("Application data folder not found" + Constants.vbCrLf + Constants.vbCrLf + AppDataFolder)
                    End If
                ElseIf FileRoutX.FolderIsReadonly(AppDataFolder) Then
                    '# pre-existing data folder is readonly (perhaps on a CD)
                    BadFlag = True
                    MsgBox("Application data folder is readonly" + Constants.vbCrLf + Constants.vbCrLf + AppDataFolder)
                End If
            End If
            ' On OK the new path is saved to the registry at once and then checked again through
            ' Again. On Cancel the sub exits with SuccessFlag False and AppDataFolder holding
            ' whatever the dialog returned.
            If BadFlag Then
                ApplicationSetFocus("")
                F = New frmAppFolder
                With F
                    .ProgramName = ProgramName
                    .FolderPathname = AppDataFolder
                    .DefaultFolder = InitialPresetParentFolder
                    .AdditionalHeader = AdditionalHeader
                    .ShowDialog(ParentForm)
                    AppDataFolder = .FolderPathname
                    CancelFlag = .CancelFlag
                End With
                F = Nothing
                If CancelFlag Then
                    SuccessFlag = False
                    Exit Sub 'mandatory
                Else
                    RegistryWriteString(REG_APP_DATA_FOLDER, AppDataFolder)
                End If
            End If
            If BadFlag Then GoTo Again
            ' The trailing backslash lets callers append file names directly.
            If AppDataFolder.EndsWith("\") = False Then AppDataFolder = AppDataFolder + "\"
            SuccessFlag = True


        Catch ex As Exception
            ' After an exception, SuccessFlag keeps the False value set at the start.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
