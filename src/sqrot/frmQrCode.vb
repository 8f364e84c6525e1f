' Shows a QR code image and its URL in a resizable window that opens near the bottom-right of
' SQROTX.FormRotation and keeps its size in the registry between sessions. Callers set URL before
' the form loads, since Load copies it into the link label and the picture's tooltip; the link,
' the picture's double-click and the menu all open that same URL. A user close is turned into a
' hide through FormRotation.QrHide unless CloseOkayFlag was set first.
Namespace sqrot
Public Class frmQrCode

    Const REG_WIDTH As String = "QR_SAVE_WIDTH"
    Const REG_HEIGHT As String = "QR_SAVE_HEIGHT"
    ''' <summary>
    ''' Set this to True before calling Close; otherwise FormClosing cancels the close.
    ''' </summary>
    Public CloseOkayFlag As Boolean = False 'the only way to close this form
    ''' <summary>
    ''' Load reads this only once, but the open-page handlers read it on every click.
    ''' </summary>
    Public URL As String = ""
    ''' <summary>
    ''' Makes the saved size and placement apply only on the first activation, not every time the
    ''' form regains focus.
    ''' </summary>
    Private ThisFormFtt As Boolean = True

    Private Sub Me_Activated(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Me.Activated
        Try
            If ThisFormFtt Then
                ThisFormFtt = False
                ' The saved size is read back with the form's minimum and maximum sizes as bounds.
                Dim AHt As Int32 = RegistryX.RegistryReadInt32WithRange( _
                               REG_HEIGHT, MinimumSize.Height, _
                               MaximumSize.Height, _
                               400)
                Dim AWd As Int32 = RegistryX.RegistryReadInt32WithRange( _
                               REG_WIDTH, MinimumSize.Width, _
                               MaximumSize.Width, _
                               400)
                With SQROTX.FormRotation
                    ' Places this window 32 pixels in from the rotation form's bottom-right
                    ' corner; with that form at Left 100, Width 800 and AWd 400, ALeft is
                    ' 100+800-400-32 = 468.
                    Dim ATop As Int32 = .Top + .Height - AHt - 32
                    Dim ALeft As Int32 = .Left + .Width - AWd - 32
                    Call Me.SetBounds(ALeft, ATop, AWd, AHt)
                End With
            End If
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, _
              ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The Static flag makes a FormClosing raised while this one is running return at once.
        Static InsideFormClosing As Boolean = False
        If InsideFormClosing Then
            Exit Sub
        End If
        InsideFormClosing = True

        Try
            ' Cancelling keeps the form alive so it can be shown again later with its image.
            If Not CloseOkayFlag Then
                e.Cancel = True
                Call SQROTX.FormRotation.QrHide()
            End If
            ' The size is saved on every close attempt, including cancelled ones, so the next
            ' first activation restores it.
            Call RegistryX.RegistryWriteInt32(REG_HEIGHT, Me.Height)
            Call RegistryX.RegistryWriteInt32(REG_WIDTH, Me.Width)
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try

        InsideFormClosing = False
    End Sub

    Private Sub Me_Resize(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Me.Resize
        MeResize()
    End Sub

    ''' <summary>
    ''' Keeps the picture square at the top-left, sized to the smaller client dimension; a 300 by
    ''' 250 client area gives a 250 by 250 picture.
    ''' </summary>
    Public Sub MeResize()
        Try
            Dim H As Int32 = Me.ClientRectangle.Height
            Dim W As Int32 = Me.ClientRectangle.Width
            Dim Max As Int32 = H
            If W < Max Then Max = W
            Call pictQr.SetBounds(0, 0, Max, Max)
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuHideWindow_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) _
               Handles mnuHideWindow.Click
        Try   'hide GUI display 
            Call SQROTX.FormRotation.QrHide()
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuPrint.Click
        Call ImageViewX.ImageView(Me, pictQr.Image, "Web QR Code", "", 0)
    End Sub

    Private Sub mnuMinimumSize_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) _
               Handles mnuMinimumSize.Click
        Try
            Dim W As Int32 = Me.Width
            Dim H As Int32 = Me.Height
            ' Shrinks while keeping the bottom-right corner fixed: Top and Left move by the height
            ' and width given up.
            Dim Top As Int32 = Me.Top + (H - MinimumSize.Height)
            Dim Left As Int32 = Me.Left + (W - MinimumSize.Width)
            Call Me.SetBounds(Left, Top, MinimumSize.Width, MinimumSize.Height)
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuMaximumSize_Click(ByVal sender As System.Object, _
              ByVal e As System.EventArgs) _
              Handles mnuMaximumSize.Click
        Try
            Dim W As Int32 = Me.Width
            Dim H As Int32 = Me.Height
            ' Grows while keeping the bottom-right corner fixed, so Top and Left move up and left
            ' by the added size.
            Dim Top As Int32 = Me.Top + (H - MaximumSize.Height)
            Dim Left As Int32 = Me.Left + (W - MaximumSize.Width)
            Call Me.SetBounds(Left, Top, MaximumSize.Width, MaximumSize.Height)
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub mnuUrl_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuOpenWebPage.Click
        Call sqrot.ShellRoutX.ShellOpenUrl(URL)
    End Sub

    Private Sub pictQr_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pictQr.DoubleClick
        Call sqrot.ShellRoutX.ShellOpenUrl(URL)
    End Sub

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LinkLabel1.Text = URL
        ToolTip1.SetToolTip(pictQr, URL)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Call sqrot.ShellRoutX.ShellOpenUrl(URL)
    End Sub
End Class
End Namespace
