' Gives locale details to the rest of the program: the current culture's currency symbol, and a
' small table of words translated for the user's Windows language. The language id is read once,
' on the first LocaleTranslate call, through the kernel32 GetLocaleInfoA and GetUserDefaultLCID
' imports. It is cached in LanguageIdStr as the text GetLocaleInfo returns.
Option Strict Off
Option Explicit On

Namespace sqrot
Module LocaleRoutX
	Private Const LOCALE_SYSTEM_DEFAULT As Int32 = &H800S
	Private Const LOCALE_USER_DEFAULT As Int32 = &H400S
	Private Const LOCALE_ILANGUAGE As Int32 = &H1 'language id
	Private Const LOCALE_SCURRENCY As Int32 = 20
	Private LanguageIdStr As String = String.Empty
	
	Public Function LocaleCurrencySymbol() As String
		
		' The user's currency symbol, as GetLocaleInfo gave it on Windows.
		LocaleCurrencySymbol = Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol
		
	End Function
	
	Public Function LocaleTranslate(ByVal PassedStr As String) As String
		
		Try
			' this sub substitutes system language results to expected english results
			' used by controlboxpath, controlbox tag
			
			If String.IsNullOrEmpty(LanguageIdStr) Then 'sprache
				LocaleInit()
			End If
			' Any language or word not listed falls through and is returned unchanged.
			Select Case LanguageIdStr
				Case "0407" 'german(standard)
					Select Case PassedStr
						Case "Ctrl" 'deutsche windows produkte übersetzen ctrl zu strg
							Return "Strg"
					End Select
			End Select
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
		
		Return PassedStr 'LocaleTranslate
		
	End Function
	
	Private Sub LocaleInit()
		
		Try
			Dim Locale As Int32
			Locale = NativeMethods.GetUserDefaultLCID()
			Dim rc As Int32
			
			Dim Dummy As String
			' The buffer is filled with 128 null characters. The VBByRefStr marshaling lets the
			' API write the answer back into this string.
			Dummy = New String(ControlChars.NullChar, 128)
			rc = NativeMethods.GetLocaleInfo(Locale, LOCALE_ILANGUAGE, Dummy, 128) 'is language id
			' GetLocaleInfo's count includes the terminating null, hence the rc - 1. If it returns
			' 0, the Substring throws and the error is reported.
			LanguageIdStr = Dummy.Substring(0, rc - 1)
			
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
	''' <summary>
	''' Returns the text before the first null character, or an empty string if no null is found.
	''' </summary>
	Private Function LpstrToVbString(ByVal s As String) As String
		
		Dim X As Int32
		X = InStr(s, vbNullChar)
		If X > 0 Then
			LpstrToVbString = s.Substring(0, X - 1)
		Else
			LpstrToVbString = String.Empty
		End If
		
	End Function
	
	Friend NotInheritable Class NativeMethods
		
		<Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="GetLocaleInfoA", ExactSpelling:=True, CharSet:=Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> Friend Shared Function GetLocaleInfo(ByVal Locale As Int32, ByVal LCType As Int32, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpLCData As String, ByVal cchData As Int32) As Int32
		End Function
		
		<Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="GetUserDefaultLCID", ExactSpelling:=True, CharSet:=Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> Friend Shared Function GetUserDefaultLCID() As Int32
		End Function
		
		Private Sub New()
		End Sub
		
	End Class
	
End Module
End Namespace
