Imports System.Windows.Forms
Imports System.IO
Imports DevExpress.XtraEditors

Namespace sqrot
Module HtmlRout2
    '
    Public Sub HtmlCreateBlankFile(ByVal BlankPathname As String, _
                                    Optional ByVal CssPathname As String = "")
        Dim SsError As Boolean
        Dim FObj As TextWriter
        Try
            ' An existing file is left untouched, whatever it contains.
            If VdcMisc.ExistFile(BlankPathname) Then Exit Sub
            ' SsError is checked right after this call, so TextWriterOpen is expected to set it
            ' when the file cannot be opened.
            FObj = TextWriterRout.TextWriterOpen(BlankPathname, SsError, 0)
            ' If the writer cannot be opened, the routine returns without reporting anything
            ' further.
            If SsError Then Exit Sub

            With FObj  'TextWriter variable
                .WriteLine("<!DOCTYPE HTML>")
                .WriteLine("<HTML>")
                .WriteLine("<HEAD>")
                If Not String.IsNullOrEmpty(CssPathname) Then
                    .WriteLine("<LINK REL=" + Chr(34) + "STYLESHEET" + Chr(34) + _
                            " TYPE=" + Chr(34) + "text/css" + Chr(34) + _
                            " HREF=" + Chr(34) + "file://" + CssPathname + Chr(34) + _
                            ">")
                End If
                .WriteLine("</HEAD>")
                ' The body is written empty with only an inline default font, so the file is a
                ' bare page skeleton.
                .WriteLine("<BODY STYLE=" + Chr(34) + "font-family:Verdana, Arial, Helvetica, sans-serif; font-size:10pt;" + Chr(34) + ">")
                .WriteLine("</BODY>")
                .WriteLine("</HTML>")

            End With
            TextWriterRout.TextWriterClose(FObj)
        Catch ex As Exception
            ' Any exception, such as an I/O error while writing, goes to ExceptionMessage with an
            ' empty extra message and is not rethrown.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
    '*
End Module
End Namespace
