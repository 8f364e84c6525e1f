' Keeps the rotation in step with a web server and shows a QR code that points at it. The upload
' timer sends every dancer's state in batches. The download timer fetches pending changes, decodes
' each numeric code and routes it to an UpdateOneDancer… helper, which reads a dancer record,
' changes it, writes it back and refreshes the dataset. Both timers do nothing while
' RemoteAccessOnFlag is off. QrShow, QrHide and MeUpdateQr share QrCodeVisibleFlag so that the
' show and hide menu items stay opposite. The remaining handlers filter grid rows by status and
' forward menu clicks.
Imports System.Text
Imports DevExpress.XtraGrid.Views.Base

Imports DataStructuresX
Imports SQROTX
Imports HelperFunctionsX
Imports WebInteractionX
Imports SupportClassesX

Namespace sqrot
Partial Class frmRotation
	Inherits System.Windows.Forms.Form


	Private Sub TimerRemoteAccessUpload_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerRemoteAccessUpload.Tick
		' send the status of all dancers to the web server

		Static BusyFlag As Boolean = False
		Dim Url As String
		Dim Response As String
		Dim Desc As String
		Dim StatX As Integer
		Dim FirstName As String
		Dim LastName As String
		Dim SendCount As Integer
		Dim NextI As Integer
		Dim LastI As Integer
		Dim I As Integer
		Dim J As Integer
		Dim ErrorFlag As Boolean

		If BusyFlag = True Then
			Exit Sub
		End If
		BusyFlag = True

		Try

			' Stopping the timer first makes each tick a single full pass. The upload runs again
			' only when the timer is restarted, as OkWithSingleUpdateOneDancer does.
			TimerRemoteAccessUpload.Stop()
			If Not RemoteAccessOnFlag Then Exit Try


			Dim SBX As StringBuilder
			SBX = New StringBuilder
			FirstName = String.Empty
			LastName = String.Empty

			I = 0
			Do While I < NumberOfDancers
				' send at most 50 changes
				SendCount = 0
				' NextI remembers the first index of this batch so that a rejected batch can be
				' resent. With 120 dancers the batches cover 1–50, 51–100 and 101–120.
				NextI = I + 1
				SBX.Length = 0
				Do While I < NumberOfDancers And SendCount < 50

					I += 1
					SendCount += 1

					With DancerInfoRec(I)

						SqrotDatabaseX.FirstAndLastNameFromDancerId(.DancerId, FirstName, LastName)

						' A dancer sat out by this flag is reported with the fixed status -22 in
						' place of its own Status.
						If .SitoutByInNOutMFlag Then
							StatX = -22
						Else
							StatX = .Status
						End If

						' Each dancer becomes "C:" followed by eleven comma-separated fields and a
						' closing "|". Commas inside names are replaced with "ZCZ" so that they
						' can't be taken for field separators.
						SBX.Append("C:" & .DancerId & "," & StatX & "," & RoleForWeb(.Role, .PreferredRole) _
									& "," & BooleanToZeroOrOne(.OkWithSingleFlag) & "," & .Category _
									& "," & .AttributeMask & "," & .DesiredPartnerId _
									& "," & BooleanToZeroOrOne(.PaidFlag) _
									& "," & FirstName.Replace(",", "ZCZ") & "," & LastName.Replace(",", "ZCZ") & "," & .LongName.Replace(",", "ZCZ") _
						& "|")

					End With


				Loop

				LastI = I

				Desc = SBX.ToString


				' The whole batch is URL-encoded into the v parameter, keyed by the rotation's web
				' id.
				Url = "https://www.ellavan.net/rotation/sqrot_upload_status.php?r=" _
				 & CurRotationRec.WebRotationId _
				 & "&v=" & HtmlUrlEncode(Desc)

				Response = GetUrlContentsText(Url, ErrorFlag, 8, 15, "", "")
				If ErrorFlag Then
					' A response containing "(403)" makes the batch be resent one dancer per
					' request, so each record in NextI..LastI goes out as its own small request.
					If Response.Contains("(403)") Then
						For J = NextI To LastI
							SBX.Length = 0
							With DancerInfoRec(J)
								SqrotDatabaseX.FirstAndLastNameFromDancerId(.DancerId, FirstName, LastName)

								If .SitoutByInNOutMFlag Then
									StatX = -22
								Else
									StatX = .Status
								End If

								SBX.Append("C:" & .DancerId & "," & StatX & "," & RoleForWeb(.Role, .PreferredRole) _
									& "," & BooleanToZeroOrOne(.OkWithSingleFlag) & "," & .Category _
									& "," & .AttributeMask & "," & .DesiredPartnerId _
									& "," & BooleanToZeroOrOne(.PaidFlag) _
									& "," & FirstName.Replace(",", "ZCZ") & "," & LastName.Replace(",", "ZCZ") & "," & .LongName.Replace(",", "ZCZ") _
						& "|")


								Url = "https://www.ellavan.net/rotation/sqrot_upload_status.php?r=" _
								 & CurRotationRec.WebRotationId _
								 & "&v=" & HtmlUrlEncode(SBX.ToString)

								' The ErrorFlag from these single-dancer requests isn't checked,
								' so each dancer is tried once.
								Response = GetUrlContentsText(Url, ErrorFlag, 8, 15, "", "")

							End With

						Next J
					End If
					' Any failed batch, 403 or not, ends the pass, so later batches are not sent
					' on this tick.
					Exit Do
				End If

			Loop


		Catch ex As Exception
		End Try

		' This line is also reached after any exception, because the empty Catch swallows it, so
		' the guard is released on every path.
		BusyFlag = False

	End Sub

	Private Sub TimerRemoteAccessDownload_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerRemoteAccessDownload.Tick
		' get the status changes made on the web server and apply them

		Static BusyFlag As Boolean = False

		If BusyFlag = True Then
			Exit Sub
		End If
		BusyFlag = True


		Dim Url As String
		Dim Response As String
		Dim ErrorFlag As Boolean
		Dim ShowFlag As Boolean
		Dim AllRowsFlag As Boolean

		ShowFlag = False

		Try


			' Turning remote access off stops this timer here, whereas the upload timer stops
			' itself on every tick.
			If Not RemoteAccessOnFlag Then TimerRemoteAccessDownload.Stop() : Exit Try
			Url = "https://www.ellavan.net/rotation/sqrot_get_status_changes.php?r=" & CurRotationRec.WebRotationId
			Response = GetUrlContentsText(Url, ErrorFlag, 8, 10, "", "")

			' The busy flag is cleared by hand before each early Exit Sub, since those returns
			' skip the reset at the end.
			If ErrorFlag Then
				BusyFlag = False
				Exit Sub
			End If


			Dim SplitData() As String
			Dim Count As Integer

			Dim I As Integer
			Dim J As Integer
			Dim DancerId As Integer
			Dim NeedUpdateHereOrInAddNew As Boolean
			Dim UpdatedFlag As Boolean
			Dim SplitData1() As String
			Dim StatusVal As Integer
			Dim PartnerId As Integer

			Dim MsgBoxValue As String

			NeedUpdateHereOrInAddNew = False
			UpdatedFlag = False

			' The response is a ";"-separated list whose first field is the number of records that
			' follow. Each record is "id,code" with an optional third field; for example,
			' "2;15,0;22,606,31" gives Count 2.
			SplitData = Split(Response, ";")
			Count = ValInt32(SplitData(0))

			If Count <= 0 Then
				BusyFlag = False
				Exit Sub

			End If

			If ShowFlag Then
				MsgBoxValue = "Count = " & SplitData(0)
				For I = 1 To Count
					MsgBoxValue &= vbCrLf & "I=" & I & "   DL(I)=" & SplitData(I)
				Next
				MsgBox(MsgBoxValue)
			End If

			For I = 1 To Count


				If ShowFlag Then
					MsgBox("I = " & I & vbCrLf & "DL(I)=" & SplitData(I))
				End If

				If SplitData(I).Length <= 0 Then
					GoTo NextI
				End If

				SplitData1 = Split(SplitData(I), ",")

				DancerId = ValInt32(SplitData1(0))

				If SplitData1.Length > 1 Then
					StatusVal = ValInt32(SplitData1(1))
				Else
					' A record with no code gets 11111, which matches none of the handled codes,
					' so it changes nothing.
					StatusVal = 11111
				End If

				If ShowFlag Then
					MsgBox("I = " & I & vbCrLf & "StatusVal = " & StatusVal & vbCrLf & "DancerId = " & DancerId)
				End If

				' Codes 900 to 903 are tested before the local lookup, because for 900, 902 and
				' 903 the id is a global id and the dancer may not be in this rotation yet. Code
				' 900 adds the dancer with status 0 and 903 adds it with status -2.
				If StatusVal = 900 Then
					If ShowFlag Then
						MsgBox("Before UpdateOneDancerAddFromGlobal with GlobalId = " & DancerId)
					End If
					UpdateOneDancerAddFromGlobal(DancerId, 0)
					If ShowFlag Then
						MsgBox("After UpdateOneDancerAddFromGlobal")
					End If

				ElseIf StatusVal = 903 Then
					If ShowFlag Then
						MsgBox("Before UpdateOneDancerAddFromGlobal with GlobalId = " & DancerId)
					End If

					UpdateOneDancerAddFromGlobal(DancerId, -2)
					If ShowFlag Then
						MsgBox("After UpdateOneDancerAddFromGlobal")
					End If

				ElseIf StatusVal = 901 Then
					' Code 901 ignores the id entirely.
					RemoveAlwaysAbsentDancers(True)

				ElseIf StatusVal = 902 Then
					' lookup dancer by global id. If found then update else do barcode insert
					FunctionBarCodeDataRout.BarcodeGlobalScanned(DancerId, AllRowsFlag, 4)

				ElseIf SQROTX.DancerIdToDancerIndex(DancerId) > 0 Then

					' For a local dancer, 0 and the negative codes set status, 10x sets role, 20x
					' sets the single flag, 60x covers always-square, paid, split and join, 7xx
					' sets one attribute bit and 80x sets category.
					If SplitData1.Length > 1 Then
						Select Case StatusVal
							Case 0
								StatusUpdateOneDancer(DancerId, 0)

							Case -2
								StatusUpdateOneDancer(DancerId, -2)

							Case -4
								StatusUpdateOneDancer(DancerId, -4)

							Case -5
								StatusUpdateOneDancer(DancerId, -5)

							Case 101
								UpdateOneDancerRole(DancerId, 1)

							Case 102
								UpdateOneDancerRole(DancerId, 2)

							Case 103
								UpdateOneDancerRole(DancerId, 3)

							Case 104
								' Codes 104 and 105 are the inverse of RoleForWeb: role 3 with
								' preferred role 1 or 2. Code 103 sets role 3 with the default
								' preferred role 3.
								UpdateOneDancerRole(DancerId, 3, 1)

							Case 105
								UpdateOneDancerRole(DancerId, 3, 2)

							Case 201
								OkWithSingleUpdateOneDancer(DancerId, True)

							Case 202
								OkWithSingleUpdateOneDancer(DancerId, False)

							Case 501
								NeedUpdateHereOrInAddNew = True

							Case 600
								UpdateOneDancerAlwaysSquareN(DancerId, False)

							Case 601
								UpdateOneDancerAlwaysSquareN(DancerId, True)

							Case 603
								UpdateOneDancerPaid(DancerId, True)

							Case 604
								UpdateOneDancerPaid(DancerId, False)

							Case 605
								UpdateOneDancerSplit(DancerId)

							Case 606
								' Code 606 joins the dancer with the partner id in the third
								' field, but only when that partner is also in this rotation.
								' TraceAddOkayFlag is held false around JoinNew.
								If SplitData1.Length > 2 Then
									PartnerId = ValInt32(SplitData1(2))
									If SQROTX.DancerIdToDancerIndex(PartnerId) > 0 Then
										TraceAddOkayFlag = False
										JoinNew(DancerId, PartnerId)
										TraceAddOkayFlag = True

									End If
								End If

							Case 700
								' The trailing digits give the attribute bit, so 716 sets bit 16,
								' while 700 clears every bit that UpdateOneDancerAttributeMask
								' manages.
								UpdateOneDancerAttributeMask(DancerId, 0)

							Case 702
								UpdateOneDancerAttributeMask(DancerId, 2)

							Case 704
								UpdateOneDancerAttributeMask(DancerId, 4)

							Case 708
								UpdateOneDancerAttributeMask(DancerId, 8)

							Case 716
								UpdateOneDancerAttributeMask(DancerId, 16)

							Case 732
								UpdateOneDancerAttributeMask(DancerId, 32)

							Case 764
								UpdateOneDancerAttributeMask(DancerId, 64)

							Case 800
								' category none
								UpdateOneDancerCategory(DancerId, 0)

							Case 801
								' category novice
								UpdateOneDancerCategory(DancerId, -1)

							Case 802
								' category advanced 
								UpdateOneDancerCategory(DancerId, 1)

							Case Else
								If AdministratorModeFlag Then
									MsgBox("TimerRemoteAccessDownload, StatusVal = " & StatusVal)
								End If

						End Select

					End If


				Else
					' For a dancer not in this rotation, only code 501 is acted on. InStr is
					' 1-based, so for "15,501" J is 3 and Substring(3) yields "501".
					J = InStr(SplitData(I), ",")
					If J > 0 Then

						StatusVal = ValInt32(SplitData(I).Substring(J))
						Select Case StatusVal
							Case 501
								NeedUpdateHereOrInAddNew = True
						End Select

					End If

				End If
				' Code 501 requests a global database update from the web. UpdatedFlag limits this
				' to one update and one notification per tick, however many 501 records arrive.
				If NeedUpdateHereOrInAddNew Then
					NeedUpdateHereOrInAddNew = False
					If UpdatedFlag = False Then

						Dim Msg2 As String
						Msg2 = String.Empty
						GlobalDatabaseX.GlobalDatabaseUpdateFromWeb(-1, Msg2, 1)

						NotificationRout.Notification(Me, "Success", Msg2, 10.0F, 5, 3)
						UpdatedFlag = True

					End If
				End If

