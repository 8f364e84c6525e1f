' Sums the character codes of a string and returns the second 16-bit word that SingleWord produces
' from that sum.
Namespace sqrot
    Module ChecksumRoutX

        Public Function Checksum2FromString(ByVal PassedStr As String) As Short
            ' Checksum of string returned as a 16-bit integer.

            Dim W1 As Short, W2 As Short
            Dim A As Integer, JC As Integer
            Try
                A = 0
                ' A Nothing PassedStr throws here, and the catch then leaves W2 at 0.
                For JC = 1 To PassedStr.Length
                    A = A + Asc(Mid(PassedStr, JC, 1))
                Next JC
                SingleWord(A, W1, W2)
            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
            Return W2

        End Function
    End Module
End Namespace
