Namespace sqrot
''' <summary>
''' Shows the page at Url. The style sheet PassedStyleSheet, after the contents of the file
''' PassedCssFilename, is added to each page loaded. Size and place are kept in the registry under
''' RegistrySizeHeader and RegistryLocationHeader when given. No OptionMask4 bit is acted on here
''' (1 modeless and 2 modal fallback are WebBrowserX's).
''' </summary>
Partial Friend Class frmMyWebBrowser
    Inherits System.Windows.Forms.Form

    Public Url As String = String.Empty
    Public FormCaption As String = String.Empty
    Public CaptionIconId As MyMsgBox2X.MMB2 = MyMsgBox2X.MMB2.NONE
    Public OptionMask4 As Integer = 0
    Public RegistrySizeHeader As String = String.Empty
    Public RegistryLocationHeader As String = String.Empty
    Public PassedCssFilename As String = String.Empty
    Public PassedStyleSheet As String = String.Empty

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = FormCaption
            ImageListForMsgBoxInitialize()
            FormSetIconFromImageList(Me, ImageListForMsgBox, CaptionIconId, 1)
            If RegistrySizeHeader.Length > 0 Then
                Me.Size = New Size(RegistryReadInt32(RegistrySizeHeader & "Width", Me.Width), RegistryReadInt32(RegistrySizeHeader & "Height", Me.Height))
            End If
            If RegistryLocationHeader.Length > 0 Then
                Me.Location = New Point(RegistryReadInt32(RegistryLocationHeader & "Left", Me.Left), RegistryReadInt32(RegistryLocationHeader & "Top", Me.Top))
            End If
            If Url.Length > 0 Then WebBrowser1.Navigate(Url)
        Catch ex As Exception
            ExceptionMessage(ex, "URL = " & Url)
        End Try
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Try
            Dim StyleSheet As String = PassedStyleSheet
            If PassedCssFilename.Length > 0 AndAlso ExistFile(PassedCssFilename) Then
                Dim ErrFlag As Boolean
                StyleSheet = FileContentsReadString(PassedCssFilename, ErrFlag) & vbCrLf & StyleSheet
            End If
            If StyleSheet.Trim.Length > 0 Then WebBrowserStyleSheetAdd(WebBrowser1, StyleSheet)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' A maximized or minimized window keeps the size and place it had before.
            If Me.WindowState <> FormWindowState.Normal Then Exit Sub
            If RegistrySizeHeader.Length > 0 Then
                RegistryWriteInt32(RegistrySizeHeader & "Width", Me.Width)
                RegistryWriteInt32(RegistrySizeHeader & "Height", Me.Height)
            End If
            If RegistryLocationHeader.Length > 0 Then
                RegistryWriteInt32(RegistryLocationHeader & "Left", Me.Left)
                RegistryWriteInt32(RegistryLocationHeader & "Top", Me.Top)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Class
End Namespace
