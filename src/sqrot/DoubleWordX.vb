Namespace sqrot
Module DoubleWordX

   ' combine two 16 bit words into one 32 bit value
   Public Function DoubleWord(ByVal HighWord2 As Short, ByVal LowWord2 As Short) As Integer
      ' The low word is masked so a negative value does not sign-extend over the high word. For
      ' example, (1, -1) gives &H1FFFF = 131071.
      Return (HighWord2 * 65536) Or (LowWord2 And 65535)
   End Function

   ' combine two 16 bit words into one unsigned 32 bit value
   Public Function DoubleWordUInt(ByVal HighWord2 As Short, ByVal LowWord2 As Short) As UInteger
      ' Hex keeps the two's-complement bits, which are then read back as unsigned. For example,
      ' (-1, -1) gives "FFFFFFFF" = 4294967295.
      Return Convert.ToUInt32(Hex(DoubleWord(HighWord2, LowWord2)), 16)
   End Function

   ' combine two 32 bit words into one 64 bit value
   Public Function QuadrupleWord(ByVal HighWord4 As Integer, ByVal LowWord4 As Integer) As Long
      Return (HighWord4 * 65536L * 65536L) Or (LowWord4 And &HFFFFFFFFL)
   End Function

End Module
End Namespace
