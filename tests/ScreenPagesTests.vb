Imports Xunit

''' <summary>
''' Seeds and checks shared by the pages below: the stock list of GoldenCross1InfoTests (台積電, 聯電, 鴻海, 台塑)
''' with industries, and the screening tables (win, winnew, View_stockchange, View_basicinfo, View_value; the views Button139 joins left empty).
''' </summary>
Friend Module Screens
    ' name, code, industry, capital, win: macd, 日kd, 週kd, 月kd, 均價, 均量, 三大法人, 投信, 外資, 集中度1日, 集中度5..60日
    Private ReadOnly Stocks As Object()() = {
        New Object() {"台積電", "2330", "半導體", 2593, 3, 2, 1, 1, 9, 4, 3, 2, 2, 5, 5},
        New Object() {"聯電", "2303", "半導體", 1240, 1, 1, 1, 1, 5, 2, 1, 1, 1, 1, 1},
        New Object() {"鴻海", "2317", "電子", 1386, 2, 0, 1, 1, 3, 1, 1, 1, 1, 2, 2},
        New Object() {"台塑", "1301", "塑膠", 636, -1, 3, 1, 1, 1, 0, 0, 0, 0, 0, 0}}

    ''' <summary>
    ''' Seeds the four stocks into every screening table. Each stock's row in Stocks is used as a
    ''' parameter list, so column positions in the INSERTs below must match the array's layout.
    ''' </summary>
    Public Sub SeedStocks()
        ' Must run first: the UPDATE below only changes avggold rows that the stock-list seed has
        ' already inserted.
        GoldenCross1InfoTests.SeedStockList()
        ' Empties these tables so they hold only what the loop below writes, or nothing at all for
        ' the tables that get no INSERT here.
        Db.Exec("stockchangedate", "DELETE FROM win; DELETE FROM winnew; DELETE FROM View_stockchange; DELETE FROM View_basicinfo; DELETE FROM View_value; " &
                "DELETE FROM View_chips5table; DELETE FROM avggold融資券; DELETE FROM View_weekequity; DELETE FROM linedaysort; DELETE FROM day1macd; DELETE FROM day1kd; DELETE FROM 主力加法人佔股本比彙總; DELETE FROM todaydi; DELETE FROM trend")
        For Each s In Stocks
            ' @p0 is the code (s(1)), @p1 the industry (s(2)) and @p2 the capital (s(3)). A code
            ' with no avggold row is skipped without any error.
            Db.Exec("stockchangedate", "UPDATE avggold SET 產業分類 = @p1, 交易所分類 = N'上市', 股本億 = @p2 WHERE 股票代號 = @p0", s(1), s(2), s(3))
            ' Passes the whole row, so @pN is s(N). For 台積電, macd gets 3 (s(4)) and 集中度1日 gets 5
            ' (s(13)). All four of 集中度5/10/20/60日 reuse @p14, which is also 5.
            Db.Exec("stockchangedate", "INSERT INTO win (股票名稱, 股票代號, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 投信黃金交叉次數, 外資黃金交叉次數, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 站上均價數, 產業分類, 交易所分類, 股本億) " &
                    "VALUES (@p0, @p1, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p14, @p14, @p14, 0, @p2, N'上市', @p3)", s)
            ' 股票代號 is inserted as an integer here (CInt("2330") gives 2330). 均價黃金交叉次數 takes s(8),
            ' which is 9 for 台積電.
            Db.Exec("stockchangedate", "INSERT INTO winnew (股票名稱, 股票代號, 均價黃金交叉次數, 產業分類, 交易所分類, 股本億) VALUES (@p0, @p1, @p2, @p3, N'上市', @p4)", s(0), CInt(s(1)), s(8), s(2), s(3))
            ' Every stock gets the same 成交價 of 100, so no screen that reads these rows can rank
            ' stocks by price.
            Db.Exec("stockchangedate", "INSERT INTO View_stockchange (名稱, 代號, 成交價) VALUES (@p0, @p1, 100); INSERT INTO View_basicinfo (名稱, 代號, 成交價) VALUES (@p0, @p1, 100); INSERT INTO View_value (代號) VALUES (@p1)", s(0), s(1))
        Next
    End Sub

    ''' <summary>Clicks each button with the same inputs and checks the names GridViewone then lists (sorted where the query has no ORDER BY).</summary>
    Public Sub Run(b As Browser, inputs As Dictionary(Of String, String), expected As Dictionary(Of String, String()), Optional unordered As String() = Nothing)
        ' Each click posts back the page left by the previous click, with the same inputs applied
        ' on top.
        For Each x In expected
            b.Click(x.Key, inputs)
            Dim got = Names(b, "GridViewone")
            ' Buttons named in unordered are compared after an ordinal sort, so their expected
            ' names must be listed in ordinal order. For example, 台積電 comes before 聯電 because 台
            ' has a lower code unit than 聯.
            If unordered IsNot Nothing AndAlso unordered.Contains(x.Key) Then got = got.OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
            ' The failure message lists the names actually shown, so a mismatch reports the real
            ' grid contents.
            Assert.True(x.Value.SequenceEqual(got), x.Key & ": " & String.Join(",", got))
        Next
    End Sub

    Public Function Names(b As Browser, grid As String) As String()
        ' Takes cell 1 of every data row. Grids whose name is in another cell need b.Grid
        ' directly.
        Return b.Grid(grid).Select(Function(r) r(1)).ToArray()
    End Function

    ''' <summary>Selects a row of the grid and checks that TextBox1 and the links follow it.</summary>
    Public Sub SelectRow(b As Browser, grid As String, row As Integer, name As String, code As String)
        ' The row index is zero-based, counted over the grid's rendered data rows.
        b.PostEvent(grid, "Select$" & row)
        ' The whole response must begin with this text, so it checks that the selection handler
        ' wrote it before any other markup.
        Assert.StartsWith("上方有超連結可看玩股網線型", b.Html)
        Assert.Equal(name, b.Field("TextBox1"))
        ' The link is the fixed stock-page prefix followed by the selected row's code.
        Assert.Equal("https://www.wantgoo.com/stock/" & code, b.Link("HyperLink44"))
        Assert.Equal("淨利率" & name, b.Text("gross3"))
    End Sub

    Public Function Saved(table As String) As String()
        ' Ordering by 識別碼 returns rows in the order they were written. Each row comes back as
        ' "name|code". The table name is concatenated into the SQL, so callers pass only fixed
        ' names.
        Return Db.Query("stockchangedate", "SELECT 名稱, 代號 FROM " & table & " ORDER BY 識別碼").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0) & "|" & r(1))).ToArray()
    End Function
