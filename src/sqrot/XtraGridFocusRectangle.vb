' Uses reflection to swap the painter held in XPaint's private static graphics field for a new
' MyXPaint instance.
#Region "Option directives, imports"

Option Explicit On
Option Infer Off
Option Strict On

Imports DevExpress.Utils.Paint
Imports System.Reflection

#End Region


Namespace sqrot
Public Module XtraGridFocusRectangle

    Public Sub XtraGridFocusRectangleBigBlack()
        Try
            Dim GraphicsField As FieldInfo
            GraphicsField = GetType(XPaint).GetField("graphics", BindingFlags.NonPublic Or BindingFlags.Static)
            ' Nothing is the target because the field is static; if GetField finds no such field,
            ' this line throws.
            GraphicsField.SetValue(Nothing, New MyXPaint())
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
