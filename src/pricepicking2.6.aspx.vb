Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.DataVisualization.Charting
Imports System.Web.UI.WebControls

Partial Public Class pricepicking2
    Inherits System.Web.UI.Page

    '標準差表格顯示
    Sub 表格資料2()
        ' Reads the start value with Val, which parses leading digits and returns 0 for
        ' non-numeric text. A blank 起日 therefore becomes 0, and every 標準差資訊2 row for the name
        ' passes the 日期 >= @startday test.
        Dim connectionString As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim connection As New SqlConnection(connectionString)
        ' ROW_NUMBER numbers the joined rows by 日期 as X軸 1, 2, 3 and so on. The INNER JOIN on both
        ' 代號 and 日期 drops any 標準差資訊2 day that has no basicinfo row for the same code and date.
        Dim sqlString As String = "SELECT          標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, 
                            標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, 
                            標準差資訊2.五十日均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限, 標準差資訊2.均量下限, 
                            標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸
FROM              標準差資訊2 INNER JOIN
                            basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期
WHERE          (標準差資訊2.日期 >=  @startday) AND (標準差資訊2.名稱 = @name)
order by X軸 asc"
        Dim adapter As New SqlDataAdapter(sqlString, connection)
        adapter.SelectCommand.Parameters.AddWithValue("@startday", Val(起日.Text))
        ' If Session("charname") is Nothing, the If operator supplies an empty string, so the
        ' parameter is never null. No stored 名稱 matches the empty string, so the grid binds zero
        ' rows.
        adapter.SelectCommand.Parameters.AddWithValue("@name", If(Session("charname"), ""))
        Dim dset As New DataSet
        ' Fill opens the closed connection itself and closes it again when done. The later Close
        ' call therefore finds it already closed.
        adapter.Fill(dset, "名稱")

        GridView3.DataSource = dset
        GridView3.DataBind()

        connection.Close()
        adapter.Dispose()
        dset.Dispose()

    End Sub

    ''' <summary>
    ''' Builds the winnew screening grid. The joined table is whatever name SortColumn returns for
    ''' DropDownList3's selection. Rows are kept only where the a2 code matches winnew's 股票代號, then
    ''' sorted by the price, volume and macd counts, each descending.
    ''' </summary>
    Protected Sub myselfselect_Click(sender As Object, e As EventArgs) Handles myselfselect.Click
        Dim mysql As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(mysql)
        ' The table name is joined into the SQL text rather than passed as a parameter, because
        ' SQL parameters can only carry values, not identifiers. The query has no date or volume
        ' filter, so every joined row is returned.
        Dim mycommand As String = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 
                            集中度60日, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, [三大法人佔股本比%一天], 
                            [主力佔股本比%一天], 合計一天, 法人三天, 主力三天, 合計三天, 法人五天, 主力五天, 合計五天, 法人十天, 主力十天, 
                            合計十天, 法人二十天, 主力二十天, 合計二十天, 法人預設, 主力預設, 合計預設, 一週庫存比率, 二週庫存比率, 
                            三週庫存比率, 四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, 近二期增幅, 近三期增幅, 近四期增幅, 
                            近五期增幅, 近六期增幅, 近七期增幅, 最新週, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 
                            券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, 股本億, 日期
FROM              winnew as a1  INNER JOIN " & SortColumn(DropDownList3) & " as a2 ON a1.股票代號 = a2.代號
ORDER BY   a1.均價黃金交叉次數 DESC, a1.均量黃金交叉次數 DESC, a1.macd DESC"


        Dim sda As New SqlDataAdapter(mycommand, conn)
        Dim dset As New DataSet
        sda.Fill(dset, "名稱")

        GridViewone.DataSource = dset
        GridViewone.DataBind()
        conn.Close()
        sda.Dispose()
        dset.Dispose()

        ' The grid is made visible only after a successful bind. If Fill throws, the method stops
        ' before this line and the grid keeps its earlier visibility.
        GridViewone.Visible = True

    End Sub


    ''' <summary>
    ''' Builds the OBV chart and table, then stores "myobv" under Session("mykind") so later
    ''' requests in the same session can tell which chart was last requested.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        obv()
        Session("mykind") = "myobv"
    End Sub

    Sub obv()
        SqlDataSource1.SelectCommand = "SELECT          obvdate.名稱, obvdate.代號, obvdate.今天成交價 AS 成交價, obvdate.obv成交量 AS OBV, obvday34avg.day34avg as 三十四日均線, 
                            obvdate.日期, basicinfo.總量 AS 成交量, ROW_NUMBER() OVER (ORDER BY obvdate.日期) AS X軸
