Namespace sqrot
Module TextWidthAndHeightX
    ''' <summary>
    ''' Width in pixels of Text drawn in F, as a label or button would draw it.
    ''' </summary>
    Public Function FontGetTextWidth(ByVal F As Font, ByVal Text As String) As Integer
        Try
            Return TextRenderer.MeasureText(Text, F).Width
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Height in pixels of Text drawn in F; each line break in Text adds a line.
    ''' </summary>
    Public Function FontGetTextHeight(ByVal F As Font, ByVal Text As String) As Integer
        Try
            Return TextRenderer.MeasureText(Text, F).Height
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return 0
    End Function
End Module
End Namespace
