Option Compare Binary
Option Explicit On
Option Strict On
Imports System.Drawing
Imports System.IO
Imports System.Net
Namespace sqrot
Module WebGetImageFromUrlX

    Public Function WebGetImageFromUrl(ByVal Url As String,
                                       Optional ByVal OptionMask As Int16 = 0) _
                                       As Drawing.Image

        'an option mask of 0 returns an exception error if one occurs
        'an option mask of 1 suppress displaying the exception errors

        'returns a dummy image when there is an error

        Dim RtnImage As Drawing.Image = New Bitmap(1, 1)

        Try

            ' With no protocol, bit 8 shows a message and the 1x1 placeholder bitmap is returned.
            If Not HasProtocol(Url, 8) Then GoTo BailOut

            Dim myRequest = CType(WebRequest.Create(WebHostMap(Url)), HttpWebRequest)

            'dont cache the request
            'use the current windows Logon user credentials when connecting to
            'the proxy server
            With myRequest
                .CachePolicy = New Cache.RequestCachePolicy(
                     Cache.RequestCacheLevel.NoCacheNoStore)

                .Proxy.Credentials = CredentialCache.DefaultCredentials

                ' ReadWriteTimeout limits stream reads and writes only; the connection limit is
                ' the separate Timeout property.
                .ReadWriteTimeout = 30000           '30 seconds
            End With

            'force the program to use Tls 1.2 security protocol
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Using myResponse = myRequest.GetResponse

                If myRequest.HaveResponse Then

                    ' Image.FromStream takes in the whole of a stream that cannot seek, as this one,
                    ' so the image outlives the response, which is closed to free its connection.
                    RtnImage =
                        System.Drawing.Image.FromStream(myResponse.GetResponseStream())
                End If
            End Using

        Catch ex1 As WebException
            ' Bit 1 suppresses the message; Exit Try goes on to return the placeholder image.
            If CBool(OptionMask And 1) Then Exit Try

            Dim Msg As String = "A web exception has occured" & vbCrLf & vbCrLf &
                        Url & vbCrLf &
                        "System returned: " & ex1.Message
            MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, "", MMB2.NONE, 0, 0, 0, "", "", "")

        Catch ex2 As ProtocolViolationException
            If CBool(OptionMask And 1) Then Exit Try

            Dim Msg As String = "A protocol violation has occured" & vbCrLf & vbCrLf &
                      Url & vbCrLf &
                      "System returned: " & ex2.Message
            MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, "", MMB2.NONE, 0, 0, 0, "", "", "")

        Catch ex3 As System.Net.Sockets.SocketException
            If CBool(OptionMask And 1) Then Exit Try

            Dim Msg As String = "Socket error" & vbCrLf & vbCrLf &
                        Url & vbCrLf &
                        "System returned: " & ex3.Message
            MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, "", MMB2.NONE, 0, 0, 0, "", "", "")

        Catch ex4 As System.IO.EndOfStreamException
            If CBool(OptionMask And 1) Then Exit Try

            Dim Msg As String = "An IO stream exception has occured." & vbCrLf &
                      "System returned: " & ex4.Message
            MsgBox(Msg, MsgBoxStyle.Exclamation)

        Finally

        End Try


BailOut:
        WebGetImageFromUrl = RtnImage

    End Function

End Module
End Namespace
