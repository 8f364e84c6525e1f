' Reads and writes typed values on DAO recordset fields and locates records, turning database
' nulls and failures into fixed fallback values instead of exceptions. Each getter returns a
' default when the field is null or the read fails, and each setter writes into the field's Value.
' Every failure goes through MeErrorOne or MeErrorTwo, which report it through
' ExceptionRout.ExceptionMessage and let the caller continue. Several pairs share a stored format:
' fonts as a semicolon-separated string, 64-bit and unsigned integers as text, byte arrays either
' as raw binary or as Base64 memo text, and colors as OLE color integers. Dates at or before
' YEAR_STONE_AGE count as "no date", so a default DateTime (year 1) maps to null in both
' directions.
Namespace sqrot
Module DatabaseRoutX

''' <summary>
''' Cutoff year used by RsGet_DateOrNull and RsUpdate_Date. A date whose year is 1800 or less is
''' treated as empty; for example, the New Date() fallback from RsGet_Date has year 1.
''' </summary>
Public Const YEAR_STONE_AGE As Integer = 1800

''' <summary>
''' Returns the field's value as a byte array when it holds one, and Nothing when the non-null value
''' is not a Byte(). On null or a read error it returns a one-element array holding a single zero
''' byte, so callers cannot tell that case apart from a stored single zero byte.
''' </summary>
Public Function RsGet_ByteArrayLongBinary(ByRef Rst As dao.Recordset,  _
                                          ByVal FieldName As String) As Byte()
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return TryCast(.Value, Byte())
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return New Byte(0) {}
End Function


''' <summary>
''' Decodes Base64 text written by RsUpdate_ByteArrayMemo. Text that is not valid Base64 throws
''' inside the Try, gets reported, and falls through to the one-element zero array.
''' </summary>
Public Function RsGet_ByteArrayMemo(ByRef Rst As dao.Recordset,  _
                                    ByVal FieldName As String) As Byte()
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return Convert.FromBase64String(.Value.ToString)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return New Byte(0) {}
End Function


''' <summary>
''' Null and read errors both give an empty string, so a caller cannot tell a missing field from an
''' empty one.
''' </summary>
Public Function RsGet_TextOrEmpty(ByRef Rst As dao.Recordset, _
                                  ByVal FieldName As String) As String
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return .Value.ToString
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return String.Empty
End Function

''' <summary>
''' Parses the "Name;Size;Bold;Italic" string written by RsUpdate_Font. Missing trailing parts keep
''' the defaults: "Arial;10" gives Arial 10 regular. The default Courier New 8 regular font is built
''' first, so some font is always returned even when the field is null or parsing fails.
''' </summary>
Public Function RsGet_Font(ByRef Rst As dao.Recordset, _
                           ByVal FieldName As String) As Font
    Dim FontName As String = "Courier New"
    Dim FontSize As Single = 8.0
    Dim FontStyle As FontStyle = FontStyle.Regular
    Dim NewFont As Font = New Font(FontName, FontSize, FontStyle)
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then
                Dim FontString As String = .Value.ToString
                Dim Values As String() = Split(FontString, ";")
                Dim LastIndex As Integer = Values.Length - 1
                If LastIndex >= 0 Then FontName = Values(0)
                If LastIndex >= 1 Then FontSize = NetMisc.ValSingle(Values(1))
                If LastIndex >= 2 Then
                    ' Bold and italic are set only when the part equals True.ToString ("True"),
                    ' the text RsUpdate_Font writes; any other text leaves the style unchanged.
                    Select Case Values(2)
                        Case True.ToString : FontStyle = FontStyle Or FontStyle.Bold
                    End Select
                End If
                If LastIndex >= 3 Then
                    Select Case Values(3)
                        Case True.ToString : FontStyle = FontStyle Or FontStyle.Italic
                    End Select
                End If
                ' The parsed font is created before the default is disposed. If the constructor
                ' throws, control jumps to Catch with NewFont still the undisposed default, and
                ' that default is returned.
                Dim ParsedFont As Font = New Font(FontName, FontSize, FontStyle)
                NewFont.Dispose()
                NewFont = ParsedFont
            End If
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return NewFont
End Function


