' Stand-in for SQL Server: listens on 127.0.0.1:1433 and serves Mono's System.Data.SqlClient from
' SQLite, one database file per catalog, made from <schema>/<catalog>.sql the first time it is used.
' Run: dotnet stubs/SqlServer/bin/SqlServer.dll [--schema <dir>] [--data <dir>]
'      (defaults src/App_Data and stubs/SqlServer/data; or SQLSERVER_SCHEMA / SQLSERVER_DATA)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Data.Sqlite

Public Class CatalogInfo
    Public Name As String
    Public Tables As New List(Of String)
    Public Columns As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
End Class

' An error to send to the client as SQL Server would.
Public Class SqlError
    Inherits Exception
    Public Number As Integer

    Public Sub New(number As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

Public Module Program
    Public SchemaDir As String = "src/App_Data"
    Public DataDir As String = "stubs/SqlServer/data"
    Public ServerName As String = "SQLHOST"
    Public LogSql As Boolean = Environment.GetEnvironmentVariable("SQLSERVER_LOG") = "1"
    Private ReadOnly Infos As New Dictionary(Of String, CatalogInfo)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Lock As New Object()

    Sub Main(args As String())
        SchemaDir = If(Environment.GetEnvironmentVariable("SQLSERVER_SCHEMA"), SchemaDir)
        DataDir = If(Environment.GetEnvironmentVariable("SQLSERVER_DATA"), DataDir)
        For i = 0 To args.Length - 2
            If args(i) = "--schema" Then SchemaDir = args(i + 1)
            If args(i) = "--data" Then DataDir = args(i + 1)
        Next
        SchemaDir = Path.GetFullPath(SchemaDir)
        DataDir = Path.GetFullPath(DataDir)
        Directory.CreateDirectory(DataDir)
        Dim listener As New TcpListener(IPAddress.Loopback, 1433)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:1433")
        Console.Out.Flush()
        Dim spid = 50
        Do
            Dim client = listener.AcceptTcpClient()
            spid += 1
            Dim s As New Session(client, spid)
            Dim th As New Thread(AddressOf s.Run) With {.IsBackground = True}
            th.Start()
        Loop
    End Sub

    Public Sub Log(text As String)
        If LogSql Then Console.Error.WriteLine(text)
    End Sub

    ' Catalogs there are: those with a schema file and those with a database file.
    Public Function CatalogNames() As List(Of String)
        Dim names As New List(Of String) From {"master"}
        If Directory.Exists(SchemaDir) Then names.AddRange(Directory.GetFiles(SchemaDir, "*.sql").Select(Function(f) Path.GetFileNameWithoutExtension(f)))
        names.AddRange(Directory.GetFiles(DataDir, "*.db").Select(Function(f) Path.GetFileNameWithoutExtension(f)))
        Return names.Distinct(StringComparer.OrdinalIgnoreCase).ToList()
    End Function

    ' Opens a catalog's SQLite file, making it from the schema file first if there is none.
    ' master is an empty in-memory catalog. Throws SqlError 4060 for a catalog that doesn't exist.
    Public Function OpenCatalog(name As String, ByRef info As CatalogInfo) As SqliteConnection
        If String.IsNullOrEmpty(name) OrElse name.Equals("master", StringComparison.OrdinalIgnoreCase) Then
            ' Unlike SQL Server's persistent master with its system views, each open here gets a
            ' new empty in-memory database, so nothing in master outlives the connection.
            Dim m As New SqliteConnection("Data Source=:memory:")
            m.Open()
            info = New CatalogInfo With {.Name = "master"}
            Return m
        End If
        Dim canonical = CatalogNames().FirstOrDefault(Function(x) x.Equals(name, StringComparison.OrdinalIgnoreCase))
        If canonical Is Nothing Then Throw New SqlError(4060, $"Cannot open database ""{name}"" requested by the login. The login failed.")
        Dim file = Path.Combine(DataDir, canonical & ".db")
        SyncLock Lock
            ' SQL Server never builds a database from a script when it is opened; here the first
            ' open does, and a failed build leaves no .db file, so the next open tries again.
            If Not IO.File.Exists(file) Then CreateCatalog(canonical, file)
        End SyncLock
        Dim c As New SqliteConnection($"Data Source={file};Pooling=False;Default Timeout=60")
        c.Open()
        SyncLock Lock
            If Not Infos.TryGetValue(canonical, info) Then
                info = ReadInfo(c, canonical)
                Infos(canonical) = info
            End If
        End SyncLock
        Return c
    End Function

    Private Function ReadInfo(c As SqliteConnection, name As String) As CatalogInfo
        Dim info As New CatalogInfo With {.Name = name}
        Using cmd = c.CreateCommand()
            cmd.CommandText = "SELECT m.name, p.name, p.type FROM sqlite_master m JOIN pragma_table_info(m.name) p " &
                "WHERE m.type IN ('table','view') AND m.name NOT LIKE 'sqlite_%' AND m.name <> '__procedures' ORDER BY m.name, p.cid"
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim t = r.GetString(0)
                    If Not info.Columns.ContainsKey(t) Then
                        info.Tables.Add(t)
                        info.Columns(t) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    End If
                    info.Columns(t)(r.GetString(1)) = r.GetString(2)
                End While
            End Using
        End Using
        Return info
    End Function

    ' Runs the schema file's batches into a new SQLite file: CREATE TABLE / VIEW / INDEX are
    ' translated, CREATE PROCEDURE is kept in __procedures (name, parameters, body), SET/USE skipped.
    Private Sub CreateCatalog(name As String, file As String)
        Dim schema = Path.Combine(SchemaDir, name & ".sql")
        If Not IO.File.Exists(schema) Then
            schema = Directory.GetFiles(SchemaDir, "*.sql").First(Function(f) Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase))
        End If
        Dim tmp = file & ".tmp"
        If IO.File.Exists(tmp) Then IO.File.Delete(tmp)
        Using c As New SqliteConnection($"Data Source={tmp};Pooling=False")
            c.Open()
            Dim run = Sub(text As String)
                          Using cmd = c.CreateCommand()
                              cmd.CommandText = text
                              cmd.ExecuteNonQuery()
                          End Using
                      End Sub
            run("PRAGMA journal_mode=WAL; CREATE TABLE __procedures (name TEXT PRIMARY KEY COLLATE NOCASE, params TEXT, body TEXT)")
            For Each batch In SplitGo(IO.File.ReadAllText(schema))
                Dim toks = Tokenize(batch)
                If toks.Count = 0 Then Continue For
                Try
                    If toks(0).Is("CREATE") AndAlso toks.Count > 1 AndAlso toks(1).Is("PROC", "PROCEDURE") Then
                        SaveProcedure(c, batch, toks)
                    Else
                        For Each st In SplitStatements(toks)
                            ' Schema files here run no SET, USE or PRINT statement, which SQL
                            ' Server would execute.
                            If st(0).Is("SET", "USE", "PRINT") Then Continue For
                            If st(0).Is("CREATE") AndAlso st(1).Is("TABLE") Then
                                run(CreateTable(st))
                            Else
                                Dim ctx As New SqlContext With {.Catalog = name, .Tables = New List(Of String), .Columns = New Dictionary(Of String, Dictionary(Of String, String))}
                                ' Index clustering is dropped: CLUSTERED and NONCLUSTERED are
                                ' removed, as SQLite has no such choice.
                                run(Translate(st, ctx).Replace(" CLUSTERED ", " ").Replace(" NONCLUSTERED ", " "))
                            End If
                        Next
                    End If
                Catch ex As Exception
                    Console.Error.WriteLine($"{schema}: {ex.Message} in:{vbLf}{batch}")
                    Throw New SqlError(4060, $"Cannot open database ""{name}"": its schema {Path.GetFileName(schema)} failed: {ex.Message}")
                End Try
            Next
        End Using
        IO.File.Move(tmp, file)
    End Sub

    ' CREATE PROC[EDURE] name [(] @p type [= default] [OUTPUT], ... [)] AS body
    Private Sub SaveProcedure(c As SqliteConnection, text As String, toks As List(Of Tok))
        Dim k = 2
        If toks(k).Is("dbo") AndAlso toks(k + 1).Is(".") Then k += 2
        If toks(k).Kind = TK.Quoted AndAlso toks(k).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then k += 2
        Dim name = toks(k).Text
        Dim asAt = toks.FindIndex(k + 1, Function(x) x.Is("AS"))
        Dim paramText = If(asAt > k + 1, text.Substring(toks(k + 1).Pos, toks(asAt).Pos - toks(k + 1).Pos).Trim(), "")
        If paramText.StartsWith("(") AndAlso paramText.EndsWith(")") Then paramText = paramText.Substring(1, paramText.Length - 2)
        Dim body = text.Substring(toks(asAt).Pos + 2).Trim()
        Using cmd = c.CreateCommand()
            ' SQL Server rejects CREATE PROCEDURE for an existing name with error 2714 and parses
            ' the body at creation; this silently replaces the earlier procedure and stores the
            ' body unchecked.
            cmd.CommandText = "INSERT OR REPLACE INTO __procedures VALUES (@n, @p, @b)"
            cmd.Parameters.AddWithValue("@n", name)
            cmd.Parameters.AddWithValue("@p", paramText)
            cmd.Parameters.AddWithValue("@b", body)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Module
