Namespace sqrot
Partial Friend Class frmRotation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows tip TipNumber in the tip display, opening it (modeless) if needed. NewlyGeneratedFlag
    ''' tells the display that this tip is the one about to be danced, so closing it moves the
    ''' sitout and must-dance dancers back to ready.
    ''' </summary>
    Friend Sub DisplayGivenTip(ByVal TipNumber As Integer, ByVal NewlyGeneratedFlag As Boolean)
        Try
            If TipNumber < 1 Or TipNumber > NumberOfTips Then Exit Try
            If TipDisplayLoadedFlag AndAlso FormTipDisplay IsNot Nothing AndAlso Not FormTipDisplay.IsDisposed Then
                FormTipDisplay.ChangeTip(TipNumber)
                FormTipDisplay.Activate()
                Exit Try
            End If
            DataStructuresX.TipDisplayRecRead(CurTipDisplayRec, CurRotationRec.RotationId)
            FormTipDisplay = New frmTipDisplay
            With FormTipDisplay
                .PassedRotationRec = CurRotationRec
                .PassedTipDisplayRec = CurTipDisplayRec
                .TipToDisplay = TipNumber
                .JustGeneratedFlag = NewlyGeneratedFlag
                .Show()
            End With
            If MasterModeFlag Then MasterDataChanged(TipNumber, enumMS.TipDisplayOpen, "")
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Called by the tip display once it is shown; TipDisplayClose shows this window again.
    ''' </summary>
    Friend Sub RotationWindowHide()
        Try
            Hide()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Called by the tip display when it has closed: brings this window back and carries out what
    ''' the display asked for in ReturnCommand. Work that opens other windows is started after the
    ''' display's close has finished.
    ''' </summary>
    Friend Sub TipDisplayClose()
        Try
            Dim Command As ReturnCommandEnum = ReturnCommandEnum.NoCommand
            Dim JustGeneratedFlag As Boolean = False
            If FormTipDisplay IsNot Nothing Then
                Command = FormTipDisplay.ReturnCommand
                JustGeneratedFlag = FormTipDisplay.JustGeneratedFlag
                FormTipDisplay = Nothing
            End If
            ' The display generated its tips on its own copy of the rotation record.
            CurRotationRec.NumTips = NumberOfTips
            If MasterModeFlag Then MasterDataChanged(-1, enumMS.TipDisplayClose, "")
            If MeCloseIpFlag Then Exit Try
            Show()
            FormSetFocus(Me)

            If Command = ReturnCommandEnum.UndoLastTip Then
                MeTipUndoLast()
            Else
                UpdateAfterTipDisplay(False, JustGeneratedFlag And Not SlaveModeFlag)
            End If
            Select Case Command
                Case ReturnCommandEnum.DisplayOpenTip
                    BeginInvoke(New MethodInvoker(AddressOf TipOpenWindowShow))
                Case ReturnCommandEnum.GenerateStarTipA, ReturnCommandEnum.GenerateStarTipB, ReturnCommandEnum.GenerateStarTipC
                    Dim TipTypes() As Integer = {GenNextTipWrapperX.TIPTYPE.STAR_TIP_A, GenNextTipWrapperX.TIPTYPE.STAR_TIP_B, GenNextTipWrapperX.TIPTYPE.STAR_TIP_C}
                    NextTipType = TipTypes(Command - ReturnCommandEnum.GenerateStarTipA)
                    TimerNextTip.Start()
            End Select
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Undo the last tip. OptionMask bit 1 (a scanned barcode) skips the confirmation. With the tip
    ''' display open, the display is closed with the undo as its command.
    ''' </summary>
    Private Sub TipUndoCurrent(ByVal OptionMask As Integer)
        If NumberOfTips <= 0 Then Exit Sub
        If SlaveModeFlag Then
            SlaveFunctionNotAllowed()
            Exit Sub
        End If
        ScannerDropPush()
        Try
            If (OptionMask And 1) = 0 Then
                Dim Msg As String = "Undo Tip # " & CurRotationRec.TipOffset + NumberOfTips & " ?" & vbCrLf & vbCrLf & "The dancers get back the status they had before this tip."
                If MyMsgBox2Owner(Me, Msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Undo Tip", MMB2.NONE, 514, 0, 0, "", "", "") <> MsgBoxResult.Yes Then Exit Try
            End If
            If TipDisplayLoadedFlag AndAlso FormTipDisplay IsNot Nothing Then
                FormTipDisplay.ReturnCommand = ReturnCommandEnum.UndoLastTip
                FormTipDisplay.Close()
            Else
                MeTipUndoLast()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
    End Sub

    Private Sub MeTipUndoLast()
        Try
            If NumberOfTips <= 0 Then Exit Try
            UpdateAfterTipDisplay(True, False)
            If RemoteAccessOnFlag Then GenNextTipWrapperX.RemoteUpdateTip(Me, CurRotationRec, NumberOfTips)
            If MasterModeFlag Then MasterDataChanged(-1, enumMS.TipUndo, "")
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes every tip of the rotation. The dancers get back the status they had before tip 1,
    ''' or all become absent when the box in the confirmation is checked (the choice is kept in the
    ''' registry).
    ''' </summary>
    Private Sub TipUndoAll()
        If NumberOfTips <= 0 Then Exit Sub
        If SlaveModeFlag Then
            SlaveFunctionNotAllowed()
            Exit Sub
        End If
        ScannerDropPush()
        Try
            Dim SetAbsentFlag As Boolean = RegistryReadBoolean(REG_TIP_UNDO_ALL_SET_ABSENT_FLAG, False)
            Dim Msg As String = "Undo all " & Plural(NumberOfTips, "tip", 1) & " of this rotation?" & vbCrLf & vbCrLf & "This can not be un-done."
            If MyMsgBox2OwnerCheckbox(Me, Msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Undo All Tips",
                                      "Set all dancers to Absent", SetAbsentFlag, MMB2.NONE, 514) <> MsgBoxResult.Yes Then Exit Try
            RegistryWriteBoolean(REG_TIP_UNDO_ALL_SET_ABSENT_FLAG, SetAbsentFlag)
            If TipDisplayLoadedFlag AndAlso FormTipDisplay IsNot Nothing Then FormTipDisplay.Close()

            MousePush(Me, True)
            If SetAbsentFlag Then
                SqrotDatabaseX.UpdateAllStatus(CurRotationRec.RotationId, STATUS_ABSENT)
            Else
                For I As Integer = 1 To NumberOfDancers
                    Dim OldStatus As Integer = STATUS_READY
                    If TipDataRec(1).PriorStatusValidFlag AndAlso I <= TipDataRec(1).NumDancersThisTip Then OldStatus = TipDataRec(1).PriorStatus(I)
                    If DancerInfoRec(I).Status <> STATUS_ABSENT_AND_HIDDEN Then MeUpdateStatusByDancerId(DancerInfoRec(I).DancerId, OldStatus)
                Next
            End If
            NumberOfTips = 0
            CurRotationRec.NumTips = 0
            TipDataWriteAll(CurRotationRec.RotationId)
            MeRotationSave()
            LvAllUpdateGrid()
            UpdateTipNumber()
            UpdateButtons()
            StatusBarUpdateCounts()
            MousePop(Me)
            If RemoteAccessOnFlag Then GenNextTipWrapperX.RemoteUpdateTip(Me, CurRotationRec, NumberOfTips)
            If MasterModeFlag Then MasterDataChanged(-1, enumMS.TipUndo, "")
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
    End Sub

    Private Sub mnuTipDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTipDelete.Click
        MeTipDelete()
    End Sub

    Private Sub mnuTipDeleteSquareFromTip_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTipDeleteSquareFromTip.Click
        MeSquareDelete()
    End Sub

    ''' <summary>
    ''' Deletes one chosen tip; later tips move down one number. Dancers' statuses are not changed.
    ''' </summary>
    Private Sub MeTipDelete()
        If SlaveModeFlag Then
            SlaveFunctionNotAllowed()
            Exit Sub
        End If
        ScannerDropPush()
        Try
            Dim SelectTip As New frmTipSelect
            SelectTip.ActionInd = 1
            SelectTip.PassedRotationRec = CurRotationRec
            SelectTip.SelectedTip = NumberOfTips
            SelectTip.ShowDialog(Me)
            Dim Choice As Integer = SelectTip.SelectedTip
            If SelectTip.ReturnValue <> MsgBoxResult.Ok Or Choice < 1 Or Choice > NumberOfTips Then Exit Try
            If Not ConfirmDeleteOwner(Me, "Delete tip " & CurRotationRec.TipOffset + Choice & " ?", MMB2.ME, 514, "Tip", 0, "") Then Exit Try
            If TipDisplayLoadedFlag AndAlso FormTipDisplay IsNot Nothing Then FormTipDisplay.Close()

            For T As Integer = Choice To NumberOfTips - 1
                TipDataRec(T) = TipDataRec(T + 1)
                For K As Integer = 1 To NumberOfDancers
                    NameTipRec(K, T) = NameTipRec(K, T + 1)
                Next K
            Next T
            ' The last slot shared its arrays with the one below it; it gets arrays of its own.
            TipDataRec(NumberOfTips).Initialize()
            NumberOfTips -= 1
            CurRotationRec.NumTips = NumberOfTips
            TipDataWriteAll(CurRotationRec.RotationId)
            MeRotationSave()
            UpdateTipNumber()
            UpdateButtons()
            If RemoteAccessOnFlag Then GenNextTipWrapperX.RemoteUpdateTip(Me, CurRotationRec, NumberOfTips)
            If MasterModeFlag Then MasterDataChanged(-1, enumMS.TipUndo, "")
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ScannerDropPop()
    End Sub

End Class
End Namespace
