' Downloads a URL to a local file while showing a progress window, and blocks the caller until the
' transfer ends. DoIt checks the inputs, creates a fresh instance, starts an asynchronous
' WebClient download and then waits in WaitForCompletion. The progress event updates the window
' and cancels the client once the window reports a cancel. The completion event closes the window,
' reports the result, disposes the client and clears LocalIsActiveFlag, which is what releases the
' waiting loop.
Imports System
Imports System.ComponentModel
Imports System.Net
Imports System.Windows.Forms
Namespace sqrot
Friend Class clsWebDownloadWithProgressBar
  ''' <summary>
  ''' SuccessFlag is True only when the file arrived and nothing was cancelled.
  ''' </summary>
  Public Shared Sub DoIt(ByVal SourceUrl As String, ByVal DestinationFilePathname As String, ByRef SuccessFlag As Boolean, ByVal OptionMask As Int16)
    'OptionMask      1   Option 2  = ignore cross-thread errors, 
    '                2   Option 4  = work on top
    '                3   Option 8  = don't set parent

    Try
      ' A Nothing URL makes Trim throw; the Catch below reports the exception and leaves
      ' SuccessFlag False.
      If String.IsNullOrEmpty(SourceUrl.Trim) Then
        SuccessFlag = False
        MyMsgBoxExclamation("No file specified")
        GoTo EarlyExit
      End If

      ' Set to False before the checks so that every early exit reports failure.
      SuccessFlag = False
      If Not ValidOutputPathname("Desination", DestinationFilePathname) Then
        GoTo EarlyExit
      End If

      If Not FileCanBeCreated(DestinationFilePathname) Then
        GoTo EarlyExit
      End If

      ' Each call gets its own instance, so the already-active guard in StartDownload applies per
      ' download.
      Dim MeObject As New clsWebDownloadWithProgressBar
      MeObject.StartDownload(SourceUrl, DestinationFilePathname, OptionMask)
      SuccessFlag = MeObject.WaitForCompletion
      MeObject = Nothing

    Catch ex As Exception
      ExceptionMessage(ex, "")
      SuccessFlag = False
    End Try

EarlyExit:

  End Sub

  ''' <summary>
  ''' Read by WaitForCompletion's loop. Set by StartDownload and cleared by the completion handler
  ''' or by a failed start.
  ''' </summary>
  Private LocalIsActiveFlag As Boolean = False
  Public ReadOnly Property IsActive() As Boolean
    Get
      IsActive = LocalIsActiveFlag
    End Get
  End Property

  Private LocalSuccessFlag As Boolean = False

  ''' <summary>
  ''' Chooses hiding the progress window over ending it when the window is closed.
  ''' </summary>
  Private IgnoreCrossThreadErrorsFlag As Boolean = False

  Private LocalWasCancelledFlag As Boolean = False

  Private LocalOptionMask As Int16 = 0


  Private LocalCaption As String = "File Download"
  Public Property Caption() As String
    Get
      Caption = LocalCaption
    End Get
    Set(ByVal Value As String)
      LocalCaption = Value
    End Set
  End Property


  Private MeSource As String = String.Empty
  Private MeDestination As String = String.Empty
  Private myWebClient As WebClient
  Private MeInProgress As clsInProgress

  ''' <summary>
  ''' The bits actually tested are 2 (hide rather than end the window), 4 (topmost) and 8 (no parent
  ''' form). Bit 1 is read at completion to skip the success message.
  ''' </summary>
  Public Sub StartDownload(ByVal SourceUrl As String, ByVal DestinationFilePathname As String, ByVal OptionMask As Int16)
    'OptionMask      1   Option 2  = ignore cross-thread errors, 
    '                2   Option 4  = work on top
    '                3   Option 8  = don't set parent

    If LocalIsActiveFlag Then
      MyMsgBoxExclamation("File Download is already active")
      GoTo EarlyExit
    End If

    ' If the URL is rejected, the active flag stays False, so WaitForCompletion returns at once
    ' with False.
    If Not HasProtocol(SourceUrl, 9) Then
      GoTo EarlyExit
    End If

    ' Set before the Try so the Catch can clear it again and stop a caller waiting forever.
    LocalIsActiveFlag = True


    Try
      IgnoreCrossThreadErrorsFlag = CBool(OptionMask And 2)   '   Option 2  = ignore cross-thread errors, 
      LocalOptionMask = OptionMask
      MeSource = SourceUrl
      MeDestination = DestinationFilePathname

      System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

      myWebClient = New WebClient
      myWebClient.Proxy.Credentials = CredentialCache.DefaultCredentials

      AddHandler myWebClient.DownloadProgressChanged, _
                        New DownloadProgressChangedEventHandler(AddressOf OnDownloadProgressChanged)
      AddHandler myWebClient.DownloadFileCompleted, _
                        New AsyncCompletedEventHandler(AddressOf OnFileDownloadCompleted)


      MeInProgress = New clsInProgress
      With MeInProgress
        If Not CBool(OptionMask And 8) Then
          'Option 8  = don't set parent
          .SetCallingForm(Form.ActiveForm)
        End If
        .FormCaption = LocalCaption
        .IpMessage = "Downloading " & SourceUrl
        .CancelButtonVisible = False
        .ParentHourglassCursor = False
        .MakeModal = False
        .GaugeMaxValue = 100
        .GaugePercent = 0
        .GaugeVisible = True
        .CancelMsgboxCaption = LocalCaption
        .CancelButtonVisible = True
        .ShowInTaskbar = True
        .Topmost = CBool(OptionMask And 4) 'Option 4  = work on top
        .BeginForm()
      End With


      ' Returns immediately. Progress and completion arrive later through the event handlers.
      myWebClient.DownloadFileAsync(New Uri(WebHostMap(MeSource)), MeDestination)

    Catch ex As Exception
      Dim Msg As String = "Source = " & MeSource & vbNewLine & "Destination = " & MeDestination
      ExceptionMessage(ex, Msg)
      LocalIsActiveFlag = False
      CloseInProgressWindow()
    End Try

EarlyExit:

  End Sub

  Private Sub OnDownloadProgressChanged(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
    Dim TotalSize As Long = e.TotalBytesToReceive
    Dim BytesReceived As Long = e.BytesReceived
    Dim Percent As Integer

    Try
      If TotalSize <= 0 Then
        Percent = 0
      Else
        ' For example, 2,500 of 10,000 bytes gives 25. An unknown total (zero or negative) shows
        ' 0.
        Percent = CInt((BytesReceived * 100) / TotalSize)
      End If

      If MeInProgress Is Nothing Then
        'error caused by shutting down with ESC

      ElseIf MeInProgress.IsCancelled Then
        LocalWasCancelledFlag = True
      Else
        With MeInProgress
          .GaugeValue = Percent
          ' Clamped so that CInt cannot overflow on files larger than Integer.MaxValue bytes.
          .CounterValue = CInt(Math.Min(BytesReceived, CLng(Integer.MaxValue)))
        End With
      End If

      ' A closed or cancelled window stops the transfer, and the completion event then arrives
      ' with Cancelled set.
      If myWebClient IsNot Nothing Then
        If MeInProgress Is Nothing Then
          myWebClient.CancelAsync()
        ElseIf MeInProgress.IsCancelled Then
          myWebClient.CancelAsync()
        End If
      End If
    Catch ex As Exception
      Dim Info As String
      Info = "BytesReceived = " & BytesReceived & vbNewLine & "TotalSize = " & TotalSize
      ExceptionMessage(ex, Info)
    End Try
  End Sub

  ''' <summary>
  ''' Closes the window first so its cancel state is captured before the outcome is classified.
  ''' </summary>
  Private Sub OnFileDownloadCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
    Try
      CloseInProgressWindow()

      Dim Caption As String
      Dim Result As String
      Dim Msg As String

      LocalSuccessFlag = False

      If e.Cancelled Then
        Result = "Cancelled"
        Msg = "Download cancelled by user request"
        LocalWasCancelledFlag = True
      ElseIf e.Error IsNot Nothing Then
        Result = "Error"
        ' A 404 is reported with just the server's message instead of the full exception text.
        If e.Error.ToString.Contains("The remote server returned an error: (404) Not Found.") Then
          Msg = "The remote server returned an error: (404) Not Found."
        Else
          Msg = "Error occurred" & vbNewLine & vbNewLine & e.Error.ToString
        End If
      Else
        LocalSuccessFlag = True
        ' Skipping the message still goes through EarlyExit, so the client is disposed and the
        ' wait is released.
        If CBool(LocalOptionMask And 1) Then
          'option 1 = don't display success
          GoTo EarlyExit
        End If
        Result = "Success"
        Msg = "Success" & "  --  " & Plural(CInt(FileLen(MeDestination)), "byte", 513) & "downloaded"
      End If

      Caption = "Download Complete - " & Result
      Msg = Msg & vbNewLine & vbNewLine & "Source = " & MeSource & vbNewLine & "Destination = " & MeDestination
      If Result = "Success" Then
        OutputFileCreated(Msg, Caption, MeDestination, 8)
      Else
        MsgBox(Msg, , Caption)
      End If

      myWebClient.Dispose()
      myWebClient = Nothing

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try

EarlyExit:
    ' Every path, including the Catch, falls through to here, so the active flag is always cleared
    ' and WaitForCompletion can return.
    If myWebClient IsNot Nothing Then
      myWebClient.Dispose()
      myWebClient = Nothing
    End If
    LocalIsActiveFlag = False
    ApplicationSetFocus("")

  End Sub


  ''' <summary>
  ''' WebClient raises its events on the thread that started the download, so this loop pumps
  ''' messages with DoEvents. A plain blocking wait would stop the handlers from running.
  ''' </summary>
  Public Function WaitForCompletion() As Boolean
    Try
      'Give the downloaded progress thread a chance to run
      Do While LocalIsActiveFlag
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(100)
      Loop
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try

    ' A download that finished after the user pressed Cancel still returns False.
    WaitForCompletion = LocalSuccessFlag And Not LocalWasCancelledFlag

  End Function

  ''' <summary>
  ''' Records a cancel before dropping the window reference. Clearing MeInProgress makes any later
  ''' progress event cancel the client.
  ''' </summary>
  Private Sub CloseInProgressWindow()
    Try
      If MeInProgress.IsCancelled Then
        LocalWasCancelledFlag = True
      End If

      If IgnoreCrossThreadErrorsFlag Then
        MeInProgress.HideForm()
      Else
        MeInProgress.EndForm()
      End If

      MeInProgress = Nothing

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

End Class

End Namespace