End Module

Public Class TodayDmiTests
    Inherits SiteTest

    Private Const Page As String = "todaydmi.aspx"

    ''' <summary>
    ''' 台塑 gets an avggold三大法人 row but no todaydmistep1 row. This checks that a stock without a DI
    ''' percentage is left out of GridView2.
    ''' </summary>
    Private Shared Sub SeedDmi()
        Screens.SeedStocks()
        Db.Exec("stockchangedate", "DELETE FROM avggold三大法人; DELETE FROM todaydmistep1")
        For Each s In {({"台積電", "2330", "10"}), ({"聯電", "2303", "30"}), ({"鴻海", "2317", "20"}), ({"台塑", "1301", Nothing})}
            Db.Exec("stockchangedate", "INSERT INTO avggold三大法人 (股票名稱, 股票代號, 三大法人黃金交叉次數) VALUES (@p0, @p1, 1)", s(0), s(1))
            ' CDbl("30") gives 30. The list then ranks by this value, highest first: 聯電 30, 鴻海 20,
            ' 台積電 10.
            If s(2) IsNot Nothing Then Db.Exec("stockchangedate", "INSERT INTO todaydmistep1 (股票代號, 正負DI百分比) VALUES (@p0, @p1)", s(1), CDbl(s(2)))
        Next
    End Sub

    <Fact>
    Public Sub DmiListFeedsSelectionWatchListAndPaging()
        SeedDmi()
        ' Empties watch list 5 so Saved shows only what Button126 writes.
        Db.Exec("stockchangedate", "DELETE FROM incomechar5")
        Dim b As New Browser()
        b.Get(Page)
        Assert.Equal("202203", b.Field("month"))
        Assert.Equal({"聯電", "鴻海", "台積電"}, Names(b, "GridView2"))
        ' Row 2 is the third entry of 聯電, 鴻海, 台積電.
        Screens.SelectRow(b, "GridView2", 2, "台積電", "2330")
        ' topno1 = 2 takes the first two ranked stocks. DropDownList2 = 5 selects the incomechar5
        ' table checked below.
        b.Click("Button126", New Dictionary(Of String, String) From {{"topno1", "2"}, {"DropDownList2", "5"}})
        Assert.Contains("整批建檔完成,資料巳寫入自選股5", b.Html)
        Assert.Equal({"聯電|2303", "鴻海|2317"}, Saved("incomechar5"))
        ' TextBox11 limits GridView2 to the top two stocks. Button88 then restores all three.
        b.Click("Button93", New Dictionary(Of String, String) From {{"TextBox11", "2"}})
        Assert.Equal({"聯電", "鴻海"}, Names(b, "GridView2"))
        b.Click("Button88")
        Assert.Equal(3, b.Grid("GridView2").Count)
    End Sub

    <Fact>
    Public Sub ScreensFillGridViewone()
        SeedDmi()
        Dim b As New Browser()
        b.Get(Page)
        Dim inputs As New Dictionary(Of String, String) From {{"TextBox1", "電"}, {"kind", "半導"}, {"daymacd", "0"}, {"daykd", "0"}, {"weekkd", "0"}, {"monthkd", "0"},
            {"crossprice", "3"}, {"crossamount", "0"}, {"three", "0"}, {"three投", "0"}, {"three外", "0"}, {"chips1", "1"}, {"chips60", "1"}}
        ' Button142 comes last among the entries, so the grid left for the selection below holds
        ' 台積電 then 鴻海.
        Screens.Run(b, inputs, New Dictionary(Of String, String()) From {
            {"Button138", {"聯電", "台積電"}}, {"Button145", {"台積電", "聯電"}}, {"Button139", {"台積電", "聯電"}},
            {"Button140", {"台積電", "聯電"}}, {"Button146", {"台積電", "聯電"}},
            {"Button141", {"聯電", "台積電"}}, {"Button143", {"鴻海", "聯電", "台積電"}}, {"Button142", {"台積電", "鴻海"}}}, {"Button145"})
        ' Row 1 of that final grid is 鴻海.
        Screens.SelectRow(b, "GridViewone", 1, "鴻海", "2317")
    End Sub
