' Holds pairs of tip-display colors in two parallel arrays. TipDispColorInit fills slots 1 to 5
' with built-in defaults and then lets any saved registry value replace each one. It must run
' before the arrays are read, because until then every slot holds the default Color value.
Namespace sqrot
Module TipDisplayColorsRout
    Public Const TIP_DISP_MAX_N_COLOR As Int32 = 5
    Const REG_TIP_DISP_COLOR_ONE_ARRAY As String = "TipDispColorOneArray"
    Const REG_TIP_DISP_COLOR_TWO_ARRAY As String = "TipDispColorTwoArray"
    ''' <summary>
    ''' The upper bound is 5, so each array has six slots. Slot 0 is never set here, and the two
    ''' arrays are used as pairs in slots 1 to 5.
    ''' </summary>
    Public TipDispColorOneArray(TIP_DISP_MAX_N_COLOR) As System.Drawing.Color
    Public TipDispColorTwoArray(TIP_DISP_MAX_N_COLOR) As System.Drawing.Color

    Public TipDispColorIndex As Int32 = TIP_DISP_MAX_N_COLOR
    Public Sub TipDispColorInit()
        Try

            TipDispColorOneArray(1) = HtmlRoutX.ColorFromHtmlColorStr("#BBFFFF")
            TipDispColorTwoArray(1) = System.Drawing.Color.White

            TipDispColorOneArray(2) = System.Drawing.Color.White
            TipDispColorTwoArray(2) = System.Drawing.Color.FromArgb(245, 245, 220)

            TipDispColorOneArray(3) = System.Drawing.Color.FromArgb(255, 255, 196)
            TipDispColorTwoArray(3) = System.Drawing.Color.FromArgb(196, 255, 255)

            TipDispColorOneArray(4) = HtmlRoutX.ColorFromHtmlColorStr("#FFE1FF")
            TipDispColorTwoArray(4) = HtmlRoutX.ColorFromHtmlColorStr("#FFFAF0")

            TipDispColorOneArray(5) = System.Drawing.Color.FromArgb(127, 255, 127)
            TipDispColorTwoArray(5) = System.Drawing.Color.FromArgb(255, 225, 255)

            ' Each default is passed in as the fallback, so a missing key keeps it. Keys are the
            ' constant plus the index, such as TipDispColorTwoArray3.
            For LoopIndex As Int32 = 1 To TIP_DISP_MAX_N_COLOR
                TipDispColorOneArray(LoopIndex) = RegistryX.RegistryReadColor(REG_TIP_DISP_COLOR_ONE_ARRAY & CStr(LoopIndex), TipDispColorOneArray(LoopIndex))
                TipDispColorTwoArray(LoopIndex) = RegistryX.RegistryReadColor(REG_TIP_DISP_COLOR_TWO_ARRAY & CStr(LoopIndex), TipDispColorTwoArray(LoopIndex))
            Next LoopIndex
        Catch Except As Exception
            ' If an error occurs partway through, it is reported and the remaining slots keep
            ' whatever they held.
            ExceptionRout.ExceptionMessage(Except, "")
        End Try
    End Sub

End Module
End Namespace
