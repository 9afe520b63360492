' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), DAO 3.6 and JRO, backed by
' SQLite through Mono.Data.Sqlite.
' This file stands in for Jet's text driver: SELECT * INTO t FROM [text;HDR=Yes;DATABASE=dir].
' [file#csv] reads dir/file.csv through the section [file.csv] of dir/schema.ini (Format,
' ColNameHeader, CharacterSet, DateTimeFormat, DecimalSymbol, TextDelimiter, ColN=name type
' [Width n]) and makes table t from it. Without ColN entries the columns are named from the header
' and typed from their values, as the text driver does.
Imports System.Text.RegularExpressions

Namespace OleDb

    Friend NotInheritable Class JetCsv

        Private NotInheritable Class Col
            Public Name As String
            Public Kind As String
            Public Width As Integer
        End Class

        Private Shared ReadOnly IntValue As New Regex("^-?(0|[1-9]\d{0,8})$")
        Private Shared ReadOnly NumValue As New Regex("^-?(0|[1-9]\d{0,14})([.,]\d+)?$")
        Private Shared ReadOnly DateValue As New Regex("^(\d{4}-\d{1,2}-\d{1,2}([ T]\d{1,2}:\d{2}(:\d{2})?)?|\d{1,2}/\d{1,2}/\d{4}( \d{1,2}:\d{2}(:\d{2})?)?|\d{1,2}:\d{2}(:\d{2})?)$")

        Public Shared Function Import(db As JetDb, table As String, source As String, fileName As String) As Integer
            Dim dir = "", header = True
            For Each part In source.Split(";"c)
                Dim eq = part.IndexOf("="c)
                If eq < 0 Then Continue For
                Dim key = part.Substring(0, eq).Trim(), value = part.Substring(eq + 1).Trim()
                If key.Equals("DATABASE", StringComparison.OrdinalIgnoreCase) Then dir = value
                If key.Equals("HDR", StringComparison.OrdinalIgnoreCase) Then header = Not value.Equals("No", StringComparison.OrdinalIgnoreCase)
            Next
            Dim file = fileName.Replace("#"c, "."c)
            Dim path = IO.Path.Combine(dir, file)
            If Not IO.File.Exists(path) Then Throw New OleDbException("Fichier '" & path & "' introuvable.")
            Dim s = ReadSchema(IO.Path.Combine(dir, "schema.ini"), file)

            Dim setting = Function(key As String, dflt As String) If(s.ContainsKey(key), s(key), dflt)
            If s.ContainsKey("ColNameHeader") Then header = setting("ColNameHeader", "True").Equals("True", StringComparison.OrdinalIgnoreCase)
            Dim delim = ","c
            Dim format = setting("Format", "CSVDelimited")
            If format.Equals("TabDelimited", StringComparison.OrdinalIgnoreCase) Then
                delim = ControlChars.Tab
            ElseIf format.StartsWith("Delimited(", StringComparison.OrdinalIgnoreCase) AndAlso format.Length > 11 Then
                delim = format(10)
            ElseIf Not format.Equals("CSVDelimited", StringComparison.OrdinalIgnoreCase) Then
                Throw New OleDbException("Format de fichier texte non pris en charge : " & format)
            End If
            Dim quote = setting("TextDelimiter", """")
            Dim quoteChar = If(quote.Equals("none", StringComparison.OrdinalIgnoreCase) OrElse quote = "", ControlChars.NullChar, quote(0))
            Dim dateFormat = setting("DateTimeFormat", "")
            ' Other number and currency keys that Jet's schema.ini accepts, such as CurrencySymbol
            ' or NumberDigits, are not read: with CurrencySymbol=€ a Currency value "€12,50"
            ' becomes "€12.50", fails to parse and gives Null.
            Dim decimalSymbol = setting("DecimalSymbol", "")

            Dim text As String
            Using sr As New StreamReader(path, CharSet(setting("CharacterSet", "ANSI")), True)
                text = sr.ReadToEnd()
            End Using
            Dim records = ParseRecords(text, delim, quoteChar)

            ' Columns: from the ColN entries if any, else from the header line.
            Dim cols As New List(Of Col)
            Dim n = 1
            While s.ContainsKey("Col" & n)
                cols.Add(ColEntry(s("Col" & n)))
                n += 1
            End While
            Dim first = 0
            If header AndAlso records.Count > 0 Then
                If cols.Count = 0 Then
                    For Each h In records(0)
                        cols.Add(New Col With {.Name = If(h, "").Trim()})
                    Next
                End If
                first = 1
            End If
            If cols.Count = 0 AndAlso records.Count > 0 Then
                For i = 1 To records(0).Count
                    cols.Add(New Col)
                Next
            End If
            Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i = 0 To cols.Count - 1
                Dim c = cols(i)
                If String.IsNullOrEmpty(c.Name) Then c.Name = "F" & (i + 1)
                c.Name = c.Name.Replace("."c, "#"c)
                Dim unique = c.Name, k = 1
                While seen.Contains(unique)
                    unique = c.Name & k
                    k += 1
                End While
                c.Name = unique
                seen.Add(unique)
                If c.Kind Is Nothing Then c.Kind = Guess(records, first, i)
            Next

            Dim decls = cols.Select(Function(c) JetDb.ColumnSql(c.Name, Decl(c), False, False, Nothing)).ToList()
            db.CreateTable(table, decls)
            Dim rows As New List(Of Object())
            For r = first To records.Count - 1
                Dim rec = records(r)
                Dim v(cols.Count - 1) As Object
                For i = 0 To cols.Count - 1
                    v(i) = ConvertValue(If(i < rec.Count, rec(i), Nothing), cols(i).Kind, dateFormat, decimalSymbol)
                Next
                rows.Add(v)
            Next
            db.InsertRows(table, cols.Count, rows)
            Return rows.Count
        End Function

        ' The keys of one section of schema.ini, or none.
        Private Shared Function ReadSchema(path As String, file As String) As Dictionary(Of String, String)
            Dim res As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If Not IO.File.Exists(path) Then Return res
            Dim inSection = False
            For Each raw In IO.File.ReadAllLines(path, Encoding.Default)
                Dim line = raw.Trim()
                If line = "" OrElse line.StartsWith(";") Then Continue For
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    inSection = line.Substring(1, line.Length - 2).Trim().Equals(file, StringComparison.OrdinalIgnoreCase)
                ElseIf inSection Then
                    Dim eq = line.IndexOf("="c)
                    If eq > 0 Then res(line.Substring(0, eq).Trim()) = line.Substring(eq + 1).Trim()
                End If
            Next
            Return res
        End Function

        Private Shared Function CharSet(name As String) As Encoding
            Select Case name.ToUpperInvariant()
                ' ANSI and OEM both use Encoding.Default, where Jet reads them in the system's
                ' ANSI and OEM code pages respectively.
                Case "ANSI", "OEM", ""
                    Return Encoding.Default
                Case "UNICODE"
                    Return Encoding.Unicode
                Case "UTF-8", "UTF8", "65001"
                    Return New UTF8Encoding(False)
            End Select
            Try
                Return Encoding.GetEncoding(CInt(name))
            Catch
                Return Encoding.Default
            End Try
        End Function

        ' ColN=name type [Width n], the name bare, in "" or in [].
        Private Shared Function ColEntry(value As String) As Col
            Dim c As New Col
            Dim rest As String
            If value.StartsWith("""") OrElse value.StartsWith("[") Then
                Dim close = value.IndexOf(If(value(0) = "["c, "]"c, """"c), 1)
                If close < 0 Then close = value.Length
                c.Name = value.Substring(1, close - 1)
                rest = If(close + 1 < value.Length, value.Substring(close + 1), "")
            Else
                Dim sp = value.IndexOf(" "c)
                c.Name = If(sp < 0, value, value.Substring(0, sp))
                rest = If(sp < 0, "", value.Substring(sp + 1))
            End If
            Dim words = rest.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            c.Kind = "TEXT"
            If words.Length > 0 Then
                Select Case words(0).ToUpperInvariant()
                    Case "BIT" : c.Kind = "BIT"
                    Case "BYTE" : c.Kind = "BYTE"
                    Case "SHORT", "INTEGER" : c.Kind = "SHORT"
                    Case "LONG" : c.Kind = "LONG"
                    Case "CURRENCY" : c.Kind = "CURRENCY"
                    Case "SINGLE" : c.Kind = "SINGLE"
                    Case "DOUBLE", "FLOAT" : c.Kind = "DOUBLE"
                    Case "DATETIME", "DATE" : c.Kind = "DATETIME"
                    Case "MEMO", "LONGCHAR" : c.Kind = "MEMO"
                    Case Else : c.Kind = "TEXT"
                End Select
            End If
            For i = 0 To words.Length - 2
                If words(i).Equals("Width", StringComparison.OrdinalIgnoreCase) Then c.Width = CInt(Val(words(i + 1)))
            Next
            Return c
        End Function

        Private Shared Function Decl(c As Col) As String
            Select Case c.Kind
                Case "TEXT" : Return "VARCHAR(" & If(c.Width > 0, c.Width, 255) & ")"
                Case "MEMO" : Return "LONGTEXT"
                Case "LONG" : Return "INT"
                Case "SHORT" : Return "SMALLINT"
                Case "BYTE" : Return "TINYINT"
                Case "SINGLE" : Return "FLOAT"
                Case "DOUBLE" : Return "DOUBLE"
                Case "CURRENCY" : Return "CURRENCY"
                Case "DATETIME" : Return "DATETIME"
                Case Else : Return "BIT"
            End Select
        End Function

        ' Splits the text into records of fields; an empty field is Nothing.
        Private Shared Function ParseRecords(text As String, delim As Char, quote As Char) As List(Of List(Of String))
            Dim records As New List(Of List(Of String))
            Dim fields As New List(Of String)
            Dim sb As New StringBuilder
            Dim quoted = False, wasQuoted = False
            Dim finish = Sub()
                             Dim v = sb.ToString()
                             fields.Add(If(v = "" OrElse (Not wasQuoted AndAlso v.Trim() = ""), Nothing, v))
                             sb.Clear()
                             wasQuoted = False
                         End Sub
            Dim i = 0
            While i < text.Length
                Dim c = text(i)
                If quoted Then
                    If c = quote Then
                        If i + 1 < text.Length AndAlso text(i + 1) = quote Then
                            sb.Append(quote)
                            i += 1
                        Else
                            quoted = False
                        End If
                    Else
                        sb.Append(c)
                    End If
                ElseIf c = quote AndAlso quote <> ControlChars.NullChar AndAlso Not wasQuoted AndAlso sb.ToString().Trim() = "" Then
                    sb.Clear()
                    quoted = True
                    wasQuoted = True
                ElseIf c = delim Then
                    finish()
                ElseIf c = ControlChars.Cr OrElse c = ControlChars.Lf Then
                    finish()
                    If c = ControlChars.Cr AndAlso i + 1 < text.Length AndAlso text(i + 1) = ControlChars.Lf Then i += 1
                    If Not (fields.Count = 1 AndAlso fields(0) Is Nothing) Then records.Add(fields)
                    fields = New List(Of String)
                ElseIf Not wasQuoted Then
                    sb.Append(c)
                End If
                i += 1
            End While
            If sb.Length > 0 OrElse wasQuoted OrElse fields.Count > 0 Then
                finish()
                If Not (fields.Count = 1 AndAlso fields(0) Is Nothing) Then records.Add(fields)
            End If
            Return records
        End Function

        ' The text driver's guess from all the values of a column.
        Private Shared Function Guess(records As List(Of List(Of String)), first As Integer, col As Integer) As String
            ' Every row is scanned and MaxScanRows is not read, while Jet's text driver guesses
            ' from the first MaxScanRows rows, 25 unless schema.ini or the registry says
            ' otherwise.
            Dim any = False, allInt = True, allNum = True, anyDecimal = False, allDate = True
            Dim maxLen = 0
            For r = first To records.Count - 1
                Dim v = If(col < records(r).Count, records(r)(col), Nothing)
                If v Is Nothing Then Continue For
                any = True
                maxLen = Math.Max(maxLen, v.Length)
                Dim t = v.Trim()
                If allInt AndAlso Not IntValue.IsMatch(t) Then allInt = False
                If allNum AndAlso Not NumValue.IsMatch(t) Then allNum = False
                If t.Contains(".") OrElse t.Contains(",") Then anyDecimal = True
                Dim d As DateTime
                If allDate AndAlso Not (DateValue.IsMatch(t) AndAlso JetSql.TryParseDate(t, d, False)) Then allDate = False
            Next
            If Not any Then Return "TEXT"
            If allInt Then Return "LONG"
            If allNum AndAlso anyDecimal Then Return "DOUBLE"
            If allDate Then Return "DATETIME"
            Return If(maxLen > 255, "MEMO", "TEXT")
        End Function

        Private Shared Function ConvertValue(v As String, kind As String, dateFormat As String, decimalSymbol As String) As Object
            If v Is Nothing Then Return DBNull.Value
            Dim t = v.Trim()
            Select Case kind
                Case "TEXT", "MEMO"
                    Return v
                Case "DATETIME"
                    Dim d As DateTime
                    If dateFormat <> "" Then
                        Dim f = NetDateFormat(dateFormat)
                        Dim formats = {f, f.Split(" "c)(0)}
                        If DateTime.TryParseExact(t, formats, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
                    End If
                    If JetSql.TryParseDate(t, d, False) Then Return d
                    Return DBNull.Value
                Case "BIT"
                    Select Case t.ToUpperInvariant()
                        Case "TRUE", "VRAI", "YES", "OUI", "-1", "1" : Return True
                        Case "FALSE", "FAUX", "NO", "NON", "0" : Return False
                    End Select
                    Return DBNull.Value
            End Select
            Dim s = t
            If decimalSymbol <> "" Then
                s = s.Replace(decimalSymbol, ".")
            ElseIf s.Contains(",") AndAlso Not s.Contains(".") Then
                s = s.Replace(",", ".")
            End If
            Dim num As Double
            If Not Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, num) Then Return DBNull.Value
            Select Case kind
                Case "LONG" : If Math.Abs(num) <= Integer.MaxValue Then Return CInt(Math.Round(num))
                Case "SHORT" : If Math.Abs(num) <= Short.MaxValue Then Return CShort(Math.Round(num))
                Case "BYTE" : If num >= 0 AndAlso num <= 255 Then Return CByte(Math.Round(num))
                Case Else : Return num
            End Select
            Return DBNull.Value
        End Function

        ' schema.ini writes dates the VBA way: m month, n minute, h hour.
        Private Shared Function NetDateFormat(f As String) As String
            Dim sb As New StringBuilder
            For Each c In f
                Select Case c
                    Case "m"c, "M"c : sb.Append("M"c)
                    Case "n"c, "N"c : sb.Append("m"c)
                    Case "h"c, "H"c : sb.Append("H"c)
                    Case "Y"c : sb.Append("y"c)
                    Case "D"c : sb.Append("d"c)
                    Case "S"c : sb.Append("s"c)
                    Case Else : sb.Append(c)
                End Select
            Next
            Return sb.ToString()
        End Function

    End Class

End Namespace
