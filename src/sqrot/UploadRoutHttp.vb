Namespace sqrot
Module UploadRoutHttp

    ''' <summary>
    ''' Sends the file at Pathname to the upload script at Url as a multipart/form-data POST (form
    ''' field "file"), showing Caption in a progress window and keeping messages pumped until the
    ''' server answers. SuccessFlag is True when the server took the file. ExtraFields, when given,
    ''' is "name=value&amp;..." added to the query. OptionMask as clsWebDownloadWithProgressBar:
    ''' 4 = window on top, 8 = window without parent; 1 (no success message) is set by every caller,
    ''' so none is shown.
    ''' </summary>
    Public Sub HttpUploadAndWait(ByVal CallingForm As Form, ByVal Caption As String, ByVal Url As String, ByVal Pathname As String,
                                 ByVal ExtraFields As String, ByRef SuccessFlag As Boolean, ByVal OptionMask As Integer)
        Dim InProgress As clsInProgress = Nothing
        SuccessFlag = False
        Try
            If ExtraFields.Length > 0 Then Url &= If(Url.Contains("?"), "&", "?") & ExtraFields
            Url = WebHostMap(Url)
            InProgress = New clsInProgress
            With InProgress
                If Not CBool(OptionMask And 8) Then .SetCallingForm(CallingForm)
                .FormCaption = Caption
                .IpMessage = "Uploading " & FilenameFromPathname(Pathname)
                .CancelButtonVisible = False
                .Topmost = CBool(OptionMask And 4)
                .BeginForm()
            End With

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            Dim Upload As Task(Of Byte()) = Task.Run(Function() New System.Net.WebClient().UploadFile(Url, Pathname))
            Do Until Upload.IsCompleted
                Application.DoEvents()
                System.Threading.Thread.Sleep(100)
            Loop
            InProgress.EndForm()
            InProgress = Nothing

            If Upload.IsFaulted Then
                MyMsgBox2NoReturn("Upload failed" & vbCrLf & vbCrLf & Upload.Exception.InnerException.Message & vbCrLf & vbCrLf & "URL = " & Url & vbCrLf & "File = " & Pathname,
                                  MsgBoxStyle.Exclamation, Caption, MMB2.NONE, 0, 0, 0, "", "", "")
            Else
                SuccessFlag = True
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "URL = " & Url & vbCrLf & "File = " & Pathname)
        End Try
        If InProgress IsNot Nothing Then InProgress.EndForm()
    End Sub

End Module
End Namespace
