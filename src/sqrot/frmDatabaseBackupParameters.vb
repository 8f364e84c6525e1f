Namespace sqrot
''' <summary>
''' Options of the SQL backup text (DatabaseRout6.SqlForBackup*). Set
''' VersionTableCheckBoxVisibleFlag False to hide the VersionTable choice; after closing,
''' SuccessFlag tells whether OK was pressed and OptionMask holds bit 1 for blank lines, 2 for
''' MySQL table descriptions and 4 for leaving out VersionTable. The last choice is remembered.
''' </summary>
Partial Friend Class frmDatabaseBackupParameters

    Const REG_OPTION_MASK As String = "DatabaseBackupOptionMask"

    Public VersionTableCheckBoxVisibleFlag As Boolean = True
    Public SuccessFlag As Boolean = False
    Public OptionMask As Short = 0

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SuccessFlag = False
            OptionMask = RegistryX.RegistryReadInt16(REG_OPTION_MASK, 0)
            chkBlankLines.Checked = ((OptionMask And 1) <> 0)
            chkMySql.Checked = ((OptionMask And 2) <> 0)
            chkSkipVersionTable.Checked = ((OptionMask And 4) <> 0)
            chkSkipVersionTable.Visible = VersionTableCheckBoxVisibleFlag
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        OptionMask = 0
        If chkBlankLines.Checked Then OptionMask = OptionMask Or 1S
        If chkMySql.Checked Then OptionMask = OptionMask Or 2S
        ' A hidden box adds nothing, so a single table's backup always includes it.
        If VersionTableCheckBoxVisibleFlag AndAlso chkSkipVersionTable.Checked Then OptionMask = OptionMask Or 4S
        RegistryX.RegistryWriteInt16(REG_OPTION_MASK, OptionMask)
        SuccessFlag = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
End Namespace