FROM              obvdate INNER JOIN
                            basicinfo ON obvdate.代號 = basicinfo.代號 AND obvdate.日期 = basicinfo.日期 LEFT OUTER JOIN
                            obvday34avg ON obvdate.代號 = obvday34avg.代號 AND obvdate.日期 = obvday34avg.日期
WHERE          (obvdate.日期 >=  @startday) AND (obvdate.名稱 = @name)
order by X軸 asc"
        設定圖表參數()
        ' Every series uses X軸, the row number, rather than 日期. Points are therefore spaced
        ' evenly, one per trading row, with no gaps for dates that are missing.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "成交量"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "OBV"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "成交價"
        chart1.Series("Series4").XValueMember = "X軸"
        ' 三十四日均線 comes through a LEFT OUTER JOIN. Dates with no obvday34avg row still appear, with
        ' a null value for this series.
        chart1.Series("Series4").YValueMembers = "三十四日均線"

        chart1.Series("Series1").LegendText = "成交量"
        chart1.Series("Series2").LegendText = "OBV看轉折"
        chart1.Series("Series3").LegendText = "成交價"
        chart1.Series("Series4").LegendText = "三十四日均線"

        obv表格資料()
        ' When 不顯示 is checked, all four series print their point values as labels; when it is
        ' unchecked, labels are turned off.
        If 不顯示.Checked = True Then
            chart1.Series("Series1").IsValueShownAsLabel = True
            chart1.Series("Series2").IsValueShownAsLabel = True
            chart1.Series("Series3").IsValueShownAsLabel = True
            chart1.Series("Series4").IsValueShownAsLabel = True
        Else
            chart1.Series("Series1").IsValueShownAsLabel = False
            chart1.Series("Series2").IsValueShownAsLabel = False
            chart1.Series("Series3").IsValueShownAsLabel = False
            chart1.Series("Series4").IsValueShownAsLabel = False
        End If
        ' In obv表格資料's query 名稱 is the first column, so cell 0 supplies the stock name here. The
        ' obva and Macdj tables put 自動編號 first, which is why they read cell 1. With no rows the
        ' title is left unchanged.
        If GridView3.Rows.Count > 0 Then chart1.Titles("Title1").Text = GridView3.Rows(0).Cells(0).Text & "(OBV量能潮與成交價 成交量 34日均線)"
        ' The string "false" is converted by VB to the Boolean False. Focusing movetextbox
        ' afterwards lets the browser move to that control after the postback.
        Me.MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()
    End Sub

    ''' <summary>
    ''' Runs the same query text that obv gives SqlDataSource1, with the same start value and
    ''' TextBox1 name. The grid and the chart therefore list the same rows in the same X軸 order.
    ''' </summary>
    Sub obv表格資料()
        Dim connectionString As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim connection As New SqlConnection(connectionString)
        Dim sqlString As String = "SELECT          obvdate.名稱, obvdate.代號, obvdate.今天成交價 AS 成交價, obvdate.obv成交量 AS OBV, obvday34avg.day34avg as 三十四日均線, 
                            obvdate.日期, basicinfo.總量 AS 成交量, ROW_NUMBER() OVER (ORDER BY obvdate.日期) AS X軸
FROM              obvdate INNER JOIN
                            basicinfo ON obvdate.代號 = basicinfo.代號 AND obvdate.日期 = basicinfo.日期 LEFT OUTER JOIN
                            obvday34avg ON obvdate.代號 = obvday34avg.代號 AND obvdate.日期 = obvday34avg.日期
