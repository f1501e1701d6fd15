Imports Xunit

''' <summary>
''' goldencross1, goldencross1picking, goldencrosspicking, goldencrosspicking1 and goldcrosspickinginfo: copies of
''' goldencross1info's template (whose shared paths GoldenCross1InfoTests covers) with the screens into GridViewone.
''' </summary>
Public Class GoldenCrossPagesTests
    Inherits SiteTest


    ''' <summary>Column i of each data row of the grid.</summary>
    Private Shared Function Column(b As Browser, grid As String, ParamArray i() As Integer) As String()
        ' Joins the chosen cells of each data row with |. With i = 1, 2, a row whose cells 1 and 2
        ' are 台積電 and 2330 gives 台積電|2330.
        Return b.Grid(grid).Select(Function(r) String.Join("|", i.Select(Function(n) r(n)))).ToArray()
    End Function

    <Fact>
    Public Sub Goldencross1NameSearchesFillGridViewoneAndSelectingARowFillsTheLinks()
        ' Reuses the shared seed for its avggold rows (台積電, 聯電, 鴻海, 台塑), which Button145 and
        ' Button139 read.
        GoldenCross1InfoTests.SeedStockList()
        Db.Exec("stockchangedate", "DELETE FROM View_avglinethreecount1; DELETE FROM View_avglinethree外資count1; DELETE FROM View_avglinethree投信count1; DELETE FROM View_stockchange; DELETE FROM View_basicinfo; DELETE FROM View_value; DELETE FROM linedaytotol")
        ' name, code, 三大法人, 投信, 外資 golden-cross counts, price, 5-day average
        Dim stocks = {({"台積電", "2330", "3", "1", "9", "600", "590"}), ({"台塑", "1301", "3", "2", "0", "90", "91"}), ({"聯電", "2303", "8", "8", "8", "50", "40"}), ({"台泥", "1101", "1", "9", "9", "40", "30"})}
        For Each s In stocks
            Db.Exec("stockchangedate", "INSERT INTO View_avglinethreecount1 (股票名稱, 股票代號, 三大法人黃金交叉次數) VALUES (@p0, @p1, @p2)", s(0), s(1), CDbl(s(2)))
            Db.Exec("stockchangedate", "INSERT INTO View_avglinethree投信count1 (股票代號, 投信黃金交叉次數) VALUES (@p0, @p1)", s(1), CDbl(s(3)))
            Db.Exec("stockchangedate", "INSERT INTO View_avglinethree外資count1 (股票代號, 外資黃金交叉次數) VALUES (@p0, @p1)", s(1), CDbl(s(4)))
            Db.Exec("stockchangedate", "INSERT INTO View_stockchange (代號, 名稱, 成交價) VALUES (@p0, @p1, @p2)", s(1), s(0), CDbl(s(5)))
            Db.Exec("stockchangedate", "INSERT INTO View_basicinfo (代號, 名稱, 成交價) VALUES (@p0, @p1, @p2)", s(1), s(0), CDbl(s(5)))
            Db.Exec("stockchangedate", "INSERT INTO linedaytotol (股票名稱, 股票代號, 今日成交價, 五日均線) VALUES (@p0, @p1, @p2, @p3)", s(0), s(1), CDbl(s(5)), CDbl(s(6)))
            ' 台泥 gets no View_value row here, and the seeded avggold has no row for it either.
            If s(1) <> "1101" Then Db.Exec("stockchangedate", "INSERT INTO View_value (代號, 本益比預估) VALUES (@p0, 10)", s(1))
        Next
        Dim b As New Browser()
        b.Get("goldencross1.aspx")
        ' 台 matches 台積電, 台塑 and 台泥 but not 聯電. 聯電's counts of 8 would otherwise rank it first.
        Dim search As New Dictionary(Of String, String) From {{"TextBox1", "台"}}

        ' Button145 joins avggold (台泥 has no row there) and has no ORDER BY.
        b.Click("Button145", search)
        ' The rows are sorted ordinally before comparing because the page fixes no order; column 3
        ' is the price.
        Assert.Equal({"台塑|1301|90", "台積電|2330|600"}, Column(b, "GridViewone", 1, 2, 3).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
        ' Button139: every View_basicinfo name, 台泥 without avggold counts last.
        b.Click("Button139", search)
        ' Column 8 is the avggold price count: 台積電 has 9, ahead of 台塑 with 1, and 台泥's cell is
        ' empty.
        Assert.Equal({"台積電|9", "台塑|1", "台泥|"}, Column(b, "GridViewone", 1, 8))
        ' Button152: 1 above the 5-day average, -1 below it.
        b.Click("Button152", search)
        ' Column 5 compares the price with the 5-day average. 台塑 at 90 against 91 gives -1. 台泥 at
        ' 40 against 30 and 台積電 at 600 against 590 both give 1.
        Assert.Equal({"台塑|-1", "台泥|1", "台積電|1"}, Column(b, "GridViewone", 1, 5).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
        ' Button138: by 三大法人, then 投信 golden crosses.
        b.Click("Button138", search)
        ' 台塑 and 台積電 tie at 3 三大法人 crosses, and 台塑 leads on 投信, 2 to 1. 台泥 has only 1 and comes
        ' last.
        Assert.Equal({"台塑|1301", "台積電|2330", "台泥|1101"}, Column(b, "GridViewone", 1, 2))

        ' Select$1 picks the second row of that order, 台積電, whose code 2330 goes into the links.
        b.PostEvent("GridViewone", "Select$1")
        Assert.StartsWith("上方有超連結可看玩股網線型", b.Html)
        Assert.Equal("台積電", b.Field("TextBox1"))
        Assert.Equal("https://www.wantgoo.com/stock/2330/technical-chart", b.Link("HyperLink45"))
        Assert.Equal("每月營收台積電", b.Text("income"))
    End Sub

    <Fact>
    Public Sub Goldencross1IndustrySearchesMatchIndustryOrExchange()
        GoldenCross1InfoTests.SeedStockList()
        Db.Exec("stockchangedate", "DELETE FROM winnew; DELETE FROM View_stockchange")
        ' name, code, price golden crosses, capital, industry, exchange
        Dim stocks = {({"台積電", "2330", "9", "259", "半導體業", "上市"}), ({"聯電", "2303", "9", "124", "半導體業", "上市"}), ({"元太", "8069", "5", "11", "光電業", "上櫃"}), ({"台塑", "1301", "12", "636", "塑膠業", "上櫃"})}
        For Each s In stocks
            Db.Exec("stockchangedate", "INSERT INTO winnew (股票名稱, 股票代號, 均價黃金交叉次數, 股本億, 產業分類, 交易所分類) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", s(0), s(1), CDbl(s(2)), CDbl(s(3)), s(4), s(5))
            ' The update reaches only stocks seeded into avggold. 元太 therefore has industry and
            ' exchange in winnew but no avggold row at all.
            Db.Exec("stockchangedate", "UPDATE avggold SET 產業分類 = @p1, 交易所分類 = @p2 WHERE 股票代號 = @p0", s(1), s(4), s(5))
            Db.Exec("stockchangedate", "INSERT INTO View_stockchange (代號, 名稱) VALUES (@p0, @p1)", s(1), s(0))
        Next
        Dim b As New Browser()
        b.Get("goldencross1.aspx")
        ' Button140 reads winnew (by price golden crosses, then capital), Button146 avggold (by price, then volume golden crosses).
        For Each c In {({"Button140", "半導體", "台積電|聯電"}), ({"Button140", "上櫃", "台塑|元太"}), ({"Button146", "半導體", "台積電|聯電"}), ({"Button146", "上櫃", "台塑"})}
            ' The kind box matches part of the industry, as 半導體 within 半導體業, or the exchange.
            b.Click(c(0), New Dictionary(Of String, String) From {{"kind", c(1)}})
            Assert.Equal(c(2), String.Join("|", Column(b, "GridViewone", 1)))
        Next
    End Sub

    <Fact>
    Public Sub ThresholdScreensOnEveryPageKeepTheStocksPastAllThresholds()
        GoldenCross1InfoTests.SeedStockList()
        Db.Exec("stockchangedate", "DELETE FROM win")
        ' name, code, macd, 日kd, 均價, 投信, 外資, 集中度60日 (週kd, 月kd, 均量, 三大法人 1; 集中度1..20日 5)
        Dim stocks = {({"台積電", "2330", "2", "1", "5", "2", "2", "5"}), ({"聯電", "2303", "1", "2", "3", "1", "2", "5"}), ({"鴻海", "2317", "0", "1", "3", "2", "1", "2"}), ({"台塑", "1301", "3", "0", "9", "2", "2", "5"}), ({"中鋼", "2002", "1", "1", "2", "2", "2", "5"})}
        For Each s In stocks
            ' Week and month kd, volume and 三大法人 counts are fixed at 1, and the 1- to 20-day
            ' concentrations at 5. Only the listed columns vary between stocks.
            Db.Exec("stockchangedate", "INSERT INTO win (股票名稱, 股票代號, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 投信黃金交叉次數, 外資黃金交叉次數, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日) VALUES (@p0, @p1, @p2, @p3, 1, 1, @p4, 1, 1, @p5, @p6, 5, 5, 5, 5, @p7)",
                    s(0), s(1), CDbl(s(2)), CDbl(s(3)), CDbl(s(4)), CDbl(s(5)), CDbl(s(6)), CDbl(s(7)))
        Next
        ' The macd and kd limits are 0, price crosses 3, 投信 2 and the other cross counts 1; both
        ' concentration limits are 2.
        Dim limits As New Dictionary(Of String, String) From {{"daymacd", "0"}, {"daykd", "0"}, {"weekkd", "0"}, {"monthkd", "0"}, {"crossprice", "3"}, {"crossamount", "1"}, {"three", "1"}, {"three投", "2"}, {"three外", "1"}, {"chips1", "2"}, {"chips60", "2"}}
        ' goldencross1 sends the boxes as numbers, the other three pages as text.
        For Each page In {"goldencross1.aspx", "goldencross1picking.aspx", "goldencrosspicking.aspx", "goldencrosspicking1.aspx"}
            Dim b As New Browser()
            b.Get(page)
            ' Being strictly above 0 drops 鴻海 (macd 0) and 台塑 (day kd 0).
            b.Click("Button141", limits)   ' macd, day/week/month kd strictly above
            Assert.Equal({"中鋼", "台積電", "聯電"}, Column(b, "GridViewone", 1))
            ' The inclusive limits let 鴻海 in at macd 0. They drop 聯電 (投信 1, below 2) and 中鋼 (price
            ' crosses 2, below 3).
            b.Click("Button143", limits)   ' nine thresholds, inclusive
            Assert.Equal({"台塑", "鴻海", "台積電"}, Column(b, "GridViewone", 1))
            ' Of those three, 鴻海's 60-day concentration of 2 is not above chips60's 2, so it drops
            ' out.
            b.Click("Button142", limits)   ' and concentrations strictly above chips1 / chips60
            Assert.Equal({"台塑", "台積電"}, Column(b, "GridViewone", 1))
        Next
    End Sub

    <Fact>
    Public Sub Goldencross1FixedListsCountRows()
        GoldenCross1InfoTests.SeedStockList()
        Db.Exec("stockchangedate", "DELETE FROM View_line10; DELETE FROM View_計算均價站上個數1")
        ' 台泥's three rows average 11.1666…, shown as 11.17. 台塑's two average 50.5. 台積電's ten rows
        ' are not fewer than ten, so it is left out.
        For Each p In {10, 11, 12.5}
            Db.Exec("stockchangedate", "INSERT INTO View_line10 (名稱, 代號, 成交價) VALUES (N'台泥', N'1101', @p0)", p)
        Next
        For Each p In {50, 51}
            Db.Exec("stockchangedate", "INSERT INTO View_line10 (名稱, 代號, 成交價) VALUES (N'台塑', N'1301', @p0)", p)
        Next
        For i = 1 To 10
            Db.Exec("stockchangedate", "INSERT INTO View_line10 (名稱, 代號, 成交價) VALUES (N'台積電', N'2330', 600)")
        Next
        ' 台積電 appears three times, 台塑 twice and 聯電 once, so Button151 keeps the first two.
        For Each s In {({"台積電", "2330"}), ({"聯電", "2303"}), ({"台塑", "1301"}), ({"台積電", "2330"}), ({"台塑", "1301"}), ({"台積電", "2330"})}
            Db.Exec("stockchangedate", "INSERT INTO View_計算均價站上個數1 (股票名稱, 股票代號) VALUES (@p0, @p1)", s(0), s(1))
        Next
        Dim b As New Browser()
        b.Get("goldencross1.aspx")
        b.Click("Button150")   ' fewer than ten rows in View_line10, fewest first
        ' Columns 3 and 4 are the rounded average price and the row count; 台塑 with 2 rows comes
        ' before 台泥 with 3.
        Assert.Equal({"台塑|1301|50.5|2", "台泥|1101|11.17|3"}, Column(b, "GridViewone", 1, 2, 3, 4))
        b.Click("Button151")   ' more than one row, most first
        Assert.Equal({"台積電|3", "台塑|2"}, Column(b, "GridViewone", 1, 3))
    End Sub

    <Fact>
    Public Sub EachPagesButton138RanksItsOwnScreen()
        GoldenCross1InfoTests.SeedStockList()
        Db.Exec("stockchangedate", "DELETE FROM avggold三大法人; DELETE FROM day1kd; DELETE FROM day1macd; DELETE FROM View_todaychips5; DELETE FROM trend; DELETE FROM 主力加法人佔股本比彙總; DELETE FROM View_weekequity")
        ' Adds 台泥 and 台達電 to avggold so that every 台 name has a price count. 台積電's 9 puts it first
        ' even though its 三大法人 count is the lowest.
        Db.Exec("stockchangedate", "INSERT INTO avggold (股票名稱, 股票代號, 均價黃金交叉次數) VALUES (N'台泥', N'1101', 1); INSERT INTO avggold (股票名稱, 股票代號, 均價黃金交叉次數) VALUES (N'台達電', N'2308', 7)")
        ' 台塑 and 台泥 tie on 均價 (1) and 三大法人 (2); each page breaks the tie on its own column.
        ' name, code, 三大法人, 集中度1日, 合計一天, 近二期增幅; 台達電 has no day1macd row.
        Dim stocks = {({"台積電", "2330", "1", "1", "0", "0"}), ({"台塑", "1301", "2", "5", "1", "6"}), ({"台泥", "1101", "2", "3", "4", "2"}), ({"台達電", "2308", "1", "1", "0", "0"}), ({"聯電", "2303", "1", "1", "0", "0"})}
        For Each s In stocks
            Db.Exec("stockchangedate", "INSERT INTO avggold三大法人 (股票代號, 三大法人黃金交叉次數) VALUES (@p0, @p1)", s(1), CDbl(s(2)))
            Db.Exec("stockchangedate", "INSERT INTO day1kd (股票代號, 日黃金交叉) VALUES (@p0, 1)", s(1))
            ' 台達電 gets no day1macd row, which keeps it out of all three results.
            If s(1) <> "2308" Then Db.Exec("stockchangedate", "INSERT INTO day1macd (股票代號, macd) VALUES (@p0, 1)", s(1))
            Db.Exec("stockchangedate", "INSERT INTO View_todaychips5 (股票名稱, 股票代號, 集中度1日) VALUES (@p0, @p1, @p2)", s(0), s(1), CDbl(s(3)))
            Db.Exec("stockchangedate", "INSERT INTO trend (名稱, 代號) VALUES (@p0, @p1)", s(0), s(1))
            Db.Exec("stockchangedate", "INSERT INTO 主力加法人佔股本比彙總 (代號, 合計一天) VALUES (@p0, @p1)", s(1), CDbl(s(4)))
            Db.Exec("stockchangedate", "INSERT INTO View_weekequity (名稱, 代號, 近二期增幅) VALUES (@p0, @p1, @p2)", s(0), CInt(s(1)), CDbl(s(5)))
        Next
        ' Only goldencrosspicking puts 台泥 first, and 合計一天 is the one column where 台泥 beats 台塑 (4
        ' against 1). The other two pages put 台塑 first, as both 集中度1日 (5 against 3) and 近二期增幅 (6
        ' against 2) would.
        For Each c In {({"goldencross1picking.aspx", "台積電|2330 台塑|1301 台泥|1101"}), ({"goldencrosspicking.aspx", "台積電|2330 台泥|1101 台塑|1301"}), ({"goldencrosspicking1.aspx", "台積電|2330 台塑|1301 台泥|1101"})}
            Dim b As New Browser()
            b.Get(c(0))
            b.Click("Button138", New Dictionary(Of String, String) From {{"TextBox1", "台"}})
            Assert.Equal(c(1), String.Join(" ", Column(b, "GridViewone", 1, 2)))
        Next
    End Sub

    <Fact>
    Public Sub Goldencross1pickingChart56LeavesOutTheStartDateThatItsTableKeeps()
        GoldenCross1InfoTests.SeedStockList()
        Db.Exec("stockprice", "DELETE FROM View_chart20; DELETE FROM View_chart400; DELETE FROM View_chart1000")
        ' There is one date before the start date, the start date itself and one after, with
        ' ratios 1, 2 and 3.
        For Each r In {({"20220225", "1"}), ({"20220301", "2"}), ({"20220304", "3"})}
            Dim v = CDbl(r(1))
            Db.Exec("stockprice", "INSERT INTO View_chart20 (名稱, 證券代號, 資料日期, 占集保庫存數總比例) VALUES (N'台積電', N'2330', @p0, @p1)", CInt(r(0)), v)
            Db.Exec("stockprice", "INSERT INTO View_chart400 (證券代號, 資料日期, 占集保庫存數總比例) VALUES (N'2330', @p0, @p1)", CInt(r(0)), v * 10)
            Db.Exec("stockprice", "INSERT INTO View_chart1000 (證券代號, 資料日期, 占集保庫存數總比例) VALUES (N'2330', @p0, @p1)", CInt(r(0)), v * 100)
        Next
        Dim b As New Browser()
        b.Get("goldencross1picking.aspx")
        Dim pick As New Dictionary(Of String, String) From {{"TextBox1", "台積電"}, {"起日", "20220301"}}
        b.Click("計算56", pick)
        ' 計算56 on this page leaves the start date out of the chart, so Series1 holds only the
        ' later date's 3 × 100 = 300.
        Assert.Equal({"1|300"}, b.ChartPoints("Series1").Select(Function(p) String.Join("|", p)).ToArray())
        Assert.Equal({"1|3"}, b.ChartPoints("Series3").Select(Function(p) String.Join("|", p)).ToArray())
        ' GridView3 still lists the start date along with the later one.
        Assert.Equal({"20220301", "20220304"}, Column(b, "GridView3", 6))
        b.Click("計算60", pick)
        ' 計算60 here does include the start date, giving 200 then 300.
        Assert.Equal({"1|200", "2|300"}, b.ChartPoints("Series1").Select(Function(p) String.Join("|", p)).ToArray())
    End Sub

    <Fact>
    Public Sub GoldcrosspickinginfoRowSelectionAndWatchListReadTheSameCells()
        GoldenCross1InfoTests.SeedStockList()
        Db.Exec("stockchangedate", "DELETE FROM incomechar5")
        Dim b As New Browser()
        b.Get("goldcrosspickinginfo.aspx")
        ' The same four-stock order as goldencross1info's GridView2, with name and code in columns
        ' 1 and 2.
        Assert.Equal({"台積電|2330", "聯電|2303", "鴻海|2317", "台塑|1301"}, Column(b, "GridView2", 1, 2))
        b.PostEvent("GridView2", "Select$1")
        Assert.Equal("聯電", b.Field("TextBox1"))
        ' The link and its text both come from the selected row: code 2303 in the address and 聯電
        ' in the text.
        Assert.Equal("https://www.cmoney.tw/finance/technicalanalysis.aspx?s=2303", b.Link("HyperLink41"))
        Assert.Equal("點我看聯電理財寶線型", b.Text("HyperLink41"))
        Assert.Equal("淨利率聯電", b.Text("gross3"))
        ' DropDownList2 value 5 sends the top two rows to incomechar5, in grid order.
        b.Click("Button126", New Dictionary(Of String, String) From {{"topno1", "2"}, {"DropDownList2", "5"}})
        Dim saved = Db.Query("stockchangedate", "SELECT 名稱, 代號 FROM incomechar5 ORDER BY 識別碼")
        Assert.Equal({"台積電|2330", "聯電|2303"}, saved.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1)).ToArray())
    End Sub

    <Fact>
    Public Sub GoldcrosspickinginfoButton138ListsTheAveragesOfTheLastBasicinfoDate()
        GoldenCross1InfoTests.SeedStockList()
        Db.Exec("stockchangedate", "DELETE FROM basicinfo; DELETE FROM linedaytotoldate")
        ' The date is that of the basicinfo row entered last, not the highest date.
        For Each d In {20220311, 20220310}
            Db.Exec("stockchangedate", "INSERT INTO basicinfo (代號, 日期) VALUES (N'2330', @p0)", d)
        Next
        ' name, code, date, price, 5-day and 10-day averages
        Dim rows = {({"台積電", "2330", "20220310", "600", "52.347", "51.9"}), ({"台積電", "2330", "20220311", "610", "1", "1"}), ({"台塑", "1301", "20220310", "90", "91", "92"}), ({"聯電", "2303", "20220310", "50", "49", "48"})}
        ' 台積電 also has a row for the later date, which must be left out; 聯電 does not match 台.
        For Each r In rows
            Db.Exec("stockchangedate", "INSERT INTO linedaytotoldate (股票名稱, 股票代號, 日期, 今日成交價, 五日均線, 十日均線) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", r(0), r(1), CInt(r(2)), CDbl(r(3)), CDbl(r(4)), CDbl(r(5)))
        Next
        Dim b As New Browser()
        b.Get("goldcrosspickinginfo.aspx")
        b.Click("Button138", New Dictionary(Of String, String) From {{"TextBox1", "台"}})
        ' 五日交叉 = ROUND(五日均線 - 十日均線, 2)
        Assert.Equal({"台塑|1301|20220310|-1", "台積電|2330|20220310|0.45"}, Column(b, "GridViewone", 1, 2, 13, 15).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
        ' Whichever row comes first, Select$0 must copy its name (cell 1) into TextBox1 and its
        ' code (cell 2) into the link.
        Dim first = b.Grid("GridViewone")(0)
        b.PostEvent("GridViewone", "Select$0")
        Assert.Equal(first(1), b.Field("TextBox1"))
        Assert.Equal("https://www.wantgoo.com/stock/" & first(2), b.Link("HyperLink44"))
    End Sub
End Class
