Namespace sqrot
''' <summary>
''' The MsgBox replacement behind MyMsgBox2X. The button bits of Flags pick the buttons (YesStr,
''' NoStr and OkStr replace the Yes, No and OK captions when not empty), its icon bits the picture
''' and DefaultButton2/3 the default button. A non-empty CheckBoxCaption shows a check box whose state
''' comes back in CheckBoxValueFlag. The answer is in Ians: Cancel when the box is closed without a
''' button. No OptionMask bit is acted on here (bit 512 of OptionMaskTwo, modeless, is MyMsgBox2X's).
''' </summary>
Partial Friend Class frmMyMsgBox2
    Inherits System.Windows.Forms.Form

    Public MsgStr As String = String.Empty
    Public FormCaption As String = String.Empty
    Public Flags As MsgBoxStyle = MsgBoxStyle.OkOnly
    Public CaptionIconId As MyMsgBox2X.MMB2 = MyMsgBox2X.MMB2.NONE
    Public CustomImageList As ImageList
    Public CustomIconId As Integer = -1
    Public OptionMaskOne As Short = 0
    Public OptionMaskTwo As Short = 0
    Public OptionMaskThree As Short = 0
    Public YesStr As String = String.Empty
    Public NoStr As String = String.Empty
    Public OkStr As String = String.Empty
    Public CheckBoxCaption As String = String.Empty
    Public CheckBoxValueFlag As Boolean = False
    Public Ians As MsgBoxResult = MsgBoxResult.Cancel
    Private Const MAX_MESSAGE_WIDTH As Integer = 560

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Ians = MsgBoxResult.Cancel
            Me.Text = If(FormCaption.Length > 0, FormCaption, PROGRAM_NAME)
            If CaptionIconId = MyMsgBox2X.MMB2.CUSTOM Then
                FormSetIconFromImageList(Me, CustomImageList, CustomIconId, 1)
            Else
                ImageListForMsgBoxInitialize()
                FormSetIconFromImageList(Me, ImageListForMsgBox, CaptionIconId, 1)
            End If

            Select Case Flags And &H70
                Case MsgBoxStyle.Critical : picIcon.Image = SystemIcons.Hand.ToBitmap
                Case MsgBoxStyle.Question : picIcon.Image = SystemIcons.Question.ToBitmap
                Case MsgBoxStyle.Exclamation : picIcon.Image = SystemIcons.Exclamation.ToBitmap
                Case MsgBoxStyle.Information : picIcon.Image = SystemIcons.Information.ToBitmap
            End Select
            picIcon.Visible = picIcon.Image IsNot Nothing
            Dim LeftText As Integer = If(picIcon.Visible, picIcon.Right + 12, 12)

            ' A message written as RTF (the rotation window's partner prompt) shows as its text.
            If MsgStr.StartsWith("{\rtf") Then MsgStr = New RichTextBox With {.Rtf = MsgStr}.Text
            lblMessage.Text = MsgStr
            lblMessage.Location = New Point(LeftText, 12)
            lblMessage.Size = TextRenderer.MeasureText(MsgStr, lblMessage.Font, New Size(MAX_MESSAGE_WIDTH, 0), TextFormatFlags.WordBreak)
            Dim Y As Integer = Math.Max(lblMessage.Bottom, If(picIcon.Visible, picIcon.Bottom, 0)) + 16
            Dim W As Integer = lblMessage.Right

            chkBox.Visible = CheckBoxCaption.Length > 0
            If chkBox.Visible Then
                chkBox.Text = CheckBoxCaption
                chkBox.Checked = CheckBoxValueFlag
                chkBox.SetBounds(LeftText, Y, FontGetTextWidth(chkBox.Font, CheckBoxCaption) + 24, chkBox.Height)
                Y = chkBox.Bottom + 12
                W = Math.Max(W, chkBox.Right)
            End If

            ' The buttons run left to right in MsgBox order, each tagged with the answer it gives.
            Dim Results() As MsgBoxResult
            Select Case Flags And 7
                Case MsgBoxStyle.OkCancel : Results = {MsgBoxResult.Ok, MsgBoxResult.Cancel}
                Case MsgBoxStyle.AbortRetryIgnore : Results = {MsgBoxResult.Abort, MsgBoxResult.Retry, MsgBoxResult.Ignore}
                Case MsgBoxStyle.YesNoCancel : Results = {MsgBoxResult.Yes, MsgBoxResult.No, MsgBoxResult.Cancel}
                Case MsgBoxStyle.YesNo : Results = {MsgBoxResult.Yes, MsgBoxResult.No}
                Case MsgBoxStyle.RetryCancel : Results = {MsgBoxResult.Retry, MsgBoxResult.Cancel}
                Case Else : Results = {MsgBoxResult.Ok}
            End Select
            Dim Buttons() As Button = {cmdButton1, cmdButton2, cmdButton3}
            Dim RowWidth As Integer = -8
            For K As Integer = 0 To 2
                Buttons(K).Visible = K < Results.Length
                If Buttons(K).Visible Then
                    Buttons(K).Tag = Results(K)
                    Buttons(K).Text = ButtonCaption(Results(K))
                    Buttons(K).Width = Math.Max(81, FontGetTextWidth(Buttons(K).Font, Buttons(K).Text) + 24)
                    RowWidth += Buttons(K).Width + 8
                End If
            Next
            W = Math.Max(W, RowWidth + 12) + 12
            Dim X As Integer = W - 12 - RowWidth
            For K As Integer = 0 To Results.Length - 1
                Buttons(K).Location = New Point(X, Y)
                X += Buttons(K).Width + 8
            Next
            Me.ClientSize = New Size(W, Y + cmdButton1.Height + 12)

            ' DefaultButton2 (256) and DefaultButton3 (512) give index 1 and 2.
            Dim DefaultIndex As Integer = CInt(Flags And &H300) \ 256
            If DefaultIndex >= Results.Length Then DefaultIndex = 0
            Me.AcceptButton = Buttons(DefaultIndex)
            Me.ActiveControl = Buttons(DefaultIndex)
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
            If Me.Owner IsNot Nothing Then CenterToParent() Else CenterToScreen()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Function ButtonCaption(ByVal Result As MsgBoxResult) As String
        Select Case Result
            Case MsgBoxResult.Yes : Return If(YesStr.Length > 0, YesStr, "&Yes")
            Case MsgBoxResult.No : Return If(NoStr.Length > 0, NoStr, "&No")
            Case MsgBoxResult.Ok : Return If(OkStr.Length > 0, OkStr, "OK")
            Case MsgBoxResult.Abort : Return "&Abort"
            Case MsgBoxResult.Retry : Return "&Retry"
            Case MsgBoxResult.Ignore : Return "&Ignore"
        End Select
        Return "Cancel"
    End Function

    Private Sub cmdButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdButton1.Click, cmdButton2.Click, cmdButton3.Click
        Ians = CType(CType(sender, Button).Tag, MsgBoxResult)
        Me.Close()
    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The check box state is handed back whichever way the box was closed.
        If CheckBoxCaption.Length > 0 Then CheckBoxValueFlag = chkBox.Checked
    End Sub
End Class
End Namespace
