Namespace sqrot
''' <summary>
''' Front-desk check-in, for a helper at the door with a second computer: each arriving dancer's
''' badge is scanned (the Global ID barcode, "/Z3GGGGNNNNN") or the Global ID typed, and the
''' check-in goes over the web to the rotation shared through Remote Access. The rotation window
''' running that rotation picks it up as a Global ID scan (code 902 of its status changes) and adds
''' or readies the dancer. The web rotation number and password are the ones Remote Access shows.
''' </summary>
Friend Class frmFrontDesk

    Private Const CODE_GLOBAL_ID_SCANNED As Integer = 902

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "SQROT - Front Desk"
            FormSetIcon(Me, 35)
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Global ID in txtGlobalId to the web rotation and lists the dancer, newest first.
    ''' </summary>
    Private Sub MeCheckIn()
        Try
            Dim ScanText As String = txtGlobalId.Text.Trim.TrimStart("/"c)
            If ScanText.Length = 0 Then Exit Sub
            ' A scanned badge is Z3, four hex digits, then the Global ID in decimal.
            Dim GlobalId As Integer
            If ScanText.StartsWith("Z3", StringComparison.OrdinalIgnoreCase) AndAlso ScanText.Length >= 8 Then
                GlobalId = ValInt32(ScanText.Substring(6))
            Else
                GlobalId = ValInt32(ScanText)
            End If
            If GlobalId <= 0 OrElse ValInt32(txtWebRotationId.Text) <= 0 Then
                MyMsgBox2OwnerNoReturn(Me, "Enter the web rotation number and a Global ID.", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            Dim Url As String = "https://www.ellavan.net/rotation/dancer.php?r=" & ValInt32(txtWebRotationId.Text) &
                "&pw=" & HtmlUrlEncode(txtWebPassword.Text) & "&d=" & GlobalId & "&c=" & CODE_GLOBAL_ID_SCANNED
            Dim ErrorFlag As Boolean
            Dim Reply As String = GetUrlContentsText(Url, ErrorFlag, 8, 20)

            Dim Line As String = Format(Now, "HH:mm") & "   " & GlobalId
            If RotationDatabaseIsOpenFlag Then Line &= "   " & GlobalDatabaseX.GlobalFullNameFromGlobalId(GlobalId)
            If ErrorFlag Then Line &= "   NOT SENT: " & Reply.Replace(vbCrLf, " ")
            lstCheckedIn.Items.Insert(0, Line)

            txtGlobalId.Clear()
            SetFocusTo(txtGlobalId)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCheckIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckIn.Click
        MeCheckIn()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
