Option Strict On
Option Explicit On

Namespace sqrot
''' <summary>
''' Shared helpers that keep the toolbar colours in the registry and push them onto every open form.
''' </summary>
Friend Class clsToolbarColors

    Private Const REG_COLOR_BACKGROUND As String = "ToolbarColorBackground"
    Private Const REG_COLOR_FOREGROUND As String = "ToolbarColorForeground"

    Friend Shared Sub RegistryRead()

        'read all toolbar color values from registry
        Try
            ' The default constants are passed to RegistryReadColor along with each key name. Any
            ' failure is reported, and the remaining colours are left as they were.
            ToolbarRoutX.ColorToolbarBackground = RegistryX.RegistryReadColor(REG_COLOR_BACKGROUND, ToolbarRoutX.DEFAULT_COLOR_TOOLBAR_BACKGROUND)
            ToolbarRoutX.ColorToolbarForeground = RegistryX.RegistryReadColor(REG_COLOR_FOREGROUND, ToolbarRoutX.DEFAULT_COLOR_TOOLBAR_FOREGROUND)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub

    Friend Shared Sub RegistryWrite()

        'write all toolbar color values to registry
        Try
            ' Background is written before foreground. If the first write fails, the second is not
            ' attempted.
            RegistryX.RegistryWriteColor(REG_COLOR_BACKGROUND, ToolbarRoutX.ColorToolbarBackground)
            RegistryX.RegistryWriteColor(REG_COLOR_FOREGROUND, ToolbarRoutX.ColorToolbarForeground)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub

    Friend Shared Sub PromptUser()

        Dim frmTemp As New frmToolbarColors
        ' The dialog is modal, so this call returns only after the user closes it.
        frmTemp.ShowDialog()
        frmTemp = Nothing

    End Sub

    Friend Shared Sub ToolbarRefresh(ByVal ToolStrip1 As ToolStrip)

        'sets toolbar colors to the current toolbar color system variables
        Try
            With ToolStrip1
                ' Both colours are always set together, from the current shared values.
                .BackColor = ToolbarRoutX.ColorToolbarBackground
                .ForeColor = ToolbarRoutX.ColorToolbarForeground
            End With

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub

    Friend Shared Sub UpdateAllForms()

        'refresh toolbar colors on all forms                                          
        'text boxes are not handled here, but rather textbox color has its own 
        'user menu option and has its own code for internal updating

        'INPUT PARAMETER: NONE

        'RETURN PARAMETER: NONE

        Try
            For Each oForm As Form In Application.OpenForms
                ' Forms owned by another thread, or with no window handle yet, are skipped. This
                ' call never updates them later.
                If oForm.InvokeRequired = False Then
                    If oForm.IsHandleCreated = True Then
                        'Now, when iterating each form, iterate each control within the form and see if it
                        'is a toolstrip.  If it is a toolstrip, set the back color to the recorded back color.

                        For Each oFormControl As Control In oForm.Controls
                            If (oFormControl Is Nothing) = False Then

                                ' Select Case True takes the first matching branch. A ToolStrip is
                                ' therefore never searched for nested controls.
                                Select Case True
                                    Case TypeOf oFormControl Is ToolStrip
                                        Dim strTemp As String = oFormControl.Name
                                        ' MenuStrip derives from ToolStrip, so menu bars reach
                                        ' this branch too. Any strip whose name contains "menu" or
                                        ' "mnu" in any letter case is left unchanged. InStr
                                        ' returns 0 when there is no match, so ">= 1" means the
                                        ' text was found.
                                        If InStr(strTemp, "menu", CompareMethod.Text) >= 1 Then
                                            'don't refresh toolbar colors of old style menu
                                        ElseIf InStr(strTemp, "mnu", CompareMethod.Text) >= 1 Then
                                            'don't refresh toolbar colors of old style menu
                                        Else
                                            ToolbarRefresh(CType(oFormControl, ToolStrip)) 'refresh toolbar color
                                        End If

                                    Case TypeOf oFormControl Is TabControl
                                        'tab pages
                                        'this catches toolbars on tab pages
                                        'use recursion to handle possibly deeply nested toolbars
                                        With CType(oFormControl, TabControl)
                                            For Each oTabPage As TabPage In .TabPages
                                                ' The recursion walks the children of each control
                                                ' passed in, not the control itself.
                                                UpdateAllFormsRecursion(oTabPage)
                                            Next
                                        End With

                                    Case Else
                                        'use recursion to handle possibly deeply nested toolbars
                                        If oFormControl.HasChildren = True Then
                                            UpdateAllFormsRecursion(oFormControl)
                                        End If

                                End Select
                            End If
                        Next
                    End If
                End If
            Next

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")

        End Try

    End Sub

    Private Shared Sub UpdateAllFormsRecursion(ByVal PassedControl As Control)

        'use recursion to handle possibly deeply nested toolbars
        'this helps handle the toolbars which are on tab pages

        'when this code was written, there were newer and older generations of the toolbar code layer.
        'newer generation had all the toolstrip and related code in a single location.
        'older generation had all the toolstrip and related code spread out in places throughout each form.
        'older style was discontinued in favor of the newer full featured toolstrip.
        'thus, the older style toolbar code had to remain intact for legacy purposes, so have to code to handle both styles.

        '--INPUT PARAMETER: PassedControl

        '--RETURN PARAMETER: NONE

        Try
            ' Only the children of PassedControl are checked here; PassedControl itself is never
            ' recoloured by this call.
            For Each oControl As Control In PassedControl.Controls
                Select Case True
                    Case TypeOf oControl Is ToolStrip
                        Dim strTemp As String = oControl.Name
                        ' This uses the same case-insensitive name filter as UpdateAllForms, which
                        ' keeps menu bars at their own colours.
                        If InStr(strTemp, "menu", CompareMethod.Text) >= 1 Then
                            'don't refresh toolbar colors of old style menu
                        ElseIf InStr(strTemp, "mnu", CompareMethod.Text) >= 1 Then
                            'don't refresh toolbar colors of old style menu
                        Else
                            ToolbarRefresh(CType(oControl, ToolStrip)) 'refresh toolbar color
                        End If

                    Case TypeOf oControl Is TabControl
                        'tab pages
                        'this catches toolbars on tab pages
                        'use recursion to handle possibly deeply nested toolbars
                        With CType(oControl, TabControl)
                            For Each t As TabPage In .TabPages
                                UpdateAllFormsRecursion(t)
                            Next
                        End With

                    Case Else
                        'use recursion to handle possibly deeply nested toolbars
                        If oControl.HasChildren = True Then
                            UpdateAllFormsRecursion(oControl)
                        End If

                End Select

            Next

        Catch ex As Exception

        End Try

    End Sub

End Class
End Namespace
