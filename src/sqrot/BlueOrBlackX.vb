' Keeps the selected foreground and background colors for checkboxes, radio buttons, menu items
' and labels, loads and saves them through RegistryX, and applies them when a control's checked
' state changes. The Init routines store a per-control option mask as decimal text in
' AccessibleDescription and hook CheckedChanged. The handlers parse that mask back and call
' UpdateChk or UpdateOpt, which pick the colors and may bold the font. Mask bit &H1 makes the font
' bold while checked, &H8 gives a checked control its parent's back color, and &H10 does the same
' for an unchecked one. After the colors change, BlueOrBlackUpdateAfterColorChange walks the open
' forms to restyle controls already on screen.
Option Explicit On

Namespace sqrot
Module BlueOrBlackX

    '' Use the registry to store and retrieve the colors
    Private Const REG_COLOR_SELECTED_FORE As String = "BlueOrBlackColorSelectedFore"
    Private Const REG_COLOR_SELECTED_BACK As String = "BlueOrBlackColorSelectedBack"

    ''' <summary>
    ''' These built-in selected colors are passed to RegistryX along with each key when reading, and
    ''' the Default functions return them.
    ''' </summary>
    Private ReadOnly DEFAULT_COLOR_SELECTED_FORE As System.Drawing.Color = System.Drawing.Color.Blue
    Private ReadOnly DEFAULT_COLOR_SELECTED_BACK As System.Drawing.Color = System.Drawing.SystemColors.Control

    ''' <summary>
    ''' The unselected colors follow the system theme and no routine here changes them; only the
    ''' selected pair can be set and saved.
    ''' </summary>
    Private ReadOnly COLOR_NOT_SELECTED_FORE As System.Drawing.Color = System.Drawing.SystemColors.ControlText
    Private ReadOnly COLOR_NOT_SELECTED_BACK As System.Drawing.Color = System.Drawing.SystemColors.Control

    '' Set the default colors
    Private ColorSelectedFore As System.Drawing.Color = DEFAULT_COLOR_SELECTED_FORE
    ''' <summary>
    ''' These are the current selected colors that every styling routine here reads. They hold the
    ''' defaults until BlueOrBlackRegistryRead or a Set call replaces them.
    ''' </summary>
    Private ColorSelectedBack As System.Drawing.Color = DEFAULT_COLOR_SELECTED_BACK

    Public Function BlueOrBlackDefaultColorSelectedFore() As System.Drawing.Color
        BlueOrBlackDefaultColorSelectedFore = DEFAULT_COLOR_SELECTED_FORE
    End Function
    Public Function BlueOrBlackColorSelectedForeGet() As System.Drawing.Color
        BlueOrBlackColorSelectedForeGet = ColorSelectedFore
    End Function
    ''' <summary>
    ''' This only stores the value. Controls already painted keep their old colors until
    ''' BlueOrBlackUpdateAfterColorChange runs or their checked state changes, and nothing is saved
    ''' until BlueOrBlackRegistryWrite.
    ''' </summary>
    Public Sub BlueOrBlackColorSelectedForeSet(ByVal NewForeColor As System.Drawing.Color)
        ColorSelectedFore = NewForeColor
    End Sub

    Public Function BlueOrBlackDefaultColorSelectedBack() As System.Drawing.Color
        BlueOrBlackDefaultColorSelectedBack = DEFAULT_COLOR_SELECTED_BACK
    End Function
    Public Function BlueOrBlackColorSelectedBackGet() As System.Drawing.Color
        BlueOrBlackColorSelectedBackGet = ColorSelectedBack
    End Function
    Public Sub BlueOrBlackColorSelectedBackSet(ByVal NewBackColor As System.Drawing.Color)
        ColorSelectedBack = NewBackColor
    End Sub

    ''' <summary>
    ''' Replaces both current selected colors with the registry values. If this runs after controls
    ''' have been styled, BlueOrBlackUpdateAfterColorChange is needed to repaint them.
    ''' </summary>
    Public Sub BlueOrBlackRegistryRead()
        ColorSelectedFore = RegistryX.RegistryReadColor(REG_COLOR_SELECTED_FORE, DEFAULT_COLOR_SELECTED_FORE)
        ColorSelectedBack = RegistryX.RegistryReadColor(REG_COLOR_SELECTED_BACK, DEFAULT_COLOR_SELECTED_BACK)
    End Sub
    ''' <summary>
    ''' Saves only the selected pair; the unselected colors are never written.
    ''' </summary>
    Public Sub BlueOrBlackRegistryWrite()
        RegistryX.RegistryWriteColor(REG_COLOR_SELECTED_FORE, ColorSelectedFore)
        RegistryX.RegistryWriteColor(REG_COLOR_SELECTED_BACK, ColorSelectedBack)
    End Sub

    ''' <summary>
    ''' Restyles one radio button from its checked state and mask. When checked it gets
    ''' ColorSelectedFore, with the parent's back color if bit &amp;H8 is set, else
    ''' ColorSelectedBack. When unchecked it gets the system ControlText, with the parent's back
    ''' color if bit &amp;H10 is set, else the system Control color. Example: mask &amp;H19 (25) on
    ''' a checked button gives bold text in ColorSelectedFore over the parent's back color. Mask 0
    ''' leaves the font alone and uses ColorSelectedBack.
    ''' </summary>
    Private Sub UpdateOpt(ByVal CurControl As System.Windows.Forms.RadioButton, ByVal OptionMask As Short)
        Dim NewBackColor As System.Drawing.Color
        Dim NewForeColor As System.Drawing.Color
        Dim SelectedFlag As Boolean
        Dim Temp As System.Drawing.Color '' dummy

        Try
            SelectedFlag = CurControl.Checked
            If SelectedFlag Then
                ' A nonzero And result counts as True, so each bit is tested on its own. Reading
                ' Parent.BackColor throws when the control has no parent, and that lands in the
                ' Catch.
                If (OptionMask And &H8S) Then
                    NewBackColor = CurControl.Parent.BackColor
                Else
                    NewBackColor = ColorSelectedBack
                End If
                NewForeColor = ColorSelectedFore
            Else
                If (OptionMask And &H10S) Then
                    NewBackColor = CurControl.Parent.BackColor
                Else
                    NewBackColor = COLOR_NOT_SELECTED_BACK
                End If
                NewForeColor = COLOR_NOT_SELECTED_FORE
            End If

            With CurControl
                ' The font is set before the colors, so if FontChangeBold throws, the colors are
                ' not changed either.
                If OptionMask And 1S Then .Font = FontRout.FontChangeBold(.Font, SelectedFlag)
                .BackColor = NewBackColor
                .ForeColor = NewForeColor
            End With ' CurControl

        Catch ex As System.Exception
            ' Errors are reported and not rethrown, so a failing control does not stop the
            ' handlers or the repaint walk.
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub
    ''' <summary>
    ''' This is the checkbox version of UpdateOpt with the same mask rules. Only CheckState.Checked
    ''' counts as selected, so an Indeterminate box gets the unselected colors and, with bit
    ''' &amp;H1, a non-bold font.
    ''' </summary>
    Private Sub UpdateChk(ByVal CurControl As System.Windows.Forms.CheckBox, ByVal OptionMask As Short)
        Dim NewBackColor As System.Drawing.Color
        Dim NewForeColor As System.Drawing.Color
        Dim SelectedFlag As Boolean
        Dim Temp As System.Drawing.Color '' dummy

        Try
            SelectedFlag = CurControl.CheckState = System.Windows.Forms.CheckState.Checked
            If SelectedFlag Then
                If (OptionMask And &H8S) Then
                    NewBackColor = CurControl.Parent.BackColor
                Else
                    NewBackColor = ColorSelectedBack
                End If
                NewForeColor = ColorSelectedFore
            Else
                If (OptionMask And &H10S) Then
                    NewBackColor = CurControl.Parent.BackColor
                Else
                    NewBackColor = COLOR_NOT_SELECTED_BACK
                End If
                NewForeColor = COLOR_NOT_SELECTED_FORE
            End If

            With CurControl
                If OptionMask And 1S Then .Font = FontRout.FontChangeBold(.Font, SelectedFlag)
                .BackColor = NewBackColor
                .ForeColor = NewForeColor
            End With ' CurControl

        Catch ex As System.Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Menu items take no mask: a checked item gets both selected colors and the font is never
    ''' touched. This routine hooks no event, so it must be called again after each change of
    ''' Checked.
    ''' </summary>
    Public Sub BlueOrBlackMnu(ByVal CurControl As System.Windows.Forms.ToolStripMenuItem)
        Dim NewBackColor As System.Drawing.Color
        Dim NewForeColor As System.Drawing.Color

        If CurControl.Checked = True Then
            NewBackColor = ColorSelectedBack
            NewForeColor = ColorSelectedFore
        Else
            NewBackColor = COLOR_NOT_SELECTED_BACK
            NewForeColor = COLOR_NOT_SELECTED_FORE
        End If
        With CurControl
            .BackColor = NewBackColor
            .ForeColor = NewForeColor
        End With ' CurControl

    End Sub

    ''' <summary>
    ''' Returns only the foreground for the given state, using the current selected color, so it
    ''' reflects later Set calls and registry reads.
    ''' </summary>
    Public Function BlueOrBlackForeColorSystemColor(ByVal BoolVal As Boolean) As System.Drawing.Color
        If BoolVal Then
            BlueOrBlackForeColorSystemColor = ColorSelectedFore
        Else
            BlueOrBlackForeColorSystemColor = COLOR_NOT_SELECTED_FORE
        End If
    End Function

    ''' <summary>
    ''' Repaints the radio buttons and checkboxes found on the open forms after the selected colors
    ''' change. Controls with children go to UpdateAfterColorChangeRecursion. Leaf radio buttons and
    ''' checkboxes are restyled with the mask read from AccessibleDescription, or with &amp;H19
    ''' (bold plus the parent's back color in both states) when that text is empty. Controls never
    ''' passed to an Init routine are therefore restyled too.
    ''' </summary>
    Public Sub BlueOrBlackUpdateAfterColorChange()
        Dim DefaultOptionMask As Short
        Dim FormX As System.Windows.Forms.Form
        Dim ControlX As System.Windows.Forms.Control
        Dim RadioButtonX As System.Windows.Forms.RadioButton
        Dim CheckBoxX As System.Windows.Forms.CheckBox
        Dim TabPageX As System.Windows.Forms.TabPage
        Dim ControlY As System.Windows.Forms.Control

        Try

            For Each FormX In System.Windows.Forms.Application.OpenForms
                With FormX
                    ' Controls may only be touched on the thread that owns them, so forms that
                    ' would need Invoke are skipped rather than marshalled, as are forms without a
                    ' handle.
                    If Not (.InvokeRequired) Then
                        If .IsHandleCreated Then

                            '' Iterate through the controls in a form looking for radio buttons and check boxes

                            For Each ControlX In .Controls
                                If ControlX.HasChildren Then
                                    UpdateAfterColorChangeRecursion(ControlX)
                                Else
                                    If TypeOf ControlX Is System.Windows.Forms.RadioButton Then
                                        RadioButtonX = CType(ControlX, System.Windows.Forms.RadioButton)
                                        DefaultOptionMask = &H19S ' Font, Foreground and background color changed
                                        If RadioButtonX.AccessibleDescription Is Nothing = False Then
                                            If RadioButtonX.AccessibleDescription.Length > 0 Then
                                                ' A control set up by an Init routine always has
                                                ' digits here, even "0", so its stored mask takes
                                                ' the place of &H19.
                                                DefaultOptionMask = NetMisc.ValInt16(RadioButtonX.AccessibleDescription)
                                            End If
                                        End If
                                        UpdateOpt(RadioButtonX, DefaultOptionMask)
                                    ElseIf TypeOf ControlX Is System.Windows.Forms.CheckBox Then
                                        CheckBoxX = CType(ControlX, System.Windows.Forms.CheckBox)
                                        DefaultOptionMask = &H19S ' Font, Foreground and background color changed
                                        If CheckBoxX.AccessibleDescription Is Nothing = False Then
                                            If CheckBoxX.AccessibleDescription.Length > 0 Then
                                                DefaultOptionMask = NetMisc.ValInt16(CheckBoxX.AccessibleDescription)
                                            End If
                                        End If
                                        UpdateChk(CheckBoxX, DefaultOptionMask)
                                    ElseIf TypeOf ControlX Is System.Windows.Forms.TabControl Then
                                        With CType(ControlX, System.Windows.Forms.TabControl)
                                            For Each TabPageX In .TabPages
                                                For Each ControlY In TabPageX.Controls
                                                    UpdateAfterColorChangeRecursion(ControlY)
                                                Next
                                            Next ' TabPageX
                                        End With
                                    End If
                                End If
                            Next ' ControlX
                        End If ' .IsHandleCreated
                    End If ' .InvokeRequired
                End With ' FormX
            Next ' FormX
        Catch ex As System.Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Handles leaf controls the same way as the top-level walk, but for one container's children,
    ''' recursing into any child that has children of its own to any depth.
    ''' </summary>
    Private Sub UpdateAfterColorChangeRecursion(ByVal PassedControl As System.Windows.Forms.Control)
        Dim DefaultOptionMask As Short
        Dim ControlX As System.Windows.Forms.Control
        Dim RadioButtonX As System.Windows.Forms.RadioButton
        Dim CheckBoxX As System.Windows.Forms.CheckBox
        Dim TabPageX As System.Windows.Forms.TabPage
        Dim ControlY As System.Windows.Forms.Control

        Try

            '' Iterate through the controls in a form looking for radio buttons and check boxes

            For Each ControlX In PassedControl.Controls
                If ControlX.HasChildren Then
                    UpdateAfterColorChangeRecursion(ControlX)
                Else
                    If TypeOf ControlX Is System.Windows.Forms.RadioButton Then
                        RadioButtonX = CType(ControlX, System.Windows.Forms.RadioButton)
                        DefaultOptionMask = &H19S ' Font, Foreground and background color changed
                        If RadioButtonX.AccessibleDescription Is Nothing = False Then
                            If RadioButtonX.AccessibleDescription.Length > 0 Then
                                DefaultOptionMask = NetMisc.ValInt16(RadioButtonX.AccessibleDescription)
                            End If
                        End If
                        UpdateOpt(RadioButtonX, DefaultOptionMask)
                    ElseIf TypeOf ControlX Is System.Windows.Forms.CheckBox Then
                        CheckBoxX = CType(ControlX, System.Windows.Forms.CheckBox)
                        DefaultOptionMask = &H19S ' Font, Foreground and background color changed
                        If CheckBoxX.AccessibleDescription Is Nothing = False Then
                            If CheckBoxX.AccessibleDescription.Length > 0 Then
                                DefaultOptionMask = NetMisc.ValInt16(CheckBoxX.AccessibleDescription)
                            End If
                        End If
                        UpdateChk(CheckBoxX, DefaultOptionMask)
                    ElseIf TypeOf ControlX Is System.Windows.Forms.TabControl Then
                        With CType(ControlX, System.Windows.Forms.TabControl)
                            For Each TabPageX In .TabPages
                                For Each ControlY In TabPageX.Controls
                                    UpdateAfterColorChangeRecursion(ControlY)
                                Next
                            Next ' TabPageX
                        End With
                    End If
                End If
            Next ' ControlX
        Catch ex As System.Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' With bit &amp;H1, the checkbox starts non-bold whatever its state. The mask is saved as
    ''' decimal text in AccessibleDescription, where HandlerChk and the repaint walk read it back,
    ''' and CheckedChanged is hooked. No colors are applied here, so the box keeps its existing
    ''' colors until its state first changes or the repaint walk runs. This overwrites any
    ''' accessibility text the control had.
    ''' </summary>
    Public Sub BlueOrBlackInitCheckBox(ByVal CheckBox1 As System.Windows.Forms.CheckBox, Optional ByVal OptionMask As Short = 0S)
        Try
            With CheckBox1
                If (OptionMask And 1S) Then .Font = FontRout.FontChangeBold(.Font, False)
                .AccessibleDescription = OptionMask.ToString
                AddHandler .CheckedChanged, AddressOf HandlerChk
            End With ' CheckBox1

        Catch ex As System.Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every CheckedChanged. A sender that is not a CheckBox makes DirectCast throw into
    ''' the Catch. The mask is read again each time, so changing AccessibleDescription later changes
    ''' the styling.
    ''' </summary>
    Private Sub HandlerChk(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CheckBoxX As System.Windows.Forms.CheckBox
        Dim OptionMask As Short

        Try
            CheckBoxX = DirectCast(sender, System.Windows.Forms.CheckBox)
            OptionMask = NetMisc.ValInt16(CheckBoxX.AccessibleDescription)

            UpdateChk(CheckBoxX, OptionMask)

        Catch ex As System.Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Works like BlueOrBlackInitCheckBox: the mask is stored the same way and no colors are
    ''' applied at this point.
    ''' </summary>
    Public Sub BlueOrBlackInitRadioButton(ByVal RadioButton1 As System.Windows.Forms.RadioButton, Optional ByVal OptionMask As Short = 0S)
        Try
            With RadioButton1
                If (OptionMask And 1S) Then .Font = FontRout.FontChangeBold(.Font, False)
                .AccessibleDescription = OptionMask.ToString
                AddHandler .CheckedChanged, AddressOf HandlerOpt
            End With ' RadioButton1

        Catch ex As System.Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' A radio button raises CheckedChanged both when it becomes checked and when a sibling takes
    ''' the check, so both buttons in a switch are restyled.
    ''' </summary>
    Private Sub HandlerOpt(ByVal sender As Object, ByVal eventArgs As System.EventArgs)
        Dim RadioButtonX As System.Windows.Forms.RadioButton
        Dim OptionMask As Short

        Try
            RadioButtonX = DirectCast(sender, System.Windows.Forms.RadioButton)
            OptionMask = NetMisc.ValInt16(RadioButtonX.AccessibleDescription)
            UpdateOpt(RadioButtonX, OptionMask)
        Catch ex As System.Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Applies one mask to the checkboxes and radio buttons on a form, searching nested containers
    ''' and tab pages through InitAllRecursion. An exception ends this level's walk with no report,
    ''' leaving the remaining controls at this level as they were.
    ''' </summary>
    Public Sub BlueOrBlackInitAll(ByVal PassedForm As System.Windows.Forms.Form, ByVal OptionMask As Short)
        Dim ControlX As System.Windows.Forms.Control
        Dim TabPageX As System.Windows.Forms.TabPage
        Dim TabControlX As System.Windows.Forms.TabControl
        Dim ControlY As System.Windows.Forms.Control

        Try
            For Each ControlX In PassedForm.Controls
                If TypeOf ControlX Is System.Windows.Forms.CheckBox Then
                    BlueOrBlackInitCheckBox(CType(ControlX, System.Windows.Forms.CheckBox), OptionMask)
                ElseIf TypeOf ControlX Is System.Windows.Forms.RadioButton Then
                    BlueOrBlackInitRadioButton(CType(ControlX, System.Windows.Forms.RadioButton), OptionMask)
                ElseIf TypeOf ControlX Is System.Windows.Forms.TabControl Then
                    '' Have to go through the tab pages

                    TabControlX = CType(ControlX, System.Windows.Forms.TabControl)
                    ' Each page's children are examined directly. Anything that is not a checkbox
                    ' or radio button goes to InitAllRecursion, which finds nothing to do when the
                    ' control has no children.
                    For Each TabPageX In TabControlX.TabPages
                        For Each ControlY In TabPageX.Controls
                            If TypeOf ControlY Is System.Windows.Forms.CheckBox Then
                                BlueOrBlackInitCheckBox(CType(ControlY, System.Windows.Forms.CheckBox), OptionMask)
                            ElseIf TypeOf ControlY Is System.Windows.Forms.RadioButton Then
                                BlueOrBlackInitRadioButton(CType(ControlY, System.Windows.Forms.RadioButton), OptionMask)
                            Else
                                InitAllRecursion(ControlY, OptionMask)
                            End If
                        Next ' ControlY
                    Next ' TabPageX
                ElseIf ControlX.HasChildren Then
                    ' Checkboxes and radio buttons are matched before the HasChildren test, so any
                    ' controls inside them are not searched.
                    InitAllRecursion(ControlX, OptionMask)
                End If
            Next ' ControlX
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs the same search as BlueOrBlackInitAll one level down. Each call has its own Try, so an
    ''' exception abandons only the rest of this container, and the caller continues with its next
    ''' control.
    ''' </summary>
    Private Sub InitAllRecursion(ByVal PassedControl As System.Windows.Forms.Control, ByVal OptionMask As Short)
        Dim ControlX As System.Windows.Forms.Control
        Dim TabPageX As System.Windows.Forms.TabPage
        Dim TabControlX As System.Windows.Forms.TabControl
        Dim ControlY As System.Windows.Forms.Control

        Try
            For Each ControlX In PassedControl.Controls
                If TypeOf ControlX Is System.Windows.Forms.CheckBox Then
                    BlueOrBlackInitCheckBox(CType(ControlX, System.Windows.Forms.CheckBox), OptionMask)
                ElseIf TypeOf ControlX Is System.Windows.Forms.RadioButton Then
                    BlueOrBlackInitRadioButton(CType(ControlX, System.Windows.Forms.RadioButton), OptionMask)
                ElseIf TypeOf ControlX Is System.Windows.Forms.TabControl Then
                    '' Have to go through the tab pages

                    TabControlX = CType(ControlX, System.Windows.Forms.TabControl)
                    For Each TabPageX In TabControlX.TabPages
                        For Each ControlY In TabPageX.Controls
                            If TypeOf ControlY Is System.Windows.Forms.CheckBox Then
                                BlueOrBlackInitCheckBox(CType(ControlY, System.Windows.Forms.CheckBox), OptionMask)
                            ElseIf TypeOf ControlY Is System.Windows.Forms.RadioButton Then
                                BlueOrBlackInitRadioButton(CType(ControlY, System.Windows.Forms.RadioButton), OptionMask)
                            Else
                                InitAllRecursion(ControlY, OptionMask)
                            End If
                        Next ' ControlY
                    Next ' TabPageX
                ElseIf ControlX.HasChildren Then
                    InitAllRecursion(ControlX, OptionMask)
                End If
            Next ' ControlX

        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Styles a label from a caller-supplied flag instead of a checked state. With
    ''' ForegroundOnlyFlag True the label keeps its own background. No mask, font change or handler
    ''' is involved.
    ''' </summary>
    Public Sub BlueOrBlackLabel(ByVal CurControl As System.Windows.Forms.Label, ByVal BooLVal As Boolean, ByVal ForegroundOnlyFlag As Boolean)
        Dim NewBackColor As System.Drawing.Color
        Dim NewForeColor As System.Drawing.Color
        Dim Temp As System.Drawing.Color '' dummy

        If BooLVal = True Then
            NewBackColor = ColorSelectedBack
            NewForeColor = ColorSelectedFore
        Else
            NewBackColor = COLOR_NOT_SELECTED_BACK
            NewForeColor = COLOR_NOT_SELECTED_FORE
        End If
        With CurControl
            If ForegroundOnlyFlag = False Then .BackColor = NewBackColor
            .ForeColor = NewForeColor
        End With ' CurControl

    End Sub

End Module
End Namespace
