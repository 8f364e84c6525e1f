Namespace sqrot
    Friend Module CloseAllOpenWindowsX
        ' This method will shut down all open windows.
        ' sUsage:  Call CloseAllOpenWindows(1)
        Public Sub CloseAllOpenWindows(Optional ByVal OptionMask As Short = Nothing)
            ' 5.1.159 6/29/2007, add anti-recursion provision
            Static AlreadyInProgress As Boolean = False
            ' get rid of all open windows when picking up a new context
            Dim OK_To_Unload As Boolean
            Dim Form As System.Windows.Forms.Form
            Dim ignore_mdi As Boolean
            Dim ignore_mdi_container As Boolean
            Dim I As Integer
            Dim ExceptListWindows As Boolean
            Dim Mdi_Container_Too As Boolean

            ' A second call while one is running, e.g. from a form's closing handler, returns at
            ' once.
            If AlreadyInProgress Then Exit Sub
            AlreadyInProgress = True
            Try
                ExceptListWindows = CBool(OptionMask And 1)
                Mdi_Container_Too = CBool(OptionMask And 2)

                With System.Windows.Forms.Application.OpenForms
                    ' Walking backwards keeps the index valid when Close removes the current form
                    ' from OpenForms.
                    For I = .Count - 1 To 0 Step -1
                        Form = .Item(I)

                        'skip some defaults and default to unloading the window
                        OK_To_Unload = True

                        If ExceptListWindows Then
                            ' skip mdi windows
                            ignore_mdi = Form.MdiParent IsNot Nothing

                            If ignore_mdi Then
                                OK_To_Unload = False
                            End If
                        End If

                        ' Skip the MDI form
                        If Mdi_Container_Too Then
                            ignore_mdi_container = Form.IsMdiContainer

                            If ignore_mdi_container Then
                                OK_To_Unload = False
                            End If
                        End If

                        If OK_To_Unload = True Then
                            ' this one can be unloaded
                            Try
                                Form.Close()
                                Form = Nothing
                            Catch
                                ' just eat any errors here e.g. a form is modal
                            End Try
                        End If
                    Next I
                End With

            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
            ' Reset after the Try so that a caught exception does not block later calls.
            AlreadyInProgress = False
        End Sub

        ''' <summary>
        ''' Closes every open form except FormToKeep and m_frmMyMsgBox2, in repeated passes.
        ''' </summary>
        Public Sub CloseAllFormsExcept(ByVal FormToKeep As Form, Optional ByVal OptionMask As Short = Nothing)
            ' OptionMask   bit 0  meaning: test if unloaded all needed forms
            ' bit 1         test if can't unload form because myMsgBox2 is still open and skip test if so
            Dim F As Form
            Dim I As Integer
            Dim S As String
            Dim AnyFormUnloaded As Boolean
            Dim IH As Integer, IX As Integer

            ' loop through all forms, unloading them if we haven't already
            ' this prevents a bug where a new form is added to forms as we go through the original list of forms
            ' because we load another form as we get to the last window's unload and that new form
            ' is added to the collection after we started looping through the collection
            ' loop up to FormCount times through all the forms, counting the number of forms unloaded
            ' if you don't unload any, you're at the end of the list
            ' 5.1.158 2/7/2007, add basicModal option which doesn't trash the popup windows when you logout of the application
            Try

                ' IH is the last pass allowed before the remaining forms are reported. Normally
                ' that means at most six passes; with bit 1 it is a single pass.
                IH = 5
                If (OptionMask And 1) Then
                    IH = 0
                End If

                ' keeps looping as long as any forms unloaded last time
                AnyFormUnloaded = True
                IX = 0

                ' AnyFormUnloaded turns True when a close is attempted, even if the form stays
                ' open. So a form that refuses to close keeps the passes going until IX exceeds
                ' IH.
                Do While AnyFormUnloaded
                    AnyFormUnloaded = False
                    With System.Windows.Forms.Application.OpenForms
                        IX = IX + 1
                        I = -1
                        ' Closing a form shifts the later ones down, so this forward pass can skip
                        ' some; the outer loop repeats until a pass finds nothing to close.
                        Do While I < .Count - 1
                            I = I + 1
                            Try
                                F = .Item(I)

                                If (FormToKeep Is F) Then  ' skip this form
                                ElseIf F Is My.Forms.m_frmMyMsgBox2 Then
                                Else
                                    ' keep the form from recursively unloading when forms are loading in the form load event
                                    AnyFormUnloaded = True

                                    ' hide to force an unload (search unload form)
                                    F.Hide()

                                    F.Close()
                                    ' 5.1.159 6/29/2007, set form to nothing to get rid of reference
                                    F = Nothing
                                End If
                            Catch
                                ' don't error out here, try to unload all the forms
                            End Try

                        Loop

                        ' The list names every remaining form except FormToKeep, including the
                        ' message box form. It is shown only in the IDE and only when bit 2 is
                        ' clear; the loop then ends whatever is left open.
                        If IX > IH Then
                            ' 5.2.110 1/26/2007 exit quickly by not doing this dumb loop too many time
                            S = String.Empty
                            I = -1
                            Do While I < .Count - 1
                                I = I + 1
                                If .Item(I) Is FormToKeep Then
                                Else
                                    S = S & vbNewLine & Space(5) & .Item(I).Name
                                End If
                            Loop
                            ' put a message only in the IDE if not being run by the general public
                            ' don't reset you computer just because you can't unload that form.
                            ' just report the message
                            If Misc.InIDE() Then
                                ' for debugging purpose
                                If Not ((OptionMask And 2) > 0) Then
                                    ' 5.1.158 2/7/2007 add ability to not error out when screens are already open
                                    S = "Unable to unload forms:" & vbNewLine & S
                                    MsgBox(S, , "NORLENIA Unexpected Error - CloseAllFormsExcept")
                                End If
                            End If
                            Exit Do
                        End If
                    End With
                Loop

            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
        End Sub

    End Module
#Enable Warning IDE1006 ' Naming Styles
End Namespace
