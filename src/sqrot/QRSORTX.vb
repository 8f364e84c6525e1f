' Sorts the Single values at indexes 1 to INum into ascending order without moving them, by
' threading a circular doubly linked list through Fptr (next) and Bptr (previous) and running a
' non-recursive quicksort over the links. Index 0 is the list head, so the sorted order is read by
' following Fptr from 0 until it returns to 0. Pending ranges wait on three parallel stacks
' holding first node, last node and node count.
Namespace sqrot
Module QRSORTX
    Public Sub QRSort(ByRef SAR() As Single, _
             ByVal INum As Integer, ByRef Fptr() As Integer, _
             ByRef Bptr() As Integer)
        'NON-RECURSIVE ALTERNATIVE SORT METHOD 

        Try
            Dim Stack1(30), Stack2(30), Stack3(30) As Integer
            Dim REAL(2), BIN(2) As Integer
            Dim N, M, L, U, I, J, SP As Integer
            Dim TEMP As Single
            ' Fptr and Bptr must hold indexes 0 to INum; each node starts linked to its
            ' neighbours, and the two lines after the loop close the ring through head 0.
            For I = 0 To INum
                Fptr(I) = I + 1
                Bptr(I) = I - 1
            Next
            Fptr(INum) = 0
            Bptr(0) = INum
            ' With zero or one value, the starting order is already sorted.
            If INum <= 1 Then Exit Sub
            SP = 1
            Stack1(SP) = 1
            Stack2(SP) = INum
            Stack3(SP) = INum
Loop1:      L = Stack1(SP)
            U = Stack2(SP)
            M = Stack3(SP) \ 2
            SP = SP - 1
            ' Ranges of 42 or more nodes (M above 20) swap the node M steps past L into L's place
            ' and use it as pivot; a 50-node range pivots on its 26th node. Smaller ranges pivot
            ' on their first node.
            If M > 20 Then
                I = L
                For J = 1 To M
                    I = Fptr(I)
                Next
                N = Fptr(I)
                Bptr(N) = L
                J = Fptr(L)
                Bptr(J) = I
                Fptr(I) = J
                Fptr(L) = N
                N = Bptr(I)
                Fptr(N) = L
                J = Bptr(L)
                Fptr(J) = I
                Bptr(I) = J
                Bptr(L) = N
                L = I
            End If
            TEMP = SAR(L)
            I = Fptr(L)
            N = 0
            M = 0
            Dim LOOP2 As Boolean = True
' The flag is set before U can be relinked, so the pass stops after U.
Loop2:      If I = U Then LOOP2 = False
            J = Fptr(I)
            ' Smaller values are unlinked and reinserted just before the pivot, so REAL(1) to
            ' BIN(1) spans them.
            If SAR(I) < TEMP Then
                N = N + 1
                If N = 1 Then REAL(1) = I
                BIN(1) = I
                Fptr(Bptr(I)) = J
                Bptr(J) = Bptr(I)
                Bptr(I) = Bptr(L)
                Fptr(Bptr(L)) = I
                Bptr(L) = I
                Fptr(I) = L
            Else
                ' Equal values move to just after the pivot and are never pushed again; greater
                ' values stay put, forming REAL(2) to BIN(2).
                If SAR(I) = TEMP Then
                    Fptr(Bptr(I)) = J
                    Bptr(J) = Bptr(I)
                    Fptr(I) = Fptr(L)
                    Fptr(L) = I
                    Bptr(I) = L
                    Bptr(Fptr(I)) = I
                Else
                    M = M + 1
                    If M = 1 Then REAL(2) = I
                    BIN(2) = I
                End If
            End If
            I = J
            If LOOP2 Then GoTo Loop2
            ' The larger part is pushed first so the smaller is popped next; N=5, M=3 pushes the
            ' smaller-values part, then the greater part. Parts of one node are already in place.
            If N < M Then GoTo AAEQUAL
            If N <= 1 Then GoTo STACK5
            SP = SP + 1
            Stack1(SP) = REAL(1)
            Stack2(SP) = BIN(1)
            Stack3(SP) = N
AABOVE:     If M <= 1 Then GoTo STACK5
            SP = SP + 1
            Stack1(SP) = REAL(2)
            Stack2(SP) = BIN(2)
            Stack3(SP) = M
            GoTo STACK5
AAEQUAL:    If M <= 1 Then GoTo STACK5
            SP = SP + 1
            Stack1(SP) = REAL(2)
            Stack2(SP) = BIN(2)
            Stack3(SP) = M
            If N <= 1 Then GoTo STACK5
            SP = SP + 1
            Stack1(SP) = REAL(1)
            Stack2(SP) = BIN(1)
            Stack3(SP) = N
STACK5:     If SP >= 1 Then GoTo Loop1
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
