Imports Xunit

''' <summary>The winnewdatechart page: winnew pick and screens, and the winnewdate charts bound in code.</summary>
Public Class WinnewdatechartTests
    Inherits SiteTest

    Private Const Page As String = "winnewdatechart.aspx"

    ''' <summary>A GridView2 (winnew by golden crosses) of 聯電, 台塑, 台積電, and winnewdate rows: 台積電 k = 1, 2, 3 on 0228, 0301, 0302; 聯電 k = 7, 8 on 0301, 0302.</summary>
    Private Shared Sub SeedPage()
        PricepickingChartTests.SeedOpening()
        ' Only the 均價 counts 9, 5, 2 put these rows in the order 聯電, 台塑, 台積電 that GridView2 is
        ' expected to show.
        Db.Seed("stockchangedate", "winnew", "股票代號, 股票名稱, 均價黃金交叉次數, 均量黃金交叉次數", {2330, "台積電", 2, 4}, {1301, "台塑", 5, 1}, {2303, "聯電", 9, 2})
        Dim rows = {({"台積電", 2330, 20220228, 1}), ({"台積電", 2330, 20220301, 2}), ({"聯電", 2303, 20220301, 7}), ({"台積電", 2330, 20220302, 3}), ({"聯電", 2303, 20220302, 8})}
        ' Every column is derived from the row's k so a plotted value names its column: 站均 = k,
        ' 均價/均量 = k+1/k+2, the three 法人 counts 10k..10k+2, the usage rates 100k..100k+2, and their
        ' cross counts 1000k..1000k+2. For example, 20 can only be 三大法人 for k = 2.
        Db.Seed("stockchangedate", "winnewdate", "股票名稱, 股票代號, 日期, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 券使用率, 券資比, 資使用率黃金交叉次數, 券使用率黃金交叉次數, 券資比黃金交叉次數",
            rows.Select(Function(r) New Object() {r(0), r(1), r(2), r(3), r(3) + 1, r(3) + 2, 10 * r(3), 10 * r(3) + 1, 10 * r(3) + 2, 100 * r(3), 100 * r(3) + 1, 100 * r(3) + 2, 1000 * r(3), 1000 * r(3) + 1, 1000 * r(3) + 2}).ToArray())
    End Sub

    ''' <summary>
    ''' Each returned string is "x|y" for one point of the named series, as the asserts below read
    ''' it.
    ''' </summary>
    Private Shared Function Points(b As Browser, series As String) As String()
        Return PricepickingChartTests.Points(b, series)
    End Function

    <Fact>
    Public Sub OpeningPickLinksAndRedirect()
        SeedPage()
        Dim b As New Browser()
        b.Get(Page)
        ' 起日 20220301 is why the 0228 row (k = 1) is missing from every chart in these tests.
        Assert.Equal({"202203", "202201", "20220301"}, {b.Field("month"), b.Field("season"), b.Field("起日")})
        Assert.Equal({"聯電", "台塑", "台積電"}, b.Column("GridView2", 1))
        ' TextBox1 is left as rendered, so the redirect carries 台積電. Once Button3 posts 聯電, the
        ' same button follows the box.
        b.Click("Button137")
        Assert.Equal("http://203.0.113.10:8888/fishnew5/trend.aspx?stockname=台積電", b.Location())
        b.Get(Page)
        b.Click("Button3", New Dictionary(Of String, String) From {{"TextBox1", "聯電"}})
        b.Click("Button137")
        Assert.Equal("http://203.0.113.10:8888/fishnew5/trend.aspx?stockname=聯電", b.Location())

        b.Get(Page)
        ' 台積電 from 0301 gives k = 2, 3, so Series1 (三大法人 = 10k) is 20 and 30.
        b.Click("計算57", New Dictionary(Of String, String) From {{"TextBox1", "台積電"}})
        Assert.Equal({"1|20", "2|30"}, Points(b, "Series1"))
        ' Selecting GridView2's first row moves the pick to 聯電 (k = 7, 8) and redraws the chart
        ' last drawn: 10k → 70, 80 and 投信 10k+2 → 72, 82.
        b.PostEvent("GridView2", "Select$0")
        Assert.Equal("聯電", b.Field("TextBox1"))
        ' The link is built from the picked row's code 2303, not from its name.
        Assert.Equal("https://www.wantgoo.com/stock/2303/technical-chart", b.Link("HyperLink45"))
        Assert.Equal({"1|70", "2|80"}, Points(b, "Series1"))
        Assert.Equal({"1|72", "2|82"}, Points(b, "Series3"))
        Assert.Equal("聯電 (三大法人 外資 投信 黃金交叉次數)", PricepickingChartTests.Title(b))
        ' Filtering GridViewone by 台 and selecting its first row must give 台積電. The income link
        ' then uses code 2330, and the chart is still the 三大法人 one.
        b.Click("Button138", New Dictionary(Of String, String) From {{"TextBox1", "台"}})
        b.PostEvent("GridViewone", "Select$0")
        Assert.Equal("台積電", b.Field("TextBox1"))
        Assert.Equal("https://www.wantgoo.com/stock/report/basic_mr?stockno=2330", b.Link("income"))
        Assert.Equal({"1|20", "2|30"}, Points(b, "Series1"))
    End Sub

    <Fact>
    Public Sub ChartsDrawWinnewdateFromTheStartDate()
        SeedPage()
        Dim pick As New Dictionary(Of String, String) From {{"TextBox1", "台積電"}}
        Dim b As New Browser()
        b.Get(Page)
        ' For k = 2, 3, 計算56 plots 站均 k (2, 3), 均價 k+1 (3, 4) and 均量 k+2 (4, 5). GridView3 holds
        ' one row per date from 起日.
        b.Click("計算56", pick)
        Assert.Equal({"1|2", "2|3"}, Points(b, "Series1"))
        Assert.Equal({"1|3", "2|4"}, Points(b, "Series2"))
        Assert.Equal({"1|4", "2|5"}, Points(b, "Series3"))
        Assert.Equal("台積電 (均價 均量 黃金交叉次數)", PricepickingChartTests.Title(b))
        Assert.Equal(2, b.Grid("GridView3").Count)
        b.Click("計算57", pick)
        ' Series3 of this chart is 投信, 10k+2 → 22, 32.
        Assert.Equal({"1|22", "2|32"}, Points(b, "Series3"))
        b.Click("計算58", pick)
        ' 資使用率 100k → 200, 300 and 券資比 100k+2 → 202, 302.
        Assert.Equal({"1|200", "2|300"}, Points(b, "Series1"))
        Assert.Equal({"1|202", "2|302"}, Points(b, "Series3"))
        b.Click("計算59", pick)
        ' 券使用率黃金交叉次數 is 1000k+1 → 2001, 3001.
        Assert.Equal({"1|2001", "2|3001"}, Points(b, "Series2"))
        b.Click("計算60", pick)
        Assert.Equal({"1|2", "2|3"}, Points(b, "Series1"))
        Assert.Contains("height:1500px", b.Html)
    End Sub

    <Fact>
    Public Sub ScreensFillGridViewone()
        PricepickingChartTests.SeedOpening()
        PricepickingChartTests.SeedScreens()
        ' 台積電 and 聯電 alternate 1 and 2 across the sums, so each sort column decides which of them
        ' leads, while 台塑's 9s and low 總量 test whether a screen keeps or drops it.
        Db.Seed("stockchangedate", "winnewdatechange1", "股票名稱, 股票代號, 總量, 近5期均價合計, 近6期均價合計, 近7期均價合計, 近8期均價合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計",
            {"台積電", "2330", 500, 1, 2, 1, 2, 2, 1, 2, 1}, {"聯電", "2303", 300, 2, 1, 2, 1, 1, 2, 1, 2}, {"台塑", "1301", 50, 9, 9, 9, 9, 9, 9, 9, 9})
        Dim tsmcFirst = "台積電,聯電", umcFirst = "聯電,台積電"
        ' Each entry is a button, the "field=value" posts separated by ";", and the expected
        ' GridViewone names joined by ",". A leading "*" means the order is not checked.
        Dim screens = {
            ({"Button138", "TextBox1=台", "*台塑,台積電"}), ({"Button145", "TextBox1=台", "*台塑,台積電"}), ({"Button152", "TextBox1=台", "*台塑,台積電"}),
            ({"Button139", "TextBox1=台", "台塑,台積電"}), ({"Button140", "kind=半導體", umcFirst}), ({"Button146", "kind=半導體", umcFirst}),
            ({"Button141", "總量=100;daymacd=0;daykd=0;weekkd=0;monthkd=0", umcFirst}), ({"Button141", "mysort1=站均", tsmcFirst}),
            ({"Button143", "mysort1=均價黃金交叉次數;crossprice=2;crossamount=2;three=0;three投=0;three外=0", umcFirst}), ({"Button142", "chips1=0;chips60=0", "台積電"}),
            ({"Button147", "", "聯電,台塑,台積電,台積電"}), ({"Button148", "", "台積電,台積電"}), ({"Button149", "", tsmcFirst}),
            ({"Button150", "", umcFirst}), ({"Button151", "", umcFirst}), ({"Button153", "", tsmcFirst}), ({"Button154", "", umcFirst}), ({"Button155", "", tsmcFirst}), ({"Button156", "", umcFirst}),
            ({"Button157", "", "台積電,台塑,聯電"}), ({"Button158", "", "聯電,台塑,台積電"}), ({"Button159", "", "台塑,台積電,聯電"}),
            ({"Button160", "", umcFirst}), ({"Button161", "", tsmcFirst}), ({"Button162", "", umcFirst}), ({"Button163", "", tsmcFirst}),
            ({"Button164", "", tsmcFirst}), ({"Button165", "", umcFirst}), ({"Button166", "", tsmcFirst}), ({"Button167", "", umcFirst}),
            ({"Button168", "", "聯電"}), ({"Button169", "", "聯電,台積電,台塑"}), ({"計算61", "", "聯電,台積電,台積電"})}
        Dim b As New Browser()
        b.Get(Page)
        For Each s In screens
            Dim changes As New Dictionary(Of String, String)
            ' An empty post list yields no changes. Text after a second "=" in a pair would be
            ' lost.
            For Each kv In s(1).Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                changes(kv.Split("="c)(0)) = kv.Split("="c)(1)
            Next
            b.Click(s(0), changes)
            Dim names = b.Column("GridViewone", 1)
            ' Both sides are compared in ordinal order, so only the set of names counts.
            If s(2).StartsWith("*") Then names = names.OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
            ' The failure message names the button and the names actually shown.
            Assert.True(s(2).TrimStart("*"c) = String.Join(",", names), s(0) & ": " & String.Join(",", names))
        Next
    End Sub

    <Fact>
    Public Sub WatchListsTakeGridRowsAndJoinWinnew()
        SeedPage()
        ' The watch tables are emptied so that the reads below see only the rows this test saves.
        Db.Exec("stockchangedate", "DELETE FROM incomechar3; DELETE FROM incomechar5")
        Dim b As New Browser()
        b.Get(Page)
        ' topno1 = 2 takes the first two GridView2 rows. DropDownList2 = 3 stores them in
        ' incomechar3, in grid order by 識別碼.
        b.Click("Button126", New Dictionary(Of String, String) From {{"topno1", "2"}, {"DropDownList2", "3"}})
        Dim saved = Db.Query("stockchangedate", "SELECT 名稱, 代號 FROM incomechar3 ORDER BY 識別碼")
        Assert.Equal({"聯電|2303", "台塑|1301"}, saved.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1)).ToArray())
        b.Click("Button138", New Dictionary(Of String, String) From {{"TextBox1", "鴻"}})
        ' DropDownList2 = 5 sends the rows of the 鴻 filter to incomechar5 instead.
        b.Click("Button144", New Dictionary(Of String, String) From {{"DropDownList2", "5"}})
        saved = Db.Query("stockchangedate", "SELECT 名稱, 代號 FROM incomechar5 ORDER BY 識別碼")
        Assert.Equal({"鴻海|2317"}, saved.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1)).ToArray())
        ' Loading incomechar3 fills GridViewone with the saved names in their saved order.
        b.Click("myselfselect", New Dictionary(Of String, String) From {{"DropDownList3", "incomechar3"}})
        Assert.Equal({"聯電", "台塑"}, b.Column("GridViewone", 1))
    End Sub

    <Fact>
    Public Sub PageSizeButtonsPageGridView2OrWithTheBoxCheckedGridViewone()
        SeedPage()
        For i = 1 To 9
            ' Nine rows with zero counts make twelve in all and sort after the three seeded ones.
            Db.Exec("stockchangedate", "INSERT INTO winnew (股票名稱, 股票代號, 均價黃金交叉次數, 均量黃金交叉次數) VALUES (@p0, @p1, 0, 0)", "股" & i, 9000 + i)
        Next
        Dim b As New Browser()
        b.Get(Page)
        ' A page size of 3 shows only the three rows with nonzero counts.
        b.Click("Button93", New Dictionary(Of String, String) From {{"TextBox11", "3"}})
        Assert.Equal({"聯電", "台塑", "台積電"}, b.Column("GridView2", 1))
        b.Click("Button87")
        Assert.Equal(10, b.Grid("GridView2").Count)
        b.Click("Button88")
        ' Button87 pages GridView2 at 10 rows and Button88 at 12, which shows all twelve.
        Assert.Equal(12, b.Grid("GridView2").Count)
        ' With 不顯示 on, the size of 2 applies to GridViewone, which the empty filter then fills.
        ' GridView2 keeps its 12 rows.
        b.Click("Button93", New Dictionary(Of String, String) From {{"TextBox11", "2"}, {"不顯示", "on"}})
        b.Click("Button138", New Dictionary(Of String, String) From {{"TextBox1", ""}})
        Assert.Equal(12, b.Grid("GridView2").Count)
        Assert.Equal({"台積電", "聯電"}, b.Column("GridViewone", 1))
    End Sub
End Class
