' Turns painting of a window off and back on by sending WM_SETREDRAW through user32, so
' RedrawDisable should come before bulk changes and RedrawEnable after them. Enabling also
' invalidates the whole window and repaints it at once.
Option Explicit On
Option Strict On

Namespace sqrot
Module RedrawX

#Region " Redraw functions ( disable/enable ) "

    ' disable at beginning
    Private Const WM_SETREDRAW As Integer = &HB

    Public Sub RedrawDisable(ByVal hwnd As IntPtr)
        Dim ret As Integer
        ' Convert.ToInt32(False) gives 0, so wParam 0 turns redraw off; the return value is not
        ' used.
        ret = NativeMethods.SendMessage(hwnd, WM_SETREDRAW, Convert.ToInt32(False), 0)
    End Sub

    Public Sub RedrawEnable(ByVal hwnd As IntPtr)
        Dim ret As Integer
        ret = NativeMethods.SendMessage(hwnd, WM_SETREDRAW, Convert.ToInt32(True), 0)
        ' Turning redraw back on does not repaint by itself, so changes made meanwhile would stay
        ' unseen until the next paint.
        WindowRepaint(hwnd)
    End Sub

    Private Sub WindowRepaint(ByVal hWnd As IntPtr)
        Dim retval As Integer
        ' A zero rectangle pointer invalidates the whole client area, and bErase 1 erases the
        ' background too.
        retval = NativeMethods.InvalidateRect(hWnd, IntPtr.Zero, Convert.ToInt32(True))
        ' UpdateWindow paints the invalid region right away instead of waiting for the message
        ' queue.
        retval = NativeMethods.UpdateWindow(hWnd)
    End Sub

    ' class to hold API declarations
    Friend NotInheritable Class NativeMethods
        ' Send a message to a window
        Friend Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        ' Signal the window to be refreshed.
        ' A null rectangle refreshes the whole client area.
        Friend Declare Function InvalidateRect Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal lpRect As IntPtr, ByVal bErase As Integer) As Integer

        Friend Declare Function UpdateWindow Lib "user32.dll" (ByVal hwnd As IntPtr) As Integer
        ''' <summary>
        ''' The private constructor stops instances from being created, since the class only holds
        ''' Declare functions.
        ''' </summary>
        Private Sub New()
        End Sub

    End Class

#End Region

End Module
End Namespace
