' Searches stock data held in SQL Server and shows it in GridViewone, GridView3 and chart1. The
' search buttons fill GridViewone by name, by category or by indicator thresholds. Selecting a row
' there puts the stock's name and code into Session and TextBox1, points the report links at that
' code, and redraws the chart for the mode kept in Session("mykind"). The average-price chart
' takes its start date from 起日, which 計算日期 fills, and its name from TextBox1; 表格資料1 binds the same
' rows into GridView3. 秀圖 and 表格資料 instead chart and tabulate holding ratios for the name stored
' in Session("stockname").
Imports Omu.ValueInjecter.Injection
Imports System.Data.SqlClient
Imports System.Web.UI.DataVisualization.Charting
Imports System.Data.OleDb
Imports System.Sql
Imports System.EventArgs
Imports Excel = Microsoft.Office.Interop.Excel
Imports Word = Microsoft.Office.Interop.Word
Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Public Class pricepicking2
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Paging stays on and each page holds up to 3000 rows; no rows are dropped, they are only
    ''' split across pages.
    ''' </summary>
    Protected Sub Button88_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button88.Click
        GridView2.AllowPaging = True '開啟分頁
        GridView2.PageSize = 3000
        GridView2.AllowPaging = True '開啟分頁
        GridView2.PageSize = 3000
    End Sub

    Protected Sub Button93_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button93.Click
        ' OrElse keeps CInt from running on text that is not numeric. IsNumeric accepts decimals,
        ' and CInt rounds half to even: "2.5" becomes 2, "0.6" becomes 1 and passes, and "0.4"
        ' becomes 0 and returns. A number beyond the Integer range passes IsNumeric and then makes
        ' CInt throw OverflowException.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub
        GridView2.AllowPaging = True '開啟分頁
        ' Text that is not a number of at least 1 leaves the paging as it was.
        GridView2.PageSize = CInt(TextBox11.Text)
        GridView2.AllowPaging = True '開啟分頁
        GridView2.PageSize = CInt(TextBox11.Text)
    End Sub


    ''' <summary>
    ''' Charts three holding-ratio columns for the stock named in Session("stockname"), which
    ''' GridViewone_SelectedIndexChanging sets. It then fills GridView3 with the same rows through
    ''' 表格資料.
    ''' </summary>
    Sub 秀圖()
        chart1.Visible = True
        Dim ConStr As String = "Data Source=sqlhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim Con As SqlConnection = New SqlConnection(ConStr)
        Dim SqlStr As String
        ' The three views are joined on both code and date, so only dates present in all three
        ' give a point. ROW_NUMBER numbers the rows by 自動編號 to make an evenly spaced X axis: rows
        ' numbered 7, 12 and 30 plot at X = 1, 2 and 3, whatever gaps lie between their dates.
        SqlStr = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"
        ' The connection is closed when Fill runs, so the adapter opens it for the fill and closes
        ' it again afterwards.
        Dim Sda As SqlDataAdapter = New SqlDataAdapter(SqlStr, Con)
        Sda.SelectCommand.Parameters.AddWithValue("@stockname", Convert.ToString(Session("stockname")))
        Dim ds As DataSet = New DataSet
        Sda.Fill(ds, "名稱")
        ' Series1 plots the 1000張以上 ratio, Series2 the 400張以上 ratio and Series3 the 20張以下 ratio,
        ' all against the same X軸 row number.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        ' The DataSet holds only the one table filled above, and the chart binds to that table.
        chart1.DataSource = ds
        chart1.DataBind()
        Con.Close()
        表格資料()
    End Sub
    ''' <summary>
    ''' Runs the same query as 秀圖, but qualifies the ORDER BY column with its view. It makes its own
    ''' round trip to fill GridView3, so the table and the chart come from two separate reads.
    ''' </summary>
    Public Sub 表格資料()

        Dim ConStr As String = "Data Source=sqlhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim Con As SqlConnection = New SqlConnection(ConStr)
        Dim SqlStr As String
        SqlStr = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim Sda As SqlDataAdapter = New SqlDataAdapter(SqlStr, Con)
        Sda.SelectCommand.Parameters.AddWithValue("@stockname", Convert.ToString(Session("stockname")))
        Dim ds As DataSet = New DataSet
        Sda.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        Con.Close()
        Sda.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Sets 起日 to the earliest 時間戳記 among the rows with the highest 識別碼, and myprictquery and 表格資料1
    ''' later use that value as their start date.
    ''' </summary>
    Public Sub 計算日期()

        Dim sqlstr As String = ""
        ' An aggregate with no GROUP BY returns exactly one row even when the view is empty, in
        ' which case the value is NULL. That guarantees GridView4 a row 0 to read below.
        sqlstr = "SELECT MIN(時間戳記) AS 三天 FROM(SELECT TOP (105750) 時間戳記 From dbo.View_poem1_stock Order By 識別碼 DESC) As line3"

        Dim datasource3 As New SqlDataSource()
        datasource3.ConnectionString = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=False;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
        datasource3.SelectCommand = sqlstr
        ' DataSet mode makes Select return a DataView, which the CType below depends on.
        datasource3.DataSourceMode = SqlDataSourceMode.DataSet
        'DataSourceSelectArguments 類別代表資料繫結控制項可用以請求 資料的機制。
        Dim objArguments3 As DataSourceSelectArguments = New DataSourceSelectArguments()
        Dim dview3 As DataView = CType(datasource3.Select(objArguments3), DataView)
        'Bind to GridView control
        GridView4.DataSource = dview3
        ' The value is read back from the bound grid's first cell, so 起日 receives the cell's
        ' rendered text rather than the raw column value.
        GridView4.DataBind()

        datasource3.Dispose()
        起日.Text = GridView4.Rows(0).Cells(0).Text
    End Sub

    ''' <summary>
    ''' myprictquery draws first. Only afterwards is the mode recorded, so that later row selections
    ''' in GridViewone redraw this same chart.
    ''' </summary>
    Protected Sub 計算56_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 計算56.Click
        Call myprictquery()
        Session("mykind") = "均價"
    End Sub
    ''' <summary>
    ''' Points SqlDataSource1 at price and band data from 起日 onward for the name in TextBox1. It
    ''' maps four series: Series1 is 成交價, Series2 is 均價, Series3 is 均價上限 and Series4 is 均價下限. X軸
    ''' numbers the rows in date order, so the points sit at 1, 2, 3 and so on. The title's cell 1
    ''' matches 名稱, the query's second column, provided GridView3 shows its columns in query order.
    ''' </summary>
    Sub myprictquery()
        SqlDataSource1.SelectCommand = "SELECT          標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, 
                            標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, 
                            標準差資訊2.五十日均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限, 標準差資訊2.均量下限, 
                            標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸
FROM              標準差資訊2 INNER JOIN
                            basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期
WHERE          (標準差資訊2.日期 >=  @startdate) AND (標準差資訊2.名稱 = @stockname)
order by X軸 asc"
        SetSelectParameter("startdate", 起日.Text)
        SetSelectParameter("stockname", TextBox1.Text)
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "成交價"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "均價"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "均價上限"
        chart1.Series("Series4").XValueMember = "X軸"
        chart1.Series("Series4").YValueMembers = "均價下限"
        Call 表格資料1()
        ' Labels are shown when 不顯示 is checked and hidden when it is not.
        If 不顯示.Checked Then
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
        ' Must run after 表格資料1, which binds GridView3. It reads the first row; with no row the
        ' title is left as it was.
        If GridView3.Rows.Count > 0 Then chart1.Titles("Title1").Text = Me.GridView3.Rows(0).Cells(1).Text & "(成交價 標準差1.5倍)"
        ' The string "false" converts to Boolean False. With scroll restoring turned off, the page
        ' lands on movetextbox, which takes focus on the next line.
        Me.MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()
    End Sub

    ''' <summary>
    ''' Only a value that exists in the list and contains none of ; ' - / ( ) , is returned, because
    ''' the result is pasted into the SQL text (ORDER BY, or myselfselect's joined table), not passed
    ''' as a parameter. Anything else throws ArgumentException, with the list's ID as the parameter
    ''' name.
    ''' </summary>
    Private Function SortColumn(ByVal list As ListControl) As String
        ' The item must belong to the list itself; the value posted as selected is not used on its
        ' own.
        Dim item As ListItem = list.Items.FindByValue(list.SelectedValue)
        ' Dots, spaces and brackets are allowed, so a value such as dbo.avggold.股本億 passes, while
        ' "a,b" fails at the comma.
        If item Is Nothing OrElse item.Value.IndexOfAny(New Char() {";"c, "'"c, "-"c, "/"c, "("c, ")"c, ","c}) >= 0 Then
            Throw New ArgumentException("排序欄位不正確", list.ID)
        End If
        Return item.Value
    End Function

    ''' <summary>
    ''' Fills GridView3 with the same query and parameters that myprictquery gives SqlDataSource1,
    ''' and the chart title is taken from this grid.
    ''' </summary>
    Sub 表格資料1()
        Dim ConStr As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Con As SqlConnection = New SqlConnection(ConStr)
        Dim SqlStr As String
        SqlStr = "SELECT          標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, 
                            標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, 
                            標準差資訊2.五十日均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限, 標準差資訊2.均量下限, 
                            標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸
FROM              標準差資訊2 INNER JOIN
                            basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期
WHERE          (標準差資訊2.日期 >=  @startdate) AND (標準差資訊2.名稱 = @stockname)
order by X軸 asc"
        Dim Sda As SqlDataAdapter = New SqlDataAdapter(SqlStr, Con)
        ' AddWithValue sends both texts as string parameters, and SQL Server converts the start
        ' date as the type of 日期 requires.
        Sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Sda.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As DataSet = New DataSet
        Sda.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        Con.Close()
        Sda.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Lists the trend rows whose 名稱 contains TextBox1's text and shows them in GridViewone.
    ''' </summary>
    Protected Sub Button138_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button138.Click

        Dim ConStr As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Con As SqlConnection = New SqlConnection(ConStr)
        Dim SqlStr As String
        ' The name is not escaped inside the LIKE pattern, so % and _ typed by the user act as
        ' wildcards: an _ matches any single character.
        SqlStr = "SELECT [名稱], [代號], [一日成交價], [一日成交量], [一日漲幅], [三日漲幅], [五日漲幅], [十日漲幅], [二十日漲幅], [產業分類], [交易所分類], [股本億] FROM [trend] where 名稱 like '%' + @name + '%'"
        Dim Sda As SqlDataAdapter = New SqlDataAdapter(SqlStr, Con)
        Sda.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        Dim ds As DataSet = New DataSet
        Sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Con.Close()
        Sda.Dispose()
        ds.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' The new index is assigned first so that SelectedRow returns the row being selected rather
    ''' than the previous selection, which is Nothing before the first selection.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        Me.GridViewone.SelectedIndex = e.NewSelectedIndex

        ' Cell 1 is read as the name and cell 2 as the code. Every query that fills this grid
        ' lists name then code as its first two columns, so this relies on one extra leading
        ' column in the grid's layout.
        Dim selectedName As Object = Me.GridViewone.SelectedRow.Cells(1).Text
        Me.TextBox1.Text = selectedName
        Session("selectnumber") = e.NewSelectedIndex
        Dim stockname As String = ""
        Dim stockno As String = ""
        ' Only the code is trimmed, because it is appended to the link addresses; the name is kept
        ' exactly as the cell shows it.
        stockno = Trim(Me.GridViewone.SelectedRow.Cells(2).Text)
        stockname = Me.GridViewone.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(Me.GridViewone.SelectedRow.Cells(2).Text)
        ' 秀圖 and 表格資料 read this value; it is the only name they use.
        Session("stockname") = Me.GridViewone.SelectedRow.Cells(1).Text
        HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        ' Each link appends the code to a fixed external address. HyperLink44 and HyperLink45
        ' differ only in the chart path added after the code.
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stockno
        HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockno
        HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno
        HyperLink45.Text = "點我看" & stockname & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno & "/technical-chart"
        income.Text = "每月營收" & stockname
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & stockno
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & stockno
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & stockno
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & stockno
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & stockno
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & stockno
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & stockno
        gross3.Text = "淨利率" & stockname
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & stockno
        Session("incomename") = stockname
        Session("incomeno") = stockno
        ' Response.Write puts this text ahead of the page's normal output.
        Response.Write("上方有超連結可看玩股網線型")
        Me.MaintainScrollPositionOnPostBack = "false"
        ' Redraws whichever chart was last requested, now using the name just written into
        ' TextBox1. When no mode has been set, Session returns Nothing, no case matches, and
        ' nothing is redrawn.
        Select Case Session("mykind")
            Case "均價"
                Call myprictquery()
            Case "均量"
                Call 均量()
            Case "myobv"
                Call obv()
            Case "myobva"
                Call obva()
            Case "mymacdjchart"
                Call Macdjchart()
        End Select

        movetextbox.Focus()

    End Sub
    ''' <summary>
    ''' Finds stocks by name across many indicator tables and orders them by 均價黃金交叉次數, then 股本億,
    ''' then macd, each descending.
    ''' </summary>
    Protected Sub Button139_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button139.Click
        Dim ConStr As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Con As SqlConnection = New SqlConnection(ConStr)
        Dim SqlStr As String
        ' The RIGHT OUTER JOIN keeps every View_basicinfo row, even one with no avggold match. The
        ' later LEFT JOINs key on avggold.股票代號, which is NULL for such a row, so all their columns
        ' are NULL too. Because SQL Server sorts NULL lowest, these rows come last under DESC.
        ' DISTINCT removes duplicate rows produced by the joins, and TOP (100) PERCENT limits
        ' nothing.
        SqlStr = "SELECT DISTINCT 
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
        Dim Sda As SqlDataAdapter = New SqlDataAdapter(SqlStr, Con)
        Sda.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        Dim ds As DataSet = New DataSet
        Sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Con.Close()
        Sda.Dispose()
        ds.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Lists winnew rows whose 產業分類 or 交易所分類 contains the text in kind. They are ordered by the 均價
    ''' and 均量 crossing counts, then by 站均, all descending.
    ''' </summary>
    Protected Sub Button140_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button140.Click
        Dim ConStr As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Con As SqlConnection = New SqlConnection(ConStr)
        Dim SqlStr As String
        SqlStr = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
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
        Dim Sda As SqlDataAdapter = New SqlDataAdapter(SqlStr, Con)
        Sda.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim ds As DataSet = New DataSet
        Sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Con.Close()
        Sda.Dispose()
        ds.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Uses the same joins as Button139_Click, but filters by five thresholds and lets the user
    ''' choose the order.
    ''' </summary>
    Protected Sub Button141_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button141.Click
        Dim ConStr As String = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim Con As SqlConnection = New SqlConnection(ConStr)
        Dim SqlStr As String
        ' The WHERE tests on day1macd and day1kd columns reject rows where those columns are NULL,
        ' because a comparison with NULL is never true. So stocks kept only by the RIGHT JOIN are
        ' dropped here. 總量 is compared with >=, and the other four with a strict >.
        SqlStr = "SELECT DISTINCT 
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

        ' The three SortColumn calls run while the SQL text is being built, before any query. A
        ' list holding a disallowed value therefore throws ArgumentException and no query is sent.
        Dim Sda As SqlDataAdapter = New SqlDataAdapter(SqlStr, Con)
        ' The five thresholds go in as text parameters, so SQL Server converts each one to its
        ' column's type for the comparison.
        Sda.SelectCommand.Parameters.AddWithValue("@total", Me.總量.Text)
        Sda.SelectCommand.Parameters.AddWithValue("@daymacd", Me.daymacd.Text)
        Sda.SelectCommand.Parameters.AddWithValue("@daykd", Me.daykd.Text)
        Sda.SelectCommand.Parameters.AddWithValue("@weekkd", Me.weekkd.Text)
        Sda.SelectCommand.Parameters.AddWithValue("@monthkd", Me.monthkd.Text)
        Dim ds As DataSet = New DataSet
        Sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        Con.Close()
        Sda.Dispose()
        ds.Dispose()

        GridViewone.Visible = True
    End Sub

End Class
