Namespace sqrot
''' <summary>
''' Window helpers on WinForms' own members. A window handle passed in must belong to a form or
''' control of this program.
''' </summary>
Module WindowRoutX

    Public Sub WindowMakeSureNotMinimized(ByVal Frm As Form)
        Try
            If Frm.WindowState = FormWindowState.Minimized Then Frm.WindowState = FormWindowState.Normal
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Restores a minimized form, raises it and gives it the focus.
    ''' </summary>
    Public Sub FormSetFocus(ByVal Frm As Form)
        Try
            WindowMakeSureNotMinimized(Frm)
            Frm.BringToFront()
            Frm.Activate()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' FormSetFocus for the form holding the window hWnd.
    ''' </summary>
    Public Sub WindowBringToForeground(ByVal hWnd As IntPtr)
        Try
            FormSetFocus(Control.FromHandle(hWnd).FindForm())
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the form holding the window hWnd above all other windows.
    ''' </summary>
    Public Sub WindowSetTop(ByVal hWnd As IntPtr)
        Try
            With Control.FromHandle(hWnd).FindForm()
                .TopMost = True
                .BringToFront()
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the form and hands the focus back to the form that had it.
    ''' </summary>
    Public Sub WindowShowWithoutActivation(ByVal Frm As Form)
        Try
            Dim ActiveFrm As Form = Form.ActiveForm
            Frm.Show()
            If ActiveFrm IsNot Nothing AndAlso ActiveFrm IsNot Frm Then ActiveFrm.Activate()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows Frm as ShowDialog does (Owner disabled, back once Frm has closed) but not modal: under
    ''' Mono, while a modal form is the active window, Close() of every other form does nothing and
    ''' the window manager keeps the modal form above the windows it opened.
    ''' </summary>
    Public Sub WindowShowAsDialog(ByVal Frm As Form, ByVal Owner As Form)
        ' As under a dialog, the disabled owner hands an activation on to the newest window open.
        Dim HandOn As EventHandler = Sub() Application.OpenForms.Cast(Of Form).Last(Function(F) F.Visible).Activate()
        Try
            If PumpDepth = 0 Then Application.AddMessageFilter(Pump)
            PumpDepth += 1
            Owner.Enabled = False
            ShownAsDialog.Add(Frm)
            AddHandler Owner.Activated, HandOn
            Frm.Show()
            Do Until Frm.IsDisposed
                DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ShownAsDialog.Remove(Frm)
        RemoveHandler Owner.Activated, HandOn
        PumpDepth -= 1
        If PumpDepth = 0 Then Application.RemoveMessageFilter(Pump)
        Owner.Enabled = True
        Owner.Activate()
    End Sub

    Private ReadOnly Pump As New ModelessLoopFilter
    Private PumpDepth As Integer
    Private ReadOnly ShownAsDialog As New List(Of Form)

    ''' <summary>
    ''' Form.Modal, True also for a form shown with WindowShowAsDialog.
    ''' </summary>
    Public Function FormIsModal(ByVal Frm As Form) As Boolean
        Return Frm.Modal OrElse ShownAsDialog.Contains(Frm)
    End Function

    ''' <summary>
    ''' What a form's message loop does and DoEvents leaves out, for the forms no modal loop serves:
    ''' keys go to an open menu, else through the form's key handling (shortcuts, Tab, Enter,
    ''' Escape); a click outside an open menu closes it.
    ''' </summary>
    Private Class ModelessLoopFilter
        Implements IMessageFilter
        Private ReadOnly Menus As New List(Of ToolStripDropDown)

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Dim C As Control = Control.FromHandle(m.HWnd)
            If TypeOf C Is ToolStripDropDown AndAlso Not Menus.Contains(C) Then
                Menus.RemoveAll(Function(D) D.IsDisposed)
                Menus.Add(CType(C, ToolStripDropDown))
            End If
            If C Is Nothing OrElse TypeOf C Is ToolStrip OrElse TypeOf C.TopLevelControl IsNot Form OrElse CType(C.TopLevelControl, Form).Modal Then Return False
            Select Case m.Msg
                Case &H201, &H204, &H207
                    ' Closed as Escape closes them, and once more on the menu bar, so that it leaves its menu mode.
                    For Each Open As ToolStripDropDown In Menus.Where(Function(D) D.Visible).Reverse().ToList()
                        Dim Bar As ToolStrip = Open
                        Do While TypeOf Bar Is ToolStripDropDown AndAlso CType(Bar, ToolStripDropDown).OwnerItem IsNot Nothing
                            Bar = CType(Bar, ToolStripDropDown).OwnerItem.Owner
                        Loop
                        For Each Target As ToolStrip In {Open, Bar}
                            Target.PreProcessControlMessage(Message.Create(Target.Handle, &H100, New IntPtr(Keys.Escape), IntPtr.Zero))
                        Next
                    Next
                Case &H100 To &H108
                    Dim Menu As ToolStripDropDown = Menus.LastOrDefault(Function(D) D.Visible)
                    If Menu Is Nothing Then Return C.PreProcessControlMessage(m) = PreProcessControlState.MessageProcessed
                    Dim ToMenu As Message = m
                    ToMenu.HWnd = Menu.Handle
                    Menu.PreProcessControlMessage(ToMenu)
                    Return True
            End Select
            Return False
        End Function
    End Class

End Module

''' <summary>
''' One window at a time has its layout held back, from WindowLock until WindowUnlock, so a run
''' of changes shows at once.
''' </summary>
Module WindowLockRout
    Private LockedControl As Control

    ''' <summary>
    ''' Locking a second window first unlocks the one locked before.
    ''' </summary>
    Public Sub WindowLock(ByVal hWnd As IntPtr)
        Try
            WindowUnlock()
            LockedControl = Control.FromHandle(hWnd)
            LockedControl.SuspendLayout()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub WindowUnlock()
        Try
            If LockedControl IsNot Nothing AndAlso Not LockedControl.IsDisposed Then
                LockedControl.ResumeLayout(True)
                LockedControl.Refresh()
            End If
            LockedControl = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module

Module ShowTitleBarX

    ''' <summary>
    ''' ShowFlag False takes away the title bar and border; True gives back a sizable frame.
    ''' </summary>
    Public Sub WindowTitleBarShow(ByVal Frm As Form, ByVal ShowFlag As Boolean)
        Try
            Frm.FormBorderStyle = If(ShowFlag, FormBorderStyle.Sizable, FormBorderStyle.None)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
