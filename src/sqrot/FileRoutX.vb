Imports System.IO
Namespace sqrot
''' <summary>
''' File, folder and path helpers. Callers use them bare or as FileRoutX.Name. Path parts accept
''' either separator, "\" or "/"; the routines that touch the disk report failures through
''' ExceptionMessage and do not throw.
''' </summary>
Module FileRoutX

    ''' <summary>
    ''' Option for FileDelete (UploadFromRotationToGlobalDatabase and the dancer table pass SAVE). No value changes the delete.
    ''' </summary>
    Public Enum SYSNCINGOPTION As Integer
        SAVE = 0
    End Enum

    ''' <summary>
    ''' Folder plus file name with one separator between them, e.g. "C:\Data" or "C:\Data\" with
    ''' "a.txt" both give "C:\Data\a.txt". An empty folder returns Filename unchanged.
    ''' </summary>
    Public Function FolderAndFilename(ByVal Folder As String, ByVal Filename As String) As String
        If String.IsNullOrEmpty(Folder) OrElse Folder.EndsWith("\") OrElse Folder.EndsWith("/") Then Return Folder & Filename
        Return Folder & Path.DirectorySeparatorChar & Filename
    End Function

    Public Function FilenameFromPathname(ByVal Pathname As String) As String
        Return Path.GetFileName(Pathname)
    End Function

    Public Function FilenameLessExtensionFromPathname(ByVal Pathname As String) As String
        Return Path.GetFileNameWithoutExtension(Pathname)
    End Function

    ''' <summary>
    ''' The folder part of Pathname, "" when there is none. OptionMask bit 1 keeps a trailing
    ''' separator, e.g. "C:\Data\a.txt" gives "C:\Data" or, with bit 1, "C:\Data\".
    ''' </summary>
    Public Function FolderFromPathname(ByVal Pathname As String, ByVal OptionMask As Integer) As String
        If String.IsNullOrEmpty(Pathname) Then Return ""
        Dim Folder As String = If(Path.GetDirectoryName(Pathname), "")
        If (OptionMask And 1) <> 0 AndAlso Folder.Length > 0 Then Folder = FolderAndFilename(Folder, "")
        Return Folder
    End Function

    Public Sub SplitPathname(ByVal Pathname As String, ByRef Folder As String, ByRef Filename As String)
        Folder = FolderFromPathname(Pathname, 0)
        Filename = FilenameFromPathname(Pathname)
    End Sub

    ''' <summary>
    ''' The extension with its dot, e.g. ".mdb", or "" when there is none. UpperCaseFlag gives
    ''' ".MDB".
    ''' </summary>
    Public Function GetFileExtension(ByVal Pathname As String, ByVal UpperCaseFlag As Boolean) As String
        Dim Extension As String = Path.GetExtension(Pathname)
        If UpperCaseFlag Then Return Extension.ToUpper()
        Return Extension
    End Function

    ''' <summary>
    ''' Pathname without its extension; the folder part stays.
    ''' </summary>
    Public Function RemoveFileExtension(ByVal Pathname As String) As String
        Return Path.ChangeExtension(Pathname, Nothing)
    End Function

    Public Function FileFullPathname(ByVal Pathname As String) As String
        Return Path.GetFullPath(Pathname)
    End Function

    Public Function FileGetDateTimeLastModified(ByVal Pathname As String) As Date
        Return File.GetLastWriteTime(Pathname)
    End Function

    ''' <summary>
    ''' True for an existing file marked read-only.
    ''' </summary>
    Public Function FileIsReadonly(ByVal Pathname As String) As Boolean
        Return File.Exists(Pathname) AndAlso (File.GetAttributes(Pathname) And FileAttributes.ReadOnly) <> 0
    End Function

    ''' <summary>
    ''' True when no file can be created in the folder (e.g. a CD or a folder without rights).
    ''' </summary>
    Public Function FolderIsReadonly(ByVal FolderPathname As String) As Boolean
        Return Not FileCanBeCreated(FolderAndFilename(FolderPathname, "~writetest.tmp"))
    End Function

    ''' <summary>
    ''' True when Pathname can be written: an existing file is opened for writing and left as it
    ''' is, a missing one is created and deleted again. Says nothing to the user; callers give
    ''' their own message.
    ''' </summary>
    Public Function FileCanBeCreated(ByVal Pathname As String) As Boolean
        Try
            If File.Exists(Pathname) Then
                File.Open(Pathname, FileMode.Open, FileAccess.ReadWrite).Dispose()
            Else
                File.Create(Pathname).Dispose()
                File.Delete(Pathname)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the file if it exists; a missing file is no error. No OptionMask bit is in use.
    ''' </summary>
    Public Sub FileDelete(ByVal Pathname As String, ByVal OptionMask As Integer)
        Try
            If File.Exists(Pathname) Then File.Delete(Pathname)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Creates the folder and any missing parents; an existing folder is left alone.
    ''' </summary>
    Public Sub FolderCreate(ByVal FolderPathname As String)
        Try
            Directory.CreateDirectory(FolderPathname)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Copies Source over Destination, replacing it. ConfirmFlag asks first when Destination
    ''' exists. No OptionMask bit is in use.
    ''' </summary>
    Public Sub FileCopyX(ByVal Source As String, ByVal Destination As String, ByVal ConfirmFlag As Boolean, ByVal OptionMask As Integer)
        Try
            If ConfirmFlag AndAlso File.Exists(Destination) Then
                If MsgBox("Replace existing file?" & vbCrLf & vbCrLf & Destination, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Copy File") <> MsgBoxResult.Yes Then Exit Sub
            End If
            File.Copy(Source, Destination, True)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The whole file as a string (UTF-8 unless the file starts with another byte order mark).
    ''' ErrorFlag is True, and "" returned, when it cannot be read.
    ''' </summary>
    Public Function FileContentsReadString(ByVal Pathname As String, ByRef ErrorFlag As Boolean) As String
        ErrorFlag = True
        Try
            Dim Contents As String = File.ReadAllText(Pathname)
            ErrorFlag = False
            Return Contents
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Writes Contents as the whole file (UTF-8), replacing any file there. ErrorFlag is True when
    ''' the write failed.
    ''' </summary>
    Public Sub FileContentsWriteString(ByVal Pathname As String, ByVal Contents As String, ByRef ErrorFlag As Boolean)
        ErrorFlag = True
        Try
            File.WriteAllText(Pathname, Contents)
            ErrorFlag = False
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes Data as the whole file. No OptionMask bit is in use.
    ''' </summary>
    Public Sub ByteArrayToFile(ByVal Data As Byte(), ByVal Pathname As String, ByVal OptionMask As Integer)
        Try
            File.WriteAllBytes(Pathname, Data)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens Pathname for FileGet/FilePut by record number, RecordLength bytes a record, on a new
    ''' file number. AccessMode 1 opens for reading only, any other value for reading and writing.
    ''' ErrFlag is True (after a message) when the file is missing or cannot be opened. No
    ''' OptionMask bit is in use.
    ''' </summary>
    Public Sub OpenFile(ByVal Pathname As String, ByRef FileNumber As Integer, ByVal AccessMode As Integer, ByVal RecordLength As Integer, ByRef ErrFlag As Boolean, ByVal OptionMask As Integer)
        ErrFlag = True
        Try
            If FileNotFound("", Pathname, "File", 0) Then Exit Sub
            FileNumber = FreeFile()
            FileOpen(FileNumber, Pathname, OpenMode.Random, If(AccessMode = 1, OpenAccess.Read, OpenAccess.ReadWrite), OpenShare.Shared, RecordLength)
            ErrFlag = False
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows name, folder, size, dates and the read-only mark of the file.
    ''' </summary>
    Public Sub FileProperties(ByVal Pathname As String)
        Try
            Dim Info As New FileInfo(Pathname)
            Dim Msg As String = "File = " & Info.Name & vbCrLf & "Folder = " & Info.DirectoryName & vbCrLf _
                & "Size = " & Info.Length & " bytes" & vbCrLf & "Created = " & Info.CreationTime & vbCrLf _
                & "Modified = " & Info.LastWriteTime & vbCrLf & "Read-only = " & Info.IsReadOnly
            MyMsgBox2NoReturn(Msg, MsgBoxStyle.Information, "File Properties", MyMsgBox2X.MMB2.PROPERTIES)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module

Module OutputFileCreatedX

    ''' <summary>
    ''' Tells the user the file was written and offers to open it or its folder (through
    ''' LaunchFileViewer). No OptionMask bit is in use.
    ''' </summary>
    Public Sub OutputFileCreated(ByVal Message As String, ByVal Caption As String, ByVal Pathname As String, ByVal OptionMask As Integer)
        LaunchFileViewer(Pathname, Caption, Message, 1)
    End Sub

    ''' <summary>
    ''' As above; with OptionMask bit 32 the user is then asked whether to close the window the file
    ''' came from, and CloseParentFlag returns the answer.
    ''' </summary>
    Public Sub OutputFileCreated(ByVal Message As String, ByVal Caption As String, ByVal Pathname As String, ByRef CloseParentFlag As Boolean, ByVal OptionMask As Integer)
        OutputFileCreated(Message, Caption, Pathname, OptionMask)
        If (OptionMask And 32) <> 0 Then
            CloseParentFlag = (MyMsgBox2("Close the window the file was saved from?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Caption) = MsgBoxResult.Yes)
        End If
    End Sub

End Module

Module ValidPathnameX

    ''' <summary>
    ''' True when Pathname names a legal file in an existing folder; otherwise the user is told why
    ''' (Description names the file, e.g. "Output") and False returned.
    ''' </summary>
    Public Function ValidOutputPathname(ByVal Description As String, ByVal Pathname As String) As Boolean
        Try
            Dim Msg As String
            If String.IsNullOrEmpty(Pathname) OrElse Pathname.Trim.Length = 0 Then
                Msg = Description & " file not specified"
            ElseIf FilenameFromPathname(Pathname).Trim.Length = 0 OrElse FilenameFromPathname(Pathname).IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
                Msg = Description & " file name is not valid" & vbCrLf & vbCrLf & Pathname
            Else
                Return Not FolderNotFound("", FolderFromPathname(FileFullPathname(Pathname), 0), Description & " folder", 0, "")
            End If
            MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, "", MyMsgBox2X.MMB2.NONE)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return False
    End Function

End Module
End Namespace
