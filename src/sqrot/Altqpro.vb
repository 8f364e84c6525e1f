Option Strict On
Option Explicit On

Namespace sqrot
Module Altqpro 'ALTerQnt PROperty
''' <summary>
''' VB masks the shift count to its low 5 bits, so a count of 33 shifts by 1.
''' </summary>
Public Function Shift32Left(Value As Integer, NumBits As Integer) As Integer
   Return Value << NumBits
End Function

''' <summary>
''' This is a logical right shift, so zeros come in at the top even for negative input. A count of
''' zero or less returns Value unchanged.
''' </summary>
Public Function Shift32Right(Value As Integer, NumBits As Integer) As Integer
   Try
      If NumBits > 0 Then
         If Value < 0 Then
            'the number will be negative so we have to left shift it
            'by a hex value of 80000000.  We do this by shifting the
            'number right 1 and "or-ing" in a leading 1 and then
            'shift the rest of the requested bits
            Shift32Right = Value
            ' VB's >> is arithmetic, so the sign bit is cleared, one shift is done, and the old
            ' sign bit is put back at bit 30. For -8 >> 4 the steps give 7FFFFFF8, 3FFFFFFC,
            ' 7FFFFFFC, then >>3 gives 0FFFFFFF.
            Shift32Right = Value And &H7FFFFFFF
            Shift32Right = Shift32Right >> 1
            Shift32Right = Shift32Right Or &H40000000
            Shift32Right = Shift32Right >> (NumBits - 1)
            Return Shift32Right
         Else
            'in the non-negative case, we aren't rotating the leading
            'bit into the left, so we can just shift it the requested
            'number of bits.
            Return Value >> NumBits
         End If
      End If
   Catch ex As Exception
      ' On any exception the input is returned unshifted.
      ExceptionMessage(ex, "Input (hex) = " & Hex(Value))
   End Try
   Return Value
End Function

Public Function Shift16Left(Value As Short, NumBits As Integer) As Short
   Return Value << (NumBits And 15)
End Function

Public Function Shift16Right(Value As Short, NumBits As Integer) As Short
   Try
      If NumBits > 0 Then
         If Value < 0 Then
            'the number will be negative so we have to left shift it
            'by a hex value of 8000.  We do this by shifting the
            'number right 1 and "or-ing" in a leading 1 and then
            'shift the rest of the requested bits
            Shift16Right = Value
            ' This works the same as the 32-bit case: -2 >> 1 gives 7FFE, 3FFF, then 7FFF.
            Shift16Right = CShort(Value And &H7FFF)
            Shift16Right = CShort(Shift16Right >> 1)
            Shift16Right = CShort(Shift16Right Or &H4000)
            Shift16Right = CShort(Shift16Right >> ((NumBits - 1) And 15))
            Return Shift16Right
         Else
            'in the non-negative case, we aren't rotating the leading
            'bit into the left, so we can just shift it the requested
            'number of bits.
            Return CShort(Value >> (NumBits And 15))
         End If
      End If
   Catch ex As Exception
      ExceptionMessage(ex, "Input (hex) = " & Hex(Value))
   End Try
   Return Value
End Function
End Module
End Namespace
