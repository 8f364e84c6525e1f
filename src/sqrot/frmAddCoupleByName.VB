Namespace sqrot
Public Class frmAddCoupleByName

    Public SelectForAddFlag As Boolean = False
    Public SuccessFlag As Boolean = False
    Public BoyFirstName As String = String.Empty
    Public BoyLastName As String = String.Empty
    Public GirlFirstName As String = String.Empty
    Public GirlLastName As String = String.Empty
    Public FlagsStr As String = String.Empty
    Public AddAnotherFlag As Boolean = False
    Public OkayWithSingleFlag As Boolean = False
    Public VaccinatedFlag As Boolean = False
    Public AddToCurrentRotationFlag As Boolean = False
    Public TagStr As String = String.Empty
    Public BoyRole As Integer
    Public GirlRole As Integer
    Public BoyCategory As Integer
    Public GirlCategory As Integer

    Private Const REG_ACBN_OK_WITH_SINGLE_FLAG As String = "AddCoupleByNameOkWithSingleFlag"
    Private Const REG_ACBN_VACCINATED_FLAG As String = "AddCoupleByNameVaccinatedFlag"
    Private Const REG_ACBN_ADD_TO_CURRENT_ROTATION_FLAG As String = "AddCoupleByNameAddToCurrentRotationFlag"

    Private LoadIpFlag As Boolean = True


    Private Sub Me_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        AfterChange()
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            chkVaccinated.Visible = False

            Me.Text = "Add Couple by Name"

            SetPictureRout.FormSetIcon(Me, 101)
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

            SetPictureRout.ButtonSetPicture(cmdSave, 89, 0)
            SetPictureRout.ButtonSetPicture(cmdCancel, 90, 0)

            BlueOrBlackX.BlueOrBlackInitAll(Me, 25)
            FieldImageBoy.Image = SQROTX.GifImageList.Images(19)
            FieldImageGirl.Image = SQROTX.GifImageList.Images(20)
            FieldImageTag.Image = SQROTX.GifImageList.Images(18)

            SQROTX.FieldImageInit(FieldImageFlags, 17, cmdFlags, 1)

            FlagsStr = RegistryX.RegistryReadString("DancerDatabaseAddDancerFlagData", "")
            lblFlags.Text = AmpersandX.Ampersand(SQROTX.DancerFlags.ProseNameFromFlagData(FlagsStr))

            CheckBoxRoutX.CheckBoxSetValue(chkOkWithSingle, RegistryX.RegistryReadBoolean(REG_ACBN_OK_WITH_SINGLE_FLAG, True))
            CheckBoxRoutX.CheckBoxSetValue(chkVaccinated, RegistryX.RegistryReadBoolean(REG_ACBN_VACCINATED_FLAG, False))
            CheckBoxRoutX.CheckBoxSetValue(chkAddtoCurrentRotation, RegistryX.RegistryReadBoolean(REG_ACBN_ADD_TO_CURRENT_ROTATION_FLAG, False))
            chkAddtoCurrentRotation.Visible = SelectForAddFlag

            ComboBoxRoutX.ComboBoxClear(comboCategoryBoy)
            ComboBoxRoutX.ComboBoxAddItem(comboCategoryBoy, "-", 0)
            ComboBoxRoutX.ComboBoxAddItem(comboCategoryBoy, "Student", -1)
            ComboBoxRoutX.ComboBoxAddItem(comboCategoryBoy, "Angel", 1)
            ComboBoxRoutX.ComboBoxSetListIndexByItemData(comboCategoryBoy, 0, 0)

            ComboBoxRoutX.ComboBoxClear(comboCategoryGirl)
            ComboBoxRoutX.ComboBoxAddItem(comboCategoryGirl, "-", 0)
            ComboBoxRoutX.ComboBoxAddItem(comboCategoryGirl, "Student", -1)
            ComboBoxRoutX.ComboBoxAddItem(comboCategoryGirl, "Angel", 1)
            ComboBoxRoutX.ComboBoxSetListIndexByItemData(comboCategoryGirl, 0, 0)

            LoadIpFlag = False

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        MeSuccess(False)

    End Sub

    Private Sub MeSuccess(PassedAddAnotherFlag As Boolean)

        Try
            BoyFirstName = txtBoyFirstName.Text.Trim
            BoyLastName = txtBoyLastName.Text.Trim
            GirlFirstName = txtGirlFirstName.Text.Trim
            GirlLastName = txtGirlLastName.Text.Trim

            AddAnotherFlag = PassedAddAnotherFlag

            OkayWithSingleFlag = CheckBoxRoutX.CheckBoxIsChecked(chkOkWithSingle)
            VaccinatedFlag = CheckBoxRoutX.CheckBoxIsChecked(chkVaccinated)
            AddToCurrentRotationFlag = CheckBoxRoutX.CheckBoxIsChecked(chkAddtoCurrentRotation)

            TagStr = txtTag.Text.Trim

            BoyRole = 1
            If CheckBoxRoutX.CheckBoxIsChecked(chkBoyAny) Then
                BoyRole = 3

            End If

            GirlRole = 2
            If CheckBoxRoutX.CheckBoxIsChecked(chkGirlAny) Then
                GirlRole = 3

            End If

            BoyCategory = ComboBoxRoutX.ComboBoxGetSelectedItemId(comboCategoryBoy)
            GirlCategory = ComboBoxRoutX.ComboBoxGetSelectedItemId(comboCategoryGirl)

            SuccessFlag = True

            RegistryX.RegistryWriteString("DancerDatabaseAddDancerFlagData", FlagsStr)
            RegistryX.RegistryWriteBoolean(REG_ACBN_OK_WITH_SINGLE_FLAG, OkayWithSingleFlag)
            RegistryX.RegistryWriteBoolean(REG_ACBN_VACCINATED_FLAG, VaccinatedFlag)
            RegistryX.RegistryWriteBoolean(REG_ACBN_ADD_TO_CURRENT_ROTATION_FLAG, AddToCurrentRotationFlag)

            Me.Close()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub

    Private Sub AfterChange()
        Dim ToggleFlag As Boolean

        ToggleFlag = (txtBoyFirstName.Text.Trim.Length > 0) And (txtGirlFirstName.Text.Trim.Length > 0)

        cmdSave.Enabled = ToggleFlag
        cmdAnother.Enabled = ToggleFlag

    End Sub

    Private Sub txtBoyFirstName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtBoyFirstName.TextChanged
        AfterChange()
    End Sub

    Private Sub txtBoyLastName_LostFocus(sender As Object, e As EventArgs) Handles txtBoyLastName.LostFocus

        If (txtGirlLastName.Text.Length <= 0) Then
            txtGirlLastName.Text = txtBoyLastName.Text
        End If
    End Sub

    Private Sub txtBoyLastName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtBoyLastName.TextChanged
        AfterChange()
    End Sub

    Private Sub txtGirlFirstName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtGirlFirstName.TextChanged
        AfterChange()
    End Sub

    Private Sub txtGirlLastName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtGirlLastName.TextChanged
        AfterChange()
    End Sub

    Private Sub cmdAnother_Click(sender As System.Object, e As System.EventArgs) Handles cmdAnother.Click
        MeSuccess(True)
    End Sub

    Private Sub Me_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode

        Select Case KeyCode

            Case System.Windows.Forms.Keys.F1
                If cmdAnother.Enabled Then
                    eventArgs.Handled = True
                    MeSuccess(True)
                End If

        End Select

    End Sub

    Private Sub cmdFlags_Click(sender As System.Object, e As System.EventArgs) Handles cmdFlags.Click
        MeModifyFlags()

    End Sub

    Private Sub MeModifyFlags()

        Try
            SQROTX.DancerFlags.EditFlagData(FlagsStr)
            lblFlags.Text = AmpersandX.Ampersand(SQROTX.DancerFlags.ProseNameFromFlagData(FlagsStr))

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub

    Private Sub chkBoyAny_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkBoyAny.CheckedChanged

        If CheckBoxRoutX.CheckBoxIsChecked(chkBoyAny) Then
            FieldImageBoy.Image = SQROTX.GifImageList.Images(21)
        Else
            FieldImageBoy.Image = SQROTX.GifImageList.Images(19)
        End If
    End Sub

    Private Sub chkGirlAny_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkGirlAny.CheckedChanged

        If CheckBoxRoutX.CheckBoxIsChecked(chkGirlAny) Then
            FieldImageGirl.Image = SQROTX.GifImageList.Images(21)
        Else
            FieldImageGirl.Image = SQROTX.GifImageList.Images(20)
        End If
    End Sub

    Private Sub comboCategoryBoy_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles comboCategoryBoy.SelectedIndexChanged

        If LoadIpFlag Then
            Exit Sub
        End If

        If (txtGirlFirstName.Text.Trim.Length <= 0) Then
            ComboBoxRoutX.ComboBoxSetListIndexByItemData(comboCategoryGirl, ComboBoxRoutX.ComboBoxGetSelectedItemId(comboCategoryBoy), 0)
        End If
    End Sub

End Class


End Namespace
