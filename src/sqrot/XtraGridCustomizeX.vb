' Shows a modal grid customization dialog set up with the caller's grid, data information, name
' and output folder, and reports any exception through the shared exception routine.
Imports DevExpress
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors

Namespace sqrot
Module XtraGridCustomizeX
    Public Sub XtraGridCustomize(ByVal GridControl As GridControl, ByRef GridInfo As clsGridDataInformation, ByVal GridName As String, ByVal OutputFolder As String)
        Try
            Dim frm As New frmXtraGridCustomize
            frm.GridControl = GridControl
            frm.GridInfo = GridInfo
            frm.GridName = GridName
            frm.OutputFolder = OutputFolder
            ' When a form is active, it owns the dialog; otherwise the dialog is shown without an
            ' owner.
            If Form.ActiveForm Is Nothing Then
                frm.ShowDialog()
            Else
                frm.ShowDialog(Form.ActiveForm)
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
