' Shows a progress overlay: a message line, an optional counter, a gauge, an optional lower text
' line and an optional Cancel button, all laid out inside one inner panel whose size the control
' copies. A caller runs BeginControl to reset the gauge, clear the cancel flag and show the
' overlay, then updates GaugePercent or GaugeValue while polling IsCancelled, and finally calls
' EndControl to hide it and restore the per-run defaults. The gauge is a coloured fill label
' widened inside a frame picture box, using pixel geometry from MeUpdateWidthAndHeight and
' MeResizeProgressBarInternal. Layout flows from MeUpdateWidthAndHeight through MeUpdateHeight,
' which stacks the rows and sets the panel height, to MeResize, which sizes the control to the
' panel. Center places the control inside a given area and remembers that area, so a later
' HalfWidth change can re-centre it.
Namespace sqrot
<System.Drawing.ToolboxBitmap(GetType(InProgressControl), "InProgressControl.ToolboxBitmap")> Friend Class InProgressControl
    Inherits System.Windows.Forms.UserControl

    ' arrangements for IpMessage & LowerText: ampersand doubling needed

    Private localBorderVisible As Boolean = False
    Private localCancelButtonVisible As Boolean = False
    Private localConfirmCancel As Boolean = False
    Private localGaugeVisible As Boolean = False
    Private localHalfWidth As Boolean = False
    Private localHourglassCursor As Boolean = False
    ''' <summary>
    ''' Starts out True (set again in UserControl_Initialize), so MeCancel does nothing until
    ''' BeginControl clears it; EndControl sets it back.
    ''' </summary>
    Private localIsCancelled As Boolean = False
    ''' <summary>
    ''' True only between BeginControl and EndControl.
    ''' </summary>
    Private localIsActive As Boolean = False
    Private localIpMsgFontBold As Boolean = False
    Private localIpMsgUseReverseVideo As Boolean = False

    ''' <summary>
    ''' Kept within 0..100 by the GaugePercent setter, but EndControl writes it directly.
    ''' </summary>
    Private localGaugePercent As Int32 = 0
    Private localGaugeColor As System.Drawing.Color

    ''' <summary>
    ''' Gauge frame geometry: BarLeft is fixed at 16, BarWidth is PanelWidth minus 32, and BarTop is
    ''' assigned by MeUpdateHeight.
    ''' </summary>
    Private BarHeight As Int32
    Private BarLeft As Int32
    Private BarTop As Int32
    Private BarWidth As Int32
    ''' <summary>
    ''' Designed height of the inner panel, captured once at start-up and restored by EndControl.
    ''' </summary>
    Private OrigHeight As Int32

    Private localCounterValue As Integer
    ''' <summary>
    ''' Last pixel width given to the fill label; starting at -1 means the first MeUpdateGauge
    ''' always assigns a width.
    ''' </summary>
    Private OldWidth As Integer = -1
    ''' <summary>
    ''' Inner fill span, four pixels narrower than the frame, so the fill sits two pixels inside
    ''' each edge.
    ''' </summary>
    Private ProgressBarWidth As Integer
    ''' <summary>
    ''' Pixels per gauge percent: at full width, 409 - 32 - 4 = 373, giving 3.73; at half width, 229
    ''' gives 2.29.
    ''' </summary>
    Private DeltaGauge As Double
    ''' <summary>
    ''' Percent per unit of GaugeValue, set by GaugeMaxValue; while it is 0, GaugeValue always
    ''' yields 0 percent.
    ''' </summary>
    Private localDeltaPercent As Single

    Private localIpMsgFontSize As Single
    Private localCancelMsgboxCaption As String = String.Empty  ' used as caption of local MsgBox
    Private LocalCancelPrompt As String = String.Empty         ' used as prompt of local MsgBox
    Private localIpMessage As String = String.Empty
    Private localLowerText As String = String.Empty
    ''' <summary>
    ''' Only updated by MeUpdateHeight when lower text is present, so it keeps its last value
    ''' otherwise.
    ''' </summary>
    Private LowerTextTop As Int32
    Private PanelWidth As Int32

    ''' <summary>
    ''' -1 marks that Center has not run yet; HalfWidth re-centres only when both are set.
    ''' </summary>
    Private PrevScaleWidth As Int32
    Private PrevScaleHeight As Int32
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Must follow InitializeComponent, because it reads panelInProgress and the labels the
        ' designer creates.
        UserControl_Initialize()
    End Sub
    Private Sub UserControl_Initialize()

        Try
            ' Captured before any layout code changes the panel height.
            OrigHeight = panelInProgress.Height
            BarLeft = 16

            localGaugeColor = Color.FromArgb(0, 192, 0)      ' Dark green
            lblProgressBar.BackColor = localGaugeColor
            localGaugePercent = 0
            localCancelMsgboxCaption = ""
            LocalCancelPrompt = "Cancel processing?"

            localIpMsgFontSize = 10

            localBorderVisible = True
            localCancelButtonVisible = True
            localConfirmCancel = True

            localHourglassCursor = False
            localHalfWidth = False

            localGaugeVisible = True

            ' Marks the control as not running, so a stray Cancel click before BeginControl is
            ' ignored.
            localIsCancelled = True
            localIsActive = False
            localIpMsgUseReverseVideo = False
            localIpMsgFontBold = False

            PrevScaleWidth = -1
            PrevScaleHeight = -1

            MeResize()
            ' BarWidth is still 0 here, so DeltaGauge comes out as -0.04 and MeUpdateGauge leaves
            ' the fill alone until MeUpdateWidthAndHeight supplies real geometry.
            MeResizeProgressBarInternal()
            ' Stays hidden until BeginControl.
            Me.Visible = False

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' Any outside resize is undone: the control always snaps back to the panel's size.
        MeResize()
    End Sub

    Private Sub MeResize()
        With Me
            .Height = panelInProgress.Height
            .Width = panelInProgress.Width
            .Refresh()
        End With
    End Sub

