Namespace sqrot
''' <summary>
''' The prompt box behind ButtonBoxX: PromptStr above one button per line for ButtonText(1) to
''' ButtonText(NButton). SelectedButtonIndex comes in as the default button and goes out as the
''' number of the pressed one, -1 when the box is closed without a button. Tooltips, button
''' icons, button images and hot keys are indexed like ButtonText. No OptionMask bit is acted on
''' here (ButtonBoxX adds 4096 with the tooltips).
''' </summary>
Partial Friend Class frmButtonBox
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only a value of zero or more gives the window a caption icon; anything below zero leaves the
    ''' caption without one.
    ''' </summary>
    Public CaptionIconId As MyMsgBox2X.MMB2 = MyMsgBox2X.MMB2.NONE
    Public FormCaption As String = String.Empty
    Public PromptStr As String = String.Empty
    Public NButton As Integer = 0
    Public ButtonText() As String
    Public ToolTipText() As String
    Public OptionMaskOne As Short = 0
    Public OptionMaskTwo As Short = 0
    Public SelectedButtonIndex As Integer = 0
    Private ButtonIconId() As MyMsgBox2X.MMB2
    Private ButtonImageId() As Integer
    Private HotKeys() As String
    Private FormImageList As ImageList
    Private Const MIN_BUTTON_WIDTH As Integer = 200
    Private Const MAX_PROMPT_WIDTH As Integer = 560

    ''' <summary>
    ''' This must be called before the form loads when SetButtonImageIds is used, because Me_Load
    ''' reads the button images from the list stored here.
    ''' </summary>
    Public Sub InitializeFormIcon(ByVal PassedImageList As ImageList, ByVal PassedIconId As Integer)
        FormImageList = PassedImageList
        FormSetIconFromImageList(Me, PassedImageList, PassedIconId, 1)
    End Sub

    ''' <summary>
    ''' The array is kept as passed and read from index 1, like ButtonText; slot 0 is never used.
    ''' </summary>
    Public Sub SetButtonIcons(ByVal PassedButtonIconId() As MyMsgBox2X.MMB2)
        ButtonIconId = PassedButtonIconId
    End Sub

    ''' <summary>
    ''' The ids index the image list given to InitializeFormIcon.
    ''' </summary>
    Public Sub SetButtonImageIds(ByVal PassedButtonImageId() As Integer)
        ButtonImageId = PassedButtonImageId
    End Sub

    Public Sub SetHotKeys(ByVal PassedHotKeys() As String)
        HotKeys = PassedHotKeys
    End Sub

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The default is copied out before SelectedButtonIndex is reset to -1, so closing
            ' without pressing a button reports -1.
            Dim DefaultIndex As Integer = SelectedButtonIndex
            SelectedButtonIndex = -1
            Me.Text = If(FormCaption.Length > 0, FormCaption, PROGRAM_NAME)
            If CaptionIconId >= 0 Then
                ImageListForMsgBoxInitialize()
                FormSetIconFromImageList(Me, ImageListForMsgBox, CaptionIconId, 1)
            End If
            ' Button icons come from the message-box image list, so that list is set up even when
            ' the caption has no icon.
            If ButtonIconId IsNot Nothing Then ImageListForMsgBoxInitialize()

            lblPrompt.Text = PromptStr
            ' The prompt wraps at 560 pixels and grows in height instead, so the prompt never sets
            ' a width above 560.
            lblPrompt.Size = TextRenderer.MeasureText(PromptStr, lblPrompt.Font, New Size(MAX_PROMPT_WIDTH, 0), TextFormatFlags.WordBreak)
            Dim W As Integer = Math.Max(MIN_BUTTON_WIDTH, lblPrompt.Width)
            Dim Y As Integer = If(PromptStr.Length > 0, lblPrompt.Bottom + 12, 12)

            ' Captions may hold line breaks, so each button is as tall as its text.
            Dim Buttons As New List(Of Button)
            ' The first pass only measures, and the second pass places the buttons. This way every
            ' button gets the widest width found. For example, a caption 170 pixels wide needs
            ' 218, which beats the 200 minimum.
            For K As Integer = 1 To NButton
                Dim Btn As New Button
                Btn.Text = ButtonText(K)
                Btn.Tag = K
                Btn.UseVisualStyleBackColor = True
                Dim TextSize As Size = TextRenderer.MeasureText(Btn.Text, Btn.Font)
                Btn.Height = Math.Max(25, TextSize.Height + 10)
                W = Math.Max(W, TextSize.Width + 48)
                ' The arrays are 1-based, so a shorter array leaves the later buttons without a
                ' tooltip, icon or image.
                If ToolTipText IsNot Nothing AndAlso K < ToolTipText.Length Then ToolTip1.SetToolTip(Btn, ToolTipText(K))
                If ButtonIconId IsNot Nothing AndAlso K < ButtonIconId.Length Then ButtonSetPictureFromImageList(Btn, ImageListForMsgBox, ButtonIconId(K), 0, 0)
                If ButtonImageId IsNot Nothing AndAlso K < ButtonImageId.Length Then ButtonSetPictureFromImageList(Btn, FormImageList, ButtonImageId(K), 0, 0)
                AddHandler Btn.Click, AddressOf cmdButton_Click
                Buttons.Add(Btn)
            Next
            For Each Btn As Button In Buttons
                ' Buttons stack 12 pixels from the left with 6 pixels between them, and Y ends
                ' below the last one.
                Btn.SetBounds(12, Y, W, Btn.Height)
                Y = Btn.Bottom + 6
                Me.Controls.Add(Btn)
            Next
            ' The added 24 gives a 12-pixel margin on each side of the shared button width.
            Me.ClientSize = New Size(W + 24, Y + 6)

            ' A default outside 1 to NButton leaves no accept button, and no button gets the
            ' focus.
            If DefaultIndex >= 1 AndAlso DefaultIndex <= Buttons.Count Then
                Me.AcceptButton = Buttons(DefaultIndex - 1)
                Me.ActiveControl = Buttons(DefaultIndex - 1)
            End If
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
            If Me.Owner IsNot Nothing Then CenterToParent() Else CenterToScreen()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The Tag holds the button's 1-based number set when it was built.
        SelectedButtonIndex = CInt(CType(sender, Button).Tag)
        Me.Close()
    End Sub

    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        If HotKeys Is Nothing Then Exit Sub
        ' The loop stops at the smaller of NButton and the last hot key. The match ignores case,
        ' so "y" and "Y" are the same key, and the first matching button wins.
        For K As Integer = 1 To Math.Min(NButton, HotKeys.Length - 1)
            If String.Compare(HotKeys(K), e.KeyChar.ToString, True) = 0 Then
                e.Handled = True
                SelectedButtonIndex = K
                Me.Close()
                Exit For
            End If
        Next
    End Sub
End Class
End Namespace
