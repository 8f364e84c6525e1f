Namespace sqrot
Module ColorDialogX
    ''' <summary>
    ''' Lets the user pick a colour, starting from SelectedColor, which takes the choice on OK and
    ''' stays as it was on Cancel. FullOpen opens the custom-colour part too.
    ''' </summary>
    Public Sub ColorDialog(ByRef SelectedColor As Color, ByVal FullOpen As Boolean)
        ColorDialogWithTitle(SelectedColor, "", FullOpen)
    End Sub

    ''' <summary>
    ''' ColorDialog with Title in the caption bar (empty keeps the standard caption). WinForms has
    ''' no Title for this dialog; Mono keeps its window in CommonDialog's private field "form".
    ''' </summary>
    Public Sub ColorDialogWithTitle(ByRef SelectedColor As Color, ByVal Title As String, ByVal FullOpen As Boolean)
        Try
            Using Dlg As New System.Windows.Forms.ColorDialog
                Dlg.Color = SelectedColor
                Dlg.FullOpen = FullOpen
                Dlg.AnyColor = True
                If Title.Length > 0 Then
                    Dim Fld As Reflection.FieldInfo = GetType(CommonDialog).GetField("form", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If Fld IsNot Nothing Then CType(Fld.GetValue(Dlg), Form).Text = Title
                End If
                If Dlg.ShowDialog() = DialogResult.OK Then SelectedColor = Dlg.Color
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
