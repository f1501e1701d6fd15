' Stand-in for SQL Server: turns the T-SQL that the site (and Entity Framework's SQL Server
' provider) sends into SQLite's dialect, statement by statement. Only the forms the project uses.
Imports System.Text

''' <summary>
''' Turns T-SQL into SQLite SQL by tokenizing text into Tok values, splitting a batch into
''' statements, and running each statement through a fixed chain of passes before Emit joins the
''' tokens back into text. The chain is SimpleRewrites, CastConvert, Pivot, TopToLimit,
''' Concatenation, then NumericComparisons. Each pass edits one shared token list in place, so a
''' later pass sees the earlier rewrites. For example, Concatenation classifies CAST operands by the
''' SQLite type that CastConvert already wrote. SqlContext supplies the catalog's tables, column
''' types and parameter values. CastConvert also records cast types into it as a side effect. Schema
''' files go a separate way: SplitGo, then Tokenize, then CreateTable.
''' </summary>
Public Enum TK
    Word        ' identifier or keyword
    Quoted      ' [x] or "x"; Text is the bare name
    Str         ' 'x' or N'x'; Text is the value
    Num
    Param       ' @x
    Var         ' @@x
    Op
End Enum

Public Class Tok
    Public Kind As TK
    Public Text As String
    Public Pos As Integer

    Public Sub New(kind As TK, text As String, Optional pos As Integer = -1)
        Me.Kind = kind
        Me.Text = text
        Me.Pos = pos
    End Sub

    Public Function [Is](ParamArray words As String()) As Boolean
        If Kind <> TK.Word AndAlso Kind <> TK.Op Then Return False
        For Each w In words
            If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TK.Word OrElse Kind = TK.Quoted
        End Get
    End Property

    Public Overrides Function ToString() As String
        Select Case Kind
            Case TK.Quoted
                If Text.Contains("]"c) Then Return """" & Text.Replace("""", """""") & """"
                Return "[" & Text & "]"
            Case TK.Str : Return "'" & Text.Replace("'", "''") & "'"
            Case Else : Return Text
        End Select
    End Function
End Class

' What the translation needs to know about the catalog and the call.
Public Class SqlContext
    Public Catalog As String
    Public Tables As List(Of String)                                ' tables and views
    Public Columns As Dictionary(Of String, Dictionary(Of String, String))   ' table -> column -> declared type
    Public Params As Dictionary(Of String, Object)
    Public CastTypes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)  ' alias -> T-SQL type of CAST/CONVERT
End Class

