' A dialog for choosing a font, a foreground color and a background color, previewed on a sample
' label and handed back through public fields. The caller sets CurTitle, CurFont, CurForeColor and
' CurBackColor before showing it. Load snapshots them as the originals and resets the label to
' them. The font and color buttons open pickers, apply the result to the label and mark the dialog
' modified, which enables OK and Reset. Reset restores the originals. OK copies the label's font
' and colors back into the Cur fields and sets ModifiedFlag, while Cancel sets ModifiedFlag to
' False.
Namespace sqrot
Public Class frmFontAndColors

    Public CurTitle As String
    Public CurFont As Font
    Public CurForeColor As Color
    Public CurBackColor As Color
    ''' <summary>
    ''' Only OK (copying LocalModifiedFlag) and Cancel (False) write this, so closing with Escape
    ''' leaves it at whatever value it already had.
    ''' </summary>
    Public ModifiedFlag As Boolean   'return val

    ''' <summary>
    ''' Tracks unsaved changes inside the dialog and, through UpdateModified, drives whether OK and
    ''' Reset are enabled.
    ''' </summary>
    Private LocalModifiedFlag As Boolean = False
    ''' <summary>
    ''' A first-time flag, so the Activated work runs once rather than on every reactivation.
    ''' </summary>
    Private ThisFormFtt As Boolean = True

    ''' <summary>
    ''' Captured in Load before anything is changed, and used by MeResetData to restore the starting
    ''' state.
    ''' </summary>
    Private OrigFont As Font
    Private OrigForeColor As Color
    Private OrigBackCOlor As Color

    ''' <summary>
    ''' The enum values 0, 1 and 2 are used as indexes into ImageList1.
    ''' </summary>
    Private Enum LIL
        FONT
        COLOR
        UNDO
    End Enum

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ModifiedFlag = False
        Me.Close()
    End Sub

    Private Sub cmdFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFont.Click
        Call MeFontClick()
    End Sub

    ''' <summary>
    ''' The picker is seeded with the name, point size, bold and italic of CurFont. Only when Rslt
    ''' comes back True is a new font built from those values, previewed and flagged as a change.
    ''' </summary>
    Private Sub MeFontClick()
        Try
            Dim Name As String
            Dim Size As Single
            Dim Bold As Boolean
            Dim Italic As Boolean
            Dim Rslt As Boolean

            With CurFont
                Name = .Name
                Size = .SizeInPoints
                Bold = .Bold
                Italic = .Italic
            End With
            FontDialogX.FontDialogWithBoldAndItalic(Name, Size, Bold, Italic, Rslt, 0)
            If (Rslt = True) Then
                CurFont = FontRout.FontNameSizeBoldItalic(Name, Size, Bold, Italic)
                lblFont.Font = CurFont
                Call UpdateModified(True)
            End If
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            cmdOK.Visible = False
            cmdCancel.Visible = False
            ' The label is the authoritative source, because color changes are stored only on the
            ' label and never in the Cur fields until this point.
            CurFont = lblFont.Font
            CurForeColor = lblFont.ForeColor
            CurBackColor = lblFont.BackColor
            ModifiedFlag = LocalModifiedFlag
            Me.Close()
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        Call MeResetData()
    End Sub

    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If (ThisFormFtt = True) Then
            ThisFormFtt = False
            ' Load's MeResetData has already cleared LocalModifiedFlag, so Reset, like OK, starts
            ' disabled.
            cmdReset.Enabled = LocalModifiedFlag
            'Need for WinXP
            Call Misc.SetFocusTo(cmdCancel)
        End If
    End Sub

    Private Sub Me_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            e.Handled = True
            Me.Close()
        End If
    End Sub

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ThisFormFtt = True
            LocalModifiedFlag = False
            ' These must be captured before MeResetData runs at the end of Load, since it
            ' overwrites the label and CurFont from these fields.
            OrigFont = CurFont
            OrigForeColor = CurForeColor
            OrigBackCOlor = CurBackColor

            Call SetPictureRout.FormSetIconFromImageList(Me, ImageList1, LIL.FONT, 0)
            Call SetPictureRout.ButtonSetPictureFromImageList(cmdReset, ImageList1, LIL.UNDO, 32, 0)
            Me.Text = "Change Font and Colors"
            Me.lblHeader.Text = CurTitle
            Me.lblFont.Text = "Sample Text"
            Call SetPictureRout.ButtonSetPictureFromImageList(cmdFont, ImageList1, LIL.FONT, 0, 0)
            Call SetPictureRout.ButtonSetPictureFromImageList(cmdForeColor, ImageList1, LIL.COLOR, 0, 0)
            Call SetPictureRout.ButtonSetPictureFromImageList(cmdBackColor, ImageList1, LIL.COLOR, 0, 0)

            Call CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

            Call MeResetData()  'Retrieves the original data
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    '        ##########################
    Private Sub ChangeColor(ByVal ForeColorFlag As Boolean)
        '        ##########################
        Try
            ' The color picker starts from the label's current color, so repeated picks build on
            ' the previous choice. OldCC means that picking the same color does not count as a
            ' change.
            Dim CC As Color = Color.Black

            If (ForeColorFlag = True) Then
                CC = lblFont.ForeColor
            Else
                CC = lblFont.BackColor
            End If
            Dim OldCC As Color = CC
            ColorDialogX.ColorDialog(CC, True)
            If (ForeColorFlag = True) Then
                lblFont.ForeColor = CC
            Else
                lblFont.BackColor = CC
            End If
            ' An unchanged color does not clear the flag, so an earlier change still keeps OK
            ' enabled.
            If (CC <> OldCC) Then Call UpdateModified(True)
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    '        ################
    Private Sub MeResetData()
        '        ################
        Try
            With lblFont
                .Font = OrigFont
                .ForeColor = OrigForeColor
                .BackColor = OrigBackCOlor
            End With
            ' Resetting CurFont makes the next font dialog start from the original font. The
            ' colors need no equivalent step, because ChangeColor reads them from the label.
            CurFont = OrigFont
            Call UpdateModified(False)
        Catch ex As Exception
            Call ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' This is the single place that keeps the flag and both buttons in step, so OK stays disabled
    ''' until something has actually changed.
    ''' </summary>
    Private Sub UpdateModified(ByVal BoolVal As Boolean)
        LocalModifiedFlag = BoolVal
        cmdReset.Enabled = LocalModifiedFlag
        cmdOK.Enabled = LocalModifiedFlag
    End Sub

    Private Sub cmdForeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdForeColor.Click
        ' True selects the foreground color, and cmdBackColor passes False to select the
        ' background color.
        Call ChangeColor(True)
    End Sub

    Private Sub cmdBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackColor.Click
        Call ChangeColor(False)
    End Sub
End Class
End Namespace
