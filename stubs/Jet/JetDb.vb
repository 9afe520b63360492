' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), DAO 3.6 and JRO, backed by
' SQLite through Mono.Data.Sqlite.
' This file is the engine behind all three: one open database file (an .mdb name holding a SQLite
' database). It runs each Jet statement, handles Jet's data definition (CREATE TABLE, ALTER TABLE
' ADD, CREATE INDEX ... WITH PRIMARY, DROP TABLE), INSERT ... SELECT by column name, UPDATE with a
' join, DELETE * FROM, linked tables (kept in MSysJetLinks and read through ATTACH), and gives
' query results with Jet's types (Long as Int32, Short as Int16, dates as DateTime).
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace OleDb

    ''' <summary>
    ''' Runs Jet SQL on a SQLite file instead of a Jet database. Each statement is parsed by JetSql.
    ''' Data definition and a few Jet-only forms are rebuilt as SQLite statements before they run.
    ''' Query rows come back in a DataTable, typed from the declared or observed column types.
    ''' Because the storage is SQLite, the file made here is not a Jet database that the Jet engine
    ''' itself could open.
    ''' </summary>
    Friend NotInheritable Class JetResult
        ' Rows of a query, Nothing for the other statements.
        Public Table As DataTable
        ' Column and key information, when CommandBehavior.KeyInfo is asked for.
        Public Schema As DataTable
        Public Affected As Integer
    End Class

    Friend NotInheritable Class JetDb
        Implements IDisposable

        Friend Const LinkTable As String = "MSysJetLinks"
        Private Const StoredDatePattern As String = "^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$"

        Private ReadOnly _cn As SqliteConnection
        Private ReadOnly _attached As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private _links As Dictionary(Of String, String())

        Public ReadOnly Property FilePath As String

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetTextCollation))
        End Sub

        Private Sub New(path As String, cn As SqliteConnection)
            FilePath = path
            _cn = cn
        End Sub

        ' Opens an existing file, or makes a new one when create is True.
        Public Shared Function Open(path As String, create As Boolean) As JetDb
            Dim full = IO.Path.GetFullPath(path.Trim())
            If create Then
                If File.Exists(full) Then Throw New OleDbException("La base de données '" & full & "' existe déjà.")
            ElseIf Not File.Exists(full) Then
                Throw New OleDbException("Fichier '" & full & "' introuvable.")
            End If
            Dim cn As New SqliteConnection("Data Source=" & full & ";Version=3")
            cn.Open()
            Dim db As New JetDb(full, cn)
            Try
                db.Exec("PRAGMA synchronous=OFF")
                db.Exec("PRAGMA busy_timeout=10000")
                If create Then
                    db.Exec("PRAGMA user_version=1")
                Else
                    db.Scalar("SELECT count(*) FROM sqlite_master")
                End If
            Catch ex As Exception
                db.Dispose()
                Throw New OleDbException("Format de base de données '" & full & "' non reconnu.", ex)
            End Try
            Return db
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _cn.Dispose()
        End Sub

#Region "Statements"

        Public Function Execute(sql As String, values As IList(Of Object), behavior As CommandBehavior) As JetResult
            ' Linked tables are read once per statement.
            _links = Nothing
            Try
                Return Run(sql, values, behavior)
            Finally
                _links = Nothing
            End Try
        End Function

        Private Function Run(sql As String, values As IList(Of Object), behavior As CommandBehavior) As JetResult
            Dim nodes = JetSql.Parse(If(sql, ""))
            If nodes.Count = 0 Then Throw New OleDbException("Instruction SQL non valide ; 'DELETE', 'INSERT', 'PROCEDURE', 'SELECT' ou 'UPDATE' attendu.")
            Dim tr As New JetSql(AddressOf ResolveLink)
            Dim head = nodes(0)
            If head.IsWord("SELECT") Then
                Dim into = JetSql.IndexOfWord(nodes, "INTO")
                If into > 0 Then Return Done(SelectInto(nodes, into))
                Return Query(JetSql.Render(tr.Rewrite(nodes)), values, behavior)
            ElseIf head.IsWord("CREATE") Then
                If nodes.Count > 1 AndAlso nodes(1).IsWord("TABLE") Then Return Done(CreateTable(nodes))
                Return Done(CreateIndex(nodes))
            ElseIf head.IsWord("ALTER") Then
                Return Done(AlterTable(nodes))
            ElseIf head.IsWord("DROP") Then
                Return Done(Drop(nodes))
            ElseIf head.IsWord("INSERT") Then
                nodes = InsertByName(nodes, tr, values)
            ElseIf head.IsWord("UPDATE") Then
                nodes = UpdateJoin(nodes)
            ElseIf head.IsWord("DELETE") Then
                ' DELETE * FROM t and DELETE t.* FROM t
                If nodes.Count > 1 AndAlso nodes(1).IsSym("*") Then
                    nodes.RemoveAt(1)
                ElseIf nodes.Count > 3 AndAlso nodes(2).IsSym(".") AndAlso nodes(3).IsSym("*") Then
                    nodes.RemoveRange(1, 3)
                End If
            End If
            Return Done(NonQuery(JetSql.Render(tr.Rewrite(nodes)), values))
        End Function

        Private Shared Function Done(affected As Integer) As JetResult
            Return New JetResult With {.Affected = affected}
        End Function

        ' SELECT * INTO t FROM [text;HDR=Yes;DATABASE=dir].[file#csv]
        Private Function SelectInto(nodes As List(Of Node), into As Integer) As Integer
            Dim from = JetSql.IndexOfWord(nodes, "FROM", into)
            If from < 0 OrElse into + 1 >= from Then Throw New OleDbException("Erreur de syntaxe dans la clause INTO.")
            Dim target = nodes(into + 1).Text
            Dim src = nodes.GetRange(from + 1, nodes.Count - from - 1)
            If src.Count >= 3 AndAlso src(0).Kind = NodeKind.Quoted AndAlso src(0).Text.StartsWith("text;", StringComparison.OrdinalIgnoreCase) AndAlso src(1).IsSym(".") AndAlso src(2).IsName Then
                Return JetCsv.Import(Me, target, src(0).Text, src(2).Text)
            End If
            ' Only a text-file source is taken here, and any other SELECT ... INTO throws. Jet
            ' itself makes a new table from any query this way.
            Throw New OleDbException("SELECT ... INTO n'est pris en charge que depuis un fichier texte.")
        End Function

        ' INSERT INTO t SELECT ... with no column list fills the columns of the same names.
        Private Function InsertByName(nodes As List(Of Node), tr As JetSql, values As IList(Of Object)) As List(Of Node)
            If nodes.Count < 4 OrElse Not nodes(1).IsWord("INTO") OrElse Not nodes(3).IsWord("SELECT") Then Return nodes
            Dim target = nodes(2).Text
            Dim names As New List(Of String)
            Using cmd = NewCommand(JetSql.Render(tr.Rewrite(nodes.GetRange(3, nodes.Count - 3))), values)
                Using r = cmd.ExecuteReader(CommandBehavior.SchemaOnly)
                    For i = 0 To r.FieldCount - 1
                        names.Add(r.GetName(i))
                    Next
                End Using
            End Using
            Dim cols = ColumnNames(target)
            If names.Count <> cols.Count Then Return nodes
            For Each n In names
                If Not cols.Contains(n, StringComparer.OrdinalIgnoreCase) Then Return nodes
            Next
            Dim list As New List(Of Node)
            For Each n In names
                If list.Count > 0 Then list.Add(New Node(NodeKind.Sym, ","))
                list.Add(New Node(NodeKind.Quoted, n))
            Next
            nodes.Insert(3, Node.Group(list))
            Return nodes
        End Function

        ' UPDATE a AS x INNER JOIN b AS y ON cond SET x.c = y.c WHERE w
        ' becomes UPDATE a AS x SET c = y.c FROM b AS y WHERE (cond) AND (w).
        Private Shared Function UpdateJoin(nodes As List(Of Node)) As List(Of Node)
            Dim join = JetSql.IndexOfWord(nodes, "JOIN")
            Dim setI = JetSql.IndexOfWord(nodes, "SET")
            If join < 0 OrElse setI < join Then Return nodes
            Dim onI = JetSql.IndexOfWord(nodes, "ON", join)
            If onI < 0 OrElse onI > setI Then Throw New OleDbException("Erreur de syntaxe dans l'opération JOIN.")
            Dim targetEnd = If(nodes(join - 1).IsWord("INNER"), join - 1, join)
            Dim whereI = JetSql.IndexOfWord(nodes, "WHERE", setI)
            Dim assignEnd = If(whereI < 0, nodes.Count, whereI)
            Dim res As New List(Of Node) From {nodes(0)}
            res.AddRange(nodes.GetRange(1, targetEnd - 1))
            res.Add(New Node(NodeKind.Word, "SET"))
            Dim first = True
            For Each a In JetSql.SplitCommas(nodes.GetRange(setI + 1, assignEnd - setI - 1))
                If Not first Then res.Add(New Node(NodeKind.Sym, ","))
                first = False
                If a.Count > 2 AndAlso a(1).IsSym(".") Then a = a.GetRange(2, a.Count - 2)
                res.AddRange(a)
            Next
            res.Add(New Node(NodeKind.Word, "FROM"))
            res.AddRange(nodes.GetRange(join + 1, onI - join - 1))
            res.Add(New Node(NodeKind.Word, "WHERE"))
            res.Add(Node.Group(nodes.GetRange(onI + 1, setI - onI - 1)))
            If whereI >= 0 Then
                res.Add(New Node(NodeKind.Word, "AND"))
                res.Add(Node.Group(nodes.GetRange(whereI + 1, nodes.Count - whereI - 1)))
            End If
            Return res
        End Function

#End Region

#Region "Data definition"

        ' Jet's type names, with a size for text, as SQLite column types. The names chosen are those
        ' that Mono.Data.Sqlite reads back as Jet's .NET types.
        Friend Shared Function MapType(typeName As String, size As Integer) As String
            Select Case typeName.ToUpperInvariant()
                Case "TEXT", "NTEXT"
                    Return If(size > 0, "VARCHAR(" & size & ")", "LONGTEXT")
                Case "CHAR", "VARCHAR", "CHARACTER", "STRING", "ALPHANUMERIC", "NCHAR", "NVARCHAR"
                    Return "VARCHAR(" & If(size > 0, size, 255) & ")"
                Case "MEMO", "LONGTEXT", "LONGCHAR", "NOTE"
                    Return "LONGTEXT"
                Case "BYTE", "TINYINT", "INTEGER1"
                    Return "TINYINT"
                Case "SHORT", "SMALLINT", "INTEGER2"
                    Return "SMALLINT"
                ' COUNTER and AUTOINCREMENT become a plain INT column in this stub, and nothing
                ' here numbers new rows. In Jet, a counter field fills itself on each insert.
                Case "LONG", "INTEGER", "INT", "INTEGER4", "COUNTER", "AUTOINCREMENT"
                    Return "INT"
                Case "SINGLE", "REAL", "FLOAT4", "IEEESINGLE"
                    Return "FLOAT"
                Case "DOUBLE", "FLOAT", "FLOAT8", "NUMBER", "IEEEDOUBLE"
                    Return "DOUBLE"
                Case "CURRENCY", "MONEY"
                    Return "CURRENCY"
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP"
                    Return "DATETIME"
                Case "BIT", "YESNO", "LOGICAL", "LOGICAL1", "BOOLEAN"
                    Return "BIT"
                Case "DECIMAL", "NUMERIC", "DEC"
                    Return "DECIMAL"
                Case "BINARY", "VARBINARY", "LONGBINARY", "IMAGE", "OLEOBJECT", "GENERAL"
                    Return "BLOB"
            End Select
            Throw New OleDbException("Erreur de syntaxe dans la définition de champ (type '" & typeName & "').")
        End Function

        Friend Shared Function ColumnSql(name As String, decl As String, notNull As Boolean, primary As Boolean, defaultValue As String) As String
            Dim s = JetSql.Bracket(name) & " " & decl
            If decl.StartsWith("VARCHAR", StringComparison.OrdinalIgnoreCase) OrElse decl.StartsWith("LONGTEXT", StringComparison.OrdinalIgnoreCase) Then s &= " COLLATE JETTEXT"
            If notNull OrElse primary Then s &= " NOT NULL"
            If primary Then s &= " PRIMARY KEY"
            If Not String.IsNullOrEmpty(defaultValue) Then s &= " DEFAULT (" & defaultValue & ")"
            Return s
        End Function

        ' name type [(n) | n] [NOT NULL | NULL] [PRIMARY KEY] [UNIQUE] [DEFAULT value]
        Private Shared Function ColumnDef(def As List(Of Node)) As String
            If def.Count < 2 OrElse Not def(0).IsName Then Throw New OleDbException("Erreur de syntaxe dans la définition de champ.")
            Dim k = 2, size = 0
            If k < def.Count AndAlso def(k).Kind = NodeKind.Group AndAlso def(k).Items.Count > 0 Then
                size = CInt(Val(def(k).Items(0).Text))
                k += 1
            ElseIf k < def.Count AndAlso def(k).Kind = NodeKind.Num Then
                size = CInt(Val(def(k).Text))
                k += 1
            End If
            Dim notNull = False, primary = False, unique = False, dflt = ""
            While k < def.Count
                If def(k).IsWord("NOT") AndAlso k + 1 < def.Count AndAlso def(k + 1).IsWord("NULL") Then
                    notNull = True
                    k += 2
                ElseIf def(k).IsWord("NULL") Then
                    k += 1
                ElseIf def(k).IsWord("PRIMARY") Then
                    primary = True
                    k += 2
                ElseIf def(k).IsWord("UNIQUE") Then
                    unique = True
                    k += 1
                ElseIf def(k).IsWord("DEFAULT") AndAlso k + 1 < def.Count Then
                    Dim n = If(def(k + 1).IsSym("-") AndAlso k + 2 < def.Count, 2, 1)
                    dflt = JetSql.Render(New JetSql(Nothing).Rewrite(def.GetRange(k + 1, n)))
                    k += 1 + n
                ElseIf def(k).IsWord("CONSTRAINT") Then
                    k += 2
                Else
                    Throw New OleDbException("Erreur de syntaxe dans la définition de champ '" & def(0).Text & "'.")
                End If
            End While
            Return ColumnSql(def(0).Text, MapType(def(1).Text, size), notNull, primary, dflt) & If(unique, " UNIQUE", "")
        End Function

        ' CREATE TABLE t (column definitions [, CONSTRAINT n PRIMARY KEY (cols)])
        Private Function CreateTable(nodes As List(Of Node)) As Integer
            If nodes.Count < 4 OrElse Not nodes(2).IsName OrElse nodes(3).Kind <> NodeKind.Group Then Throw New OleDbException("Erreur de syntaxe dans l'instruction CREATE TABLE.")
            Dim parts As New List(Of String)
            For Each def In JetSql.SplitCommas(nodes(3).Items)
                If def.Count = 0 Then Continue For
                If def(0).IsWord("CONSTRAINT", "PRIMARY", "UNIQUE") Then
                    parts.Add(JetSql.Render(def))
                Else
                    parts.Add(ColumnDef(def))
                End If
            Next
            Exec("CREATE TABLE " & JetSql.Bracket(nodes(2).Text) & " (" & String.Join(", ", parts) & ")")
            Return 0
        End Function

        ' CREATE TABLE from (name, SQLite type) pairs, for the text import and DAO.
        Friend Sub CreateTable(name As String, columns As IEnumerable(Of String), Optional primary As IList(Of String) = Nothing)
            Dim sql = "CREATE TABLE " & JetSql.Bracket(name) & " (" & String.Join(", ", columns)
            If primary IsNot Nothing AndAlso primary.Count > 0 Then sql &= ", PRIMARY KEY (" & String.Join(", ", primary.Select(Function(c) JetSql.Bracket(c))) & ")"
            Exec(sql & ")")
        End Sub

        ' ALTER TABLE t ADD [COLUMN] c1 type1, c2 type2 ...
        Private Function AlterTable(nodes As List(Of Node)) As Integer
            ' Only ALTER TABLE ... ADD is accepted here. ALTER COLUMN and DROP COLUMN, which Jet
            ' accepts, end in this syntax error.
            If nodes.Count < 5 OrElse Not nodes(1).IsWord("TABLE") OrElse Not nodes(3).IsWord("ADD") Then Throw New OleDbException("Erreur de syntaxe dans l'instruction ALTER TABLE.")
            Dim k = If(nodes(4).IsWord("COLUMN"), 5, 4)
            Dim defs = JetSql.SplitCommas(nodes.GetRange(k, nodes.Count - k))
            Dim table = JetSql.Bracket(nodes(2).Text)
            Exec("BEGIN")
            Try
                For Each def In defs
                    Exec("ALTER TABLE " & table & " ADD COLUMN " & ColumnDef(def))
                Next
                Exec("COMMIT")
            Catch
                Exec("ROLLBACK")
                Throw
            End Try
            Return 0
        End Function

        ' SQLite index names are per file, Jet's per table, so the table name is put in front.
        Friend Shared Function IndexName(table As String, index As String) As String
            Return table & "." & index
        End Function

        ' CREATE [UNIQUE] INDEX n ON t (cols) [WITH PRIMARY | WITH DISALLOW NULL | WITH IGNORE NULL]
        Private Function CreateIndex(nodes As List(Of Node)) As Integer
            Dim k = 1
            Dim unique = nodes(k).IsWord("UNIQUE")
            If unique Then k += 1
            If nodes.Count < k + 5 OrElse Not nodes(k).IsWord("INDEX") OrElse Not nodes(k + 2).IsWord("ON") OrElse nodes(k + 4).Kind <> NodeKind.Group Then
                Throw New OleDbException("Erreur de syntaxe dans l'instruction CREATE INDEX.")
            End If
            Dim index = nodes(k + 1).Text
            Dim table = nodes(k + 3).Text
            Dim cols As New List(Of String)
            For Each c In JetSql.SplitCommas(nodes(k + 4).Items)
                If c.Count > 0 AndAlso c(0).IsName Then cols.Add(c(0).Text)
            Next
            ' Only WITH PRIMARY changes what is done. WITH DISALLOW NULL and WITH IGNORE NULL are
            ' ignored in this stub, so nulls are neither refused nor left out of the index, as Jet
            ' does with those options.
            Dim primary = JetSql.IndexOfWord(nodes, "PRIMARY", k + 5) > 0
            If primary Then
                ' With PRIMARY, the index name given in the statement is not kept anywhere. A
                ' later DROP INDEX of that name therefore looks for a SQLite index that was never
                ' made, where Jet would drop the primary key index.
                MakePrimary(table, cols)
            Else
                Exec("CREATE " & If(unique, "UNIQUE ", "") & "INDEX " & JetSql.Bracket(IndexName(RealTableName(table), index)) &
                     " ON " & JetSql.Bracket(table) & " (" & String.Join(", ", cols.Select(Function(c) JetSql.Bracket(c))) & ")")
            End If
            Return 0
        End Function

        ' SQLite cannot add a primary key to a table, so the table is built again with one.
        Friend Sub MakePrimary(table As String, cols As IList(Of String))
            Dim real = RealTableName(table)
            Dim info = TableInfo(real)
            If info.Count = 0 Then Throw New OleDbException("Table '" & table & "' introuvable.")
            If info.Any(Function(c) CInt(c(5)) > 0) Then Throw New OleDbException("La table '" & table & "' a déjà une clé primaire.")
            Dim defs As New List(Of String)
            For Each c In info
                Dim name = CStr(c(1))
                Dim inKey = cols.Contains(name, StringComparer.OrdinalIgnoreCase)
                defs.Add(ColumnSql(name, CStr(c(2)), CInt(c(3)) <> 0 OrElse inKey, False, If(TypeOf c(4) Is DBNull, "", CStr(c(4)))))
            Next
            Dim indexes = Rows("SELECT sql FROM sqlite_master WHERE type='index' AND tbl_name=@p0 COLLATE NOCASE AND sql IS NOT NULL", real)
            Dim tmp = real & "$jet"
            Exec("BEGIN")
            Try
                CreateTable(tmp, defs, cols)
                Exec("INSERT INTO " & JetSql.Bracket(tmp) & " SELECT * FROM " & JetSql.Bracket(real))
                Exec("DROP TABLE " & JetSql.Bracket(real))
                Exec("ALTER TABLE " & JetSql.Bracket(tmp) & " RENAME TO " & JetSql.Bracket(real))
                For Each ix In indexes
                    Exec(CStr(ix(0)))
                Next
                Exec("COMMIT")
            Catch ex As Exception
                Exec("ROLLBACK")
                Throw New OleDbException("Les modifications apportées à la table '" & table & "' n'ont pas abouti car elles créeraient des valeurs en double ou nulles dans la clé primaire.", ex)
            End Try
        End Sub

        ' DROP TABLE t (for a linked table, the link only) and DROP INDEX n ON t
        Private Function Drop(nodes As List(Of Node)) As Integer
            If nodes.Count >= 3 AndAlso nodes(1).IsWord("TABLE") Then
                Dim name = nodes(2).Text
                If Links().ContainsKey(name) Then
                    Exec("DELETE FROM " & LinkTable & " WHERE Name = @p0 COLLATE NOCASE", name)
                Else
                    Exec("DROP TABLE " & JetSql.Bracket(name))
                End If
                Return 0
            End If
            If nodes.Count >= 5 AndAlso nodes(1).IsWord("INDEX") AndAlso nodes(3).IsWord("ON") Then
                Exec("DROP INDEX " & JetSql.Bracket(IndexName(RealTableName(nodes(4).Text), nodes(2).Text)))
                Return 0
            End If
            Throw New OleDbException("Erreur de syntaxe dans l'instruction DROP.")
        End Function

#End Region

#Region "Tables, columns and links"

        ' The stored spelling of a table name (Jet names ignore case).
        Friend Function RealTableName(name As String) As String
            Dim r = Scalar("SELECT name FROM sqlite_master WHERE type='table' AND name=@p0 COLLATE NOCASE", name)
            Return If(TypeOf r Is String, CStr(r), name)
        End Function

        ' cid, name, type, notnull, dflt_value, pk of a table, of this file or attached.
        Friend Function TableInfo(table As String, Optional schema As String = Nothing) As List(Of Object())
            Return Rows("PRAGMA " & If(schema Is Nothing, "", schema & ".") & "table_info(" & JetSql.Bracket(table) & ")")
        End Function

        Private Function ColumnNames(table As String) As List(Of String)
            Dim link As String() = Nothing
            Dim info = If(Links().TryGetValue(table, link), TableInfo(link(1), Attach(link(0))), TableInfo(table))
            Return info.Select(Function(c) CStr(c(1))).ToList()
        End Function

        ' Linked tables: name -> {file, source table, connect string}. Outside a statement they
        ' are read afresh, since another connection may have changed them.
        Private Function Links() As Dictionary(Of String, String())
            If _links IsNot Nothing Then Return _links
            Dim d As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
            If Scalar("SELECT count(*) FROM sqlite_master WHERE type='table' AND name=@p0", LinkTable).ToString() <> "0" Then
                For Each r In Rows("SELECT Name, Db, Source, Connect FROM " & LinkTable)
                    d(CStr(r(0))) = {CStr(r(1)), CStr(r(2)), CStr(r(3))}
                Next
            End If
            _links = d
            Return d
        End Function

        Friend Function FreshLinks() As Dictionary(Of String, String())
            _links = Nothing
            Dim d = Links()
            _links = Nothing
            Return d
        End Function

        Friend Sub AddLink(name As String, file As String, source As String, connect As String)
            If FreshLinks().ContainsKey(name) OrElse
               Scalar("SELECT count(*) FROM sqlite_master WHERE type='table' AND name=@p0 COLLATE NOCASE", name).ToString() <> "0" Then
                Throw New OleDbException("La table '" & name & "' existe déjà.")
            End If
            Dim schema = Attach(file)
            If Scalar("SELECT count(*) FROM " & schema & ".sqlite_master WHERE type='table' AND name=@p0 COLLATE NOCASE", source).ToString() = "0" Then
                ' The source may itself be a linked table of that file: the link then goes to its source.
                Dim further As List(Of Object()) = Nothing
                If Scalar("SELECT count(*) FROM " & schema & ".sqlite_master WHERE type='table' AND name=@p0", LinkTable).ToString() <> "0" Then
                    further = Rows("SELECT Db, Source FROM " & schema & "." & LinkTable & " WHERE Name=@p0 COLLATE NOCASE", source)
                End If
                If further Is Nothing OrElse further.Count = 0 Then Throw New OleDbException("L'objet '" & source & "' est introuvable dans '" & file & "'.")
                file = CStr(further(0)(0))
                source = CStr(further(0)(1))
                Attach(file)
            End If
            Exec("CREATE TABLE IF NOT EXISTS " & LinkTable & " (Name VARCHAR(255) COLLATE NOCASE PRIMARY KEY, Db LONGTEXT, Source VARCHAR(255), Connect LONGTEXT)")
            Exec("INSERT INTO " & LinkTable & " VALUES (@p0, @p1, @p2, @p3)", name, file, source, connect)
            _links = Nothing
        End Sub

        Private Function ResolveLink(name As String) As String
            Dim link As String() = Nothing
            If Not Links().TryGetValue(name, link) Then Return Nothing
            Return Attach(link(0)) & "." & JetSql.Bracket(link(1))
        End Function

        ' Attaches another file once per connection and gives its schema name.
        Friend Function Attach(file As String) As String
            Dim full = IO.Path.GetFullPath(file)
            Dim schema As String = Nothing
            If _attached.TryGetValue(full, schema) Then Return schema
            If String.Equals(full, FilePath, StringComparison.Ordinal) Then Return "main"
            If Not IO.File.Exists(full) Then Throw New OleDbException("Fichier '" & full & "' introuvable.")
            schema = "lnk" & (_attached.Count + 1)
            Exec("ATTACH DATABASE @p0 AS " & schema, full)
            _attached(full) = schema
            Return schema
        End Function

#End Region

#Region "Running SQLite"

        Private Function NewCommand(sql As String, values As IList(Of Object)) As SqliteCommand
            Dim cmd = _cn.CreateCommand()
            cmd.CommandText = sql
            If values IsNot Nothing Then
                For i = 0 To values.Count - 1
                    cmd.Parameters.Add(New SqliteParameter("@p" & i, ToSqlite(values(i))))
                Next
            End If
            Return cmd
        End Function

        ' Values as SQLite keeps them: Jet's True is -1 and dates are text that sorts.
        Friend Shared Function ToSqlite(v As Object) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If TypeOf v Is Boolean Then Return If(CBool(v), -1L, 0L)
            If TypeOf v Is DateTime Then Return JetSql.FormatDate(CDate(v))
            ' Decimal values are stored as Double here, so Currency and Decimal columns do not
            ' keep exact values. Jet keeps Currency as an exact fixed-point number.
            If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return Convert.ToDouble(v, CultureInfo.InvariantCulture)
            If TypeOf v Is Char Then Return v.ToString()
            If TypeOf v Is [Enum] OrElse TypeOf v Is Byte OrElse TypeOf v Is Short OrElse TypeOf v Is Integer OrElse TypeOf v Is UShort OrElse TypeOf v Is UInteger Then Return Convert.ToInt64(v, CultureInfo.InvariantCulture)
            Return v
        End Function

        Friend Function Exec(sql As String, ParamArray values As Object()) As Integer
            Using cmd = NewCommand(sql, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Friend Function Scalar(sql As String, ParamArray values As Object()) As Object
            Using cmd = NewCommand(sql, values)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Friend Function Rows(sql As String, ParamArray values As Object()) As List(Of Object())
            Dim res As New List(Of Object())
            Using cmd = NewCommand(sql, values)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        Dim v(r.FieldCount - 1) As Object
                        r.GetValues(v)
                        res.Add(v)
                    End While
                End Using
            End Using
            Return res
        End Function

        ' Inserts many rows in one transaction.
        Friend Sub InsertRows(table As String, columnCount As Integer, data As IEnumerable(Of Object()))
            Dim marks = String.Join(", ", Enumerable.Range(0, columnCount).Select(Function(i) "@p" & i))
            Exec("BEGIN")
            Try
                Using cmd = _cn.CreateCommand()
                    cmd.CommandText = "INSERT INTO " & JetSql.Bracket(table) & " VALUES (" & marks & ")"
                    Dim ps(columnCount - 1) As SqliteParameter
                    For i = 0 To columnCount - 1
                        ps(i) = New SqliteParameter("@p" & i, DBNull.Value)
                        cmd.Parameters.Add(ps(i))
                    Next
                    For Each row In data
                        For i = 0 To columnCount - 1
                            ps(i).Value = ToSqlite(row(i))
                        Next
                        cmd.ExecuteNonQuery()
                    Next
                End Using
                Exec("COMMIT")
            Catch
                Exec("ROLLBACK")
                Throw
            End Try
        End Sub

        Private Function NonQuery(sql As String, values As IList(Of Object)) As Integer
            Try
                Using cmd = NewCommand(sql, values)
                    Return cmd.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message & " [" & sql & "]", ex)
            End Try
        End Function

        ' Runs a query and keeps its rows, typed as Jet gives them.
        Private Function Query(sql As String, values As IList(Of Object), behavior As CommandBehavior) As JetResult
            Dim res As New JetResult
            Dim names As String(), decl As String(), types As Type()
            Dim data As New List(Of Object())
            Try
                Using cmd = NewCommand(sql, values)
                    Using r = cmd.ExecuteReader(behavior And (CommandBehavior.SchemaOnly Or CommandBehavior.KeyInfo))
                        Dim n = r.VisibleFieldCount
                        ReDim names(n - 1), decl(n - 1), types(n - 1)
                        For i = 0 To n - 1
                            names(i) = r.GetName(i)
                            decl(i) = r.GetDataTypeName(i)
                            If Not String.IsNullOrEmpty(decl(i)) Then types(i) = r.GetFieldType(i)
                        Next
                        If (behavior And CommandBehavior.KeyInfo) <> 0 Then res.Schema = r.GetSchemaTable()
                        If (behavior And CommandBehavior.SchemaOnly) = 0 Then
                            While r.Read()
                                Dim v(n - 1) As Object
                                For i = 0 To n - 1
                                    v(i) = ReadValue(r, i, types(i))
                                Next
                                data.Add(v)
                            End While
                        End If
                    End Using
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message & " [" & sql & "]", ex)
            End Try

            Dim table As New DataTable
            Dim expr = 1000
            For i = 0 To names.Length - 1
                Dim t = types(i)
                If t Is Nothing OrElse t Is GetType(Object) Then t = InferType(data, i)
                If t Is GetType(Long) Then t = If(data.All(Function(row) FitsInt(row(i))), GetType(Integer), GetType(Double))
                Dim name = names(i)
                If Not Regex.IsMatch(name, "^[\p{L}_][\p{L}\p{N}_$]*$") AndAlso String.IsNullOrEmpty(decl(i)) Then
                    name = "Expr" & expr
                    expr += 1
                End If
                Dim unique = name, k = 1
                While table.Columns.Contains(unique)
                    unique = name & k
                    k += 1
                End While
                table.Columns.Add(unique, t)
            Next
            table.BeginLoadData()
            For Each v In data
                For i = 0 To v.Length - 1
                    v(i) = ConvertTo(v(i), table.Columns(i).DataType)
                Next
                table.Rows.Add(v)
            Next
            table.EndLoadData()
            table.AcceptChanges()
            res.Table = table
            If res.Schema IsNot Nothing Then res.Schema = FixSchema(res.Schema, table, decl)
            Return res
        End Function

        Private Shared Function ReadValue(r As SqliteDataReader, i As Integer, declared As Type) As Object
            Try
                Return r.GetValue(i)
            Catch
                ' A stored value that does not fit its column type, such as bad text in a date.
                Try
                    Dim d As DateTime
                    If declared Is GetType(DateTime) AndAlso JetSql.TryParseDate(r.GetString(i), d, False) Then Return d
                Catch
                End Try
                Return DBNull.Value
            End Try
        End Function

        Private Shared Function FitsInt(v As Object) As Boolean
            If Not TypeOf v Is Long Then Return True
            Dim l = CLng(v)
            Return l >= Integer.MinValue AndAlso l <= Integer.MaxValue
        End Function

        ' The type of a computed column, from its values.
        Private Shared Function InferType(data As List(Of Object()), i As Integer) As Type
            Dim anyInt = False, anyDbl = False, anyStr = False, allDates = True
            Dim other As Type = Nothing
            For Each row In data
                Dim v = row(i)
                If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                If TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then
                    anyInt = True
                ElseIf TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then
                    anyDbl = True
                ElseIf TypeOf v Is String Then
                    anyStr = True
                    If allDates AndAlso Not Regex.IsMatch(CStr(v), StoredDatePattern) Then allDates = False
                Else
                    other = v.GetType()
                End If
            Next
            If anyStr Then Return If(allDates AndAlso Not anyInt AndAlso Not anyDbl, GetType(DateTime), GetType(String))
            If anyDbl Then Return GetType(Double)
            If anyInt Then Return GetType(Long)
            Return If(other, GetType(String))
        End Function

        Private Shared Function ConvertTo(v As Object, t As Type) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull OrElse v.GetType() Is t Then Return If(v, DBNull.Value)
            If t Is GetType(DateTime) AndAlso TypeOf v Is String Then
                Dim d As DateTime
                Return If(JetSql.TryParseDate(CStr(v), d, False), CObj(d), DBNull.Value)
            End If
            If t Is GetType(String) Then Return Convert.ToString(v, CultureInfo.InvariantCulture)
            Try
                Return Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
            Catch
                Return DBNull.Value
            End Try
        End Function

        ' The key information from SQLite, with the column names and types of the result.
        Private Shared Function FixSchema(schema As DataTable, table As DataTable, decl As String()) As DataTable
            If schema.Columns.Contains("IsHidden") Then
                For Each row In schema.Select("IsHidden = True")
                    schema.Rows.Remove(row)
                Next
            End If
            For Each c As DataColumn In schema.Columns
                c.ReadOnly = False
            Next
            For i = 0 To Math.Min(schema.Rows.Count, table.Columns.Count) - 1
                Dim row = schema.Rows(i)
                row("ColumnName") = table.Columns(i).ColumnName
                row("DataType") = table.Columns(i).DataType
                If schema.Columns.Contains("IsLong") Then row("IsLong") = decl(i) IsNot Nothing AndAlso decl(i).StartsWith("LONGTEXT", StringComparison.OrdinalIgnoreCase)
            Next
            schema.AcceptChanges()
            Return schema
        End Function

#End Region

    End Class

    ' Jet compares text without regard to case or trailing spaces (CHAR(n) values are padded).
    <SqliteFunction(Name:="JETTEXT", FuncType:=FunctionType.Collation)>
    Friend NotInheritable Class JetTextCollation
        Inherits SqliteFunction

        Public Overrides Function Compare(param1 As String, param2 As String) As Integer
            Return String.Compare(If(param1, "").TrimEnd(" "c), If(param2, "").TrimEnd(" "c), CultureInfo.InvariantCulture, CompareOptions.IgnoreCase)
        End Function

    End Class

End Namespace
