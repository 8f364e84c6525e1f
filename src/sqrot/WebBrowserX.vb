' Opens a frmMyWebBrowser form, either as a free window or as a child of an MDI parent, after
' copying every argument onto the form's properties. Bit 1 of OptionMask4 picks modeless display.
' When that bit is clear, or when a modeless Show throws and bit 2 is set, the form is shown
' modally and then closed once the dialog returns. Any other exception is reported through
' ExceptionMessage with the URL and the mask.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Namespace sqrot
Module WebBrowserX

    Sub MyWebBrowser(ByVal Mmb2IconId As MyMsgBox2X.MMB2, ByVal Url As String, ByVal FormCaption As String, ByVal RegistrySizeHeader As String, ByVal RegistryLocationHeader As String, ByVal PassedCssFilename As String, ByVal PassedStyleSheet As String, ByVal OptionMask4 As Integer)
        ' ModalResult is True unless bit 1 is set. For example, OptionMask4 = 3 means modeless
        ' first, with a modal fallback.
        Dim ModalResult As Boolean = ((OptionMask4 And 1) = 0)
        Dim frm As frmMyWebBrowser
        Try
            frm = New frmMyWebBrowser
            With frm
                .Url = Url
                .FormCaption = FormCaption
                .CaptionIconId = Mmb2IconId
                .OptionMask4 = OptionMask4
                .RegistrySizeHeader = RegistrySizeHeader
                .RegistryLocationHeader = RegistryLocationHeader
                .PassedCssFilename = PassedCssFilename
                .PassedStyleSheet = PassedStyleSheet
                If (Not ModalResult) Then
                    Try
                        .Show()
                    Catch ex As Exception
                        ' A failed Show reaches the modal path only when bit 2 is set. Otherwise
                        ' the exception is swallowed and no form is displayed.
                        If ((OptionMask4 And 2) <> 0) Then ModalResult = True
                    End Try
                End If
                If (ModalResult) Then
                    .ShowDialog()
                    .Close()
                    frm = Nothing
                End If
            End With
        Catch ex As Exception
            ' The mask is written as a VB octal literal, so 3 gives "&O3" and 10 gives "&O12".
            Dim ErrorText As String = "URL = " + Url + vbNewLine + vbNewLine + _
            "OptionMask4 = " + "&O" + Oct(OptionMask4)
            ExceptionMessage(ex, ErrorText)
        End Try
    End Sub

    Sub MyWebBrowserMdiChild(ByVal MdiParent As System.Windows.Forms.Form, ByVal Mmb2IconId As MyMsgBox2X.MMB2, ByVal Url As String, ByVal FormCaption As String, ByVal RegistrySizeHeader As String, ByVal RegistryLocationHeader As String, ByVal PassedCssFilename As String, ByVal PassedStyleSheet As String, ByVal OptionMask4 As Integer)
        Dim ModalResult As Boolean = ((OptionMask4 And 1) = 0)
        Try
            Dim frm As New frmMyWebBrowser
            With frm
                .MdiParent = MdiParent
                .Url = Url
                .FormCaption = FormCaption
                .CaptionIconId = Mmb2IconId
                .OptionMask4 = OptionMask4
                .RegistrySizeHeader = RegistrySizeHeader
                .RegistryLocationHeader = RegistryLocationHeader
                .PassedCssFilename = PassedCssFilename
                .PassedStyleSheet = PassedStyleSheet
                If (Not ModalResult) Then
                    Try
                        .Show()
                        ' Switching a maximized child to Normal and back makes it maximize again
                        ' after it has been attached and shown.
                        If (.WindowState = FormWindowState.Maximized) Then
                            .WindowState = FormWindowState.Normal
                            .WindowState = FormWindowState.Maximized
                        End If
                    Catch ex As Exception
                        If ((OptionMask4 And 2) <> 0) Then ModalResult = True
                    End Try
                End If
                If (ModalResult) Then
                    ' WinForms refuses ShowDialog on an MDI child, so the parent link is cleared
                    ' before the modal fallback.
                    .MdiParent = Nothing
                    .ShowDialog()
                    .Close()
                End If
            End With
        Catch ex As Exception
            Dim ErrorText As String = "URL = " + Url + vbNewLine + vbNewLine + _
            "OptionMask4 = " + "&O" + Oct(OptionMask4)
            ExceptionMessage(ex, ErrorText)
        End Try
    End Sub

End Module
End Namespace
