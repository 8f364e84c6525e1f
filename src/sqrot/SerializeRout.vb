' Converts an Image to a byte array and back with BinaryFormatter, passing any exception to
' ExceptionMessage. Reading goes through ImageSerializationBinder, which admits only the Bitmap
' and Metafile type names.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization

Namespace sqrot
Module SerializeRout

#Region "Functions"

  Public Function SerializeImage(ByVal Image1 As Image) As Byte()
    Try

      Using SerializedMemoryStream As New System.IO.MemoryStream
        Dim formatter As New BinaryFormatter()

        formatter.Serialize(SerializedMemoryStream, Image1)

        Return SerializedMemoryStream.ToArray()
      End Using

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
    ' Reached only after an exception, and the result is a one-element array, not an empty one.
    Return New Byte(0) {}
  End Function

  Public Function DeSerializeImage(ByVal ByteArray() As Byte) As Image
    Try

      Using SerializedMemoryStream As New System.IO.MemoryStream(ByteArray, False)
        Dim formatter As New BinaryFormatter()
        formatter.Binder = New ImageSerializationBinder()
        Return CType(formatter.Deserialize(SerializedMemoryStream), Image)
      End Using

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
    ' Any failure, including a type the binder refuses, yields Nothing.
    Return Nothing
  End Function

  ' Only image types may be created when reading stored data
  Private NotInheritable Class ImageSerializationBinder
    Inherits SerializationBinder

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
      ' Matching uses the full type name alone and does not check assemblyName. Any other name
      ' throws, and DeSerializeImage catches that.
      If typeName = GetType(Bitmap).FullName Then Return GetType(Bitmap)
      If typeName = GetType(System.Drawing.Imaging.Metafile).FullName Then Return GetType(System.Drawing.Imaging.Metafile)
      Throw New SerializationException("Unexpected type: " & typeName)
    End Function

  End Class

#End Region

End Module
End Namespace
