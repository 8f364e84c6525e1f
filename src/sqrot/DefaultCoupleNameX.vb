' Builds a display name for a couple from two first and last name pairs. A first name exactly
' equal to BOY or GIRL, in any case, gets its last name appended. When both are such placeholders
' with the same numeric remainder, a shared "Couple" label is returned; otherwise the two names
' are joined with CoupleDelimiter.
Namespace sqrot
Module DefaultCoupleNameX
    Public Function DefaultCoupleName(ByVal FirstName1 As String, ByVal LastName1 As String, _
           ByVal FirstName2 As String, ByVal LastName2 As String) As String

        Dim cnt As Integer
        Dim FirstName1Cmp As String
        Dim FirstName2Cmp As String

        Try
            cnt = 0
            '******************************************************************
            If (FirstName1.ToUpper = "BOY" OrElse _
                    FirstName1.ToUpper = "GIRL") Then
                cnt += 1
                FirstName1 = (FirstName1.Trim & " " & LastName1.Trim).Trim
            End If
            '******************************************************************
            If (FirstName2.ToUpper = "BOY" OrElse _
                FirstName2.ToUpper = "GIRL") Then
                cnt += 1
                FirstName2 = (FirstName2.Trim & " " & LastName2.Trim).Trim
            End If
            '******************************************************************
            If (cnt = 2) Then
                ' Strips the placeholder words to compare only the remainders. For example, "Boy
                ' 12" becomes "12".
                FirstName1Cmp = FirstName1.ToUpper.Replace("BOY", "").Replace("GIRL", "").Trim
                FirstName2Cmp = FirstName2.ToUpper.Replace("BOY", "").Replace("GIRL", "").Trim
                If (FirstName1Cmp = FirstName2Cmp) Then
                    If (IsNumeric(FirstName2Cmp)) Then
                        ' A pair such as "Boy 12" and "Girl 12" yields "Couple 12".
                        Return "Couple " & FirstName2Cmp
                    End If
                End If
            End If
            '******************************************************************
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ' After an exception, this still returns the names as modified so far.
        Return FirstName1 & CoupleDelimiter & FirstName2
    End Function
End Module
End Namespace
