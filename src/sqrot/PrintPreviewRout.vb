' Opens a modal CoolPrintPreviewDialog for a given PrintDocument after customising it. Two toolbar
' items get replacement images, the first two items show text beside their image, and the form
' gets a caption, icon, size and a key handler. The document and dialog are held in module fields
' only while the dialog is open and are cleared after it closes. Errors are passed to
' ExceptionMessage.
Imports System.Drawing.Printing
Imports System.Text
Imports System.Drawing
Imports System.Windows.Forms
Namespace sqrot
Module PrintPreviewRout
    ''' <summary>
    ''' Module-level references shared for the lifetime of one preview. They are set at entry and
    ''' reset to Nothing after ShowDialog returns.
    ''' </summary>
    Dim dlgPrintPreview As CoolPrintPreviewDialog
    Dim PrintDocument1 As PrintDocument
    Sub PrintPreviewWithPageSetup(PassedPrintDocument As PrintDocument, Optional FormCaption As String = "")
        'Print Preview with PageSetup, Printer Setup
        Dim MyBuilder As New StringBuilder
        Dim Myimagelist As ImageList
        Dim ToolStrip1 As ToolStrip
        Try
            PrintDocument1 = PassedPrintDocument
            dlgPrintPreview = New CoolPrintPreviewDialog()

            ' Assumes the dialog's second control is its ToolStrip. The cast throws if it is not,
            ' and the Catch below then reports the error.
            ToolStrip1 = CType(dlgPrintPreview.Controls(1), ToolStrip)
            With dlgPrintPreview
                'Replace Print Preview Toolstrip Items with custom icons
                MyBuilder.Length = 0
                MyBuilder.Append("AAEAAAD/////AQAAAAAAAAAMAgAAAFFTeXN0ZW0uRHJhd2luZywgVmVyc2lvbj0yLjAuMC4wLCBDdWx0")
                MyBuilder.Append("dXJlPW5ldXRyYWwsIFB1YmxpY0tleVRva2VuPWIwM2Y1ZjdmMTFkNTBhM2EFAQAAABVTeXN0ZW0uRHJh")
                MyBuilder.Append("d2luZy5CaXRtYXABAAAABERhdGEHAgIAAAAJAwAAAA8DAAAA7QAAAAKJUE5HDQoaCgAAAA1JSERSAAAA")
                MyBuilder.Append("EAAAABAIBgAAAB/z/2EAAAABc1JHQgCuzhzpAAAABGdBTUEAALGPC/xhBQAAAAlwSFlzAAAOwwAADsMB")
                MyBuilder.Append("x2+oZAAAAIJJREFUOE+djwEOwCAIA326P98CG+aUKssuMWKhVduBC+sXV+/dl9WPVMNhmqhRn5hufHeH")
                MyBuilder.Append("WtTeWJhMxno2TgHGaIRZhEizickc8IwXDE39N7EJda38uwplgOEHDka9CYuVUMMr0mikryjwgoQHxADD")
                MyBuilder.Append("qEXtDQGbHKJG/cinGysKc2s3ZV+SKXeTtFkAAAAASUVORK5CYIIL")
                ' The Base64 text is turned into bytes, and DeSerializeImage builds the image for
                ' toolbar item 1 from them. The item indices depend on the dialog's toolbar
                ' layout.
                ToolStrip1.Items(1).Image = DeSerializeImage(Convert.FromBase64String(MyBuilder.ToString))

                MyBuilder.Length = 0
                MyBuilder.Append("AAEAAAD/////AQAAAAAAAAAMAgAAAFFTeXN0ZW0uRHJhd2luZywgVmVyc2lvbj0yLjAuMC4wLCBDdWx0")
                MyBuilder.Append("dXJlPW5ldXRyYWwsIFB1YmxpY0tleVRva2VuPWIwM2Y1ZjdmMTFkNTBhM2EFAQAAABVTeXN0ZW0uRHJh")
                MyBuilder.Append("d2luZy5CaXRtYXABAAAABERhdGEHAgIAAAAJAwAAAA8DAAAAzgAAAAKJUE5HDQoaCgAAAA1JSERSAAAA")
                MyBuilder.Append("EAAAABAIBgAAAB/z/2EAAAABc1JHQgCuzhzpAAAABGdBTUEAALGPC/xhBQAAAAlwSFlzAAAOwwAADsMB")
                MyBuilder.Append("x2+oZAAAAGNJREFUOE/djtsKwDAIQ/10/7ybwQ6RuAz6tgOht3ioFZaIBEVGvkmWO5fEHRoCCJgkzmgI")
                MyBuilder.Append("HkGXxB4NwZ8EsY9s8iw5+gFKXUBy47lyuqARwzszg6AOf5BkCO+DlWNBYfq22QWg6NpHIS0wJQAAAABJ")
                MyBuilder.Append("RU5ErkJgggs=")
                ' Same process for toolbar item 11.
                ToolStrip1.Items(11).Image = DeSerializeImage(Convert.FromBase64String(MyBuilder.ToString))

                ' Items 0 and 1 show both image and text, with the image first.
                With ToolStrip1.Items(0)
                    .TextImageRelation = TextImageRelation.ImageBeforeText
                    .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                End With
                With ToolStrip1.Items(1)
                    .TextImageRelation = TextImageRelation.ImageBeforeText
                    .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                End With

                ' An empty or omitted FormCaption falls back to the default title.
                If String.IsNullOrEmpty(FormCaption) Then
                    .Text = "Print Preview"
                Else
                    .Text = FormCaption
                End If
                .StartPosition = FormStartPosition.CenterScreen

                'Replace Print Preview Form Icon with a printer icon
                MyBuilder.Length = 0
                MyBuilder.Append("AAEAAAD/////AQAAAAAAAAAMAgAAAFFTeXN0ZW0uRHJhd2luZywgVmVyc2lvbj0yLjAuMC4wLCBDdWx0")
                MyBuilder.Append("dXJlPW5ldXRyYWwsIFB1YmxpY0tleVRva2VuPWIwM2Y1ZjdmMTFkNTBhM2EFAQAAABVTeXN0ZW0uRHJh")
                MyBuilder.Append("d2luZy5CaXRtYXABAAAABERhdGEHAgIAAAAJAwAAAA8DAAAA8AAAAAKJUE5HDQoaCgAAAA1JSERSAAAA")
                MyBuilder.Append("EAAAABAIBgAAAB/z/2EAAAABc1JHQgCuzhzpAAAABGdBTUEAALGPC/xhBQAAAAlwSFlzAAAOwwAADsMB")
                MyBuilder.Append("x2+oZAAAAIVJREFUOE+djQEOgCAMA306P0e6ytykQ+MlhbK04yjoH1TS30CGUU0MJYV5iYV2IMOoJoaS")
                MyBuilder.Append("innCQjuQYXS5faMQilE2B+7nQDAK/Bn2yi1LfNNDopyXmPFjpSjbbZ7vgZvMCMkyDQ56GqGibHdeANLj")
                MyBuilder.Append("RpdbazKPodD8MZbn+zdx6W9Q7v0EHCch8MNzZXkAAAAASUVORK5CYIIL")
                ' The decoded image is wrapped in a new ImageList, and image 0 of that list is
                ' passed to FormSetIconFromImageList.
                Myimagelist = New ImageList
                Myimagelist.Images.Add(DeSerializeImage(Convert.FromBase64String(MyBuilder.ToString)))
                FormSetIconFromImageList(dlgPrintPreview, Myimagelist, 0, 0)

                ' Registered before ShowDialog, and paired with the removal call after the dialog
                ' returns.
                HandlerAddCloseFormOnEscapeOrControlQ(dlgPrintPreview)

                With dlgPrintPreview
                    .ShowIcon = True
                    .ClientSize = New System.Drawing.Size(900, 800)
                    .Location = New Point(29, 29)
                    .MinimumSize = New System.Drawing.Size(375, 250)
                    .Document = PrintDocument1
                    ' The zoom is set to 1.0 through the dialog's _preview member before the
                    ' dialog is shown.
                    ._preview.Zoom = 1.0
                    ' ShowDialog is modal, so the cleanup below runs only after the preview is
                    ' closed.
                    .ShowDialog()
                End With
                ' Removes the key handler and clears both module fields, so the next call starts
                ' fresh.
                HandlerRemoveCloseFormOnEscapeOrControlQ(dlgPrintPreview, 0)
                dlgPrintPreview = Nothing
                PrintDocument1 = Nothing
            End With
        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
