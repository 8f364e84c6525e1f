Namespace sqrot
Module IFld4X
    '*************************************************
    '  This function Extracts the integer value from a Long.
    '
    '  The passed long 'value' is shifted left by 'StartBit' bits and then shifted right by
    '     (31-EndBit+StartBit) to strip the extraneous right significant bits.
    '*************************************************/
    Function IFld4(StartBit As Short,
                   EndBit As Short,
                   IWord4 As Integer) As Integer

        Dim LI, LV, LS As Integer

        LI = StartBit
        ' Expects 0 <= StartBit <= EndBit <= 31. For example, StartBit 4 and EndBit 7 shift left 4
        ' and then right 28, leaving a 4-bit field.
        LV = EndBit - StartBit - 31

        If LI = 0 Then
            LS = IWord4
        Else
            LS = Shift32Left(IWord4, LI)
        End If

        ' LV is zero only for the whole word, StartBit 0 and EndBit 31, so no shift is made.
        If LV = 0 Then
            Return LS
        Else
            Return Shift32Right(LS, -LV)
        End If
        'even though logical shift not arithmatic shift, arithmatic shift must be used
        'so vb will replace right most missing bits with zeros
    End Function

    '**************************************************************************
    '  Set a Long field in a Long to an integer value
    '
    '    This function takes the previous value of the Long and creates a mask and uses vb And
    '    to clear the field.  It then shifts the new integer so the new value is in the correct
    '    column.  Then, the function uses Or to insert the new value into the cleared field.
    Sub Ifld4Set(ValueToInsert4 As Integer,
                 StartBit As Short,
                 EndBit As Short,
                 ByRef IWord4 As Integer)

        Dim LI, LV, LV1, LV2, LMask As Integer

        LI = StartBit
        LV1 = EndBit - StartBit - 31
        LV2 = 31 - EndBit

        ' In VB this literal is the Integer -1, with all 32 bits set.
        LMask = &HFFFFFFFF
        If LI <> 0 Then
            LMask = Shift32Left(LMask, LI)
        End If

        If LV1 <> 0 Then
            ' With StartBit 4 and EndBit 7, the mask is shifted left 4, right 28 and left 24, so
            ' only the field's four bits remain set.
            LMask = Shift32Right(LMask, -LV1)
        End If

        If LV2 <> 0 Then
            LMask = Shift32Left(LMask, LV2)
        End If

        LI = 31 - EndBit + StartBit
        LV1 = -StartBit
        LV = ValueToInsert4

        ' The value is shifted left 28 and back right 4 for the same field, landing where the mask
        ' is set.
        If LI <> 0 Then
            LV = Shift32Left(LV, LI)
        End If

        If LV1 <> 0 Then
            LV = Shift32Right(LV, -LV1)
        End If

        ' The old field bits are cleared before the new value is or'ed in.
        IWord4 = LV Or (IWord4 And Not LMask)
        'even though logical shift not arithmatic shift, arithmatic shift must be used
        'so vb will replace right most missing bits with zeros
    End Sub

End Module
End Namespace
