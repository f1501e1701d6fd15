Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>What the MVC part 2 tests share: the session's stock, seeding, a list's column and the scaffolded Create/Edit/Delete.</summary>
Friend Module MvcPart2
    Public Const Catalog As String = "stockchangedate"

    ''' <summary>A browser whose session holds this stock name, set through goldencross1info's Button3.</summary>
    Public Function WithStock(name As String) As Browser
        GoldenCross1InfoTests.SeedStockList()
        Dim b As New Browser()
        b.Get("goldencross1info.aspx")
        b.Click("Button3", New Dictionary(Of String, String) From {{"TextBox1", name}})
        Return b
    End Function

    ''' <summary>Empties the table and inserts one row per values array into the columns named.</summary>
    ''' <summary>The cells under this header in the list that url shows.</summary>
    Public Function Column(b As Browser, url As String, header As String) As String()
        b.Get(url)
        Dim heads = Regex.Matches(b.Html, "<th>(.*?)</th>", RegexOptions.Singleline).Cast(Of Match)().Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value).Trim()).ToList()
        Dim n = heads.IndexOf(header)
        Assert.True(n >= 0, url & " shows no column " & header & ": " & b.Html)
        Return b.Grid("table").Select(Function(r) r(n)).ToArray()
    End Function

    ''' <summary>Creates a row named 新股 through the Create of the table's controller (named as the table), sees it on Details and the other detail actions, renames it through Edit and deletes it.</summary>
    Public Sub Crud(table As String, key As String, nameColumn As String, ParamArray details As String())
        Db.Exec(Catalog, "DELETE FROM [" & table & "]")
        Dim named = "SELECT [" & key & "] FROM [" & table & "] WHERE [" & nameColumn & "] = @p0"
        Dim b As New Browser()
        b.Get(table & "/Create")
        b.Submit(New Dictionary(Of String, String) From {{nameColumn, "新股"}})
        Assert.True(302 = CInt(b.Response.StatusCode), table & "/Create: " & b.Html)
        Dim id = CInt(Db.Query(Catalog, named, "新股").Rows(0)(0))
        For Each d In {"Details"}.Concat(details)
            b.Get(table & "/" & d & "/" & id)
            Assert.Contains("新股", b.Html)
        Next
        b.Get(table & "/Edit/" & id)
        b.Submit(New Dictionary(Of String, String) From {{nameColumn, "新股二"}})
        Assert.Equal(id, CInt(Db.Query(Catalog, named, "新股二").Rows(0)(0)))
        b.Get(table & "/Delete/" & id)
        b.Submit()
        Assert.Equal(0, Db.Query(Catalog, "SELECT * FROM [" & table & "]").Rows.Count)
    End Sub
End Module

''' <summary>View_merage1–4: stock lists joined to a watch list (Index: incomechar, IndexN: incomecharN).</summary>
Public Class MerageTests
    Inherits SiteTest

    ''' <summary>Each list keeps the stocks of its own watch list and ranks them by its first key, then its second; merage1/2 match a text 代號 ("0050") to the list's integer 代號 (50).</summary>
    <Fact>
    Public Sub ListsKeepTheirWatchListAndRank()
        Db.Seed(Catalog, "incomechar", "代號", {2330}, {50}, {1301})
        Dim codes = {2317, 2330, 50, 1301}
        For n = 1 To 4
            Db.Seed(Catalog, "incomechar" & n, "代號", {codes(n - 1)})
        Next
        Dim merages = {({"View_merage1", "名稱", "代號", "均價黃金交叉次數", "[股權近二期增幅%]"}), ({"View_merage2", "名稱", "代號", "合計一天", "均價黃金交叉次數"}),
                       ({"View_merage3", "股票名稱", "股票代號", "均價黃金交叉次數", "集中度1日"}), ({"View_merage4", "股票名稱", "股票代號", "正負DI百分比", "均價黃金交叉次數"})}
        Dim b As New Browser()
        For Each m In merages
            Db.Seed(Catalog, m(0), String.Join(", ", m.Skip(1)), {"台積電", "2330", 5.0, 1.0}, {"元大台灣50", "0050", 5.0, 3.0}, {"台塑", "1301", 9.0, 0.0}, {"鴻海", "2317", 7.0, 0.0})
            Assert.Equal({"台塑", "元大台灣50", "台積電"}, Column(b, m(0) & "/Index", m(1)))
            Dim expected = {"鴻海", "台積電", "元大台灣50", "台塑"}
            For n = 1 To 4
                Assert.Equal({expected(n - 1)}, Column(b, m(0) & "/Index" & n, m(1)))
            Next
        Next
    End Sub

    <Fact>
    Public Sub CreateEditAndDelete()
        Crud("View_merage1", "識別碼", "名稱")
        Crud("View_merage2", "自動編號", "名稱")
        Crud("View_merage3", "自動編號", "股票名稱")
        Crud("View_merage4", "自動編號", "股票名稱")
    End Sub
