' Code for the dancer table form that fills a new dancer record from imported values, edits one
' dancer's tag, draws icons into the Role and Category grid cells, exports the table as CSV, TSV
' or a compact text list, and switches between the standard grid and the condensed list view. Most
' actions share the selection arrays ArraySelectedUniqueId and NArraySelectedUniqueId, which
' GetSelectedIds fills with 1-based dancer ids (element 0 unused). MeDisplayType records which
' view is showing (1 grid, 2 list), so exports and selection transfers read from the visible
' control. LoadDataIpFlag makes tag editing and cell drawing do nothing while data is loading.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid


Namespace sqrot
Partial Friend Class frmDancerTable
  Inherits System.Windows.Forms.Form

#Region "ImportPopulate"

  ''' <summary>
  ''' Writes every field of MainRecordSet's current record: names from the arguments, the rest reset
  ''' to blank, 0 or -1. It calls no AddNew, Edit or Update, so the record's edit state and saving
  ''' belong to the caller. A failure part way is only reported through ExceptionMessage, so some
  ''' fields may already be written.
  ''' </summary>
  Private Sub ImportPopulate( _
    ByVal FirstName As String, _
    ByVal LastName As String, _
    ByVal ThisRole As Integer, _
    ByVal PrefRole As Integer, _
    ByVal OkWithSingleFlag As Boolean, _
    ByVal VaccinatedFlag As Boolean, _
    ByVal TagStr As String)
    Try

      RsUpdate_Text(MainRecordSet, FIELDNAME_FIRST_NAME, FirstName)
      RsUpdate_Text(MainRecordSet, FIELDNAME_LAST_NAME, LastName)
      ' The couple name is cleared, and the single and short names are both derived from the first
      ' and last name.
      RsUpdate_Text(MainRecordSet, FIELDNAME_COUPLE_NAME, "")
      RsUpdate_Text(MainRecordSet, FIELDNAME_SINGLE_NAME, LongNameFromFirstAndLast(FirstName, LastName))
      RsUpdate_Text(MainRecordSet, FIELDNAME_SHORT_NAME, ShortNameFromFirstAndLast(FirstName, LastName))

      RsUpdate_Int32(MainRecordSet, FIELDNAME_ROLE, ThisRole)
      RsUpdate_Int32(MainRecordSet, FIELDNAME_PREFERRED_ROLE, PrefRole)
      RsUpdate_Int16(MainRecordSet, FIELDNAME_CATEGORY, 0)

      RsUpdate_Boolean(MainRecordSet, "WillDanceWithSingle", OkWithSingleFlag)
      RsUpdate_Boolean(MainRecordSet, "Vaccinated", VaccinatedFlag)

      RsUpdate_Int16(MainRecordSet, FIELDNAME_TIP_ATTRIBUTE_MASK, 0)
      RsUpdate_Text(MainRecordSet, "FlagsString", "")
      RsUpdate_Text(MainRecordSet, FIELDNAME_TAG, TagStr)
      RsUpdate_Text(MainRecordSet, FIELDNAME_NOTES, "")

      RsUpdate_Text(MainRecordSet, FIELDNAME_PHONE1, "")
      RsUpdate_Text(MainRecordSet, FIELDNAME_PHONE2, "")
      RsUpdate_Int16(MainRecordSet, "Phone1Type", 0)
      RsUpdate_Int16(MainRecordSet, "Phone2Type", 0)

      RsUpdate_Text(MainRecordSet, FIELDNAME_EMAIL1, "")
      RsUpdate_Text(MainRecordSet, FIELDNAME_EMAIL2, "")
      RsUpdate_Int16(MainRecordSet, "Email1Type", 0)
      RsUpdate_Int16(MainRecordSet, "Email2Type", 0)

      RsUpdate_Text(MainRecordSet, FIELDNAME_ADDRESS, "")
      RsUpdate_Text(MainRecordSet, FIELDNAME_CITY, "")
      RsUpdate_Text(MainRecordSet, FIELDNAME_POSTAL_CODE, "")
      ' The -1 ids mean none elsewhere in this form: the grid shows a GlobalId of zero or less as
      ' blank, and the text export treats a PartnerDancerId of zero or less as a dancer with no
      ' partner.
      RsUpdate_Int32(MainRecordSet, "CountryId", -1)
      RsUpdate_Int32(MainRecordSet, "StateId", -1)
      RsUpdate_Int32(MainRecordSet, FIELDNAME_GLOBAL_ID, -1)

      RsUpdate_Text(MainRecordSet, "TLM", GetTlmStr)
      RsUpdate_Int32(MainRecordSet, "PartnerDancerId", -1)

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub
#End Region

