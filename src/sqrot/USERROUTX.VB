Imports sqrot.VdcMisc
Imports sqrot.WebMiscRout
Imports sqrot.DatabaseRoutX
Imports sqrot.DatabaseRout2X
Imports sqrot.EncodeDecode
Imports sqrot.MyMsgBox2X
Imports System.Runtime.InteropServices
Imports sqrot.FindTok3X

Namespace sqrot
Module USERROUTX
    Const USER_DATABASE_VERSION As Integer = 1
    Const TABLE_USER As String = "UserTable"
    Const USER_UNIQUE_ID As String = "UniqueId"
    Const USER_DATABLOB As String = "DataBlob"
    Const USER_CHECKSUM As String = "Checksum"
    Public Const REG_USERKEY As String = "UserKey"
    Const REG_REV_COUNT As String = "RevCount"
    Public Const REG_REVISION As String = "Revision"

    Public UserInfoRec() As UserInfoRecord
    Structure UserInfoRecord
        Dim Id As Short
        Dim FirstName As String
        Dim LastName As String
        Dim FullName As String
        Dim UserKey As String
        Dim LicenseMask As Short
    End Structure

    Public Const LM_CSDS As Short = 1
    Public Const LM_SQROT As Short = 2
    Public Const LM_BOTH As Short = 3
    Friend Enum UKRES As Integer
        CANCEL = -1
        RETRY = 1
        DOWNLOAD_FROM_WEB = 2
    End Enum

    Public NUserName As Integer
    Public LicensedUserId As Short
    Public LicensedUserName As String = String.Empty

    Public CurrentUserId As Short
    Public CurrentUserName As String = String.Empty

    Public UserKey As String
    Sub UserFindInfo(ByVal UserId As Short, ByRef ArrayIndex As Integer, ByVal OptionMask As Short)
        Try
            If (OptionMask And LM_CSDS) Then
                ArrayIndex = 0
            Else
                ArrayIndex = -1
            End If
            Dim MoreFlag As Boolean = True
            Do While MoreFlag
                ArrayIndex = ArrayIndex + 1
                If ArrayIndex > NUserName Then
                    MoreFlag = False
                    If OptionMask And LM_CSDS Then
                        ArrayIndex = -1
                    End If
                Else
                    Try

                        If UserId = UserInfoRec(ArrayIndex).Id Then
                            MoreFlag = False
                        End If

                    Catch
                        ArrayIndex = -1
                        MoreFlag = False
                    End Try
                End If
            Loop

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Function UserNameFromUserId(ByVal UserId As Short, ByVal OptionMask As Short) As String
        UserNameFromUserId = String.Empty
        Try
            'see if its "<none of the above>"
            If (UserId = -23926) Then
                UserNameFromUserId = "<none of the above>"
                Exit Function
            End If

            Dim Index As Integer
            UserFindInfo(UserId, Index, OptionMask)
            If (Index >= 0 And Index <= NUserName) Then
                UserNameFromUserId = UserNameFromIndex(Index)
            Else
                If (OptionMask And LM_CSDS) Then
                    If UserIsAdmin() Then
                        UserNameFromUserId = "Unknown [" & Oct(UserId) & "]"
                    Else
                        UserNameFromUserId = "unknown user"
                    End If
                Else
                    UserNameFromUserId = ""
                End If
            End If
            If String.IsNullOrEmpty(UserNameFromUserId) Then
            Else
                If UserNameFromUserId.Length > 1 Then
                    If UserNameFromUserId.Substring(0, 1) = "2" Then
                        UserNameFromUserId = Mid(UserNameFromUserId, 2)
                    End If
                End If
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Function
    Private Function UserFormatStr(ByVal UserIndex As Short) As String
        Try
            If (UserIndex >= 0 And UserIndex <= NUserName) Then
                UserFormatStr = UserNameFromIndex(UserIndex).TrimEnd + " [" & Oct(UserInfoRec(UserIndex).Id) & "]"
            Else
                UserFormatStr = "**UNKNOWN**"
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
            GoTo ExitRoutine
        End Try
        Exit Function
