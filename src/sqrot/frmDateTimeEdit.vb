' A dialog for picking a date and, optionally, a time of day. Before showing it, the caller sets
' FormCaption, CurDate, OptionMask and CustomFormat, and after it closes reads ReturnValue and
' CurDate. MonthCalendar1 and dtDate mirror each other through their change handlers, which stay
' idle until Load has finished. In OptionMask, bit 1 hides the time and shortens the form, bit 2
' applies CustomFormat to dtDate, and bit 8 shows dtTime as HH:mm:ss.
Namespace sqrot
Friend Class frmDateTimeEdit
   Inherits System.Windows.Forms.Form

   ' form variables
   Public FormCaption As String = String.Empty
   ''' <summary>
   ''' Only the OK click sets this to Ok, so closing by Cancel, Escape or the window leaves it at
   ''' Cancel.
   ''' </summary>
   Public ReturnValue As MsgBoxResult = MsgBoxResult.Cancel
   Public OptionMask As Short = 0
   Public CustomFormat As String = String.Empty
   Public CurDate As Date    ' current date on entering form

   ''' <summary>
   ''' While this is True, the two sync handlers exit early, so the values set during Load do not
   ''' bounce between the calendar and the picker.
   ''' </summary>
   Private LoadIpFlag As Boolean = True  ' load in progress flag


   Private Sub Me_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
      SetFocusTo(dtDate)
   End Sub

   Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
      ' Initialize
      ReturnValue = MsgBoxResult.Cancel

      Try
         ' set up form
         Me.Text = FormCaption

         ' monthCalendar
         With MonthCalendar1
            .MinDate = DateSerial(1900, 1, 1)
            .MaxDate = DateSerial(2049, 12, 31)
            ' A CurDate outside 1900 to 2049 makes SelectionStart throw, so the calendar falls
            ' back to today.
            Try
               .SelectionStart = CurDate
            Catch ex As Exception
               .SelectionStart = Today
            End Try
         End With

         ' get input date
         With dtDate
            .Value = MonthCalendar1.SelectionStart
            If ((OptionMask And 2) <> 0) Then
               DateTimePickerSetCustomFormat(dtDate, CustomFormat)
            End If
         End With

         ' get input time
         With dtTime
            Try
               .Value = CurDate
            Catch ex As Exception
               ' If dtTime rejects CurDate, for example an unset Date in year 1, it gets today's
               ' date with CurDate's time of day, which keeps the time that OK will use.
               .Value = Today.Add(CurDate.TimeOfDay)
            End Try
            .Visible = (OptionMask And 1) = 0     ' time control visible unless OptionMask&1
            If ((OptionMask And 8) <> 0) Then
               DateTimePickerSetCustomFormat(dtTime, "HH:mm:ss")
            End If
         End With
         cmdTimeClear.Visible = (OptionMask And 1) = 0  ' make time clear option invisible if OptionMask&1

         If ((OptionMask And 1) <> 0) Then  ' compress form vertically if OptionMask&1
            ' Moves both buttons up by 40 and shrinks dtDate and the form by the same amount to
            ' close the gap left by the hidden time controls.
            Dim ButtonHeightCss As Integer = 40
            cmdOK.Top = cmdOK.Top - ButtonHeightCss
            cmdCancel.Top = cmdCancel.Top - ButtonHeightCss
            Me.dtDate.Height = dtDate.Height - ButtonHeightCss
            Me.Height = Me.Height - ButtonHeightCss
         End If

         ButtonConsistentSpacing(True, Me.ClientRectangle.Width - 16, cmdOK, cmdCancel, Nothing, Nothing)
         MonthCalendar1.Left = (Me.ClientRectangle.Width - MonthCalendar1.Width) \ 2
         HandlerAddCloseFormOnEscapeOrControlQ(Me)

      Catch ex As Exception
         If Err.Number <> 5 Then
            ExceptionMessage(ex, "")
         End If
      End Try

      ' From here on, changes made in either date control are copied to the other.
      LoadIpFlag = False


   End Sub

   Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
      Me.Close()
   End Sub

   ''' <summary>
   ''' CurDate takes the date picked and the time of dtTime; with the time hidden, dtTime still
   ''' holds the time CurDate came in with.
   ''' </summary>
   Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
      Try
         CurDate = dtDate.Value.Date + dtTime.Value.TimeOfDay
         ReturnValue = MsgBoxResult.Ok
         Me.Close()
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   Private Sub cmdTimeClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTimeClear.Click
      ' clear time
      Try
         ' Only the time part is used at OK, so this resets the time to midnight.
         dtTime.Value = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
   End Sub

   Private Sub MonthCalendar1_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
      ' update date on change
      If LoadIpFlag = True Then Exit Sub
      Try
         dtDate.Value = MonthCalendar1.SelectionStart
      Catch ex As Exception
      End Try
   End Sub

   Private Sub dtDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtDate.ValueChanged
      ' update date on change
      If LoadIpFlag = True Then Exit Sub
      Try
         ' dtDate can hold dates outside the calendar's 1900 to 2049 range, and the empty Catch
         ' then leaves the calendar on its old selection.
         MonthCalendar1.SelectionStart = dtDate.Value
      Catch ex As Exception
      End Try
   End Sub


   Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
      ' Keeps the calendar as wide as dtDate.
      MonthCalendar1.Width = dtDate.Width
   End Sub

End Class
End Namespace
