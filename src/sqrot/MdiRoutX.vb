' Positions, arranges, cycles and closes the child windows of an MDI parent form. Centering and
' making visible work out a new left/top from the parent's client rectangle, clamp negatives to
' zero with ZeroOrGreaterInt32, and move the child with SetBounds without changing its size. Next
' and previous activation scan Application.OpenForms in opposite directions, find the active child
' by its window handle, and focus the first MDI child past it, wrapping round when there is none.
' Several routines report exceptions through ExceptionMessage instead of letting them propagate.
Option Strict On
Option Explicit On

Namespace sqrot
Module MdiRoutX

  Public Sub MdiChildCenter(ByVal ParentForm As Form, ByVal ChildForm As Form)
    Try
      If ParentForm.WindowState = FormWindowState.Minimized Then Exit Sub ' Just return if Minimized
      ' Integer division halves the spare space: a client height of 600 and a child height of 200
      ' give iTop = 200. A child taller or wider than the client gives a negative value, which the
      ' next lines clamp to 0 so the child starts at the client edge.
      Dim iTop As Integer = (ParentForm.ClientRectangle.Height - ChildForm.Height) \ 2
      Dim iLeft As Integer = (ParentForm.ClientRectangle.Width - ChildForm.Width) \ 2
      iTop = ZeroOrGreaterInt32(iTop)
      iLeft = ZeroOrGreaterInt32(iLeft)
      ' Only X and Y are specified, so the zero width and height are ignored and the child keeps
      ' its size.
      ChildForm.SetBounds(iLeft, iTop, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Does nothing when there is no active child.
  ''' </summary>
  Public Sub MdiNextWindowActivate(ByVal ParentForm As Form)
    Try
      If ParentForm.ActiveMdiChild Is Nothing Then Exit Sub ' No child forms
      Dim ihWndOfActiveChild As IntPtr = ParentForm.ActiveMdiChild.Handle
      Dim iActiveChild As Integer = -1
      Dim iFirstMdiChild As Integer = -1
      With Application.OpenForms
        For i = 0 To .Count - 1
          Dim frm As Form = .Item(i)
          With frm
            ' Once the active child's index is known, the next form at a higher index that is an
            ' MDI child gets focus; the active child itself is skipped because its index is not
            ' greater.
            If .Handle = ihWndOfActiveChild Then iActiveChild = i
            If .IsMdiChild Then
              ' Remembers the lowest-index MDI child as the wrap-around target.
              If iFirstMdiChild = -1 Then iFirstMdiChild = i
              If iActiveChild <> -1 Then
                If i > iActiveChild Then
                  FormSetFocus(frm)
                  Exit Sub
                End If
              End If
            End If
          End With ' frm
        Next i

        ' Reached only when no MDI child follows the active one: with children at indexes 1, 2 and
        ' 3 and index 3 active, index 1 gets focus.
        If iFirstMdiChild <> -1 Then FormSetFocus(.Item(iFirstMdiChild))
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Mirrors MdiNextWindowActivate. Because the scan runs from the last form down, the remembered
  ''' "first" child is the highest-index one, and it is used when the active child is the lowest.
  ''' </summary>
  Public Sub MdiPreviousWindowActivate(ByVal ParentForm As Form)
    Try
      If ParentForm.ActiveMdiChild Is Nothing Then Exit Sub ' No child forms
      Dim ihWndOfActiveChild As IntPtr = ParentForm.ActiveMdiChild.Handle
      Dim iActiveChild As Integer = -1
      Dim iFirstMdiChild As Integer = -1
      With Application.OpenForms
        For i = .Count - 1 To 0 Step -1
          Dim frm As Form = .Item(i)
          With frm
            If .Handle = ihWndOfActiveChild Then iActiveChild = i
            If .IsMdiChild Then
              If iFirstMdiChild = -1 Then iFirstMdiChild = i
              If iActiveChild <> -1 Then
                ' With children at 1, 2 and 3 and index 2 active, the loop meets 3, then 2
                ' (recording it), then 1, which is lower and gets focus.
                If i < iActiveChild Then
                  FormSetFocus(frm)
                  Exit Sub
                End If
              End If
            End If
          End With ' frm
        Next i

        If iFirstMdiChild <> -1 Then FormSetFocus(.Item(iFirstMdiChild))
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Public Sub MdiWindowCascade(ByVal ParentForm As Form)
    ParentForm.LayoutMdi(MdiLayout.Cascade)
  End Sub

  Public Sub MdiWindowTileHorizontal(ByVal ParentForm As Form)
    ParentForm.LayoutMdi(MdiLayout.TileHorizontal)
  End Sub

  Public Sub MdiWindowTileVertical(ByVal ParentForm As Form)
    ParentForm.LayoutMdi(MdiLayout.TileVertical)
  End Sub

  Public Function MdiChildWindowCount(ByVal ParentForm As Form) As Integer
    MdiChildWindowCount = ParentForm.MdiChildren.Length
  End Function

  ''' <summary>
  ''' Each child is closed in its own Try, so a failure on one form does not stop the rest. Disposed
  ''' children, children whose handle is not created and children needing Invoke are skipped.
  ''' </summary>
  Public Sub MdiCloseAllChildWindows(ByVal ParentForm As Form)
    Dim frmChild As Form
    For Each frmChild In ParentForm.MdiChildren
      Try
        If Not (frmChild Is Nothing) Then
          If Not (frmChild.IsDisposed) Then
            With frmChild
              If Not .InvokeRequired Then
                If .IsHandleCreated Then
                  .Close()
                End If
              End If
            End With ' frmChild
          End If
        End If
      Catch ex As Exception
        ' Not important, so ignore any other problems with the forms.
      End Try
    Next frmChild
  End Sub

  ''' <summary>
  ''' Does nothing for a null, disposed or parentless child, or when the parent is minimized. The
  ''' child is passed to WindowMakeSureNotMinimized before its position is read.
  ''' </summary>
  Public Sub MdiChildMakeVisible(ByVal ChildForm As Form)
    Try
      If ChildForm Is Nothing Then Exit Sub
      If ChildForm.IsDisposed Then Exit Sub
      If ChildForm.ParentForm Is Nothing Then Exit Sub
      If ChildForm.ParentForm.WindowState = FormWindowState.Minimized Then Exit Sub ' Minimized
      Dim iParentHeight As Integer = ChildForm.ParentForm.ClientRectangle.Height
      Dim iParentWidth As Integer = ChildForm.ParentForm.ClientRectangle.Width
      With ChildForm
        WindowMakeSureNotMinimized(ChildForm)
        Dim iWindowLeft As Integer = ZeroOrGreaterInt32(.Left)
        Dim iWindowTop As Integer = ZeroOrGreaterInt32(.Top)

        ' A left or top edge beyond the parent's client extent is reset to 0.
        If iWindowLeft > iParentWidth Then iWindowLeft = 0
        If iWindowTop > iParentHeight Then iWindowTop = 0

        ' i is how far the right edge overhangs the client width. When it overhangs by more than
        ' half that width, the left edge is halved: with a client width of 800, left 700 and width
        ' 600, the overhang is 500 > 400, so left becomes 350.
        Dim i As Integer = iWindowLeft + .Width - iParentWidth
        If i > iParentWidth \ 2 Then iWindowLeft = iWindowLeft \ 2

        Dim j As Integer = iWindowTop + .Height - iParentHeight
        If j > iParentHeight \ 2 Then iWindowTop = iWindowTop \ 2

        ' The child is moved only when a coordinate changed, including a negative edge clamped to
        ' 0.
        If iWindowLeft <> .Left Or iWindowTop <> .Top Then
          .SetBounds(iWindowLeft, iWindowTop, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        End If
      End With ' ChildForm
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

End Module
End Namespace