WHERE          (obvdate.日期 >=  @startday) AND (obvdate.名稱 = @name)
order by X軸 asc"
        Dim adapter As New SqlDataAdapter(sqlString, connection)
        adapter.SelectCommand.Parameters.AddWithValue("@startday", Val(起日.Text))
        adapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim dset As New DataSet
        adapter.Fill(dset, "名稱")

        GridView3.DataSource = dset
        GridView3.DataBind()

        connection.Close()
        adapter.Dispose()
        dset.Dispose()

    End Sub

    ''' <summary>
    ''' Lists stocks on the newest basicinfo date, ranked by how far the latest OBV increase sits
    ''' from its 34-day average.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        Dim mysql As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(mysql)
        ' 近五期增量平均 is the rounded mean of the last five increments; for example, 10, 20, 30, 40 and
        ' 50 give 30. The 乖離率 is (近1期obv − day34avg) / day34avg × 100, rounded to two places; for
        ' example, 150 against 100 gives 50.00.
        Dim mycommand As String = "SELECT          obvdatechange.名稱, obvdatechange.代號, obvdatechange.成交價, obvdatechange.漲幅, obvdatechange.總量, 
                            obvday34avg.day34avg AS OBV34日均線, 
                            ROUND((obvdatechange.近1期obv + obvdatechange.近2期obv + obvdatechange.近3期obv + obvdatechange.近4期obv
                             + obvdatechange.近5期obv) / 5, 0) AS 近五期增量平均, 
                             (ROUND((obvdatechange.近1期obv + obvdatechange.近2期obv + obvdatechange.近3期obv + obvdatechange.近4期obv
                             + obvdatechange.近5期obv) / 5, 0) - obvday34avg.day34avg)  AS [5日增量平均-34日均], 
                            ROUND((obvdatechange.近1期obv - obvday34avg.day34avg) / obvday34avg.day34avg * 100, 2) 
                            AS [本期增量與34日均線乖離率%], obvdatechange.產業分類, obvdatechange.交易所分類, obvdatechange.股本億, 
                            obvdatechange.日期, obvdatechange.近1期obv as 近1期obv增量, obvdatechange.近2期obv, obvdatechange.近3期obv, 
                            obvdatechange.近4期obv, obvdatechange.近5期obv, obvdatechange.近6期obv, obvdatechange.近7期obv, 
                            obvdatechange.近8期obv
FROM              obvdatechange LEFT OUTER JOIN
                            obvday34avg ON obvdatechange.日期 = obvday34avg.日期 AND obvdatechange.代號 = obvday34avg.代號
WHERE          (obvdatechange.總量 >= @totalvol) AND (obvday34avg.day34avg > 0) and (obvdatechange.日期 = (SELECT TOP (1) 日期 FROM dbo.basicinfo order by 日期 desc)) 
ORDER BY   [本期增量與34日均線乖離率%] DESC"

        ' The day34avg > 0 condition keeps the 乖離率 divisor from being zero. It also removes rows
        ' where the LEFT OUTER JOIN found no average, because a comparison with null is never
        ' true.
        Dim sda As New SqlDataAdapter(mycommand, conn)
        ' 總量 sets the minimum volume. Blank or non-numeric text becomes 0 through Val, which lets
        ' every volume through.
        sda.SelectCommand.Parameters.AddWithValue("@totalvol", Val(總量.Text))
        Dim dset As New DataSet
        sda.Fill(dset, "名稱")

        GridViewone.DataSource = dset
        GridViewone.DataBind()
        conn.Close()
        sda.Dispose()
        dset.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Builds the net-volume OBV chart and stores "myobva" under Session("mykind").
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        obva()
        Session("mykind") = "myobva"
    End Sub

    ''' <summary>
    ''' Follows the same sequence as obv but reads obvdatea and has no 34-day average. Only three
    ''' series carry data.
    ''' </summary>
    Sub obva()
        SqlDataSource1.SelectCommand = "SELECT          obvdatea.名稱, obvdatea.代號, obvdatea.今天成交價 as 成交價, obvdatea.obv成交量 as OBV, obvdatea.日期, 
                            basicinfo.總量 as 成交量, ROW_NUMBER() OVER (ORDER BY obvdatea.日期) AS X軸
FROM              obvdatea INNER JOIN
                            basicinfo ON obvdatea.代號 = basicinfo.代號 AND obvdatea.日期 = basicinfo.日期
WHERE          (obvdatea.日期 >=  @startday) AND (obvdatea.名稱 = @name)
order by X軸 asc"
        設定圖表參數()
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "成交量"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "OBV"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "成交價"
        ' Series4 is cleared by giving it empty member names, so it binds nothing. Its legend text
        ' is not reset here and keeps whatever it was last set to.
        chart1.Series("Series4").XValueMember = ""
        chart1.Series("Series4").YValueMembers = ""

        chart1.Series("Series1").LegendText = "成交量"
        chart1.Series("Series2").LegendText = "OBV多空淨額法"
        chart1.Series("Series3").LegendText = "成交價"

        obva表格資料()
        If 不顯示.Checked = True Then
            chart1.Series("Series1").IsValueShownAsLabel = True
            chart1.Series("Series2").IsValueShownAsLabel = True
            chart1.Series("Series3").IsValueShownAsLabel = True
            chart1.Series("Series4").IsValueShownAsLabel = True
        Else
            chart1.Series("Series1").IsValueShownAsLabel = False
            chart1.Series("Series2").IsValueShownAsLabel = False
            chart1.Series("Series3").IsValueShownAsLabel = False
            chart1.Series("Series4").IsValueShownAsLabel = False
        End If
        ' Cell 1 holds 名稱 because obva表格資料's query puts 自動編號 in the first column.
        If GridView3.Rows.Count > 0 Then chart1.Titles("Title1").Text = GridView3.Rows(0).Cells(1).Text & "(OBV量能潮多空淨額法_收盤價 與成交價 成交量)"
        Me.MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()
    End Sub

    ''' <summary>
    ''' Uses the same rows as obva's chart query with 自動編號 added at the front. That extra column
    ''' shifts 名稱 to the second cell.
    ''' </summary>
    Sub obva表格資料()
        Dim connectionString As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim connection As New SqlConnection(connectionString)
        Dim sqlString As String = "SELECT    obvdatea.自動編號, obvdatea.名稱, obvdatea.代號, obvdatea.今天成交價 as 成交價, obvdatea.obv成交量 as OBV, obvdatea.日期, 
                            basicinfo.總量 as 成交量, ROW_NUMBER() OVER (ORDER BY obvdatea.日期) AS X軸
FROM              obvdatea INNER JOIN
                            basicinfo ON obvdatea.代號 = basicinfo.代號 AND obvdatea.日期 = basicinfo.日期
WHERE          (obvdatea.日期 >=  @startday) AND (obvdatea.名稱 = @name)
order by X軸 asc"
        Dim adapter As New SqlDataAdapter(sqlString, connection)
        adapter.SelectCommand.Parameters.AddWithValue("@startday", Val(起日.Text))
        adapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim dset As New DataSet
        adapter.Fill(dset, "名稱")

        GridView3.DataSource = dset
        GridView3.DataBind()

        connection.Close()
        adapter.Dispose()
        dset.Dispose()

    End Sub

    ''' <summary>
    ''' Builds the KDJ J-value and macd chart and stores "mymacdjchart" under Session("mykind").
    ''' </summary>
    Protected Sub 計算61_Click(sender As Object, e As EventArgs) Handles 計算61.Click

        Macdjchart()
        Session("mykind") = "mymacdjchart"
    End Sub

    ''' <summary>
    ''' Joins RSVdate to macdchartable on code and date, so only days present in both tables are
    ''' plotted. Only Series1 and Series2 are mapped; the other two are cleared.
    ''' </summary>
    Sub Macdjchart()
        SqlDataSource1.SelectCommand = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量 as 成交量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as 當日J值, dbo.macdchartable.macd as macd, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              dbo.macdchartable INNER JOIN  dbo.RSVdate ON dbo.macdchartable.股票代號 = dbo.RSVdate.代號 AND dbo.macdchartable.日期 = dbo.RSVdate.日期
