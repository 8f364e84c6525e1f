Namespace sqrot
Module AskIntNewX
    ''' <summary>
    ''' Caption icon of the number prompt: a MasterImageList index (SQROTX.MIL), NONE for none.
    ''' </summary>
    Public Enum Ask2IconIndex As Integer
        NONE = -1
        FIND_BY_NUMBER = MIL.FIND
        LINE_NUMBER = MIL.NAV_SPECIFIC
    End Enum

    ''' <summary>
    ''' AskInt32Owner over the active form.
    ''' </summary>
    Public Sub AskInt32(ByVal Caption As String, ByVal Prompt As String, ByRef Value As Integer, ByRef OkFlag As Boolean, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal OptionMask As Integer, Optional ByVal IconIndex As Ask2IconIndex = Ask2IconIndex.NONE)
        AskInt32Owner(Nothing, Caption, Prompt, Value, OkFlag, MinValue, MaxValue, OptionMask, IconIndex)
    End Sub

    ''' <summary>
    ''' Asks for a whole number from MinValue to MaxValue in frmAskIntNew. Value is written back
    ''' and OkFlag set only on OK; on Cancel Value stays as it was. OptionMask: 2 Min/Max buttons,
    ''' 4 start from Value (with Reset), 8 start selected, 64 wide prompt, 128 bold prompt.
    ''' </summary>
    Public Sub AskInt32Owner(ByVal Owner As Form, ByVal Caption As String, ByVal Prompt As String, ByRef Value As Integer, ByRef OkFlag As Boolean, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal OptionMask As Integer, ByVal IconIndex As Ask2IconIndex)
        Try
            Dim Answer As Double = Value
            OkFlag = MeAsk(Owner, Caption, Prompt, Answer, MinValue, MaxValue, OptionMask, IconIndex, True)
            If OkFlag Then Value = CInt(Answer)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' AskInt32 for a Long. The number travels as a Double, so beyond 2^53 it is the nearest one.
    ''' </summary>
    Public Sub AskInt64(ByVal Caption As String, ByVal Prompt As String, ByRef Value As Long, ByRef OkFlag As Boolean, ByVal MinValue As Long, ByVal MaxValue As Long, ByVal OptionMask As Integer, ByVal IconIndex As Ask2IconIndex)
        Try
            Dim Answer As Double = Value
            OkFlag = MeAsk(Nothing, Caption, Prompt, Answer, MinValue, MaxValue, OptionMask, IconIndex, True)
            ' Long.MaxValue becomes 2^63 as a Double, one past the end of Long.
            If OkFlag Then Value = If(Answer >= Long.MaxValue, Long.MaxValue, CLng(Answer))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' AskInt32 for any real number; a decimal point and an exponent may be typed.
    ''' </summary>
    Public Sub AskDouble(ByVal Caption As String, ByVal Prompt As String, ByRef Value As Double, ByRef OkFlag As Boolean, ByVal MinValue As Double, ByVal MaxValue As Double, ByVal OptionMask As Integer)
        Try
            Dim Answer As Double = Value
            OkFlag = MeAsk(Nothing, Caption, Prompt, Answer, MinValue, MaxValue, OptionMask, Ask2IconIndex.NONE, False)
            If OkFlag Then Value = Answer
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the prompt and returns True on OK, with the entry in Value.
    ''' </summary>
    Private Function MeAsk(ByVal Owner As Form, ByVal Caption As String, ByVal Prompt As String, ByRef Value As Double, ByVal MinValue As Double, ByVal MaxValue As Double, ByVal OptionMask As Integer, ByVal IconIndex As Ask2IconIndex, ByVal IntegerFlag As Boolean) As Boolean
        Try
            Using Frm As New frmAskIntNew
                Frm.FormCaption = Caption
                Frm.PromptStr = Prompt
                Frm.ValueToEdit = Value
                Frm.MinVal = MinValue
                Frm.MaxVal = MaxValue
                Frm.OptionMask = OptionMask
                Frm.IconIndex = IconIndex
                Frm.IntegerFlag = IntegerFlag
                Frm.ShowDialog(Owner)
                If Frm.OkayFlag Then Value = Frm.ValueToEdit
                Return Frm.OkayFlag
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return False
    End Function
End Module
End Namespace
