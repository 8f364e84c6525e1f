' Gives the user a modal settings dialog for one grid, which the caller supplies through
' GridControl together with GridInfo, GridName and OutputFolder. Me_Load reads GridControl and
' GridInfo.NItem, so these are expected to be assigned before the form loads. Me_Load copies the
' grid's current state into the check boxes and the font-size list and hides the controls that
' card views do not use. It then clears LoadIpFlag and calls UpdateAfterChange. After load, each
' check box handler writes its one setting back to the grid through XtraGridRout1X, and each
' button runs a single action. Handlers that can change grouping, filtering or body font size call
' UpdateAfterChange again, so the group and filter buttons, the font-size label and the up-down
' stay in step with the grid.
Option Explicit On
Option Strict On

Imports System.Text
Imports DevExpress.XtraGrid.Views.Base

Namespace sqrot
Public Class frmXtraGridCustomize

#Region "Public Variables"

    ' Grid name to display with this modal form.
    Public GridName As String = String.Empty

    '    Grid associated with the form.
    Public GridControl As DevExpress.XtraGrid.GridControl

    '   Grid data information to allow column arrangement modification.
    Friend GridInfo As clsGridDataInformation

    'Optional output folder.
    Public OutputFolder As String = String.Empty

#End Region ' Public variables

#Region "Private Variables"

    ' True iff the grid is currently used as a card view.
    Private IsCardViewFlag As Boolean = False

    ' True: Load in process: ignore check box changes; False: Load not in process: process check box changes.
    Private LoadIpFlag As Boolean = True

    ' Font sizes.
    Private FontSizeArray() As Integer = {7, 8, 9, 10, 11, 12, 14, 16, 18}

#End Region ' Private variables

