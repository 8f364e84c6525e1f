' Times code in two independent ways: the plain pair records wall-clock Now at start and stop and
' keeps the difference as a TimeSpan, while the precision pair runs a Stopwatch. Each Show routine
' stops its own timer before displaying, so a caller needs only Start, then Show.
Namespace sqrot
Public Module TimingCodeRout

  Private TcStartTime As DateTime
  Private TcStopTime As DateTime
  Private TcElapsedTime As TimeSpan
  Private sWatch As Stopwatch

  Public Sub TimingCodeStart()
    '=== [Stop] Pump the message pump
    NetMisc.DoEvents()
    TcStartTime = Now
  End Sub

  Public Sub TimingCodeStop()
    TcStopTime = Now
    TcElapsedTime = TcStopTime.Subtract(TcStartTime)
  End Sub

  ''' <summary>
  ''' Returns the span saved by the last TimingCodeStop, so it stays zero until a stop has run.
  ''' </summary>
  Public Function TimingCodeDeltaSeconds() As Double
    Return (TcElapsedTime.TotalSeconds)
  End Function

  Public Sub TimingCodeShowDelta( _
      Optional ByVal MessageCaption As String = "" _
      )
    Dim Str As String

    TimingCodeStop()
    If MessageCaption = "" Then
      MessageCaption = "TimingCodeShowDelta"
    End If
    Str = Format(TimingCodeDeltaSeconds, "####0.000000000") & " seconds"
    MsgBox(Str, MsgBoxStyle.OkOnly, MessageCaption)
  End Sub

  Public Sub TimingCodePrecisionStart()
    sWatch = New Stopwatch
    sWatch.Start()
  End Sub

  Public Sub TimingCodePrecisionStop()
    sWatch.Stop()
  End Sub

  ''' <summary>
  ''' Returns raw Stopwatch ticks, not seconds; TimingCodePrecisionStart must run first because it
  ''' creates the Stopwatch.
  ''' </summary>
  Public Function TimingCodePrecisionDelta() As Double
    Return (sWatch.ElapsedTicks)
  End Function

  Public Sub TimingCodePrecisionShowDelta( _
      Optional ByVal MessageCaption As String = "" _
      )
    Dim Str As String

    TimingCodePrecisionStop()
    If MessageCaption = "" Then
      MessageCaption = "TimingCodePrecisionShowDelta"
    End If
    Str = sWatch.ElapsedMilliseconds & " msec" & vbNewLine & _
            sWatch.ElapsedTicks & " ticks"
    MsgBox(Str, MsgBoxStyle.OkOnly, MessageCaption)
  End Sub
End Module
End Namespace
