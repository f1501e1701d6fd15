Imports System.Data.SqlClient

Partial Public Class winnewdatechart
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Searches stocks by a fragment of 名稱 typed into TextBox1 and shows one joined indicator row
    ''' per match in GridViewone. Each click builds its own connection, adapter and DataSet, and
    ''' nothing is kept between requests.
    ''' </summary>
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click
        ' Integrated Security runs the query under the Windows identity of the web process, so
        ' that account needs read rights on every table and view joined below.
        Dim myConn As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mySelect As String
        Dim stocksqlC As SqlConnection
        Dim stockDA As SqlDataAdapter
        Dim ds As DataSet
        ' Creating the connection does not open it; the adapter's Fill opens a closed connection
        ' for the query and closes it again afterwards.
        stocksqlC = New SqlConnection(myConn)
        ' The join order decides which rows appear. avggold INNER JOIN View_value keeps only codes
        ' found in both, and that pair is LEFT joined to View_chips5table. The RIGHT OUTER JOIN
        ' then keeps every View_basicinfo row. A code missing from avggold still shows up, with
        ' NULL in every later column, because the remaining joins match on avggold.股票代號. DISTINCT
        ' merges rows only when every selected column is identical.
        mySelect = "SELECT DISTINCT 
                            TOP (100) PERCENT dbo.View_basicinfo.名稱 AS 股票名稱, dbo.View_basicinfo.代號 AS 股票代號, 
                            dbo.View_basicinfo.成交價, dbo.View_basicinfo.漲跌, dbo.View_basicinfo.漲幅, dbo.View_basicinfo.總量, 
                            dbo.linedaysort.站均, dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, 
                            dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, 
                            dbo.avggold三大法人.投信黃金交叉次數, dbo.day1kd.k9, dbo.day1kd.d9, dbo.day1kd.週k9, dbo.day1kd.週d9, 
                            dbo.day1kd.月k9, dbo.day1kd.月d9, dbo.day1macd.macd, dbo.View_chips5table.集中度1日, 
                            dbo.View_chips5table.集中度5日, dbo.View_chips5table.集中度10日, dbo.View_chips5table.集中度20日, 
                            dbo.View_chips5table.集中度60日, dbo.View_value.本益比預估, dbo.View_value.本益比近四季, 
                            dbo.View_value.股價淨值比, dbo.View_value.現金殖利率, dbo.trend.一日漲幅, dbo.trend.三日漲幅, 
                            dbo.trend.五日漲幅, dbo.trend.十日漲幅, dbo.trend.二十日漲幅, dbo.trend.四十日漲幅, dbo.trend.六十日漲幅, 
                            dbo.todaydi.正DI, dbo.todaydi.負DI, dbo.todaydi.趨向ADX, dbo.todaydi.正趨百分比, dbo.todaydi.負趨百分比, 
                            dbo.todaydi.正負DI百分比, dbo.主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            dbo.主力加法人佔股本比彙總.[主力佔股本比%一天], dbo.主力加法人佔股本比彙總.合計一天, 
                            dbo.主力加法人佔股本比彙總.法人三天, dbo.主力加法人佔股本比彙總.主力三天, 
                            dbo.主力加法人佔股本比彙總.合計三天, dbo.主力加法人佔股本比彙總.法人五天, 
                            dbo.主力加法人佔股本比彙總.主力五天, dbo.主力加法人佔股本比彙總.合計五天, 
                            dbo.主力加法人佔股本比彙總.法人十天, dbo.主力加法人佔股本比彙總.主力十天, 
                            dbo.主力加法人佔股本比彙總.合計十天, dbo.主力加法人佔股本比彙總.法人二十天, 
                            dbo.主力加法人佔股本比彙總.主力二十天, dbo.主力加法人佔股本比彙總.合計二十天, 
                            dbo.主力加法人佔股本比彙總.法人預設, dbo.主力加法人佔股本比彙總.主力預設, 
                            dbo.主力加法人佔股本比彙總.合計預設, dbo.View_weekequity.一週庫存比率, dbo.View_weekequity.二週庫存比率, 
                            dbo.View_weekequity.三週庫存比率, dbo.View_weekequity.四週庫存比率, dbo.View_weekequity.五週庫存比率, 
                            dbo.View_weekequity.六週庫存比率, dbo.View_weekequity.七週庫存比率, dbo.View_weekequity.近二期增幅, 
                            dbo.View_weekequity.近三期增幅, dbo.View_weekequity.近四期增幅, dbo.View_weekequity.近五期增幅, 
                            dbo.View_weekequity.近六期增幅, dbo.View_weekequity.近七期增幅, dbo.View_weekequity.最新週, 
                            dbo.avggold融資券.資使用率, dbo.avggold融資券.資使用率黃金交叉次數, dbo.avggold融資券.券使用率, 
                            dbo.avggold融資券.券使用率黃金交叉次數, dbo.avggold融資券.券資比, dbo.avggold融資券.券資比黃金交叉次數, 
                            dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, dbo.avggold.日期
FROM              dbo.avggold INNER JOIN
                            dbo.View_value ON dbo.avggold.股票代號 = dbo.View_value.代號 LEFT OUTER JOIN
                            dbo.View_chips5table ON dbo.avggold.股票代號 = dbo.View_chips5table.代號 RIGHT OUTER JOIN
                            dbo.View_basicinfo ON dbo.avggold.股票代號 = dbo.View_basicinfo.代號 LEFT OUTER JOIN
                            dbo.avggold融資券 ON dbo.avggold.股票代號 = dbo.avggold融資券.代號 LEFT OUTER JOIN
                            dbo.View_weekequity ON dbo.avggold.股票代號 = dbo.View_weekequity.代號 LEFT OUTER JOIN
                            dbo.linedaysort ON dbo.avggold.股票代號 = dbo.linedaysort.代號 LEFT OUTER JOIN
                            dbo.day1macd ON dbo.avggold.股票代號 = dbo.day1macd.股票代號 LEFT OUTER JOIN
                            dbo.day1kd ON dbo.avggold.股票代號 = dbo.day1kd.股票代號 LEFT OUTER JOIN
                            dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 LEFT OUTER JOIN
                            dbo.主力加法人佔股本比彙總 ON dbo.avggold.股票代號 = dbo.主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            dbo.todaydi ON dbo.avggold.股票代號 = dbo.todaydi.股票代號 LEFT OUTER JOIN
                            dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號
WHERE          (dbo.View_basicinfo.名稱 like N'%' + @name + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.股本億 DESC, dbo.day1macd.macd DESC"
        ' Rows come back sorted by 均價黃金交叉次數, then 股本億, then macd, all descending, so ties on one
        ' key fall to the next. SQL Server treats NULL as the lowest value, so rows with no
        ' avggold match sort last.
        stockDA = New SqlDataAdapter(mySelect, stocksqlC)
        ' The wildcards are joined to the parameter inside SQL. Typing ab gives the pattern
        ' N'%ab%', which matches any 名稱 containing ab anywhere. An empty box gives N'%%', which
        ' matches every row whose 名稱 is not NULL. A % or _ typed by the user acts as a LIKE
        ' wildcard.
        stockDA.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        ds = New DataSet
        ' Fill loads the result into a DataTable labelled 名稱 inside ds. The label only names the
        ' table within the DataSet and has no tie to the 名稱 column.
        stockDA.Fill(ds, "名稱")
        ' A GridView given a DataSet binds the table named by its DataMember, or the first table
        ' when none is named. Here ds holds only the table just filled.
        GridViewone.DataSource = ds
        ' DataBind builds the grid rows at this point, so ds can be disposed afterwards without
        ' emptying what the page renders.
        GridViewone.DataBind()
        stocksqlC.Close()
        stockDA.Dispose()
        ds.Dispose()
        ' Visible is set only after a bind that did not throw; an exception from Fill leaves the
        ' grid's visibility as it was.
        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Lists rows of winnew whose 産業分類 or 交易所分類 contains the text in kind. The result goes into the
    ''' same GridViewone the other handlers use, so each click replaces what the previous one
    ''' showed.
    ''' </summary>
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click
        Dim myConn As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mySelect As String
        Dim stocksqlC As SqlConnection
        Dim stockDA As SqlDataAdapter
        Dim ds As DataSet
        stocksqlC = New SqlConnection(myConn)
        ' This handler reads the single object winnew with no joins or DISTINCT, so duplicate rows
        ' in winnew are shown as they are. Ties on 均價黃金交叉次數 fall to 均量黃金交叉次數 and then to 站均.
        mySelect = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 
                            集中度60日, [三大法人佔股本比%一天], [主力佔股本比%一天], 合計一天, 合計三天, 合計五天, 合計十天, 合計二十天, 
                            合計預設, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, 一週庫存比率, 二週庫存比率, 三週庫存比率, 
                            四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, 近二期增幅, 近三期增幅, 近四期增幅, 近五期增幅, 
                            近六期增幅, 近七期增幅, 最新週, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 一日漲幅, 三日漲幅, 五日漲幅, 十日漲幅, 
                            二十日漲幅, 四十日漲幅, 六十日漲幅, 產業分類, 交易所分類, 股本億, 日期
