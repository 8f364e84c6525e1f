' Obscures a byte array in place with a password and reverses it. Each character of the password
' yields a rotate count (its code Mod 8) and an invert flag (its code is even). EncodeByteArray
' walks the array, pairing byte n with password character (n Mod length)+1, rotating that byte
' left and then inverting it. DecodeByteArray rebuilds the same tables, rotates right by the same
' count and inverts under the same flag. Bitwise NOT commutes with rotation, so undoing the two
' steps in the same order still restores the original byte. An empty password leaves the array
' unchanged.
Option Explicit On

Namespace sqrot
    Module ByteArrayEncryptRout
#Disable Warning IDE1006 ' Naming Styles

        Public Sub EncodeByteArray(ByRef ByteArray() As Byte, ByVal Password As String)
            'Cycle-rotates each byte, and inverts the bytes whose password character is even
            'Key code for small pwd:
            Dim BytA As Byte, JC As Integer, JD As Integer, JE As Integer, JL As Integer
            Dim KA() As Integer, KL() As Boolean, LE As Integer
            Try
                LE = Password.Length
                If LE <= 0 Then Exit Sub
                ' Both tables are indexed 1 to LE to match the password positions, so slot 0 is
                ' never read.
                ReDim KA(LE), KL(LE) ' ka is amount, kl is a >255 flag
                For JD = 1 To LE
                    JC = Asc(Password.Substring(JD - 1, 1))
                    ' For example, "A" (code 65) gives a rotation of 1 and no inversion, and "B"
                    ' (code 66) gives a rotation of 2 plus inversion.
                    KA(JD) = JC Mod 8 : KL(JD) = (JC \ 2) * 2 = JC
                Next JD
                JC = 0
                For JD = 0 To ByteArray.Length - 1
                    ' JC steps 1..LE and wraps back to 0 after the Mod on the line below, so with
                    ' a 3-character password the bytes use keys 1,2,3,1,2,3 and so on.
                    JC += 1 : BytA = ByteArray(JD) : JE = KA(JC)
                    ' Rotates left by JE bits, so bits pushed off the top come back in at the
                    ' bottom: 10000001 rotated by 1 gives 00000011.
                    If JE > 0 Then BytA = CByte(BytA << (JE And 7)) Or CByte(BytA >> ((8 - JE) And 7))
                    If KL(JC) Then BytA = CByte(Not BytA)
                    ByteArray.SetValue(BytA, JD) : JC = JC Mod LE
                Next JD
            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
        End Sub

        Public Sub DecodeByteArray(ByRef ByteArray() As Byte, ByVal Password As String)
            Dim BytA As Byte, JC As Integer, JD As Integer, JE As Integer, JL As Integer
            Dim KA() As Integer, KL() As Boolean, LE As Integer
            ' The length is read before the Try, so a Nothing password throws to the caller rather
            ' than reaching ExceptionMessage.
            LE = Password.Length
            If LE <= 0 Then Return
            Try
                ReDim KA(LE), KL(LE)
                For JD = 1 To LE
                    JC = Asc(Password.Substring(JD - 1, 1))
                    KA(JD) = JC Mod 8 : KL(JD) = (JC \ 2) * 2 = JC
                Next JD
                JC = 0
                For JD = 0 To ByteArray.Length - 1
                    JC += 1 : BytA = ByteArray(JD) : JE = KA(JC)
                    ' Rotating left by 8-JE is the same as rotating right by JE, so 00000011 with
                    ' JE=1 returns to 10000001.
                    If JE > 0 Then BytA = CByte(BytA << ((8 - JE) And 7)) Or CByte(BytA >> (JE And 7))
                    If KL(JC) Then BytA = CByte(Not BytA)
                    ByteArray.SetValue(BytA, JD) : JC = JC Mod LE
                Next JD
                Exit Sub
            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
        End Sub
#Enable Warning IDE1006 ' Naming Styles
    End Module
End Namespace
