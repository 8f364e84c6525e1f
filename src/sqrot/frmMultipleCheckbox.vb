' A dialog that builds a grid of check boxes at load time from public fields the caller sets
' beforehand (NBox, CheckText, CheckValue, NCol, FontSize, FormCaption), sizes and centers itself
' around them, and writes the ticked states back into CheckValue. The arrays are used from index 1
' to NBox, so CheckText and CheckValue need at least NBox+1 elements. Load calls
' InitializeControlArrays to create the boxes and compute the size, then copies the initial values
' into the boxes. OK copies the states back and reports Ok. With UseCallBackFlag set, OK is hidden
' and each change sends the whole array to SQROTX.MultipleCheckBoxCallBack.
Imports VB = Microsoft.VisualBasic
Namespace sqrot
Friend Class frmMultipleCheckbox
	Inherits System.Windows.Forms.Form
	Public FormCaption As String 'the caption of the form
	Public FontSize As Integer = 10
	Public NBox As Integer 'number of check boxes
	Public CheckText() As String 'check control captions
	Public CheckValue() As Boolean 'check control values
	'the number of columns or boxes accross
	Public NCol As Integer = 1
	Public ColWidth As Integer = 100 ' width of the column in pixels
	'a return value
	Public ReturnValue As MsgBoxResult
	Public UseCallBackFlag As Boolean = False
	''' <summary>
	''' Stays True until Load finishes, so CheckedChanged events raised while Load sets the initial
	''' values do not fire the callback.
	''' </summary>
	Private LoadIpFlag As Boolean = True
    Private Const PREFIX_CHECKBOX As String = "chkBox"
    ''' <summary>
    ''' Filled from index 1 to NBox by InitializeControlArrays; element 0 is left empty.
    ''' </summary>
    Private chkBox() As CheckBox

    Public Sub InitializeFormIcon(ByVal PassedImageList As ImageList, ByVal PassedIconId As Integer)
        'load setup from imagelist
        SetPictureRout.FormSetIconFromImageList(Me, PassedImageList, PassedIconId, 1)
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Try
            ReturnValue = MsgBoxResult.Ok
            Dim I As Integer
            For I = 1 To NBox
                ' Overwrites the caller's CheckValue entries 1 to NBox; index 0 is not touched.
                CheckValue(I) = CheckBoxIsChecked(chkBox(I))
            Next
            Me.Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        SetFocusTo(cmdCancel)
    End Sub

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Try
            'handles all setup except form location which messes up without
            ReturnValue = MsgBoxResult.Cancel
            With Me
                .Text = FormCaption
                CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
                Dim FormWidth As Integer
                Dim FormHeight As Integer
                ' Returns the client-area size needed for the boxes and buttons; the border and
                ' caption sizes are added next.
                InitializeControlArrays(FormWidth, FormHeight)
                'adjust form size for border
                FormWidth = FormWidth + (.Width - .ClientRectangle.Width)
                FormHeight = FormHeight + (.Height - .ClientRectangle.Height)
                'center form on parent
                Dim DiffWidth As Integer = FormWidth - .Width
                Dim DiffHeight As Integer = FormHeight - .Height
                ' Without an owner, the form grows or shrinks around its current center. For
                ' example, a width change from 300 to 400 gives DiffWidth 100, so Left moves 50
                ' pixels left.
                Dim FormLeft As Integer = .Left - (DiffWidth \ 2)
                Dim FormTop As Integer = .Top - (DiffHeight \ 2)
                If Not .Owner Is Nothing Then
                    FormLeft = .Owner.Left + ((.Owner.Width - FormWidth) \ 2)
                    FormTop = .Owner.Top + ((.Owner.Height - FormHeight) \ 2)
                End If
                .SetBounds(FormLeft, FormTop, FormWidth, FormHeight)
            End With
            ' apply custom color template
            BlueOrBlackInitAll(Me, 1)
            'now load the checkboxes
            Dim I As Integer
            For I = 1 To NBox
                ' LoadIpFlag is still True here, so these assignments do not trigger the callback.
                CheckBoxSetValue(chkBox(I), CheckValue(I))
            Next
            If UseCallBackFlag Then
                cmdOK.Visible = False
                cmdCancel.Text = "Close"
                ButtonSetPicture(cmdCancel, 32, 0)
            End If
            LoadIpFlag = False
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    'returns the width and height of the form based on the number and widths of the control captions
    Private Sub InitializeControlArrays(ByRef FormWidth As Integer, ByRef FormHeight As Integer)
        Try
            'first get the font metrics and the max caption width
            Dim FontObj As System.Drawing.Font = New System.Drawing.Font("Microsoft Sans Serif", FontSize, FontStyle.Regular)

            Dim FontObj2 As System.Drawing.Font = New System.Drawing.Font("Microsoft Sans Serif", FontSize, FontStyle.Bold)

            Dim MaxCaptionWidth As Integer = 0
            Dim I As Integer
            For I = 1 To NBox
                ' Each caption is measured in the bold font, plus 32 pixels for the box glyph and
                ' padding. The widest result becomes the width of every box.
                Dim CheckBoxWidth As Integer = FontGetTextWidth(FontObj2, CheckText(I)) + 32
                If CheckBoxWidth > MaxCaptionWidth Then MaxCaptionWidth = CheckBoxWidth
            Next I
            Dim CtlDefaultHSpacing As Integer = 16
            Dim CtlDefaultVSpacing As Integer = 16
            'set the width of the form to a default
            FormWidth = 264
            ' Allows one more column than NCol and keeps a 264 minimum. For example,
            ' MaxCaptionWidth 100 with NCol 2 gives 16 + 300 = 316.
            Dim TestCtlWidth As Integer = CtlDefaultHSpacing + (MaxCaptionWidth * (NCol + 1))
            If TestCtlWidth > FormWidth Then FormWidth = TestCtlWidth
            'set the left position to a default
            Dim CheckLeftStart As Integer = 48
            SuspendLayout()
            'set the vertical spacing to a default
            Dim CtlDefaultHeight As Integer = FontGetTextHeight(FontObj2, "Wg") + 8
            ' Only the bold font is disposed, because FontObj is assigned to every check box and
            ' must stay alive.
            FontObj2.Dispose()
            Dim CtlDefaultWidth As Integer = MaxCaptionWidth
            Dim CheckTop As Integer = CtlDefaultVSpacing

            ReDim chkBox(NBox)
            ' Rounds up to get the rows per column. For example, NBox 5 with NCol 2 gives 3 rows.
            Dim NRow As Integer = (NBox + NCol - 1) \ NCol
            Dim CheckHStep As Integer = CtlDefaultWidth + CtlDefaultHSpacing
            Dim CheckVStep As Integer = CtlDefaultHeight
            Dim CheckBoxXStart As Integer = CheckLeftStart
            Dim CheckBoxYStart As Integer = CheckTop
            Dim CheckBoxX As Integer = CheckBoxXStart
            Dim CheckBoxY As Integer = CheckBoxYStart
            Dim CheckColumn As Integer = 0
            Dim CheckBottom As Integer = 0
            For I = 1 To NBox
                chkBox(I) = New System.Windows.Forms.CheckBox
                With chkBox(I)
                    .BackColor = System.Drawing.Color.Transparent
                    .Cursor = System.Windows.Forms.Cursors.Default
                    .ForeColor = System.Drawing.SystemColors.ControlText
                    .Location = New System.Drawing.Point(CheckBoxX, CheckBoxY)
                    .Margin = New System.Windows.Forms.Padding(4)
                    .Font = FontObj
                    .Name = PREFIX_CHECKBOX & I
                    .RightToLeft = System.Windows.Forms.RightToLeft.No
                    .Size = New System.Drawing.Size(MaxCaptionWidth, CtlDefaultHeight)
                    .Text = CheckText(I)
                    .UseVisualStyleBackColor = False
                    .Visible = True
                End With
                AddHandler chkBox(I).CheckedChanged, AddressOf CheckBoxChanged
                Me.Controls.Add(chkBox(I))
                'adjust the total width if needed
                If CheckBoxX > CheckBoxXStart Then CheckBoxXStart = CheckBoxX
                CheckBoxY = CheckBoxY + CheckVStep
                If CheckBoxY > CheckBoxYStart Then CheckBoxYStart = CheckBoxY
                CheckColumn = CheckColumn + 1
                ' Boxes fill each column downward. After NRow boxes, the position returns to the
                ' top and moves right by one box width plus 16. With NBox 5 and NRow 3, boxes 4
                ' and 5 start the second column.
                If CheckColumn >= NRow Then
                    CheckColumn = 0
                    CheckBoxY = CheckTop
                    CheckBoxX = CheckBoxX + CheckHStep
                End If
                ' Because this check runs after the column reset, CheckBottom ends at the bottom
                ' edge of the lowest row. For example, with top 16, step 20 and NRow 3, box 2
                ' leaves CheckBoxY at 56, giving 76, which is the bottom of box 3.
                If CheckBoxY + CheckVStep > CheckBottom Then CheckBottom = CheckBoxY + CheckVStep
            Next
            ' Leaves room below the boxes for the button row plus 16 pixels of spacing above and
            ' below it.
            FormHeight = CheckBottom + cmdOK.Height + (CtlDefaultVSpacing * 2)
            ResumeLayout()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub CheckBoxChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ignores the changes made while Load sets the initial values. In normal mode, values are
        ' only collected when OK is pressed.
        If LoadIpFlag Then Exit Sub
        If Not UseCallBackFlag Then Exit Sub
        Try
            Dim I As Integer
            For I = 1 To NBox
                CheckValue(I) = CheckBoxIsChecked(chkBox(I))
            Next
            ' Rereads every box on each change and passes the whole array, so the callback always
            ' sees the current state of all boxes.
            SQROTX.MultipleCheckBoxCallBack(CheckValue)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Class
End Namespace
