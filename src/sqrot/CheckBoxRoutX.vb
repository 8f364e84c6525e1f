Namespace sqrot
    Module CheckBoxRoutX
#Disable Warning IDE1006 ' Naming Styles
        ' set check box to true or false
        Public Sub CheckBoxSetValue(ByVal CheckBox1 As CheckBox, ByVal BoolVal As Boolean)
            ' Never sets Indeterminate.
            If BoolVal Then
                CheckBox1.CheckState = CheckState.Checked
            Else
                CheckBox1.CheckState = CheckState.Unchecked
            End If
        End Sub

        ' toggle check box value
        Public Sub CheckBoxToggleValue(ByVal CheckBox1 As CheckBox)
            ' An Indeterminate box also becomes Unchecked, not Checked.
            If CheckBox1.CheckState = CheckState.Unchecked Then
                CheckBox1.CheckState = CheckState.Checked
            Else
                CheckBox1.CheckState = CheckState.Unchecked
            End If
        End Sub

        ' check check box value
        Public Function CheckBoxIsChecked(ByVal CheckBox1 As CheckBox) As Boolean
            ' Indeterminate counts as checked.
            Return (CheckBox1.CheckState <> CheckState.Unchecked)
        End Function

        ' check radio button value
        Public Function RadioButtonIsChecked(ByVal RadioButton1 As RadioButton) As Boolean
            Return (RadioButton1.Checked)
        End Function
        ' set radio button value
        Public Sub RadioButtonSetValue(ByVal RadioButton1 As RadioButton, ByVal BoolVal As Boolean)
            If Not RadioButton1.Checked = BoolVal Then
                RadioButton1.Checked = BoolVal
            End If
        End Sub
#Enable Warning IDE1006 ' Naming Styles
    End Module
End Namespace
