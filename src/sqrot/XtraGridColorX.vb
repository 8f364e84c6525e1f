' Lets the user pick grid colors, either through a settings form or one color at a time in a
' titled color dialog, and then applies them to every grid already on screen. XtraGridColorDialog
' maps each XgColor value to a stored color setting and a dialog title, then calls
' XtraGridColorsUpdateAllWindows. That routine walks the controls of each open form and calls
' XtraGridRout1X.XtraGridColorsUpdate on every GridControl it finds. It goes down through
' containers and tab pages with UpdateAllWindowsRecursion.
Namespace sqrot
Public Module XtraGridColorX
  Public Sub XtraGridColorsSelect()
    Dim Form As New frmXtraGridColors
    Try
      ' If showing the form with the active form as owner throws, the form is shown again with no
      ' owner.
      Form.ShowDialog(System.Windows.Forms.Form.ActiveForm)
    Catch
      Form.ShowDialog()
    End Try
    ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
    Form.Dispose()
    Form = Nothing
  End Sub

  Public Sub XtraGridColorDialog(ByVal Index As XgColor)
    Try
      Select Case Index
        Case XgColor.FixedColumnsBack
          ' Cases come in background/foreground pairs, one pair for each grid area, and each
          ' passes its own setting and title to the dialog.
          ColorDialogX.ColorDialogWithTitle(ColorGridFixedColumnsBack, "Fixed Columns Background Color", True)
        Case XgColor.FixedColumnsFore
          ColorDialogX.ColorDialogWithTitle(ColorGridFixedColumnsFore, "Fixed Columns Foreground Color", True)

        Case XgColor.AutoFilterRowBack
          ColorDialogX.ColorDialogWithTitle(ColorGridAutoFilterRowBack, "Column Filters Background Color", True)
        Case XgColor.AutoFilterRowFore
          ColorDialogX.ColorDialogWithTitle(ColorGridAutoFilterRowFore, "Column Filters Foreground Color", True)

        Case XgColor.GroupingBack
          ColorDialogX.ColorDialogWithTitle(ColorGridGroupingBack, "Grouping Backgound Color", True)
        Case XgColor.GroupingFore
          ColorDialogX.ColorDialogWithTitle(ColorGridGroupingFore, "Grouping Foreground Color", True)

        Case XgColor.FilterPanelBack
          ColorDialogX.ColorDialogWithTitle(ColorGridFilterPanelBack, "Filter Panel Background Color", True)
        Case XgColor.FilterPanelFore
          ColorDialogX.ColorDialogWithTitle(ColorGridFilterPanelFore, "Filter Panel Foreground Color", True)

        Case Else
          ' An unknown index only shows a message, but the refresh below still runs.
          MsgBox("XtraGridColorDialog.Index = " & Index & " not found")
      End Select

      ' Runs after every case, so open grids are repainted even when the chosen color did not
      ' change.
      XtraGridColorsUpdateAllWindows()

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Public Sub XtraGridColorsUpdateAllWindows()
    Try
      ' Any exception ends the whole walk without notice, and the forms after it are not updated.
      For Each Form As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
        ' Forms owned by another thread, and forms without a window handle, are skipped.
        If Not Form.InvokeRequired Then
          If Form.IsHandleCreated Then
            For Each Control As System.Windows.Forms.Control In Form.Controls
              If TypeOf Control Is DevExpress.XtraGrid.GridControl Then
                XtraGridRout1X.XtraGridColorsUpdate(Control, 0)
              ElseIf TypeOf Control Is System.Windows.Forms.TabControl Then
                Dim SelectedTabControl As System.Windows.Forms.TabControl = Control
                For Each Page As System.Windows.Forms.TabPage In SelectedTabControl.TabPages
                  For Each PageControl As System.Windows.Forms.Control In Page.Controls
                    If TypeOf PageControl Is DevExpress.XtraGrid.GridControl Then
                      XtraGridRout1X.XtraGridColorsUpdate(PageControl, 0)
                    End If
                    ' Controls on tab pages are always searched recursively, including a grid that
                    ' was just updated.
                    UpdateAllWindowsRecursion(PageControl)
                  Next
                Next
                SelectedTabControl = Nothing
              Else
                ' Outside tab controls, only controls that have children are searched, so a grid
                ' found directly on a form is not searched below.
                If Control.HasChildren Then
                  UpdateAllWindowsRecursion(Control)
                End If
              End If
            Next
          End If
        End If
      Next
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Applies the same grid, tab page and container rules to one container, going as deep as the
  ''' controls are nested.
  ''' </summary>
  Private Sub UpdateAllWindowsRecursion(ByVal PassedControl As System.Windows.Forms.Control)
    Try
      ' An exception here ends only this container's loop; the caller goes on with its next
      ' control.
      For Each Ctrl As System.Windows.Forms.Control In PassedControl.Controls
        If TypeOf Ctrl Is DevExpress.XtraGrid.GridControl Then
          XtraGridRout1X.XtraGridColorsUpdate(Ctrl, 0)
        ElseIf TypeOf Ctrl Is System.Windows.Forms.TabControl Then
          Dim SelectedTabControl As System.Windows.Forms.TabControl = Ctrl
          For Each Page As System.Windows.Forms.TabPage In SelectedTabControl.TabPages
            For Each PageControl As System.Windows.Forms.Control In Page.Controls
              If TypeOf PageControl Is DevExpress.XtraGrid.GridControl Then
                XtraGridRout1X.XtraGridColorsUpdate(PageControl, 0)
              End If
              UpdateAllWindowsRecursion(PageControl)
            Next
          Next
          SelectedTabControl = Nothing
        Else
          If Ctrl.HasChildren Then
            UpdateAllWindowsRecursion(Ctrl)
          End If
        End If
      Next
    Catch
    End Try
  End Sub

End Module
End Namespace
