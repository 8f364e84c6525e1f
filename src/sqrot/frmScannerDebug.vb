' A form that shows scanner debug text in a read-only style rich text box, with buttons to turn
' debugging off and to open preferences. Me_Load reads the saved window bounds from the registry
' into SQROTX, the first Me_Activated applies them, and Me_FormClosing writes the current bounds
' back. Focus is kept on the off-screen cmdHidden button so the caret never shows in the text box.
Namespace sqrot
Public Class frmScannerDebug
    ''' <summary>
    ''' True until the first activation, so the saved bounds are applied once and later activations
    ''' do not undo the user's moves or resizes.
    ''' </summary>
    Private ThisFormFtt As Boolean = True
    #Region "Me"
    Private Sub Me_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If ThisFormFtt Then
            ThisFormFtt = False
            Me.SetBounds(SQROTX.ScannerDebugLeft, SQROTX.ScannerDebugTop, SQROTX.ScannerDebugWidth, SQROTX.ScannerDebugHeight, BoundsSpecified.All)
            MeResize()
        End If
    End Sub
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' While minimized, Bounds holds the minimized placement, so RestoreBounds is saved
            ' instead to keep the normal size and position.
            Dim SaveBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds, Me.Bounds)
            RegistryX.RegistryWriteInt32("ScannerDebugLeft", SaveBounds.Left)
            RegistryX.RegistryWriteInt32("ScannerDebugTop", SaveBounds.Top)
            RegistryX.RegistryWriteInt32("ScannerDebugHeight", SaveBounds.Height)
            RegistryX.RegistryWriteInt32("ScannerDebugWidth", SaveBounds.Width)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call SetPictureRout.FormSetIcon(Me, 139)
            ' cmdHidden sits off-screen at -1000,-1000 but can still take focus, which lets the
            ' focus handlers below pull focus away from the text box.
            Call ButtonMove(cmdHidden, -1000, -1000, -1)
            Me.RichTextBox1.Text = String.Empty
            Call CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
            ' If nothing is stored yet, the form opens at 100,100 with a size of 1100 by 400.
            SQROTX.ScannerDebugLeft = RegistryX.RegistryReadInt32("ScannerDebugLeft", 100)
            SQROTX.ScannerDebugTop = RegistryX.RegistryReadInt32("ScannerDebugTop", 100)
            SQROTX.ScannerDebugHeight = RegistryX.RegistryReadInt32("ScannerDebugHeight", 400)
            SQROTX.ScannerDebugWidth = RegistryX.RegistryReadInt32("ScannerDebugWidth", 1100)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub Me_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        MeResize()
    End Sub
    Private Sub MeResize()
        Try
            With Me.RichTextBox1
                ' The text box fills the whole client area, so the buttons are placed on top of
                ' it.
                .SetBounds(0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height)
            End With
            Dim X As Integer
            Dim Y As Integer
            ' Example: with a client width of 1100 and a button width of 80, X = 0 + 1100 - 80 -
            ' 16 = 1004, which keeps a 16 pixel margin from the bottom-right corner.
            X = Me.RichTextBox1.Left + Me.RichTextBox1.Width - Me.cmdDebuggerOff.Width - 16
            Y = Me.RichTextBox1.Top + Me.RichTextBox1.Height - Me.cmdDebuggerOff.Height - 16
            ButtonMove(cmdDebuggerOff, X, Y, -1)
            ' The buttons overlap the text box, so they are brought to the front to stay visible.
            cmdDebuggerOff.BringToFront()
            ' cmdPreferences goes to the left of cmdDebuggerOff, with another 16 pixel gap between
            ' them.
            X = X - cmdPreferences.Width - 16
            ButtonMove(cmdPreferences, X, Y, -1)
            cmdPreferences.BringToFront()
            Call SetFocusTo(cmdHidden)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub RichTextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.GotFocus
        ' Remove caret from box
        Call SetFocusTo(cmdHidden)
    End Sub
    Private Sub RichTextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox1.KeyUp
        ' Remove caret from box
        Call SetFocusTo(cmdHidden)
    End Sub
    Private Sub RichTextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseDown
        ' Remove caret from box
        Call SetFocusTo(cmdHidden)
    End Sub
    ''' <summary>
    ''' Only reacts while the box has focus, so selection changes made while another control has
    ''' focus do not move focus.
    ''' </summary>
    Private Sub RichTextBox1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.SelectionChanged
        ' Remove caret from box
        If RichTextBox1.Focused Then Call SetFocusTo(cmdHidden)
    End Sub
    ''' <summary>
    ''' cmdHidden's Click closes the form, and cmdHidden normally holds focus.
    ''' </summary>
    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHidden.Click
        Me.Close()
    End Sub

#End Region
    ''' <summary>
    ''' OnNewLine is Static, so it keeps its value between calls and records whether the last
    ''' appended text ended with a newline. Example: after "abc" + newline, appending newline +
    ''' "def" adds only "def", so no blank line appears. Text that is only a newline is appended
    ''' unchanged.
    ''' </summary>
    Public Sub AppendText(ByVal TextToAppend As String, Optional ByVal ColorInd As Integer = 0)
        Static OnNewLine As Boolean

        Try
            If OnNewLine AndAlso TextToAppend.StartsWith(ControlChars.NewLine) Then
                If TextToAppend.Length > 2 Then
                    TextToAppend = TextToAppend.Substring(2)
                End If
            End If
            Me.RichTextBox1.AppendText(TextToAppend)
            OnNewLine = TextToAppend.EndsWith(ControlChars.NewLine)
            ' Scrolls after each append so the newest output stays in view.
            RtfScrollToBottom(Me.RichTextBox1)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub cmdDebuggerOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDebuggerOff.Click
        Try
            ' Debugging is switched off through FormRotation rather than by closing this form
            ' directly.
            FormRotation.ScannerDebugOnOff(False)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Wraps the user32 HideCaret call, which takes a window handle.
    ''' </summary>
    Friend NotInheritable Class NativeMethods
        Private Sub New()
        End Sub

        ' Used to hide caret on RichTextBox1
        <System.Runtime.InteropServices.DllImport("user32")> _
        Friend Shared Function HideCaret(ByVal hWnd As IntPtr) As Integer
        End Function

    End Class
    Private Sub cmdPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreferences.Click
        Try
            ' Preferences are opened through FormRotation.
            FormRotation.ScannerPreferences()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
End Class
End Namespace
