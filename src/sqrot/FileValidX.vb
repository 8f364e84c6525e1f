' Checks folder and file paths before use. Each function returns True when the path is usable, or
' else shows an exclamation message box naming the item by its prose name and returns False.
' Folder and file existence come from VdcMisc. Write access is proved by creating, writing,
' closing and deleting a temporary file.
Namespace sqrot
Friend Module FileValidX
Public Function FolderValidated(FolderPathname As String, ProseName As String, _
                            Optional OptionMask As Short = 0) As Boolean
Try
    Dim TextStr As String
    Dim TitleStr As String

    If String.IsNullOrEmpty(FolderPathname) Then
        ' Bit 1 of OptionMask lets an empty folder path count as valid, with no message shown.
        If (OptionMask And 1) Then Return True
        If ProseName.Length > 0 Then
            TextStr = ProseName & " folder"
        Else
            TextStr = "Folder"
        End If
        TitleStr = TextStr & " not specified."
        MsgBox(TitleStr, MsgBoxStyle.Exclamation, "Unable to access folder")
    Else
        If VdcMisc.ExistFolder(FolderPathname) Then Return True
        If ProseName.Length > 0 Then
            TextStr = ProseName & " folder"
        Else
            TextStr = "Folder"
        End If
        TitleStr = FolderPathname & vbCrLf & vbCrLf & TextStr & " not found" & vbCrLf & _
                   "     or" & vbCrLf & _
                   "Insufficient access privileges."
        MsgBox(TitleStr, MsgBoxStyle.Exclamation, "Unable to access folder")
    End If

Catch ex As Exception
    ExceptionMessage(ex, "")
End Try

    ' Reached after a message or a caught exception, so every failure returns False.
    Return False

End Function

Public Function FileValidated(FilePathname As String, ProseName As String) As Boolean

    If String.IsNullOrEmpty(FilePathname) Then
        Dim TextStr As String
        TextStr = ProseName & " file not specified."
        MsgBox(TextStr, MsgBoxStyle.Exclamation, "File does not exist")
    Else
        If VdcMisc.ExistFile(FilePathname) Then Return True
        Dim TextStr As String
        TextStr = ProseName & " file does not exist" & vbCrLf & vbCrLf & FilePathname
        MsgBox(TextStr, MsgBoxStyle.Exclamation, "File does not exist")
    End If

    Return False

End Function

Public Function FolderCanBeWrittenTo(FolderPathname As String, ProseName As String) As Boolean

Try
    Dim FullFilename As String
    ' The probe file lives inside the tested folder; opening it for Output truncates any existing
    ' file of that name.
    FullFilename = FolderAndFilename(FolderPathname, "testwrite.tmp")

    Dim file1 As Integer
    file1 = FreeFile()
    FileOpen(file1, FullFilename, OpenMode.Output)
    Try
        PrintLine(file1, "test data")
    Finally
        FileClose(file1)
        FileDelete(FullFilename, 0)
    End Try

    Return True

Catch ex As Exception
    Dim TextStr As String
    TextStr = ProseName & " has insufficient access privileges." & vbCrLf & vbCrLf & FolderPathname
    MsgBox(TextStr, MsgBoxStyle.Exclamation, "Unable to write to folder")
End Try

    Return False

End Function
End Module
End Namespace
