Namespace sqrot
''' <summary>
''' Call-site tags for the Where argument of DataStructuresX.RotDancerRecRead, shown in its error
''' message when the row is missing.
''' </summary>
Public Enum FileEnum As Integer
    sqldDancerInRotA = 801
    sqldDancerInRotB = 802
End Enum
End Namespace
