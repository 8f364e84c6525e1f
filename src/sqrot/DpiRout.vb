' Converts a form's display resolution into horizontal and vertical scale factors relative to 96
' DPI, where a factor of 1 means no scaling.
Namespace sqrot
Module DpiRout

    '****************************************************************************
    '*  Module: DpiRout.vb
    '*  Contents:
    '*      DpiGetScaleFactorsByForm
    '****************************************************************************
#Region "macro DpiGetScaleFactorsByForm"
    Public Sub DpiGetScaleFactorsByForm(ByVal PassedForm As System.Windows.Forms.Form, _
                                        ByRef XScale As Single, _
                                        ByRef YScale As Single)
        Try
            Using graphics As System.Drawing.Graphics = PassedForm.CreateGraphics
                ' For example, a 144 DPI display gives 144 / 96 = 1.5.
                XScale = graphics.DpiX / 96.0F
                YScale = graphics.DpiY / 96.0F
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
            ' Falls back to 1 on failure, so callers multiplying by these factors keep sizes
            ' unchanged.
            XScale = 1.0F
            YScale = 1.0F
        End Try
    End Sub
#End Region
End Module
End Namespace
