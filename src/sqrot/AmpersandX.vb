Option Strict On
Option Explicit On

Namespace sqrot
Module AmpersandX

''' <summary>
''' Empty or Nothing input returns String.Empty, never Nothing, and the same holds below.
''' </summary>
Public Function Ampersand(PassedStr As String) As String
   'In a label or a button this adds the double ampersand so the ampersand shows as a character and
   'doesn't underscore the following letter.
   If String.IsNullOrEmpty(PassedStr) Then Return String.Empty
   Ampersand = PassedStr.Replace("&", "&&")
End Function

Public Function RemoveAmpersand(PassedStr As String) As String
   'Removes the double ampersand so the orginal string is restored
   If String.IsNullOrEmpty(PassedStr) Then Return String.Empty
   ' A single ampersand is left as it is, so "A & B" passes through unchanged.
   RemoveAmpersand = PassedStr.Replace("&&", "&")
End Function

Public Function RemoveUnderscoreAmpersand(PassedStr As String) As String
   'Tooltips don't show double ampersands so the double ampersand is changed to a single one
   'Tooltips also underscore the following letter whenever an ampersand is seen.
   'For instance, (A) & (B) is displayed as A_B in a tooltip
   'To overcome this problem, we first turn the ampersand into some other character and then turn
   'it back into an ampersand.  OK, that's a stretch, but this should never be an issue - a ctrl-t
   'hopefully does it.
   'This is also likely to be used because ottompro uses ampersands as the access key so a button
   'or label can't use ampersands.
   If String.IsNullOrEmpty(PassedStr) Then Return String.Empty
   ' Order matters because doubled ampersands are hidden first so the single-ampersand strip can't
   ' touch them. "A && B &Copy" becomes "A & B Copy".
   RemoveUnderscoreAmpersand = PassedStr.Replace("&&", "#amp#").Replace("&", "").Replace("#amp#","&")
End Function

End Module
End Namespace
