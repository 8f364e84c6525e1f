' Shared helpers that read, write, toggle, count and delete DataTable cells and rows. They locate
' a row either by its primary-key value or by its position in Rows. Every by-id setter and getter,
' and RowRemoveByUniqueId, gets its row from RowGetByUniqueId. Those that take an OptionMask pass
' it through, so bit 1 of the mask decides whether a missing id pops a message box. Whole-table
' routines walk Rows by index and skip rows in the Deleted state. Apart from RowGetByUniqueId,
' which lets exceptions reach its caller, each routine reports failures through ExceptionMessage,
' and the getters then return a fallback value.
Namespace sqrot
Friend Class clsDataTable

    ''' <summary>
    ''' Writes one cell of the row whose primary key equals UniqueId. When no row matches it returns
    ''' without writing, after RowGetByUniqueId has shown or suppressed its message according to
    ''' OptionMask.
    ''' </summary>
    Public Shared Sub CellPutByUniqueId_String(ByRef DataTable As DataTable, _
                                         ByVal UniqueId As Integer, _
                                         ByVal FieldName As String, _
                                         ByVal NewValue As String, ByVal OptionMask As Int16)
        Dim DataRow As DataRow
        Try

            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                Exit Sub
            End If
            With DataRow
                ' BeginEdit and EndEdit wrap the assignment as one row edit that is committed at
                ' EndEdit. An unknown FieldName or a value the column cannot accept throws and is
                ' reported by the Catch.
                .BeginEdit()
                .Item(FieldName) = NewValue
                .EndEdit()
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Assigns the same text to FieldName in each row of the table that is not Deleted.
    ''' </summary>
    Public Shared Sub AllRowsPut_String(ByRef DataTable As DataTable, _
                                       ByVal FieldName As String, _
                                       ByVal NewValue As String)
        Dim RowIndex As Integer

        Try
            With DataTable
                For RowIndex = 0 To .Rows.Count - 1

                    ' Deleted rows are skipped because touching their Item throws
                    ' DeletedRowInaccessibleException. An exception partway through ends the loop,
                    ' and rows before it keep their new value.
                    If .Rows(RowIndex).RowState = DataRowState.Deleted Then Continue For
                    With .Rows(RowIndex)
                        .BeginEdit()
                        .Item(FieldName) = NewValue
                        .EndEdit()
                    End With

                Next
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Integer counterpart of AllRowsPut_String, with the same skipping of Deleted rows and the
    ''' same partial result on error.
    ''' </summary>
    Public Shared Sub AllRowsPut_Integer(ByRef DataTable As DataTable, _
                                      ByVal FieldName As String, _
                                      ByVal NewValue As Integer)
        Dim RowIndex As Integer

        Try
            With DataTable
                For RowIndex = 0 To .Rows.Count - 1

                    If .Rows(RowIndex).RowState = DataRowState.Deleted Then Continue For
                    With .Rows(RowIndex)
                        .BeginEdit()
                        .Item(FieldName) = NewValue
                        .EndEdit()
                    End With

                Next
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Boolean counterpart of AllRowsPut_String, for example to set a check column to one state in
    ''' every live row.
    ''' </summary>
    Public Shared Sub AllRowsPut_Boolean(ByRef DataTable As DataTable, _
                                         ByVal FieldName As String, _
                                         ByVal NewValue As Boolean)
        Dim RowIndex As Integer

        Try
            With DataTable
                For RowIndex = 0 To .Rows.Count - 1

                    If .Rows(RowIndex).RowState = DataRowState.Deleted Then Continue For
                    With .Rows(RowIndex)
                        .BeginEdit()
                        .Item(FieldName) = NewValue
                        .EndEdit()
                    End With

                Next
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Exchanges two values in one column across the table. With Value1 "A" and Value2 "B", a row
    ''' holding "A" becomes "B", a row holding "B" becomes "A", and a row holding "C" is left alone.
    ''' Each row is tested once, so a value just written is never swapped back.
    ''' </summary>
    Public Shared Sub AllRowsSwap_String(ByRef DataTable As DataTable, _
                                         ByVal FieldName As String, _
                                         ByVal Value1 As String, ByVal Value2 As String)
        Dim RowIndex As Integer

        Try
            With DataTable
                For RowIndex = 0 To .Rows.Count - 1

                    If .Rows(RowIndex).RowState = DataRowState.Deleted Then Continue For
                    With .Rows(RowIndex)
                        ' The cell is compared as text, so non-string columns match on their
                        ' ToString form. If Value1 equals Value2, the first Case wins and the row
                        ' is rewritten with the same value.
                        Select Case .Item(FieldName).ToString
                            Case Value1
                                .BeginEdit()
                                .Item(FieldName) = Value2
                                .EndEdit()

                            Case Value2
                                .BeginEdit()
                                .Item(FieldName) = Value1
                                .EndEdit()

                        End Select
                    End With

                Next
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Inverts the Boolean stored in FieldName for each row that is not Deleted; True becomes False
    ''' and False becomes True.
    ''' </summary>
    Public Shared Sub AllRowsSwap_Boolean(ByRef DataTable As DataTable, _
                                     ByVal FieldName As String)
        Dim RowIndex As Integer

        Try
            With DataTable
                For RowIndex = 0 To .Rows.Count - 1

                    If .Rows(RowIndex).RowState = DataRowState.Deleted Then Continue For
                    With .Rows(RowIndex)
                        .BeginEdit()
                        ' Convert.ToBoolean throws on a DBNull cell, which ends the loop with the
                        ' rows before it already flipped.
                        .Item(FieldName) = _
                          Not Convert.ToBoolean(.Item(FieldName))
                        .EndEdit()
                    End With

                Next
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup-then-write pattern as CellPutByUniqueId_String, for an Integer value.
    ''' </summary>
    Public Shared Sub CellPutByUniqueId_Integer(ByRef DataTable As DataTable, _
                                            ByVal UniqueId As Integer, _
                                            ByVal FieldName As String, _
                                            ByVal NewValue As Integer, ByVal OptionMask As Int16)
        Dim DataRow As DataRow

        Try
            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                Exit Sub
            End If
            With DataRow
                .BeginEdit()
                .Item(FieldName) = NewValue
                .EndEdit()
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the cell to DBNull rather than to a type default. If the column does not allow nulls,
    ''' the write throws and is reported.
    ''' </summary>
    Public Shared Sub CellPutByUniqueId_DbNull(ByRef DataTable As DataTable, _
                                        ByVal UniqueId As Integer, _
                                        ByVal FieldName As String, ByVal OptionMask As Int16)
        Dim DataRow As DataRow

        Try
            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                Exit Sub
            End If
            With DataRow
                .BeginEdit()
                .Item(FieldName) = System.DBNull.Value
                .EndEdit()
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup-then-write pattern as CellPutByUniqueId_String, for an Int64 value.
    ''' </summary>
    Public Shared Sub CellPutByUniqueId_Int64(ByRef DataTable As DataTable, _
                                           ByVal UniqueId As Integer, _
                                           ByVal FieldName As String, _
                                           ByVal NewValue As Int64, ByVal OptionMask As Int16)
        Dim DataRow As DataRow

        Try

            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                Exit Sub
            End If
            With DataRow
                .BeginEdit()
                .Item(FieldName) = NewValue
                .EndEdit()
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup-then-write pattern as CellPutByUniqueId_String, for a Single value.
    ''' </summary>
    Public Shared Sub CellPutByUniqueId_Single(ByRef DataTable As DataTable, _
                                               ByVal UniqueId As Integer, _
                                           ByVal FieldName As String, _
                                           ByVal NewValue As Single, ByVal OptionMask As Int16)
        Dim DataRow As DataRow

        Try

            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                Exit Sub
            End If

            With DataRow
                .BeginEdit()
                .Item(FieldName) = NewValue
                .EndEdit()
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup-then-write pattern as CellPutByUniqueId_String, for a Double value.
    ''' </summary>
    Public Shared Sub CellPutByUniqueId_Double(ByRef DataTable As DataTable, _
                                               ByVal UniqueId As Integer, _
                                           ByVal FieldName As String, _
                                           ByVal NewValue As Double, ByVal OptionMask As Int16)
        Dim DataRow As DataRow

        Try

            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                Exit Sub
            End If

            With DataRow
                .BeginEdit()
                .Item(FieldName) = NewValue
                .EndEdit()
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup-then-write pattern as CellPutByUniqueId_String, for a Boolean value.
    ''' </summary>
    Public Shared Sub CellPutByUniqueId_Boolean(ByRef DataTable As DataTable, _
                                            ByVal UniqueId As Integer, _
                                            ByVal FieldName As String, _
                                            ByVal NewValue As Boolean, ByVal OptionMask As Int16)
        Dim DataRow As DataRow

        Try
            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                Exit Sub
            End If
            With DataRow
                .BeginEdit()
                .Item(FieldName) = NewValue
                .EndEdit()
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup-then-write pattern as CellPutByUniqueId_String, for a Date value.
    ''' </summary>
    Public Shared Sub CellPutByUniqueId_Date(ByRef DataTable As DataTable, _
                                         ByVal UniqueId As Integer, _
                                         ByVal FieldName As String, _
                                         ByVal NewValue As Date, ByVal OptionMask As Int16)
        Dim DataRow As DataRow

        Try
            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                Exit Sub
            End If
            With DataRow
                .BeginEdit()
                .Item(FieldName) = NewValue
                .EndEdit()
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the row whose primary key is UniqueId. The mask passed is 0, so a missing id always
    ''' shows the not-found message box before the method returns.
    ''' </summary>
    Public Shared Sub RowRemoveByUniqueId(ByRef DataTable As DataTable, _
                                   ByVal UniqueId As Integer)
        Dim DataRow As DataRow
        Try

            DataRow = RowGetByUniqueId(DataTable, UniqueId, 0)
            If DataRow Is Nothing Then
                Exit Sub
            End If
            ' Delete marks an existing row as Deleted until changes are accepted, but a row still
            ' in the Added state is removed from the table at once.
            DataRow.Delete()

        Catch ex As System.Exception
            Dim Detail As String = _
               "UniqueId = " & UniqueId
            Call ExceptionMessage(ex, Detail)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes only the first non-Deleted row whose FieldName text, passed through ValInt32, equals
    ''' Value. Later matching rows stay in the table.
    ''' </summary>
    Public Shared Sub RowRemoveByFieldAndValueInteger(ByRef DataTable As DataTable, _
                                      ByVal FieldName As String, _
                                      ByVal Value As Integer)
        Dim RowIndex As Integer
        Dim TestVal As Integer

        Try
            With DataTable
                For RowIndex = 0 To .Rows.Count - 1
                    If .Rows(RowIndex).RowState = DataRowState.Deleted Then Continue For
                    TestVal = ValInt32(.Rows(RowIndex).Item(FieldName).ToString)
                    If TestVal = Value Then
                        ' Leaving the loop right after Delete also keeps the index walk valid,
                        ' because deleting an Added row removes it from Rows and shifts the rows
                        ' after it.
                        .Rows(RowIndex).Delete()
                        Exit For
                    End If
                Next
            End With

        Catch ex As System.Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the cell as Integer, or -1 when the row is missing, the cell is DBNull or the read
    ''' throws. A stored -1 looks the same to the caller.
    ''' </summary>
    Public Shared Function CellGetByUniqueId_Integer(ByRef DataTable As DataTable, _
                                      ByVal UniqueId As Integer, _
                                      ByVal FieldName As String, ByVal OptionMask As Int16) As Integer
        Dim DataRow As DataRow

        Try
            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                ' GoTo leaves the Try and jumps to the shared fallback return below.
                GoTo OnError
            End If
            ' A DBNull cell skips the Return and falls through past End Try to OnError, giving the
            ' fallback.
            If Not IsDBNull(DataRow.Item(FieldName)) Then
                Return Convert.ToInt32(DataRow.Item(FieldName))
            End If
        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

OnError:
        Return -1
    End Function

    ''' <summary>
    ''' Single version of CellGetByUniqueId_Integer, with the same -1 fallback for a missing row,
    ''' DBNull or an error.
    ''' </summary>
    Public Shared Function CellGetByUniqueId_Single(ByRef DataTable As DataTable, _
                                        ByVal UniqueId As Integer, _
                                        ByVal FieldName As String, ByVal OptionMask As Int16) As Single
        Dim DataRow As DataRow

        Try
            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                GoTo OnError
            End If
            If Not IsDBNull(DataRow.Item(FieldName)) Then
                Return Convert.ToSingle(DataRow.Item(FieldName))
            End If
        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

OnError:
        Return -1
    End Function

    ''' <summary>
    ''' String version. A missing row, DBNull and an error all yield String.Empty, so a stored empty
    ''' string cannot be told apart from them.
    ''' </summary>
    Public Shared Function CellGetByUniqueId_String(ByRef DataTable As DataTable, _
                                        ByVal UniqueId As Integer, _
                                        ByVal FieldName As String, _
                                        ByVal OptionMask As Int16) As String
        Dim DataRow As DataRow

        Try
            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                GoTo OnError
            End If
            If Not IsDBNull(DataRow.Item(FieldName)) Then
                Return DataRow.Item(FieldName).ToString
            End If
        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

OnError:
        Return String.Empty
    End Function

    ''' <summary>
    ''' Boolean version. The fallback is False, the same result a stored False gives.
    ''' </summary>
    Public Shared Function CellGetByUniqueId_Boolean(ByRef DataTable As DataTable, _
                                    ByVal UniqueId As Integer, _
                                    ByVal FieldName As String, ByVal OptionMask As Int16) As Boolean
        Dim DataRow As DataRow

        Try
            DataRow = RowGetByUniqueId(DataTable, UniqueId, OptionMask)
            If DataRow Is Nothing Then
                GoTo OnError
            End If
            If Not IsDBNull(DataRow.Item(FieldName)) Then
                Return Convert.ToBoolean(DataRow.Item(FieldName))
            End If
        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