Public Module Sql
    Private ReadOnly Starters As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "SET", "USE", "EXEC", "EXECUTE", "DECLARE", "BEGIN", "COMMIT",
        "ROLLBACK", "IF", "PRINT", "CREATE", "DROP", "ALTER", "TRUNCATE"}

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i = 0, n = sql.Length
        Dim isWordChar = Function(c As Char) Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "$"c OrElse c = "@"c OrElse AscW(c) > 127 AndAlso Not Char.IsWhiteSpace(c)
        While i < n
            Dim c = sql(i)
            Dim start = i
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder()
                i += 1
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue While
                        i += 1 : Exit While
                    End If
                    sb.Append(sql(i)) : i += 1
                End While
                r.Add(New Tok(TK.Str, sb.ToString(), start))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c)
                Dim sb As New StringBuilder()
                i += 1
                While i < n
                    If sql(i) = close Then
                        If i + 1 < n AndAlso sql(i + 1) = close Then sb.Append(close) : i += 2 : Continue While
                        i += 1 : Exit While
                    End If
                    sb.Append(sql(i)) : i += 1
                End While
                r.Add(New Tok(TK.Quoted, sb.ToString(), start))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                If c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                    i += 2
                    While i < n AndAlso Uri.IsHexDigit(sql(i)) : i += 1 : End While
                Else
                    While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                    If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse sql(i + 1) = "-"c OrElse sql(i + 1) = "+"c) Then
                        i += 2
                        While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                    End If
                End If
                r.Add(New Tok(TK.Num, sql.Substring(start, i - start), start))
            ElseIf c = "@"c OrElse isWordChar(c) Then
                Dim kind = TK.Word
                If c = "@"c Then kind = If(i + 1 < n AndAlso sql(i + 1) = "@"c, TK.Var, TK.Param)
                i += If(kind = TK.Var, 2, 1)
                While i < n AndAlso isWordChar(sql(i)) : i += 1 : End While
                r.Add(New Tok(kind, sql.Substring(start, i - start), start))
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<>" OrElse two = "!=" OrElse two = "<=" OrElse two = ">=" OrElse two = "||" OrElse two = "!<" OrElse two = "!>" Then
                    r.Add(New Tok(TK.Op, two, start)) : i += 2
                Else
                    r.Add(New Tok(TK.Op, c.ToString(), start)) : i += 1
                End If
            End If
        End While
        Return r
    End Function

    Public Function Emit(toks As IEnumerable(Of Tok)) As String
        Dim sb As New StringBuilder()
        Dim prev As Tok = Nothing
        For Each t In toks
            If prev IsNot Nothing AndAlso Not (t.Is(".", ",", ")") OrElse prev.Is(".", "(") OrElse (t.Is("(") AndAlso prev.Kind = TK.Word)) Then sb.Append(" "c)
            sb.Append(t.ToString())
            prev = t
        Next
        Return sb.ToString()
    End Function

    Public Function Matching(toks As List(Of Tok), open As Integer) As Integer
        Dim depth = 0
        For i = open To toks.Count - 1
            If toks(i).Is("(") Then depth += 1
            If toks(i).Is(")") Then
                depth -= 1
                If depth = 0 Then Return i
            End If
        Next
        Return toks.Count - 1
    End Function

    Private Function MatchingBack(toks As List(Of Tok), close As Integer) As Integer
        Dim depth = 0
        For i = close To 0 Step -1
            If toks(i).Is(")") Then depth += 1
            If toks(i).Is("(") Then
                depth -= 1
                If depth = 0 Then Return i
            End If
        Next
        Return 0
    End Function

    ' Splits a batch into statements: at ';' and where a statement keyword starts a new one.
    Public Function SplitStatements(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim all As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim depth = 0, sawValues = False, sawSet = False
        For Each t In toks
            If depth = 0 AndAlso t.Is(";") Then
                If cur.Count > 0 Then all.Add(cur)
                cur = New List(Of Tok) : sawValues = False : sawSet = False
                Continue For
            End If
            If depth = 0 AndAlso t.Kind = TK.Word AndAlso cur.Count > 0 AndAlso Starters.Contains(t.Text) Then
                Dim first = cur(0), prev = cur(cur.Count - 1)
                Dim same = first.Is("CREATE", "ALTER") OrElse
                    (t.Is("SELECT") AndAlso (prev.Is("UNION", "ALL", "EXCEPT", "INTERSECT") OrElse (first.Is("INSERT") AndAlso Not sawValues))) OrElse
                    (t.Is("SET") AndAlso first.Is("UPDATE") AndAlso Not sawSet) OrElse
                    (prev.Is("BEGIN", "COMMIT", "ROLLBACK") AndAlso cur.Count = 1 AndAlso Not t.Is("SELECT", "INSERT", "UPDATE", "DELETE", "EXEC", "EXECUTE", "SET"))
                If t.Is("SET") AndAlso first.Is("UPDATE") Then sawSet = True
                If Not same Then
                    all.Add(cur)
                    cur = New List(Of Tok) : sawValues = False : sawSet = False
                End If
            End If
            If depth = 0 AndAlso t.Is("VALUES") Then sawValues = True
            If t.Is("(") Then depth += 1
            If t.Is(")") Then depth -= 1
            cur.Add(t)
        Next
        If cur.Count > 0 Then all.Add(cur)
        Return all
    End Function

    ' Maps a T-SQL type (as in CAST/CONVERT) to the SQLite type to cast to.
    Private Function SqliteType(tsql As String) As String
        Dim b = BaseType(tsql)
        Select Case b
            Case "int", "bigint", "smallint", "tinyint", "bit", "integer" : Return "INTEGER"
            Case "float", "real", "decimal", "numeric", "money", "smallmoney" : Return "REAL"
            Case "varbinary", "binary", "image" : Return "BLOB"
            ' Any other type, including date, time and uniqueidentifier types, casts to TEXT, so
            ' CAST or CONVERT to datetime does no parsing or checking here; SQL Server converts
            ' the value or raises a conversion error.
            Case Else : Return "TEXT"
        End Select
    End Function

    Public Function BaseType(tsql As String) As String
        Dim p = tsql.IndexOf("("c)
        Return If(p < 0, tsql, tsql.Substring(0, p)).Trim().ToLowerInvariant()
    End Function

    ' Translates one statement. ctx.CastTypes collects the declared types of CAST/CONVERT columns.
    Public Function Translate(stmt As List(Of Tok), ctx As SqlContext) As String
        Dim t As New List(Of Tok)(stmt)
        SimpleRewrites(t, ctx)
        CastConvert(t, ctx)
        Pivot(t)
        TopToLimit(t)
        Concatenation(t, ctx)
        NumericComparisons(t, ctx)
        Return Emit(t)
    End Function

    Private Sub SimpleRewrites(t As List(Of Tok), ctx As SqlContext)
        Dim i = 0
        While i < t.Count
            Dim x = t(i)
            Dim nxt = If(i + 1 < t.Count, t(i + 1), Nothing)
            If x.IsName AndAlso String.Equals(x.Text, "dbo", StringComparison.OrdinalIgnoreCase) AndAlso nxt IsNot Nothing AndAlso nxt.Is(".") Then
                t.RemoveRange(i, 2)
                Continue While
            End If
            If x.IsName AndAlso x.Text.Equals("sys", StringComparison.OrdinalIgnoreCase) AndAlso nxt IsNot Nothing AndAlso nxt.Is(".") AndAlso i + 2 < t.Count Then
                Dim view = SystemView(t(i + 2).Text, ctx)
                If view IsNot Nothing Then
                    t.RemoveRange(i, 3)
                    t.InsertRange(i, Tokenize(view))
                    Continue While
                End If
            End If
            If x.IsName AndAlso x.Text.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) AndAlso nxt IsNot Nothing AndAlso nxt.Is(".") AndAlso i + 2 < t.Count Then
                Dim view = SystemView("INFORMATION_SCHEMA." & t(i + 2).Text, ctx)
                If view IsNot Nothing Then
                    t.RemoveRange(i, 3)
                    t.InsertRange(i, Tokenize(view))
                    Continue While
                End If
            End If
            If x.Kind = TK.Var Then
                Dim rep As String
                Select Case x.Text.ToUpperInvariant()
                    ' SQLite's changes() counts only rows changed by the latest INSERT, UPDATE or
                    ' DELETE, whereas SQL Server's @@ROWCOUNT also reports the rows a SELECT
                    ' returned.
                    Case "@@ROWCOUNT" : rep = "changes()"
                    Case "@@IDENTITY" : rep = "last_insert_rowid()"
                    ' A fixed text whatever engine runs underneath; SQL Server returns its own
                    ' build and edition string here.
                    Case "@@VERSION" : rep = "'Microsoft SQL Server 2012 - 11.0.3000.0 (X64) (SQL Server stand-in on SQLite)'"
                    Case "@@SERVERNAME" : rep = "'" & Program.ServerName & "'"
                    Case "@@LANGUAGE" : rep = "'us_english'"
                    Case "@@MAX_PRECISION" : rep = "38"
                    ' Every other @@ variable reads as 0, so @@TRANCOUNT stays 0 inside a
                    ' transaction and @@ERROR never reports an error, unlike SQL Server.
                    Case Else : rep = "0"                 ' @@TRANCOUNT, @@ERROR, @@OPTIONS, @@SPID...
                End Select
                t.RemoveAt(i)
                t.InsertRange(i, Tokenize(rep))
                Continue While
            End If
            ' last_insert_rowid is the connection's latest inserted rowid from any scope, and 0
            ' when nothing was inserted, while SQL Server's SCOPE_IDENTITY is limited to the
            ' current scope and gives NULL when there is none.
            If x.Is("scope_identity") Then t(i) = New Tok(TK.Word, "last_insert_rowid")
            If x.Is("isnull") AndAlso nxt IsNot Nothing AndAlso nxt.Is("(") Then t(i) = New Tok(TK.Word, "ifnull")
            If x.Is("count_big") Then t(i) = New Tok(TK.Word, "count")
            If x.Is("INSERT") AndAlso nxt IsNot Nothing AndAlso Not nxt.Is("INTO") Then t.Insert(i + 1, New Tok(TK.Word, "INTO"))
            If x.Is("DELETE") AndAlso nxt IsNot Nothing AndAlso Not nxt.Is("FROM") AndAlso (i = 0 OrElse Not t(i - 1).Is("ON")) Then t.Insert(i + 1, New Tok(TK.Word, "FROM"))
            i += 1
        End While
    End Sub

    ' The few catalog views that SqlClient/EF ask about, built from the catalog's real tables.
    Private Function SystemView(name As String, ctx As SqlContext) As String
        ' object_id is the 1-based position in ctx.Tables, so the ids shift when tables are added
        ' or reordered; SQL Server assigns each object a fixed id.
        Dim tables = String.Join(" UNION ALL ", ctx.Tables.Select(Function(x, k) $"SELECT {k + 1} AS object_id, '{x.Replace("'", "''")}' AS name"))
        Dim rows = If(tables = "", "SELECT NULL AS object_id, NULL AS name WHERE 0", tables)
        Select Case name.ToLowerInvariant()
            Case "databases"
                Dim names = Program.CatalogNames().Select(Function(x, k) $"SELECT '{x.Replace("'", "''")}' AS name, {k + 1} AS database_id")
                Return "(" & String.Join(" UNION ALL ", names) & ")"
            Case "tables", "objects"
                ' Every entry, views included, is reported with type 'U' and schema_id 1; SQL
                ' Server lists views in sys.objects with type 'V' and leaves them out of
                ' sys.tables.
                Return $"(SELECT object_id, name, 1 AS schema_id, 'U' AS type FROM ({rows}))"
            Case "information_schema.tables"
                ' Views also come out as 'BASE TABLE' here, where SQL Server reports them with
                ' TABLE_TYPE 'VIEW'.
                Return $"(SELECT '{ctx.Catalog}' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, 'BASE TABLE' AS TABLE_TYPE FROM ({rows}))"
        End Select
        Return Nothing
    End Function

    ' CONVERT(type, x [, style]) and CAST(x AS type) -> CAST(x AS sqlite-type).
    Private Sub CastConvert(t As List(Of Tok), ctx As SqlContext)
        Dim i = 0
        While i < t.Count - 1
            If t(i).Is("CAST", "CONVERT") AndAlso t(i + 1).Is("(") Then
                Dim close = Matching(t, i + 1)
                Dim tsqlType As String, expr As List(Of Tok)
                If t(i).Is("CAST") Then
                    Dim asAt = -1, depth = 0
                    For k = i + 2 To close - 1
                        If t(k).Is("(") Then depth += 1
                        If t(k).Is(")") Then depth -= 1
                        If depth = 0 AndAlso t(k).Is("AS") Then asAt = k
                    Next
                    If asAt < 0 Then i += 1 : Continue While
                    tsqlType = String.Concat(t.GetRange(asAt + 1, close - asAt - 1).Select(Function(x) x.Text))
                    expr = t.GetRange(i + 2, asAt - i - 2)
                Else
                    Dim comma = -1, comma2 = close, depth = 0
                    For k = i + 2 To close - 1
                        If t(k).Is("(") Then depth += 1
                        If t(k).Is(")") Then depth -= 1
                        If depth = 0 AndAlso t(k).Is(",") Then
                            If comma < 0 Then
                                comma = k
                            ElseIf comma2 = close Then
                                comma2 = k
                            End If
                        End If
                    Next
                    If comma < 0 Then i += 1 : Continue While
                    tsqlType = String.Concat(t.GetRange(i + 2, comma - i - 2).Select(Function(x) x.Text))
                    ' A third style argument is dropped, so CONVERT's style codes for date and
                    ' number formats have no effect, unlike in SQL Server.
                    expr = t.GetRange(comma + 1, comma2 - comma - 1)
                End If
                If close + 2 < t.Count AndAlso t(close + 1).Is("AS") AndAlso t(close + 2).IsName Then ctx.CastTypes(t(close + 2).Text) = tsqlType
                Dim repl As New List(Of Tok) From {New Tok(TK.Word, "CAST"), New Tok(TK.Op, "(")}
                repl.AddRange(expr)
                repl.Add(New Tok(TK.Word, "AS"))
                repl.Add(New Tok(TK.Word, SqliteType(tsqlType)))
                repl.Add(New Tok(TK.Op, ")"))
                t.RemoveRange(i, close - i + 1)
                t.InsertRange(i, repl)
            End If
            i += 1
        End While
    End Sub

    ' FROM (SELECT a, v, k FROM x) AS s PIVOT (SUM(v) FOR k IN ([k1], [k2])) AS p
    ' -> FROM (SELECT a, SUM(CASE WHEN k = k1 THEN v END) AS [k1], ... FROM (...) AS s GROUP BY a) AS p
    Private Sub Pivot(t As List(Of Tok))
        Dim p = t.FindIndex(Function(x) x.Is("PIVOT"))
        If p < 3 Then Return
        Dim srcAlias = t(p - 1).Text
        Dim b = p - 2
        If t(b).Is("AS") Then b -= 1
        If Not t(b).Is(")") Then Return
        Dim o = MatchingBack(t, b)
        Dim src = t.GetRange(o + 1, b - o - 1)
        Dim pe = Matching(t, p + 1)
        Dim agg = t(p + 2)
        Dim ae = Matching(t, p + 3)
        Dim valExpr = t.GetRange(p + 4, ae - p - 4)
        Dim pivCol = t(ae + 2)
        Dim le = Matching(t, ae + 4)
        Dim values = t.GetRange(ae + 5, le - ae - 5).Where(Function(x) Not x.Is(",")).ToList()
        Dim e = pe + 1
        If e < t.Count AndAlso t(e).Is("AS") Then e += 1
        Dim pivAlias = t(e)
        ' columns of the source query
        Dim sel = src.FindIndex(Function(x) x.Is("SELECT"))
        Dim names As New List(Of Tok)
        Dim depth = 0, last As Tok = Nothing
        For k = sel + 1 To src.Count - 1
            Dim x = src(k)
            If x.Is("(") Then depth += 1
            If x.Is(")") Then depth -= 1
            If depth = 0 AndAlso (x.Is(",") OrElse x.Is("FROM")) Then
                If last IsNot Nothing Then names.Add(last)
                If x.Is("FROM") Then Exit For
                Continue For
            End If
            If x.IsName Then last = x
        Next
        Dim valName = valExpr.LastOrDefault(Function(x) x.IsName)?.Text
        Dim others = names.Where(Function(x) Not x.Text.Equals(valName, StringComparison.OrdinalIgnoreCase) AndAlso Not x.Text.Equals(pivCol.Text, StringComparison.OrdinalIgnoreCase)).
            Select(Function(x) New Tok(TK.Quoted, x.Text)).ToList()
        Dim sb As New StringBuilder("(SELECT ")
        sb.Append(String.Join(", ", others.Select(Function(x) x.ToString())))
        For Each v In values
            Dim key = If(v.Kind = TK.Quoted AndAlso v.Text.All(Function(c) Char.IsDigit(c)) AndAlso v.Text <> "", v.Text, New Tok(TK.Str, v.Text).ToString())
            sb.Append($", {agg.Text}(CASE WHEN {New Tok(TK.Quoted, pivCol.Text)} = {key} THEN {Emit(valExpr)} END) AS {New Tok(TK.Quoted, v.Text)}")
        Next
        sb.Append($" FROM ({Emit(src)}) AS {New Tok(TK.Quoted, srcAlias)} GROUP BY {String.Join(", ", others.Select(Function(x) x.ToString()))}) AS {New Tok(TK.Quoted, pivAlias.Text)}")
        t.RemoveRange(o, e - o + 1)
        t.InsertRange(o, Tokenize(sb.ToString()))
    End Sub

    ' SELECT [DISTINCT] TOP (n) [PERCENT] ... -> SELECT [DISTINCT] ... LIMIT (n); TOP (100) PERCENT is dropped.
    Private Sub TopToLimit(t As List(Of Tok))
        Dim i = -1
        While i + 1 < t.Count
            i += 1
            If Not t(i).Is("SELECT") Then Continue While
            Dim j = i + 1
            If j < t.Count AndAlso t(j).Is("DISTINCT", "ALL") Then j += 1
            If j >= t.Count OrElse Not t(j).Is("TOP") Then Continue While
            Dim k = j + 1, expr As List(Of Tok), nxt As Integer
            If t(k).Is("(") Then
                Dim e = Matching(t, k)
                expr = t.GetRange(k + 1, e - k - 1)
                nxt = e + 1
            Else
                expr = New List(Of Tok) From {t(k)}
                nxt = k + 1
            End If
            Dim percent = nxt < t.Count AndAlso t(nxt).Is("PERCENT")
            If percent Then nxt += 1
            ' WITH TIES is removed, so rows that tie with the last row are not added, as SQL
            ' Server would add them.
            If nxt + 1 < t.Count AndAlso t(nxt).Is("WITH") AndAlso t(nxt + 1).Is("TIES") Then nxt += 2
            t.RemoveRange(j, nxt - j)
            ' Any TOP n PERCENT, not only 100, is removed without a LIMIT, so the query returns
            ' all rows; SQL Server returns that share of the rows.
            If percent Then Continue While
            Dim depth = 0, endAt = t.Count
            For m = j To t.Count - 1
                If t(m).Is("(") Then depth += 1
                If t(m).Is(")") Then
                    depth -= 1
                    If depth < 0 Then endAt = m : Exit For
                End If
                If depth = 0 AndAlso t(m).Is("UNION", "EXCEPT", "INTERSECT") Then endAt = m : Exit For
            Next
            Dim lim As New List(Of Tok) From {New Tok(TK.Word, "LIMIT"), New Tok(TK.Op, "(")}
            lim.AddRange(expr)
            lim.Add(New Tok(TK.Op, ")"))
            t.InsertRange(endAt, lim)
        End While
    End Sub

    ' '+' between strings -> '||'. An operand is text (T), number (N) or unknown (U); '+' concatenates
    ' when one side is text and the other is not a number, as SQL Server's type precedence does.
    Private Sub Concatenation(t As List(Of Tok), ctx As SqlContext)
        Dim used = New HashSet(Of String)(t.Where(Function(x) x.IsName).Select(Function(x) x.Text), StringComparer.OrdinalIgnoreCase)
        Dim results As New Dictionary(Of Integer, Char)
        For i = 1 To t.Count - 2
            If Not t(i).Is("+") Then Continue For
            Dim prev = t(i - 1)
            If prev.Kind = TK.Op AndAlso Not prev.Is(")") Then Continue For      ' unary plus
            Dim leftStart = OperandStart(t, i - 1)
            Dim lc As Char
            If leftStart > 0 AndAlso results.ContainsKey(leftStart - 1) Then lc = results(leftStart - 1) Else lc = OperandClass(t, leftStart, i - 1, ctx, used)
            Dim rightEnd = OperandEnd(t, i + 1)
            Dim rc = OperandClass(t, i + 1, rightEnd, ctx, used)
            If (lc = "T"c AndAlso rc <> "N"c) OrElse (rc = "T"c AndAlso lc <> "N"c) Then
                t(i) = New Tok(TK.Op, "||")
                results(i) = "T"c
            Else
                results(i) = If(lc = "N"c OrElse rc = "N"c, "N"c, "U"c)
            End If
        Next
    End Sub

    ' A text parameter compared with a computed (non-text) expression, e.g. ROUND(...) >= @p, or with a column of a
    ' number type: SQL Server converts the nvarchar to the number type (a column's: blank to 0, other text an error);
    ' SQLite would compare a number with text.
    Private Sub NumericComparisons(t As List(Of Tok), ctx As SqlContext)
        Dim used = New HashSet(Of String)(t.Where(Function(x) x.IsName).Select(Function(x) x.Text), StringComparer.OrdinalIgnoreCase)
        Dim d As Double, v As Object = Nothing
        For i = t.Count - 1 To 2 Step -1
            If t(i).Kind <> TK.Param OrElse Not t(i - 1).Is("=", "<>", "!=", "<", ">", "<=", ">=") Then Continue For
            If ctx.Params Is Nothing OrElse Not ctx.Params.TryGetValue(t(i).Text, v) OrElse Not TypeOf v Is String Then Continue For
            If t(i - 2).IsName Then
                Dim types = ColumnTypes(t(i - 2).Text, ctx, used)
                If types.Count = 0 OrElse Not types.All(Function(x) SqliteType(x) = "INTEGER" OrElse SqliteType(x) = "REAL") Then Continue For
                ' text that is no number raises SQL Server's conversion error, as for a typed parameter
                If CStr(v).Trim() <> "" Then Session.ToParamType(v, types.First())
            ElseIf Not t(i - 2).Is(")") OrElse Not Double.TryParse(CStr(v), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) OrElse
                    OperandClass(t, OperandStart(t, i - 2), i - 2, ctx, used) = "T"c Then
                Continue For
            End If
            t.InsertRange(i, {New Tok(TK.Word, "CAST"), New Tok(TK.Op, "(")})
            t.InsertRange(i + 3, {New Tok(TK.Word, "AS"), New Tok(TK.Word, "REAL"), New Tok(TK.Op, ")")})
        Next
    End Sub

    Private Function OperandStart(t As List(Of Tok), e As Integer) As Integer
        Dim s = e
        If t(s).Is(")") Then
            s = MatchingBack(t, s)
            If s > 0 AndAlso t(s - 1).Kind = TK.Word Then s -= 1
        End If
        While s >= 2 AndAlso t(s - 1).Is(".") AndAlso t(s - 2).IsName
            s -= 2
        End While
        Return s
    End Function

    Private Function OperandEnd(t As List(Of Tok), s As Integer) As Integer
        Dim e = s
        If t(e).Is("(") Then Return Matching(t, e)
        If t(e).Kind = TK.Word AndAlso e + 1 < t.Count AndAlso t(e + 1).Is("(") Then Return Matching(t, e + 1)
        While e + 2 < t.Count AndAlso t(e + 1).Is(".") AndAlso t(e + 2).IsName
            e += 2
        End While
        Return e
    End Function

    Private ReadOnly TextFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "QUOTENAME", "LTRIM", "RTRIM", "UPPER", "LOWER", "SUBSTRING", "SUBSTR", "REPLACE", "LEFT", "RIGHT", "OBJECT_NAME",
        "OBJECT_SCHEMA_NAME", "DB_NAME", "STR", "CHAR", "NCHAR", "SPACE", "REPLICATE"}

    Private Function OperandClass(t As List(Of Tok), s As Integer, e As Integer, ctx As SqlContext, used As HashSet(Of String)) As Char
        Dim a = t(s)
        If s = e Then
            Select Case a.Kind
                Case TK.Str : Return "T"c
                Case TK.Num : Return "N"c
                Case TK.Param
                    Dim v As Object = Nothing
                    If ctx.Params IsNot Nothing AndAlso ctx.Params.TryGetValue(a.Text, v) Then
                        If TypeOf v Is String Then Return "T"c
                        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return "N"c
                    End If
                    Return "U"c
            End Select
        End If
        If a.Kind = TK.Word AndAlso s + 1 <= e AndAlso t(s + 1).Is("(") Then
            If TextFunctions.Contains(a.Text) Then Return "T"c
            If a.Is("CAST") Then Return If(t(e - 1).Is("TEXT"), "T"c, "N"c)
            Return "U"c
        End If
        If a.Is("(") Then Return "U"c
        If t(e).IsName Then
            Dim types = ColumnTypes(t(e).Text, ctx, used)
            If types.Count = 0 Then Return "U"c
            If types.All(Function(x) x.Contains("char") OrElse x.Contains("text")) Then Return "T"c
            If types.All(Function(x) Not (x.Contains("char") OrElse x.Contains("text"))) Then Return "N"c
        End If
        Return "U"c
    End Function

    ' A column's declared types (base names) in the tables a statement names.
    Private Function ColumnTypes(name As String, ctx As SqlContext, used As HashSet(Of String)) As HashSet(Of String)
        Dim types As New HashSet(Of String)
        For Each tb In ctx.Columns
            Dim ty As String = Nothing
            If used.Contains(tb.Key) AndAlso tb.Value.TryGetValue(name, ty) Then types.Add(BaseType(ty))
        Next
        Return types
    End Function

    ' ---- schema files (T-SQL DDL) ----

    ' Splits a schema file into its batches at lines holding only GO.
    Public Function SplitGo(text As String) As List(Of String)
        Dim r As New List(Of String)
        Dim sb As New StringBuilder()
        For Each line In text.Replace(vbCrLf, vbLf).Split(vbLf)
            If line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase) Then
                r.Add(sb.ToString()) : sb.Clear()
            Else
                sb.Append(line).Append(vbLf)
            End If
        Next
        r.Add(sb.ToString())
        Return r.Where(Function(x) x.Trim() <> "").ToList()
    End Function

    ' CREATE TABLE in T-SQL -> SQLite, keeping each column's declared type (lower case). An int
    ' IDENTITY column becomes "Integer PRIMARY KEY AUTOINCREMENT" (SQLite's rowid; read back as int).
    Public Function CreateTable(toks As List(Of Tok)) As String
        Dim t As New List(Of Tok)(toks)
        SimpleRewrites(t, New SqlContext With {.Tables = New List(Of String)})
        Dim open = t.FindIndex(Function(x) x.Is("("))
        Dim close = Matching(t, open)
        Dim defs As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok), depth = 0
        For k = open + 1 To close - 1
            If t(k).Is("(") Then depth += 1
            If t(k).Is(")") Then depth -= 1
            If depth = 0 AndAlso t(k).Is(",") Then defs.Add(cur) : cur = New List(Of Tok) : Continue For
            cur.Add(t(k))
        Next
        If cur.Count > 0 Then defs.Add(cur)
        Dim identity As String = Nothing
        Dim outDefs As New List(Of String)
        For Each d In defs
            d = StripOptions(d)
            If d(0).Is("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then
                outDefs.Add(Emit(d))
                Continue For
            End If
            Dim typeEnd = 1
            ' SQLite reports the standard names real/text/integer in upper case, as it does for values
            ' without a declared type: spell them so that they stay apart.
            Dim typeText = d(1).Text.ToLowerInvariant()
            If typeText = "real" Then typeText = "real4"
            If typeText = "text" Then typeText = "varchar"
            If typeText = "integer" Then typeText = "int"
            If d.Count > 2 AndAlso d(2).Is("(") Then
                typeEnd = Matching(d, 2)
                Dim args = String.Concat(d.GetRange(3, typeEnd - 3).Select(Function(x) x.Text))
                If Not args.Equals("max", StringComparison.OrdinalIgnoreCase) Then typeText &= "(" & args & ")"
            End If
            Dim rest = d.Skip(typeEnd + 1).ToList()
            Dim idAt = rest.FindIndex(Function(x) x.Is("IDENTITY"))
            If idAt >= 0 Then
                identity = d(0).Text
                ' IDENTITY's seed and increment are not carried over, so keys start at 1 and step
                ' by 1, while SQL Server honours IDENTITY(seed, increment).
                outDefs.Add($"{d(0)} Integer PRIMARY KEY AUTOINCREMENT")
                Continue For
            End If
            outDefs.Add($"{d(0)} {typeText} {Emit(rest)}".TrimEnd())
        Next
        ' a table constraint that only repeats the identity key
        If identity IsNot Nothing Then
            outDefs.RemoveAll(Function(x) x.Contains("PRIMARY KEY") AndAlso Not x.Contains("AUTOINCREMENT"))
        End If
        Return $"CREATE TABLE {t(open - 1)} ({String.Join(", ", outDefs)})"
    End Function

    ' Drops what SQLite has no use for: CLUSTERED, WITH (...), ON [PRIMARY], COLLATE x, ASC in keys stays.
    Private Function StripOptions(d As List(Of Tok)) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim k = 0
        While k < d.Count
            Dim x = d(k)
            If x.Is("CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL", "SPARSE") Then k += 1 : Continue While
            If x.Is("COLLATE") Then k += 2 : Continue While
            If x.Is("WITH") AndAlso k + 1 < d.Count AndAlso d(k + 1).Is("(") Then k = Matching(d, k + 1) + 1 : Continue While
            If x.Is("ON") AndAlso k + 1 < d.Count AndAlso Not d(k + 1).Is("DELETE", "UPDATE") Then k += 2 : Continue While
            If x.Is("IDENTITY") AndAlso k + 1 < d.Count AndAlso d(k + 1).Is("(") Then
                r.Add(x) : k = Matching(d, k + 1) + 1 : Continue While
            End If
            r.Add(x) : k += 1
        End While
        Return r
    End Function
End Module
