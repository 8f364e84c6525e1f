' Loads and saves the rotation program's per-rotation settings. It converts between DAO recordsets
' in RotationDatabase and the structures RotationRecord, DynamicRecord, TipDisplayRecord and
' RotDancerRecord, with one read and one write routine for each table. Most reads and writes run
' the same way: open a query keyed by RotationId (and DancerId for dancers), edit the first row or
' add one, then close the recordset. Display preferences are also mirrored to the registry, and a
' rotation with no DynamicTable or TipDisplayTable row gets one created the first time it is read.
' After a failed open in slave mode, several routines call SlaveModeTestConnection, which can
' reopen RotationDatabase or stop the program, and it shares SlaveLostCount and
' SlaveExitProgramFlag with RotationRecWrite.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports dao

Namespace sqrot
''' <summary>
''' Module-level state here is shared by every caller. RosOptionMask is the open option for the
''' slave-aware reads and writes, and SlaveLostCount gates writes and the reconnect prompt.
''' </summary>
Module DataStructuresX

    ''' <summary>
    ''' Passed as the option argument to RecordsetOpenSql by each routine that calls
    ''' SlaveModeTestConnection after a failed open. The TipDisplay routines, RotationNRec,
    ''' GlobalUpdateCoupleNames, VaccinatedPut and the RotationRecordAddNew table open pass 0
    ''' instead.
    ''' </summary>
    Public RosOptionMask As Short = 0
    ''' <summary>
    ''' Counts lost-connection detections. Any value above zero blocks RotationRecWrite, and only
    ''' the first detection since the start or the last reconnect shows the reconnect dialog.
    ''' </summary>
    Public SlaveLostCount As Integer = 0

    ''' <summary>
    ''' Registry value names for the display preferences. DynamicRecRead reads them when a rotation
    ''' has no DynamicTable row, RotationRecordAddNew reads them to fill the new row, and
    ''' DynamicRecWrite writes all of them back, so a name change has to be made in all three.
    ''' </summary>
    Private Const REG_DISPLAY_DANCERID_FLAG = "DynamicDisplayDancerIdFlag"
    Private Const REG_DISPLAY_PAID_FLAG = "DynamicDisplayPaidFlag"
    Private Const REG_DISPLAY_CATEGORY_FLAG = "DynamicDisplayCategoryFlag"
    ''' <summary>
    ''' This name holds DisplayAttributesFlag, not a field called Flags.
    ''' </summary>
    Private Const REG_DISPLAY_FLAGS_FLAG = "DynamicDisplayAttributesFlag"
    Private Const REG_DISPLAY_STAR_TIPS_FLAG = "DynamicDisplayStarTipsFlag"
    Private Const REG_DISPLAY_TAG_FLAG = "DynamicDisplayTagFlag"
    ''' <summary>
    ''' This name holds DisplayOkWithSingleFlag. The database column for the same flag is
    ''' DisplayWithSingleFlag.
    ''' </summary>
    Private Const REG_DISPLAY_WITH_SINGLE_FLAG = "DynamicDisplayOkWithSingleFlag"
    Private Const REG_DISPLAY_COUPLE_NAME_FLAG = "DynamicDisplayCoupleNameFlag"
    Private Const REG_DISPLAY_SHORT_NAME_FLAG = "DynamicDisplayShortNameFlag"
    Private Const REG_DISPLAY_FIRST_NAME_FLAG = "DynamicDisplayFirstNameFlag"
    Private Const REG_DISPLAY_LAST_NAME_FLAG = "DynamicDisplayLastNameFlag"
    Private Const REG_DISPLAY_VACCINATED_FLAG = "DynamicDisplayVaccinatedFlag"
    ''' <summary>
    ''' Integer preferences. Readers clamp both to the range 1 to 2 and fall back to 1.
    ''' </summary>
    Private Const REG_DISPLAY_STATUSBAR_TYPE = "DynamicDisplayStatusBarType"
    ''' <summary>
    ''' This name holds DynamicRecord.DisplayType, which is stored in the DynamicTable column
    ''' GridType.
    ''' </summary>
    Private Const REG_DISPLAY_GRID_TYPE = "DynamicDisplayGridType"

    ''' <summary>
    ''' Labels for the three star tips. New rotations get them, and RotationRecFromRecordset
    ''' substitutes them for any empty stored text, so a rotation never carries an empty label in
    ''' memory.
    ''' </summary>
    Public Const DEFAULT_STAR_TIP_A_TEXT = "Star tip A"
    Public Const DEFAULT_STAR_TIP_B_TEXT = "Star tip B"
    Public Const DEFAULT_STAR_TIP_C_TEXT = "Star tip C"

    ''' <summary>
    ''' Negative RotationId values used as the keys of two TipDisplayTable rows. When
    ''' TipDisplayRecRead builds the first TipDisplayTable row for a rotation, it copies the Name
    ''' style from the -1111 row and the Square style from the -2222 row.
    ''' </summary>
    Public Const ROTATION_ID_SAVE_STYLE_NAME As Integer = -1111
    Public Const ROTATION_ID_SAVE_STYLE_SQUARE As Integer = -2222

    ''' <summary>
    ''' In-memory copy of one RotationTable row. Each field is read by RotationRecFromRecordset and
    ''' written by RotationRecWrite under a column of the same name. RotationId is read but never
    ''' written back.
    ''' </summary>
    Public Structure RotationRecord
        Public RotationId As Integer
        Public Description As String
        ''' <summary>
        ''' Along with NumDancers and NumTips, RotationCreateNew sets this to 0 for a new rotation.
        ''' </summary>
        Public TipOffset As Integer
        Public NumDancers As Integer
        Public NumTips As Integer

        Public StudentsMustDanceFlag As Boolean
        Public StudentsEvenDistributionFlag As Boolean
        Public AngelsWillSitoutFlag As Boolean
        Public AngelsEvenDistributionFlag As Boolean

        Public ShowPaidFlag As Boolean
        Public ShowVaccinatedFlag As Boolean
        Public SetFourCouplesOutFlag As Boolean
        Public LimitSquaresFlag As Boolean
        Public LimitSquaresVal As Integer

        ''' <summary>
        ''' Set to 1 for a new rotation.
        ''' </summary>
        Public SquareN As Integer
        Public StarTipAText As String
        Public StarTipBText As String
        Public StarTipCText As String
        ''' <summary>
        ''' Read as a date, but every RotationRecWrite and RotationCreateNew stores GetTlmStr() as
        ''' text in this column, so the value held here is not written back.
        ''' </summary>
        Public TLM As Date
        ''' <summary>
        ''' Set to -1 for a new rotation, as is WebRotationId.
        ''' </summary>
        Public SaveDancerId As Integer
        Public WebRotationId As Integer
        Public WebPassword As String
    End Structure

    ''' <summary>
    ''' Tip-grid styling for one rotation, with Name and Square each mapped to the TipDisplayTable
    ''' columns prefixed Name and Square.
    ''' </summary>
    Public Structure TipDisplayRecord
        Public RotationId As Integer
        Public TipDisplayId As Integer
        ''' <summary>
        ''' Name alone carries OutIndicator, and Square alone carries ColorSitoutBackground, in the
        ''' columns read and written here.
        ''' </summary>
        Public Name As SQROTX.TipDisplayStyleStruct
        Public Square As SQROTX.TipDisplayStyleStruct
    End Structure

    ''' <summary>
    ''' In-memory copy of one DynamicTable row, holding the per-rotation display choices.
    ''' </summary>
    Public Structure DynamicRecord
        Public DynamicId As Integer
        Public RotationId As Integer

        Public DisplayDancerIdFlag As Boolean
        Public DisplayPaidFlag As Boolean
        Public DisplayCategoryFlag As Boolean
        Public DisplayAttributesFlag As Boolean
        Public DisplayStarTipsFlag As Boolean
        Public DisplayTagFlag As Boolean
        ''' <summary>
        ''' The database column for this flag is DisplayWithSingleFlag.
        ''' </summary>
        Public DisplayOkWithSingleFlag As Boolean
        Public DisplayCoupleNameFlag As Boolean
        Public DisplayShortNameFlag As Boolean
        Public DisplayFirstNameFlag As Boolean
        Public DisplayLastNameFlag As Boolean
        Public DisplayVaccinatedFlag As Boolean

        ''' <summary>
        ''' StatusBarType and DisplayType are kept in the range 1 to 2 on read. DisplayType maps to
        ''' the column GridType.
        ''' </summary>
        Public StatusBarType As Integer
        Public DisplayType As Integer
    End Structure

    ''' <summary>
    ''' In-memory copy of one RotDancerTable row, keyed by the pair RotationId and DancerId.
    ''' PartnerId maps to PartnerDancerId, LongName to SingleName, OkWithSingleFlag to
    ''' WillDanceWithSingle, TagStr to Tag, and each DancesStarTip*Flag to DancesStarTip* without
    ''' the suffix.
    ''' </summary>
    Public Structure RotDancerRecord
        Public RotDancerId As Integer
        Public RotationId As Integer

        Public DancerId As Integer
        Public Status As Integer

        Public PartnerId As Integer
        Public OkWithSingleFlag As Boolean

        ''' <summary>
        ''' Filled on read only when PartnerId is greater than 0, and empty otherwise.
        ''' </summary>
        Public CoupleName As String
        Public LongName As String
        Public ShortName As String
        Public FirstName As String
        Public LastName As String
        Public TagStr As String

        Public DancesStarTipAFlag As Boolean
        Public DancesStarTipBFlag As Boolean
        Public DancesStarTipCFlag As Boolean

        Public PaidFlag As Boolean
        Public Category As Integer

        Public Role As Integer
        ''' <summary>
        ''' Derived from Role on read whenever the stored value is 0 or -1. See
        ''' RotDancerRecordFromRecordSet.
        ''' </summary>
        Public PreferredRole As Integer
        ''' <summary>
        ''' Read as a 16-bit value and written through RsUpdate_Int32.
        ''' </summary>
        Public AttributeMask As Short    'Contains which attributes are set
    End Structure

    ''' <summary>
    ''' Returns the RotationTable row for RotationId. RotationId comes back as -1 when the open
    ''' fails or the query returns anything but exactly one row, so callers test that field. The
    ''' OptionMask parameter is not used; the open takes RosOptionMask.
    ''' </summary>
    Public Function RotationRecRead(RotationId As Integer, OptionMask As Short) As RotationRecord

        ' Set by the open helper. True means the open failed, and the routine then exits with the
        ' -1 result.
        Dim BRec As Boolean = Nothing

        ' Zeroes every field first, so a failure path returns empty strings, zeros and False
        ' rather than leftover data.
        RotationRecRead = Nothing

        RotationRecRead.RotationId = -1

        Try

            'read title and column names
            Dim Sqs As String = "SELECT * FROM RotationTable WHERE RotationId = " & RotationId

            Dim SRst As Recordset
            SRst = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, Sqs, BRec, RosOptionMask)
            If BRec Then
                ' Lets slave mode detect a lost network share. Whatever happens in the reconnect
                ' dialog, this read still returns the -1 record and is not retried.
                If SlaveModeFlag Then SlaveModeTestConnection()
                Exit Function
            End If

            With SRst

                ' A row count of 0 or 2 or more reports the id and count in a message box and
                ' leaves RotationId at -1. For example, RotationId 7 with no row reports
                ' RecordCount=0.
                If (.RecordCount = 1) Then
                    .MoveFirst()
                    RotationRecRead = RotationRecFromRecordset(SRst)
                Else
                    Dim Xs As String = "RotationRecRead, RotationId=" & RotationId & "  RecordCount=" & .RecordCount
                    MyMsgBox2NoReturn(Xs, MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
                End If

            End With

            ' Skipped if an exception is raised inside the With block, because the Catch does not
            ' close SRst.
            DatabaseRout2X.RecordsetClose(SRst)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Function

    ''' <summary>
    ''' Copies the current row of Rst into a RotationRecord. The caller must already have positioned
    ''' Rst on a row. If a read throws, the exception is reported and the fields filled so far are
    ''' returned with the rest zeroed.
    ''' </summary>
    Public Function RotationRecFromRecordset(ByRef Rst As dao.Recordset) As RotationRecord

        RotationRecFromRecordset = Nothing

        Try
            RotationRecFromRecordset.RotationId = RsGet_Int32OrNegOne(Rst, "RotationId")

            RotationRecFromRecordset.Description = RsGet_TextOrEmpty(Rst, "Description")
            RotationRecFromRecordset.TipOffset = RsGet_Int32OrZero(Rst, "TipOffset")

            RotationRecFromRecordset.NumDancers = RsGet_Int32OrZero(Rst, "NumDancers")
            RotationRecFromRecordset.NumTips = RsGet_Int32OrZero(Rst, "NumTips")

            RotationRecFromRecordset.StudentsMustDanceFlag = RsGet_BooleanOrFalse(Rst, "StudentsMustDanceFlag")
            RotationRecFromRecordset.StudentsEvenDistributionFlag = RsGet_BooleanOrFalse(Rst, "StudentsEvenDistributionFlag")
            RotationRecFromRecordset.AngelsWillSitoutFlag = RsGet_BooleanOrFalse(Rst, "AngelsWillSitoutFlag")
            RotationRecFromRecordset.AngelsEvenDistributionFlag = RsGet_BooleanOrFalse(Rst, "AngelsEvenDistributionFlag")

            RotationRecFromRecordset.ShowPaidFlag = RsGet_BooleanOrFalse(Rst, "ShowPaidFlag")
            RotationRecFromRecordset.ShowVaccinatedFlag = RsGet_BooleanOrFalse(Rst, "ShowVaccinatedFlag")
            RotationRecFromRecordset.SetFourCouplesOutFlag = RsGet_BooleanOrFalse(Rst, "SetFourCouplesOutFlag")
            RotationRecFromRecordset.LimitSquaresFlag = RsGet_BooleanOrFalse(Rst, "LimitSquaresFlag")
            RotationRecFromRecordset.LimitSquaresVal = RsGet_Int32OrZero(Rst, "LimitSquaresVal")

            RotationRecFromRecordset.SquareN = RsGet_Int32OrZero(Rst, "SquareN")
            RotationRecFromRecordset.StarTipAText = RsGet_TextOrEmpty(Rst, "StarTipAText")
            RotationRecFromRecordset.StarTipBText = RsGet_TextOrEmpty(Rst, "StarTipBText")
            RotationRecFromRecordset.StarTipCText = RsGet_TextOrEmpty(Rst, "StarTipCText")
            RotationRecFromRecordset.TLM = RsGet_Date(Rst, "TLM")
            RotationRecFromRecordset.SaveDancerId = RsGet_Int32OrZero(Rst, "SaveDancerId")
            RotationRecFromRecordset.WebRotationId = RsGet_Int32OrZero(Rst, "WebRotationId")
            RotationRecFromRecordset.WebPassword = RsGet_TextOrEmpty(Rst, "WebPassword")

            ' Star-tip labels stored as empty text are replaced by the default labels. For
            ' example, an empty StarTipBText reads back as "Star tip B". A later RotationRecWrite
            ' then stores that label instead of the empty text.
            If RotationRecFromRecordset.StarTipAText.Length <= 0 Then RotationRecFromRecordset.StarTipAText = DEFAULT_STAR_TIP_A_TEXT
            If RotationRecFromRecordset.StarTipBText.Length <= 0 Then RotationRecFromRecordset.StarTipBText = DEFAULT_STAR_TIP_B_TEXT
            If RotationRecFromRecordset.StarTipCText.Length <= 0 Then RotationRecFromRecordset.StarTipCText = DEFAULT_STAR_TIP_C_TEXT

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Function

    ''' <summary>
    ''' Saves RotationRec into RotationTable, looked up by its RotationId. It does nothing once the
    ''' program is closing or after any lost connection has been counted and not yet cleared by a
    ''' reconnect.
    ''' </summary>
    Public Sub RotationRecWrite(ByRef RotationRec As RotationRecord)

        Dim BRec As Boolean = Nothing

        Try
            If SlaveExitProgramFlag Then Exit Sub
            ' Writes stay blocked until SlaveModeTestConnection's reconnect path resets the count
            ' to 0.
            If SlaveLostCount > 0 Then Exit Sub

            Dim SRst As dao.Recordset

            Dim Sqs As String = "SELECT * FROM RotationTable WHERE RotationId = " & RotationRec.RotationId
            SRst = RecordsetOpenSql(RotationDatabase, Sqs, BRec, RosOptionMask)
            If BRec Then
                If SlaveModeFlag Then SlaveModeTestConnection()
                Exit Sub
            End If

            With SRst
                ' Exactly one match is edited in place. Any other count, including 0 and
                ' duplicates, adds a new row. The RotationId column is never set here, so the
                ' added row is not keyed to RotationRec.RotationId by this routine.
                If (.RecordCount = 1) Then
                    .MoveFirst()
                    .Edit()
                Else
                    .AddNew()
                End If

                RsUpdate_Text(SRst, "Description", RotationRec.Description)
                RsUpdate_Int32(SRst, "TipOffset", RotationRec.TipOffset)

                RsUpdate_Int32(SRst, "NumDancers", RotationRec.NumDancers)
                RsUpdate_Int32(SRst, "NumTips", RotationRec.NumTips)

                RsUpdate_Boolean(SRst, "StudentsMustDanceFlag", RotationRec.StudentsMustDanceFlag)
                RsUpdate_Boolean(SRst, "StudentsEvenDistributionFlag", RotationRec.StudentsEvenDistributionFlag)
                RsUpdate_Boolean(SRst, "AngelsWillSitoutFlag", RotationRec.AngelsWillSitoutFlag)
                RsUpdate_Boolean(SRst, "AngelsEvenDistributionFlag", RotationRec.AngelsEvenDistributionFlag)

                RsUpdate_Boolean(SRst, "ShowPaidFlag", RotationRec.ShowPaidFlag)
                RsUpdate_Boolean(SRst, "ShowVaccinatedFlag", RotationRec.ShowVaccinatedFlag)
                RsUpdate_Boolean(SRst, "SetFourCouplesOutFlag", RotationRec.SetFourCouplesOutFlag)
                RsUpdate_Boolean(SRst, "LimitSquaresFlag", RotationRec.LimitSquaresFlag)
                RsUpdate_Int32(SRst, "LimitSquaresVal", RotationRec.LimitSquaresVal)

                RsUpdate_Int32(SRst, "SquareN", RotationRec.SquareN)
                RsUpdate_Text(SRst, "StarTipAText", RotationRec.StarTipAText)
                RsUpdate_Text(SRst, "StarTipBText", RotationRec.StarTipBText)
                RsUpdate_Text(SRst, "StarTipCText", RotationRec.StarTipCText)
                ' The stored time stamp comes from GetTlmStr at write time, so RotationRec.TLM is
                ' ignored.
                RsUpdate_Text(SRst, "TLM", GetTlmStr())
                RsUpdate_Int32(SRst, "SaveDancerId", RotationRec.SaveDancerId)
                RsUpdate_Int32(SRst, "WebRotationId", RotationRec.WebRotationId)
                RsUpdate_Text(SRst, "WebPassword", RotationRec.WebPassword)

                ' Commits the edit or the new row. If an exception is raised before this point,
                ' the change is not committed and SRst is not closed.
                .Update()
            End With

            DatabaseRout2X.RecordsetClose(SRst)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a RotationTable row built from NewRotationDefaults and fixed starting values, then
    ''' opens frmPreferencesThisRotation for it. NewRotationId returns the new id, or -1 when the
    ''' dialog ends unmodified and the row is removed again.
    ''' </summary>
    Public Sub RotationCreateNew(ByRef PassedForm As System.Windows.Forms.Form, ByRef NewRotationId As Integer)

        Try
            Dim Rst As dao.Recordset
            Dim BRec As Boolean

            ' The table is opened directly for appending. BRec is not examined afterwards, so a
            ' failed open reaches the Catch through the With block.
            Rst = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "RotationTable", BRec, 0)

            With Rst
                .AddNew()
                RsUpdate_Text(Rst, "Description", "<new>")
                RsUpdate_Int32(Rst, "TipOffset", 0)
                RsUpdate_Int32(Rst, "NumDancers", 0)
                RsUpdate_Int32(Rst, "NumTips", 0)

                ' Note the naming differences between NewRotationDefaults and the columns:
                ' StudentsEvenFlag, AngelsEvenFlag, FourCouplesOutFlag and LimitSquaresValue feed
                ' the columns named on each line.
                RsUpdate_Boolean(Rst, "StudentsMustDanceFlag", NewRotationDefaults.StudentsMustDanceFlag)
                RsUpdate_Boolean(Rst, "StudentsEvenDistributionFlag", NewRotationDefaults.StudentsEvenFlag)
                RsUpdate_Boolean(Rst, "AngelsWillSitoutFlag", NewRotationDefaults.AngelsWillSitoutFlag)
                RsUpdate_Boolean(Rst, "AngelsEvenDistributionFlag", NewRotationDefaults.AngelsEvenFlag)

                RsUpdate_Boolean(Rst, "ShowPaidFlag", NewRotationDefaults.ShowPaidFlag)
                RsUpdate_Boolean(Rst, "ShowVaccinatedFlag", NewRotationDefaults.ShowVaccinatedFlag)
                RsUpdate_Boolean(Rst, "SetFourCouplesOutFlag", NewRotationDefaults.FourCouplesOutFlag)
                RsUpdate_Boolean(Rst, "LimitSquaresFlag", NewRotationDefaults.LimitSquaresFlag)
                RsUpdate_Int32(Rst, "LimitSquaresVal", NewRotationDefaults.LimitSquaresValue)

                RsUpdate_Int32(Rst, "SquareN", 1)
                RsUpdate_Text(Rst, "StarTipAText", DEFAULT_STAR_TIP_A_TEXT)
                RsUpdate_Text(Rst, "StarTipBText", DEFAULT_STAR_TIP_B_TEXT)
                RsUpdate_Text(Rst, "StarTipCText", DEFAULT_STAR_TIP_C_TEXT)
                RsUpdate_Text(Rst, "TLM", GetTlmStr())
                RsUpdate_Int32(Rst, "SaveDancerId", -1)
                RsUpdate_Int32(Rst, "WebRotationId", -1)
                RsUpdate_Text(Rst, "WebPassword", "")

                ' The id is taken from the pending new row before Update, and the dialog,
                ' DynamicRecRead and the delete below all rely on it.
                NewRotationId = RsGet_Int32OrNegOne(Rst, "RotationId")

                .Update()
            End With

            DatabaseRout2X.RecordsetClose(Rst)

            ' QrTempShow(False) before the modal dialog is paired with QrTempShow(True) after it.
            ' Both calls must stay on either side of ShowDialog.
            QrTempShow(False)

            Dim F As New frmPreferencesThisRotation
            Dim R As DynamicRecord = Nothing
            ' For a brand-new rotation no DynamicTable row exists yet, so DynamicRecRead fills R
            ' from the registry and inserts the matching DynamicTable row through
            ' RotationRecordAddNew.
            DynamicRecRead(R, NewRotationId)
            ' The dialog starts with the star-tip display choice of the new rotation. Only that
            ' one flag is carried back into R and saved when the dialog reports a change.
            F.DisplayStarTipsFlag = R.DisplayStarTipsFlag
            F.NewFlag = True
            F.RotationId = NewRotationId
            F.ShowDialog()
            ' BModified holds F.ModifiedFlag. True keeps the new rotation and saves the star-tip
            ' choice; False deletes the RotationTable row below.
            Dim BModified As Boolean = F.ModifiedFlag
            If BModified Then
                R.DisplayStarTipsFlag = F.DisplayStarTipsFlag
                DynamicRecWrite(R, NewRotationId)
            End If
            F = Nothing

            QrTempShow(True)

            ' On the delete path NewRotationId becomes -1, which tells the caller no rotation was
            ' created. The DynamicTable row DynamicRecRead inserted goes with the RotationTable row.
            If Not BModified Then
                Dim S As String = "DELETE FROM RotationTable WHERE RotationId = " & NewRotationId
                ' The RotationTable row is removed by SQL first. RotationDeleteByRotationId then
                ' runs with the same id, before NewRotationId is cleared.
                Call DatabaseRout2X.SqlExecute(RotationDatabase, S, 0)
                RotationDatabaseX.RotationDeleteByRotationId(NewRotationId)
                NewRotationId = -1
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Fills DynamicRec from the DynamicTable row of RotationId, or from registry defaults when
    ''' none exists. In the second case it also inserts a DynamicTable row, so the next read finds
    ''' one. DynamicRec is ByRef, and on a failed open only its RotationId is changed.
    ''' </summary>
    Public Sub DynamicRecRead(ByRef DynamicRec As DynamicRecord, RotationId As Integer)

        Dim BRec As Boolean = Nothing
        ' Stays 0 if the open fails, and the early Exit Sub then also skips the row insert below.
        Dim N As Integer

        Try
            DynamicRec.RotationId = RotationId

            Dim Sqs As String = "SELECT * FROM DynamicTable WHERE RotationId = " & RotationId
            Dim SRst As dao.Recordset = RecordsetOpenSql(RotationDatabase, Sqs, BRec, RosOptionMask)
            If BRec Then
                If SlaveModeFlag Then SlaveModeTestConnection()
                Exit Sub
            End If
            With SRst
                N = .RecordCount

                ' With more than one row, only the first is used.
                If N >= 1 Then
                    .MoveFirst()
                    DynamicRec.DynamicId = RsGet_Int32OrNegOne(SRst, "DynamicId")
                    DynamicRec.RotationId = RsGet_Int32OrNegOne(SRst, "RotationId")

                    DynamicRec.DisplayDancerIdFlag = RsGet_BooleanOrFalse(SRst, "DisplayDancerIdFlag")
                    DynamicRec.DisplayPaidFlag = RsGet_BooleanOrFalse(SRst, "DisplayPaidFlag")
                    DynamicRec.DisplayCategoryFlag = RsGet_BooleanOrFalse(SRst, "DisplayCategoryFlag")
                    DynamicRec.DisplayAttributesFlag = RsGet_BooleanOrFalse(SRst, "DisplayAttributesFlag")
                    DynamicRec.DisplayStarTipsFlag = RsGet_BooleanOrFalse(SRst, "DisplayStarTipsFlag")
                    DynamicRec.DisplayTagFlag = RsGet_BooleanOrFalse(SRst, "DisplayTagFlag")
                    DynamicRec.DisplayOkWithSingleFlag = RsGet_BooleanOrFalse(SRst, "DisplayWithSingleFlag")
                    DynamicRec.DisplayCoupleNameFlag = RsGet_BooleanOrFalse(SRst, "DisplayCoupleNameFlag")
                    DynamicRec.DisplayShortNameFlag = RsGet_BooleanOrFalse(SRst, "DisplayShortNameFlag")
                    DynamicRec.DisplayFirstNameFlag = RsGet_BooleanOrFalse(SRst, "DisplayFirstNameFlag")
                    DynamicRec.DisplayLastNameFlag = RsGet_BooleanOrFalse(SRst, "DisplayLastNameFlag")
                    DynamicRec.DisplayVaccinatedFlag = RsGet_BooleanOrFalse(SRst, "DisplayVaccinatedFlag")

                    DynamicRec.StatusBarType = RsGet_Int32OrNegOne(SRst, "StatusBarType")
                    ' Any stored value other than 1 or 2 is replaced by 1. For example, 0, -1 or 5
                    ' read back as 1 and 2 stays 2. DisplayType below follows the same rule.
                    Select Case DynamicRec.StatusBarType
                        Case 1, 2 'OK
                        Case Else
                            DynamicRec.StatusBarType = 1
                    End Select

                    DynamicRec.DisplayType = RsGet_Int32OrNegOne(SRst, "GridType")
                    Select Case DynamicRec.DisplayType
                        Case 1, 2 'OK
                        Case Else
                            DynamicRec.DisplayType = 1
                    End Select

                Else
                    ' The registry defaults here must match those in RotationRecordAddNew, because
                    ' that routine writes the row this branch stands in for. With an empty
                    ' registry, Paid, Category, Attributes, StarTips, Tag and Vaccinated start as
                    ' True and the rest as False.
                    DynamicRec.DisplayDancerIdFlag = RegistryReadBoolean(REG_DISPLAY_DANCERID_FLAG, False)
                    DynamicRec.DisplayPaidFlag = RegistryReadBoolean(REG_DISPLAY_PAID_FLAG, True)
                    DynamicRec.DisplayCategoryFlag = RegistryReadBoolean(REG_DISPLAY_CATEGORY_FLAG, True)
                    DynamicRec.DisplayAttributesFlag = RegistryReadBoolean(REG_DISPLAY_FLAGS_FLAG, True)
                    DynamicRec.DisplayStarTipsFlag = RegistryReadBoolean(REG_DISPLAY_STAR_TIPS_FLAG, True)
                    DynamicRec.DisplayTagFlag = RegistryReadBoolean(REG_DISPLAY_TAG_FLAG, True)
                    DynamicRec.DisplayOkWithSingleFlag = RegistryReadBoolean(REG_DISPLAY_WITH_SINGLE_FLAG, False)
                    DynamicRec.DisplayCoupleNameFlag = RegistryReadBoolean(REG_DISPLAY_COUPLE_NAME_FLAG, False)
                    DynamicRec.DisplayShortNameFlag = RegistryReadBoolean(REG_DISPLAY_SHORT_NAME_FLAG, False)
                    DynamicRec.DisplayFirstNameFlag = RegistryReadBoolean(REG_DISPLAY_FIRST_NAME_FLAG, False)
                    DynamicRec.DisplayLastNameFlag = RegistryReadBoolean(REG_DISPLAY_LAST_NAME_FLAG, False)
                    DynamicRec.DisplayVaccinatedFlag = RegistryReadBoolean(REG_DISPLAY_VACCINATED_FLAG, True)

                    ' Both types read from the registry are limited to 1 to 2 with 1 as the
                    ' fallback, matching the database branch.
                    DynamicRec.StatusBarType = RegistryReadInt32WithRange(REG_DISPLAY_STATUSBAR_TYPE, 1, 2, 1)
                    DynamicRec.DisplayType = RegistryReadInt32WithRange(REG_DISPLAY_GRID_TYPE, 1, 2, 1)
                End If
            End With

            DatabaseRout2X.RecordsetClose(SRst)

            ' The insert runs after SRst is closed. RotationRecordAddNew reads the registry again
            ' rather than reusing DynamicRec, so the inserted row matches DynamicRec only because
            ' both use the same keys and defaults.
            If N <= 0 Then
                RotationRecordAddNew(RotationId)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Saves DynamicRec for RotationId into DynamicTable, adding a row when none exists. It then
    ''' copies every display value to the registry, so rotations without a DynamicTable row inherit
    ''' the latest choices. RotationId is ByRef but is only read.
    ''' </summary>
    Public Sub DynamicRecWrite(ByRef DynamicRec As DynamicRecord, ByRef RotationId As Integer)

        Dim BRec As Boolean = Nothing

        Try
            ' The caller's RotationId overrides any RotationId already in DynamicRec. This is also
            ' what ties a newly added row to the rotation.
            DynamicRec.RotationId = RotationId

            Dim Sqs As String = "SELECT * FROM DynamicTable WHERE RotationId = " & DynamicRec.RotationId
            Dim SRst As dao.Recordset = RecordsetOpenSql(RotationDatabase, Sqs, BRec, RosOptionMask)
            If BRec Then
                If SlaveModeFlag Then SlaveModeTestConnection()
                Exit Sub
            End If

            With SRst

                ' With several rows, only the first one is edited.
                If (.RecordCount <= 0) Then
                    .AddNew()
                Else
                    .MoveFirst()
                    .Edit()
                End If

                RsUpdate_Int32(SRst, "RotationId", DynamicRec.RotationId)

                RsUpdate_Boolean(SRst, "DisplayDancerIdFlag", DynamicRec.DisplayDancerIdFlag)
                RsUpdate_Boolean(SRst, "DisplayPaidFlag", DynamicRec.DisplayPaidFlag)
                RsUpdate_Boolean(SRst, "DisplayCategoryFlag", DynamicRec.DisplayCategoryFlag)
                RsUpdate_Boolean(SRst, "DisplayAttributesFlag", DynamicRec.DisplayAttributesFlag)
                RsUpdate_Boolean(SRst, "DisplayStarTipsFlag", DynamicRec.DisplayStarTipsFlag)
                RsUpdate_Boolean(SRst, "DisplayTagFlag", DynamicRec.DisplayTagFlag)
                RsUpdate_Boolean(SRst, "DisplayWithSingleFlag", DynamicRec.DisplayOkWithSingleFlag)
                RsUpdate_Boolean(SRst, "DisplayCoupleNameFlag", DynamicRec.DisplayCoupleNameFlag)
                RsUpdate_Boolean(SRst, "DisplayShortNameFlag", DynamicRec.DisplayShortNameFlag)
                RsUpdate_Boolean(SRst, "DisplayFirstNameFlag", DynamicRec.DisplayFirstNameFlag)
                RsUpdate_Boolean(SRst, "DisplayLastNameFlag", DynamicRec.DisplayLastNameFlag)
                RsUpdate_Boolean(SRst, "DisplayVaccinatedFlag", DynamicRec.DisplayVaccinatedFlag)

                RsUpdate_Int32(SRst, "StatusBarType", DynamicRec.StatusBarType)
                RsUpdate_Int32(SRst, "GridType", DynamicRec.DisplayType)

                .Update()
            End With

            DatabaseRout2X.RecordsetClose(SRst)

            ' The registry is updated only when the database write succeeded. A failed open exits
            ' earlier, and an exception in the database part skips these lines.
            RegistryWriteBoolean(REG_DISPLAY_DANCERID_FLAG, DynamicRec.DisplayDancerIdFlag)
            RegistryWriteBoolean(REG_DISPLAY_PAID_FLAG, DynamicRec.DisplayPaidFlag)
            RegistryWriteBoolean(REG_DISPLAY_CATEGORY_FLAG, DynamicRec.DisplayCategoryFlag)
            RegistryWriteBoolean(REG_DISPLAY_FLAGS_FLAG, DynamicRec.DisplayAttributesFlag)
            RegistryWriteBoolean(REG_DISPLAY_STAR_TIPS_FLAG, DynamicRec.DisplayStarTipsFlag)
            RegistryWriteBoolean(REG_DISPLAY_TAG_FLAG, DynamicRec.DisplayTagFlag)
            RegistryWriteBoolean(REG_DISPLAY_WITH_SINGLE_FLAG, DynamicRec.DisplayOkWithSingleFlag)
            RegistryWriteBoolean(REG_DISPLAY_COUPLE_NAME_FLAG, DynamicRec.DisplayCoupleNameFlag)
            RegistryWriteBoolean(REG_DISPLAY_SHORT_NAME_FLAG, DynamicRec.DisplayShortNameFlag)
            RegistryWriteBoolean(REG_DISPLAY_FIRST_NAME_FLAG, DynamicRec.DisplayFirstNameFlag)
            RegistryWriteBoolean(REG_DISPLAY_LAST_NAME_FLAG, DynamicRec.DisplayLastNameFlag)
            RegistryWriteBoolean(REG_DISPLAY_VACCINATED_FLAG, DynamicRec.DisplayVaccinatedFlag)
            RegistryWriteInt32(REG_DISPLAY_STATUSBAR_TYPE, DynamicRec.StatusBarType)
            RegistryWriteInt32(REG_DISPLAY_GRID_TYPE, DynamicRec.DisplayType)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Fills TipDisplayRec for RotationId from TipDisplayTable. With no row, it builds one from
    ''' GridStructDefault, overlays any saved Name or Square style, and writes it, so the next read
    ''' finds it. On a failed first open it exits with only RotationId changed, set to -1.
    ''' </summary>
    Public Sub TipDisplayRecRead(ByRef TipDisplayRec As TipDisplayRecord, RotationId As Integer)

        Dim BMustCreate As Boolean = False
        Dim BRec As Boolean = Nothing
        Dim S As String

        Try
            ' Marks the record as not loaded until a row is extracted or a new one is built.
            TipDisplayRec.RotationId = -1

            S = "SELECT * FROM TipDisplayTable WHERE RotationId = " & RotationId
            ' Opened with option 0, and a failure here does not start the slave-mode connection
            ' test.
            Dim SRst As dao.Recordset = RecordsetOpenSql(RotationDatabase, S, BRec, 0)

            If BRec Then
                Exit Sub
            End If

            With SRst
                If .RecordCount <= 0 Then
                    BMustCreate = True
                Else
                    .MoveFirst()

                    ' Only the first row is used when several share the RotationId.
                    TdrrExtractData(TipDisplayRec, SRst)
                End If
            End With

            DatabaseRout2X.RecordsetClose(SRst)

            ' Reached only when the lookup succeeded and returned no row. The new rotation gets
            ' defaults first, and each saved style replaces only its own half.
            If BMustCreate Then

                TipDisplayRec.RotationId = RotationId
                GridStructDefault(TipDisplayRec.Name)
                GridStructDefault(TipDisplayRec.Square)

                'check if copy style is available
                Dim Rec As TipDisplayRecord = Nothing

                'Check for style copied by name
                S = "SELECT * FROM TipDisplayTable WHERE RotationId = " & ROTATION_ID_SAVE_STYLE_NAME
                ' A failed open simply skips this overlay, and the defaults remain.
                SRst = RecordsetOpenSql(RotationDatabase, S, BRec, 0)
                If (Not BRec) Then
                    With SRst
                        If .RecordCount > 0 Then
                            .MoveFirst()
                            TdrrExtractData(Rec, SRst)
                            TipDisplayRec.Name = Rec.Name
                        End If
                    End With
                    DatabaseRout2X.RecordsetClose(SRst)
                End If

                'Check for style copied by square
                S = "SELECT * FROM TipDisplayTable WHERE RotationId = " & ROTATION_ID_SAVE_STYLE_SQUARE
                SRst = RecordsetOpenSql(RotationDatabase, S, BRec, 0)
                If (Not BRec) Then
                    With SRst
                        If .RecordCount > 0 Then
                            .MoveFirst()
                            TdrrExtractData(Rec, SRst)
                            TipDisplayRec.Square = Rec.Square
                        End If
                    End With
                    DatabaseRout2X.RecordsetClose(SRst)
                End If

                ' Stores the assembled record under RotationId. TipDisplayId is not filled on this
                ' path.
                TipDisplayRecWrite(TipDisplayRec)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the current row of LocalRecordSet into TipDisplayRec, one column per field, with the
    ''' Name block followed by the Square block. The caller must position the row first.
    ''' Square.HeaderVisibleFlag is set to True rather than read, and TipDisplayRecWrite has no
    ''' column for it either.
    ''' </summary>
    Private Sub TdrrExtractData(ByRef TipDisplayRec As TipDisplayRecord, ByRef LocalRecordSet As dao.Recordset)

        Try
            TipDisplayRec.TipDisplayId = RsGet_Int32OrNegOne(LocalRecordSet, "TipDisplayId")
            TipDisplayRec.RotationId = RsGet_Int32OrNegOne(LocalRecordSet, "RotationId")

            TipDisplayRec.Name.NumColumns = RsGet_Int32OrNegOne(LocalRecordSet, "NameNumColumns")
            TipDisplayRec.Name.CombineSinglesFlag = RsGet_BooleanOrFalse(LocalRecordSet, "NameCombineSinglesFlag")
            TipDisplayRec.Name.UseShortNamesFlag = RsGet_BooleanOrFalse(LocalRecordSet, "NameUseShortNamesFlag")
            TipDisplayRec.Name.ColorCouple = RsGet_ColorOrWhite(LocalRecordSet, "NameColorCouple")
            TipDisplayRec.Name.ColorBoy = RsGet_ColorOrWhite(LocalRecordSet, "NameColorBoy")
            TipDisplayRec.Name.ColorGirl = RsGet_ColorOrWhite(LocalRecordSet, "NameColorGirl")
            TipDisplayRec.Name.ColorHeaderBackground = RsGet_ColorOrWhite(LocalRecordSet, "NameColorHeaderBackground")
            TipDisplayRec.Name.ColorHeaderForeground = RsGet_ColorOrWhite(LocalRecordSet, "NameColorHeaderForeground")
            TipDisplayRec.Name.HeaderVisibleFlag = RsGet_BooleanOrFalse(LocalRecordSet, "NameHeaderVisibleFlag")
            TipDisplayRec.Name.HeaderFontName = RsGet_TextOrEmpty(LocalRecordSet, "NameHeaderFontName")
            TipDisplayRec.Name.HeaderFontSize = RsGet_SingleOrNegOne(LocalRecordSet, "NameHeaderFontSize")
            TipDisplayRec.Name.HeaderFontBoldFlag = RsGet_BooleanOrFalse(LocalRecordSet, "NameHeaderFontBoldFlag")
            TipDisplayRec.Name.HeaderFontItalicFlag = RsGet_BooleanOrFalse(LocalRecordSet, "NameHeaderFontItalicFlag")
            TipDisplayRec.Name.TextFontName = RsGet_TextOrEmpty(LocalRecordSet, "NameTextFontName")
            TipDisplayRec.Name.TextFontSize = RsGet_SingleOrNegOne(LocalRecordSet, "NameTextFontSize")
            TipDisplayRec.Name.TextFontBoldFlag = RsGet_BooleanOrFalse(LocalRecordSet, "NameTextFontBoldFlag")
            TipDisplayRec.Name.TextFontItalicFlag = RsGet_BooleanOrFalse(LocalRecordSet, "NameTextFontItalicFlag")
            TipDisplayRec.Name.NumberFontName = RsGet_TextOrEmpty(LocalRecordSet, "NameNumberFontName")
            TipDisplayRec.Name.NumberFontSize = RsGet_SingleOrNegOne(LocalRecordSet, "NameNumberFontSize")
            TipDisplayRec.Name.NumberFontBoldFlag = RsGet_BooleanOrFalse(LocalRecordSet, "NameNumberFontBoldFlag")
            TipDisplayRec.Name.NumberFontItalicFlag = RsGet_BooleanOrFalse(LocalRecordSet, "NameNumberFontItalicFlag")
            TipDisplayRec.Name.SquareStyle = RsGet_Int32OrZero(LocalRecordSet, "NameSquareStyle")
            TipDisplayRec.Name.UseAlternateColorsFlag = RsGet_BooleanOrFalse(LocalRecordSet, "NameUseAlternateColorsFlag")
            TipDisplayRec.Name.AlternatePattern = RsGet_Int32OrZero(LocalRecordSet, "NameAlternatePattern")
            TipDisplayRec.Name.ColorOne = RsGet_ColorOrWhite(LocalRecordSet, "NameColorOne")
            TipDisplayRec.Name.ColorTwo = RsGet_ColorOrWhite(LocalRecordSet, "NameColorTwo")
            TipDisplayRec.Name.SpanAvailableWidthFlag = RsGet_BooleanOrFalse(LocalRecordSet, "NameSpanAvailableWidthFlag")
            ' Only the Name half has OutIndicator. The Square half instead has
            ' ColorSitoutBackground.
            TipDisplayRec.Name.OutIndicator = RsGet_Int32OrZero(LocalRecordSet, "NameOutIndicator")

            TipDisplayRec.Square.NumColumns = RsGet_Int32OrNegOne(LocalRecordSet, "SquareNumColumns")
            TipDisplayRec.Square.CombineSinglesFlag = RsGet_BooleanOrFalse(LocalRecordSet, "SquareCombineSinglesFlag")
            TipDisplayRec.Square.UseShortNamesFlag = RsGet_BooleanOrFalse(LocalRecordSet, "SquareUseShortNamesFlag")
            TipDisplayRec.Square.ColorCouple = RsGet_ColorOrWhite(LocalRecordSet, "SquareColorCouple")
            TipDisplayRec.Square.ColorBoy = RsGet_ColorOrWhite(LocalRecordSet, "SquareColorBoy")
            TipDisplayRec.Square.ColorGirl = RsGet_ColorOrWhite(LocalRecordSet, "SquareColorGirl")
            TipDisplayRec.Square.ColorSitoutBackground = RsGet_ColorOrWhite(LocalRecordSet, "SquareColorSitoutBackground")
            TipDisplayRec.Square.ColorHeaderBackground = RsGet_ColorOrWhite(LocalRecordSet, "SquareColorHeaderBackground")
            TipDisplayRec.Square.ColorHeaderForeground = RsGet_ColorOrWhite(LocalRecordSet, "SquareColorHeaderForeground")
            ' The Square header is always shown after a read, whatever the caller set earlier.
            TipDisplayRec.Square.HeaderVisibleFlag = True
            TipDisplayRec.Square.HeaderFontName = RsGet_TextOrEmpty(LocalRecordSet, "SquareHeaderFontName")
            TipDisplayRec.Square.HeaderFontSize = RsGet_SingleOrNegOne(LocalRecordSet, "SquareHeaderFontSize")
            TipDisplayRec.Square.HeaderFontBoldFlag = RsGet_BooleanOrFalse(LocalRecordSet, "SquareHeaderFontBoldFlag")
            TipDisplayRec.Square.HeaderFontItalicFlag = RsGet_BooleanOrFalse(LocalRecordSet, "SquareHeaderFontItalicFlag")
            TipDisplayRec.Square.TextFontName = RsGet_TextOrEmpty(LocalRecordSet, "SquareTextFontName")
            TipDisplayRec.Square.TextFontSize = RsGet_SingleOrNegOne(LocalRecordSet, "SquareTextFontSize")
            TipDisplayRec.Square.TextFontBoldFlag = RsGet_BooleanOrFalse(LocalRecordSet, "SquareTextFontBoldFlag")
            TipDisplayRec.Square.TextFontItalicFlag = RsGet_BooleanOrFalse(LocalRecordSet, "SquareTextFontItalicFlag")
            TipDisplayRec.Square.NumberFontName = RsGet_TextOrEmpty(LocalRecordSet, "SquareNumberFontName")
            TipDisplayRec.Square.NumberFontSize = RsGet_SingleOrNegOne(LocalRecordSet, "SquareNumberFontSize")
            TipDisplayRec.Square.NumberFontBoldFlag = RsGet_BooleanOrFalse(LocalRecordSet, "SquareNumberFontBoldFlag")
            TipDisplayRec.Square.NumberFontItalicFlag = RsGet_BooleanOrFalse(LocalRecordSet, "SquareNumberFontItalicFlag")
            TipDisplayRec.Square.SquareStyle = RsGet_Int32OrZero(LocalRecordSet, "SquareSquareStyle")
            TipDisplayRec.Square.UseAlternateColorsFlag = RsGet_BooleanOrFalse(LocalRecordSet, "SquareUseAlternateColorsFlag")
            TipDisplayRec.Square.AlternatePattern = RsGet_Int32OrZero(LocalRecordSet, "SquareAlternatePattern")
            TipDisplayRec.Square.ColorOne = RsGet_ColorOrWhite(LocalRecordSet, "SquareColorOne")
            TipDisplayRec.Square.ColorTwo = RsGet_ColorOrWhite(LocalRecordSet, "SquareColorTwo")
            TipDisplayRec.Square.SpanAvailableWidthFlag = RsGet_BooleanOrFalse(LocalRecordSet, "SquareSpanAvailableWidthFlag")

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Saves TipDisplayRec into TipDisplayTable under TipDisplayRec.RotationId, editing the first
    ''' matching row or adding one. The caller must set RotationId; it is the only key.
    ''' </summary>
    Public Sub TipDisplayRecWrite(ByRef TipDisplayRec As TipDisplayRecord)

        Dim BRec As Boolean = Nothing

        Try
            Dim S As String = "SELECT * FROM TipDisplayTable WHERE RotationId = " & TipDisplayRec.RotationId
            Dim SRst As dao.Recordset = RecordsetOpenSql(RotationDatabase, S, BRec, 0)

            If BRec Then
                Exit Sub
            End If

            With SRst
                If (.RecordCount >= 1) Then
                    .MoveFirst()
                    .Edit()
                Else
                    .AddNew()
                    ' RotationId is written only for a new row. An existing row keeps its key, and
                    ' TipDisplayId is never written.
                    RsUpdate_Int32(SRst, "RotationId", TipDisplayRec.RotationId)
                End If

                RsUpdate_Int32(SRst, "NameNumColumns", TipDisplayRec.Name.NumColumns)
                RsUpdate_Boolean(SRst, "NameCombineSinglesFlag", TipDisplayRec.Name.CombineSinglesFlag)
                RsUpdate_Boolean(SRst, "NameUseShortNamesFlag", TipDisplayRec.Name.UseShortNamesFlag)
                RsUpdate_Color(SRst, "NameColorCouple", TipDisplayRec.Name.ColorCouple)
                RsUpdate_Color(SRst, "NameColorBoy", TipDisplayRec.Name.ColorBoy)
                RsUpdate_Color(SRst, "NameColorGirl", TipDisplayRec.Name.ColorGirl)
                RsUpdate_Color(SRst, "NameColorHeaderBackground", TipDisplayRec.Name.ColorHeaderBackground)
                RsUpdate_Color(SRst, "NameColorHeaderForeground", TipDisplayRec.Name.ColorHeaderForeground)
                RsUpdate_Boolean(SRst, "NameHeaderVisibleFlag", TipDisplayRec.Name.HeaderVisibleFlag)
                RsUpdate_Text(SRst, "NameHeaderFontName", TipDisplayRec.Name.HeaderFontName)
                RsUpdate_Single(SRst, "NameHeaderFontSize", TipDisplayRec.Name.HeaderFontSize)
                RsUpdate_Boolean(SRst, "NameHeaderFontBoldFlag", TipDisplayRec.Name.HeaderFontBoldFlag)
                RsUpdate_Boolean(SRst, "NameHeaderFontItalicFlag", TipDisplayRec.Name.HeaderFontItalicFlag)
                RsUpdate_Text(SRst, "NameTextFontName", TipDisplayRec.Name.TextFontName)
                RsUpdate_Single(SRst, "NameTextFontSize", TipDisplayRec.Name.TextFontSize)
                RsUpdate_Boolean(SRst, "NameTextFontBoldFlag", TipDisplayRec.Name.TextFontBoldFlag)
                RsUpdate_Boolean(SRst, "NameTextFontItalicFlag", TipDisplayRec.Name.TextFontItalicFlag)
                RsUpdate_Text(SRst, "NameNumberFontName", TipDisplayRec.Name.NumberFontName)
                RsUpdate_Single(SRst, "NameNumberFontSize", TipDisplayRec.Name.NumberFontSize)
                RsUpdate_Boolean(SRst, "NameNumberFontBoldFlag", TipDisplayRec.Name.NumberFontBoldFlag)
                RsUpdate_Boolean(SRst, "NameNumberFontItalicFlag", TipDisplayRec.Name.NumberFontItalicFlag)
                RsUpdate_Int32(SRst, "NameSquareStyle", TipDisplayRec.Name.SquareStyle)
                RsUpdate_Boolean(SRst, "NameUseAlternateColorsFlag", TipDisplayRec.Name.UseAlternateColorsFlag)
                RsUpdate_Int32(SRst, "NameAlternatePattern", TipDisplayRec.Name.AlternatePattern)
                RsUpdate_Color(SRst, "NameColorOne", TipDisplayRec.Name.ColorOne)
                RsUpdate_Color(SRst, "NameColorTwo", TipDisplayRec.Name.ColorTwo)
                RsUpdate_Boolean(SRst, "NameSpanAvailableWidthFlag", TipDisplayRec.Name.SpanAvailableWidthFlag)
                ' Only the Name half stores OutIndicator, and Square.HeaderVisibleFlag is not
                ' stored.
                RsUpdate_Int32(SRst, "NameOutIndicator", TipDisplayRec.Name.OutIndicator)

                RsUpdate_Int32(SRst, "SquareNumColumns", TipDisplayRec.Square.NumColumns)
                RsUpdate_Boolean(SRst, "SquareCombineSinglesFlag", TipDisplayRec.Square.CombineSinglesFlag)
                RsUpdate_Boolean(SRst, "SquareUseShortNamesFlag", TipDisplayRec.Square.UseShortNamesFlag)
                RsUpdate_Color(SRst, "SquareColorCouple", TipDisplayRec.Square.ColorCouple)
                RsUpdate_Color(SRst, "SquareColorBoy", TipDisplayRec.Square.ColorBoy)
                RsUpdate_Color(SRst, "SquareColorGirl", TipDisplayRec.Square.ColorGirl)
                RsUpdate_Color(SRst, "SquareColorSitoutBackground", TipDisplayRec.Square.ColorSitoutBackground)
                RsUpdate_Color(SRst, "SquareColorHeaderBackground", TipDisplayRec.Square.ColorHeaderBackground)
                RsUpdate_Color(SRst, "SquareColorHeaderForeground", TipDisplayRec.Square.ColorHeaderForeground)
                RsUpdate_Text(SRst, "SquareHeaderFontName", TipDisplayRec.Square.HeaderFontName)
                RsUpdate_Single(SRst, "SquareHeaderFontSize", TipDisplayRec.Square.HeaderFontSize)
                RsUpdate_Boolean(SRst, "SquareHeaderFontBoldFlag", TipDisplayRec.Square.HeaderFontBoldFlag)
                RsUpdate_Boolean(SRst, "SquareHeaderFontItalicFlag", TipDisplayRec.Square.HeaderFontItalicFlag)
                RsUpdate_Text(SRst, "SquareTextFontName", TipDisplayRec.Square.TextFontName)
                RsUpdate_Single(SRst, "SquareTextFontSize", TipDisplayRec.Square.TextFontSize)
                RsUpdate_Boolean(SRst, "SquareTextFontBoldFlag", TipDisplayRec.Square.TextFontBoldFlag)
                RsUpdate_Boolean(SRst, "SquareTextFontItalicFlag", TipDisplayRec.Square.TextFontItalicFlag)
                RsUpdate_Text(SRst, "SquareNumberFontName", TipDisplayRec.Square.NumberFontName)
                RsUpdate_Single(SRst, "SquareNumberFontSize", TipDisplayRec.Square.NumberFontSize)
                RsUpdate_Boolean(SRst, "SquareNumberFontBoldFlag", TipDisplayRec.Square.NumberFontBoldFlag)
                RsUpdate_Boolean(SRst, "SquareNumberFontItalicFlag", TipDisplayRec.Square.NumberFontItalicFlag)
                RsUpdate_Int32(SRst, "SquareSquareStyle", TipDisplayRec.Square.SquareStyle)
                RsUpdate_Boolean(SRst, "SquareUseAlternateColorsFlag", TipDisplayRec.Square.UseAlternateColorsFlag)
                RsUpdate_Int32(SRst, "SquareAlternatePattern", TipDisplayRec.Square.AlternatePattern)
                RsUpdate_Color(SRst, "SquareColorOne", TipDisplayRec.Square.ColorOne)
                RsUpdate_Color(SRst, "SquareColorTwo", TipDisplayRec.Square.ColorTwo)
                RsUpdate_Boolean(SRst, "SquareSpanAvailableWidthFlag", TipDisplayRec.Square.SpanAvailableWidthFlag)

                .Update()
            End With

            DatabaseRout2X.RecordsetClose(SRst)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the RotDancerTable row for the pair RotationId and DancerId. The id fields and Role
    ''' come back as -1 and Category as CATEGORY_NORMAL when the open fails or the match count is
    ''' not exactly one. Where appears only in the error text, as a caller tag.
    ''' </summary>
    Public Function RotDancerRecRead(Where As Integer, RotationId As Integer, DancerId As Integer, OptionMask As Short) As RotDancerRecord

        Dim BRec As Boolean

        RotDancerRecRead = Nothing

        Try
            RotDancerRecRead.RotDancerId = -1
            RotDancerRecRead.RotationId = -1
            RotDancerRecRead.DancerId = -1
            RotDancerRecRead.Role = -1
            ' Category starts at CATEGORY_NORMAL rather than the 0 left by Nothing, so an unfound
            ' dancer looks like a normal one.
            RotDancerRecRead.Category = CATEGORY_NORMAL

            'read title and column names
            Dim Sqs As String = "SELECT * FROM RotDancerTable WHERE RotationId = " & RotationId & " AND DancerId = " & DancerId
            Dim SRst As Recordset = RecordsetOpenSql(RotationDatabase, Sqs, BRec, RosOptionMask)
            If BRec Then
                If SlaveModeFlag Then SlaveModeTestConnection()
                Exit Function
            End If

            With SRst
                If (.RecordCount = 1) Then
                    .MoveFirst()
                    RotDancerRecRead = RotDancerRecordFromRecordSet(SRst)
                Else
                    ' Bit 1 of OptionMask silences the mismatch message. For example, OptionMask 1
                    ' with no row returns quietly, and OptionMask 0 shows Where, both ids and
                    ' RecordCount=0. Other bits do not matter here, and the open still uses
                    ' RosOptionMask.
                    If ((OptionMask And 1) = 0) Then
                        Dim S As String = "Where=" & Where & vbCrLf _
                                          & "RotationId=" & RotationId & vbCrLf _
                                          & "DancerId=" & DancerId & vbCrLf _
                                          & "RecordCount=" & .RecordCount
                        MyMsgBox2NoReturn(S, MsgBoxStyle.Exclamation, "RotDancerRecRead Error", MMB2.NONE, 0, 0, 0, "", "", "")
                    End If
                End If
            End With

            DatabaseRout2X.RecordsetClose(SRst)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Function

    ''' <summary>
    ''' Copies the current row of LocalRecordSet into a RotDancerRecord and then fills in three
    ''' derived values: CoupleName, PreferredRole, and first and last names. Category and Role pass
    ''' through ValidCategory and ValidRole on the way in.
    ''' </summary>
    Public Function RotDancerRecordFromRecordSet(LocalRecordSet As dao.Recordset) As RotDancerRecord

        RotDancerRecordFromRecordSet = Nothing

        Try
            RotDancerRecordFromRecordSet.RotDancerId = RsGet_Int32OrNegOne(LocalRecordSet, "RotDancerId")
            RotDancerRecordFromRecordSet.RotationId = RsGet_Int32OrNegOne(LocalRecordSet, "RotationId")
            RotDancerRecordFromRecordSet.DancerId = RsGet_Int32OrNegOne(LocalRecordSet, "DancerId")
            RotDancerRecordFromRecordSet.Status = RsGet_Int32OrZero(LocalRecordSet, "Status")

            RotDancerRecordFromRecordSet.PartnerId = RsGet_Int32OrNegOne(LocalRecordSet, "PartnerDancerId")
            ' A dancer with no partner (PartnerId 0 or less) gets an empty CoupleName even if the
            ' column holds text, so a stale couple name from a former partner is not shown.
            If RotDancerRecordFromRecordSet.PartnerId <= 0 Then
                RotDancerRecordFromRecordSet.CoupleName = ""
            Else
                RotDancerRecordFromRecordSet.CoupleName = RsGet_TextOrEmpty(LocalRecordSet, "CoupleName")
            End If
            RotDancerRecordFromRecordSet.LongName = RsGet_TextOrEmpty(LocalRecordSet, "SingleName")
            RotDancerRecordFromRecordSet.ShortName = RsGet_TextOrEmpty(LocalRecordSet, "ShortName")
            RotDancerRecordFromRecordSet.FirstName = RsGet_TextOrEmpty(LocalRecordSet, "FirstName")
            RotDancerRecordFromRecordSet.LastName = RsGet_TextOrEmpty(LocalRecordSet, "LastName")

            RotDancerRecordFromRecordSet.OkWithSingleFlag = RsGet_BooleanOrFalse(LocalRecordSet, "WillDanceWithSingle")
            RotDancerRecordFromRecordSet.DancesStarTipAFlag = RsGet_BooleanOrFalse(LocalRecordSet, "DancesStarTipA")
            RotDancerRecordFromRecordSet.DancesStarTipBFlag = RsGet_BooleanOrFalse(LocalRecordSet, "DancesStarTipB")
            RotDancerRecordFromRecordSet.DancesStarTipCFlag = RsGet_BooleanOrFalse(LocalRecordSet, "DancesStarTipC")

            RotDancerRecordFromRecordSet.TagStr = RsGet_TextOrEmpty(LocalRecordSet, "Tag")

            RotDancerRecordFromRecordSet.PaidFlag = RsGet_BooleanOrFalse(LocalRecordSet, "PaidFlag")
            RotDancerRecordFromRecordSet.Category = ValidCategory(RsGet_Int32OrZero(LocalRecordSet, "Category"))
            RotDancerRecordFromRecordSet.Role = ValidRole(RsGet_Int32OrZero(LocalRecordSet, "Role"))
            RotDancerRecordFromRecordSet.PreferredRole = RsGet_Int32OrZero(LocalRecordSet, "PreferredRole")
            RotDancerRecordFromRecordSet.AttributeMask = RsGet_Int16OrZero(LocalRecordSet, "AttributeMask")

            ' A stored PreferredRole of 0 or -1 is derived from Role. For example, Role 2 gives
            ' PreferredRole 2, and Role 0 or 3 gives 3. Any other stored value, such as 1, is kept
            ' as it is.
            If (RotDancerRecordFromRecordSet.PreferredRole = 0) Or (RotDancerRecordFromRecordSet.PreferredRole = -1) Then
                If (RotDancerRecordFromRecordSet.Role = 1) Or (RotDancerRecordFromRecordSet.Role = 2) Then
                    RotDancerRecordFromRecordSet.PreferredRole = RotDancerRecordFromRecordSet.Role
                Else
                    RotDancerRecordFromRecordSet.PreferredRole = 3
                End If
            End If

            ' If either name is empty, both names are replaced by FirstAndLastNameFromDancerId.
            ' For example, FirstName "Ann" with an empty LastName takes both names from that
            ' lookup, so "Ann" itself can change.
            If ((RotDancerRecordFromRecordSet.FirstName.Length <= 0) Or (RotDancerRecordFromRecordSet.LastName.Length <= 0)) Then
                Dim FirstName As String = String.Empty, LastName As String = String.Empty
                FirstAndLastNameFromDancerId(RotDancerRecordFromRecordSet.DancerId, FirstName, LastName)
                RotDancerRecordFromRecordSet.FirstName = FirstName
                RotDancerRecordFromRecordSet.LastName = LastName
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Function

    ''' <summary>
    ''' Saves RotDancerRec into RotDancerTable under RotationId and DancerId, editing the single
    ''' match or adding a new row. Both key columns are written on every path, so an added row is
    ''' keyed correctly.
    ''' </summary>
    Public Sub RotDancerRecWrite(ByRef RotDancerRec As RotDancerRecord)

        Dim BRec As Boolean = Nothing

        Try
            Dim Sqs As String = "SELECT * FROM RotDancerTable WHERE RotationId = " & RotDancerRec.RotationId _
                                       & " AND DancerId = " & RotDancerRec.DancerId
            Dim SRst As dao.Recordset = RecordsetOpenSql(RotationDatabase, Sqs, BRec, RosOptionMask)
            If BRec Then
                If SlaveModeFlag Then SlaveModeTestConnection()
                Exit Sub
            End If

            With SRst
                ' Any count other than exactly one, including duplicates, adds another row.
                If .RecordCount = 1 Then
                    .MoveFirst()
                    .Edit()
                Else
                    .AddNew()
                End If

                RsUpdate_Int32(SRst, "RotationId", RotDancerRec.RotationId)
                RsUpdate_Int32(SRst, "DancerId", RotDancerRec.DancerId)
                RsUpdate_Int32(SRst, "Status", RotDancerRec.Status)

                RsUpdate_Int32(SRst, "PartnerDancerId", RotDancerRec.PartnerId)
                ' CoupleName is written as given, even though the read blanks it when PartnerId is
                ' 0 or less.
                RsUpdate_Text(SRst, "CoupleName", RotDancerRec.CoupleName)
                RsUpdate_Text(SRst, "SingleName", RotDancerRec.LongName)
                RsUpdate_Text(SRst, "ShortName", RotDancerRec.ShortName)
                RsUpdate_Text(SRst, "FirstName", RotDancerRec.FirstName)
                RsUpdate_Text(SRst, "LastName", RotDancerRec.LastName)

                RsUpdate_Boolean(SRst, "WillDanceWithSingle", RotDancerRec.OkWithSingleFlag)
                RsUpdate_Boolean(SRst, "DancesStarTipA", RotDancerRec.DancesStarTipAFlag)
                RsUpdate_Boolean(SRst, "DancesStarTipB", RotDancerRec.DancesStarTipBFlag)
                RsUpdate_Boolean(SRst, "DancesStarTipC", RotDancerRec.DancesStarTipCFlag)

                RsUpdate_Text(SRst, "Tag", RotDancerRec.TagStr)

                RsUpdate_Boolean(SRst, "PaidFlag", RotDancerRec.PaidFlag)
                RsUpdate_Int32(SRst, "Category", RotDancerRec.Category)
                RsUpdate_Int32(SRst, "Role", RotDancerRec.Role)
                RsUpdate_Int32(SRst, "PreferredRole", RotDancerRec.PreferredRole)
                RsUpdate_Int32(SRst, "AttributeMask", RotDancerRec.AttributeMask)

                .Update()
            End With

            DatabaseRout2X.RecordsetClose(SRst)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Adds a DynamicTable row for PassedRotationId with every display value taken from the
    ''' registry, falling back to the same defaults as DynamicRecRead. It does not check for an
    ''' existing row; DynamicRecRead calls it only after finding none.
    ''' </summary>
    Private Sub RotationRecordAddNew(PassedRotationId As Integer)

        Dim BRec As Boolean = Nothing

        Try
            Dim Rst As dao.Recordset = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "DynamicTable", BRec, 0)

            ' No row is added when the table cannot be opened, so the next DynamicRecRead tries
            ' again.
            If BRec Then Exit Sub

            With Rst
                .AddNew()
                RsUpdate_Int32(Rst, "RotationId", PassedRotationId)

                RsUpdate_Boolean(Rst, "DisplayDancerIdFlag", RegistryReadBoolean(REG_DISPLAY_DANCERID_FLAG, False))
                RsUpdate_Boolean(Rst, "DisplayPaidFlag", RegistryReadBoolean(REG_DISPLAY_PAID_FLAG, True))
                RsUpdate_Boolean(Rst, "DisplayCategoryFlag", RegistryReadBoolean(REG_DISPLAY_CATEGORY_FLAG, True))
                RsUpdate_Boolean(Rst, "DisplayAttributesFlag", RegistryReadBoolean(REG_DISPLAY_FLAGS_FLAG, True))
                RsUpdate_Boolean(Rst, "DisplayStarTipsFlag", RegistryReadBoolean(REG_DISPLAY_STAR_TIPS_FLAG, True))
                RsUpdate_Boolean(Rst, "DisplayTagFlag", RegistryReadBoolean(REG_DISPLAY_TAG_FLAG, True))
                RsUpdate_Boolean(Rst, "DisplayWithSingleFlag", RegistryReadBoolean(REG_DISPLAY_WITH_SINGLE_FLAG, False))
                RsUpdate_Boolean(Rst, "DisplayCoupleNameFlag", RegistryReadBoolean(REG_DISPLAY_COUPLE_NAME_FLAG, False))
                RsUpdate_Boolean(Rst, "DisplayShortNameFlag", RegistryReadBoolean(REG_DISPLAY_SHORT_NAME_FLAG, False))
                RsUpdate_Boolean(Rst, "DisplayFirstNameFlag", RegistryReadBoolean(REG_DISPLAY_FIRST_NAME_FLAG, False))
                RsUpdate_Boolean(Rst, "DisplayLastNameFlag", RegistryReadBoolean(REG_DISPLAY_LAST_NAME_FLAG, False))
                RsUpdate_Boolean(Rst, "DisplayVaccinatedFlag", RegistryReadBoolean(REG_DISPLAY_VACCINATED_FLAG, True))

                ' Both types are limited to 1 to 2 with 1 as the fallback, so the row already
                ' passes the range check in DynamicRecRead.
                RsUpdate_Int32(Rst, "StatusBarType", RegistryReadInt32WithRange(REG_DISPLAY_STATUSBAR_TYPE, 1, 2, 1))
                RsUpdate_Int32(Rst, "GridType", RegistryReadInt32WithRange(REG_DISPLAY_GRID_TYPE, 1, 2, 1))

                .Update()
            End With

            DatabaseRout2X.RecordsetClose(Rst)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the number of RotationTable rows as reported by RecordCount, or 0 when the open
    ''' fails or an exception is raised.
    ''' </summary>
    Public Function RotationNRec() As Integer

        Dim BRec As Boolean = Nothing

        ' Set before the Try, so the early exit on BRec also returns 0.
        RotationNRec = 0

        Try
            Dim SRst As dao.Recordset,
                S As String = "SELECT RotationId FROM RotationTable"

            SRst = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, S, BRec, 0)

            If BRec Then
                Exit Function
            End If

            ' SRst is closed only after the count has been taken, and an exception here leaves it
            ' open.
            RotationNRec = SRst.RecordCount

            DatabaseRout2X.RecordsetClose(SRst)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Function

    'Update so all delimiters are in comma
    Public Sub GlobalUpdateCoupleNames()
        ' Rewrites CoupleName in RotDancerTable and then in DancerTable so that each delimiter
        ' listed in CoupleDelimiterArray becomes CoupleDelimiter. Rows are edited only when their
        ' text changes.
        Dim BRec As Boolean = Nothing
        Dim SRst As dao.Recordset
        Dim S As String

        Try
            S = "SELECT * FROM RotDancerTable"
            ' If this open fails, DancerTable is not processed either.
            SRst = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, S, BRec, 0)
            If BRec Then
                Exit Sub
            End If

            With SRst
                If (.RecordCount > 0) Then
                    .MoveFirst()

                    Do While (Not .EOF)

                        Dim CoupleNameOrg As String = RsGet_TextOrEmpty(SRst, "CoupleName")
                        Dim CoupleName As String = CoupleNameOrg
                        ' Replacements run in array order on the running result, and the entry
                        ' equal to CoupleDelimiter is skipped so it is not replaced by itself. For
                        ' example, with "&" and "/" in the array and "," as CoupleDelimiter, "Al &
                        ' Bo" becomes "Al , Bo". Only the delimiter text changes, and the spaces
                        ' around it stay.
                        For idelim As Integer = 0 To CoupleDelimiterArray.Length - 1
                            Dim DelimiterOrg As String = CoupleDelimiterArray(idelim)
                            If (DelimiterOrg <> CoupleDelimiter) Then
                                CoupleName = CoupleName.Replace(DelimiterOrg, CoupleDelimiter)
                            End If
                        Next
                        ' Each row is committed as soon as it changes. A failure partway leaves
                        ' earlier rows converted, and running again is harmless because converted
                        ' names produce no further change.
                        If (CoupleName <> CoupleNameOrg) Then
                            .Edit()
                            RsUpdate_Text(SRst, "CoupleName", CoupleName)
                            .Update()
                        End If

                        .MoveNext()
                    Loop
                End If
            End With

            DatabaseRout2X.RecordsetClose(SRst)

            ' Same conversion for the CoupleName column of DancerTable. It runs only after
            ' RotDancerTable has been fully processed and closed.
            S = "SELECT * FROM DancerTable"
            SRst = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, S, BRec, 0)
            If BRec Then
                Exit Sub
            End If

            With SRst
                If (.RecordCount > 0) Then
                    .MoveFirst()

                    Do While (Not .EOF)

                        Dim CoupleNameOrg As String = RsGet_TextOrEmpty(SRst, "CoupleName")
                        Dim CoupleName As String = CoupleNameOrg
                        For idelim As Integer = 0 To CoupleDelimiterArray.Length - 1
                            Dim DelimiterOrg As String = CoupleDelimiterArray(idelim)
                            If (DelimiterOrg <> CoupleDelimiter) Then
                                CoupleName = CoupleName.Replace(DelimiterOrg, CoupleDelimiter)
                            End If
                        Next
                        If (CoupleName <> CoupleNameOrg) Then
                            .Edit()
                            RsUpdate_Text(SRst, "CoupleName", CoupleName)
                            .Update()
                        End If

                        .MoveNext()
                    Loop
                End If
            End With

            DatabaseRout2X.RecordsetClose(SRst)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Sub

    ''' <summary>
    ''' Returns the Vaccinated flag of the first DancerTable row with DancerId. It returns False
    ''' when no row matches, the open fails or an exception is raised.
    ''' </summary>
    Public Function VaccinatedGet(DancerId As Integer) As Boolean

        Dim BRec As Boolean = Nothing

        Try

            Dim S As String = "SELECT Vaccinated" _
                              & " FROM DancerTable" _
                              & " WHERE DancerId = " & DancerId
            Dim SRst As dao.Recordset = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, S, BRec, RosOptionMask)
            ' On a failed open the function exits without assigning, so it returns the Boolean
            ' default False. In slave mode it first runs the connection test.
            If BRec Then
                If SlaveModeFlag Then SlaveModeTestConnection()
                Exit Function
            End If
            Dim Vaccinated As Boolean = False
            With SRst
                If (.RecordCount >= 1) Then
                    .MoveFirst()
                    Vaccinated = RsGet_BooleanOrFalse(SRst, "Vaccinated")
                End If
            End With
            DatabaseRout2X.RecordsetClose(SRst)
            VaccinatedGet = Vaccinated

        Catch ex As Exception
            ExceptionMessage(ex, "")
            VaccinatedGet = False
            Exit Function

        End Try

    End Function

    ''' <summary>
    ''' Sets Vaccinated on the first DancerTable row with DancerId. With no match nothing is written
    ''' and no row is added. The open uses option 0 and does not start the slave-mode connection
    ''' test.
    ''' </summary>
    Public Sub VaccinatedPut(DancerId As Integer, VaccinatedFlag As Boolean)

        Dim BRec As Boolean = Nothing

        Try
            Dim S As String = "SELECT * FROM DancerTable" _
                              & " WHERE DancerId = " & DancerId
            Dim SRst As dao.Recordset = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, S, BRec, 0)
            If BRec Then
                Exit Sub
            End If
            Dim BFound As Boolean = False
            With SRst
                ' Duplicate DancerId rows beyond the first are left unchanged.
                If (.RecordCount >= 1) Then
                    .MoveFirst()
                    .Edit()
                    RsUpdate_Boolean(SRst, "Vaccinated", VaccinatedFlag)
                    .Update()
                End If
            End With
            DatabaseRout2X.RecordsetClose(SRst)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Runs after a failed open in slave mode. If the last open error is one of the lost-connection
    ''' codes, it counts the loss and, on the first detection, shows a Reconnect or Close Program
    ''' prompt. The prompt repeats until a reconnect passes every check or the user closes the
    ''' program. The failed read or write that called it is not retried.
    ''' </summary>
    Public Sub SlaveModeTestConnection()
        Try
            ' Both guards make extra calls harmless. Outside slave mode, or once the program is
            ' closing, nothing is counted or shown.
            If Not SlaveModeFlag Then Exit Sub
            If SlaveExitProgramFlag Then Exit Sub

            Dim iLostConnection As Boolean
            ' Only these three error codes count as a lost connection. Any other open failure
            ' returns without changing SlaveLostCount.
            Select Case DatabaseRout2X.RecordSetOpenLastErrorCode
                Case 3078, 3043, 3044
                    iLostConnection = True
                Case Else
                    iLostConnection = False
            End Select

            If iLostConnection Then
                SlaveLostCount += 1
                ' The dialog appears only on the first detection. Later failed reads still raise
                ' SlaveLostCount but return quietly, so a run of failing reads gives one prompt,
                ' not one each. Only the reopen after Reconnect sets the count back to zero.
                If (SlaveLostCount = 1) Then

                    Dim iFlag As Boolean

                    iFlag = True

                    ' iFlag is cleared at the top of each pass and set again by a failed check,
                    ' which shows the prompt again. A successful reconnect or Close Program ends
                    ' the loop.
                    While (iFlag)
                        iFlag = False

                        Dim iText As String = "Network connection lost" & vbCrLf _
                                            & vbCrLf _
                                            & SharedFolder & vbCrLf _
                                            & vbCrLf _
                                            & "Try the 'Reconnect' button below." & vbCrLf _
                                            & vbCrLf _
                                            & "If that doesn't work..." & vbCrLf _
                                            & "    1)  Close this program" & vbCrLf _
                                            & "    2)  Verify Master computer is running on network" & vbCrLf _
                                            & "    3)  Restart this program"
                        ' Yes is the Reconnect choice and any other result is Close Program. The
                        ' dialog is owned by the active form.
                        Dim iResult As MsgBoxResult = MyMsgBox2Owner(Form.ActiveForm, iText, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Slave mode", MMB2.ME, 8195, 0, 0, "Reconnect", "Close Program", "")

                        Select Case iResult
                            Case MsgBoxResult.Yes
                                ' The modal in-progress form must be ended on every branch below
                                ' before another message box or the database reopen. Each path
                                ' calls EndForm.
                                Dim F As New clsInProgress
                                With F
                                    .SetCallingForm(Form.ActiveForm)
                                    .FormCaption = "Slave mode"
                                    .IpMessage = "Reconnecting..."
                                    .CancelButtonVisible = False
                                    .ParentHourglassCursor = True
                                    .MakeModal = True
                                    .BeginForm()
                                End With

                                ' The checks run in order: shared folder exists, folder is
                                ' writable, database file exists. The first failure shows its
                                ' reason and loops back to the prompt.
                                If (Not ExistFolder(SharedFolder)) Then
                                    iFlag = True
                                    F.EndForm()
                                    F = Nothing
                                    iText = "Unable to reconnect" & vbCrLf _
                                            & vbCrLf _
                                            & "Folder not found" & vbCrLf _
                                            & vbCrLf _
                                            & SharedFolder
                                    MyMsgBox2OwnerNoReturn(Form.ActiveForm, iText, MsgBoxStyle.Exclamation, "Slave mode", MMB2.ME, 8193, 0, 0, "", "", "")
                                Else
                                    ' The write test uses a file named after SlaveComputerName in
                                    ' the shared folder. It is deleted first so the creation check
                                    ' starts with no file of that name.
                                    Dim iTestFile As String = FolderAndFilename(SharedFolder, SlaveComputerName & "_test.txt")
                                    FileDelete(iTestFile, 8)
                                    If Not FileCanBeCreated(iTestFile) Then
                                        iFlag = True
                                        F.EndForm()
                                        F = Nothing
                                        iText = "Unable to reconnect" & vbCrLf _
                                                & vbCrLf _
                                                & "Unable to write to folder" & vbCrLf _
                                                & vbCrLf _
                                                & SharedFolder
                                        MyMsgBox2OwnerNoReturn(Form.ActiveForm, iText, MsgBoxStyle.Exclamation, "Slave mode", MMB2.ME, 8193, 0, 0, "", "", "")
                                    ElseIf (Not ExistFile(RotationDatabasePathname)) Then
                                        iFlag = True
                                        F.EndForm()
                                        F = Nothing
                                        iText = "Unable to reconnect" & vbCrLf _
                                                & vbCrLf _
                                                & "Database not found" & vbCrLf _
                                                & vbCrLf _
                                                & RotationDatabasePathname
                                        MyMsgBox2OwnerNoReturn(Form.ActiveForm, iText, MsgBoxStyle.Exclamation, "Slave mode", MMB2.ME, 8193, 0, 0, "", "", "")
                                    Else
                                        F.EndForm()
                                        F = Nothing
                                        ' The old handle is closed before the same pathname is
                                        ' reopened, and RotationDatabase is replaced for every
                                        ' routine in this module. The open result flag is not
                                        ' examined.
                                        MdbDatabaseClose(RotationDatabase)
                                        Dim DummyFlag As Boolean
                                        RotationDatabase = MdbDatabaseOpen(RotationDatabasePathname, DummyFlag)
                                        ' Rotation writes run again, and a later loss prompts again.
                                        SlaveLostCount = 0
                                        ' LoadData(3) runs only when the rotation form is loaded,
                                        ' so a visible rotation is reloaded from the reopened
                                        ' database.
                                        If RotationLoadedFlag Then
                                            FormRotation.LoadData(3)
                                        End If
                                    End If
                                End If

                            Case Else
                                ' The flag makes RotationRecWrite and any further connection test
                                ' return at once. The rotation form is closed only if loaded, and
                                ' the prompt loop ends here.
                                SlaveExitProgramFlag = True
                                If RotationLoadedFlag Then
                                    FormRotation.Close()
                                End If
                                Exit Sub

                        End Select
                    End While

                End If
            End If

        Catch ex As Exception
            ' An exception inside the prompt loop is reported, and SlaveLostCount is left above
            ' zero, so writes stay blocked and no further prompt appears.
            ExceptionMessage(ex, "")

        End Try

    End Sub

End Module
End Namespace