End Class

''' <summary>View_weekequity: weekly holder ratios for the session's stock, all stocks, or a watch list.</summary>
Public Class WeekequityTests
    Inherits SiteTest

    Private Shared Sub SeedWeeks()
        Db.Seed(Catalog, "View_weekequity", "名稱, 代號, 一週庫存比率, 近二期增幅",
             {"台積電", 2330, 1.0, 2.0}, {"聯電", 2303, 9.0, 8.0}, {"台積電", 2330, 3.0, 1.0}, New Object() {Nothing, Nothing, 0.0, 5.0},
             {"台塑", 1301, 4.0, 6.0}, {"鴻海", 2317, 0.0, 7.0}, {"聯發科", 2454, 0.0, 4.0}, {"中華電", 2412, 0.0, 3.0})
    End Sub

    ''' <summary>With a stock in the session Index ranks its rows by 一週庫存比率 and Index1 ranks every stock by 近二期增幅;
    ''' without one both filter on the missing name, which matches the rows without a name.</summary>
    <Fact>
    Public Sub IndexAndIndex1FollowTheSessionAsCoded()
        SeedWeeks()
        Dim b = WithStock("台積電")
        Assert.Equal({"3", "1"}, Column(b, "View_weekequity/Index", "一週庫存比率"))
        Assert.Equal({"聯電", "鴻海", "台塑", "", "聯發科", "中華電", "台積電", "台積電"}, Column(b, "View_weekequity/Index1", "名稱"))
        Dim anonymous As New Browser()
        Assert.Equal({"5"}, Column(anonymous, "View_weekequity/Index", "近二期增幅"))
        Assert.Equal({"5"}, Column(anonymous, "View_weekequity/Index1", "近二期增幅"))
    End Sub

    ''' <summary>自選股0–5 list the stocks of incomechar, incomechar1…5, ranked by 近二期增幅.</summary>
    <Fact>
    Public Sub WatchListsJoinTheirTables()
        SeedWeeks()
        Db.Seed(Catalog, "incomechar", "代號", {2330}, {1301})
        Dim codes = {2303, 2317, 2454, 2412, 1301}
        For n = 1 To 5
            Db.Seed(Catalog, "incomechar" & n, "代號", {codes(n - 1)})
        Next
        Dim b As New Browser()
        Assert.Equal({"台塑", "台積電", "台積電"}, Column(b, "View_weekequity/自選股0", "名稱"))
        Dim expected = {"聯電", "鴻海", "聯發科", "中華電", "台塑"}
        For n = 1 To 5
            Assert.Equal({expected(n - 1)}, Column(b, "View_weekequity/自選股" & n, "名稱"))
        Next
    End Sub

    <Fact>
    Public Sub CreateEditAndDelete()
        Crud("View_weekequity", "自動編號", "名稱", "Detail2s", "自選股0detail", "自選股1detail", "自選股2detail", "自選股3detail", "自選股4detail", "自選股5detail")
    End Sub
End Class