''' <summary>
''' CType throws on values that cannot be converted to Boolean, and such a value is reported and
''' read as False.
''' </summary>
Public Function RsGet_BooleanOrFalse(ByRef Rst As dao.Recordset,  _
                                     ByVal FieldName As String) As Boolean
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return CType(.Value, Boolean)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return False
End Function

''' <summary>
''' Val reads the leading numeric part of the value, so "12abc" gives 12. CType to Integer then
''' rounds half to even (2.5 becomes 2), and a value out of Integer range throws, which is reported
''' and gives 0.
''' </summary>
Public Function RsGet_Int32OrZero(ByRef Rst As dao.Recordset, _
                                  ByVal FieldName As String) As Integer
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return CType(Val(.Value), Integer)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return 0
End Function

''' <summary>
''' Same conversion as RsGet_Int32OrZero, with -1 as the fallback. RecordsetLocateByUniqueId relies
''' on it, so a null id there reads as -1.
''' </summary>
Public Function RsGet_Int32OrNegOne(ByRef Rst As dao.Recordset, _
                                    ByVal FieldName As String) As Integer
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return CType(Val(.Value), Integer)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return -1
End Function

''' <summary>
''' A value out of Short range (beyond -32768..32767) throws in CType, is reported, and returns 0.
''' </summary>
Public Function RsGet_Int16OrZero(ByRef Rst As dao.Recordset, _
                                  ByVal FieldName As String) As Short
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return CType(Val(.Value), Short)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return 0
End Function

Public Function RsGet_Int16OrNegOne(ByRef Rst As dao.Recordset, _
                                    ByVal FieldName As String) As Short
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return CType(Val(.Value), Short)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return -1
End Function


''' <summary>
''' Reads the text written by RsUpdate_Int64Str. Int64.Parse accepts only a whole number, so "12.5"
''' or "abc" throws, is reported, and returns 0. Unlike the Val-based getters, it does not cut off
''' trailing text.
''' </summary>
Public Function RsGet_Int64StrOrZero(ByRef Rst As dao.Recordset, _
                                     ByVal FieldName As String) As Int64
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return Int64.Parse(.Value.ToString)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return 0
End Function

Public Function RsGet_Int64StrOrNegOne(ByRef Rst As dao.Recordset, _
                                       ByVal FieldName As String) As Int64
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return Int64.Parse(.Value.ToString)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return -1
End Function

''' <summary>
''' Val stops at the first character that is not part of a number and returns 0 for text that does
''' not start with one, so only null or a failing read yields -1.
''' </summary>
Public Function RsGet_DoubleOrNegOne(ByRef Rst As dao.Recordset, _
                                     ByVal FieldName As String) As Double
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return Val(.Value)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return -1.0
End Function

Public Function RsGet_DoubleOrZero(ByRef Rst As dao.Recordset, _
                                   ByVal FieldName As String) As Double
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return Val(.Value)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return 0.0
End Function

''' <summary>
''' Parsing of the text is left to NetMisc.ValSingle. Only a null field or an exception produces the
''' -1 fallback.
''' </summary>
Public Function RsGet_SingleOrNegOne(ByRef Rst As dao.Recordset, _
                                     ByVal FieldName As String) As Single
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return NetMisc.ValSingle(.Value.ToString)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return -1.0
End Function

Public Function RsGet_SingleOrZero(ByRef Rst As dao.Recordset, _
                                   ByVal FieldName As String) As Single
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return NetMisc.ValSingle(.Value.ToString)
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return 0.0
End Function


''' <summary>
''' Reads a number through Val despite the name. A negative or too-large value makes CType throw,
''' and that is reported as 0.
''' </summary>
Public Function RsGet_UInt32StrOrZero(ByRef Rst As dao.Recordset, _
                                      ByVal FieldName As String) As UInt32
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then
                Return CType(Val(.Value), UInt32)
            End If
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return 0
End Function

''' <summary>
''' The inner Try catches a failed conversion so the offending text can be reported through
''' MeErrorTwo. The outer Try covers a bad field name. Both paths end at New Date() (year 1), which
''' RsGet_DateOrNull and DataRowGetDateOrNull treat as no date.
''' </summary>
Public Function RsGet_Date(ByRef Rst As dao.Recordset, _
                           ByVal FieldName As String) As DateTime
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then
                Try
                    Return CType(.Value, DateTime)
                Catch ex As Exception
                    MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, .Value.ToString)
                End Try
            End If
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return New Date()
End Function