ExitRoutine:
        UserFormatStr = String.Empty
    End Function
    Sub UserFillComboBox(ByRef ComboBox1 As ComboBox, ByVal OptionMask As Short)

        Const UF_CSDS As Short = 1
        Const UF_ALPHABETIZE As Short = 2
        Const UF_COORDINATE_DATABASE_REQUEST As Short = 4
        Const UF_NONE_OF_THE_ABOVE As Short = 8
        Const UF_SELECT_CURRENT_USER As Short = &H10
        Const UF_ALL_USERS As Short = &H20
        Const UF_LAST_NAME_FIRST As Short = &H40
        Const UF_ALL_COORDINATE_DATABASE As Short = &H80
        Const UF_LICENSED_USER_FIRST As Short = &H100

        Const MIN_USER_ID As Integer = 0

        Dim DummyFlag As Boolean
        Dim Index2 As Integer
        Try

            Dim CSDSFlag As Boolean = (OptionMask And UF_CSDS)
            Dim AlphabetizeFlag As Boolean = (OptionMask And UF_ALPHABETIZE)
            Dim CoordinateDatabaseRequestFlag As Boolean = (OptionMask And UF_COORDINATE_DATABASE_REQUEST)

            Dim iIndex2(), iIndex() As Integer
            Dim Index As Integer
            Dim StrLastFirst(), q, Temp As String
            Dim Space As Integer
            If AlphabetizeFlag Then
                ReDim iIndex2(NUserName), iIndex(NUserName), StrLastFirst(NUserName)
                For Index = 1 To NUserName
                    If (OptionMask And UF_ALPHABETIZE) Then
                        StrLastFirst(Index) = UserNameFromIndex(Index, True)
                    Else
                        Temp = UserNameFromIndex(Index)
                        Space = InStr(Temp, " ")
                        If Space <= 0 Then
                            Space = 1 : q = ""
                        Else
                            q = Mid(Temp, 1, Space)
                        End If

                        'put first name at end if no last name
                        StrLastFirst(Index) = (Mid(Temp, Space).Trim + " " + q).ToUpper
                    End If

                    Select Case UserInfoRec(Index).Id
                        Case -28087, -22738, -28014, -22739, -22784
                            StrLastFirst(Index) = " " & StrLastFirst(Index)
                        Case -21846
                            StrLastFirst(Index) = "!" & StrLastFirst(Index)
                    End Select
                Next

                QSSort(StrLastFirst, NUserName, iIndex2, iIndex, False)
                Index2 = iIndex2(0)

            Else
                ReDim iIndex2(0)
            End If
            'populate the combo box
            Call ComboBoxPopulateBegin(ComboBox1)
            If (OptionMask And UF_ALL_USERS) Then ComboBoxAddItem(ComboBox1, "<all>", -1)
            Dim UzFlag As Boolean
            For Index = 1 To NUserName
                UzFlag = True
                If AlphabetizeFlag = False Then Index2 = Index

                'for CSDS program launch
                Dim q2 As String = UserNameFromIndex(Index2)
                If (CSDSFlag) Then
                    Select Case q2
                        Case "SQPROOF", "CSDS", "CSDS2"
                            UzFlag = False
                        Case Else
                            If UserInfoRec(Index2).Id = -28087 Then UzFlag = False
                    End Select
                End If

                If CoordinateDatabaseRequestFlag Then
                    If UserIsAdmin() = False Then
                        Select Case UserInfoRec(Index2).Id
                            Case LicensedUserId, CurrentUserId, -28087, -22738, -28014, -22739, -22784
                            Case Else : UzFlag = False
                        End Select
                    End If
                End If

                If (OptionMask And UF_LICENSED_USER_FIRST) Then
                    Select Case UserInfoRec(Index2).Id
                        Case -28087, -22738, -28014, -22739, -22784
                            UzFlag = False
                    End Select
                End If

                If UzFlag Then
                    If UserInfoRec(Index2).Id = UserInfoRec(MIN_USER_ID).Id Then q2 = UserNameFromIndex(MIN_USER_ID)

                    If (OptionMask And UF_LAST_NAME_FIRST) Then
                        Select Case UserInfoRec(Index2).Id
                            Case -28087, -22738, -22739, -22784
                            Case -28014
                                q2 = "Web Choreo Db"
                            Case Else
                                Space = InStr(q2, " ")
                                If Space > 0 Then
                                    Dim iSpace As Integer
                                    Do
                                        Dim Space2 As Integer = InStr(Space + 1, q2, " ")
                                        If Space2 > 0 Then Space = Space2
                                        iSpace = Space2
                                    Loop While iSpace > 0
                                    q2 = Mid(q2, Space).Trim + ", " + Mid(q2, 1, Space).Trim
                                End If
                        End Select
                    End If

                    'if in coordinate database, put <> around it
                    If (OptionMask And UF_ALL_COORDINATE_DATABASE) Then
                        Select Case UserInfoRec(Index2).Id
                            Case -28087, -22738, -28014, -22739, -22784
                                q2 = "<" + q2 + ">"
                        End Select
                    End If

                    Call ComboBoxAddItem(ComboBox1, q2, UserInfoRec(Index2).Id)
                End If

                If AlphabetizeFlag Then Index2 = iIndex2(Index2)
            Next
            If (OptionMask And UF_NONE_OF_THE_ABOVE) Then
                Call ComboBoxAddItem(ComboBox1, "<none of the above>", -23926)
            End If
            Call ComboBoxPopulateEnd(ComboBox1)

            'look for the current user
            If (OptionMask And UF_SELECT_CURRENT_USER) Then
                Call ComboBoxSetListIndexByItemData(ComboBox1, CurrentUserId, DummyFlag, 0)
            End If

            If AlphabetizeFlag Then
                ReDim iIndex2(0), iIndex(0), StrLastFirst(0)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Sub UserGetLicensedUser(ByVal ProgramMask As Short, ByVal ProgramVersionChangedFlag As Boolean, ByRef OkayFlag As Boolean, ByVal OptionMask As Short)
        Dim PromptedFlag As Boolean
        OkayFlag = True
        Try
            PromptedFlag = False
            UserKey = RegistryReadString(REG_USERKEY, "")
            Dim ResetFlag As Boolean = False
            If UserKey.Length <> 14 Then
                ResetFlag = True
            ElseIf ProgramVersionChangedFlag Then
                'see if its a demo userkey, if so reset it
                Dim FoundFlag As Boolean
                MeFindAccessKey(FoundFlag, OptionMask)
                Select Case CurrentUserId
                    Case -22738, -22739, -22784 'any demo user - since program has changed version we reset it
                        UserKey = ""
                        ResetFlag = True
                End Select
            End If

            If ResetFlag Then
                PromptedFlag = True
                PromptForUserKey()
            End If

            Dim FoundFlag2 As Boolean = False
            Do Until FoundFlag2
                MeFindAccessKey(FoundFlag2, OptionMask)
                If FoundFlag2 = False Then
                    Select Case MeInvalidUserKeyResponse(UserKey)
                        Case UKRES.CANCEL
                            OkayFlag = False : Exit Sub
                        Case UKRES.DOWNLOAD_FROM_WEB
                            UserInfoDownloadFile(1)
                            UserInfoRead(ProgramMask)
                        Case UKRES.RETRY
                            PromptedFlag = True
                            UserInfoRead(ProgramMask)
                            PromptForUserKey()
                    End Select
                End If
            Loop

            If PromptedFlag Then RegistryWriteString(REG_USERKEY, UserKey)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    Function UserNoneOfTheAbove(ByVal PassedUserId As Short) As Boolean
        UserNoneOfTheAbove = False
        Try
            Dim Index As Integer = -1
            UserNoneOfTheAbove = False
            Do While Index < NUserName And UserNoneOfTheAbove = False
                Index = Index + 1
                If PassedUserId = UserInfoRec(Index).Id Then UserNoneOfTheAbove = True
            Loop
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return Not UserNoneOfTheAbove
    End Function

    Sub UserInfoRead(ByVal ProgramMask As Short)
        Dim ErrStr As String = ""
        Try
            Dim DatabaseFile As String = FolderAndFilename(AppDataFolder, "userinfo.mdb")
            NUserName = 0
            ReDim UserInfoRec(NUserName + 1)
            If Not ExistFile(DatabaseFile) Then
                ErrStr = "File not found"
            Else
                Try
                    'open the database file
                    Dim ErrFlag As Boolean
                    Dim RsUser As DAO.Recordset

                    Dim MyDatabase As DAO.Database = MdbDatabaseOpenReadonly(DatabaseFile, ErrFlag)
                    If ErrFlag Then
                        ErrStr = "Database open error"
                        GoTo TryError
                    End If

                    'get limited scope recordset
                    Dim SqlParam As String = "SELECT * FROM UserTable ORDER BY UniqueId"
                    RsUser = RecordsetOpenSql(MyDatabase, SqlParam, ErrFlag, 0)

                    If ErrFlag Then
                        ErrStr = "Recordset open error"
                        GoTo TryError
                    End If

                    Dim FirstFlag As Boolean = True
                    Dim Key As String = "oink"
                    Dim NRead As Integer = 0
                    With RsUser
                        If .RecordCount <= 0 Then
                            ErrStr = "Recordset empty"
                            GoTo TryError
                        End If
                        NUserName = .RecordCount - 1
                        ReDim UserInfoRec(NUserName + 1)
                        .MoveFirst()
                        Dim Checksum As Short
                        Dim UniqueId As Integer
                        Do Until .EOF
                            'read the row
                            Dim StrTmp As String = RsGet_TextOrEmpty(RsUser, USER_DATABLOB)
                            Checksum = RsGet_Int16OrZero(RsUser, USER_CHECKSUM)
                            UniqueId = RsGet_Int32OrNegOne(RsUser, USER_UNIQUE_ID)
                            If FirstFlag Then
                                'handle the header record
                                FirstFlag = False
                                StrTmp = DecodeString(StrTmp, "database", "")
                                If False And Checksum2FromString(StrTmp) <> Checksum Then
                                    ErrStr = "checksum header mismatch"
                                    GoTo TryError
                                End If
                                Key = Mid(StrTmp, 1, 13)
                            Else
                                'decode the datablob
                                StrTmp = DecodeString(StrTmp, Key, "")
                                If False And Checksum2FromString(StrTmp) <> Checksum Then
                                    ErrStr = "data checksum mismatch"
                                    GoTo TryError
                                End If

                                Dim ArrayTok() As String = FindTok3(StrTmp, ";", 1)
                                If UBound(ArrayTok) <> 7 Then
                                    ErrStr = "Ubound <> 7"
                                    GoTo TryError
                                End If
                                If ArrayTok(1) <> ArrayTok(6) Then
                                    ErrStr = "Data wrong"
                                    GoTo TryError
                                End If
                                If ArrayTok(7) <> "#END#" Then
                                    ErrStr = "Can't find #END#"
                                    GoTo TryError
                                End If
                                Dim iCheck As Short = ValInt16(ArrayTok(5))
                                If (iCheck And ProgramMask) Then
                                    NRead = NRead + 1
                                    With UserInfoRec(NRead)
                                        .Id = ValInt16(ArrayTok(1))
                                        .FirstName = ArrayTok(2)
                                        .LastName = ArrayTok(4)
                                        .FullName = (ArrayTok(2) + " " + ArrayTok(4)).Trim
                                        .UserKey = ArrayTok(3)
                                        .LicenseMask = iCheck
                                    End With
                                End If
                            End If
                            .MoveNext()
                        Loop

                    End With

                    'close the database
                    Call RecordsetClose(RsUser)
                    Call MdbDatabaseClose(MyDatabase)

                    NUserName = NRead
                    ReDim Preserve UserInfoRec(NUserName + 1)

                Catch
                End Try
            End If

