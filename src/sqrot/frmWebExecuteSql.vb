' A window for typing SQL and running it with WebExecSql.ExecuteSqlStr; the text left in errMsg is
' shown in a text viewer. The Execute button and F1 both go through MeExecute. The password button
' calls WebExecSql's prompt, and the help label stays visible until a password is set. Size and
' position are restored on Load and saved on close. Layout and button state are first computed on
' the first Activated event, and layout again on every resize.
Option Compare Binary
Option Explicit On
Option Strict On

Namespace sqrot
Public Class frmWebExecuteSql

    ''' <summary>
    ''' First-time flag, so that the first Activated event runs UpdateButtons and MeResize once,
    ''' after Load has restored the saved size.
    ''' </summary>
    Private ThisFormFtt As Boolean = True

    Private Sub cmdExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdExecute.Click

        MeExecute()

    End Sub

    Private Sub MeExecute()

        Try
            Dim sql As String = txtSql.Text.Trim
            ' This check is needed because F1 calls MeExecute directly, even while cmdExecute is
            ' disabled for empty text.
            If Not sql.Length > 0 Then
                MyMsgBox2NoReturn("SQL not specified", MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
                Exit Sub
            End If

            Dim errMsg As String = String.Empty
            Dim FlagOk As Boolean

            WebExecSql.WebExecSql.ExecuteSqlStr(Me, Me.Text, sql, FlagOk, errMsg, 3)

            ' The viewer shows whatever text ExecuteSqlStr left in errMsg.
            MyTextViewer(-1, -1, MMB2.NONE, "Execute SQL Results", "",
                errMsg, "", 8192, 0, 0)

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try

    End Sub


    '---------------------------------------------------------------------------
    'close button
    '---------------------------------------------------------------------------
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub Me_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FormPropertiesNewX.FormPropertiesSaveNew(Me, "")
    End Sub

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The flag is reset on every Load, so a reloaded form lays itself out again on its first
        ' activation.
        ThisFormFtt = True

        'NOTE:  I want the old close form on escape code active
        CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

        ' Restoring here, before the first Activated event, lets MeResize lay out the controls for
        ' the restored size. The "" key matches the one used on save.
        FormPropertiesNewX.FormPropertiesRestoreNew(Me, "", 0)
    End Sub

    Private Sub cmdPassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPassword.Click
        Dim FlagOk As Boolean =
            WebExecSql.WebExecSql.PromptForPassword(Me)
        ' The buttons are refreshed after the prompt so the help label hides once a password is
        ' set.
        UpdateButtons()
    End Sub

    Private Sub Me_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        If ThisFormFtt Then
            ThisFormFtt = False
            UpdateButtons()
            MeResize()
        End If
    End Sub

    Private Sub Me_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        MeResize()
    End Sub

    Private Sub MeResize()

        Try
            Dim ClientWidth As Integer
            Dim ClientHeight As Integer
            Misc.GetScaleWidthHeight(Me, ClientWidth, 300, ClientHeight, 267)

            Dim Top, ButtonTop As Integer
            Const BotBuffer As Integer = 8
            ' Buttons sit 8 px above the bottom. For example, a client height of 267 and a button
            ' height of 23 give ButtonTop 236.
            ButtonTop = ClientHeight - BotBuffer - cmdPassword.Height
            ButtonMove(cmdPassword, 8, ButtonTop, -1)


            cmdClose.Top = ButtonTop
            cmdExecute.Top = ButtonTop

            ButtonConsistentSpacing(True, ClientWidth - 8, cmdExecute, cmdClose, Nothing, Nothing)

            Dim Lft, Wid, Hgt As Integer

            Top = txtSql.Top
            Wid = ClientWidth - 16
            ' The text box fills the space from its design-time top down to 8 px above the
            ' buttons. With a top of 8 and ButtonTop 236, that is a height of 220.
            Hgt = ButtonTop - Top - 8
            txtSql.SetBounds(8, Top, Wid, Hgt)


            ' The help label sits 16 px right of the password button and 6 px below its top.
            Lft = cmdPassword.Left + cmdPassword.Width + 16
            Top = cmdPassword.Top + 6
            LabelMove(lblPasswordHelp, Lft, Top, -1)

        Catch ex As Exception
            ExceptionMessage(ex, "")

        End Try
    End Sub

    Private Sub txtSql_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSql.TextChanged
        UpdateButtons()
    End Sub

    Private Sub UpdateButtons()
        cmdExecute.Enabled = (txtSql.Text.Trim.Length > 0)
        lblPasswordHelp.Visible = Not WebExecSql.WebExecSql.PasswordIsSet()
    End Sub

    Private Sub Me_KeyDown(ByVal eventSender As System.Object,
                           ByVal eventArgs As System.Windows.Forms.KeyEventArgs) _
                           Handles Me.KeyDown

        Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode

        Select Case KeyCode

            Case Keys.F1
                ' Marking the key handled keeps F1 from also reaching other handlers.
                eventArgs.Handled = True
                MeExecute()

        End Select

    End Sub
End Class
End Namespace
