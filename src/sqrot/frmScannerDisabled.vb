' A topmost notice window that, on its first activation after loading, centers itself horizontally
' near the bottom of the screen area reported by SystemMetricsX.ScreenGetDimensions and shows a
' pale red background. StartBlink runs a timer that alternates the background between red and
' white, then settles on red.
Namespace sqrot
Public Class frmScannerDisabled

    Private ThisFormFtt As Boolean = True
    Private NBlink As Integer = 0
    Private RedFlag As Boolean = True
    Private ColorRed As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 192, 192)

    'Form attivato
    Private Sub Me_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            'Se è la prima attivazione
            If ThisFormFtt Then
                ThisFormFtt = False

                'Imposta Collocazione sullo schermo
                Me.TopMost = True
                WindowRoutX.WindowSetTop(Me.Handle)

                'Centra Orizzontalmente e Allinea in basso
                Dim LeftA, TopA, WidthA, HeightA As Integer
                SystemMetricsX.ScreenGetDimensions(LeftA, TopA, WidthA, HeightA, 0)
                ' Integer division centers the client area, e.g. WidthA 1920 and client width 400
                ' give lx = LeftA + 760.
                Dim lx As Integer = LeftA + (WidthA - Me.ClientRectangle.Width) \ 2
                Dim ly As Integer = TopA + HeightA - Me.ClientRectangle.Height - 32
                ' Only Location is applied, so the zero width and height are ignored.
                Me.SetBounds(lx, ly, 0, 0, BoundsSpecified.Location)

                If RedFlag Then
                    Me.BackColor = ColorRed
                Else
                    Me.BackColor = Color.White
                End If
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ThisFormFtt = True
    End Sub

    Public Sub StartBlink()
        ' Thirty ticks toggle the color; the next tick stops the timer and forces red.
        NBlink = 30
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            If NBlink <= 0 Then
                Timer1.Stop()
                RedFlag = True
                ' Resetting RedFlag keeps a later StartBlink starting from red.
                Me.BackColor = ColorRed
            Else
                RedFlag = Not RedFlag

                If RedFlag Then Me.BackColor = ColorRed Else Me.BackColor = Color.White
                NBlink -= 1
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
End Class
End Namespace