#Region "GaugeColor"
    Public Property GaugeColor() As Color
        Get
            ' Also applied to the fill label straight away, so a change shows on the current bar.
            Return localGaugeColor
        End Get
        Set(ByVal Value As Color)
            localGaugeColor = Value
            lblProgressBar.BackColor = localGaugeColor
        End Set
    End Property
#End Region

#Region "LowerText"
    Public Property LowerText() As String
        Get
            Return localLowerText
        End Get
        Set(ByVal Value As String)
            Try
                ' A relayout is needed unless both the old and the new text are non-empty, because
                ' only appearing or disappearing text changes the rows; "A" to "B" skips it, while
                ' "" to "B" and "B" to "" do not.
                Dim UpdateNeeded As Boolean = Not (localLowerText.Trim.Length > 0 AndAlso Value.Trim.Length > 0)
                localLowerText = Value.Trim
                With lblLowerText
                    .Text = Ampersand(localLowerText)
                    ' Centres horizontally using LowerTextTop, which MeUpdateHeight refreshes only
                    ' when a relayout follows.
                    CenterLowerText()
                    .Refresh()
                End With
                If UpdateNeeded Then
                    MeUpdateWidthAndHeight()

                End If

            Catch ex As Exception
                ExceptionRout.ExceptionMessage(ex, "")
            End Try
        End Set
    End Property
#End Region

#Region "HourglassCursor"
    Public Property HourglassCursor() As Boolean
        Get
            Return localHourglassCursor
        End Get
        Set(ByVal Value As Boolean)
            ' Unchanged values return early; EndControl also clears the wait cursor.
            If Value = localHourglassCursor Then Exit Property
            localHourglassCursor = Value
            If localHourglassCursor Then
                Me.UseWaitCursor = True
            Else
                Me.UseWaitCursor = False
            End If
        End Set
    End Property
#End Region

