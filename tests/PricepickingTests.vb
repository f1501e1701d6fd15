Imports Xunit

''' <summary>Seeds shared by the four screener pages pricepicking, pricepicking1, pricepicking3 and kdj: four stocks, 台積電 2330, 聯電 2303, 鴻海 2317, 台塑 1301.</summary>
Public Module Picking
    ''' <summary>
    ''' Arguments alternate box name and value; a trailing name with no value is ignored, a repeated
    ''' name keeps its last value, and no arguments give an empty dictionary.
    ''' </summary>
    Public Function Boxes(ParamArray kv() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i = 0 To kv.Length - 2 Step 2
            d(kv(i)) = kv(i + 1)
        Next
        Return d
    End Function

    ''' <summary>Replaces the rows of a table in stockchangedate; each row is its values in column order, separated by |, empty for NULL.</summary>
    Public Sub SeedTable(table As String, cols As String, ParamArray rows() As String)
        SeedIn("stockchangedate", table, cols, rows)
    End Sub

    Public Sub SeedIn(catalog As String, table As String, cols As String, ParamArray rows() As String)
        ' Values are split on "|" and passed as strings, except an empty value, which becomes
        ' Nothing (NULL); a value cannot itself contain "|".
        Db.Seed(catalog, table, cols, rows.Select(Function(r) r.Split("|"c).Select(Function(v) If(v = "", Nothing, CObj(v)))).ToArray())
    End Sub

    Public Function Sorted(values As IEnumerable(Of String)) As String()
        ' Ordinal sort for comparing results whose order the page does not fix.
        Return values.OrderBy(Function(v) v, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>Month 202203, season 202201; the gain list (trend) 聯電, 台積電, 台塑, 鴻海; and the indicator tables the screens join.</summary>
    Public Sub SeedMarket()
        GoldenCross1InfoTests.SeedStockList()
        SeedTable("avggold", "股票代號, 股票名稱, 均價黃金交叉次數, 均量黃金交叉次數, 產業分類, 交易所分類, 股本億, 日期",
             "2330|台積電|9|2|半導體業|上市|2593|20220302", "2303|聯電|5|7|半導體業|上市|1246|20220302", "2317|鴻海|3|4|其他電子業|上市|1386|20220302", "1301|台塑|1|1|塑膠工業|上櫃|636|20220302")
        ' By 一日漲幅 from high to low this gives 2303 (3.2), 2330 (1.5), 1301 (0.8), 2317 (−0.5), the
        ' order the opening test expects.
        SeedTable("trend", "代號, 名稱, 一日漲幅, 一日成交價, 產業分類, 交易所分類", "2330|台積電|1.5|600|半導體業|上市", "2303|聯電|3.2|50|半導體業|上市", "2317|鴻海|-0.5|100|其他電子業|上市", "1301|台塑|0.8|90|塑膠工業|上櫃")
        ' 1301's 總量 of 50 lies below the 100 that the screens post.
        SeedTable("View_basicinfo", "代號, 名稱, 成交價, 漲幅, 總量", "2330|台積電|70|1.5|5000", "2303|聯電|40|3.2|3000", "2317|鴻海|100|-0.5|800", "1301|台塑|100|0.8|50")
        ' 1301 has no View_stockchange row.
        SeedTable("View_stockchange", "代號, 名稱, 成交價, 漲幅, 總量", "2330|台積電|600|1.5|5000", "2303|聯電|50|3.2|3000", "2317|鴻海|100|-0.5|800")
        SeedTable("View_value", "代號, 本益比預估", "2330|15", "2303|10", "2317|12", "1301|20")
        SeedTable("View_chips5table", "代號, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日", "2330|10|8|8|8|8", "2303|12|6|6|6|6", "2317|-1|4|4|4|4", "1301|1|1|1|1|1")
        SeedTable("linedaysort", "代號, 站均", "2330|8", "2303|6", "2317|7", "1301|1")
        SeedTable("day1macd", "股票代號, macd", "2330|1.5", "2303|0.5", "2317|2", "1301|-1")
        SeedTable("day1kd", "股票代號, k9, 週k9, 月k9", "2330|60|55|70", "2303|80|60|65", "2317|90|40|80", "1301|20|10|30")
        SeedTable("avggold三大法人", "股票代號, 三大法人黃金交叉次數, 投信黃金交叉次數, 外資黃金交叉次數", "2330|4|2|3", "2303|6|1|5", "2317|2|3|1", "1301|0|0|0")
        ' These four tables are emptied rather than seeded.
        For Each t In {"avggold融資券", "View_weekequity", "主力加法人佔股本比彙總", "todaydi"}
            Db.Exec("stockchangedate", "DELETE FROM " & t)
        Next
        SeedTable("winnew", "股票代號, 股票名稱, 均價黃金交叉次數, 均量黃金交叉次數, 站均, macd, 產業分類, 交易所分類, 股本億",
             "2330|台積電|9|2|8|1.5|半導體業|上市|2593", "2303|聯電|5|7|6|0.5|半導體業|上市|1246", "2317|鴻海|3|4|7|2|其他電子業|上市|1386", "1301|台塑|5|1|1|-1|塑膠工業|上櫃|2000")
        ' 2330 has two win rows, 0302 and 0301; the screens on win return both.
        SeedTable("win", "股票名稱, 股票代號, 日期, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 投信黃金交叉次數, 外資黃金交叉次數, macd, 日kd黃金交叉, 站上均價數, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日",
             "台積電|2330|20220302|9|2|4|2|3|1.5|3|5|10|8|8|8|8", "台積電|2330|20220301|8|2|4|2|3|0.1|1|5|10|8|8|8|8", "聯電|2303|20220302|5|7|6|1|5|0.5|2|4|12|6|6|6|6", "鴻海|2317|20220302|3|4|2|3|1|2|2|3|-1|4|4|4|4")
    End Sub

    ''' <summary>The holder-share views of stockprice: 台積電 on 0225, 0304, 0311 (20張以下 1, 2, 3; 400張 ×10; 1000張 ×100), 鴻海 on 0304.</summary>
    Public Sub SeedHolders()
        ' Each row is name|code|date|base share.
        Dim rows = {"台積電|2330|20220225|1", "台積電|2330|20220304|2", "鴻海|2317|20220304|7", "台積電|2330|20220311|3"}
        ' Each view is paired with the factor its share is multiplied by.
        For Each v In {("View_chart20", 1), ("View_chart400", 10), ("View_chart1000", 100), ("View_equitybig1000", 100), ("View_equitybig400", 10), ("View_equity20sum", 1)}
            ' View_chart400 and View_chart1000 have no 名稱 column; every other view, View_chart20
            ' included, does.
            Dim named = Not v.Item1.StartsWith("View_chart") OrElse v.Item2 = 1
            ' Named rows keep name, code and date; the others skip the name and keep code and
            ' date; the base times the factor is then appended, so "台積電|2330|20220304|2" becomes
            ' "2330|20220304|20" in View_chart400.
            SeedIn("stockprice", v.Item1, If(named, "名稱, ", "") & "證券代號, 資料日期, 占集保庫存數總比例",
                   rows.Select(Function(r) String.Join("|", r.Split("|"c).Skip(If(named, 0, 1)).Take(If(named, 3, 2))) & "|" & CInt(r.Split("|"c)(3)) * v.Item2).ToArray())
        Next
    End Sub
End Module

''' <summary>The jobs the four pages run through the same code, tested on pricepicking, and pricepicking's own jobs.</summary>
Public Class PricepickingTests
    Inherits SiteTest

    Private Const Page As String = "pricepicking.aspx"

    <Fact>
    Public Sub OpeningFillsMonthSeasonAndTheGainListOnEachPage()
        SeedMarket()
        ' The start date shown is the smallest timestamp, 20220228, not the highest 識別碼.
        SeedTable("View_poem1_stock", "識別碼, 時間戳記", "1|20220228", "2|20220302", "3|20220301")
        Dim b As New Browser()
        ' One Browser visits all four pages; 起日 is checked after the loop, on pricepicking3.
        For Each p In {"pricepicking", "pricepicking1", "kdj", "pricepicking3"}
            b.Get(p & ".aspx")
            ' The HTML goes into the message, so an error page is visible on failure.
            Assert.True(b.Response.IsSuccessStatusCode, p & ": " & b.Html)
            Assert.Equal("202203", b.Field("month"))
            Assert.Equal("202201", b.Field("season"))
            ' GridView2 lists the gain order from SeedMarket.
            Assert.Equal({"聯電", "台積電", "台塑", "鴻海"}, b.Column("GridView2"))
        Next
        Assert.Equal("20220228", b.Field("起日"))
    End Sub

    <Fact>
    Public Sub SelectingRowsFillsTheLinksAndButton3NamesTheRedirect()
        SeedMarket()
        Dim b As New Browser()
        b.Get(Page)
        ' Row 2 of GridView2 is 1301, the third gain (0.8).
        b.PostEvent("GridView2", "Select$2")
        Assert.Equal("台塑", b.Field("TextBox1"))
        Assert.Equal("https://www.cmoney.tw/finance/technicalanalysis.aspx?s=1301", b.Link("HyperLink41"))
        Assert.Equal("淨利率台塑", b.Text("gross3"))
        ' Name search for "台" lists 2330 and 1301.
        b.Click("Button138", Boxes("TextBox1", "台"))
        Assert.Equal({"台積電", "台塑"}, b.Column("GridViewone"))
        b.PostEvent("GridViewone", "Select$0")
        Assert.Equal("台積電", b.Field("TextBox1"))
        Assert.Equal("https://www.wantgoo.com/stock/2330/technical-chart", b.Link("HyperLink45"))
        ' Button137 sends the name Button3 kept (the opening's 台積電 until then), not the selected one.
        b.PostEvent("GridView2", "Select$3")
        b.Click("Button137")
        ' Button137 answers with a redirect.
        Assert.Equal(302, CInt(b.Response.StatusCode))
        Assert.Equal("http://203.0.113.10:8888/fishnew5/trend.aspx?stockname=台積電", b.Location())
        b.Get(Page)
        ' Typing a name and pressing Button3 makes it the name that Button137 sends.
        b.Click("Button3", Boxes("TextBox1", "鴻海"))
        b.Click("Button137")
        Assert.Equal("http://203.0.113.10:8888/fishnew5/trend.aspx?stockname=鴻海", b.Location())
    End Sub

    <Fact>
    Public Sub HolderShareChartsOnPricepicking1AndKdjAsOnPricepicking()
        SeedMarket()
        SeedHolders()
        Dim b As New Browser()
        ' Same "x|y" flattening as PricepickingChartTests.Points.
        Dim points = Function(s As String) b.ChartPoints(s).Select(Function(p) String.Join("|", p)).ToArray()
        For Each p In {"pricepicking", "pricepicking1", "kdj"}
            b.Get(p & ".aspx")
            ' A start date of 0301 drops the 0225 rows, leaving 0304 and 0311.
            Dim pick = Boxes("TextBox1", "台積電", "起日", "20220301")
            b.Click("計算56", pick)
            ' Series1 is the 1000張 view (×100), Series2 the 400張 view (×10), Series3 the 20張 view
            ' (×1), for base 2 and 3.
            Assert.Equal({"1|200", "2|300"}, points("Series1"))
            Assert.Equal({"1|20", "2|30"}, points("Series2"))
            Assert.Equal({"1|2", "2|3"}, points("Series3"))
            ' Column 6 of GridView3 holds the dates 0304 and 0311.
            Assert.Equal({"20220304", "20220311"}, b.Column("GridView3", 6))
            ' 計算60 plots the 1000張 share again and sets the chart height.
            b.Click("計算60", pick)
            Assert.Equal({"1|200", "2|300"}, points("Series1"))
            Assert.Equal(2, b.Grid("GridView3").Count)
            Assert.Contains("height:1500px", b.Html)
            ' Each button draws one view into one series; the second point is the first times 3/2,
            ' for example 200 × 3 / 2 = 300, which formats as "300".
            For Each c In {("計算57", "Series1", "1|200"), ("計算58", "Series2", "1|20"), ("計算59", "Series3", "1|2")}
                b.Click(c.Item1, pick)
                Assert.Equal({c.Item3, "2|" & CInt(c.Item3.Split("|"c)(1)) * 3 / 2}, points(c.Item2))
            Next
        Next
    End Sub

    <Fact>
    Public Sub AStartDateTextIsConvertedToTheDateColumnsNumber()
        SeedMarket()
        SeedHolders()
        Dim b As New Browser()
        b.Get("kdj.aspx")
        ' SQL Server converts the text 起日 to 資料日期's int: blank is 0, so every date; other text is an error.
        b.Click("計算56", Boxes("TextBox1", "台積電", "起日", ""))
        ' The x values 1, 2, 3 are the three 2330 dates 0225, 0304 and 0311.
        Assert.Equal({"1", "2", "3"}, b.ChartPoints("Series1").Select(Function(p) p(0)))
        b.Click("計算56", Boxes("TextBox1", "台積電", "起日", "abc"))
        Assert.Equal(500, CInt(b.Response.StatusCode))
    End Sub

    <Fact>
    Public Sub NameAndIndustrySearchesFillGridViewone()
        SeedMarket()
        ' Three stocks carry a price with its 5-day and 10-day averages.
        SeedTable("linedaytotol", "股票名稱, 股票代號, 今日成交價, 五日均線, 十日均線", "台積電|2330|600|590|610", "聯電|2303|50|49|48", "台塑|1301|90|95|90")
        Dim b As New Browser()
        b.Get(Page)
        ' Name search over the trend stocks: 2330 and 1301 contain 台.
        b.Click("Button139", Boxes("TextBox1", "台"))
        Assert.Equal({"台積電", "台塑"}, b.Column("GridViewone"))
        Assert.Equal({"2330", "1301"}, b.Column("GridViewone", 2))
        ' The same "台" search through Button145 keeps only 2330.
        b.Click("Button145", Boxes("TextBox1", "台"))
        Assert.Equal({"台積電"}, b.Column("GridViewone"))
        b.Click("Button152", Boxes("TextBox1", "台"))
        ' The expected columns 5 and 7 equal the sign of 今日成交價 minus 五日均線 and minus 十日均線: 2330's
        ' 600 against 590 and 610 gives 1 and −1, 1301's 90 against 95 and 90 gives −1 and 0.
        Assert.Equal({"台塑|-1|0", "台積電|1|-1"}, Sorted(b.Grid("GridViewone").Select(Function(r) r(1) & "|" & r(5) & "|" & r(7))))
        ' "上" is contained in both 上市 and 上櫃, so every stock matches.
        b.Click("Button140", Boxes("kind", "上"))
        Assert.Equal({"台積電", "聯電", "台塑", "鴻海"}, b.Column("GridViewone"))
        b.Click("Button140", Boxes("kind", "半導體"))
        Assert.Equal({"台積電", "聯電"}, b.Column("GridViewone"))
        ' Button146 with the same text leaves out 1301.
        b.Click("Button146", Boxes("kind", "上"))
        Assert.Equal({"台積電", "聯電", "鴻海"}, b.Column("GridViewone"))
    End Sub

    <Fact>
    Public Sub ThresholdAndKdMacdScreensWith計算66Presets()
        SeedMarket()
        ' Two basicinfo dates for 2330 set the range that the 計算62/64/65 screens read.
        SeedTable("basicinfo", "代號, 日期", "2330|20220301", "2330|20220302")
        SeedTable("macdchartable", "股票代號, 日期, macd", "2330|20220302|1", "2303|20220302|0.2", "2317|20220302|1", "2330|20220301|2", "1301|20220228|1", "1301|20220302|1")
        SeedTable("RSVdate", "代號, 日期, 名稱, 總量, 當日J值", "2330|20220302|台積電|5000|30", "2303|20220302|聯電|3000|45", "2317|20220302|鴻海|800|70", "2330|20220301|台積電|5000|20", "1301|20220228|台塑|5000|10", "1301|20220302|台塑|50|10")
        SeedTable("rsvjasc", "代號, J值day1, J值day2, J值day3, J值過高", "2330|1|-1|1|5", "2303|1|1|1|-1", "1301|1|1|1|1")
        Dim b As New Browser()
        b.Get(Page)
        ' 計算66 fills the five threshold boxes with preset values.
        b.Click("計算66")
        Assert.Equal({"100", "0", "50", "0", "50"}, {"總量", "daymacd", "daykd", "weekkd", "monthkd"}.Select(Function(f) b.Field(f)).ToArray())
        b.Click("Button141")
        Assert.Equal({"台積電", "聯電", "鴻海"}, b.Column("GridViewone"))
        ' The expected order follows day1macd from high to low: 2317 at 2, 2330 at 1.5, 2303 at
        ' 0.5.
        b.Click("Button141", Boxes("mysort1", "macd"))
        Assert.Equal({"鴻海", "台積電", "聯電"}, b.Column("GridViewone"))
        ' crossprice 4 leaves the stocks whose avggold price crosses (9, 5, 3, 1) reach 4, that is
        ' 2330 and 2303, listed by volume crosses: 2303 (7) before 2330 (2).
        b.Click("Button143", Boxes("mysort1", "均量黃金交叉次數", "crossprice", "4", "crossamount", "2", "three", "0", "three投", "0", "three外", "0"))
        Assert.Equal({"聯電", "台積電"}, b.Column("GridViewone"))
        ' chips1 0 drops 2317 (−1 on day 1), chips60 5 drops 1301 (1), and the rest are listed by
        ' 集中度1日: 2303 (12) before 2330 (10).
        b.Click("Button142", Boxes("mysort1", "集中度1日", "crossprice", "0", "crossamount", "0", "chips1", "0", "chips60", "5"))
        Assert.Equal({"聯電", "台積電"}, b.Column("GridViewone"))
        ' Only chips60 is posted anew; the other boxes keep their last posted values, and only
        ' 2330's 60-day value of 8 reaches 7.
        b.Click("Button142", Boxes("chips60", "7"))
        Assert.Equal({"台積電"}, b.Column("GridViewone"))
        ' The same boxes as ranges: macd in [daymacd, daykd], J in [weekkd, monthkd], from the oldest of the latest basicinfo dates.
        For Each c In {("計算62", {"聯電|20220302", "台積電|20220302", "台積電|20220301"}), ("計算65", {"台積電|20220302", "台積電|20220301"}), ("計算64", {"聯電|20220302"})}
            b.Click(c.Item1)
            ' Column 13 is the row's date.
            Assert.Equal(c.Item2, b.Grid("GridViewone").Select(Function(r) r(1) & "|" & r(13)).ToArray())
        Next
    End Sub

    <Fact>
    Public Sub FixedRankingsAndStoredProcedures()
        SeedMarket()
        ' 2330's 202104 row lies outside the 202201 season the page shows.
        SeedIn("stockchange", "financesum", "名稱, 代號, 總量, EPS累計, EPS累計上季, 日期", "台積電|2330|5000|20|18|202201", "聯電|2303|3000|30|1|202201", "鴻海|2317|999|40|1|202201", "台塑|1301|2000|50|-1|202201", "台積電|2330|5000|99|99|202104")
        SeedTable("View_line10", "名稱, 代號, 成交價", "台積電|2330|10", "台積電|2330|11", "台積電|2330|12", "聯電|2303|50")
        SeedTable("View_計算均價站上個數1", "股票名稱, 股票代號", "台積電|2330", "台積電|2330", "聯電|2303", "聯電|2303", "聯電|2303", "鴻海|2317")
        SeedTable("winnewdatechange", "股票名稱, 股票代號, 總量, 近4期均價合計, 近4期均量合計", "台積電|2330|5000|3|9", "聯電|2303|3000|8|1", "鴻海|2317|1000|5|5", "台塑|1301|999|100|100")
        SeedTable("winnewdatechange1", "股票名稱, 股票代號, 總量, 近5期均價合計, 近6期均價合計, 近7期均價合計, 近8期均價合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計",
             "台積電|2330|5000|1|3|2|1|3|2|1|3", "聯電|2303|3000|2|1|3|3|2|1|2|1", "台塑|1301|2000|3|2|1|2|1|3|3|2", "鴻海|2317|1000|9|9|9|9|9|9|9|9")
        SeedTable("obvdatechange", "名稱, 代號, 總量, 近4期obv合計", "台積電|2330|5000|10", "聯電|2303|3000|30", "台塑|1301|50|99")
        SeedTable("View_day1winnew", "股票代號, 股票名稱, 三大法人1黃金交叉次數, 外資1黃金交叉次數, 投信1黃金交叉次數", "2330|台積電|3|1|2", "2303|聯電|2|3|1", "2317|鴻海|1|2|3", "1301|台塑|9|9|9")
        For n = 2 To 5
            SeedTable("View_day" & n & "winnew", String.Format("股票代號, 三大法人{0}黃金交叉次數, 外資{0}黃金交叉次數, 投信{0}黃金交叉次數", n), "2330|0|0|0", "2303|0|0|0", "2317|0|0|0", "1301|0|0|0")
        Next
        ' Only 2330 and 2303 have macd and J rows here.
        SeedTable("macdchartable", "股票代號, 日期, macd", "2330|20220302|1", "2303|20220302|0.2")
        SeedTable("rsvjasc", "代號, J值過高", "2330|5", "2303|1")
        Dim b As New Browser()
        b.Get(Page)
        Dim expected = {
            ("Button147", "台積電|台積電|聯電|鴻海"), ("Button148", "台積電|台積電"), ("Button149", "聯電|台積電"),
            ("Button150", "聯電|台積電"), ("Button151", "聯電|台積電"), ("Button153", "聯電|鴻海|台積電"), ("Button154", "台積電|鴻海|聯電"),
            ("Button155", "台積電|聯電|鴻海"), ("Button156", "聯電|鴻海|台積電"), ("Button157", "鴻海|台積電|聯電"),
            ("Button158", "台塑|聯電|台積電"), ("Button159", "台積電|台塑|聯電"), ("Button160", "聯電|台積電|台塑"), ("Button161", "聯電|台塑|台積電"),
            ("Button162", "台積電|聯電|台塑"), ("Button163", "台塑|台積電|聯電"), ("Button164", "台塑|聯電|台積電"), ("Button165", "台積電|台塑|聯電"),
            ("計算61", "聯電|台積電")}
        For Each c In expected
            ' Every ranking is run with 總量 100.
            b.Click(c.Item1, Boxes("總量", "100"))
            ' The button name is in both strings, so a failure names the ranking.
            Assert.Equal(c.Item1 & ":" & c.Item2, c.Item1 & ":" & String.Join("|", b.Column("GridViewone")))
        Next
        b.Click("Button150")
        ' 11 and 3 equal the average and the count of 2330's three View_line10 prices 10, 11, 12.
        Assert.Equal({"台積電", "2330", "11", "3"}, b.Grid("GridViewone")(1).Skip(1).ToArray())
        b.Click("Button148")
        ' Column 30 holds the dates of 2330's two win rows.
        Assert.Equal({"20220302", "20220301"}, b.Grid("GridViewone").Select(Function(r) r(30)).ToArray())
        b.Click("Button169")
        Assert.Equal({"台積電", "聯電"}, b.Column("GridViewone").Take(2).ToArray())
        Assert.Equal(4, b.Grid("GridViewone").Count)
    End Sub

    <Fact>
    Public Sub WatchListsSaveGridRowsAndMyselfselectListsThem()
        SeedMarket()
        ' Both lists are emptied first; incomechar stays empty for the last check.
        Db.Exec("stockchangedate", "DELETE FROM incomechar3; DELETE FROM incomechar")
        Dim b As New Browser()
        b.Get(Page)
        ' Top 2 by gain (2303, 2330) go into list 3.
        b.Click("Button126", Boxes("topno1", "2", "DropDownList2", "3"))
        Assert.Contains("漲幅加入自選股的整批建檔完成,資料巳寫入自選股3", b.Html)
        b.Click("Button140", Boxes("kind", "上"))
        ' The first 3 rows of the "上" industry search (2330, 2303, 1301) are appended to the same
        ' list after the first two.
        b.Click("Button144", Boxes("topno1", "3", "DropDownList2", "3"))
        Assert.Contains("win加入自選股的整批建檔完成,資料巳寫入自選股3", b.Html)
        Dim saved = Db.Query("stockchangedate", "SELECT 名稱, 代號 FROM incomechar3 ORDER BY 識別碼").Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1))
        Assert.Equal({"聯電|2303", "台積電|2330", "台積電|2330", "聯電|2303", "台塑|1301"}, saved.ToArray())
        b.Click("myselfselect", Boxes("DropDownList3", "incomechar3"))
        ' The listing is not in the order the rows were written.
        Assert.Equal({"台積電", "台積電", "聯電", "聯電", "台塑"}, b.Column("GridViewone"))
        b.Click("myselfselect", Boxes("DropDownList3", "incomechar"))
        ' An empty list gives an empty grid.
        Assert.Empty(b.Grid("GridViewone"))
    End Sub

    <Fact>
    Public Sub PageSizeButtonsPageGridViewoneWhen不顯示IsChecked()
        SeedMarket()
        Dim b As New Browser()
        b.Get(Page)
        ' Without 不顯示 the page size applies to GridView2.
        b.Click("Button93", Boxes("TextBox11", "3"))
        Assert.Equal(3, b.Grid("GridView2").Count)
        ' With 不顯示 checked the new size of 2 goes to GridViewone, and GridView2 keeps 3 rows.
        b.Click("Button93", Boxes("TextBox11", "2", "不顯示", "on"))
        Assert.Equal(3, b.Grid("GridView2").Count)
        b.Click("Button140", Boxes("kind", "上"))
        ' The "上" search, which matches all four stocks, shows only its first 2.
        Assert.Equal({"台積電", "聯電"}, b.Column("GridViewone"))
        b.Click("Button88")
        ' kind keeps "上" from the earlier post, and after Button88 all 4 rows show.
        b.Click("Button140")
        Assert.Equal(4, b.Grid("GridViewone").Count)
    End Sub