''' <summary>
''' Copies a recordset date into a DataRow column only when its year is after YEAR_STONE_AGE.
''' Otherwise the column is left unchanged rather than set to DBNull.
''' </summary>
Public Sub RsGet_DateOrNull(ByRef dr As System.Data.DataRow, _
                            ByVal DrFieldName As String, _
                            ByRef Rst As dao.Recordset, _
                            ByVal RstFieldName As String)
    Try
        Dim DateTimeValue As DateTime = RsGet_Date(Rst, RstFieldName)
        If DateTimeValue.Year > YEAR_STONE_AGE Then _
            dr.Item(DrFieldName) = DateTimeValue
    Catch ex As Exception
        ExceptionRout.ExceptionMessage(ex, "")
    End Try
End Sub


''' <summary>
''' FromOle decodes the OLE color integer written by RsUpdate_Color. Val plus CType means a
''' fractional or out-of-range value is rounded or throws, and a throw is reported.
''' </summary>
Public Function RsGet_ColorOrBlack(ByRef Rst As dao.Recordset, _
                              ByVal FieldName As String) As System.Drawing.Color
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return System.Drawing.ColorTranslator.FromOle(CType(Val(.Value), Integer))
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return System.Drawing.Color.Black
End Function

Public Function RsGet_ColorOrWhite(ByRef Rst As dao.Recordset, _
                              ByVal FieldName As String) As System.Drawing.Color
    Try
        With Rst.Fields(FieldName)
            If Not IsDBNull(.Value) Then _
                Return System.Drawing.ColorTranslator.FromOle(CType(Val(.Value), Integer))
        End With
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
    Return System.Drawing.Color.White
End Function

''' <summary>
''' An empty string written to a dbDate field raises error 3421, and that case alone is not
''' reported. This lets callers clear a date through a text setter without an error message. The
''' field is not set to null by this path.
''' </summary>
Public Sub RsUpdate_Text(ByRef Rst As dao.Recordset, _
                         ByVal FieldName As String, _
                         ByVal CurValue As String)
    Try
        Rst.Fields.Item(FieldName).Value = CurValue
    Catch ex As Exception
        Dim DoReportError As Boolean = True
        If Err.Number = 3421 Then
            If Rst.Fields.Item(FieldName).Type = dao.DataTypeEnum.dbDate Then
                If CurValue.Length = 0 Then DoReportError = False
            End If
        End If
        If DoReportError = True Then _
            MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, CurValue.ToString)
    End Try
End Sub

''' <summary>
''' The format here must stay in step with RsGet_Font: Bold and Italic turn into "True" or "False",
''' which the reader compares to True.ToString. The size is turned into text by the current culture,
''' and the same culture must be able to parse it back.
''' </summary>
Public Sub RsUpdate_Font(ByRef Rst As dao.Recordset, _
                         ByVal FieldName As String, _
                         ByVal CurValue As System.Drawing.Font)
    Try
        Dim FontString As String = CurValue.Name & ";" & CurValue.Size & ";" & CurValue.Bold & ";" & CurValue.Italic
        Rst.Fields.Item(FieldName).Value = FontString
    Catch ex As Exception
        Dim DoReportError As Boolean = True
        ' Error 3421 on a dbDate field is not reported here, whatever the value. CurValue.ToString
        ' in the report call would itself throw if CurValue were Nothing.
        If Err.Number = 3421 Then
            If Rst.Fields.Item(FieldName).Type = dao.DataTypeEnum.dbDate Then
                DoReportError = False
            End If
        End If
        If DoReportError = True Then _
            MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, CurValue.ToString)
    End Try
End Sub

