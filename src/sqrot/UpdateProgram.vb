Imports System.IO
Imports System.Net

Namespace sqrot
''' <summary>
''' Program upgrade from the download site: its page sqrot_version.php gives the version of the
''' program it offers, csds2/&lt;assembly&gt;.exe is that program. The program replaced stays in the
''' program folder as "&lt;assembly&gt; &lt;version&gt;.exe", which PreviousVersionRout offers to run.
''' </summary>
Module UpdateProgram

    Private Const DOWNLOAD_URL As String = "https://www.downloads.example/csds2/"
    Private Const VERSION_PAGE As String = "sqrot_version.php"
    Private Const CAPTION As String = "SQROT - Upgrade Program"

    ''' <summary>
    ''' The version the site offers, as read by the last check; Nothing before a check or when the
    ''' site's reply was no version.
    ''' </summary>
    Private WebVersion As Version = Nothing

    Private Function NewerOnWeb(ByVal Reply As String) As Boolean
        Version.TryParse(Reply.Trim, WebVersion)
        Return WebVersion IsNot Nothing AndAlso WebVersion > My.Application.Info.Version
    End Function

    ''' <summary>
    ''' UpdateAvailableFlag is True when the site offers a newer version than this program;
    ''' otherwise the user is told that there is none (or, by GetUrlContentsText, why the site
    ''' could not be asked).
    ''' </summary>
    Public Sub CheckForExeUpdate(ByRef UpdateAvailableFlag As Boolean)
        UpdateAvailableFlag = False
        Try
            If Not GotInternetConnection("Upgrade Program", True) Then Exit Sub
            Dim ErrorFlag As Boolean
            Dim Reply As String = GetUrlContentsText(DOWNLOAD_URL & VERSION_PAGE, ErrorFlag, 0, 20)
            If ErrorFlag Then Exit Sub
            UpdateAvailableFlag = NewerOnWeb(Reply)
            If Not UpdateAvailableFlag Then
                MyMsgBox2NoReturn("There is no newer version of SQROT on the web." & vbCrLf & vbCrLf & "This version: " & My.Application.Info.Version.ToString &
                                  If(WebVersion Is Nothing, "", vbCrLf & "Version on the web: " & WebVersion.ToString), MsgBoxStyle.Information, CAPTION, MMB2.DOWNLOAD_FROM_WEB)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the version found by the last check, puts it in place of this program and restarts
    ''' SQROT with it. SilentFlag False asks the user first.
    ''' </summary>
    Public Sub UpdateExe(ByVal Owner As Form, ByVal SilentFlag As Boolean)
        Try
            If WebVersion Is Nothing Then Exit Sub
            If Not SilentFlag Then
                If MyMsgBox2Owner(Owner, "SQROT " & WebVersion.ToString & " is available (this is " & My.Application.Info.Version.ToString & ")." & vbCrLf & vbCrLf &
                                  "Download it now? SQROT then restarts with it.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, CAPTION, MMB2.DOWNLOAD_FROM_WEB) <> MsgBoxResult.Yes Then Exit Sub
            End If

            Dim ExeName As String = GetAssemblyName() & ".exe"
            Dim ExePathname As String = FolderAndFilename(AppExeFolder(), ExeName)
            Dim NewPathname As String = ExePathname & ".new"
            Dim Download As New clsWebDownloadWithProgressBar
            Download.Caption = CAPTION
            Download.StartDownload(DOWNLOAD_URL & ExeName, NewPathname, 1)
            If Not Download.WaitForCompletion Then Exit Sub

            ' A running program file can be renamed (not overwritten), so this one moves aside.
            Dim OldPathname As String = FolderAndFilename(AppExeFolder(), GetAssemblyName() & " " & My.Application.Info.Version.ToString & ".exe")
            FileDelete(OldPathname, 0)
            File.Move(ExePathname, OldPathname)
            File.Move(NewPathname, ExePathname)

            MyMsgBox2OwnerNoReturn(Owner, "SQROT " & WebVersion.ToString & " is installed; SQROT now restarts." & vbCrLf & vbCrLf &
                                   "The previous version stays in " & OldPathname, MsgBoxStyle.Information, CAPTION, MMB2.DOWNLOAD_FROM_WEB)
            PromptForExitProgramFlag = False
            CloseAllOpenWindowsX.CloseAllFormsExcept(Nothing, 2)
            ShellRoutX.ShellProgram(ExePathname, "", 0)
            Application.Exit()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' At start: asks the site for its version without waiting and, when it is newer, offers the
    ''' upgrade. Nothing is shown when the site cannot be reached. The preference CheckForUpdates
    ''' (SQROTX.CheckForUpdatesIndicator) set to 0 turns the check off.
    ''' </summary>
    Public Sub BackgroundCheckForExeUpdate()
        Try
            If CheckForUpdatesIndicator = 0 Then Exit Sub
            Dim Client As New WebClient
            ' The reply is handled on this (the window's) thread, through its synchronization context.
            AddHandler Client.DownloadStringCompleted, AddressOf BackgroundCheckCompleted
            Client.DownloadStringAsync(New Uri(WebHostMap(DOWNLOAD_URL & VERSION_PAGE)))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub BackgroundCheckCompleted(ByVal sender As Object, ByVal e As DownloadStringCompletedEventArgs)
        Try
            CType(sender, WebClient).Dispose()
            If e.Cancelled OrElse e.Error IsNot Nothing Then Exit Sub
            If NewerOnWeb(e.Result) Then UpdateExe(frmMain, False)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
