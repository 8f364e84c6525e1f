Namespace sqrot
Module AskIntTwoValuesX
    ''' <summary>
    ''' Caption icon of frmAskIntTwoValues: an index into its CaptionImageList, NONE for none.
    ''' </summary>
    Public Enum AskTwoValuesIconIndex As Integer
        NONE = -1
        MULTIPLE_PLUS = 0
    End Enum

    ''' <summary>
    ''' Asks for two whole numbers, each in its own range, plus a check box. Value1, Value2 and
    ''' CheckBoxValue are written back and OkFlag set only on OK; Cancel leaves them as they were.
    ''' OptionMask bit 1 requires Value1 &lt;= Value2.
    ''' </summary>
    Public Sub AskIntTwoValuesWithCheckBox(ByVal CheckBoxCaption As String, ByRef CheckBoxValue As Boolean, ByVal Caption As String, ByVal Prompt1 As String, ByVal Min1 As Integer, ByVal Max1 As Integer, ByRef Value1 As Integer, ByVal Prompt2 As String, ByVal Min2 As Integer, ByVal Max2 As Integer, ByRef Value2 As Integer, ByRef OkFlag As Boolean, ByVal OptionMask As Integer, ByVal IconIndex As AskTwoValuesIconIndex)
        OkFlag = False
        Try
            Using Frm As New frmAskIntTwoValues
                Frm.FormCaption = Caption
                Frm.Header1 = Prompt1
                Frm.MinVal1 = Min1
                Frm.MaxVal1 = Max1
                Frm.Value1 = Value1
                Frm.Header2 = Prompt2
                Frm.MinVal2 = Min2
                Frm.MaxVal2 = Max2
                Frm.Value2 = Value2
                Frm.CheckBoxVisibleFlag = True
                Frm.CheckBoxCaption = CheckBoxCaption
                Frm.CheckBoxValue = CheckBoxValue
                Frm.OptionMask = CShort(OptionMask)
                Frm.CaptionIconId = IconIndex
                Frm.ShowDialog()
                OkFlag = Frm.OkayFlag
                If OkFlag Then
                    Value1 = Frm.Value1
                    Value2 = Frm.Value2
                    CheckBoxValue = Frm.CheckBoxValue
                End If
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
