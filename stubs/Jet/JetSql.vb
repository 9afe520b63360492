' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), DAO 3.6 and JRO, backed by
' SQLite through Mono.Data.Sqlite.
' This file reads Jet SQL into a tree of tokens and writes it back as SQLite SQL: strings in ' or ",
' #date# literals, True/False, MOD, &, IsNull, IIf, Now, Date, DateDiff("d"), Format$(d,"ww",n),
' Jet's -1 for a true comparison in select lists and sort keys, names starting with a digit,
' positional ? parameters and linked tables.

Namespace OleDb

    Friend Enum NodeKind
        Word
        Quoted
        Str
        Num
        DateLit
        Param
        Sym
        Group
        Raw
    End Enum

    Friend NotInheritable Class Node
        Public Kind As NodeKind
        Public Text As String
        Public Items As List(Of Node)
        Public Index As Integer
        ' Set on groups made by a rewrite: True for a condition, False for a value.
        Public IsBool As Boolean?

        Public Sub New(kind As NodeKind, text As String)
            Me.Kind = kind
            Me.Text = text
        End Sub

        Public Shared Function Group(items As List(Of Node), Optional isBool As Boolean? = Nothing) As Node
            Return New Node(NodeKind.Group, "") With {.Items = items, .IsBool = isBool}
        End Function

        Public Function IsWord(ParamArray words As String()) As Boolean
            If Kind <> NodeKind.Word Then Return False
            For Each w In words
                If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Public Function IsSym(s As String) As Boolean
            Return Kind = NodeKind.Sym AndAlso Text = s
        End Function

        ' A table or column name, bare or in brackets.
        Public ReadOnly Property IsName As Boolean
            Get
                Return Kind = NodeKind.Word OrElse Kind = NodeKind.Quoted
            End Get
        End Property
    End Class

    Friend NotInheritable Class JetSql

        Private Shared ReadOnly ClauseWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "FROM", "INTO", "WHERE", "HAVING", "UNION", "ORDER", "GROUP", "SET", "VALUES", "ON",
            "JOIN", "INNER", "LEFT", "RIGHT", "OUTER", "LIMIT"}

        Private Shared ReadOnly BoolWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "AND", "OR", "NOT", "IS", "IN", "LIKE", "BETWEEN", "XOR", "EQV", "IMP", "EXISTS"}

        Private Shared ReadOnly NotAlias As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "AS", "ON", "WHERE", "LEFT", "RIGHT", "INNER", "JOIN", "SET", "GROUP", "ORDER", "UNION",
            "HAVING", "VALUES", "SELECT", "INTO", "FROM"}

        ' Finds the SQLite name of a linked table, or Nothing.
        Private ReadOnly _resolveLink As Func(Of String, String)

        Public Sub New(resolveLink As Func(Of String, String))
            _resolveLink = resolveLink
        End Sub

