' Runs SQL statements by posting them, hex-encoded, to a remote web script along with a password
' that the module keeps for the life of the program. The password is set directly or through a
' prompt, and every later call to ExecuteSqlStr sends it as the PIN field. ExecuteSqlStr sends the
' request, retrying on failure, then reads the reply text. Fixed reply strings are mapped to
' errors that are shown in a message box or handed back in ResultStr, depending on the option
' bits.
Imports System
Imports System.Collections.Specialized
Imports System.Text
Imports System.Windows.Forms


Namespace sqrot.WebExecSql
Public Module WebExecSql
  ''' <summary>
  ''' Shared by every request; an empty string means no password has been set yet.
  ''' </summary>
  Private PasswordStr As String = String.Empty

  Public Function PasswordIsSet() As Boolean
    PasswordIsSet = PasswordStr.Length > 0
  End Function


  Public Sub SetPassword(ByVal NewPassword As String)
    PasswordStr = NewPassword
  End Sub


  ''' <summary>
  ''' Returns True only when the prompt yields a non-empty password; an empty reply counts as a
  ''' cancel.
  ''' </summary>
  Public Function PromptForPassword(ByVal OwnerForm As Form) As Boolean
    Dim SaveValue As String = PasswordStr
    PasswordStr = PasswordPromptOwner(OwnerForm, PasswordStr, 1)
    If PasswordStr.Length > 0 Then
      'OK
      PromptForPassword = True
    Else
      'Cancel
      PasswordStr = SaveValue
      PromptForPassword = False
    End If

  End Function



  ''' <summary>
  ''' Bit 1 only suppresses the message for unrecognised replies. Bit 2 puts error text into
  ''' ResultStr instead of a message box. ErrorFlag and ResultStr are the outputs.
  ''' </summary>
  Public Sub ExecuteSqlStr(ByVal OwnerForm As Form, ByVal MessageCaption As String, ByVal SqlStr As String, ByRef ErrorFlag As Boolean, _
                           ByRef ResultStr As String, ByVal OptionMask As Int16)
    'OptionMask    0X  OR  0         TEXT
    '              1X  OR  1         NO_MSGBOX
    '              X0  OR  0         VALUE
    '              X2  OR  2         CATCH_ERROR

    Dim ErrStr As String = String.Empty
    ErrorFlag = False
    Dim WebGetFlag As Int16 = 0

    If CBool(OptionMask And 2) Then
      'X2  OR  2         CATCH_ERROR
      WebGetFlag = 8
    End If

    Try

      Dim TryAgainFlag As Boolean = True
      Dim Msg As String
      Dim ReplyButton As MsgBoxResult

      ' The whole request is sent again only when the user accepts a retry after an "unable to
      ' connect(" reply.
      Do While TryAgainFlag
        TryAgainFlag = False

        Dim SqlHex As String = HexRout.StringToHexString(SqlStr, 0).ToLower
        ' The threshold is measured on the hex text, not on the original SQL. Longer requests take
        ' a silent retry path with no user prompt.
        If SqlHex.Length > 1950 Then
          System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
          Dim I As Integer = 0
          Do While I < 3
            Try
              Using MeWebClient As New System.Net.WebClient
                MeWebClient.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                Dim MeData As New System.Collections.Specialized.NameValueCollection
                MeData.Add("sql", SqlHex)
                MeData.Add("PIN", PasswordStr)
                Dim ResponseAsBytes As Byte() = MeWebClient.UploadValues(WebHostMap("https://www.sqlhost.example/admin2/web_exec_sql.php"), "POST", MeData)
                ResultStr = New UTF8Encoding().GetString(ResponseAsBytes)
              End Using
              I = 3
            Catch ex As Exception
              I += 1
              DoEvents()
              ' If all three attempts fail, ResultStr stays "UNKNOWN" and ErrStr holds the last
              ' exception, which the Select below reports.
              ResultStr = "UNKNOWN"
              ErrStr = "Error " & Err.Number & " - " & ex.Message & ex.StackTrace.ToString.Replace(" at ", vbNewLine & "at ").Replace(" in ", vbNewLine & "in ")
            End Try
          Loop

        Else

          ' Shorter requests instead ask the user after each failure whether to try again, and
          ' keep looping while the user answers Yes.
          Dim RetryGetFlag As Boolean = True
          Do While RetryGetFlag
            RetryGetFlag = False
            ' Cleared on each pass so that a successful retry does not leave an earlier failure
            ' flagged.
            ErrorFlag = False
            Try
              System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
              Using MeWebClient As New System.Net.WebClient
                MeWebClient.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                Dim MeData As New System.Collections.Specialized.NameValueCollection
                MeData.Add("sql", SqlHex)
                MeData.Add("PIN", PasswordStr)
                Dim ResponseAsBytes As Byte() = MeWebClient.UploadValues(WebHostMap("https://www.sqlhost.example/admin2/web_exec_sql.php"), "POST", MeData)
                ResultStr = New UTF8Encoding().GetString(ResponseAsBytes)
              End Using
            Catch ex As Exception
              ErrorFlag = True
              ResultStr = "UNKNOWN"
              ErrStr = "Error " & Err.Number & " - " & ex.Message & ex.StackTrace.ToString.Replace(" at ", vbNewLine & "at ").Replace(" in ", vbNewLine & "in ")
            End Try
            If ErrorFlag Then
              ReplyButton = MyMsgBox2("try again?", MsgBoxStyle.YesNo, "", MMB2.NONE, 0, 0, 0, "", "", "")
              If ReplyButton = MsgBoxResult.Yes Then
                RetryGetFlag = True
              End If

            End If
          Loop
        End If

        ' The web script replies with fixed status strings. Any other text is treated as query
        ' output or a server message.
        Select Case ResultStr
          Case "FAIL - PIN"
            ErrorFlag = True
            Msg = "Incorrect password"
            If CBool(OptionMask And 2) Then
              'X2  OR  2         CATCH_ERROR
              ResultStr = Msg
            Else
              MyMsgBox2OwnerNoReturn(OwnerForm, Msg, MsgBoxStyle.Exclamation, MessageCaption, MMB2.NONE, 8192, 0, 0, "", "", "")
            End If

          Case "FAIL - SQL"
            ErrorFlag = True
            Msg = "Bad SQL: " & vbNewLine & vbNewLine & SqlStr
            If CBool(OptionMask And 2) Then
              'X2  OR  2         CATCH_ERROR
              ResultStr = Msg
            Else
              MyMsgBox2OwnerNoReturn(OwnerForm, Msg, MsgBoxStyle.Exclamation, MessageCaption, MMB2.NONE, 8192, 0, 0, "", "", "")
            End If

          Case "UNKNOWN"
            ErrorFlag = True
            Msg = "Unexpected error: " & vbNewLine & vbNewLine & ErrStr
            If CBool(OptionMask And 2) Then
              'X2  OR  2         CATCH_ERROR
              ResultStr = Msg
            Else
              MyMsgBox2OwnerNoReturn(OwnerForm, Msg, MsgBoxStyle.Exclamation, MessageCaption, MMB2.NONE, 8192, 0, 0, "", "", "")
            End If

          ' For an empty or SUCCESS reply, ErrorFlag stays False and the raw reply is left in
          ' ResultStr.
          Case "", "SUCCESS"
            'normal return


          Case Else
            ' With bit 1 set, an unrecognised reply is returned as data: ErrorFlag stays False and
            ' ResultStr keeps the text.
            If CBool(OptionMask And 1) Then
              'option 1 = don't MsgBox
            ElseIf InStr(1, ResultStr, "unable to connect(", CompareMethod.Text) > 0 Then
              ' The text match is case-insensitive. OK sets TryAgainFlag so the outer loop resends
              ' the same SQL, and Cancel ends the call with ErrorFlag set.
              Msg = "Temporarily unable to connect to database." & vbNewLine & vbNewLine & "Try again?"
              ReplyButton = MyMsgBox2Owner(OwnerForm, Msg, MsgBoxStyle.OkCancel, MessageCaption, MMB2.NONE, 64, 0, 0, "", "", "")
              If ReplyButton = MsgBoxResult.Ok Then
                TryAgainFlag = True
              Else
                ErrorFlag = True
              End If
            Else
              ErrorFlag = True
              ' The reply is wrapped at 80 columns and followed by the SQL so the failing
              ' statement can be seen.
              Msg = BreakUpOutputLine(ResultStr, 0, 0, 80, 0) & vbNewLine & vbNewLine & SqlStr
              If CBool(OptionMask And 2) Then
                'X2  OR  2         CATCH_ERROR
                ResultStr = Msg
              Else
                MyMsgBox2OwnerNoReturn(OwnerForm, Msg, MsgBoxStyle.Exclamation, MessageCaption, MMB2.NONE, 0, 0, 0, "", "", "")
              End If
            End If

        End Select
      Loop

    Catch ex As Exception
      ' Web failures are caught inside the loops, so this handler covers exceptions raised
      ' elsewhere, such as in the hex conversion or the message helpers.
      If CBool(OptionMask And 2) Then
        'X2  OR  2         CATCH_ERROR
        ResultStr = "Error " & Err.Number & " - " & ex.Message & ex.StackTrace.ToString.Replace(" at ", vbNewLine & "at ").Replace(" in ", vbNewLine & "in ")
      Else
        ExceptionMessage(ex, "")
      End If
    End Try

  End Sub

End Module
End Namespace
