Namespace sqrot
''' <summary>
''' Edits a flag table (TableName, e.g. GenreFlagTable: GenreFlagId, ProseName): add, rename and
''' delete flags. Ids in NoDeleteList (",2,5,") are set for some dancer and are not deleted.
''' ModifiedFlag tells the caller that the table changed.
''' </summary>
Friend Class frmFlagTable

    ''' <summary>
    ''' Every read and write opens this table, but the fields are always the GENRE_FLAG_* ones, so
    ''' any table given here must use those field names.
    ''' </summary>
    Public TableName As String = TABLE_GENRE_FLAG
    Public CaptionStr As String = "Flag Table"
    ''' <summary>
    ''' Passed to MeLoad when the form loads, so the caller can have a flag selected from the start;
    ''' -1 asks for no particular flag.
    ''' </summary>
    Public DesiredSelectId As Integer = -1
    ''' <summary>
    ''' Ids sit between commas, with a comma at each end, so that ",5," matches flag 5 and not 15 or
    ''' 50. For example, with ",2,15," flag 5 can be deleted. The default "," holds no id, so every
    ''' flag can be deleted.
    ''' </summary>
    Public NoDeleteList As String = ","
    ''' <summary>
    ''' Set to True after each write or delete and never cleared here, so it stays True once
    ''' anything has changed while the form is open.
    ''' </summary>
    Public ModifiedFlag As Boolean = False

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = CaptionStr
            SetPictureRout.FormSetIcon(Me, MIL.FLAGS)
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
            SetPictureRout.ButtonSetPicture(cmdAdd, MIL.PLUS, 0)
            SetPictureRout.ButtonSetPicture(cmdRename, MIL.EDIT, 0)
            SetPictureRout.ButtonSetPicture(cmdDelete, MIL.DELETE, 0)
            SetPictureRout.ButtonSetPicture(cmdClose, MIL.CLOSE, 0)
            ' Fills the list last, after the caption, icon and buttons are set up.
            MeLoad(DesiredSelectId)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Lists the flags (sorted by name) and selects flag SelectId when it is there.
    ''' </summary>
    Private Sub MeLoad(ByVal SelectId As Integer)
        Dim OpenErrorFlag As Boolean
        Try
            ' Cleared first because MeLoad also runs again after each write and delete; without
            ' this the flags would be listed twice.
            ListBoxClear(lstFlags)
            Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, TableName, OpenErrorFlag, 0)
            If OpenErrorFlag Then Exit Sub
            ' MoveFirst only when there are records, since on an empty recordset DAO raises an
            ' error there; with no records the loop ends at once.
            If Rs.RecordCount > 0 Then Rs.MoveFirst()
            Do While Not Rs.EOF
                ' Each item shows the name and carries the id as its item data; the rename and
                ' delete handlers read the id back with ListBoxItemDataOrNegOne.
                ListBoxAddItem(lstFlags, RsGet_TextOrEmpty(Rs, GENRE_FLAG_PROSE_NAME), RsGet_Int32OrNegOne(Rs, GENRE_FLAG_GENRE_FLAG_ID))
                Rs.MoveNext()
            Loop
            RecordsetClose(Rs)
            ' Runs after the list is full, so the flag just written (or DesiredSelectId) can be
            ' found among the items.
            ListBoxSetListIndexByItemData(lstFlags, SelectId)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the name of flag Id, or adds a new flag when Id is -1, and lists the table again with
    ''' that flag selected.
    ''' </summary>
    Private Sub MeWrite(ByVal Id As Integer, ByVal ProseName As String)
        Dim OpenErrorFlag As Boolean
        Try
            Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, TableName, OpenErrorFlag, 0)
            If OpenErrorFlag Then Exit Sub
            ' A positive Id edits that record; -1 (from cmdAdd) adds a new one.
            If Id > 0 Then
                If RecordsetLocateByFieldAndInt32(Rs, GENRE_FLAG_GENRE_FLAG_ID, Id, 1) Then Rs.Edit()
            Else
                Rs.AddNew()
                ' The new record's id is read before Update so that MeLoad(Id) below can select
                ' the flag just added.
                Id = RsGet_Int32OrNegOne(Rs, GENRE_FLAG_GENRE_FLAG_ID)
            End If
            RsUpdate_Text(Rs, GENRE_FLAG_PROSE_NAME, ProseName)
            Rs.Update()
            RecordsetClose(Rs)
            ' Lets the caller know after the form closes that the table changed.
            ModifiedFlag = True
            MeLoad(Id)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim ProseName As String = String.Empty
        Dim OkFlag As Boolean
        ' ProseName starts empty, and the text is trimmed; a cancelled dialog or a blank name adds
        ' nothing.
        EditTextOwner(Me, CaptionStr, "Name of the new flag:", ProseName, -1, OkFlag, EnumEditTextIconIndex.[NEW], "", 0)
        If OkFlag AndAlso ProseName.Trim.Length > 0 Then MeWrite(-1, ProseName.Trim)
    End Sub

    ''' <summary>
    ''' A double-click on a flag also opens the rename dialog.
    ''' </summary>
    Private Sub cmdRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRename.Click, lstFlags.DoubleClick
        ' The id is -1 when nothing is selected; the check below then leaves before the dialog
        ' opens.
        Dim Id As Integer = ListBoxItemDataOrNegOne(lstFlags)
        Dim ProseName As String = ListBoxGetSelectedItemText(lstFlags)
        Dim OkFlag As Boolean
        If Id <= 0 Then Exit Sub
        EditTextOwner(Me, CaptionStr, "Name of the flag:", ProseName, -1, OkFlag, EnumEditTextIconIndex.NAME, "", 0)
        If OkFlag AndAlso ProseName.Trim.Length > 0 Then MeWrite(Id, ProseName.Trim)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim OpenErrorFlag As Boolean
        Try
            Dim Id As Integer = ListBoxItemDataOrNegOne(lstFlags)
            If Id <= 0 Then Exit Sub
            ' The name is quoted for both messages below.
            Dim ProseName As String = """" & ListBoxGetSelectedItemText(lstFlags) & """"
            ' A flag still set for a dancer stays, so no dancer is left with an unknown flag.
            If NoDeleteList.Contains("," & Id & ",") Then
                MyMsgBox2NoReturn(ProseName & " is set for one or more dancers and can not be deleted.", MsgBoxStyle.Exclamation, CaptionStr, MMB2.NONE, 0, 0, 0, "", "", "")
                Exit Sub
            End If
            ' DefaultButton2 makes No the default, so pressing Enter does not delete.
            If MyMsgBox2("Delete flag " & ProseName & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Delete", MMB2.DELETE_RED_X, 0, 0, 0, "", "", "") <> MsgBoxResult.Yes Then Exit Sub

            Dim Rs As dao.Recordset = RecordsetOpenTable(RotationDatabase, TableName, OpenErrorFlag, 0)
            If OpenErrorFlag Then Exit Sub
            ' The record is found by id again here, because the list holds only names and ids, not
            ' records.
            If RecordsetLocateByFieldAndInt32(Rs, GENRE_FLAG_GENRE_FLAG_ID, Id, 1) Then Rs.Delete()
            RecordsetClose(Rs)
            ModifiedFlag = True
            ' Nothing is selected after a delete, since the deleted id is no longer in the list.
            MeLoad(-1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
