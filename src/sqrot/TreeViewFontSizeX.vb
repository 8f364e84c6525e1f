' Lets the user change a TreeView's font through a dialog: either just the point size with
' frmGridFontsize, or the name, size, bold and italic with FontDialogWithBoldAndItalic. The font
' is replaced only when the dialog reports confirmation, and exceptions go to ExceptionMessage.
Option Explicit On
Option Strict On

Imports DevExpress.Utils
Imports sqrot.FontRout
Namespace sqrot
Module TreeViewFontSizeX


    ''' <summary>
    ''' Changed TreeView  Font Size with Input box Dialog 
    ''' </summary>
    ''' <param name="TreeView1"></param>
    ''' <remarks></remarks>
    Public Sub TreeViewFontsize(ByVal TreeView1 As TreeView)
        Try

            Dim FrmFontsize As New frmGridFontsize
            FrmFontsize.FormCaption = "TreeView Font Size"
            ' CShort rounds the point size to a whole number, so 9.75 points shows as 10.
            FrmFontsize.FontSize = CShort(TreeView1.Font.SizeInPoints)
            FrmFontsize.ShowDialog()
            If FrmFontsize.ReturnValue = MsgBoxResult.Ok Then
                TreeView1.Font = FontChangeSize(TreeView1.Font, FrmFontsize.FontSize)
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
            FrmFontsize.Dispose()
            FrmFontsize = Nothing

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Change TreeView1 Font in NameSizeBoldItalic
    ''' </summary>
    ''' <param name="TreeView1"></param>
    ''' <remarks></remarks>
    Public Sub TreeViewFont(ByVal TreeView1 As TreeView)
        Try
            Dim TempFontName As String = TreeView1.Font.Name
            Dim tempfontsize As Single = TreeView1.Font.Size
            Dim tempfontbold As Boolean = TreeView1.Font.Bold
            Dim tempfontitalic As Boolean = TreeView1.Font.Italic
            Dim tempfontok As Boolean

            Call FontDialogWithBoldAndItalic(TempFontName, tempfontsize, tempfontbold, tempfontitalic, tempfontok, 128)

            ' If the dialog is not confirmed, the current font is kept.
            If tempfontok Then
                TreeView1.Font = FontNameSizeBoldItalic(TempFontName, tempfontsize, tempfontbold, tempfontitalic)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub


End Module
End Namespace
