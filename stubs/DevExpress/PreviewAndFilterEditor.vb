' Part of the DevExpress stand-in (see Utils.vb): the row preview settings of a GridView (kept; the
' preview text is not drawn yet) and ColumnView.ShowFilterEditor, a small dialog that edits the view's
' filter criteria as text (the ActiveFilterString syntax).

Imports DevExpress.XtraGrid.Columns

Namespace DevExpress.XtraGrid.Views.Grid

    Partial Public Class GridOptionsView
        ''' <summary>Shows the text of the view's PreviewFieldName under each row.</summary>
        Public Property ShowPreview As Boolean
    End Class

    Partial Public Class GridView
        Public Property PreviewFieldName As String = ""
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

    Partial Public Class ColumnView
        ''' <summary>Lets the user edit the filter criteria; OK applies them (empty text clears the filter).</summary>
        Public Sub ShowFilterEditor(column As GridColumn)
            Using f As New Form With {.Text = "Filter Editor", .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False,
                                      .MaximizeBox = False, .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterParent,
                                      .ClientSize = New Size(420, 110)}
                Dim t As New TextBox With {.Bounds = New Rectangle(10, 10, 400, 50), .Multiline = True, .Text = ActiveFilterString}
                If t.Text = "" AndAlso column IsNot Nothing Then t.Text = "[" & column.FieldName & "] = "
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(250, 72, 75, 26)}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(335, 72, 75, 26)}
                f.Controls.AddRange(New Control() {t, ok, cancel})
                f.AcceptButton = ok : f.CancelButton = cancel
                If f.ShowDialog(Form.ActiveForm) = DialogResult.OK Then ActiveFilterString = t.Text.Trim()
            End Using
        End Sub
    End Class

End Namespace
