' Reads and writes rotation data in the shared RotationDatabase through DAO recordsets. It looks
' up dancer names, statuses, roles and partners, and bulk-updates Status and PaidFlag in
' RotDancerTable. It also round-trips per-tip data between the in-memory NameTipRec and TipDataRec
' arrays and the NameTipRecTable and TipDataTable tables. Most routines build a SQL string from
' the given ids, open a recordset, check ErrFlag, read the first or every row and close it.
' Failures do not propagate: exceptions go to ExceptionMessage, and callers get a default such as
' False, an empty string, -100, -1 or "???".
Option Explicit On

Imports dao

Namespace sqrot
''' <summary>
''' Every member is a public module routine using the global RotationDatabase and keeps no state of
''' its own. TipDataWriteAll reads the shared NameTipRec, TipDataRec and DancerInfoRec arrays, and
''' TipDataReadAll fills NameTipRec and TipDataRec.
''' </summary>
Module SqrotDatabaseX
    ''' <summary>
    ''' Tab index in frmPreferencesGlobal.TabControl1, passed to SQROTX.ShowPreferencesGlobal.
    ''' </summary>
    Public Enum PrefDialogPage As Integer
        SCANNER = 5
    End Enum

    ''' <summary>
    ''' Returns True when NameTipRecTable holds at least one row for this dancer in this rotation
    ''' with Square above zero. A failed open or an exception leaves the initial False.
    ''' </summary>
    Public Function DancerHasDancedATip(ByVal RotationId As Int32, ByVal DancerId As Int32) As Boolean

        DancerHasDancedATip = False

        Try

            Dim ErrFlag As Boolean

            Dim RecordsetRot As DAO.Recordset

            Dim STmp As String
            ' TipDataWriteAll stores each tip's SetNumber in Square, so this filter keeps only
            ' tips where the dancer was placed in a set numbered 1 or higher; the default
            ' SetNumber of -2 never matches.
            STmp = "SELECT * FROM NameTipRecTable WHERE RotationId = " & RotationId _
              & " AND DancerId = " & DancerId _
              & " AND Square > 0"
            RecordsetRot = RecordsetOpenSql(RotationDatabase, STmp, ErrFlag, 0)
            If ErrFlag Then
                DancerHasDancedATip = False
                Exit Function
            End If

            ' Only the existence of a row matters here; no field is read.
            DancerHasDancedATip = (RecordsetRot.RecordCount > 0)

            RecordsetClose(RecordsetRot)

        Catch ex As Exception

            ExceptionMessage(ex, "")

        End Try

    End Function

    ''' <summary>
    ''' One UPDATE moves every dancer of the rotation whose Status is -1, -5, -6 or -4 to Status 0.
    ''' Rows with any other status, and rows of other rotations, are left as they are.
    ''' </summary>
    Public Sub AdvanceSitoutAndMustDanceToReady(ByVal RotationId As Int32)

        Try

            Dim STmp As String
            STmp = "UPDATE RotDancerTable SET Status = " & 0 _
              & " WHERE RotationId = " & RotationId _
              & " AND (Status = " & -1 _
              & " OR Status = " & -5 _
              & " OR Status = " & -6 _
              & " OR Status = " & -4 _
              & ")"
            SqlExecute(RotationDatabase, STmp, 0)

        Catch ex As Exception

            ExceptionMessage(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' Sets every dancer's Status in the rotation to DesiredStatus except rows already at -7, which
    ''' keep it. For example, with DesiredStatus 0, statuses 3, -1 and -7 become 0, 0 and -7.
    ''' </summary>
    Public Sub UpdateAllStatus(ByVal RotationId As Int32, ByVal DesiredStatus As Int32)

        Try

            Dim STmp As String
            STmp = "UPDATE RotDancerTable SET Status = " & DesiredStatus _
              & " WHERE RotationId = " & RotationId _
              & " AND Status <> " & -7

            SqlExecute(RotationDatabase, STmp, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub
    Public Sub UpdateAllPaid(ByVal RotationId As Int32, ByVal DesiredPaidFlag As Boolean)

        Try

            ' Concatenating a Boolean puts its text True or False into the SQL. There is no status
            ' filter, so every dancer row of the rotation gets the same PaidFlag.
            Dim STmp As String = "UPDATE RotDancerTable SET PaidFlag = " & DesiredPaidFlag _
              & " WHERE RotationId = " & RotationId

            SqlExecute(RotationDatabase, STmp, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the Status of the dancer's RotDancerTable row. The result is -100 when the open
    ''' fails, no row matches or an exception occurs, so -100 means no status was read.
    ''' </summary>
    Public Function DancerGetStatus(ByVal RotationId As Int32, ByVal DancerId As Int32) As Int32

        DancerGetStatus = -100


        Try

            Dim ErrFlag As Boolean

            Dim RecordsetRos As DAO.Recordset

            Dim STmp As String
            STmp = "SELECT * FROM RotDancerTable WHERE RotationId = " & RotationId _
              & " AND DancerId = " & DancerId
            RecordsetRos = RecordsetOpenSql(RotationDatabase, STmp, ErrFlag, RosOptionMask)
            If ErrFlag Then
                ' When SlaveModeFlag is set, a failed open is followed by SlaveModeTestConnection
                ' before returning. The same step appears in every routine here that opens with
                ' RosOptionMask.
                If SlaveModeFlag Then
                    SlaveModeTestConnection()
                End If
                DancerGetStatus = -100
                Exit Function
            End If

            With RecordsetRos
                ' If several rows match, only the first one's Status is used.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    DancerGetStatus = RsGet_Int32OrZero(RecordsetRos, "Status")
                End If
            End With


            RecordsetClose(RecordsetRos)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Function
    Public Function DancerNameFromDancerId(ByVal DancerId As Int32) As String

        ' Stays empty when the open fails, no DancerTable row matches or an exception occurs.
        DancerNameFromDancerId = String.Empty

        Try

            Dim ErrFlag As Boolean

            Dim RecordsetD As DAO.Recordset

            Dim STmp As String
            STmp = "SELECT * FROM DancerTable WHERE DancerId = " & DancerId
            RecordsetD = RecordsetOpenSql(RotationDatabase, STmp, ErrFlag, 0)
            If ErrFlag Then
                Exit Function
            End If

            With RecordsetD
                If .RecordCount > 0 Then
                    .MoveFirst()
                    ' Trim removes the joining space when a part is empty. For example, "Ann" and
                    ' "" give "Ann", and two empty parts give an empty string.
                    DancerNameFromDancerId = (RsGet_TextOrEmpty(RecordsetD, "FirstName") _
                      & " " _
                      & RsGet_TextOrEmpty(RecordsetD, "LastName")).Trim
                End If
            End With

            RecordsetClose(RecordsetD)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Function
    ''' <summary>
    ''' Returns the rotation's own SingleName for the dancer, trimmed, or an empty string on a
    ''' failed open, no matching row or an exception.
    ''' </summary>
    Public Function SingleNameFromDancerId(ByVal RotationId As Int32, ByVal DancerId As Int32) As String

        SingleNameFromDancerId = String.Empty

        Try

            Dim ErrFlag As Boolean

            Dim RecordsetRot As DAO.Recordset

            Dim STmp As String
            STmp = "SELECT * FROM RotDancerTable WHERE RotationId = " & RotationId _
              & " AND DancerId = " & DancerId
            RecordsetRot = RecordsetOpenSql(RotationDatabase, STmp, ErrFlag, 0)
            If ErrFlag Then
                Exit Function
            End If

            With RecordsetRot
                If .RecordCount > 0 Then
                    .MoveFirst()
                    SingleNameFromDancerId = RsGet_TextOrEmpty(RecordsetRot, "SingleName").Trim
                End If
            End With

            RecordsetClose(RecordsetRot)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Function
    ''' <summary>
    ''' Same lookup as SingleNameFromDancerId, but it opens with RosOptionMask, accepts the row only
    ''' when RecordCount is exactly 1, and returns SingleName without trimming.
    ''' </summary>
    Public Function LongNameFromDancerId(ByVal RotationId As Int32, ByVal DancerId As Int32) As String

        LongNameFromDancerId = String.Empty

        Try


            Dim ErrFlag As Boolean

            Dim RecordsetRot As DAO.Recordset

            Dim STmp As String
            STmp = "SELECT * FROM RotDancerTable WHERE RotationId = " & RotationId _
              & " AND DancerId = " & DancerId
            RecordsetRot = RecordsetOpenSql(RotationDatabase, STmp, ErrFlag, RosOptionMask)
            If ErrFlag Then
                If SlaveModeFlag Then
                    SlaveModeTestConnection()
                End If
                Exit Function
            End If

            With RecordsetRot
                If .RecordCount = 1 Then    ' should only be one.
                    .MoveFirst()
                    LongNameFromDancerId = RsGet_TextOrEmpty(RecordsetRot, "SingleName")
                End If
            End With

            RecordsetClose(RecordsetRot)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Function

    ''' <summary>
    ''' Combines SingleName with ShortName from the dancer's RotDancerTable row. It returns "???"
    ''' when the open fails or an exception is raised.
    ''' </summary>
    Public Function IdentifyingName(ByVal RotationId As Int32, ByVal DancerId As Int32) As String

        Dim ErrFlag As Boolean

        Try


            Dim SingleName As String = String.Empty
            Dim ShortName As String = String.Empty
            Dim STmp As String = "SELECT * FROM RotDancerTable WHERE RotationId = " & RotationId _
              & " AND DancerId = " & DancerId
            Dim RecordsetRot As DAO.Recordset = RecordsetOpenSql(RotationDatabase, STmp, ErrFlag, 0)
            If ErrFlag Then
                GoTo ExitTry1
            End If

            ' When RecordCount is not 1, both names stay empty and the result below is an empty
            ' string, not "???".
            With RecordsetRot
                If .RecordCount = 1 Then    ' should only be one.
                    .MoveFirst()
                    SingleName = RsGet_TextOrEmpty(RecordsetRot, "SingleName")
                    ShortName = RsGet_TextOrEmpty(RecordsetRot, "ShortName")
                End If
            End With

            RecordsetClose(RecordsetRot)

            ' For example, SingleName "Ann" with ShortName "Ann B." gives "Ann  --  Ann B." (two
            ' spaces each side). ShortName "" or "Ann" gives just "Ann".
            If ShortName.Length <= 0 Or ShortName = SingleName Then
                IdentifyingName = SingleName
            Else
                IdentifyingName = SingleName & "  --  " & ShortName
            End If

        Catch ex As Exception

            ExceptionMessage(ex, "")
            GoTo ExitTry1

        End Try

        ' Leaving here skips the ExitTry1 label, so a successful result is not overwritten. Only
        ' the ErrFlag branch and the Catch jump to the label.
        Exit Function

ExitTry1:

        IdentifyingName = "???"

    End Function
    ''' <summary>
    ''' Fills FirstName and LastName from DancerTable, each trimmed. The outputs are cleared before
    ''' the query, so after a failed open or a missing row the caller gets two empty strings, never
    ''' its own earlier values.
    ''' </summary>
    Public Sub FirstAndLastNameFromDancerId(ByVal DancerId As Int32, ByRef FirstName As String, ByRef LastName As String)

        Dim ErrFlag As Boolean

        FirstName = String.Empty
        LastName = String.Empty

        Try

            Dim STmp As String
            STmp = "SELECT * FROM DancerTable WHERE DancerId = " & DancerId
            Dim RecordsetD As DAO.Recordset = RecordsetOpenSql(RotationDatabase, STmp, ErrFlag, RosOptionMask)
            If ErrFlag Then
                If SlaveModeFlag Then
                    SlaveModeTestConnection()
                End If
                Exit Sub
            End If

            With RecordsetD
                If .RecordCount > 0 Then
                    .MoveFirst()
                    FirstName = RsGet_TextOrEmpty(RecordsetD, "FirstName").Trim
                    LastName = RsGet_TextOrEmpty(RecordsetD, "LastName").Trim
                End If
            End With

            RecordsetClose(RecordsetD)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Sub
    ''' <summary>
    ''' Counts the rotation's RotDancerTable rows by Role: 1 adds to NRoleBoy, 2 to NRoleGirl and 3
    ''' to NRoleAny. The counters are zeroed first, so a failed open returns all three as zero.
    ''' </summary>
    Public Sub CountRolesFromRotationId(ByVal RotationId As Int32, ByRef NRoleBoy As Int32, ByRef NRoleGirl As Int32, ByRef NRoleAny As Int32)

        Dim ErrFlag As Boolean

        NRoleBoy = 0
        NRoleGirl = 0
        NRoleAny = 0

        Try

            Dim STmp As String
            STmp = "SELECT * FROM RotDancerTable WHERE RotationId = " & RotationId
            Dim RecordsetRot As DAO.Recordset = RecordsetOpenSql(RotationDatabase, STmp, ErrFlag, 0)
            If ErrFlag Then
                Exit Sub
            End If

            With RecordsetRot
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        Select Case RsGet_Int32OrNegOne(RecordsetRot, "Role")
                            Case 2 : NRoleGirl = NRoleGirl + 1
                            Case 1 : NRoleBoy = NRoleBoy + 1
                            Case 3 : NRoleAny = NRoleAny + 1
                            ' Any other Role value is not counted. Each such row shows its own
                            ' message box naming its RotDancerId, and the loop then carries on
                            ' with the next row.
                            Case Else
                                Dim ID2 As Int32 = RsGet_Int32OrNegOne(RecordsetRot, "RotDancerId")
                                Dim M1 As String = "CountRolesFromRotationId BAD ROLE, RotationId=" & RotationId & _
                                "  RotDancerId=" & ID2
                                MyMsgBox2NoReturn(M1, MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
                        End Select
                        .MoveNext()
                    Loop
                End If
            End With

            RecordsetClose(RecordsetRot)

        Catch ex As Exception

            ExceptionMessage(ex, "")

        End Try


    End Sub
    ''' <summary>
    ''' Loads the rotation's stored grid into NameTipRec and its per-tip records into TipDataRec, in
    ''' two passes. NameTipRec must already be sized for NumberOfDancers by NumberOfTips. FromWhere
    ''' only labels the error messages.
    ''' </summary>
    Public Sub TipDataReadAll(ByVal RotationId As Int32, ByVal FromWhere As String)

        ' reads all name/tip and all tip information into memory

        Dim ErrFlag As Boolean
        Dim STmp As String

        Dim ITip As Int32
        Dim IDancer As Int32
        Dim ITime As Int32

        Try

            ' start out with everybody sit out
            For ITip = 1 To NumberOfTips
                For IDancer = 1 To NumberOfDancers
                    With NameTipRec(IDancer, ITip)
                        ' These defaults stay in every cell that no stored row overrides. They
                        ' also stay in every cell if the query below fails, since the reset runs
                        ' first.
                        .Role = -1
                        .SetNumber = -2
                        .PartnerId = 0
                    End With
                Next
            Next

            STmp = "SELECT * FROM NameTipRecTable WHERE RotationId = " & RotationId
            Dim RecordsetRot As DAO.Recordset = RecordsetOpenSql(RotationDatabase, STmp, ErrFlag, 0)
            If ErrFlag Then
                Exit Sub
            End If

            With RecordsetRot
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        ' Stored rows carry the dancer's id, not the array index.
                        ' DancerIdToDancerIndex turns it back into the index that id has now in
                        ' memory.
                        IDancer = DancerIdToDancerIndex(RsGet_Int32OrNegOne(RecordsetRot, "DancerId"))
                        ITip = RsGet_Int32OrNegOne(RecordsetRot, "TipNumber")
                        ' A row with a non-positive index or tip number is not stored. It is
                        ' reported with FromWhere, and reading goes on.
                        If IDancer > 0 And ITip > 0 Then
                            With NameTipRec(IDancer, ITip)
                                .SetNumber = RsGet_Int32OrNegOne(RecordsetRot, "Square")
                                .PartnerId = RsGet_Int32OrNegOne(RecordsetRot, "PartnerId")
                                .Role = RsGet_Int32OrNegOne(RecordsetRot, "Role")
                            End With
                        Else
                            Dim M1 As String = "TipDataReadAll - bad Dancer and/or Tip" & vbCrLf _
                              & vbCrLf _
                              & "IDancer = " & IDancer & vbCrLf _
                              & "ITip = " & ITip & vbCrLf _
                              & "FromWhere = " & FromWhere
                            MyMsgBox2NoReturn(M1, MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
                        End If
                        .MoveNext()
                    Loop
                End If
            End With

            RecordsetClose(RecordsetRot)

            ' This second pass fills TipDataRec. Tips with no stored row keep whatever TipDataRec
            ' already held, because this routine never resets them.
            STmp = "SELECT * FROM TipDataTable WHERE RotationId = " & RotationId
            RecordsetRot = RecordsetOpenSql(RotationDatabase, STmp, ErrFlag, 0)
            If ErrFlag Then
                Exit Sub
            End If


            With RecordsetRot
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        ITip = RsGet_Int32OrNegOne(RecordsetRot, "TipNumber")
                        If ITip > 0 Then
                            With TipDataRec(ITip)
                                .TipGenerationDateTime = RsGet_Date(RecordsetRot, "TipGenerationDateTime")
                                .TipFlagsMask = RsGet_Int16OrZero(RecordsetRot, "TipFlagsMask")
                                .TipType = RsGet_Int32OrNegOne(RecordsetRot, "TipType")
                                .PriorStatusValidFlag = RsGet_BooleanOrFalse(RecordsetRot, "PriorStatusValidFlag")
                                .NumDancersThisTip = RsGet_Int32OrZero(RecordsetRot, "NumDancersThisTip")
                                ' The count is clamped to 1 through 600, with out-of-range values
                                ' forced to 600. For example, 0 or 700 become 600, and 250 stays
                                ' 250.
                                If .NumDancersThisTip <= 0 Or .NumDancersThisTip > 600 Then
                                    .NumDancersThisTip = 600
                                End If
                                ' Each blob is decoded into NumDancersThisTip values, the same
                                ' count TipDataWriteAll used to encode it.
                                .PriorStatus = ByteArrayToInt32Array(RsGet_ByteArrayLongBinary(RecordsetRot, "PriorStatusBlob"), .NumDancersThisTip)
                                .RoleThisTip = ByteArrayToInt32Array(RsGet_ByteArrayLongBinary(RecordsetRot, "RoleThisTipBlob"), .NumDancersThisTip)
                                .PartnerIdThisTip = ByteArrayToInt32Array(RsGet_ByteArrayLongBinary(RecordsetRot, "PartnerIdThisTipBlob"), .NumDancersThisTip)
                                .DancerId = ByteArrayToInt32Array(RsGet_ByteArrayLongBinary(RecordsetRot, "DancerIdBlob"), .NumDancersThisTip)
                                ' ReDim Preserve gives each array an upper bound of 600 (indexes 0
                                ' to 600) and keeps the decoded values. Every tip's arrays
                                ' therefore end up the same size, whatever count was stored.
                                ReDim Preserve .PriorStatus(600)
                                ReDim Preserve .RoleThisTip(600)
                                ReDim Preserve .PartnerIdThisTip(600)
                                ReDim Preserve .DancerId(600)
                                ' Slots past the stored count are zeroed. For example, with 250
                                ' dancers, indexes 251 through 600 become 0 in all four arrays.
                                ' With a count of 600 the loop does not run.
                                For ITime = .NumDancersThisTip + 1 To 600
                                    .PriorStatus(ITime) = 0
                                    .RoleThisTip(ITime) = 0
                                    .PartnerIdThisTip(ITime) = 0
                                    .DancerId(ITime) = 0
                                Next
                            End With
                        Else
                            Dim M1 As String = "TipDataReadAll - bad tip number" & vbCrLf _
                              & vbCrLf _
                              & "ITip=" & ITip & vbCrLf _
                              & "FromWhere = " & FromWhere
                            MyMsgBox2NoReturn(M1, MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
                        End If
                        .MoveNext()
                    Loop
                End If
            End With

            RecordsetClose(RecordsetRot)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Sub
    ''' <summary>
    ''' Replaces the rotation's rows in NameTipRecTable and TipDataTable with the in-memory arrays.
    ''' It deletes first and then adds new rows, so TipDataReadAll later reloads exactly this state.
    ''' </summary>
    Public Sub TipDataWriteAll(ByVal RotationId As Int32)

        Dim ErrFlag As Boolean

        Try

            Dim STmp As String
            STmp = "DELETE FROM NameTipRecTable WHERE RotationId = " & RotationId
            SqlExecute(RotationDatabase, STmp, 0)

            Dim RecordsetRot As DAO.Recordset = RecordsetOpenTable(RotationDatabase, "NameTipRecTable", ErrFlag, 0)
            If ErrFlag Then
                Exit Sub
            End If

            With RecordsetRot
                ' Writes one row per dancer per tip, including cells still at their defaults. For
                ' example, 20 dancers and 8 tips give 160 rows.
                For IDancer As Int32 = 1 To NumberOfDancers
                    ' The DancerId column gets the dancer's id from DancerInfoRec rather than the
                    ' array index, which TipDataReadAll maps back through DancerIdToDancerIndex.
                    Dim InternalDancerId As Int32 = DancerInfoRec(IDancer).DancerId
                    For ITip As Int32 = 1 To NumberOfTips
                        .AddNew()
                        RsUpdate_Int32(RecordsetRot, "RotationId", RotationId)
                        RsUpdate_Int32(RecordsetRot, "TipNumber", ITip)
                        With NameTipRec(IDancer, ITip)
                            RsUpdate_Int32(RecordsetRot, "DancerId", InternalDancerId)
                            RsUpdate_Int32(RecordsetRot, "Square", .SetNumber)
                            RsUpdate_Int32(RecordsetRot, "PartnerId", .PartnerId)
                            RsUpdate_Int32(RecordsetRot, "Role", .Role)
                        End With
                        ' In DAO, each AddNew must be followed by Update before the next AddNew,
                        ' or the pending row is discarded.
                        .Update(UpdateTypeEnum.dbUpdateRegular, False)
                    Next
                Next
            End With

            RecordsetClose(RecordsetRot)

            STmp = "DELETE FROM TipDataTable WHERE RotationId = " & RotationId
            SqlExecute(RotationDatabase, STmp, 0)

            RecordsetRot = RecordsetOpenTable(RotationDatabase, "TipDataTable", ErrFlag, 0)
            If ErrFlag Then
                Exit Sub
            End If

            With RecordsetRot

                ' Writes one TipDataTable row per tip, numbered 1 through NumberOfTips.
                For ITip As Int32 = 1 To NumberOfTips

                    .AddNew()
                    RsUpdate_Int32(RecordsetRot, "RotationId", RotationId)
                    RsUpdate_Int32(RecordsetRot, "TipNumber", ITip)
                    With TipDataRec(ITip)
                        RsUpdate_Date(RecordsetRot, "TipGenerationDateTime", .TipGenerationDateTime, 0)
                        RsUpdate_Int16(RecordsetRot, "TipFlagsMask", .TipFlagsMask)
                        RsUpdate_Int32(RecordsetRot, "TipType", .TipType)
                        RsUpdate_Boolean(RecordsetRot, "PriorStatusValidFlag", .PriorStatusValidFlag)
                        ' This is the same clamp as on the read side, but it changes TipDataRec
                        ' itself, so the saved count and the encoded blob length agree. A count of
                        ' 0 is saved as 600, with 600 values encoded.
                        If .NumDancersThisTip <= 0 Or .NumDancersThisTip > 600 Then
                            .NumDancersThisTip = 600
                        End If
                        RsUpdate_Int32(RecordsetRot, "NumDancersThisTip", .NumDancersThisTip)
                        ' Each blob holds the first NumDancersThisTip values of its array, the
                        ' count TipDataReadAll decodes with.
                        RsUpdate_ByteArrayLongBinary(RecordsetRot, "PriorStatusBlob", Int32ArrayToByteArray(.PriorStatus, .NumDancersThisTip), .NumDancersThisTip)
                        RsUpdate_ByteArrayLongBinary(RecordsetRot, "RoleThisTipBlob", Int32ArrayToByteArray(.RoleThisTip, .NumDancersThisTip), .NumDancersThisTip)
                        RsUpdate_ByteArrayLongBinary(RecordsetRot, "PartnerIdThisTipBlob", Int32ArrayToByteArray(.PartnerIdThisTip, .NumDancersThisTip), .NumDancersThisTip)
                        RsUpdate_ByteArrayLongBinary(RecordsetRot, "DancerIdBlob", Int32ArrayToByteArray(.DancerId, .NumDancersThisTip), .NumDancersThisTip)
                    End With
                    .Update(UpdateTypeEnum.dbUpdateRegular, False)

                Next

            End With

            RecordsetClose(RecordsetRot)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Sub
    ''' <summary>
    ''' Reads PartnerDancerId and CoupleName from the dancer's DancerTable row. If the open fails or
    ''' no row matches, PartnerId keeps -1 and CoupleName stays empty.
    ''' </summary>
    Public Sub DancerIdToPartnerIdAndCoupleName(ByVal DancerId As Int32, ByRef PartnerId As Int32, ByRef CoupleName As String)

        PartnerId = -1          ' no partner
        CoupleName = String.Empty

        Dim ErrFlag As Boolean

        Try

            Dim SQLstring As String = "SELECT * FROM DancerTable WHERE DancerId = " & DancerId
            Dim RecordsetD As DAO.Recordset = RecordsetOpenSql(RotationDatabase, SQLstring, ErrFlag, 0)
            If ErrFlag Then
                Exit Sub
            End If

            With RecordsetD
                If .RecordCount > 0 Then
                    .MoveFirst()
                    ' If several rows match, only the first supplies both values.
                    PartnerId = RsGet_Int32OrNegOne(RecordsetD, "PartnerDancerId")
                    CoupleName = RsGet_TextOrEmpty(RecordsetD, "CoupleName")
                End If
            End With

            RecordsetClose(RecordsetD)

        Catch ex As Exception

            ExceptionMessage(ex, "")

        End Try

    End Sub

End Module
End Namespace
