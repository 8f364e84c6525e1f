' Opens a modal font-size dialog for a grid, seeded with the grid's current font size. The chosen
' size is written back only when the dialog returns OK, and any exception is passed to
' ExceptionMessage.
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace sqrot
Module XtraGridFontsizeX
Public Sub XtraGridFontsizeSelect(ByVal ParentForm As Form, _
                                  ByVal GridControl As GridControl)

    Dim frm As frmGridFontsize
    
    Try
        frm = New frmGridFontsize
        
        frm.FormCaption = "Grid Font Size"
        frm.FontSize = XtraGridFontSizeGet(GridControl)
    
        frm.ShowDialog(ParentForm)
        If frm.ReturnValue = MsgBoxResult.Ok Then XtraGridFontSizePut(GridControl, frm.FontSize)
        
        ' Disposed explicitly because closing a form shown with ShowDialog does not dispose it.
        frm.Dispose()
        frm = Nothing
        
    Catch ex As Exception
        ExceptionMessage(ex, "")
    End Try
End Sub
End Module
End Namespace
