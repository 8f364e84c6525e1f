Namespace sqrot
Module QI4SORTX
    '**-------------------------------------------------------------------------------------------------------------------
    '** program name: QI4Sort                                        
    '** date:        29-MAY-91
    '**
    '** Qsort mod2in for integers                                      *
    '**                                                                *
    '** parameters                                                     *
    '**      SAR    → array of integers                                *
    '**      I      → number of integers in SAR                        *
    '**      Fptr   → array used by QI4Sort() (will be filled in)      *
    '**      Bptr   → array used by QI4Sort() (will be filled in)      *
    '**                                                                *
    '**-------------------------------------------------------------------------------------------------------------------
    Sub QI4Sort(ByRef SAR() As Integer, ByVal INum As Integer,
   ByRef Fptr() As Integer, ByRef Bptr() As Integer)
        Const SFIFO As Integer = 50
        Const NLeftList As Integer = 1
        Const NRightList As Integer = 2
        Dim Rstacks(2) As Integer  ' tops of the new partitions
        Dim Lstacks(2) As Integer  ' bottoms of the new partitions

        Try

            Dim NBot() As Integer
            Dim NTop() As Integer 
            Dim NLen() As Integer      ' pushdown stack
            Dim SP As Integer                    ' stack pointer
            Dim i As Integer, LeftPtr As Integer, RightPtr As Integer, PartN As Integer
            Dim MiddlePtr As Integer, j As Integer
            Dim Ktemp As Integer
            Dim Done As Boolean

            'Initialize. Set up doubly linked list                             '
            ReDim NBot(SFIFO)
            ReDim NTop(SFIFO)
            ReDim NLen(SFIFO)

            For i = 0 To INum
                Fptr(i) = i + 1
                Bptr(i) = i - 1
            Next
            Fptr(INum) = 0                               '  top of list
            Bptr(0) = INum                  '  bottom of list
            If INum <= 1 Then Exit Sub

            'PushDown stack. Returns address of next parition to process

            SP = 1                                       '  initialize pointer
            NBot(SP) = 1                              '  bottom of first partition
            NTop(SP) = INum                              '  top of first partition
            NLen(SP) = INum                              '  Length of this partition in terms of INTEGERS

            Do While SP >= 1                            '  loop until stack is empty
                LeftPtr = NBot(SP)                        '  current bottom of stack
                RightPtr = NTop(SP)                       '  current top of stack
                PartN = NLen(SP) \ 2                  '  half length of region
                SP = SP - 1                               '  pop the partition

                If PartN > 20 Then                    '  use mod2in technique
                    MiddlePtr = LeftPtr
                    For j = 1 To PartN
                        MiddlePtr = Fptr(MiddlePtr)      '  go down to middle of partition
                    Next
                    'Partition to Middle of List                                       '
                    j = Fptr(MiddlePtr)
                    Bptr(j) = LeftPtr                        '  backward ptr
                    Ktemp = Fptr(LeftPtr)
                    Bptr(Ktemp) = MiddlePtr
                    Fptr(MiddlePtr) = Ktemp
                    Fptr(LeftPtr) = j
                    j = Bptr(MiddlePtr)
                    Fptr(j) = LeftPtr                ' forward ptr
                    Ktemp = Bptr(LeftPtr)
                    Fptr(Ktemp) = MiddlePtr
                    Bptr(MiddlePtr) = Ktemp
                    Bptr(LeftPtr) = j
                    LeftPtr = MiddlePtr
                End If                                        '  sort middle of partition

                'Partition using LeftMost element as Key                              '
                Ktemp = SAR(LeftPtr)                      '  the key
                MiddlePtr = Fptr(LeftPtr)
                Dim LessThanCnt, GreaterThanCnt As Integer
                LessThanCnt = 0                                      '  Count of SAR(I) < key
                GreaterThanCnt = 0                                   '  Count of SAR(I) > key

                Done = False
                Do While Not Done
                    'each MiddlePtr (starting at Fptr(LeftPtr)) is compared to the key SAR(LeftPtr)
                    If MiddlePtr = RightPtr Then Done = True  '  stop when Middle = Right
                    'Insert MiddlePtr into Partition                             '
                    Dim j1 As Integer = Fptr(MiddlePtr)
                    If SAR(MiddlePtr) < Ktemp Then                 '  left partition
                        LessThanCnt = LessThanCnt + 1
                        If LessThanCnt = 1 Then Lstacks(NLeftList) = MiddlePtr
                        ' this Lstacks() holds the bottoms of the left partitions
                        Rstacks(NLeftList) = MiddlePtr
                        ' this Rstacks() holds the tops of the left partitions
                        Fptr(Bptr(MiddlePtr)) = j1
                        Bptr(j1) = Bptr(MiddlePtr)
                        Bptr(MiddlePtr) = Bptr(LeftPtr)
                        Fptr(Bptr(LeftPtr)) = MiddlePtr
                        Bptr(LeftPtr) = MiddlePtr
                        Fptr(MiddlePtr) = LeftPtr
                    ElseIf SAR(MiddlePtr) = Ktemp Then             '  Balanced partition maybe
                        Fptr(Bptr(MiddlePtr)) = j1
                        Bptr(j1) = Bptr(MiddlePtr)              '  Remove element
                        Fptr(MiddlePtr) = Fptr(LeftPtr)
                        Fptr(LeftPtr) = MiddlePtr                ' insert MiddlePtr into partition
                        Bptr(MiddlePtr) = LeftPtr
                        Bptr(Fptr(MiddlePtr)) = MiddlePtr
                    Else
                        GreaterThanCnt = GreaterThanCnt + 1
                        If GreaterThanCnt = 1 Then Lstacks(NRightList) = MiddlePtr
                        Rstacks(NRightList) = MiddlePtr
                    End If
                    MiddlePtr = j1
                Loop

                'Are we finished
                If LessThanCnt >= GreaterThanCnt Then
                    If LessThanCnt > 1 Then   '  Pushdown the equal small partition
                        SP = SP + 1
                        NBot(SP) = Lstacks(NLeftList)
                        NTop(SP) = Rstacks(NLeftList)
                        NLen(SP) = LessThanCnt  '   length of the left partition
                        If GreaterThanCnt > 1 Then  ' Pushdown equal large partition
                            SP = SP + 1
                            NBot(SP) = Lstacks(NRightList)
                            NTop(SP) = Rstacks(NRightList)
                            NLen(SP) = GreaterThanCnt ' length of the right partition
                        End If
                    End If
                Else
                    If GreaterThanCnt > 1 Then ' Pushdown the equal large partition
                        SP = SP + 1
                        NBot(SP) = Lstacks(NRightList)
                        NTop(SP) = Rstacks(NRightList)
                        NLen(SP) = GreaterThanCnt ' length of the right partition
                        If LessThanCnt > 1 Then  '  pushdown the equal small partition
                            SP = SP + 1
                            NBot(SP) = Lstacks(NLeftList)
                            NTop(SP) = Rstacks(NLeftList)
                            NLen(SP) = LessThanCnt '  length of the left partition
                        End If
                    End If
                End If
            Loop

        Catch ex As System.Exception

            ExceptionMessage(ex, "")

        End Try
    End Sub
End Module
End Namespace