#Region "CancelButtonVisible"
    Public Property CancelButtonVisible() As Boolean
        Get
            Return localCancelButtonVisible
        End Get
        Set(ByVal Value As Boolean)
            If Value = localCancelButtonVisible Then Exit Property
            localCancelButtonVisible = Value
            cmdCancel.Visible = localCancelButtonVisible
            ' The button occupies its own row, so the panel height is recomputed.
            MeUpdateHeight()
        End Set
    End Property
#End Region

#Region "ConfirmCancel"
    Public Property ConfirmCancel() As Boolean
        Get
            ' Read by MeCancel: when False, a click cancels at once with no question.
            Return localConfirmCancel
        End Get
        Set(ByVal Value As Boolean)
            localConfirmCancel = Value
        End Set
    End Property
#End Region

#Region "GaugePercent"
    Public Property GaugePercent() As Int32
        Get
            Return localGaugePercent
        End Get
        Set(ByVal Value As Int32)
            ' Runs before the equality test, so every assignment, even one repeating the value,
            ' reaches DoEventsIfNecessary while the Cancel button is showing.
            If localCancelButtonVisible Then DoEventsIfNecessary()

            ' Compares the raw value before clamping: setting 150 twice stores 100 both times, and
            ' MeUpdateGauge's OldWidth check then avoids a repaint.
            If Value = localGaugePercent Then Exit Property
            localGaugePercent = Value
            If localGaugePercent < 0 Then
                localGaugePercent = 0
            ElseIf localGaugePercent > 100 Then
                localGaugePercent = 100
            End If
            MeUpdateGauge()
        End Set
    End Property

#End Region

#Region "GaugeMaxValue"
    Public WriteOnly Property GaugeMaxValue() As Int32
        Set(ByVal Value As Int32)

            ' Zero or negative maxima make every later GaugeValue map to 0 percent, which avoids
            ' dividing by zero.
            If Value <= 0 Then
                localDeltaPercent = 0
            Else
                ' With a maximum of 200 this stores 0.5.
                localDeltaPercent = CSng(100 / Value)
            End If
        End Set
    End Property
#End Region

#Region "GaugeValue"
    Public WriteOnly Property GaugeValue() As Int32
        Set(ByVal Value As Int32)
            ' With 0.5 per unit, a value of 37 gives CInt(18.5), which rounds to even, giving 18
            ' percent; the GaugePercent setter then clamps it.
            GaugePercent = CInt(Value * localDeltaPercent)
        End Set
    End Property
#End Region

    '-- -- Gauge -- --
#Region "GaugeVisible"
    Public Property GaugeVisible() As Boolean
        Get
            Return localGaugeVisible
        End Get
        Set(ByVal Value As Boolean)
            If Value = localGaugeVisible Then Exit Property
            localGaugeVisible = Value
            pictProgressBar.Visible = localGaugeVisible
            lblProgressBar.Visible = localGaugeVisible
            ' Keeps the fill label painted above the frame picture it overlaps.
            If localGaugeVisible Then lblProgressBar.BringToFront()
            MeUpdateHeight()
        End Set
    End Property
#End Region

#Region "HalfWidth"
    Public Property HalfWidth() As Boolean
        Get
            Return localHalfWidth
        End Get
        Set(ByVal Value As Boolean)

            If Value = localHalfWidth Then Exit Property
            localHalfWidth = Value
            ' Panel width changes, so the control size changes; re-centring then uses the area
            ' passed to the last Center call.
            MeUpdateWidthAndHeight()
            If PrevScaleWidth <> -1 And PrevScaleHeight <> -1 Then Center(PrevScaleWidth, PrevScaleHeight)
        End Set
    End Property
#End Region

    '-- -- CancelMsgboxCaption, CancelPrompt -- --
#Region "CancelMsgboxCaption"
    Public Property CancelMsgboxCaption() As String
        Get
            ' Empty means MeCancel falls back to the control's own Text; EndControl resets it to
            ' empty.
            Return localCancelMsgboxCaption
        End Get
        Set(ByVal Value As String)
            localCancelMsgboxCaption = Value
        End Set
    End Property
#End Region

