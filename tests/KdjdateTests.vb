Imports Xunit

''' <summary>The kdjdate page: date presets, the daily screens copied into the poema150_* tracking tables, and the 23-day pivot.</summary>
Public Class KdjdateTests
    Inherits SiteTest

    Private Const Page As String = "kdjdate.aspx"

    ''' <summary>
    ''' Today shifted by offset days as yyyyMMdd text, so Day(-1) is yesterday; the expected values
    ''' in these tests follow the clock they run on.
    ''' </summary>
    Private Shared Function Day(offset As Integer) As String
        Return Date.Now.AddDays(offset).ToString("yyyyMMdd")
    End Function

    ''' <summary>
    ''' Joins each row's values with "|" so that a whole table can be compared in order with one
    ''' Assert.Equal.
    ''' </summary>
    Private Shared Function Rows(catalog As String, sql As String) As String()
        Return Db.Query(catalog, sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    ''' <summary>
    ''' Seeds the 時間戳記 stamps 20220305, 20220301 and 20220302 before opening the page; the opening
    ''' preset expected for both 起 and 迄 is 20220301, the earliest of them.
    ''' </summary>
    Private Shared Function Opened() As Browser
        Db.Seed("stockchangedate", "View_poem1_stock", "識別碼, 時間戳記", {1, 20220305}, {2, 20220301}, {3, 20220302})
        Dim b As New Browser()
        b.Get(Page)
        Return b
    End Function

    Private Shared Function Pick(screen As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {{"DropDownList2", screen}}
    End Function

    <Fact>
    Public Sub OpeningPresetsAndScreenDefaults()
        Dim b = Opened()
        Assert.Equal({"20220301", "20220301"}, {b.Field("起"), b.Field("迄")})
        ' 計算15 presets 起 to today and 迄 to the last day of this year, and 計算16 sets 起 to
        ' yesterday.
        b.Click("計算15")
        Assert.Equal({Day(0), Date.Now.Year & "1231"}, {b.Field("起"), b.Field("迄")})
        b.Click("計算16")
        Assert.Equal(Day(-1), b.Field("起"))
        If Date.Now.Day > 2 Then
            b.Click("計算14")
            Assert.Equal(Day(-2), b.Field("起"))
        End If
        ' Choosing a screen posts its change event, which resets the sort order and thresholds:
        ' 投信連買 gives desc, 0 and -9000, and 十日融資減少張數 gives asc, 0 and 0.
        b.PostEvent("DropDownList2", "", Pick("投信連買"))
        Assert.StartsWith("SQL:投信連買 買賣超的參數巳更改", b.Html)
        Assert.Equal({"desc", "0", "-9000"}, {b.Field("DropDownList1"), b.Field("投信買超"), b.Field("外資買超")})
        b.PostEvent("DropDownList2", "", Pick("十日融資減少張數"))
        Assert.Equal({"asc", "0", "0"}, {b.Field("DropDownList1"), b.Field("投信買超"), b.Field("外資買超")})
    End Sub

    <Fact>
    Public Sub Button19AndButton21CopyTheScreenIntoTheTrackingTables()
        Db.Seed("stockchangedate", "threemastervalue", "名稱, 代號, 投信, 外資, 日期",
            {"台積電", "2330", 30, 5, 20220301}, {"聯電", "2303", 50, 1, 20220301}, {"台塑", "1301", 90, -1, 20220301}, {"鴻海", "2317", 10, 2, 20220301},
            {"台積電", "2330", 20, 1, 20220302}, {"聯電", "2303", 40, 1, 20220302}, {"鴻海", "2317", 70, 3, 20220303}, {"台積電", "2330", 60, 1, 20220303}, {"台塑", "1301", 5, -2, 20220303})
        Db.Seed("stockchangefour", "chips4", "識別碼, 股票名稱, 集中度5日, 集中度1日, 日期, 總量", {11, "台積電", 5, 3, 20220303, 500}, {12, "聯電", 2, 7, 20220303, 300}, {13, "台塑", 9, 9, 20220303, 50}, {14, "鴻海", 1, 8, 20220302, 500})
        Db.Exec("poem1_stock11", "DELETE FROM poema150_Investment; DELETE FROM poema150_onlyInvestment; DELETE FROM poema150_test")
        Dim b = Opened()
        b.PostEvent("DropDownList2", "", Pick("土洋同買投信"))
        ' For 20220301 the kept rows are 聯電 (投信 50) and 台積電 (30); 台塑 has 投信 90 but 外資 -1 and is
        ' left out, and 鴻海 (10) falls outside topvalue 2. Stored rows join 名稱 and 代號 into name1,
        ' with 投信 in mail1 and 外資 in word1.
        b.Click("Button19", New Dictionary(Of String, String) From {{"起", "20220301"}, {"迄", "20220302"}, {"topvalue", "2"}})
        Assert.StartsWith("SQL:土洋同買投信 巳完成寫入", b.Html)
        ' Button21 copies only the single day in 起; on 20220303 台塑 (外資 -2) is left out again.
        b.Click("Button21", New Dictionary(Of String, String) From {{"起", "20220303"}})
        Assert.StartsWith("SQL:土洋同買投信 單天的資料新增成功", b.Html)
        Assert.Equal({"聯電2303|50|1|20220301", "台積電2330|30|5|20220301", "聯電2303|40|1|20220302", "台積電2330|20|1|20220302", "鴻海2317|70|3|20220303", "台積電2330|60|1|20220303"},
                     Rows("poem1_stock11", "SELECT name1, mail1, word1, 時間戳記 FROM poema150_Investment ORDER BY 識別碼"))
        ' The 起 of 20220303 from the previous post stays in the form. 台塑, the only row of that day
        ' with 總量 under 100, is left out, 聯電 (集中度1日 7) comes before 台積電 (3), and 鴻海's row is dated
        ' 20220302.
        b.Click("Button21", New Dictionary(Of String, String) From {{"DropDownList2", "四季紅"}, {"keyword3", "100"}})
        Assert.Equal({"12|聯電|2|7|20220303", "11|台積電|5|3|20220303"}, Rows("poem1_stock11", "SELECT 識別碼, 股票名稱, 集中度五日, 集中度一日, 日期 FROM poema150_test"))
        ' Under 投信連買 the 外資買超 preset is -9000, so 台塑 with 外資 -2 is kept this time.
        b.Click("Button21", Pick("投信連買"))
        Assert.Equal({"鴻海2317|70|3|20220303", "台積電2330|60|1|20220303", "台塑1301|5|-2|20220303"}, Rows("poem1_stock11", "SELECT name1, mail1, word1, 時間戳記 FROM poema150_onlyInvestment ORDER BY 識別碼"))
        ' A screen with no single-day query, or a threshold that is not a number, is not reported as saved.
        Dim shown = b.Html
        ' A non-numeric threshold makes the post fail with 500; restoring the saved page lets the
        ' next click post from the last good form.
        b.Click("Button21", New Dictionary(Of String, String) From {{"外資買超", "abc"}})
        Assert.Equal(500, CInt(b.Response.StatusCode))
        b.Html = shown
        b.Click("Button21", Pick("成交金額"))
        Assert.DoesNotContain("新增成功", b.Html)
        ' The holding-ratio screens rank and store the entries of their own catalog's poem table.
        Db.Seed("poem1_stock9", "poem", "name1, word1, 時間戳記", {"聯電2303", 4, 20220301}, {"台積電2330", 5, 20220301}, {"台積電2330", 3, 20220301}, {"鴻海2317", 9, 20220302})
        Db.Exec("poem1_stock9", "DELETE FROM poem_wrtable")
        b = Opened()
        ' Rows of 20220301 are summed per name and ranked: 台積電 5+3=8 comes first and 聯電 4 second,
        ' so mail1 holds the sum and word1 the rank. 鴻海, dated 20220302, is out of range.
        b.Click("Button19", New Dictionary(Of String, String) From {{"DropDownList2", "投信持股比率"}, {"起", "20220301"}, {"迄", "20220301"}, {"topvalue", "2"}})
        Assert.Equal({"台積電2330|8|1|20220301", "聯電2303|4|2|20220301"}, Rows("poem1_stock9", "SELECT name1, mail1, word1, 時間戳記 FROM poem_wrtable"))
    End Sub

    <Fact>
    Public Sub TrackingTableIsShownTrimmedUpToADateAndEmptied()
        Db.Seed("poem1_stock11", "poema150_Investment", "name1, mail1, word1, 時間戳記", {"聯電2303", 50, 1, 20220303}, {"台積電2330", 30, 5, 20220301}, {"鴻海2317", 70, 3, 20220302})
        Dim b = Opened()
        ' The grid is expected to show the rows in insertion order.
        b.Click("計算31", Pick("土洋同買投信"))
        Assert.Equal({"聯電2303", "台積電2330", "鴻海2317"}, b.Column("GridView2", 1))
        ' Button23 with 起 20220302 removes the rows stamped up to that day, leaving only 聯電
        ' (20220303).
        b.Click("Button23", New Dictionary(Of String, String) From {{"起", "20220302"}})
        b.Click("計算31")
        Assert.Equal({"聯電2303"}, b.Column("GridView2", 1))
        b.Click("計算30")
        Assert.Empty(Rows("poem1_stock11", "SELECT * FROM poema150_Investment"))
        Db.Seed("poem1_stock11", "poema150_bills", "name1, mail1, word1, 時間戳記", {"聯電2303", -50, 1, 20220303})
        Db.Seed("stockchangedate", "kdjdate25", "名稱, 當日J值, 日期", {"聯電", 80, 20220303})
        ' Emptying under 十日融資減少張數 clears poema150_bills but leaves kdjdate25 in the other catalog
        ' as it was.
        b.Click("計算30", Pick("十日融資減少張數"))
        Assert.Empty(Rows("poem1_stock11", "SELECT * FROM poema150_bills"))
        Assert.Single(Rows("stockchangedate", "SELECT * FROM kdjdate25"))
    End Sub

    <Fact>
    Public Sub Button18PivotsTheLast23DaysAndButton103SavesTheTopRows()
        Dim t = Function(offset As Integer) CInt(Day(offset))
        Db.Seed("stockchangedate", "poema150_5", "name1, word1, 時間戳記",
            {"台積電2330", 5, t(0)}, {"台積電2330", 3, t(-1)}, {"聯電2303", 9, t(0)}, {"台塑1301", 1, t(0)}, {"台塑1301", 4, t(-22)}, {"鴻海2317", 7, t(-30)})
        Db.Exec("stockchangedate", "DELETE FROM incomechar4")
        Dim b = Opened()
        ' Each grid row holds the name in cell 1 and 23 day columns in cells 2 to 24, starting
        ' with the 起 day, each later cell one day earlier. 台塑's value from 22 days back lands in
        ' cell 24. The order matches the 起-day values 9, 5, 1, and 鴻海, whose only row is 30 days
        ' back, comes last.
        b.Click("Button18", New Dictionary(Of String, String) From {{"DropDownList2", "三大法人買賣超張數"}, {"起", Day(0)}})
        Dim grid = b.Grid("GridView7")
        Assert.Equal({"聯電2303", "台積電2330", "台塑1301", "鴻海2317"}, grid.Select(Function(r) r(1)).ToArray())
        Assert.Equal(25, grid(0).Length)
        Assert.Equal({"5", "3", ""}, grid(1).Skip(2).Take(3).ToArray())
        Assert.Equal({"1", "4"}, {grid(2)(2), grid(2)(24)})
        ' Button103 saves the top topvalue2 grid rows into incomechar4, splitting name1 back into
        ' 名稱 and 代號.
        b.Click("Button103", New Dictionary(Of String, String) From {{"topvalue2", "2"}, {"tablename2", "4"}})
        Assert.Equal({"聯電|2303", "台積電|2330"}, Rows("stockchangedate", "SELECT 名稱, 代號 FROM incomechar4 ORDER BY 識別碼"))
        ' Asking for 9 adds the four grid rows to the two already saved, giving 6.
        b.Click("Button103", New Dictionary(Of String, String) From {{"topvalue2", "9"}, {"tablename2", "4"}})
        Assert.Contains("整批建檔完成,資料巳寫入自選股4", b.Html)
        Assert.Equal(6, Rows("stockchangedate", "SELECT 名稱 FROM incomechar4").Length)
    End Sub

    <Fact>
    Public Sub GoldenCrossNewEntriesAndDropOuts()
        Dim t = Function(offset As Integer) CInt(Day(offset))
        Db.Seed("stockchangedate", "winnewdate", "股票名稱, 股票代號, 均價黃金交叉次數, 日期",
            {"台積電", 2330, 3, t(0)}, {"台積電", 2330, 1, t(-5)}, {"聯電", 2303, 2, t(0)}, {"聯電", 2303, 1, t(-30)}, {"台塑", 1301, 1, t(-2)},
            {"鴻海", 2317, 1, t(0)}, {"鴻海", 2317, 1, t(-2)}, {"長榮", 2603, 5, t(0)}, {"華碩", 2357, 0, t(-2)})
        Dim b = Opened()
        ' The order matches today's 均價黃金交叉次數 of 5, 3, 2 and 1, with 台塑 (only a row 2 days back)
        ' last; 華碩, with a count of 0, is not listed.
        b.Click("Button18", New Dictionary(Of String, String) From {{"DropDownList2", "黃金交叉"}, {"起", Day(0)}})
        Assert.Equal({"長榮", "台積電", "聯電", "鴻海", "台塑"}, b.Column("GridView7", 1))
        ' Selecting row 1 (台積電) builds the link from its 代號 2330.
        b.PostEvent("GridView7", "Select$1")
        Assert.Equal("https://www.wantgoo.com/stock/2330", b.Link("HyperLink44"))
        ' 台積電 (a row 5 days back) and 鴻海 (2 days back) are not new, while 聯電's only earlier row is
        ' 30 days back.
        b.Click("Button104")
        Assert.Equal({"長榮", "聯電"}, b.Column("GridView2", 0))
        ' The drop-outs are 台塑 and 華碩, which have rows 2 days back but none today.
        b.Click("Button120")
        Assert.Equal({"台塑", "華碩"}, b.Column("GridView2", 0))
    End Sub
End Class
