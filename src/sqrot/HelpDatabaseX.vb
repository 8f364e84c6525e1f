' Holds the names shared by the help database code: the table and column names, the numeric codes
' for the kinds of content stored, a version number and a module-level help database instance.
' RegUpgradedDate builds one key per file from a fixed prefix and the file's name.
Namespace sqrot
Public Module HelpDatabaseX
    Public Const HELP_DATABASE_VERSION As Integer = 4
    Public Const TABLE_HELP_DATA As String = "HelpDb"
    Public Const HELP_DATABASE_UNIQUE_ID As String = "UniqueId"
    Public Const HELP_DATABASE_TITLE As String = "Title"
    Public Const HELP_DATABASE_DATABLOB As String = "DataBlob"
    Public Const HELP_DATABASE_DATATYPE As String = "DataType"
    Public Const HELP_DATABASE_MOD_DATE_TIME As String = "ModDateTime"
    Public Const HELP_DATABASE_IMAGE_WIDTH As String = "ImageWidth"
    Public Const HELP_DATABASE_IMAGE_HEIGHT As String = "ImageHeight"
    Public Const HELP_DATABASE_DONE_FLAG As String = "DoneFlag"
    Public Const HELP_DATABASE_PROGRAM_ID As String = "ProgramId"
    ''' <summary>
    ''' The existing comment says this column is set to 1 after any change.
    ''' </summary>
    Public Const HELP_DATABASE_PC_DIRTY_FLAG As String = "DirtyFlag"     'Set to 1 when any changes are made

    ''' <summary>
    ''' These are the values stored in the DataType column, numbered 1 to 6.
    ''' </summary>
    Public Const HELP_DATATYPE_HTML As Integer = 1
    Public Const HELP_DATATYPE_JPG As Integer = 2
    Public Const HELP_DATATYPE_GIF As Integer = 3
    Public Const HELP_DATATYPE_PNG As Integer = 4
    Public Const HELP_DATATYPE_BMP As Integer = 5
    Public Const HELP_DATATYPE_ICO As Integer = 6


    Friend HelpDatabase As clsHelpDatabase
    Friend HelpDbPassword As String = "HELP_DB_PASSWORD_PLACEHOLDER"

    Public Const REG_UPGRADED_DATE As String = "UpgradedDate_"
    ''' <summary>
    ''' The key is the prefix followed by the upper-cased result of RemoveFileExtension, so two file
    ''' names that differ only in letter case give the same key.
    ''' </summary>
    Public Function RegUpgradedDate(ByVal Filename As String) As String
        Return REG_UPGRADED_DATE & sqrot.FileRoutX.RemoveFileExtension(Filename).ToUpper
    End Function

End Module
End Namespace