#Region "Control Events"

    ' Click on close button.
    '============================================
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Closing raises FormClosed, which only drops this form's reference to the grid; the grid
        ' object itself is not disposed there.
        Me.Close()
    End Sub  ' cmdClose_Click

    ' Form closed.
    '===============================================
    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Clean up the grid.
        GridControl = Nothing

    End Sub  ' Me_FormClosed

    ' Load the form.
    '==================================
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim FormCaption As String
        Dim I As Integer


        ' If anything here throws before LoadIpFlag is cleared, the flag stays True, so every
        ' check box handler, the up-down handler and UpdateAfterChange exit at once for the rest
        ' of the form's life.
        Try

            '   Initialize the form caption.
            FormCaption = "Customize Grid"

            ' For example, GridName "Orders" gives the caption "Customize Grid - Orders", while an
            ' empty name leaves just "Customize Grid". The same caption is later passed as the
            ' quick report's title.
            If (GridName.Length > 0) Then
                FormCaption &= " - " & GridName
            End If

            Me.Text = FormCaption

            ' Initialize blue/black colors.
            Call BlueOrBlackX.BlueOrBlackInitAll(Me, 25)

            ' Determine if the grid is being used as a card view.
            IsCardViewFlag = XtraGridRout1X.XtraGridIsCardView(GridControl)

            ' Card views get no group panel, column filter row, best fit or group controls, and
            ' the matching check boxes are read from the grid only in the non-card branch below.
            chkShowGroupPanel.Visible = Not IsCardViewFlag
            chkShowColumnFilters.Visible = Not IsCardViewFlag
            cmdBestFit.Visible = Not IsCardViewFlag
            GroupBoxGroups.Visible = Not IsCardViewFlag

            'Initialize span available width, word wrap, find panel, group panel, and navigation panel button.
            chkSpanAvailableWidth.Checked = XtraGridRout1X.XtraGridSpanAvailableWidthGet(GridControl)
            ' Setting Checked here raises each CheckedChanged event, but LoadIpFlag is still True,
            ' so the handlers return without writing the loaded value back to the grid.
            chkWordWrap.Checked = XtraGridRout1X.XtraGridLineWrapEnabledGet(GridControl)
            chkShowFindPanel.Checked = XtraGridRout1X.XtraGridFindPanelIsVisible(GridControl)
            chkShowNavigationPanel.Checked = XtraGridRout1X.XtraGridNavigationPanelIsVisible(GridControl)

            ' For card views these three check boxes keep their designer state, because the grid
            ' is not asked for them.
            If (Not IsCardViewFlag) Then
                chkShowGroupPanel.Checked = XtraGridRout1X.XtraGridGroupPanelIsVisible(GridControl)

                '   Initialize column filters button.
                chkShowColumnFilters.Checked = XtraGridRout1X.XtraGridAutoFilterRowIsVisible(GridControl)

                '   Initialize preview sections button.
                chkShowPreviewSections.Checked = XtraGridRout1X.XtraGridPreviewIsVisible(GridControl)
            End If

            '   Font size array.
            With DomainUpDown1.Items
                ' Fills the up-down with the strings "7" through "18". UpdateAfterChange later
                ' selects an entry by exact string match, so only these whole sizes can be shown
                ' as selected.
                For I = 0 To (FontSizeArray.Length - 1)
                    .Add(FontSizeArray(I).ToString)
                Next
            End With

            ' With no items in GridInfo, column arrangement and reset-to-default are disabled. The
            ' show-all button is left enabled.
            If (GridInfo.NItem <= 0) Then
                cmdColPositions.Enabled = False
                cmdDefaultAll.Enabled = False
            End If

            ' The preview check box is hidden for card views and also whenever the grid's preview
            ' field name is not valid. It was filled above even if it ends up hidden.
            chkShowPreviewSections.Visible = ((Not IsCardViewFlag) AndAlso XtraGridRout1X.XtraGridPreviewFieldNameIsValid(GridControl))

            '   If a key is pressed:
            '       -Escape --> close form
            '       -Control Q --> displays info about the form.
            Call CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

            ' The flag is cleared only after every control has been set, so from here on user
            ' changes to the check boxes and the up-down reach the grid.
            LoadIpFlag = False

            ' This call has to come after the flag is cleared, because UpdateAfterChange exits at
            ' once while LoadIpFlag is True.
            Call UpdateAfterChange()

        Catch Ex As Exception
            Call ExceptionRout.ExceptionMessage(Ex, "")
        End Try  ' Try/Catch

    End Sub  ' Me_Load

    ' Checked/unchecked the "Span available width" check box.
    '==============================================================================
    Private Sub chkSpanAvailableWidth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpanAvailableWidth.CheckedChanged

        ' The same guard opens every check box handler, so the assignments made in Me_Load do not
        ' echo back into the grid.
        If (LoadIpFlag) Then
            Exit Sub
        End If

        ' Writes the new span setting straight to the grid. Span does not affect grouping, filters
        ' or font, so no refresh is needed.
        XtraGridRout1X.XtraGridSpanAvailableWidthPut(GridControl, chkSpanAvailableWidth.Checked)

    End Sub  ' chkSpanAvailableWidth_CheckedChanged

    ' Checked/unchecked the Line Wrap (word wrap) checkbox. 
    '=================================================================
    Private Sub chkLineWrap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWordWrap.CheckedChanged

        If (LoadIpFlag) Then
            Exit Sub
        End If

        ' Line wrap applies to grid rows. No form controls depend on it, so UpdateAfterChange is
        ' not called.
        XtraGridRout1X.XtraGridLineWrapEnabledPut(GridControl, chkWordWrap.Checked)

    End Sub  ' chkLineWrap_CheckedChanged

    ' Collapse all rows in a grouped grid.
    '=======================================================
    Private Sub cmdCollapseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCollapseAll.Click

        ' Collapsing changes the expansion state only, not whether the grid is grouped, so button
        ' states stay as they are.
        XtraGridRout1X.XtraGridGroupsCollapseAll(GridControl)

    End Sub  ' cmdCollapseAll_Click

    ' Expand all rows in a grouped grid.
    '=======================================================
    Private Sub cmdExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExpandAll.Click

        ' Like collapse, this leaves grouping and filters untouched, so no refresh follows.
        XtraGridRout1X.XtraGridGroupsExpandAll(GridControl)

    End Sub  ' cmdExpandAll_Click

    ' Select the grid's font size.
    '=======================================================
    Private Sub cmdFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFontSize.Click

        ' Opens the font-size selection with this form as owner, then refreshes so the label and
        ' the up-down show whatever size the grid ends up with.
        XtraGridFontsizeX.XtraGridFontsizeSelect(Me, GridControl)

        Call UpdateAfterChange()

    End Sub  ' cmdFontSize_Click

    ' Checked/unchecked the Find Panel checkbox. 
    '=================================================================
    Private Sub chkShowFindPanel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowFindPanel.CheckedChanged

        If (LoadIpFlag) Then
            Exit Sub
        End If

        ' Find panel visibility applies to both grid and card views, since this check box is never
        ' hidden.
        XtraGridRout1X.XtraGridFindPanelVisiblePut(GridControl, chkShowFindPanel.Checked)

    End Sub  ' chkShowFindPanel_CheckedChanged

    ' Checked/unchecked the Group Panel checkbox. 
    '====================================================================
    Private Sub chkShowGroupPanel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowGroupPanel.CheckedChanged

        If (LoadIpFlag) Then
            Exit Sub
        End If

        ' Reachable only for non-card views, because the check box is hidden otherwise.
        XtraGridRout1X.XtraGridGroupPanelVisiblePut(GridControl, chkShowGroupPanel.Checked)

    End Sub  ' chkShowGroupPanel_CheckedChanged

    ' Checked/unchecked the Navigation Panel checkbox. 
    '====================================================================
    Private Sub chkShowNavigationPanel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowNavigationPanel.CheckedChanged

        If (LoadIpFlag) Then
            Exit Sub
        End If

        XtraGridRout1X.XtraGridNavigationPanelVisiblePut(GridControl, chkShowNavigationPanel.Checked)

    End Sub  ' chkShowNavigationPanel_CheckedChanged

    ' Checked/unchecked the Column Filters checkbox. 
    '====================================================================
    Private Sub chkShowColumnFilters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowColumnFilters.CheckedChanged

        If (LoadIpFlag) Then
            Exit Sub
        End If

        ' Toggles the column auto-filter row. Actual filter criteria are handled by cmdFilterClear
        ' and cmdAdvancedFilter.
        XtraGridRout1X.XtraGridAutoFilterRowVisiblePut(GridControl, chkShowColumnFilters.Checked)

    End Sub  ' chkShowColumnFilters_CheckedChanged

    ' Checked/unchecked the Preview Sections checkbox. 
    '====================================================================
    Private Sub chkShowPreviewSections_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowPreviewSections.CheckedChanged

        If (LoadIpFlag) Then
            Exit Sub
        End If

        ' Only reachable when the preview field name was valid at load, because the check box is
        ' hidden otherwise.
        XtraGridRout1X.XtraGridPreviewVisiblePut(GridControl, chkShowPreviewSections.Checked)

    End Sub  ' chkShowPreviewSections_CheckedChanged

    ' Apply best fit to all columns.
    '==================================================================
    Private Sub cmdBestFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBestFit.Click

        ' The button is hidden for card views, so this runs only for the ordinary grid layout.
        XtraGridRout1X.XtraGridApplyBestFitAllColumns(GridControl)

    End Sub  ' cmdBestFit_Click

    ' Update the form after a change of:
    '      -Grouping
    '      -Filtering
    '      -Font size
    '=======================================
    Private Sub UpdateAfterChange()

        Dim FontSize As Single
        Dim Groups As Boolean
        Dim Filters As Boolean
        Dim FontSizeString As String
        Dim J As Integer
        Dim L1 As Integer

        ' Keeps this method from touching controls before Me_Load has finished filling them.
        If (LoadIpFlag) Then
            Exit Sub
        End If

        Try

            '   Set group button states.
            Groups = XtraGridRout1X.XtraGridIsGrouped(GridControl)
            ' Expand, collapse, clear-groups and the groups box all share one state: they are
            ' enabled only while the grid has at least one grouping.
            cmdExpandAll.Enabled = Groups
            cmdCollapseAll.Enabled = Groups
            cmdGroupClear.Enabled = Groups
            GroupBoxGroups.Enabled = Groups

            '   Set filter button state.
            Filters = XtraGridRout1X.XtraGridIsFiltered(GridControl)
            ' Clear-filters is enabled only while some filter is active. It is refreshed after the
            ' advanced filter editor and after clearing filters.
            cmdFilterClear.Enabled = Filters

            '   Update the font size label.
            FontSize = XtraGridRout1X.XtraGridFontSizeGet(GridControl)

            '   Label text and font size.
            With lblFontSize
                ' Fix truncates the size, so a size of 9.75 shows as "9" on the label.
                .Text = Fix(FontSize).ToString

                ' A label with no font of its own returns its parent's font object, and disposing
                ' that would break the parent. So the old font is disposed only when it is not the
                ' parent's font.
                Dim OldFont As System.Drawing.Font = .Font
                ' The label is drawn in the grid's font family at the grid's size, so it previews
                ' the body text size.
                .Font = New System.Drawing.Font(GridControl.Font.Name, FontSize)
                If (OldFont IsNot .Parent.Font) Then
                    OldFont.Dispose()
                End If

                '   Vertically center the text.
                L1 = cmdFontSize.Top + (cmdFontSize.Height - .Height) \ 2
                ' BoundsSpecified.Y moves the label only vertically. The zero X, width and height
                ' arguments are ignored.
                .SetBounds(0, L1, 0, 0, System.Windows.Forms.BoundsSpecified.Y)
            End With

            ' Convert.ToInt32 rounds to the nearest integer while the label used Fix. For example,
            ' 9.75 shows as "9" on the label, but the up-down looks for "10".
            FontSizeString = Convert.ToInt32(FontSize).ToString

            '   Initialize domain-up-down text to font size.
            With DomainUpDown1
                ' A linear search over the size strings. If the grid size is not in the list, for
                ' example 13, the up-down keeps its previous selection.
                For J = 0 To (.Items.Count - 1)
                    If (.Items(J).ToString = FontSizeString) Then
                        ' Setting SelectedIndex raises SelectedItemChanged. That handler finds the
                        ' grid already at this size and does nothing, so the two methods do not
                        ' loop.
                        If (.SelectedIndex <> J) Then
                            .SelectedIndex = J
                        End If

                        Exit For
                    End If
                Next J
            End With


        Catch Ex As Exception
            Call ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub  ' UpdateAfterChange

    ' Clear groups
    '==========================================
    Private Sub cmdGroupClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupClear.Click

        ' Removing the groups disables the group buttons, so the refresh that follows is needed.
        XtraGridRout1X.XtraGridGroupClear(GridControl)

        Call UpdateAfterChange()

    End Sub  ' cmdGroupClear_Click

    ' Modify the column arrangement.
    '=================================================
    Private Sub cmdColPositions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColPositions.Click

        ' Column arrangement does not change grouping, filters or font here, so no refresh
        ' follows.
        XtraGridColumnsX.XtraGridColumnsModify(Me, GridControl, GridInfo, GridName)

    End Sub  ' cmdColPositions_Click

    ' Clear all filters.
    '=============================================
    Private Sub cmdFilterClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterClear.Click

        ' Filters are cleared on the grid, and the refresh then disables the clear-filters button.
        XtraGridRout1X.XtraGridFiltersClear(GridControl, True)

        Call UpdateAfterChange()

    End Sub  ' cmdFilterClear_Click

    ' Export the grid.
    '====================================
    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click

        ' Export receives the grid name and the optional output folder, which may be empty.
        XtraGridExportX.XtraGridExport2(GridControl, GridName, OutputFolder)

    End Sub  ' cmdExport_Click

    ' Set all columns to default arrangement.
    '===============================================
    Private Sub cmdDefaultAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaultAll.Click

        ' Resets column arrangement through GridInfo. This button is disabled at load when
        ' GridInfo has no items.
        XtraGridColumnsX.XtraGridColumnsDefaultAll(Me, GridControl, GridInfo)

    End Sub  ' cmdDefaultAll_Click

    ' Help on the Find Panel: clicking the "?" button.
    '=======================================================
    Private Sub cmdHelpFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelpFind.Click

        ' Builds a fixed help text about find panel search syntax and shows it in a help message
        ' box owned by this form.
        Try

            '   Build the help string.
            Dim SB As New System.Text.StringBuilder

            SB.AppendLine("Find Panel")  ' S(3).
            SB.AppendLine()
            SB.AppendLine("The 'Find Panel', in the upper left portion of the grid, consists of a text box, a 'Find' button, and a 'Clear' button.")  ' S(8).
            SB.AppendLine("Typing within the text box causes an incremental search to occur, highlighting occurrences of the typed search string.")  ' S(10).
            SB.AppendLine()
            SB.AppendLine("Examples of search strings:")
            SB.AppendLine()
            SB.AppendLine("     register  -->  selects records that contain ""register"" in any search column.")
            SB.AppendLine()
            SB.AppendLine("     check register Pat  -->  selects records that contain either ""check"" or ""register"" or ""Pat"" in any search column.")
            SB.AppendLine()
            SB.AppendLine("     ""check register""  -->  selects records that contain ""check register"" in any search column.")
            SB.AppendLine()
            SB.AppendLine("     screen +""Jordan Lee""  -->  selects records that contain both ""screen"" and ""Jordan Lee"" in search columns.")  ' S(21).
            SB.AppendLine()
            SB.AppendLine("     data +entry -mark  -->  selects records that contain both ""data"" and ""entry"" in search columns, excluding records that contain ""mark"".")  ' S(21).
            SB.AppendLine()
            SB.AppendLine("     menu mask -file  -->  selects records that contain ""menu"" or ""mask"", excluding records that contain ""file"".")  ' S(22).
            SB.AppendLine()
            SB.AppendLine("     From:Morgan +Subj:""currency mask""  -->  selects records that contain ""Morgan"" in the column that starts with ""From"", and also contain ""currency mask"" in the column that starts with ""Subj"".")  ' S(21).
            SB.AppendLine()
            SB.AppendLine("     import -From:Chris  -->  selects records that contain ""import"" in any search column, excluding records that contain ""Chris"" in the column that starts with ""From"".")  ' S(22).
            SB.AppendLine()
            ' The last line uses Append, not AppendLine, so the message ends without a trailing
            ' line break.
            SB.Append("Searches are not case sensitive.")  ' S(6).

            ' The box is OK-only, and no result is read back.
            Call MyMsgBox2X.MyMsgBox2OwnerNoReturn(Me, SB.ToString, MsgBoxStyle.OkOnly, "Grid Help", MyMsgBox2X.MMB2.HELP, 10306, 0, 0, "", "", "")
            SB = Nothing

        Catch Ex As Exception
            Call ExceptionRout.ExceptionMessage(Ex, "")
        End Try  ' Try/Catch

    End Sub  ' cmdHelpFind_Click

    ' Show Filters Editor
    '=============================
    Private Sub cmdAdvancedFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdvancedFilter.Click

        ' The filter editor may add or remove filters, so the refresh afterwards updates the
        ' clear-filters button.
        XtraGridRout1X.XtraGridFilterEditorShow(GridControl)

        Call UpdateAfterChange()

    End Sub  ' cmdAdvancedFilter_Click

    ' Unhide all hidden columns.
    '===================================
    Private Sub cmdShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowAll.Click

        ' Shows every hidden column through the same GridInfo used for arrangement.
        XtraGridColumnsX.XtraGridColumnsShowAll(Me, GridControl, GridInfo)

    End Sub  ' cmdShowAll_Click

    ' Up-down control: selected item changed.
    '=============================================================
    Private Sub DomainUpDown1_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown1.SelectedItemChanged

        Dim FontSizeOld As Integer
        Dim FontSizeNew As Integer

        If (LoadIpFlag) Then
            Exit Sub
        End If

        Try

            ' The grid's size is rounded to an integer before the comparison, so a grid at 9.75
            ' counts as 10.
            FontSizeOld = Convert.ToInt32(XtraGridRout1X.XtraGridFontSizeGet(GridControl))

            ' The items are all integer strings loaded in Me_Load, so the selected text converts
            ' directly.
            FontSizeNew = Convert.ToInt32(Me.DomainUpDown1.SelectedItem.ToString)

            '   On change, change the font size.
            If (FontSizeNew <> FontSizeOld) Then
                ' The new size is applied only when it differs from the rounded current size. For
                ' example, choosing "10" while the grid is at 9.75 changes nothing. When the size
                ' does change, UpdateAfterChange resynchronizes the label and the up-down.
                FontSizeOld = FontSizeNew
                XtraGridRout1X.XtraGridFontSizePut(GridControl, FontSizeOld)

                Call UpdateAfterChange()
            End If


        Catch Ex As Exception
            Call ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub  ' DomainUpDown1_SelectedItemChanged

    ' Modify grid header font and size.
    '==========================================
    Private Sub cmdFontSizeHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFontSizeHeader.Click

        Try

            ' A fresh size dialog is created for each click and disposed below.
            Dim FormFontSize As New frmGridFontsize

            With FormFontSize
                .FormCaption = "Grid Header Font Size"
                ' The header size is rounded to a 16-bit integer to seed the dialog.
                .FontSize = System.Convert.ToInt16(XtraGridRout1X.XtraGridHeaderFontSizeGet(GridControl))

                Call .ShowDialog(Me.ParentForm)

                ' Only an OK result writes back. Any other result leaves the header font as it
                ' was.
                If (.ReturnValue = MsgBoxResult.Ok) Then
                    '   OK or Enter key: save the grid header font.
                    XtraGridRout1X.XtraGridHeaderFontSizePut(GridControl, .FontSize)
                End If
            End With

            ' The dialog is disposed explicitly because ShowDialog does not dispose a modal form
            ' when it closes.
            FormFontSize.Dispose()
            FormFontSize = Nothing

        Catch Ex As Exception
            Call ExceptionRout.ExceptionMessage(Ex, "")
        End Try  ' Try/Catch

    End Sub  ' cmdFontSizeHeader_Click

    ' Modify grouped row font and size.
    '==============================================
    Private Sub cmdFontSizeGroupRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFontSizeGroupRow.Click

        Try

            Dim FormFontSize As New frmGridFontsize

            With FormFontSize
                .FormCaption = "Grid Group Row Font Size"
                ' This works the same way as the header dialog, but reads and writes the group row
                ' font size.
                .FontSize = System.Convert.ToInt16(XtraGridRout1X.XtraGridGroupRowFontSizeGet(GridControl))

                Call .ShowDialog(Me.ParentForm)

                ' Cancel or close leaves the group row font unchanged.
                If (.ReturnValue = MsgBoxResult.Ok) Then
                    '   OK or Enter key: save the grid group row font.
                    XtraGridRout1X.XtraGridGroupRowFontSizePut(GridControl, .FontSize)
                End If
            End With

            FormFontSize.Dispose()
            FormFontSize = Nothing

        Catch Ex As Exception
            Call ExceptionRout.ExceptionMessage(Ex, "")
        End Try  ' Try/Catch

    End Sub  ' cmdFontSizeGroupRow_Click

    ' Modify preview font and color.
    '=========================================
    Private Sub cmdPreviewFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreviewFont.Click

        ' ForeColor and BackColor are passed to XtraGridPreviewColorGet below, then handed to the
        ' dialog as its starting colors.
        Dim BackColor As System.Drawing.Color
        Dim ForeColor As System.Drawing.Color

        Try

            Dim FormFontColor As New frmFontAndColors

            With FormFontColor
                .CurTitle = "Preview Font"
                .CurFont = XtraGridRout1X.XtraGridPreviewFontGet(GridControl)

                Call XtraGridRout1X.XtraGridPreviewColorGet(GridControl, ForeColor, BackColor)
                .CurForeColor = ForeColor
                .CurBackColor = BackColor

                '   Show the form (modal).
                Call .ShowDialog()

                ' The font and both colors are written back together, and only when the dialog
                ' reports a change.
                If (.ModifiedFlag) Then
                    XtraGridRout1X.XtraGridPreviewFontPut(GridControl, .CurFont)
                    XtraGridRout1X.XtraGridPreviewColorPut(GridControl, .CurForeColor, .CurBackColor)
                End If
            End With

            ' Disposed here because the modal dialog stays alive after ShowDialog returns.
            FormFontColor.Dispose()
            FormFontColor = Nothing

        Catch Ex As Exception
            Call ExceptionRout.ExceptionMessage(Ex, "")
        End Try

    End Sub  ' cmdPreviewFont_Click

    ' Quick report of the grid.
    '============================================================
    Private Sub cmeReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport.Click

        ' The report is titled with this form's caption, for example "Customize Grid - Orders",
        ' and uses the same optional output folder as export.
        XtraGridQuicKReportX.XtraGridQuicKReport(Me, GridControl, GridInfo, Me.Text, "", OutputFolder)

    End Sub  ' cmeReport_Click

#End Region ' Control Events

End Class
End Namespace
