' Lists a database's table names and a table's field names as arrays whose slot 0 is left unset,
' with entries from index 1, which is why SqlForBackupDatabase starts at 1. System tables, and on
' request autoincrement fields, are filtered out before the arrays are trimmed and, by default,
' sorted.
Namespace sqrot
Module DatabaseRout7
    Public Function DatabaseGetTableList(ByRef dbs As DAO.Database) As String()

        ' On an exception the array is returned as it stood, possibly at full length with unset
        ' slots.
        Dim TableNames(0) As String
        Try
            Dim sTable As String
            Dim UpperTableName As Integer
            Dim Index As Integer

            UpperTableName = 0
            With dbs
                ReDim TableNames(.TableDefs.Count)
                For Index = 0 To .TableDefs.Count - 1
                    sTable = .TableDefs(Index).Name
                    ' InStr with CompareMethod.Text returns 1 only when the name starts with MSys
                    ' in any letter case, so MSysObjects is skipped.
                    If InStr(1, sTable, "MSys", CompareMethod.Text) <> 1 Then
                        UpperTableName += 1
                        TableNames(UpperTableName) = sTable
                    End If
                Next
            End With
            ReDim Preserve TableNames(UpperTableName)
            ' Array.Sort orders Nothing before any string, so the unset slot stays at index 0;
            ' Orders and Customers give {Nothing, Customers, Orders}.
            Array.Sort(TableNames)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        Return TableNames
    End Function

    Public Function DatabaseGetFieldList(ByRef dbs As DAO.Database, _
                                         ByVal TableName As String, _
                                         ByVal OptionMask As Short) As String()
        Dim FieldNames(0) As String
        Try
            Dim bUseThisField As Boolean
            Dim bSuppressAutoincrementField As Boolean
            ' Bit 1 drops autoincrement fields; bit 2 keeps definition order instead of sorting.
            bSuppressAutoincrementField = Not ((OptionMask And 1) = 0)
            Dim UpperFieldName As Integer
            UpperFieldName = 0

            Dim Index As Integer
            With dbs.TableDefs(TableName)
                ReDim FieldNames(.Fields.Count)
                For Index = 0 To .Fields.Count - 1
                    bUseThisField = True
                    If bSuppressAutoincrementField Then
                        If DatabaseRout2X.FieldIsAutoIncrement(.Fields(Index)) Then
                            bUseThisField = False
                        End If
                    End If
                    If bUseThisField Then
                        UpperFieldName += 1
                        FieldNames(UpperFieldName) = _
                            DatabaseRout2X.DbFieldToFieldName(.Fields(Index), _
                             "DatabaseGetFieldList - " & TableName & " field " & Index)
                    End If
                Next
            End With

            ReDim Preserve FieldNames(UpperFieldName)
            If (OptionMask And 2) = 0 Then
                Array.Sort(FieldNames)
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        Return FieldNames
    End Function

End Module
End Namespace