#Region "MeEditTag"
  Private Sub mnuEditTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditTag.Click
    MeEditTag()
  End Sub

  ''' <summary>
  ''' Edits the tag of exactly one selected dancer. It reads the name and tag with its own query,
  ''' shows the text editor, writes the new tag through a second query, then positions MainRecordSet
  ''' on the same dancer and calls MeDatasetRecordUpdate for that id.
  ''' </summary>
  Private Sub MeEditTag()
    Try
      If LoadDataIpFlag Then Exit Sub
      GetSelectedIds()
      ' No selection or several selected rows do nothing; with exactly one, index 1 of the 1-based
      ' array holds its id.
      If NArraySelectedUniqueId <> 1 Then Exit Sub
      Dim IntId As Integer = ArraySelectedUniqueId(1)

      Dim TagFl As Boolean = False
      Dim NameStr As String = ""
      Dim TagStr As String = ""
      ' IntId is an Integer, so the concatenation always yields a plain numeric literal in the
      ' WHERE clause.
      Dim SqlString As String = "SELECT * FROM DancerTable WHERE DancerId = " & IntId
      Dim ErrorFl As Boolean = False
      Dim Rs As DAO.Recordset
      Rs = RecordsetOpenSql(RotationDatabase, SqlString, ErrorFl, 0)
      If ErrorFl Then Exit Sub
      With Rs
        ' Only a single matching row sets TagFl; if the id is not found the method ends after
        ' closing the recordset.
        If .RecordCount = 1 Then
          .MoveFirst()
          NameStr = (RsGet_TextOrEmpty(Rs, FIELDNAME_FIRST_NAME) & " " & _
                     RsGet_TextOrEmpty(Rs, FIELDNAME_LAST_NAME)).Trim
          TagStr = RsGet_TextOrEmpty(Rs, FIELDNAME_TAG)
          TagFl = True
        End If
      End With
      ' The recordset is closed before the modal editor opens and reopened with the same query
      ' afterwards, so it is never held open while the user types.
      RecordsetClose(Rs)
      If Not TagFl Then Exit Sub

      Dim OkFl As Boolean = False
      ' TagStr goes in holding the current tag; the value it holds after the editor returns is
      ' what gets written back when OkFl is set.
      EditTextOwner(Me, "Tag - " & NameStr, "Edit Tag  (a short comment such as Dance Level):", _
                    TagStr, -1, OkFl, EnumEditTextIconIndex.TAG, "", 4106)
      If Not OkFl Then Exit Sub

      Rs = RecordsetOpenSql(RotationDatabase, SqlString, ErrorFl, 0)
      If ErrorFl Then Exit Sub
      Try
      With Rs
        ' The row is taken as present because it was found moments before; the Finally closes the
        ' recordset even if Edit or Update throws.
        .MoveFirst()
        .Edit()
        RsUpdate_Text(Rs, FIELDNAME_TAG, TagStr)
        .Update()
      End With
      Finally
        RecordsetClose(Rs)
      End Try

      ' Moves MainRecordSet to the edited dancer's row before MeDatasetRecordUpdate is called with
      ' the same IntId.
      Dim FoundFl As Boolean = RecordsetLocateByFieldAndInt32(MainRecordSet, "DancerId", IntId, 1)
      Dim ErrorString As String = String.Empty
      MeDatasetRecordUpdate(False, IntId, ErrorString)

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub
#End Region

#Region "mnuEditTag2_Click"
  ''' <summary>
  ''' A second menu entry that runs the same tag editor.
  ''' </summary>
  Private Sub mnuEditTag2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditTag2.Click
    MeEditTag()
  End Sub
