Option Strict Off
Option Explicit On 

Imports System.IO
Imports System.Text
Imports DevExpress.XtraEditors

Namespace sqrot
Module LaunchFileViewerX

	''' <summary>
	''' OptionMask bit 1 adds "File created." to the report; bit 2 adds a Delete File button.
	''' Extensions outside the listed ones show the report with no viewer choice.
	''' </summary>
	Public Sub LaunchFileViewer(ByVal FilePathname As String, ByVal MsgTitle As String, ByVal PrependText As String, ByVal OptionMask As Short)
		' Option 1 in mask indicates "File created."		Mask = 1
		' Option 2 indicates this is a temporary file       	Mask = 2
		Dim FileFullPathname As String
		Try
			FileFullPathname = FileRoutX.FileFullPathname(FilePathname)
			Dim sReport As New System.Text.StringBuilder()
			If PrependText.Trim.Length > 0 Then
				sReport.AppendLine(PrependText)
				sReport.AppendLine()
			End If
			If (OptionMask And 1) Then
				sReport.AppendLine("File created.")
				sReport.AppendLine()
			End If

			sReport.AppendLine("Folder = " & FolderFromPathname(FileFullPathname, 1))
			sReport.AppendLine("File = " & FilenameFromPathname(FileFullPathname))

			Dim Extension As String = GetFileExtension(FileFullPathname, True)
			Dim ViewerDescription As String, LaunchVerb As Short
			' The cases are upper-case, so the extension must come back in that form to match.
			Select Case Extension
				Case ".XLT", ".XLS", ".XLSX", ".CSV", ".TSV"
					ViewerDescription = "Microsoft Excel" : LaunchVerb = 65
				Case ".HTM", ".HTML", ".XML"
					ViewerDescription = "Web Browser" : LaunchVerb = 8
				Case ".TXT", ".OUT", ".SQL"
					ViewerDescription = "Notepad" : LaunchVerb = 128
				Case ".PDF", ".RTF"
					ViewerDescription = FilenameFromPathname(GetAssociatedProgram(GetFileExtension(FileFullPathname, True)))
					' An empty result means the registry lookup failed.
					If String.IsNullOrEmpty(ViewerDescription) Then ViewerDescription = "Viewer"
					LaunchVerb = 0
				Case Else
					MyMsgBox2NoReturn(sReport.ToString, MsgBoxStyle.Information, MsgTitle, MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
					Exit Sub
			End Select
			' Stays 0 when there is no Delete button, so the delete case can never match a
			' returned index (buttons count from 1; a box closed without a button gives -1).
			Dim ButtonDeleteIndex As Integer = 0
			' Slot 0 is unused; buttons are numbered from 1.
			Dim ButtonList(4) As String
			ButtonList(1) = "Open with " & ViewerDescription
			ButtonList(2) = "Open Folder"
			Dim ButtonIndex As Integer
			Dim ButtonCount As Integer
			If (OptionMask And 2) Then
				ButtonCount = 4
				ButtonDeleteIndex = 3
				ButtonList(3) = "Delete File"
				ButtonList(4) = "Close"
			Else
				ButtonCount = 3
				ButtonList(3) = "Close"
			End If
			Dim bContinue As Boolean = True
			Do While bContinue
				ButtonBox(Nothing, MsgTitle, sReport.ToString, ButtonCount, ButtonList, ButtonIndex, MyMsgBox2X.MMB2.NONE, 608, 0)
				Select Case ButtonIndex
					Case 1
						If LaunchVerb = 8 Then
							ShellOpenUrl("file:///" & FileFullPathname)
						Else
							ShellDocument(FileFullPathname, LaunchVerb)
						End If
					Case 2
						ShellOpenFolderWithExplorer(FolderFromPathname(FileFullPathname, 0), 0)
					Case ButtonDeleteIndex
						Dim sMsg As String = "Folder = " & FolderFromPathname(FileFullPathname, 1) _
						 & vbCrLf & "File = " & FilenameFromPathname(FileFullPathname) _
						 & vbCrLf & vbCrLf & "Delete this file?"
						If ConfirmDelete(sMsg, MyMsgBox2X.MMB2.DELETE_RED_X, 512, "File", 0, "") Then
							' Any exception generated here is picked up by the general exception handler.
							FileDelete(FileFullPathname, 0)
							' Leave the loop once the file is gone; declining the confirmation
							' shows the dialog again.
							bContinue = False
						End If
					' Close, whether button 3 or 4, or any other result ends the loop.
					Case Else
						bContinue = False
				End Select
			Loop

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Public Function GetAssociatedProgram(ByVal FileExtension As String) As String
		' Retrieves a program based upon it's file extension.
		' Pass FileExtension with or without the dot (for example, ".csv" or "doc").
		' 07-10-1999 Added error handling code to return to calling routine
		'			 if the pathname could not be identified.
		Try
			Dim regClassesRoot As Microsoft.Win32.RegistryKey
			Dim regFileType As Microsoft.Win32.RegistryKey
			Dim regKeyValue As String

			regClassesRoot = Microsoft.Win32.Registry.ClassesRoot
			regFileType = Microsoft.Win32.Registry.ClassesRoot

			' An empty extension throws here and returns an empty string.
			If Not FileExtension.Substring(0, 1) = "." Then FileExtension = "." & FileExtension
			Using regExtension As Microsoft.Win32.RegistryKey = regClassesRoot.OpenSubKey(FileExtension.Trim)
				regKeyValue = regExtension.GetValue("").ToString
			End Using

			regFileType = regFileType.OpenSubKey(regKeyValue & "\shell\open\command")

			' For a command like "C:\App\x.exe" "%1", element 0 is empty and element 1 is the
			' path. An unquoted command stays whole in element 0 with %1 removed.
			Dim aryCommand As String()
			Using regFileType
				aryCommand = Split((regFileType.GetValue(Nothing).ToString), Chr(34))
			End Using

			If aryCommand(0).Trim.Length > 0 Then
				Return aryCommand(0).Replace("%1", "")
			Else
				Return aryCommand(1).Replace("%1", "")
			End If
		Catch
			Return String.Empty
		End Try
	End Function

End Module
End Namespace
