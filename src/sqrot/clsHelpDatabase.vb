Imports System.IO

Namespace sqrot
''' <summary>
''' The help database (sqrot_help.mdb, table HelpDb): opened once at start, its topics shown in one
''' modeless frmHelpDatabaseView. Only rows whose ProgramId is the one given to DatabaseOpen are
''' shown. When the file could not be opened, ShowUniqueId says so and nothing else happens.
''' </summary>
Friend Class clsHelpDatabase

    Public FormCaption As String = "Help"
    ''' <summary>
    ''' True shows the viewer's administrator menus (editing, images, upload).
    ''' </summary>
    Public AllowEdits As Boolean = False
    Public ProgramId As Integer
    Public Pathname As String = ""
    Private Dbs As dao.Database
    Private Frm As frmHelpDatabaseView

    ''' <summary>
    ''' OptionMask bit 1 reports a missing or unreadable file.
    ''' </summary>
    Public Sub DatabaseOpen(ByVal PassedProgramId As Integer, ByVal PassedPathname As String, ByVal OptionMask As Integer)
        Try
            DatabaseClose()
            ProgramId = PassedProgramId
            Pathname = PassedPathname
            If Not ExistFile(Pathname) Then
                If (OptionMask And 1) <> 0 Then MyMsgBoxExclamation("Help database not found" & vbCrLf & vbCrLf & Pathname)
                Exit Sub
            End If
            Dbs = New dao.DBEngine().OpenDatabase(Pathname, False, False)
        Catch ex As Exception
            Dbs = Nothing
            If (OptionMask And 1) <> 0 Then ExceptionMessage(ex, "Help database = " & Pathname)
        End Try
    End Sub

    Public Sub DatabaseClose()
        Try
            If FormIsOpen() Then Frm.Close()
            Frm = Nothing
            If Dbs IsNot Nothing Then Dbs.Close()
            Dbs = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Function FormIsOpen() As Boolean
        Return Frm IsNot Nothing AndAlso Not Frm.IsDisposed
    End Function

    ''' <summary>
    ''' Shows the topic UniqueId; -1 shows the topic viewed last. An open viewer moves to the topic.
    ''' No OptionMask bit is in use.
    ''' </summary>
    Public Sub ShowUniqueId(ByVal UniqueId As Integer, ByVal OptionMask As Integer)
        Try
            If Dbs Is Nothing Then
                MyMsgBoxExclamation("The help database is not available." & vbCrLf & vbCrLf & Pathname & vbCrLf & vbCrLf &
                                    "Main window: File - Update help database from web")
                Exit Sub
            End If
            If FormIsOpen() Then
                If UniqueId >= 0 Then Frm.ShowItem(UniqueId)
                If Frm.WindowState = FormWindowState.Minimized Then Frm.WindowState = FormWindowState.Normal
                Frm.Activate()
                Exit Sub
            End If
            Frm = New frmHelpDatabaseView
            With Frm
                .dbs = Dbs
                .InitialUniqueId = UniqueId
                .AllowEditFlag = AllowEdits
                .Text = FormCaption
                .Show()
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "UniqueId = " & UniqueId)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the help database by the one on the web site; an open viewer shows the new one.
    ''' </summary>
    Public Sub AutoUpdateFromWeb(ByVal Owner As Form)
        Dim TempPathname As String = Pathname & ".download"
        Try
            If Not WebMiscRout.GotInternetConnection("Help database update", True) Then Exit Sub
            FileDelete(TempPathname, 0)
            Dim SuccessFlag As Boolean
            clsWebDownloadWithProgressBar.DoIt(HELP_DATABASE_URL, TempPathname, SuccessFlag, 1)
            If Not SuccessFlag Then Exit Sub
            Dim WasOpen As Boolean = FormIsOpen()
            Dim CurrentId As Integer = If(WasOpen, Frm.CurrentUniqueId, -1)
            DatabaseClose()
            File.Copy(TempPathname, Pathname, True)
            RegistryWriteString(RegUpgradedDate(FilenameFromPathname(Pathname)), Now.ToString("yyyy-MM-dd HH:mm:ss"))
            DatabaseOpen(ProgramId, Pathname, 1)
            If WasOpen Then ShowUniqueId(CurrentId, 0)
            MyMsgBoxInfo("The help database has been updated from the web.")
        Catch ex As Exception
            ExceptionMessage(ex, "Help database = " & Pathname)
        Finally
            FileDelete(TempPathname, 0)
        End Try
    End Sub

End Class
End Namespace
