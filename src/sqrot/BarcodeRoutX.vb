' Draws a barcode for a string into a PictureBox, resizes the box to fit, and can print the text
' underneath. The string is upper-cased and wrapped in ChrW(1) and ChrW(2), and each character is
' looked up in a pattern table. The patterns are walked twice: once to total the width and once to
' paint rectangles. Both walks must advance by the same amounts, because the box width set between
' them comes from the first walk.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Text
Imports System.Windows.Forms
Imports System.Drawing

Namespace sqrot
Module BarcodeRoutX
   ''' <summary>
   ''' Bit 1 of OptionMask suppresses the text; an empty or null string only clears the box to
   ''' white.
   ''' </summary>
   Public Sub Barcode39Draw(StrToDisplay As String, PictureBox1 As PictureBox, FontToUse As Font, OptionMask As Int16)
      Try
         Dim PictureBoxBackColor As System.Drawing.Color = Color.White
         If String.IsNullOrEmpty(StrToDisplay) Then
            PictureBoxClear2(PictureBox1, PictureBoxBackColor)
            Exit Sub
         End If

         'assign print string array
         Dim PrintString(90) As String 'to hold numeric codes for ascii string
         ' Pattern table indexed by character code. A space is a narrow white gap, '1' is a narrow
         ' white gap then a narrow black bar, and '2' is a narrow white gap then a double-width
         ' black bar. Codes with no entry, including 0, stay Nothing and draw nothing.
         PrintString(1) = "1 1221"
         PrintString(2) = "1 1221"
         PrintString(48) = "11 221"
         PrintString(49) = "21 112"
         PrintString(50) = "12 112"
         PrintString(51) = "22 111"
         PrintString(52) = "11 212"
         PrintString(53) = "21 211"
         PrintString(54) = "12 211"
         PrintString(55) = "11 122"
         PrintString(56) = "21 121"
         PrintString(57) = "12 121"
         PrintString(65) = "211 12"
         PrintString(66) = "121 12"
         PrintString(67) = "221 11"
         PrintString(68) = "112 12"
         PrintString(69) = "212 11"
         PrintString(70) = "122 11"
         PrintString(71) = "111 22"
         PrintString(72) = "211 21"
         PrintString(73) = "121 21"
         PrintString(74) = "112 21"
         PrintString(75) = "2111 2"
         PrintString(76) = "1211 2"
         PrintString(77) = "2211 1"
         PrintString(78) = "1121 2"
         PrintString(79) = "2121 1"
         PrintString(80) = "1221 1"
         PrintString(81) = "1112 2"
         PrintString(82) = "2112 1"
         PrintString(83) = "1212 1"
         PrintString(84) = "1122 1"
         PrintString(85) = "2 1112"
         PrintString(86) = "1 2112"
         PrintString(87) = "2 2111"
         PrintString(88) = "1 1212"
         PrintString(89) = "2 1211"
         PrintString(90) = "1 2211"
         PrintString(32) = "1 2121"
         PrintString(35) = ""
         PrintString(36) = "1 1 1 11"
         PrintString(37) = "11 1 1 1"
         PrintString(43) = "1 11 1 1"
         PrintString(45) = "1 1122"
         PrintString(47) = "1 1 11 1"
         PrintString(46) = "2 1121"
         PrintString(64) = ""
         PrintString(42) = "1 1221"

         'initialize char array values
         Dim narr As Integer = 1
         Dim xAdvance As Integer
         Dim ii, j As Integer
         Dim chr As Integer
         Dim PrintNumStr As String

         'determine number of bars
         Dim TmpStr As String = ChrW(1) & StrToDisplay.ToUpper() & ChrW(2)
         Dim yStart As Integer = 5
         ' Bars stop 1.5 font heights above the bottom, offset by the 5-pixel top margin; a
         ' 100-pixel box with a 16-pixel font gives 100 - 24 + 5 = 81.
         Dim yEnd As Integer = Convert.ToInt32(PictureBox1.Height - 1.5 * FontToUse.Height) + 5
         xAdvance = 5
         ' Width pass, with narr = 1: '1' costs 2 pixels, '2' costs 3 and a space costs 1. For
         ' "A", the start, "A" and stop patterns cost 13 each, so xAdvance goes from 5 to 44, then
         ' to 45 after the trailing gap, and the box becomes 50 wide.
         For ii = 0 To TmpStr.Length - 1
            chr = Asc(TmpStr(ii))

            ' Codes above 90 fall to index 0 and are skipped without width; the If covers every
            ' table slot left unassigned.
            If chr > 90 Then chr = 0
            PrintNumStr = If(PrintString(chr), "")

            For j = 0 To PrintNumStr.Length - 1
               Select Case PrintNumStr(j)
                  Case " "c
                     xAdvance = xAdvance + narr
                  Case "1"c
                     xAdvance = xAdvance + narr
                     xAdvance = xAdvance + narr
                  Case "2"c
                     xAdvance = xAdvance + narr
                     xAdvance = xAdvance + 2 * narr
               End Select
            Next j

         Next ii

         'counting done, so add on a space
         xAdvance = xAdvance + narr
         Dim barcodewidth As Int32 = xAdvance

         'set new width
         PictureBox1.Width = barcodewidth + 5

         ' Cleared after the resize so the whole new width starts white.
         PictureBoxClear2(PictureBox1, PictureBoxBackColor)


         'print barcode
         xAdvance = 5
         ' Drawing pass, mirroring the width pass step for step; each rectangle runs from xAdvance
         ' to xAdvance plus its width.
         For ii = 0 To TmpStr.Length - 1
            chr = Asc(TmpStr(ii))

            If chr > 90 Then chr = 0
            PrintNumStr = If(PrintString(chr), "")

            For j = 0 To PrintNumStr.Length - 1
               Select Case PrintNumStr(j)
                  Case " "c
                     PictureBoxDrawRectangle(PictureBox1, Color.White, xAdvance, yStart, xAdvance + narr, yEnd, 64)
                     xAdvance = xAdvance + narr
                  Case "1"c
                     PictureBoxDrawRectangle(PictureBox1, Color.White, xAdvance, yStart, xAdvance + narr, yEnd, 64)
                     xAdvance = xAdvance + narr
                     PictureBoxDrawRectangle(PictureBox1, Color.Black, xAdvance, yStart, xAdvance + narr, yEnd, 64)
                     xAdvance = xAdvance + narr
                  Case "2"c
                     PictureBoxDrawRectangle(PictureBox1, Color.White, xAdvance, yStart, xAdvance + narr, yEnd, 64)
                     xAdvance = xAdvance + narr
                     PictureBoxDrawRectangle(PictureBox1, Color.Black, xAdvance, yStart, xAdvance + 2 * narr, yEnd, 64)
                     xAdvance = xAdvance + 2 * narr
               End Select
            Next j

         Next ii

         ' Trailing white gap, matching the extra narr added after the width pass.
         PictureBoxDrawRectangle(PictureBox1, Color.White, xAdvance, yStart, xAdvance + narr, yEnd, 64)
         xAdvance = xAdvance + narr

         If (OptionMask And 1) = 0 Then   'print text string
            ' An AutoSize label measures the text so it can be centred under the bars. For bars
            ' ending at 45 and a 30-pixel label, the text starts at (45 - 30) \ 2 = 7.
            Dim rlbl As New Label
            rlbl.Font = FontToUse
            rlbl.Text = StrToDisplay
            rlbl.AutoSize = True
            rlbl.Refresh()
            Dim newX As Integer = ZeroOrGreaterInt32((xAdvance - rlbl.Width) \ 2)
            ' The text top sits one font height above the bottom, in the band left free below
            ' yEnd.
            Dim newY As Integer = Convert.ToInt32(PictureBox1.Height - FontToUse.Height)
            PictureBoxDrawText(PictureBox1, StrToDisplay, newX, newY, FontToUse, Color.Black, 0)
         End If
      Catch ex As Exception
         ' Failures go to ExceptionMessage instead of reaching the caller.
         ExceptionMessage(ex, "")
      End Try
   End Sub

End Module
End Namespace
