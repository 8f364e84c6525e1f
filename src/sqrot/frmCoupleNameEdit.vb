' Lets the user edit the couple name that two dancers share in the current rotation. On load it
' reads both dancers' rotation records and closes at once if the first record's partner is not the
' second dancer. It also looks up both dancers' first and last names so the default button can
' rebuild a name from them. The swap, clear and default buttons only rewrite the text box. Save
' writes the trimmed name into both records and sets ModifiedFlag.
Namespace sqrot
Public Class frmCoupleNameEdit

    ''' <summary>
    ''' The caller must set both ids before showing the form, because Load reads the records with
    ''' them.
    ''' </summary>
    Public DancerOneId, DancerTwoId As Int32
    ''' <summary>
    ''' This becomes True only after a save; cancel, Escape, Control+Q or a partner mismatch leave
    ''' it False.
    ''' </summary>
    Public ModifiedFlag As Boolean = False
    Private FirstName1 As String = String.Empty, LastName1 As String = String.Empty
    Private FirstName2 As String = String.Empty, LastName2 As String = String.Empty
    Private RotDancerOneRec, RotDancertwoRec As RotDancerRecord

    Private Sub cmdCoupleNameSwap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleNameSwap.Click
        Try
            Dim name As String = txtCoupleName.Text.Trim()
            Dim foundAt As Int32 = InStr(name, CoupleDelimiter)
            ' Swapping needs text before the delimiter and at least one character after it; for
            ' "A", a delimiter of length L and "B", foundAt is 2 and 2+L-1 < L+2 holds. Otherwise
            ' the box is left unchanged.
            If foundAt > 1 AndAlso foundAt + CoupleDelimiter.Length - 1 < name.Length Then
                Dim firstName As String = Mid(name, 1, foundAt - 1)
                Dim secondName As String = Mid(name, foundAt + CoupleDelimiter.Length)
                txtCoupleName.Text = secondName.Trim() + CoupleDelimiter + firstName.Trim()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCoupleNameClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleNameClear.Click
        txtCoupleName.Text = ""
        Misc.SetFocusTo(txtCoupleName)
    End Sub

    Private Sub cmdCoupleNameDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleNameDefault.Click
        SetDefaultCoupleName()
    End Sub

    Private Sub SetDefaultCoupleName()
        Try
            txtCoupleName.Text = DefaultCoupleName(FirstName1, LastName1, FirstName2, LastName2)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
            ButtonSetPicture(cmdSave, 89, 0)
            ButtonSetPicture(cmdCancel, 90, 0)
            ButtonSetPicture(cmdCoupleNameSwap, 85, 0)
            ButtonSetPicture(cmdCoupleNameClear, 54, 0)
            ButtonSetPicture(cmdCoupleNameDefault, 86, 0)
            Dim RotId As Int32 = FormRotation.CurRotationRec.RotationId
            RotDancerOneRec = RotDancerRecRead(FileEnum.sqldDancerInRotA, RotId, DancerOneId, 0)
            RotDancertwoRec = RotDancerRecRead(FileEnum.sqldDancerInRotB, RotId, DancerTwoId, 0)
            ' Only the first record's partner id is checked against the second dancer.
            If RotDancerOneRec.PartnerId <> DancerTwoId Then
                MsgBox("PARTNER ID MISMATCH")
                Close()
                Exit Sub
            End If
            FirstAndLastNameFromDancerId(DancerOneId, FirstName1, LastName1)
            FirstAndLastNameFromDancerId(DancerTwoId, FirstName2, LastName2)
            txtCoupleOne.Text = RotDancerOneRec.LongName
            txtCoupleTwo.Text = RotDancertwoRec.LongName
            txtCoupleName.Text = RotDancerOneRec.CoupleName
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Dim name As String = txtCoupleName.Text.Trim()
            ' The same trimmed name goes into both records so the pair stays consistent.
            RotDancerOneRec.CoupleName = name
            RotDancertwoRec.CoupleName = name
            RotDancerRecWrite(RotDancerOneRec)
            RotDancerRecWrite(RotDancertwoRec)
            ModifiedFlag = True
            Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' This also fires when Load fills the box, so Save starts enabled only if the stored name is
    ''' not blank.
    ''' </summary>
    Private Sub txtCoupleName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCoupleName.TextChanged
        Dim hasText As Boolean = txtCoupleName.Text.Trim().Length > 0
        cmdSave.Enabled = hasText
    End Sub

End Class
End Namespace