#Region "CancelPrompt"
    Public Property CancelPrompt() As String
        Get
            ' EndControl restores the default prompt, and MeCancel substitutes the same default
            ' when this is empty.
            Return LocalCancelPrompt
        End Get
        Set(ByVal Value As String)
            LocalCancelPrompt = Value
        End Set
    End Property
#End Region

#Region "BorderVisible"
    Public Property BorderVisible() As Boolean
        Get
            Return localBorderVisible
        End Get
        Set(ByVal Value As Boolean)
            If Value = localBorderVisible Then Exit Property
            localBorderVisible = Value
            With panelInProgress
                If localBorderVisible Then
                    .BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                Else
                    .BorderStyle = System.Windows.Forms.BorderStyle.None
                End If
            End With
            ' Border state changes the top padding (10 versus 8) and bottom padding (16 versus 8)
            ' in MeUpdateHeight.
            MeUpdateHeight()
        End Set
    End Property
#End Region

#Region "IpMsgFontSize"
    Public Property IpMsgFontSize() As Single
        Get
            Return localIpMsgFontSize
        End Get
        Set(ByVal Value As Single)
            ' Clamped to 6..48, so 4 becomes 6 and 60 becomes 48; there is no early exit, so every
            ' set refreshes.
            If Value < 6 Then
                Value = 6
            ElseIf Value > 48 Then
                Value = 48
            End If
            localIpMsgFontSize = Value
            MeIpMessageRefresh()
            MeUpdateHeight()
        End Set
    End Property
#End Region

#Region "IpMsgUseReverseVideo"
    Public Property IpMsgUseReverseVideo() As Boolean
        Get
            Return localIpMsgUseReverseVideo
        End Get
        Set(ByVal Value As Boolean)
            If Value = localIpMsgUseReverseVideo Then Exit Property
            localIpMsgUseReverseVideo = Value
            MeIpMessageRefresh()
            MeUpdateHeight()
        End Set
    End Property
#End Region

#Region "IpMsgFontBold"
    Public Property IpMsgFontBold() As Boolean
        Get
            Return localIpMsgFontBold
        End Get
        Set(ByVal Value As Boolean)
            If Value = localIpMsgFontBold Then Exit Property
            localIpMsgFontBold = Value
            MeIpMessageRefresh()
            MeUpdateHeight()
        End Set
    End Property
#End Region

#Region "IsCancelled"
    Public Property IsCancelled() As Boolean
        Get
            Return localIsCancelled
        End Get
        Set(ByVal Value As Boolean)
            ' Writable so a caller can set or clear the flag itself; MeCancel and EndControl also
            ' write it.
            localIsCancelled = Value
        End Set
    End Property
#End Region

#Region "IsActive"
    Public ReadOnly Property IsActive() As Boolean
        Get
            Return localIsActive
        End Get
    End Property
#End Region

#Region "CounterValue"
    Public Property CounterValue() As Integer
        Get
            Return localCounterValue
        End Get
        Set(ByVal Value As Integer)
            localCounterValue = Value
            With lblCount
                ' Zero or negative counts show an empty label, and the label is then right-aligned
                ' again for its new width.
                If localCounterValue > 0 Then
                    .Text = localCounterValue.ToString()
                Else
                    .Text = ""
                End If

                ResizeCounter()
                .Refresh()
            End With
        End Set
    End Property
#End Region


#Region "IpMessage"
    Public Property IpMessage() As String
        Get
            Return localIpMessage
        End Get
        Set(ByVal Value As String)
            ' Stored trimmed; a new label font is only built if the size or bold setting differs.
            localIpMessage = Value.Trim
            MeIpMessageRefresh()
        End Set
    End Property
#End Region


    ' ----------------------------------------------------------------------------
    '  BeginControl
    ' ----------------------------------------------------------------------------

