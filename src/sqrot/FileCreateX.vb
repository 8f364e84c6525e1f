Imports System.IO
Namespace sqrot
''' <summary>
''' Problems are shown to the user here; the caller learns the outcome only through SuccessFlag.
''' </summary>
Module FileCreateX

    '*********************************************************************
    '*  FileCreate
    '
    '  Creates an empty file, or one containing binary zeroes
    '  If the file or a folder of that name already exists, nothing is created
    '
    '  Passed:   Pathname        -- Name of file including folder
    '            SizeInBytes     -- size of file in bytes
    '                               If 0 file is left empty
    '           SuccessFlag      -- Result True if successful
    '*********************************************************************
    Friend Sub FileCreate(ByVal Pathname As String, ByVal SizeInBytes As Integer, ByRef SuccessFlag As Boolean)
        Dim ErrMsg As String
        Dim FileNum As Integer
        Dim FileByteArray() As Byte
        Dim Message As String

        ' Cleared first so every early exit and caught exception leaves False.
        SuccessFlag = False

        Try

            '  Exit if file already exists
            If ExistFile(Pathname) Then
                ErrMsg = "FileCreate -- file already exists" & vbCrLf & vbCrLf & Pathname
                MsgBox(ErrMsg)
                Exit Sub
            End If

            '  Exit if already exists as a folder
            If ExistFolder(Pathname) Then
                ErrMsg = "FileCreate -- file already exists as a folder" & vbCrLf & vbCrLf & Pathname
                MsgBox(ErrMsg)
                Exit Sub
            End If

            FileNum = FreeFile()

            FileOpen(FileNum, Pathname, OpenMode.Binary, OpenAccess.Write)
            Try
            ' A size of zero or less leaves the new file empty.
            If SizeInBytes > 0 Then
                ' The upper bound is size minus one, so 1024 gives indices 0 to 1023, exactly 1024
                ' bytes.
                ReDim FileByteArray(SizeInBytes - 1)
                Array.Clear(FileByteArray, 0, SizeInBytes)
                ' With ArrayIsDynamic False no array descriptor is written, so the file length
                ' equals SizeInBytes.
                FilePut(FileNum, FileByteArray, , False)
            End If
            Finally
                FileClose(FileNum)
            End Try

            SuccessFlag = True

        Catch ex1 As System.IO.DirectoryNotFoundException
            Message = "Could not find a part of the path." & vbCrLf & vbCrLf & Pathname
            MsgBox(Message, MsgBoxStyle.Exclamation, "Unable to create file")

        Catch ex As Exception
            ExceptionMessage(ex, "File = " & Pathname)
        End Try

    End Sub

    '*********************************************************************
    '*  FileCreateIfNotExist
    '
    '  Passed:            Pathname
    '*********************************************************************
    Friend Sub FileCreateIfNotExist(ByVal Pathname As String, ByRef SuccessFlag As Boolean)
        SuccessFlag = False

        Try

            ' An existing file counts as success and is left unchanged; a folder of that name
            ' makes FileCreate return False.
            If ExistFile(Pathname) Then
                SuccessFlag = True
                Exit Sub
            End If

            FileCreate(Pathname, 0, SuccessFlag)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
