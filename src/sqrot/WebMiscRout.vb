' Helpers for working with web addresses and fetching web content. Every fetch first passes its
' URL through WebHostMap, which reads the WebStandIn registry value on each call, so changing that
' value redirects later requests without a restart. GetUrlContentsText checks the URL with
' HasProtocol before it makes a request. GotInternetConnection can loop on the user's Retry
' choice. Failures are reported through ExceptionMessage or the MyMsgBox helpers unless an option
' bit or flag turns that off, and the ErrorFlag outputs tell callers whether the returned data is
' real.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.IO
Imports System.IO.Path
Imports System.Net
Imports System.Net.NetworkInformation

Namespace sqrot
Public Module WebMiscRout

    ''' <summary>
    ''' The numeric value of a member ends up in the user message as the failure code, for example
    ''' "Failure code 2" for a failed page request.
    ''' </summary>
    Private Enum EnumFailure
        SUCCESS = 0
        NETWORK_NOT_AVAILABLE = 1
        GOOGLE_TIMEOUT = 2
    End Enum

    Public Const FILE_PROTOCOL As String = "file://"

    Public Function GetFilenameFromUrl(ByVal url As String) As String

        ' Empty, all-blank or dotless input gives an empty name without parsing. Anything else
        ' must be an absolute URL, because the Uri constructor is not guarded here.
        If String.IsNullOrEmpty(url.Trim) OrElse Not url.Contains(".") Then Return String.Empty

        Dim uri = New Uri(url)
        Return IO.Path.GetFileName(uri.AbsolutePath)

    End Function

    '---------------------------------------------------------------------------
    'check for connection to the internet, including google access
    'returns boolean
    'https://stackoverflow.com/questions/2031824/what-is-the-best-way-to-check-for-internet-connectivity-using-net
    '---------------------------------------------------------------------------
    Public Function GotInternetConnection(Optional ByVal FromWhere As String = "",
                                          Optional ByVal OutputErrorMessageIfApplicableFlag As Boolean = True) As Boolean

        ' The failure code is declared outside the loop so the message code after label L1 can
        ' read what the current pass set.
        Dim EnumFailureTmp As EnumFailure = EnumFailure.SUCCESS

        Try
            Dim GotConnection As Boolean = True
            ' The loop normally runs once. GotConnection is reused as the retry flag and is only
            ' set True again when the user picks Retry.
            Do While GotConnection
                GotConnection = False
                EnumFailureTmp = EnumFailure.SUCCESS

                ' With the WebStandIn setting the check is one page request to the stand-in.
                Dim Url As String = WebHostMap("https://www.google.com")
                ' WebHostMap returns its input unchanged when WebStandIn is empty, so any
                ' difference means requests are rewritten. The network and ping checks are then
                ' skipped, because they would test the real internet rather than the rewritten
                ' host.
                Dim StandInFlag As Boolean = (Url <> "https://www.google.com")
                If Not StandInFlag AndAlso Not My.Computer.Network.IsAvailable() Then
                    EnumFailureTmp = EnumFailure.NETWORK_NOT_AVAILABLE
                    GoTo L1
                End If

                Const TimeOutSec As Integer = 20

                'googles public DNS ping is 8.8.8.8 (very reliable)
                If Not StandInFlag AndAlso My.Computer.Network.Ping("8.8.8.8") Then Return True


                'may not work if "deny google" is enabled on the firewall

                Dim myRequest As WebRequest = WebRequest.Create(New Uri(Url))
                With myRequest
                    .Proxy.Credentials = CredentialCache.DefaultCredentials
                    ' The 20-second limit applies to GetResponse below; the same constant is
                    ' quoted in the timeout message.
                    .Timeout = TimeOutSec * 1000
                End With

                Try
                    Dim myResponse As WebResponse = myRequest.GetResponse
                    myResponse.Close()
                Catch ex As Exception
                    ' Any failure of the request is recorded as GOOGLE_TIMEOUT, not only a
                    ' timeout. A DNS error or an HTTP error status lands here too.
                    EnumFailureTmp = EnumFailure.GOOGLE_TIMEOUT
                End Try
                myRequest = Nothing

                ' As a fallback, the host is pinged by name before the failure is reported. This
                ' step is skipped when WebStandIn is set.
                If EnumFailureTmp <> EnumFailure.SUCCESS AndAlso Not StandInFlag Then
                    If My.Computer.Network.Ping("www.google.com") Then
                        EnumFailureTmp = EnumFailure.SUCCESS
                    End If
                End If

