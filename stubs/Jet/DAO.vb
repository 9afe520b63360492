' Stand-in for DAO 3.6 ("Microsoft DAO 3.6 Object Library"), backed by SQLite through
' Mono.Data.Sqlite, on the same engine as the Jet OLE DB stand-in.
' DBEngine creates and opens databases; Database has TableDefs, CreateTableDef, Execute and Close;
' a TableDef is a table of the file, with its Fields and Indexes, or a linked table (Connect
' "MS Access;pwd=...;DATABASE=<file>" and SourceTableName), which reads and writes the table of the
' other file.
Imports System.Collections
Imports OleDb

Namespace DAO

    Public Enum TableDefAttributeEnum
        dbAttachedTable = &H40000000
        dbSystemObject = &H80000002
    End Enum

    Public Class DBEngine

        ' The locale string (";LANGID=...;CP=...;pwd=...") is accepted; the password is not used.
        Public Function CreateDatabase(Name As String, Locale As String, Optional Options As Object = Nothing) As Database
            Return New Database(JetDb.Open(Name, True))
        End Function

        Public Function OpenDatabase(Name As String, Optional Options As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Connect As Object = Nothing) As Database
            ' Options, ReadOnly and Connect are ignored and the file is opened the same way each
            ' time, while DAO honours exclusive and read-only opening and takes the password from
            ' Connect.
            Return New Database(JetDb.Open(Name, False))
        End Function

    End Class

    Public Class DBEngineClass
        Inherits DBEngine
    End Class

    Public Class Database

        Friend ReadOnly Db As JetDb

        Friend Sub New(db As JetDb)
            Me.Db = db
            TableDefs = New TableDefs(Me)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Db.FilePath
            End Get
        End Property

        Public ReadOnly Property TableDefs As TableDefs

        Public Function CreateTableDef(Optional Name As Object = Nothing, Optional Attributes As Object = Nothing, Optional SourceTableName As Object = Nothing, Optional Connect As Object = Nothing) As TableDef
            Dim td As New TableDef With {.Name = If(Name Is Nothing, "", CStr(Name))}
            If Attributes IsNot Nothing Then td.Attributes = CInt(Attributes)
            If SourceTableName IsNot Nothing Then td.SourceTableName = CStr(SourceTableName)
            If Connect IsNot Nothing Then td.Connect = CStr(Connect)
            Return td
        End Function

        Public Sub Execute(Query As String, Optional Options As Object = Nothing)
            ' Options such as dbFailOnError are ignored here, while in DAO they decide whether a
            ' partial failure raises an error and is rolled back.
            Db.Execute(Query, Nothing, CommandBehavior.Default)
        End Sub

        Public Sub Close()
            Db.Dispose()
        End Sub

    End Class

    ' A DAO collection: Count, Item by position or name, For Each, Append.
    Public MustInherit Class DaoCollection(Of T As Class)
        Implements IEnumerable

        Friend ReadOnly Items As New List(Of T)

        Friend MustOverride Function KeyOf(item As T) As String

        Friend Overridable Function List() As List(Of T)
            Return Items
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As T
            Get
                Dim l = List()
                If TypeOf Index Is String Then
                    Dim found = l.Find(Function(x) String.Equals(KeyOf(x), CStr(Index), StringComparison.OrdinalIgnoreCase))
                    ' A missing name throws IndexOutOfRangeException, where DAO raises error 3265,
                    ' item not found in this collection; a bad position throws the
                    ' ArgumentOutOfRangeException of List(Of T).
                    If found Is Nothing Then Throw New IndexOutOfRangeException("Élément '" & CStr(Index) & "' non trouvé dans cette collection.")
                    Return found
                End If
                Return l(CInt(Index))
            End Get
        End Property

        ''' <summary>
        ''' Only adds to the in-memory list: a duplicate name is not rejected as in DAO, and a Field
        ''' or Index appended to a TableDef already in the file adds nothing to the table.
        ''' </summary>
        Public Overridable Sub Append([Object] As Object)
            Items.Add(DirectCast([Object], T))
        End Sub

        ''' <summary>
        ''' Does nothing, unlike DAO, which re-reads the collection; TableDefs are read afresh on
        ''' each access anyway, but a TableDef keeps the Fields and Indexes it first read.
        ''' </summary>
        Public Sub Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List().GetEnumerator()
        End Function

    End Class

    Public Class TableDefs
        Inherits DaoCollection(Of TableDef)

        Private ReadOnly _db As Database

        Friend Sub New(db As Database)
            _db = db
        End Sub

        Friend Overrides Function KeyOf(item As TableDef) As String
            Return item.Name
        End Function

        ' The tables of the file, then the linked tables, read afresh each time.
        Friend Overrides Function List() As List(Of TableDef)
            Dim res As New List(Of TableDef)
            For Each r In _db.Db.Rows("SELECT name FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite\_%' ESCAPE '\' ORDER BY name")
                Dim name = CStr(r(0))
                res.Add(New TableDef(_db, name, "main", name) With {
                    .Attributes = If(name.StartsWith("MSys", StringComparison.OrdinalIgnoreCase), TableDefAttributeEnum.dbSystemObject, 0)})
            Next
            For Each link In _db.Db.FreshLinks()
                res.Add(New TableDef(_db, link.Key, Nothing, link.Value(1)) With {
                    .Attributes = TableDefAttributeEnum.dbAttachedTable, .Connect = link.Value(2), .SourceTableName = link.Value(1)})
            Next
            Return res
        End Function

        Public Overrides Sub Append([Object] As Object)
            DirectCast([Object], TableDef).Create(_db)
        End Sub

    End Class

    Public Class TableDef

        Private _db As Database
        Private _schema As String
        Private _table As String
        Private _fields As Fields
        Private _indexes As Indexes

        Public Sub New()
        End Sub

        Friend Sub New(db As Database, name As String, schema As String, table As String)
            _db = db
            Me.Name = name
            _schema = schema
            _table = table
        End Sub

        Public Property Name As String = ""
        Public Property Attributes As Integer
        Public Property Connect As String = ""
        Public Property SourceTableName As String = ""

        Public ReadOnly Property Fields As Fields
            Get
                If _fields Is Nothing Then _fields = If(_db Is Nothing, New Fields(), ReadFields())
                Return _fields
            End Get
        End Property

        Public ReadOnly Property Indexes As Indexes
            Get
                If _indexes Is Nothing Then _indexes = If(_db Is Nothing, New Indexes(), ReadIndexes())
                Return _indexes
            End Get
        End Property

        Public Function CreateField(Optional Name As Object = Nothing, Optional Type As Object = Nothing, Optional Size As Object = Nothing) As Field
            Return New Field With {
                .Name = If(Name Is Nothing, "", CStr(Name)),
                .Type = If(Type Is Nothing, DaoTypes.dbText, CShort(Type)),
                .Size = If(Size Is Nothing, 0, CInt(Size))}
        End Function

        Public Function CreateIndex(Optional Name As Object = Nothing) As Index
            Return New Index With {.Name = If(Name Is Nothing, "", CStr(Name))}
        End Function

        ' The schema name of the table's file: main, or the attached file of a link.
        Private Function Schema() As String
            If _schema Is Nothing Then _schema = _db.Db.Attach(OleDbConnection.ConnectValue(Connect, "DATABASE"))
            Return _schema
        End Function

        Private Function ReadFields() As Fields
            Dim res As New Fields
            For Each c In _db.Db.TableInfo(_table, Schema())
                Dim size As Integer
                Dim type = DaoTypes.FromDecl(CStr(c(2)), size)
                res.Items.Add(New Field With {
                    .Name = CStr(c(1)), .Type = type, .Size = size,
                    .Attributes = If(type = DaoTypes.dbText OrElse type = DaoTypes.dbMemo, 2, 1) Or 32,
                    .Required = CInt(c(3)) <> 0,
                    .DefaultValue = If(TypeOf c(4) Is DBNull, "", CStr(c(4))),
                    .OrdinalPosition = CShort(c(0))})
            Next
            Return res
        End Function

        Private Function ReadIndexes() As Indexes
            Dim res As New Indexes
            Dim info = _db.Db.TableInfo(_table, Schema())
            Dim key = info.Where(Function(c) CInt(c(5)) > 0).OrderBy(Function(c) CInt(c(5))).ToList()
            If key.Count > 0 Then
                Dim pk As New Index With {.Name = "PrimaryKey", .Primary = True, .Unique = True, .Required = True}
                For Each c In key
                    pk.FieldList.Items.Add(New Field With {.Name = CStr(c(1))})
                Next
                res.Items.Add(pk)
            End If
            For Each ix In _db.Db.Rows("PRAGMA " & Schema() & ".index_list(" & JetSql.Bracket(_table) & ")")
                If CStr(ix(3)) = "pk" Then Continue For
                Dim sqlName = CStr(ix(1))
                Dim prefix = _table & "."
                Dim index As New Index With {
                    .Name = If(sqlName.StartsWith(prefix, StringComparison.OrdinalIgnoreCase), sqlName.Substring(prefix.Length), sqlName),
                    .Unique = CInt(ix(2)) <> 0}
                For Each col In _db.Db.Rows("PRAGMA " & Schema() & ".index_info(" & JetSql.Bracket(sqlName) & ")")
                    index.FieldList.Items.Add(New Field With {.Name = CStr(col(2))})
                Next
                res.Items.Add(index)
            Next
            Return res
        End Function

        ' TableDefs.Append: a link, or a table built from the fields and indexes.
        Friend Sub Create(db As Database)
            If Connect <> "" Then
                Dim file = OleDbConnection.ConnectValue(Connect, "DATABASE")
                db.Db.AddLink(Name, IO.Path.GetFullPath(file), If(SourceTableName = "", Name, SourceTableName), Connect)
            Else
                If Fields.Count = 0 Then Throw New OleDbException("La table '" & Name & "' n'a pas de champ.")
                Dim cols = Fields.Items.Select(Function(f, i) New With {f, i}).
                    OrderBy(Function(x) x.f.OrdinalPosition).ThenBy(Function(x) x.i).
                    Select(Function(x) JetDb.ColumnSql(x.f.Name, DaoTypes.ToDecl(x.f.Type, x.f.Size), x.f.Required, False, CStr(If(x.f.DefaultValue, "")))).ToList()
                Dim primary = Indexes.Items.FirstOrDefault(Function(ix) ix.Primary)
                db.Db.CreateTable(Name, cols, If(primary Is Nothing, Nothing, primary.FieldList.Items.Select(Function(f) f.Name).ToList()))
                ' Required and IgnoreNulls of these indexes are not applied; only the name, Unique
                ' and the field list reach CREATE INDEX.
                For Each ix In Indexes.Items.Where(Function(x) Not x.Primary)
                    db.Db.Exec("CREATE " & If(ix.Unique, "UNIQUE ", "") & "INDEX " & JetSql.Bracket(JetDb.IndexName(Name, ix.Name)) & " ON " & JetSql.Bracket(Name) &
                               " (" & String.Join(", ", ix.FieldList.Items.Select(Function(f) JetSql.Bracket(f.Name))) & ")")
                Next
            End If
            _db = db
            _schema = If(Connect = "", "main", Nothing)
            _table = If(Connect = "", Name, If(SourceTableName = "", Name, SourceTableName))
            _fields = Nothing
            _indexes = Nothing
        End Sub

    End Class

    Public Class Fields
        Inherits DaoCollection(Of Field)

        Friend Overrides Function KeyOf(item As Field) As String
            Return item.Name
        End Function

    End Class

    Public Class Field
        Public Property Name As String = ""
        Public Property Type As Short
        Public Property Size As Integer
        Public Property Attributes As Integer
        Public Property DefaultValue As Object = ""
        Public Property OrdinalPosition As Short
        Public Property Required As Boolean
    End Class

    Public Class Indexes
        Inherits DaoCollection(Of Index)

        Friend Overrides Function KeyOf(item As Index) As String
            Return item.Name
        End Function

    End Class

    Public Class Index
        Public Property Name As String = ""
        Public Property Primary As Boolean
        Public Property Unique As Boolean
        Public Property Required As Boolean
        Public Property IgnoreNulls As Boolean

        Friend ReadOnly FieldList As New Fields

        ' The index's fields; set from another index's Fields or from "a;b" (DAO's "+a;-b").
        Public Property Fields As Object
            Get
                Return FieldList
            End Get
            Set(value As Object)
                FieldList.Items.Clear()
                If TypeOf value Is Fields Then
                    For Each f In DirectCast(value, Fields).Items
                        FieldList.Items.Add(New Field With {.Name = f.Name})
                    Next
                ElseIf value IsNot Nothing Then
                    For Each part In CStr(value).Split(";"c)
                        ' The sign is dropped, so "-b" is indexed ascending, whereas DAO makes it
                        ' descending.
                        Dim n = part.Trim().TrimStart("+"c, "-"c)
                        If n <> "" Then FieldList.Items.Add(New Field With {.Name = n})
                    Next
                End If
            End Set
        End Property
    End Class

    ' DAO's field type numbers and the SQLite column types of the engine.
    Friend Module DaoTypes
        Friend Const dbBoolean As Short = 1
        Friend Const dbByte As Short = 2
        Friend Const dbInteger As Short = 3
        Friend Const dbLong As Short = 4
        Friend Const dbCurrency As Short = 5
        Friend Const dbSingle As Short = 6
        Friend Const dbDouble As Short = 7
        Friend Const dbDate As Short = 8
        Friend Const dbBinary As Short = 9
        Friend Const dbText As Short = 10
        Friend Const dbLongBinary As Short = 11
        Friend Const dbMemo As Short = 12
        Friend Const dbDecimal As Short = 20

        Friend Function FromDecl(decl As String, ByRef size As Integer) As Short
            Dim d = decl.ToUpperInvariant()
            If d.StartsWith("VARCHAR") OrElse d.StartsWith("CHAR") Then
                Dim open = d.IndexOf("("c)
                size = If(open > 0, CInt(Val(d.Substring(open + 1))), 255)
                Return dbText
            End If
            Select Case d
                Case "LONGTEXT", "TEXT", "MEMO" : size = 0 : Return dbMemo
                Case "TINYINT" : size = 1 : Return dbByte
                Case "SMALLINT" : size = 2 : Return dbInteger
                Case "INT", "INTEGER" : size = 4 : Return dbLong
                Case "FLOAT" : size = 4 : Return dbSingle
                Case "DOUBLE" : size = 8 : Return dbDouble
                Case "CURRENCY" : size = 8 : Return dbCurrency
                Case "DATETIME" : size = 8 : Return dbDate
                Case "BIT" : size = 1 : Return dbBoolean
                Case "DECIMAL" : size = 16 : Return dbDecimal
                Case "BLOB" : size = 0 : Return dbLongBinary
            End Select
            size = 255
            Return dbText
        End Function

        Friend Function ToDecl(type As Short, size As Integer) As String
            Select Case type
                Case dbBoolean : Return "BIT"
                Case dbByte : Return "TINYINT"
                Case dbInteger : Return "SMALLINT"
                Case dbLong : Return "INT"
                Case dbCurrency : Return "CURRENCY"
                Case dbSingle : Return "FLOAT"
                Case dbDouble : Return "DOUBLE"
                Case dbDate : Return "DATETIME"
                ' FromDecl reads BLOB back as dbLongBinary, so a field created as dbBinary reports
                ' type 11, not 9 as in DAO.
                Case dbBinary, dbLongBinary : Return "BLOB"
                Case dbMemo : Return "LONGTEXT"
                Case dbDecimal : Return "DECIMAL"
            End Select
            ' Any other type number, such as dbGUID, becomes VARCHAR here and reads back as
            ' dbText.
            Return "VARCHAR(" & If(size > 0, size, 255) & ")"
        End Function
    End Module

End Namespace
