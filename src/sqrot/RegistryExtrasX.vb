' Offers three user-driven maintenance actions on the program's saved settings: exporting them to
' a text file, importing them from a chosen file, and deleting them. Each action uses the
' application name and section held by RegistryX, so RegistryInitialize must have run first, and
' each hands the registry work itself to RegFuncX. Import and clear report their outcome through
' ByRef flags instead of acting on it, which leaves restarting or exiting to the caller. All three
' catch their own exceptions and report them through ExceptionMessage rather than letting them
' escape.
Namespace sqrot
Module RegistryExtrasX
    ''' <summary>
    ''' The standard predefined Windows handle value for the HKEY_CURRENT_USER hive, passed when
    ''' listing and deleting values in RegistryExtrasClear.
    ''' </summary>
    Private Const HKEY_CURRENT_USER As Integer = &H80000001
    '
    '-----------------------------------------------------------------------------------------------
    '
    ' COLLECTION OF FUNCTIONS DOCUMENTED HEREIN
    '
    '   RegistryExtrasExport
    '   RegistryExtrasImport
    '   RegistryExtrasClear
    '
    '-----------------------------------------------------------------------------------------------
    '
    '---------------------------------------------------------------------------------------------------------------------------------------------------
    '
    ' Routname: RegistryExtrasExport
    '
    '---------------------------------------------------------------------------------------------------------------------------------------------------
    '
    ' Description: Export current registry data to a file.
    '
    '---------------------------------------------------------------------------------------------------------------------------------------------------
    '
    Public Sub RegistryExtrasExport(ByVal DefaultOutputFilePathname As String)
        Dim FileNumber As Integer
        Dim FileNumberFree As Boolean
        Dim SavePathname As String


        Try

            ' Copied into a local so GetOutputPathname can hand back the user's chosen path
            ' through its ByRef argument.
            SavePathname = DefaultOutputFilePathname
            GetOutputPathname("output file", SavePathname, ".TXT", 1, FileNumberFree, 0)
            ' When GetOutputPathname reports FileNumberFree as False, Exit Try skips both the
            ' export and the confirmation, so no file is written or announced.
            If Not FileNumberFree Then Exit Try

            ' Passes the current application name and section along with the chosen path, so the
            ' export covers the settings this program is using.
            RegFuncX.RegistryExport(RegistryAppName, RegistrySection, SavePathname, FileNumber)

            OutputFileCreated("", "Registry Export", SavePathname, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")

        Finally

        End Try

    End Sub
    '
    '----------------------------------------------------------------------
    '
    ' RegistryExtrasImport
    '
    '----------------------------------------------------------------------
    '
    Public Sub RegistryExtrasImport(ByRef ImportedFlag As Boolean, _
                                ByRef RestartFlag As Boolean)
        Dim ImportedCount As Integer

        Dim InputPathname As String
        Dim IsFolderFlag As Boolean
        Dim PathnameOk As Boolean
        Dim MsgString As String
        Dim MsgBTNresult As MsgBoxResult

        Try
            ' Both flags are cleared first so that a cancelled file choice or any exception leaves
            ' the caller with False for each.
            ImportedFlag = False
            RestartFlag = False

            InputPathname = String.Empty

            GetInputPathname("Registry file", _
                             InputPathname, _
                             "", _
                             -1, _
                             PathnameOk, _
                             IsFolderFlag, _
                             64)

            ' Nothing is imported when the user cancels or the path is not accepted.
            If Not PathnameOk Then Exit Try

            RegFuncX.RegistryImport(InputPathname, ImportedCount, "", "")

            ' Set once RegistryImport returns without raising, even when it reports zero settings
            ' imported.
            ImportedFlag = True

            '
            '                           ***************
            '                           * WARNING WARNING WARNING
            '                           ***************
            ' You MUST restart any application after clearing its registration or some 
            ' registry values will be reset in the application.
            '

            MsgString = Plural(ImportedCount, "registry setting", 513) & "imported."
            ' A restart is offered only when something was imported; with zero imported the user
            ' just sees an OK-only notice.
            If ImportedCount > 0 Then
                MsgString = MsgString & vbCrLf & vbCrLf & _
                            RegistryAppName() & " should now be restarted." & vbCrLf & vbCrLf & _
                            "Restart the Program?"

                MsgBTNresult = MyMsgBox2(MsgString, _
                                         MsgBoxStyle.OkCancel, _
                                         "Registry Import", _
                                         MMB2.ME, _
                                         4611, _
                                         0, 0, "", "", "Restart")

                ' Only the OK answer sets RestartFlag; this routine never restarts anything
                ' itself, so the caller must act on the flag.
                RestartFlag = (MsgBTNresult = MsgBoxResult.Ok)

            Else
                MyMsgBox2NoReturn(MsgString, _
                                  MsgBoxStyle.OkOnly, _
                                  "Registry Import", _
                                  MMB2.NONE, _
                                  0, _
                                  0, 0, "", "", "")
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")

        Finally

        End Try

    End Sub
    '
    '----------------------------------------------------------------------
    '
    ' RegistryExtrasClear
    '
    '----------------------------------------------------------------------
    '
    Public Sub RegistryExtrasClear(ByVal ProgramName As String, _
                                   ByRef ClearedFlag As Boolean, _
                                   ByVal Mmb2IconId As MMB2, _
                                   ByRef KeysToKeepArray() As String)

        Dim CompanyKeyString As String
        Dim ObjectKey As String = String.Empty
        Dim ObjectValue As String = String.Empty

        Dim MsgString As String
        Dim MsgBTNresult As MsgBoxResult
        Dim MsgTitle As String

        Dim MaxObjectKeys As Integer
        Dim ObjectKeysArray() As String
        Dim ObjectKeyCount As Integer
        Dim KeyIndex As Integer

        ' Cleared before the Try so that declining either prompt, or an exception, returns False.
        ClearedFlag = False

        Try

            MsgString = "Clear " & ProgramName & " registry settings?"
            MsgTitle = "Confirm Clear " & ProgramName & " Registry Settings"
            ' First of two confirmations; DefaultButton2 makes No the default, so pressing Enter
            ' clears nothing.
            MsgBTNresult = MyMsgBox2(MsgString, _
                                     MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, _
                                     MsgTitle, _
                                     Mmb2IconId, _
                                     512, _
                                     0, 0, "", "", "")

            If MsgBTNresult = MsgBoxResult.Yes Then

                MsgString = "All " & ProgramName & " registry settings will be cleared" & vbCrLf & vbCrLf & _
                            "This includes colors, fonts, window sizes, window positions," & vbCrLf & _
                            "default folders, and other settings." & vbCrLf & vbCrLf & _
                            "The registry will be cleared, then " & ProgramName & " will exit." & vbCrLf & vbCrLf & _
                            "Do you want to continue?"

                ' Second, more explicit confirmation, again defaulting to Cancel; only OK goes on
                ' to deletion.
                MsgBTNresult = MyMsgBox2(MsgString, _
                                         MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2, _
                                         "Last Chance Warning", _
                                         Mmb2IconId, _
                                         18, _
                                         0, 0, "", "", "")

                If MsgBTNresult = MsgBoxResult.Ok Then

                    ' Builds the key path under HKEY_CURRENT_USER where SaveSetting keeps this
                    ' program's values, in the form Software\VB and VBA Program
                    ' Settings\app\section.
                    CompanyKeyString = VB_REGISTRY_SECTION & "\" & RegistryAppName() & "\" & RegistrySection()

                    MaxObjectKeys = 50
                    ' Names are all gathered before any deletion so removing values cannot disturb
                    ' the enumeration; slot 0 stays unused and names occupy 1 to ObjectKeyCount.
                    ReDim ObjectKeysArray(MaxObjectKeys)
                    ObjectKeyCount = 0
                    ' The running count is passed on each call, 0 first and then the number of
                    ' names collected so far; the loop ends once ObjectValue comes back as the
                    ' string Not Found.
                    RegFuncX.ReadRegistryGetAll(HKEY_CURRENT_USER, CompanyKeyString, ObjectKeyCount, ObjectKey, ObjectValue)
                    Do While ObjectValue <> "Not Found"
                        ObjectKeyCount = ObjectKeyCount + 1
                        ' Grows the array in steps of 50: the 51st name raises the upper bound
                        ' from 50 to 100, and Preserve keeps the names already stored.
                        If ObjectKeyCount > MaxObjectKeys Then
                            MaxObjectKeys = MaxObjectKeys + 50
                            ReDim Preserve ObjectKeysArray(MaxObjectKeys)
                        End If
                        ObjectKeysArray(ObjectKeyCount) = ObjectKey
                        RegFuncX.ReadRegistryGetAll(HKEY_CURRENT_USER, CompanyKeyString, ObjectKeyCount, ObjectKey, ObjectValue)
                    Loop

                    '
                    ' If program had defined arrays of forms and other objects for registry storage,
                    ' then OK to delete all keys here. However, if not,
                    ' then we must check which keys NOT to delete.
                    ' 
                    For KeyIndex = 1 To ObjectKeyCount
                        '
                        ' Only delete key if not a member of the keys-to-keep array
                        '
                        If IndexOfValueInStringArray(ObjectKeysArray(KeyIndex), KeysToKeepArray, 0, KeysToKeepArray.Length - 1, 1) = -1 Then
                            ' Only names for which the lookup returned -1, meaning absent from
                            ' KeysToKeepArray, reach this delete, so kept names survive the clear.
                            RegFuncX.RegistryDeleteValue(HKEY_CURRENT_USER, CompanyKeyString, ObjectKeysArray(KeyIndex))
                        End If
                    Next

                    ' Set only after the delete loop finishes; the program exit described in the
                    ' warning is left to the caller acting on ClearedFlag.
                    ClearedFlag = True
                End If
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")

        Finally

        End Try

    End Sub

End Module
End Namespace