Public Sub RsUpdate_Boolean(ByRef Rst As dao.Recordset, _
                            ByVal FieldName As String, _
                            ByVal CurValue As Boolean)
    Try
        Rst.Fields.Item(FieldName).Value = CurValue
    Catch ex As Exception
        MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, CurValue.ToString)
    End Try
End Sub

Public Sub RsUpdate_Double(ByRef Rst As dao.Recordset, _
                           ByVal FieldName As String, _
                           ByVal CurValue As Double)
    Try
        Rst.Fields.Item(FieldName).Value = CurValue
    Catch ex As Exception
        MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, CurValue.ToString)
    End Try
End Sub

Public Sub RsUpdate_Single(ByRef Rst As dao.Recordset, _
                           ByVal FieldName As String, _
                           ByVal CurValue As Single)
    Try
        Rst.Fields.Item(FieldName).Value = CurValue
    Catch ex As Exception
        MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, CurValue.ToString)
    End Try
End Sub

Public Sub RsUpdate_Int16(ByRef Rst As dao.Recordset, _
                          ByVal FieldName As String, _
                          ByVal CurValue As Int16)
    Try
        Rst.Fields.Item(FieldName).Value = CurValue
    Catch ex As Exception
        MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, CurValue.ToString)
    End Try
End Sub

Public Sub RsUpdate_Int32(ByRef Rst As dao.Recordset, _
                          ByVal FieldName As String, _
                          ByVal CurValue As Int32)
    Try
        Rst.Fields.Item(FieldName).Value = CurValue
    Catch ex As Exception
        MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, CurValue.ToString)
    End Try
End Sub

''' <summary>
''' Stored as text so the full 64-bit range survives. RsGet_Int64StrOrZero/NegOne read it back with
''' Int64.Parse.
''' </summary>
Public Sub RsUpdate_Int64Str(ByRef Rst As dao.Recordset,
                             ByVal FieldName As String,
                             ByVal CurValue As Int64)
    Try
        Rst.Fields.Item(FieldName).Value = CurValue.ToString
    Catch ex As Exception
        MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, CurValue.ToString)
    End Try
End Sub

''' <summary>
''' Stored as decimal text. RsGet_UInt32StrOrZero reads it back with Val, which handles the whole
''' UInt32 range because Val returns a Double.
''' </summary>
Public Sub RsUpdate_UInt32Str(ByRef Rst As dao.Recordset, _
                              ByVal FieldName As String, _
                              ByVal CurValue As UInt32)
    Try
        Rst.Fields.Item(FieldName).Value = CurValue.ToString
    Catch ex As Exception
        MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, CurValue.ToString)
    End Try
End Sub

''' <summary>
''' Bit 1 of OptionMask turns an old date into null. With OptionMask = 1, New Date() (year 1) writes
''' DBNull, while 2020 dates are written as they are. With OptionMask = 0, any date is written
''' unchanged.
''' </summary>
Public Sub RsUpdate_Date(ByRef Rst As dao.Recordset, _
                         ByVal FieldName As String, _
                         ByVal CurValue As DateTime, _
                         Optional ByVal OptionMask As Short = 0)
    Try
        If Not ((OptionMask And 1) = 0) AndAlso CurValue.Year <= YEAR_STONE_AGE Then
            RsUpdate_Null(Rst, FieldName)
        Else
            Rst.Fields.Item(FieldName).Value = CurValue
        End If
    Catch ex As Exception
        MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, CurValue.ToString)
    End Try
End Sub

''' <summary>
''' SizeByteArray only decides between null and data: zero or less writes DBNull, and any positive
''' value writes the whole ByteArray, whatever its real length.
''' </summary>
Public Sub RsUpdate_ByteArrayLongBinary(ByRef Rst As dao.Recordset,  _
                                        ByVal FieldName As String, _
                                        ByVal ByteArray As Byte(), _
                                        ByVal SizeByteArray As Integer)
    Try
        With Rst.Fields.Item(FieldName)
            If SizeByteArray <= 0 Then
                .Value = DBNull.Value
            Else
                .Value = ByteArray
            End If
        End With
    Catch ex As Exception
        Dim Msg As String = Rst.Name & vbCrLf & vbCrLf & _
                            "Field = " & FieldName & vbCrLf & _
                            "SizeByteArray = " & SizeByteArray
        ExceptionRout.ExceptionMessage(ex, Msg)
    End Try
End Sub

''' <summary>
''' AppendChunk adds to the field's existing content, so the field should be empty beforehand.
''' Otherwise the Base64 read back by RsGet_ByteArrayMemo is the joined text of several writes.
''' </summary>
Public Sub RsUpdate_ByteArrayMemo(ByRef Rst As dao.Recordset, _
                                  ByVal FieldName As String, _
                                  ByRef ByteArray As Byte())
    Try
        With Rst.Fields.Item(FieldName)
            .AppendChunk(Convert.ToBase64String(ByteArray))
        End With
    Catch ex As Exception
        If Err.Number = 3049 Then   'Error = "Database is full." yes has happened
            MsgBox("RsUpdate_ByteArrayMemo - Database is full")
        Else
            MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
        End If
    End Try
End Sub

''' <summary>
''' Also used by RsUpdate_Date to clear an old date.
''' </summary>
Public Sub RsUpdate_Null(ByRef Rst As dao.Recordset, _
                         ByVal FieldName As String)
    Try
        Rst.Fields.Item(FieldName).Value = DBNull.Value
    Catch ex As Exception
        MeErrorOne(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName)
    End Try
