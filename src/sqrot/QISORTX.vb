Option Explicit On
Option Strict On
Namespace sqrot
Module QISORTX
    ''' <summary>
    ''' Sorts by relinking only; SAR is never written and SAR(0) is never compared. Fptr and Bptr
    ''' need at least INum+1 entries. Slot 0 is the list head, so afterwards following Fptr from 0
    ''' visits SAR(1) to SAR(INum) in ascending order and then returns to 0.
    ''' </summary>
    Public Sub QISort(ByRef SAR() As Short, ByVal INum As Integer, ByRef Fptr() As Integer, ByRef Bptr() As Integer)

        '**** Sort an array of INum elements in ascending order by the
        '**** fast Quicksort method and a stack for look-ahead-storage.
        '**** The array that is to be sorted is SAR.  The components that
        '**** are sorted into ascending order are SAR(1) thru SAR(INum).
        Dim Stack2From(2) As Integer
        Dim Stack2To(2) As Integer
        Dim Temp As Integer
        Dim Ltemp As Integer
        Dim PNum, LNum, Rnum, FIndex, SIndex As Integer
        Dim SortFinished As Boolean
        Dim TestElement, TempElement As Short
        Dim PLeft As Integer
        Dim PRight As Integer
        Dim StackFrom() As Integer
        Dim StackTo() As Integer
        Dim SLen() As Integer
        Dim StacksUsed As Integer
        Dim ArrayIndex As Integer

        Try
            ' StacksUsed counts from 1, so entry 0 is never used and at most 30 segments can wait
            ' at once. One more push raises an exception, which the Catch reports.
            ReDim StackFrom(30)
            ReDim StackTo(30)
            ReDim SLen(30)

            '**** Initialize the bidirectional index values. ****

            For ArrayIndex = 0 To INum
                Fptr(ArrayIndex) = ArrayIndex + 1
                Bptr(ArrayIndex) = ArrayIndex - 1
            Next
            ' Closes the ring through slot 0. For INum 3 the forward links are 0→1→2→3→0, and Bptr
            ' holds the reverse.
            Fptr(INum) = 0
            Bptr(0) = INum

            '**** Terminate sorting process if there is a scalar
            '**** element or no array. ****

            If (INum <= 1) Then
                ' With 0 or 1 element the identity ring already is the sorted order.
                Return

            End If

            '**** The first element of the stack is given.  It
            '**** consists of the entire array to be sorted. ****
            '**** The StacksUsed Pointer is at the next stack element. ****

            StacksUsed = 1

            ' Each entry holds the first and last node of a segment in list order, not array
            ' positions, plus its element count.
            StackFrom(StacksUsed) = 1
            StackTo(StacksUsed) = INum
            SLen(StacksUsed) = INum

            '*** Fast sorting loop that uses the stack ****
            '**** as the look-ahead list.  It is executed
            '**** until the stack is empty. ****

            While (StacksUsed >= 1)

                LNum = StackFrom(StacksUsed)
                Rnum = StackTo(StacksUsed)

                ' Half the segment length. It decides the pivot: segments of 42 or more elements
                ' (PNum above 20) use their middle node, shorter ones their first node. A segment
                ' of 50 gives 25 hops.
                PNum = SLen(StacksUsed) \ 2

                StacksUsed = StacksUsed - 1

                '**** The longest stack element is broken into a midsized
                '**** element and one which is, at most, only one element
                '**** shorter.  The shorter element goes into the next
                '**** stack element entry. ****

                If (PNum > 20) Then

                    '**** Start at the length of the longest stack element
                    '**** and make fast jumps in the pointers to the mid-
                    '**** point of the entry.  This avoids the need for
                    '**** counting each step when a doubly-linked
                    '**** list is used.
                    SIndex = LNum

                    For ArrayIndex = 1 To PNum
                        SIndex = Fptr(SIndex)
                    Next ArrayIndex
                    ' The relinking below swaps the first and middle nodes. It does not handle
                    ' neighbours, which holds here because the two nodes are at least 21 links
                    ' apart.
                    Temp = Fptr(SIndex)

                    '**** The following lines are the removal of an
                    '**** record from a linked list and will be
                    '**** used to break the link, update the
                    '**** bidirectional pointers, and move the
                    '**** midpoint break to the end of the array.

                    Bptr(Temp) = LNum
                    Ltemp = Fptr(LNum)
                    Bptr(Ltemp) = SIndex
                    Fptr(SIndex) = Ltemp
                    Fptr(LNum) = Temp
                    Temp = Bptr(SIndex)
                    Fptr(Temp) = LNum
                    Ltemp = Bptr(LNum)
                    Fptr(Ltemp) = SIndex
                    Bptr(SIndex) = Ltemp
                    Bptr(LNum) = Temp

                    ' The former middle node now leads the segment and is the pivot. Rnum is
                    ' unchanged, because the middle is never the last node.
                    LNum = SIndex

                End If

                '**** Set up the sort loop over the longest list. ****

                TestElement = SAR(LNum)
                ' The scan runs from the node after the pivot through Rnum inclusive. Each node's
                ' successor is saved in Ltemp first, because the node itself may be relinked
                ' elsewhere.
                FIndex = Fptr(LNum)
                PLeft = 0
                PRight = 0
                SortFinished = False

                '**** Fast sort loop that moves the pointers to and fro,
                '**** sorting elements as pointers are updated. ****

                While (SortFinished = False)

                    '**** The first time the array is reduced by one it
                    '**** is known that the Pointers have crossed.  This
                    '**** signals the end of the sort loop. ****

                    If (FIndex = Rnum) Then
                        ' Set before Rnum is handled, so the last node is still partitioned before
                        ' the loop exits.
                        SortFinished = True

                    End If

                    '**** The length of one list is increased and the
                    '**** value at the other is reduced.  The F pointer
                    '**** moves toward higher elements and the B pointer
                    '**** moves toward the last element - that element
                    '**** of the original list which was broken. ****

                    Ltemp = Fptr(FIndex)
                    TempElement = SAR(FIndex)

                    ' ****  Element goes in lower list  ****
                    '**** The following lines are the removal of an
                    '**** record from a linked list and will be
                    '**** used to break the link, update the
                    '**** bidirectional pointers, and directly insert
                    '**** the record in front of the specified record.

                    If (TempElement < TestElement) Then
                        ' Smaller nodes move to just before the pivot, each after the previous
                        ' one. The lower segment therefore runs unbroken from Stack2From(1) to
                        ' Stack2To(1).
                        PLeft = PLeft + 1
                        If (PLeft = 1) Then
                            Stack2From(1) = FIndex
                        End If
                        Stack2To(1) = FIndex
                        ' The node is unlinked before the pivot's back link is read, so this also
                        ' works when the node was directly after the pivot.
                        Fptr(Bptr(FIndex)) = Ltemp
                        Bptr(Ltemp) = Bptr(FIndex)
                        Bptr(FIndex) = Bptr(LNum)
                        Fptr(Bptr(LNum)) = FIndex
                        Bptr(LNum) = FIndex
                        Fptr(FIndex) = LNum
                    Else
                        ' Equal nodes go directly after the pivot, ahead of every larger node.
                        ' They join neither new segment, so their place beside the pivot is final.
                        If (TempElement = TestElement) Then
                            '**** same value as TestElement - swap positions ****
                            Fptr(Bptr(FIndex)) = Ltemp
                            Bptr(Ltemp) = Bptr(FIndex)
                            Fptr(FIndex) = Fptr(LNum)
                            Fptr(LNum) = FIndex
                            Bptr(FIndex) = LNum
                            Bptr(Fptr(FIndex)) = FIndex
                        Else
                            '**** Else (TempElement > TestElement) ****
                            ' ****  Element goes in upper list  ****
                            PRight = PRight + 1
                            If (PRight = 1) Then
                                Stack2From(2) = FIndex
                            End If
                            Stack2To(2) = FIndex
                        End If

                    End If
                    FIndex = Ltemp
                End While

                '**** Insert the array segment pointers into the
                '**** start of the stack, pushing down older records.
                '**** The longer of the two segments is put closer to the
                '**** stack top.  This puts the shorter one on the top to
                '**** be sorted first.  Short lists go faster and take less
                '**** room in the stack. ****

                If (PLeft >= PRight) Then
                    ' A segment of 0 or 1 elements is already in order and is not pushed. The
                    ' shorter segment is pushed last, so it is popped first.
                    If (PLeft > 1) Then

                        StacksUsed = StacksUsed + 1

                        StackFrom(StacksUsed) = Stack2From(1)
                        StackTo(StacksUsed) = Stack2To(1)
                        SLen(StacksUsed) = PLeft
                        If (PRight > 1) Then

                            StacksUsed = StacksUsed + 1

                            StackFrom(StacksUsed) = Stack2From(2)
                            StackTo(StacksUsed) = Stack2To(2)
                            SLen(StacksUsed) = PRight
                        End If

                    End If
                Else
                    If (PRight > 1) Then

                        StacksUsed = StacksUsed + 1

                        StackFrom(StacksUsed) = Stack2From(2)
                        StackTo(StacksUsed) = Stack2To(2)
                        SLen(StacksUsed) = PRight
                        If (PLeft > 1) Then

                            StacksUsed = StacksUsed + 1

                            StackFrom(StacksUsed) = Stack2From(1)
                            StackTo(StacksUsed) = Stack2To(1)
                            SLen(StacksUsed) = PLeft
                        End If

                    End If

                End If

            End While

            '**** Loop back to the top of the sort loop if there are more
            '**** stack elements requiring a sort.  Otherwise, fall through
            '**** and end the sort. ****

            '**** End of QSortX ****
        Catch ex As Exception
            ' The sort stops here, and the links may then describe only a partial order.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
