Imports System.Runtime.InteropServices

Namespace sqrot
Module DoEventsIfNecessaryX
    '****************************************************************************
    '*  Module: DoEventsIfNecessary.vb
    '*  Version: 5.41
    '*  Contents:
    '*      DoEventsIfNecessary
    '****************************************************************************
    '****************************************************************************
    '* constants from MSDN
    '****************************************************************************
    Const QS_HOTKEY As Integer = &H80
    Const QS_KEY As Integer = &H1
    Const QS_MOUSEBUTTON As Integer = &H4
    Const QS_PAINT As Integer = &H20

    Friend NotInheritable Class NativeMethods
        Private Sub New()
        End Sub

        <DllImport("user32.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
        Friend Shared Function GetQueueStatus(ByVal qsFlags As Integer) As Integer
        End Function
    End Class


    ''' <summary>
    ''' GetQueueStatus returns which kinds of input are queued for the thread. DoEvents runs only
    ''' when a key, mouse-button, paint or hot-key message is waiting, so mouse moves or timers on
    ''' their own do not trigger it.
    ''' </summary>
    Public Sub DoEventsIfNecessary()
        Dim ret As Integer

        Try


            'returns a nonzero value if there are any pending  events
            ret = NativeMethods.GetQueueStatus(QS_KEY Or QS_MOUSEBUTTON _
                                               Or QS_PAINT Or QS_HOTKEY)
            If ret Then
                NetMisc.DoEvents()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
