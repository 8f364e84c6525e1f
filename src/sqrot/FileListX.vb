Option Compare Text
Imports System.IO
Namespace sqrot
''' <summary>
''' Option Compare Text makes the InStr prefix test in FileList case-insensitive.
''' </summary>
Module FileListX

    '*********************************************************************
    '*  FileList
    '
    '  Passed:    FolderPathname  -- Folder Path to search
    '             FileTemplate    -- File template, e.g. "*.txt"
    '             OptionMask      -- Sum of options
    '               1   -- return the list in alpha order
    '               2   -- remove the extension from returned names
    '               4   -- return upper case
    '               8   -- also return folders matching the template
    '               16  -- include files in subfolders
    '               32  -- do not return files (folders only, with option 8)
    '               64  -- order each folder's entries by date last modified (most recent first)
    '*********************************************************************
    Public Function FileList(ByVal FolderPathname As String, _
                             ByVal FileTemplate As String, _
                             ByVal OptionMask As Short) As String()
        Dim MaxFolderStackCnt As Integer = 20
        Dim FileListCnt As Integer = 0
        Dim FileListMax As Integer = 500
        ' Results start at index 1; element 0 always stays empty, so three matches return four
        ' elements.
        Dim FileListArray(FileListMax) As String
        Dim ArrayMax As Integer
        Dim StringArray() As String
        Dim CurrentFolder As String
        Dim SortOrderFlag As Boolean
        Dim OnlyFilesFlag As Boolean
        Dim ReturnsFoldersFlag As Boolean
        Dim ReturnFilesAndFoldersFlag As Boolean
        Dim UpperCaseFlag As Boolean
        Dim SearchSubFoldersFlag As Boolean
        Dim DescendingSortOrderFlag As Boolean

        FileListArray(0) = String.Empty

        ' Bit 32 sets ReturnsFoldersFlag, which skips the file pass; bit 2 sets OnlyFilesFlag,
        ' which strips extensions.
        SortOrderFlag = ((OptionMask And 1) <> 0)
        ReturnsFoldersFlag = (OptionMask And 32) <> 0
        ReturnFilesAndFoldersFlag = (OptionMask And 8) <> 0
        OnlyFilesFlag = (OptionMask And 2) <> 0
        UpperCaseFlag = (OptionMask And 4) <> 0
        SearchSubFoldersFlag = (OptionMask And 16) <> 0
        DescendingSortOrderFlag = (OptionMask And 64) <> 0

        Try

            If String.IsNullOrEmpty(FolderPathname) Then
                MsgBox("FileList - passed FolderPathname is empty")
                ' Returns an array holding only the empty element 0.
                GoTo AbortExit
            End If
            ' Where "\" is no separator (Mono on Linux) Directory would add its own after it.
            FolderPathname = FolderPathname.Replace("\"c, Path.DirectorySeparatorChar)

            Dim LoopFilesCnt As Integer
            Dim TmpFolderStack() As String
            Dim TmpFileModifiedDate() As DateTime

            '  Set variables for folder stack array

            ReDim TmpFolderStack(MaxFolderStackCnt)
            ' The folder stack uses indices 1 to LoopFilesCnt; zero means no folders remain.
            LoopFilesCnt = 1
            TmpFolderStack(LoopFilesCnt) = FolderPathname
            ArrayMax = 500
            ReDim StringArray(ArrayMax)
            ReDim TmpFileModifiedDate(ArrayMax)

            Dim FileCnt As Integer
            Dim FilePathname As String
            Dim FileMinLen As Integer
            Dim FileStringLen As Integer
            Dim FolderListedFlag As Boolean

            '******  loop checking if more folders to be checked

            While LoopFilesCnt > 0 ' do Subs for folders still in stack

                CurrentFolder = TmpFolderStack(LoopFilesCnt)
                LoopFilesCnt -= 1
                ' Cutting this many characters leaves the name relative to the folder, so
                ' "C:\Data" and "C:\Data\a.txt" give "\a.txt".
                FileMinLen = CurrentFolder.Length
                ' StringArray is reused for each folder, holding only this folder's entries in
                ' indices 1 to FileCnt.
                FileCnt = 0
                FolderListedFlag = True ' cleared if this folder cannot be listed

                Try

                    '  get files in current folder, unless only folders were requested

                    If Not ReturnsFoldersFlag Then
                        Dim TmpFileList() As String
                        Dim ListCnt As Integer

                        TmpFileList = Directory.GetFiles(CurrentFolder, FileTemplate, SearchOption.TopDirectoryOnly)
                        ListCnt = TmpFileList.Length
                        ' Both arrays grow together so each date stays at the same index as its
                        ' name.
                        If FileCnt + ListCnt > ArrayMax Then
                            Dim TmpIncrement As Integer = 500
                            ArrayMax += ListCnt + TmpIncrement
                            ReDim Preserve StringArray(ArrayMax)
                            ReDim Preserve TmpFileModifiedDate(ArrayMax)
                        End If
                        For FileStringLen = 0 To ListCnt - 1
                            FileCnt += 1
                            StringArray(FileCnt) = TmpFileList(FileStringLen).Substring(FileMinLen)
                            If DescendingSortOrderFlag Then
                                TmpFileModifiedDate(FileCnt) = FileGetDateTimeLastModified(TmpFileList(FileStringLen))
                            End If
                        Next
                    End If

                    ' Matching folders are appended after the files, so they are sorted together
                    ' with them.
                    If ReturnFilesAndFoldersFlag Then ' do second pass looking for folders
                        Dim TmpFileList() As String
                        Dim ListCnt As Integer

                        TmpFileList = Directory.GetDirectories(CurrentFolder, FileTemplate, SearchOption.TopDirectoryOnly)
                        ListCnt = TmpFileList.Length
                        If FileCnt + ListCnt > ArrayMax Then
                            Dim TmpIncrement As Integer = 500
                            ArrayMax += ListCnt + TmpIncrement
                            ReDim Preserve StringArray(ArrayMax)
                            ReDim Preserve TmpFileModifiedDate(ArrayMax)
                        End If
                        For FileStringLen = 0 To ListCnt - 1
                            FileCnt += 1
                            StringArray(FileCnt) = TmpFileList(FileStringLen).Substring(FileMinLen)
                            If DescendingSortOrderFlag Then
                                TmpFileModifiedDate(FileCnt) = FileGetDateTimeLastModified(TmpFileList(FileStringLen))
                            End If
                        Next
                    End If

                Catch ex As Exception
                    FolderListedFlag = False ' listing failed (typically no access rights), so its subfolders are not searched
                End Try

                '  put this folder's entries in order before storing them

                If FileCnt > 1 Then
                    If DescendingSortOrderFlag Then
                        For FilesLengthLoop As Integer = 1 To FileCnt
                            ' The timestamp prefix is 20 characters wide, so a text sort orders by
                            ' time, then by name.
                            StringArray(FilesLengthLoop) = Format(TmpFileModifiedDate(FilesLengthLoop), "yyyy-MM-dd  HH:mm:ss") & StringArray(FilesLengthLoop)
                        Next FilesLengthLoop
                        Array.Sort(StringArray, 1, FileCnt, StringComparer.CurrentCultureIgnoreCase)
                        ' Reversing gives newest first; entries with the same second also end up
                        ' in reverse name order.
                        Array.Reverse(StringArray, 1, FileCnt)
                        For FilesLengthLoop As Integer = 1 To FileCnt
                            ' Removes exactly the 20-character timestamp prefix.
                            StringArray(FilesLengthLoop) = StringArray(FilesLengthLoop).Substring(20)
                        Next FilesLengthLoop
                    Else
                        Array.Sort(StringArray, 1, FileCnt, StringComparer.CurrentCultureIgnoreCase)
                    End If
                End If

                '  store the entries that still exist in the result list

                FileStringLen = 0

                While FileStringLen < FileCnt

                    FileStringLen += 1
                    FilePathname = FolderAndFilename(CurrentFolder, StringArray(FileStringLen))

                    ' An entry that vanished between listing and storing is skipped.
                    If ExistFile(FilePathname) OrElse ExistFolder(FilePathname) Then
                        FileListCnt += 1
                        If FileListCnt > FileListMax Then
                            FileListMax += 500
                            ReDim Preserve FileListArray(FileListMax)
                        End If
                        ' Makes stored names relative to the base search folder; they can still
                        ' begin with a separator.
                        If InStr(FilePathname, FolderPathname) = 1 Then FilePathname = FilePathname.Substring(FolderPathname.Length) ' strip of base search foldername
                        If OnlyFilesFlag Then FilePathname = RemoveFileExtension(FilePathname)
                        If UpperCaseFlag Then FilePathname = FilePathname.ToUpper
                        FileListArray(FileListCnt) = FilePathname
                    End If

                End While

                '  If SearchSubFoldersFlag set, add any subfolders of the current folder to the stack

                If SearchSubFoldersFlag Then
                    ' A folder whose listing failed is not descended into.
                    If FolderListedFlag Then

                        FileCnt = 0
                        Dim TmpFileList() As String
                        Dim ListCnt As Integer
                        ' Subfolders are found with "*.*", so every subfolder is searched even if
                        ' its name does not match the template.
                        TmpFileList = Directory.GetDirectories(CurrentFolder, "*.*", SearchOption.TopDirectoryOnly)
                        ListCnt = TmpFileList.Length
                        If FileCnt + ListCnt > ArrayMax Then
                            ArrayMax += ListCnt + 500
                            ReDim Preserve StringArray(ArrayMax)
                            ReDim Preserve TmpFileModifiedDate(ArrayMax)
                        End If
                        For FileStringLen = 0 To TmpFileList.Length - 1
                            FileCnt += 1
                            StringArray(FileCnt) = TmpFileList(FileStringLen).Substring(FileMinLen)
                        Next

                        If FileCnt > 1 Then
                            ' Sorted here so that pushing in reverse pops the subfolders in
                            ' alphabetical order.
                            Array.Sort(StringArray, 1, FileCnt, StringComparer.CurrentCultureIgnoreCase)
                        End If

                        '  add search sub folders to stack.  Do this in reverse order from which they are to be searched

                        FileStringLen = FileCnt + 1
                        ' Pushed last to first, so the first subfolder and all its descendants are
                        ' listed before its next sibling.
                        While FileStringLen > 1
                            FileStringLen -= 1
                            FilePathname = FolderAndFilename(CurrentFolder, StringArray(FileStringLen))
                            LoopFilesCnt += 1
                            If LoopFilesCnt > MaxFolderStackCnt Then
                                MaxFolderStackCnt += 20
                                ReDim Preserve TmpFolderStack(MaxFolderStackCnt)
                            End If
                            TmpFolderStack(LoopFilesCnt) = FilePathname
                        End While
                    End If
                End If
            End While

            ' Option 1 re-sorts the whole list, replacing the per-folder order, including date
            ' order.
            If SortOrderFlag Then Array.Sort(FileListArray, 1, FileListCnt, StringComparer.CurrentCultureIgnoreCase)

        Catch ex As Exception
            ' On an unexpected error, whatever was collected so far is still returned.
            ExceptionMessage(ex, "")
        End Try

AbortExit:

        ' Trims unused slots; an empty result is a single empty element.
        ReDim Preserve FileListArray(FileListCnt)
        Return FileListArray

    End Function


    '*********************************************************************
    '*  FileAtLeastOneExists
    '
    '  Passed   FileTemplate  -- name of files to test if exists, such as "*.dat"
    '           Returns True if at least one file of that template exists, else False
    '*********************************************************************
    Public Function FileAtLeastOneExists(ByVal FileTemplate As String) As Boolean
        Dim FileFolder As String = String.Empty
        Dim FileName As String = String.Empty
        ' Wildcards are only matched in the name part.
        SplitPathname(FileTemplate, FileFolder, FileName)
        ' This call has no handler, so a missing folder raises its exception to the caller.
        Dim FoundList() As String = Directory.GetFiles(FileFolder, FileName, SearchOption.TopDirectoryOnly)
        Return (FoundList.Length > 0)
    End Function

End Module
End Namespace
