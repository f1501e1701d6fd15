' Stand-in for SQL Server: one client connection - the login, then SQL batches, RPC calls
' (sp_executesql and stored procedures) and transaction requests, each run on SQLite.
Imports System.Globalization
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.Data.Sqlite

Public Class Session
    Private ReadOnly client As TcpClient
    Private ReadOnly io As TdsPackets
    Private ReadOnly spid As Integer
    Private db As SqliteConnection
    Private info As CatalogInfo
    Private loginCatalog As String
    Private noCount As Boolean
    Private tranId As Long
    Private Const DONE = TokenWriter.TokDone, DONEPROC = TokenWriter.TokDoneProc, DONEINPROC = TokenWriter.TokDoneInProc
    Private Const MORE = 1, ERR = 2, COUNT = &H10
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public Sub New(client As TcpClient, spid As Integer)
        Me.client = client
        Me.spid = spid
        io = New TdsPackets(client.GetStream())
    End Sub

    Public Sub Run()
        Try
            If Not Login() Then Return
            Do
                Dim type As Byte
                Dim data = io.Read(type)
                If data Is Nothing Then Exit Do
                If (io.LastStatus And 8) <> 0 Then ResetConnection()
                Dim w As New TokenWriter()
                Select Case type
                    Case 1
                        Dim r As New TdsReader(data)
                        r.SkipAllHeaders()
                        Dim sql = Encoding.Unicode.GetString(data, r.Pos, data.Length - r.Pos)
                        Request(w, False, Sub() RunBatch(w, sql, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase), False))
                    Case 3 : Request(w, True, Sub() Rpc(w, data))
                    ' SQL Server cancels the running request on an attention; here each request
                    ' finishes before the next read, so the attention is only acknowledged.
                    Case 6 : w.Done(DONE, &H20, 0, 0)
                    Case &HE : Request(w, False, Sub() Transaction(w, data))
                    ' Other message types, bulk load among them, are refused with error 50000,
                    ' though SQL Server accepts bulk load.
                    Case Else : Request(w, False, Sub() Throw New SqlError(50000, $"TDS message type {type} is not supported by the SQL Server stand-in."))
                End Select
                io.Send(4, w.Buf.ToArray())
            Loop
        Catch ex As Exception
            Program.Log($"connection {spid} ended: {ex.Message}")
        Finally
            db?.Dispose()
            client.Close()
        End Try
    End Sub

    ' PRELOGIN (no encryption, no MARS), LOGIN7, and for integrated security one SSPI round:
    ' an NTLM challenge out, the client's NTLM authenticate (message 0x11) in, accepted as it is.
    Private Function Login() As Boolean
        Dim type As Byte
        Dim data = io.Read(type)
        If data Is Nothing Then Return False
        If type = &H12 Then
            ' Encryption is declared unsupported, so a client that insists on encryption cannot
            ' connect, where SQL Server can negotiate TLS.
            Dim p As Byte() = {
                0, 0, 21, 0, 6,          ' VERSION
                1, 0, 27, 0, 1,          ' ENCRYPTION
                2, 0, 28, 0, 1,          ' INSTOPT
                4, 0, 29, 0, 1,          ' MARS
                &HFF,
                11, 0, &HB, &HB8, 0, 0,  ' 11.0.3000
                2,                       ' encryption not supported
                0,
                0}
            io.Send(4, p)
            data = io.Read(type)
            If data Is Nothing Then Return False
        End If
        If type <> &H10 Then Return False
        Dim database As String = Nothing, user As String = Nothing, sspi As Byte() = Nothing, size As Integer
        TdsReader.ParseLogin(data, database, user, sspi, size)
        If sspi IsNot Nothing Then
            Dim ch = Ntlm.Challenge(sspi)
            Dim sw As New TokenWriter()
            sw.Bytes(New Byte() {&HED, CByte(ch.Length And 255), CByte(ch.Length >> 8)})
            sw.Bytes(ch)
            io.Send(4, sw.Buf.ToArray())
            ' The NTLM authenticate is read and ignored, and no password is checked, so any
            ' credentials log in, unlike SQL Server.
            If io.Read(type) Is Nothing Then Return False
        End If
        Dim w As New TokenWriter()
        Try
            Use(database)
        Catch ex As SqlError
            w.Error(ex.Number, 11, ex.Message)
            w.Done(DONE, ERR, 0, 0)
            io.Send(4, w.Buf.ToArray())
            Return False
        End Try
        Program.Log($"connection {spid}: login {If(user = "", "(integrated)", user)} to {info.Name}")
        loginCatalog = info.Name
        w.EnvChange(1, info.Name, "master")
        w.EnvChangeBytes(7, TokenWriter.Collation, New Byte() {})
        w.LoginAck()
        size = Math.Max(512, Math.Min(32767, If(size = 0, 4096, size)))
        w.EnvChange(4, size.ToString(), "4096")
        w.Done(DONE, 0, 0, 0)
        io.Send(4, w.Buf.ToArray())
        io.PacketSize = size
        Return True
    End Function

    Private Sub ResetConnection()
        Try
            ' Only the transaction, NOCOUNT and the catalog are reset; SQL Server's reset also
            ' restores its other SET options and drops temporary tables.
            Exec("ROLLBACK")
        Catch
        End Try
        noCount = False
        If Not info.Name.Equals(loginCatalog, StringComparison.OrdinalIgnoreCase) Then Use(loginCatalog)
    End Sub

    ' Switches the connection to a catalog (login, USE).
    Private Sub Use(name As String)
        Dim newInfo As CatalogInfo = Nothing
        Dim c = OpenCatalog(name, newInfo)
        c.CreateFunction(Of Object, Object)("len", Function(x As Object) If(IsNull(x), Nothing, CObj(CLng(CStr(x).TrimEnd(" "c).Length))))
        c.CreateFunction(Of Object, Object, Object)("charindex", Function(a As Object, b As Object) If(IsNull(a) OrElse IsNull(b), Nothing, CObj(CLng(CStr(b).IndexOf(CStr(a), StringComparison.OrdinalIgnoreCase) + 1))))
        ' SQL Server's QUOTENAME gives NULL for input over 128 characters; this one brackets input
        ' of any length.
        c.CreateFunction(Of Object, Object)("quotename", Function(x As Object) If(IsNull(x), Nothing, CObj("[" & CStr(x).Replace("]", "]]") & "]")))
        c.CreateFunction(Of Object, Object)("object_id", Function(x As Object) ObjectId(x))
        ' The type argument is ignored, and ids are 1-based positions in the catalog's table and
        ' view list rather than SQL Server object ids. Procedures, kept as rows of __procedures,
        ' get NULL here, where SQL Server would find them.
        c.CreateFunction(Of Object, Object, Object)("object_id", Function(x As Object, type As Object) ObjectId(x))
        c.CreateFunction(Of Object, Object)("sign", Function(x As Object) If(IsNull(x), Nothing, If(TypeOf x Is Double, CObj(CDbl(Math.Sign(CDbl(x)))), CObj(CLng(Math.Sign(Convert.ToDouble(x)))))))
        c.CreateFunction(Of Object, Object)("object_name", Function(x As Object) If(IsNull(x) OrElse CLng(x) < 1 OrElse CLng(x) > info.Tables.Count, Nothing, CObj(info.Tables(CInt(x) - 1))))
        c.CreateFunction(Of Object, Object)("object_schema_name", Function(x As Object) If(IsNull(x) OrElse CLng(x) < 1 OrElse CLng(x) > info.Tables.Count, Nothing, CObj("dbo")))
        c.CreateFunction(Of Object, Object)("serverproperty", Function(x As Object) ServerProperty(CStr(x)))
        ' Registered only with no argument, so DB_NAME(id) fails here, while SQL Server names the
        ' database with that id.
        c.CreateFunction(Of Object)("db_name", Function() CObj(info.Name))
        c.CreateFunction(Of Object, Object)("db_id", Function(x As Object) DbId(x))
        ' Schema, user and login names are fixed whatever the login, where SQL Server reports the
        ' real ones.
        c.CreateFunction(Of Object)("schema_name", Function() CObj("dbo"))
        c.CreateFunction(Of Object)("user_name", Function() CObj("dbo"))
        c.CreateFunction(Of Object)("suser_sname", Function() CObj("WEB01\web01"))
        ' GETDATE and NEWID give strings, not SQL Server's datetime and uniqueidentifier, so
        ' unless a CAST or CONVERT names a type, their columns come back as nvarchar.
        c.CreateFunction(Of Object)("getdate", Function() CObj(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")))
        c.CreateFunction(Of Object)("newid", Function() CObj(Guid.NewGuid().ToString().ToUpperInvariant()))
        db?.Dispose()
        db = c
        info = newInfo
    End Sub

    Private Shared Function DbId(x As Object) As Object
        Dim i = If(IsNull(x), -1, CatalogNames().FindIndex(Function(n) n.Equals(CStr(x), StringComparison.OrdinalIgnoreCase)))
        Return If(i < 0, Nothing, CObj(CLng(i + 1)))
    End Function

    Private Shared Function IsNull(x As Object) As Boolean
        Return x Is Nothing OrElse TypeOf x Is DBNull
    End Function

    Private Function ObjectId(x As Object) As Object
        If IsNull(x) Then Return Nothing
        Dim name = Tokenize(CStr(x)).LastOrDefault(Function(t) t.IsName)?.Text
        Dim i = info.Tables.FindIndex(Function(t) t.Equals(name, StringComparison.OrdinalIgnoreCase))
        Return If(i < 0, Nothing, CObj(CLng(i + 1)))
    End Function

    Private Shared Function ServerProperty(name As String) As Object
        Select Case name.ToLowerInvariant()
            Case "engineedition" : Return 3L
            Case "productversion" : Return "11.0.3000.0"
            Case "productlevel" : Return "SP1"
            Case "edition" : Return "Enterprise Edition (64-bit)"
            Case "servername", "machinename" : Return Program.ServerName
            Case "collation" : Return "SQL_Latin1_General_CP1_CI_AS"
            Case "isfulltextinstalled", "isintegratedsecurityonly", "isclustered" : Return 0L
        End Select
        Return Nothing
    End Function

    Private Sub Exec(sql As String)
        Using cmd = db.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' Runs a request; an error ends it with an ERROR token, as SQL Server's SqlException needs.
    Private Sub Request(w As TokenWriter, rpc As Boolean, body As Action)
        Dim status = 0
        Try
            body()
        Catch ex As Exception
            Dim e = AsSqlError(ex)
            Program.Log($"connection {spid}: error {e.Number}: {e.Message}")
            w.Error(e.Number, 16, e.Message)
            status = ERR
        End Try
        If rpc Then
            w.ReturnStatus(If(status = 0, 0, -6))
            w.Done(DONEPROC, status, 0, 0)
        Else
            w.Done(DONE, status, 0, 0)
        End If
    End Sub

    Private Shared Function AsSqlError(ex As Exception) As SqlError
        If TypeOf ex Is SqlError Then Return CType(ex, SqlError)
        If TypeOf ex IsNot SqliteException Then Return New SqlError(50000, ex.Message)
        Dim m = ex.Message
        Dim a = m.IndexOf("'"c), b = m.LastIndexOf("'"c)
        If a >= 0 AndAlso b > a Then m = m.Substring(a + 1, b - a - 1)
        Dim after = Function(prefix As String) m.Substring(m.IndexOf(prefix) + prefix.Length).Trim()
        If m.StartsWith("no such table:") Then Return New SqlError(208, $"Invalid object name '{after("no such table:")}'.")
        If m.StartsWith("no such column:") Then Return New SqlError(207, $"Invalid column name '{after("no such column:").Split("."c).Last()}'.")
        If m.StartsWith("UNIQUE constraint failed:") Then Return New SqlError(2627, $"Violation of PRIMARY KEY constraint. Cannot insert duplicate key ({after("failed:")}).")
        If m.StartsWith("NOT NULL constraint failed:") Then
            Dim tc = after("failed:").Split("."c)
            Return New SqlError(515, $"Cannot insert the value NULL into column '{tc.Last()}', table '{tc.First()}'; column does not allow nulls.")
        End If
        If m.Contains("syntax error") AndAlso m.Contains("near """) Then
            Dim near = m.Substring(m.IndexOf("near """) + 6)
            Return New SqlError(102, $"Incorrect syntax near '{near.Substring(0, Math.Max(0, near.IndexOf(""""c)))}'.")
        End If
        Return New SqlError(50000, m)
    End Function

    Private Sub Rpc(w As TokenWriter, data As Byte())
        Dim r As New TdsReader(data)
        r.SkipAllHeaders()
        Dim nameLen = r.U16()
        Dim procName As String = Nothing, procId = 0
        If nameLen = &HFFFF Then procId = r.U16() Else procName = r.Chars(nameLen)
        r.U16()
        Dim args As New List(Of KeyValuePair(Of String, Object))
        While Not r.AtEnd
            Dim peek = data(r.Pos)
            If peek = &H80 OrElse peek = &HFF OrElse peek = &HFE Then Exit While     ' a further RPC: not used by the site
            Dim pname = r.Chars(r.U8())
            r.U8()
            args.Add(New KeyValuePair(Of String, Object)(pname, r.ParamValue()))
        End While
        If procId = 10 OrElse (procName IsNot Nothing AndAlso procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase)) Then
            Dim ps As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For k = 2 To args.Count - 1
                ps(args(k).Key) = args(k).Value
            Next
            ' sp_executesql's second argument, the parameter definitions, is never read; types
            ' come from the sent values, where SQL Server checks the values against the
            ' definitions.
            RunBatch(w, CStr(args(0).Value), ps, True)
        ElseIf procName IsNot Nothing Then
            CallProcedure(w, procName, args, False)
        Else
            Throw New SqlError(2812, $"Procedure id {procId} is not supported by the SQL Server stand-in.")
        End If
    End Sub

    ' TM requests: begin, commit and rollback of a transaction (Entity Framework's SaveChanges).
    Private Sub Transaction(w As TokenWriter, data As Byte())
        Dim r As New TdsReader(data)
        r.SkipAllHeaders()
        Dim req = r.U16()
        Select Case req
            Case 5
                ' The requested isolation level is not read: every transaction begins as a SQLite
                ' IMMEDIATE one, whatever level the client asked for.
                Exec("BEGIN IMMEDIATE")
                tranId += 1
                w.EnvChangeBytes(8, BitConverter.GetBytes(tranId), New Byte() {})
            Case 7, 8
                ' COMMIT or ROLLBACK with no open transaction passes silently, where SQL Server
                ' raises an error.
                Try
                    Exec(If(req = 7, "COMMIT", "ROLLBACK"))
                Catch ex As SqliteException When ex.Message.Contains("no transaction")
                End Try
                w.EnvChangeBytes(If(req = 7, CByte(9), CByte(10)), New Byte() {}, BitConverter.GetBytes(tranId))
                If Not r.AtEnd Then
                    r.Chars(r.U8())
                    If Not r.AtEnd AndAlso (r.U8() And 1) <> 0 Then
                        Exec("BEGIN IMMEDIATE")
                        tranId += 1
                        w.EnvChangeBytes(8, BitConverter.GetBytes(tranId), New Byte() {})
                    End If
                End If
        End Select
    End Sub

    ' Runs the statements of a batch in order. Inside an RPC (and a procedure) they end with DONEINPROC.
    Private Sub RunBatch(w As TokenWriter, sql As String, ps As Dictionary(Of String, Object), rpc As Boolean)
        Program.Log($"connection {spid} [{info.Name}]: {sql.Trim()}")
        Dim doneTok = If(rpc, DONEINPROC, DONE)
        Dim stmts = SplitStatements(Tokenize(sql))
        Dim skip As New HashSet(Of Integer)
        For idx = 0 To stmts.Count - 1
            If skip.Contains(idx) Then Continue For
            Dim st = stmts(idx)
            Dim first = st(0)
            ' IF <condition> <statement> [ELSE <statement>] (Entity Framework's database check)
            If first.Is("IF") AndAlso idx + 1 < stmts.Count Then
                Dim hasElse = stmts(idx + 1).Last().Is("ELSE") AndAlso idx + 2 < stmts.Count
                If hasElse Then stmts(idx + 1).RemoveAt(stmts(idx + 1).Count - 1)
                Dim cond = New List(Of Tok) From {New Tok(TK.Word, "SELECT"), New Tok(TK.Word, "CASE"), New Tok(TK.Word, "WHEN")}
                cond.AddRange(st.Skip(1))
                cond.AddRange(Tokenize("THEN 1 ELSE 0 END"))
                Dim ctx As New SqlContext With {.Catalog = info.Name, .Tables = info.Tables, .Columns = info.Columns, .Params = ps}
                Dim holds As Boolean
                Using cmd = db.CreateCommand()
                    cmd.CommandText = Translate(cond, ctx)
                    holds = CLng(cmd.ExecuteScalar()) = 1
                End Using
                skip.Add(If(holds, idx + 2, idx + 1))
                If Not hasElse AndAlso holds Then skip.Remove(idx + 2)
                Continue For
            End If
            If first.Is("EXEC", "EXECUTE") Then
                ExecStatement(w, st.Skip(1).ToList(), ps)
                Continue For
            End If
            If idx = 0 AndAlso IsProcedureCall(st) Then
                ExecStatement(w, st, ps)
                Continue For
            End If
            Select Case first.Text.ToUpperInvariant()
                Case "USE"
                    Dim old = info.Name
                    Use(st(1).Text)
                    w.EnvChange(1, info.Name, old)
                    w.Done(doneTok, MORE, 0, 0)
                Case "SET"
                    If st.Count > 2 AndAlso st(1).Is("NOCOUNT") Then noCount = st(2).Is("ON")
                    w.Done(doneTok, MORE, 0, 0)
                Case "BEGIN", "COMMIT", "ROLLBACK"
                    ' A BEGIN inside an open transaction fails in SQLite and is swallowed, so
                    ' transactions do not nest: the first COMMIT commits everything, while SQL
                    ' Server commits only at the outermost one.
                    Try
                        Exec(first.Text.ToUpperInvariant())
                    Catch ex As SqliteException When ex.Message.Contains("transaction")
                    End Try
                    w.Done(doneTok, MORE, 0, 0)
                Case Else
                    RunStatement(w, st, ps, doneTok)
            End Select
        Next
    End Sub

    ' A batch that starts with a procedure's name runs the procedure, as in T-SQL.
    Private Function IsProcedureCall(st As List(Of Tok)) As Boolean
        Dim k = 0
        If st.Count > 2 AndAlso st(0).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso st(1).Is(".") Then k = 2
        If Not st(k).IsName OrElse (st.Count > k + 1 AndAlso st(k + 1).Is("(", ".", "=")) Then Return False
        Return st(k).Text.StartsWith("sp_", StringComparison.OrdinalIgnoreCase) OrElse FindProcedure(st(k).Text) IsNot Nothing
    End Function

    Private Function FindProcedure(name As String) As String()
        Try
            Using cmd = db.CreateCommand()
                cmd.CommandText = "SELECT name, params, body FROM __procedures WHERE name = @n"
                cmd.Parameters.AddWithValue("@n", name)
                Using r = cmd.ExecuteReader()
                    If r.Read() Then Return {r.GetString(0), r.GetString(1), r.GetString(2)}
                End Using
            End Using
        Catch ex As SqliteException
        End Try
        Return Nothing
    End Function

    ' [EXEC] [@r =] [dbo.]name [@p =] value [OUTPUT], ... (values: literals or the batch's parameters)
    Private Sub ExecStatement(w As TokenWriter, t As List(Of Tok), ps As Dictionary(Of String, Object))
        Dim k = 0
        If t.Count > 1 AndAlso t(0).Kind = TK.Param AndAlso t(1).Is("=") Then k = 2
        If t.Count > k + 2 AndAlso t(k).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso t(k + 1).Is(".") Then k += 2
        Dim name = t(k).Text
        k += 1
        Dim args As New List(Of KeyValuePair(Of String, Object))
        While k < t.Count
            Dim argName = ""
            If t(k).Kind = TK.Param AndAlso k + 1 < t.Count AndAlso t(k + 1).Is("=") Then argName = t(k).Text : k += 2
            Dim negative = t(k).Is("-")
            If negative Then k += 1
            Dim x = t(k)
            Dim v As Object = Nothing
            Select Case x.Kind
                Case TK.Num
                    If x.Text.Contains("."c) OrElse x.Text.Contains("e"c) OrElse x.Text.Contains("E"c) Then v = Double.Parse(x.Text, Inv) Else v = Long.Parse(x.Text, Inv)
                    If negative Then v = -v
                Case TK.Param
                    If Not ps.TryGetValue(x.Text, v) Then Throw New SqlError(137, $"Must declare the scalar variable ""{x.Text}"".")
                Case Else
                    v = If(x.Is("NULL"), Nothing, x.Text)
            End Select
            If Not x.Is("DEFAULT") Then args.Add(New KeyValuePair(Of String, Object)(argName, v))
            k += 1
            ' OUTPUT is accepted but no value is sent back, and a call that completes reports
            ' return status 0, whereas SQL Server returns output values and the procedure's RETURN
            ' value.
            If k < t.Count AndAlso t(k).Is("OUTPUT", "OUT") Then k += 1
            If k < t.Count AndAlso t(k).Is(",") Then k += 1
        End While
        CallProcedure(w, name, args, True)
    End Sub

    ' Runs a procedure kept from the schema: its parameters bound by name or position, converted to
    ' their declared types, then its body as a batch.
    Private Sub CallProcedure(w As TokenWriter, name As String, args As List(Of KeyValuePair(Of String, Object)), inBatch As Boolean)
        Dim simple = Tokenize(name).LastOrDefault(Function(x) x.IsName)?.Text
        Dim p = FindProcedure(simple)
        If p Is Nothing Then Throw New SqlError(2812, $"Could not find stored procedure '{name}'.")
        ' declarations: @name type [= default] [OUTPUT]
        Dim decl As New List(Of (Name As String, Type As String, HasDefault As Boolean, DefaultValue As Object))
        Dim cur As New List(Of Tok), depth = 0
        Dim ptoks = Tokenize(p(1))
        ptoks.Add(New Tok(TK.Op, ","))
        For Each x In ptoks
            If x.Is("(") Then depth += 1
            If x.Is(")") Then depth -= 1
            If depth = 0 AndAlso x.Is(",") Then
                If cur.Count > 1 Then
                    Dim eq = cur.FindIndex(Function(y) y.Is("="))
                    Dim typeEnd = If(eq < 0, cur.Count, eq)
                    Dim typeText = String.Concat(cur.GetRange(1, typeEnd - 1).Where(Function(y) Not y.Is("OUTPUT", "OUT", "READONLY", "AS")).Select(Function(y) y.Text))
                    Dim dv As Object = Nothing
                    If eq >= 0 AndAlso eq + 1 < cur.Count Then
                        Dim lit = cur(eq + 1)
                        dv = If(lit.Is("NULL"), Nothing, CObj(lit.Text))
                        If eq + 2 < cur.Count AndAlso lit.Is("-") Then dv = "-" & cur(eq + 2).Text
                    End If
                    decl.Add((cur(0).Text, typeText, eq >= 0, dv))
                End If
                cur.Clear()
                Continue For
            End If
            cur.Add(x)
        Next
        Dim ps As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim pos = 0
        For Each a In args
            Dim d = If(a.Key = "", If(pos < decl.Count, decl(pos), Nothing), decl.FirstOrDefault(Function(x) x.Name.Equals(a.Key, StringComparison.OrdinalIgnoreCase)))
            If a.Key = "" Then pos += 1
            If d.Name Is Nothing Then Throw New SqlError(8144, $"Procedure or function {simple} has too many arguments specified.")
            ps(d.Name) = ToParamType(a.Value, d.Type)
        Next
        For Each d In decl
            If ps.ContainsKey(d.Name) Then Continue For
            If Not d.HasDefault Then Throw New SqlError(201, $"Procedure or function '{simple}' expects parameter '{d.Name}', which was not supplied.")
            ps(d.Name) = ToParamType(d.DefaultValue, d.Type)
        Next
        ' body, without a BEGIN ... END around it
        Dim body = p(2)
        Dim bt = Tokenize(body)
        If bt.Count > 2 AndAlso bt(0).Is("BEGIN") AndAlso Not bt(1).Is("TRAN", "TRANSACTION") AndAlso bt(bt.Count - 1).Is("END") Then
            body = body.Substring(bt(0).Pos + 5, bt(bt.Count - 1).Pos - bt(0).Pos - 5)
        End If
        Dim outerNoCount = noCount                 ' SET NOCOUNT in a procedure ends with it
        Try
            RunBatch(w, body, ps, True)
        Finally
            noCount = outerNoCount
        End Try
        If inBatch Then
            w.ReturnStatus(0)
            w.Done(DONEPROC, MORE, 0, 0)
        End If
    End Sub

    Friend Shared Function ToParamType(v As Object, tsql As String) As Object
        If v Is Nothing Then Return Nothing
        Select Case BaseType(tsql)
            Case "int", "bigint", "smallint", "tinyint", "bit"
                If TypeOf v Is String Then
                    Dim l As Long, d As Double
                    If Long.TryParse(CStr(v).Trim(), NumberStyles.Integer, Inv, l) Then Return l
                    ' Unlike SQL Server, a string such as '3.7' becomes 3 instead of failing to
                    ' convert, a bit keeps values such as 5 rather than becoming 1, and smallint
                    ' and tinyint ranges go unchecked.
                    If Double.TryParse(CStr(v).Trim(), NumberStyles.Float, Inv, d) Then Return CLng(Math.Truncate(d))
                    Throw New SqlError(245, $"Conversion failed when converting the nvarchar value '{v}' to data type {BaseType(tsql)}.")
                End If
                Return CLng(Math.Truncate(Convert.ToDouble(v, Inv)))
            Case "float", "real", "decimal", "numeric", "money"
                If TypeOf v Is String Then
                    Dim d As Double
                    If Double.TryParse(CStr(v).Trim(), NumberStyles.Float, Inv, d) Then Return d
                    Throw New SqlError(8114, $"Error converting data type nvarchar to {BaseType(tsql)}.")
                End If
                ' decimal, numeric and money parameters arrive as doubles, so they are not exact
                ' as they are in SQL Server.
                Return Convert.ToDouble(v, Inv)
            Case "varbinary", "binary"
                Return v
            Case Else
                If TypeOf v Is Double Then Return CDbl(v).ToString(Inv)
                ' Declared lengths are not applied: SQL Server truncates a longer string to the
                ' parameter's length, while this keeps it whole.
                Return Convert.ToString(v, Inv)
        End Select
    End Function

    ' One statement on SQLite: a result set (COLMETADATA, ROWs) or a row count, then DONE.
    Private Sub RunStatement(w As TokenWriter, st As List(Of Tok), ps As Dictionary(Of String, Object), doneTok As Byte)
        Dim ctx As New SqlContext With {.Catalog = info.Name, .Tables = info.Tables, .Columns = info.Columns, .Params = ps}
        Dim text = Translate(st, ctx)
        Program.Log($"  -> {text}")
        Dim curCmd = 0
        If st(0).Is("SELECT") Then curCmd = &HC1
        If st(0).Is("INSERT") Then curCmd = &HC3
        If st(0).Is("DELETE") Then curCmd = &HC4
        If st(0).Is("UPDATE") Then curCmd = &HC5
        Using cmd = db.CreateCommand()
            cmd.CommandText = text
            For Each pname In st.Where(Function(x) x.Kind = TK.Param).Select(Function(x) x.Text).Distinct()
                Dim v As Object = Nothing
                If Not ps.TryGetValue(pname, v) Then Throw New SqlError(137, $"Must declare the scalar variable ""{pname}"".")
                cmd.Parameters.AddWithValue(pname, If(v, DBNull.Value))
            Next
            Using r = cmd.ExecuteReader()
                If r.FieldCount = 0 Then
                    Dim status = MORE Or If(noCount OrElse curCmd = 0, 0, COUNT)
                    w.Done(doneTok, status, curCmd, Math.Max(0, r.RecordsAffected))
                    Return
                End If
                Dim n = r.FieldCount
                Dim names(n - 1) As String, decls(n - 1) As String
                For i = 0 To n - 1
                    names(i) = r.GetName(i)
                    ' Names with a parenthesis, || or a quote are blanked, as SQL Server leaves
                    ' unaliased expressions unnamed, but an alias containing such a character is
                    ' lost here and kept by SQL Server.
                    If names(i).Contains("("c) OrElse names(i).Contains("||") OrElse names(i).Contains("'"c) Then names(i) = ""
                    decls(i) = r.GetDataTypeName(i)
                Next
                Dim rows As New List(Of Object())
                While r.Read()
                    Dim vals(n - 1) As Object
                    For i = 0 To n - 1
                        vals(i) = If(r.IsDBNull(i), Nothing, r.GetValue(i))
                    Next
                    rows.Add(vals)
                End While
                Dim types(n - 1) As ColType
                For i = 0 To n - 1
                    types(i) = ResultType(names(i), decls(i), rows, i, ctx)
                    For Each row In rows
                        row(i) = ToColumnType(row(i), types(i))
                    Next
                Next
                Dim rw As New TokenWriter()           ' whole, or not at all
                rw.ColMetadata(names, types)
                For Each row In rows
                    rw.Row(types, row)
                Next
                w.Bytes(rw.Buf.ToArray())
                w.Done(doneTok, MORE Or If(noCount, 0, COUNT), &HC1, rows.Count)
            End Using
        End Using
    End Sub

    ' The TDS type of a result column: from the column's declared T-SQL type, else from a CAST or
    ' CONVERT naming it, else from its values (integer -> int or bigint, real -> float, text -> nvarchar).
    Private Function ResultType(name As String, decl As String, rows As List(Of Object()), i As Integer, ctx As SqlContext) As ColType
        Dim tsql As String = Nothing
        Dim fallback = decl = "INTEGER" OrElse decl = "REAL" OrElse decl = "TEXT" OrElse decl = "BLOB" OrElse String.IsNullOrEmpty(decl)
        If Not fallback Then
            tsql = decl
        ElseIf name <> "" Then
            ctx.CastTypes.TryGetValue(name, tsql)
        End If
        Dim ct As ColType = Nothing
        If tsql IsNot Nothing Then
            Select Case BaseType(tsql)
                Case "int", "integer" : ct = New ColType("int", 4)
                Case "bigint" : ct = New ColType("int", 8)
                Case "smallint" : ct = New ColType("int", 2)
                Case "tinyint" : ct = New ColType("int", 1)
                Case "bit" : ct = New ColType("bit")
                Case "float", "double" : ct = New ColType("float", 8)
                Case "real", "real4" : ct = New ColType("float", 4)
                Case "date" : ct = New ColType("date")
                Case "datetime", "datetime2", "smalldatetime" : ct = New ColType("datetime")
                Case "varbinary", "binary", "image" : ct = New ColType("varbinary")
                Case "decimal", "numeric", "money", "smallmoney"
                    ct = New ColType("decimal")
                    Dim full = tsql
                    If Not full.Contains("("c) AndAlso name <> "" Then
                        full = info.Columns.Values.Select(Function(c) If(c.ContainsKey(name), c(name), Nothing)).FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.Contains("("c))
                    End If
                    If full IsNot Nothing AndAlso full.Contains("("c) Then
                        Dim args = full.Substring(full.IndexOf("("c) + 1).TrimEnd(")"c).Split(","c)
                        ct.Precision = Integer.Parse(args(0).Trim())
                        ct.Scale = If(args.Length > 1, Integer.Parse(args(1).Trim()), 0)
                    ElseIf BaseType(tsql).Contains("money") Then
                        ct.Precision = 19 : ct.Scale = 4
                    Else
                        ct.Precision = 18 : ct.Scale = 0
                    End If
                Case "nvarchar", "varchar", "nchar", "char", "text", "ntext", "sysname", "uniqueidentifier", "xml"
                    ct = New ColType("nvarchar")
            End Select
        End If
        ' SQL Server types a column from the query; here, without a declared or cast type, the
        ' type comes from the values. Text in any row makes the column nvarchar, and with no rows
        ' it falls back to an INTEGER or REAL declaration, else nvarchar.
        If ct Is Nothing Then
            Dim hasInt = False, hasReal = False, hasText = False, hasBlob = False, big = False
            For Each row In rows
                Dim v = row(i)
                If TypeOf v Is Long Then
                    hasInt = True
                    If CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue Then big = True
                ElseIf TypeOf v Is Double Then
                    hasReal = True
                ElseIf TypeOf v Is String Then
                    hasText = True
                ElseIf TypeOf v Is Byte() Then
                    hasBlob = True
                End If
            Next
            If hasText Then
                ct = New ColType("nvarchar")
            ElseIf hasBlob Then
                ct = New ColType("varbinary")
            ElseIf hasReal Then
                ct = New ColType("float", 8)
            ElseIf hasInt Then
                ct = New ColType("int", If(big, 8, 4))
            ElseIf decl = "INTEGER" Then
                ct = New ColType("int", 4)
            ElseIf decl = "REAL" Then
                ct = New ColType("float", 8)
            Else
                ct = New ColType("nvarchar")
            End If
        End If
        If ct.Kind = "nvarchar" Then ct.Plp = rows.Any(Function(row) row(i) IsNot Nothing AndAlso Convert.ToString(row(i), Inv).Length > 4000)
        If ct.Kind = "varbinary" Then ct.Plp = rows.Any(Function(row) TypeOf row(i) Is Byte() AndAlso CType(row(i), Byte()).Length > 8000)
        Return ct
    End Function

    Private Shared Function ToColumnType(v As Object, ct As ColType) As Object
        If v Is Nothing Then Return Nothing
        Dim fail = Function(typeName As String) New SqlError(245, $"Conversion failed when converting the value '{v}' to data type {typeName}.")
        Select Case ct.Kind
            Case "int", "bit"
                Dim l As Long
                If TypeOf v Is Long Then
                    l = CLng(v)
                ElseIf TypeOf v Is Double Then
                    l = CLng(Math.Truncate(CDbl(v)))
                Else
                    Dim d As Double
                    If Not Double.TryParse(Convert.ToString(v, Inv), NumberStyles.Float, Inv, d) Then
                        If ct.Kind = "bit" AndAlso Boolean.TryParse(Convert.ToString(v, Inv), Nothing) Then Return Boolean.Parse(CStr(v))
                        Throw fail(ct.Kind)
                    End If
                    l = CLng(Math.Truncate(d))
                End If
                If ct.Kind = "bit" Then Return l <> 0
                Dim max = If(ct.Size = 8, Long.MaxValue, If(ct.Size = 1, 255L, (1L << (ct.Size * 8 - 1)) - 1))
                If l > max OrElse l < If(ct.Size = 1, 0L, -max - 1) Then Throw New SqlError(8115, $"Arithmetic overflow error converting expression to data type {If(ct.Size = 4, "int", If(ct.Size = 8, "bigint", If(ct.Size = 2, "smallint", "tinyint")))}.")
                Return l
            Case "float"
                Dim d As Double
                If TypeOf v Is Long OrElse TypeOf v Is Double Then Return Convert.ToDouble(v, Inv)
                If Double.TryParse(Convert.ToString(v, Inv), NumberStyles.Float, Inv, d) Then Return d
                Throw fail("float")
            Case "decimal"
                Dim m As Decimal
                If TypeOf v Is Long OrElse TypeOf v Is Double Then Return Convert.ToDecimal(v, Inv)
                If Decimal.TryParse(Convert.ToString(v, Inv), NumberStyles.Float, Inv, m) Then Return m
                Throw fail("decimal")
            Case "datetime", "date"
                Dim dt As DateTime
                If TypeOf v Is String AndAlso DateTime.TryParse(CStr(v), Inv, DateTimeStyles.None, dt) Then Return dt
                Throw New SqlError(241, $"Conversion failed when converting date and/or time from character string '{v}'.")
            Case "varbinary"
                If TypeOf v Is Byte() Then Return v
                Return Encoding.UTF8.GetBytes(Convert.ToString(v, Inv))
            Case Else
                If TypeOf v Is Double Then Return CDbl(v).ToString("R", Inv)
                If TypeOf v Is Byte() Then Return "0x" & Convert.ToHexString(CType(v, Byte()))
                Return Convert.ToString(v, Inv)
        End Select
    End Function
End Class
