Namespace sqrot
''' <summary>
''' Linear searches over Values(LowIndex) to Values(HighIndex). A miss returns -1, so callers
''' whose arrays start at 1 may test "&lt;= 0" and callers starting at 0 test "= -1". Indexes past
''' the end of the array are not searched.
''' </summary>
Module ArraySearchX

    Public Function IndexOfValueInInt32Array(ByVal Value As Integer, ByVal Values As Integer(), ByVal LowIndex As Integer, ByVal HighIndex As Integer) As Integer
        Try
            If Values Is Nothing Then Return -1
            For I As Integer = Math.Max(LowIndex, 0) To Math.Min(HighIndex, Values.Length - 1)
                If Values(I) = Value Then Return I
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' OptionMask bit 1 compares without regard to case.
    ''' </summary>
    Public Function IndexOfValueInStringArray(ByVal Value As String, ByVal Values As String(), ByVal LowIndex As Integer, ByVal HighIndex As Integer, ByVal OptionMask As Integer) As Integer
        Try
            If Values Is Nothing Then Return -1
            Dim Comparison As StringComparison = If((OptionMask And 1) <> 0, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
            For I As Integer = Math.Max(LowIndex, 0) To Math.Min(HighIndex, Values.Length - 1)
                If String.Equals(Values(I), Value, Comparison) Then Return I
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return -1
    End Function

End Module

Module ShuffleArray
    Private RandomClass As New Random

    ''' <summary>
    ''' Fisher-Yates shuffle of Values(LowIndex) to Values(HighIndex): step k swaps position
    ''' LowIndex + k with a random position at or after it. NSwaps limits the number of steps; with
    ''' NSwaps at least the element count every order is equally likely. Values are only moved, never
    ''' lost or duplicated.
    ''' </summary>
    Public Sub ShuffleArrayInt32(ByRef Values As Integer(), ByVal LowIndex As Integer, ByVal HighIndex As Integer, ByVal NSwaps As Integer)
        Try
            Dim Temp As Integer
            Dim J As Integer
            For I As Integer = LowIndex To Math.Min(HighIndex - 1, LowIndex + NSwaps - 1)
                J = RandomClass.Next(I, HighIndex + 1)
                Temp = Values(I)
                Values(I) = Values(J)
                Values(J) = Temp
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