FROM              winnew
WHERE          (產業分類 like N'%' + @kind + N'%') or (交易所分類 like N'%' + @kind + N'%')
ORDER BY 均價黃金交叉次數 desc, 均量黃金交叉次數 desc, 站均 desc"
        stockDA = New SqlDataAdapter(mySelect, stocksqlC)
        ' The one @kind value feeds both LIKE tests, so a row matches when either column contains
        ' it. For example, kind AB matches a row whose 產業分類 contains AB even if 交易所分類 does not. An
        ' empty box matches every row where at least one of the two columns is not NULL.
        stockDA.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        ds = New DataSet
        ' The DataTable label is the same one every handler uses; the grid shows it only through
        ' this fresh DataSet.
        stockDA.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        stocksqlC.Close()
        stockDA.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Screens stocks against five thresholds: 總量, macd, and the k9, 週k9 and 月k9 columns of day1kd.
    ''' The result is ordered by keys picked in the three sort dropdowns.
    ''' </summary>
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click
        Dim myConn As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mySelect As String
        Dim stocksqlC As SqlConnection
        Dim stockDA As SqlDataAdapter
        Dim ds As DataSet
        stocksqlC = New SqlConnection(myConn)
        ' The joins match the name search, but the WHERE tests columns of day1macd and day1kd,
        ' which are LEFT joined. A code with no row there gets NULL, the comparison yields
        ' unknown, and the row is dropped. So only codes present in avggold, View_value, day1macd
        ' and day1kd, with a non-NULL 總量, can be returned.
        mySelect = "SELECT DISTINCT 
                            TOP (100) PERCENT dbo.View_basicinfo.名稱 AS 股票名稱, dbo.View_basicinfo.代號 AS 股票代號, 
                            dbo.View_basicinfo.成交價, dbo.View_basicinfo.漲跌, dbo.View_basicinfo.漲幅, dbo.View_basicinfo.總量, 
                            dbo.linedaysort.站均, dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, 
                            dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, 
                            dbo.avggold三大法人.投信黃金交叉次數, dbo.day1kd.k9, dbo.day1kd.d9, dbo.day1kd.週k9, dbo.day1kd.週d9, 
                            dbo.day1kd.月k9, dbo.day1kd.月d9, dbo.day1macd.macd, dbo.View_chips5table.集中度1日, 
                            dbo.View_chips5table.集中度5日, dbo.View_chips5table.集中度10日, dbo.View_chips5table.集中度20日, 
                            dbo.View_chips5table.集中度60日, dbo.View_value.本益比預估, dbo.View_value.本益比近四季, 
                            dbo.View_value.股價淨值比, dbo.View_value.現金殖利率, dbo.trend.一日漲幅, dbo.trend.三日漲幅, 
                            dbo.trend.五日漲幅, dbo.trend.十日漲幅, dbo.trend.二十日漲幅, dbo.trend.四十日漲幅, dbo.trend.六十日漲幅, 
                            dbo.todaydi.正DI, dbo.todaydi.負DI, dbo.todaydi.趨向ADX, dbo.todaydi.正趨百分比, dbo.todaydi.負趨百分比, 
                            dbo.todaydi.正負DI百分比, dbo.主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            dbo.主力加法人佔股本比彙總.[主力佔股本比%一天], dbo.主力加法人佔股本比彙總.合計一天, 
                            dbo.主力加法人佔股本比彙總.法人三天, dbo.主力加法人佔股本比彙總.主力三天, 
                            dbo.主力加法人佔股本比彙總.合計三天, dbo.主力加法人佔股本比彙總.法人五天, 
                            dbo.主力加法人佔股本比彙總.主力五天, dbo.主力加法人佔股本比彙總.合計五天, 
                            dbo.主力加法人佔股本比彙總.法人十天, dbo.主力加法人佔股本比彙總.主力十天, 
                            dbo.主力加法人佔股本比彙總.合計十天, dbo.主力加法人佔股本比彙總.法人二十天, 
                            dbo.主力加法人佔股本比彙總.主力二十天, dbo.主力加法人佔股本比彙總.合計二十天, 
                            dbo.主力加法人佔股本比彙總.法人預設, dbo.主力加法人佔股本比彙總.主力預設, 
                            dbo.主力加法人佔股本比彙總.合計預設, dbo.View_weekequity.一週庫存比率, dbo.View_weekequity.二週庫存比率, 
                            dbo.View_weekequity.三週庫存比率, dbo.View_weekequity.四週庫存比率, dbo.View_weekequity.五週庫存比率, 
                            dbo.View_weekequity.六週庫存比率, dbo.View_weekequity.七週庫存比率, dbo.View_weekequity.近二期增幅, 
                            dbo.View_weekequity.近三期增幅, dbo.View_weekequity.近四期增幅, dbo.View_weekequity.近五期增幅, 
                            dbo.View_weekequity.近六期增幅, dbo.View_weekequity.近七期增幅, dbo.View_weekequity.最新週, 
                            dbo.avggold融資券.資使用率, dbo.avggold融資券.資使用率黃金交叉次數, dbo.avggold融資券.券使用率, 
                            dbo.avggold融資券.券使用率黃金交叉次數, dbo.avggold融資券.券資比, dbo.avggold融資券.券資比黃金交叉次數, 
                            dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, dbo.avggold.日期
