Imports System.IO

Namespace sqrot
Module PreviousVersionRout

    ''' <summary>
    ''' Lists the earlier programs kept in the program folder ("&lt;assembly&gt; &lt;version&gt;.exe",
    ''' left there by UpdateProgram.UpdateExe) in frmPreviousVersionSelect and starts the one chosen.
    ''' </summary>
    Public Sub PreviousVersionRun(ByVal Owner As Form)
        Try
            Dim ExeFolder As String = AppExeFolder()
            Dim Files() As String = Directory.GetFiles(ExeFolder, GetAssemblyName() & " *.exe")
            If Files.Length = 0 Then
                MyMsgBox2OwnerNoReturn(Owner, "No previous version of SQROT is kept in" & vbCrLf & ExeFolder, MsgBoxStyle.Information, "Run Previous Version")
                Exit Sub
            End If

            ' frmPreviousVersionSelect reads the names from index 1.
            Dim Versions(Files.Length) As String
            For I As Integer = 1 To Files.Length
                Versions(I) = Path.GetFileName(Files(I - 1))
            Next
            Dim SelectedItem As String
            Using Frm As New frmPreviousVersionSelect
                Frm.Init(ExeFolder, Versions, Files.Length)
                Frm.ShowDialog(Owner)
                SelectedItem = Frm.SelectedItem
            End Using
            If SelectedItem.Length > 0 Then ShellRoutX.ShellProgram(FolderAndFilename(ExeFolder, SelectedItem), "", 0)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
