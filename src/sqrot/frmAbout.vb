' Shows the program's About window. On load it fills labels with the web site, the database folder
' (without a trailing backslash) and a version string, and sets the form icon and close-button
' picture. Each time the window is activated, the program-name and revision labels are recentred.
' The paint handler draws a white, black-outlined ellipse and four coloured squares. The web-site
' image and link share one routine that checks the connection before opening the URL; other
' buttons open the email client or the program or database folders in Explorer.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace sqrot
Friend Class frmAbout
    Inherits System.Windows.Forms.Form
    '--------------------------------------------------------------------------------
    '   frmAbout.frm - About screen - SQROT
    '================================================================================


    Dim EllipseLeft As Integer = 48
    ''' <summary>
    ''' These pixel bounds are used only by Me_Paint for the ellipse, so its right edge is at 48 +
    ''' 378 = 426 and its bottom at 71 + 267 = 338.
    ''' </summary>
    Dim EllipseTop As Integer = 71
    Dim EllipseWidth As Integer = 378
    Dim EllipseHeight As Integer = 267
    '================================================================================

    Private Sub Me_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        '----------------------------------------------------------------
        ' I don't know why, but this method is needed to fix label
        ' widths. Setting AutoSize = True on the labels just doesn't
        ' work and doesn't center properly.
        MeResize()
    End Sub

    ''' <summary>
    ''' Any failure in the steps below, including an empty DatabaseFolder making Substring(-1)
    ''' throw, jumps to the handler, so labels set after the failing step keep their designer text.
    ''' </summary>
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try


            '----------------------------------------------------------------
            Dim DBFolderName As String

            lblWebSite.Text = "https://www.squaredance.example/"

            HandlerAddCloseFormOnEscapeOrControlQ(Me)
            SetPictureRout.FormSetIcon(Me, 35)
            SetPictureRout.ButtonSetPicture(cmdClose, 32, 0)

            ' remove "\" from end of database folder
            If DatabaseFolder.Substring(DatabaseFolder.Length - 1) = "\" Then
                ' Mid$ is 1-based and keeps Length - 1 characters, so "C:\Data\" becomes
                ' "C:\Data".
                DBFolderName = Mid$(DatabaseFolder, 1, DatabaseFolder.Length - 1)
            Else
                DBFolderName = DatabaseFolder
            End If

            lblDatabaseFolder.Text = "Database folder is " & DBFolderName
            lblRevisionAndDate.Text = ProgramVersion(14)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub imageWebSite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imageWebSite.Click
        MeOpenWebSite()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    
    Private Sub lblEmailAddress_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEmailAddress.LinkClicked
        ShellOpenEmail("author@squaredance.example", "SQROT")
    End Sub

    Private Sub lblWebSite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWebSite.LinkClicked
        MeOpenWebSite()
    End Sub

    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try

            Dim ellipseArea As New System.Drawing.Rectangle _
                (EllipseLeft, EllipseTop, EllipseWidth, EllipseHeight)
            ' The Using block disposes the brush and all five pens when drawing ends, even if a
            ' draw call throws.
            Using whiteBrush As New System.Drawing.SolidBrush(System.Drawing.Color.White), _
                blackPen As New System.Drawing.Pen(System.Drawing.Color.Black, 1), _
                redPen As New System.Drawing.Pen(System.Drawing.Color.Red, 4), _
                limePen As New System.Drawing.Pen(System.Drawing.Color.Lime, 4), _
                yellowPen As New System.Drawing.Pen(System.Drawing.Color.Yellow, 4), _
                cyanPen As New System.Drawing.Pen(System.Drawing.Color.Cyan, 4)
                ' The fill comes before the outline so the white area does not cover the one-pixel
                ' black border.
                e.Graphics.FillEllipse( _
                    whiteBrush, _
                    ellipseArea)
                e.Graphics.DrawEllipse( _
                    blackPen, _
                    ellipseArea)

                ' Each pair of 33-pixel squares is offset by 16 pixels in both directions, so the
                ' second square drawn overlaps the first; the right-hand pair at 424 and 408
                ' mirrors the left-hand pair.
                e.Graphics.DrawRectangle( _
                    redPen, _
                    24, 8, 33, 33)
                e.Graphics.DrawRectangle( _
                    limePen, _
                    40, 24, 33, 33)

                e.Graphics.DrawRectangle( _
                    yellowPen, _
                    424, 8, 33, 33)
                e.Graphics.DrawRectangle( _
                    cyanPen, _
                    408, 24, 33, 33)
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeResize()
        Dim WidthPixels As Integer
        Dim HeightPixels As Integer

        Try
            ' WidthPixels is then the width both labels are centred across; HeightPixels is not
            ' read afterwards.
            GetScaleWidthHeight(Me, WidthPixels, 100, HeightPixels, 100)

            'Program label
            LabelCenterX(lblProgramName, WidthPixels)

            LabelCenterX(lblRevisionAndDate, WidthPixels)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdOpenFolderExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenFolderExe.Click
        ' The folder holding the executable is opened, not the database folder used by the next
        ' handler.
        ShellOpenFolderWithExplorer(AppExeFolder(), 0)
    End Sub

    Private Sub cmdOpenFolderDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenFolderDatabase.Click
        ShellOpenFolderWithExplorer(DatabaseFolder, 0)
    End Sub
    ''' <summary>
    ''' Both the web-site image and the link label call this routine, so both clicks do the same
    ''' connection check before opening the site.
    ''' </summary>
    Private Sub MeOpenWebSite()
        ' When the check fails, the routine returns without opening the URL.
        If Not GotInternetConnection("About.OpenWebSite", True) Then Exit Sub

        ShellOpenUrl("https://www.squaredance.example/")
    End Sub
End Class
End Namespace
