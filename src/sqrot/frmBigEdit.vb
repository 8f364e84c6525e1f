Namespace sqrot
''' <summary>
''' The large multi-line editor behind BigEditX. TextToEdit comes in and, after OK, goes out with
''' ReturnValue Ok; any other close leaves ReturnValue Cancel. With a FilePathname, OK also writes
''' the text to that file, so a modeless editor (BigEditFile) saves its own work. The caption icon
''' is IconIndex, or CustomIconId of CustomImageList when IconIndex is NONE. No OptionMask bit is
''' acted on here.
''' </summary>
Partial Friend Class frmBigEdit
    Inherits System.Windows.Forms.Form

    Public FormCaption As String = String.Empty
    Public PromptStr As String = String.Empty
    Public TextToEdit As String = String.Empty
    Public MaxLenTextToEdit As Integer = 0
    Public OptionMask As Short = 0
    Public IconIndex As BigEditX.EnumBigEditIconIndex = BigEditX.EnumBigEditIconIndex.NONE
    Public CustomImageList As ImageList
    Public CustomIconId As Integer = -1
    Public FilePathname As String = String.Empty
    Public InitiallyReadFromFileFlag As Boolean = False
    Public ReturnValue As MsgBoxResult = MsgBoxResult.Cancel

    ''' <summary>
    ''' The message-box image for each EnumBigEditIconIndex value, in enum order from DOCUMENT.
    ''' </summary>
    Private ReadOnly BigEditIcon() As MyMsgBox2X.MMB2 = {MyMsgBox2X.MMB2.DOCUMENT, MyMsgBox2X.MMB2.EDIT, MyMsgBox2X.MMB2.[NEW],
        MyMsgBox2X.MMB2.VIEW_HTML, MyMsgBox2X.MMB2.PROPERTIES, MyMsgBox2X.MMB2.DATABASE, MyMsgBox2X.MMB2.ARTICLES, MyMsgBox2X.MMB2.DOCUMENT}

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ReturnValue = MsgBoxResult.Cancel
            Me.Text = FormCaption
            If IconIndex <> BigEditX.EnumBigEditIconIndex.NONE Then
                ImageListForMsgBoxInitialize()
                FormSetIconFromImageList(Me, ImageListForMsgBox, BigEditIcon(IconIndex), 1)
            ElseIf CustomImageList IsNot Nothing Then
                FormSetIconFromImageList(Me, CustomImageList, CustomIconId, 1)
            End If
            ' Without a prompt the text box takes the prompt's place.
            If PromptStr.Length = 0 Then
                lblPrompt.Visible = False
                txtEdit.SetBounds(txtEdit.Left, lblPrompt.Top, txtEdit.Width, txtEdit.Bottom - lblPrompt.Top)
            Else
                lblPrompt.Text = PromptStr
            End If
            txtEdit.MaxLength = If(MaxLenTextToEdit > 0, MaxLenTextToEdit, Integer.MaxValue)
            txtEdit.Text = TextToEdit
            txtEdit.Select(0, 0)
            Me.ActiveControl = txtEdit
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            TextToEdit = txtEdit.Text
            If FilePathname.Length > 0 Then
                Dim ErrFlag As Boolean
                FileContentsWriteString(FilePathname, TextToEdit, ErrFlag)
                If ErrFlag Then Exit Sub
            End If
            ReturnValue = MsgBoxResult.Ok
            Me.Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
End Namespace
