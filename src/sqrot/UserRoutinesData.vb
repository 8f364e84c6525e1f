' Holds shared constants: the file name of the user info database and fixed Short user ID codes,
' all distinct values.
Namespace sqrot
Module UserRoutinesData

    'for user-sepecific info (userID, demoID, etc.)
    Public Const USER_INFO_MDB_FILENAME As String = "userinfo.mdb"


    Public Const USERID_CSDS As Short = -28087
    Public Const USERID_CHOREO As Short = -28014
    Public Const USERID_DEMO As Short = -22738
    Public Const USERID_CZECH_SCHOOL As Short = -22739
    Public Const USERID_NORCAL_SCHOOL As Short = -22784
    Public Const USERID_VDC As Short = -21846
    Public Const USERID_DLA As Short = 79
    Public Const USERID_NONE_OF_THE_ABOVE As Short = -23926
    ''' <summary>
    ''' Minus one differs from every other ID code here.
    ''' </summary>
    Public Const USERID_ALL As Short = -1

End Module
End Namespace
