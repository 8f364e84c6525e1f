' Opens the database viewer form. The database path is either passed in or chosen by the user
' through a browse dialog. The chosen path is remembered in the registry under
' REG_DATABASE_PATHNAME, and the browse history is kept under REG_MDB_VIEWER_HISTORY. OptionMask
' bit 1 shows the form modally, and bit 2 makes it an MDI child when the owner is an MDI
' container.
Option Strict Off
Option Explicit On

Imports sqrot
Namespace sqrot
Module MdbViewerX
	
	Private Const REG_MDB_VIEWER_HISTORY As String = "MdbViewerHist"
    Private Const REG_DATABASE_PATHNAME As String = "DbViewerDbPathname"
	
	Public Sub MdbViewer(ByVal OwnerForm As System.Windows.Forms.Form, ByVal OutputFolder As String, ByVal OptionMask As Int16, Optional ByVal PassedDatabasePathname As String = "")
		
		Dim DatabasePathname As String
		Dim RegMdbFlag As Boolean
		Dim SelectedFlag As Boolean
		
		Try
			
			DatabasePathname = String.Empty
			RegMdbFlag = True
			
			If Not String.IsNullOrEmpty(PassedDatabasePathname) Then
				If ExistFile(PassedDatabasePathname) Then
					' A passed path is used only if the file exists and its extension is one of
					' the two listed. Anything else falls back to browsing.
					Select Case GetFileExtension(PassedDatabasePathname, True)
						Case ".MDB", ".SEQMDB"
							RegMdbFlag = False
							DatabasePathname = PassedDatabasePathname
					End Select
				End If
			End If
			
			If RegMdbFlag Then
				MdbViewerGetDatabase(DatabasePathname, SelectedFlag)
				If Not SelectedFlag Then Exit Sub
			End If
			
			' The viewer isn't opened when the database can't be opened.
			If Not DatabaseCanBeOpened(DatabasePathname) Then Exit Sub
			
			Dim RunMDIFlag As Boolean = False
			If (OptionMask And 2) <> 0 Then
				If Not OwnerForm Is Nothing Then
					If OwnerForm.IsMdiContainer Then RunMDIFlag = True
				End If
			End If
			
			With New frmMdbViewer
				.RegHistoryList = REG_MDB_VIEWER_HISTORY
				.RegDatabasePathname = REG_DATABASE_PATHNAME
				.DatabasePathname = DatabasePathname
				.OutputFolder = OutputFolder
				.SqlStr = String.Empty
				
				If RunMDIFlag Then
					.MdiParent = OwnerForm
				Else
					.Owner = OwnerForm
				End If
				
				If (OptionMask And 1) <> 0 Then
					' When shown modally, the form is closed once ShowDialog returns.
					.ShowDialog()
					.Close()
				Else
					.Show()
					If RunMDIFlag Then .BringToFront()
				End If
				
			End With
			
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
	Public Sub MdbViewerGetDatabase(ByRef DatabasePathname As String, ByRef SelectedFlag As Boolean)
		
		Try
			
			SelectedFlag = False
			
			' An empty path starts the browse from the last path saved in the registry.
			If DatabasePathname.Length <= 0 Then
				DatabasePathname = RegistryReadString(REG_DATABASE_PATHNAME, "")
			End If
			
			BrowseForDatabase(DatabasePathname, "Select Database", REG_MDB_VIEWER_HISTORY, SelectedFlag)
			If Not SelectedFlag Then Exit Sub
			
			' The registry is updated only after the user picks a database, so cancelling keeps
			' the previous path.
			RegistryWriteString(REG_DATABASE_PATHNAME, DatabasePathname)
			
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
		
	End Sub
	
End Module
End Namespace
