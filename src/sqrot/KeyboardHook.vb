Namespace sqrot
''' <summary>
''' Sees every key pressed in any window of the program (the barcode scanner types its scans as
''' keystrokes) before the focused control does. It is an application message filter on
''' WM_KEYDOWN and WM_SYSKEYDOWN, in force from New until Dispose.
''' </summary>
Friend Class KeyboardHook
    Implements IMessageFilter, IDisposable

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_SYSKEYDOWN As Integer = &H104

    ''' <summary>
    ''' CurKey is the key code alone, without modifier bits; Shift and Control come as LShiftKey
    ''' and LControlKey. Setting CancelFlag True drops the keystroke, so the focused control never
    ''' gets it.
    ''' </summary>
    Public Event KeyDown(CurKey As Keys, ByRef CancelFlag As Boolean)

    Public Sub New()
        Application.AddMessageFilter(Me)
    End Sub

    Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        Dim CancelFlag As Boolean = False
        Try
            If m.Msg <> WM_KEYDOWN AndAlso m.Msg <> WM_SYSKEYDOWN Then Return False
            Dim CurKey As Keys = CType(CInt(m.WParam.ToInt64 And &HFFFF), Keys)
            ' The message says Shift or Control without a reliable left/right tell (Mono puts the
            ' X key code in lParam), so both count as the left key, the one scanners send.
            If CurKey = Keys.ShiftKey Then
                CurKey = Keys.LShiftKey
            ElseIf CurKey = Keys.ControlKey Then
                CurKey = Keys.LControlKey
            End If
            RaiseEvent KeyDown(CurKey, CancelFlag)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return CancelFlag
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Application.RemoveMessageFilter(Me)
    End Sub

End Class
End Namespace
