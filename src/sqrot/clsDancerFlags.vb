' Turns a dancer's comma-separated list of numeric genre flag IDs into readable text and lets the
' user edit that list or the genre flag table itself. GenreGetData loads the genre table into
' parallel 1-based ID and name arrays, and FlagsStringToProse uses those arrays to map IDs to
' names. The per-dancer methods read or write the FlagsString column of DancerTable. The edit
' methods pass the genre arrays and the current string to a modal form and keep the form's string
' only when it reports OK or a table edit.
Namespace sqrot
Friend Class clsDancerFlags

    ''' <summary>
    ''' Reloads the genre table on every call, so the text reflects the table's current contents.
    ''' </summary>
    Public Function ProseNameFromFlagData(FlagsStr As String) As String

        Dim NGenre As Integer
        Dim GenreIdArray() As Integer = {0}
        Dim GenreNameArray() As String = {""}
        Call GenreGetData(NGenre, GenreIdArray, GenreNameArray)

        Return (FlagsStringToProse(FlagsStr, NGenre, GenreIdArray, GenreNameArray))

    End Function

    Public Sub GetFlagDataByDancerId(ByVal DancerId As Integer, ByRef FlagsStr As String, ByRef ProseStr As String)
        ' Outputs are cleared first, so an early exit or an exception leaves both strings empty
        ' rather than holding stale values.
        FlagsStr = String.Empty
        ProseStr = String.Empty
        Try

            Dim GetData As Boolean
            Dim DTab As DAO.Recordset
            Dim SqlStmt As String
            SqlStmt = "SELECT * FROM DancerTable WHERE DancerId = " & DancerId
            DTab = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, SqlStmt, GetData, 0)
            If GetData Then Exit Sub

            Dim NGenre As Integer
            Dim GenreIdArray() As Integer = {0}
            Dim GenreNameArray() As String = {""}
            Call GenreGetData(NGenre, GenreIdArray, GenreNameArray)

            FlagsStr = DatabaseRoutX.RsGet_TextOrEmpty(DTab, "FlagsString")
            ProseStr = FlagsStringToProse(FlagsStr, NGenre, GenreIdArray, GenreNameArray)

            Call DatabaseRout2X.RecordsetClose(DTab)


        Catch ex As Exception
            Call ExceptionMessage(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' The dancer's recordset stays open while the dialog is shown, so the result can be written
    ''' back to that same row through Edit and Update.
    ''' </summary>
    Public Sub EditFlagsByDancerId(ByVal DancerId As Integer, ByRef ModifiedFlag As Boolean,
                                       ByRef FlagTableWasEditedFlag As Boolean,
                                       Optional DancerName As String = "")

        ModifiedFlag = False
        FlagTableWasEditedFlag = False

        Dim DTab As DAO.Recordset = Nothing
        Try
            Dim SqlStmt As String


            Dim FlagsStr As String
            Dim GetData As Boolean
            Dim NGenre As Integer
            Dim GenreIdArray() As Integer
            Dim GenreNameArray() As String

            SqlStmt = "SELECT * FROM DancerTable WHERE DancerId = " & DancerId
            DTab = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, SqlStmt, GetData, 0)
            If GetData Then Exit Sub

            GenreIdArray = {0}
            GenreNameArray = {""}
            Call GenreGetData(NGenre, GenreIdArray, GenreNameArray)

            ' When no name is passed, "First Last" is built and trimmed, so a missing first or
            ' last name leaves no stray space.
            If DancerName.Length <= 0 Then
                DancerName = (DatabaseRoutX.RsGet_TextOrEmpty(DTab, "FirstName") & " " & DatabaseRoutX.RsGet_TextOrEmpty(DTab, "LastName")).Trim
            End If


            FlagsStr = DatabaseRoutX.RsGet_TextOrEmpty(DTab, "FlagsString")


            Dim myfrm As New frmFlagEditByDancer
            myfrm.DancerName = DancerName
            myfrm.NGenre = NGenre
            myfrm.GenreIdArray = GenreIdArray
            myfrm.GenreNameArray = GenreNameArray
            myfrm.FlagsString = FlagsStr
            myfrm.ShowDialog()
            ' A table edit counts as a modification even if the dialog was not confirmed with OK.
            ' In both cases the form's FlagsString is taken and saved.
            ModifiedFlag = (myfrm.ReturnValue = MsgBoxResult.Ok OrElse myfrm.FlagTableWasEditedFlag)
            FlagTableWasEditedFlag = myfrm.FlagTableWasEditedFlag
            If ModifiedFlag Then FlagsStr = myfrm.FlagsString
            ' Disposes the form and releases the local reference.
            myfrm.Dispose()
            myfrm = Nothing

            If ModifiedFlag Then
                With DTab
                    .Edit()
                    DatabaseRoutX.RsUpdate_Text(DTab, "FlagsString", FlagsStr)
                    .Update()
                End With
            End If

            Call DatabaseRout2X.RecordsetClose(DTab)


        Catch ex As Exception
            Call ExceptionMessage(ex, "")
            ' Closes the recordset only if it was opened before the failure.
            If DTab IsNot Nothing Then Call DatabaseRout2X.RecordsetClose(DTab)

        End Try

    End Sub

    ''' <summary>
    ''' Only positive IDs produce output, and duplicates are kept. An ID missing from positions
    ''' 1..NGenre of GenreIdArray becomes "unknown=" plus the raw token. The names are sorted and
    ''' joined with ", ". For example, with GenreIdArray(2)=3 named "Alt", "3,0,9" gives "Alt" and
    ''' "unknown=9", then "Alt, unknown=9". A null or empty input returns "".
    ''' </summary>
    Public Function FlagsStringToProse(FlagsStr As String,
                                    ByVal NGenre As Integer,
                                   ByVal GenreIdArray() As Integer,
                                   ByVal GenreNameArray() As String) As String

        Dim bob As String = ""

        Try

            If Not String.IsNullOrEmpty(FlagsStr) Then


                Dim flagiddata As Integer
                Dim flagidindx As Integer

                Dim flagsstramsquarefree() As String = Split(FlagsStr, ",")
                ' Holds one slot more than there are tokens, because results are stored from index
                ' 1 upward and at most one entry is made per token.
                Dim flagsstramsquare(flagsstramsquarefree.Length) As String
                Dim flagsstramsquareindx As Integer = 0

                For icnt As Integer = 0 To flagsstramsquarefree.Length - 1
                    flagiddata = NetMisc.ValInt32(flagsstramsquarefree(icnt))
                    If flagiddata > 0 Then
                        ' The lookup covers only the filled slots 1..NGenre. A result of zero or
                        ' below is treated as not found.
                        flagidindx = ArraySearchX.IndexOfValueInInt32Array(flagiddata, GenreIdArray, 1, NGenre)
                        If flagidindx <= 0 Then
                            flagsstramsquareindx += 1
                            flagsstramsquare(flagsstramsquareindx) = "unknown" & "=" & flagsstramsquarefree(icnt)
                        Else
                            flagsstramsquareindx += 1
                            flagsstramsquare(flagsstramsquareindx) = GenreNameArray(flagidindx)
                        End If
                    End If
                Next

                ' Sorts only the filled range starting at index 1, so the unused slot 0 and the
                ' trailing empty slots stay out of the sort.
                If flagsstramsquareindx > 1 Then Array.Sort(flagsstramsquare, 1, flagsstramsquareindx)

                For icnt As Integer = 1 To flagsstramsquareindx
                    If bob.Length > 0 Then bob &= (", ")
                    bob &= (flagsstramsquare(icnt))
                Next

            End If

        Catch ex As Exception
            Call ExceptionMessage(ex, "")

        End Try

        Return (bob)

    End Function

    ''' <summary>
    ''' Fills GenreIdArray and GenreNameArray 1-based in ProseName order, leaving slot 0 unused and
    ''' sizing both to NGenre+1. NGenre is zeroed before the query. An early exit therefore reports
    ''' no genres and leaves the caller's arrays as they were.
    ''' </summary>
    Public Sub GenreGetData(ByRef NGenre As Integer,
                            ByRef GenreIdArray() As Integer, ByRef GenreNameArray() As String)

        Try
            Dim SqlStmt As String
            Dim GetData As Boolean
            Dim DTab As DAO.Recordset
            Dim IndexOfGenre As Integer

            NGenre = 0
            SqlStmt = "SELECT * FROM GenreFlagTable ORDER BY ProseName ASC"
            DTab = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, SqlStmt, GetData, 0)
            If GetData Then Exit Sub

            IndexOfGenre = 0
            With DTab
                NGenre = .RecordCount
                If NGenre > 0 Then
                    ReDim GenreIdArray(NGenre)
                    ReDim GenreNameArray(NGenre)
                    .MoveFirst()
                    Do Until .EOF

                        IndexOfGenre += 1
                        ' A missing GenreFlagId becomes -1. FlagsStringToProse only searches for
                        ' positive IDs, so that entry can never match.
                        GenreIdArray(IndexOfGenre) = DatabaseRoutX.RsGet_Int32OrNegOne(DTab, "GenreFlagId")
                        GenreNameArray(IndexOfGenre) = DatabaseRoutX.RsGet_TextOrEmpty(DTab, "ProseName")
                        .MoveNext()
                    Loop
                End If
            End With

            Call DatabaseRout2X.RecordsetClose(DTab)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")

        End Try

    End Sub


    ''' <summary>
    ''' Marks which genre flag IDs appear in any dancer's flag string. The used IDs are passed to
    ''' the flag table form as NoDeleteList, and the form's ModifiedFlag is returned.
    ''' </summary>
    Public Sub EditTable(ByRef ModifiedFlag As Boolean)

        ModifiedFlag = False

        Dim DTab As DAO.Recordset = Nothing
        Try
            ' The highest existing GenreFlagId, clamped to zero or more, sizes the lookup array so
            ' that an ID can be used directly as its index.
            Dim UpperBound As Integer = Misc.ZeroOrGreaterInt32(DatabaseRout2X.DbGetMaxValue(RotationDatabase, "GenreFlagTable", "GenreFlagId", ""))
            Dim FuExist(UpperBound) As Boolean
            For indx As Integer = 1 To UpperBound
                FuExist(indx) = False
            Next

            Dim ivalue As Integer
            Dim NoDeleteList As String

            ' find out which flag IDs are used
            Dim SqlStmt As String = "SELECT DISTINCT(FlagsString) AS YUP FROM DancerTable"
            Dim GetData As Boolean
            DTab = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, SqlStmt, GetData, 0)
            If GetData Then Exit Sub

            With DTab
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do Until .EOF

                        ' Flags in this flag string
                        Dim flagsstr As String = DatabaseRoutX.RsGet_TextOrEmpty(DTab, "YUP")
                        If flagsstr.Length > 0 Then
                            Dim fnm() As String = Split(flagsstr, ",")
                            For indx As Integer = 0 To fnm.Length - 1
                                ivalue = NetMisc.ValInt32(fnm(indx))
                                ' IDs outside 1..UpperBound are ignored, which keeps out-of-range
                                ' values from indexing past the array.
                                If ivalue > 0 AndAlso ivalue <= UpperBound Then
                                    FuExist(ivalue) = True
                                End If
                            Next
                        End If

                        .MoveNext()

                    Loop
                End If
            End With

            Call DatabaseRout2X.RecordsetClose(DTab)
            ' Clearing the reference stops the exception handler from closing this recordset a
            ' second time.
            DTab = Nothing

            ' The list starts and ends with a comma, so every ID sits between two commas. For
            ' example, used IDs 3 and 7 give ",3,7,".
            NoDeleteList = ","
            For indx As Integer = 1 To UpperBound
                If FuExist(indx) Then NoDeleteList &= indx & ","
            Next

            ' show the table
            Dim MyFrm As New frmFlagTable
            MyFrm.Parent = Nothing
            MyFrm.NoDeleteList = NoDeleteList
            MyFrm.CaptionStr = "Flag Table"
            MyFrm.TableName = "GenreFlagTable"
            MyFrm.DesiredSelectId = -1
            MyFrm.ShowDialog()
            ModifiedFlag = MyFrm.ModifiedFlag
            MyFrm.Dispose()
            MyFrm = Nothing


        Catch ex As Exception
            Call ExceptionMessage(ex, "")
            If DTab IsNot Nothing Then Call DatabaseRout2X.RecordsetClose(DTab)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the raw stored string without converting it to names. An early exit or failure
    ''' leaves it empty.
    ''' </summary>
    Public Sub GetFlagsStrByDancerId(ByVal DancerId As Integer, ByRef FlagsStr As String)
        FlagsStr = String.Empty
        Dim GetData As Boolean
        Try

            Dim DTab As DAO.Recordset
            Dim SqlStmt As String = "SELECT * FROM DancerTable WHERE DancerId = " & DancerId
            DTab = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, SqlStmt, GetData, 0)
            If GetData Then Exit Sub

            FlagsStr = DatabaseRoutX.RsGet_TextOrEmpty(DTab, "FlagsString")

            Call DatabaseRout2X.RecordsetClose(DTab)


        Catch ex As Exception
            Call ExceptionMessage(ex, "")

        End Try

    End Sub

    Public Sub PutFlagsStrByDancerId(ByVal DancerId As Integer, ByVal FlagsStr As String)
        Try

            Dim SqlStmt As String
            ' Doubling each single quote keeps any quote inside the value as part of the SQL
            ' string literal. DancerId is an Integer, so it is inserted as a number.
            SqlStmt = "UPDATE DancerTable SET FlagsString = '" & Replace(FlagsStr, "'", "''") & "' WHERE DancerId = " & DancerId
            DatabaseRout2X.SqlExecute(RotationDatabase, SqlStmt, 0)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' Works on a string in memory instead of a dancer row. FlagsStr changes only when the dialog
    ''' returns OK or reports a table edit; otherwise the caller's value is left as it was.
    ''' </summary>
    Public Sub EditFlagData(ByRef FlagsStr As String)

        Try

            ' get data - number of genres and genre table
            Dim NGenre As Integer
            Dim GenreIdArray() As Integer = {0}
            Dim GenreNameArray() As String = {""}
            Call GenreGetData(NGenre, GenreIdArray, GenreNameArray)

            ' Show form
            Dim myfrm As New frmFlagEditByDancer
            myfrm.DancerName = ""
            myfrm.NGenre = NGenre
            myfrm.GenreIdArray = GenreIdArray
            myfrm.GenreNameArray = GenreNameArray
            myfrm.FlagsString = FlagsStr
            myfrm.ShowDialog()
            If myfrm.ReturnValue = MsgBoxResult.Ok OrElse myfrm.FlagTableWasEditedFlag Then FlagsStr = myfrm.FlagsString
            myfrm.Dispose()
            myfrm = Nothing

        Catch ex As Exception
            Call ExceptionMessage(ex, "")

        End Try

    End Sub


End Class
End Namespace
