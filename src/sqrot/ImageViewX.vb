Namespace sqrot
Module ImageViewX
    ''' <summary>
    ''' Shows Img in frmImageView over Owner until the user closes it. PathnameForSave is offered
    ''' by Save As; OptionMask goes to the form (1 centre on Owner, 2 fixed dialog, 8 no Tools
    ''' menu).
    ''' </summary>
    Public Sub ImageView(ByVal Owner As Form, ByVal Img As Image, ByVal Caption As String, ByVal PathnameForSave As String, ByVal OptionMask As Integer)
        Try
            Using Frm As New frmImageView
                ' A 32bpp copy: Mono's PictureBox (double-buffered) paints nothing of a 24bpp image
                ' shown at its own size, such as the QR code's PNG.
                Frm.PictureBox1.Image = New Bitmap(Img)
                Frm.FormCaption = Caption
                Frm.PathnameForSave = PathnameForSave
                Frm.OptionMask = CShort(OptionMask)
                Frm.ShowDialog(Owner)
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
