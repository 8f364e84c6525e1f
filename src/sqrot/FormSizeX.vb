Option Explicit On

Imports System
Imports System.Windows.Forms
Imports System.Threading

Namespace sqrot
''' <summary>
''' Every routine here returns quietly for a Nothing or disposed form. Exceptions are reported
''' through ExceptionMessage and not rethrown.
''' </summary>
Friend Module FormSizeX

    Public Sub FormCenterOnParent(ByVal CurForm As Form, ByVal ParentForm As Form)

        ' ***************************************************
        '   Center form on parent form
        '
        '   19mar12 Copied from FormOpen and modified
        ' ***************************************************

        Dim ParentTop As Integer
        Dim ParentLeft As Integer

        Try

            If CurForm Is Nothing Then Exit Sub
            If CurForm.IsDisposed Then Exit Sub
            If ParentForm Is Nothing Then Exit Sub
            If ParentForm.IsDisposed Then Exit Sub

            With CurForm
                ' Only forms in the Normal state are moved. Minimized and maximized forms keep
                ' their position.
                If .WindowState = FormWindowState.Normal Then
                    ' Use a reasonable location on parent form
                    ParentLeft = Misc.ZeroOrGreaterInt32(ParentForm.Left + (ParentForm.Width - .Width) \ 2)
                    ParentTop = Misc.ZeroOrGreaterInt32(ParentForm.Top + (ParentForm.Height - .Height) \ 2)
                    .SetBounds(ParentLeft, ParentTop, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub FormEnsureVisible(ByVal FormLoadedFlag As Boolean, ByVal CurForm As Form)

        ' A Static local in a module is shared by all calls. It blocks re-entry when Show,
        ' DoEvents or focus changes raise events that call back into this routine.
        Static FormShowRecursionFlag As Boolean

        ' ****************************************************************
        '   FormEnsureVisible
        '
        '   Show form and ensure it is always in front
        '
        '   Parameters
        '       FormLoadedFlag - Set to True if form is already visible (loaded and set
        '           to deliberate width and height), in which case ensure minimum margins.
        '           False if the form has not yet been shown.
        '       CurForm - the form to show.
        '
        '   3/29/16 Changed parameter - added CurForm
        ' ****************************************************************

        Try

            If FormShowRecursionFlag Then Exit Sub
            FormShowRecursionFlag = True

            '8/20/15 Use form object (changed from SDI)
            If CurForm Is Nothing Then Exit Try
            ' Exit Try, unlike Exit Sub, still reaches the reset of FormShowRecursionFlag after
            ' End Try.
            If CurForm.IsDisposed Then Exit Try

            With CurForm
                If FormLoadedFlag Then
                    If .WindowState <> FormWindowState.Maximized Then
                        WindowMakeSureNotMinimized(CurForm)
                        ' Only the left and top edges are pulled back onto the screen; the right
                        ' and bottom edges are not checked.
                        If .Left < 0 Then .Left = 0
                        If .Top < 0 Then .Top = 0
                    End If
                    FormSetFocus(CurForm)
                Else
                    Try
                        ' A failure in Show is ignored so the bring-to-front steps below still
                        ' run.
                        .Show()
                    Catch
                    End Try
                End If
            End With

            NetMisc.DoEvents()
            With CurForm
                Try
                    .BringToFront()
                    WindowBringToForeground(.Handle)
                    ' Setting TopMost and then clearing it lifts the form above other windows
                    ' without leaving it always on top.
                    .TopMost = True  'make sure form goes to front
                    .TopMost = False
                Catch
                End Try
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        ' Runs on every path except the re-entry exit above, which leaves the flag set for the
        ' outer call to clear.
        FormShowRecursionFlag = False

    End Sub

    Public Sub FormSizeValidate(ByVal CurForm As Form, ByVal MinWidth As Integer, ByVal MinHeight As Integer)

        Dim ScreenTop As Integer
        Dim ScreenLeft As Integer
        Dim NewTop As Integer
        Dim NewLeft As Integer
        Dim ScreenHeight As Integer
        Dim ScreenWidth As Integer

        ' *********************************************
        '   FormSizeValidate - Make sure form is at least the minimum size
        '
        '   Parameters:
        '       1. Form
        '       2. Minimum width
        '       3. Minimum height
        '
        '   Copied from FormMakeVisible and modified.
        ' *********************************************

        Try

            If CurForm Is Nothing Then Exit Sub
            If CurForm.IsDisposed Then Exit Sub
            '5/13/14 Got error here because of rapid canceling out of program
            With CurForm

                If .WindowState = FormWindowState.Normal Then
                    'Get work area of screen
                    SystemMetricsX.ScreenGetDimensions(ScreenLeft, ScreenTop, ScreenWidth, ScreenHeight, 1)

                    ' If form width or height is less than min, redo form's dimensions
                    If .Width < MinWidth Or .Height < MinHeight Then

                        'Determine monitor screen borders, height and width in pixels
                        NewLeft = ScreenLeft + (ScreenWidth - MinWidth) \ 2
                        ' A work area of 0,0,1920x1040 with minimums 600x400 gives Left 660 and
                        ' Top 320.
                        NewTop = ScreenTop + (ScreenHeight - MinHeight) \ 2
                        .SetBounds(NewLeft, NewTop, MinWidth, _
                            MinHeight)

                    End If

                End If
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub


    ''' <summary>
    ''' Bit &amp;H1 forces centering. Otherwise the form is centered only when some edge lies
    ''' outside the work area. The size is never changed, so a form 2000 wide on a 1920-wide screen
    ''' gets Left -40.
    ''' </summary>
    Public Sub FormCenterOnScreen(ByVal CurForm As Form, ByVal OptionMask As Short)

        Dim ScreenTop As Integer
        Dim ScreenLeft As Integer
        Dim NewTop As Integer
        Dim NewLeft As Integer
        Dim ScreenHeight As Integer
        Dim ScreenWidth As Integer
        Dim BoundsOutFlag As Boolean

        ' **************************************************
        '
        '   FormCenterOnScreen -    This subroutine will center form if application
        '       window is not completely on the screen.
        '
        '   Parameter:
        '           OptionMask
        '               &H1 (bit 1) = Always center
        '
        '   1/12/14
        ' **************************************************

        Try

            If CurForm Is Nothing Then Exit Sub
            If CurForm.IsDisposed Then Exit Sub

            SystemMetricsX.ScreenGetDimensions(ScreenLeft, ScreenTop, ScreenWidth, ScreenHeight, 1)

            With CurForm
                '----- if window not completely onscreen, make it so
                If (OptionMask And 1) <> 0 Then
                    BoundsOutFlag = True
                Else
                    BoundsOutFlag = False
                    If .Left < ScreenLeft OrElse .Top < ScreenTop Then BoundsOutFlag = True
                    If .Left + .Width > ScreenLeft + ScreenWidth _
                     OrElse .Top + .Height > ScreenTop + ScreenHeight Then BoundsOutFlag = True
                End If
                If BoundsOutFlag Then
                    NewLeft = ScreenLeft + (ScreenWidth - .Width) \ 2
                    NewTop = ScreenTop + (ScreenHeight - .Height) \ 2
                    .SetBounds(NewLeft, NewTop, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                End If
            End With

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' OptionMask is passed unchanged to ScreenGetDimensions. The size is clamped to the screen
    ''' before the position is centered and clamped.
    ''' </summary>
    Public Sub FormMakeVisible(ByVal CurForm As Form, _
     Optional ByVal OptionMask As Int16 = 0)

        Dim ScreenTop As Integer
        Dim ScreenLeft As Integer
        Dim ScreenHeight As Integer
        Dim ScreenWidth As Integer
        Dim CurTop As Integer
        Dim CurLeft As Integer
        Dim CurHeight As Integer
        Dim CurWidth As Integer

        ' *********************************************
        '   FormMakeVisible
        '
        '   Parameters:
        '       1. Form object
        '       2. OptionMask - significant values are:
        '           bit 1 (&H1) - If set, use work area of screen only (do not
        '                         include taskbar in calculations
        '
        '   Never more than Screen Width - Screen Height
        ' ********************************************

        Try

            If CurForm Is Nothing Then Exit Sub
            If CurForm.IsDisposed Then Exit Sub

            ' Get screen viewing window area
            ScreenLeft = 0
            ScreenTop = 0
            ScreenHeight = 0
            ScreenWidth = 0
            SystemMetricsX.ScreenGetDimensions(ScreenLeft, ScreenTop, ScreenWidth, _
                                    ScreenHeight, OptionMask)

            With CurForm

                ' Restore window if it is minimized
                WindowMakeSureNotMinimized(CurForm)

                ' Get current form left and top
                CurLeft = .Left
                CurTop = .Top

                ' Get current form dimensions
                CurHeight = .Height
                CurWidth = .Width

                ' Maximized forms keep their bounds and are not made visible or raised here.
                If .WindowState <> FormWindowState.Maximized Then

                    ' If form is wider or higher than screen, shrink it
                    If CurWidth > ScreenWidth Then CurWidth = ScreenWidth
                    If CurHeight > ScreenHeight Then CurHeight = ScreenHeight

                    ' If window appears to be off-screen, center it
                    If CurLeft + CurWidth > ScreenLeft + ScreenWidth Then _
                     CurLeft = ScreenLeft + (ScreenWidth - CurWidth) \ 2
                    If CurTop + CurHeight > ScreenTop + ScreenHeight Then _
                     CurTop = ScreenTop + (ScreenHeight - CurHeight) \ 2

                    ' If form bleeds off screen, move it so it doesn't
                    If CurLeft + CurWidth > ScreenLeft + ScreenWidth Then _
                     CurLeft = ScreenLeft + ScreenWidth - CurLeft
                    If CurTop + CurHeight > ScreenTop + ScreenHeight Then _
                     CurTop = ScreenTop + ScreenHeight - CurTop

                    ' Make sure form doesn't go off screen off to left or top
                    If CurLeft < ScreenLeft Then CurLeft = ScreenLeft
                    If CurTop < ScreenTop Then CurTop = ScreenTop

                    ' Assign new size and dimensions to current form.
                    .SetBounds(CurLeft, CurTop, CurWidth, CurHeight)
                    .Visible = True
                    .BringToFront()
                End If
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