End Sub

''' <summary>
''' ToOle gives an integer OLE color, the form RsGet_ColorOrBlack and RsGet_ColorOrWhite decode with
''' FromOle. Named colors are saved only by their numeric value.
''' </summary>
Public Sub RsUpdate_Color(ByRef Rst As dao.Recordset, _
                          ByVal FieldName As String, _
                          ByVal CurValue As System.Drawing.Color)
    Try
        Rst.Fields.Item(FieldName).Value = System.Drawing.ColorTranslator.ToOle(CurValue)
    Catch ex As Exception
        MeErrorTwo(System.Reflection.MethodBase.GetCurrentMethod.Name, ex, Rst, FieldName, CurValue.ToString)
    End Try
End Sub

''' <summary>
''' Builds a DAO criteria string such as "OrderId = 42" and moves the cursor to the first match with
''' FindFirst. SearchStr is declared outside the Try so the Catch can report the criteria that
''' failed.
''' </summary>
Public Function RecordsetLocateByFieldAndInt32(ByRef Rst As dao.Recordset, _
                                               ByVal FieldName As String, _
                                               ByVal ValueToFind As Int32, _
                                               ByVal OptionMask As Short) As Boolean
    Dim SearchStr As String = ""
    Try
        SearchStr = FieldName & " = " & ValueToFind
        With Rst
            .FindFirst(SearchStr)
            If Not .NoMatch Then
                Return True
            Else
                ' Bit 1 of OptionMask shows a warning box on a miss. Either way a miss returns
                ' False.
                If Not ((OptionMask And 1) = 0) Then
                    Dim Msg As String = "Field-value pair not found in Recordset" & vbCrLf & vbCrLf & _
                                        "(" & FieldName & ", " & ValueToFind & ")"
                    MsgBox(Msg, MsgBoxStyle.Exclamation, "RecordsetLocateByFieldAndInt32")
                End If
            End If
        End With
    Catch ex As Exception
        Dim Msg As String = "rst.Name = " & Rst.Name & vbCrLf & _
        "SearchStr = " & SearchStr
        ExceptionRout.ExceptionMessage(ex, Msg)
    End Try
    Return False
End Function


''' <summary>
''' Needs at least one record, because MoveFirst on an empty recordset would fail. An indexed
''' recordset uses Seek on its current index. A recordset without one falls back to a linear scan
''' from the first record.
''' </summary>
Public Function RecordsetLocateByUniqueId(ByRef Rst As dao.Recordset, _
                                          ByVal Id As Integer, _
                                          ByVal IndexFieldName As String) As Boolean
    Try
        With Rst
            If Not .RecordCount <= 0 Then
                .MoveFirst()
                Dim SeekError As Boolean = False
                Try
                    Dim idx As Integer = 0
                    ' Only the read of Rst.Index matters: a throw marks SeekError and chooses the
                    ' linear scan. The idx value is never used afterwards.
                    If Rst.Index.ToString = "TEST" Then idx = 1
                Catch err2 As Exception  'if Index isn't set, an exception occurs
                    SeekError = True
                End Try
                Dim RstMatchFound As Boolean = False
                If SeekError Then
                    Dim StillSearching As Boolean = True
                    While StillSearching = True And Not .EOF
                        ' A null id reads as -1 here, so asking for Id = -1 matches the first
                        ' record whose id field is null.
                        Dim rstId As Integer = RsGet_Int32OrNegOne(Rst, IndexFieldName)
                        If rstId = Id Then
                            StillSearching = False
                            ' RstMatchFound is set True here on a match. The function returns True
                            ' only when it ends True. A match leaves the cursor on that record; a
                            ' miss leaves it at EOF.
                            RstMatchFound = True
                        Else
                            .MoveNext()
                        End If
                    End While
                Else
                    ' Seek compares Id against the recordset's current index, not against
                    ' IndexFieldName, so the index must be on the same id field for the result to
                    ' mean anything.
                    .Seek("=", Id)
                    RstMatchFound = Not .NoMatch
                End If
                If RstMatchFound Then Return True
            End If
        End With
    Catch ex As Exception
        ExceptionRout.ExceptionMessage(ex, "")
    End Try
    Return False
