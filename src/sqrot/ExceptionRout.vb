' Reports caught exceptions to the user and appends them to a text error log. It also offers
' routines to clear and view that log. ExceptionLogFileInitialize must run first to turn logging
' on; until then ExceptionMessage only shows the message. The log state lives in private fields of
' ExceptionRout, and the other modules read it only through ExceptionLogGetData. Clearing deletes
' the file and calls the initializer again to recreate it, while viewing hands the path to a
' dialog form.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports System.IO

Namespace sqrot
Module ExceptionRout
	''' <summary>
	''' Logging state: the flag turns true only once a log file was found or created, the count
	''' rises once per successful log write, and the path is where entries are appended.
	''' </summary>
	Private MeGotLogFileFlag As Boolean = False
	Private MeErrorCount As Integer = 0
	Private MeLogFilePathname As String = ""

	''' <summary>
	''' Builds a timestamped text with product name, version, error number, message, the stack trace
	''' split so each "at" and "in" part starts a line, and optional extra text. It shows that text,
	''' appends it to the log when logging is enabled, and returns it so callers can reuse it.
	''' </summary>
	Public Function ExceptionMessage(ByVal ex As Exception, Optional ByVal ExtraStr As String = "") As String
		' Standard exception handler
		' Use with Try/Catch blocks

		Static StaticMultipleExceptionFlag As Boolean = False
		Dim SaveFlag As Boolean

		Dim ErrorString As String
		Dim ProgramNameFull As String

		' Immediate catch if already in an exception
		' Should not happen, but found to
		SaveFlag = StaticMultipleExceptionFlag
		' The static flag is shared by all calls, and SaveFlag records whether another call is
		' still running. In that case the nested call falls back to a plain MsgBox instead of the
		' custom box.
		StaticMultipleExceptionFlag = True

		' Build error string
		ErrorString = VB.Format(System.DateTime.Now, "yyyy-MM-dd  HH:mm:ss") & "  " & My.Application.Info.ProductName & " " _
				& Misc.ProgramVersion(16) _
				& vbCrLf & vbCrLf _
				& "Error " & CStr(VB.Err().Number) & " - " _
				& ex.Message _
				& ex.StackTrace.ToString.Replace(" at ", vbCrLf & "at ").Replace(" in ", vbCrLf & "in ").Replace(vbCrLf & "  " & vbCrLf & "at", vbCrLf & "at")

		' ExtraStr is added after a blank line only when non-empty, so the default leaves the text
		' unchanged.
		If (ExtraStr.Length > 0) Then
			ErrorString &= vbCrLf & vbCrLf & ExtraStr
		End If

		ProgramNameFull = Misc.ProgramVersion(48)

		Try
			If SaveFlag Then				' In nested exception, simplest possible message
				MsgBox(ErrorString, MsgBoxStyle.Critical, "Unexpected Error (Nested) - " & ProgramNameFull)
			Else
				MyMsgBox2NoReturn(ErrorString, MsgBoxStyle.Exclamation, "Unexpected Error - " & ProgramNameFull, MyMsgBox2X.MMB2.NONE, 10249, 1040, 0, "", "", "")
			End If
		Catch ex1 As Exception
			' Reached only if showing the first box throws; the fallback box adds a copy hint and
			' uses the exception source as its title.
			ErrorString &= vbCrLf & vbCrLf & "(use Ctrl+C to copy error text to clipboard)"
			MsgBox(ErrorString, MsgBoxStyle.Exclamation, "Unexpected Error - " & ex.Source)
		End Try

		' Write to error log, if initialized
		If MeGotLogFileFlag Then
			' Opens the log in append mode and writes the text plus an 80-dash separator. The
			' count rises only after the writer closes, so a failed write is reported but not
			' counted, and the text is still returned.
			Try
				Dim srWrite As StreamWriter
				srWrite = New StreamWriter(MeLogFilePathname, True)
				srWrite.WriteLine(ErrorString.Trim)
				srWrite.WriteLine(New String("-"c, 80))

				srWrite.Close()
				srWrite = Nothing

				MeErrorCount += 1
			Catch ex2 As Exception
				MsgBox("Error writing to error log" _
					& vbCrLf & vbCrLf & MeLogFilePathname)
			End Try
		End If

		NetMisc.DoEvents()				' In the case of nested error, get back to the main message loop

		' Restored to its earlier value only at the end, so the nested path covers the whole call.
		StaticMultipleExceptionFlag = SaveFlag
		Return ErrorString
	End Function

	''' <summary>
	''' Defaults to ErrorLog.txt in the application folder. Logging is enabled only if
	''' FileCreateIfNotExist reports the file present; on failure any earlier state stays as it was.
	''' </summary>
	Public Sub ExceptionLogFileInitialize(Optional ByVal Pathname As String = "")
		Dim GotFileFlag As Boolean

		If (String.IsNullOrEmpty(Pathname)) Then
			Pathname = FolderAndFilename(My.Application.Info.DirectoryPath, "ErrorLog.txt")
		End If

		FileCreateIfNotExist(Pathname, GotFileFlag)

		If GotFileFlag Then
			MeGotLogFileFlag = True
			MeLogFilePathname = Pathname
		End If
	End Sub

	''' <summary>
	''' Copies the private log state out through ByRef parameters.
	''' </summary>
	Public Sub ExceptionLogGetData(ByRef GotLogFileFlag As Boolean, ByRef ErrorCount As Integer, ByRef LogFilePathname As String)
		GotLogFileFlag = MeGotLogFileFlag
		ErrorCount = MeErrorCount
		LogFilePathname = MeLogFilePathname
	End Sub

	''' <summary>
	''' Lists loaded assemblies from the application folder other than the executable, then OS and
	''' memory figures. Any exception ends collection, and whatever was gathered so far is returned.
	''' </summary>
	Private Function AdditionalErrorInfo() As String
		Dim sb As New StringBuilder
		Dim loadedAssy As System.Reflection.Assembly

		Try
			Dim loadedAssyList As New List(Of System.Reflection.Assembly)
			For Each loadedAssy In My.Application.Info.LoadedAssemblies
				loadedAssyList.Add(loadedAssy)
			Next

			For Each loadedAssy In loadedAssyList
				If Path.GetDirectoryName(loadedAssy.Location).ToUpper <> My.Application.Info.DirectoryPath.ToUpper Then Continue For
				If (loadedAssy.Location.ToUpper = System.Windows.Forms.Application.ExecutablePath.ToUpper) Then Continue For
				sb.AppendLine("Loaded Assembly:  " & loadedAssy.ToString)
			Next

			sb.AppendLine("OS Name:          " & My.Computer.Info.OSFullName)
			sb.AppendLine("OS Version:       " & My.Computer.Info.OSVersion)

			sb.AppendLine("Physical Memory:  " _
			  & FormatBytes(My.Computer.Info.AvailablePhysicalMemory) _
			  & " / " _
			  & FormatBytes(My.Computer.Info.TotalPhysicalMemory) _
			  & " (Free / Total)")

			sb.AppendLine("Virtual Memory:   " _
			  & FormatBytes(My.Computer.Info.AvailableVirtualMemory) _
			  & " / " _
			  & FormatBytes(My.Computer.Info.TotalVirtualMemory) _
			  & " (Free / Total)")

		Catch e As Exception
			' Just eat exception
		End Try

		Return sb.ToString
	End Function

	''' <summary>
	''' Picks the unit by decimal thresholds but divides by binary powers: 1500 gives 1500/1024 =
	''' 1.46 KB, and 999999 gives 976.56 KB. The Long overload below repeats this for signed values.
	''' </summary>
	Public Function FormatBytes(ByVal bytes As ULong) As String
		If bytes < 1000 Then Return bytes.ToString & " bytes"
		If bytes < 1000000 Then Return FormatNumber((bytes / 1024I), 2) & " KB"
		If bytes < 1000000000 Then Return FormatNumber((bytes / 1048576I), 2) & " MB"
		Return FormatNumber((bytes / 1073741824I), 2) & " GB"
	End Function

	Public Function FormatBytes(ByVal bytes As Long) As String
		If bytes < 1000 Then Return bytes.ToString & " bytes"
		If bytes < 1000000 Then Return FormatNumber((bytes / 1024I), 2) & " KB"
		If bytes < 1000000000 Then Return FormatNumber((bytes / 1048576I), 2) & " MB"
		Return FormatNumber((bytes / 1073741824I), 2) & " GB"
	End Function