FROM              dbo.avggold INNER JOIN
                            dbo.View_value ON dbo.avggold.股票代號 = dbo.View_value.代號 LEFT OUTER JOIN
                            dbo.View_chips5table ON dbo.avggold.股票代號 = dbo.View_chips5table.代號 RIGHT OUTER JOIN
                            dbo.View_basicinfo ON dbo.avggold.股票代號 = dbo.View_basicinfo.代號 LEFT OUTER JOIN
                            dbo.avggold融資券 ON dbo.avggold.股票代號 = dbo.avggold融資券.代號 LEFT OUTER JOIN
                            dbo.View_weekequity ON dbo.avggold.股票代號 = dbo.View_weekequity.代號 LEFT OUTER JOIN
                            dbo.linedaysort ON dbo.avggold.股票代號 = dbo.linedaysort.代號 LEFT OUTER JOIN
                            dbo.day1macd ON dbo.avggold.股票代號 = dbo.day1macd.股票代號 LEFT OUTER JOIN
                            dbo.day1kd ON dbo.avggold.股票代號 = dbo.day1kd.股票代號 LEFT OUTER JOIN
                            dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 LEFT OUTER JOIN
                            dbo.主力加法人佔股本比彙總 ON dbo.avggold.股票代號 = dbo.主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            dbo.todaydi ON dbo.avggold.股票代號 = dbo.todaydi.股票代號 LEFT OUTER JOIN
                            dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號
