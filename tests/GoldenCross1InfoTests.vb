Imports Xunit

''' <summary>The goldencross1info page: the template the other screener pages share.</summary>
Public Class GoldenCross1InfoTests
    Inherits SiteTest

    Private Const Page As String = "goldencross1info.aspx"

    ''' <summary>Latest month and season, and a stock list of four: 台積電 ranks first, then 聯電, 鴻海, 台塑.</summary>
    Public Shared Sub SeedStockList()
        ' Clears these three tables first, so every caller, including GoldenCrossPagesTests,
        ' starts from exactly these rows and adds its own on top.
        Db.Exec("stockchangedate", "DELETE FROM incomesum; DELETE FROM financesum; DELETE FROM avggold")
        ' The months go in out of order, so a month box showing the highest one proves the page
        ' takes the maximum, not the row entered last.
        For Each d In {202201, 202203, 202202}
            Db.Exec("stockchangedate", "INSERT INTO incomesum (名稱, 代號, 日期) VALUES (N'台積電', 2330, @p0)", d)
        Next
        For Each d In {202104, 202201}
            Db.Exec("stockchangedate", "INSERT INTO financesum (名稱, 代號, 日期) VALUES (N'台積電', N'2330', @p0)", d)
        Next
        ' Each entry is name, code and price golden-cross count. The counts 9, 5, 3 and 1 give the
        ' grid order 台積電, 聯電, 鴻海, 台塑 that later tests expect, unlike the insertion order here.
        Dim stocks = {({"聯電", "2303", "5"}), ({"台積電", "2330", "9"}), ({"台塑", "1301", "1"}), ({"鴻海", "2317", "3"})}
        For Each s In stocks
            Db.Exec("stockchangedate", "INSERT INTO avggold (股票名稱, 股票代號, 均價黃金交叉次數, 均量黃金交叉次數, 日期) VALUES (@p0, @p1, @p2, 0, 20220310)", s(0), s(1), CDbl(s(2)))
        Next
    End Sub

    <Fact>
    Public Sub OpeningFillsMonthAndSeasonFromTheLatestRows()
        SeedStockList()
        Dim b As New Browser()
        b.Get(Page)
        Assert.Equal("202203", b.Field("month"))
        Assert.Equal("202201", b.Field("season"))
        ' With no income or finance row yet, every page that fills these boxes still opens, with them empty.
        Db.Exec("stockchangedate", "DELETE FROM incomesum; DELETE FROM financesum")
        ' The same Browser fetches each page after the delete. The page name is the assertion
        ' message, so a failing status names the page.
        For Each p In {"Detailspicking", "averagepicking", "financingbillscount", "goldcrosspickinginfo", "goldencross1", "goldencross1info", "goldencross1picking", "goldencrosspicking", "goldencrosspicking1",
                       "kdj", "mainchips", "pricepicking", "pricepicking1", "pricepicking2", "pricepicking3", "pricepicking4", "todaydmi", "winnewdatechart"}
            b.Get(p & ".aspx")
            Assert.True(b.Response.IsSuccessStatusCode, p)
            Assert.Equal({"", ""}, {b.Field("month"), b.Field("season")})
        Next
    End Sub

    <Fact>
    Public Sub Button3KeepsNameMonthAndSeasonForTheNextRequests()
        SeedStockList()
        ' A 聯電 row in a month that 台積電 also has lets the index show whether only the chosen name
        ' is kept.
        Db.Exec("stockchangedate", "INSERT INTO incomesum (名稱, 代號, 日期) VALUES (N'聯電', 2303, 202201)")
        Dim b As New Browser()
        b.Get(Page)
        ' Button3 posts a name and a month that is not the latest; the plain GETs that follow show
        ' what the page kept for later requests.
        b.Click("Button3", New Dictionary(Of String, String) From {{"TextBox1", "台積電"}, {"month", "202202"}})
        b.Get("incomesums/Index")
        ' The income index lists 台積電's months up to the chosen one, newest first, and leaves out
        ' both the later month and the other stock's row.
        Assert.Matches("(?s)202202.*202201", b.Html)
        Assert.DoesNotContain("202203", b.Html)
        Assert.DoesNotContain("聯電", b.Html)
        b.Get("financesums/Index")
        Assert.Matches("(?s)202201.*202104", b.Html)
    End Sub

    <Fact>
    Public Sub SelectingARowFillsTheNameAndTheLinks()
        SeedStockList()
        Dim b As New Browser()
        b.Get(Page)
        ' Column 1 of GridView2 is the name, with the highest price golden-cross count first.
        Assert.Equal({"台積電", "聯電", "鴻海", "台塑"}, b.Grid("GridView2").Select(Function(r) r(1)).ToArray())
        ' Select$1 is the second row counting from zero, so 聯電 and its code 2303 fill the name box
        ' and the links.
        b.PostEvent("GridView2", "Select$1")
        Assert.Equal("聯電", b.Field("TextBox1"))
        Assert.Equal("https://www.wantgoo.com/stock/2303", b.Link("HyperLink44"))
        Assert.Equal("https://www.wantgoo.com/stock/report/basic_mr?stockno=2303", b.Link("income"))
        Assert.Equal("淨利率聯電", b.Text("gross3"))
    End Sub

    <Fact>
    Public Sub HolderShareChartsShowTheStockFromTheStartDate()
        SeedStockList()
        Db.Exec("stockprice", "DELETE FROM View_chart20; DELETE FROM View_chart400; DELETE FROM View_chart1000; DELETE FROM View_equitybig1000; DELETE FROM View_equitybig400; DELETE FROM View_equity20sum")
        ' Each entry is name, code, date and holding ratio. 鴻海's row and 台積電's row before the
        ' start date are the ones every chart and grid must drop. The 400 and 1000 views get the
        ' ratio times 10 and 100, so a series' values show which view it read.
        Dim rows = {({"台積電", "2330", "20220225", "1"}), ({"台積電", "2330", "20220304", "2"}), ({"鴻海", "2317", "20220304", "7"}), ({"台積電", "2330", "20220311", "3"})}
        For Each r In rows
            Dim v = CDbl(r(3))
            Db.Exec("stockprice", "INSERT INTO View_chart20 (名稱, 證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p0, @p1, @p2, @p3)", r(0), r(1), CInt(r(2)), v)
            Db.Exec("stockprice", "INSERT INTO View_chart400 (證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p0, @p1, @p2)", r(1), CInt(r(2)), v * 10)
            Db.Exec("stockprice", "INSERT INTO View_chart1000 (證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p0, @p1, @p2)", r(1), CInt(r(2)), v * 100)
            Db.Exec("stockprice", "INSERT INTO View_equitybig1000 (名稱, 證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p0, @p1, @p2, @p3)", r(0), r(1), CInt(r(2)), v * 100)
            Db.Exec("stockprice", "INSERT INTO View_equitybig400 (名稱, 證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p0, @p1, @p2, @p3)", r(0), r(1), CInt(r(2)), v * 10)
            Db.Exec("stockprice", "INSERT INTO View_equity20sum (名稱, 證券代號, 資料日期, 占集保庫存數總比例) VALUES (@p0, @p1, @p2, @p3)", r(0), r(1), CInt(r(2)), v)
        Next
        Dim b As New Browser()
        b.Get(Page)
        Dim pick As New Dictionary(Of String, String) From {{"TextBox1", "台積電"}, {"起日", "20220301"}}

        b.Click("計算56", pick)
        ' Points print as X|Y. Series1 reads the times-100 view, so ratios 2 and 3 become 200 and
        ' 300. Series2 reads the times-10 view and Series3 the plain one.
        Assert.Equal({"1|200", "2|300"}, b.ChartPoints("Series1").Select(Function(p) String.Join("|", p)).ToArray())
        Assert.Equal({"1|20", "2|30"}, b.ChartPoints("Series2").Select(Function(p) String.Join("|", p)).ToArray())
        Assert.Equal({"1|2", "2|3"}, b.ChartPoints("Series3").Select(Function(p) String.Join("|", p)).ToArray())
        ' Column 6 of GridView3 is the date; only 台積電's two dates from the start date on remain.
        Assert.Equal({"20220304", "20220311"}, b.Grid("GridView3").Select(Function(r) r(6)).ToArray())

        b.Click("計算60", pick)
        Assert.Equal(2, b.ChartPoints("Series1").Count)
        Assert.Equal(2, b.Grid("GridView3").Count)
        Assert.Contains("height:1500px", b.Html)

        ' Each single-series button fills only its own series. Series2 comes back empty even
        ' though 計算56 filled it on the request before.
        b.Click("計算57", pick)
        Assert.Equal({"200", "300"}, b.ChartPoints("Series1").Select(Function(p) p(1)).ToArray())
        Assert.Empty(b.ChartPoints("Series2"))
        b.Click("計算58", pick)
        Assert.Equal({"20", "30"}, b.ChartPoints("Series2").Select(Function(p) p(1)).ToArray())
        b.Click("計算59", pick)
        Assert.Equal({"2", "3"}, b.ChartPoints("Series3").Select(Function(p) p(1)).ToArray())
    End Sub

    <Fact>
    Public Sub Button126SavesTheTopRowsIntoTheChosenWatchList()
        SeedStockList()
        Db.Exec("stockchangedate", "DELETE FROM incomechar; DELETE FROM incomechar7")
        Dim b As New Browser()
        b.Get(Page)
        ' topno1 takes the first two GridView2 rows, and DropDownList2 value 7 sends them to
        ' incomechar7. Ordering by 識別碼 checks they were saved in grid order.
        b.Click("Button126", New Dictionary(Of String, String) From {{"topno1", "2"}, {"DropDownList2", "7"}})
        Dim saved = Db.Query("stockchangedate", "SELECT 名稱, 代號 FROM incomechar7 ORDER BY 識別碼")
        Assert.Equal({"台積電|2330", "聯電|2303"}, saved.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1)).ToArray())
        ' Value 0 writes to incomechar with no suffix, and topno1 1 saves only the top row.
        b.Click("Button126", New Dictionary(Of String, String) From {{"topno1", "1"}, {"DropDownList2", "0"}})
        Assert.Equal("台積電", Db.Query("stockchangedate", "SELECT 名稱 FROM incomechar").Rows.Cast(Of DataRow)().Single()(0))
    End Sub

    <Fact>
    Public Sub PageSizeButtonsSetGridView2Paging()
        SeedStockList()
        ' Eight rows without a date join the four seeded ones, twelve in all.
        For i = 1 To 8
            Db.Exec("stockchangedate", "INSERT INTO avggold (股票名稱, 股票代號, 均價黃金交叉次數, 均量黃金交叉次數) VALUES (@p0, @p1, 0, 0)", "股" & i, CStr(9000 + i))
        Next
        Dim b As New Browser()
        b.Get(Page)
        ' Button93 takes its page size from TextBox11. Button87 then gives ten rows, and Button88
        ' shows all twelve, so its size is at least twelve.
        b.Click("Button93", New Dictionary(Of String, String) From {{"TextBox11", "3"}})
        Assert.Equal(3, b.Grid("GridView2").Count)
        b.Click("Button87")
        Assert.Equal(10, b.Grid("GridView2").Count)
        b.Click("Button88")
        Assert.Equal(12, b.Grid("GridView2").Count)
    End Sub
End Class
