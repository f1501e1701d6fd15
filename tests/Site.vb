Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A browser session against the running site (WEB01_URL, by default http://127.0.0.1:8080/):
''' it keeps cookies and posts WebForms pages back with the fields they rendered.
''' </summary>
Public Class Browser
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("WEB01_URL"), "http://127.0.0.1:8080/")
    Private ReadOnly client As HttpClient
    Public Html As String = ""
    Public Path As String = ""
    Public Response As HttpResponseMessage

    Public Sub New()
        client = New HttpClient(New HttpClientHandler() With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = False}) With {.BaseAddress = New Uri(BaseUrl), .Timeout = TimeSpan.FromMinutes(3)}
    End Sub

    Public Function [Get](url As String) As String
        Path = url
        Return Receive(client.GetAsync(url).Result)
    End Function

    Public Function Post(url As String, fields As IEnumerable(Of KeyValuePair(Of String, String))) As String
        Path = url
        Return Receive(client.PostAsync(url, New FormUrlEncodedContent(fields)).Result)
    End Function

    Private Function Receive(r As HttpResponseMessage) As String
        Response = r
        Html = r.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ''' <summary>Posts the current page back as a click on a button, with the page's own fields and the given changes.</summary>
    Public Function Click(button As String, Optional changes As Dictionary(Of String, String) = Nothing) As String
        Dim f = FormFields()
        f(button) = button
        Return PostBack(f, changes)
    End Function

    ''' <summary>Posts the current page back as a __doPostBack event, e.g. ("GridView2", "Select$0").</summary>
    Public Function PostEvent(target As String, argument As String, Optional changes As Dictionary(Of String, String) = Nothing) As String
        Dim f = FormFields()
        f("__EVENTTARGET") = target
        f("__EVENTARGUMENT") = argument
        Return PostBack(f, changes)
    End Function

    ''' <summary>Submits the current page's form (an MVC form) with its own fields and the given changes.</summary>
    Public Function Submit(Optional changes As Dictionary(Of String, String) = Nothing) As String
        Return PostBack(FormFields(), changes)
    End Function

    Private Function PostBack(f As Dictionary(Of String, String), changes As Dictionary(Of String, String)) As String
        If changes IsNot Nothing Then
            For Each c In changes
                f(c.Key) = c.Value
            Next
        End If
        Return Post(Path, f)
    End Function

    ''' <summary>The fields the current page's form would post: text and hidden inputs, and each select's chosen option.</summary>
    Public Function FormFields() As Dictionary(Of String, String)
        Dim f As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim type = Attr(m.Value, "type")
            Dim name = Attr(m.Value, "name")
            If name Is Nothing OrElse type = "submit" OrElse type = "button" OrElse type = "image" Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not m.Value.Contains("checked") Then Continue For
            f(name) = If(Attr(m.Value, "value"), If(type = "checkbox" OrElse type = "radio", "on", ""))
        Next
        For Each m As Match In Regex.Matches(Html, "<select\b[^>]*>(.*?)</select>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim options = Regex.Matches(m.Groups(1).Value, "<option\b[^>]*>", RegexOptions.IgnoreCase)
            If options.Count = 0 Then Continue For
            Dim chosen = options(0).Value
            For Each o As Match In options
                If o.Value.Contains("selected") Then chosen = o.Value
            Next
            f(Attr(m.Value, "name")) = Attr(chosen, "value")
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            f(Attr(m.Value, "name")) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        Return f
    End Function

    ''' <summary>The value of the text box or hidden field with this name on the current page.</summary>
    Public Function Field(name As String) As String
        Dim value As String = Nothing
        FormFields().TryGetValue(name, value)
        Return value
    End Function

    ''' <summary>The text of the element with this id (a span, a label, a link), tags stripped.</summary>
    Public Function Text(id As String) As String
        Dim m = Regex.Match(Html, "<(\w+)[^>]*\bid=""" & Regex.Escape(id) & """[^>]*>(.*?)</\1>", RegexOptions.Singleline)
        If Not m.Success Then Return Nothing
        Return WebUtility.HtmlDecode(Regex.Replace(m.Groups(2).Value, "<[^>]*>", "")).Trim()
    End Function

    ''' <summary>The data rows of the GridView (or table) with this id or class (an MVC list's "table"), each as its cells' text: rows with as many cells as the header, header and pager left out.</summary>
    Public Function Grid(id As String) As List(Of String())
        Dim rows As New List(Of String())
        Dim m = Regex.Match(Html, "<table[^>]*\b(?:id|class)=""" & Regex.Escape(id) & """[^>]*>(.*?)</table>", RegexOptions.Singleline)
        If Not m.Success Then Return rows
        Dim header = Regex.Matches(m.Groups(1).Value, "<th\b", RegexOptions.Singleline).Count
        For Each tr As Match In Regex.Matches(m.Groups(1).Value, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline)
            Dim found = Cells(tr.Groups(1).Value, "td")
            If found.Length > 0 AndAlso (header = 0 OrElse found.Length = header) Then rows.Add(found)
        Next
        Return rows
    End Function

    ''' <summary>Cell n of each data row of the grid (or MVC list) with this id or class.</summary>
    Public Function Column(grid As String, Optional n As Integer = 1) As String()
        Return Me.Grid(grid).Select(Function(r) r(n)).ToArray()
    End Function

    ''' <summary>The points (X, Y…) that the chart stand-in rendered for this series.</summary>
    Public Function ChartPoints(series As String) As List(Of String())
        Dim points As New List(Of String())
        Dim m = Regex.Match(Html, "<caption>" & Regex.Escape(series) & "\b.*?</caption>(.*?)</table>", RegexOptions.Singleline)
        If Not m.Success Then Return points
        For Each tr As Match In Regex.Matches(m.Groups(1).Value, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline)
            points.Add(Cells(tr.Groups(1).Value, "td").Skip(1).ToArray())
        Next
        Return points
    End Function

    Private Shared Function Cells(row As String, tag As String) As String()
        Return Regex.Matches(row, "<" & tag & "[^>]*>(.*?)</" & tag & ">", RegexOptions.Singleline).Cast(Of Match)().
            Select(Function(c) WebUtility.HtmlDecode(Regex.Replace(c.Groups(1).Value, "<[^>]*>", "")).Trim()).ToArray()
    End Function

    ''' <summary>The href of the link with this id.</summary>
    Public Function Link(id As String) As String
        Dim m = Regex.Match(Html, "<a\b[^>]*\bid=""" & Regex.Escape(id) & """[^>]*>")
        Return If(m.Success, Attr(m.Value, "href"), Nothing)
    End Function

    ''' <summary>The redirect's Location header, decoded: Mono sends it as raw UTF-8, which HttpClient reads as Latin-1 and escapes.</summary>
    Public Function Location() As String
        Dim latin1 = Uri.UnescapeDataString(Response.Headers.GetValues("Location").Single())
        Return System.Text.Encoding.UTF8.GetString(System.Text.Encoding.GetEncoding("ISO-8859-1").GetBytes(latin1))
    End Function

    Public Shared Function Attr(tag As String, name As String) As String
        Dim m = Regex.Match(tag, "\b" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function
End Class

''' <summary>Each test starts on empty tables, whatever the tests before it left (xunit makes one instance per test).</summary>
Public MustInherit Class SiteTest
    Protected Sub New()
        Db.ClearAll()
    End Sub
End Class

''' <summary>Seeds and reads the stand-in database through SqlClient, as the site does.</summary>
Public Module Db
    Public Function Connect(catalog As String) As SqlConnection
        Dim c As New SqlConnection("Data Source=sqlhost.example;Initial Catalog=" & catalog & ";Integrated Security=True")
        c.Open()
        Return c
    End Function

    ''' <summary>Empties every table of the catalogs the tests seed.</summary>
    Public Sub ClearAll()
        For Each name In {"stockchangedate", "stockprice", "stockchangefour", "poem1_stock11", "stockchange", "favor2", "fromaccessdatabase"}
            Dim tables = Query(name, "SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES").Rows.Cast(Of DataRow)()
            Exec(name, String.Join("; ", tables.Select(Function(t) "DELETE FROM [" & CStr(t(0)) & "]")))
        Next
    End Sub

    ''' <summary>Runs each statement in order; each may use @p0, @p1… from values.</summary>
    Public Sub Exec(catalog As String, sql As String, ParamArray values() As Object)
        Using c = Connect(catalog), cmd As New SqlCommand(sql, c)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Empties the table, then inserts each row's values into the columns named (comma-separated).</summary>
    Public Sub Seed(catalog As String, table As String, columns As String, ParamArray rows As IEnumerable())
        Exec(catalog, "DELETE FROM [" & table & "]")
        Dim values = String.Join(", ", columns.Split(","c).Select(Function(c, i) "@p" & i))
        For Each r In rows
            Exec(catalog, "INSERT INTO [" & table & "] (" & columns & ") VALUES (" & values & ")", r.Cast(Of Object)().ToArray())
        Next
    End Sub

    Public Function Query(catalog As String, sql As String, ParamArray values() As Object) As DataTable
        Using c = Connect(catalog), cmd As New SqlCommand(sql, c)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
            Next
            Dim t As New DataTable()
            t.Load(cmd.ExecuteReader())
            Return t
        End Using
    End Function
End Module
