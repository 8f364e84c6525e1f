Option Explicit On
Option Strict On
Imports Microsoft.VisualBasic
Namespace sqrot
Module RangeLimitX
    ' This function checks if the DesiredValue is within minimum and maximum value range that
    ' is specified.
    Public Function RangeLimitInt16(ByVal DesiredValue As Short, ByVal MinValue As Short, _
    ByVal MaxValue As Short) As Short
        ' Cases are tested in order. With MinValue 10 and MaxValue 5, an input of 7 gives 10 and
        ' 12 gives 5.
        Select Case DesiredValue

            Case Is < MinValue
                Return MinValue
            Case Is > MaxValue
                Return MaxValue
            Case Else
                Return DesiredValue
        End Select
    End Function
    ' This function checks if the DesiredValue is within minimum and maximum value range that
    ' is specified.
    Public Function RangeLimitInt32(ByVal DesiredValue As Integer, ByVal MinValue As Integer, _
    ByVal MaxValue As Integer) As Integer
        ' Same clamping as RangeLimitInt16. Bounds themselves come back unchanged.
        Select Case DesiredValue

            Case Is < MinValue
                Return MinValue
            Case Is > MaxValue
                Return MaxValue
            Case Else
                Return DesiredValue
        End Select
    End Function
End Module
End Namespace
