' Places the grid's Expand all and Collapse all buttons at the grid's top-right corner and decides
' whether they show. Three grid-state queries drive their position, visibility and enabled state,
' and tooltips are attached once per button pair.
Option Explicit On 

Namespace sqrot
Module XtraGridGroupButtons
Public Sub XtraGridGroupButtonsResize(ByVal GridControl1 As DevExpress.XtraGrid.GridControl, _
                                     ByVal cmdGridExpandAll As System.Windows.Forms.Button, _
                                     ByVal cmdGridCollapseAll As System.Windows.Forms.Button, _
                                     ByVal ToolTipControl As System.Windows.Forms.ToolTip)

    Dim x As Integer
    Dim y As Integer
    Dim IsSearchPanelVis As Boolean
    Dim IsGrouped As Boolean
    Dim IsGrpPanelVis As Boolean
    Dim Flag As Boolean
    Dim ToolTipNeedsSet As Boolean
    
    Try

        IsSearchPanelVis = XtraGridFindPanelIsVisible(GridControl1)
        IsGrouped = XtraGridIsGrouped(GridControl1)
        IsGrpPanelVis = XtraGridGroupPanelIsVisible(GridControl1)

        ' For Left 10, Width 500, a scrollbar width of 17 and a button width of 30, Collapse goes
        ' at x = 10 + 500 - 8 - 17 - 30 = 455, and Expand goes at 455 - 30 - 4 = 421.
        x = GridControl1.Left + GridControl1.Width - 8 - SystemMetricsX.SystemMetric(SystemMetricsX.SM.XVSCROLL) - cmdGridCollapseAll.Width
        y = GridControl1.Top + 7
        ' The 46-pixel drop applies only when the find panel and the group panel are both shown.
        If IsSearchPanelVis Then
            If IsGrpPanelVis Then y = y + 46
        End If
            
        CenterRout.ButtonMove(cmdGridCollapseAll, x, y, -1)
        x = x - cmdGridExpandAll.Width - 4
        CenterRout.ButtonMove(cmdGridExpandAll, x, y, -1)
        
        ' The buttons show when the group panel is visible or when the grid is grouped with the
        ' find panel open, and they stay disabled unless the grid is grouped.
        Flag = (IsGrpPanelVis Or (IsGrouped And IsSearchPanelVis))
        cmdGridCollapseAll.Visible = Flag
        cmdGridExpandAll.Visible = Flag
        cmdGridCollapseAll.Enabled = IsGrouped
        cmdGridExpandAll.Enabled = IsGrouped
        
        If (Flag) Then
            cmdGridCollapseAll.BringToFront()
            cmdGridExpandAll.BringToFront()
        End If
        
        If Not (ToolTipControl Is Nothing) Then
            ToolTipNeedsSet = False
            ' The "tooltipset" marker in the Collapse button's Tag records that tooltips were
            ' attached, so later resizes skip SetToolTip.
            If cmdGridCollapseAll.Tag Is Nothing Then
                ToolTipNeedsSet = True
            Else
                If Not (cmdGridCollapseAll.Tag.ToString = "tooltipset") Then ToolTipNeedsSet = True
            End If
            If (ToolTipNeedsSet) Then
                cmdGridCollapseAll.Tag = "tooltipset"
                ToolTipControl.SetToolTip(cmdGridCollapseAll, "Collapse all groups")
                ToolTipControl.SetToolTip(cmdGridExpandAll, "Expand all groups")
            End If
        End If
            
    Catch ex As Exception
        ExceptionMessage(ex, "")
    End Try
End Sub
End Module
End Namespace