#Region "BeginControl"
    Public Sub BeginControl()                          ' clear Cancel flag
        Try
            ' This exits early when the value is already 0, as it is after EndControl, which is
            ' why the fill width is zeroed directly further down.
            GaugePercent = 0

            MeIpMessageRefresh()

            With lblCount
                If localCounterValue > 0 Then
                    .Text = localCounterValue.ToString()
                Else
                    .Text = ""
                End If
            End With
            ResizeCounter()

            ' Labels are rewritten from the fields, because EndControl clears the fields without
            ' touching the labels.
            lblLowerText.Text = Ampersand(localLowerText)
            ' From here on, a Cancel click or FireQuestion can set the flag.
            localIsCancelled = False
            MeUpdateWidthAndHeight()

            panelInProgress.Visible = True
            localIsActive = True
            ' Empties the fill directly; OldWidth is not updated by this line.
            lblProgressBar.Width = 0
            Me.Visible = True
            Me.BringToFront()
            DoEvents()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region

    ' ----------------------------------------------------------------------------
    '  EndControl
    ' ----------------------------------------------------------------------------

#Region "EndControl"
    Public Sub EndControl()

        Try
            ' Clears the wait cursor as well as the flag, so the next run starts with the normal
            ' cursor.
            If localHourglassCursor Then
                localHourglassCursor = False
                Me.UseWaitCursor = False
            End If
            ' These fields return to their start-up defaults; the labels keep their old text until
            ' BeginControl rewrites them.
            localIpMessage = ""
            localCounterValue = 0
            localLowerText = ""
            localGaugePercent = 0
            localCancelMsgboxCaption = ""
            LocalCancelPrompt = "Cancel processing?"
            localIsCancelled = True
            localIsActive = False
            panelInProgress.Visible = False
            ' Undoes any height that MeUpdateHeight set during the run.
            panelInProgress.Height = OrigHeight
            Me.SendToBack()
            DoEvents()

            Me.Visible = False
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region

    ' ----------------------------------------------------------------------------
    '  FireQuestion
    ' ----------------------------------------------------------------------------

#Region "FireQuestion"
    Public Sub FireQuestion()
        ' Takes the same path as clicking Cancel, including the confirmation and the guards in
        ' MeCancel.
        MeCancel()
    End Sub
#End Region

    ' ----------------------------------------------------------------------------
    '  ViaFormLoad
    ' ----------------------------------------------------------------------------

#Region "ViaFormLoad"
    Public Sub ViaFormLoad()
        panelInProgress.Visible = False

    End Sub
#End Region