#End Region

#Region "GridView1_CustomDrawCell"

  ''' <summary>
  ''' Custom painting for the dancer grid. Nothing is drawn while loading or editing, or for rows
  ''' with negative handles. GlobalId cells hide non-positive values, Role and Category cells are
  ''' drawn by hand as a 16x16 icon plus text, and selected rows get the system highlight colours.
  ''' </summary>
  Private Sub GridView1_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles GridView1.CustomDrawCell
    Try


      If LoadDataIpFlag Then Exit Sub
      If EditIpFlag Then Exit Sub
      If e.RowHandle < 0 Then Exit Sub
      Dim RowIsSelectedFlag As Boolean = CType(sender, GridView).IsRowSelected(e.RowHandle)

      Select Case e.Column.FieldName
        Case FIELDNAME_GLOBAL_ID
          Dim GlobalId As Integer = XtraGridGetCellValueIntegerByRowHandle(GridControl1, e.RowHandle, FIELDNAME_GLOBAL_ID)
          ' A GlobalId of -1, as set by ImportPopulate, shows as an empty cell.
          If GlobalId <= 0 Then e.DisplayText = ""
          If RowIsSelectedFlag Then ' this colors the whole row 
            With e.Appearance
              .BackColor = SystemColors.Highlight
              .ForeColor = SystemColors.HighlightText
            End With
          End If

        Case FIELDNAME_ROLE
          ' assumes that the grid for Role is not sorted
          Dim RoleFixedFl As Boolean = False
          Dim MainView As ColumnView = CType(GridControl1.MainView, ColumnView)
          Dim Column As GridColumn = MainView.Columns(FIELDNAME_ROLE)
          ' A column fixed to the left keeps its special background colour,
          ' ColorGridFixedColumnsBack, in the hand-drawn fill.
          RoleFixedFl = (Column.Fixed = FixedStyle.Left)
          With Column.AppearanceCell.Options
            ' The column's own back-colour option is switched off, so the fill drawn below decides
            ' the cell colour.
            If .UseBackColor Then
              .UseBackColor = False
            End If
          End With
          Column = Nothing
          MainView = Nothing

          Dim RoleStr As String = XtraGridGetCellValueStringByRowHandle(GridControl1, e.RowHandle, FIELDNAME_ROLE)
          Dim ImageIndex As Int32 = -1
          ' A role text that matches none of the three display strings leaves ImageIndex at -1.
          Select Case RoleStr
            Case DisplayRoleAny
              ImageIndex = 63
            Case DisplayRoleBoy
              ImageIndex = 61
            Case DisplayRoleGirl
              ImageIndex = 62
          End Select

          ' A new font at the grid's current size is made for each painted cell and disposed
          ' together with both brushes after drawing.
          Dim CellFont As New Font(GridControl1.Font.Name, XtraGridFontSizeGet(GridControl1))
          Dim BackBrush As Brush
          Dim TextBrush As Brush
          If RowIsSelectedFlag Then ' this colors the whole row 
            BackBrush = New SolidBrush(SystemColors.Highlight)
            TextBrush = New SolidBrush(SystemColors.HighlightText)
          Else
            If RoleFixedFl Then
              BackBrush = New SolidBrush(ColorGridFixedColumnsBack)
            Else
              BackBrush = New SolidBrush(Color.White)
            End If
            TextBrush = New SolidBrush(Color.Black)
          End If
          Dim TextRect As Rectangle = e.Bounds
          ' The text starts 20 pixels in, leaving room for the 16-pixel icon plus a 4-pixel gap.
          TextRect.X = TextRect.X + 20 ' after image
          TextRect.Width = TextRect.Width - 20

          ' The display text is emptied so that only the string drawn here shows the role.
          e.DisplayText = String.Empty
          With e.Graphics
            .FillRectangle(BackBrush, e.Bounds)
            ' The icon is centred vertically by integer division: for a 24-pixel row, (24 - 16) \
            ' 2 = 4, so it sits 4 pixels below the top.
            .DrawImage(MasterImageList.Images(ImageIndex), e.Bounds.X, e.Bounds.Y + (e.Bounds.Height - 16) \ 2, 16, 16)
            .DrawString(RoleStr, CellFont, TextBrush, TextRect)
          End With
          CellFont.Dispose()
          BackBrush.Dispose()
          TextBrush.Dispose()

          e.Handled = False

        ' Same hand drawing as Role, with the Normal, Angel and Student category icons.
        Case FIELDNAME_CATEGORY
          ' assumes that the grid for Category is not sorted
          Dim CategoryFixedFl As Boolean = False
          Dim MainView As ColumnView = CType(GridControl1.MainView, ColumnView)
          Dim Column As GridColumn = MainView.Columns(FIELDNAME_CATEGORY)
          CategoryFixedFl = (Column.Fixed = FixedStyle.Left)
          With Column.AppearanceCell.Options
            If .UseBackColor Then
              .UseBackColor = False
            End If
          End With
          Column = Nothing
          MainView = Nothing

          Dim CategoryStr As String = XtraGridGetCellValueStringByRowHandle(GridControl1, e.RowHandle, FIELDNAME_CATEGORY)
          Dim ImageIndex As Int32 = -1

          Select Case CategoryStr
            Case DisplayCategoryNormal : ImageIndex = 20
            Case DisplayCategoryAngel : ImageIndex = 19
            Case DisplayCategoryStudent : ImageIndex = 18
          End Select

          Dim CellFont As New Font(GridControl1.Font.Name, XtraGridFontSizeGet(GridControl1))
          Dim BackBrush As Brush
          Dim TextBrush As Brush
          If RowIsSelectedFlag Then ' this colors the whole row 
            BackBrush = New SolidBrush(SystemColors.Highlight)
            TextBrush = New SolidBrush(SystemColors.HighlightText)
          Else
            If CategoryFixedFl Then
              BackBrush = New SolidBrush(ColorGridFixedColumnsBack)
            Else
              BackBrush = New SolidBrush(Color.White)
            End If
            TextBrush = New SolidBrush(Color.Black)
          End If
          Dim TextRect As Rectangle = e.Bounds
          TextRect.X = TextRect.X + 20 ' after image
          TextRect.Width = TextRect.Width - 20

          e.DisplayText = String.Empty
          With e.Graphics
            .FillRectangle(BackBrush, e.Bounds)
            .DrawImage(MasterImageList.Images(ImageIndex), e.Bounds.X, e.Bounds.Y + (e.Bounds.Height - 16) \ 2, 16, 16)
            .DrawString(CategoryStr, CellFont, TextBrush, TextRect)
          End With
          CellFont.Dispose()
          BackBrush.Dispose()
          TextBrush.Dispose()

          e.Handled = False

        ' All other columns change only their appearance colours, and only for selected rows.
        Case Else
          ' this colors the whole row 
          If RowIsSelectedFlag Then
            With e.Appearance
              .BackColor = SystemColors.Highlight
              .ForeColor = SystemColors.HighlightText
            End With
          End If

      End Select
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

#End Region

#Region "mnuHelpDancerTable_Click"
  Private Sub mnuHelpDancerTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpDancerTable.Click
    ' Opens help entry 7 with argument 0.
    HelpDatabase.ShowUniqueId(7, 0)
  End Sub
#End Region

#Region "mnuExportToCsvFile_Click"
  ''' <summary>
  ''' One handler serves both CSV and TSV; the clicked menu item picks the format and the file
  ''' extension.
  ''' </summary>
  Private Sub mnuExportToCsvFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToCsvFile.Click, mnuExportToTsvFile.Click
    Dim CancelledFlag As Boolean = False
    Dim ExportType As TableExportTypeEnum = If(sender Is mnuExportToTsvFile, TableExportTypeEnum.TSV, TableExportTypeEnum.CSV)
    Try

      ' AllOrSelected returning -1 cancels, 0 means selected rows only, and any other value
      ' exports the whole table.
      Dim Response As Integer = AllOrSelected()
      If Response = -1 Then Exit Try
      ' In the condensed view the list is disabled during the export; it is enabled again and
      ' focused after the Try, so this also happens after an error.
      If MeDisplayType = 2 Then ListView1.Enabled = False

      ' The output file sits in OutputFolder and is named after the database file with its
      ' extension swapped for .csv or .tsv.
      Dim FilePathname As String = FolderAndFilename(OutputFolder, RemoveFileExtension(RotationDatabaseFilename) & If(ExportType = TableExportTypeEnum.TSV, ".tsv", ".csv"))
      Dim SelectedFlag As Boolean = (Response = 0)
      ' The selection arrays are refreshed only for a selected-only export; otherwise they are
      ' passed as they are, with SelectedFlag False.
      If SelectedFlag Then GetSelectedIds()

      TableExportWrapper(RotationDatabase, "DancerTable", ExportType, FilePathname, _
                         SelectedFlag, ArraySelectedUniqueId, NArraySelectedUniqueId, _
                         CancelledFlag)

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
    If MeDisplayType = 2 Then
      ListView1.Enabled = True
      SetFocusTo(ListView1)
    End If
  End Sub
#End Region

#Region "mnuExportToTextFile_Click"
  Private Sub mnuExportToTextFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportToTextFile.Click
    MeExportToTextFile()
  End Sub

  ''' <summary>
  ''' Writes a short text list with one line per single dancer or couple: the name, then four
  ''' one-letter codes (role, okay with single, preferred role, vaccinated). Steps: pick the ids,
  ''' confirm, pick the file, load those dancers in one table scan, drop partners outside the set,
  ''' clean the names, build the text, write it.
  ''' </summary>
  Private Sub MeExportToTextFile()
    Try
      Const DialogTitle As String = "Export to text file"
      Dim FilePathname As String = FolderAndFilename(OutputFolder, RemoveFileExtension(RotationDatabaseFilename) & ".txt")
      Dim AutofileName As String = ""
      Dim AutofileNumber As Int32 = -1

      GetSelectedIds()
      Dim FullDatabaseFlag As Boolean = True
      ' The choice is offered only when more than one dancer is selected; with none or one, the
      ' whole list is exported.
      If NArraySelectedUniqueId > 1 Then
        Const NButtons As Int32 = 2
        Dim ButtonArray(NButtons) As String
        ButtonArray(1) = "Entire database"
        ButtonArray(2) = "Selected dancers only"
        Dim ButtonResponse As Int32 = 2
        ButtonBox(Me, DialogTitle, "Select region to export", NButtons, ButtonArray, ButtonResponse, MMB2.ME, 1, 0)
        ' A response of zero or less cancels the export.
        If ButtonResponse <= 0 Then Exit Sub
        FullDatabaseFlag = (ButtonResponse = 1)
      End If

      If FullDatabaseFlag Then
        ' For a full export the ids come from whichever view is showing.
        If MeDisplayType = 1 Then
          ArraySelectedUniqueId = XtraGridGetArrayUniqueId(GridControl1, 0, FIELDNAME_DANCER_ID)
        Else
          ArraySelectedUniqueId = ListViewGetArrayUniqueId(ListView1, 0)
        End If
        ' The id arrays are 1-based with element 0 unused, so their upper bound equals the dancer
        ' count.
        NArraySelectedUniqueId = UBound(ArraySelectedUniqueId)
      End If

      Dim Msg As String = "This function only exports mimimal data for each dancer." & vbCrLf & _
      "      ( Name, Role, Okay w/Single, Preferred Role, and Vaccinated )" & vbCrLf & vbCrLf & _
      "To export all data fields, use 'Export to CSV file' or 'Export to TSV file'" & vbCrLf & vbCrLf & _
      "Do you want to continue?"
      Dim Response As MsgBoxResult = MyMsgBox2(Msg, MsgBoxStyle.OkCancel, "Note", MMB2.NONE, 0, 0, 0, "", "", "")
      If Response <> MsgBoxResult.Ok Then Exit Sub

      ' Get the output file name -------------------------
      Dim OkFl As Boolean = False
      GetOutputPathname("Output file pathname", FilePathname, AutofileName, AutofileNumber, OkFl, 0)
      If Not OkFl Then Exit Sub

      ' Parallel arrays share the id array's indexing; role defaults to -1 and preferred role to 3
      ' for ids with no row in the table.
      Dim IntArrayRole(NArraySelectedUniqueId) As Int32
      Dim IntArrayPrefRole(NArraySelectedUniqueId) As Int32
      Dim NameFirstArray(NArraySelectedUniqueId) As String
      Dim NameLastArray(NArraySelectedUniqueId) As String
      Dim IntArrayPartnerDancerId(NArraySelectedUniqueId) As Int32
      Dim BoolArrayWillDanceWithSingle(NArraySelectedUniqueId) As Boolean
      Dim BoolArrayVaccinated(NArraySelectedUniqueId) As Boolean
      For iArray As Int32 = 1 To NArraySelectedUniqueId
        IntArrayRole(iArray) = -1
        IntArrayPrefRole(iArray) = 3
        NameFirstArray(iArray) = String.Empty
        NameLastArray(iArray) = String.Empty
        IntArrayPartnerDancerId(iArray) = -1
        BoolArrayWillDanceWithSingle(iArray) = False
        BoolArrayVaccinated(iArray) = False
      Next iArray

      ' The whole table is scanned and each DancerId is looked up by a linear search in the id
      ' list, so rows outside the set are skipped.
      Dim SqlString As String = "SELECT * FROM DancerTable"
      Dim ErrorFl As Boolean = False
      Dim Rs As DAO.Recordset = RecordsetOpenSql(RotationDatabase, SqlString, ErrorFl, 0)
      If ErrorFl Then Exit Sub
      With Rs
        If .RecordCount > 0 Then
          .MoveFirst()
          Do While Not .EOF
            Dim DancerId As Int32 = RsGet_Int32OrNegOne(Rs, "DancerId")
            Dim ArrayIndex As Int32 = IndexOfValueInInt32Array(DancerId, ArraySelectedUniqueId, 1, NArraySelectedUniqueId)
            If ArrayIndex > 0 Then
              IntArrayRole(ArrayIndex) = RsGet_Int32OrNegOne(Rs, FIELDNAME_ROLE)
              IntArrayPrefRole(ArrayIndex) = RsGet_Int32OrNegOne(Rs, FIELDNAME_PREFERRED_ROLE)
              NameFirstArray(ArrayIndex) = RsGet_TextOrEmpty(Rs, FIELDNAME_FIRST_NAME)
              NameLastArray(ArrayIndex) = RsGet_TextOrEmpty(Rs, FIELDNAME_LAST_NAME)
              IntArrayPartnerDancerId(ArrayIndex) = RsGet_Int32OrNegOne(Rs, "PartnerDancerId")
              BoolArrayWillDanceWithSingle(ArrayIndex) = RsGet_BooleanOrFalse(Rs, "WillDanceWithSingle")
              BoolArrayVaccinated(ArrayIndex) = RsGet_BooleanOrFalse(Rs, "Vaccinated")
              ' Preferred roles 1 to 3 are kept; anything else, including -1 from a null field,
              ' falls back to the dancer's own role.
              Select Case IntArrayPrefRole(ArrayIndex)
                Case 1, 2, 3 ' OK
                Case Else
                  IntArrayPrefRole(ArrayIndex) = IntArrayRole(ArrayIndex)
              End Select
            End If
            .MoveNext()
          Loop
        End If
      End With
      RecordsetClose(Rs)

      ' A partner who is not in the exported set is cleared, so that dancer is written as a
      ' single.
      For iArray As Int32 = 1 To NArraySelectedUniqueId
        If IntArrayPartnerDancerId(iArray) > 0 Then
          Dim ArrayIndex As Int32 = IndexOfValueInInt32Array(IntArrayPartnerDancerId(iArray), ArraySelectedUniqueId, 1, NArraySelectedUniqueId)
          If ArrayIndex <= 0 Then
            IntArrayPartnerDancerId(iArray) = -1
          End If
        End If
      Next iArray

      For iArray As Int32 = 1 To NArraySelectedUniqueId
        ' Commas and ampersands become spaces because the output uses ", " and " & " as name
        ' separators; RemoveExtraSpaces later tidies any spaces still doubled on the joined name.
        NameFirstArray(iArray) = NameFirstArray(iArray).Replace(",", " ").Replace("&", " ").Replace("  ", " ")
        NameLastArray(iArray) = NameLastArray(iArray).Replace(",", " ").Replace("&", " ").Replace("  ", " ")
      Next iArray

      Dim SB As New System.Text.StringBuilder
      For iArray As Int32 = 1 To NArraySelectedUniqueId
        ' A single line looks like "Ann Lee; " followed by the four codes.
        If IntArrayPartnerDancerId(iArray) <= 0 Then
          SB.Append(RemoveExtraSpaces(NameFirstArray(iArray) & " " & NameLastArray(iArray), 0))
          SB.Append("; ")
          SB.Append(RoleChar(IntArrayRole(iArray)) & SingleChar(BoolArrayWillDanceWithSingle(iArray)) & RoleChar(IntArrayPrefRole(iArray)) & SingleChar(BoolArrayVaccinated(iArray)))
          SB.AppendLine()
        Else
          Dim ArrayIndex As Int32 = IndexOfValueInInt32Array(IntArrayPartnerDancerId(iArray), ArraySelectedUniqueId, 1, NArraySelectedUniqueId)
          ' Only the member whose partner sits later in the list writes the line, so a pair that
          ' lists each other appears once.
          If ArrayIndex > iArray Then
            ' Last names are compared without case: different ones give "Ann Lee, Bob Ray", the
            ' same one gives "Ann & Bob Lee".
            If NameLastArray(iArray).ToUpper <> NameLastArray(ArrayIndex).ToUpper Then
              SB.Append(RemoveExtraSpaces(NameFirstArray(iArray) & " " & NameLastArray(iArray), 0))
              SB.Append(", ")
              SB.Append(RemoveExtraSpaces(NameFirstArray(ArrayIndex) & " " & NameLastArray(ArrayIndex), 0))
            Else
              SB.Append(RemoveExtraSpaces(NameFirstArray(iArray) & " & " & NameFirstArray(ArrayIndex) & " " & NameLastArray(ArrayIndex), 0))
            End If
            SB.Append("; ")
            SB.Append(RoleChar(IntArrayRole(iArray)) & SingleChar(BoolArrayWillDanceWithSingle(iArray)) & RoleChar(IntArrayPrefRole(iArray)) & SingleChar(BoolArrayVaccinated(iArray)))
            ' The two partners' four-code groups are joined by a comma, in the same order as the
            ' names.
            SB.Append(",")
            SB.Append(RoleChar(IntArrayRole(ArrayIndex)) & SingleChar(BoolArrayWillDanceWithSingle(ArrayIndex)) & RoleChar(IntArrayPrefRole(ArrayIndex)) & SingleChar(BoolArrayVaccinated(ArrayIndex)))
            SB.AppendLine()
          End If
        End If
      Next iArray

      Dim WriteErrorFl As Boolean = False
      ' If the write fails the method ends without reporting the output file.
      FileContentsWriteString(FilePathname, SB.ToString, WriteErrorFl)
      If WriteErrorFl Then Exit Sub
      OutputFileCreated("", DialogTitle, FilePathname, 0)

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub
#End Region

#Region "mnuSeltedorAddCoupleByNumber_Click"
  Private Sub mnuSeltedorAddCoupleByNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSeltedorAddCoupleByNumber.Click
    MeAddCoupleByNumber(True)
  End Sub
#End Region

#Region "mnuSeltedorAddSeveralCouplesByNumber_Click"
  Private Sub mnuSeltedorAddSeveralCouplesByNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSeltedorAddSeveralCouplesByNumber.Click
    MeAddSeveralCouples(True)
  End Sub
#End Region

#Region "TimerFtt_Tick"
  ''' <summary>
  ''' The timer stops itself first, so each Start leads to exactly one MeActivate call.
  ''' </summary>
  Private Sub TimerFtt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerFtt.Tick
    TimerFtt.Stop()
    MeActivate()
  End Sub

