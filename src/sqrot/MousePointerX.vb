Namespace sqrot
''' <summary>
''' A stack of mouse pointers: each MousePush saves the pointer in use and shows the hourglass,
''' each MousePop gives back the pointer saved by the latest push, so pushes and pops nest.
''' </summary>
Module MousePointerX
    Private CursorStack As New Stack(Of Cursor)

    ''' <summary>
    ''' Frm may be Nothing; then only the application-wide pointer (Cursor.Current) changes.
    ''' HourglassFlag False shows the default arrow instead of the hourglass.
    ''' </summary>
    Public Sub MousePush(ByVal Frm As Form, Optional ByVal HourglassFlag As Boolean = True)
        Try
            Dim NewCursor As Cursor = If(HourglassFlag, Cursors.WaitCursor, Cursors.Default)
            If Frm Is Nothing OrElse Frm.IsDisposed Then
                CursorStack.Push(Cursor.Current)
            Else
                CursorStack.Push(Frm.Cursor)
                Frm.Cursor = NewCursor
            End If
            Cursor.Current = NewCursor
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' A pop with nothing pushed does nothing.
    ''' </summary>
    Public Sub MousePop(ByVal Frm As Form)
        Try
            If CursorStack.Count = 0 Then Exit Sub
            Dim OldCursor As Cursor = CursorStack.Pop()
            If Frm IsNot Nothing AndAlso Not Frm.IsDisposed Then Frm.Cursor = OldCursor
            Cursor.Current = OldCursor
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The hourglass for the whole application, on the same stack.
    ''' </summary>
    Public Sub MousePushOld()
        MousePush(Nothing)
    End Sub

    Public Sub MousePopOld()
        MousePop(Nothing)
    End Sub

End Module

Module MouseClickX

    ''' <summary>
    ''' Acts as a click of Button at pixel (X, Y) in the control hWnd. Only the right button is in
    ''' use: it opens the control's ContextMenuStrip there, as a real right click does.
    ''' </summary>
    Public Sub MouseSendClickByPixels(ByVal hWnd As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal Button As MouseButtons)
        Try
            Dim Ctl As Control = Control.FromHandle(hWnd)
            If Button = MouseButtons.Right AndAlso Ctl.ContextMenuStrip IsNot Nothing Then Ctl.ContextMenuStrip.Show(Ctl, New Point(X, Y))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
