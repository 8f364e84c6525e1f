' Part of the DAO 3.6 stand-in: DAO error numbers, the Access SQL to SQLite translation, and the
' DAO field types kept as SQLite declared types (read back through PRAGMA table_info).
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions

Namespace dao

    Friend Module DaoSql

        Friend Const Opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

        ''' <summary>
        ''' VB's Err.Number of this exception is Number, as with the COM component.
        ''' </summary>
        Friend Function Fail(ByVal Number As Integer, ByVal Message As String) As Exception
            Return New COMException(Message, &H800A0000 Or Number)
        End Function

        ''' <summary>
        ''' A SQLite failure as the Jet error the program tests for.
        ''' </summary>
        Friend Function Fail(ByVal ex As Exception) As Exception
            Dim Message As String = ex.Message.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Last
            Dim Map = {"no such table|3078", "no such column|3061", "duplicate column|3191", "^index .* already exists|3375",
                       "already exists|3010", "UNIQUE constraint|3022", "NOT NULL constraint|3314", "readonly|3027",
                       "locked|3260", "busy|3260", "not a database|3343", "full|3049", "unable to open|3043",
                       "syntax error|3129", "incomplete input|3129", "|3000"}
            Dim Rule As String = Map.First(Function(s) Regex.IsMatch(Message, s.Split("|"c)(0), RegexOptions.IgnoreCase))
            Return Fail(CInt(Rule.Split("|"c)(1)), Message)
        End Function

        ''' <summary>
        ''' Backslashes become slashes on Unix, since MONO_IOMAP does not reach the native library.
        ''' </summary>
        Friend Function NativePath(ByVal Name As String) As String
            Return If(Path.DirectorySeparatorChar = "/"c, Name.Replace("\"c, "/"c), Name)
        End Function

        Friend Function Q(ByVal Name As String) As String
            Return "[" & Name & "]"
        End Function

        Friend Function Unquote(ByVal Name As String) As String
            Return Name.Trim.TrimStart("["c).TrimEnd("]"c)
        End Function

        ''' <summary>
        ''' Access string literals in double quotes become SQLite's single-quoted ones (SQLite would
        ''' read "x" as a column name first). Text in '...' and [...] is copied unchanged.
        ''' </summary>
        Friend Function Translate(ByVal Sql As String) As String
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            While i < Sql.Length
                Dim c As Char = Sql(i)
                If c = "'"c OrElse c = "["c Then
                    Dim j As Integer = Sql.IndexOf(If(c = "["c, "]"c, "'"c), i + 1)
                    If j < 0 Then j = Sql.Length - 1
                    sb.Append(Sql, i, j - i + 1)
                    i = j + 1
                ElseIf c = """"c Then
                    Dim Literal As New StringBuilder
                    i += 1
                    While i < Sql.Length
                        If Sql(i) = """"c Then
                            If i + 1 < Sql.Length AndAlso Sql(i + 1) = """"c Then i += 1 Else Exit While
                        End If
                        Literal.Append(Sql(i))
                        i += 1
                    End While
                    sb.Append("'" & Literal.Replace("'", "''").ToString & "'")
                    i += 1
                Else
                    sb.Append(c)
                    i += 1
                End If
            End While
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Maps each column definition of a CREATE TABLE body (split at commas outside brackets,
        ''' quotes and parentheses); table constraints stay as they are.
        ''' </summary>
        Friend Function MapColumns(ByVal Body As String) As String
            Dim Parts As New List(Of String)
            Dim Depth As Integer = 0, Start As Integer = 0, Closer As Char = ChrW(0)
            For i As Integer = 0 To Body.Length - 1
                Dim c As Char = Body(i)
                If Closer <> ChrW(0) Then
                    If c = Closer Then Closer = ChrW(0)
                ElseIf c = "'"c Then
                    Closer = "'"c
                ElseIf c = "["c Then
                    Closer = "]"c
                ElseIf c = "("c Then
                    Depth += 1
                ElseIf c = ")"c Then
                    Depth -= 1
                ElseIf c = ","c AndAlso Depth = 0 Then
                    Parts.Add(Body.Substring(Start, i - Start))
                    Start = i + 1
                End If
            Next
            Parts.Add(Body.Substring(Start))
            Return String.Join(", ", Parts.Select(
                Function(d)
                    Dim m As Match = Regex.Match(d, "^\s*(\[[^\]]+\]|\w+)\s+(.*)$", Opt)
                    If Not m.Success OrElse Regex.IsMatch(m.Groups(1).Value, "^(CONSTRAINT|PRIMARY|UNIQUE|CHECK|FOREIGN)$", Opt) Then Return d
                    Return m.Groups(1).Value & " " & MapSpec(m.Groups(2).Value)
                End Function))
        End Function

        ''' <summary>
        ''' An Access column type with its constraints, as a SQLite declaration. For example
        ''' "COUNTER" and "AUTOINCREMENT PRIMARY KEY" give "INTEGER PRIMARY KEY AUTOINCREMENT",
        ''' "TEXT(50) NOT NULL" gives "VARCHAR(50) COLLATE NOCASE NOT NULL".
        ''' </summary>
        Friend Function MapSpec(ByVal Spec As String) As String
            Dim m As Match = Regex.Match(Spec, "^\s*(\w+)\s*(\(\s*\d+[^)]*\))?(.*)$", Opt)
            If Not m.Success Then Return Spec
            Dim f As Field = New Field("", 0).SetDecl(m.Groups(1).Value & m.Groups(2).Value)
            Dim Rest As String = m.Groups(3).Value
            f.Auto = Regex.IsMatch(m.Groups(1).Value, "^(COUNTER|AUTOINCREMENT|IDENTITY)$", Opt)
            f.Pk = f.Auto OrElse Regex.IsMatch(Rest, "\bPRIMARY\s+KEY\b", Opt)
            If f.Pk Then Rest = Regex.Replace(Rest, "\bPRIMARY\s+KEY\b", "", Opt)
            If f.DaoType = DataTypeEnum.dbBoolean Then Rest = Regex.Replace(Rest, "\bNOT\s+NULL\b", "", Opt)
            Return Decl(f) & Rest
        End Function

        Friend Function ColumnSql(ByVal f As Field) As String
            Return Q(f.Name) & " " & Decl(f)
        End Function

        ''' <summary>
        ''' The SQLite declaration of a DAO field. The declared type names the DAO type; the word
        ''' ZEROLENGTH marks AllowZeroLength. Text compares without case, as in Jet, and a Yes/No
        ''' field is never Null (a Null becomes False).
        ''' </summary>
        Friend Function Decl(ByVal f As Field) As String
            If f.Auto Then Return "INTEGER PRIMARY KEY AUTOINCREMENT"
            Dim s As String
            Select Case f.DaoType
                Case DataTypeEnum.dbBoolean : s = "LOGICAL NOT NULL ON CONFLICT REPLACE DEFAULT 0"
                Case DataTypeEnum.dbInteger : s = "SHORT"
                Case DataTypeEnum.dbLong : s = If(f.Pk, "INTEGER", "LONG")
                Case DataTypeEnum.dbSingle : s = "SINGLE"
                Case DataTypeEnum.dbDouble : s = "DOUBLE"
                Case DataTypeEnum.dbDate : s = "DATE"
                Case DataTypeEnum.dbLongBinary : s = "LONGBINARY"
                Case DataTypeEnum.dbMemo : s = "LONGTEXT COLLATE NOCASE"
                Case DataTypeEnum.dbBigInt : s = "BIGINT"
                Case Else : s = "VARCHAR(" & f.Size & ") COLLATE NOCASE"
            End Select
            If f.AllowZeroLength AndAlso (f.DaoType = DataTypeEnum.dbText OrElse f.DaoType = DataTypeEnum.dbMemo) Then s = "ZEROLENGTH " & s
            Return s & If(f.Pk, " PRIMARY KEY", "")
        End Function

        ''' <summary>
        ''' The DAO type of a declared type name, Access or SQLite; 0 when there is none.
        ''' </summary>
        Friend Function TypeOfName(ByVal TypeName As String) As Short
            Select Case TypeName.ToUpperInvariant
                Case "" : Return 0
                Case "LOGICAL", "BIT", "YESNO", "BOOLEAN", "BOOL" : Return DataTypeEnum.dbBoolean
                Case "SHORT", "SMALLINT", "TINYINT", "BYTE" : Return DataTypeEnum.dbInteger
                Case "LONG", "INT", "INTEGER", "COUNTER", "AUTOINCREMENT", "IDENTITY" : Return DataTypeEnum.dbLong
                Case "SINGLE", "REAL" : Return DataTypeEnum.dbSingle
                Case "DOUBLE", "FLOAT", "NUMBER", "NUMERIC", "NUM", "DECIMAL", "CURRENCY", "MONEY" : Return DataTypeEnum.dbDouble
                Case "DATE", "DATETIME", "TIME", "TIMESTAMP" : Return DataTypeEnum.dbDate
                Case "LONGBINARY", "BLOB", "BINARY", "VARBINARY", "IMAGE", "OLEOBJECT" : Return DataTypeEnum.dbLongBinary
                Case "LONGTEXT", "MEMO", "NOTE", "LONGCHAR", "CLOB" : Return DataTypeEnum.dbMemo
                Case "BIGINT" : Return DataTypeEnum.dbBigInt
                Case Else : Return DataTypeEnum.dbText
            End Select
        End Function

        ''' <summary>
        ''' A declared type for a computed column, from a value of it.
        ''' </summary>
        Friend Function DeclOfValue(ByVal v As Object) As String
            If TypeOf v Is Long OrElse TypeOf v Is Integer Then Return "LONG"
            If TypeOf v Is Double Then Return "DOUBLE"
            If TypeOf v Is Byte() Then Return "LONGBINARY"
            Return If(v Is Nothing, "", "VARCHAR")
        End Function

        ''' <summary>
        ''' A value as the .NET type DAO gives for the field type; throws when it doesn't convert.
        ''' </summary>
        Friend Function Conv(ByVal v As Object, ByVal DaoType As Short) As Object
            If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
            Select Case DaoType
                Case DataTypeEnum.dbBoolean : Return CBool(v)
                Case DataTypeEnum.dbInteger : Return CShort(v)
                Case DataTypeEnum.dbLong : Return CInt(v)
                Case DataTypeEnum.dbSingle : Return CSng(v)
                Case DataTypeEnum.dbDouble : Return CDbl(v)
                Case DataTypeEnum.dbDate : Return If(TypeOf v Is Double, Date.FromOADate(CDbl(v)), CDate(v))
                Case DataTypeEnum.dbText, DataTypeEnum.dbMemo : Return CStr(v)
                Case DataTypeEnum.dbBigInt : Return CLng(v)
                Case Else : Return v
            End Select
        End Function

        ''' <summary>
        ''' A value as stored: booleans 1/0, dates as ISO text (so ORDER BY sorts them).
        ''' </summary>
        Friend Function Store(ByVal v As Object) As Object
            If v Is Nothing Then Return DBNull.Value
            If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
            If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            If TypeOf v Is Single Then Return Double.Parse(CSng(v).ToString("R", CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
            Return v
        End Function

    End Module

End Namespace
