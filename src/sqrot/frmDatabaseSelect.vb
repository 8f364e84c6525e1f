Imports System.IO

Namespace sqrot
''' <summary>
''' Lists the rotation databases (*.mdb) in DatabaseFolder by name, without ".mdb", with the open
''' one selected. OK gives SelectedFlag True and SelectedItem the chosen name; Cancel leaves
''' SelectedFlag False.
''' </summary>
Friend Class frmDatabaseSelect

    ''' <summary>
    ''' Me_Load also resets SelectedFlag, so a form shown again starts as not selected.
    ''' </summary>
    Public SelectedFlag As Boolean = False
    Public SelectedItem As String = String.Empty

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SelectedFlag = False
            Me.Text = "SQROT - Open Database"
            FormSetIcon(Me, 70)
            lblFolder.Text = DatabaseFolder

            ' The list box is sorted.
            For Each Pathname As String In Directory.GetFiles(DatabaseFolder, "*.mdb")
                ' Only the bare name is listed, without folder or extension, which is also what
                ' SelectedItem returns.
                lstDatabase.Items.Add(Path.GetFileNameWithoutExtension(Pathname))
            Next
            ' FindStringExact gives -1 when the open database is not in this folder. Nothing is
            ' then selected and OK starts disabled.
            lstDatabase.SelectedIndex = lstDatabase.FindStringExact(FilenameLessExtensionFromPathname(RotationDatabaseFilename))
            cmdOK.Enabled = (lstDatabase.SelectedIndex >= 0)

            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeOk()
        ' A double-click on the list with nothing selected reaches this method too, and it does
        ' nothing then.
        If lstDatabase.SelectedIndex < 0 Then Exit Sub
        SelectedItem = lstDatabase.SelectedItem.ToString()
        SelectedFlag = True
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        MeOk()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub lstDatabase_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDatabase.DoubleClick
        MeOk()
    End Sub

    Private Sub lstDatabase_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDatabase.SelectedIndexChanged
        ' Keeps OK enabled only while a name is selected.
        cmdOK.Enabled = (lstDatabase.SelectedIndex >= 0)
    End Sub

End Class
End Namespace
