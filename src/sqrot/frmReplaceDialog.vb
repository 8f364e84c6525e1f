' Shows a modal-style replace dialog: the caller fills the public fields (search and replacement
' strings, match-case flag, OptionMask bits, caption, optional position), Load copies them into
' the controls, and OK copies the edited values back into the same fields. Control characters in
' either string are shown to the user as octal codes in angle brackets (OctetsCreate on load) and
' turned back into characters on OK (OctetsRemove). SelectedFlag is set True only by MeOk, so
' Cancel, Escape or Ctrl+Q leave it False. On close the form position goes back into
' FormLeft/FormTop and the width is written to the registry.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Namespace sqrot
Friend Class frmReplaceDialog

    Private Const REG_SAVE_WIDTH As String = "ReplaceDialogWidth"

    ''' <summary>
    ''' These width bounds are shared by the registry width restore in Load and the width-only
    ''' resize limit set on first activation.
    ''' </summary>
    Private Const MIN_WIDTH As Integer = 280
    Private Const MAX_WIDTH As Integer = 2000
    Private Const DEFAULT_WIDTH As Integer = 570

    ''' <summary>
    ''' Activated fires each time the form regains focus, so this flag limits positioning and
    ''' initial focus to the first activation; Load resets it to True.
    ''' </summary>
    Dim ThisFormFtt As Boolean = True
    Public FormCaption As String = String.Empty

    ''' <summary>
    ''' -1 means no position was supplied; the form is moved only when both FormLeft and FormTop are
    ''' zero or more.
    ''' </summary>
    Public FormLeft As Integer = -1
    Public FormTop As Integer = -1

    Public BeforeStr As String = String.Empty ' used for string IN and OUT
    Public AfterStr As String = String.Empty ' used for string IN and OUT
    Public CaseSensitiveFlag As Boolean ' used for boolean IN and OUT
    Public SelectedFlag As Boolean = False

    ''' <summary>
    ''' Bit 1 uppercases both incoming strings and forces uppercase typing in txtBefore; bit 8 trims
    ''' both strings on OK and keeps OK disabled for whitespace-only search text.
    ''' </summary>
    Public OptionMask As Short = 0

    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        Try

            If ThisFormFtt = True Then
                ThisFormFtt = False

                If FormLeft >= 0 And FormTop >= 0 Then
                    ' Only X and Y are specified, so the zero width and height arguments are
                    ' ignored.
                    Me.SetBounds(FormLeft, FormTop, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
                End If

                NetMisc.FormResizeWidthOnly(Me, MIN_WIDTH, MAX_WIDTH)

                Misc.SetFocusTo(txtBefore)

            End If

        Catch ex As System.Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub
    Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case eventArgs.KeyCode

            ' Ctrl+A selects the whole search text; the Enter case runs OK only when the button is
            ' enabled, so keyboard and button follow the same rule.
            Case Windows.Forms.Keys.A
                If eventArgs.Control Then
                    eventArgs.Handled = True
                    Misc.TextBoxHighlight(txtBefore)
                End If

            Case Windows.Forms.Keys.Enter, Windows.Forms.Keys.Return
                If cmdOK.Enabled Then
                    eventArgs.Handled = True
                    MeOk()
                End If

            Case Windows.Forms.Keys.F5
                eventArgs.Handled = True
                ' F5 flips the match-case box, the shortcut that lblF5 sits next to.
                CheckBoxRoutX.CheckBoxToggleValue(chkMatchCase)

        End Select

    End Sub

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try

            ThisFormFtt = True

            SelectedFlag = False

            ' With Option Strict Off the masked Short is converted to Boolean, so any nonzero
            ' result of the And counts as set.
            If OptionMask And 1 Then ' upper case after load call
                BeforeStr = BeforeStr.ToUpper()
                AfterStr = AfterStr.ToUpper()
                txtBefore.CharacterCasing = CharacterCasing.Upper
            End If

            If FormCaption.Length > 0 Then
                Text = FormCaption
            End If

            BlueOrBlackX.BlueOrBlackInitCheckBox(chkMatchCase, 1)
            CheckBoxRoutX.CheckBoxSetValue(chkMatchCase, CaseSensitiveFlag)

            ' Encoding happens before the text is assigned, so a tab arrives in the box as <11>.
            OctetsCreate(BeforeStr) ' on IN, replace control characters with <nnn>
            OctetsCreate(AfterStr)

            With txtBefore
                .MaxLength = 0
                .Text = BeforeStr
            End With

            With txtAfter
                .MaxLength = 0
                .Text = AfterStr
            End With

            SelectAllOnEnterRout.SelectAllOnEnterTextBox(txtAfter)
            SelectAllOnEnterRout.SelectAllOnEnterTextBox(txtBefore)

            ' Closing by Escape or Ctrl+Q skips MeOk, so SelectedFlag stays False.
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

            RegistryX.RegistryRestoreWidth(Me, REG_SAVE_WIDTH, MIN_WIDTH, MAX_WIDTH, DEFAULT_WIDTH)

        Catch ex As System.Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub


    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        FormLeft = Me.Left
        FormTop = Me.Top

        ' Saves the width under REG_SAVE_WIDTH so that the next Load restores it within
        ' MIN_WIDTH..MAX_WIDTH.
        RegistryX.RegistryWriteInt32(REG_SAVE_WIDTH, Me.Width)

    End Sub

    Private Sub txtBefore_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBefore.TextChanged

        ' With bit 8 set, text such as three spaces would be trimmed to empty in MeOk, so it
        ' leaves OK disabled.
        If OptionMask And 8 Then
            cmdOK.Enabled = (txtBefore.Text.Trim().Length > 0)
        Else
            cmdOK.Enabled = (txtBefore.Text.Length > 0)
        End If

    End Sub
    Private Sub txtBefore_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBefore.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Keys.Return has the value 13, which is the Enter character code; marking the key handled
        ' keeps it out of the text box.
        If KeyAscii = Keys.Return Then
            eventArgs.Handled = True
            If cmdOK.Enabled Then
                MeOk()
            End If
        End If
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        MeOk()
    End Sub

    ''' <summary>
    ''' Trimming runs before decoding, so a code such as &lt;11&gt; at either end survives the trim
    ''' and still becomes a tab.
    ''' </summary>
    Private Sub MeOk()

        Try

            BeforeStr = txtBefore.Text
            If OptionMask And 8 Then
                BeforeStr = BeforeStr.Trim()
            End If

            AfterStr = txtAfter.Text
            If OptionMask And 8 Then
                AfterStr = AfterStr.Trim()
            End If

            OctetsRemove(BeforeStr) ' on OK, replace <nnn> with control characters
            OctetsRemove(AfterStr)

            CaseSensitiveFlag = CheckBoxRoutX.CheckBoxIsChecked(chkMatchCase)

            SelectedFlag = True

            Close()

        Catch ex As System.Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' Rewrites PassedStr in place; Nothing or empty comes back as empty. Each character below code
    ''' 32 is spliced out and replaced by its octal code in brackets, and the loop bound is reread
    ''' every pass, so the longer string keeps being scanned. Example: "a" &amp; tab &amp; "b" finds
    ''' code 9 at i = 2, Oct(9) is "11", giving "a&lt;11&gt;b". The inserted digits and brackets are
    ''' all printable, so they are never rewritten again.
    ''' </summary>
    Private Shared Sub OctetsCreate(ByRef PassedStr As String)
        ' Read a string, replace any characters with ASCII code less than 32 with their octal values

        Dim CurrentChar As String
        Dim BeforeStr As String
        Dim AfterStr As String
        Dim i As Integer

        Try

            If String.IsNullOrEmpty(PassedStr) Then
                PassedStr = String.Empty
                Exit Sub
            End If

            i = 0 ' index will have from 1 to PassedStr.Length
            Do While i < PassedStr.Length

                i = i + 1 ' index will have from 1 to PassedStr.Length
                CurrentChar = PassedStr.Chars(i - 1)

                If Asc(CurrentChar) < 32 Then

                    ' found an ASCII control character

                    If i <= 1 Then
                        BeforeStr = String.Empty
                    Else
                        BeforeStr = PassedStr.Substring(0, i - 1) ' start, length
                    End If

                    ' When the control character is the last one, there is nothing after it.
                    If i >= PassedStr.Length Then
                        AfterStr = String.Empty
                    Else
                        AfterStr = PassedStr.Substring(i) ' start only
                    End If

                    PassedStr = BeforeStr + "<" + VB.Oct(Asc(CurrentChar)) + ">" + AfterStr

                End If

            Loop

        Catch ex As System.Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub
    ''' <summary>
    ''' Reverses OctetsCreate in place. At each "&lt;" found at 1-based position j, InStr locates
    ''' the first "&gt;" at or after it, and the text between them is decoded only if it has one to
    ''' three digits, all 0..7, at least one of them. Example: "a&lt;11&gt;b" has j = 2 and
    ''' ListIndex = 5, so Substring(2, 2) is "11", giving "a" &amp; Chr(9) &amp; "b". Anything that
    ''' fails these checks, such as "&lt;x&gt;" or "&lt;1234&gt;", is left as typed.
    ''' </summary>
    Private Shared Sub OctetsRemove(ByRef PassedStr As String)
        ' Remove any <nnn> substrings and replace with characters

        Dim BeforeStr As String
        Dim ch As String
        Dim AfterStr As String

        Try

            If String.IsNullOrEmpty(PassedStr) Then
                PassedStr = String.Empty
                Exit Sub
            End If

            Dim j As Integer
            Dim ThisOctal As String
            Dim OctetValue As Integer
            Dim ListIndex As Integer
            Dim k As Integer

            Dim LookingFlag As Boolean

            j = 0
            Do While j < PassedStr.Length

                j = j + 1
                ch = PassedStr.Chars(j - 1)

                If ch = "<" Then ' look for <nnn>

                    ' InStr starts at j, which is the "<" itself, so ListIndex is the 1-based
                    ' position of the closing bracket.
                    ListIndex = VB.InStr(j, PassedStr, ">") ' 1 to PassedStr.Length based
                    If ListIndex > j + 1 Then ' have something between the brackets

                        ThisOctal = PassedStr.Substring(j, ListIndex - j - 1) ' start, length
                        LookingFlag = (ThisOctal.Length <= 3)

                        k = 0
                        Do While LookingFlag And k < ThisOctal.Length ' must have only 0..7
                            k = k + 1
                            ch = ThisOctal.Chars(k - 1)
                            If Not (ch >= "0" AndAlso ch <= "7") Then
                                LookingFlag = False
                            End If
                        Loop

                        If LookingFlag Then
                            OctetValue = CInt(Val("&O" + ThisOctal)) ' convert to an int value

                            ' Three octal digits can reach 511, so values 256..511 such as <777>
                            ' are rejected and left unchanged.
                            If OctetValue >= 0 And OctetValue <= 255 Then ' good octal nnn values only

                                If j <= 1 Then
                                    BeforeStr = String.Empty
                                Else
                                    BeforeStr = PassedStr.Substring(0, j - 1) ' start, length
                                End If

                                If ListIndex >= PassedStr.Length Then
                                    AfterStr = String.Empty
                                Else
                                    AfterStr = PassedStr.Substring(ListIndex) ' start only
                                End If

                                ' Scanning resumes after the new character, so a decoded "<" (from
                                ' <74>) is never read as the start of another code.
                                PassedStr = BeforeStr + Chr(OctetValue) + AfterStr

                            End If

                        End If

                    End If

                End If

            Loop

        Catch ex As System.Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub


    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click

        Const MsgStr As String = "To specify a special character, enclose an octal value in angle brackets." & vbNewLine & vbNewLine & _
        "E.g.,   <11> is a tab;  <12> is a newline."

        ' Text in the box cannot hold control characters directly, so this message explains the
        ' bracketed octal notation that OctetsRemove decodes.
        MyMsgBox2X.MyMsgBox2NoReturn(MsgStr, MsgBoxStyle.OkOnly, "Replace - Help - Special Characters", _
            MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")

    End Sub

    Private Sub Me_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Try

            Dim ControlWidth As Integer = Me.ClientRectangle.Width
            ' Both text boxes stretch to keep a 12-pixel right margin whatever the form width is.
            Dim NewWidth As Integer = ControlWidth - (12) - txtBefore.Left

            txtBefore.Width = NewWidth
            txtAfter.Width = NewWidth

            ' Keeps the F5 hint label 32 pixels left of the match-case box and one pixel lower.
            CenterRout.LabelMove(lblF5, chkMatchCase.Left - 32, chkMatchCase.Top + 1, -1)

            ' OK and Cancel are lined up against the same 12-pixel right margin.
            CenterRout.ButtonConsistentSpacing(True, Me.ClientRectangle.Width - 12, cmdOK, cmdCancel, Nothing, Nothing)

        Catch ex As System.Exception

            ExceptionRout.ExceptionMessage(ex, "")

        End Try


    End Sub

End Class
End Namespace
