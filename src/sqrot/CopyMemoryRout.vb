' Converts between 1-based Int32 arrays and 0-based byte arrays, four bytes per integer. The two
' array-level functions size the result and pass the work to the two copy routines. Those routines
' walk one byte at a time and cycle a position counter from 0 to 3 to pick which 8-bit field of
' the current integer is read or written. Bit 0 of OptionMask sets the order: when set, the first
' byte of each group maps to bits 24-31; when clear, it maps to bits 0-7. Both conversion
' functions pass 1, so converting to bytes and back returns the same integers.
Namespace sqrot
Module CopyMemoryRout

    Public Function Int32ArrayToByteArray(ByVal Int32Array As Int32(), ByVal NItem As Integer) As Byte()
        '
        Dim ByteArray As Byte()
        '
        If NItem <= 0 Then
            ReDim ByteArray(0)
        Else
            ' The source is read from index 1, so Int32Array(0) is ignored. For NItem = 3 the
            ' result has 12 bytes, filled from elements 1 to 3 with bits 24-31 of each element
            ' first, because OptionMask is 1.
            ReDim ByteArray(NItem * 4 - 1)
            '
            Call CopyMemoryDestByteSourceInt32(ByteArray, 0, Int32Array, 1, NItem * 4, 1)
        End If
        '
        Int32ArrayToByteArray = ByteArray
    End Function
    '
    Public Function ByteArrayToInt32Array(ByVal ByteArray As Byte(), ByVal NItem As Integer) As Int32()
        '
        Dim Int32Array As Int32()
        '
        If NItem <= 0 Then
            ReDim Int32Array(0)
        Else
            ' Upper bound NItem gives NItem+1 elements. Element 0 stays zero, and the integers
            ' land in 1..NItem, matching the 1-based layout that Int32ArrayToByteArray reads.
            ' ByteArray must hold at least NItem*4 bytes, or the copy stops with an exception
            ' reported by ExceptionMessage.
            ReDim Int32Array(NItem)
            Call CopyMemoryDestInt32SourceByte(Int32Array, 1, ByteArray, 0, NItem * 4, 1)
        End If
        '
        ByteArrayToInt32Array = Int32Array
    End Function
    '
    Public Sub CopyMemoryDestByteSourceInt32(ByRef DestByteArray As Byte(), _
            ByVal DestStartIndex As Integer, _
            ByRef SourceInt32Array As Int32(), _
            ByVal SourceStartIndex As Integer, _
            ByVal NBytesToCopy As Int32, _
            ByVal OptionMask As Int16)
        '
        Dim IDest As Integer
        Dim ISource As Integer
        Dim IMod4 As Integer
        Dim I As Int32
        '
        Try
            '
            ' copy memory
            '
            IDest = DestStartIndex
            ISource = SourceStartIndex
            IMod4 = 0
            ' NBytesToCopy counts bytes, not integers. With mask bit 0 set and 6 bytes, bytes 0-3
            ' come from bits 24-31, 16-23, 8-15 and 0-7 of the starting element, and bytes 4-5
            ' come from bits 24-31 and 16-23 of the next element.
            For I = 1 To NBytesToCopy
                If OptionMask And 1 Then
                    Select Case IMod4
                        Case 3
                            DestByteArray(IDest) = IFld4(0, 7, SourceInt32Array(ISource))
                        Case 2
                            DestByteArray(IDest) = IFld4(8, 15, SourceInt32Array(ISource))
                        Case 1
                            DestByteArray(IDest) = IFld4(16, 23, SourceInt32Array(ISource))
                        Case 0
                            DestByteArray(IDest) = IFld4(24, 31, SourceInt32Array(ISource))
                    End Select
                Else
                    Select Case IMod4
                        Case 0
                            DestByteArray(IDest) = IFld4(0, 7, SourceInt32Array(ISource))
                        Case 1
                            DestByteArray(IDest) = IFld4(8, 15, SourceInt32Array(ISource))
                        Case 2
                            DestByteArray(IDest) = IFld4(16, 23, SourceInt32Array(ISource))
                        Case 3
                            DestByteArray(IDest) = IFld4(24, 31, SourceInt32Array(ISource))
                    End Select
                End If
                IDest = IDest + 1
                IMod4 = IMod4 + 1
                ' After the fourth byte the counter wraps and the source moves to the next
                ' integer, while the destination index advances on every byte.
                If IMod4 = 4 Then
                    IMod4 = 0
                    ISource = ISource + 1
                End If
            Next
        Catch ex As Exception
            ' Errors such as an index past either array's end are reported and swallowed. Bytes
            ' already copied remain, and the caller gets no signal.
            Call ExceptionMessage(ex, "")
        End Try
        '
    End Sub
    '
    Public Sub CopyMemoryDestInt32SourceByte(ByRef DestInt32Array As Int32(), _
            ByVal DestStartIndex As Integer, _
            ByRef SourceByteArray As Byte(), _
            ByVal SourceStartIndex As Integer, _
            ByVal NBytesToCopy As Integer, _
            ByVal OptionMask As Int16)
        '
        Dim IDest As Integer
        Dim ISource As Integer
        Dim IMod4 As Integer
        Dim I As Integer
        '
        Try
            '
            ' copy memory
            '
            IDest = DestStartIndex
            ISource = SourceStartIndex
            IMod4 = 0
            For I = 1 To NBytesToCopy
                ' The order rule is the same as in the byte-producing routine, so a round trip
                ' with the same OptionMask rebuilds each integer from its four fields.
                If OptionMask And 1 Then
                    Select Case IMod4
                        Case 3
                            Call Ifld4Set(SourceByteArray(ISource), 0, 7, DestInt32Array(IDest))
                        Case 2
                            Call Ifld4Set(SourceByteArray(ISource), 8, 15, DestInt32Array(IDest))
                        Case 1
                            Call Ifld4Set(SourceByteArray(ISource), 16, 23, DestInt32Array(IDest))
                        Case 0
                            Call Ifld4Set(SourceByteArray(ISource), 24, 31, DestInt32Array(IDest))
                    End Select
                Else
                    Select Case IMod4
                        Case 0
                            Call Ifld4Set(SourceByteArray(ISource), 0, 7, DestInt32Array(IDest))
                        Case 1
                            Call Ifld4Set(SourceByteArray(ISource), 8, 15, DestInt32Array(IDest))
                        Case 2
                            Call Ifld4Set(SourceByteArray(ISource), 16, 23, DestInt32Array(IDest))
                        Case 3
                            Call Ifld4Set(SourceByteArray(ISource), 24, 31, DestInt32Array(IDest))
                    End Select
                End If
                ISource = ISource + 1
                IMod4 = IMod4 + 1
                ' Here the roles are swapped: the source byte index moves on every pass, and the
                ' destination integer moves only after four bytes.
                If IMod4 = 4 Then
                    IMod4 = 0
                    IDest = IDest + 1
                End If
            Next
        Catch ex As Exception
            ' The counters are included in the message to show where the copy stopped.
            Call ExceptionMessage(ex, "IMod4=" & IMod4 & "   ISource=" & ISource & "   IDest=" & IDest)
        End Try
        '
    End Sub
    '
End Module
End Namespace