WHERE (dbo.View_basicinfo.[總量] >=  @volume) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd)
ORDER BY " & DescendingOnce(mysort1.SelectedValue, mysort2.SelectedValue, mysort3.SelectedValue)
        ' SQL parameters carry values only, not column names or sort directions. That is why the
        ' ORDER BY text comes from DescendingOnce, given the three dropdown selections, and is
        ' joined into the statement before the adapter sees it. Whatever it returns must be valid
        ' ORDER BY text for these tables, or Fill throws.
        stockDA = New SqlDataAdapter(mySelect, stocksqlC)
        ' Each value is passed as the raw text box string, so AddWithValue types it as nvarchar.
        ' Against a numeric column SQL Server converts the string to that column's type, and text
        ' that will not convert makes Fill throw.
        stockDA.SelectCommand.Parameters.AddWithValue("@volume", 總量.Text)
        ' 總量 uses >= but the other four tests are strict. For example, 總量 500 keeps a stock with
        ' exactly 500, while daymacd 0 drops a stock whose macd is exactly 0.
        stockDA.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        ds = New DataSet
        ' Fill sends the statement with all five parameters. A missing or misspelled parameter
        ' name leaves an undeclared variable in the SQL, and Fill throws.
        stockDA.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        stocksqlC.Close()
        stockDA.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Extends the Button141 screen with minimum counts. These cover 均價黃金交叉次數, 均量黃金交叉次數 and three
    ''' avggold三大法人 counters, plus lower bounds on View_chips5table concentration columns. The sort
    ''' keys again come from the three dropdowns.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        Dim myConn As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mySelect As String
        Dim stocksqlC As SqlConnection
        Dim stockDA As SqlDataAdapter
        Dim ds As DataSet
        stocksqlC = New SqlConnection(myConn)
        ' No View_value column is selected, yet its INNER JOIN still filters. Together with the >=
        ' tests on avggold columns, a code must exist in both avggold and View_value to be
        ' returned. The tests on avggold三大法人 and View_chips5table likewise drop codes missing from
        ' those objects.
        mySelect = "SELECT DISTINCT 
                            TOP (100) PERCENT View_basicinfo.名稱 AS 股票名稱, View_basicinfo.代號 AS 股票代號, View_basicinfo.成交價, 
                            View_basicinfo.漲跌, View_basicinfo.漲幅, View_basicinfo.總量, linedaysort.站均, avggold.均價黃金交叉次數, 
                            avggold.均量黃金交叉次數, avggold三大法人.三大法人黃金交叉次數, avggold三大法人.外資黃金交叉次數, 
                            avggold三大法人.投信黃金交叉次數, day1kd.k9, day1kd.d9, day1kd.週k9, day1kd.週d9, day1kd.月k9, day1kd.月d9, 
                            day1macd.macd, View_chips5table.集中度1日, View_chips5table.集中度5日, View_chips5table.集中度10日, 
                            View_chips5table.集中度20日, View_chips5table.集中度60日, todaydi.正DI, todaydi.負DI, todaydi.趨向ADX, 
                            todaydi.正趨百分比, todaydi.負趨百分比, todaydi.正負DI百分比, 主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            主力加法人佔股本比彙總.[主力佔股本比%一天], 主力加法人佔股本比彙總.合計一天, 
                            主力加法人佔股本比彙總.合計三天, 主力加法人佔股本比彙總.合計五天, 主力加法人佔股本比彙總.合計十天, 
                            主力加法人佔股本比彙總.合計二十天, 主力加法人佔股本比彙總.合計預設, View_weekequity.近二期增幅, 
                            View_weekequity.近三期增幅, View_weekequity.近四期增幅, View_weekequity.近五期增幅, 
                            View_weekequity.近六期增幅, View_weekequity.近七期增幅, View_weekequity.最新週, avggold融資券.資使用率, 
                            avggold融資券.資使用率黃金交叉次數, avggold融資券.券使用率, avggold融資券.券使用率黃金交叉次數, 
                            avggold融資券.券資比, avggold融資券.券資比黃金交叉次數, avggold.產業分類, avggold.交易所分類, 
                            avggold.股本億, avggold.日期