End Class

''' <summary>The queries of pricepicking1 and pricepicking3 that differ from pricepicking's.</summary>
Public Class Pricepicking1And3Tests
    Inherits SiteTest

    <Fact>
    Public Sub WideThresholdScreensAndVolumeRankings()
        SeedMarket()
        SeedTable("winnewdatechange", "股票名稱, 股票代號, 總量, 近4期均價合計, 近4期均量合計", "台積電|2330|5000|3|9", "聯電|2303|3000|8|1", "鴻海|2317|1000|5|5", "台塑|1301|999|100|100")
        SeedTable("View_day1winnew", "股票代號, 股票名稱, 三大法人1黃金交叉次數, 外資1黃金交叉次數, 投信1黃金交叉次數", "2330|台積電|3|1|2", "2303|聯電|2|3|1", "2317|鴻海|1|2|3")
        For n = 2 To 5
            SeedTable("View_day" & n & "winnew", String.Format("股票代號, 三大法人{0}黃金交叉次數, 外資{0}黃金交叉次數, 投信{0}黃金交叉次數", n), "2330|0|0|0", "2303|0|0|0", "2317|1|1|1")
        Next
        ' One full set of boxes is posted for every screen; each case below overwrites mysort1 and
        ' crossprice.
        Dim f = Boxes("總量", "100", "daymacd", "0", "daykd", "50", "weekkd", "0", "monthkd", "50", "crossprice", "0", "crossamount", "0", "three", "0", "three投", "0", "three外", "0", "chips1", "0", "chips60", "5")
        Dim b As New Browser()
        For Each p In {"pricepicking1", "pricepicking3"}
            b.Get(p & ".aspx")
            ' Each case is a button, a sort column, a crossprice and the expected names.
            For Each c In {("Button141", "macd", "2", "鴻海|台積電|聯電"), ("Button143", "均量黃金交叉次數", "4", "聯電|台積電"), ("Button142", "集中度1日", "0", "聯電|台積電")}
                f("mysort1") = c.Item2
                f("crossprice") = c.Item3
                b.Click(c.Item1, f)
                Assert.Equal(p & c.Item1 & ":" & c.Item4, p & c.Item1 & ":" & String.Join("|", b.Column("GridViewone")))
            Next
            ' Rankings over 總量 thresholds; raising 總量 from 1000 to 3000 drops 2317, whose
            ' winnewdatechange 總量 is 1000.
            For Each c In {("Button155", "1000", "聯電|鴻海|台積電"), ("Button155", "3000", "聯電|台積電"), ("Button156", "1000", "台積電|鴻海|聯電"),
                           ("Button157", "0", "台積電|聯電|鴻海"), ("Button158", "0", "聯電|台積電|鴻海"), ("Button159", "0", "台積電|鴻海|聯電")}
                b.Click(c.Item1, Boxes("總量", c.Item2))
                Assert.Equal(p & c.Item1 & ":" & c.Item3, p & c.Item1 & ":" & String.Join("|", b.Column("GridViewone")))
            Next
        Next
    End Sub

    <Fact>
    Public Sub Button144SavesEveryRowOfTheGridPageAndMyselfselectListsThem()
        SeedMarket()
        Dim b As New Browser()
        For Each p In {"pricepicking1", "pricepicking3", "kdj"}
            Db.Exec("stockchangedate", "DELETE FROM incomechar5")
            b.Get(p & ".aspx")
            b.Click("Button140", Boxes("kind", "半導體"))
            ' A topno1 of 0 saves every row of the grid page, here the two 半導體 stocks 2330 and
            ' 2303.
            b.Click("Button144", Boxes("topno1", "0", "DropDownList2", "5"))
            Assert.Contains("win加入自選股的整批建檔完成,資料巳寫入自選股5", b.Html)
            Dim saved = Db.Query("stockchangedate", "SELECT 名稱, 代號 FROM incomechar5 ORDER BY 識別碼").Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1))
            Assert.Equal({"台積電|2330", "聯電|2303"}, saved.ToArray())
            ' kdj is checked only for saving, not for listing.
            If p = "kdj" Then Continue For
            b.Click("myselfselect", Boxes("DropDownList3", "incomechar5"))
            Assert.Equal({"台積電", "聯電"}, b.Column("GridViewone"))
        Next
    End Sub

    <Fact>
    Public Sub InstitutionalFlowChartsOnPricepicking3FollowTheSelectedRow()
        SeedMarket()
        ' The start date becomes 20220301, so the 0225 rows are not charted.
        SeedTable("View_poem1_stock", "識別碼, 時間戳記", "1|20220301", "2|20220302")
        SeedTable("標準差資訊2法人", "代號, 日期, 名稱, 五十日三大法人, 三大法人上限, 三大法人下限, 五十日投信, 投信上限, 投信下限, 五十日外資, 外資上限, 外資下限",
             "2330|20220225|台積電|1|2|-2|3|6|-6|5|9|-9", "2330|20220301|台積電|2|4|-4|6|12|-12|10|18|-18", "2330|20220302|台積電|3|6|-6|9|18|-18|15|27|-27", "2317|20220302|鴻海|7|8|-8|9|10|-10|11|12|-12")
        SeedTable("threemasternumber", "代號, 日期, 三大法人, 投信, 外資", "2330|20220225|100|30|50", "2330|20220301|200|60|100", "2330|20220302|300|90|150", "2317|20220302|70|80|90")
        Dim b As New Browser()
        Dim pts = Function(s As String) String.Join(" ", b.ChartPoints(s).Select(Function(p) String.Join("|", p)))
        Dim title = Function() Net.WebUtility.HtmlDecode(Text.RegularExpressions.Regex.Match(b.Html, "charttitle"">([^<]*)<").Groups(1).Value)
        b.Get("pricepicking3.aspx")
        Assert.Equal("20220301", b.Field("起日"))
        ' Series1 is the 三大法人 count (200, 300), Series2 the 50-day average, Series3 the upper band
        ' and Series4 the lower band, for 0301 and 0302.
        b.Click("計算56", Boxes("TextBox1", "台積電"))
        Assert.Equal({"1|200 2|300", "1|2 2|3", "1|4 2|6", "1|-4 2|-6"}, {pts("Series1"), pts("Series2"), pts("Series3"), pts("Series4")})
        Assert.Equal("台積電 (三大法人買賣超張數 標準差1.5倍)", title())
        Assert.Equal({"200", "300"}, b.Column("GridView3", 3))
        ' TextBox1 keeps 2330 from the previous post.
        b.Click("計算57")
        ' 投信: counts 60 and 90, average 6 and 9, lower band −12 and −18.
        Assert.Equal({"1|60 2|90", "1|6 2|9", "1|-12 2|-18"}, {pts("Series1"), pts("Series2"), pts("Series4")})
        Assert.Contains("<caption>Series1 投信</caption>", b.Html)
        Assert.Equal("台積電 投信買賣超張數 標準差1.5倍", title())
        Assert.Equal({"60", "90"}, b.Column("GridView3", 3))
        b.Click("計算58")
        ' 外資: counts 100 and 150, average 10 and 15, upper band 18 and 27.
        Assert.Equal({"1|100 2|150", "1|10 2|15", "1|18 2|27"}, {pts("Series1"), pts("Series2"), pts("Series3")})
        Assert.Equal("台積電 外資買賣超張數 標準差1.5倍", title())
        ' Row 3 of GridView2 is 2317, the lowest gain; selecting it redraws the 外資 chart, and 2317
        ' has a single date.
        b.PostEvent("GridView2", "Select$3")
        Assert.Equal("鴻海", b.Field("TextBox1"))
        Assert.Equal("1|90", pts("Series1"))
        Assert.Equal("鴻海 外資買賣超張數 標準差1.5倍", title())
        b.Click("Button148")
        Assert.Equal({"鴻海"}, b.Column("GridViewone"))
    End Sub
End Class

''' <summary>kdj's own screens: KDJ ranges computed from the nine-day high and low, the cross-count screens on win, the industry search on winnew.</summary>
Public Class KdjTests
    Inherits SiteTest

    Private Const Page As String = "kdj.aspx"

    <Fact>
    Public Sub KdjRangeScreens()
        SeedMarket()
        ' Price, 9-day high 110 / low 10, yesterday's k9 and d9, today's k9: J = 3K − 2D with K = prevK·2/3 + RSV/3, D = prevD·2/3 + k9/3.
        SeedTable("day9max", "代號, 名稱, 九日內最高價", "2330|台積電|110", "2303|聯電|110", "2317|鴻海|110", "1301|台塑|110")
        SeedTable("day9min", "代號, 九日內最低價", "2330|10", "2303|10", "2317|10", "1301|10")
        SeedTable("today前一天kd", "股票代號, k9, d9", "2330|30|30", "2303|15|15", "2317|60|30", "1301|90|90")
        SeedTable("todaykd", "股票代號, k9, d9", "2330|30|40", "2303|24|20", "2317|30|50", "1301|105|60")
        Dim b As New Browser()
        b.Get(Page)
        ' J up to 70 drops 2317 (K 70, D 30, J 150) and 1301 (K 90, D 95, J 80); 2303 has price
        ' 40, so RSV is 30, K is 20, D is 18 and J is 24.
        b.Click("Button141", Boxes("總量", "0", "當日k下限", "0", "當日k上限", "100", "當日d下限", "0", "當日d上限", "100", "當日j下限", "0", "當日j上限", "70"))
        Assert.Equal({"台積電|40|30|60", "聯電|20|18|24"}, b.Grid("GridViewone").Select(Function(r) r(1) & "|" & r(13) & "|" & r(14) & "|" & r(15)).ToArray())
        ' The other range boxes keep their last posted values; only 2303's K of 20 stays under 25.
        b.Click("Button141", Boxes("當日k上限", "25"))
        Assert.Equal({"聯電"}, b.Column("GridViewone"))
        For Each c In {("Button153", "聯電"), ("Button154", ""), ("Button155", "台積電"), ("Button156", "鴻海"), ("Button157", "台塑")}
            b.Click(c.Item1)
            Assert.Equal(c.Item1 & ":" & c.Item2, c.Item1 & ":" & String.Join("|", b.Column("GridViewone")))
        Next
        ' Raising 總量 to 1000 empties the list that held only 2317, whose View_basicinfo 總量 is 800.
        b.Click("Button156", Boxes("總量", "1000"))
        Assert.Empty(b.Grid("GridViewone"))
    End Sub

    <Fact>
    Public Sub WinScreensAndIndustrySearch()
        SeedMarket()
        Dim b As New Browser()
        b.Get(Page)
        ' Every win row has 均價黃金交叉次數 of at least 3, so all four rows, both 2330 dates included,
        ' are listed.
        b.Click("Button143", Boxes("crossprice", "3", "crossamount", "0", "three", "0", "three投", "0", "three外", "0"))
        Assert.Equal({"台積電|20220301", "聯電|20220302", "鴻海|20220302", "台積電|20220302"}, b.Grid("GridViewone").Select(Function(r) r(1) & "|" & r(30)).ToArray())
        ' chips1 0 drops 2317's row (−1 on day 1); chips60 5 keeps 2330 (8) and 2303 (6).
        b.Click("Button142", Boxes("chips1", "0", "chips60", "5"))
        Assert.Equal({"台積電|20220302", "台積電|20220301", "聯電|20220302"}, b.Grid("GridViewone").Select(Function(r) r(1) & "|" & r(30)).ToArray())
        b.Click("Button140", Boxes("kind", "上"))
        ' All four stocks match "上" and are listed in the order 2330, 1301, 2303, 2317.
        Assert.Equal({"台積電", "台塑", "聯電", "鴻海"}, b.Column("GridViewone"))
    End Sub
End Class
