' Shows a popup with the prose for a barcode action and a prompt naming which dancer code to scan,
' and closes itself once a progress-bar countdown runs out. Load resets the countdown and looks up
' the prose for PassedAction. Each outside call to ActionUpdate makes the form visible, may
' replace the action, restarts the countdown and sets the help text. Timer ticks advance the bar,
' and when it passes its maximum the form closes. Closing stops the timer and reports the popup
' done; once closed, the form's properties are saved under a fixed key.
Imports VB = Microsoft.VisualBasic
Namespace sqrot
Public Class frmBarcodePopupPrompt
    Private Const REG_SAVE_LOCATION As String = "frmBarCodePopup"

    Private Counter As Integer = 0
    Private MaxCounter As Integer

    Private NSecTimeout As Integer

    Private PassedAction As FunctionBarCodeDataRout.BarcodeAction

    Private Sub Me_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        FormPropertiesNewX.FormPropertiesSaveNew(Me, REG_SAVE_LOCATION)
    End Sub

    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stopping the timer first means no further tick can call Close again while the form is
        ' shutting down.
        Timer1.Stop()
        FunctionBarCodeDataRout.BarcodePopupDone()
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            '=== Make sure everything is reset
            Counter = 0
            NSecTimeout = 10
            ' Ten ticks per unit of NSecTimeout, so with 10 the bar runs through 100 ticks before
            ' the form closes.
            MaxCounter = NSecTimeout * 10
            With ProgressBar1
                .Minimum = 0
                .Maximum = MaxCounter
                .Value = 0
            End With

            '=== Get the prose for the Action
            Dim Prose As String = String.Empty
            ' Linear search of the 1-based table where the first matching Action wins; if none
            ' matches, the label stays empty.
            For Index As Integer = 1 To FunctionBarCodeDataRout.N_FUNCTION_BAR_CODE
                If FunctionBarCodeDataRout.FunctionBarCodeData(Index).Action = PassedAction Then
                    Prose = FunctionBarCodeDataRout.FunctionBarCodeData(Index).Prose
                    Exit For
                End If
            Next Index

            '=== Initialize the form
            lblAction.Text = Prose

            '=== Last things
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
            Timer1.Start()

            FormPropertiesNewX.FormPropertiesRestoreNew(Me, REG_SAVE_LOCATION, 8)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Counter += 1

        ' Close happens on the tick after the bar is full (tick 101 when MaxCounter is 100), so
        ' Value never exceeds Maximum.
        If Counter <= MaxCounter Then
            With ProgressBar1
                .Value = Counter
                .Refresh()
            End With
        Else
            Me.Close()
        End If
    End Sub

    Public Sub ActionUpdate(NewAction As FunctionBarCodeDataRout.BarcodeAction, NeedState As FunctionBarCodeDataRout.Need, OptionMask As Short)
        Try
            If Me.Visible = False Then
                Me.Visible = True
            End If

            ' When bit 1 of OptionMask is set, the current action is kept and only the countdown
            ' and prompt are refreshed.
            If (OptionMask And 1) = 0 Then
                PassedAction = NewAction
            End If

            ' Resetting the counter gives each new scan request the full countdown again.
            Counter = 0

            '=== Get the prose for the Action
            Dim Prose As String = String.Empty
            For Index As Integer = 1 To FunctionBarCodeDataRout.N_FUNCTION_BAR_CODE
                If FunctionBarCodeDataRout.FunctionBarCodeData(Index).Action = PassedAction Then
                    Prose = FunctionBarCodeDataRout.FunctionBarCodeData(Index).Prose
                    Exit For
                End If
            Next Index

            '=== Set the form
            lblAction.Text = Prose

            Select Case NeedState
                Case FunctionBarCodeDataRout.Need.FIRST_OF_TWO
                    lblHelp.Text = "Scan first dancer code..."
                Case FunctionBarCodeDataRout.Need.SECOND_OF_TWO
                    lblHelp.Text = "Scan second dancer code..."
                Case FunctionBarCodeDataRout.Need.ONE
                    lblHelp.Text = "Scan dancer code..."
                Case Else
                    ' An unrecognised state shows its numeric value instead of raising an error.
                    lblHelp.Text = "Unknown NeedState = " & CInt(NeedState)
            End Select
            lblHelp.Refresh()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub
End Class
End Namespace
