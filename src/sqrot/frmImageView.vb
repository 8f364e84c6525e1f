' A form that shows one image in a picture box under a menu strip and lets the user save, print,
' copy, rotate, flip and center it, or change the background color. On load, OptionMask bits
' choose a fixed dialog border, a hidden tools menu and centering on the parent, and the window is
' then sized to the image. Each rotate or flip replaces the image with a transformed copy and
' calls ResizeInternal. ResizeInternal keeps the image centered only if it was centered and still
' fits; otherwise it sizes the window to the image. Every Resize event clears the centered state.
Imports VB = Microsoft.VisualBasic

Namespace sqrot

Public Class frmImageView

	''' <summary>
	''' Members take the values 0 to 5 in declaration order and are passed with LocalImageList to
	''' pick each menu icon, so reordering them changes which icon a menu item gets.
	''' </summary>
	Private Enum LIL As Integer
		SAVE_AS
		COPY
		CLOSE
		PRINT
		ROTATE_CW
		ROTATE_CCW
	End Enum

	''' <summary>
	''' Read only in Me_Load, so it must be set before the form loads: bit 1 centers on the parent,
	''' bit 2 gives a fixed dialog border and bit 8 hides the tools menu; for example, 3 gives a
	''' centered fixed dialog.
	''' </summary>
	Public OptionMask As Int16 = 0
	Public FormCaption As String = String.Empty
	''' <summary>
	''' Copied into OutputPathname once at load, so changes made after loading are not used when
	''' saving.
	''' </summary>
	Public PathnameForSave As String = String.Empty

	''' <summary>
	''' Set by MeCenter and cleared by every Resize event through MeResize.
	''' </summary>
	Private IsCenteredFlag As Boolean = False
	Private ThisFormFtt As Boolean = True
	Private OutputPathname As String = String.Empty

	Private Sub Me_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		' Runs only on the first activation, so the size label is placed once the form has its
		' loaded width.
		If ThisFormFtt Then
			ThisFormFtt = False
			MeResize()
		End If
	End Sub

	Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			If FormCaption.Length > 0 Then
				Me.Text = FormCaption
			End If
			OutputPathname = PathnameForSave
			' The size label takes the menu strip's background color through an OLE round trip.
			lblSize.BackColor = System.Drawing.ColorTranslator.FromOle(System.Drawing.ColorTranslator.ToOle(MenuStrip1.BackColor))
			If (OptionMask And 2) <> 0 Then
				MinimizeBox = False
				MaximizeBox = False
				FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
			End If
			If (OptionMask And 8) <> 0 Then
				mnuTools.Visible = False
			End If
			' The window is sized to the image before CenterToParent, so centering uses the fitted
			' size.
			ResizeInternal()
			If (OptionMask And 1) <> 0 Then
				CenterToParent()
			End If

			CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

			' All icon calls share one Try, so an exception here skips every icon after it.
			SetPictureRout.MenuSetIconFromImageList(mnuCopyToClipboard, LocalImageList, LIL.COPY, 0) ' TAKE EAGER EXC AS STARTUP TEST
			SetPictureRout.MenuSetIconFromImageList(mnuPrint, LocalImageList, LIL.PRINT, 0)
			SetPictureRout.MenuSetIconFromImageList(mnuSaveAs, LocalImageList, LIL.SAVE_AS, 0)
			SetPictureRout.MenuSetIconFromImageList(mnuClose, LocalImageList, LIL.CLOSE, 0)
			SetPictureRout.MenuSetIconFromImageList(mnuRotateRight, LocalImageList, LIL.ROTATE_CW, 0)
			SetPictureRout.MenuSetIconFromImageList(mnuRotateLeft, LocalImageList, LIL.ROTATE_CCW, 0)
			SetPictureRout.MenuSetIconFromImageList(mnuPopupCopyToClipboard, LocalImageList, LIL.COPY, 0)
			SetPictureRout.MenuSetIconFromImageList(mnuPopupPrint, LocalImageList, LIL.PRINT, 0)
			SetPictureRout.MenuSetIconFromImageList(mnuPopupSaveAs, LocalImageList, LIL.SAVE_AS, 0)

		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	''' <summary>
	''' Worked example: with a 100x80 image, a 400x300 client area and a 24-pixel menu, XO = 150 and
	''' YO = 24 + (300 - 80 - 24) \ 2 = 122. The image fits (250 &lt;= 400, 202 &lt;= 300), so it
	''' stays centered and the window is not resized.
	''' </summary>
	Private Sub ResizeInternal()
		Try
			Dim CX As Int32 = PictureBox1.Image.Width
			Dim CY As Int32 = PictureBox1.Image.Height
			Dim Left As Int32 = 0
			Dim Top As Int32 = MenuStrip1.Height
			' Default placement at the top-left below the menu, replaced if centering is kept.
			PictureBox1.SetBounds(Left, Top, CX, CY)

			Dim CenterNeeded As Boolean = True
			If IsCenteredFlag Then
				Dim XO As Int32 = (Me.ClientRectangle.Width - CX) \ 2
				Dim YO As Int32 = MenuStrip1.Height + (Me.ClientRectangle.Height - CY - MenuStrip1.Height) \ 2
				If XO >= 0 And YO >= 0 Then
					If XO + CX <= Me.ClientRectangle.Width Then
						If YO + CY <= Me.ClientRectangle.Height Then
							PictureBox1.SetBounds(XO, YO, CX, CY)
							CenterNeeded = False
						End If
					End If
				End If
			End If

			If CenterNeeded Then
				With Me
					' XX and YY are the border and title sizes that the window adds around its
					' client area.
					Dim XX As Int32 = .Width - .ClientRectangle.Width
					Dim YY As Int32 = .Height - .ClientRectangle.Height
					Dim CX2 As Int32 = CX
					' A 100-pixel-wide image still gives a 160-pixel client width.
					If CX2 < 160 Then ' a little release strip on far right
						CX2 = 160
					End If
					' The client height covers the menu strip plus the image.
					Dim CY2 As Int32 = Top + CY
					' Setting Width or Height raises Resize, which clears IsCenteredFlag through
					' MeResize.
					.Width = XX + CX2
					.Height = YY + CY2
				End With
			End If

			lblSize.Text = CX & " x " & CY
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub mnuPopupSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupSaveAs.Click
		MeSaveAs()
	End Sub

	Private Sub MeSaveAs()
		PictureBoxRout.PictureBoxSaveImage(PictureBox1, OutputPathname, False)
	End Sub

	Private Sub MePrint()
		Try
			Dim MB As MsgBoxResult
			' Printing goes ahead only on Yes; the second button is the default.
			MB = MyMsgBox2("Print image?", vbYesNo Or vbQuestion Or vbDefaultButton2, "Confirm Print", MMB2.NONE, 512, 0, 0, "Print", "Cancel", "")
			If MB <> vbYes Then
				Return
			End If
			PrintDocument1.Print() ' calls 'PrintDocument1_PrintPage' with image
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
		' Margins are in hundredths of an inch, so 150 is 1.5 inches. The image is drawn at its
		' own size on one page, offset by the left and top margins.
		Dim PageMargins As New Printing.Margins(150, 150, 150, 150)
		PrintDocument1.DefaultPageSettings.Margins = PageMargins
		e.Graphics.DrawImage(PictureBox1.Image, PageMargins.Left, PageMargins.Top)
	End Sub

	Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		MeResize()
	End Sub

	Private Sub MeResize()
		Try
			Dim Gap As Int32 = 16
			' The label's right edge sits 16 pixels in from the form's outer right edge; a
			' 24-pixel menu and a 16-pixel label give Top = 4.
			Dim Left As Int32 = Me.Width - Gap - lblSize.Width
			Dim Top As Int32 = (MenuStrip1.Height - lblSize.Height) \ 2
			LabelMove(lblSize, Left, Top, -1)
			lblSize.Visible = True : lblSize.BringToFront()
			' Any resize, including one from ResizeInternal, cancels the centered state.
			IsCenteredFlag = False
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub mnuPopupPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupPrint.Click
		MePrint()
	End Sub

	Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
		MePrint()
	End Sub

	Private Sub mnuSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
		MeSaveAs()
	End Sub

	Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
		Me.Close()
	End Sub

	Private Sub mnuBackgroundColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackgroundColor.Click
		MeBackgroundColor()
	End Sub

	Private Sub MeBackgroundColor()
		Try
			Dim C As Color = Me.BackColor
			ColorDialogWithTitle(C, "Background Color", True)
			Me.BackColor = C
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub mnuRotate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRotateRight.Click
		MeRotateRight()
	End Sub

	Private Sub MeRotateRight()
		Try
			' The image is rotated from a new Bitmap copy, and ResizeInternal runs again because a
			' 90-degree turn swaps width and height.
			PictureBox1.Image = BitmapRotateRight90(New Bitmap(PictureBox1.Image))
			ResizeInternal()
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub mnuCopyToClipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyToClipboard.Click
		MeCopyToClipboard()
	End Sub

	Private Sub MeCopyToClipboard()
		ClipboardImageSetFromPictureBox(PictureBox1)
		MyMsgBox2NoReturn("Image copied to clipboard", vbOKOnly, Me.Text, MMB2.NONE, 0, 0, 0, "", "", "")
	End Sub

	Private Sub mnuRotate180_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRotate180.Click
		Try
			' Width and height do not change, but ResizeInternal reapplies the layout and size
			' label.
			PictureBox1.Image = BitmapRotate180(New Bitmap(PictureBox1.Image))
			ResizeInternal()
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub mnuRotateLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRotateLeft.Click
		Try
			PictureBox1.Image = BitmapRotateLeft90(New Bitmap(PictureBox1.Image))
			ResizeInternal()
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub mnuFlipVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFlipVertical.Click
		Try
			PictureBox1.Image = BitmapFlipVertical(New Bitmap(PictureBox1.Image))
			ResizeInternal()
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub mnuFlipHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFlipHorizontal.Click
		Try
			PictureBox1.Image = BitmapFlipHorizontal(New Bitmap(PictureBox1.Image))
			ResizeInternal()
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub mnuCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCenter.Click
		MeCenter()
	End Sub

	Private Sub MeCenter()
		Try
			Dim CX As Int32 = PictureBox1.Image.Width
			Dim CY As Int32 = PictureBox1.Image.Height
			' Fit is not checked here, so an image larger than the client area gets negative
			' offsets and is clipped.
			Dim L As Int32 = (Me.ClientRectangle.Width - CX) \ 2
			Dim T As Int32 = MenuStrip1.Height + (Me.ClientRectangle.Height - CY - MenuStrip1.Height) \ 2
			PictureBox1.SetBounds(L, T, CX, CY)
			' The next rotate or flip keeps the image centered if it still fits.
			IsCenteredFlag = True
		Catch ex As System.Exception
			ExceptionMessage(ex, "")
		End Try
	End Sub

	Private Sub mnuPopupCopyToClipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopupCopyToClipboard.Click
		MeCopyToClipboard()
	End Sub

End Class
End Namespace