End Class

Public Class FinancingBillsCountTests
    Inherits SiteTest

    Private Const Page As String = "financingbillscount.aspx"

    ''' <summary>Margin-use counts: 聯電 ranks first by 資使用率 crosses, 鴻海 by 券資比 crosses.</summary>
    Private Shared Sub SeedMargins()
        Screens.SeedStocks()
        Db.Exec("stockchangedate", "DELETE FROM View_avg資使用率count; DELETE FROM View_avg券使用率count; DELETE FROM View_avg券資比count; DELETE FROM View_financingbills")
        ' The fields per stock are name, code, 資使用率 crosses, 券資比 crosses, and one value shared by
        ' all three View_financingbills columns.
        For Each s In {({"台積電", "2330", "4", "1", "5"}), ({"聯電", "2303", "8", "2", "1"}), ({"鴻海", "2317", "2", "6", "9"}), ({"台塑", "1301", "1", "3", "0"})}
            ' 券使用率 crosses are 0 for every stock. The GridView2 order below, 聯電 8, 台積電 4, 鴻海 2, 台塑
            ' 1, follows the 資使用率 count.
            Db.Exec("stockchangedate", "INSERT INTO View_avg資使用率count (名稱, 代號, 資使用率黃金交叉次數) VALUES (@p0, @p1, @p2); INSERT INTO View_avg券使用率count (代號, 券使用率黃金交叉次數) VALUES (@p1, 0); " &
                    "INSERT INTO View_avg券資比count (代號, 券資比黃金交叉次數) VALUES (@p1, @p3); INSERT INTO View_financingbills (代號, 資使用率, 券使用率, 券資比) VALUES (@p1, @p4, @p4, @p4)", s(0), s(1), CDbl(s(2)), CDbl(s(3)), CDbl(s(4)))
        Next
    End Sub

    <Fact>
    Public Sub MarginListFeedsSelectionWatchListAndPaging()
        SeedMargins()
        Db.Exec("stockchangedate", "DELETE FROM incomechar2")
        Dim b As New Browser()
        b.Get(Page)
        Assert.Equal("202201", b.Field("season"))
        Assert.Equal({"聯電", "台積電", "鴻海", "台塑"}, Names(b, "GridView2"))
        Screens.SelectRow(b, "GridView2", 1, "台積電", "2330")
        ' The first three ranked stocks are written to incomechar2 in rank order.
        b.Click("Button126", New Dictionary(Of String, String) From {{"topno1", "3"}, {"DropDownList2", "2"}})
        Assert.Contains("漲幅加入自選股的整批建檔完成,資料巳寫入自選股2", b.Html)
        Assert.Equal({"聯電|2303", "台積電|2330", "鴻海|2317"}, Saved("incomechar2"))
        b.Click("Button93", New Dictionary(Of String, String) From {{"TextBox11", "3"}})
        Assert.Equal(3, b.Grid("GridView2").Count)
    End Sub

    <Fact>
    Public Sub HolderShareChartsShowTheStockFromTheStartDate()
        SeedMargins()
        Db.Exec("stockprice", "DELETE FROM View_chart20; DELETE FROM View_chart400; DELETE FROM View_chart1000; DELETE FROM View_equitybig1000; DELETE FROM View_equitybig400; DELETE FROM View_equity20sum")
        ' The fields per row are name, code, date and holding share. The 400-level tables store
        ' the share ×10 and the 1000-level tables store it ×100.
        For Each r In {({"聯電", "2303", 20220225, 1}), ({"聯電", "2303", 20220304, 2}), ({"台積電", "2330", 20220304, 7}), ({"聯電", "2303", 20220311, 3})}
            Db.Exec("stockprice", "INSERT INTO View_chart20 (名稱, 證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p0, @p1, @p2, @p3); INSERT INTO View_chart400 (證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p1, @p2, @p3 * 10); " &
                    "INSERT INTO View_chart1000 (證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p1, @p2, @p3 * 100); INSERT INTO View_equitybig1000 (名稱, 證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p0, @p1, @p2, @p3 * 100); " &
                    "INSERT INTO View_equitybig400 (名稱, 證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p0, @p1, @p2, @p3 * 10); INSERT INTO View_equity20sum (名稱, 證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p0, @p1, @p2, @p3)", r)
        Next
        Dim b As New Browser()
        b.Get(Page)
        ' 起日 20220301 drops 聯電's 20220225 row, and the name filter drops 台積電. That leaves 20220304
        ' with share 2 and 20220311 with share 3.
        Dim pick As New Dictionary(Of String, String) From {{"TextBox1", "聯電"}, {"起日", "20220301"}}
        Dim points = Function(s As String) b.ChartPoints(s).Select(Function(p) String.Join("|", p)).ToArray()
        For Each button In {"計算56", "計算60"}
            b.Click(button, pick)
            ' X is the point's position (1, 2) and Y is the 1000-level value: 2×100 = 200 and
            ' 3×100 = 300.
            Assert.Equal({"1|200", "2|300"}, points("Series1"))
            Assert.Equal({"1|20", "2|30"}, points("Series2"))
            Assert.Equal({"1|2", "2|3"}, points("Series3"))
            ' Cell 6 of GridView3 holds the date, and only dates on or after 起日 appear.
            Assert.Equal({"20220304", "20220311"}, b.Grid("GridView3").Select(Function(r) r(6)).ToArray())
        Next
        Assert.Contains("height:1500px", b.Html)
        ' Each of these buttons fills a single series. Only the Y values are compared.
        For Each x In {({"計算57", "Series1", "200,300"}), ({"計算58", "Series2", "20,30"}), ({"計算59", "Series3", "2,3"})}
            b.Click(x(0), pick)
            Assert.Equal(x(2), String.Join(",", b.ChartPoints(x(1)).Select(Function(p) p(1))))
        Next
    End Sub

    <Fact>
    Public Sub ScreensFillGridViewone()
        SeedMargins()
        Db.Exec("stockchangedate", "DELETE FROM View_line10; DELETE FROM View_計算均價站上個數1; DELETE FROM linedaytotol")
        ' 台積電 gets three prices (10, 11, 12) and 聯電 gets two (40, 41). Each stock gets a single
        ' View_計算均價站上個數1 row.
        For Each p In {({"台積電", "2330", 10}), ({"台積電", "2330", 11}), ({"台積電", "2330", 12}), ({"聯電", "2303", 40}), ({"聯電", "2303", 41})}
            Db.Exec("stockchangedate", "INSERT INTO View_line10 (名稱, 代號, 成交價) VALUES (@p0, @p1, @p2); INSERT INTO View_計算均價站上個數1 (股票名稱, 股票代號) VALUES (@p0, @p1)", p)
        Next
        ' 鴻海 gets ten rows at 100, but kind 半導 keeps it out of Button150's grid.
        For i = 1 To 10
            Db.Exec("stockchangedate", "INSERT INTO View_line10 (名稱, 代號, 成交價) VALUES (N'鴻海', N'2317', 100)")
        Next
        Db.Exec("stockchangedate", "INSERT INTO View_計算均價站上個數1 (股票名稱, 股票代號) VALUES (N'鴻海', N'2317')")
        ' 台積電 closes above its 五日均線 (100.5 > 100), and so does 聯電, only just (40.004 > 40). 台塑
        ' closes below (70 < 80).
        Db.Exec("stockchangedate", "INSERT INTO linedaytotol (股票名稱, 股票代號, 今日成交價, 五日均線) VALUES (N'台積電', N'2330', 100.5, 100), (N'聯電', N'2303', 40.004, 40), (N'台塑', N'1301', 70, 80)")
        Dim b As New Browser()
        b.Get(Page)
        Dim inputs As New Dictionary(Of String, String) From {{"TextBox1", "電"}, {"kind", "半導"}, {"daymacd", "0"}, {"daykd", "0"}, {"weekkd", "0"}, {"monthkd", "0"},
            {"crossprice", "3"}, {"crossamount", "0"}, {"three", "0"}, {"three投", "0"}, {"three外", "0"}, {"chips1", "4"}, {"chips60", "5"}}
        ' Button138 and Button142 put 自動編號 first (given SQL): the name is in cell 2; selecting a row puts the number into TextBox1 and the name into the links.
        Screens.Run(b, inputs, New Dictionary(Of String, String()) From {
            {"Button145", {"台積電", "聯電"}}, {"Button139", {"台積電", "聯電"}}, {"Button140", {"台積電", "聯電"}}, {"Button141", {"台積電", "聯電"}},
            {"Button146", {"台積電", "聯電"}}, {"Button143", {"鴻海", "聯電", "台積電"}}, {"Button150", {"聯電", "台積電"}}, {"Button151", {"台積電", "聯電"}},
            {"Button152", {"台積電", "聯電"}}}, {"Button145", "Button152"})
        ' This reads the grid left by Button152, the last click in Run.
        Assert.Equal({"0", "1"}, b.Grid("GridViewone").OrderBy(Function(r) r(2)).Select(Function(r) r(5)).ToArray())
        ' Clicked without inputs; the values already rendered on the page are posted back.
        b.Click("Button150")
        ' Cell 3 holds the average price and cell 4 the row count. 聯電 has (40+41)/2 = 40.5 over 2
        ' rows, and 台積電 has (10+11+12)/3 = 11 over 3 rows.
        Assert.Equal({"40.5|2", "11|3"}, b.Grid("GridViewone").Select(Function(r) r(3) & "|" & r(4)).ToArray())
        For Each x In {({"Button138", "聯電,台積電"}), ({"Button142", "鴻海,台積電"})}
            b.Click(x(0), inputs)
            Assert.Equal(x(1), String.Join(",", b.Grid("GridViewone").Select(Function(r) r(2))))
        Next
        ' After Button142, row 0 is 鴻海.
        b.PostEvent("GridViewone", "Select$0")
        Assert.Equal("https://www.wantgoo.com/stock/鴻海", b.Link("HyperLink44"))
        ' The expected TextBox1 value is read back from the database, because the seed does not
        ' set 自動編號.
        Assert.Equal(CStr(Db.Query("stockchangedate", "SELECT 自動編號 FROM View_avg資使用率count WHERE 代號 = N'2317'").Rows(0)(0)), b.Field("TextBox1"))
    End Sub

    <Fact>
    Public Sub Button144SavesGridViewoneIntoTheChosenWatchList()
        SeedMargins()
        Db.Exec("stockchangedate", "DELETE FROM incomechar9")
        Dim b As New Browser()
        b.Get(Page)
        ' kind 半導 leaves 台積電 and 聯電. Button144 then saves them in grid order to the list
        ' DropDownList2 picks.
        b.Click("Button140", New Dictionary(Of String, String) From {{"kind", "半導"}})
        b.Click("Button144", New Dictionary(Of String, String) From {{"DropDownList2", "9"}})
        Assert.Contains("win加入自選股的整批建檔完成,資料巳寫入自選股9", b.Html)
        Assert.Equal({"台積電|2330", "聯電|2303"}, Saved("incomechar9"))
    End Sub

    <Fact>
    Public Sub StoredProceduresFillGridViewone()
        SeedMargins()
        Db.Exec("stockchange", "DELETE FROM financesum")
        ' The fields per row are name, code, EPS累計, EPS累計上季, 總量 and 日期. 台塑 has a second row dated
        ' 202104 besides its 202201 row.
        For Each f In {({"台積電", "2330", 20, 15, 30000, 202201}), ({"聯電", "2303", 5, 3, 50000, 202201}), ({"鴻海", "2317", 10, 8, 500, 202201}), ({"台塑", "1301", -1, 2, 9000, 202201}), ({"台塑", "1301", 30, 20, 9000, 202104})}
            Db.Exec("stockchange", "INSERT INTO financesum (名稱, 代號, EPS累計, EPS累計上季, 總量, 日期) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", f)
        Next
        Dim b As New Browser()
        b.Get(Page)
        b.Click("Button147")
        Assert.Equal({"台積電", "聯電", "鴻海", "台塑"}, Names(b, "GridViewone"))
        b.Click("Button148")
        Assert.Equal({"台積電"}, Names(b, "GridViewone"))
        ' Button148's result changes after Button3 posts 鴻海 in TextBox1. The same button shows 台積電
        ' before this click and 鴻海 after it.
        b.Click("Button3", New Dictionary(Of String, String) From {{"TextBox1", "鴻海"}})
        b.Click("Button148")
        Assert.Equal({"鴻海"}, Names(b, "GridViewone"))
        b.Click("Button149")
        Assert.Equal({"台積電", "聯電"}, Names(b, "GridViewone"))
    End Sub
End Class

Public Class AveragePickingTests
    Inherits SiteTest

    <Fact>
    Public Sub GoldenCrossListFeedsSelectionAndWatchList()
        ' Seeds only the stock list; GridView4 shows all four stocks in the seeded order.
        GoldenCross1InfoTests.SeedStockList()
        Db.Exec("stockchangedate", "DELETE FROM incomechar4")
        Dim b As New Browser()
        b.Get("averagepicking.aspx")
        Assert.Equal("202203", b.Field("month"))
        Assert.Equal({"台積電", "聯電", "鴻海", "台塑"}, Names(b, "GridView4"))
        ' Row 3 is the last of the four stocks, 台塑.
        Screens.SelectRow(b, "GridView4", 3, "台塑", "1301")
        b.Click("Button126", New Dictionary(Of String, String) From {{"topno1", "3"}, {"DropDownList2", "4"}})
        Assert.Contains("整批建檔完成,資料巳寫入自選股4", b.Html)
        Assert.Equal({"台積電|2330", "聯電|2303", "鴻海|2317"}, Saved("incomechar4"))
        ' The second batch appends rather than replacing. topno1 = 9 over four stocks adds all 4
        ' rows, so 3 + 4 = 7.
        b.Click("Button126", New Dictionary(Of String, String) From {{"topno1", "9"}, {"DropDownList2", "4"}})
        Assert.Contains("整批建檔完成,資料巳寫入自選股4", b.Html)
        Assert.Equal(7, Saved("incomechar4").Length)
    End Sub
End Class

Public Class DetailsPickingTests
    Inherits SiteTest

    <Fact>
    Public Sub ListIsRankedByRiseAndSelectionFillsTheLinks()
        GoldenCross1InfoTests.SeedStockList()
        ' 台塑 has no View_basicinfo row, so it is absent. The rest rank by 漲幅 descending: 9.8, 1.5,
        ' −2.
        Db.Exec("stockchangedate", "DELETE FROM View_basicinfo; INSERT INTO View_basicinfo (名稱, 代號, 漲幅) VALUES (N'台積電', N'2330', 1.5), (N'聯電', N'2303', 9.8), (N'鴻海', N'2317', -2)")
        Dim b As New Browser()
        b.Get("Detailspicking.aspx")
        Assert.Equal("202201", b.Field("season"))
        Assert.Equal({"聯電", "台積電", "鴻海"}, Names(b, "GridView5"))
        Screens.SelectRow(b, "GridView5", 1, "台積電", "2330")
    End Sub
End Class

Public Class MainChipsTests
    Inherits SiteTest

    <Fact>
    Public Sub ListIsRankedByOneDayHoldingsAndSelectionFillsTheLinks()
        GoldenCross1InfoTests.SeedStockList()
        ' The list ranks by 合計一天 descending: 鴻海 0.7, 台積電 0.2, 聯電 −0.1.
        Db.Exec("stockchangedate", "DELETE FROM View_主力加法人佔股本比彙總; INSERT INTO View_主力加法人佔股本比彙總 (名稱, 代號, 合計一天) VALUES (N'台積電', N'2330', 0.2), (N'聯電', N'2303', -0.1), (N'鴻海', N'2317', 0.7)")
        Dim b As New Browser()
        b.Get("mainchips.aspx")
        Assert.Equal("202203", b.Field("month"))
        Assert.Equal({"鴻海", "台積電", "聯電"}, Names(b, "GridView3"))
        Screens.SelectRow(b, "GridView3", 2, "聯電", "2303")
    End Sub
End Class

Public Class WebForm1Tests
    Inherits SiteTest

    <Fact>
    Public Sub EachListFillsTheNameAndTheLinks()
        Screens.SeedStocks()
        ' Setting 漲幅 to the code makes each stock's rise equal its code number. GridView5 then
        ' ranks 2330, 2317, 2303, 1301, matching the order asserted below.
        Db.Exec("stockchangedate", "DELETE FROM trend; INSERT INTO trend (名稱, 代號, 一日漲幅) VALUES (N'鴻海', N'2317', 3), (N'台塑', N'1301', 4); UPDATE View_basicinfo SET 漲幅 = 代號")
        Dim b As New Browser()
        b.Get("WebForm1.aspx")
        ' Only the two trend rows appear, with 台塑 (4) ahead of 鴻海 (3).
        Assert.Equal({"台塑", "鴻海"}, Names(b, "GridView2"))
        Assert.Equal({"台積電", "聯電", "鴻海", "台塑"}, Names(b, "GridView3"))
        Assert.Equal({"台積電", "聯電", "鴻海", "台塑"}, Names(b, "GridView4"))
        Assert.Equal({"台積電", "鴻海", "聯電", "台塑"}, Names(b, "GridView5"))
        For Each g In {({"GridView2", "1", "鴻海", "2317"}), ({"GridView3", "1", "聯電", "2303"}), ({"GridView4", "3", "台塑", "1301"}), ({"GridView5", "0", "台積電", "2330"})}
            Screens.SelectRow(b, g(0), CInt(g(1)), g(2), g(3))
            ' HyperLink45 is the chart link built from the selected row's code.
            Assert.Equal("https://www.wantgoo.com/stock/astock/techchart?StockNo=" & g(3) & "&m=dk", b.Link("HyperLink45"))
        Next
    End Sub
End Class

Public Class MainMvcTests
    Inherits SiteTest

    <Fact>
    Public Sub PageOpensWithItsForm()
        Dim b As New Browser()
        b.Get("mainmvc.aspx")
        ' The page must answer directly with 200, because the client does not follow redirects.
        Assert.Equal(200, CInt(b.Response.StatusCode))
        Assert.Matches("<form [^>]*id=""form1""", b.Html)
    End Sub
End Class
