' Saves and restores a form's window placement as one comma-separated string
' "left,top,width,height,state" stored under a key that defaults to the form's Name.
' FormPropertiesSaveNew writes that string. FormPropertiesRestoreNew reads it back, clamps the
' size to the screen, re-centers any axis that would fall off screen, and applies either a
' maximized state or normal bounds. OptionMask bits steer the restore: 64 skips it when nothing is
' stored, 1 forces centering, 8 moves without resizing, and 4 maximizes when nothing is stored.
' Errors in either routine are reported through ExceptionMessage rather than thrown.
Namespace sqrot
Module FormPropertiesNewX

    Public Sub FormPropertiesRestoreNew(ByVal PassedForm As Form, Optional ByVal RegStr As String = "", Optional ByVal OptionMask As Short = 0)
        Try

            If String.IsNullOrEmpty(RegStr) Then RegStr = PassedForm.Name

            ' Bit 64 leaves the form exactly as designed when no string has been saved yet, so
            ' none of the default placement below is applied.
            If (OptionMask And 64) Then
                If RegistryReadString(RegStr, "").Length <= 0 Then
                    Exit Sub
                End If
            End If

            ' The default puts the form far off screen on both axes with zero size, so on a first
            ' restore both on-screen tests fail and the form is centered at the 640 by 480
            ' fallback size.
            Dim DefaultVal As String = "-100000,-100000,0,0," & FormWindowState.Normal

            ' Limiting Split to five fields keeps the state as the last field; a stored string
            ' with fewer than five fields throws on indexing, which the outer Catch reports,
            ' leaving the form unplaced.
            Dim Arr() As String = Split(RegistryReadString(RegStr, DefaultVal), ",", 5)
            Dim RegLeft As Integer = ValInt32(Arr(0))
            Dim RegTop As Integer = ValInt32(Arr(1))
            Dim RegWidth As Integer = ZeroOrGreaterInt32(ValInt32(Arr(2)))
            Dim RegHeight As Integer = ZeroOrGreaterInt32(ValInt32(Arr(3)))
            Dim RegFormState As Integer = ValInt32(Arr(4))

            Dim fLeft As Integer, fTop As Integer, fWidth As Integer, fHeight As Integer
            Call ScreenGetDimensions(fLeft, fTop, fWidth, fHeight, 0)

            ' Only a stored Maximized state takes the maximized path; Normal, Minimized or any
            ' other number restores as a normal window.
            Select Case RegFormState
                Case FormWindowState.Maximized
                    'errOnlyCanDoThisOnceFormIsPresent
                    Try
                        ' Only the left edge is applied before maximizing, and a failure here is
                        ' ignored so the maximize still happens.
                        PassedForm.Left = RegLeft
                    Catch
                    End Try
                    If PassedForm.WindowState <> FormWindowState.Maximized Then
                        PassedForm.WindowState = FormWindowState.Maximized
                    End If
                Case Else
                    If PassedForm.WindowState <> FormWindowState.Normal Then
                        PassedForm.WindowState = FormWindowState.Normal
                    End If

                    ' Sizes under 150 fall back to 640 by 480 and larger ones are capped at the
                    ' screen size, so a stored width of 0 becomes 640 and 3000 on a 1920-wide
                    ' screen becomes 1920.
                    If RegWidth < 150 Then
                        RegWidth = 640
                    ElseIf RegWidth > fWidth Then
                        RegWidth = fWidth
                    End If

                    If RegHeight < 150 Then
                        RegHeight = 480
                    ElseIf RegHeight > fHeight Then
                        RegHeight = fHeight
                    End If

                    Dim bFullyOnScreenWidth As Boolean
                    Dim bFullyOnScreenHeight As Boolean
                    Dim bCenterForm As Boolean = ((OptionMask And 1) <> 0)

                    'True if restoring retains original position given current screen size.
                    bFullyOnScreenWidth = RegLeft >= fLeft AndAlso RegLeft + RegWidth <= fLeft + fWidth
                    bFullyOnScreenHeight = RegTop >= fTop AndAlso RegTop + RegHeight <= fTop + fHeight
                    ' Both axes off screen centers the whole form; if only one is off, the Else
                    ' branch re-centers just that axis and keeps the stored coordinate of the
                    ' other.
                    If (Not bFullyOnScreenWidth) And (Not bFullyOnScreenHeight) Then bCenterForm = True

                    If bCenterForm Then
                        'We just center the form: This is different from the original form-position-size.
                        Call ScreenGetDimensions(fLeft, fTop, fWidth, fHeight, 1)
                        RegLeft = ZeroOrGreaterInt32(fLeft + (fWidth - RegWidth) \ 2)
                        RegTop = ZeroOrGreaterInt32(fTop + (fHeight - RegHeight) \ 2)
                    Else
                        ' Example: with fLeft 0, fWidth 1920, RegWidth 800 and RegLeft 1500, the
                        ' right edge 2300 passes 1920, so RegLeft becomes (1920 - 800) \ 2 = 560.
                        If bFullyOnScreenWidth = False Then
                            RegLeft = ZeroOrGreaterInt32(fLeft + (fWidth - RegWidth) \ 2)
                        End If
                        If bFullyOnScreenHeight = False Then
                            RegTop = ZeroOrGreaterInt32(fTop + (fHeight - RegHeight) \ 2)
                        End If
                    End If

                    Try
                        If (OptionMask And 8) Then
                            'errIS_THIS_NECESSARY_OR_DOES_PreviousState_CORRECT_ALL_PROBLEMS
                            PassedForm.SetBounds(RegLeft, RegTop, 0, 0, BoundsSpecified.Location)
                        Else
                            PassedForm.SetBounds(RegLeft, RegTop, RegWidth, RegHeight)
                        End If
                    Catch
                    End Try
            End Select

            ' Bit 4 maximizes a form that has no stored string, applied after and overriding any
            ' state set above.
            If (OptionMask And 4) <> 0 Then
                If RegistryReadString(RegStr, "").Length <= 0 Then
                    PassedForm.WindowState = FormWindowState.Maximized
                End If
            End If


        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub FormPropertiesSaveNew(ByVal PassedForm As Windows.Forms.Form, Optional ByVal RegStr As String = "")
        Dim RegLeft As Integer = 0
        Dim RegTop As Integer = 0
        Dim RegWidth As Integer = 0
        Dim RegHeight As Integer = 0
        Dim RegFormState As Integer = 0

        Try
            If String.IsNullOrEmpty(RegStr) Then RegStr = PassedForm.Name

            Dim SaveFormVar As Windows.Forms.Form = PassedForm
            Select Case SaveFormVar.WindowState
                Case FormWindowState.Maximized, FormWindowState.Normal
                    ' For a maximized entry the restore uses only the left value from these.
                    RegLeft = SaveFormVar.Left
                    RegTop = SaveFormVar.Top
                    RegWidth = SaveFormVar.Width
                    RegHeight = SaveFormVar.Height
                ' A minimized form saves zeros for position and size with its Minimized state,
                ' which the restore treats as a normal window with the 640 by 480 fallback size.
                Case FormWindowState.Minimized
                    'No-op: It would be a waste of time to save this.
            End Select

            RegFormState = SaveFormVar.WindowState

            SaveFormVar = Nothing '!!

            Dim RegStrValue As String = RegLeft & "," & RegTop & "," & RegWidth & "," & RegHeight & "," & RegFormState

            RegistryWriteString(RegStr, RegStrValue)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
