Imports System.IO
Imports DAO

Namespace sqrot
''' <summary>
''' Compact and repair of a closed .mdb file through DAO: a compacted copy is written beside the
''' file and then takes its place.
''' </summary>
Module DatabaseCompactX

    ''' <summary>
    ''' The caller closes the database first. OptionMask bits: 1 compacts without asking, 2 shows no
    ''' message when done.
    ''' </summary>
    Public Sub DatabaseCompactAndRepair(ByVal Owner As Form, ByVal DatabasePathname As String, ByVal OptionMask As Integer)
        Const CAPTION As String = "Compact and Repair"
        Dim TempPathname As String = DatabasePathname & ".compact"
        Try
            If FileNotFound(CAPTION, DatabasePathname, "Database", 0) Then Exit Sub
            If (OptionMask And 1) = 0 Then
                If MyMsgBox2Owner(Owner, DatabasePathname & vbCrLf & vbCrLf & "Compact and repair this database?",
                                  MsgBoxStyle.YesNo Or MsgBoxStyle.Question, CAPTION, MMB2.DATABASE) <> MsgBoxResult.Yes Then Exit Sub
            End If

            Dim SizeBefore As Long = New FileInfo(DatabasePathname).Length
            MousePush(Owner)
            Try
                ' The original stays as it was until the compacted copy is complete.
                FileDelete(TempPathname, 0)
                Dim DBEng As New DBEngine
                DBEng.CompactDatabase(DatabasePathname, TempPathname)
                File.Copy(TempPathname, DatabasePathname, True)
                File.Delete(TempPathname)
            Finally
                MousePop(Owner)
            End Try

            If (OptionMask And 2) = 0 Then
                MyMsgBox2OwnerNoReturn(Owner, DatabasePathname & vbCrLf & vbCrLf & "Database compacted and repaired." & vbCrLf &
                                       "Size before: " & Format(SizeBefore, "#,0") & " bytes, after: " & Format(New FileInfo(DatabasePathname).Length, "#,0") & " bytes",
                                       MsgBoxStyle.Information, CAPTION, MMB2.DATABASE)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "Database = '" & DatabasePathname & "'")
        End Try
    End Sub

End Module
End Namespace
