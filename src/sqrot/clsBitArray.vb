' Keeps a set of bits addressed by integer indices from a chosen minimum to a chosen maximum,
' packed 32 to an Integer word, and converts between that set and comma-separated range text such
' as 2-4,7. Init, or either bound's setter, sizes the word array through UpdateLongArrayMaxIndex
' and marks the object ready. Every single-bit read or write first passes NotValidated, whose
' raised error is caught by the caller's Try block and reported through ExceptionMessage. The
' RangeString getter scans the bits with BitIsSet, while its setter checks every token before
' clearing and then setting bits with BitModify.
Namespace sqrot
Public Class clsBitArray

    ''' <summary>
    ''' False after construction, so any bit access before Init or a bound setter is rejected by
    ''' NotValidated.
    ''' </summary>
    Private InitializedFlag As Boolean = False

    ''' <summary>
    ''' Bit value 1 selects octal numbers in range text, both read and written; bit value 2 adds a
    ''' space after each comma, on output only.
    ''' </summary>
    Private RangeStringOptionMask As Short = 0 ' supports binary modifiers for range string input/output

    Private LocalMinBitIndex As Integer = 0
    Private LocalMaxBitIndex As Integer = LocalMinBitIndex

    ''' <summary>
    ''' Highest word index, equal to (LocalMaxBitIndex - LocalMinBitIndex) \ 32; for example, bounds
    ''' 0 to 63 give 1 (two words) and bounds 0 to 64 give 2.
    ''' </summary>
    Private LongArrayMaxIndex As Integer ' computed by UpdateLongArrayMaxIndex()
    ''' <summary>
    ''' Bit storage, with each index held relative to LocalMinBitIndex, so index LocalMinBitIndex is
    ''' relative bit 0 of word 0.
    ''' </summary>
    Private LongArray() As Integer

    Public Sub New()

        UpdateLongArrayMaxIndex()

        ' UpdateLongArrayMaxIndex has just set the flag True, so it is reset here to require an
        ' explicit Init.
        InitializedFlag = False

    End Sub

    Public Sub Init(NewMinBitIndex As Integer, NewMaxBitIndex As Integer, Optional SetAlLBitsFlag As Boolean = False)
        Try
            ' Reversed bounds are swapped rather than rejected, so Init(10, 0) behaves like
            ' Init(0, 10).
            If NewMinBitIndex > NewMaxBitIndex Then
                LocalMinBitIndex = NewMaxBitIndex
                LocalMaxBitIndex = NewMinBitIndex
            Else
                LocalMinBitIndex = NewMinBitIndex
                LocalMaxBitIndex = NewMaxBitIndex
            End If
            UpdateLongArrayMaxIndex()
            ' ReDim Preserve keeps the old words, so every word is overwritten here to give a
            ' defined starting state.
            If SetAlLBitsFlag = True Then
                SetAll()
            Else
                ClearAll()
            End If
            InitializedFlag = True
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub UpdateLongArrayMaxIndex()

        ' The span is inclusive, so a one-bit range (min equal to max) still gets one word.
        LongArrayMaxIndex = (LocalMaxBitIndex - LocalMinBitIndex) \ 32

        ReDim Preserve LongArray(LongArrayMaxIndex)

        ' Any resize, including one from the bound setters, makes the object usable.
        InitializedFlag = True

    End Sub

    Public Property MinBitIndex() As Integer
        Get

            Return LocalMinBitIndex

        End Get
        Set(ByVal Value As Integer)

            ' Raising the minimum above the maximum drags the maximum up with it, so min never
            ' exceeds max.
            If Value > LocalMaxBitIndex Then

                LocalMaxBitIndex = Value

            End If

            LocalMinBitIndex = Value

            UpdateLongArrayMaxIndex()

        End Set
    End Property

    Public Property MaxBitIndex() As Integer
        Get

            Return LocalMaxBitIndex

        End Get
        Set(ByVal Value As Integer)

            ' Lowering the maximum below the minimum drags the minimum down with it, keeping min
            ' no greater than max.
            If Value < LocalMinBitIndex Then

                LocalMinBitIndex = Value

            End If

            LocalMaxBitIndex = Value

            UpdateLongArrayMaxIndex()

        End Set
    End Property

    Public Property RangeString() As String

        Get

            Dim RangeStringBuilder As New System.Text.StringBuilder

            ' OctalFlag comes from option bit value 1 and ModFlag from option bit value 2.
            Dim OctalFlag, ModFlag As Boolean

            Dim LocalIndex As Integer

            ' A run of set bits is emitted when the first clear bit after it is met;
            ' TokenStopValue then still holds the previous index, which is the run's last bit.
            Dim TokenStartValue As Integer = 0

            Dim TokenStartDefined As Boolean = False ' False means start value is not defined

            Dim TokenStopValue As Integer = -1

            Try

                OctalFlag = Not (RangeStringOptionMask And 1) = 0
                ModFlag = Not (RangeStringOptionMask And 2) = 0

                ' Example: bounds 0 to 9 with bits 2, 3, 4 and 7 set give "2-4,7", or "2-4, 7"
                ' with option bit value 2; bits 8 to 10 in octal give "10-12".
                For LocalIndex = LocalMinBitIndex To LocalMaxBitIndex

                    If BitIsSet(LocalIndex) = True Then

                        If TokenStartDefined = False Then

                            TokenStartValue = LocalIndex
                            TokenStartDefined = True

                        End If

                    Else

                        If TokenStartDefined = True Then

                            If RangeStringBuilder.Length > 0 Then
                                RangeStringBuilder.Append(",")
                                If ModFlag = True Then RangeStringBuilder.Append(" ")
                            End If

                            ' A run of one bit is written as a single number instead of "n-n".
                            If TokenStartValue = TokenStopValue Then
                                If OctalFlag = True Then
                                    RangeStringBuilder.Append(Oct(TokenStartValue))
                                Else
                                    RangeStringBuilder.Append(TokenStartValue)
                                End If
                            Else
                                If OctalFlag = True Then
                                    RangeStringBuilder.Append(Oct(TokenStartValue) & "-" & Oct(TokenStopValue))
                                Else
                                    RangeStringBuilder.Append(CStr(TokenStartValue) & "-" & TokenStopValue.ToString)
                                End If
                            End If

                            TokenStartDefined = False ' False means start value is not defined

                        End If

                    End If

                    ' Updated after the checks above, so it trails LocalIndex by one while a clear
                    ' bit is being handled.
                    TokenStopValue = LocalIndex

                Next LocalIndex

                ' A run still open after the loop ends at LocalMaxBitIndex, which is the last
                ' value stored in TokenStopValue.
                If TokenStartDefined = True Then

                    If RangeStringBuilder.Length > 0 Then
                        RangeStringBuilder.Append(",")
                        If ModFlag = True Then RangeStringBuilder.Append(" ")
                    End If

                    If TokenStartValue = TokenStopValue Then
                        If OctalFlag = True Then
                            RangeStringBuilder.Append(Oct(TokenStartValue))
                        Else
                            RangeStringBuilder.Append(TokenStartValue.ToString)
                        End If
                    Else
                        If OctalFlag = True Then
                            RangeStringBuilder.Append(Oct(TokenStartValue) & "-" & Oct(TokenStopValue))
                        Else
                            RangeStringBuilder.Append(CStr(TokenStartValue) & "-" & TokenStopValue.ToString)
                        End If
                    End If

                End If

            Catch ex As Exception
                Call ExceptionMessage(ex, "")
            End Try

            Return (RangeStringBuilder.ToString)

        End Get

        Set(ByVal RangeStringArg As String)

            Try

                ' Create range array from input string
                Dim RangeStr As String
                ' Empty or Nothing input leaves no tokens, so the bits are simply cleared.
                If String.IsNullOrEmpty(RangeStringArg) = True Then
                    RangeStr = ""
                Else
                    ' Spaces and CR-LF become separators and a trailing comma is added; for
                    ' example, "1-3 , 5" becomes "1-3,,,5," before the loop below.
                    RangeStr = (RangeStringArg.Trim & ",").Replace(" ", ",").Replace(ControlChars.CrLf, ",")
                End If

                Dim PrevRangeStrLength As Integer = -1
                ' Repeats until the length stops changing, since one pass over ",,," leaves ",,";
                ' the example ends as "1-3,5,".
                Do Until RangeStr.Length = PrevRangeStrLength

                    PrevRangeStrLength = RangeStr.Length
                    RangeStr = RangeStr.Replace(",,", ",")

                Loop

                ' The trailing comma yields an empty last element, which the length checks below
                ' skip.
                Dim RangeArray() As String = Split(RangeStr, ",")

                ' validate all tokens

                Dim Index As Integer

                Dim ModFlag As Boolean

                ' Despite its name, this flag uses option bit value 1, the same bit the getter
                ' uses for octal output, so text read in octal matches octal text written.
                ModFlag = Not (RangeStringOptionMask And 1) = 0

                ' First pass only checks tokens; a nonzero RangeTokenCode from the decoder marks a
                ' rejected token.
                For Index = 0 To RangeArray.Length - 1

                    If RangeArray(Index).Length > 0 Then
                        Dim StartIndex, StopIndex As Integer
                        Dim RangeTokenCode As Short

                        If ModFlag = True Then
                            Call DecodeRangeTokenOctalX.DecodeRangeTokenOctal4(RangeArray(Index), LocalMinBitIndex, LocalMaxBitIndex, StartIndex, StopIndex, RangeTokenCode)
                        Else
                            Call DecodeRangeToken4X.DecodeRangeToken4(RangeArray(Index), LocalMinBitIndex, LocalMaxBitIndex, StartIndex, StopIndex, RangeTokenCode)
                        End If

                        If RangeTokenCode <> 0 Then

                            Dim msg As String = "Bad token encountered in range string" & ControlChars.CrLf & ControlChars.CrLf & "Token = " & RangeArray(Index) & ControlChars.CrLf & ControlChars.CrLf & "Reason = " & DecodeRangeToken4X.RangeTokenErrorText(RangeTokenCode) & ControlChars.CrLf & ControlChars.CrLf & "Range string = " & RangeStr
                            MsgBox(msg)

                            ' Returns before ClearAll, so a single bad token leaves every existing
                            ' bit unchanged.
                            Return

                        End If
                    End If
                Next Index


                ' Only reached once every token has passed, so the new set fully replaces the old
                ' one.
                ClearAll()


                ' decode tokens and set bits

                For Index = 0 To RangeArray.Length - 1

                    If RangeArray(Index).Length > 0 Then

                        Dim StartIndex, StopIndex, BitIndex As Integer
                        Dim RangeTokenCode As Short

                        If ModFlag = True Then
                            Call DecodeRangeTokenOctalX.DecodeRangeTokenOctal4(RangeArray(Index), LocalMinBitIndex, LocalMaxBitIndex, StartIndex, StopIndex, RangeTokenCode)
                        Else
                            Call DecodeRangeToken4X.DecodeRangeToken4(RangeArray(Index), LocalMinBitIndex, LocalMaxBitIndex, StartIndex, StopIndex, RangeTokenCode)
                        End If
                        ' Each token is decoded again to get its start and stop indices, and every
                        ' bit between them, inclusive, is set.
                        For BitIndex = StartIndex To StopIndex
                            BitModify(BitIndex, 1)
                        Next BitIndex
                    End If
                Next Index

            Catch ex As Exception
                Call ExceptionMessage(ex, "")
            End Try

        End Set

    End Property

    Public Sub ClearAll()

        Dim Index As Integer

        For Index = 0 To LongArrayMaxIndex
            LongArray(Index) = 0
        Next Index

    End Sub

    Public Sub InvertAll()

        Dim Index As Integer

        For Index = 0 To LongArrayMaxIndex
            ' Also flips the unused padding bits past LocalMaxBitIndex in the last word; those are
            ' never read because NotValidated rejects their indices.
            LongArray(Index) = Not LongArray(Index)
        Next Index

    End Sub

    Public Sub SetAll()

        Dim Index As Integer

        For Index = 0 To LongArrayMaxIndex
            ' -1 has all 32 bits on, so this also sets the padding bits of the last word.
            LongArray(Index) = -1
        Next Index
    End Sub

    Public Sub BitClear(BitIndex As Integer) ' disambiguate usage of Clear

        BitModify(BitIndex, 0)

    End Sub

    Public Sub BitSet(BitIndex As Integer) ' disambiguate usage of Set

        BitModify(BitIndex, 1)

    End Sub

    ''' <summary>
    ''' A ZeroOrOne of 0 clears the bit; any other value sets it.
    ''' </summary>
    Public Sub BitModify(BitIndex As Integer, ZeroOrOne As Short)

        Dim LongArrayIndex As Integer
        Dim BitMask As Integer = 1

        Dim ShiftValue As Short

        Dim LocalRelativeBitIndex As Integer

        Try

            ' An invalid index raises inside NotValidated, so control goes to the Catch below and
            ' the word array is left untouched.
            If NotValidated(BitIndex) = True Then Return

            LocalRelativeBitIndex = BitIndex - LocalMinBitIndex

            ' Example: minimum 0 and index 33 give word 1, position 1 and shift 30; relative
            ' position 0 gets the largest shift and position 31 none.
            LongArrayIndex = LocalRelativeBitIndex \ 32
            LocalRelativeBitIndex = LocalRelativeBitIndex And &H1F
            ShiftValue = 31 - LocalRelativeBitIndex

            ' At position 31 the shift is zero and the mask stays 1.
            If ShiftValue <> 0 Then BitMask = Shift32Left(BitMask, ShiftValue)

            If ZeroOrOne = 0 Then

                LongArray(LongArrayIndex) = (LongArray(LongArrayIndex) And (Not BitMask))
            Else

                LongArray(LongArrayIndex) = (LongArray(LongArrayIndex) Or BitMask)
            End If

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Function BitIsSet(BitIndex As Integer) As Boolean
        Try

            ' For an invalid index the raised error is caught below and the function falls through
            ' to return False.
            If NotValidated(BitIndex) = True Then Return False

            Dim LongArrayIndex As Integer
            Dim LocalRelativeBitIndex As Integer

            LocalRelativeBitIndex = BitIndex - LocalMinBitIndex
            LongArrayIndex = LocalRelativeBitIndex \ 32

            LocalRelativeBitIndex = LocalRelativeBitIndex And &H1F

            ' Uses the same shift count as BitModify, so a bit is read from the word position
            ' where it was written.
            Return (Shift32Right(LongArray(LongArrayIndex), 31 - LocalRelativeBitIndex) And &H1) = 1

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

        Return False

    End Function

    Public Function BitValue(BitIndex As Integer) As Short
        Try

            ' For an invalid index the error is reported by the Catch and the function returns 0.
            If NotValidated(BitIndex) = True Then Return 0

            Dim LongArrayIndex As Integer
            Dim LocalRelativeBitIndex As Integer

            LocalRelativeBitIndex = BitIndex - LocalMinBitIndex
            LongArrayIndex = LocalRelativeBitIndex \ 32

            LocalRelativeBitIndex = LocalRelativeBitIndex And &H1F

            ' Yields 0 or 1 as a Short, matching the value form that BitModify accepts.
            Return CShort(Shift32Right(LongArray(LongArrayIndex), 31 - LocalRelativeBitIndex) And &H1)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' The caller must size PassedBitArray to at least LongArrayMaxIndex + 1 elements; there is no
    ''' Try here, so a smaller array lets the exception reach the caller.
    ''' </summary>
    Public Sub GetBitArray(ByRef PassedBitArray() As Integer)

        Dim Index As Integer

        For Index = 0 To LongArrayMaxIndex
            ' Words are copied as stored, including any padding bits past LocalMaxBitIndex.
            PassedBitArray(Index) = LongArray(Index)
        Next Index

    End Sub

    Public Sub SetRangeStringOptionMask(OptionMask As Short)

        RangeStringOptionMask = OptionMask

    End Sub

    ''' <summary>
    ''' Returns False only for an index inside the inclusive bounds of a ready object; in every
    ''' other case Err.Raise throws, so callers rely on their own Catch instead of the True result.
    ''' </summary>
    Private Function NotValidated(BitIndex As Integer) As Boolean

        If InitializedFlag = False Then

            Err.Raise(vbObjectError + 32112, , "clsBitArray not initialized" & vbCrLf)

            Return True

        End If

        If BitIndex >= LocalMinBitIndex AndAlso BitIndex <= LocalMaxBitIndex Then

            Return False

        End If

        Err.Raise(vbObjectError + 32112, , "Invalid bit index" & vbCrLf & "Value " & BitIndex & " is not in range " & MinBitIndex & " to " & MaxBitIndex & vbCrLf)

        Return True

    End Function

End Class
End Namespace
