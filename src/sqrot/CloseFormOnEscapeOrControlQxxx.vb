Namespace sqrot
Module CloseFormOnEscapeOrControlQxxx

    Public Sub HandlerAddCloseFormOnEscapeOrControlQ(ByVal PassedForm As Form)
        Try
            ' KeyPreview makes the form's KeyDown fire before the focused control sees the key;
            ' without it, the shortcut works only when the form itself has focus.
            PassedForm.KeyPreview = True

            ' Each call attaches another handler, so call the remove routine once per add.
            AddHandler PassedForm.KeyDown, AddressOf EscOrCtrlQKeyDown

            If PassedForm.FormBorderStyle = FormBorderStyle.Sizable Then
                PassedForm.SizeGripStyle = SizeGripStyle.Show
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' This reverses the handler added by HandlerAddCloseFormOnEscapeOrControlQ.
    ''' </summary>
    ''' <param name="OptionMask">0 or 1; 1 = also set KeyPreview = False </param>
    Public Sub HandlerRemoveCloseFormOnEscapeOrControlQ(ByVal PassedForm As Form, ByVal OptionMask As Short)
        Try
            RemoveHandler PassedForm.KeyDown, AddressOf EscOrCtrlQKeyDown

            ' Without this option bit, KeyPreview stays True after the handler is removed.
            If (OptionMask And ReverseHandlerCloseFormOnCtrlQOptionMask.KeyPreviewEquals1) Then
                PassedForm.KeyPreview = False
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub EscOrCtrlQKeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs)
        '-----------------------------------------------------------------
        'Closes form if ctrl Q hit. If Escape pressed and if there is no 
        'combo box active on the form, then close the form. If there is 
        'a combo box on the form, then close Escape closes the combo box only 
        'if it dropped down, and leave the form open if Escape was only 
        'making the combo box active.
        '
        'Written: 2009-09-15
        '-----------------------------------------------------------------

        Select Case eventArgs.KeyCode
            Case Keys.Q
                Try
                    If eventArgs.Control = True Then
                        eventArgs.Handled = True
                        CType(eventSender, Form).Close()
                    End If
                Catch ex As Exception
                    ExceptionRout.ExceptionMessage(ex, "")
                End Try
            Case Keys.Escape
                Try
                    ' The cast throws if the sender is not a Form; the error is caught and
                    ' reported.
                    Dim RetFrm As Form = CType(eventSender, Form)
                    Dim CloseTheFormActive As Boolean = True

                    If Not RetFrm.ActiveControl Is Nothing Then
                        If TypeOf RetFrm.ActiveControl Is ComboBox Then
                            ' While a combo list is open, Escape is left unhandled so the combo
                            ' closes its list and the form stays open. A focused combo that is not
                            ' dropped down does not block closing.
                            If CType(RetFrm.ActiveControl, ComboBox).DroppedDown Then
                                CloseTheFormActive = False
                            End If
                        End If
                    End If

                    If CloseTheFormActive Then
                        ' Handled stops the key from reaching the focused control.
                        eventArgs.Handled = True
                        RetFrm.Close()
                    End If

                    RetFrm = Nothing
                Catch ex As Exception
                    ExceptionRout.ExceptionMessage(ex, "")
                End Try
        End Select
    End Sub

    '///////////////////////////////////////Ctrl Q Close
    Public Sub HandlerAddCloseFormOnControlQ(ByVal PassedForm As Form)
        Try
            PassedForm.KeyPreview = True

            AddHandler PassedForm.KeyDown, AddressOf CtrlQKeyDown

            If PassedForm.FormBorderStyle = FormBorderStyle.Sizable Then
                PassedForm.SizeGripStyle = SizeGripStyle.Show
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' HandlerRemoveCloseFormOnEscapeOrControlQ does not detach this handler.
    ''' </summary>
    Public Sub CtrlQKeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs)
        Select Case eventArgs.KeyCode
            Case Keys.Q
                Try
                    If eventArgs.Control = True Then
                        eventArgs.Handled = True
                        CType(eventSender, Form).Close()
                    End If
                Catch ex As Exception
                    ExceptionRout.ExceptionMessage(ex, "")
                End Try
        End Select
    End Sub
End Module
End Namespace
