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
    ''' Runs the waiting messages (keys, clicks, paints) through Application.DoEvents, which
    ''' returns at once when none is waiting. GetQueueStatus, which asked first, is not there
    ''' under Mono.
    ''' </summary>
    Public Sub DoEventsIfNecessary()

        Try
            NetMisc.DoEvents()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