#End Region

#Region "mnuViewGridCondensed_Click"
  Private Sub mnuViewGridCondensed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewGridCondensed.Click
    SetDisplay(2)
  End Sub
#End Region

#Region "mnuViewGridStandard_Click"
  Private Sub mnuViewGridStandard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewGridStandard.Click
    SetDisplay(1)
  End Sub
#End Region

#Region "SetDisplay"
  ''' <summary>
  ''' Switches between the standard grid (1) and the condensed list (2). When the view actually
  ''' changes, the selection is copied from the view being hidden to the one being shown, then the
  ''' menus, toolbar buttons, checkbox panel and MeDisplayType are updated.
  ''' </summary>
  Private Sub SetDisplay(ByVal DisplayType As Int32)
    Try

      Select Case DisplayType
        Case 1
          ' The selection is copied only when leaving the list view; choosing the grid while it
          ' already shows changes no selection.
          If ListView1.Visible Then
            GetSelectedIds()
            XtraGridSelectByArrayUniqueId(GridControl1, ArraySelectedUniqueId, 1, 1, -1)
          End If
          mnuViewGridStandard.Checked = True
          mnuViewGridCondensed.Checked = False
          GridControl1.Visible = True
          ListView1.Visible = False
          ' The checkbox panel is shown only with the grid.
          panelCheckboxes.Visible = True
          TbButtonChecked(Toolbar1, TB(IM.SHOW_STANDARD), True, 0)
          TbButtonChecked(Toolbar1, TB(IM.SHOW_CONDENSED), False, 0)
          MeDisplayType = 1
          XtraGridSelectedRowMakeVisible(GridControl1)
        Case 2
          If GridControl1.Visible Then
            GetSelectedIds()
            ListViewSelectedArrayUniqueIdPut(ListView1, ArraySelectedUniqueId)
          End If
          mnuViewGridStandard.Checked = False
          mnuViewGridCondensed.Checked = True
          GridControl1.Visible = False
          ListView1.Visible = True
          panelCheckboxes.Visible = False
          TbButtonChecked(Toolbar1, TB(IM.SHOW_STANDARD), False, 0)
          TbButtonChecked(Toolbar1, TB(IM.SHOW_CONDENSED), True, 0)
          MeDisplayType = 2
        Case Else
          ' Any other value only shows a message; the code after the Select still runs, so both
          ' menu items end up unchecked.
          MsgBox("RotationDatabase.SetDisplay, Bad DisplayType = " & DisplayType)
      End Select

      SetFocusToGrid()

      ' Both view menu items are set again here through MenuCheckItem, after the direct Checked
      ' assignments above.
      MenuCheckItem(mnuViewGridStandard, (DisplayType = 1))
      MenuCheckItem(mnuViewGridCondensed, (DisplayType = 2))

      UpdateToolbar()

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

#End Region


End Class
End Namespace