WHERE          (dbo.RSVdate.日期 >=  @startday) AND (dbo.RSVdate.名稱 = @name)
order by X軸 asc"
        設定圖表參數()
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "當日J值"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "macd"
        ' Clearing Series3 and Series4 stops price or average data left from an earlier chart
        ' being bound again. Without this, those series would keep the column names set by obv or
        ' obva.
        chart1.Series("Series3").XValueMember = ""
        chart1.Series("Series3").YValueMembers = ""
        chart1.Series("Series4").XValueMember = ""
        chart1.Series("Series4").YValueMembers = ""

        chart1.Series("Series1").LegendText = "kdj中的 j值"
        chart1.Series("Series2").LegendText = "macd紅綠棒的值"

        Macdj表格資料()
        If 不顯示.Checked = True Then
            chart1.Series("Series1").IsValueShownAsLabel = True
            chart1.Series("Series2").IsValueShownAsLabel = True
            chart1.Series("Series3").IsValueShownAsLabel = True
            chart1.Series("Series4").IsValueShownAsLabel = True
        Else
            chart1.Series("Series1").IsValueShownAsLabel = False
            chart1.Series("Series2").IsValueShownAsLabel = False
            chart1.Series("Series3").IsValueShownAsLabel = False
            chart1.Series("Series4").IsValueShownAsLabel = False
        End If
        ' Cell 1 is 名稱 because Macdj表格資料's query starts with 自動編號.
        If GridView3.Rows.Count > 0 Then chart1.Titles("Title1").Text = GridView3.Rows(0).Cells(1).Text & "(kdj中的j值 + macd紅綠棒的值)"
        Me.MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()

    End Sub

    ''' <summary>
    ''' Uses the same join and filters as Macdjchart, with 自動編號 added as the first column and the
    ''' original column names kept instead of the chart's aliases.
    ''' </summary>
    Sub Macdj表格資料()
        Dim connectionString As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim connection As New SqlConnection(connectionString)
        Dim sqlString As String = "SELECT   dbo.RSVdate.自動編號,dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值, dbo.macdchartable.macd, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              dbo.macdchartable INNER JOIN
                            dbo.RSVdate ON dbo.macdchartable.股票代號 = dbo.RSVdate.代號 AND 
                            dbo.macdchartable.日期 = dbo.RSVdate.日期
