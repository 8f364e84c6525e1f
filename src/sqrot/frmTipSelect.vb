' Runs a small dialog that lets the user pick one tip of a rotation. Before showing it, the caller
' sets ActionInd, PassedRotationRec and SelectedTip. Afterwards the caller reads ReturnValue and
' SelectedTip. The list shows tip numbers shifted by the rotation's TipOffset, but each item keeps
' the plain index 1 to NumberOfTips. Only OK sets ReturnValue to Ok; any other way of closing
' leaves Cancel.
Option Strict Off
Option Explicit On
Namespace sqrot

Friend Class frmTipSelect
	Inherits System.Windows.Forms.Form

    'This form is used in scanrout in 2 locations

    Public ActionInd As Integer
	Public PassedRotationRec As DataStructuresX.RotationRecord
	Public SelectedTip As Integer
	Public ReturnValue As MsgBoxResult
	''' <summary>
	''' Makes sure the first-activation layout runs only once.
	''' </summary>
	Dim ThisFormFtt As Boolean = True

	Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If ThisFormFtt Then
            ThisFormFtt = False
            MeResize()
        End If
        Call SetFocusTo(comboTip)

	End Sub

	Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer

		Try
			ReturnValue = MsgBoxResult.Cancel

			Call SetPictureRout.FormSetIcon(Me, 33)
			' ActionInd 1 means deleting a tip and 2 means adding a square to one. Any other value
			' keeps the designer's texts.
			Select Case ActionInd
				Case 2
					Me.Text = "Add A Square To A Tip"
					lblHelp.Text = "Select tip to modify"
					lblTipHeader.Text = "Tip"
				Case 1
					Me.Text = "Delete A Tip"
					lblHelp.Text = "Subsequent tips will be re-numbered."
					lblTipHeader.Text = "&Tip to delete"
			End Select

            ComboBoxPopulateBegin(comboTip)
            For i = 1 To NumberOfTips
                ' Each item shows TipOffset plus i and stores i. For example, with TipOffset 20
                ' and 3 tips, the list shows 21, 22 and 23 with item data 1, 2 and 3, and the
                ' range label reads "21 to 23".
                ComboBoxAddItem(comboTip, (PassedRotationRec.TipOffset + i).ToString, i)
            Next i
            ComboBoxPopulateEnd(comboTip)

            ' Preselects the item whose stored index equals the SelectedTip passed in by the
            ' caller.
            Call ComboBoxSetListIndexByItemData(comboTip, SelectedTip, 0)

            lblTipRange.Text = (PassedRotationRec.TipOffset + 1) & " to " & (PassedRotationRec.TipOffset + NumberOfTips)

            'call this to make me avaible to handle pg up and pg down, do to fact we set key preview to true.
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub

	Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

		MeResize()


    End Sub
    ''' <summary>
    ''' Places the combo 8 pixels to the right of the header label and the range label 8 pixels to
    ''' the right of the combo. Only the X and Y position of the combo are changed, not its size.
    ''' </summary>
    Private Sub MeResize()
        comboTip.SetBounds(lblTipHeader.Left + lblTipHeader.Width + 8, lblTipHeader.Top - 2, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        lblTipRange.Left = comboTip.Left + comboTip.Width + 8
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' SelectedTip receives the stored index, not the shown number that includes TipOffset.
        SelectedTip = ComboBoxGetSelectedItemId(comboTip)
        ReturnValue = MsgBoxResult.Ok
        Me.Close()
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
End Namespace