NextI:
			Next I

			If SlaveX.MasterModeFlag Then
				' With exactly one change to a local dancer the slave gets that dancer's id; otherwise -1 is passed.
				If Count = 1 AndAlso SplitData(1).Length > 0 AndAlso StatusVal <> 900 AndAlso StatusVal <> 902 AndAlso StatusVal <> 903 Then
					SlaveX.MasterDataChanged(DancerId, SlaveX.enumMS.StatusChanged, "")
				Else
					SlaveX.MasterDataChanged(-1, SlaveX.enumMS.StatusChanged, "")
				End If
			End If


		Catch ex As Exception
		End Try

		' This reset is reached after swallowed exceptions too, so a malformed response can't
		' leave the handler locked.
		BusyFlag = False


	End Sub

	''' <summary>
	''' Sets or clears bit 1 of AttributeMask. That bit lies outside the 126 mask replaced by
	''' UpdateOneDancerAttributeMask, so the two methods never overwrite each other. The method
	''' returns quietly when GetRotDancerRecForBarcode yields a DancerId of 0 or less.
	''' </summary>
	Private Sub UpdateOneDancerAlwaysSquareN(ByVal DancerId As Integer, ByVal OnFlag As Boolean)

		Dim DancerRec As RotDancerRecord

		Try

			DancerRec = GetRotDancerRecForBarcode(DancerId)
			If DancerRec.DancerId <= 0 Then
				Exit Sub
			End If

			If OnFlag Then
				DancerRec.AttributeMask = DancerRec.AttributeMask Or 1S
			Else
				DancerRec.AttributeMask = DancerRec.AttributeMask And (Not 1S)
			End If
			RotDancerRecWrite(DancerRec)

			MeDatasetRecordUpdate(False, DancerRec, 5111)

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

	End Sub

	''' <summary>
	''' Writes the paid flag and refreshes the dataset row; an unknown dancer is ignored.
	''' </summary>
	Private Sub UpdateOneDancerPaid(ByVal DancerId As Integer, ByVal PaidFlag As Boolean)

		Dim DancerRec As RotDancerRecord

		Try

			DancerRec = GetRotDancerRecForBarcode(DancerId)
			If DancerRec.DancerId <= 0 Then
				Exit Sub
			End If

			DancerRec.PaidFlag = PaidFlag

			RotDancerRecWrite(DancerRec)

			MeDatasetRecordUpdate(False, DancerRec, 522)

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

	End Sub

	''' <summary>
	''' Needs the dancer, a positive PartnerId and a partner record that can be read; if any of
	''' these is missing, nothing is split.
	''' </summary>
	Private Sub UpdateOneDancerSplit(ByVal DancerId As Integer)

		Dim PartnerId As Integer
		Dim DancerRec As RotDancerRecord
		Dim PartnerRec As RotDancerRecord

		Try

			DancerRec = GetRotDancerRecForBarcode(DancerId)
			If DancerRec.DancerId <= 0 Then
				Exit Sub
			End If

			PartnerId = DancerRec.PartnerId
			If PartnerId <= 0 Then
				Exit Sub
			End If


			PartnerRec = RotDancerRecRead(27, CurRotationRec.RotationId, PartnerId, 1)
			If PartnerRec.DancerId <= 0 Then
				Exit Sub
			End If

			SplitUpDancers(DancerRec, PartnerRec)

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

	End Sub

	Private Sub UpdateOneDancerAttributeMask(ByVal DancerId As Integer, ByVal PassedMask As Short)

		Dim DancerRec As RotDancerRecord
		Dim FullMask As Short

		Try

			DancerRec = GetRotDancerRecForBarcode(DancerId)
			If DancerRec.DancerId <= 0 Then
				Exit Sub
			End If

			' The value 126 covers bits 2 through 64, so after this step at most the passed bit
			' among them is set. For example, mask 35 with PassedMask 8 gives 35 And Not 126 = 1,
			' then Or 8 = 9.
			FullMask = 126
			DancerRec.AttributeMask = (DancerRec.AttributeMask And (Not FullMask))
			DancerRec.AttributeMask = (DancerRec.AttributeMask Or PassedMask)

			RotDancerRecWrite(DancerRec)

			MeDatasetRecordUpdate(False, DancerRec, 5112)

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

	End Sub


	''' <summary>
	''' Packs PreferredRole into the uploaded role when Role is 3: preferred 1 gives 4 and preferred
	''' 2 gives 5. Every other combination returns Role unchanged.
	''' </summary>
	Private Function RoleForWeb(ByVal Role As Integer, ByVal PreferredRole As Integer) As Integer
		If Role = 3 Then
			Select Case PreferredRole
				Case 1
					Return 4
				Case 2
					Return 5
			End Select
		End If
		Return Role
	End Function


	''' <summary>
	''' There is no DancerId check here, because the download handler calls this only after finding
	''' the dancer locally. PreferredRole is written only when NewRole is 3, so other roles keep the
	''' stored preference.
	''' </summary>
	Private Sub UpdateOneDancerRole(ByVal DancerId As Integer, ByVal NewRole As Integer, Optional ByVal PreferredRole As Integer = 3)

		Dim DancerRec As RotDancerRecord

		Try

			DancerRec = RotDancerRecRead(19, CurRotationRec.RotationId, DancerId, 0)

			DancerRec.Role = NewRole
			If NewRole = 3 Then
				DancerRec.PreferredRole = PreferredRole
			End If

			RotDancerRecWrite(DancerRec)

			MeDatasetRecordUpdate(False, DancerRec, 24)
			StatusBarUpdateCounts()
			GridView2.Invalidate()

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

	End Sub

	Private Sub UpdateOneDancerCategory(ByVal DancerId As Integer, ByVal NewCategory As Integer)

		Dim DancerRec As RotDancerRecord

		Try

			' The category values sent by the download handler are 0, -1 and 1.
			DancerRec = RotDancerRecRead(19, CurRotationRec.RotationId, DancerId, 0)

			DancerRec.Category = NewCategory

			RotDancerRecWrite(DancerRec)
			MeDatasetRecordUpdate(False, DancerRec, 524)

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

	End Sub

	Private Sub OkWithSingleUpdateOneDancer(ByVal DancerId As Integer, ByVal OkWithSingleFlag As Boolean)

		Dim DancerRec As RotDancerRecord

		Try

			DancerRec = RotDancerRecRead(29, CurRotationRec.RotationId, DancerId, 0)

			DancerRec.OkWithSingleFlag = OkWithSingleFlag

			RotDancerRecWrite(DancerRec)
			MeDatasetRecordUpdate(False, DancerRec, 15)
			' Restarting the upload timer makes the next tick send all dancers again, this change
			' included.
			TimerRemoteAccessUpload.Start()

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

	End Sub

	''' <summary>
	''' The value -100 means keep whatever status the barcode insert gave the dancer. Any other
	''' value is applied after the global id is mapped to the local dancer id.
	''' </summary>
	Private Sub UpdateOneDancerAddFromGlobal(ByVal GlobalId As Integer, Optional ByVal DesiredStatus As Integer = -100)

		Dim AllRowsFlag As Boolean
		Dim DancerId As Integer

		Try

			ScannerDropPop()

			FunctionBarCodeDataRout.BarcodeGlobalScanned(GlobalId, AllRowsFlag, 1)

			If DesiredStatus <> -100 Then
				DancerId = GlobalIdToDancerId(GlobalId)
				StatusUpdateOneDancer(DancerId, DesiredStatus)
			End If

			RemoteUpdateRotation()

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

	End Sub


	''' <summary>
	''' The QR code encodes the dancer page URL with the rotation's web id and, if one is set, its
	''' password. That URL is itself URL-encoded into the QR service's text parameter.
	''' </summary>
	Private Sub QrShow()
		Dim ResultImage As Image
		Dim Url As String
		Dim DiQuery As String

		Try
			Url = WebHostMap("https://www.ellavan.net/rotation/dancer.php" _
			 & "?r=" & CurRotationRec.WebRotationId)
			If CurRotationRec.WebPassword.Length > 0 Then
				Url &= "&pw=" & HtmlUrlEncode(CurRotationRec.WebPassword)
			End If

			' url specified by question mark must be urlencoded
			DiQuery = "https://www.ellavan.net/qrcode.php?text=" & HtmlUrlEncode(Url)

			ResultImage = WebGetImageFromUrl(DiQuery, 0)
			' An image width of 1 pixel or less is treated as a failed fetch, and the request URL
			' is shown to the user.
			If ResultImage.Width <= 1 Then
				MsgBox("Unable to get QR Code" & vbCrLf & vbCrLf & DiQuery)
				Exit Try
			End If


			' Reuses the existing QR form unless it was never created or has been disposed.
			If FormQrCode Is Nothing OrElse FormQrCode.IsDisposed Then FormQrCode = New frmQrCode
			Dim TempForm As frmQrCode = FormQrCode
			TempForm.URL = Url
			TempForm.pictQr.Image = ResultImage
			TempForm.Show()
			TempForm.MeResize()
			TempForm.TopMost = True
			TempForm = Nothing

			' The flag is set only after a successful show, so after a failure MeUpdateQr leaves
			' the show items enabled.
			QrCodeVisibleFlag = True

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

		' Runs after both success and failure, so the menu states follow QrCodeVisibleFlag.
		MeUpdateQr()

	End Sub

	''' <summary>
	''' The form is only hidden, not disposed, so QrShow can reuse it.
	''' </summary>
	Public Sub QrHide()

		If FormQrCode Is Nothing Then
			Exit Sub
		End If

		Try

			FormQrCode.Hide()


			QrCodeVisibleFlag = False

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

		MeUpdateQr()

	End Sub

	Private Sub mnuQrCodeShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuQrCodeShow.Click
		QrShow()
	End Sub

	Private Sub mnuQrCodeHide_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuQrCodeHide.Click
		QrHide()
	End Sub


	Private Sub PopupQrCodeShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PopupQrCodeShow.Click
		QrShow()
	End Sub

	Private Sub PopupQrCodeHide_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PopupQrCodeHide.Click
		QrHide()
	End Sub

	Private Sub MeUpdateQr()


		Dim EnableFlag As Boolean

		Try

			' With remote access off, all four items are disabled; otherwise exactly one of show
			' and hide is enabled in each menu.
			EnableFlag = (RemoteAccessOnFlag And QrCodeVisibleFlag)
			mnuQrCodeHide.Enabled = EnableFlag
			PopupQrCodeHide.Enabled = EnableFlag

			EnableFlag = (RemoteAccessOnFlag And (Not QrCodeVisibleFlag))
			mnuQrCodeShow.Enabled = EnableFlag
			PopupQrCodeShow.Enabled = EnableFlag

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

	End Sub

	Private Sub GridView1_CustomRowFilter(ByVal sender As Object, ByVal e As RowFilterEventArgs) Handles GridView1.CustomRowFilter
		Dim WeakDancerId As Integer
		Dim StatusVal As Integer

		Try

			Dim View As ColumnView = sender
			' The dancer id comes from the grid's source row, and its status is read from the
			' database for every row being filtered.
			WeakDancerId = ValInt32(View.GetListSourceRowCellValue(e.ListSourceRow, FIELDNAME_DANCERID).ToString)

			StatusVal = SqrotDatabaseX.DancerGetStatus(CurRotationRec.RotationId, WeakDancerId)

			' Status -2 rows are hidden only while the checkbox is checked, and -7 rows are always
			' hidden. All other rows are left to the grid's normal filtering because Handled stays
			' false.
			Select Case StatusVal
				Case -2
					If chkNormalHideAbsentDancers.Checked Then
						e.Visible = False
						e.Handled = True
					End If
				Case -7
					e.Visible = False
					e.Handled = True
			End Select

			View = Nothing

		Catch ex As Exception
			ExceptionMessage(ex, "")
		End Try

	End Sub

	Private Sub chkNormalHideAbsentDancers_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkNormalHideAbsentDancers.CheckedChanged

		' Changes made while LoadIpFlag is set are ignored; otherwise the grid is reloaded through
		' LoadData.
		If LoadIpFlag Then
			Exit Sub
		End If
		LoadData(3)

	End Sub

	Private Sub mnuToolsOptimizeNames_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToolsOptimizeNames.Click
		MeOptimizeNames()
	End Sub

	Private Sub mnuToolsUnOptimizeNames_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToolsUnOptimizeNames.Click
		MeUnOptimizeNames()
	End Sub

	Private Sub mnuToolsPrintBarcode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToolsPrintBarcode.Click
		OperatorShowBarcode()
	End Sub

End Class
End Namespace
