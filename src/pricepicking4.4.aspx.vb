' Runs stock-screening searches for five buttons on a web page, each executing one SQL Server
' SELECT and showing the rows in the GridViewone grid. Four handlers query avggold joined on the
' stock code with twelve other tables and views, and differ only in their WHERE filters and ORDER
' BY. The fifth, Button140, reads a similar column list from a single source named winnew. Filter
' values are read from the page's controls and passed as query parameters. Only the Button141 sort
' columns become part of the SQL text, and each one passes through SortColumn first. Each click
' builds its own connection, adapter and DataSet, so handlers share only the page's controls.
Imports System.Data.SqlClient

Partial Public Class pricepicking4
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the selected value of a sort DropDownList, but only if some item in that list
    ''' actually has that value. The returned string is always one of the list's own item values.
    ''' Because Button141 concatenates it straight into the ORDER BY text, each item value in
    ''' mysort1, mysort2 and mysort3 must be a column expression that the select list contains.
    ''' </summary>
    Private Function SortColumn(list As Global.System.Web.UI.WebControls.DropDownList) As String
        ' FindByValue matches on the item's value, not its display text. If the posted selection
        ' matches no item, item is Nothing.
        Dim item As Global.System.Web.UI.WebControls.ListItem = list.Items.FindByValue(list.SelectedValue)
        If item Is Nothing Then
            ' The list's ID becomes the exception's parameter name. This shows which of the three
            ' sort lists held the unknown value, and the click fails before any query runs.
            Throw New ArgumentException("Unknown sort column.", list.ID)
        End If
        Return item.Value
    End Function

    ''' <summary>
    ''' Name search: lists every stock whose 名稱 in View_basicinfo contains the text typed in
    ''' TextBox1. Rows are ordered by price golden-cross count, then 股本億, then macd, each highest
    ''' first.
    ''' </summary>
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click
        ' Integrated Security makes the server authenticate the Windows identity the web
        ' application runs under. No user name or password is sent.
        Dim strCn As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myConn As New SqlConnection(strCn)
        ' The RIGHT OUTER JOIN keeps every View_basicinfo row, even when avggold has no row for
        ' that code. The later LEFT JOINs all key on avggold.股票代號, which is NULL for such rows, so
        ' every non-basicinfo column is NULL for them too. The WHERE clause tests only 名稱, so
        ' these rows still appear. A DESC sort in SQL Server puts NULLs last, which places them
        ' after all stocks that have avggold data. LIKE treats % or _ typed by the user as
        ' wildcards.
        Dim strSelect As String = "SELECT DISTINCT 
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


        ' Fill opens the connection itself when it is closed and closes it again afterwards, which
        ' is why the handler never calls Open.
        Dim mydata As New SqlDataAdapter(strSelect, myConn)
        ' The text is sent as a string parameter and concatenated with the % wildcards on the
        ' server. For example, typing 台 matches any name containing 台 anywhere.
        mydata.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds2 As New DataSet
        ' The DataSet holds one table named 名稱. A GridView bound to a DataSet with no DataMember
        ' shows its first table, which is this one.
        mydata.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        myConn.Close()
        mydata.Dispose()
        ds2.Dispose()
        ' Visible is set after binding no matter how many rows came back, so the grid is shown
        ' even when nothing matched.
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Category search: lists rows from winnew whose 產業分類 or 交易所分類 contains the text in kind. Rows
    ''' are ordered by price golden-cross count, then volume golden-cross count, then 站均, each
    ''' highest first.
    ''' </summary>
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click
        Dim strCn As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myConn As New SqlConnection(strCn)
        ' The two LIKE tests are joined by OR, so a row matches if either category contains the
        ' text. A row whose two categories both contain it is still returned only once, because
        ' the row itself is tested once. Columns are selected without table prefixes because only
        ' one source is named.
        Dim strSelect As String = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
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


        Dim mydata As New SqlDataAdapter(strSelect, myConn)
        ' One parameter feeds both LIKE conditions, so a single typed value is searched in both
        ' category columns.
        mydata.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim ds2 As New DataSet
        mydata.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        myConn.Close()
        mydata.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Indicator screen: keeps stocks whose 總量 is at least the 總量 box and whose daily macd, daily
    ''' k9, weekly k9 and monthly k9 each exceed their own box. Results are sorted on the columns
    ''' picked in the three sort lists, in list order.
    ''' </summary>
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click
        Dim strCn As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        ' The three SortColumn calls run while the query text is being built. That happens after
        ' this connection object exists but before any adapter or command does, so an unknown sort
        ' value throws without touching the database.
        Dim myConn As New SqlConnection(strCn)
        ' The query uses SELECT DISTINCT, so SQL Server accepts an ORDER BY column only if it is
        ' in the select list, and each sort list's values must name selected columns. A column
        ' chosen in more than one list is sorted on only once, since SQL Server rejects a
        ' duplicate ORDER BY column. A NULL never passes a > comparison, so stocks without a
        ' day1macd or day1kd row are dropped even though those tables are outer-joined.
        Dim strSelect As String = "SELECT DISTINCT 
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
WHERE (dbo.View_basicinfo.[總量] >=  @total) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd)
ORDER BY " & DescendingOnce(SortColumn(mysort1), SortColumn(mysort2), SortColumn(mysort3))


        ' The sort columns are fixed in the SQL text itself, while the five thresholds below
        ' travel as parameters.
        Dim mydata As New SqlDataAdapter(strSelect, myConn)
        ' Each value is added as the control's string. When it is compared with a non-string
        ' column, the server has to convert it, and text it cannot convert makes Fill throw an
        ' error.
        mydata.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        Dim ds2 As New DataSet
        ' Every handler fills, binds and makes the grid visible in the same order, so a new search
        ' fully replaces the grid's previous rows.
        mydata.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        myConn.Close()
        mydata.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Strict screen: applies the same five thresholds as Button141, plus minimum golden-cross
    ''' counts and chip-concentration floors. Rows are sorted by price golden-cross count, highest
    ''' first, then daily k9, lowest first.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        Dim strCn As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myConn As New SqlConnection(strCn)
        ' Filters on avggold, avggold三大法人 and View_chips5table columns reject NULL, as the macd
        ' and k9 filters do. So a View_basicinfo row with no avggold match, or a stock with no row
        ' in either outer-joined table, never appears here. Example of the sort: stocks with
        ' counts 5, 3 and 3 and k9 values 60, 45 and 20 come out as 5/60, then 3/20, then 3/45.
        Dim strSelect As String = "SELECT DISTINCT 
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
WHERE (dbo.View_basicinfo.[總量] >=  @total) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)
                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threetrust) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign) AND (dbo.View_chips5table.集中度1日 > @chips1) AND (dbo.View_chips5table.集中度5日  > @chips60) AND (dbo.View_chips5table.集中度10日  > @chips60) AND (dbo.View_chips5table.集中度20日  > @chips60) AND (dbo.View_chips5table.集中度60日  > @chips60)
ORDER BY   dbo.avggold.均價黃金交叉次數 desc, dbo.day1kd.k9 ASC"


        Dim mydata As New SqlDataAdapter(strSelect, myConn)
        mydata.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        ' The golden-cross thresholds use >=, so a box value of 0 still keeps stocks whose count
        ' is 0. The macd, k9 and concentration thresholds use a strict >.
        mydata.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        ' The 投信 and 外資 counts each have their own box, separate from the combined
        ' three-institution count checked against @three.
        mydata.SelectCommand.Parameters.AddWithValue("@threetrust", three投.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        ' chips1 bounds only 集中度1日.
        mydata.SelectCommand.Parameters.AddWithValue("@chips1", chips1.Text)
        ' chips60 is the single threshold for all four of 集中度5日, 集中度10日, 集中度20日 and 集中度60日, so one
        ' value bounds every longer window.
        mydata.SelectCommand.Parameters.AddWithValue("@chips60", chips60.Text)
        Dim ds2 As New DataSet
        mydata.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        myConn.Close()
        mydata.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Screen on indicators and golden-crosses: the same as Button142 without the
    ''' chip-concentration floors. Rows are ordered by price golden-cross count, then volume
    ''' golden-cross count, then 站均, each highest first.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        Dim strCn As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myConn As New SqlConnection(strCn)
        ' Because no chip column is filtered here, stocks with no View_chips5table row can pass,
        ' with NULL concentration columns. A NULL macd, k9 or golden-cross count still excludes
        ' the stock.
        Dim strSelect As String = "SELECT DISTINCT 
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
WHERE (dbo.View_basicinfo.[總量] >=  @total) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)
                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threetrust) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign)
ORDER BY   dbo.avggold.均價黃金交叉次數 desc, dbo.avggold.均量黃金交叉次數 desc, dbo.linedaysort.站均 desc"


        Dim mydata As New SqlDataAdapter(strSelect, myConn)
        mydata.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        ' These five parameters match those of Button142 one for one, so the same boxes drive both
        ' screens and give the same results apart from the chip filters and the sort order.
        mydata.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@threetrust", three投.Text)
        mydata.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        Dim ds2 As New DataSet
        ' The table name 名稱 is reused by every handler. The grid therefore binds each result set
        ' the same way, whatever filter produced it.
        mydata.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        myConn.Close()
        mydata.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True
    End Sub
End Class