FROM              avggold INNER JOIN
                            View_value ON avggold.股票代號 = View_value.代號 LEFT OUTER JOIN
                            View_chips5table ON avggold.股票代號 = View_chips5table.代號 RIGHT OUTER JOIN
                            View_basicinfo ON avggold.股票代號 = View_basicinfo.代號 LEFT OUTER JOIN
                            avggold融資券 ON avggold.股票代號 = avggold融資券.代號 LEFT OUTER JOIN
                            View_weekequity ON avggold.股票代號 = View_weekequity.代號 LEFT OUTER JOIN
                            linedaysort ON avggold.股票代號 = linedaysort.代號 LEFT OUTER JOIN
                            day1macd ON avggold.股票代號 = day1macd.股票代號 LEFT OUTER JOIN
                            day1kd ON avggold.股票代號 = day1kd.股票代號 LEFT OUTER JOIN
                            avggold三大法人 ON avggold.股票代號 = avggold三大法人.股票代號 LEFT OUTER JOIN
                            主力加法人佔股本比彙總 ON avggold.股票代號 = 主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            todaydi ON avggold.股票代號 = todaydi.股票代號 LEFT OUTER JOIN
                            trend ON avggold.股票代號 = trend.代號
WHERE (dbo.View_basicinfo.[總量] >=  @volume) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)
                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threetrust) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign) AND (dbo.View_chips5table.集中度1日 > @chips1) AND (dbo.View_chips5table.集中度5日  > @chips60) AND (dbo.View_chips5table.集中度10日  > @chips60) AND (dbo.View_chips5table.集中度20日  > @chips60) AND (dbo.View_chips5table.集中度60日  > @chips60)
