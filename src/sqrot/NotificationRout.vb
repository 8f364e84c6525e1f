' Builds a frmNotification from the caption, text, Arial font size, fade-out time and option bits,
' shows it, then returns focus to the owner. The notice is modeless unless bit 2 is set or the
' chosen owner is modal.
Option Strict On
Imports System
Imports System.Windows.Forms
Imports System.Drawing

Namespace sqrot
Public Module NotificationRout
    '================================================
    Public Sub Notification(ByRef OwnerForm As Form, ByVal FormCaption As String, ByVal MsgStr As String, Optional ByVal Fontsize As Single = 10.0!, Optional ByVal FadeoutTimeSec As Int32 = 10, Optional ByVal OptionMask As Int16 = 0)
        Try
            ' Bit 1 survives only together with bit 2: a mask of 1 becomes 0, while 3 stays 3.
            If (OptionMask And 1) <> 0 Then
                If (OptionMask And 2) = 0 Then OptionMask = CType(OptionMask And (Not 1), Int16)
            End If

            With New frmNotification
                .FormCaption = FormCaption
                .MsgStr = MsgStr
                .FontForText = New System.Drawing.Font("Arial", Fontsize)
                .FadeoutTimeSec = FadeoutTimeSec
                .OptionMask = OptionMask

                If Not (OwnerForm Is Nothing) Then
                    ' Bit 2, or an owner that is itself modal (or shown with WindowShowAsDialog),
                    ' makes the notice modal. ShowDialog then blocks until the notice closes.
                    If ((OptionMask And 2) = 0) AndAlso (FormIsModal(OwnerForm) = False) Then
                        .Show(OwnerForm)
                    Else
                        .ShowDialog(OwnerForm)
                        ' A form shown with ShowDialog is not disposed when it closes, so it is
                        ' disposed here once the call returns.
                        .Dispose()
                    End If
                Else
                    ' With no owner, the active form is used instead; if no form is active,
                    ' nothing is shown.
                    Dim ActiveFormTemp As Form = Form.ActiveForm()
                    If Not (ActiveFormTemp Is Nothing) Then
                        If ((OptionMask And 2) = 0) AndAlso (FormIsModal(ActiveFormTemp) = False) Then
                            .Show(ActiveFormTemp)
                        Else
                            .ShowDialog(ActiveFormTemp)
                            .Dispose()
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ' In a separate Try so focus is restored even if showing the notice failed.
        Try
            If (OwnerForm IsNot Nothing) AndAlso (OwnerForm.IsDisposed = False) Then
                FormSetFocus(OwnerForm)
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '================================================
End Module
End Namespace
