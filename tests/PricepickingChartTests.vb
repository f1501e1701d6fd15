Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>The pages pricepicking2 and pricepicking4: the same jobs in two classes, each test drives both.</summary>
Public Class PricepickingChartTests
    Private Shared ReadOnly Pages As String() = {"pricepicking2.aspx", "pricepicking4.aspx"}

    ''' <summary>Empties the table, then inserts each row's values into the given columns.</summary>
    Public Shared Sub Seed(catalog As String, table As String, columns As String, ParamArray rows As IEnumerable())
        Db.Exec(catalog, "DELETE FROM " & table)
        Dim names = String.Join(", ", columns.Split(","c).Select(Function(c, i) "@p" & i))
        For Each r In rows
            Db.Exec(catalog, "INSERT INTO " & table & " (" & columns & ") VALUES (" & names & ")", r.Cast(Of Object)().ToArray())
        Next
    End Sub

    Public Shared Function Column(b As Browser, grid As String, index As Integer) As String()
        Return b.Grid(grid).Select(Function(r) r(index)).ToArray()
    End Function

    Public Shared Function Points(b As Browser, series As String) As String()
        Return b.ChartPoints(series).Select(Function(p) String.Join("|", p)).ToArray()
    End Function

    ''' <summary>The redirect target, percent-escapes and raw UTF-8 (as Mono writes it) both decoded.</summary>
    Public Shared Function Location(b As Browser) As String
        Dim raw = b.Response.Headers.Location.OriginalString
        Return Uri.UnescapeDataString(Text.Encoding.UTF8.GetString(Text.Encoding.GetEncoding(28591).GetBytes(raw)))
    End Function

    Public Shared Function Title(b As Browser) As String
        Return Net.WebUtility.HtmlDecode(Regex.Match(b.Html, "class=""charttitle"">([^<]*)<").Groups(1).Value)
    End Function

    ''' <summary>Month, season, a start date of 20220301 and a GridView2 of 聯電, 鴻海, 台積電 (by one-day rise).</summary>
    Private Shared Sub SeedOpening()
        GoldenCross1InfoTests.SeedStockList()
        Seed("stockchangedate", "View_poem1_stock", "識別碼, 時間戳記", {1, 20220305}, {2, 20220301}, {3, 20220302})
        Seed("stockchangedate", "trend", "名稱, 代號, 一日漲幅", {"台積電", "2330", 1.0}, {"聯電", "2303", 5.0}, {"鴻海", "2317", 3.0})
    End Sub

    ''' <summary>Price and volume bands, OBV, OBV net and J/MACD rows: 台積電 k = 1, 2, 3 on 0228, 0301, 0302; 聯電 k = 7, 8 on 0301, 0302.</summary>
    Private Shared Sub SeedCharts()
        Dim rows = {({"台積電", "2330", 20220228, 1}), ({"台積電", "2330", 20220301, 2}), ({"聯電", "2303", 20220301, 7}), ({"台積電", "2330", 20220302, 3}), ({"聯電", "2303", 20220302, 8})}
        Dim band = rows.Select(Function(r) New Object() {r(0), r(1), r(2), r(3) + 1, r(3) + 2, r(3) - 1, 10 * r(3) + 1, 10 * r(3) + 2, 10 * r(3) - 1}).ToArray()
        Seed("stockchangedate", "標準差資訊2", "名稱, 代號, 日期, 五十日均價, 均價上限, 均價下限, 五十日均量, 均量上限, 均量下限", band)
        Seed("stockchangedate", "basicinfo", "代號, 日期, 成交價, 總量", rows.Select(Function(r) New Object() {r(1), r(2), r(3), 10 * r(3)}).ToArray())
        Seed("stockchangedate", "obvdate", "名稱, 代號, 日期, 今天成交價, obv成交量", rows.Select(Function(r) New Object() {r(0), r(1), r(2), r(3), 100 * r(3)}).ToArray())
        Seed("stockchangedate", "obvday34avg", "代號, 日期, day34avg", {"2330", 20220302, 55.0})
        Seed("stockchangedate", "obvdatea", "名稱, 代號, 日期, 今天成交價, obv成交量", rows.Select(Function(r) New Object() {r(0), r(1), r(2), r(3), -100 * r(3)}).ToArray())
        Seed("stockchangedate", "RSVdate", "名稱, 代號, 日期, 成交價, 總量, 當日J值", rows.Select(Function(r) New Object() {r(0), r(1), r(2), r(3), 10 * r(3), 30 * r(3)}).ToArray())
        Seed("stockchangedate", "macdchartable", "股票代號, 日期, macd", rows.Select(Function(r) New Object() {r(1), r(2), r(3) / 10}).ToArray())
    End Sub

    <Fact>
    Public Sub OpeningFillsMonthSeasonAndTheStartDate()
        SeedOpening()
        For Each p In Pages
            Dim b As New Browser()
            b.Get(p)
            Assert.Equal({"202203", "202201", "20220301"}, {b.Field("month"), b.Field("season"), b.Field("起日")})
            Assert.Equal({"聯電", "鴻海", "台積電"}, Column(b, "GridView2", 1))
        Next
    End Sub

    <Fact>
    Public Sub Button3AndRowSelectionKeepTheStockAndRedrawTheLastChart()
        SeedOpening()
        SeedCharts()
        Seed("stockchangedate", "trend", "名稱, 代號, 一日漲幅", {"台積電", "2330", 1.0}, {"聯電", "2303", 5.0}, {"台塑", "1301", 3.0})
        For Each p In Pages
            Dim b As New Browser()
            b.Get(p)
            b.Click("Button137")
            Assert.Equal("http://203.0.113.10:8888/fishnew5/trend.aspx?stockname=台積電", Location(b))
            b.Get(p)
            b.Click("Button3", New Dictionary(Of String, String) From {{"TextBox1", "聯電"}})
            b.Click("Button137")
            Assert.Equal("http://203.0.113.10:8888/fishnew5/trend.aspx?stockname=聯電", Location(b))

            b.Get(p)
            b.Click("計算57", New Dictionary(Of String, String) From {{"TextBox1", "台積電"}})
            Assert.Equal({"1|20", "2|30"}, Points(b, "Series1"))
            b.PostEvent("GridView2", "Select$0")
            Assert.Equal("聯電", b.Field("TextBox1"))
            Assert.Equal("https://www.wantgoo.com/stock/2303/technical-chart", b.Link("HyperLink45"))
            Assert.Equal("每月營收聯電", b.Text("income"))
            Assert.Equal({"1|70", "2|80"}, Points(b, "Series1"))
            Assert.Equal("聯電(成交量 標準差1.5倍)", Title(b))

            b.Click("Button138", New Dictionary(Of String, String) From {{"TextBox1", "台"}})
            b.PostEvent("GridViewone", "Select$0")
            Assert.Equal("台積電", b.Field("TextBox1"))
            Assert.Equal("https://www.cmoney.tw/finance/technicalanalysis.aspx?s=2330", b.Link("HyperLink41"))
            Assert.Equal({"1|20", "2|30"}, Points(b, "Series1"))
        Next
    End Sub

    <Fact>
    Public Sub ChartsDrawTheStockFromTheStartDate()
        SeedOpening()
        SeedCharts()
        Dim pick As New Dictionary(Of String, String) From {{"TextBox1", "台積電"}}
        For Each p In Pages
            Dim b As New Browser()
            b.Get(p)
            b.Click("計算56", pick)
            Assert.Equal({"1|2", "2|3"}, Points(b, "Series1"))
            Assert.Equal({"1|3", "2|4"}, Points(b, "Series2"))
            Assert.Equal({"1|4", "2|5"}, Points(b, "Series3"))
            Assert.Equal({"1|1", "2|2"}, Points(b, "Series4"))
            Assert.Equal("台積電(成交價 標準差1.5倍)", Title(b))
            Assert.Equal(2, b.Grid("GridView3").Count)
            b.Click("計算57", pick)
            Assert.Equal({"1|21", "2|31"}, Points(b, "Series2"))
            Assert.Equal({"1|19", "2|29"}, Points(b, "Series4"))
            b.Click("計算58", pick)
            Assert.Equal({"1|20", "2|30"}, Points(b, "Series1"))
            Assert.Equal({"1|200", "2|300"}, Points(b, "Series2"))
            Assert.Equal({"1|2", "2|3"}, Points(b, "Series3"))
            Assert.Equal({"1|", "2|55"}, Points(b, "Series4"))
            Assert.Equal("台積電(OBV量能潮與成交價 成交量 34日均線)", Title(b))
            b.Click("計算60", pick)
            Assert.Equal({"1|-200", "2|-300"}, Points(b, "Series2"))
            Assert.Empty(Points(b, "Series4"))
            b.Click("計算61", pick)
            Assert.Equal({"1|60", "2|90"}, Points(b, "Series1"))
            Assert.Equal({"1|0.2", "2|0.3"}, Points(b, "Series2"))
            Assert.Empty(Points(b, "Series3"))
            Assert.Equal("台積電(kdj中的j值 + macd紅綠棒的值)", Title(b))
        Next
    End Sub
End Class
