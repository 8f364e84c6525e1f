Namespace sqrot
''' <summary>
''' A small modeless window holding an InProgressControl (message, gauge, counter, lower text and
''' Cancel button) while a job runs. The caller sets the properties, calls BeginForm, moves the
''' gauge and calls TryDoEvents in its loop (so a Cancel click gets through; IsCancelled tells),
''' and ends with EndForm. The window sits over the calling form. Until EndForm, MakeModal
''' disables every other window of the program, ParentEnabled = False the calling form, and
''' ParentHourglassCursor gives the calling form the wait cursor.
''' </summary>
Friend Class clsInProgress

    Private WithEvents IpWindow As Form
    Private WithEvents IpControl As InProgressControl
    Private CallingForm As Form = Nothing
    Private LocalMakeModal As Boolean = False
    Private LocalParentEnabled As Boolean = True
    Private LocalParentHourglassCursor As Boolean = False
    Private DisabledForms As New List(Of Form)
    Private EndingFlag As Boolean = False

    Public Sub New()
        IpControl = New InProgressControl
        WindowCreate()
    End Sub

    ''' <summary>
    ''' The window around IpControl. EndForm closes it and keeps the control, as callers set the
    ''' properties again and call BeginForm, which then makes a new window.
    ''' </summary>
    Private Sub WindowCreate()
        IpWindow = New Form
        EndingFlag = False
        With IpWindow
            .Text = IpControl.Text
            .FormBorderStyle = FormBorderStyle.FixedDialog
            .MaximizeBox = False
            .MinimizeBox = False
            .ShowIcon = False
            .ShowInTaskbar = False
            .StartPosition = FormStartPosition.Manual
            .Controls.Add(IpControl)
            .ClientSize = IpControl.Size
        End With
    End Sub

    Public Sub SetCallingForm(ByVal PassedForm As Form)
        CallingForm = PassedForm
    End Sub

    ''' <summary>
    ''' Also the caption of the Cancel prompt, unless CancelMsgboxCaption is set.
    ''' </summary>
    Public WriteOnly Property FormCaption() As String
        Set(ByVal Value As String)
            IpWindow.Text = Value
            IpControl.Text = Value
        End Set
    End Property

    Public WriteOnly Property IpMessage() As String
        Set(ByVal Value As String)
            IpControl.IpMessage = Value
        End Set
    End Property

    Public WriteOnly Property IpMsgFontSize() As Single
        Set(ByVal Value As Single)
            IpControl.IpMsgFontSize = Value
        End Set
    End Property

    Public WriteOnly Property LowerText() As String
        Set(ByVal Value As String)
            IpControl.LowerText = Value
        End Set
    End Property

    Public WriteOnly Property CounterValue() As Integer
        Set(ByVal Value As Integer)
            IpControl.CounterValue = Value
        End Set
    End Property

    Public WriteOnly Property CancelButtonVisible() As Boolean
        Set(ByVal Value As Boolean)
            IpControl.CancelButtonVisible = Value
        End Set
    End Property

    Public WriteOnly Property CancelMsgboxCaption() As String
        Set(ByVal Value As String)
            IpControl.CancelMsgboxCaption = Value
        End Set
    End Property

    Public WriteOnly Property CancelPrompt() As String
        Set(ByVal Value As String)
            IpControl.CancelPrompt = Value
        End Set
    End Property

    Public WriteOnly Property GaugeVisible() As Boolean
        Set(ByVal Value As Boolean)
            IpControl.GaugeVisible = Value
        End Set
    End Property

    ''' <summary>
    ''' Set before GaugeValue, which counts up to it.
    ''' </summary>
    Public WriteOnly Property GaugeMaxValue() As Integer
        Set(ByVal Value As Integer)
            IpControl.GaugeMaxValue = Value
        End Set
    End Property

    Public WriteOnly Property GaugeValue() As Integer
        Set(ByVal Value As Integer)
            IpControl.GaugeValue = Value
        End Set
    End Property

    Public WriteOnly Property GaugePercent() As Integer
        Set(ByVal Value As Integer)
            IpControl.GaugePercent = Value
        End Set
    End Property

    Public WriteOnly Property MakeModal() As Boolean
        Set(ByVal Value As Boolean)
            LocalMakeModal = Value
        End Set
    End Property

    Public WriteOnly Property ParentEnabled() As Boolean
        Set(ByVal Value As Boolean)
            LocalParentEnabled = Value
        End Set
    End Property

    Public WriteOnly Property ParentHourglassCursor() As Boolean
        Set(ByVal Value As Boolean)
            LocalParentHourglassCursor = Value
        End Set
    End Property

    Public WriteOnly Property ShowInTaskbar() As Boolean
        Set(ByVal Value As Boolean)
            IpWindow.ShowInTaskbar = Value
        End Set
    End Property

    Public WriteOnly Property Topmost() As Boolean
        Set(ByVal Value As Boolean)
            IpWindow.TopMost = Value
        End Set
    End Property

    ''' <summary>
    ''' True once the user has confirmed Cancel (and before BeginForm).
    ''' </summary>
    Public ReadOnly Property IsCancelled() As Boolean
        Get
            Return IpControl.IsCancelled
        End Get
    End Property

    Public Sub ShowFormIcon(ByVal ShowFlag As Boolean, ByVal Images As ImageList, ByVal IconIndex As Integer)
        IpWindow.ShowIcon = ShowFlag
        If ShowFlag Then FormSetIconFromImageList(IpWindow, Images, IconIndex, 0)
    End Sub

    Public Sub BeginForm()
        Try
            If IpWindow.IsDisposed Then WindowCreate()
            IpControl.BeginControl()
            If CallingForm Is Nothing Then
                IpWindow.StartPosition = FormStartPosition.CenterScreen
                IpWindow.Show()
            Else
                IpWindow.Location = New Point(CallingForm.Left + (CallingForm.Width - IpWindow.Width) \ 2, CallingForm.Top + (CallingForm.Height - IpWindow.Height) \ 2)
                IpWindow.Show(CallingForm)
                If LocalParentHourglassCursor Then CallingForm.UseWaitCursor = True
            End If
            For Each F As Form In Application.OpenForms
                If F IsNot IpWindow AndAlso F.Enabled AndAlso (LocalMakeModal OrElse (F Is CallingForm AndAlso Not LocalParentEnabled)) Then
                    F.Enabled = False
                    DisabledForms.Add(F)
                End If
            Next
            IpWindow.Refresh()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Lets waiting messages run, among them a click on Cancel.
    ''' </summary>
    Public Sub TryDoEvents()
        DoEventsIfNecessary()
    End Sub

    Public Sub HideForm()
        IpWindow.Hide()
    End Sub

    ''' <summary>
    ''' Gives back what BeginForm took and closes the window; a second call does nothing.
    ''' </summary>
    Public Sub EndForm()
        Try
            For Each F As Form In DisabledForms
                If Not F.IsDisposed Then F.Enabled = True
            Next
            DisabledForms.Clear()
            If LocalParentHourglassCursor AndAlso CallingForm IsNot Nothing AndAlso Not CallingForm.IsDisposed Then CallingForm.UseWaitCursor = False
            If Not IpWindow.IsDisposed Then
                EndingFlag = True
                IpWindow.Controls.Remove(IpControl)
                IpWindow.Close()
                IpWindow.Dispose()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub IpControl_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles IpControl.Resize
        If Not IpWindow.IsDisposed Then IpWindow.ClientSize = IpControl.Size
    End Sub

    ''' <summary>
    ''' Closing the shown window by hand counts as a click on Cancel, where there is one, and the
    ''' window stays until EndForm. Closes by EndForm, by the program's end or of a hidden window
    ''' go through.
    ''' </summary>
    Private Sub IpWindow_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles IpWindow.FormClosing
        If EndingFlag OrElse e.CloseReason <> CloseReason.UserClosing OrElse Not IpWindow.Visible Then Exit Sub
        e.Cancel = True
        If IpControl.CancelButtonVisible Then IpControl.FireQuestion()
    End Sub

End Class
End Namespace
