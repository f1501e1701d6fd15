Imports Xunit

''' <summary>The MVC controllers View_equitybig400, View_daymerge, financesums, incomesums, winnewdates, winnews, stockinfo01 and stockinfo02.</summary>
Public Class MvcPart1Tests
    Inherits SiteTest

    ''' <summary>A browser whose session holds the stock, month 202202 and season 202201, set through goldencross1info's Button3.</summary>
    Private Shared Function Choose(name As String) As Browser
        ' Seeds the stock list, then posts Button3 so that the browser's session carries the
        ' stock, month and season into the MVC pages.
        GoldenCross1InfoTests.SeedStockList()
        Dim b As New Browser()
        b.Get("goldencross1info.aspx")
        b.Click("Button3", New Dictionary(Of String, String) From {{"TextBox1", name}, {"month", "202202"}, {"season", "202201"}})
        Return b
    End Function

    <Fact>
    Public Sub StockListsShowTheChosenStockNewestFirst()
        ' url, catalog, table, name column, date column, value column and its place in the list
        Dim lists = {({"View_equitybig400/Index", "stockprice", "View_equitybig400", "名稱", "資料日期", "占集保庫存數總比例", "3"}),
                     ({"View_equitybig400/Index1000", "stockprice", "View_equitybig1000", "名稱", "資料日期", "占集保庫存數總比例", "3"}),
                     ({"View_equitybig400/Index10", "stockprice", "View_equitysmall10", "名稱", "資料日期", "占集保庫存數總比例", "3"}),
                     ({"View_daymerge/Index", "stockchangedate", "View_daymerge", "名稱", "日期", "總量", "3"}),
                     ({"winnewdates/Index", "stockchangedate", "winnewdate", "股票名稱", "日期", "一日漲幅", "2"})}
        ' Three 台積電 rows dated 20220304, 20220311 and 20220225 with values 2, 3 and 1, plus one 鴻海
        ' row that a list for the chosen stock must leave out.
        Dim rows = {({"台積電", "20220304", "2"}), ({"鴻海", "20220311", "7"}), ({"台積電", "20220311", "3"}), ({"台積電", "20220225", "1"})}
        For i = 0 To lists.Length - 1
            Dim l = lists(i)
            ' Each table is emptied first, so only these four rows exist in it.
            Db.Exec(l(1), "DELETE FROM " & l(2))
            For Each r In rows
                ' Values are scaled by the list's position, so list i expects 3, 2 and 1 times (i
                ' + 1), newest date first; for View_daymerge (i = 3) that gives 12, 8 and 4.
                Db.Exec(l(1), "INSERT INTO " & l(2) & " (" & l(3) & ", " & l(4) & ", " & l(5) & ") VALUES (@p0, @p1, @p2)", r(0), CInt(r(1)), CDbl(r(2)) * (i + 1))
            Next
        Next
        Dim b = Choose("台積電")
        For i = 0 To lists.Length - 1
            b.Get(lists(i)(0))
            ' lists(i)(6) is the index of the value column in the rendered table.
            Assert.Equal({3 * (i + 1), 2 * (i + 1), i + 1}.Select(Function(v) CStr(v)).ToArray(), b.Column("table", CInt(lists(i)(6))))
            Assert.Equal({"台積電", "台積電", "台積電"}, b.Column("table", 1))
        Next
    End Sub

    <Fact>
    Public Sub FinanceAndIncomeListsWithoutANameShow202202AndIndex1ShowsEveryMonthOldestFirst()
        GoldenCross1InfoTests.SeedStockList()
        Db.Exec("stockchangedate", "INSERT INTO financesum (名稱, 代號, 日期) VALUES (N'台積電', N'2330', 202202); INSERT INTO financesum (名稱, 代號, 日期) VALUES (N'聯電', N'2303', 202202)")
        Db.Exec("stockchangedate", "INSERT INTO incomesum (名稱, 代號, 日期) VALUES (N'聯電', 2303, 202202); INSERT INTO incomesum (名稱, 代號, 日期) VALUES (N'聯電', 2303, 202201)")
        Dim b As New Browser()
        ' Rows are sorted before comparing, so only the set of rows shown matters; for incomesum
        ' the 聯電 202201 row is expected not to appear.
        For Each l In {({"financesums/Index", "3", "27"}), ({"incomesums/Index", "2", "9"}), ({"incomesums/Index1", "2", "9"})}
            b.Get(l(0))
            Assert.Equal({"台積電|202202", "聯電|202202"}, b.Grid("table").Select(Function(r) r(CInt(l(1))) & "|" & r(CInt(l(2)))).OrderBy(Function(s) s).ToArray())
        Next
        b = Choose("台積電")
        b.Get("incomesums/Index1")
        ' With 台積電 chosen, Index1 lists the months oldest first and includes 202203, even though
        ' the session month is 202202.
        Assert.Equal({"202201", "202202", "202203"}, b.Column("table", 9))
    End Sub

    <Fact>
    Public Sub WinnewsListsJoinTheirWatchLists()
        Db.Exec("stockchangedate", "DELETE FROM winnew")
        ' Each tuple gives the name, the code, 均價黃金交叉次數, 合計一天 and 股本億.
        For Each s In {({"台積電", "2330", "9", "1", "100"}), ({"聯電", "2303", "5", "8", "50"}), ({"鴻海", "2317", "9", "3", "120"}), ({"台塑", "1301", "1", "6", "60"})}
            Db.Exec("stockchangedate", "INSERT INTO winnew (股票名稱, 股票代號, 均價黃金交叉次數, 合計一天, 股本億) VALUES (@p0, @p1, @p2, @p3, @p4)", s(0), CInt(s(1)), CDbl(s(2)), CDbl(s(3)), CDbl(s(4)))
        Next
        ' action, its watch list, the codes in it, the names the list shows
        Dim lists = {({"Index", "incomechar", "2330 2317 1301", "鴻海 台積電 台塑"}),
                     ({"Index1", "incomechar1", "2330 2303", "聯電 台積電"}),
                     ({"Index2", "incomechar2", "2317", "鴻海"}),
                     ({"Index3", "incomechar27", "1301 2303", "聯電 台塑"}),
                     ({"Index4", "incomechar28", "2330 2317", "鴻海 台積電"}),
                     ({"Index5", "incomechar29", "1301 2317 2330", "台塑 鴻海 台積電"})}
        For Each l In lists
            Db.Exec("stockchangedate", "DELETE FROM " & l(1))
            For Each code In l(2).Split(" "c)
                ' The watch lists hold only the integer 代號, which each action joins to winnew.
                Db.Exec("stockchangedate", "INSERT INTO " & l(1) & " (代號) VALUES (@p0)", CInt(code))
            Next
        Next
        Dim b As New Browser()
        ' The expected orders differ by action: Index puts 鴻海 and 台積電 (均價黃金交叉次數 9) before 台塑 (1),
        ' while Index1 and Index5 follow 合計一天 descending, e.g. 台塑 6, 鴻海 3, 台積電 1.
        For Each l In lists
            b.Get("winnews/" & l(0))
            Assert.Equal(l(3).Split(" "c), b.Column("table", 1))
        Next
    End Sub

    <Fact>
    Public Sub StockinfoListsShowTheirOwnTable()
        For i = 1 To 10
            Dim table = "stockinfo" & i.ToString("00")
            Db.Exec("favor2", "DELETE FROM " & table)
            ' Each table from stockinfo01 to stockinfo10 gets two rows named 甲i and 乙i, so every
            ' page can be traced to the table it reads.
            Db.Exec("favor2", "INSERT INTO " & table & " (名稱, 代號) VALUES (@p0, N'1'); INSERT INTO " & table & " (名稱, 代號) VALUES (@p1, N'2')", "甲" & i, "乙" & i)
        Next
        Dim b As New Browser()
        For i = 1 To 11
            ' Pages info01 to info10 each show their own table; the eleventh pass checks that
            ' stockinfo02/Index shows the stockinfo02 rows (n = 2).
            b.Get(If(i = 11, "stockinfo02/Index", "stockinfo01/info" & i.ToString("00")))
            Dim n = If(i = 11, 2, i)
            Assert.Equal({"甲" & n, "乙" & n}, b.Column("table", 1))
        Next
    End Sub

    <Fact>
    Public Sub CreateEditAndDeleteThroughEachControllersForms()
        ' controller, catalog, table, key, name field, where Create/Edit/Delete lead back to
        Dim sets = {({"View_equitybig400", "stockprice", "View_equitybig400", "自動編號", "名稱", "/View_equitybig400"}),
                    ({"View_daymerge", "stockchangedate", "View_daymerge", "自動編號", "名稱", "/View_daymerge"}),
                    ({"financesums", "stockchangedate", "financesum", "自動編號", "名稱", "/financesums"}),
                    ({"incomesums", "stockchangedate", "incomesum", "自動編號", "名稱", "/incomesums"}),
                    ({"winnewdates", "stockchangedate", "winnewdate", "自動編號", "股票名稱", "/winnewdates"}),
                    ({"winnews", "stockchangedate", "winnew", "自動編號", "股票名稱", "/winnews"}),
                    ({"stockinfo01", "favor2", "stockinfo01", "識別碼", "名稱", "/stockinfo01/info01"}),
                    ({"stockinfo02", "favor2", "stockinfo02", "識別碼", "名稱", "/stockinfo02"})}
        ' incomesums' Delete page shows the session's list (名稱 改股, 日期 up to 202202) above its button
        Dim b = Choose("改股")
        ' For each controller the table is emptied, then one row is taken through Create, Details,
        ' Edit and Delete, ending with a 404 on Details.
        For Each s In sets
            ' Finds the generated key by name, because Create does not reveal it.
            Dim named = "SELECT " & s(3) & " FROM " & s(2) & " WHERE " & s(4) & " = @p0"
            Db.Exec(s(1), "DELETE FROM " & s(2))
            b.Get(s(0) & "/Create")
            b.Submit(New Dictionary(Of String, String) From {{s(4), "新股"}, {"日期", "202201"}})
            ' The redirect must lead to the set's list URL, e.g. /stockinfo01/info01 for
            ' stockinfo01.
            Assert.Equal(s(5), b.Response.Headers.Location.OriginalString)
            Dim id = CInt(Db.Query(s(1), named, "新股").Rows(0)(0))
            b.Get(s(5))
            Assert.Equal(200, CInt(b.Response.StatusCode))

            b.Get(s(0) & "/Details/" & id)
            Assert.Contains("新股", b.Html)
            b.Get(s(0) & "/Edit/" & id)
            b.Submit(New Dictionary(Of String, String) From {{s(4), "改股"}})
            Assert.Equal(s(5), b.Response.Headers.Location.OriginalString)
            ' The same key under the new name shows that Edit updated the row rather than adding
            ' one.
            Assert.Equal(id, CInt(Db.Query(s(1), named, "改股").Rows(0)(0)))

            b.Get(s(0) & "/Delete/" & id)
            ' The delete confirmation page must show the renamed row.
            Assert.Contains("改股", b.Html)
            b.Submit()
            Assert.Equal(s(5), b.Response.Headers.Location.OriginalString)
            Assert.Equal(0, Db.Query(s(1), "SELECT * FROM " & s(2)).Rows.Count)
            b.Get(s(0) & "/Details/" & id)
            Assert.Equal(404, CInt(b.Response.StatusCode))
        Next
    End Sub

    <Fact>
    Public Sub DaymergeCreateAndEditKeepPriceRiseAndClasses()
        Dim b As New Browser()
        b.Get("View_daymerge/Create")
        b.Submit(New Dictionary(Of String, String) From {{"名稱", "新股"}, {"成交價", "12.5"}, {"漲幅", "1.5"}, {"產業分類", "半導體"}, {"交易所分類", "上市"}})
        ' Re-queries on every call and converts the values to text, so 12.5 and 上市 are compared as
        ' strings.
        Dim saved = Function() Db.Query("stockchangedate", "SELECT 自動編號, 成交價, 漲幅, 產業分類, 交易所分類 FROM View_daymerge").Rows(0).ItemArray.Select(Function(v) CStr(v)).ToArray()
        Assert.Equal({"12.5", "1.5", "半導體", "上市"}, saved().Skip(1))
        b.Get("View_daymerge/Edit/" & saved()(0))
        ' Only 漲幅 is posted, so the price and both classes must keep their created values.
        b.Submit(New Dictionary(Of String, String) From {{"漲幅", "2"}})
        Assert.Equal({"12.5", "2", "半導體", "上市"}, saved().Skip(1))
    End Sub

    <Fact>
    Public Sub AnInvalidCreateOrEditShowsTheSessionsListAndSavesNothing()
        Dim chosen = Choose("台積電")
        Db.Exec("stockchangedate", "INSERT INTO financesum (名稱, 代號, 日期) VALUES (N'聯電', N'2303', 202202)")
        ' controller, table, its list's name and date columns, the list without a name, the list of 台積電 (month 202202, season 202201)
        Dim sets = {({"financesums", "financesum", "3", "27", "聯電|202202", "台積電|202201 台積電|202104"}),
                    ({"incomesums", "incomesum", "2", "9", "台積電|202202", "台積電|202202 台積電|202201"})}
        For Each s In sets
            ' The lowest existing key gives a row for the failing Edit to target.
            Dim id = CInt(Db.Query("stockchangedate", "SELECT MIN(自動編號) FROM " & s(1)).Rows(0)(0))
            Dim shown = Function(b As Browser) b.Grid("table").Select(Function(r) r(CInt(s(2))) & "|" & r(CInt(s(3))))
            ' Each set runs once with a browser that has no session and once with the one holding
            ' 台積電, month 202202 and season 202201.
            For Each b In {New Browser(), chosen}
                Dim expected = If(b Is chosen, s(5), s(4)).Split(" "c)
                b.Get(s(0) & "/Create")
                ' 日期 "x" is not a valid date, so instead of redirecting the page re-renders the
                ' list that the browser's session selects.
                b.Submit(New Dictionary(Of String, String) From {{"名稱", "新股"}, {"日期", "x"}})
                Assert.Equal(expected, shown(b))
                b.Get(s(0) & "/Edit/" & id)
                b.Submit(New Dictionary(Of String, String) From {{"名稱", "改股"}, {"日期", "x"}})
                Assert.Equal(expected, shown(b))
            Next
            ' No row named anything other than 台積電 or 聯電, such as 新股 or 改股, may have been saved by
            ' the failed posts.
            Assert.Equal(0, Db.Query("stockchangedate", "SELECT * FROM " & s(1) & " WHERE 名稱 <> N'台積電' AND 名稱 <> N'聯電'").Rows.Count)
        Next
    End Sub
End Class