End Module

Module ExceptionRout2
	''' <summary>
	''' Asks for confirmation only when the log is non-empty; after Yes it deletes the file and
	''' re-runs ExceptionLogFileInitialize with the same path to recreate it empty. An empty log
	''' skips the prompt and is still reported as cleared, while No returns with no message.
	''' </summary>
	Public Sub ExceptionLogFileClear()
		Dim ErrorCount As Integer, LogFilePathname As String = String.Empty, ErrorString As String, GotLogFileFlag As Boolean

		Try
			ExceptionLogGetData(GotLogFileFlag, ErrorCount, LogFilePathname)

			If Not GotLogFileFlag Then
				MyMsgBoxExclamation("Error log not initialized")
				Exit Sub
			End If

			If Not VdcMisc.ExistFile(LogFilePathname) Then
				MyMsgBoxExclamation("Error log not found")
				Exit Sub
			End If

			If (FileLen(LogFilePathname) > 0) Then
				ErrorString = "Clear error log?" _
						   & vbCrLf & vbCrLf & "File = " & LogFilePathname _
						   & vbCrLf & "Size = " & CStr(FileLen(LogFilePathname)) & " bytes"

				Dim Res As MsgBoxResult = MyMsgBox2(ErrorString, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Confirm Clear", MyMsgBox2X.MMB2.NONE, 512, 0, 0, "", "", "")

				If Not (Res = MsgBoxResult.Yes) Then Exit Sub

				FileDelete(LogFilePathname, 9)				   ' Delete error log

				ExceptionLogFileInitialize(LogFilePathname)
			End If

			MyMsgBox2NoReturn("Error log cleared", MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
		Catch ex As Exception
			ExceptionMessage(ex)
		End Try
	End Sub
End Module

Module ExceptionRout3
	''' <summary>
	''' Shows the log in a modal viewer form, passing the path and user id. The guard checks that
	''' the file exists rather than the initialized flag.
	''' </summary>
	Public Sub ExceptionLogFileViewGrid(ByVal CurrentUserId As Integer)

		Try
			Dim ErrorCount As Integer, GotLogFileFlag As Boolean, LogFilePathname As String = String.Empty, msg As String

			ExceptionLogGetData(GotLogFileFlag, ErrorCount, LogFilePathname)

			If Not VdcMisc.ExistFile(LogFilePathname) Then
				msg = "Error log not found" & vbCrLf & vbCrLf & "File = " & LogFilePathname
				MyMsgBox2NoReturn(msg, MsgBoxStyle.OkOnly, "Error Log - " & VdcMisc.GetAssemblyName(), MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
				Exit Sub
			End If

			Dim fFile As New frmExceptionFileViewer

			fFile.LogFilePathname = LogFilePathname
			fFile.CurrentUserId = CurrentUserId

			fFile.ShowDialog()

			fFile = Nothing
		Catch ex As Exception
			ExceptionMessage(ex)
		End Try
	End Sub
End Module
End Namespace
