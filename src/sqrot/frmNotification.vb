' A notice window that the caller fills by setting the public fields before showing it. Load sizes
' the window around Label1, with padding taken from the font size, then centers it on its owner
' and starts the fade timer when a fade time is set. Paint clips the window to rounded corners
' from its current size. The notice closes when another window is activated, when the fade count
' runs out, or from its popup menu.
Namespace sqrot
Public Class frmNotification
    '================================================================================
    Public FormCaption As String = String.Empty
    Public MsgStr As String = String.Empty
    ''' <summary>
    ''' Load tests only bit value 1, which calls WindowTitleBarShow with False; no other bit is read
    ''' here.
    ''' </summary>
    Public OptionMask As Short
    Public FontForText As System.Drawing.Font = New System.Drawing.Font("Microsoft Sans Serif", 24)
    ''' <summary>
    ''' Zero or negative means no fade; Load multiplies a positive value by 10 to get the number of
    ''' timer ticks.
    ''' </summary>
    Public FadeoutTimeSec As Integer = -1

    Private TimeLeft As Integer = 0
    ''' <summary>
    ''' Reciprocal of the starting tick count, so each tick gets its opacity by multiplying instead
    ''' of dividing.
    ''' </summary>
    Private OneOverOrigTimeLeft As Single = 1

    '================================================================================
    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.AllowTransparency = True


            If (OptionMask And 1) <> 0 Then
                ShowTitleBarX.WindowTitleBarShow(Me, False)
            End If

            If String.IsNullOrEmpty(FormCaption) Then
                Me.Text = My.Application.Info.AssemblyName
            Else
                Me.Text = FormCaption
            End If

            Dim vPadding As Integer
            With Me.Label1
                .Font = FontForText
                .Text = MsgStr
                ' Padding for each side: a 24-point font gives 24 / 1.5 = 16 pixels.
                vPadding = Convert.ToInt32(.Font.Size / 1.5)
            End With

            Me.BackColor = Me.Label1.BackColor

            Dim vh As Integer = Me.Label1.Height + vPadding * 2
            Dim vw As Integer = Me.Label1.Width + vPadding * 2
            ' Subtracting the client size from the outer size leaves the border and title height,
            ' so the client area comes out as exactly the label plus padding on both sides.
            Me.Height = Me.Height - Me.ClientSize.Height + vh
            Me.Width = Me.Width - Me.ClientSize.Width + vw

            '---------------------------------------------------------------
            FormSizeX.FormCenterOnParent(Me, Me.Owner)
            ' Runs after the resize, so the label is centered in the final client rectangle.
            CenterRout.LabelCenter(Me.Label1, Me.ClientRectangle.Width, Me.ClientRectangle.Height)


            '---------------------------------------------------------------
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

            If FadeoutTimeSec > 0 Then
                TimeLeft = FadeoutTimeSec * 10
                ' For example, 3 seconds gives 30 ticks and a factor of 1/30.
                OneOverOrigTimeLeft = Convert.ToSingle(1 / TimeLeft)
                Me.TimerFadeOut.Start()
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    '================================================================================
    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' The region is rebuilt on every paint from the current size: four 30-pixel corner arcs
        ' plus a rectangle covering the band between them.
        Dim _
        roundedRect As New Drawing2D.GraphicsPath, _
        diameter As Integer = 30
        Dim _
        r As New Rectangle(0, Me.Height - diameter, diameter, diameter), _
        rr As New Rectangle(Me.Width - diameter + 1, Me.Height - diameter, diameter, diameter)

        roundedRect.AddArc(0, 0, diameter, diameter, 180, 90)
        roundedRect.AddArc(Me.Width - diameter + 1, 0, diameter, diameter, 270, 90)
        roundedRect.AddRectangle(New Rectangle(0, 0 + diameter \ 2, Me.Width, Me.Height - diameter))
        roundedRect.AddArc(r, -270, 90)
        roundedRect.AddArc(rr, 360, 90)
        Dim oldRegion As Region = Me.Region
        Me.Region = New Region(roundedRect)
        ' The old region is released only after the new one is in place.
        If oldRegion IsNot Nothing Then oldRegion.Dispose()
        roundedRect.Dispose()

    End Sub

    '================================================================================
    Private Sub Me_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' Closes once another window is activated. Under Mono, LostFocus comes as soon as the notice
        ' is shown, and again while its window is destroyed. Only a notice still shown is closed.
        If Me.Visible Then Me.Close()
    End Sub

    '================================================================================
    Private Sub TimerFadeOut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerFadeOut.Tick
        TimeLeft -= 1
        If TimeLeft <= 0 Then
            TimerFadeOut.Stop()
            Me.Close()
        Else
            ' With 30 ticks, the first tick leaves 29, so opacity is 29/30, about 0.97.
            Dim vNewOpacity As Single = TimeLeft * OneOverOrigTimeLeft
            ' Opacity never drops to 0.1 or below: with 30 ticks it holds at 4/30, about 0.13,
            ' until the window closes.
            If vNewOpacity > 0.1 Then
                Me.Opacity = vNewOpacity
            End If
        End If
    End Sub

    '================================================================================
    Private Sub mnuPopupClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupClose.Click
        Me.Close()
    End Sub
    '================================================================================
    Private Sub mnuPopupCopyToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupCopyToClipboard.Click
        ' Copies the message text, not the caption.
        ClipboardX.ClipboardTextSet(Me.MsgStr, 0)
    End Sub
End Class
End Namespace