#Region "MeUpdateHeight"
    ''' <summary>
    ''' Stacks rows from the top. With the border on, the gauge shown, no lower text, the Cancel
    ''' button shown, BarHeight 25 and a message height H, the bar top is 28+H, the button top is
    ''' 63+H and the panel height is 104+H. BarHeight must already be set by MeUpdateWidthAndHeight.
    ''' </summary>
    Private Sub MeUpdateHeight()
        Try
            Dim Temp As Int32
            Dim OuterHeight As Int32
            If localBorderVisible Then
                Temp = 10
            Else
                Temp = 8
            End If
            lblIpMessage.Top = Temp
            ' The counter stays at a fixed top of 4, independent of the border padding.
            lblCount.Top = 4
            Temp = Temp * 2 + lblIpMessage.Height
            If localGaugeVisible Then
                Temp += 8
                BarTop = Temp
                pictProgressBar.Top = BarTop
                ' The fill sits two pixels inside the frame, matching the offsets in
                ' MeResizeProgressBarInternal.
                lblProgressBar.Top = BarTop + 2
                Temp += BarHeight
            End If
            If localLowerText.Length > 0 Then
                LowerTextTop = Temp
                lblLowerText.Top = LowerTextTop
                Temp += lblLowerText.Height + 8
            End If
            If localCancelButtonVisible Then
                Temp += 10
                cmdCancel.Top = Temp
                cmdCancel.Height = 25
                ' Button width fits its caption plus 32 pixels of padding.
                cmdCancel.Width = TextRenderer.MeasureText(cmdCancel.Text, cmdCancel.Font).Width + 32
                Temp += cmdCancel.Height
            End If

            If localBorderVisible Then
                OuterHeight = Temp + 16
            Else
                OuterHeight = Temp + 8
            End If

            panelInProgress.Height = OuterHeight
            ' The panel height is set first; MeResize then copies the panel size onto the control.
            MeResize()
            DoEvents()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region

#Region "MeUpdateWidthAndHeight"
    Private Sub MeUpdateWidthAndHeight()

        Try
            If localHalfWidth Then
                ' Half width is 265 with a 20-pixel bar; full width is 409 with a 25-pixel bar.
                PanelWidth = 265
                BarHeight = 20
            Else
                PanelWidth = 409
                BarHeight = 25
            End If
            ' 409 gives a 377-pixel frame; 265 gives 233.
            BarWidth = PanelWidth - 32   ' 16/16
            panelInProgress.Width = PanelWidth

            cmdCancel.Left = (PanelWidth - cmdCancel.Width) \ 2

            ResizeMessage()
            CenterLowerText()
            ResizeCounter()

            ' Must precede the bar placement, because it computes BarTop.
            MeUpdateHeight()
            ' Runs with the previous DeltaGauge; MeResizeProgressBarInternal then recomputes it
            ' and updates the gauge again.
            MeUpdateGauge()
            MeResizeProgressBarInternal()

            ' The frame is placed last, once BarTop, BarWidth and BarHeight are all current.
            pictProgressBar.SetBounds(BarLeft, BarTop, BarWidth, BarHeight)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region

#Region "MeRefreshIpMsgRefresh"
    Private Sub MeIpMessageRefresh()
        Try
            Dim Style As System.Drawing.FontStyle
            With lblIpMessage
                If localIpMsgUseReverseVideo Then
                    .BorderStyle = BorderStyle.FixedSingle
                    .ForeColor = SystemColors.ActiveCaptionText
                    .BackColor = SystemColors.ActiveCaption
                    ' In reverse video, a space is added on each side so the text does not touch
                    ' the single border.
                    .Text = " " & Ampersand(localIpMessage) & " "
                Else
                    .BorderStyle = BorderStyle.None
                    .ForeColor = SystemColors.ControlText
                    .BackColor = SystemColors.Control
                    .Text = Ampersand(localIpMessage)
                End If

                If localIpMsgFontBold Then
                    Style = FontStyle.Bold
                Else
                    Style = FontStyle.Regular
                End If

                ' A new font is made only when the size or bold setting differs. The old font is
                ' disposed unless it is the parent's Font object, which the label may share
                ' through inheritance.
                If .Font.Size <> localIpMsgFontSize OrElse .Font.Style <> Style Then
                    Dim OldFont As System.Drawing.Font = .Font
                    .Font = New System.Drawing.Font(.Font.Name, localIpMsgFontSize, Style)
                    If .Parent IsNot Nothing AndAlso OldFont IsNot .Parent.Font Then OldFont.Dispose()
                End If
                ' Re-centres using whatever width the label has after the text and font change.
                ResizeMessage()
                .Invalidate()
            End With

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region

#Region "MeCancel"
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        MeCancel()

    End Sub


    Private Sub MeCancel()
        ' Ignored when the control is not running or a cancel has already been accepted.
        If localIsCancelled Then Exit Sub
        ' A per-instance Static flag that blocks re-entry while the confirmation box is open.
        Static IsRunning As Boolean
        If IsRunning Then Exit Sub

        IsRunning = True
        Try

            If localConfirmCancel Then
                Dim caption As String
                If String.IsNullOrEmpty(localCancelMsgboxCaption) Then
                    ' With no caption configured, the control's own trimmed Text is used.
                    caption = Me.Text.Trim
                Else
                    caption = localCancelMsgboxCaption
                End If
                Dim Prompt As String
                If String.IsNullOrEmpty(LocalCancelPrompt) Then
                    Prompt = "Cancel processing?"
                Else
                    Prompt = LocalCancelPrompt
                End If
                ' DefaultButton2 makes No the default, so only an explicit Yes sets the flag.
                Dim Response As MsgBoxResult = MyMsgBox2(Prompt, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, caption, MMB2.NONE, 1, 0, 0, "", "", "")
                localIsCancelled = (Response = MsgBoxResult.Yes)

            Else
                localIsCancelled = True
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
        ' Placed after the Try block, so the guard is released even when an exception was handled.
        IsRunning = False
    End Sub
#End Region

#Region "MeResizeProgressBarInternal"
    ''' <summary>
    ''' With full width: X = 18, inner height 21, ProgressBarWidth 373 and DeltaGauge 3.73.
    ''' </summary>
    Private Sub MeResizeProgressBarInternal()
        Try
            Dim X As Integer = BarLeft + 2
            Dim Y As Integer = BarTop + 2
            Dim Height As Integer = BarHeight - 4
            ProgressBarWidth = BarWidth - 4
            DeltaGauge = ProgressBarWidth * 0.01
            ' Width is left out of the specified bounds, so the fill keeps its width until
            ' MeUpdateGauge sets it.
            lblProgressBar.SetBounds(X, Y, 0, Height, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Height)
            MeUpdateGauge()
            ' Keeps the button above any overlapping gauge controls.
            If cmdCancel.Visible Then cmdCancel.BringToFront()
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region ' 

