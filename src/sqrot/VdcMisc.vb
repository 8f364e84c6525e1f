Imports System.IO
Namespace sqrot
''' <summary>
''' Existence tests, program names and the not-found messages. Callers also reach these bare or
''' through Imports sqrot.VdcMisc.
''' </summary>
Module VdcMisc

    Public Function ExistFile(ByVal Pathname As String) As Boolean
        ' A folder of that name, an empty or a Nothing path all give False.
        Return File.Exists(Pathname)
    End Function

    Public Function ExistFolder(ByVal Pathname As String) As Boolean
        Return Directory.Exists(Pathname)
    End Function

    ''' <summary>
    ''' Folder holding the executable, without a trailing separator.
    ''' </summary>
    Public Function AppExeFolder() As String
        Return My.Application.Info.DirectoryPath
    End Function

    Public Function GetAssemblyName() As String
        Return My.Application.Info.AssemblyName
    End Function

    ''' <summary>
    ''' The current date and time in FormatStr, e.g. "dd-MMM-yy" gives "05-Mar-24". No OptionMask
    ''' bit is in use.
    ''' </summary>
    Public Function GetTimeStampStr(ByVal FormatStr As String, ByVal OptionMask As Integer) As String
        Return Now.ToString(FormatStr)
    End Function

    ''' <summary>
    ''' True, after telling the user, when the file does not exist. No OptionMask bit is in use.
    ''' </summary>
    Public Function FileNotFound(ByVal CallerName As String, ByVal Pathname As String, ByVal Description As String, ByVal OptionMask As Integer) As Boolean
        If ExistFile(Pathname) Then Return False
        NotFoundMessage(CallerName, Pathname, Description, "")
        Return True
    End Function

    ''' <summary>
    ''' True, after telling the user, when the folder does not exist. ExtraMsg, if any, ends the
    ''' message. No OptionMask bit is in use.
    ''' </summary>
    Public Function FolderNotFound(ByVal CallerName As String, ByVal FolderPathname As String, ByVal Description As String, ByVal OptionMask As Integer, ByVal ExtraMsg As String) As Boolean
        If ExistFolder(FolderPathname) Then Return False
        NotFoundMessage(CallerName, FolderPathname, Description, ExtraMsg)
        Return True
    End Function

    Private Sub NotFoundMessage(ByVal CallerName As String, ByVal Pathname As String, ByVal Description As String, ByVal ExtraMsg As String)
        Dim Msg As String = Description & " not found" & vbCrLf & vbCrLf & Pathname
        If Not String.IsNullOrEmpty(ExtraMsg) Then Msg = Msg & vbCrLf & vbCrLf & ExtraMsg
        MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, CallerName, MyMsgBox2X.MMB2.NONE)
    End Sub

    ''' <summary>
    ''' Brings this program to the front: the open form titled WindowTitle, or with "" the first
    ''' open form (the main window). Nothing happens while one of its forms is already active, so
    ''' a modal box stays in front.
    ''' </summary>
    Public Sub ApplicationSetFocus(ByVal WindowTitle As String)
        Try
            If WindowTitle.Length = 0 AndAlso Form.ActiveForm IsNot Nothing Then Exit Sub
            For Each Frm As Form In Application.OpenForms
                If Frm.Visible AndAlso (WindowTitle.Length = 0 OrElse Frm.Text = WindowTitle) Then
                    Frm.Activate()
                    Exit For
                End If
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
