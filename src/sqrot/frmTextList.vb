Namespace sqrot
''' <summary>
''' Picks one line of the text list kept in the file DataPathname (clsTextList), or takes a typed
''' one. DefaultText starts in the text box; after OK, SelectedText holds the choice and ReturnValue
''' is Ok. OptionMask bits: 1 Add and Delete buttons edit the list, 2 OK adds a typed text to the
''' list. Every change of the list is written to the file at once, so the caller reads it back.
''' </summary>
Partial Friend Class frmTextList
    Inherits System.Windows.Forms.Form

    Public FormCaption As String = String.Empty
    Public ListCaption As String = String.Empty
    Public ItemType As String = "item"
    Public DefaultText As String = String.Empty
    Public DataPathname As String = String.Empty
    Public MaxlenText As Integer = 0
    Public OptionMask As Integer = 0
    Public ReturnValue As MsgBoxResult = MsgBoxResult.Cancel
    Public SelectedText As String = String.Empty
    Private ItemList As New clsTextList

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ReturnValue = MsgBoxResult.Cancel
            Me.Text = FormCaption
            lblList.Text = ListCaption
            cmdAdd.Text = "&Add " & ItemType
            cmdDelete.Text = "&Delete " & ItemType
            cmdAdd.Visible = (OptionMask And 1) <> 0
            cmdDelete.Visible = cmdAdd.Visible
            If MaxlenText > 0 Then txtText.MaxLength = MaxlenText
            ItemList.DataPathname = DataPathname
            ItemList.FileRead()
            ListRefresh(DefaultText)
            txtText.Text = DefaultText
            Me.ActiveControl = txtText
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Refills the list box from the list and selects SelectText when it is there.
    ''' </summary>
    Private Sub ListRefresh(ByVal SelectText As String)
        lstText.Items.Clear()
        For K As Integer = 1 To ItemList.NTextList
            lstText.Items.Add(ItemList(K))
        Next
        lstText.SelectedIndex = lstText.FindStringExact(SelectText)
    End Sub

    Private Sub lstText_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstText.SelectedIndexChanged
        If lstText.SelectedIndex >= 0 Then txtText.Text = CStr(lstText.SelectedItem)
    End Sub

    Private Sub lstText_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstText.DoubleClick
        If lstText.SelectedIndex >= 0 Then MeOk()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            Dim S As String = txtText.Text.Trim
            If S.Length = 0 Then Exit Sub
            ItemList.Add(S, True)
            ItemList.FileWrite()
            ListRefresh(S)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            If lstText.SelectedIndex < 0 Then Exit Sub
            ItemList.DeleteByIndex(lstText.SelectedIndex + 1)
            ItemList.FileWrite()
            ListRefresh(String.Empty)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        MeOk()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub MeOk()
        Try
            Dim S As String = txtText.Text.Trim
            If S.Length = 0 Then Exit Sub
            If (OptionMask And 2) <> 0 Then
                ItemList.Add(S, True)
                ItemList.FileWrite()
            End If
            SelectedText = S
            ReturnValue = MsgBoxResult.Ok
            Me.Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Class
End Namespace
