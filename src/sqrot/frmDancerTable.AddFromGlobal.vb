Namespace sqrot
Partial Friend Class frmDancerTable

    ''' <summary>
    ''' Lets the user pick dancers of the Global Database and adds them to the Dancer Table.
    ''' </summary>
    Private Sub MeGlobalDatabaseAddFrom()
        Try
            ' Tab-separated "GlobalId:First:Last:..." entries; empty when cancelled.
            Dim Selected As String = SqrotBarcode.BarGlobalDatabaseSelected()
            If Selected.Length <= 0 Then Exit Sub
            Dim Items() As String = Split(Selected, vbTab)
            Dim GlobalIds(Items.Length) As Integer
            For I As Integer = 1 To Items.Length
                GlobalIds(I) = ValInt32(Items(I - 1))
            Next I
            MeAddFromGlobal(GlobalIds, Items.Length)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the global dancers GlobalIds(1..NIds) to the Dancer Table, reloads the grid on the last
    ''' one and tells what was done.
    ''' </summary>
    Private Sub MeAddFromGlobal(ByVal GlobalIds() As Integer, ByVal NIds As Integer)
        Dim NErr, NWarn, NInfo As Integer
        Try
            ' Requery picks up dancers added since the recordset was opened (BarcodeGlobalScanned).
            MainRecordSet.Requery()
            GlobalDatabaseX.GlobalAddSelectedToDancerTable(MainRecordSet, GlobalIds, NIds, NErr, NWarn, NInfo)
            GlobalIdListUpdate()
            LoadData(GlobalIdToDancerId(GlobalIds(NIds)))

            Dim Msg As String = PluralX.Plural(NInfo, "dancer", 513) & "added"
            If NWarn > 0 Then Msg &= vbCrLf & PluralX.Plural(NWarn, "dancer", 513) & "already in the Dancer Table"
            If NErr > 0 Then Msg &= vbCrLf & PluralX.Plural(NErr, "Global ID", 513) & "not in the Global Database"
            Notification(Me, "Add from Global Database", Msg, 12, 10, 0)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Class
End Namespace
