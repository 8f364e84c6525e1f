Imports sqrot.DownloadIfRequiredX
Namespace sqrot
Module DownloadIfRequiredX
    Public Enum EnumDlir
        SUCCESS_FILE_ALREADY_EXISTS = 1
        SUCCESS_DOWNLOAD_COMPLETE = 2
        ERROR_NOT_SPECIFIED = -1
        ERROR_ABORT_PROGRAM = -2
        ERROR_APP_FOLDER_CHANGED_RESTART_REQUIRED = -3
        ERROR_CANCELLED_BY_USER = -4
        ERROR_INTERNET_CONNECTION_NOT_AVAILABLE = -5
    End Enum

    ''' <summary>
    ''' Makes sure DestinationPathname exists by prompting until the user downloads it, changes the
    ''' data folder, or gives up. The outcome is reported only through SuccessIndicator.
    ''' </summary>
    Public Sub DownloadIfRequired(ByVal ProseName As String, ByVal FirstPromptLine As String, _
 ByVal DestinationPathname As String, ByVal FilenameToDownload As String, ByRef SuccessIndicator As EnumDlir, ByVal OptionMask As Short)

        ' Options:
        '   &H1 = Abort on error (no cancel option provided on msgbox)
        '   &H2 = Optional, if file cannot be downloaded act as though user had cancelled (do not abort)
        '   &h8 = Do not offer option to change template folders (app data folder)
        '   &h10 = Offer option to download file from web site
        '        = When downloaded from zip file. (logic will not work.) Since zip file is not software
        '        ' engine version dependent, redownload not required
        '   &h20 = If successful, do not inhibit normal processing of QR*.csd
        '   Also see FiberRoutX:FiberDecodeFromFile() 5/14/2015 (PublishClass list files)
        '       (it has its own &h1 logic)

        Const MSG_TITLE As String = "SQROT Initialization Error"

        Dim Instance As Boolean
        Dim NotFound As Boolean
        Dim CancelOrder As Integer
        Dim MsgBoxPrompt As String
        Dim ButtonChoice(3) As String
        Dim ButtonNumber As Integer
        Dim RetVal As Boolean
        Dim AppDataFolderChanged As Boolean

        SuccessIndicator = EnumDlir.ERROR_NOT_SPECIFIED

        Try
            ' With &H2 set, no dialog is shown. The download starts at once and the loop makes a
            ' single pass.
            NotFound = (OptionMask And &H2) <> 0
            ' When OptionMask & &H2, did not find file in zip file and downloaded version excluded from zip file
            If (VdcMisc.ExistFile(DestinationPathname)) Then
                ' or file was found neither in zip file or in file system and user selected cancel
                SuccessIndicator = EnumDlir.SUCCESS_FILE_ALREADY_EXISTS
                GoTo OuttaHere
            End If

            ' CancelOrder is both the number of buttons and the slot of the cancel/abort button.
            ' With &H8 set, that button takes slot 2 in place of the folder change.
            If (OptionMask And &H8) = 0 Then
                CancelOrder = 3
            Else
                CancelOrder = 2
            End If
            ' Cancel/abort is the preselected choice.
            ButtonNumber = CancelOrder

            If (FirstPromptLine.Length > 0) Then
                MsgBoxPrompt = FirstPromptLine
            Else
                MsgBoxPrompt = ProseName & " not found" & vbCrLf & "(" & FilenameToDownload & ")"
            End If
            MsgBoxPrompt &= vbCrLf & vbCrLf & "Select option below"

            If (OptionMask And &H10) <> 0 Then
                ' Offer option to download file from web site
                ButtonChoice(1) = "Download file from www.downloads.example"
            Else
                ButtonChoice(1) = "Download from www.downloads.example"
            End If
            ButtonChoice(2) = "Change application data folder"

            If (OptionMask And &H1) <> 0 Then
                ButtonChoice(CancelOrder) = "Abort program"
            Else
                ButtonChoice(CancelOrder) = "Cancel"
            End If

            Instance = True
            Do While (Instance)
                Instance = False
                If (NotFound) Then
                    ButtonNumber = 1    ' Invoke download as though user had clicked download software
                Else
                    ' The chosen button is read back from ButtonNumber below.
                    ButtonBox(Nothing, MSG_TITLE, MsgBoxPrompt, CancelOrder, ButtonChoice, ButtonNumber, MyMsgBox2X.MMB2.ME, 576, 0)
                End If
                Select Case ButtonNumber
                    Case 1      ' Download file from web site
                        ' Return true if file did not exist and user selected a. Cancel or b. Download file
                        ' Return false if user selected a. file already existed or b. Download file successfully downloaded

                        If (False = WebMiscRout.GotInternetConnection("DownloadIfRequired", True)) Then
                            ' Even if wait is specified, OK etc is implied
                            SuccessIndicator = EnumDlir.ERROR_INTERNET_CONNECTION_NOT_AVAILABLE
                            GoTo OuttaHere
                        End If
                        Dim X As clsWebDownloadWithProgressBar = New clsWebDownloadWithProgressBar
                        With X
                            .Caption = "SQROT - Download File"
                            .StartDownload("https://www.downloads.example/csds2/" & FilenameToDownload, DestinationPathname, 1)
                            RetVal = .WaitForCompletion
                        End With
                        X = Nothing
                        ' A failed download shows the dialog again. Under &H2 the loop ends
                        ' instead and leaves the indicator unset.
                        If (Not RetVal) Then Instance = True
                        If (Not Instance) Then
                            ' &H20 suppresses the success message. Under &H2 the message is never
                            ' shown.
                            If (OptionMask And &H20) = 0 Then
                                ' If successful, do not inhibit normal processing of QR*.csd
                                If (Not NotFound) Then
                                    MsgBoxPrompt = "File '" & FilenameToDownload & "' successfully downloaded"
                                    MyMsgBox2NoReturn(MsgBoxPrompt, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 1, 0, 0, "", "", "")
                                End If
                            End If
                            SuccessIndicator = EnumDlir.SUCCESS_DOWNLOAD_COMPLETE
                        End If
                    Case 2      ' Change application data folder
                        ' When the folder change is not offered, slot 2 is the cancel/abort button.
                        If (CancelOrder = 2) Then
                            SuccessIndicator = If((OptionMask And &H1) <> 0, EnumDlir.ERROR_ABORT_PROGRAM, EnumDlir.ERROR_CANCELLED_BY_USER)
                            GoTo OuttaHere
                        End If
                        Call GetAppDataFolder(frmMain, "SQROT", "", AppDataFolderChanged, 1)
                        If (AppDataFolderChanged) Then
                            MsgBoxPrompt = "Program will now exit." & vbCrLf & vbCrLf & _
                                    "Please restart program now that application data folder has changed."
                            MyMsgBox2NoReturn(MsgBoxPrompt, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                            SuccessIndicator = EnumDlir.ERROR_APP_FOLDER_CHANGED_RESTART_REQUIRED
                        Else
                            ' If the folder is left unchanged, the dialog is shown again.
                            Instance = True
                        End If
                    Case Else   ' Abort or Cancel
                        If (OptionMask And &H1) Then
                            SuccessIndicator = EnumDlir.ERROR_ABORT_PROGRAM
                        Else
                            SuccessIndicator = EnumDlir.ERROR_CANCELLED_BY_USER
                        End If
                End Select
                ' &H2 allows one pass only, whatever the result.
                If (NotFound) Then Instance = False
            Loop
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
            ' Without &H1, an error leaves the indicator as it was, normally not specified, so the
            ' file is deleted below.
            If (OptionMask And &H1) Then
                ' Abort program
                SuccessIndicator = EnumDlir.ERROR_ABORT_PROGRAM
            End If
        End Try
OuttaHere:
        ' Cancelled, aborted and unspecified outcomes delete whatever is at DestinationPathname.
        ' An existing file, a finished download, a missing connection and a folder change leave it
        ' in place.
        Select Case SuccessIndicator
            Case EnumDlir.ERROR_CANCELLED_BY_USER, EnumDlir.ERROR_ABORT_PROGRAM, _
               EnumDlir.ERROR_NOT_SPECIFIED
                Call FileDelete(DestinationPathname, 0)
        End Select
    End Sub

End Module
End Namespace
