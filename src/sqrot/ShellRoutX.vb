Imports System.IO
Namespace sqrot
''' <summary>
''' Hands documents, folders, web and mail addresses to the desktop: xdg-open on Linux, the
''' Windows shell elsewhere. Failures are reported through ExceptionMessage.
''' </summary>
Module ShellRoutX

    ''' <summary>
    ''' Opens Target with the program the desktop associates with it. On Linux a path (no ":" in it)
    ''' gets "/" for "\", since xdg-open does not read Windows separators.
    ''' </summary>
    Private Sub ShellStart(ByVal Target As String)
        Try
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                If Not Target.Contains(":") Then Target = Target.Replace("\"c, "/"c)
                Process.Start(New ProcessStartInfo("xdg-open", """" & Target & """") With {.UseShellExecute = False})
            Else
                Process.Start(Target)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub ShellOpenUrl(ByVal Url As String)
        ShellStart(Url)
    End Sub

    ''' <summary>
    ''' Opens a document or web address with its associated program. Verb (LaunchFileViewer passes
    ''' 0, 65 or 128) does not change the program chosen.
    ''' </summary>
    Public Sub ShellDocument(ByVal PathnameOrUrl As String, ByVal Verb As Integer)
        ShellStart(PathnameOrUrl)
    End Sub

    ''' <summary>
    ''' Opens the desktop's file manager on the folder. No OptionMask bit is in use.
    ''' </summary>
    Public Sub ShellOpenFolderWithExplorer(ByVal FolderPathname As String, ByVal OptionMask As Integer)
        ShellStart(FolderPathname)
    End Sub

    ''' <summary>
    ''' The desktop has no common "open with" chooser, so the file opens with its associated program.
    ''' </summary>
    Public Sub ShellOpenWith(ByVal Pathname As String)
        ShellStart(Pathname)
    End Sub

    ''' <summary>
    ''' A new mail to Address in the mail program; an empty Subject leaves the subject blank.
    ''' </summary>
    Public Sub ShellOpenEmail(ByVal Address As String, ByVal Subject As String)
        If String.IsNullOrEmpty(Subject) Then ShellStart("mailto:" & Address) Else ShellStart("mailto:" & Address & "?subject=" & Uri.EscapeDataString(Subject))
    End Sub

    ''' <summary>
    ''' Dials through the desktop's tel: handler; blanks are dropped from the number.
    ''' </summary>
    Public Sub ShellCallPhoneNumber(ByVal PhoneNumber As String)
        ShellStart("tel:" & PhoneNumber.Replace(" ", ""))
    End Sub

    ''' <summary>
    ''' Starts a program (Mono runs a .NET exe itself). No OptionMask bit is in use.
    ''' </summary>
    Public Sub ShellProgram(ByVal ExePathname As String, ByVal Arguments As String, ByVal OptionMask As Integer)
        Try
            Process.Start(ExePathname, Arguments)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows TextData in the desktop's text editor, through a new file in the temp folder.
    ''' </summary>
    Public Sub OpenWithNotepad(ByVal TextData As String)
        Dim Pathname As String = FolderAndFilename(Path.GetTempPath(), GetAssemblyName() & " " & Now.ToString("yyyyMMdd HHmmss fff") & ".txt")
        Dim ErrorFlag As Boolean
        FileContentsWriteString(Pathname, TextData, ErrorFlag)
        If Not ErrorFlag Then ShellStart(Pathname)
    End Sub

End Module
End Namespace
