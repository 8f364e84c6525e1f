' Keeps scanner trace messages in a fixed ring of records numbered 1 to TRACE_MAX_POS and passes
' them in arrival order to the scanner popup form. TraceAppend writes one record at the write
' position and then calls TraceTimeSlice. TraceTimeSlice drains every ready record that follows
' the last processed position. DataReadyFlag on each record is the only thing that marks it as
' unprocessed, so both sides rely on it. When the writer catches up with unprocessed records, the
' ring is reset and a single overflow marker record is queued.
Option Strict Off
Option Explicit On
Namespace sqrot
Module TraceRoutX
    Private Const TRACE_MAX_POS As Short = 10000
    ''' <summary>
    ''' Slot 0 of this array is never used, because positions wrap from TRACE_MAX_POS back to 1.
    ''' </summary>
    Dim TraceRec(TRACE_MAX_POS) As TraceRecord
    ''' <summary>
    ''' Set when a write lands on a record that is still unprocessed. The next write that finds a
    ''' free record resets the ring instead of storing its own text.
    ''' </summary>
    Dim OverflowFlag As Boolean = False
    Dim TraceNextUnusedPos As Integer = 1
    Dim TraceLastProcessedPos As Integer
    Public TraceAddOkayFlag As Boolean = True
    ''' <summary>
    ''' Drains ready records from the position after TraceLastProcessedPos and stops at the first
    ''' record that is not ready. A record is cleared even when the popup is closed, so its message
    ''' is dropped rather than kept.
    ''' </summary>
    Private Sub TraceTimeSlice()
        Dim i As Integer
        Dim DataFoundFlag As Boolean
        Dim Popflag As Boolean

        Popflag = False
        DataFoundFlag = True
        Do While DataFoundFlag

            'This gives a queue affect rather than a stack
            i = TraceLastProcessedPos + 1
            ' With TraceLastProcessedPos at 10000, i becomes 10001 here and wraps to 1.
            If i > TRACE_MAX_POS Then
                i = 1
            End If

            With TraceRec(i)
                DataFoundFlag = .DataReadyFlag

                If DataFoundFlag Then

                    If SQROTX.ScannerPopupLoadedFlag Then
                        If SQROTX.FormScannerPopup IsNot Nothing Then

                            If Not SQROTX.FormScannerPopup.IsDisposed Then

                                SQROTX.FormScannerPopup.OutputMessage(TraceRec(i))
                            End If
                        End If
                    End If

                    'Clear ready flag.
                    .DataReadyFlag = False
                    'Update last processed trace.
                    TraceLastProcessedPos = i

                    Popflag = True
                End If
            End With
        Loop

        ' DoEventsIfNecessary runs only when at least one record was drained.
        If Popflag Then
            Call DoEventsIfNecessary()
        End If

    End Sub

    ''' <summary>
    ''' Clears every ready flag and rewinds both positions, so the next write goes to record 1.
    ''' </summary>
    Private Sub TraceClearStructures()
        Dim i As Integer

        Try
            TraceLastProcessedPos = 0
            TraceNextUnusedPos = 1
            For i = 1 To TRACE_MAX_POS
                TraceRec(i).DataReadyFlag = False
            Next

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Sub


    ''' <summary>
    ''' Returns the current write position and then advances it. For example, 10000 is returned and
    ''' the stored position becomes 1.
    ''' </summary>
    Private Function TraceGetNextUnusedPosition() As Integer

        TraceGetNextUnusedPosition = TraceNextUnusedPos

        Try
            TraceNextUnusedPos = TraceNextUnusedPos + 1

            If TraceNextUnusedPos > TRACE_MAX_POS Then
                TraceNextUnusedPos = 1
            End If

        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try

    End Function

    Sub TraceAppend(ByVal TextBef As String, ByVal DancerStatus As Integer, ByVal TextExtra As String, Optional ByVal OptionMask As Short = 0)
        Dim NextPos As Integer
        Try

            ' When TraceAddOkayFlag is cleared by other code, all tracing stops.
            If Not TraceAddOkayFlag Then
                Exit Sub
            End If

            NextPos = TraceGetNextUnusedPosition()

            'Is the next record still in use?
            With TraceRec(NextPos)
                ' The write position has already advanced here, even though nothing is stored at
                ' this record.
                If .DataReadyFlag Then
                    'If reached the end of the round robin buffer then
                    'reset to the beginning.

                    OverflowFlag = True
                Else
                    If OverflowFlag Then

                        ' Clearing resets the write position, so this call returns record 1 for
                        ' the overflow marker. The incoming message is not stored.
                        Call TraceClearStructures()
                        NextPos = TraceGetNextUnusedPosition()

                        With TraceRec(NextPos)
                            .TextBef = "@@@@@ SCANNER TRACE - BUFFER OVERFLOW @@@@@"
                            .DancerStatus = -100
                            .TextExtra = ""
                            .DataReadyFlag = True
                            .ErrorFlag = True
                        End With

                        OverflowFlag = False
                    Else
                        .TextBef = TextBef
                        .DancerStatus = DancerStatus
                        .TextExtra = TextExtra
                        .DataReadyFlag = True
                        ' Bit 1 of OptionMask marks the record as an error. For example, an
                        ' OptionMask of 3 sets ErrorFlag and an OptionMask of 2 does not.
                        .ErrorFlag = ((OptionMask And 1) <> 0)
                    End If
                End If
            End With

            Call TraceTimeSlice()
        Catch sqlEx As Exception
            Dim msg As String
            msg = sqlEx.Message & vbCrLf & vbCrLf & "Routine = TraceAppend"
            MyMsgBoxExclamation(msg)
        End Try

    End Sub
End Module
End Namespace
