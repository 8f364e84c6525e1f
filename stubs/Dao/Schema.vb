' Part of the DAO 3.6 stand-in: TableDefs/TableDef, Fields/Field, Indexes/Index and Field.Properties
' over a SQLite schema. Changes made through these objects on an existing table are DDL at once:
' Fields.Append adds a column, Fields.Delete drops it, Field.Name and TableDef.Name rename.
Imports System.Text.RegularExpressions

Namespace dao

    Public Class TableDefs

        Private ReadOnly Db As Database
        Private ReadOnly Kind As String

        Friend Sub New(ByVal Db As Database, ByVal Kind As String)
            Me.Db = Db
            Me.Kind = Kind
        End Sub

        Private Function Names() As List(Of String)
            Return Db.QueryRows("SELECT name FROM sqlite_master WHERE type = @p0 AND name NOT LIKE 'sqlite%' ORDER BY rowid", Kind).
                Select(Function(r) CStr(r(0))).ToList
        End Function

        ''' <summary>
        ''' By name (any case) or position; a missing one throws 3265.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As TableDef
            Get
                Dim All As List(Of String) = Names()
                Dim Name As String = Nothing
                If TypeOf Index Is String Then
                    Name = All.Find(Function(s) String.Equals(s, CStr(Index), StringComparison.OrdinalIgnoreCase))
                ElseIf CInt(Index) >= 0 AndAlso CInt(Index) < All.Count Then
                    Name = All(CInt(Index))
                End If
                If Name Is Nothing Then Throw Fail(3265, "Item not found in this collection.")
                Return New TableDef(Db, Name, False)
            End Get
        End Property

        Public ReadOnly Property Count As Short
            Get
                Return CShort(Names().Count)
            End Get
        End Property

        ''' <summary>
        ''' Creates the table with its fields and the indexes appended to it.
        ''' </summary>
        Public Sub Append(ByVal [Object] As Object)
            Dim Tbl As TableDef = CType([Object], TableDef)
            If Tbl.Fields.Count = 0 Then Throw Fail(3264, "No field defined--cannot append TableDef or Index.")
            Db.Run("CREATE TABLE " & Q(Tbl.Name) & " (" & String.Join(", ", Tbl.Fields.List.Select(Function(f) ColumnSql(f))) & ")")
            Dim Appended As List(Of Index) = Tbl.Indexes.List
            Tbl.IsNew = False
            For Each Ndx As Index In Appended
                Tbl.Indexes.Create(Ndx)
            Next
        End Sub

        Public Sub Delete(ByVal Name As String)
            Db.Run("DROP " & Kind & " " & Q(Item(Name).Name))
        End Sub

    End Class

    Public Class TableDef

        Friend ReadOnly Db As Database
        ''' <summary>
        ''' True from CreateTableDef until TableDefs.Append.
        ''' </summary>
        Friend IsNew As Boolean
        Private mName As String
        Private ReadOnly mFields As Fields
        Private mIndexes As Indexes

        Friend Sub New(ByVal Db As Database, ByVal Name As String, ByVal IsNew As Boolean)
            Me.Db = Db
            mName = Name
            Me.IsNew = IsNew
            mFields = New Fields(Me)
            If IsNew Then Return
            Dim Sql As String = CStr(Db.QueryRows("SELECT sql FROM sqlite_master WHERE name = @p0", Name)(0)(0))
            For Each r As Object() In Db.QueryRows("SELECT name, type, pk FROM pragma_table_info(@p0)", Name)
                Dim f As Field = New Field(CStr(r(0)), 0).SetDecl(CStr(r(1)))
                f.Pk = CInt(r(2)) > 0
                f.Auto = f.Pk AndAlso f.DaoType = DataTypeEnum.dbLong AndAlso Regex.IsMatch(Sql, "\bAUTOINCREMENT\b", Opt)
                f.Tbl = Me
                mFields.List.Add(f)
            Next
        End Sub

        Public Property Name As String
            Get
                Return mName
            End Get
            Set(ByVal value As String)
                If Not IsNew Then Db.Run("ALTER TABLE " & Q(mName) & " RENAME TO " & Q(value))
                mName = value
            End Set
        End Property

        ''' <summary>
        ''' Only meaningful for linked tables, which SQLite files don't have.
        ''' </summary>
        Public Property SourceTableName As String

        Public ReadOnly Property Fields As Fields
            Get
                Return mFields
            End Get
        End Property

        Public ReadOnly Property Indexes As Indexes
            Get
                If mIndexes Is Nothing Then mIndexes = New Indexes(Me)
                Return mIndexes
            End Get
        End Property

        ''' <summary>
        ''' A Text field is 255 characters unless Size says otherwise.
        ''' </summary>
        Public Function CreateField(ByVal Name As String, ByVal [Type] As Object, Optional ByVal Size As Object = Nothing) As Field
            Dim f As New Field(Name, CShort([Type]))
            If Size IsNot Nothing Then f.Size = CInt(Size)
            Return f
        End Function

        Public Function CreateIndex(ByVal Name As String) As Index
            Return New Index(Name)
        End Function

    End Class

    Public Class Fields
        Implements IEnumerable

        Friend ReadOnly List As New List(Of Field)
        ''' <summary>
        ''' The table whose columns these are; Nothing for a recordset's or an index's fields.
        ''' </summary>
        Private ReadOnly Tbl As TableDef

        Friend Sub New(ByVal Tbl As TableDef)
            Me.Tbl = Tbl
        End Sub

        Private ReadOnly Property OfExistingTable As Boolean
            Get
                Return Tbl IsNot Nothing AndAlso Not Tbl.IsNew
            End Get
        End Property

        ''' <summary>
        ''' By name (any case; the first of equal names) or position; a missing one throws 3265.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Dim f As Field = Nothing
                If TypeOf Index Is String Then
                    f = List.Find(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                ElseIf CInt(Index) >= 0 AndAlso CInt(Index) < List.Count Then
                    f = List(CInt(Index))
                End If
                If f Is Nothing Then Throw Fail(3265, "Item not found in this collection.")
                Return f
            End Get
        End Property

        Public ReadOnly Property Count As Short
            Get
                Return CShort(List.Count)
            End Get
        End Property

        ''' <summary>
        ''' On an existing table this adds the column; a name already there throws 3191.
        ''' </summary>
        Public Sub Append(ByVal [Object] As Object)
            Dim f As Field = CType([Object], Field)
            If OfExistingTable Then
                Tbl.Db.Run("ALTER TABLE " & Q(Tbl.Name) & " ADD COLUMN " & ColumnSql(f))
            ElseIf List.Exists(Function(x) String.Equals(x.Name, f.Name, StringComparison.OrdinalIgnoreCase)) Then
                Throw Fail(3191, "Cannot define field more than once.")
            End If
            f.Tbl = Tbl
            List.Add(f)
        End Sub

        ''' <summary>
        ''' On an existing table this drops the column.
        ''' </summary>
        Public Sub Delete(ByVal Name As String)
            Dim f As Field = Item(Name)
            If OfExistingTable Then Tbl.Db.Run("ALTER TABLE " & Q(Tbl.Name) & " DROP COLUMN " & Q(f.Name))
            List.Remove(f)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator
        End Function

    End Class

    ''' <summary>
    ''' A table column (Tbl set), a recordset column (Rs set, Value works) or a field not yet appended.
    ''' </summary>
    Public Class Field

        Friend Tbl As TableDef
        Friend Rs As Recordset
        Friend Ordinal As Integer
        Friend DaoType As Short
        ''' <summary>
        ''' AutoNumber; Pk: the column is (part of) the table's primary key.
        ''' </summary>
        Friend Auto, Pk As Boolean
        Private mName As String
        Private mSize As Integer = 255
        Private mAllowZeroLength As Boolean

        Friend Sub New(ByVal Name As String, ByVal DaoType As Short)
            mName = Name
            Me.DaoType = DaoType
        End Sub

        ''' <summary>
        ''' Takes type, size and AllowZeroLength from a declared type such as "ZEROLENGTH VARCHAR(50)".
        ''' </summary>
        Friend Function SetDecl(ByVal Decl As String) As Field
            Dim u As String = If(Decl, "").ToUpperInvariant
            mAllowZeroLength = u.Contains("ZEROLENGTH")
            Dim m As Match = Regex.Match(u.Replace("ZEROLENGTH", ""), "^\s*(\w*)\s*(?:\(\s*(\d+))?")
            DaoType = TypeOfName(m.Groups(1).Value)
            If m.Groups(2).Success Then mSize = CInt(m.Groups(2).Value)
            Return Me
        End Function

        Private ReadOnly Property IsTableColumn As Boolean
            Get
                Return Tbl IsNot Nothing AndAlso Not Tbl.IsNew AndAlso Rs Is Nothing
            End Get
        End Property

        ''' <summary>
        ''' Setting it on a table column renames the column.
        ''' </summary>
        Public Property Name As String
            Get
                Return mName
            End Get
            Set(ByVal value As String)
                If IsTableColumn Then Tbl.Db.Run("ALTER TABLE " & Q(Tbl.Name) & " RENAME COLUMN " & Q(mName) & " TO " & Q(value))
                mName = value
            End Set
        End Property

        Public ReadOnly Property [Type] As Short
            Get
                Return DaoType
            End Get
        End Property

        ''' <summary>
        ''' Characters for Text, bytes for the fixed types, 0 for Memo and Long Binary.
        ''' </summary>
        Public Property Size As Integer
            Get
                Select Case DaoType
                    Case DataTypeEnum.dbText : Return mSize
                    Case DataTypeEnum.dbBoolean : Return 1
                    Case DataTypeEnum.dbInteger : Return 2
                    Case DataTypeEnum.dbLong, DataTypeEnum.dbSingle : Return 4
                    Case DataTypeEnum.dbDouble, DataTypeEnum.dbDate, DataTypeEnum.dbBigInt : Return 8
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal value As Integer)
                mSize = value
            End Set
        End Property

        ''' <summary>
        ''' dbFixedField (1) or dbVariableField (2), plus dbAutoIncrField (16): an AutoNumber Long reads 17.
        ''' </summary>
        Public Property Attributes As Integer
            Get
                Dim Variable As Boolean = DaoType = DataTypeEnum.dbText OrElse DaoType = DataTypeEnum.dbMemo OrElse DaoType = DataTypeEnum.dbLongBinary
                Return If(Auto, FieldAttributeEnum.dbAutoIncrField, 0) + If(Variable, 2, FieldAttributeEnum.dbFixedField)
            End Get
            Set(ByVal value As Integer)
                Auto = (value And FieldAttributeEnum.dbAutoIncrField) <> 0
            End Set
        End Property

        ''' <summary>
        ''' Setting it on a table column remakes the table with the new declaration.
        ''' </summary>
        Public Property AllowZeroLength As Boolean
            Get
                Return mAllowZeroLength
            End Get
            Set(ByVal value As Boolean)
                mAllowZeroLength = value
                If IsTableColumn Then Tbl.Db.Rebuild(Tbl)
            End Set
        End Property

        Public Property Value As Object
            Get
                If Rs Is Nothing Then Throw Fail(3219, "Invalid operation.")
                Return Rs.GetValue(Ordinal)
            End Get
            Set(ByVal value As Object)
                If Rs Is Nothing Then Throw Fail(3219, "Invalid operation.")
                Rs.SetValue(Ordinal, value)
            End Set
        End Property

        ''' <summary>
        ''' The first chunk after AddNew/Edit replaces the value, later ones are added to it.
        ''' </summary>
        Public Sub AppendChunk(ByVal Val As Object)
            If Rs Is Nothing Then Throw Fail(3219, "Invalid operation.")
            Rs.SetValue(Ordinal, If(Rs.IsDirty(Ordinal), CStr(Value) & CStr(Val), Val))
        End Sub

        ''' <summary>
        ''' DAO's built-in field properties by position: 1 Attributes, 3 Type, 4 Name.
        ''' </summary>
        Public ReadOnly Property Properties(ByVal Index As Object) As [Property]
            Get
                Select Case CInt(Index)
                    Case 1 : Return New [Property](Attributes)
                    Case 3 : Return New [Property](DaoType)
                    Case 4 : Return New [Property](mName)
                End Select
                Throw Fail(3265, "Item not found in this collection.")
            End Get
        End Property

    End Class

    Public Class [Property]

        Private ReadOnly mValue As Object

        Friend Sub New(ByVal Value As Object)
            mValue = Value
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return mValue
            End Get
        End Property

    End Class

    Public Class Indexes

        Friend ReadOnly List As New List(Of Index)
        Private ReadOnly Tbl As TableDef

        ''' <summary>
        ''' An existing table's indexes; its INTEGER PRIMARY KEY (no SQLite index of its own) shows as
        ''' the primary index "idx_" &amp; field, the name ValidatePrimaryKey gives it in Access.
        ''' </summary>
        Friend Sub New(ByVal Tbl As TableDef)
            Me.Tbl = Tbl
            If Tbl.IsNew Then Return
            For Each r As Object() In Tbl.Db.QueryRows("SELECT name, [unique], origin FROM pragma_index_list(@p0)", Tbl.Name)
                Dim Ndx As New Index(CStr(r(0))) With {.Unique = CBool(r(1)), .Primary = CStr(r(2)) = "pk"}
                For Each c As Object() In Tbl.Db.QueryRows("SELECT name FROM pragma_index_info(@p0)", Ndx.Name)
                    Ndx.Fields.List.Add(New Field(CStr(c(0)), 0))
                Next
                List.Add(Ndx)
            Next
            Dim Key As Field = Tbl.Fields.List.Find(Function(f) f.Pk)
            If Key IsNot Nothing AndAlso Not List.Exists(Function(x) x.Primary) Then
                Dim Ndx As New Index("idx_" & Key.Name) With {.Unique = True, .Primary = True}
                Ndx.Fields.List.Add(New Field(Key.Name, 0))
                List.Add(Ndx)
            End If
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Index
            Get
                Dim Ndx As Index = Nothing
                If TypeOf Index Is String Then
                    Ndx = List.Find(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                ElseIf CInt(Index) >= 0 AndAlso CInt(Index) < List.Count Then
                    Ndx = List(CInt(Index))
                End If
                If Ndx Is Nothing Then Throw Fail(3265, "Item not found in this collection.")
                Return Ndx
            End Get
        End Property

        Public ReadOnly Property Count As Short
            Get
                Return CShort(List.Count)
            End Get
        End Property

        ''' <summary>
        ''' On an existing table this creates the index.
        ''' </summary>
        Public Sub Append(ByVal [Object] As Object)
            Dim Ndx As Index = CType([Object], Index)
            If Not Tbl.IsNew Then Create(Ndx)
            List.Add(Ndx)
        End Sub

        Friend Sub Create(ByVal Ndx As Index)
            Tbl.Db.Run("CREATE " & If(Ndx.Unique OrElse Ndx.Primary, "UNIQUE ", "") & "INDEX " & Q(Ndx.Name) & " ON " & Q(Tbl.Name) &
                       " (" & String.Join(", ", Ndx.Fields.List.Select(Function(f) Q(f.Name))) & ")")
        End Sub

    End Class

    Public Class Index

        Private ReadOnly mName As String
        Private ReadOnly mFields As New Fields(Nothing)
        Public Property Primary As Boolean
        Friend Unique As Boolean

        Friend Sub New(ByVal Name As String)
            mName = Name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return mName
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return mFields
            End Get
        End Property

        Public Function CreateField(ByVal Name As String, Optional ByVal [Type] As Object = Nothing) As Field
            Return New Field(Name, CShort(If([Type], 0)))
        End Function

    End Class

End Namespace
