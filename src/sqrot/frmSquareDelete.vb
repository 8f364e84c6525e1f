Option Explicit On

Imports System.Windows.Forms.Control

Namespace sqrot
Friend Class frmSquareDelete
    Inherits System.Windows.Forms.Form

    Public PassedRotationRec As RotationRecord  'Passed in by the calling modules

    'OUTPUTS
    Public SelectedTip As Integer   'Returned to the calling program.
    Public SelectedSet As Integer   'Returned to the calling program.
    Public ReturnValue As MsgBoxResult
    ''' <summary>
    ''' Status(n) holds the choice from row n-1, so Status(k + 1) goes with SelectedId(k).
    ''' </summary>
    Public Status(8) As Integer     'Selected status for each couple, filled from 1 to 8. Zero and unused entries are garbage.
    Public SelectedId(8) As Integer       'Id of each couple shown, zero is on the top. Unused entries are garbage.

    'MISC
    Private Const PREFIX_LBL_DASH As String = "lblDash"     'PREFIX for Label, which has the "--" between name and status, on a label.
    Dim lblDash() As System.Windows.Forms.Label
    Private Const PREFIX_LBL_HEADER As String = "lblHeader" 'PREFIX for HEADERs.
    Dim lblHeader() As System.Windows.Forms.Label
    Private Const PREFIX_LBL_NAME As String = "lblName"     'PREFIX for NAMEs.
    Dim lblName() As System.Windows.Forms.Label
    Private Const PREFIX_IMAGE_ROLE As String = "imageRole" 'PREFIX for ROLE icon.
    Dim imageRole() As System.Windows.Forms.PictureBox
    Private Const PREFIX_PANEL_NAME As String = "panelName" 'PREFIX for name panel. (Which holds the name icon, name, and dash.
    Dim panelName() As System.Windows.Forms.Panel
    Private Const PREFIX_COMBO_BOX As String = "CBox"       'PREFIX for ComboBox.
    Dim CBox() As System.Windows.Forms.ComboBox


    '=========================================================================================================================================
    '   COMBO TIP
    '=========================================================================================================================================
    Private Sub comboTip_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboTip.SelectedIndexChanged
        TipWasChanged()
    End Sub

    '=========================================================================================================================================
    '   COMBO SQUARE
    '=========================================================================================================================================
    Private Sub comboSquare_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboSquare.SelectedIndexChanged
        SquareWasChanged()
    End Sub



    '=========================================================================================================================================
    '   HANDLERS
    '=========================================================================================================================================

    '=========================================================================================================================================
    '   ME
    '=========================================================================================================================================
    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' Activated fires each time the dialog regains focus, including after a message box. The
        ' square list is rebuilt each time, and the clamped index keeps the user's row where it
        ' still exists.
        SetFocusTo(comboTip)
        TipWasChanged()
    End Sub
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Try

            ' Cancel is the default, so any way of closing other than MeOk reports Cancel.
            ReturnValue = MsgBoxResult.Cancel
            SetpictureRout.FormSetIcon(Me, 33)

            'Set up control arrays.
            InitializeControlArrays()

            'Lbl
            lblHelp.Text = "Subsequent squares will be re-numbered."

            'ComboTip
            ComboBoxAddItemIntegerRange(comboTip, 1, NumberOfTips, 0)
            ' SelectedTip is read here as the tip to preselect, and MeOk overwrites it with the
            ' user's choice.
            ComboBoxSetListIndexByItemData(comboTip, SelectedTip, False, 0)   'Give selected tip to the combo box.

            'Lbl
            lblTipRange.Text = (PassedRotationRec.TipOffset + 1) & " to " & (PassedRotationRec.TipOffset + NumberOfTips)

            Dim n As Integer
            ' The order of these four items must match the index cases in CBoxDrawItem, where
            ' indexes 0 to 2 draw icon 16 and index 3 draws icon 17. Index 0, status -1, is the
            ' default for every row.
            For n = 0 To 7
                ComboBoxClear(CBox(n))
                ComboBoxAddItem(CBox(n), StatusStr(-1), -1)
                ComboBoxAddItem(CBox(n), StatusStr(-5), -5)
                ComboBoxAddItem(CBox(n), StatusStr(-6), -6)
                ComboBoxAddItem(CBox(n), StatusStr(-2), -2)
                CBox(n).SelectedIndex = 0
            Next n         'Control and Next

            HandlerAddCloseFormOnEscapeOrControlQ(Me)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '=========================================================================================================================================
    '   MeOk
    '=========================================================================================================================================
    Private Sub MeOk()
        Try

            'Give input back to the calling function.
            SelectedTip = ComboBoxGetSelectedItemId(comboTip)                         'Tip selected by the user.
            SelectedSet = ComboBoxGetSelectedItemId(comboSquare)                      'Square selected by the user. Goes from 1 to however many squares are in the tip.
            Dim n As Integer
            ' All eight combos are read, including rows hidden for a smaller square. Those keep
            ' their last choice, so only entries for shown rows carry meaning.
            For n = 1 To 8
                Status(n) = ComboBoxGetSelectedItemId(CBox(n - 1))       'Selected status for each couple for the square.
            Next n    'FOR n = 1 TO 8
            ReturnValue = MsgBoxResult.Ok
            ' ReturnValue is set before Close so the caller sees Ok once the form is gone.
            Me.Close()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '=========================================================================================================================================
    '   TipWasChanged
    '=========================================================================================================================================
    Private Sub TipWasChanged()
        Try
            Dim selectTip As Integer = ComboBoxGetSelectedItemId(comboTip)      'Get selected tip.
            Dim maxSetNumber As Integer = 0 'Max number of squares in the tip.
            Dim n As Integer
            ' maxSetNumber is the highest square number any dancer holds in this tip, and dancers
            ' with 0 or less are in no square. Set numbers 2, 1, 0, 2 give 2 squares. This counts
            ' squares only if they are numbered from 1 without gaps.
            For n = 1 To NumberOfDancers
                If (NameTipRec(n, selectTip).SetNumber > maxSetNumber) Then maxSetNumber = NameTipRec(n, selectTip).SetNumber    'Look for max number of squares in the Tip.
            Next n

            'Combo Square
            With comboSquare
                Dim index As Integer = .SelectedIndex       'Previous index for the combo. (Not item which can be changed by delete squares.)
                ComboBoxClear(comboSquare)           'Empty previous list
                If maxSetNumber <= 0 Then
                    lblSquareRange.Text = "0"   'Lbl
                Else
                    ComboBoxAddItemIntegerRange(comboSquare, 1, maxSetNumber, 0)
                    ' The old position is clamped into the new list. An old index 3 with only 2
                    ' squares becomes index 1, and -1 from an empty list becomes 0.
                    If index < 0 Then
                        index = 0
                    ElseIf index > maxSetNumber - 1 Then
                        index = maxSetNumber - 1
                    End If
                    .SelectedIndex = index
                    'Lbl
                    lblSquareRange.Text = "1 to " & maxSetNumber
                End If
            End With

            ' This must be set before SquareWasChanged runs, as that routine returns early while
            ' the frame is hidden.
            frameCouples.Visible = (maxSetNumber > 0)

            SquareWasChanged()  'Change form to reflect changes.

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '=========================================================================================================================================
    '   SquareWasChanged
    '=========================================================================================================================================
    Private Sub SquareWasChanged()
        Dim pos As Integer      'Position of couple on screen. 0 to 7 where zero is on the top.
        Try
            ' Visible reads False until the form itself is shown. Calls that arrive while Load
            ' runs therefore leave here, and the rows are first filled when Activated runs
            ' TipWasChanged.
            If Not frameCouples.Visible Then Exit Sub   'Protection.
            Dim selectTip As Integer = ComboBoxGetSelectedItemId(comboTip)      'Selected tip.
            Dim selectSquare As Integer = ComboBoxGetSelectedItemId(comboSquare)  'Selected square.
            ' Starts at -1 and is raised before each use, so the first dancer found goes to row 0.
            ' Rows follow dancer order from 1 to NumberOfDancers.
            pos = -1    'Position in the form. Zero is top.
            Dim n As Integer
            For n = 1 To NumberOfDancers
                If NameTipRec(n, selectTip).SetNumber = selectSquare Then
                    If (pos >= 7) Then
                        MyMsgBox2NoReturn("SquareWasChanges, too many dancers.", MsgBoxStyle.OkOnly, "", MMB2.NONE, 0, 0, 0, "", "", "")
                    Else
                        pos += 1
                        lblName(pos).Text = Ampersand(DancerInfoRec(n).LongName)     'Lbl
                        Dim roleStr As String
                        Dim imageNumber As Integer
                        Select Case DancerInfoRec(n).Role
                            ' Role codes 1, 2 and 3 pick the image of the same index in
                            ' frmMain.ImageListRole.
                            Case 1
                                imageNumber = 1
                                roleStr = "Boy"
                            Case 2
                                imageNumber = 2
                                roleStr = "Girl"
                            Case 3
                                imageNumber = 3
                                roleStr = "Any"
                            Case Else
                                imageNumber = -1
                                roleStr = ""  'Don't show a ToolTip.
                        End Select
                        With imageRole(pos)
                            .Image = If(imageNumber < 0, Nothing, frmMain.ImageListRole.Images(imageNumber))
                            ToolTip1.SetToolTip(imageRole(pos), " " & roleStr & " ")
                        End With
                        panelName(pos).Visible = True
                        ' This ties the row to its dancer, so the Status entries from MeOk can be
                        ' matched by position.
                        SelectedId(pos) = DancerInfoRec(n).DancerId
                    End If
                End If
            Next n      'FOR n = 1 TO NumberOfDancers

            ' Hides every row below the last filled one. When no dancer matched, pos is -1 and all
            ' eight rows are hidden.
            For pos = pos + 1 To 7
                panelName(pos).Visible = False
            Next pos

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '=========================================================================================================================================
    '   CANCEL/OK    COMMAND BUTTON
    '=========================================================================================================================================
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub


    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        MeOk()
    End Sub


    '=========================================================================================================================================
    '   INITIALIZE CONTROL ARRAYS
    '=========================================================================================================================================
    Private Sub InitializeControlArrays()
        Try

            Me.SuspendLayout()
            ' One Font object is shared by every panel and name label.
            Dim font10 As System.Drawing.Font = New System.Drawing.Font("Microsoft Sans Serif", CType(9.75, Single), System.Drawing.FontStyle.Regular)
            ' ReDim x(8) gives indexes 0 to 8, but the loops create only 0 to 7, so slot 8 stays
            ' Nothing.
            Const LAST_PLUS_ONE As Integer = 8      'We will have 0, 1, ..., to 7, for 8 rows.
            ReDim lblDash(LAST_PLUS_ONE)
            ReDim lblHeader(LAST_PLUS_ONE)
            ReDim lblName(LAST_PLUS_ONE)
            ReDim imageRole(LAST_PLUS_ONE)
            ReDim panelName(LAST_PLUS_ONE)
            ReDim CBox(LAST_PLUS_ONE)

            ' Rows start at y 40 and step 32, so row 7 sits at 264 and ends at 297 inside the
            ' 375-high frame. Each 33-high panel overlaps the next by 1 pixel.
            Dim top As Integer = 40
            'PANEL
            Dim n As Integer
            For n = 0 To LAST_PLUS_ONE - 1
                panelName(n) = New System.Windows.Forms.Panel()
                With panelName(n)
                    .BackColor = System.Drawing.SystemColors.Control
                    .Cursor = System.Windows.Forms.Cursors.Default
                    .ForeColor = System.Drawing.SystemColors.ControlText
                    .Location = New System.Drawing.Point(16, top)  'Upper left corner.
                    .Name = PREFIX_PANEL_NAME & CStr(n)
                    .RightToLeft = System.Windows.Forms.RightToLeft.No
                    .Size = New System.Drawing.Size(337, 33)
                    .BorderStyle = BorderStyle.None
                    .Font = font10
                End With
                Me.frameCouples.Controls.Add(panelName(n))
                top = top + 32
            Next n      'CONTROL and NEXT

            'CBOX
            For n = 0 To LAST_PLUS_ONE - 1
                CBox(n) = New System.Windows.Forms.ComboBox()
                With CBox(n)
                    .FormattingEnabled = True
                    .Location = New System.Drawing.Point(0, 1) 'Relative to panel.
                    .Name = PREFIX_COMBO_BOX & CStr(n)
                    .Size = New System.Drawing.Size(150, 21)
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    'Otherwise colors are all screwed up.
                    .DrawMode = DrawMode.OwnerDrawFixed
                    ' With OwnerDrawFixed the combo paints no item text itself; only what
                    ' CBoxDrawItem draws appears.
                    AddHandler CBox(n).DrawItem, AddressOf CBoxDrawItem
                End With
                panelName(n).Controls.Add(CBox(n))
            Next n      'CONTROL and NEXT

            'LBLDASH
            For n = 0 To LAST_PLUS_ONE - 1
                lblDash(n) = New System.Windows.Forms.Label()
                With lblDash(n)
                    .BackColor = System.Drawing.SystemColors.Control
                    .Cursor = System.Windows.Forms.Cursors.Default
                    .ForeColor = System.Drawing.SystemColors.ControlText
                    .Location = New System.Drawing.Point(96, 4)
                    .Name = PREFIX_LBL_DASH & CStr(n)
                    .RightToLeft = System.Windows.Forms.RightToLeft.No
                    .Size = New System.Drawing.Size(25, 17)
                    .Text = "--"
                    .TextAlign = ContentAlignment.TopCenter
                End With
                panelName(n).Controls.Add(lblDash(n))
            Next n      'CONTROL and NEXT

            'IMAGE ROLE
            For n = 0 To LAST_PLUS_ONE - 1
                imageRole(n) = New System.Windows.Forms.PictureBox()
                With imageRole(n)
                    .Cursor = System.Windows.Forms.Cursors.Default
                    .Location = New System.Drawing.Point(158, 4)
                    .Name = PREFIX_IMAGE_ROLE & CStr(n)
                    .Size = New System.Drawing.Size(16, 16)
                    .TabStop = False
                End With
                panelName(n).Controls.Add(imageRole(n))
            Next n      'CONTROL and NEXT

            'LBLNAME
            For n = 0 To LAST_PLUS_ONE - 1
                lblName(n) = New System.Windows.Forms.Label()
                With lblName(n)
                    .BackColor = System.Drawing.SystemColors.Control
                    .BorderStyle = BorderStyle.None
                    .Cursor = System.Windows.Forms.Cursors.Default
                    .ForeColor = System.Drawing.SystemColors.ControlText
                    .Location = New System.Drawing.Point(186, 4)
                    .Name = PREFIX_LBL_NAME & CStr(n)
                    .RightToLeft = System.Windows.Forms.RightToLeft.No
                    .Size = New System.Drawing.Size(177, 25)
                    .Text = ""
                    .Font = font10
                End With
                panelName(n).Controls.Add(lblName(n))
                top = top + 56
            Next n      'CONTROL and NEXT
            Me.ResumeLayout()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    '=========================================================================================================================================
    '   COMBO    DRAW ITEM    COMBO    DRAW ITEM    COMBO    DRAW ITEM    COMBO    DRAW ITEM    COMBO    DRAW ITEM    COMBO    DRAW ITEM    
    '=========================================================================================================================================
    Private Sub CBoxDrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)

        Try
            Dim icon As Integer = e.Index
            ' e.Index is -1 when there is no item to draw, such as an empty selection box.
            If icon <= -1 Then Exit Sub
            ' Indexes 0 to 2 are the first three status items added in Me_Load and share icon 16;
            ' index 3 gets icon 17. Any index past 3 exits and leaves that item blank, so a new
            ' status item needs a case here.
            Select Case icon
                Case 0
                    icon = 16
                Case 1
                    icon = 16
                Case 2
                    icon = 16
                Case 3
                    icon = 17
                Case Else
                    Exit Sub
            End Select

            'Get handle to combo that has icon and text.
            Dim combo As ComboBox = sender

            'An icon will be displayed followed by the text
            Dim g As System.Drawing.Graphics = e.Graphics
            Dim r As Rectangle = e.Bounds
            '
            ' Fill in background and set forecolor.
            Dim solidBrush As Brush
            Dim solidBrushText As Brush
            ' Selected is a bit flag and State can hold other flags at once, so it is masked out.
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                ' SystemBrushes are shared by the system and must not be disposed.
                solidBrush = System.Drawing.SystemBrushes.Highlight
                solidBrushText = System.Drawing.SystemBrushes.HighlightText
            Else
                solidBrush = System.Drawing.SystemBrushes.Window
                solidBrushText = System.Drawing.SystemBrushes.WindowText
            End If
            '
            'FILL BACKGROUND
            '
            g.FillRectangle(solidBrush, r)
            '
            'DRAW IMAGE ON THE LEFT
            '
            g.DrawImage(MasterImageList.Images(icon), e.Bounds.Left, e.Bounds.Top)
            '
            'DRAW FORECOLOR. IMAGE WIDTH IS 16 PIXELS, SO ADD 18 PIXELS TO BE SAFE.
            '
            g.DrawString(ComboBoxGetItemText(combo, e.Index), combo.Font, solidBrushText, r.X + 18, r.Y)


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        'Other attributes available in e.State:
        '   DrawItemState.HotLight	Hot light is applied.
        '   DrawItemState.Selected	Item is selected.
    End Sub

End Class
End Namespace
