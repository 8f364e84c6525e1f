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
