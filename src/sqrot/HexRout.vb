Namespace sqrot
Module HexRout
    ''' <summary>
    ''' Upper-case hex with at least two digits: 10 gives "0A", 255 gives "FF".
    ''' </summary>
    Public Function Hex2(ByVal Value As Integer) As String
        Return Hex(Value).PadLeft(2, "0"c)
    End Function

    ''' <summary>
    ''' Two upper-case hex digits for each UTF-8 byte of Text: "A;" gives "413B". No OptionMask bit
    ''' is acted on.
    ''' </summary>
    Public Function StringToHexString(ByVal Text As String, ByVal OptionMask As Integer) As String
        Dim Result As New System.Text.StringBuilder
        Try
            If String.IsNullOrEmpty(Text) Then Return String.Empty
            For Each B As Byte In System.Text.Encoding.UTF8.GetBytes(Text)
                Result.Append(B.ToString("X2"))
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return Result.ToString()
    End Function
End Module

''' <summary>
''' Inverse of DoubleWordX.DoubleWord: DoubleWord(HighWord, LowWord) gives back Value.
''' </summary>
Module SNGLWORDX
    Public Sub SingleWord(ByVal Value As Integer, ByRef HighWord As Short, ByRef LowWord As Short)
        HighWord = CShort(Value >> 16)
        LowWord = CShort(If((Value And &HFFFF) > &H7FFF, (Value And &HFFFF) - &H10000, Value And &HFFFF))
    End Sub
End Module

Module ColorRout2X
    Public Sub ColorToRgb(ByVal C As Color, ByRef Red As Integer, ByRef Green As Integer, ByRef Blue As Integer)
        Red = C.R
        Green = C.G
        Blue = C.B
    End Sub
End Module
End Namespace
