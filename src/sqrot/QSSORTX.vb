Option Explicit On
Option Strict On
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Namespace sqrot
Module QSSORTX
    ''' <summary>
    ''' The same relinking sort as QISort, over strings. StrArray is not written, and slot 0 of Fptr
    ''' and Bptr is the list head. CaseSensitiveFlag is only read.
    ''' </summary>
    Public Sub QSSort(ByRef StrArray() As String, ByVal INum As Integer, ByRef Fptr() As Integer, ByRef Bptr() As Integer, ByRef CaseSensitiveFlag As Boolean)

        '**** Sort an array of INum elements in ascending order by the
        '**** fast Quicksort method and a stack for look-ahead-storage.
        '**** The array that is to be sorted is StrArray.  The components that
        '**** are sorted into ascending order are StrArray(1) thru StrArray(INum).

        Dim Stack2From(2) As Integer
        Dim Stack2To(2) As Integer
        ' Entry 0 is unused, which leaves room for 30 waiting segments.
        Dim StackFrom(30) As Integer
        Dim StackTo(30) As Integer
        Dim SLen(30) As Integer
        Dim Temp As Integer
        Dim Ltemp As Integer
        Dim PNum, LNum, Rnum, FIndex, SIndex As Integer
        Dim SortFinished As Boolean
        Dim TestElement, TempElement As String
        Dim PLeft As Integer
        Dim PRight As Integer
        Dim StacksUsed As Integer
        Dim ArrayIndex As Integer
        Dim CmpMethod As CompareMethod
        Dim CmpVal As Integer

        ' Any exception ends the sort with no report, so the caller gets no error and the links
        ' may be only partly ordered.
        Try
            '**** Initialize the bidirectional index values. ****

            For ArrayIndex = 0 To INum
                Fptr(ArrayIndex) = ArrayIndex + 1
                Bptr(ArrayIndex) = ArrayIndex - 1

            Next
            ' Makes the links a ring through slot 0. For INum 2 this is 0→1→2→0.
            Fptr(INum) = 0
            Bptr(0) = INum

            ' Once the ring is built, an empty or one-element array is already in order.
            If (INum <= 1) Then Exit Sub

            '**** The first element of the stack is given.  It
            '**** consists of the entire array to be sorted. ****
            '**** The StacksUsed Pointer is at the next stack element. ****

            StacksUsed = 1

            StackFrom(StacksUsed) = 1
            StackTo(StacksUsed) = INum
            SLen(StacksUsed) = INum
            ' Binary compares character codes, so "B" sorts before "a". Text ignores case and
            ' follows the current culture's ordering.
            If CaseSensitiveFlag Then CmpMethod = CompareMethod.Binary Else CmpMethod = CompareMethod.Text
            '*** Sorting loop that uses the stack ****
            '**** as the look-ahead list.  It is executed
            '**** until the stack is empty. ****

            Do While StacksUsed >= 1

                LNum = StackFrom(StacksUsed)
                Rnum = StackTo(StacksUsed)

                ' Segments of 42 or more elements use their middle node as pivot, reached by PNum
                ' hops. For 42, PNum is 21.
                PNum = SLen(StacksUsed) \ 2

                StacksUsed = StacksUsed - 1

                '**** The longest stack element is broken into a midsized
                '**** element and one which is, at most, only one element
                '**** shorter.  The shorter element goes into the next
                '**** stack element entry. ****

                If PNum > 20 Then ' (Modify value of PNum based on size of sort item.) ****

                    '**** Start at the length of the longest stack element
                    '**** and make fast jumps in the pointers to the mid-
                    '**** point of the entry.  This avoids the need for
                    '**** counting each step when a doubly-linked
                    '**** list is used.
                    SIndex = LNum

                    For ArrayIndex = 1 To PNum
                        SIndex = Fptr(SIndex)

                    Next ArrayIndex
                    ' The relinking swaps the first and middle nodes and assumes they are not
                    ' neighbours. That holds because they are more than 20 links apart.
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

                    ' The former middle node now heads the segment and is the pivot, and Rnum
                    ' stays the last node.
                    LNum = SIndex
                End If

                '**** Set up the sort loop over the longest list. ****

                TestElement = StrArray(LNum)
                ' Rnum is part of the scan. Ltemp keeps each node's successor before that node may
                ' be moved.
                FIndex = Fptr(LNum)
                PLeft = 0
                PRight = 0
                SortFinished = False

                '**** Fast sort loop that moves the pointers to and fro,
                '**** sorting elements as pointers are updated. ****

                Do While (SortFinished = False)

                    '**** The first time the array is reduced by one it
                    '**** is known that the Pointers have crossed.  This
                    '**** signals the end of the sort loop. ****

                    If FIndex = Rnum Then
                        ' Flagged before the last node is processed, so that node is still placed.
                        SortFinished = True
                    End If

                    '**** The length of one list is increased and the
                    '**** value at the other is reduced.  The F pointer
                    '**** moves toward higher elements and the B pointer
                    '**** moves toward the last element - that element
                    '**** of the original list which was broken. ****

                    Ltemp = Fptr(FIndex)
                    TempElement = StrArray(FIndex)
                    'If String1 comes before String2 (Them's the rules)
                    CmpVal = StrComp(TempElement, TestElement, CmpMethod)
                    '**** The following lines are the removal of an
                    '**** record from a linked list and will be
                    '**** used to break the link, update the
                    '**** bidirectional pointers, and directly insert
                    '**** the record in front of the specified record.

                    If CmpVal = -1 Then
                        ' StrComp gives only -1, 0 or 1, so the three branches cover every result.
                        PLeft = PLeft + 1
                        'new low structure goes to bottom of array
                        If (PLeft = 1) Then Stack2From(1) = FIndex
                        Stack2To(1) = FIndex
                        ' Unlinks before reading the pivot's back link, which keeps this right
                        ' when the node sits directly after the pivot. Smaller nodes collect just
                        ' before the pivot as one run.
                        Fptr(Bptr(FIndex)) = Ltemp
                        Bptr(Ltemp) = Bptr(FIndex)
                        Bptr(FIndex) = Bptr(LNum)
                        Fptr(Bptr(LNum)) = FIndex
                        Bptr(LNum) = FIndex
                        Fptr(FIndex) = LNum
                    ElseIf CmpVal = 0 Then
                        '**** index same value as TestElement - swap positions ****
                        Fptr(Bptr(FIndex)) = Ltemp
                        Bptr(Ltemp) = Bptr(FIndex)
                        Fptr(FIndex) = Fptr(LNum)
                        Fptr(LNum) = FIndex
                        Bptr(FIndex) = LNum
                        Bptr(Fptr(FIndex)) = FIndex
                    Else
                        '**** Else (TempElement > TestElement) ****
                        ' ****  new value structure goes to the top ****
                        PRight = PRight + 1
                        If PRight = 1 Then
                            Stack2From(2) = FIndex
                        End If
                        Stack2To(2) = FIndex
                    End If

                    FIndex = Ltemp
                Loop

                '**** Insert the array segment pointers into the
                '**** start of the stack, pushing down older records.
                '**** The longer of the two segments is put closer to the
                '**** stack top.  This puts the shorter one on the top to
                '**** be sorted first.  Short lists go faster and take less
                '**** room in the stack. ****

                If PLeft >= PRight Then
                    ' Segments under 2 elements need no more work. The shorter segment is pushed
                    ' last, so it is sorted next.
                    If PLeft > 1 Then

                        StacksUsed = StacksUsed + 1
                        StackFrom(StacksUsed) = Stack2From(1)
                        StackTo(StacksUsed) = Stack2To(1)
                        SLen(StacksUsed) = PLeft

                        If PRight > 1 Then
                            StacksUsed = StacksUsed + 1
                            StackFrom(StacksUsed) = Stack2From(2)
                            StackTo(StacksUsed) = Stack2To(2)
                            SLen(StacksUsed) = PRight
                        End If
                    End If
                Else
                    If PRight > 1 Then
                        StacksUsed = StacksUsed + 1
                        StackFrom(StacksUsed) = Stack2From(2)
                        StackTo(StacksUsed) = Stack2To(2)
                        SLen(StacksUsed) = PRight

                        If PLeft > 1 Then
                            StacksUsed = StacksUsed + 1
                            StackFrom(StacksUsed) = Stack2From(1)
                            StackTo(StacksUsed) = Stack2To(1)
                            SLen(StacksUsed) = PLeft
                        End If
                    End If
                End If
            Loop
            '**** Loop back to the top of the sort loop if there are more
            '**** stack elements requiring a sort.  Otherwise, fall through
            '**** and end the sort. ****

            '**** End of QSort ****

        Catch ex As Exception

        End Try
    End Sub

End Module
End Namespace