''' <summary>綜合一天/三天/五天/十天/二十天: the chip ratios over one to twenty days.</summary>
Public Class 綜合Tests
    Inherits SiteTest

    ''' <summary>綜合一天: Index lists the session's stock by 識別碼 (nothing without one), Index1 the first 50 rows of all,
    ''' 自選股0–5 the stocks of incomechar, incomechar1…5 ranked by 主力加法人比率合計.</summary>
    <Fact>
    Public Sub OneDayListsByNameFirstFiftyAndWatchLists()
        Db.Seed(Catalog, "綜合一天", "名稱, 代號, 主力加法人比率合計", Enumerable.Range(1, 51).Select(Function(i) New Object() {If(i = 2 OrElse i = 51, "台積電", "股" & i), i, CDbl(i)}).ToArray())
        Db.Seed(Catalog, "incomechar", "代號", {3}, {5}, {4})
        For n = 1 To 5
            Db.Seed(Catalog, "incomechar" & n, "代號", {10 + n})
        Next
        Dim b = WithStock("台積電")
        Assert.Equal({"2", "51"}, Column(b, "綜合一天/Index", "代號"))
        Assert.Equal(Enumerable.Range(1, 50).Select(Function(i) CStr(i)).ToArray(), Column(b, "綜合一天/Index1", "代號"))
        Assert.Equal({"5", "4", "3"}, Column(b, "綜合一天/自選股0", "代號"))
        For n = 1 To 5
            Assert.Equal({CStr(10 + n)}, Column(b, "綜合一天/自選股" & n, "代號"))
        Next
        Assert.Empty(Column(New Browser(), "綜合一天/Index", "代號"))
    End Sub

    ''' <summary>三天, 五天, 十天, 二十天: Index lists the session's stock by 識別碼; Index1 lists every stock when a name is set and
    ''' nothing without one; each 自選股N action ranks the stocks of incomecharN by 主力加法人比率合計.</summary>
    <Fact>
    Public Sub LongerPeriodsListByNameAllAndWatchList()
        Db.Seed(Catalog, "incomechar", "代號", {2303})
        For Each n In {2, 3, 4, 5}
            Db.Seed(Catalog, "incomechar" & n, "代號", {2330}, {1301})
        Next
        Dim b = WithStock("台積電")
        For Each p In {({"綜合三天", "自選股2"}), ({"綜合五天", "自選股3"}), ({"綜合十天", "自選股4"}), ({"綜合二十天", "自選股5"})}
            Db.Seed(Catalog, p(0), "名稱, 代號, 主力加法人比率合計", {"聯電", 2303, 1.0}, {"台積電", 2330, 2.0}, {"台塑", 1301, 3.0}, {"台積電", 2330, 4.0})
            Assert.Equal({"2", "4"}, Column(b, p(0) & "/Index", "主力加法人比率合計"))
            Assert.Equal({"台積電", "台塑", "台積電"}, Column(b, p(0) & "/" & p(1), "名稱"))
            If p(0) = "綜合三天" Then Continue For
            Assert.Equal({"聯電", "台積電", "台塑", "台積電"}, Column(b, p(0) & "/Index1", "名稱"))
            Assert.Empty(Column(New Browser(), p(0) & "/Index1", "名稱"))
        Next
    End Sub

    <Fact>
    Public Sub CreateEditAndDelete()
        Crud("綜合一天", "識別碼", "名稱", "Detail1s", "detailselect", "Detail2s")
        For Each t In {"綜合三天", "綜合五天", "綜合十天", "綜合二十天"}
            Crud(t, "識別碼", "名稱", "Detail2s")
        Next
    End Sub
End Class

''' <summary>View_均線均量彙總 and View_主力加法人佔股本比彙總: the session's stock's summaries.</summary>
Public Class 彙總Tests
    Inherits SiteTest

    <Fact>
    Public Sub IndexesShowTheSessionStock()
        Db.Seed(Catalog, "View_均線均量彙總", "股票名稱, 股票代號, 五日乖離", {"聯電", "2303", 2.0}, {"台積電", "2330", 1.5})
        Db.Seed(Catalog, "View_主力加法人佔股本比彙總", "名稱, 代號, 合計一天", {"台積電", "2330", 1.0}, {"聯電", "2303", 9.0}, {"台積電", "2330", 3.0})
        Dim b = WithStock("台積電")
        Assert.Equal({"1.5"}, Column(b, "View_均線均量彙總/Index", "五日乖離"))
        Assert.Equal({"3", "1"}, Column(b, "View_主力加法人佔股本比彙總/Index", "合計一天"))
    End Sub

    <Fact>
    Public Sub CreateEditAndDelete()
        Crud("View_均線均量彙總", "自動編號", "股票名稱")
        Crud("View_主力加法人佔股本比彙總", "自動編號", "名稱")
    End Sub
End Class

''' <summary>The ranking lists: 成交值前150名, 外資/投信排名一天_黃金交叉, 外資排名一天不含ky, 櫃買市場1 and 集中市場1.</summary>
Public Class RankingTests
    Inherits SiteTest

    <Fact>
    Public Sub ListsShowTheirRows()
        For Each l In {({"View_成交值前150名_黃金交叉等", "名稱"}), ({"View_外資排名一天_黃金交叉", "名稱"}), ({"View_投信排名一天_黃金交叉", "名稱"}), ({"View_外資排名一天不含ky", "name1"})}
            Db.Seed(Catalog, l(0), l(1), {"台積電"}, {"聯電"}, {"鴻海"})
            Assert.Equal({"台積電", "聯電", "鴻海"}, Column(New Browser(), l(0) & "/Index", l(1)))
        Next
    End Sub

    ''' <summary>櫃買市場1 and 集中市場1 list the 30 rows with the newest 日期.</summary>
    <Fact>
    Public Sub MarketsShowTheNewestThirty()
        For Each t In {"View_櫃買市場1", "View_集中市場1"}
            Db.Seed(Catalog, t, "股票名稱, 日期", Enumerable.Range(1, 31).Select(Function(i) New Object() {"股" & i, New Date(2022, 1, 1).AddDays(i)}).ToArray())
            Assert.Equal(Enumerable.Range(2, 30).Reverse().Select(Function(i) "股" & i).ToArray(), Column(New Browser(), t & "/Index", "股票名稱"))
        Next
    End Sub

    <Fact>
    Public Sub CreateEditAndDelete()
        For Each t In {"View_成交值前150名_黃金交叉等", "View_外資排名一天_黃金交叉", "View_投信排名一天_黃金交叉"}
            Crud(t, "識別碼", "名稱")
        Next
        Crud("View_外資排名一天不含ky", "識別碼", "name1")
        Crud("View_櫃買市場1", "自動編號", "股票名稱")
        Crud("View_集中市場1", "自動編號", "股票名稱")
    End Sub
End Class
