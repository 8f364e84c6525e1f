Imports sqrot.SQROTX
Imports sqrot.DataStructuresX
Imports sqrot.SqrotDatabaseX
Imports sqrot.RotationDatabaseX
Imports sqrot.DatabaseRoutX
Imports sqrot.DatabaseRout2X
Imports sqrot.VdcMisc
Imports sqrot.GenNextX
Imports sqrot.EditTextX
Imports sqrot.HtmlRoutX
Imports sqrot.WebMiscRout
Imports sqrot.UploadRoutHttp
Imports sqrot.WindowRoutX
Imports sqrot.FileRoutX
Imports sqrot.ButtonBoxX
Imports sqrot.MyMsgBox2X
Imports System.Text
Namespace sqrot
Module GenNextTipWrapperX
    '
    ' This module comprises the high-level code for generating a new tip.
    '
    ''' <summary>
    ''' TipType codes, stored in SQROTX.TipDataRecord.TipType. A normal tip is 0; star tip C is 5,
    ''' not 3. A_MIX is the hidden type 4 of the table below; the partner and role checks skip it.
    ''' </summary>
    Public Enum TIPTYPE
        STAR_TIP_A = 1
        STAR_TIP_B = 2
        A_MIX = 4
        STAR_TIP_C = 5
    End Enum
    Public Sub GenerateTipOne(ByRef CallingForm As Form, ByRef PassedRotationRec As RotationRecord, ByRef NamesEditedFlag As Boolean, ByVal TipType As Integer, ByVal OptionMask As Short)
        '
        ' TipType       SetNumber   Note
        '       1           1       Name menu "Next Tip", therm friendly
        '       2           -       Name menu "Random Sets", therms discouraged
        '       3           -       Name menu "Specialty Dance"
        '       4           -       Hidden option for using GenNext with MustDance for spot monitoring
        '       5           1       Dancer with 'In M Out N' as their open tip
        '
        ' OptionMask       Description
        '       &H0001          Put-up dialog without activating parent dialog
        '
        Dim SpotNumber As Integer
        Dim DuplicateNamesBool As Boolean
        Dim GeneratedOkayBool As Boolean
        Dim CheckEditedBool As Boolean
        Dim CheckOkayBool As Boolean

        TipNextIpFlag = True

        Try
            '
            ' Check for duplicate names -- Offer the opportunity to edit a name to fix.
            '
            Call CheckForDuplicateNames(DuplicateNamesBool, PassedRotationRec, NamesEditedFlag)
            If Not DuplicateNamesBool Then
                ' At least 1 duplicate name was found and the operator chose not to continue.
                GoTo GenerateHaltLabel
            End If

            '
            ' An extra check is put in here just to be sure that this routine works the same whether
            '   or not editing is allowed.  In the past, there were quite a few errors related to 
            '   editing when not expected.  Don't allow edit except on certain menu items.
            '
            CheckOkayBool = OkayToGenerateTip(CallingForm, PassedRotationRec, TipType, CheckEditedBool)
            NamesEditedFlag = NamesEditedFlag Or CheckEditedBool
            If Not CheckOkayBool Then
                GoTo GenerateHaltLabel
            End If

            Call SaveBefGenTipInfo(PassedRotationRec)
            IpForm = New frmGenerateInProgress
            IpForm.Text = "Generating Tip " & PassedRotationRec.TipOffset + NumberOfTips + 1 & " ..."
            If (OptionMask And &H1) = 0 Then
                IpForm.Show(CallingForm)
            Else
                IpForm.Owner = CallingForm
                Call WindowShowWithoutActivation(IpForm)
            End If

            CallingForm.Enabled = False
            Call GenerateTipTwo(PassedRotationRec, TipType, GeneratedOkayBool)

            CallingForm.Enabled = True
            IpForm.Close()
            IpForm.Dispose()
            IpForm = Nothing

            If (OptionMask And &H1) = 0 Then
                CallingForm.Activate()
            End If

            If Not GeneratedOkayBool Then
                GoTo GenerateHaltLabel
            End If

            NumberOfTips += 1
            PassedRotationRec.NumTips = NumberOfTips

            'Flush the tip data out to disk
            Call TipDataWriteAll(PassedRotationRec.RotationID)
            Call RotationRecWrite(PassedRotationRec)

            TipNextIpFlag = False

            '
            ' If remote access is ON, send command to the remote server to update to the newest tip
            '
            If RemoteAccessOnFlag Then
                Call RemoteUpdateTip(CallingForm, PassedRotationRec, NumberOfTips)
            End If

            If Not TipDisplayLoadedFlag Then
                Call DoEvents()
                Dim RRef As frmRotation
                RRef = TryCast(CallingForm, frmRotation)
                If RRef IsNot Nothing Then
                    Call RRef.DisplayGivenTip(NumberOfTips, True)
                End If
            End If

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
GenerateHaltLabel:
        TipNextIpFlag = False
    End Sub
    '
    ' Save information about each of the dancers existing prior to generating the next tip.  This information
    '   is used to generate a correct "Proposed" tip when the basis tip takes place and the next tip is
    '   generated.
    '
    Public Sub SavePriorStatusForTip(ByVal TipIndex As Integer)
        Dim SpotNumber As Integer
        Dim ArrElement As Integer
        Try
            With TipDataRec(TipIndex)
                .NumDancersThisTip = NumberOfDancers
                .PriorStatusValidFlag = True

                For SpotNumber = 1 To NumberOfDancers
                    .PriorStatus(SpotNumber) = DancerInfoRec(SpotNumber).Status
                Next SpotNumber

                '
                '  Set the "DancerScannedAfterTipDisplay" array.
                '
                NDanXXX = NumberOfDancers
                ReDim DancerScannedAfterTipDisplay(NDanXXX)
                For ArrElement = 1 To NDanXXX
                    DancerScannedAfterTipDisplay(ArrElement) = False
                Next ArrElement
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "TipIndex = " & TipIndex)
        End Try
    End Sub

    Private Sub SaveBefGenTipInfo(ByRef PassedRotationRec As RotationRecord)
        Dim NewTipNumber As Integer
        Dim RotId As Integer
        Dim SqlString As String
        Dim BefGenTipRs As dao.Recordset
        Dim DancerIdx As Integer
        Dim EofFlag As Boolean
        Try
            NewTipNumber = NumberOfTips + 1
            RotId = PassedRotationRec.RotationId

            '
            ' Delete all records with tip numbers >=  NewTipNumber.
            '
            SqlString = "DELETE FROM BefGenTipTable WHERE RotationId = " & RotId & " AND TipNumber >= " & NewTipNumber
            Call SqlExecute(RotationDatabase, SqlString, 0)
            SqlString = "DELETE FROM BefGenFlagsTable WHERE RotationId = " & RotId & " AND TipNumber >= " & NewTipNumber
            Call SqlExecute(RotationDatabase, SqlString, 0)

            '
            '   Save all dancer info
            '
            BefGenTipRs = RecordsetOpenTable(RotationDatabase, "BefGenTipTable", EofFlag, 0)
            If EofFlag Then
                Exit Sub
            End If
            For DancerIdx = 1 To NumberOfDancers
                BefGenTipRs.AddNew()
                With DancerInfoRec(DancerIdx)
                    RsUpdate_Int32(BefGenTipRs, "RotationId", RotId)
                    RsUpdate_Int32(BefGenTipRs, "TipNumber", NewTipNumber)
                    RsUpdate_Int32(BefGenTipRs, "DancerId", .DancerId)
                    RsUpdate_Int32(BefGenTipRs, "Status", .Status)
                    RsUpdate_Int32(BefGenTipRs, "PartnerDancerId", .DesiredPartnerId)
                    RsUpdate_Boolean(BefGenTipRs, "WillDanceWithSingle", .OkWithSingleFlag)
                    RsUpdate_Int32(BefGenTipRs, "Category", .Category)
                    RsUpdate_Int32(BefGenTipRs, "Role", .Role)
                    RsUpdate_Int32(BefGenTipRs, "PreferredRole", .PreferredRole)
                    RsUpdate_Int16(BefGenTipRs, "AttributeMask", .AttributeMask)

                    BefGenTipRs.Update(1, False)
                End With
            Next DancerIdx
            Call RecordsetClose(BefGenTipRs)

            '
            '   Save all rotation flags
            '
            BefGenTipRs = RecordsetOpenTable(RotationDatabase, "BefGenFlagsTable", EofFlag, 0)
            If EofFlag Then
                Exit Sub
            End If
            BefGenTipRs.AddNew()
            RsUpdate_Int32(BefGenTipRs, "RotationId", RotId)
            RsUpdate_Int32(BefGenTipRs, "TipNumber", NewTipNumber)

            RsUpdate_Boolean(BefGenTipRs, "StudentsMustDanceFlag", PassedRotationRec.StudentsMustDanceFlag)
            RsUpdate_Boolean(BefGenTipRs, "StudentsEvenDistributionFlag", PassedRotationRec.StudentsEvenDistributionFlag)
            RsUpdate_Boolean(BefGenTipRs, "AngelsWillSitoutFlag", PassedRotationRec.AngelsWillSitoutFlag)
            RsUpdate_Boolean(BefGenTipRs, "AngelsEvenDistributionFlag", PassedRotationRec.AngelsEvenDistributionFlag)
            RsUpdate_Boolean(BefGenTipRs, "SetFourCouplesOutFlag", PassedRotationRec.SetFourCouplesOutFlag)
            BefGenTipRs.Update(1, False)
            Call RecordsetClose(BefGenTipRs)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub CheckForDuplicateNames(ByRef OkayToContinueFlag As Boolean, ByRef PassedRotationRec As RotationRecord, ByRef NamesEditedFlag As Boolean)
        '
        ' This routine makes sure that there are no duplicate names in the current roster.  If one or more duplicate
        '   dancer names are found, a message is put up on the screen requesting that the operator select one of them for
        '   editing.
        '
        '
        ' If OkayToContinueFlag is True on return from this routine, then either no duplicate names were found, or
        '   the operator chose to generate the next tip anyway.  (Names may have been edited along the way).
        '
        ' If OkayToContinueFlag is False on return, then the operator doesn't want to generate the next tip.
        '
        Dim NameString As String
        Dim DuplicateFoundFlag As Boolean
        Dim IsFoundFlag As Boolean
        Dim SpotNumber As Integer
        Dim NumUniqueNames As Integer
        Dim ListOfNames() As String
        Dim DuplicateFlag() As Integer
        Dim Idx As Integer
        Dim UniqueListOfNames() As String
        Dim IdxSort As Integer
        Dim MessageString As String
        Dim NumDuplicateNames As Integer
        Dim DuplicateDancerIdx() As Integer
        Dim DuplicateNameList() As String
        Dim MisNameIdxCount As Integer
        Dim MisEntryIdx As Integer
        Dim ButtonIdx As Integer
        Dim AIdx As Integer
        Dim MisnamedDancerId As Integer
        Dim NewFlag As Boolean
        Dim NewName As String
        Dim OriginalName As String
        Dim EditAnotherNameFlag As Boolean
        Dim RotDancerRec As RotDancerRecord
        Dim ListOfDancerInfoStr As String
        Try
            OkayToContinueFlag = True
            NamesEditedFlag = False

            DuplicateFoundFlag = False
            ReDim ListOfNames(NumberOfDancers), DuplicateFlag(NumberOfDancers)
            NumUniqueNames = 0
            For SpotNumber = 1 To NumberOfDancers
                NameString = DancerInfoRec(SpotNumber).LongName.ToUpper
                IsFoundFlag = False
                For Idx = 1 To NumUniqueNames
                    If NameString = ListOfNames(Idx) Then
                        '
                        ' The name is already encountered
                        '
                        DuplicateFoundFlag = True
                        IsFoundFlag = True
                        DuplicateFlag(Idx) += 1
                    End If
                Next Idx
                If Not IsFoundFlag Then
                    '
                    ' The name is unique -- Add it to the list of names and increment the name count
                    '
                    NumUniqueNames += 1
                    ListOfNames(NumUniqueNames) = NameString
                    DuplicateFlag(NumUniqueNames) = 1
                End If
            Next SpotNumber
            If DuplicateFoundFlag Then
                '
                ' At least 1 of the names is a duplicate.  Make a list of these names mainly to facilitate sort,
                '   then rebuild ListofNames to be only the duplicated names
                '
                ReDim UniqueListOfNames(NumberOfDancers)
                IdxSort = -1
                For Idx = 1 To NumUniqueNames
                    If DuplicateFlag(Idx) > 1 Then
                        IdxSort += 1
                        UniqueListOfNames(IdxSort) = ListOfNames(Idx)
                    End If
                Next Idx
                ReDim Preserve UniqueListOfNames(IdxSort)
                Call Array.Sort(Of String)(UniqueListOfNames)
                MessageString = "Each dancer should have a unique (single) name."
                If IdxSort = 0 Then
                    '
                    ' There is only one duplicated name.
                    '
                    NumDuplicateNames = 0
                    For Idx = 0 To IdxSort
                        NameString = UniqueListOfNames(Idx)
                        For SpotNumber = 1 To NumberOfDancers
                            If DancerInfoRec(SpotNumber).LongName.ToUpper = NameString Then
                                NumDuplicateNames += 1
                            End If
                        Next SpotNumber
                    Next Idx
                    NumDuplicateNames += 1
                    ReDim DuplicateDancerIdx(NumDuplicateNames), DuplicateNameList(NumDuplicateNames)
                    DuplicateNameList(NumDuplicateNames) = "Generate the Next Tip"
                    MisNameIdxCount = 0
                    For Idx = 0 To IdxSort
                        NameString = UniqueListOfNames(Idx)
                        For SpotNumber = 1 To NumberOfDancers
                            If DancerInfoRec(SpotNumber).LongName.ToUpper = NameString Then
                                MisNameIdxCount += 1
                                DuplicateDancerIdx(MisNameIdxCount) = SpotNumber
                                ListOfDancerInfoStr = "Edit - ID:" & DancerInfoRec(SpotNumber).DancerId & " - " & DancerInfoRec(SpotNumber).LongName
                                If DancerInfoRec(SpotNumber).CoupleName.Length > 0 Then
                                    ListOfDancerInfoStr &= "  ==  " & DancerInfoRec(SpotNumber).CoupleName
                                End If
                                DuplicateNameList(MisNameIdxCount) = ListOfDancerInfoStr
                            End If
                        Next SpotNumber
                    Next Idx
                    EditAnotherNameFlag = True
                    Do While EditAnotherNameFlag
                        EditAnotherNameFlag = False
                        Call ButtonBox(Nothing, "Duplicate Names Found", MessageString, NumDuplicateNames, DuplicateNameList, ButtonIdx, MMB2.ME, 849, 0)
                        Select Case ButtonIdx
                            Case Is <= 0
                                OkayToContinueFlag = False
                            Case NumDuplicateNames
                                OkayToContinueFlag = True
                            Case Else
                                EditAnotherNameFlag = True
                                '
                                ' Edit the name of the dancer selected from the "DuplicateNames" ButtonBox()
                                '
                                MisEntryIdx = DuplicateDancerIdx(ButtonIdx)
                                MisnamedDancerId = DancerInfoRec(MisEntryIdx).DancerId
                                RotDancerRec = RotDancerRecRead(1, PassedRotationRec.RotationId, MisnamedDancerId, 0)
                                NewName = RotDancerRec.LongName
                                OriginalName = SqrotDatabaseX.DancerNameFromDancerId(MisnamedDancerId)
                                Call EditText(DuplicateNameList(ButtonIdx), "Edit dancer name - " & OriginalName, NewName, -1, NewFlag, EnumEditTextIconIndex.NONE, "", 4108)
                                If NewFlag Then
                                    NamesEditedFlag = True

                                    '
                                    ' Update the name in DancerInfoRec() and in the database.
                                    '
                                    RotDancerRec.LongName = NewName
                                    DancerInfoRec(MisEntryIdx).LongName = NewName
                                    Call RotDancerRecWrite(RotDancerRec)
                                    ListOfDancerInfoStr = "Edit - ID:" & DancerInfoRec(MisEntryIdx).DancerId & " - " & DancerInfoRec(MisEntryIdx).LongName
                                    If DancerInfoRec(MisEntryIdx).CoupleName.Length > 0 Then
                                        ListOfDancerInfoStr &= "  ==  " & DancerInfoRec(MisEntryIdx).CoupleName
                                    End If
                                    DuplicateNameList(ButtonIdx) = ListOfDancerInfoStr
                                End If
                        End Select
                    Loop
                Else
                    '
                    ' More than one dancer name is duplicated -- Don't allow the user to edit -- They must correct the 
                    '   error using the "Edit Rotation" feature.  This should happen very rarely since the duplicate name
                    '   is usually discovered and corrected when it is first being entered.  This error only occurs if two 
                    '   dancers are intentionally made to have the same name and later it is desired to change one of the
                    '   names.
                    '
                    MessageString &= vbCrLf
                    For Idx = 0 To IdxSort
                        NameString = UniqueListOfNames(Idx)
                        MessageString &= vbCrLf & "Name = " & NameString & vbCrLf
                        For AIdx = 1 To NumberOfDancers
                            If DancerInfoRec(AIdx).LongName.ToUpper = NameString Then
                                MessageString &= "ID:" & DancerInfoRec(AIdx).DancerId & "  " & NameString & vbCrLf
                            End If
                        Next AIdx
                    Next Idx
                    MessageString &= vbCrLf & "Do you still wish to generate the next tip?"
                    OkayToContinueFlag = (MyMsgBox2(MessageString, vbCritical + vbOKCancel + vbQuestion + vbDefaultButton2, "Duplicate Names Found", MMB2.ME, 2, 0, 0, "", "", "") = MsgBoxResult.Ok)
                End If
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Function StatusStr(ByVal StatusVal As Integer) As String
        Select Case StatusVal
            Case -1 : Return "Sitout"
            Case -5 : Return "Sitout by Request"
            Case -6 : Return "Sitout by Star Tip"
            Case -2 : Return "Absent"
            Case -7 : Return "Absent and Hidden"
            Case -4 : Return "Must Dance"
            Case 0 : Return "Ready"
            Case -100 : Return "Invalid"
            Case -8 : Return "Ready"
            Case Else : Return "?unknown status = " & StatusVal & "?"
        End Select
    End Function

    Public Function OkayToGenerateTip(ByRef CallingForm As Form, ByVal PassedRotationRec As RotationRecord, ByVal TipType As Integer, ByRef DatabaseModifiedFlag As Boolean) As Boolean
        '
        ' Normally, the return value of this function is True, meaning that the checked condition
        '   error has not been caught -- The next tip may be generated.  The return value is False only
        '   when the checked condition has not been met.
        '
        ' Return value of False indicates that the checked conditions fail and that the next tip should
        '   NOT be generated.
        ' Return value of True indicates that the checked conditions were successfully checked for (passed/failed).  However, this return
        '   is complicated by the fact that sometimes a dancer's attribute mask is changed as a by-product of running some of the code
        '   in this function.  If a change is made to a dancer, the DatabaseModified flag is set to TRUE.
        '
        Dim DancerIsMissingBool(NumberOfDancers) As Boolean
        Dim ArrayIdx(NumberOfDancers) As Integer
        Dim CantDanceIdx As Integer
        Dim SpotNumber As Integer
        Dim NumMustDance As Integer
        Dim NumCanDance As Integer
        Dim NumReadyToDance As Integer
        Dim NumInSquareN As Integer
        Dim InSquareNListStr As String
        Dim ArrayIndex As Integer
        Dim SingleRetval As Integer
        Dim WorkStr As String
        Dim ArrayInitValue As Boolean
        Dim ExtenderIdx As Integer
        Dim PartnerId As Integer
        Dim PartnerIdx As Integer
        Dim ErrMessageStr As String
        Dim DancerPluralStr As String
        Dim ThreeLinesRetval As Integer
        Dim ImpBoxRetval As Integer
        Dim UpperIdx As Integer
        Dim RetVal2 As Integer
        Dim DancerStatus As Integer
        Dim temp_AttributeMask As Short
        Dim EditDancerRole As Integer
        Dim EditDancerNewRole As Integer
        Dim EditDancerIndividualForm As frmRotationItemEdit
        Dim rr As RotDancerRecord
        Dim RoleStillInErrorFlag As Boolean
        Try
            DatabaseModifiedFlag = False   'Will be true if a dancer is changed.

            '
            ' If the number of tips is too great -- Halt
            '
            If NumberOfTips >= 500 Then
                ErrMessageStr = "Maximum number of tips (" & 500 & ") exceeded."
                Call MyMsgBox2NoReturn(ErrMessageStr, vbExclamation, "Unable to Generate Tip", MMB2.ME, 0, 0, 0, "", "", "")
                Return False
            End If

            '
            ' Count how many are marked as must dance, and which ones
            '
            NumCanDance = 0
            NumMustDance = 0
            NumReadyToDance = 0
            NumInSquareN = 0
            InSquareNListStr = ""
            For SpotNumber = 1 To NumberOfDancers
                With DancerInfoRec(SpotNumber)
                    Select Case (.Status)
                        Case 0      'Ready
                            NumCanDance = NumCanDance + 1
                            If (.AttributeMask And &H1) <> 0 Then '&H1   Always in Square N
                                NumInSquareN += 1
                                InSquareNListStr &= .LongName & vbCrLf
                            End If
                            If PassedRotationRec.StudentsMustDanceFlag Then
                                If .Category = CATEGORY_STUDENT Then      'Student
                                    NumMustDance = NumMustDance + 1
                                End If
                            End If
                        Case -4     'Must Dance
                            NumCanDance = NumCanDance + 1
                            NumMustDance = NumMustDance + 1
                            If (.AttributeMask And &H1) <> 0 Then '&H1   Always in Square N
                                NumInSquareN += 1
                                InSquareNListStr &= .LongName & vbCrLf
                            End If
                        Case -6, -5, -1     'Sitout by Star Tip, Sitout by Request, Sitout
                            NumReadyToDance += 1
                    End Select
                End With
            Next SpotNumber

            CantDanceIdx = NumReadyToDance
            '
            ' The following line takes care of the situation where only about 8 dancers are marked 
            '   as sitout, but some of the dancers who are marked as ready will not be dancing in the
            '   next tip due to 'In M Out N'.
            '
            NumReadyToDance = NumReadyToDance + (NumCanDance - ((NumCanDance \ 8) * 8))

            '
            ' Check that coupled dancers don't have the same role.
            '
            If TipType <> 4 Then
                '
                ' This test will not be performed for "Hidden" option "MustDance".  With only one dancer marked as
                '   Must Dance the check below would get confused and break.  The statement to not do this check was
                '   added in version 3.84 on 7/21/08.
                '
                For SpotNumber = 1 To NumberOfDancers
                    Select Case DancerInfoRec(SpotNumber).Status
                        Case -4, 0      'Must Dance, Ready
                            Select Case DancerInfoRec(SpotNumber).Role
                                Case 1, 2
                                    PartnerId = DancerInfoRec(SpotNumber).DesiredPartnerId
                                    If PartnerId > 0 Then
                                        PartnerIdx = DancerIdToDancerIndex(PartnerId)
                                        If PartnerIdx > 0 Then
                                            If DancerInfoRec(SpotNumber).Role = DancerInfoRec(PartnerIdx).Role Then
                                                ErrMessageStr = "Coupled dancers may not have the same role." & vbCrLf & vbCrLf & DancerInfoRec(SpotNumber).LongName & "  (" & RoleStr(DancerInfoRec(SpotNumber).Role) & ")" & vbCrLf & DancerInfoRec(PartnerIdx).LongName & "  (" & RoleStr(DancerInfoRec(PartnerIdx).Role) & ")"

                                                Dim ButtonStrings(3) As String
                                                ButtonStrings(1) = "Edit - " & DancerInfoRec(SpotNumber).LongName
                                                ButtonStrings(2) = "Edit - " & DancerInfoRec(PartnerIdx).LongName
                                                ButtonStrings(3) = "Close Window"
                                                RoleStillInErrorFlag = True
                                                Do While RoleStillInErrorFlag
                                                    RoleStillInErrorFlag = False
                                                    Call ButtonBox(CallingForm, "Invalid Data", ErrMessageStr, 3, ButtonStrings, ThreeLinesRetval, MMB2.ME, 848, vbInformation)
                                                    Select Case ThreeLinesRetval
                                                        Case 1
                                                            'Edit Dancer #1 role
                                                            EditDancerRole = DancerInfoRec(SpotNumber).Role
                                                            EditDancerIndividualForm = New frmRotationItemEdit
                                                            EditDancerIndividualForm.ShowDancerInfoButtonFlag = False
                                                            EditDancerIndividualForm.PassedRotationRec = PassedRotationRec
                                                            EditDancerIndividualForm.DancerId = DancerInfoRec(SpotNumber).DancerId
                                                            EditDancerIndividualForm.ShowDialog()
                                                            EditDancerNewRole = EditDancerIndividualForm.ReturnedRole
                                                            If EditDancerIndividualForm.ModifiedFlag Then
                                                                DatabaseModifiedFlag = True
                                                            End If
                                                            EditDancerIndividualForm = Nothing
                                                            RoleStillInErrorFlag = (EditDancerRole = EditDancerNewRole)
                                                        Case 2
                                                            'Edit Dancer #2 role
                                                            EditDancerRole = DancerInfoRec(PartnerIdx).Role
                                                            EditDancerIndividualForm = New frmRotationItemEdit
                                                            EditDancerIndividualForm.ShowDancerInfoButtonFlag = False
                                                            EditDancerIndividualForm.PassedRotationRec = PassedRotationRec
                                                            EditDancerIndividualForm.DancerId = DancerInfoRec(PartnerIdx).DancerId
                                                            EditDancerIndividualForm.ShowDialog()
                                                            EditDancerNewRole = EditDancerIndividualForm.ReturnedRole
                                                            If EditDancerIndividualForm.ModifiedFlag Then
                                                                DatabaseModifiedFlag = True
                                                            End If
                                                            EditDancerIndividualForm = Nothing
                                                            RoleStillInErrorFlag = (EditDancerRole = EditDancerNewRole)
                                                    End Select
                                                Loop
                                                Return False
                                            End If
                                        End If
                                    End If
                            End Select
                    End Select
                Next SpotNumber
            End If

            '
            ' Check for failure mode #1 -- Not enough dancers
            '   At least 8 dancers are needed for a square.
            ' Note, at the end of each tip, a dancer coupled to a sitout dancer also sits out.  Therefore
            '   the number of dancers at the end of a given tip may be odd.  In this case 9 means that the 
            '   next tip will have 4 couples.
            '
            If NumCanDance < 8 Then
                ErrMessageStr = "At least " & 8 & " dancers must be marked" & vbCrLf & "as '" & StatusStr(0) & "' or '" & StatusStr(-4) & "'."
                Call MyMsgBox2OwnerNoReturn(CallingForm, ErrMessageStr, vbExclamation, "Unable to Generate Tip", MMB2.ME, 8192, 0, 0, "", "", "")
                GoTo HaltGenerateLabel
            End If

            '
            ' Check for failure mode #2 -- Too many dancers marked as sitout
            '
            If NumReadyToDance >= 8 Then
                If NumReadyToDance = 8 And PassedRotationRec.SetFourCouplesOutFlag Then
                    '
                    ' This case (sit -4-   -4-   -5-   -5-   without doing a broad swap) does not generate a warning.
                    '
                Else
                    If TipType = 1 Or TipType = 2 Or TipType = 5 Then
                        '
                        ' Don't check for too many 'sitout's for these tip types
                        '
                    Else
                        If CantDanceIdx = 1 Then
                            WorkStr = " is"
                        Else
                            WorkStr = " are"
                        End If
                        ErrMessageStr = PluralX.Plural(CantDanceIdx, "dancer", 1) & WorkStr & " marked as 'Sitout'." & vbCrLf & vbCrLf & "At least this many dancers will sitout the next tip."
                        Dim ButtonStrings(2) As String
                        ButtonStrings(1) = "Ignore this message and" & vbCrLf & "Generate Next Tip"
                        ButtonStrings(2) = "Cancel, then" & vbCrLf & "manually fix the issue"
                        RetVal2 = 2
                        Call ButtonBox(CallingForm, "Generate Next Tip  --  Message # 1", ErrMessageStr, 2, ButtonStrings, RetVal2, MMB2.ME, 832, vbInformation)
                        Select Case RetVal2
                            Case 1
                                'Ignore this message and Generate Next Tip
                            Case Else
                                GoTo HaltGenerateLabel
                        End Select
                    End If
                End If
            End If

            '
            ' Check for failure mode #3 -- Too many dancers with "Must Dance"  e.g. 4 male students in a tip
            '
            If NumMustDance > (NumCanDance \ 8) * 8 Then
                '
                ' Giving too many 'MustDance' orders
                '
                ErrMessageStr = "Too many dancers are marked with '" & StatusStr(-4) & "' status."
                If PassedRotationRec.StudentsMustDanceFlag Then
                    ErrMessageStr &= vbCrLf & vbCrLf & "'Students' marked as '" & StatusStr(0) & "' are also considered '" & StatusStr(-4) & "'."
                End If
                Call MyMsgBox2OwnerNoReturn(CallingForm, ErrMessageStr, vbExclamation, "Generate Next Tip  --  Message # 2", MMB2.ME, 8192, 0, 0, "", "", "")
                GoTo HaltGenerateLabel
            End If
            '
            ' Check for failure mode #4 -- Too many "Always in square N"
            '
            If NumInSquareN > 1 Then
                ErrMessageStr = "Only one 'Ready' dancer may be marked as 'Always in square " & PassedRotationRec.SquareN & "'." & vbCrLf & vbCrLf & InSquareNListStr & vbCrLf _
                  & "Please remove the 'Always in Square N' attribute from all but one of the above dancers" & vbCrLf & "(or set all but one to 'Sitout')"
                Call MyMsgBox2OwnerNoReturn(CallingForm, ErrMessageStr, vbExclamation, "Generate Next Tip  --  Message # 3", MMB2.ME, 8192, 0, 0, "", "", "")
                GoTo HaltGenerateLabel
            End If

            '
            ' Check for failure mode #5 -- A 'Must Dance' dancer is not OK with Single and has no partner,
            '   or has a partner who is not able to dance.
            '
            If TipType <> 4 Then
                For SpotNumber = 1 To NumberOfDancers
                    DancerStatus = DancerInfoRec(SpotNumber).Status
                    If DancerStatus = -4 Then
                        If Not DancerInfoRec(SpotNumber).OkWithSingleFlag Then
                            '
                            ' A Must-Dance dancer is not "Ok with Single"
                            '
                            PartnerId = DancerInfoRec(SpotNumber).DesiredPartnerId
                            PartnerIdx = DancerIdToDancerIndex(PartnerId)

                            If PartnerId <= 0 Or PartnerIdx <= 0 Then
                                '
                                ' The "Must Dance" dancer has no partner!
                                '
                                ErrMessageStr = AddSurroundingQuotes(DancerInfoRec(SpotNumber).LongName) & " is marked as '" & StatusStr(DancerInfoRec(SpotNumber).Status) & "'," & vbCrLf & "not 'OK w/Single', and has no partner"
                                Dim ButtonStrings(3) As String
                                ButtonStrings(1) = "Generate Next Tip" & vbCrLf & "This dancer will sitout"
                                ButtonStrings(2) = "Set dancer to OK w/Single" & vbCrLf & "then Generate Next Tip"
                                ButtonStrings(3) = "Cancel" & vbCrLf & "then manually fix the issue" & vbCrLf & "(i.e., assign a partner to this dancer)"
                                Call ButtonBox(CallingForm, "Generate Next Tip  --  Message # 4", ErrMessageStr, 3, ButtonStrings, ImpBoxRetval, MMB2.ME, 832, vbInformation)
                                Select Case ImpBoxRetval
                                    Case 1
                                        'This dancer will sitout
                                    Case 2
                                        'Set dancer to OK w/Single
                                        DancerInfoRec(SpotNumber).OkWithSingleFlag = True
                                        rr = RotDancerRecRead(292, PassedRotationRec.RotationId, DancerInfoRec(SpotNumber).DancerId, 0)
                                        rr.OkWithSingleFlag = True
                                        Call RotDancerRecWrite(rr)
                                    Case Else
                                        GoTo HaltGenerateLabel
                                End Select
                            Else
                                '
                                ' The "Must Dance" dancer has a partner
                                '
                                Select Case DancerInfoRec(PartnerIdx).Status
                                    Case -4, 0
                                        '
                                        ' Everything is okay -- The partner is 
                                        '   in the pool of dancers able to be scheduled for the next tip
                                        '
                                    Case Else
                                        ErrMessageStr = AddSurroundingQuotes(DancerInfoRec(SpotNumber).LongName) & " is marked as '" & StatusStr(DancerInfoRec(SpotNumber).Status) & "' and not 'OK w/Single'." & vbCrLf _
                                          & "Partner '" & AddSurroundingQuotes(DancerInfoRec(PartnerIdx).LongName) & "' is marked as '" & StatusStr(DancerInfoRec(PartnerIdx).Status) & "'"
                                        Dim ButtonStrings(4) As String
                                        ButtonStrings(1) = "Generate Next Tip" & vbCrLf & "This dancer will sitout"
                                        ButtonStrings(2) = "Set dancer to OK w/Single" & vbCrLf & "then Generate Next Tip"
                                        ButtonStrings(3) = "Set partner to Ready" & vbCrLf & "then Generate Next Tip"
                                        ButtonStrings(4) = "Cancel" & vbCrLf & "then manually fix the issue"
                                        Call ButtonBox(CallingForm, "Generate Next Tip  --  Message # 5", ErrMessageStr, 4, ButtonStrings, ImpBoxRetval, MMB2.ME, 832, vbInformation)
                                        Select Case ImpBoxRetval
                                            Case 1
                                                'This dancer will sitout
                                            Case 2
                                                'Set dancer to OK w/Single
                                                DancerInfoRec(SpotNumber).OkWithSingleFlag = True
                                                rr = RotDancerRecRead(292, PassedRotationRec.RotationId, DancerInfoRec(SpotNumber).DancerId, 0)
                                                rr.OkWithSingleFlag = True
                                                Call RotDancerRecWrite(rr)
                                            Case 3
                                                'Set partner to Ready
                                                DancerInfoRec(PartnerIdx).Status = 0
                                                rr = RotDancerRecRead(292, PassedRotationRec.RotationId, DancerInfoRec(PartnerIdx).DancerId, 0)
                                                rr.Status = 0
                                                Call RotDancerRecWrite(rr)
                                            Case Else
                                                GoTo HaltGenerateLabel
                                        End Select
                                End Select
                            End If
                        End If
                    End If
                Next SpotNumber
            End If

            '
            ' Check 'In M Out N' attributes of the 'Ready' dancers
            '
            If TipType <> 4 Then
                For SpotNumber = 1 To NumberOfDancers
                    DancerIsMissingBool(SpotNumber) = False
                    If DancerInfoRec(SpotNumber).Status = 0 Then
                        temp_AttributeMask = DancerInfoRec(SpotNumber).AttributeMask
                        If temp_AttributeMask And &H7E Then
                            ' Attribute mask is nonzero if bits 2,4,8,10,20,40 are set.  (Not "Always in square N".  See &H1)
                            ArrayInitValue = False
                            If temp_AttributeMask And &HE Then
                                If temp_AttributeMask And &H2 Then
                                    SingleRetval = 1
                                ElseIf temp_AttributeMask And &H4 Then
                                    SingleRetval = 2
                                ElseIf temp_AttributeMask And &H8 Then
                                    SingleRetval = 3
                                End If
                                ExtenderIdx = 0
                                For UpperIdx = NumberOfTips To 1 Step -1
                                    If NameTipRec(SpotNumber, UpperIdx).SetNumber > 0 Then
                                        ' Found a tip where the dancer was on a set
                                        ExtenderIdx += 1
                                    Else
                                        ' Dancer was NOT on a set in this tip -- Stop counting.
                                        Exit For
                                    End If
                                Next UpperIdx
                                ArrayInitValue = ExtenderIdx >= SingleRetval
                            ElseIf temp_AttributeMask And &H10 Then
                                ' Check back 2 tips to see if the dancer was on a set.
                                If NumberOfTips >= 1 AndAlso NameTipRec(SpotNumber, NumberOfTips).SetNumber > 0 Then
                                    ArrayInitValue = True
                                ElseIf NumberOfTips >= 2 AndAlso NameTipRec(SpotNumber, NumberOfTips - 1).SetNumber > 0 Then
                                    ArrayInitValue = True
                                Else
                                    ' Dancer has definitely not been on a set for the last 2 tips.
                                End If
                            ElseIf temp_AttributeMask And &H20 Then
                                ' Check back 3 tips to see if the dancer was on a set.
                                If NumberOfTips >= 1 AndAlso NameTipRec(SpotNumber, NumberOfTips).SetNumber > 0 Then
                                    ArrayInitValue = True
                                ElseIf NumberOfTips >= 2 AndAlso NameTipRec(SpotNumber, NumberOfTips - 1).SetNumber > 0 Then
                                    ArrayInitValue = True
                                ElseIf NumberOfTips >= 3 AndAlso NameTipRec(SpotNumber, NumberOfTips - 2).SetNumber > 0 Then
                                    ArrayInitValue = True
                                Else
                                    ' Dancer has definitely not been on a set for the last 3 tips.
                                End If
                            End If
                            DancerIsMissingBool(SpotNumber) = ArrayInitValue
                            If Not ArrayInitValue Then
                                '
                                ' Given dancer needs to dance the next tip according to 'In M Out N'.  Dig further.
                                '
                                If Not DancerInfoRec(SpotNumber).OkWithSingleFlag Then
                                    PartnerId = DancerInfoRec(SpotNumber).DesiredPartnerId
                                    PartnerIdx = DancerIdToDancerIndex(PartnerId)
                                    If PartnerId <= 0 Or PartnerIdx <= 0 Then
                                        '
                                        ' A "ready to dance" dancer who is not OK with single needs to dance
                                        '   based on the simple 'In M Out N" criteria AND does not have a partner.
                                        '
                                        ErrMessageStr = AddSurroundingQuotes(DancerInfoRec(SpotNumber).LongName) & " is not OK w/Single, has no partner," & vbCrLf & "and needs to dance the next tip according to 'In M Out N'."
                                        Dim ButtonStrings(3) As String
                                        ButtonStrings(1) = "Generate Next Tip" & vbCrLf & "This dancer will sitout"
                                        ButtonStrings(2) = "Set dancer to OK w/Single" & vbCrLf & "then Generate Next Tip"
                                        ButtonStrings(3) = "Cancel" & vbCrLf & "then manually fix the issue" & vbCrLf & "(i.e., assign a partner to this dancer)"
                                        Call ButtonBox(CallingForm, "Generate Next Tip  --  Message # 6", ErrMessageStr, 3, ButtonStrings, ImpBoxRetval, MMB2.ME, 832, vbInformation)
                                        Select Case ImpBoxRetval
                                            Case 1
                                                'This dancer will sitout
                                            Case 2
                                                'Set dancer to OK w/Single
                                                DancerInfoRec(SpotNumber).OkWithSingleFlag = True
                                                rr = RotDancerRecRead(292, PassedRotationRec.RotationId, DancerInfoRec(SpotNumber).DancerId, 0)
                                                rr.OkWithSingleFlag = True
                                                Call RotDancerRecWrite(rr)
                                            Case Else
                                                GoTo HaltGenerateLabel
                                        End Select
                                    Else
                                        '
                                        ' Since the dancer is not OK with Single and must dance, the partner of the 
                                        '   dancer is scanned to be sure that he can dance.
                                        '
                                        Select Case DancerInfoRec(PartnerIdx).Status
                                            Case -4, 0
                                            Case Else
                                                ErrMessageStr = AddSurroundingQuotes(DancerInfoRec(SpotNumber).LongName) & " is not OK w/Single, and needs" & vbCrLf & "the next tip according to 'In M Out N'." & vbCrLf & "Partner '" & AddSurroundingQuotes(DancerInfoRec(PartnerIdx).LongName) & "' is marked as '" & StatusStr(DancerInfoRec(PartnerIdx).Status) & "'"
                                                Dim ButtonStrings(4) As String
                                                ButtonStrings(1) = "Generate Next Tip" & vbCrLf & "This dancer will sitout"
                                                ButtonStrings(2) = "Set dancer to OK w/Single" & vbCrLf & "then Generate Next Tip"
                                                ButtonStrings(3) = "Set partner to Ready" & vbCrLf & "then Generate Next Tip"
                                                ButtonStrings(4) = "Cancel" & vbCrLf & "then manually fix the issue"
                                                Call ButtonBox(CallingForm, "Generate Next Tip  --  Message # 7", ErrMessageStr, 4, ButtonStrings, ImpBoxRetval, MMB2.ME, 832, vbInformation)
                                                Select Case ImpBoxRetval
                                                    Case 1
                                                        'This dancer will sitout
                                                    Case 2
                                                        'Set dancer to OK w/Single
                                                        DancerInfoRec(SpotNumber).OkWithSingleFlag = True
                                                        rr = RotDancerRecRead(292, PassedRotationRec.RotationId, DancerInfoRec(SpotNumber).DancerId, 0)
                                                        rr.OkWithSingleFlag = True
                                                        Call RotDancerRecWrite(rr)
                                                    Case 3
                                                        'Set partner to Ready
                                                        DancerInfoRec(PartnerIdx).Status = 0
                                                        rr = RotDancerRecRead(292, PassedRotationRec.RotationId, DancerInfoRec(PartnerIdx).DancerId, 0)
                                                        rr.Status = 0
                                                        Call RotDancerRecWrite(rr)
                                                    Case Else
                                                        GoTo HaltGenerateLabel
                                                End Select
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next SpotNumber
            End If

            '
            ' Check for forced sitouts by role, and for dancers who are not OK with Single and whose
            '   partner is not available or who have no partner.
            '
            If TipType <> 4 Then
                Dim NumNotOkWithSingleBeginner As Integer = 0
                Dim NumNotOkWithSingleSophomore As Integer = 0
                Dim NumNotOkWithSingleAdvanced As Integer = 0
                For SpotNumber = 1 To NumberOfDancers
                    If DancerInfoRec(SpotNumber).Status = 0 Then ' Check dancer 
                        If DancerInfoRec(SpotNumber).OkWithSingleFlag Then
                            Select Case DancerInfoRec(SpotNumber).Role
                                Case 1 : NumNotOkWithSingleBeginner += 1
                                Case 2 : NumNotOkWithSingleSophomore += 1
                                Case 3 : NumNotOkWithSingleAdvanced += 1
                            End Select
                        End If
                    End If
                Next SpotNumber
                If NumNotOkWithSingleAdvanced = 0 Then
                    If NumNotOkWithSingleBeginner > 0 And NumNotOkWithSingleSophomore = 0 Then
                        ErrMessageStr = "Dancer(s) will sitout because" & vbCrLf & "too many couples are Not OK w/Single" & vbCrLf & vbCrLf & "Forced sitouts:" & vbCrLf
                        For SpotNumber = 1 To NumberOfDancers
                            If DancerInfoRec(SpotNumber).Status = 0 Then
                                If DancerInfoRec(SpotNumber).OkWithSingleFlag Then
                                    If DancerInfoRec(SpotNumber).Role = 1 Then
                                        ErrMessageStr &= Space(6) & DancerInfoRec(SpotNumber).LongName & vbCrLf
                                    End If
                                End If
                            End If
                        Next SpotNumber
                        Dim ButtonStrings(2) As String
                        ButtonStrings(1) = "Generate Next Tip" & vbCrLf & "Above dancer(s) will sitout"
                        ButtonStrings(2) = "Cancel" & vbCrLf & "then manually fix the issue"
                        ImpBoxRetval = 2
                        Call ButtonBox(CallingForm, "Generate Next Tip  --  Message # 8", ErrMessageStr, 2, ButtonStrings, ImpBoxRetval, MMB2.ME, 832, vbInformation)
                        If ImpBoxRetval <> 1 Then
                            GoTo HaltGenerateLabel
                        End If
                    ElseIf NumNotOkWithSingleBeginner = 0 And NumNotOkWithSingleSophomore > 0 Then
                        ErrMessageStr = "Dancer(s) will sitout because" & vbCrLf & "too many couples are Not OK w/Single" & vbCrLf & vbCrLf & "Forced sitouts:" & vbCrLf
                        For SpotNumber = 1 To NumberOfDancers
                            If DancerInfoRec(SpotNumber).Status = 0 Then
                                If DancerInfoRec(SpotNumber).OkWithSingleFlag Then
                                    If DancerInfoRec(SpotNumber).Role = 2 Then
                                        ErrMessageStr &= Space(6) & DancerInfoRec(SpotNumber).LongName & vbCrLf
                                    End If
                                End If
                            End If
                        Next SpotNumber
                        Dim ButtonStrings(2) As String
                        ButtonStrings(1) = "Generate Next Tip" & vbCrLf & "Above dancer(s) will sitout"
                        ButtonStrings(2) = "Cancel" & vbCrLf & "then manually fix the issue"
                        ImpBoxRetval = 2
                        Call ButtonBox(CallingForm, "Generate Next Tip  --  Message # 9", ErrMessageStr, 2, ButtonStrings, ImpBoxRetval, MMB2.ME, 832, vbInformation)
                        If ImpBoxRetval <> 1 Then
                            GoTo HaltGenerateLabel
                        End If
                    End If
                ElseIf NumNotOkWithSingleAdvanced = 1 Then
                    If NumNotOkWithSingleBeginner = 0 And NumNotOkWithSingleSophomore = 0 Then
                        ErrMessageStr = "Dancer(s) will sitout because" & vbCrLf & "too many couples are Not OK w/Single" & vbCrLf & vbCrLf & "Forced sitouts:" & vbCrLf
                        For SpotNumber = 1 To NumberOfDancers
                            If DancerInfoRec(SpotNumber).Status = 0 Then
                                If DancerInfoRec(SpotNumber).OkWithSingleFlag Then
                                    If DancerInfoRec(SpotNumber).Role = 3 Then
                                        ErrMessageStr &= Space(6) & DancerInfoRec(SpotNumber).LongName & vbCrLf
                                    End If
                                End If
                            End If
                        Next SpotNumber
                        Dim ButtonStrings(2) As String
                        ButtonStrings(1) = "Generate Next Tip" & vbCrLf & "Above dancer(s) will sitout"
                        ButtonStrings(2) = "Cancel" & vbCrLf & "then manually fix the issue"
                        ImpBoxRetval = 2
                        Call ButtonBox(CallingForm, "Generate Next Tip  --  Message # 10", ErrMessageStr, 2, ButtonStrings, ImpBoxRetval, MMB2.ME, 832, vbInformation)
                        If ImpBoxRetval <> 1 Then
                            GoTo HaltGenerateLabel
                        End If
                    End If
                End If

                '
                ' Look for dancers who will not dance with single and whose partner is absent or has requested a sitout
                '
                ExtenderIdx = 0  'Holds the total number of dancers that must sitout for this reason
                ErrMessageStr = ""
                For SpotNumber = 1 To NumberOfDancers
                    If Not DancerIsMissingBool(SpotNumber) Then
                        temp_AttributeMask = DancerInfoRec(SpotNumber).AttributeMask
                        If (temp_AttributeMask And &H7E) = 0 Then
                            If DancerInfoRec(SpotNumber).Status = 0 Then
                                If Not DancerInfoRec(SpotNumber).OkWithSingleFlag Then
                                    '
                                    ' The dancer is not OK with Single
                                    '
                                    PartnerId = DancerInfoRec(SpotNumber).DesiredPartnerId
                                    PartnerIdx = DancerIdToDancerIndex(PartnerId)
                                    If PartnerId > 0 And PartnerIdx > 0 Then
                                        Select Case DancerInfoRec(PartnerIdx).Status
                                            Case -7, -5, -2     'Absent and Hidden, Sitout by Request, Absent
                                                ExtenderIdx = ExtenderIdx + 1
                                                ArrayIdx(ExtenderIdx) = SpotNumber
                                                ErrMessageStr = ErrMessageStr & Space(6) & DancerInfoRec(SpotNumber).LongName & vbCrLf
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next SpotNumber
                '
                ' If there are dancers found that will sitout for the reason being checked
                '
                If ExtenderIdx > 0 Then
                    DancerPluralStr = PluralX.Plural(ExtenderIdx, "Dancer", 65)
                    ErrMessageStr = DancerPluralStr & " will sitout because" & vbCrLf & "they are Not OK w/Single" & vbCrLf & "and their partner is either absent or has requested a sitout." & vbCrLf & vbCrLf & "Forced " & PluralX.Plural(ExtenderIdx, "sitout", 65) & ":" & vbCrLf & ErrMessageStr
                    Dim ButtonStrings(3) As String
                    ButtonStrings(1) = "Generate Next Tip" & vbCrLf & "Above " & DancerPluralStr & " will sitout"
                    ButtonStrings(2) = "Set above " & DancerPluralStr & " to OK w/Single" & vbCrLf & "then Generate Next Tip"
                    ButtonStrings(3) = "Cancel" & vbCrLf & "then manually fix the issue"
                    Call ButtonBox(CallingForm, "Generate Next Tip  --  Message # 11", ErrMessageStr, 3, ButtonStrings, RetVal2, MMB2.ME, 832, vbInformation)
                    Select Case RetVal2
                        Case 1
                            'Action #1:  Generate the Next Tip
                        Case 2
                            'Action #2:  Set the dancer to OK w/Single before scheduling the next tip
                            For ArrayIndex = 1 To ExtenderIdx
                                SpotNumber = ArrayIdx(ArrayIndex)
                                DancerInfoRec(SpotNumber).OkWithSingleFlag = True
                                rr = RotDancerRecRead(292, PassedRotationRec.RotationId, DancerInfoRec(SpotNumber).DancerId, 0)
                                rr.OkWithSingleFlag = True
                                Call RotDancerRecWrite(rr)
                            Next ArrayIndex
                        Case Else
                            GoTo HaltGenerateLabel
                    End Select
                End If

                '
                ' Look for dancers who will not dance with single and have no partner in the rotation
                '
                ExtenderIdx = 0  'Holds the total number of dancers that must sitout for this reason
                ErrMessageStr = ""
                For SpotNumber = 1 To NumberOfDancers
                    If Not DancerIsMissingBool(SpotNumber) Then
                        temp_AttributeMask = DancerInfoRec(SpotNumber).AttributeMask
                        If (temp_AttributeMask And &H7E) = 0 Then
                            If DancerInfoRec(SpotNumber).Status = 0 Then
                                If Not DancerInfoRec(SpotNumber).OkWithSingleFlag Then
                                    PartnerId = DancerInfoRec(SpotNumber).DesiredPartnerId
                                    PartnerIdx = DancerIdToDancerIndex(PartnerId)
                                    If PartnerId <= 0 Or PartnerIdx <= 0 Then
                                        ExtenderIdx = ExtenderIdx + 1
                                        ArrayIdx(ExtenderIdx) = SpotNumber
                                        ErrMessageStr = ErrMessageStr & Space(6) & DancerInfoRec(SpotNumber).LongName & vbCrLf
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next SpotNumber
                '
                ' If there are dancers found that will sitout for the reason being checked
                '
                If ExtenderIdx > 0 Then
                    DancerPluralStr = PluralX.Plural(ExtenderIdx, "Dancer", 65)
                    ErrMessageStr = DancerPluralStr & " will sitout because" & vbCrLf & "they are Not OK w/Single" & vbCrLf & "and they have no partner in the rotation." & vbCrLf & vbCrLf & "Forced " & PluralX.Plural(ExtenderIdx, "sitout", 65) & ":" & vbCrLf & ErrMessageStr
                    Dim ButtonStrings(3) As String
                    ButtonStrings(1) = "Generate Next Tip" & vbCrLf & "Above " & DancerPluralStr & " will sitout"
                    ButtonStrings(2) = "Set above " & DancerPluralStr & " to OK w/Single" & vbCrLf & "then Generate Next Tip"
                    ButtonStrings(3) = "Cancel" & vbCrLf & "then manually fix the issue"
                    Call ButtonBox(CallingForm, "Generate Next Tip  --  Message # 12", ErrMessageStr, 3, ButtonStrings, RetVal2, MMB2.ME, 832, vbInformation)
                    Select Case RetVal2
                        Case 1
                            'Action #1:  Generate the Next Tip
                        Case 2
                            'Action #2:  Set the dancer to OK w/Single before scheduling the next tip
                            For ArrayIndex = 1 To ExtenderIdx
                                SpotNumber = ArrayIdx(ArrayIndex)
                                DancerInfoRec(SpotNumber).OkWithSingleFlag = True
                                rr = RotDancerRecRead(292, PassedRotationRec.RotationId, DancerInfoRec(SpotNumber).DancerId, 0)
                                rr.OkWithSingleFlag = True
                                Call RotDancerRecWrite(rr)
                            Next ArrayIndex
                        Case Else
                            GoTo HaltGenerateLabel
                    End Select
                End If
            End If

            '
            ' Everything checks out -- Generate the next tip.
            '
            OkayToGenerateTip = True
            Exit Function
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
HaltGenerateLabel:
        OkayToGenerateTip = False
    End Function

    Public Sub RemoteUpdateTip(ByRef CallingForm As Form, ByRef PassedRotationRec As RotationRecord, ByVal PassedTipNumber As Integer)
        Dim NewGetResultsStr As String
        Dim RetStr As String
        Dim DancerIdx As Integer
        Dim ErrorFlag As Boolean
        Dim ParmStr As String
        Dim SendStr As StringBuilder
        Dim NewCIP As clsInProgress

        If Not RemoteAccessOnFlag Then
            '
            ' This case is typically seen during the reading of the rotation from the network.
            '
            Exit Sub
        End If

        If Not My.Computer.Network.IsAvailable() Then
            '
            ' No network -- Nothing to do.
            '
            Exit Sub
        End If

        If Not GotInternetConnection("RemoteUpdateTip", True) Then
            Exit Sub
        End If

        NewCIP = New clsInProgress

        Try
            With NewCIP
                .SetCallingForm(CallingForm)
                .FormCaption = "Remote Access"
                .IpMsgFontSize = 10
                .IpMessage = "Updating tip..."
                .CancelButtonVisible = False
                .ParentHourglassCursor = True
                .MakeModal = True
                .BeginForm()
                .ShowFormIcon(True, MasterImageList, MIL.PHONE_CALL)
            End With

            '
            ' Build a string of the tableau
            '
            SendStr = New StringBuilder
            For DancerIdx = 1 To NumberOfDancers
                With NameTipRec(DancerIdx, PassedTipNumber)
                    SendStr.Append(DancerInfoRec(DancerIdx).DancerId & "," & .SetNumber & "," & .PartnerId & "," & .Role & ";")
                End With
            Next DancerIdx
            ParmStr = "https://www.rotation-service.example/rotation/sqrot_tip.php?r=" & PassedRotationRec.WebRotationId & "&t=" & PassedRotationRec.TipOffset + PassedTipNumber & "&v=" & HtmlUrlEncode(SendStr.ToString)
            RetStr = GetUrlContentsText(ParmStr, ErrorFlag, 0, 20, "", "")
            If ErrorFlag Then
                NewGetResultsStr = "Results = '" & RetStr & "'"
                Call MyMsgBox2NoReturn(NewGetResultsStr, vbOKOnly, "RemoteUpdateTip - Error", MMB2.NONE, 0, 0, 0, "", "", "")
            End If

            '
            ' Add the open tip
            '
            ParmStr = "https://www.rotation-service.example/rotation/sqrot_edit.php?user=" & HtmlUrlEncode(CStr(CurrentUserId)) & "&r=" & PassedRotationRec.WebRotationId & "&pw=" & HtmlUrlEncode(CStr(PassedRotationRec.WebPassword)) _
              & "&t=" & PassedRotationRec.TipOffset + PassedTipNumber & "&localtime=" & HtmlUrlEncode(Format(Now(), "HH:mm:ss")) & "&desc=" & HtmlUrlEncode(PassedRotationRec.Description)
            RetStr = WebMiscRout.GetUrlContentsText(ParmStr, ErrorFlag, 0, 20, "", "")
            If (RetStr.Length >= 0) AndAlso IsNumeric(Mid(RetStr, 1, 1)) Then

            Else
                RemoteUploadError("RemoteUpdteTip - Update Main", ParmStr, RetStr)
                GoTo ErrorLabel
            End If
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
ErrorLabel:
        '
        ' cleanup
        '
        If Not (NewCIP Is Nothing) Then
            NewCIP.EndForm()
            NewCIP = Nothing
        End If
    End Sub

    Public Sub RemoteUpdateOpenTip(ByRef CallingForm As Form, ByRef PassedRotationRec As RotationRecord, ByVal SelectedPhrase As String)
        '
        ' This code is an open tip update.  The name grid and the square grid are generated as HTML
        '   files and uploaded.  The open tip text and description are sent as parameters to the
        '   http query.
        '
        Dim NewCIP As clsInProgress
        Dim RetStr As String
        Dim ErrorFlag As Boolean
        Dim ParmStr As String
        Dim WorkingPath As String
        Dim FileNameStr As String
        Dim ETResult As Boolean

        If Not RemoteAccessOnFlag Then
            '
            ' This case is typically seen during the reading of the rotation from the network.
            '
            Exit Sub
        End If

        If Not GotInternetConnection("RemoteUpdateOpenTip", True) Then
            Exit Sub
        End If

        NewCIP = New clsInProgress

        Try
            '
            ' Generate the name grid
            '
            FileNameStr = "r" & PassedRotationRec.WebRotationId & "n"
            WorkingPath = FolderAndFilename(DatabaseFolder, FileNameStr)
            Call OpenTipHtmlToFile(PassedRotationRec, SelectedPhrase, 2, WorkingPath)

            '
            ' Upload and wait for the name grid to be finished
            '
            Call HttpUploadAndWait(CallingForm, "Remote Access  -  Uploading Name Grid...", "https://www.rotation-service.example/upload/rotationupload.php", WorkingPath, "", ETResult, 29)
            Call FileDelete(WorkingPath, 0)

            '
            ' Generate the square grid
            '
            FileNameStr = "r" & PassedRotationRec.WebRotationId & "s"
            WorkingPath = FolderAndFilename(DatabaseFolder, FileNameStr)
            Call OpenTipHtmlToFile(PassedRotationRec, SelectedPhrase, 1, WorkingPath)

            '
            ' Upload and wait for the square grid to be finished
            '
            Call HttpUploadAndWait(CallingForm, "Remote Access  -  Uploading Square Grid...", "https://www.rotation-service.example/upload/rotationupload.php", WorkingPath, "", ETResult, 29)
            Call FileDelete(WorkingPath, 0)

            With NewCIP
                .SetCallingForm(CallingForm)
                .FormCaption = "Remote Access"
                .IpMsgFontSize = 10
                .IpMessage = "Updating open tip..."
                .CancelButtonVisible = False
                .ParentHourglassCursor = True
                .MakeModal = True
                .BeginForm()
            End With

            ParmStr = "https://www.rotation-service.example/rotation/sqrot_edit.php?user=" & HtmlUrlEncode(CStr(CurrentUserId)) & "&r=" & PassedRotationRec.WebRotationId & "&pw=" & HtmlUrlEncode(CStr(PassedRotationRec.WebPassword)) _
              & "&t=" & PassedRotationRec.TipOffset + NumberOfTips & "&opentiptext=" & HtmlUrlEncode(SelectedPhrase) & "&localtime=" & HtmlUrlEncode(Format(Now(), "HH:mm:ss")) & "&desc=" & HtmlUrlEncode(PassedRotationRec.Description)
            RetStr = WebMiscRout.GetUrlContentsText(ParmStr, ErrorFlag, 0, 20, "", "")
            If RetStr.Length >= 0 AndAlso IsNumeric(Mid(RetStr, 1, 1)) Then

            Else
                RemoteUploadError("RemoteUpdateOpenTip", ParmStr, RetStr)
            End If
            NewCIP.EndForm()
            NewCIP = Nothing
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

        '
        ' cleanup
        '
        If Not (NewCIP Is Nothing) Then
            NewCIP.EndForm()
            NewCIP = Nothing
        End If
    End Sub

    Public Sub RemoteUploadError(ByVal SpotStr As String, ByVal Url As String, ByVal ResultsStr As String)
        Try
            Dim ErrorStr As String
            ErrorStr = SpotStr & vbCrLf & vbCrLf & ResultsStr
            If InIDE() Then
                ErrorStr &= vbCrLf & vbCrLf & Url
            End If
            Call MyMsgBox2NoReturn(ErrorStr, vbExclamation, "Remote Access - Upload Error", MMB2.NONE, 0, 0, 0, "", "", "")
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub OpenTipHtmlToFile(ByRef PassedRotationRec As RotationRecord, ByVal SelectedPhrase As String, ByVal PassedDisplayType As Integer, ByVal OutputPathname As String)
        '
        '
        '       TYPE PASSED HTML INFORMATION                HTML 
        '       A) Name Grid  (PassedDisplayType = 2)       <HTML>
        '                                                   <HEAD>
        '                                                   <TITLE>Name Grid</TITLE>
        '                                                   </HEAD>
        '
        '       B) Square Grid  (PassedDisplayType = 1)     <HTML>
        '                                                   <HEAD>
        '                                                   <TITLE>Square Grid</TITLE>
        '                                                   </HEAD>
        '
        Dim OpenText As String
        Dim OpenTipText As String
        Dim ErrorFlag As Boolean

        OpenTipText = "<!DOCTYPE HTML>" & vbCrLf & "<HTML>" & vbCrLf & "<HEAD>" & vbCrLf
        If PassedDisplayType = 1 Then
            OpenTipText &= "<TITLE>Square Grid</TITLE>" & vbCrLf
        Else
            OpenTipText &= "<TITLE>Name Grid</TITLE>" & vbCrLf
        End If
        OpenTipText &= "</HEAD>" & vbCrLf _
          & "<BODY style=" & Chr(34) & "FONT-SIZE: 10pt; FONT-FAMILY: Verdana, Arial, Helvetica, sans-serif" & Chr(34) & ">"

        OpenText = "<DIV ALIGN=" & Chr(34) & "center" & Chr(34) & " STYLE=" & Chr(34) & "font-size:180%; font-weight:bold;" & Chr(34) & ">" & SelectedPhrase & "</DIV>" & vbCrLf _
        & "<DIV ALIGN=" & Chr(34) & "center" & Chr(34) & " STYLE=" & Chr(34) & "font-size:120%;" & Chr(34) & ">" & PassedRotationRec.Description & "</DIV>" & vbCrLf
        OpenTipText = OpenTipText & OpenText & vbCrLf & "</BODY>" & vbCrLf & "</HTML>" & vbCrLf

        '
        ' Write the information out to disk
        '
        Call FileDelete(OutputPathname, 5)
        Call FileContentsWriteString(OutputPathname, OpenTipText, ErrorFlag)
    End Sub

End Module
End Namespace
