Namespace sqrot
    Module ByteSwapX
#Disable Warning IDE1006 ' Naming Styles

        'switch the bytes between the first two bytes in a two byte (16 bit) integer
        'shift 1 to 0, .. then mask off 1
        'shift 0 to 1, .. then mask off 0
        Public Function ByteSwap(ByVal InputVal As Short) As Short
            ' Example: &H12AB becomes &HAB12.
            Dim B1 As Integer, B0 As Integer, Lng1 As Long
            If InputVal < 0 Then
                ' Adding 65536 reads a negative value as its unsigned 16-bit pattern, so the high
                ' byte lands in 0..255.
                B1 = (InputVal + 65536) \ 256
            Else
                B1 = InputVal \ 256
            End If
            B0 = InputVal And &HFF  'get rid of upper byte
            Lng1 = B0 * 256&  'shift lower byte to upper
            ' Values above 32767 are brought back into the signed range so CShort cannot overflow.
            If Lng1 > 32767 Then
                B0 = CInt(Lng1 - 65536)
            Else
                B0 = CInt(Lng1)
            End If
            Return CShort(B0 Or B1)    'OR lower byte into upper
        End Function
#Enable Warning IDE1006 ' Naming Styles
    End Module
End Namespace
