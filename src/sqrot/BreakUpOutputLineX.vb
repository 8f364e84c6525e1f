' Word-wraps one paragraph to a line width derived from Cpl and returns the lines joined by
' newlines. Each pass skips leading blanks, finds the furthest column allowed, backs up to a blank
' (or to a comma when bit &H1 is set) and trims trailing blanks. A word longer than the room is
' cut at the limit, with a warning when bit &H8 is set. The first line is indented by Indentation
' and later lines by Indentation plus IndentationOffset.
Option Explicit On

Imports System.Text ' Need this for for StringBuilder

Namespace sqrot
Module BreakUpOutputLineX
    Public Function BreakUpOutputLine(ByVal PassedStr As String, ByVal Indentation As Integer, ByVal IndentationOffset As Integer, ByVal Cpl As Integer, ByVal OptionMask As Short) As String
        '----------------------------------------------------------------------------------------------------
        '   This function breaks up a text pararaph into individual lines
        '   Doesn't disect a word unless it is too long to fit on one line
        '   Allows an offset - i.e., IndentationOffset - for the first line
        '----------------------------------------------------------------------------------------------------
        Dim CharToChkNum As Integer
        Dim ColEnd As Integer
        Dim ColStart As Integer
        Dim Cpl2 As Integer
        Dim Cplx As Integer
        Dim FirstLoopFlag As Boolean
        Dim IndentationIter As Integer
        Dim MsgBoxAssistantString As String
        Dim OkFlag As Boolean
        Dim SB As New System.Text.StringBuilder
        Dim SpaceBarFlag As Boolean
        Dim TooLongFlag As Boolean

        Try
            ' Columns are 1-based, hence Chars(x - 1). An empty string returns an empty result.
            Cplx = PassedStr.Length
            ColEnd = 0
            FirstLoopFlag = True

            IndentationIter = Indentation
            While ColEnd < Cplx
                ColStart = ColEnd
                OkFlag = True
                ' Moves ColStart to the next character above code 32. If only blanks remain, Exit
                ' While ends the wrap without adding a line.
                Do While OkFlag
                    ColStart = ColStart + 1
                    If ColStart > Cplx Then
                        OkFlag = False
                        Exit While
                    End If
                    If (Strings.Asc(PassedStr.Chars(ColStart - 1)) > 32) Then OkFlag = False
                Loop
                ' Later lines also lose IndentationOffset, matching their extra indentation.
                ' Example: "aaa bbb ccc" with Cpl 8, no indent and mask 0 gives ColStart 1 and
                ' ColEnd 9. Column 10 is "c", so the scan backs up to the blank at 8, and trimming
                ' leaves 7, producing "aaa bbb". The next pass starts at 9, and "ccc" fits.
                ColEnd = ColStart + Cpl - Indentation
                If Not (FirstLoopFlag) Then ColEnd = ColEnd - IndentationOffset
                Cpl2 = ColEnd
                TooLongFlag = False
                If ColEnd >= Cplx Then
                    ColEnd = Cplx
                Else
                    ' Starting one column past the limit lets a word that ends exactly at the
                    ' limit stay on the line when a blank follows it.
                    ColEnd = ColEnd + 1
                    SpaceBarFlag = True
                    While SpaceBarFlag
                        OkFlag = False
                        CharToChkNum = Strings.Asc(PassedStr.Chars(ColEnd - 1))
                        If CharToChkNum <= 32 Then
                            OkFlag = True
                        Else
                            If (OptionMask And &H1S) Then
                                If CharToChkNum = 44 Then
                                    '' Comma
                                    OkFlag = True
                                End If
                            End If
                        End If

                        ' After a too-long word, ColEnd sits on a non-blank character, so
                        ' TooLongFlag is what stops the loop.
                        If OkFlag OrElse TooLongFlag Then
                            CharToChkNum = 0
                        Else
                            CharToChkNum = 1
                        End If

                        If CharToChkNum Then
                            ColEnd = ColEnd - 1
                            If ColEnd < ColStart Then
                                TooLongFlag = True
                                If (OptionMask And &H8S) Then
                                    MsgBoxAssistantString = "BreakUpOutputLine: Word too long" & vbCrLf & vbCrLf & "     " & PassedStr.Substring(ColStart - 1, Cpl2 - ColStart + 1)
                                    Call MyMsgBox2X.MyMsgBoxExclamation(MsgBoxAssistantString)
                                End If
                                ColEnd = ColStart
                            End If
                        Else
                            SpaceBarFlag = False
                        End If
                    End While
                End If '' ColEnd >= Cplx

                If TooLongFlag Then
                    ' Hard cut at the precomputed limit, splitting the word; the next pass resumes
                    ' right after it.
                    ColEnd = Cpl2
                Else
                    ' Never passes ColStart, which is non-blank. After a comma break ColEnd
                    ' already sits on the comma, so the comma stays on this line.
                    While PassedStr.Chars(ColEnd - 1) <= " "
                        ColEnd = ColEnd - 1
                    End While
                End If


                ' Newlines go only between lines, so the result has no trailing newline.
                If Not (SB.Length = 0) Then SB.AppendLine()
                If IndentationIter > 0 Then SB.Append(Strings.Space(IndentationIter))
                SB.Append(PassedStr.Substring(ColStart - 1, ColEnd - ColStart + 1))
                If FirstLoopFlag Then
                    FirstLoopFlag = False
                    IndentationIter = Indentation + IndentationOffset
                End If

            End While

        Catch ex As System.Exception
            ' On error the lines built so far are still returned.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        BreakUpOutputLine = SB.ToString
    End Function

End Module
End Namespace
