Namespace sqrot
Partial Module HelpDatabaseX

    ''' <summary>
    ''' The help database on the web site, for the auto update and for one item.
    ''' </summary>
    Public Const HELP_DATABASE_URL As String = "https://www.downloads.example/csds2/sqrot_help.mdb"

    ''' <summary>
    ''' UniqueId values of help topics (rows of HelpDb) that the program opens by name. Each must
    ''' have its row in sqrot_help.mdb.
    ''' </summary>
    Public Enum EnumHelpId
        HLP_ROTATION = 4
        HLP_REMOTE_ACCESS_SET_PASSWORD = 2
        HLP_SCANNER = 302
        HLP_REMOTE_ACCESS = 1005
    End Enum

    Public Enum CustomMsgId
        HELP_LAST_SCAN = 301
    End Enum

    Public Enum EnumHelpDataBaseUniqueId
        DANCER_TABLE_ENTRY = 9
    End Enum

End Module
End Namespace