OnError:
        Return False
    End Function

    ''' <summary>
    ''' Reads by position in Rows rather than by key. An out-of-range RowIndex, or a Deleted row at
    ''' that index, throws and is reported, and String.Empty is then returned.
    ''' </summary>
    Public Shared Function CellGetByRowIndex_String(ByRef DataTable As DataTable, _
                                     ByVal RowIndex As Integer, _
                                     ByVal FieldName As String) As String

        Dim DataRow As DataRow

        Try
            DataRow = DataTable.Rows(RowIndex)
            If Not IsDBNull(DataRow.Item(FieldName)) Then
                Return DataRow.Item(FieldName).ToString
            End If
        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns Nothing, which for Date is DateTime.MinValue, when the cell is DBNull or the read
    ''' fails.
    ''' </summary>
    Public Shared Function CellGetByRowIndex_Date(ByRef DataTable As DataTable, _
                                    ByVal RowIndex As Integer, _
                                    ByVal FieldName As String) As Date

        Dim DataRow As DataRow

        Try
            DataRow = DataTable.Rows(RowIndex)
            If Not IsDBNull(DataRow.Item(FieldName)) Then
                Return Convert.ToDateTime(DataRow.Item(FieldName))
            End If
        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Positional Integer read with the same -1 fallback as CellGetByUniqueId_Integer.
    ''' </summary>
    Public Shared Function CellGetByRowIndex_Integer(ByRef DataTable As DataTable, _
                                    ByVal RowIndex As Integer, _
                                    ByVal FieldName As String) As Integer
        Dim DataRow As DataRow

        Try
            DataRow = DataTable.Rows(RowIndex)
            If Not IsDBNull(DataRow.Item(FieldName)) Then

                Return Convert.ToInt32(DataRow.Item(FieldName))
            End If
        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

        Return -1
    End Function

    ''' <summary>
    ''' Calls Rows.Find itself instead of RowGetByUniqueId, so a missing id returns False without
    ''' any message box. A table without a primary key makes Find throw, which is reported and also
    ''' gives False.
    ''' </summary>
    Public Shared Function HasUniqueId(ByRef DataTable As DataTable, ByVal UniqueId As Integer) As Boolean
        Dim DataRow As DataRow

        Try
            DataRow = DataTable.Rows.Find(UniqueId)
            If Not DataRow Is Nothing Then
                Return True
            End If

        Catch ex As System.Exception
            Call ExceptionMessage(ex, "")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Counts non-Deleted rows whose FieldName converts to True; rows holding True, False, True
    ''' give 2. A DBNull cell makes Convert.ToBoolean throw, and the count reached so far is
    ''' returned.
    ''' </summary>
    Public Shared Function AllRowsCountChecked(ByRef DataTable As DataTable, ByVal FieldName As String) As Integer
        Dim RowIndex As Integer
        Dim Result As Integer = 0

        Try
            With DataTable
                For RowIndex = 0 To .Rows.Count - 1

                    If .Rows(RowIndex).RowState = DataRowState.Deleted Then Continue For
                    If Convert.ToBoolean(.Rows(RowIndex).Item(FieldName)) = True Then
                        Result = Result + 1
                    End If
                Next
            End With

        Catch ex As System.Exception
            Dim Detail As String = _
               "FieldName = " & FieldName
            Call ExceptionMessage(ex, Detail)
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Central lookup by primary key for the by-id routines. Rows.Find needs the table's PrimaryKey
    ''' set and otherwise throws MissingPrimaryKeyException. With no Try here, that exception goes
    ''' to the caller's Catch.
    ''' </summary>
    Public Shared Function RowGetByUniqueId(ByRef DataTable As DataTable, _
                                             ByVal UniqueId As Integer, _
                                             ByVal OptionMask As Short) As DataRow

        Dim DataRow As DataRow

        DataRow = DataTable.Rows.Find(UniqueId)

        If DataRow Is Nothing Then
            ' Bit 1 of OptionMask set suppresses the message, so mask 1 stays silent while mask 0
            ' or 2 shows the box. Either way Nothing is returned for a miss.
            If (OptionMask And 1) = 0 Then
                MsgBox("Unique ID " & UniqueId & " not found in DataTable")
            End If
        End If

        Return DataRow
    End Function

End Class
End Namespace