WHERE          (dbo.RSVdate.日期 >=  @startday) AND (dbo.RSVdate.名稱 = @name)
order by X軸 asc"
        Dim adapter As New SqlDataAdapter(sqlString, connection)
        adapter.SelectCommand.Parameters.AddWithValue("@startday", Val(起日.Text))
        adapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim dset As New DataSet
        adapter.Fill(dset, "名稱")

        GridView3.DataSource = dset
        GridView3.DataBind()

        connection.Close()
        adapter.Dispose()
        dset.Dispose()

    End Sub

    ''' <summary>
    ''' Screens stocks by volume, a macd range and a J-value range, limited to dates no earlier than
    ''' a cutoff that the nested subquery derives from basicinfo.
    ''' </summary>
    Protected Sub 計算62_Click(sender As Object, e As EventArgs) Handles 計算62.Click
        Dim mysql As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(mysql)
        ' The cutoff is the oldest 日期 among the 4560 most recent basicinfo rows. These are rows,
        ' not distinct dates; if basicinfo held 3 rows per date, TOP (6) would reach back only 2
        ' dates. The outer TOP (1) lookup returns that same date value.
        Dim mycommand As String = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as J值, dbo.macdchartable.macd as macd紅綠值, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              dbo.macdchartable INNER JOIN
                            dbo.RSVdate ON dbo.macdchartable.股票代號 = dbo.RSVdate.代號 AND 
                            dbo.macdchartable.日期 = dbo.RSVdate.日期

