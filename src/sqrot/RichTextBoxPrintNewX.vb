Imports System.Drawing.Printing

Namespace sqrot
Module RichTextBoxPrintNewX
    Public Enum PRINT_OPTION As Integer
        NONE = 0
    End Enum

    ''' <summary>
    ''' Opens the print preview (with page setup and print) of Box's text, in Box's font and
    ''' colour, wrapped to the page margins and run on over as many pages as it needs. Title is
    ''' the preview caption and the print job's name.
    ''' </summary>
    Public Sub RichTextBoxPrintNew(ByVal Title As String, ByVal Box As RichTextBox, ByVal Options As PRINT_OPTION)
        Try
            Dim Text As String = Box.Text
            Dim Pos As Integer = 0
            Using Pd As New PrintDocument, TextBrush As New SolidBrush(Box.ForeColor)
                Pd.DocumentName = Title
                ' Preview and print each run the pages from the start.
                AddHandler Pd.BeginPrint, Sub(sender As Object, e As PrintEventArgs) Pos = 0
                AddHandler Pd.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        Dim NChar, NLine As Integer
                        Dim Rest As String = Text.Substring(Pos)
                        e.Graphics.MeasureString(Rest, Box.Font, e.MarginBounds.Size, StringFormat.GenericTypographic, NChar, NLine)
                        e.Graphics.DrawString(Rest.Substring(0, NChar), Box.Font, TextBrush, e.MarginBounds, StringFormat.GenericTypographic)
                        Pos += Math.Max(NChar, 1)
                        e.HasMorePages = (Pos < Text.Length)
                    End Sub
                PrintPreviewRout.PrintPreviewWithPageSetup(Pd, Title)
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
