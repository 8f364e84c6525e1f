Imports VB = Microsoft.VisualBasic

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Namespace sqrot
''' <summary>
''' Lets the user choose a second dancer from a grid to partner with the dancer given by DancerOneId
''' in the rotation held by PassedRotationRec, and set their couple name. Load reads dancer one's
''' rotation record, defines the grid columns, fills rows through LoadData, then focuses the stored
''' partner and selects DancerTwoId. Grid focus changes refresh the buttons and rebuild the default
''' couple name. MeOk validates the choice, offers to split the chosen dancer from an existing
''' partner, writes dancer one's record, then updates the old and new partner rows in RotDancerTable
''' with SQL. The singles-only choice and the form placement are kept in the registry between uses.
''' </summary>
Friend Class frmJoinTwoSingles

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by the caller before the form loads. Its RotationId keys every rotation record read and
    ''' every name lookup in this form.
    ''' </summary>
    Public PassedRotationRec As RotationRecord
    ''' <summary>
    ''' The dancer being partnered. It is left out of the candidate list and is written as
    ''' PartnerDancerId on the chosen partner's row.
    ''' </summary>
    Public DancerOneId As Int32
    ''' <summary>
    ''' Used once, at the end of Load, to select a row in the grid.
    ''' </summary>
    Public DancerTwoId As Int32
    ''' <summary>
    ''' Set True only after MeOk has written all its changes.
    ''' </summary>
    Public ModifiedFlag As Boolean = False
    ''' <summary>
    ''' Set True on load and by Cancel.
    ''' </summary>
    Public CancelledFlag As Boolean = True

    ''' <summary>
    ''' Height bounds passed to FormResizeHeightOnly. MIN_HEIGHT is also the floor passed to
    ''' GetScaleWidthHeight in MeResize.
    ''' </summary>
    Const MIN_HEIGHT As Int32 = 350
    Const MAX_HEIGHT As Int32 = 900

    ''' <summary>
    ''' Registry key for the singles-only option. It is read with a default of True.
    ''' </summary>
    Const REG_SINGLES_ONLY_FLAG As String = "JoinTwoSinglesOnlyFlag"

    Const REG_SAVE_LOCATION As String = "frmJoinTwoSingles"

    ''' <summary>
    ''' Stays True while Load sets up controls, so UpdateButtons and UpdateList return at once.
    ''' Checking an option during Load fires CheckedChanged before the grid has rows.
    ''' </summary>
    Private LoadIpFlag As Boolean = True
    ''' <summary>
    ''' Raised while LoadData and PopulateFields fill the grid and the text box.
    ''' </summary>
    Private PopulateIpFlag As Boolean = False
    ''' <summary>
    ''' True until the first Activated event has run its one-time setup.
    ''' </summary>
    Private ThisFormFtt As Boolean = True
    ''' <summary>
    ''' Taken from the hidden SameRole cell of the focused row. A value of 1 disables OK and shows
    ''' lblSameRole.
    ''' </summary>
    Private SameRoleValue As Int32
    Private ThisRole As Int32
    Private LocalCaption As String
    ''' <summary>
    ''' Count of rows LoadData added. ArrayPartnerId holds their dancer ids from index 1 up to this
    ''' count.
    ''' </summary>
    Private NPartner As Int32
    Private ArrayPartnerId() As Int32
    Private LocalRotDancerRec As RotDancerRecord
    ''' <summary>
    ''' Dancer one's stored partner and couple name. When that partner is refocused, the stored name
    ''' is reused instead of building a new one.
    ''' </summary>
    Private DbPartnerId As Int32
    Private DbCoupleName As String

    Const FIELDNAME_ID As String = "ID"
    Const FIELDNAME_FIRST_NAME As String = "First"
    Const FIELDNAME_LAST_NAME As String = "Last"
    Const FIELDNAME_ROLE As String = "Role"
    Const FIELDNAME_S_OR_P As String = "SorP"
    Const FIELDNAME_SAME_ROLE As String = "SameRole"

    ''' <summary>
    ''' Column definitions. GridDataTable is created from them in MeGridInit, and LoadData appends
    ''' rows to it.
    ''' </summary>
    Dim MeGridInfo As New clsGridDataInformation
    Private GridDataTable As DataTable


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        CancelledFlag = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Activated fires each time the form gains focus, so ThisFormFtt limits layout, focus and the
    ''' default couple name to the first time. SetDefaultCoupleName here replaces the name
    ''' PopulateFields put in the box.
    ''' </summary>
    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        If ThisFormFtt Then
            ThisFormFtt = False
            MeResize()
            SetFocusTo(GridControl1)
            SetDefaultCoupleName()
        End If

    End Sub


    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim PictureNumber As Int32

        Try
            LoadIpFlag = True
            ThisFormFtt = True
            CancelledFlag = True
            ModifiedFlag = False

            ' Escape or Ctrl+Q closes the form. CancelledFlag then stays True.
            HandlerAddCloseFormOnEscapeOrControlQ(Me)

            ButtonSetPicture(cmdCoupleNameSwap, 85, 0)
            ButtonSetPicture(cmdCoupleNameDefault, 86, 0)

            BlueOrBlackInitAll(Me, 1)

            ' RESTORE REGISTRY/INI SETTINGS
            If RegistryReadBoolean(REG_SINGLES_ONLY_FLAG, True) Then
                ' Setting Checked fires CheckedChanged, and UpdateList ignores it because
                ' LoadIpFlag is still True.
                optSingles.Checked = True
            Else
                optAll.Checked = True
            End If

            FormSetIcon(Me, 112)

            ' Dancer one's rotation record. MeOk changes its partner and couple name and writes it
            ' back.
            LocalRotDancerRec = RotDancerRecRead(14, PassedRotationRec.RotationId, DancerOneId, 0)

            ThisRole = LocalRotDancerRec.Role

            ' Fills DbPartnerId and DbCoupleName by reference. SetDefaultCoupleName uses them.
            Call DancerIdToPartnerIdAndCoupleName(DancerOneId, DbPartnerId, DbCoupleName)

            Me.Text = "Join Two Dancers"

            lblDancerName.Text = LocalRotDancerRec.LongName

            ' The order matters: columns must exist before LoadData adds rows, and rows must exist
            ' before PopulateFields and the selection can focus them.
            MeGridInit()
            LoadData()
            PopulateFields()
            XtraGridSelectByUniqueId(GridControl1, DancerTwoId, 0)

            ' Roles other than 1, 2 and 3 keep picture 120.
            PictureNumber = 120
            Select Case ThisRole
                Case 1
                    PictureNumber = 61
                Case 2
                    PictureNumber = 62
                Case 3
                    PictureNumber = 63
            End Select
            PictureBoxSetPicture(PictureRole, PictureNumber)

            ' Cleared before UpdateButtons, which would otherwise return without doing anything.
            LoadIpFlag = False
            UpdateButtons()

            SelectAllOnEnterTextBox(txtCoupleName)

            ' Height is clamped first, then the saved size and position are restored on top.
            FormResizeHeightOnly(Me, MIN_HEIGHT, MAX_HEIGHT)
            FormPropertiesRestoreNew(Me, REG_SAVE_LOCATION, 0)

        Catch ex As System.Exception

            ExceptionMessage(ex, "")

        End Try

    End Sub


    ''' <summary>
    ''' Runs on every close, OK or cancel, so the option choice is kept either way.
    ''' </summary>
    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' SAVE IN REGISTRY
        RegistryWriteBoolean(REG_SINGLES_ONLY_FLAG, optSingles.Checked)

        FormPropertiesSaveNew(Me, REG_SAVE_LOCATION)

    End Sub

    ''' <summary>
    ''' An empty name disables OK, so each edit re-checks the buttons.
    ''' </summary>
    Private Sub txtCoupleName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCoupleName.TextChanged

        UpdateCoupleNameSwap(txtCoupleName, cmdCoupleNameSwap)

        UpdateButtons()

    End Sub

    Private Sub PopulateFields()
        PopulateIpFlag = True
        Try
            ' Loads dancer one's stored couple name and focuses the stored partner row, if that
            ' partner is in the list.
            txtCoupleName.Text = LocalRotDancerRec.CoupleName
            XtraGridSetRowFocusByUniqueId(GridControl1, LocalRotDancerRec.PartnerId)
        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try
        PopulateIpFlag = False
    End Sub

    ''' <summary>
    ''' Builds the name for the focused row. No focused row gives an empty box. The stored partner
    ''' gives DbCoupleName. Any other listed dancer gives DefaultCoupleName built from both dancers'
    ''' first and last names. An id not in ArrayPartnerId leaves the box empty. Any text the user
    ''' typed is replaced.
    ''' </summary>
    Private Sub SetDefaultCoupleName()

        Dim LocalCoupleName As String
        Dim DancerOneFirstName As String
        Dim DancerOneLastName As String
        Dim PartnerFirstName As String
        Dim PartnerLastName As String

        Try

            LocalCoupleName = String.Empty

            Dim PartnerId As Int32 = XtraGridGetUniqueIdOfFocusedRow(GridControl1)

            If PartnerId > 0 Then

                If PartnerId = DbPartnerId Then
                    LocalCoupleName = DbCoupleName
                Else
                    ' Linear search over the ids LoadData collected. The grid is sorted by first
                    ' name, so lookups go by id, not by position.
                    For j As Int32 = 1 To NPartner
                        If ArrayPartnerId(j) = PartnerId Then

                            DancerOneFirstName = String.Empty
                            DancerOneLastName = String.Empty
                            FirstAndLastNameFromDancerId(DancerOneId, DancerOneFirstName, DancerOneLastName)

                            PartnerFirstName = String.Empty
                            PartnerLastName = String.Empty
                            FirstAndLastNameFromDancerId(PartnerId, PartnerFirstName, PartnerLastName)

                            LocalCoupleName = DefaultCoupleName(DancerOneFirstName, DancerOneLastName, PartnerFirstName, PartnerLastName)
                            Exit For

                        End If
                    Next
                End If

            End If

            txtCoupleName.Text = LocalCoupleName

        Catch ex As System.Exception

            ExceptionMessage(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the candidate rows from every dancer in DancerInfoRec. It skips dancer one and
    ''' records with no id. It flags dancers with a named partner as "P", drops them in singles-only
    ''' mode, and drops same-role dancers in singles-only mode when the role is 1 or 2.
    ''' </summary>
    Private Sub LoadData()

        MousePush(Me, True)

        PopulateIpFlag = True

        Try

            ' Only roles 1 and 2 take part in the same-role rules. A dancer with any other role
            ' never gets a row marked SameRole = 1.
            Dim MatchingRole As Boolean = (ThisRole = 1 Or ThisRole = 2)

            'Take over filling column headers, buttons, images etc
            XtraGridPopulateBefore(GridControl1, GridDataTable)

            Dim DancerOneRotDancerDb As RotDancerRecord = RotDancerRecRead(100, PassedRotationRec.RotationId, DancerOneId, 1)
            Dim DancerOnePartnerId As Int32 = DancerOneRotDancerDb.PartnerId

            Dim SinglesOnlyFlag As Boolean = optSingles.Checked

            NPartner = 0

            ' ReDim clears the old ids on each reload. Its upper bound is NumberOfDancers, and the
            ' loop adds at most one id per dancer, so NPartner cannot go past it.
            ReDim ArrayPartnerId(NumberOfDancers)

            For PC1 As Int32 = 1 To NumberOfDancers

                Dim RotDancerDb As RotDancerRecord = RotDancerRecRead(100, PassedRotationRec.RotationId, DancerInfoRec(PC1).DancerId, 1)

                Dim OtherDancerId As Int32 = RotDancerDb.DancerId

                If OtherDancerId <= 0 Then Continue For
                If OtherDancerId = DancerOneId Then Continue For

                Dim SorP As String = ""

                Dim OkayFlag As Boolean = True    ' SINGLE WANTED

                Dim OtherPartnerId As Int32 = RotDancerDb.PartnerId
                ' A partner id counts as a real partner only if it resolves to a non-empty long
                ' name. A dangling partner id still shows as single.
                If OtherPartnerId > 0 Then
                    Dim LongName As String = LongNameFromDancerId(PassedRotationRec.RotationId, OtherPartnerId)
                    If LongName.Length > 0 Then
                        SorP = "P"
                    End If
                End If

                If SinglesOnlyFlag Then
                    If SorP = "P" Then
                        OkayFlag = False   ' PARTNERED REQUEST DENIED
                    End If
                End If

                If OkayFlag Then

                    Dim FirstName As String = String.Empty
                    Dim LastName As String = String.Empty

                    ' The id is an Int32 joined into the SQL text.
                    Dim Sql As String = "SELECT * FROM DancerTable WHERE DancerId = " & OtherDancerId
                    Dim RecSet As DAO.Recordset
                    Dim OpenErrorFlag As Boolean
                    Dim NRecords As Int32
                    RecSet = RecordsetOpenSql(RotationDatabase, Sql, OpenErrorFlag, 0)
                    ' A failed open leaves the whole Try. The remaining dancers are skipped, and
                    ' so is XtraGridPopulateAfter.
                    If OpenErrorFlag Then Exit Try
                    With RecSet
                        NRecords = .RecordCount
                        ' Only an exact single DancerTable match is used. Otherwise the dancer
                        ' gets no row, because NRecords is checked again below.
                        If NRecords = 1 Then
                            .MoveFirst()
                            FirstName = RsGet_TextOrEmpty(RecSet, "FirstName")
                            LastName = RsGet_TextOrEmpty(RecSet, "LastName")
                            ' With no stored last name, the text after the first space of the
                            ' single name is used, so "Ann Lee Smith" gives "Lee Smith". A name
                            ' with no space, or one starting with a space, leaves the last name
                            ' empty.
                            If LastName.Length <= 0 Then
                                Dim LongName As String = SingleNameFromDancerId(PassedRotationRec.RotationId, RotDancerDb.DancerId)
                                Dim Posn As Int32 = LongName.IndexOf(" ")
                                If Posn > 0 Then
                                    LastName = LongName.Substring(Posn + 1)
                                End If
                            End If
                        End If
                    End With
                    RecordsetClose(RecSet)

                    If NRecords = 1 Then

                        Dim Role As Int32 = RotDancerDb.Role

                        ' In All mode, same-role dancers stay in the list but get SameRole = 1.
                        ' UpdateButtons then blocks OK and explains why.
                        If MatchingRole Then
                            If SinglesOnlyFlag Then
                                ' SKIP RECORD
                                If Role = ThisRole Then
                                    OkayFlag = False   ' SAME ROLE
                                End If
                            End If
                        End If

                        If OkayFlag Then

                            With GridDataTable
                                Dim Row As DataRow = .NewRow
                                Row.Item(FIELDNAME_ID) = OtherDancerId
                                Row.Item(FIELDNAME_FIRST_NAME) = FirstName
                                Row.Item(FIELDNAME_LAST_NAME) = LastName
                                Row.Item(FIELDNAME_ROLE) = RoleStr(Role)
                                Row.Item(FIELDNAME_S_OR_P) = SorP
                                If MatchingRole AndAlso Role = ThisRole Then
                                    Row.Item(FIELDNAME_SAME_ROLE) = 1
                                Else
                                    Row.Item(FIELDNAME_SAME_ROLE) = 0
                                End If
                                .Rows.Add(Row)
                            End With

                            ' Only rows actually added are recorded, which keeps ArrayPartnerId in
                            ' step with the grid contents.
                            NPartner += 1
                            ArrayPartnerId(NPartner) = OtherDancerId

                        End If

                    End If

                End If

            Next PC1

            XtraGridPopulateAfter(GridControl1, GridDataTable)

        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try

        MousePop(Me)

        PopulateIpFlag = False

    End Sub

    ''' <summary>
    ''' OK needs a focused partner, a non-empty trimmed couple name and SameRole 0. For example, row
    ''' 7 with "Ann &amp; Bob" and SameRole 0 enables OK. The same row with SameRole 1 disables it
    ''' and shows the role warning.
    ''' </summary>
    Private Sub UpdateButtons()

        Dim ButtonFlag As Boolean

        Try

            If LoadIpFlag Then Exit Sub

            Dim PartnerId As Int32 = XtraGridGetUniqueIdOfFocusedRow(GridControl1)

            ButtonFlag = (PartnerId > 0)

            ' DEFAULT COUPLE NAME WHEN PARTNER HIGHLIGHTED
            cmdCoupleNameDefault.Enabled = ButtonFlag

            ' Returns 0 when no row is focused, so the warning stays hidden.
            SameRoleValue = XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_SAME_ROLE, 0)

            ButtonFlag = ButtonFlag And (txtCoupleName.Text.Trim.Length > 0) And (SameRoleValue = 0)
            cmdOK.Enabled = ButtonFlag

            lblRequired.Visible = (txtCoupleName.Text.Trim.Length <= 0)
            lblSameRole.Visible = (SameRoleValue = 1)

            If lblSameRole.Visible Then
                lblSameRole.Text = " Selected partner can not also be " & RoleStr(ThisRole) & " "
                lblSameRole.BringToFront()
            End If

        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub cmdCoupleNameSwap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleNameSwap.Click

        SwapCoupleNames(txtCoupleName)

    End Sub

    Private Sub cmdCoupleNameDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleNameDefault.Click

        SetDefaultCoupleName()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        MeOk()

    End Sub

    ''' <summary>
    ''' Validates the input, resolves any existing couple for the chosen dancer, then saves. On a
    ''' validation failure or a declined split, it returns with nothing written and the form left
    ''' open.
    ''' </summary>
    Private Sub MeOk()

        Dim ErrorMessage As New System.Text.StringBuilder

        Try

            Dim PartnerId As Int32 = XtraGridGetUniqueIdOfFocusedRow(GridControl1)

            Dim OldPartnerId As Integer = LocalRotDancerRec.PartnerId

            Dim CoupleName As String = txtCoupleName.Text.Trim

            Dim OldCoupleName As String = LocalRotDancerRec.CoupleName

            ' Couple names are placed inside double-quoted SQL literals below, so a quote in the
            ' name is rejected here.
            If InStr(CoupleName, """") > 0 Then
                ErrorMessage.AppendLine("Double quotes ("") not allowed in COUPLE NAME.")
            End If

            If PartnerId > 0 Then
                ' A PARTNER HAS BEEN PICKED
                If CoupleName.Length <= 0 Then
                    ErrorMessage.AppendLine("Couple Name must be specified.")

                End If
            End If

            ' All problems are collected and shown in one message before anything is written.
            If ErrorMessage.Length > 0 Then
                MyMsgBox2NoReturn(ErrorMessage.ToString, MsgBoxStyle.Exclamation, "Validation error", MMB2.NONE, 0, 0, 0, "", "", "")
                Exit Sub
            End If

            ' CHECK FOR PARTNERED HERE
            Dim RotDancerRec As RotDancerRecord = RotDancerRecRead(31, PassedRotationRec.RotationId, PartnerId, 0)
            Dim CurrentPartnerId As Int32 = RotDancerRec.PartnerId

            ' A partner pointing back at dancer one is a re-save, not a conflict. A current
            ' partner with an empty long name is ignored and no prompt appears.
            If CurrentPartnerId > 0 AndAlso CurrentPartnerId <> DancerOneId Then
                ' UHOH, ALREADY PARTNERED, 
                Dim LongName As String = LongNameFromDancerId(PassedRotationRec.RotationId, CurrentPartnerId)
                If LongName.Length > 0 Then
                    Dim MsgString As String = RotDancerRec.LongName & "  &  " & LongName & " are partners." & vbNewLine & vbNewLine & "Do you wish to split this couple?"
                    Dim B = MyMsgBox2(MsgString, MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, "Already partnered", MMB2.NONE, 0, 16384, 0, "", "", "Split Couple")
                    ' Any answer but OK leaves every record unchanged.
                    If B <> MsgBoxResult.Ok Then Exit Sub
                    Dim RotDancerRec2 As RotDancerRecord = RotDancerRecRead(312, PassedRotationRec.RotationId, CurrentPartnerId, 1)
                    ' The chosen dancer's existing couple is split before the new assignment is
                    ' written.
                    FormRotation.SplitUpDancers(RotDancerRec, RotDancerRec2)
                End If
            End If

            ' ASSIGNMENTS
            LocalRotDancerRec.CoupleName = CoupleName
            LocalRotDancerRec.PartnerId = PartnerId
            ' Dancer one's side is saved first. The SQL below updates the partner rows so that
            ' both sides point to each other.
            RotDancerRecWrite(LocalRotDancerRec)

            Dim Sql As String
            ' Same partner: only the partner's CoupleName is updated, and only if the name
            ' changed. Nothing runs when both are unchanged.
            If PartnerId = OldPartnerId Then

                If CoupleName = OldCoupleName Then
                    ' NO CHANGE
                Else
                    If (PartnerId > 0) Then
                        Sql = "UPDATE RotDancerTable SET CoupleName = """ & CoupleName & """ WHERE DancerId = " & PartnerId
                        SqlExecute(RotationDatabase, Sql, 0)
                    End If
                End If

            Else

                'UNPARTNER THE OLD PARTNER
                If (OldPartnerId > 0) Then
                    Sql = "UPDATE RotDancerTable SET PartnerDancerId = -1, CoupleName = """" WHERE DancerId = " & OldPartnerId
                    SqlExecute(RotationDatabase, Sql, 0)
                End If

                If (PartnerId > 0) Then
                    Sql = "UPDATE RotDancerTable SET PartnerDancerId = " & DancerOneId &
                        ", CoupleName = """ & CoupleName & """ WHERE DancerId = " & PartnerId
                    SqlExecute(RotationDatabase, Sql, 0)
                End If
            End If

            ModifiedFlag = True

            ' Closing after saving leaves ModifiedFlag True for the caller.
            Me.Close()

        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub MeGridInit()

        Try

            With MeGridInfo

                ' ID and SameRole are added with zero width. ID is named as the key column for the
                ' focus and selection lookups by unique id.
                .ColumnAdd(FIELDNAME_ID, 0, -1, "", 129, "")
                .ColumnAdd(FIELDNAME_FIRST_NAME, 100, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_LAST_NAME, 100, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_ROLE, 40, -1, "", 2, "")
                .ColumnAdd(FIELDNAME_S_OR_P, 32, -1, "", 2, "Ptr")
                .ColumnAdd(FIELDNAME_SAME_ROLE, 0, -1, "", 129, "")

            End With

            XtraGridInitGridView(GridControl1, "", 4609, 3)

            XtraGridFontSizePut(GridControl1, 12.0!)

            GridDataTable = XtraGridCreateFromGridInfo(GridControl1, MeGridInfo, EmptyImageList, FIELDNAME_ID)

            ' The display order is by first name, not the load order LoadData used.
            XtraGridSortByColumn(GridControl1, FIELDNAME_FIRST_NAME, XtraGridSort.Ascending, True)

        Catch ex As System.Exception

            ExceptionMessage(ex, "")

        End Try

    End Sub

    Private Sub GridView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridView1.DoubleClick

        ' A double-click commits only when XtraGridDoubleClickOkay agrees and a row with a
        ' positive id is focused.
        If XtraGridDoubleClickOkay(GridControl1) Then
            Dim DancerId As Int32 = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
            If DancerId > 0 Then
                MeOk()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each of the three grid events refreshes the buttons and then rebuilds the couple name, so a
    ''' name typed by hand is lost when the focus changes.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        UpdateButtons()
        SetDefaultCoupleName()
    End Sub

    Private Sub GridView1_RowCountChanged(sender As Object, e As EventArgs) Handles GridView1.RowCountChanged
        UpdateButtons()
        SetDefaultCoupleName()
    End Sub

    Private Sub GridView1_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        UpdateButtons()
        SetDefaultCoupleName()
    End Sub

    Private Sub Me_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        MeResize()
    End Sub

    ''' <summary>
    ''' Lays out the form from the bottom up: buttons in the bottom-right corner, then the labels,
    ''' then the couple-name row, and the grid fills what is left. For example, a height of 400 with
    ''' a 30-pixel Cancel button puts the buttons at top 354.
    ''' </summary>
    Private Sub MeResize()

        Dim NewWidth, NewHeight As Int32
        Const MarginHeight As Int32 = 8
        Dim ActualWidth, ActualHeight As Int32

        Try

            GetScaleWidthHeight(Me, ActualWidth, 300, ActualHeight, MIN_HEIGHT)

            ' Places the dancer name right after the "select" label, and centers the role picture
            ' on it vertically.
            lblDancerName.Left = lblSelect.Left + lblSelect.Width

            Dim ImageLeft As Int32 = lblDancerName.Left + lblDancerName.Width + 4

            Dim ImageTop As Int32 = lblDancerName.Top + (lblDancerName.Height - PictureRole.Height) \ 2

            PictureBoxMove(PictureRole, ImageLeft, ImageTop)

            Dim BaseTop As Int32 = ActualHeight - 2 * MarginHeight - cmdCancel.Height
            Dim BaseLeft As Int32 = ActualWidth - 2 * MarginHeight - cmdCancel.Width

            ButtonMove(cmdCancel, BaseLeft, BaseTop, -1)
            BaseLeft = BaseLeft - MarginHeight - cmdOK.Width
            ButtonMove(cmdOK, BaseLeft, BaseTop, -1)

            BaseTop = BaseTop - MarginHeight - lblRequired.Height
            lblRequired.Top = BaseTop
            lblSameRole.Top = BaseTop

            BaseTop = BaseTop - MarginHeight - txtCoupleName.Height

            txtCoupleName.Top = BaseTop

            cmdCoupleNameSwap.Top = BaseTop
            cmdCoupleNameDefault.Top = BaseTop

            lblHeaderCoupleName.Top = BaseTop + 5

            ' The grid's height runs from its fixed top down to just above the couple-name row.
            BaseTop = BaseTop - MarginHeight

            NewHeight = BaseTop - GridControl1.Top
            NewWidth = GridControl1.Width

            GridControl1.SetBounds(GridControl1.Left, GridControl1.Top, NewWidth, NewHeight)

        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub optSingles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSingles.CheckedChanged

        UpdateList()

    End Sub

    ''' <summary>
    ''' Reloads the rows after an option change and tries to refocus the dancer that was focused
    ''' before. If that dancer was filtered out, focus is left to XtraGridSetRowFocusByUniqueId.
    ''' </summary>
    Private Sub UpdateList()

        If LoadIpFlag Then
            Exit Sub
        Else
            Dim PartnerId As Int32 = XtraGridGetUniqueIdOfFocusedRow(GridControl1)
            LoadData()
            XtraGridSetRowFocusByUniqueId(GridControl1, PartnerId)
            SetDefaultCoupleName()
        End If

    End Sub

    Private Sub optAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAll.CheckedChanged

        UpdateList()

    End Sub

    Private Sub optFirstLast_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        UpdateList()

    End Sub

    Private Sub optLastFirst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        UpdateList()

    End Sub

    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' Enter works like the OK button. PerformClick does nothing while cmdOK is disabled,
            ' so the same checks still apply.
            If e.KeyCode = Keys.Enter Then
                If XtraGridDoubleClickOkay(GridControl1) Then
                    e.Handled = True
                    cmdOK.PerformClick()
                End If
            End If
        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub


End Class
End Namespace
