' Part of the DAO 3.6 stand-in: Recordset. All rows are read at open (the program's tables are small),
' so RecordCount is always the full count. A SELECT of plain columns from one table (or a table
' opened by name) can be changed through Edit/AddNew/Update/Delete; joins and computed columns are
' read only. As in DAO, an updatable recordset sees later changes made elsewhere: a row is read
' again when touched after any write, one deleted elsewhere throws 3167, and a table-type recordset
' also takes rows added elsewhere (and drops deleted ones) at MoveFirst/MoveLast/FindFirst/Seek.
Imports System.Text.RegularExpressions

Namespace dao

    Public Class Recordset

        Private ReadOnly Db As Database
        Private ReadOnly Source As String
        Private ReadOnly IsTableType As Boolean
        Private ReadOnly Sql As String
        ''' <summary>
        ''' The one table and the select list of an updatable recordset, whose rows then start with
        ''' the hidden rowid; TableName is Nothing for a read-only one.
        ''' </summary>
        Private ReadOnly TableName, Columns As String
        ''' <summary>
        ''' All rows of the table in the layout of Sql; Stamps holds the Database.Version each row
        ''' was read at, Synced the one of the last Sync.
        ''' </summary>
        Private ReadOnly Whole As String
        Private Stamps As List(Of Integer)
        Private Synced As Integer
        Private ReadOnly Offset As Integer
        ''' <summary>
        ''' A deleted row stays as Nothing so the position of the others doesn't change.
        ''' </summary>
        Private Rows As List(Of Object())
        Private Pos As Integer
        Private mRecordCount As Integer
        Private ReadOnly mFields As New Fields(Nothing)
        ''' <summary>
        ''' 0 none, 1 Edit, 2 AddNew; Buffer holds the record being edited.
        ''' </summary>
        Private EditMode As Integer
        Private Buffer() As Object
        Private Dirty() As Boolean
        Private mIndex As String = ""
        Private mNoMatch As Boolean

        Friend Sub New(ByVal Db As Database, ByVal Source As String, ByVal TableType As Boolean)
            Me.Db = Db
            Me.Source = Source
            Dim s As String = Translate(Source)
            Dim m As Match = Regex.Match(s, "^\s*(\[[^\]]+\]|\w+)\s*$")
            If m.Success Then
                IsTableType = TableType
                s = "SELECT * FROM " & m.Groups(1).Value
            End If
            m = Regex.Match(s, "^\s*SELECT\s+(?!DISTINCT\b)([^()]+?)\s+FROM\s+(\[[^\]]+\]|\w+)((?:\s+(?:WHERE|ORDER)\b.*?)?)\s*;?\s*$", Opt)
            If m.Success AndAlso Not Regex.IsMatch(m.Groups(3).Value, "\b(JOIN|GROUP|UNION)\b", Opt) AndAlso
                    Not Regex.IsMatch(m.Groups(1).Value, "\bAS\b", Opt) Then
                TableName = Unquote(m.Groups(2).Value)
                Columns = m.Groups(1).Value
                Offset = 1
                Whole = "SELECT _rowid_ AS DaoRowId, " & Columns & " FROM " & Q(TableName)
                s = Whole & m.Groups(3).Value
            End If
            Sql = s
            Load()
            If TableName IsNot Nothing Then
                Dim Auto As Field = Db.TableDefs(TableName).Fields.List.Find(Function(f) f.Auto)
                If Auto IsNot Nothing Then
                    For Each f As Field In mFields.List
                        f.Auto = String.Equals(f.Name, Auto.Name, StringComparison.OrdinalIgnoreCase)
                    Next
                End If
            End If
        End Sub

        Private Sub Load()
            Dim Names() As String = Nothing, Decls() As String = Nothing
            Rows = Db.Query(Sql, Names, Decls)
            Synced = Database.Version
            Stamps = Enumerable.Repeat(Synced, Rows.Count).ToList
            mRecordCount = Rows.Count
            Pos = 0
            EditMode = 0
            If mFields.Count > 0 Then Return
            For i As Integer = Offset To Names.Length - 1
                Dim f As Field = New Field(Names(i), 0).SetDecl(Decls(i))
                f.Rs = Me
                f.Ordinal = i
                mFields.List.Add(f)
            Next
        End Sub

        ''' <summary>
        ''' The SQL or table name it was opened with.
        ''' </summary>
        Public ReadOnly Property Name As String
            Get
                Return Source
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return mFields
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return mRecordCount
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return Pos >= Rows.Count
            End Get
        End Property

        Public ReadOnly Property NoMatch As Boolean
            Get
                Return mNoMatch
            End Get
        End Property

        ''' <summary>
        ''' The current index of a table-type recordset ("" until set); any other recordset throws.
        ''' </summary>
        Public Property Index As String
            Get
                If Not IsTableType Then Throw Fail(3251, "Operation is not supported for this type of object.")
                Return mIndex
            End Get
            Set(ByVal value As String)
                If Not IsTableType Then Throw Fail(3251, "Operation is not supported for this type of object.")
                mIndex = Db.TableDefs(TableName).Indexes(value).Name
            End Set
        End Property

        Public Sub MoveFirst()
            Sync()
            Pos = 0
            Settle(1, True)
        End Sub

        Public Sub MoveLast(Optional ByVal Options As Object = Nothing)
            Sync()
            Pos = Rows.Count - 1
            Settle(-1, True)
        End Sub

        Public Sub MoveNext()
            If EOF Then Throw Fail(3021, "No current record.")
            Pos += 1
            Settle(1, False)
        End Sub

        ''' <summary>
        ''' Steps over deleted rows; a move drops a pending Edit/AddNew as in DAO.
        ''' </summary>
        Private Sub Settle(ByVal Stepping As Integer, ByVal MustLand As Boolean)
            EditMode = 0
            While Pos >= 0 AndAlso Pos < Rows.Count AndAlso Rows(Pos) Is Nothing
                Pos += Stepping
            End While
            If Pos < 0 Then Pos = Rows.Count
            If MustLand AndAlso EOF Then Throw Fail(3021, "No current record.")
        End Sub

        ''' <summary>
        ''' The current row, read again if anything was written since it was read.
        ''' </summary>
        Private Function Current() As Object()
            If Pos >= Rows.Count OrElse Rows(Pos) Is Nothing Then Throw Fail(3021, "No current record.")
            If Stale(Pos) Then
                Dim Found As List(Of Object()) = Db.QueryRows(Whole & " WHERE _rowid_ = @p0", Rows(Pos)(0))
                If Found.Count = 0 Then Throw Fail(3167, "Record is deleted.")
                Rows(Pos) = Found(0)
                Stamps(Pos) = Database.Version
            End If
            Return Rows(Pos)
        End Function

        Private Function Stale(ByVal i As Integer) As Boolean
            Return TableName IsNot Nothing AndAlso Stamps(i) <> Database.Version
        End Function

        ''' <summary>
        ''' Reads every row again if anything was written since the last time. A row deleted elsewhere
        ''' stays stale in a dynaset and leaves a table-type recordset, which also takes new rows.
        ''' </summary>
        Private Sub Sync()
            If TableName Is Nothing OrElse Synced = Database.Version Then Return
            Synced = Database.Version
            Dim All As List(Of Object()) = Db.QueryRows(Whole)
            Dim ById As Dictionary(Of Integer, Object()) = All.ToDictionary(Function(Row) CInt(Row(0)))
            For i As Integer = 0 To Rows.Count - 1
                If Rows(i) Is Nothing Then Continue For
                Dim Row As Object() = Nothing
                If ById.TryGetValue(CInt(Rows(i)(0)), Row) Then
                    Rows(i) = Row
                    Stamps(i) = Synced
                    ById.Remove(CInt(Row(0)))
                ElseIf IsTableType Then
                    Rows(i) = Nothing
                    mRecordCount -= 1
                End If
            Next
            If Not IsTableType Then Return
            For Each Row As Object() In All.Where(Function(r) ById.ContainsKey(CInt(r(0))))
                Rows.Add(Row)
                Stamps.Add(Synced)
                mRecordCount += 1
            Next
        End Sub

        Private Sub CheckUpdatable()
            If TableName Is Nothing Then Throw Fail(3027, "Cannot update. Database or object is read-only.")
        End Sub

        Friend Function GetValue(ByVal Ordinal As Integer) As Object
            Return If(EditMode <> 0, Buffer(Ordinal), Current()(Ordinal))
        End Function

        Friend Sub SetValue(ByVal Ordinal As Integer, ByVal Value As Object)
            If EditMode = 0 Then Throw Fail(3020, "Update or CancelUpdate without AddNew or Edit.")
            Try
                Buffer(Ordinal) = Conv(Value, mFields.List(Ordinal - Offset).DaoType)
            Catch ex As Exception
                Throw Fail(3421, "Data type conversion error.")
            End Try
            Dirty(Ordinal) = True
        End Sub

        Friend Function IsDirty(ByVal Ordinal As Integer) As Boolean
            Return EditMode <> 0 AndAlso Dirty(Ordinal)
        End Function

        Public Sub Edit()
            CheckUpdatable()
            Buffer = CType(Current().Clone, Object())
            Dirty = New Boolean(Buffer.Length - 1) {}
            EditMode = 1
        End Sub

        ''' <summary>
        ''' The AutoNumber is given out here, so it can be read before Update.
        ''' </summary>
        Public Sub AddNew()
            CheckUpdatable()
            Buffer = Enumerable.Repeat(Of Object)(DBNull.Value, Offset + mFields.Count).ToArray
            Dirty = New Boolean(Buffer.Length - 1) {}
            Dim Auto As Field = mFields.List.Find(Function(f) f.Auto)
            If Auto IsNot Nothing Then
                Buffer(Auto.Ordinal) = Db.QueryRows("SELECT MAX(IFNULL((SELECT seq FROM sqlite_sequence WHERE name = @p0), 0), " &
                                                    "IFNULL((SELECT MAX(_rowid_) FROM " & Q(TableName) & "), 0)) + 1", TableName)(0)(0)
                Dirty(Auto.Ordinal) = True
            End If
            EditMode = 2
        End Sub

        ''' <summary>
        ''' Writes the changed fields. A new record joins the end of the recordset and the record
        ''' current before AddNew stays current.
        ''' </summary>
        Public Sub Update(Optional ByVal UpdateType As Integer = UpdateTypeEnum.dbUpdateRegular, Optional ByVal Force As Boolean = False)
            If EditMode = 0 Then Throw Fail(3020, "Update or CancelUpdate without AddNew or Edit.")
            Dim Changed As List(Of Field) = mFields.List.FindAll(Function(f) Dirty(f.Ordinal))
            Dim Values As Object() = Changed.Select(Function(f) Buffer(f.Ordinal)).ToArray
            If EditMode = 2 Then
                Db.Run("INSERT INTO " & Q(TableName) & If(Changed.Count = 0, " DEFAULT VALUES",
                       " (" & String.Join(", ", Changed.Select(Function(f) Q(f.Name))) & ") VALUES (" &
                       String.Join(", ", Changed.Select(Function(f, i) "@p" & i)) & ")"), Values)
                Rows.AddRange(Db.QueryRows(Whole & " WHERE _rowid_ = last_insert_rowid()"))
                Stamps.Add(Database.Version)
                mRecordCount += 1
            ElseIf Changed.Count > 0 Then
                Db.Run("UPDATE " & Q(TableName) & " SET " & String.Join(", ", Changed.Select(Function(f, i) Q(f.Name) & " = @p" & i)) &
                       " WHERE _rowid_ = @p" & Changed.Count, Values.Concat({Buffer(0)}).ToArray)
                Rows(Pos) = Buffer
            End If
            EditMode = 0
        End Sub

        Public Sub Delete()
            CheckUpdatable()
            Db.Run("DELETE FROM " & Q(TableName) & " WHERE _rowid_ = @p0", Current()(0))
            Rows(Pos) = Nothing
            mRecordCount -= 1
            EditMode = 0
        End Sub

        Public Sub Requery(Optional ByVal NewQueryDef As Object = Nothing)
            Load()
        End Sub

        Public Sub Close()
            Rows = New List(Of Object())
            EditMode = 0
        End Sub

        ''' <summary>
        ''' Criteria of the form "Field = value"; the first match becomes current.
        ''' </summary>
        Public Sub FindFirst(ByVal Criteria As String)
            Dim m As Match = Regex.Match(Criteria, "^\s*\[?([^\]=\s]+)\]?\s*=\s*(.*?)\s*$")
            If Not m.Success Then Throw Fail(3077, "Syntax error in expression.")
            Dim Ordinal As Integer = mFields(m.Groups(1).Value).Ordinal
            Dim Key As String = m.Groups(2).Value.Trim("'"c, """"c)
            mNoMatch = Not Locate(Function(Row) Same(Row(Ordinal), Key))
        End Sub

        ''' <summary>
        ''' Finds the first record whose current-index fields equal Key; only "=" is supported.
        ''' </summary>
        Public Sub Seek(ByVal Comparison As String, ByVal ParamArray Key() As Object)
            If Not IsTableType OrElse Comparison.Trim <> "=" Then Throw Fail(3251, "Operation is not supported for this type of object.")
            If mIndex = "" Then Throw Fail(3019, "Operation invalid without a current index.")
            Dim Ordinals As List(Of Integer) = Db.TableDefs(TableName).Indexes(mIndex).Fields.List.Select(Function(f) mFields(f.Name).Ordinal).ToList
            mNoMatch = Not Locate(Function(Row) Enumerable.Range(0, Key.Length).All(Function(k) Same(Row(Ordinals(k)), Key(k))))
        End Sub

        Private Function Locate(ByVal Test As Func(Of Object(), Boolean)) As Boolean
            EditMode = 0
            Sync()
            For i As Integer = 0 To Rows.Count - 1
                If Rows(i) IsNot Nothing AndAlso Not Stale(i) AndAlso Test(Rows(i)) Then
                    Pos = i
                    Return True
                End If
            Next
            Return False
        End Function

        Private Shared Function Same(ByVal a As Object, ByVal b As Object) As Boolean
            If IsDBNull(a) OrElse IsDBNull(b) Then Return False
            If IsNumeric(a) AndAlso IsNumeric(b) Then Return CDbl(a) = CDbl(b)
            Return String.Equals(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
        End Function

    End Class

End Namespace
