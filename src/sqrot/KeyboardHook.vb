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
    ''' CurKey is the key code alone, without modifier bits; Shift and Control come as their left
    ''' or right keys (LShiftKey, LControlKey, ...). Setting CancelFlag True drops the keystroke, so
    ''' the focused control never gets it.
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
            ' lParam bits 16-23 hold the scan code (&H36 = right Shift), bit 24 the extended-key
            ' flag (set for right Control).
            Dim LParam As Long = m.LParam.ToInt64
            If CurKey = Keys.ShiftKey Then
                CurKey = If(((LParam >> 16) And &HFF) = &H36, Keys.RShiftKey, Keys.LShiftKey)
            ElseIf CurKey = Keys.ControlKey Then
                CurKey = If(((LParam >> 24) And 1) = 1, Keys.RControlKey, Keys.LControlKey)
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