#Region "ResizeCounter"
    Private Sub ResizeCounter()
        With lblCount
            ' Right-aligned with a 4-pixel margin: a 30-pixel label in a 409-pixel panel gets left
            ' 375.
            .Left = PanelWidth - .Width - 4
        End With
    End Sub
#End Region

#Region "ResizeMessage"
    Private Sub ResizeMessage()
        Try
            Dim X As Integer
            With lblIpMessage
                ' Centred, but never closer than 8 pixels to the left edge: a 400-pixel label in a
                ' 265-pixel panel gives -67, which is raised to 8.
                X = (PanelWidth - .Width) \ 2
                If X <= 8 Then X = 8
                .Left = X
            End With
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

#End Region ' 

#Region "MeUpdateGauge"
    Private Sub MeUpdateGauge()
        Try
            ' Exits until a positive span has been computed, for example during start-up when
            ' BarWidth is still 0.
            If DeltaGauge <= 0 Then Exit Sub
            ' With DeltaGauge 2.29, 10% gives 23 pixels and 11% gives 25.
            Dim NewWidth As Int32 = CInt(localGaugePercent * DeltaGauge)
            If NewWidth < 0 Then
                NewWidth = 0
            ElseIf NewWidth > ProgressBarWidth Then
                NewWidth = ProgressBarWidth
            End If

            ' Repaints only when the pixel width actually changes.
            If NewWidth <> OldWidth Then
                OldWidth = NewWidth
                With lblProgressBar
                    .Width = NewWidth
                    .Refresh()
                End With
            End If
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region ' 

#Region "Center"
    Public Sub Center(ByVal ScaleWidth As Int32, ByVal ScaleHeight As Int32)
        Try
            With Me
                ' Only the location changes: a 409x130 control in an 800x600 area lands at (195,
                ' 235).
                .SetBounds((ScaleWidth - .Width) \ 2, (ScaleHeight - .Height) \ 2, 0, 0, BoundsSpecified.Location)
            End With
            ' Remembered so HalfWidth can re-centre after a width change.
            PrevScaleWidth = ScaleWidth
            PrevScaleHeight = ScaleHeight
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try

    End Sub
#End Region

#Region "CenterLowerText"
    Private Sub CenterLowerText()
        Try
            Dim Left As Int32
            ' Uses the control's client width, which MeResize keeps equal to the panel width; any
            ' exception in this method is discarded.
            Left = (Me.ClientRectangle.Width - lblLowerText.Width) \ 2
            CenterRout.LabelMove(lblLowerText, Left, LowerTextTop, -1)
        Catch ex As Exception
        End Try
    End Sub

#End Region ' /#Region "CenterLowerText"


End Class
End Namespace
