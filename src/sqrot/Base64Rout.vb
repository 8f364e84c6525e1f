Imports System
Imports System.Text

Namespace sqrot
''' <summary>
''' Encodes a string as Base64 over its UTF-8 bytes, passing any exception to ExceptionMessage and
''' returning an empty string instead.
''' </summary>
Module Base64Rout
   '****************************************************************************************************
   'StringToBase64String
   '****************************************************************************************************
   Public Function StringToBase64String(ByVal PassedStr As String) As String
      Try
         ' For example, "Hi" gives the bytes 72 and 105, which encode to "SGk=".
         Return Convert.ToBase64String(UTF8Encoding.UTF8.GetBytes(PassedStr))
      Catch ex As Exception
         ExceptionMessage(ex, "")
      End Try
      ' Reached only after a caught exception, such as GetBytes throwing on a Nothing input.
      Return String.Empty
   End Function

End Module
End Namespace
