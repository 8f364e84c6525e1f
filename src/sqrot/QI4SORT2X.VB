Namespace sqrot
Module QI4SORT2X
    Sub QI4Sort2(ByRef SAR() As Integer, ByVal INum As Integer,
     ByRef PassedFptr() As Integer, ByRef PassedBptr() As Integer)
        'SAR() is the array to be sorted
        'INum = 1 + lastindex(SAR)
        'PassedFptr() forward pointers into SAR(), copied on entry
        'PassedBptr() backward pointers into SAR(), copied on entry
        'Uses QuickSort, Case of small number of elements
        If INum <= 1 Then Exit Sub
        Dim i, j, This, KeepMe As Integer
        Dim Fptr() As Integer
        Dim Bptr() As Integer
        Try
            ReDim Fptr(INum)
            ReDim Bptr(INum)

            'Copy input arrays
            For i = 0 To INum
                Bptr(i) = PassedBptr(i)
                Fptr(i) = PassedFptr(i)
            Next

            'Partition using right element as the key
            For i = 0 To INum - 1
                This = Fptr(i)
                j = i + 1
                If j <> This Then
                    If Bptr(j) = This Then
                        'Insert single element into partition
                        Bptr(j) = Bptr(This)
                        Fptr(Bptr(j)) = j
                        Fptr(This) = Fptr(j)
                        Bptr(Fptr(This)) = This
                        Fptr(j) = This
                        Bptr(This) = j
                    Else  'Swap pointers and elements
                        Bptr(Fptr(This)) = j
                        Fptr(Bptr(j)) = This
                        If i + 2 <> This Then
                            Fptr(Bptr(This)) = j
                            Bptr(Fptr(j)) = This
                        End If
                        KeepMe = Fptr(j) : Fptr(j) = Fptr(This) : Fptr(This) = KeepMe
                        KeepMe = Bptr(j) : Bptr(j) = Bptr(This) : Bptr(This) = KeepMe
                    End If

                    KeepMe = SAR(j) : SAR(j) = SAR(This) : SAR(This) = KeepMe
                End If
            Next
        Catch ex As System.Exception

            ExceptionMessage(ex, "")

        End Try
    End Sub
End Module
End Namespace
