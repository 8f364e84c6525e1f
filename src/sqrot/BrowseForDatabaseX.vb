' Shows the database browse dialog modally, pre-filled with a caption, a history list name and the
' current path, then copies the chosen path and SelectedFlag back through the ByRef parameters.
Option Explicit On

Namespace sqrot
Module BrowseForDatabaseX

    Public Sub BrowseForDatabase(ByRef DatabasePathname As String, ByVal FormCaption As String, ByVal RegHistoryListName As String, ByRef SelectedFlag As Boolean)
        Dim BrowseFormLocal As frmBrowseForDatabase

        ' This is cleared before the Try so that an exception leaves it False. Check it, because
        ' DatabasePathname is copied back whether or not anything was chosen.
        SelectedFlag = False
        Try
            BrowseFormLocal = New frmBrowseForDatabase
            With BrowseFormLocal
                .FormCaption = FormCaption
                .RegHistoryListName = RegHistoryListName
                .DatabasePathname = DatabasePathname
                .ShowDialog()
                SelectedFlag = .SelectedFlag
                DatabasePathname = .DatabasePathname
            End With ' BrowseFormLocal
            BrowseFormLocal.Dispose()
            BrowseFormLocal = Nothing
            NetMisc.DoEvents()

        Catch ex As System.Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
