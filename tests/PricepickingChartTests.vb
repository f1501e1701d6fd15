Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>The pages pricepicking2 and pricepicking4: the same jobs in two classes, each test drives both.</summary>
Public Class PricepickingChartTests
    Inherits SiteTest

    ''' <summary>
    ''' Each test runs against both pages and makes a new Browser per page, so neither page starts
    ''' from the other's posted state.
    ''' </summary>
    Private Shared ReadOnly Pages As String() = {"pricepicking2.aspx", "pricepicking4.aspx"}

    ''' <summary>
    ''' Flattens each chart point into an "x|y" string so a whole series can be compared with a
    ''' string array; a point with no y value comes out as "1|".
    ''' </summary>
    Public Shared Function Points(b As Browser, series As String) As String()
        Return b.ChartPoints(series).Select(Function(p) String.Join("|", p)).ToArray()
    End Function

    ''' <summary>
    ''' Takes the text between the charttitle class attribute and the next "&lt;", HTML-decoded; if
    ''' no title is found, Groups(1).Value is an empty string.
    ''' </summary>
    Public Shared Function Title(b As Browser) As String
        Return Net.WebUtility.HtmlDecode(Regex.Match(b.Html, "class=""charttitle"">([^<]*)<").Groups(1).Value)
    End Function

    ''' <summary>Month, season, a start date of 20220301 and a GridView2 of 聯電, 鴻海, 台積電 (by one-day rise).</summary>
    Public Shared Sub SeedOpening()
        GoldenCross1InfoTests.SeedStockList()
        ' The start date the opening shows is the smallest 時間戳記 (20220301), not the row with 識別碼
        ' 1, which holds 20220305.
        Db.Seed("stockchangedate", "View_poem1_stock", "識別碼, 時間戳記", {1, 20220305}, {2, 20220301}, {3, 20220302})
        ' GridView2 lists trend by 一日漲幅 from high to low: 2303 (5.0), 2317 (3.0), 2330 (1.0).
        Db.Seed("stockchangedate", "trend", "名稱, 代號, 一日漲幅", {"台積電", "2330", 1.0}, {"聯電", "2303", 5.0}, {"鴻海", "2317", 3.0})
    End Sub

    ''' <summary>Price and volume bands, OBV, OBV net and J/MACD rows: 台積電 k = 1, 2, 3 on 0228, 0301, 0302; 聯電 k = 7, 8 on 0301, 0302.</summary>
    Private Shared Sub SeedCharts()
        ' Each row holds name, code, date and a base value k; every chart table below is derived
        ' from k, so each expected point can be traced back to it.
        Dim rows = {({"台積電", "2330", 20220228, 1}), ({"台積電", "2330", 20220301, 2}), ({"聯電", "2303", 20220301, 7}), ({"台積電", "2330", 20220302, 3}), ({"聯電", "2303", 20220302, 8})}
        ' Price band is average k+1, upper k+2, lower k−1, and volume band is 10k+1, 10k+2, 10k−1;
        ' for 2330 on 0301 (k = 2) that is 3, 4, 1 and 21, 22, 19.
        Dim band = rows.Select(Function(r) New Object() {r(0), r(1), r(2), r(3) + 1, r(3) + 2, r(3) - 1, 10 * r(3) + 1, 10 * r(3) + 2, 10 * r(3) - 1}).ToArray()
        Db.Seed("stockchangedate", "標準差資訊2", "名稱, 代號, 日期, 五十日均價, 均價上限, 均價下限, 五十日均量, 均量上限, 均量下限", band)
        ' Price is k and 總量 is 10k, so the price chart plots 2, 3 for 2330 and the volume chart
        ' 20, 30 from the 0301 start date.
        Db.Seed("stockchangedate", "basicinfo", "代號, 日期, 成交價, 總量", rows.Select(Function(r) New Object() {r(1), r(2), r(3), 10 * r(3)}).ToArray())
        ' obv is 100k, which gives the 200, 300 points that 計算58 plots for 2330.
        Db.Seed("stockchangedate", "obvdate", "名稱, 代號, 日期, 今天成交價, obv成交量", rows.Select(Function(r) New Object() {r(0), r(1), r(2), r(3), 100 * r(3)}).ToArray())
        ' Only 2330 on 0302 has a 34-day average, so the 0301 point of that series has an empty y.
        Db.Seed("stockchangedate", "obvday34avg", "代號, 日期, day34avg", {"2330", 20220302, 55.0})
        ' The same rows with the obv negated, which is what 計算60 plots (−200, −300).
        Db.Seed("stockchangedate", "obvdatea", "名稱, 代號, 日期, 今天成交價, obv成交量", rows.Select(Function(r) New Object() {r(0), r(1), r(2), r(3), -100 * r(3)}).ToArray())
        ' J value is 30k (60 and 90 for 2330 from 0301).
        Db.Seed("stockchangedate", "RSVdate", "名稱, 代號, 日期, 成交價, 總量, 當日J值", rows.Select(Function(r) New Object() {r(0), r(1), r(2), r(3), 10 * r(3), 30 * r(3)}).ToArray())
        ' k / 10 is a floating division, so macd is 0.2 and 0.3 for 2330.
        Db.Seed("stockchangedate", "macdchartable", "股票代號, 日期, macd", rows.Select(Function(r) New Object() {r(1), r(2), r(3) / 10}).ToArray())
    End Sub

    <Fact>
    Public Sub OpeningFillsMonthSeasonAndTheStartDate()
        SeedOpening()
        For Each p In Pages
            Dim b As New Browser()
            b.Get(p)
            ' The three boxes are checked on a plain GET, before any postback.
            Assert.Equal({"202203", "202201", "20220301"}, {b.Field("month"), b.Field("season"), b.Field("起日")})
            ' Column index 1 holds the names, in the gain order set by SeedOpening.
            Assert.Equal({"聯電", "鴻海", "台積電"}, b.Column("GridView2", 1))
        Next
    End Sub

    <Fact>
    Public Sub Button3AndRowSelectionKeepTheStockAndRedrawTheLastChart()
        SeedOpening()
        SeedCharts()
        ' Replaces the trend rows so that the 3.0 row is 1301 instead of 2317; row 0 of GridView2
        ' is still 2303, the highest gain.
        Db.Seed("stockchangedate", "trend", "名稱, 代號, 一日漲幅", {"台積電", "2330", 1.0}, {"聯電", "2303", 5.0}, {"台塑", "1301", 3.0})
        For Each p In Pages
            Dim b As New Browser()
            b.Get(p)
            ' Before Button3 is pressed, Button137 redirects with the opening's stock, 2330.
            b.Click("Button137")
            Assert.Equal("http://203.0.113.10:8888/fishnew5/trend.aspx?stockname=台積電", b.Location())
            b.Get(p)
            ' Button3 keeps the name typed in TextBox1, and the next Button137 redirects with that
            ' name instead.
            b.Click("Button3", New Dictionary(Of String, String) From {{"TextBox1", "聯電"}})
            b.Click("Button137")
            Assert.Equal("http://203.0.113.10:8888/fishnew5/trend.aspx?stockname=聯電", b.Location())

            b.Get(p)
            ' Volume chart for 2330: 總量 10k gives 20 and 30 for 0301 and 0302; 0228 lies before
            ' the start date.
            b.Click("計算57", New Dictionary(Of String, String) From {{"TextBox1", "台積電"}})
            Assert.Equal({"1|20", "2|30"}, Points(b, "Series1"))
            ' Selecting a GridView2 row puts its stock into TextBox1, the links and the income
            ' label, and redraws the chart last drawn (volume) for it: 2303's k = 7, 8 gives 70,
            ' 80.
            b.PostEvent("GridView2", "Select$0")
            Assert.Equal("聯電", b.Field("TextBox1"))
            Assert.Equal("https://www.wantgoo.com/stock/2303/technical-chart", b.Link("HyperLink45"))
            Assert.Equal("每月營收聯電", b.Text("income"))
            Assert.Equal({"1|70", "2|80"}, Points(b, "Series1"))
            Assert.Equal("聯電(成交量 標準差1.5倍)", Title(b))

            ' Name search for "台" fills GridViewone; selecting its row 0 (2330) redraws the
            ' still-current volume chart with 20, 30.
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
            ' Price band chart: Series1 is price k, Series2 the average k+1, Series3 the upper
            ' k+2, Series4 the lower k−1, all for 0301 and 0302.
            b.Click("計算56", pick)
            Assert.Equal({"1|2", "2|3"}, Points(b, "Series1"))
            Assert.Equal({"1|3", "2|4"}, Points(b, "Series2"))
            Assert.Equal({"1|4", "2|5"}, Points(b, "Series3"))
            Assert.Equal({"1|1", "2|2"}, Points(b, "Series4"))
            Assert.Equal("台積電(成交價 標準差1.5倍)", Title(b))
            ' One GridView3 row per charted date.
            Assert.Equal(2, b.Grid("GridView3").Count)
            ' Volume band: Series2 is 10k+1 and Series4 is 10k−1.
            b.Click("計算57", pick)
            Assert.Equal({"1|21", "2|31"}, Points(b, "Series2"))
            Assert.Equal({"1|19", "2|29"}, Points(b, "Series4"))
            ' OBV chart: Series1 is volume 10k, Series2 obv 100k, Series3 price k, Series4 the
            ' 34-day average, which is present only on 0302.
            b.Click("計算58", pick)
            Assert.Equal({"1|20", "2|30"}, Points(b, "Series1"))
            Assert.Equal({"1|200", "2|300"}, Points(b, "Series2"))
            Assert.Equal({"1|2", "2|3"}, Points(b, "Series3"))
            Assert.Equal({"1|", "2|55"}, Points(b, "Series4"))
            Assert.Equal("台積電(OBV量能潮與成交價 成交量 34日均線)", Title(b))
            ' obvdatea's negated obv is plotted, and no average series is drawn.
            b.Click("計算60", pick)
            Assert.Equal({"1|-200", "2|-300"}, Points(b, "Series2"))
            Assert.Empty(Points(b, "Series4"))
            ' J is 30k and macd is k/10; Series3 is left empty.
            b.Click("計算61", pick)
            Assert.Equal({"1|60", "2|90"}, Points(b, "Series1"))
            Assert.Equal({"1|0.2", "2|0.3"}, Points(b, "Series2"))
            Assert.Empty(Points(b, "Series3"))
            Assert.Equal("台積電(kdj中的j值 + macd紅綠棒的值)", Title(b))
            ' A later start date still draws the same chart type, as the title shows.
            b.Click("計算56", New Dictionary(Of String, String) From {{"TextBox1", "台積電"}, {"起日", "20220302"}})
            Assert.Equal("台積電(成交價 標準差1.5倍)", Title(b))
            ' 1301 has no chart rows: the page still answers 200 and plots nothing.
            b.Click("計算58", New Dictionary(Of String, String) From {{"TextBox1", "台塑"}})
            Assert.Equal(200, CInt(b.Response.StatusCode))
            Assert.Empty(Points(b, "Series1"))
            ' Only 2330's name contains 台 among the trend stocks seeded here.
            b.Click("Button138", New Dictionary(Of String, String) From {{"TextBox1", "台"}})
            Assert.Equal({"台積電"}, b.Column("GridViewone", 1))
        Next
    End Sub
    ''' <summary>台積電 2330, 台塑 1301 (volume 50) and 聯電 2303 in every table the screens join, with counts that order them differently per screen.</summary>
    Public Shared Sub SeedScreens()
        Const C = "stockchangedate"
        ' Each stock gets different cross counts and 股本億 so each screen sorts the three stocks
        ' differently.
        Db.Seed(C, "avggold", "股票代號, 股票名稱, 日期, 均價黃金交叉次數, 均量黃金交叉次數, 產業分類, 交易所分類, 股本億", {"2330", "台積電", 20220302, 2, 4, "半導體", "上市", 100}, {"1301", "台塑", 20220302, 5, 1, "塑膠", "上市", 50}, {"2303", "聯電", 20220302, 9, 2, "半導體", "上市", 80})
        Db.Seed(C, "winnew", "股票代號, 股票名稱, 均價黃金交叉次數, 均量黃金交叉次數, 站均, macd, 產業分類, 交易所分類", {2330, "台積電", 2, 4, 8, 1, "半導體", "上市"}, {1301, "台塑", 5, 1, 5, 1, "塑膠", "上市"}, {2303, "聯電", 9, 2, 1, 1, "半導體", "上市"})
        Db.Seed(C, "View_basicinfo", "代號, 名稱, 總量", {"2330", "台積電", 500}, {"1301", "台塑", 50}, {"2303", "聯電", 300})
        Db.Seed(C, "View_stockchange", "代號, 名稱, 總量", {"2330", "台積電", 500}, {"1301", "台塑", 50}, {"2303", "聯電", 300})
        Db.Seed(C, "View_value", "代號", {"2330"}, {"1301"}, {"2303"})
        Db.Seed(C, "day1macd", "股票代號, macd", {"2330", 1}, {"1301", 1}, {"2303", 1})
        Db.Seed(C, "day1kd", "股票代號, k9, 週k9, 月k9", {"2330", 10, 10, 10}, {"1301", 10, 10, 10}, {"2303", 20, 20, 20})
        Db.Seed(C, "linedaysort", "代號, 站均", {"2330", 8}, {"1301", 5}, {"2303", 1})
        Db.Seed(C, "avggold三大法人", "股票代號, 三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數", {"2330", 1, 1, 1}, {"1301", 1, 1, 1}, {"2303", 1, 1, 1})
        Db.Seed(C, "View_chips5table", "代號, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日", {"2330", 5, 5, 5, 5, 5}, {"1301", 5, 5, 5, 5, 5}, {"2303", -1, -1, -1, -1, -1})
        Db.Seed(C, "trend", "名稱, 代號, 一日漲幅", {"台積電", "2330", 1.0}, {"聯電", "2303", 5.0}, {"台塑", "1301", 3.0})
        Db.Seed(C, "linedaytotol", "股票名稱, 股票代號, 今日成交價, 五日均線", {"台積電", "2330", 10, 9}, {"聯電", "2303", 10, 11}, {"台塑", "1301", 10, 10})
        Db.Seed(C, "win", "股票名稱, 股票代號, 均價黃金交叉次數, 站上均價數, 日期", {"台積電", "2330", 2, 1, 20220301}, {"聯電", "2303", 9, 1, 20220302}, {"台塑", "1301", 5, 1, 20220302}, {"台積電", "2330", 2, 0, 20220302})
        ' financesum is seeded in the stockchange catalog, and 2317's only row is for 202104, not
        ' the 202201 season.
        Db.Seed("stockchange", "financesum", "名稱, 代號, EPS累計, EPS累計上季, 總量, 日期", {"台積電", "2330", 10, 8, 5000, 202201}, {"聯電", "2303", 5, 3, 2000, 202201}, {"台塑", "1301", 7, 1, 500, 202201}, {"鴻海", "2317", 9, 9, 9000, 202104})
        Db.Seed(C, "View_line10", "名稱, 代號, 成交價", {"台積電", "2330", 1}, {"台積電", "2330", 2}, {"聯電", "2303", 1}, {"台積電", "2330", 3})
        Db.Seed(C, "View_計算均價站上個數1", "股票名稱, 股票代號", {"台積電", "2330"}, {"聯電", "2303"}, {"台積電", "2330"}, {"台塑", "1301"}, {"聯電", "2303"}, {"聯電", "2303"})
        Db.Seed(C, "winnewdatechange", "股票名稱, 股票代號, 總量, 近4期均價合計, 近4期均量合計", {"台積電", "2330", 500, 3, 1}, {"聯電", "2303", 300, 1, 3}, {"台塑", "1301", 50, 9, 9})
        Db.Seed(C, "View_day1winnew", "股票代號, 股票名稱, 三大法人1黃金交叉次數, 外資1黃金交叉次數, 投信1黃金交叉次數", {"2330", "台積電", 3, 1, 2}, {"2303", "聯電", 1, 3, 1}, {"1301", "台塑", 2, 2, 3})
        ' Institutional cross counts for days 2 to 5 are zero for every stock, so only
        ' View_day1winnew separates them.
        For n = 2 To 5
            Db.Seed(C, "View_day" & n & "winnew", "股票代號, 三大法人" & n & "黃金交叉次數, 外資" & n & "黃金交叉次數, 投信" & n & "黃金交叉次數", {"2330", 0, 0, 0}, {"2303", 0, 0, 0}, {"1301", 0, 0, 0})
        Next
        Db.Seed(C, "basicinfo", "代號, 日期", {"2330", 20220301}, {"2330", 20220302})
        ' 2330 has a second obvdatechange row dated 0301 besides the 0302 row.
        Db.Seed(C, "obvdatechange", "名稱, 代號, 總量, 日期, 近1期obv, 近4期obv合計, 近2期obv, 近3期obv, 近4期obv, 近5期obv", {"台積電", "2330", 500, 20220302, 20, 5, 10, 10, 10, 0}, {"聯電", "2303", 300, 20220302, 40, 9, 30, 20, 10, 0}, {"台塑", "1301", 50, 20220302, 90, 1, 0, 0, 0, 0}, {"台積電", "2330", 500, 20220301, 90, 7, 0, 0, 0, 0})
        Db.Seed(C, "obvday34avg", "代號, 日期, day34avg", {"2330", 20220302, 10}, {"2303", 20220302, 10}, {"1301", 20220302, 10})
        Db.Seed(C, "RSVdate", "名稱, 代號, 日期, 總量, 當日J值", {"台積電", "2330", 20220302, 500, 10}, {"台積電", "2330", 20220301, 500, 20}, {"聯電", "2303", 20220302, 500, 60}, {"台塑", "1301", 20220302, 50, 10}, {"鴻海", "2317", 20220302, 500, 30})
        Db.Seed(C, "macdchartable", "股票代號, 日期, macd", {"2330", 20220302, 3}, {"2330", 20220301, 1}, {"2303", 20220302, 2}, {"1301", 20220302, 1}, {"2317", 20220302, 4})
        Db.Seed(C, "rsvjasc", "代號, J值day1, J值day2, J值day3, J值過高, 當日J值一", {"2330", 1, 1, 1, 0, 10}, {"2317", -1, 1, 1, 2, 30}, {"2303", 1, 1, 1, 1, 90})
    End Sub

    <Fact>
    Public Sub ScreensFillGridViewone()
        SeedOpening()
        SeedScreens()
        ' Each entry is a button, semicolon-separated box=value pairs, and the expected names
        ' joined by commas; a leading * compares after an ordinal sort, and "-" means click
        ' without checking.
        Dim screens = {
            ({"Button138", "TextBox1=台", "*台塑,台積電"}), ({"Button145", "TextBox1=台", "*台塑,台積電"}), ({"Button152", "TextBox1=台", "*台塑,台積電"}),
            ({"Button139", "TextBox1=台", "台塑,台積電"}), ({"Button140", "kind=半導體", "聯電,台積電"}), ({"Button146", "kind=半導體", "聯電,台積電"}),
            ({"Button141", "總量=100;daymacd=0;daykd=0;weekkd=0;monthkd=0", "聯電,台積電"}), ({"Button141", "mysort1=站均", "台積電,聯電"}),
            ({"Button143", "crossprice=2;crossamount=2;three=0;three投=0;three外=0", "聯電,台積電"}), ({"Button142", "chips1=0;chips60=0", "台積電"}),
            ({"Button147", "", "聯電,台塑,台積電,台積電"}), ({"Button148", "", "台積電,台積電"}), ({"Button149", "", "台積電,聯電"}),
            ({"Button150", "", "聯電,台積電"}), ({"Button151", "", "聯電,台積電"}), ({"Button155", "", "台積電,聯電"}), ({"Button156", "", "聯電,台積電"}),
            ({"Button157", "", "台積電,台塑,聯電"}), ({"Button158", "", "聯電,台塑,台積電"}), ({"Button159", "", "台塑,台積電,聯電"}), ({"計算59", "", "聯電,台積電"}),
            ({"計算66", "", "-"}), ({"計算62", "", "台積電,鴻海,台積電"}), ({"計算63", "topno1=1", "台積電,鴻海"}), ({"計算64", "", "台積電,台積電"}), ({"計算65", "", "鴻海"}),
            ({"Button162", "macdlendown=2;macdlenup=3", "*台積電,聯電"}), ({"Button163", "jdown=0;jup=50", "台積電"})}
        For Each p In Pages
            Dim b As New Browser()
            b.Get(p)
            For Each s In screens
                ' Button16x screens run only on pricepicking4.
                If s(0).StartsWith("Button16") AndAlso p <> "pricepicking4.aspx" Then Continue For
                Dim changes As New Dictionary(Of String, String)
                For Each kv In s(1).Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                    ' Boxes left out of an entry keep the values the page last posted, so later
                    ' entries inherit earlier settings.
                    changes(kv.Split("="c)(0)) = kv.Split("="c)(1)
                Next
                b.Click(s(0), changes)
                If s(2) = "-" Then Continue For
                Dim names = b.Column("GridViewone", 1)
                If s(2).StartsWith("*") Then names = names.OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
                ' The failure message carries the page, button, actual names and the page's title,
                ' so an error page shows up in it.
                Assert.True(s(2).TrimStart("*"c) = String.Join(",", names), p & " " & s(0) & ": " & String.Join(",", names) & Regex.Match(b.Html, "<title>[^<]*").Value)
            Next
            ' These are the values the 計算66 entry posted; no later entry sets these boxes.
            Assert.Equal({"100", "0", "50", "0", "50"}, {b.Field("總量"), b.Field("daymacd"), b.Field("daykd"), b.Field("weekkd"), b.Field("monthkd")})
            b.Click("計算59")
            ' Column 7 of the 計算59 result: 20 for the first row, 10 for the second.
            Assert.Equal({"20", "10"}, b.Column("GridViewone", 7))
        Next
    End Sub
    <Fact>
    Public Sub WatchListsTakeGridRowsAndJoinWinnew()
        SeedOpening()
        Db.Seed("stockchangedate", "trend", "名稱, 代號, 一日漲幅", {"台積電", "2330", 1.0}, {"聯電", "2303", 5.0}, {"台塑", "1301", 3.0})
        Db.Seed("stockchangedate", "winnew", "股票代號, 股票名稱, 均價黃金交叉次數", {2330, "台積電", 2}, {1301, "台塑", 5}, {2303, "聯電", 9})
        For Each p In Pages
            ' Both pages write into the same watch-list tables, so they are emptied before each
            ' page.
            Db.Exec("stockchangedate", "DELETE FROM incomechar3; DELETE FROM incomechar5")
            Dim b As New Browser()
            b.Get(p)
            ' Saves the top 2 trend rows by gain (2303 at 5.0, 1301 at 3.0) into list 3.
            b.Click("Button126", New Dictionary(Of String, String) From {{"topno1", "2"}, {"DropDownList2", "3"}})
            Dim saved = Db.Query("stockchangedate", "SELECT 名稱, 代號 FROM incomechar3 ORDER BY 識別碼")
            ' Rows are read back by 識別碼, that is, in the order they were written.
            Assert.Equal({"聯電|2303", "台塑|1301"}, saved.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1)).ToArray())
            b.Click("Button138", New Dictionary(Of String, String) From {{"TextBox1", "台"}})
            ' Saves the rows of the "台" search in GridViewone (2330, 1301) into list 5.
            b.Click("Button144", New Dictionary(Of String, String) From {{"DropDownList2", "5"}})
            saved = Db.Query("stockchangedate", "SELECT 名稱, 代號 FROM incomechar5 ORDER BY 識別碼")
            Assert.Equal({"台積電|2330", "台塑|1301"}, saved.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1)).ToArray())
            ' Lists list 3 in GridViewone in the order it was saved.
            b.Click("myselfselect", New Dictionary(Of String, String) From {{"DropDownList3", "incomechar3"}})
            Assert.Equal({"聯電", "台塑"}, b.Column("GridViewone", 1))
        Next
    End Sub

    <Fact>
    Public Sub PageSizeButtonsSetGridView2Paging()
        SeedOpening()
        ' Nine extra stocks at gain 0 bring trend to 12 rows and push none of the three seeded
        ' stocks off the first page.
        For i = 1 To 9
            Db.Exec("stockchangedate", "INSERT INTO trend (名稱, 代號, 一日漲幅) VALUES (@p0, @p1, 0)", "股" & i, CStr(9000 + i))
        Next
        For Each p In Pages
            Dim b As New Browser()
            b.Get(p)
            ' A page size of 3 shows the three highest gains.
            b.Click("Button93", New Dictionary(Of String, String) From {{"TextBox11", "3"}})
            Assert.Equal({"聯電", "鴻海", "台積電"}, b.Column("GridView2", 1))
            ' An empty or zero size keeps the pages as they were.
            For Each size In {"", "0"}
                b.Click("Button93", New Dictionary(Of String, String) From {{"TextBox11", size}})
                Assert.Equal({"聯電", "鴻海", "台積電"}, b.Column("GridView2", 1))
            Next
            ' Button87 sets pages of 10 rows.
            b.Click("Button87")
            Assert.Equal(10, b.Grid("GridView2").Count)
            ' Button88 shows all 12 rows on one page.
            b.Click("Button88")
            Assert.Equal(12, b.Grid("GridView2").Count)
        Next
    End Sub

    <Fact>
    Public Sub BatchChartButtonEndsOnTheLastOfTheTopRows()
        SeedOpening()
        SeedCharts()
        For Each p In Pages
            Dim b As New Browser()
            b.Get(p)
            ' An empty name matches every stock; GridViewone is then in the order 2330, 2303,
            ' 2317, not the gain order.
            b.Click("Button138", New Dictionary(Of String, String) From {{"TextBox1", ""}})
            Assert.Equal({"台積電", "聯電", "鴻海"}, b.Column("GridViewone", 1))
            ' Button160 draws the price chart for each of the first 2 GridViewone rows in turn;
            ' the page starts with a completion message and keeps the last chart drawn, 2303's
            ' prices 7, 8.
            b.Click("Button160", New Dictionary(Of String, String) From {{"topno1", "2"}})
            Assert.StartsWith("巳完成", b.Html)
            Assert.Equal({"1|7", "2|8"}, Points(b, "Series1"))
            Assert.Equal("聯電(成交價 標準差1.5倍)", Title(b))
        Next
    End Sub
End Class