End Function

''' <summary>
''' Writes to the DataRow only when the read date differs from the default Date. The comparison is
''' by ToString, so the default (year 1) fallback from RsGet_Date is skipped. Unlike
''' RsGet_DateOrNull, a date in, say, 1750 is still copied.
''' </summary>
Public Sub DataRowGetDateOrNull(ByRef dr As System.Data.DataRow, _
                                ByVal DrFieldName As String, _
                                ByRef Rst As dao.Recordset, _
                                ByVal RsFieldName As String)
    Dim InitDay As Date = Nothing 'InitializedValue
    Try
        Dim rsGetDay As DateTime = RsGet_Date(Rst, RsFieldName)
        If rsGetDay.ToString <> InitDay.ToString Then _
            dr.Item(DrFieldName) = rsGetDay
    Catch ex As Exception
        ExceptionRout.ExceptionMessage(ex, "")
    End Try
End Sub


''' <summary>
''' Builds the message with the calling routine, recordset name and field. If building it throws,
''' for example because rst is Nothing, the second exception is reported without that context
''' instead of the first.
''' </summary>
Private Sub MeErrorOne(ByVal CallingRoutine As String, _
                       ByVal ex As Exception, _
                       ByVal rst As dao.Recordset, _
                       ByVal FieldName As String)
    Dim Msg As String
    Try
        Msg = "Routine = " & CallingRoutine & vbCrLf & vbCrLf & _
              "rst.Name = " & rst.Name & vbCrLf & _
              "Field = " & FieldName
        ExceptionRout.ExceptionMessage(ex, Msg)
    Catch ex2 As Exception
        ExceptionRout.ExceptionMessage(ex2, "")
    End Try
End Sub

''' <summary>
''' Same as MeErrorOne, plus the value that was being read or written, given as text. A failure
''' while building the message reports only the secondary exception.
''' </summary>
Private Sub MeErrorTwo(ByVal CallingRoutine As String, _
                       ByVal ex As Exception, _
                       ByVal rst As dao.Recordset, _
                       ByVal FieldName As String, _
                       ByVal ValueStr As String)
    Dim Msg As String
    Try
        Msg = "Routine = " & CallingRoutine & vbCrLf & vbCrLf & _
              "rst.Name = " & rst.Name & vbCrLf & vbCrLf & _
              "Field = " & FieldName & vbCrLf & _
              "Value = " & ValueStr
        ExceptionRout.ExceptionMessage(ex, Msg)
    Catch ex2 As Exception
        ExceptionRout.ExceptionMessage(ex2, "")
    End Try
End Sub

End Module
End Namespace