#Region "Reading"

        Public Shared Function Parse(sql As String) As List(Of Node)
            Dim stack As New Stack(Of List(Of Node))
            Dim cur As New List(Of Node)
            Dim pos = 0, params = 0
            While pos < sql.Length
                Dim c = sql(pos)
                If Char.IsWhiteSpace(c) Then
                    pos += 1
                    Continue While
                End If
                Select Case c
                    Case "'"c, """"c
                        Dim sb As New StringBuilder
                        pos += 1
                        While True
                            If pos >= sql.Length Then Throw New OleDbException("Chaîne non terminée dans l'expression de requête '" & sql & "'.")
                            If sql(pos) = c Then
                                If pos + 1 < sql.Length AndAlso sql(pos + 1) = c Then
                                    sb.Append(c)
                                    pos += 2
                                    Continue While
                                End If
                                pos += 1
                                Exit While
                            End If
                            sb.Append(sql(pos))
                            pos += 1
                        End While
                        cur.Add(New Node(NodeKind.Str, sb.ToString()))
                    Case "["c
                        Dim e = sql.IndexOf("]"c, pos + 1)
                        If e < 0 Then Throw New OleDbException("Nom entre crochets non terminé dans '" & sql & "'.")
                        cur.Add(New Node(NodeKind.Quoted, sql.Substring(pos + 1, e - pos - 1)))
                        pos = e + 1
                    Case "#"c
                        Dim e = sql.IndexOf("#"c, pos + 1)
                        If e < 0 Then Throw New OleDbException("Date non terminée dans '" & sql & "'.")
                        cur.Add(New Node(NodeKind.DateLit, sql.Substring(pos + 1, e - pos - 1).Trim()))
                        pos = e + 1
                    Case "?"c
                        cur.Add(New Node(NodeKind.Param, "?") With {.Index = params})
                        params += 1
                        pos += 1
                    Case "("c
                        stack.Push(cur)
                        cur = New List(Of Node)
                        pos += 1
                    Case ")"c
                        If stack.Count = 0 Then Throw New OleDbException("Parenthèse fermante en trop dans '" & sql & "'.")
                        Dim g = Node.Group(cur)
                        cur = stack.Pop()
                        cur.Add(g)
                        pos += 1
                    Case "<"c, ">"c, "!"c
                        Dim two = If(pos + 1 < sql.Length, sql.Substring(pos, 2), "")
                        If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" Then
                            cur.Add(New Node(NodeKind.Sym, If(two = "!=", "<>", two)))
                            pos += 2
                        Else
                            cur.Add(New Node(NodeKind.Sym, c.ToString()))
                            pos += 1
                        End If
                    Case Else
                        If Char.IsDigit(c) Then
                            Dim s = pos
                            While pos < sql.Length AndAlso Char.IsDigit(sql(pos))
                                pos += 1
                            End While
                            If pos + 1 < sql.Length AndAlso sql(pos) = "."c AndAlso Char.IsDigit(sql(pos + 1)) Then
                                pos += 1
                                While pos < sql.Length AndAlso Char.IsDigit(sql(pos))
                                    pos += 1
                                End While
                            End If
                            If pos < sql.Length AndAlso IsNameChar(sql(pos)) Then
                                ' A name that starts with a digit, such as the alias 2MN.
                                While pos < sql.Length AndAlso IsNameChar(sql(pos))
                                    pos += 1
                                End While
                                cur.Add(New Node(NodeKind.Word, sql.Substring(s, pos - s)))
                            Else
                                cur.Add(New Node(NodeKind.Num, sql.Substring(s, pos - s)))
                            End If
                        ElseIf IsNameChar(c) Then
                            Dim s = pos
                            While pos < sql.Length AndAlso IsNameChar(sql(pos))
                                pos += 1
                            End While
                            cur.Add(New Node(NodeKind.Word, sql.Substring(s, pos - s)))
                        Else
                            cur.Add(New Node(NodeKind.Sym, c.ToString()))
                            pos += 1
                        End If
                End Select
            End While
            If stack.Count > 0 Then Throw New OleDbException("Parenthèse ouvrante non fermée dans '" & sql & "'.")
            ' A closing ; ends the statement.
            While cur.Count > 0 AndAlso cur(cur.Count - 1).IsSym(";")
                cur.RemoveAt(cur.Count - 1)
            End While
            Return cur
        End Function

        Private Shared Function IsNameChar(c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "$"c
        End Function

        ' Splits a list on its top-level commas.
        Public Shared Function SplitCommas(nodes As List(Of Node)) As List(Of List(Of Node))
            Dim res As New List(Of List(Of Node))
            Dim cur As New List(Of Node)
            For Each n In nodes
                If n.IsSym(",") Then
                    res.Add(cur)
                    cur = New List(Of Node)
                Else
                    cur.Add(n)
                End If
            Next
            If cur.Count > 0 OrElse res.Count > 0 Then res.Add(cur)
            Return res
        End Function

        Public Shared Function IndexOfWord(nodes As List(Of Node), word As String, Optional start As Integer = 0) As Integer
            For i = start To nodes.Count - 1
                If nodes(i).IsWord(word) Then Return i
            Next
            Return -1
        End Function

#End Region

#Region "Writing"

        Public Shared Function Render(nodes As IEnumerable(Of Node)) As String
            Dim sb As New StringBuilder
            Dim prev As Node = Nothing
            For Each n In nodes
                If prev IsNot Nothing AndAlso Not prev.IsSym(".") AndAlso Not n.IsSym(".") Then sb.Append(" "c)
                Select Case n.Kind
                    Case NodeKind.Word
                        sb.Append(If(Char.IsDigit(n.Text(0)), "[" & n.Text & "]", n.Text))
                    Case NodeKind.Quoted
                        sb.Append("[").Append(n.Text).Append("]")
                    Case NodeKind.Str
                        sb.Append(Quote(n.Text))
                    Case NodeKind.DateLit
                        sb.Append(Quote(FormatDate(ParseDateLiteral(n.Text))))
                    Case NodeKind.Param
                        sb.Append("@p").Append(n.Index)
                    Case NodeKind.Group
                        sb.Append("(").Append(Render(n.Items)).Append(")")
                    Case Else
                        sb.Append(n.Text)
                End Select
                prev = n
            Next
            Return sb.ToString()
        End Function

        Public Shared Function Quote(s As String) As String
            Return "'" & s.Replace("'", "''") & "'"
        End Function

        Public Shared Function Bracket(name As String) As String
            Return "[" & name & "]"
        End Function

#End Region

#Region "Rewriting"

        ' Rewrites one level and, through the groups, the levels inside it.
        Public Function Rewrite(nodes As List(Of Node)) As List(Of Node)
            Dim res As New List(Of Node)
            Dim i = 0
            While i < nodes.Count
                Dim n = nodes(i)
                Dim prevDot = i > 0 AndAlso nodes(i - 1).IsSym(".")
                Dim nextDot = i + 1 < nodes.Count AndAlso nodes(i + 1).IsSym(".")
                Dim nextNode = If(i + 1 < nodes.Count, nodes(i + 1), Nothing)
                If n.Kind = NodeKind.Group Then
                    res.Add(Node.Group(Rewrite(n.Items), n.IsBool))
                ElseIf n.Kind = NodeKind.Word AndAlso Not prevDot AndAlso nextNode IsNot Nothing AndAlso nextNode.Kind = NodeKind.Group AndAlso IsFunction(n.Text) Then
                    Dim args = SplitCommas(Rewrite(nextNode.Items))
                    res.Add(TranslateFunction(n.Text, args))
                    i += 2
                    Continue While
                ElseIf n.IsWord("True") AndAlso Not prevDot AndAlso Not nextDot Then
                    res.Add(New Node(NodeKind.Num, "-1"))
                ElseIf n.IsWord("False") AndAlso Not prevDot AndAlso Not nextDot Then
                    res.Add(New Node(NodeKind.Num, "0"))
                ElseIf n.IsWord("MOD") Then
                    res.Add(New Node(NodeKind.Sym, "%"))
                ElseIf n.IsSym("&") Then
                    ' Jet's & treats a Null operand as an empty string, so "a" & Null gives "a";
                    ' SQLite's || gives NULL when either side is NULL, so a concatenation with a
                    ' Null field yields NULL here.
                    res.Add(New Node(NodeKind.Sym, "||"))
                ElseIf n.IsName AndAlso Not prevDot AndAlso Not nextDot AndAlso _resolveLink IsNot Nothing AndAlso Not (i > 0 AndAlso nodes(i - 1).IsWord("AS")) Then
                    Dim target = _resolveLink(n.Text)
                    If target Is Nothing Then
                        res.Add(n)
                    Else
                        res.Add(New Node(NodeKind.Raw, target))
                        Dim hasAlias = nextNode IsNot Nothing AndAlso (nextNode.IsWord("AS") OrElse (nextNode.IsName AndAlso Not NotAlias.Contains(nextNode.Text)))
                        If Not hasAlias Then res.Add(New Node(NodeKind.Raw, "AS " & Bracket(n.Text)))
                    End If
                Else
                    res.Add(n)
                End If
                i += 1
            End While
            Return WrapBooleans(res)
        End Function

        ' Jet gives -1 for a true comparison where SQLite gives 1. This matters where the value is
        ' read or sorted: select lists, ORDER BY and GROUP BY. Conditions elsewhere keep their form.
        Private Shared Function WrapBooleans(nodes As List(Of Node)) As List(Of Node)
            Dim outp As New List(Of Node)
            Dim item As New List(Of Node)
            Dim mode = 0 ' 0 elsewhere, 1 select list, 2 GROUP BY / ORDER BY
            Dim flush = Sub()
                            If item.Count = 0 Then Return
                            Dim cut = item.Count
                            If mode = 1 Then
                                Dim a = IndexOfWord(item, "AS")
                                If a > 0 Then cut = a
                            ElseIf item(item.Count - 1).IsWord("ASC", "DESC") AndAlso item.Count > 1 Then
                                cut = item.Count - 1
                            End If
                            Dim expr = item.GetRange(0, cut)
                            If IsBoolExpr(expr) Then
                                outp.Add(New Node(NodeKind.Sym, "-"))
                                outp.Add(Node.Group(expr, False))
                            Else
                                outp.AddRange(expr)
                            End If
                            outp.AddRange(item.GetRange(cut, item.Count - cut))
                            item.Clear()
                        End Sub
            For k = 0 To nodes.Count - 1
                Dim n = nodes(k)
                If n.IsWord("SELECT") Then
                    flush()
                    outp.Add(n)
                    mode = 1
                ElseIf mode = 1 AndAlso item.Count = 0 AndAlso n.IsWord("DISTINCT", "ALL", "DISTINCTROW") Then
                    ' Jet's DISTINCTROW drops rows that are duplicates across all fields of the
                    ' underlying tables, not only the selected ones. Turning it into DISTINCT
                    ' compares only the selected columns, so rows Jet keeps apart can be merged
                    ' here.
                    outp.Add(If(n.IsWord("DISTINCTROW"), New Node(NodeKind.Word, "DISTINCT"), n))
                ElseIf n.IsWord("BY") AndAlso k > 0 AndAlso nodes(k - 1).IsWord("ORDER", "GROUP") Then
                    outp.Add(n)
                    mode = 2
                ElseIf n.Kind = NodeKind.Word AndAlso ClauseWords.Contains(n.Text) AndAlso Not (k + 1 < nodes.Count AndAlso nodes(k + 1).Kind = NodeKind.Group) Then
                    flush()
                    mode = 0
                    outp.Add(n)
                ElseIf mode <> 0 AndAlso n.IsSym(",") Then
                    flush()
                    outp.Add(n)
                ElseIf mode <> 0 Then
                    item.Add(n)
                Else
                    outp.Add(n)
                End If
            Next
            flush()
            Return outp
        End Function

        Private Shared Function IsBoolExpr(expr As List(Of Node)) As Boolean
            For Each n In expr
                If n.Kind = NodeKind.Sym AndAlso (n.Text = "=" OrElse n.Text = "<>" OrElse n.Text = "<" OrElse n.Text = ">" OrElse n.Text = "<=" OrElse n.Text = ">=") Then Return True
                If n.Kind = NodeKind.Word AndAlso BoolWords.Contains(n.Text) Then Return True
            Next
            If expr.Count = 1 AndAlso expr(0).Kind = NodeKind.Group Then
                Dim g = expr(0)
                If g.IsBool.HasValue Then Return g.IsBool.Value
                If g.Items.Count > 0 AndAlso g.Items(0).IsWord("SELECT") Then Return False
                Return IsBoolExpr(g.Items)
            End If
            Return False
        End Function

        Private Shared Function IsFunction(name As String) As Boolean
            Select Case name.ToUpperInvariant()
                Case "ISNULL", "IIF", "NOW", "DATE", "DATEDIFF", "FORMAT", "FORMAT$"
                    Return True
            End Select
            Return False
        End Function

        Private Shared Function Raw(text As String) As Node
            Return New Node(NodeKind.Raw, text)
        End Function

        Private Shared Function Arg(args As List(Of List(Of Node)), i As Integer, name As String) As Node
            If i >= args.Count OrElse args(i).Count = 0 Then Throw New OleDbException("Nombre d'arguments incorrect pour la fonction " & name & ".")
            Return Node.Group(args(i))
        End Function

        Private Shared Function ArgText(args As List(Of List(Of Node)), i As Integer) As String
            If i < args.Count AndAlso args(i).Count = 1 AndAlso (args(i)(0).Kind = NodeKind.Str OrElse args(i)(0).Kind = NodeKind.Num) Then Return args(i)(0).Text
            Return Nothing
        End Function

        Private Shared Function TranslateFunction(name As String, args As List(Of List(Of Node))) As Node
            Dim u = name.ToUpperInvariant()
            Select Case u
                Case "ISNULL"
                    Return Node.Group(New List(Of Node) From {Arg(args, 0, name), Raw("IS NULL")}, True)
                Case "IIF"
                    Return Node.Group(New List(Of Node) From {
                        Raw("CASE WHEN"), Arg(args, 0, name), Raw("THEN"), Arg(args, 1, name),
                        Raw("ELSE"), Arg(args, 2, name), Raw("END")}, False)
                Case "NOW"
                    Return Raw("strftime('%Y-%m-%d %H:%M:%S','now','localtime')")
                Case "DATE"
                    Return Raw("strftime('%Y-%m-%d 00:00:00','now','localtime')")
                Case "DATEDIFF"
                    Dim interval = ArgText(args, 0)
                    ' Jet's DateDiff also accepts intervals such as "yyyy", "q", "m", "y", "w",
                    ' "ww", "h", "n" and "s". Here any interval but "d" raises an exception, as
                    ' does an interval that is not a single string or number literal.
                    If interval Is Nothing OrElse Not interval.Equals("d", StringComparison.OrdinalIgnoreCase) Then
                        Throw New OleDbException("DateDiff : intervalle non pris en charge '" & interval & "'.")
                    End If
                    ' DateDiff("d") counts the midnights between the two dates.
                    Return Node.Group(New List(Of Node) From {
                        Raw("CAST(julianday(date"), Arg(args, 2, name), Raw(") - julianday(date"), Arg(args, 1, name), Raw(") AS INTEGER)")}, False)
                Case Else ' FORMAT, FORMAT$
                    Dim fmt = ArgText(args, 1)
                    ' Jet's Format takes many named and custom formats. Here only a literal "ww"
                    ' is turned into SQL, and any other format string raises an exception.
                    If fmt Is Nothing OrElse Not fmt.Equals("ww", StringComparison.OrdinalIgnoreCase) Then
                        Throw New OleDbException("Format : format non pris en charge '" & fmt & "'.")
                    End If
                    ' Week of the year with week 1 holding 1 January; the third argument is the
                    ' first day of the week (2 = Monday, 1 or absent = Sunday).
                    Dim firstDay = ArgText(args, 2)
                    ' Only a literal "2" selects Monday. Every other first-day value Jet accepts
                    ' (3 to 7, or 0 for the system setting) is treated as Sunday here. A fourth
                    ' firstweekofyear argument, which Jet uses to choose the rule for week 1, is
                    ' never read.
                    Dim monday = firstDay = "2"
                    Dim d = Arg(args, 0, name)
                    Return Node.Group(New List(Of Node) From {
                        Raw("CAST(CAST(strftime('" & If(monday, "%W", "%U") & "',"), d,
                        Raw(") AS INTEGER) + (strftime('%w',strftime('%Y',"), d,
                        Raw(") || '-01-01') <> '" & If(monday, "1", "0") & "') AS TEXT)")}, False)
            End Select
        End Function

#End Region

#Region "Dates"

        Public Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
        ' The day Jet gives to a time with no date.
        Public Shared ReadOnly ZeroDate As New DateTime(1899, 12, 30)

        Public Shared Function FormatDate(d As DateTime) As String
            Return d.ToString(DateFormat, CultureInfo.InvariantCulture)
        End Function

        ' #...# literals: #yyyy-mm-dd [time]#, #m/d/yyyy [time]# (month first, as Jet reads them)
        ' and #time#.
        Public Shared Function ParseDateLiteral(s As String) As DateTime
            Dim d As DateTime
            If TryParseDate(s, d, True) Then Return d
            Throw New OleDbException("Erreur de syntaxe dans la date de l'expression de requête '#" & s & "#'.")
        End Function

        Private Shared ReadOnly IsoFormats As String() = {
            "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd H:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd H:mm",
            "yyyy-M-d", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF",
            "yyyy/MM/dd HH:mm:ss", "yyyy/MM/dd"}
        Private Shared ReadOnly TimeFormats As String() = {"HH:mm:ss", "H:mm:ss", "HH:mm", "H:mm"}
        Private Shared ReadOnly SlashDates As String() = {"d/M/yyyy", "d/M/yyyy H:mm:ss", "d/M/yyyy H:mm", "d/M/yy"}

        ' Reads a date written the ISO way, as a time alone, or with slashes: month first when
        ' monthFirst (Jet literals), else day first (French regional settings).
        Public Shared Function TryParseDate(s As String, ByRef result As DateTime, monthFirst As Boolean) As Boolean
            If s Is Nothing Then Return False
            s = s.Trim()
            If s = "" Then Return False
            Dim inv = CultureInfo.InvariantCulture
            If DateTime.TryParseExact(s, IsoFormats, inv, DateTimeStyles.None, result) Then Return True
            Dim t As DateTime
            If DateTime.TryParseExact(s, TimeFormats, inv, DateTimeStyles.NoCurrentDateDefault, t) Then
                result = ZeroDate + t.TimeOfDay
                Return True
            End If
            If s.Contains("/") Then
                Dim first = SlashDates
                If monthFirst Then first = Array.ConvertAll(SlashDates, Function(f) f.Replace("d/M", "M/d"))
                If DateTime.TryParseExact(s, first, inv, DateTimeStyles.None, result) Then Return True
                Dim second = Array.ConvertAll(first, Function(f) If(f.StartsWith("M/d"), f.Replace("M/d", "d/M"), f.Replace("d/M", "M/d")))
                If DateTime.TryParseExact(s, second, inv, DateTimeStyles.None, result) Then Return True
            End If
            Return DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, result)
        End Function

#End Region

    End Class

    ' An error raised by the engine.
    Public Class OleDbException
        Inherits DbException

        ''' <summary>
        ''' Unlike the library's OleDbException, which is sealed, has no public constructor and
        ''' exposes an Errors collection of provider errors, this class can be built directly from a
        ''' message and carries no such collection.
        ''' </summary>
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

End Namespace
