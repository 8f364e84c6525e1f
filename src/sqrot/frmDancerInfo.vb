Namespace sqrot
''' <summary>
''' The rotation window's right-click pop-up for the selected dancer(s), filled from
''' FormRotation.PopupData. Each choice does to the selection what the same item of the rotation's
''' Status menu does; vaccinated, which has no menu item, is written for a single dancer. The
''' partner buttons show the partner's pop-up or edit the couple name. Set PassedLocation (screen
''' coordinates) and Show; the pop-up closes after a choice or when it loses the focus.
''' </summary>
Partial Friend Class frmDancerInfo

    Public PassedLocation As Point

    Dim Data As frmRotation.PopUpDataRecord
    Dim ClosingFlag As Boolean = False

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim R As frmRotation = FormRotation
            Data = R.PopupData
            Me.Text = Data.Header

            With Data
                If .HasPartnerFlag Then
                    lblPartner.Text = .PartnerName & If(String.IsNullOrEmpty(.CoupleName), "", "  (" & .CoupleName & ")")
                    RowAdd("Partner", New Control() {lblPartner, cmdSwapWithPartner, cmdCoupleName})
                End If
                RowAdd("Status", Choices({"Ready", "Sitout", "Absent", "Must dance"}, {.StatusReady, .StatusSitout, .StatusAbsent, .StatusMustDance}, _
                                         {R.mnuReady, R.mnuSitout, R.mnuAbsent, R.mnuMustDance}))
                ' PreferredRole 1 and 2 are the preferences of role Any; any other value is none.
                RowAdd("Role", Choices({"Boy", "Girl", "Any", "Any, prefer boy", "Any, prefer girl"}, _
                                       {.RoleBoy, .RoleGirl, .RoleAny AndAlso .PreferredRole <> 1 AndAlso .PreferredRole <> 2, _
                                        .RoleAny AndAlso .PreferredRole = 1, .RoleAny AndAlso .PreferredRole = 2}, _
                                       {R.mnuEditBoy, R.mnuEditGirl, R.mnuEditAnyNoPreference, R.mnuEditAnyPreferBoy, R.mnuEditAnyPreferGirl}))
                RowAdd("Category", Choices({"Normal", "Angel", "Student"}, {.CategoryNormal, .CategoryAngel, .CategoryStudent}, _
                                           {R.mnuEditNormal, R.mnuEditAngel, R.mnuEditStudent}))
                If .DisplayPaidFlag Then
                    RowAdd("Paid", Choices({"Yes", "No"}, {.PaidYes, .PaidNo}, {R.mnuEditPaidYes, R.mnuEditPaidNo}))
                End If
                ' Vaccinated is kept in the dancer table, one dancer at a time.
                If .DisplayVaccinatedFlag AndAlso .NSelected = 1 Then
                    RowAdd("Vaccinated", Choices({"Yes", "No"}, {.VaccinatedYes, .VaccinatedNo}, New Object() {True, False}))
                End If
                RowAdd("Single", Choices({"OK with a single", "Not OK"}, {.OkWithSingle, .NotOkWithSingle}, _
                                         {R.mnuEditOkWithSingle, R.mnuEditNotOkWithSingle}))
                RowAdd(.StarTipAText, Choices({"Yes", "No"}, {.StarTipAYes, .StarTipANo}, {R.mnuEditStarTipAYes, R.mnuEditStarTipANo}))
                RowAdd(.StarTipBText, Choices({"Yes", "No"}, {.StarTipBYes, .StarTipBNo}, {R.mnuEditStarTipBYes, R.mnuEditStarTipBNo}))
                RowAdd(.StarTipCText, Choices({"Yes", "No"}, {.StarTipCYes, .StarTipCNo}, {R.mnuEditStarTipCYes, R.mnuEditStarTipCNo}))
            End With

            ' At the click, but kept on the screen.
            Me.PerformLayout()
            Dim Area As Rectangle = Screen.FromPoint(PassedLocation).WorkingArea
            Me.Location = New Point(Math.Max(Area.Left, Math.Min(PassedLocation.X, Area.Right - Me.Width)), _
                                    Math.Max(Area.Top, Math.Min(PassedLocation.Y, Area.Bottom - Me.Height)))

            HandlerAddCloseFormOnEscapeOrControlQ(Me)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub RowAdd(ByVal Caption As String, ByVal RowControls() As Control)
        Dim Row As New FlowLayoutPanel
        Row.AutoSize = True
        Row.WrapContents = False
        Row.Margin = New Padding(0)
        Row.Controls.AddRange(RowControls)
        tblChoices.Controls.Add(New Label With {.Text = Caption, .AutoSize = True, .Anchor = AnchorStyles.Left})
        tblChoices.Controls.Add(Row)
    End Sub

    ''' <summary>
    ''' One radio button per text, checked as the dancer is; its Tag is the action. The buttons take
    ''' no focus and do not check themselves, so only a click acts.
    ''' </summary>
    Private Function Choices(ByVal Texts() As String, ByVal Checked() As Boolean, ByVal Actions() As Object) As Control()
        Dim Opts(Texts.Length - 1) As Control
        For I As Integer = 0 To Texts.Length - 1
            Dim Opt As New RadioButton With {.Text = Texts(I), .Checked = Checked(I), .Tag = Actions(I), _
                                             .AutoSize = True, .AutoCheck = False, .TabStop = False}
            AddHandler Opt.Click, AddressOf Choice_Click
            Opts(I) = Opt
        Next I
        Return Opts
    End Function

    Private Sub Choice_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Action As Object = DirectCast(sender, RadioButton).Tag
            MeClose()
            If TypeOf Action Is ToolStripMenuItem Then
                DirectCast(Action, ToolStripMenuItem).PerformClick()
            Else
                VaccinatedPut(Data.DancerId, CBool(Action))
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdSwapWithPartner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSwapWithPartner.Click
        MeClose()
        ' The place is given relative to the rotation window, as the grid's mouse event gives it.
        FormRotation.OperatorSwapWithPartner(Data.PartnerId, New Point(PassedLocation.X - FormRotation.Left, PassedLocation.Y - FormRotation.Top))
    End Sub

    Private Sub cmdCoupleName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoupleName.Click
        MeClose()
        FormRotation.OperatorCoupleNameEdit()
    End Sub

    Private Sub Me_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        MeClose()
    End Sub

    ''' <summary>
    ''' Closes once; closing also deactivates, which calls here again.
    ''' </summary>
    Private Sub MeClose()
        If ClosingFlag Then Exit Sub
        ClosingFlag = True
        Me.Close()
    End Sub

End Class
End Namespace
