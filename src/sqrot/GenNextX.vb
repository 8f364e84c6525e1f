' Declares state shared across the partial module: one random generator, a progress form
' reference, numeric ID constants, flags and counters, two-dimensional 64-bit tables, and separate
' A and B index arrays for avoid and prefer lists.
Option Explicit On

Imports VB = Microsoft.VisualBasic 'here we are saying that we'll be using the VB namespace from the Microsoft.VisualBasic Namespace
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.DateAndTime
Namespace sqrot
Partial Module GenNextX
    ''' <summary>
    ''' Created once when the module loads, so every draw comes from one sequence instead of a fresh
    ''' seed each time.
    ''' </summary>
    Dim RandomClass As System.Random = New System.Random
    Public IpForm As frmGenerateInProgress

    Public Const GID_VDC = 1
    Public Const GID_DLA = 2
    Public Const GID_CAT = 454
    Public Const GID_CRC = 523
    Public Const GID_SHERI = 1378

    Dim DebugActiveFlag As Boolean
    Dim GotAngelsFlag As Boolean
    Dim GotStudentsFlag As Boolean
    Dim AlwaysInSetOneDancerIndex As Integer

    Dim DesiredSquareN As Integer
    Dim NextTip As Integer
    Dim NSet As Integer

    Dim GenTipStartTime As Integer

    Dim DancerSetValue(,) As Int64
    Dim DancedWithCount(,) As Int64

    Dim NAvoidSameSquare As Integer
    Dim AvoidSameSquareDancerA() As Integer
    Dim AvoidSameSquareDancerB() As Integer
    ''' <summary>
    ''' Set to 10 at load; the prefer list keeps its own separate limit, also 10.
    ''' </summary>
    Dim MaxNAvoidSameSquare As Integer = 10

    Dim NPreferSameSquare As Integer
    Dim PreferSameSquareDancerA() As Integer
    Dim PreferSameSquareDancerB() As Integer
    Dim MaxNPreferSameSquare As Integer = 10

    Private ThisTipRec() As ThisTipRecord

End Module
End Namespace