ORDER BY " & DescendingOnce(mysort1.SelectedValue, mysort2.SelectedValue, mysort3.SelectedValue)
        stockDA = New SqlDataAdapter(mySelect, stocksqlC)
        stockDA.SelectCommand.Parameters.AddWithValue("@volume", 總量.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        ' The crossing-count tests use >=, so crossprice 3 keeps a stock whose 均價黃金交叉次數 is exactly
        ' 3. Entering 0 keeps any non-NULL count of zero or more.
        stockDA.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        ' three投 feeds @threetrust against 投信黃金交叉次數, and three外 feeds @threeforeign against
        ' 外資黃金交叉次數. Each parameter name here must match its spelling in the statement exactly.
        stockDA.SelectCommand.Parameters.AddWithValue("@threetrust", three投.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        ' The concentration tests are strict. A 集中度1日 equal to the value from chips1 is excluded.
        stockDA.SelectCommand.Parameters.AddWithValue("@chips1", chips1.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@chips60", chips60.Text)
        ds = New DataSet
        ' Every one of the twelve parameters is sent with this call. One unconvertible text box
        ' fails the whole query rather than just skipping its condition.
        stockDA.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        stocksqlC.Close()
        stockDA.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Runs the same screen as Button142 without the View_chips5table conditions. Stocks with no
    ''' View_chips5table row can therefore still be returned, with their concentration columns
    ''' empty.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        Dim myConn As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim mySelect As String
        Dim stocksqlC As SqlConnection
        Dim stockDA As SqlDataAdapter
        Dim ds As DataSet
        stocksqlC = New SqlConnection(myConn)
        ' As in Button142, the WHERE tests avggold, day1macd, day1kd and avggold三大法人 columns,
        ' which turns those LEFT joins into required matches. A code lacking a row in any of them
        ' is left out.
        mySelect = "SELECT DISTINCT 
                            TOP (100) PERCENT View_basicinfo.名稱 AS 股票名稱, View_basicinfo.代號 AS 股票代號, View_basicinfo.成交價, 
                            View_basicinfo.漲跌, View_basicinfo.漲幅, View_basicinfo.總量, linedaysort.站均, avggold.均價黃金交叉次數, 
                            avggold.均量黃金交叉次數, avggold三大法人.三大法人黃金交叉次數, avggold三大法人.外資黃金交叉次數, 
                            avggold三大法人.投信黃金交叉次數, day1kd.k9, day1kd.d9, day1kd.週k9, day1kd.週d9, day1kd.月k9, day1kd.月d9, 
                            day1macd.macd, View_chips5table.集中度1日, View_chips5table.集中度5日, View_chips5table.集中度10日, 
                            View_chips5table.集中度20日, View_chips5table.集中度60日, todaydi.正DI, todaydi.負DI, todaydi.趨向ADX, 
                            todaydi.正趨百分比, todaydi.負趨百分比, todaydi.正負DI百分比, 主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            主力加法人佔股本比彙總.[主力佔股本比%一天], 主力加法人佔股本比彙總.合計一天, 
                            主力加法人佔股本比彙總.合計三天, 主力加法人佔股本比彙總.合計五天, 主力加法人佔股本比彙總.合計十天, 
                            主力加法人佔股本比彙總.合計二十天, 主力加法人佔股本比彙總.合計預設, View_weekequity.近二期增幅, 
                            View_weekequity.近三期增幅, View_weekequity.近四期增幅, View_weekequity.近五期增幅, 
                            View_weekequity.近六期增幅, View_weekequity.近七期增幅, View_weekequity.最新週, avggold融資券.資使用率, 
                            avggold融資券.資使用率黃金交叉次數, avggold融資券.券使用率, avggold融資券.券使用率黃金交叉次數, 
                            avggold融資券.券資比, avggold融資券.券資比黃金交叉次數, avggold.產業分類, avggold.交易所分類, 
                            avggold.股本億, avggold.日期
FROM              avggold INNER JOIN
                            View_value ON avggold.股票代號 = View_value.代號 LEFT OUTER JOIN
                            View_chips5table ON avggold.股票代號 = View_chips5table.代號 RIGHT OUTER JOIN
                            View_basicinfo ON avggold.股票代號 = View_basicinfo.代號 LEFT OUTER JOIN
                            avggold融資券 ON avggold.股票代號 = avggold融資券.代號 LEFT OUTER JOIN
                            View_weekequity ON avggold.股票代號 = View_weekequity.代號 LEFT OUTER JOIN
                            linedaysort ON avggold.股票代號 = linedaysort.代號 LEFT OUTER JOIN
                            day1macd ON avggold.股票代號 = day1macd.股票代號 LEFT OUTER JOIN
                            day1kd ON avggold.股票代號 = day1kd.股票代號 LEFT OUTER JOIN
                            avggold三大法人 ON avggold.股票代號 = avggold三大法人.股票代號 LEFT OUTER JOIN
                            主力加法人佔股本比彙總 ON avggold.股票代號 = 主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            todaydi ON avggold.股票代號 = todaydi.股票代號 LEFT OUTER JOIN
                            trend ON avggold.股票代號 = trend.代號
WHERE (dbo.View_basicinfo.[總量] >=  @volume) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)
                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threetrust) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign)
ORDER BY " & DescendingOnce(mysort1.SelectedValue, mysort2.SelectedValue, mysort3.SelectedValue)
        stockDA = New SqlDataAdapter(mySelect, stocksqlC)
        ' The parameter list must cover every @ name in the statement. This handler adds ten,
        ' matching the ten in its WHERE; adding a condition means adding its parameter here too.
        stockDA.SelectCommand.Parameters.AddWithValue("@volume", 總量.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@threetrust", three投.Text)
        stockDA.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        ds = New DataSet
        ' The filled table replaces whatever any earlier handler bound, since GridViewone is
        ' shared by all five buttons.
        stockDA.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        stocksqlC.Close()
        stockDA.Dispose()
        ds.Dispose()
        ' Each handler ends by showing the grid, whichever search produced its rows.
        GridViewone.Visible = True
    End Sub
End Class
