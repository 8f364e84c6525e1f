' Clones a record by appending a row to the named table and copying field values from a source
' recordset that is positioned on the record to copy. The id field is never copied. The timestamp
' field gets the current time, and the text field gets the clone marker in front of the source
' text. If bit 8 of OptionMask is set, the routine picks the new key itself before the copy.
' Otherwise, it reads the key back after Update as the last auto-increment value. Bit 1 suppresses
' the message for error 3265 on a copied field.
Namespace sqrot
Module DatabaseRecordCloneRout
    ''' <summary>
    ''' Joined with a space to the source text, so "Pump" becomes "&lt;clone&gt; Pump".
    ''' </summary>
    Public Const CLONE_NAME = "<clone>"

    Sub DatabaseRecordClone( _
            ByVal dbs As DAO.Database, _
            ByVal RstSource As DAO.Recordset, _
            ByVal TableName As String, _
            ByVal IdFieldName As String, _
            ByVal FieldNameTlm As String, _
            ByVal FieldNameText As String, _
            ByRef NewId As Integer, _
            ByVal OptionMask As Short, _
            Optional ByVal MinValue As Integer = -22, _
            Optional ByVal MaxValue As Integer = -22)

        Dim Rst As DAO.Recordset
        Dim NotExist As Boolean

        ' NewId is -1 when the table is missing or an error occurs.
        NewId = -1
        Try
            Rst = DatabaseRout2X.RecordsetOpenTable( _
                    dbs, TableName, NotExist, 0)
            ' A missing table leaves NewId at -1 and adds no row.
            If NotExist Then Exit Sub

            With Rst
                .AddNew()
                ' The key is written before the loop, which then skips the id field so the key is
                ' not overwritten.
                If ((OptionMask And 8) <> 0) Then
                NewId = DatabaseRout2X.DbAvailablePrimaryKeyValue( _
                        dbs, TableName, IdFieldName, MinValue, MaxValue)
                RsUpdate_Int32(Rst, IdFieldName, NewId)
                End If
                Dim I As Integer

                For I = 0 To .Fields.Count - 1
                    Dim Field As DAO.Field
                    Dim FieldName As String

                    FieldName = .Fields(I).Name

                    Select Case FieldName
                        ' Left empty on purpose: the id is either already set or left to the
                        ' table.
                        Case IdFieldName
                        Case FieldNameTlm
                            RsUpdate_Date(Rst, FieldNameTlm, Now(), 0)
                        Case FieldNameText
                            RsUpdate_Text(Rst, FieldName, _
                                 CLONE_NAME & " " & _
                                 RsGet_TextOrEmpty(RstSource, FieldNameText))
                        Case Else
                            Try
                                Field = RstSource.Fields(FieldName)
                                With Field
                                    ' Null source values are skipped, so the new row keeps that
                                    ' field's default.
                                    If Not IsDBNull(.Value) Then
                                        Rst.Fields(FieldName).Value = .Value
                                    End If
                                End With
                                Field = Nothing
                            Catch e As Exception
                                Dim ErrorValid As Boolean = True

                                If Not (OptionMask And _
                                        1) _
                                                = 0 Then
                                    If Err.Number = 3265 Then ErrorValid = False
                                End If

                                If ErrorValid Then
                                    Dim Message As String

                                    Message = "DatabaeRecordClone error: " & _
                                            "FieldName=" & FieldName
                                    ExceptionMessage(e, Message)
                                End If
                            End Try
                    End Select
                Next

                ' If Update fails, the outer Catch resets NewId to -1.
                .Update()
            End With

            RecordsetClose(Rst)
            Rst = Nothing

            ' Without bit 8, the key is read back only after the row is committed and the
            ' recordset closed.
            If Not ((OptionMask And 8) <> 0) _
            Then NewId = DbLastAutoIncrementValue( _
                dbs, TableName, IdFieldName)
        Catch e As Exception
            NewId = -1
            If Rst IsNot Nothing Then RecordsetClose(Rst)
            ExceptionMessage(e, "")
        End Try
    End Sub
End Module
End Namespace
