Option Explicit On

Option Strict On
Imports Microsoft.VisualBasic
Namespace sqrot
' class Used to make refreshing the screen (during a long run time program) faster

Friend Class clsRefresh
    ''' <summary>
    ''' Calls between intervals do nothing, so TryDoEvents can be called on every loop pass.
    ''' </summary>
    Dim LocalDelayInSeconds As Double = 0.5
    ''' <summary>
    ''' TimeOfDay restarts at 0 each midnight, so all times here are seconds since midnight.
    ''' </summary>
    Dim NextUpdateTimeInSeconds As Double = Now.TimeOfDay.TotalSeconds
    Property NSecDelay() As Double
        Get
            Return LocalDelayInSeconds
        End Get
        Set(ByVal Value As Double)

            ' Negative delays are ignored. A new delay triggers NetMisc.DoEvents at once and
            ' counts the next interval from now.
            If Value >= 0 Then
                LocalDelayInSeconds = Value
                NextUpdateTimeInSeconds = Now.TimeOfDay.TotalSeconds + LocalDelayInSeconds

                NetMisc.DoEvents()
            End If
        End Set


    End Property
    Public Sub TryDoEvents()
        Dim CurrentClockTimeInSeconds As Double
        Try
            CurrentClockTimeInSeconds = Now.TimeOfDay.TotalSeconds
            'If Computer clock screwed up, then fix back to current time
            If CurrentClockTimeInSeconds < NextUpdateTimeInSeconds - LocalDelayInSeconds Then NextUpdateTimeInSeconds = CurrentClockTimeInSeconds - 100
            ' The reset above covers midnight. With a 0.5 s delay and a next time of 86399.8, a
            ' reading of 1.0 is below 86399.3, so the next time becomes -99 and the call runs at
            ' once.
            If CurrentClockTimeInSeconds > NextUpdateTimeInSeconds Then
                ' set next time here, in case DoEvents itself has long delays
                NextUpdateTimeInSeconds = CurrentClockTimeInSeconds + LocalDelayInSeconds
                NetMisc.DoEvents()
            End If

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
End Class
End Namespace