TryError:
            If ErrStr.Length > 0 Then
                ErrStr = ErrStr + vbCrLf + vbCrLf + "Fie = " + DatabaseFile
                MyMsgBox2NoReturn(ErrStr, MsgBoxStyle.Exclamation, "UserInfoRead Error", MMB2.NONE, 0, 0, 0, "", "", "")
            End If

            'fake out unknown user
            With UserInfoRec(NUserName + 1)
                .Id = -1
                .UserKey = ""
                .FullName = "Unknown"
                .FirstName = ""
                .LastName = "Unknown"
                .LicenseMask = 0
            End With

            'initialize the entry for max index for current user from the system, if any
            With UserInfoRec(0)
                .Id = CurrentUserId : .UserKey = "???" : .FullName = CurrentUserName
                .FirstName = "???" : .LastName = "???" : .LicenseMask = 0
            End With


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Sub UserSetCurrentUserId(ByVal UserId As Short, ByRef IER As Short)
        Const ERR_OKAY As Short = 0
        Const ERR_SOFT As Short = -1
        Const ERR_HARD As Short = -2
        Dim Index As Integer

        IER = ERR_OKAY
        Try
            If UserId = -23926 Then Exit Sub 'special code for none of the above

            UserFindInfo(UserId, Index, 0)
            If Index < 0 Or Index > NUserName + 1 Then
                'should never get here
                IER = ERR_HARD
                Exit Sub
            End If

            'Okay check for admin
            Dim FlagOkay As Boolean = True
            If LicensedUserId <> -21846 Then
                If UserId = -21846 Or UserId = -28087 Then
                    FlagOkay = False
                    Dim PasswordFlag As Boolean = True
                    Do While PasswordFlag
                        PasswordFlag = False
                        Dim Password As String = PasswordPrompt(0)
                        If Password.Length > 0 Then
                            If Password.Length = 6 Then
                                If Mid(Password, 1, 3) = "XXX" Then
                                    If Mid(Password, 4, 3) = "YYY" Then FlagOkay = True
                                End If
                            End If
                            If FlagOkay = False Then
                                Dim StrTmp As String = "Incorrect password, try again."
                                Call MyMsgBoxExclamation(StrTmp)
                                PasswordFlag = True
                            End If
                        End If
                    Loop
                End If
            End If

            If FlagOkay Then
                CurrentUserId = UserInfoRec(Index).Id

                UserInfoRec(0).Id = CurrentUserId
                UserInfoRec(0).FullName = UserInfoRec(Index).FullName
                CurrentUserName = UserNameFromIndex(0)
            Else
                IER = ERR_SOFT
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    Sub UserChangeId()

        Try
            Dim frm As New frmUserChangeId
            frm.ShowDialog()
            frm = Nothing
            CurrentUserName = UserNameFromUserId(CurrentUserId, 0)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    Private Sub MeFindAccessKey(ByRef FoundFlag As Boolean, ByVal OptionMask As Short)

        'User keys consist of the following:
        '
        'First Name
        'Last Name
        'User Key
        'Id Number

        Dim i, Major, Minor, Count As Integer
        Dim CurVersionStr As String
        Dim VersionStr As String = String.Empty
        FoundFlag = False
        Try

            'Part 1, special condition checks

            'make sure user key is 14 chars
            If UserKey.Length <> 14 Then Exit Sub

            If FoundFlag = False Then
                If Mid(UserKey, 1, 4) = "XXXX" Then
                    If Mid(UserKey, 6, 4) = "YYYY" Then
                        If Mid(UserKey, 11, 4) = "ZZZZ" Then
                            FoundFlag = True
                            LicensedUserId = 115
                        End If
                    End If
                End If

                If FoundFlag Then
                    'we multiple matches, see which one is current: MUST be one
                    FoundFlag = False
                    i = 0
                    Do While i < NUserName
                        i = i + 1
                        If UserInfoRec(i).Id = LicensedUserId Then
                            FoundFlag = True
                            LicensedUserId = UserInfoRec(i).Id
                            LicensedUserName = UserInfoRec(i).FullName
                            CurrentUserId = LicensedUserId
                            CurrentUserName = LicensedUserName.Trim
                            i = NUserName
                        End If
                    Loop
                End If
            End If

            'Part 2, standard check
            If FoundFlag = False Then
                i = 0
                Do While i < NUserName
                    i = i + 1
                    If UserInfoRec(i).UserKey = UserKey Then
                        FoundFlag = True
                        LicensedUserId = UserInfoRec(i).Id
                        LicensedUserName = UserInfoRec(i).FullName
                        CurrentUserId = LicensedUserId
                        CurrentUserName = LicensedUserName.Trim
                        i = NUserName
                    End If
                Loop
            End If

            Select Case CurrentUserId
                Case -22738
                    If OptionMask And LM_CSDS Then
                        'not acceptable license
                        FoundFlag = False
                        Dim StrTmp As String = "DEMO key not applicable for this version of the program"
                        MyMsgBoxExclamation(StrTmp)
                    End If
                Case 173, 213, 200, 1041
                    FoundFlag = False
                Case -22739, -22784
                    'check for access date
                    If CurrentUserId = -22739 Then
                        Major = 2010 : Minor = 3 : Count = 9 : VersionStr = "1.31.03"
                    ElseIf CurrentUserId = -22784 Then
                        Major = 2010 : Minor = 8 : Count = 12 : VersionStr = "1.31.11"
                    End If
                    If Today.Year > Major Then FoundFlag = False
                    If Today.Month < Minor Then FoundFlag = False
                    If Today.Month > Count Then FoundFlag = False

                    'check version
                    CurVersionStr = ProgramVersion(5)
                    If InStr(CurVersionStr, Major.ToString) <= 0 Then FoundFlag = False
                    i = InStr(CurVersionStr, " ")
                    If i > 1 Then CurVersionStr = CurVersionStr.Substring(0, i - 1)
                    If CurVersionStr > VersionStr Then FoundFlag = False

                    'check revision
                    Count = RegistryReadInt16(REG_REV_COUNT, 1)
                    If Count > 300 Then FoundFlag = False
                    Count = Count + 1
                    RegistryWriteInt32(REG_REV_COUNT, Count)

                Case Else
            End Select

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Public Sub UserPromptForKey(ByVal ProgramMask As Short, ByVal OptionMask As Short)
        Try
            Dim StrSave = UserKey
            Dim IdSave As Short = LicensedUserId
            Dim StrNameSave As String = LicensedUserName
            Dim IdCurSave As Short = CurrentUserId
            Dim StrCurSave As String = CurrentUserName
            UserKey = ""

            Dim HaveKeyFlag As Boolean = False
            PromptForUserKey()
            Dim Response As UKRES
            Do Until HaveKeyFlag
                MeFindAccessKey(HaveKeyFlag, OptionMask)
                If HaveKeyFlag = False Then
                    If UserKey = "____-____-____" Then
                        Response = UKRES.CANCEL
                    ElseIf UserKey = "    -    -    " Then
                        Response = UKRES.CANCEL
                    ElseIf UserKey = "-    -" Then
                        Response = UKRES.CANCEL
                    ElseIf UserKey.Trim.Length <= 0 Then
                        Response = UKRES.CANCEL
                    Else
                        Response = MeInvalidUserKeyResponse(UserKey)
                    End If
                    Select Case Response
                        Case UKRES.CANCEL
                            HaveKeyFlag = True
                            UserKey = StrSave
                            LicensedUserId = IdSave
                            LicensedUserName = StrNameSave
                            CurrentUserId = IdCurSave
                            CurrentUserName = StrCurSave
                        Case UKRES.DOWNLOAD_FROM_WEB
                            UserInfoDownloadFile(1)
                            UserInfoRead(ProgramMask)
                        Case UKRES.RETRY
                            UserInfoRead(ProgramMask)
                            PromptForUserKey()
                        Case Else
                            MsgBox("UKRES (Response) = " & Response.ToString)
                    End Select
                End If
            Loop
            If UserKey <> StrSave Then RegistryWriteString(REG_USERKEY, UserKey)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Function MeInvalidUserKeyResponse(ByRef UserKey As String) As UKRES
        Dim Program As Integer = 0
        Dim Reason As String = String.Empty
        Dim Title As String = ""
        MeInvalidUserKeyResponse = UKRES.CANCEL
        Try

            Select Case RegistryAppName()
                Case "CSDS", "CSDS2"
                    Program = LM_CSDS
                    Title = "Ellavan Square Dance System (CSDS)"
                    Reason = "To receive a User Key, you must have purchased the CSDS program.  If you have misplaced your User Key, please contact Jane or John Doe."
                Case "SQROT", "SQROT2"
                    Program = LM_SQROT
                    Title = "Square Rotation Program (SQROT)"
                    Reason = "To receive a User Key, you must have purchased the SQROT program.  If you have misplaced your User Key, please contact Jane or John Doe."
                Case Else
                    MsgBox("Invalid user key response - unknown program: " + RegistryAppName)
            End Select

            Dim Dlg As New frmUserKeyInvalid
            Dlg.ProgramId = Program
            Dlg.ProgramName = Title
            Dlg.HeaderStr = "Invalid User Key:  " + UserKey
            Dlg.MainStr = Reason
            Dlg.ShowDialog()
            MeInvalidUserKeyResponse = Dlg.Action
            Dlg = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Function
    Private Sub PromptForUserKey()
        Dim Title = ""
        Dim AppName As String = "SQROT"
        Select Case AppName
            Case "CSDS"
                Title = "Ellavan Square Dance System (CSDS)"
            Case "SQROT"
                Title = "Square Rotation Program (SQROT)"
        End Select
        Dim Frm As New frmUserKeyEnter
        Frm.CallingForm = frmMain
        Frm.ProgramName = Title
        Frm.UserKey = UserKey
        Frm.ShowDialog()
        If Frm.ModifiedFlag Then UserKey = Frm.UserKey
        Frm = Nothing
    End Sub

    Sub UserInfoGetPathname(ByRef NotExistFlag As Boolean, ByVal OptionMask As Short)
        Const MS_USERINFO_ME As Short = 1
        Dim FilePath As String = String.Empty
        Try
            Dim ErrStr, FileName, ExeFileName As String
            FileName = FolderAndFilename(AppDataFolder, "userinfo.mdb")
            NotExistFlag = Not ExistFile(FileName)
            If NotExistFlag Then
                ExeFileName = FolderAndFilename(My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName + ".exe")
                If InStr(1, ExeFileName, "\desktop", CompareMethod.Text) > 0 Then
                    FilePath = "on the Desktop"
                    ErrStr = RegistryAppName() & " is incorrectly installed." + vbCrLf + vbCrLf
                    ErrStr = ErrStr & "Program file = " & ExeFileName & vbCrLf + vbCrLf
                    ErrStr = ErrStr & "The program file (" & RegistryAppName() & ".EXE) should not reside " & FilePath
                    MyMsgBox2NoReturn(ErrStr, MsgBoxStyle.Exclamation, "", MMB2.ME, 1, 0, 0, "", "", "")
                Else
                    ErrStr = "File """ + FilenameFromPathname(FileName) + """ not found in " +
                             "folder """ + FolderFromPathname(FileName, 0) + """" + vbCrLf + vbCrLf + "Either" + vbCrLf + Space(5) + "1)  the application " +
                             "data folder is incorrect;" + vbCrLf + "or" + vbCrLf + Space(5) + "2)  the file """ + FilenameFromPathname(FileName) +
                             """ was inadvertently deleted;" + vbCrLf + "or" + vbCrLf + Space(5) + "3)  the program needs to be re-installed."
                    If (OptionMask And MS_USERINFO_ME) = 0 Then
                        MyMsgBox2NoReturn(ErrStr, MsgBoxStyle.Exclamation, "", MMB2.ME, 1, 0, 0, "", "", "")
                    End If
                End If
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Function UserNameFromIndex(ByVal Index As Integer, Optional ByVal LastNameThenFirstNameFlag As Boolean = False) As String
        UserNameFromIndex = String.Empty
        Try
            If LastNameThenFirstNameFlag Then
                With UserInfoRec(Index)
                    UserNameFromIndex = .LastName
                    If .FirstName.Length > 0 Then UserNameFromIndex = UserNameFromIndex + ", " + .FirstName
                End With
            Else
                UserNameFromIndex = UserInfoRec(Index).FullName
                If UserNameFromIndex.Length > 1 Then
                    If UserNameFromIndex.Substring(0, 1) = "2" Then
                        UserNameFromIndex = Mid(UserNameFromIndex, 2)
                    End If
                End If
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "Index = " & Index)
            UserNameFromIndex = "Bad User Index = " & Index
        End Try
    End Function
    Sub UserInfoDownloadFile(ByVal OptionMask As Short)
        Const MS_USERINFO_NO_PROMPT As Short = 1
        Dim UserInfoFlag As Boolean
        Dim ErrFlag As Boolean = True 'initialize to true
        Dim FnameStr As String = String.Empty
        Try
            If (OptionMask And MS_USERINFO_NO_PROMPT) = 0 Then
                Dim StrTmp As String = "Download the latest ""userinfo.mdb"" file from www.ellavan.example?"
                Dim Response As MsgBoxResult
                Response = MyMsgBox2(StrTmp, MsgBoxStyle.YesNo, "", MMB2.NONE, 0, 0, 0, "", "", "")
                If Response <> MsgBoxResult.Yes Then GoTo ExitRoutine
            End If
            MousePointerX.MousePushOld()
            Dim SqlDumpContents As Byte()
            SqlDumpContents = GetUrlContentsByteArray("https://www.ellavan.example/csdsupload/userinfo.mdb", ErrFlag)
            If Not ErrFlag Then
                'write to file
                FnameStr = FolderAndFilename(AppDataFolder, "userinfo.mdb")
                System.IO.File.WriteAllBytes(FnameStr, SqlDumpContents)
            End If
            MousePointerX.MousePopOld()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
ExitRoutine:
        If ErrFlag = False Then
            Dim StrTmp As String = "File successfully downloaded" + vbCrLf + vbCrLf + FnameStr + vbCrLf + FormatThreeCommas(FileLen(FnameStr)) + " bytes"
            MyMsgBox2NoReturn(StrTmp, MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
            UserInfoGetPathname(UserInfoFlag, 0)

        End If
    End Sub
    Function UserIsAdmin() As Boolean
        Return (CurrentUserId = -21846)
    End Function

End Module

End Namespace
