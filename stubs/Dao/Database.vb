' Stands in for Microsoft DAO 3.6 (DBEngine, Workspace, Database and the Db* enums the program uses).
' A ".mdb" here is a SQLite file under the same name, opened through Mono.Data.Sqlite; the Access SQL
' the program sends is translated in DaoSql.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace dao

    Public Enum DataTypeEnum
        dbBoolean = 1
        dbInteger = 3
        dbLong = 4
        dbSingle = 6
        dbDouble = 7
        dbDate = 8
        dbText = 10
        dbLongBinary = 11
        dbMemo = 12
        dbGUID = 15
        dbBigInt = 16
        dbVarBinary = 17
    End Enum

    Public Enum RecordsetTypeEnum
        dbOpenTable = 1
        dbOpenDynaset = 2
    End Enum

    Public Enum RecordsetOptionEnum
        dbFailOnError = 128
    End Enum

    Public Enum LockTypeEnum
        dbPessimistic = 2
    End Enum

    Public Enum FieldAttributeEnum
        dbFixedField = 1
        dbAutoIncrField = 16
    End Enum

    Public Enum UpdateTypeEnum
        dbUpdateRegular = 1
    End Enum

    Public Enum DatabaseTypeEnum
        dbEncrypt = 2
    End Enum

    Public Enum DriverPromptEnum
        dbDriverNoPrompt = 1
    End Enum

    Public NotInheritable Class LanguageConstants
        Public Const dbLangGeneral As String = ";LANGID=0x0409;CP=1252;COUNTRY=0"
    End Class

    Public Class DBEngine

        ''' <summary>
        ''' There is only the default workspace.
        ''' </summary>
        Public ReadOnly Property Workspaces(ByVal Index As Object) As Workspace
            Get
                Return New Workspace
            End Get
        End Property

        ''' <summary>
        ''' Options (driver prompt) has no meaning for a SQLite file.
        ''' </summary>
        Public Function OpenDatabase(ByVal Name As String, Optional ByVal Options As Object = Nothing,
                                     Optional ByVal [ReadOnly] As Object = False) As Database
            Return New Database(Name, CBool([ReadOnly]), False)
        End Function

        ''' <summary>
        ''' Writes a compacted copy of SrcName to the new file DstName (SQLite VACUUM INTO).
        ''' </summary>
        Public Sub CompactDatabase(ByVal SrcName As String, ByVal DstName As String)
            If File.Exists(NativePath(DstName)) Then Throw Fail(3204, "Database already exists.")
            Dim Src As New Database(SrcName, True, False)
            Try
                Src.Run("VACUUM INTO @p0", NativePath(DstName))
            Finally
                Src.Close()
            End Try
        End Sub

    End Class

    Public Class Workspace

        ''' <summary>
        ''' Locale and options (collating order, encryption) are Jet settings; text columns compare
        ''' without case instead.
        ''' </summary>
        Public Function CreateDatabase(ByVal Name As String, ByVal Locale As String, Optional ByVal Options As Object = Nothing) As Database
            Return New Database(Name, False, True)
        End Function

    End Class

    Public Class Database

        Private ReadOnly mName As String
        Friend Cn As SqliteConnection
        ''' <summary>
        ''' Counts the statements run on any database, so an open recordset knows when to read its rows again.
        ''' </summary>
        Friend Shared Version As Integer

        Friend Sub New(ByVal Name As String, ByVal IsReadOnly As Boolean, ByVal Create As Boolean)
            mName = Name
            Dim FilePath As String = NativePath(Name)
            If Create Then
                If File.Exists(FilePath) Then Throw Fail(3204, "Database already exists.")
            ElseIf Not File.Exists(FilePath) Then
                Throw Fail(3024, "Could not find file '" & Name & "'.")
            Else
                ' An empty file is a new SQLite database; anything else must carry the SQLite header.
                Dim Header(15) As Byte
                Using fs As FileStream = File.OpenRead(FilePath)
                    If fs.Length > 0 AndAlso (fs.Read(Header, 0, 16) < 16 OrElse
                            Text.Encoding.ASCII.GetString(Header) <> "SQLite format 3" & ChrW(0)) Then
                        Throw Fail(3343, "Unrecognized database format '" & Name & "'.")
                    End If
                End Using
            End If
            Cn = New SqliteConnection("Data Source=" & FilePath & If(IsReadOnly, ";Read Only=True", ""))
            Cn.Open()
            ' Shared databases (master/slave) are opened by several programs at once.
            Run("PRAGMA busy_timeout = 10000")
        End Sub

        ''' <summary>
        ''' The path as it was given, so the program can reopen the file by it.
        ''' </summary>
        Public ReadOnly Property Name As String
            Get
                Return mName
            End Get
        End Property

        Public Sub Close()
            If Cn IsNot Nothing Then Cn.Close()
            Cn = Nothing
        End Sub

        Public ReadOnly Property TableDefs As TableDefs
            Get
                Return New TableDefs(Me, "table")
            End Get
        End Property

        ''' <summary>
        ''' Saved queries are SQLite views.
        ''' </summary>
        Public ReadOnly Property QueryDefs As TableDefs
            Get
                Return New TableDefs(Me, "view")
            End Get
        End Property

        Public Function CreateTableDef(ByVal Name As String) As TableDef
            Return New TableDef(Me, Name, True)
        End Function

        ''' <summary>
        ''' A table name opens the whole table (table-type unless [Type] says dynaset); anything else
        ''' is a SELECT statement.
        ''' </summary>
        Public Function OpenRecordset(ByVal Name As String, Optional ByVal [Type] As Object = Nothing,
                                      Optional ByVal Options As Object = Nothing, Optional ByVal LockEdit As Object = Nothing) As Recordset
            Return New Recordset(Me, Name, [Type] Is Nothing OrElse CInt([Type]) = RecordsetTypeEnum.dbOpenTable)
        End Function

        ''' <summary>
        ''' Runs an action query or DDL statement in Access SQL.
        ''' </summary>
        Public Sub Execute(ByVal Query As String, Optional ByVal Options As Object = Nothing)
            Const Id As String = "(\[[^\]]+\]|\w+)"
            Dim Sql As String = DaoSql.Translate(Query)
            Dim m As Match = Regex.Match(Sql, "^\s*SELECT\s+(.+?)\s+INTO\s+" & Id & "\s+FROM\s+" & Id & "(.*)$", DaoSql.Opt)
            If m.Success Then
                ' SELECT ... INTO keeps the DAO field types of a copied table.
                Dim Src As String = "SELECT " & m.Groups(1).Value & " FROM " & m.Groups(3).Value & m.Groups(4).Value
                If m.Groups(1).Value.Trim = "*" Then
                    Dim Defs = TableDefs(Unquote(m.Groups(3).Value)).Fields.List.Select(Function(f) DaoSql.ColumnSql(f))
                    Run("CREATE TABLE " & m.Groups(2).Value & " (" & String.Join(", ", Defs) & ")")
                    Run("INSERT INTO " & m.Groups(2).Value & " " & Src)
                Else
                    Run("CREATE TABLE " & m.Groups(2).Value & " AS " & Src)
                End If
                Return
            End If
            m = Regex.Match(Sql, "^\s*ALTER\s+TABLE\s+" & Id & "\s+ALTER\s+COLUMN\s+" & Id & "\s+(.*?)\s*;?\s*$", DaoSql.Opt)
            If m.Success Then
                Dim Tbl As TableDef = TableDefs(Unquote(m.Groups(1).Value))
                Dim FieldName As String = Tbl.Fields(Unquote(m.Groups(2).Value)).Name
                Dim Decl As String = DaoSql.MapSpec(m.Groups(3).Value)
                If Regex.IsMatch(Decl, "\bPRIMARY\s+KEY\b", DaoSql.Opt) AndAlso Tbl.Fields.List.Exists(Function(f) f.Pk) Then
                    Throw Fail(3283, "Primary key already exists.")
                End If
                Rebuild(Tbl, FieldName, Decl)
                Return
            End If
            m = Regex.Match(Sql, "^(\s*CREATE\s+(?:UNIQUE\s+)?INDEX\s+.+?\s+ON\s+" & Id & "\s*\(.*?\))\s*WITH\s+(\w+).*$", DaoSql.Opt)
            If m.Success Then
                ' WITH PRIMARY: a table already keyed gives Jet's "primary key exists"; otherwise a unique index.
                If m.Groups(3).Value.ToUpperInvariant = "PRIMARY" Then
                    If TableDefs(Unquote(m.Groups(2).Value)).Fields.List.Exists(Function(f) f.Pk) Then
                        Throw Fail(3283, "Primary key already exists.")
                    End If
                    Sql = Regex.Replace(m.Groups(1).Value, "^\s*CREATE\s+(UNIQUE\s+)?", "CREATE UNIQUE ", DaoSql.Opt)
                Else
                    Sql = m.Groups(1).Value
                End If
            End If
            m = Regex.Match(Sql, "^(\s*CREATE\s+TABLE\s+" & Id & "\s*)\((.*)\)\s*;?\s*$", DaoSql.Opt)
            If m.Success Then Sql = m.Groups(1).Value & "(" & DaoSql.MapColumns(m.Groups(3).Value) & ")"
            m = Regex.Match(Sql, "^\s*ALTER\s+TABLE\s+" & Id & "\s+ADD\s+(?:COLUMN\s+)?(?!CONSTRAINT\b)(.*?)\s*;?\s*$", DaoSql.Opt)
            If m.Success Then Sql = "ALTER TABLE " & m.Groups(1).Value & " ADD COLUMN " & DaoSql.MapColumns(m.Groups(2).Value)
            Run(Sql)
        End Sub

        '==========================================================================================

        ''' <summary>
        ''' Bound parameters are @p0, @p1, ... in the order given.
        ''' </summary>
        Friend Sub Run(ByVal Sql As String, ByVal ParamArray Args() As Object)
            Threading.Interlocked.Increment(Version)
            Try
                Using Cmd As SqliteCommand = MakeCommand(Sql, Args)
                    Cmd.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw Fail(ex)
            End Try
        End Sub

        Friend Function QueryRows(ByVal Sql As String, ByVal ParamArray Args() As Object) As List(Of Object())
            Dim Names() As String = Nothing, Decls() As String = Nothing
            Return Query(Sql, Names, Decls, Args)
        End Function

        ''' <summary>
        ''' Reads every row, each value already converted to the .NET type of its DAO field type.
        ''' Decls gets each column's declared type; a computed column gets one from its first value.
        ''' </summary>
        Friend Function Query(ByVal Sql As String, ByRef Names() As String, ByRef Decls() As String,
                              ByVal ParamArray Args() As Object) As List(Of Object())
            Dim Rows As New List(Of Object())
            Try
                Using Cmd As SqliteCommand = MakeCommand(Sql, Args), r As SqliteDataReader = Cmd.ExecuteReader()
                    ReDim Names(r.FieldCount - 1), Decls(r.FieldCount - 1)
                    For i As Integer = 0 To r.FieldCount - 1
                        Names(i) = r.GetName(i)
                        Decls(i) = r.GetDataTypeName(i)
                    Next
                    While r.Read()
                        Dim Row(r.FieldCount - 1) As Object
                        For i As Integer = 0 To Row.Length - 1
                            ' Mono.Data.Sqlite converts by declared type and throws on text it can't
                            ' parse (a date typed in by hand); such a value is read as text.
                            Try
                                Row(i) = r.GetValue(i)
                            Catch
                                Try
                                    Row(i) = r.GetString(i)
                                Catch
                                    Row(i) = DBNull.Value
                                End Try
                            End Try
                        Next
                        Rows.Add(Row)
                    End While
                End Using
            Catch ex As SqliteException
                Throw Fail(ex)
            End Try
            For i As Integer = 0 To Decls.Length - 1
                If String.IsNullOrEmpty(Decls(i)) Then
                    Dim k As Integer = i
                    Decls(i) = DaoSql.DeclOfValue(Rows.Select(Function(Row) Row(k)).FirstOrDefault(Function(v) Not IsDBNull(v)))
                End If
                Dim DaoType As Short = New Field("", 0).SetDecl(Decls(i)).DaoType
                For Each Row As Object() In Rows
                    Try
                        Row(i) = DaoSql.Conv(Row(i), DaoType)
                    Catch
                    End Try
                Next
            Next
            Return Rows
        End Function

        Private Function MakeCommand(ByVal Sql As String, ByVal Args() As Object) As SqliteCommand
            If Cn Is Nothing Then Throw Fail(3420, "Object invalid or no longer set.")
            Dim Cmd As SqliteCommand = Cn.CreateCommand()
            Cmd.CommandText = Sql
            For i As Integer = 0 To Args.Length - 1
                Cmd.Parameters.Add(New SqliteParameter("@p" & i, DaoSql.Store(Args(i))))
            Next
            Return Cmd
        End Function

        ''' <summary>
        ''' Remakes a table (SQLite cannot alter a column): every column from its DAO field, the one
        ''' named FieldName declared as Decl instead. Rows and indexes are carried over.
        ''' </summary>
        Friend Sub Rebuild(ByVal Tbl As TableDef, Optional ByVal FieldName As String = "", Optional ByVal Decl As String = "")
            Dim Defs = Tbl.Fields.List.Select(Function(f) If(String.Equals(f.Name, FieldName, StringComparison.OrdinalIgnoreCase),
                                                              Q(f.Name) & " " & Decl, DaoSql.ColumnSql(f)))
            Dim IndexSql = QueryRows("SELECT sql FROM sqlite_master WHERE type = 'index' AND tbl_name = @p0 AND sql IS NOT NULL", Tbl.Name)
            Dim Temp As String = Q(Tbl.Name & "_DaoRebuild")
            Run("BEGIN")
            Try
                Run("CREATE TABLE " & Temp & " (" & String.Join(", ", Defs) & ")")
                Run("INSERT INTO " & Temp & " SELECT * FROM " & Q(Tbl.Name))
                Run("DROP TABLE " & Q(Tbl.Name))
                Run("ALTER TABLE " & Temp & " RENAME TO " & Q(Tbl.Name))
                For Each Row As Object() In IndexSql
                    Run(CStr(Row(0)))
                Next
                Run("COMMIT")
            Catch
                Run("ROLLBACK")
                Throw
            End Try
        End Sub

    End Class

End Namespace