L1:
                If EnumFailureTmp = EnumFailure.SUCCESS Then
                    Return True
                End If

                ' With messages turned off, GotConnection stays False, so the loop ends and the
                ' function returns False.
                If OutputErrorMessageIfApplicableFlag Then
                    Dim StrTmp As String
                    Select Case EnumFailureTmp
                        Case EnumFailure.NETWORK_NOT_AVAILABLE
                            StrTmp = "Network.IsAvailable = False"

                        Case EnumFailure.GOOGLE_TIMEOUT
                            StrTmp = "www.google.com timeout (" & TimeOutSec & " seconds)"

                        Case Else
                            StrTmp = "Unknown error"
                    End Select

                    Dim msg As String = "Internet connection not available" & vbCrLf &
                    "Failure code " & EnumFailureTmp & "  (" & StrTmp & ")"
                    If FromWhere.Length > 0 Then msg = msg & vbCrLf & vbCrLf &
                                                       "Program location = " & FromWhere

                    Dim response As MsgBoxResult =
                        MyMsgBox2(msg,
                        MsgBoxStyle.AbortRetryIgnore Or
                        MsgBoxStyle.Critical Or
                        MsgBoxStyle.Question Or
                        MsgBoxStyle.DefaultButton2, "", MMB2.ME, 4609, 0, 0, "", "", "")

                    ' Retry repeats the whole check from the top. Abort ends the loop and returns
                    ' False.
                    GotConnection = (response = MsgBoxResult.Retry)

                    ' Ignore lets the caller go on as if it were connected.
                    If response = MsgBoxResult.Ignore Then Return True
                End If
            Loop

        Catch ex As Exception
            ' This catch handles exceptions raised outside the inner Try, such as one thrown by
            ' Ping; the function then returns False.
            If OutputErrorMessageIfApplicableFlag Then _
                ExceptionMessage(ex, "")
        End Try

        Return False

    End Function

    ''' <summary>
    ''' OptionMask bit 1 hides 401 errors, bit 2 hides 404 errors, and bit 8 returns the error text
    ''' as the result instead of showing it. The response is read as text, and ErrorFlag is cleared
    ''' only after the whole body has been read.
    ''' </summary>
    Public Function GetUrlContentsText(ByVal Url As String,
                                       ByRef ErrorFlag As Boolean,
                                       ByVal OptionMask As Short,
                                       Optional ByVal TimeOutSeconds As Integer = 100,
                                       Optional ByVal Username As String = "",
                                       Optional ByVal Password As String = "") _
                                       As String


        ErrorFlag = True                'default is error
        Dim RtnStr As String = String.Empty

        Try
            ' The protocol check always uses 1 Or 8, whatever the caller's OptionMask. It accepts
            ' "about:" URLs and shows a message when no protocol matches, then returns an empty
            ' string with ErrorFlag still True.
            If Not HasProtocol(Url, 1 Or 8) Then GoTo BailOut
            ' Url is reassigned so that the credential entry and any error message use the mapped
            ' address.
            Url = WebHostMap(Url)

            Dim myRequest As WebRequest = WebRequest.Create(Url)
            If Username.Length > 0 Then
                Dim myCrd As New CredentialCache()
                ' The Basic credential is registered for the mapped URL, so it is only offered to
                ' that address.
                myCrd.Add(New Uri(Url), "Basic", New NetworkCredential(Username, Password))

                myRequest.Credentials = myCrd
            End If

            If TypeOf myRequest Is HttpWebRequest Then
            With CType(myRequest, HttpWebRequest)
                If Username.Length <= 0 Then
                    .CachePolicy = New Cache.RequestCachePolicy(
                        Cache.RequestCacheLevel.NoCacheNoStore)
                    .Proxy.Credentials = CredentialCache.DefaultCredentials
                End If
                .ReadWriteTimeout = TimeOutSeconds * 1000
            End With
            End If

            'force the program to use Tls 1.2 security protocol
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Dim Response As WebResponse = myRequest.GetResponse()
            Dim Reader As StreamReader = New StreamReader(Response.GetResponseStream)

            Using Reader

                RtnStr = Reader.ReadToEnd

            End Using

            ErrorFlag = False

        Catch ex As System.Exception

            Dim WriteErrorMsg As Boolean = True

            'this appears to be the response for a request to
            'append "ProjectOverview_send.php?" to the URL
            If CBool(OptionMask And 1) AndAlso ex.Message.Contains("(401)") Then

                WriteErrorMsg = False

            End If

            If CBool(OptionMask And 2) AndAlso ex.Message.Contains("(404)") Then

                'if bit 2 is set, don't write a file not found (404) error message
                WriteErrorMsg = False


            End If

            If WriteErrorMsg Then

                ' With bit 8 the error text becomes the return value while ErrorFlag stays True,
                ' so callers must test ErrorFlag rather than whether the string is empty.
                If CBool(OptionMask And 8) Then
                    RtnStr = "URL = " & Url & vbCrLf & ex.Message
                    GoTo BailOut
                Else
                    ExceptionMessage(ex, "GetUrlContentsText" & vbCrLf &
                                     "URL = " & Url)
                End If
            End If

        End Try

BailOut:
        Return RtnStr

    End Function

    ''' <summary>
    ''' This fetch does no protocol check. On failure it shows the error and returns a one-byte
    ''' array {0} rather than Nothing, so ErrorFlag is the only sign of failure.
    ''' </summary>
    Public Function GetUrlContentsByteArray(ByVal Url As String,
                                            ByRef ErrorFlag As Boolean) _
                                            As Byte()

        ErrorFlag = True

        Try

            'force the program to use Tls 1.2 security protocol
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Dim myWebClient As New WebClient()
            myWebClient.Proxy.Credentials = CredentialCache.DefaultCredentials

            GetUrlContentsByteArray = myWebClient.DownloadData(WebHostMap(Url))
            myWebClient = Nothing

            ErrorFlag = False

        Catch ex As System.Exception

            Dim msg As String = "URL = " & Url
            ExceptionMessage(ex, msg)
            GetUrlContentsByteArray = New Byte() {0}

        End Try

    End Function

    ''' <summary>
    ''' With the registry value WebStandIn set (for example http://127.0.0.1:8765, the stand-in
    ''' server of stubs/WebServer), gives Url with its scheme, host and port replaced by that value,
    ''' so every web address the program calls reaches this machine. Empty: Url unchanged.
    ''' </summary>
    Public Function WebHostMap(ByVal Url As String) As String
        Try
            Dim StandIn As String = RegistryReadString("WebStandIn", "")
            ' When there is no "://", IndexOf gives -1, so HostStart is 2; the test HostStart < 3
            ' then returns Url unchanged, as it does for non-HTTP schemes.
            Dim HostStart As Integer = Url.IndexOf("://") + 3
            If StandIn.Length = 0 OrElse HostStart < 3 OrElse Not Url.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then Return Url
            Dim PathStart As Integer = Url.IndexOf("/"c, HostStart)
            Return StandIn.TrimEnd("/"c) & If(PathStart < 0, "/", Url.Substring(PathStart))
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return Url
    End Function

    ''' <summary>
    ''' Returns an empty string for null or empty input. For an address the Uri constructor rejects,
    ''' it shows the exception and also returns an empty string.
    ''' </summary>
    Public Function GetHostName(ByVal Url As String) As String
        Dim HostName As String = String.Empty
        Try

            If Not String.IsNullOrEmpty(Url) Then
                Dim MyUri = New Uri(Url)

                HostName = MyUri.Host
                MyUri = Nothing
            End If

        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try

        Return HostName


    End Function

    Public Function HasProtocol(ByVal Url As String,
                                ByVal OptionMask As Short) As Boolean

        Try

            Dim ProtocolList() As String =
                {FILE_PROTOCOL,
                "http://",
                "https://",
                "ftp://"}

            For I = 0 To ProtocolList.Length - 1
                If Url.StartsWith(ProtocolList(I),
                                  StringComparison.CurrentCultureIgnoreCase) Then _
                    Return True
            Next

            If CBool(OptionMask And 1) Then
                If Url.StartsWith("about:",
                                  StringComparison.CurrentCultureIgnoreCase) Then Return True
            End If

            ' Bit 8 only adds a message; the result is still False.
            If CBool(OptionMask And 8) Then
                Dim msg As String = "Protocol not found (i.e., http://, https://, ftp://)" &
                    vbCrLf & vbCrLf &
                    "URL = " & Url
                MyMsgBoxExclamation(msg)
            End If

        Catch ex As System.Exception
            ExceptionMessage(ex, "")

        End Try

        Return False

    End Function

End Module
End Namespace