WHERE          (dbo.RSVdate.總量 >= @totalvol) and ((dbo.macdchartable.macd >= @macdmin) AND (dbo.macdchartable.macd <= @macdmax) AND (dbo.RSVdate.當日J值 >= @jmin) AND 
                            (dbo.RSVdate.當日J值 <= @jmax) and (dbo.macdchartable.日期 >= (SELECT          TOP (1) 日期
FROM              dbo.basicinfo
WHERE          (日期 =
                                (SELECT          MIN(日期) AS firstday
                                  FROM               (SELECT          TOP (4560) 日期
                                                               FROM               dbo.basicinfo AS basicinfo_1
                                                               ORDER BY    日期 DESC) AS line5))
ORDER BY   代號 DESC, 日期 DESC))
)
ORDER BY   dbo.macdchartable.日期 desc,dbo.macdchartable.macd asc"

        Dim sda As New SqlDataAdapter(mycommand, conn)
        ' The text boxes map to parameters as follows: daymacd is the macd minimum, daykd the macd
        ' maximum, weekkd the J minimum and monthkd the J maximum. Both ranges include their end
        ' points.
        sda.SelectCommand.Parameters.AddWithValue("@totalvol", Val(總量.Text))
        sda.SelectCommand.Parameters.AddWithValue("@macdmin", Val(daymacd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@macdmax", Val(daykd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@jmin", Val(weekkd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@jmax", Val(monthkd.Text))
        Dim dset As New DataSet
        sda.Fill(dset, "名稱")

        GridViewone.DataSource = dset
        GridViewone.DataBind()
        conn.Close()
        sda.Dispose()
        dset.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Works like 計算62, except that topno1 sets how many recent basicinfo rows define the date
    ''' cutoff, in place of the fixed count.
    ''' </summary>
    Protected Sub 計算63_Click(sender As Object, e As EventArgs) Handles 計算63.Click
        Dim mysql As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(mysql)
        Dim mycommand As String = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as J值, dbo.macdchartable.macd as macd紅綠值, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              dbo.macdchartable INNER JOIN
                            dbo.RSVdate ON dbo.macdchartable.股票代號 = dbo.RSVdate.代號 AND 
                            dbo.macdchartable.日期 = dbo.RSVdate.日期

WHERE          (dbo.RSVdate.總量 >= @totalvol) and ((dbo.macdchartable.macd >= @macdmin) AND (dbo.macdchartable.macd <= @macdmax) AND (dbo.RSVdate.當日J值 >= @jmin) AND 
                            (dbo.RSVdate.當日J值 <= @jmax) and (dbo.macdchartable.日期 >= (SELECT          TOP (1) 日期
FROM              dbo.basicinfo
WHERE          (日期 =
                                (SELECT          MIN(日期) AS firstday
                                  FROM               (SELECT          TOP (@topno) 日期
                                                               FROM               dbo.basicinfo AS basicinfo_1
                                                               ORDER BY    日期 DESC) AS line5))
ORDER BY   代號 DESC, 日期 DESC))
)
ORDER BY   dbo.macdchartable.日期 desc,dbo.macdchartable.macd asc"


        Dim sda As New SqlDataAdapter(mycommand, conn)
        sda.SelectCommand.Parameters.AddWithValue("@totalvol", Val(總量.Text))
        sda.SelectCommand.Parameters.AddWithValue("@macdmin", Val(daymacd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@macdmax", Val(daykd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@jmin", Val(weekkd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@jmax", Val(monthkd.Text))
        ' CLng rounds the Val result to the nearest integer, with halves going to the even
        ' integer, so 12.6 becomes 13 and 12.5 becomes 12. A blank entry gives TOP (0). Then MIN
        ' returns null, the date test is never true, and the grid shows no rows.
        sda.SelectCommand.Parameters.AddWithValue("@topno", CLng(Val(topno1.Text)))
        Dim dset As New DataSet
        sda.Fill(dset, "名稱")

        GridViewone.DataSource = dset
        GridViewone.DataBind()
        conn.Close()
        sda.Dispose()
        dset.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Applies the 計算62 filters and also requires positive rsvjasc.J值day1, J值day2 and J值day3 for
    ''' the stock.
    ''' </summary>
    Protected Sub 計算64_Click(sender As Object, e As EventArgs) Handles 計算64.Click
        Dim mysql As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(mysql)
        ' rsvjasc is joined on 代號 alone, not on date. Each result row is therefore repeated once
        ' for every rsvjasc row that shares its code.
        Dim mycommand As String = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as J值, dbo.macdchartable.macd as macd紅綠值, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              macdchartable INNER JOIN
                            RSVdate ON macdchartable.股票代號 = RSVdate.代號 AND macdchartable.日期 = RSVdate.日期 INNER JOIN
                            rsvjasc ON macdchartable.股票代號 = rsvjasc.代號

WHERE          (dbo.RSVdate.總量 >= @totalvol) and ((dbo.macdchartable.macd >= @macdmin) AND (dbo.macdchartable.macd <= @macdmax) AND (dbo.RSVdate.當日J值 >= @jmin) AND 
                            (dbo.RSVdate.當日J值 <= @jmax) and (dbo.macdchartable.日期 >= (SELECT          TOP (1) 日期
FROM              dbo.basicinfo
WHERE          (日期 =
                                (SELECT          MIN(日期) AS firstday
                                  FROM               (SELECT          TOP (4560) 日期
                                                               FROM               dbo.basicinfo AS basicinfo_1
                                                               ORDER BY    日期 DESC) AS line5))
ORDER BY   代號 DESC, 日期 DESC))
)  AND (rsvjasc.J值day1 > 0) AND 
                            (rsvjasc.J值day2 > 0) AND (rsvjasc.J值day3 > 0)
ORDER BY   dbo.macdchartable.日期 desc,dbo.macdchartable.macd asc"


        Dim sda As New SqlDataAdapter(mycommand, conn)
        sda.SelectCommand.Parameters.AddWithValue("@totalvol", Val(總量.Text))
        sda.SelectCommand.Parameters.AddWithValue("@macdmin", Val(daymacd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@macdmax", Val(daykd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@jmin", Val(weekkd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@jmax", Val(monthkd.Text))
        Dim dset As New DataSet
        sda.Fill(dset, "名稱")

        GridViewone.DataSource = dset
        GridViewone.DataBind()
        conn.Close()
        sda.Dispose()
        dset.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Applies the 計算62 filters and also requires rsvjasc.J值過高 to be greater than 0, using the same
    ''' code-only join as 計算64.
    ''' </summary>
    Protected Sub 計算65_Click(sender As Object, e As EventArgs) Handles 計算65.Click
        Dim mysql As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As New SqlConnection(mysql)
        Dim mycommand As String = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as J值, dbo.macdchartable.macd as macd紅綠值, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              macdchartable INNER JOIN
                            RSVdate ON macdchartable.股票代號 = RSVdate.代號 AND macdchartable.日期 = RSVdate.日期 INNER JOIN
                            rsvjasc ON macdchartable.股票代號 = rsvjasc.代號

WHERE          (dbo.RSVdate.總量 >= @totalvol) and ((dbo.macdchartable.macd >= @macdmin) AND (dbo.macdchartable.macd <= @macdmax) AND (dbo.RSVdate.當日J值 >= @jmin) AND 
                            (dbo.RSVdate.當日J值 <= @jmax) and (dbo.macdchartable.日期 >= (SELECT          TOP (1) 日期
FROM              dbo.basicinfo
WHERE          (日期 =
                                (SELECT          MIN(日期) AS firstday
                                  FROM               (SELECT          TOP (4560) 日期
                                                               FROM               dbo.basicinfo AS basicinfo_1
                                                               ORDER BY    日期 DESC) AS line5))
ORDER BY   代號 DESC, 日期 DESC)))  AND (rsvjasc.J值過高 > 0)
ORDER BY   dbo.macdchartable.日期 desc,dbo.macdchartable.macd asc"


        Dim sda As New SqlDataAdapter(mycommand, conn)
        sda.SelectCommand.Parameters.AddWithValue("@totalvol", Val(總量.Text))
        sda.SelectCommand.Parameters.AddWithValue("@macdmin", Val(daymacd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@macdmax", Val(daykd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@jmin", Val(weekkd.Text))
        sda.SelectCommand.Parameters.AddWithValue("@jmax", Val(monthkd.Text))
        Dim dset As New DataSet
        sda.Fill(dset, "名稱")

        GridViewone.DataSource = dset
        GridViewone.DataBind()
        conn.Close()
        sda.Dispose()
        dset.Dispose()

        GridViewone.Visible = True
    End Sub

    Private Sub 設定圖表參數()
        SqlDataSource1.SelectParameters.Clear()
        ' The start value is passed as text and typed Double, so SqlDataSource converts it back to
        ' a number. Blank input becomes "0".
        SqlDataSource1.SelectParameters.Add("startday", TypeCode.Double, CStr(Val(起日.Text)))
        SqlDataSource1.SelectParameters.Add("name", TextBox1.Text)
    End Sub

    ''' <summary>
    ''' Resets the screening inputs to minimum volume 100, macd from 0 to 50 and J from 0 to 50. VB
    ''' converts each number to its string form when it is assigned to Text.
    ''' </summary>
    Protected Sub 計算66_Click(sender As Object, e As EventArgs) Handles 計算66.Click
        總量.Text = 100
        daymacd.Text = 0
        daykd.Text = 50
        weekkd.Text = 0
        monthkd.Text = 50

    End Sub

    Protected Sub Button137_Click(sender As Object, e As EventArgs) Handles Button137.Click
        ' Appends Session("名稱") to the query string without encoding. If the session value is
        ' Nothing, the concatenation adds an empty string.
        Dim myssstr As String = "http://203.0.113.10:8888/fishnew5/trend.aspx?stockname=" & Session("名稱")
        ' Passing False stops Response.End from being called, so the redirect does not abort the
        ' thread. The rest of the page lifecycle still runs after this line.
        Response.Redirect(myssstr, False)

    End Sub


End Class
