Option Explicit On
Imports System.Text

Namespace sqrot

Friend Module EncodeDecode
    ''' <summary>
    ''' Turns text into UTF-8 bytes, passes the array with Password to EncodeByteArray, then returns
    ''' the array as Base64 text. Null or empty input gives an empty string.
    ''' </summary>
    Public Function EncodeString(ByVal PassedStr As String, ByVal Password As String) As String

        Try
            If String.IsNullOrEmpty(PassedStr) Then Return String.Empty

            Dim A As Byte() = Encoding.UTF8.GetBytes(PassedStr)
            ByteArrayEncryptRout.EncodeByteArray(A, Password)
            ' Returns A after the call, so the encoded bytes are taken from the same array that
            ' was passed in.
            Return Convert.ToBase64String(A)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ' Reached only after an exception, so a failure returns the same empty string as empty
        ' input.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Undoes EncodeString in reverse order: Base64 to bytes, DecodeByteArray, then UTF-8 to text.
    ''' </summary>
    Public Function DecodeString(ByVal PassedStr As String, ByVal Password As String, Optional ByVal ErrorLocation As String = "") As String
        Dim B As Byte()

        Try
            If Not String.IsNullOrEmpty(PassedStr) Then
                B = Convert.FromBase64String(PassedStr)
                ByteArrayEncryptRout.DecodeByteArray(B, Password)

                Return Encoding.UTF8.GetString(B)
            End If
        Catch ex As Exception
            ' Puts a blank line between the caller's location text and the length and input
            ' details.
            If ErrorLocation.Length > 0 Then ErrorLocation = ErrorLocation & vbCrLf & vbCrLf
            ErrorLocation = ErrorLocation & "Length = " & PassedStr.Length & vbCrLf & "String = " & PassedStr
            ExceptionMessage(ex, ErrorLocation)
        End Try
        Return String.Empty
    End Function
End Module

End Namespace
