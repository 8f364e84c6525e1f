' Helper routines that build and maintain a WinForms ToolStrip as a toolbar whose items are
' addressed by their position in Items. TbInit clears the strip, applies the image list, colors
' and image scaling, and resets the caller's index table to -1. TbAdd, TbSepWithIndex and related
' adders append an item and hand back its position, which later setters and queries take as
' ButtonIndex. Items are only appended here or cleared by TbInit, so a returned index stays
' aligned with Items until the next TbInit. Most routines return quietly on an out-of-range index
' and route exceptions to ExceptionMessage instead of throwing.
Namespace sqrot
Friend Module ToolbarRoutX

    ''' <summary>
    ''' Serves both as the separator width and as the square image scaling size applied in TbInit.
    ''' </summary>
    Private Const SEPARATOR_WIDTH As Integer = 16
    Private Const SEPARATOR_HEIGHT_SMALL As Integer = 24
    ''' <summary>
    ''' Each prefix is joined with the item's position in Items to form its Name, e.g. the fourth
    ''' item added as a button is named "But3".
    ''' </summary>
    Private Const PREFIX_BUTTON As String = "But"
    Private Const PREFIX_SEPARATOR As String = "Sep"
    Private Const PREFIX_SPACER As String = "Lab"

    Public ReadOnly DEFAULT_COLOR_TOOLBAR_BACKGROUND As Color = SystemColors.ControlLightLight
    Public ReadOnly DEFAULT_COLOR_TOOLBAR_FOREGROUND As Color = SystemColors.ControlText
    ''' <summary>
    ''' Mutable module-wide colors, read only by TbInit, so they must be changed before TbInit is
    ''' called to take effect on a strip.
    ''' </summary>
    Public ColorToolbarBackground As Color = DEFAULT_COLOR_TOOLBAR_BACKGROUND
    Public ColorToolbarForeground As Color = DEFAULT_COLOR_TOOLBAR_FOREGROUND

    '-------------------------------------------------------------------------------
    Public Sub TbInit(ByVal ToolStrip1 As ToolStrip, ByVal PassedImageList As ImageList, ByRef TbArray() As Integer)

        ' Clearing Items invalidates every index returned by earlier Tb* calls on this strip,
        ' which is why TbArray is reset to -1 at the end.
        Try
            Dim SepWidth As Integer


            With ToolStrip1
                .Items.Clear()

                .ImageList = PassedImageList
                ' With overflow disabled, items that do not fit are not moved into an overflow
                ' menu; TbMinimizeWidth is what widens the strip to fit them.
                .CanOverflow = False
                .GripStyle = ToolStripGripStyle.Hidden

                '*----- color scheme
                .RenderMode = ToolStripRenderMode.Professional

                .BackColor = ColorToolbarBackground
                .ForeColor = ColorToolbarForeground

                '*	adjust imagescaling object to respect toolstrip height
                SepWidth = SEPARATOR_WIDTH
                .ImageScalingSize = New Size(SepWidth, SepWidth)

                ' A zero size means no maximum, so the strip can grow when TbMinimizeWidth sets
                ' its width.
                .MaximumSize = New Size(0, 0)
            End With

            ' TbArray is the caller's table of button positions; -1 marks a slot with no button
            ' yet, and the range checks in the other routines ignore it. A Nothing array throws
            ' here and is reported after the strip is already configured.
            For i As Integer = 0 To TbArray.Length - 1
                TbArray(i) = -1
            Next

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbButtonEnable(ByVal ToolStrip1 As ToolStrip, ByVal ButtonIndex As Integer, ByVal IsEnabledFlag As Boolean)

        Try
            ' Any index outside 0 to Count-1, including a -1 from TbArray, makes the call a no-op.
            If ButtonIndex < 0 Or ButtonIndex > ToolStrip1.Items.Count - 1 Then Exit Sub

            With ToolStrip1.Items(ButtonIndex)
                ' Assigns only when the state actually differs.
                If .Enabled <> IsEnabledFlag Then .Enabled = IsEnabledFlag
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbButtonChecked(ByVal ToolStrip1 As ToolStrip, ByVal ButtonIndex As Integer,
                               ByVal IsCheckedFlag As Boolean, _
                               Optional ByVal OptionMask As Short = 0)
        Try
            If ButtonIndex < 0 Or ButtonIndex > ToolStrip1.Items.Count - 1 Then Exit Sub

            ' The cast throws for a separator or label, which is reported and also skips the
            ' recoloring below.
            CType(ToolStrip1.Items(ButtonIndex), ToolStripButton).Checked = IsCheckedFlag


            ' Bit 1 of OptionMask additionally paints the item Highlight when checked and Control
            ' when unchecked; the masked Short is used directly as the condition, so any nonzero
            ' result counts as True.
            If (OptionMask And 1) Then
                If IsCheckedFlag Then
                    TbButtonBackColor(ToolStrip1, ButtonIndex, SystemColors.Highlight)
                Else
                    TbButtonBackColor(ToolStrip1, ButtonIndex, SystemColors.Control)
                End If
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbAdd(ByVal ToolStrip1 As ToolStrip, ByRef ButtonIndex As Integer,
                     ByVal ImageIndex As Integer, ByVal TooltipText As String)

        Try
            Dim BtnTB As New ToolStripButton

            ' The new button is always last, so its index is Count-1; on a strip already holding
            ' three items it gets 3 and the name "But3".
            ToolStrip1.Items.AddRange(New ToolStripItem() {BtnTB})
            ButtonIndex = ToolStrip1.Items.Count - 1

            With BtnTB
                ' A missing list or bad ImageIndex still adds the button, just without an image;
                ' MeImageIsValid may show a message box first.
                If MeImageIsValid(ToolStrip1, ImageIndex) Then .Image = ToolStrip1.ImageList.Images(ImageIndex)
                .Name = PREFIX_BUTTON & ButtonIndex
                .ToolTipText = TooltipText
                .DisplayStyle = ToolStripItemDisplayStyle.Image
                ' Fixed button size; Text is emptied because DisplayStyle shows the image only.
                ' Tag repeats the position for event handlers that receive the item.
                .Size = New Size(23, 22)
                .Text = String.Empty
                .Tag = ButtonIndex
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbAddWithMenu(ByVal ToolStrip1 As ToolStrip, ByRef ButtonIndex As Integer,
                             ByVal ImageIndex As Integer, ByVal TooltipText As String,
                             ByVal CurMenuItem As ToolStripMenuItem)
        Try
            ' The button is added first; the menu item then gets the same image only when the list
            ' exists and the index is in range, without any further message.
            TbAdd(ToolStrip1, ButtonIndex, ImageIndex, TooltipText)

            If ToolStrip1.ImageList Is Nothing Then Exit Sub

            Dim ImageIndexIsOkFlag As Boolean = (ImageIndex >= 0 AndAlso ImageIndex <= ToolStrip1.ImageList.Images.Count - 1)
            If ImageIndexIsOkFlag Then
                CurMenuItem.Image = ToolStrip1.ImageList.Images(ImageIndex)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbSep(ByVal ToolStrip1 As ToolStrip)

        Try
            Dim Sep As New ToolStripSeparator
            Dim SepIndex As Integer

            ' Unlike TbSepWithIndex, the position is not returned, so callers can reach this
            ' separator only by counting items.
            ToolStrip1.Items.AddRange(New ToolStripItem() {Sep})
            SepIndex = ToolStrip1.Items.Count - 1

            With Sep
                .Name = PREFIX_SEPARATOR & SepIndex
                .AutoSize = False
                ' AutoSize is turned off so the fixed size holds; TbMinimizeWidth later changes
                ' the height to match the strip.
                .Size = New Size(SEPARATOR_WIDTH, SEPARATOR_HEIGHT_SMALL)
            End With

            ToolStrip1.Items(SepIndex).Tag = SepIndex

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbMinimizeWidth(ByVal ToolStrip1 As ToolStrip, Optional ByVal IgnoreNonVisibleElementsFlag As Boolean = False)
        Dim MaxWidth As Integer = 0
        Dim Left, Top, Width, Height As Integer
        Dim VisibleFlag As Boolean
        Try
            ' The message boxes below are shown only when this local is set to True.
            Dim DbgFlag As Boolean = False
            If DbgFlag Then
                MsgBox("TbMinimizeWidth -- " & ToolStrip1.Parent.Name & "." & ToolStrip1.Name)
            End If
            ' Starts from a 2-pixel margin to which each counted item's width is added.
            Dim TbDesiredWidth As Integer = 2
            With ToolStrip1
                Dim Hgt As Integer = .Height
                With .Items
                    For ItemIndex As Integer = 0 To .Count - 1
                        ' Stretches every separator to one pixel less than the current strip
                        ' height.
                        If TypeOf .Item(ItemIndex) Is ToolStripSeparator Then .Item(ItemIndex).Height = Hgt - 1
                    Next
                End With
                ' Captured before the loop because items of a hidden strip report Visible as
                ' False; in that case every item is still counted even when
                ' IgnoreNonVisibleElementsFlag is set.
                Dim ToolStripNotVisibleFlag As Boolean = Not .Visible
                Try
                    ' AutoSize changes are wrapped in empty Catch blocks so that a refusal does
                    ' not abort the measurement.
                    .AutoSize = True
                Catch
                End Try

                ' Position and height are saved so SetBounds below changes only the width.
                Left = .Left
                Top = .Top
                Height = .Height
                Width = .Width

                .GripStyle = ToolStripGripStyle.Hidden

                With .Items
                    If DbgFlag Then
                        MsgBox("Count = " & .Count)
                    End If
                    ' Sums widths of counted items, e.g. two 23-pixel buttons and one 16-pixel
                    ' separator give 2+23+23+16 = 64.
                    For I As Integer = .Count - 1 To 0 Step -1
                        With .Item(I)
                            VisibleFlag = True
                            If IgnoreNonVisibleElementsFlag Then
                                VisibleFlag = ToolStripNotVisibleFlag OrElse .Visible
                            End If
                            If VisibleFlag Then
                                TbDesiredWidth = TbDesiredWidth + .Width + MaxWidth
                                If DbgFlag Then
                                    MsgBox("I=" & I & vbCrLf & _
                                           "Name=" & .Name & vbCrLf & _
                                           "Text=" & .Text & vbCrLf & _
                                           "TooltipText = " & .ToolTipText & vbCrLf & _
                                           "Visible = " & .Visible & vbCrLf & _
                                           "Width = " & .Width)
                                End If

                            Else
                                If DbgFlag Then
                                    MsgBox("I=" & I & vbCrLf & _
                                           "FAIL!!!" & vbCrLf & vbCrLf & _
                                           "ToolStripNotVisibleFlag = " & ToolStripNotVisibleFlag & vbCrLf & _
                                           ".Visible = " & .Visible)
                                End If
                            End If
                        End With
                    Next
                End With

                Try
                    ' AutoSize must be off for the explicit width from SetBounds to stick.
                    .AutoSize = False
                Catch
                End Try

                If DbgFlag Then
                    MsgBox("old width = " & .Width & vbCrLf & _
                           "new width = " & TbDesiredWidth)
                End If
                .SetBounds(Left, Top, TbDesiredWidth, Height)
                ' If the strip did not take the full width, the width is assigned once more
                ' directly.
                If .Width < TbDesiredWidth Then

                    If DbgFlag Then
                        MsgBox("BEFORE Width = " & Width & vbCrLf & _
                               "Desired Width = " & TbDesiredWidth & vbCrLf & _
                               "AFTER Width = " & .Width)
                    End If

                    .Width = TbDesiredWidth
                End If

                ' AutoSize is restored outside the inner Try, so a failure here goes to the outer
                ' handler and skips Refresh.
                .AutoSize = True

                .Refresh()
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbButtonSetVisible(ByVal ToolStrip1 As ToolStrip, ByVal ButtonIndex As Integer, ByVal VisibleFlag As Boolean)

        Try
            If ButtonIndex < 0 Or ButtonIndex > ToolStrip1.Items.Count - 1 Then Exit Sub

            With ToolStrip1.Items(ButtonIndex)
                ' Assigns only when the state actually differs; an out-of-range index is ignored.
                If .Visible <> VisibleFlag Then .Visible = VisibleFlag
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbSepWithIndex(ByVal ToolStrip1 As ToolStrip, ByRef ButtonIndex As Integer)

        Try
            Dim Sep As New ToolStripSeparator

            ToolStrip1.Items.AddRange(New ToolStripItem() {Sep})
            ' Same as TbSep except that the position is returned through ButtonIndex and only the
            ' width is fixed, leaving the height at its default.
            ButtonIndex = ToolStrip1.Items.Count - 1

            With Sep
                .Name = PREFIX_SEPARATOR & ButtonIndex
                .AutoSize = False
                .Width = SEPARATOR_WIDTH
            End With

            ToolStrip1.Items(ButtonIndex).Tag = ButtonIndex

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbButtonSetCaption(ByVal ToolStrip1 As ToolStrip, ByVal ButtonIndex As Integer, ByVal ButtonCaption As String)

        Try
            If ButtonIndex < 0 Or ButtonIndex > ToolStrip1.Items.Count - 1 Then Exit Sub
            With ToolStrip1.Items(ButtonIndex)
                .Text = ButtonCaption
                ' Places the caption under the image and switches the item to show both.
                .TextImageRelation = TextImageRelation.ImageAboveText
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Function TbButtonIsEnabled(ByVal ToolStrip1 As ToolStrip, ByVal ButtonIndex As Integer) As Boolean

        Try
            ' An out-of-range index returns False, which the caller cannot tell apart from a
            ' disabled button.
            If ButtonIndex >= 0 And ButtonIndex <= ToolStrip1.Items.Count - 1 Then _
                Return ToolStrip1.Items(ButtonIndex).Enabled
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return False

    End Function

    '-------------------------------------------------------------------------------
    Public Function TbButtonIsChecked(ByVal ToolStrip1 As ToolStrip, ByVal ButtonIndex As Integer) As Boolean

        Try
            ' Out of range jumps past the Try to return False; a non-button item throws on the
            ' cast, is reported, and also ends at False.
            If ButtonIndex < 0 Or ButtonIndex > ToolStrip1.Items.Count - 1 Then GoTo NotCheckedExitPoint

            Return CType(ToolStrip1.Items(ButtonIndex), ToolStripButton).Checked

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

NotCheckedExitPoint:
        Return False

    End Function

    '-------------------------------------------------------------------------------
    Public Sub TbAddWithCaption(ByVal ToolStrip1 As ToolStrip, ByRef ButtonIndex As Integer, ByVal ImageIndex As Integer, ByVal TooltipText As String, ByVal ButtonCaption As String)
        ' No Try is needed here because both called routines catch and report their own
        ' exceptions.
        TbAdd(ToolStrip1, ButtonIndex, ImageIndex, TooltipText)
        TbButtonSetCaption(ToolStrip1, ButtonIndex, ButtonCaption)
    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbAddWithCaptionAndMenu(ByVal ToolStrip1 As ToolStrip, ByRef ButtonIndex As Integer, ByVal ImageIndex As Integer, ByVal TooltipText As String, ByVal ButtonCaption As String, ByVal CurMenuItem As ToolStripMenuItem)

        Try
            ' Combines TbAddWithCaption with the menu-image step of TbAddWithMenu, using the same
            ' range test on ImageIndex.
            TbAdd(ToolStrip1, ButtonIndex, ImageIndex, TooltipText)
            TbButtonSetCaption(ToolStrip1, ButtonIndex, ButtonCaption)

            If ToolStrip1.ImageList Is Nothing Then Exit Sub

            If ImageIndex >= 0 And _
               ImageIndex <= ToolStrip1.ImageList.Images.Count - 1 Then
                CurMenuItem.Image = ToolStrip1.ImageList.Images(ImageIndex)
            End If

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    '------------------------------
    Public Sub TbButtonSetTooltip(ByVal ToolStrip1 As ToolStrip, ByRef ButtonIndex As Integer, ByVal TooltipText As String)

        Try
            If ButtonIndex < 0 Or ButtonIndex > ToolStrip1.Items.Count - 1 Then Exit Sub

            ' ButtonIndex is ByRef but is only read, never changed.
            ToolStrip1.Items(ButtonIndex).ToolTipText = TooltipText

        Catch ex As Exception
            Dim AdditionalInfo As String
            ' The index and text are added to the report to identify which call failed.
            AdditionalInfo = "ButtonIndex = " & ButtonIndex & vbCrLf & _
                             "TooltipText = " & TooltipText
            ExceptionMessage(ex, AdditionalInfo)
        End Try

    End Sub

    '------------------------------
    Public Sub TbButtonSetIcon(ByVal ToolStrip1 As ToolStrip, ByRef ButtonIndex As Integer, ByVal ImageIndex As Integer)

        Try
            If ButtonIndex < 0 Or ButtonIndex > ToolStrip1.Items.Count - 1 Then
                Exit Sub
            End If

            ' An invalid image leaves the current image unchanged, after MeImageIsValid's message
            ' box where one applies.
            If MeImageIsValid(ToolStrip1, ImageIndex) Then
                ToolStrip1.Items(ButtonIndex).Image = ToolStrip1.ImageList.Images(ImageIndex)
            End If

        Catch ex As Exception
            Dim AdditionalInfo As String
            AdditionalInfo = "ButtonIndex = " & ButtonIndex
            ExceptionMessage(ex, AdditionalInfo)
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbAddSpacer(ByVal ToolStrip1 As ToolStrip, ByVal NChar As Integer)

        Try
            ' A spacer is a label whose text is NChar spaces, so its width depends on the strip's
            ' font; a negative NChar makes Space throw, which is reported.
            Dim Lab As New ToolStripLabel
            Dim LabIndex As Integer

            ToolStrip1.Items.AddRange(New ToolStripItem() {Lab})
            LabIndex = ToolStrip1.Items.Count - 1

            With Lab
                .Name = PREFIX_SPACER & LabIndex
                .ToolTipText = String.Empty
                .Text = Space(NChar)
                .Tag = LabIndex
            End With

            ToolStrip1.Items(LabIndex).Tag = LabIndex

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbButtonStyle(ByVal ToolStrip1 As ToolStrip, ByVal ButtonIndex As Integer, ByVal ButtonCaption As String, ByVal OptionMask As Short)

        Try
            If ButtonIndex < 0 Or ButtonIndex > ToolStrip1.Items.Count - 1 Then Exit Sub

            With ToolStrip1.Items(ButtonIndex)
                ' Bit 1 shows image and text, bit 64 sets a bold 8.25-point font and bit 128 a
                ' regular one; with both 64 and 128 set, regular wins because it is assigned last.
                ' The caption is set regardless of the mask.
                If (OptionMask And 1) Then .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                If (OptionMask And 64) Then .Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold)
                If (OptionMask And 128) Then .Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)
                .Text = ButtonCaption
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbButtonColorAndFont(ByVal ToolStrip1 As ToolStrip, ByVal ButtonIndex As Integer, ByVal ForeColor As Color, ByVal BackColor As Color, ByVal DesiredFont As Font)

        Try
            If ButtonIndex < 0 Or ButtonIndex > ToolStrip1.Items.Count - 1 Then Exit Sub

            ' Colors and font are set unconditionally, unlike TbButtonChecked, which only changes
            ' the back color.
            With ToolStrip1.Items(ButtonIndex)
                .ForeColor = ForeColor
                .BackColor = BackColor
                .Font = DesiredFont
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '------------------------------
    Private Function MeImageIsValid(ByVal ToolStrip1 As ToolStrip, ByVal ImageIndex As Integer) As Boolean

        Try
            ' No image list returns False silently; an empty list or an out-of-range index shows a
            ' message box first. With 5 images and ImageIndex 7 the message reads "LastImageIndex
            ' = 4 but ImageIndex = 7".
            If ToolStrip1.ImageList Is Nothing Then GoTo SubExitPoint

            Dim ImageCount As Integer = ToolStrip1.ImageList.Images.Count
            If ImageCount <= 0 Then
                MsgBox("Tb, ImageList is empty = " & ImageCount)
                GoTo SubExitPoint
            End If

            If ImageIndex < 0 Or ImageIndex > ImageCount - 1 Then
                MsgBox("Tb, LastImageIndex = " & ImageCount - 1 & " but ImageIndex = " & ImageIndex)
                GoTo SubExitPoint
            End If


            Return True

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

SubExitPoint:
        Return False

    End Function

    '------------------------------
    Public Sub TbImageSizeSet(ByVal ToolStrip1 As ToolStrip, ByVal ImageSize As Integer)

        Try
            With ToolStrip1
                ' Sets the square size images are scaled to on the strip's items.
                .ImageScalingSize = New Size(ImageSize, ImageSize)

                ' Each call grows the strip by one pixel; the parent is then shrunk and regrown by
                ' one pixel, ending at its original size. A parent of Nothing throws inside the
                ' inner Try and is ignored.
                .Height = .Height + 1
                Try
                    With .Parent
                        .Size = New Size(.Width, .Height - 1)
                        .Size = New Size(.Width, .Height + 1)
                    End With
                Catch
                End Try
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '------------------------------
    Public Sub TbButtonBackColor(ByVal ToolStrip1 As ToolStrip, ByVal ButtonIndex As Integer, ByVal BackColor As Color)

        Try
            If ButtonIndex < 0 Or ButtonIndex > ToolStrip1.Items.Count - 1 Then Exit Sub

            ' Sets the back color without touching the item's checked state or its fore color.
            ToolStrip1.Items(ButtonIndex).BackColor = BackColor
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    Public Sub TbUseAsCheckedList(ByVal ToolStrip1 As ToolStrip, ByVal PassedDelegate As System.EventHandler)
        Dim I As Integer

        Try
            With ToolStrip1.Items
                ' Every item must be a ToolStripButton: the first separator or label throws,
                ' ending the loop, and buttons before it keep the new behavior. Calling this twice
                ' attaches the handler twice, so it then runs twice per change.
                For I = 0 To .Count - 1
                    With CType(.Item(I), ToolStripButton)
                        .CheckOnClick = True
                        AddHandler .CheckedChanged, PassedDelegate
                    End With
                Next
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

End Module 'ToolbarRoutX
End Namespace
