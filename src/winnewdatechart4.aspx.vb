' Builds a stock chart page. A search button fills GridViewone with matching rows from the trend
' table. Selecting a row stores that stock's name and code in Session, copies the name into
' TextBox1 and points a set of hyperlinks at pages for that code. Each chart button queries
' dbo.winnewdate for the stock named in TextBox1 from the date in 起日 onward, binds three columns
' to Series1–Series3 of chart1, and records its layout number in Session("yourselect"). A later
' row selection uses that stored number to redraw the same three columns for the newly chosen
' stock, then refills GridView3. A search has to come before a selection so the grid has rows, and
' a chart button has to be clicked before the chart can follow the selection.
Imports System.Data
Imports System.Web.UI.DataVisualization.Charting
Imports System.Data.SqlClient

Partial Public Class winnewdatechart
    Inherits System.Web.UI.Page

    '把資料綁在gridview3上面
    Sub 表格資料()

        ' Fills GridView3 from the stockprice database for the stock named in
        ' Session("stockname"), so a row must already have been selected in GridViewone. The three
        ' views are inner-joined on both 證券代號 and 資料日期, so a date appears only if all three views
        ' have a row for it. The start date 20220301 is fixed in the query, unlike the other
        ' queries, which take 起日.
        Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"

        Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)


        Dim sqlSea As String =
            "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
        ' Convert.ToString makes the parameter a String even when the session entry is missing.
        dataadap.SelectCommand.Parameters.AddWithValue("@stockname", Convert.ToString(Session("stockname")))

        Dim ds As DataSet = New DataSet
        ' Fill opens the closed connection itself and closes it again afterwards, which is why no
        ' Open call appears. The rows land in a table named 名稱, and GridView3 binds to it as the
        ' DataSet's only table.
        dataadap.Fill(ds, "名稱")

        GridView3.DataSource = ds
        GridView3.DataBind()

        sqlcon.Close()

        ' Disposing after DataBind is possible because the grid has already built its rows from
        ' the data during binding.
        dataadap.Dispose()
        ds.Dispose()

    End Sub

#Region "1:站均,均價,均量"
    ''' <summary>
    ''' Draws layout 1 (站均, 均價黃金交叉次數, 均量黃金交叉次數) and stores 1 in Session("yourselect"), so a later
    ''' row selection in GridViewone redraws the same three columns for the new stock.
    ''' </summary>
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        Session("yourselect") = 1


        Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)

        ' X軸 numbers the rows 1, 2, 3… in 日期 order and serves as the X value, so points are evenly
        ' spaced and date gaps vanish. For example, rows for the 1st, 2nd and 7th of a month get
        ' X軸 1, 2 and 3.
        Dim sqlSea =
            "SELECT  股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @stockname) order by 日期"
        Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
        ' 起日 and TextBox1 go in as parameters rather than being spliced into the SQL. 股票名稱 must
        ' equal TextBox1 exactly, unlike the partial-name search that fills GridViewone.
        dataadap.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        dataadap.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

        Dim ds As DataSet = New DataSet
        dataadap.Fill(ds, "名稱")

        ' Series1, Series2 and Series3 must exist in chart1's markup. Each one takes its X value
        ' from X軸 and its Y value from one column of the filled table.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "站均"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "均價黃金交叉次數"

        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "均量黃金交叉次數"
        ' Checking 不顯示 turns on value labels for every point of all three series; unchecking it
        ' turns them off.
        If 不顯示.Checked = True Then
            chart1.Series("Series1").IsValueShownAsLabel = True
            chart1.Series("Series2").IsValueShownAsLabel = True
            chart1.Series("Series3").IsValueShownAsLabel = True
        Else
            chart1.Series("Series1").IsValueShownAsLabel = False
            chart1.Series("Series2").IsValueShownAsLabel = False
            chart1.Series("Series3").IsValueShownAsLabel = False
        End If


        ' Binding comes after the series mappings because DataBind reads XValueMember and
        ' YValueMembers to build the points.
        chart1.DataSource = ds
        chart1.DataBind()

        sqlcon.Close()

        表格資料1()
        ' Before this line, 表格資料1 reruns the same filter without X軸 so GridView3 lists the rows
        ' behind the chart. The title is then prefixed with the session value stored under 名稱.
        chart1.Titles("Title1").Text = Session("名稱") & " (均價 均量 黃金交叉次數)"

    End Sub

    ''' <summary>
    ''' Runs the chart handlers' query without X軸 and binds it to GridView3, so the table shows the
    ''' same rows the chart draws. It reads 起日 and TextBox1 directly, so callers rely on both being
    ''' filled in.
    ''' </summary>
    Sub 表格資料1()

        Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)


        Dim sqlSea As String =
            "SELECT  股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @stockname) order by 日期"
        Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
        dataadap.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        dataadap.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

        Dim ds As DataSet = New DataSet
        dataadap.Fill(ds, "名稱")

        GridView3.DataSource = ds
        GridView3.DataBind()

        sqlcon.Close()

        dataadap.Dispose()
        ds.Dispose()

    End Sub
#End Region

#Region "2:三大,外資,投信"
    ''' <summary>
    ''' Layout 2 plots the 三大法人, 外資 and 投信 cross counts and stores 2 for replay on row selection.
    ''' Unlike 計算56, it leaves GridView3 as it was.
    ''' </summary>
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        Session("yourselect") = 2

        Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)

        Dim sqlSea =
            "SELECT  股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @stockname) order by 日期"
        Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
        dataadap.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        dataadap.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

        Dim ds As DataSet = New DataSet
        dataadap.Fill(ds, "名稱")

        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "三大法人黃金交叉次數"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "外資黃金交叉次數"

        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "投信黃金交叉次數"

        If 不顯示.Checked = True Then
            chart1.Series("Series1").IsValueShownAsLabel = True
            chart1.Series("Series2").IsValueShownAsLabel = True
            chart1.Series("Series3").IsValueShownAsLabel = True
        Else
            chart1.Series("Series1").IsValueShownAsLabel = False
            chart1.Series("Series2").IsValueShownAsLabel = False
            chart1.Series("Series3").IsValueShownAsLabel = False
        End If

        chart1.DataSource = ds
        chart1.DataBind()

        sqlcon.Close()
        chart1.Titles("Title1").Text = Session("名稱") & " (三大法人 外資 投信 黃金交叉次數)"

    End Sub
#End Region

#Region "27:站均,均價,均量(三張)"
    ''' <summary>
    ''' Plots the same columns as 計算56, but labels are always shown regardless of 不顯示. It stores 1,
    ''' so a later row selection replays this chart through case 1, where labels again follow 不顯示.
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        Session("yourselect") = 1

        Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)

        Dim sqlSea =
            "SELECT  股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @stockname) order by 日期"
        Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
        dataadap.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        dataadap.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

        Dim ds As DataSet = New DataSet
        dataadap.Fill(ds, "名稱")

        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "站均"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "均價黃金交叉次數"

        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "均量黃金交叉次數"

        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True

        chart1.DataSource = ds
        chart1.DataBind()

        sqlcon.Close()
        表格資料1()
        ' Height is set after binding, and none of the other handlers shown here change it.
        chart1.Height = 1500

    End Sub

#End Region

#Region "3:資使用率,券使用率,券資比(三張)"
    ''' <summary>
    ''' Layout 3 plots the ratio columns 資使用率, 券使用率 and 券資比 themselves rather than their cross
    ''' counts, and stores 3 for replay.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        Session("yourselect") = 3

        Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)

        Dim sqlSea =
            "SELECT  股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @stockname) order by 日期"
        Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
        dataadap.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        dataadap.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

        Dim ds As DataSet = New DataSet
        dataadap.Fill(ds, "名稱")

        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "資使用率"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "券使用率"

        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "券資比"

        If 不顯示.Checked = True Then
            chart1.Series("Series1").IsValueShownAsLabel = True
            chart1.Series("Series2").IsValueShownAsLabel = True
            chart1.Series("Series3").IsValueShownAsLabel = True
        Else
            chart1.Series("Series1").IsValueShownAsLabel = False
            chart1.Series("Series2").IsValueShownAsLabel = False
            chart1.Series("Series3").IsValueShownAsLabel = False
        End If

        chart1.DataSource = ds
        chart1.DataBind()

        sqlcon.Close()
        chart1.Titles("Title1").Text = Session("名稱") & " (資使用率 券使用率 券資比)"

    End Sub
#End Region

#Region "4:資使用率黃金交叉次數,券使用率黃金交叉次數,券資比黃金交叉次數(三張)"
    ''' <summary>
    ''' Layout 4 plots the cross counts of the three ratio columns and stores 4 for replay.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        Session("yourselect") = 4

        Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)

        Dim sqlSea =
            "SELECT  股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @stockname) order by 日期"
        Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
        dataadap.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        dataadap.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

        Dim ds As DataSet = New DataSet
        dataadap.Fill(ds, "名稱")

        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "資使用率黃金交叉次數"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "券使用率黃金交叉次數"

        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "券資比黃金交叉次數"

        If 不顯示.Checked = True Then
            chart1.Series("Series1").IsValueShownAsLabel = True
            chart1.Series("Series2").IsValueShownAsLabel = True
            chart1.Series("Series3").IsValueShownAsLabel = True
        Else
            chart1.Series("Series1").IsValueShownAsLabel = False
            chart1.Series("Series2").IsValueShownAsLabel = False
            chart1.Series("Series3").IsValueShownAsLabel = False
        End If

        chart1.DataSource = ds
        chart1.DataBind()

        sqlcon.Close()
        chart1.Titles("Title1").Text = Session("名稱") & " (資使用率 券使用率 券資比 黃金交叉次數)"

    End Sub
#End Region

    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click

        Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)

        Dim sqlSea As String =
            "SELECT [名稱], [代號], [一日成交價], [一日成交量], [一日漲幅], [三日漲幅], [五日漲幅], [十日漲幅], [二十日漲幅], [產業分類], [交易所分類], [股本億] FROM [trend] where 名稱 like '%' + @name + '%'"
        Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
        dataadap.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim ds As DataSet = New DataSet
        dataadap.Fill(ds, "名稱")

        GridViewone.DataSource = ds

        GridViewone.DataBind()

        sqlcon.Close()
        '把資料關閉起來
        dataadap.Dispose()
        ds.Dispose()
        GridViewone.Visible = True

    End Sub

#Region "Gridview3個超連結"
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        ' SelectedIndex is set first because, during SelectedIndexChanging, the grid still points
        ' at the previous row. Without it, SelectedRow would return the old row, or Nothing on the
        ' first pick.
        GridViewone.SelectedIndex = e.NewSelectedIndex
        ' Cells 1 and 2 are read as the stock name and code, so GridViewone's column layout must
        ' keep them in those positions. The name goes into TextBox1, which the chart queries below
        ' and 表格資料1 filter on.
        Dim name1 As Object = GridViewone.SelectedRow.Cells(1).Text
        TextBox1.Text = name1
        Session("selectnumber") = e.NewSelectedIndex

        Dim companyname As String = ""
        Dim companyno As String = ""
        companyno = Trim(GridViewone.SelectedRow.Cells(2).Text)
        companyname = GridViewone.SelectedRow.Cells(1).Text
        ' The code is trimmed before it is stored and before it goes into URLs, so padding in the
        ' cell text never reaches the links. 表格資料 reads the stockname key set on the next line.
        Session("stockno") = Trim(GridViewone.SelectedRow.Cells(2).Text)
        Session("stockname") = GridViewone.SelectedRow.Cells(1).Text


        ' Each link appends the trimmed code to a fixed URL. For example, code 2330 makes
        ' HyperLink44 point at its base URL followed by 2330.
        Me.HyperLink41.Text = "點我看" & companyname & "理財寶線型"
        Me.HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & companyno

        Me.HyperLink42.Text = "點我看" & companyname & "股狗網線型"
        Me.HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & companyno

        Me.HyperLink44.Text = "點我看" & companyname & "玩股網線型"
        Me.HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & companyno

        Me.HyperLink45.Text = "點我看" & companyname & "玩股網線型"
        Me.HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & companyno & "/technical-chart"

        '每月營收
        income.Text = "每月營收" & companyname
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & companyno
        '每股盈餘
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & companyno
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & companyno
        '損益表
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & companyno
        '資產負債表
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & companyno
        '毛利率
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & companyno
        '營益率
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & companyno
        '淨利率
        gross3.Text = "淨利率" & companyname
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & companyno

        Session("incomename") = companyname
        Session("incomeno") = companyno

        ' Response.Write emits this text straight into the response, ahead of the rendered page
        ' markup.
        Response.Write("上方有超連結可看玩股網線型")

        ' Session holds the Integer set by a chart button, and Select Case compares it with the
        ' strings "1" to "4" through late binding, which matches them numerically. If no chart
        ' button has been clicked this session, the value is Nothing and no case matches. chart1
        ' is then left untouched and only GridView3 is refreshed.
        Dim yourselect = Session("yourselect")

        Select Case yourselect
            Case "1"

                Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)

                ' TOP (100) PERCENT returns every matching row. X軸 is still numbered by 日期 through
                ' ROW_NUMBER, so points land in date order even though this query has no outer
                ' ORDER BY.
                Dim sqlSea =
                    "SELECT          TOP (100) PERCENT 股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @stockname)"

                Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
                dataadap.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
                dataadap.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

                Dim ds As DataSet = New DataSet
                dataadap.Fill(ds, "名稱")

                chart1.Series("Series1").XValueMember = "X軸"
                chart1.Series("Series1").YValueMembers = "站均"

                chart1.Series("Series2").XValueMember = "X軸"
                chart1.Series("Series2").YValueMembers = "均價黃金交叉次數"

                chart1.Series("Series3").XValueMember = "X軸"
                chart1.Series("Series3").YValueMembers = "均量黃金交叉次數"

                ' Unlike the button handlers, the replay also sets legend texts. The range in
                ' brackets is display text only and does not limit the plotted data.
                chart1.Series("Series1").LegendText = "站均(+8~-8)"
                chart1.Series("Series2").LegendText = "均價黃金交叉次數(+8~-8)"
                chart1.Series("Series3").LegendText = "均量黃金交叉次數(+8~-8)"

                If 不顯示.Checked = True Then
                    chart1.Series("Series1").IsValueShownAsLabel = True
                    chart1.Series("Series2").IsValueShownAsLabel = True
                    chart1.Series("Series3").IsValueShownAsLabel = True
                Else
                    chart1.Series("Series1").IsValueShownAsLabel = False
                    chart1.Series("Series2").IsValueShownAsLabel = False
                    chart1.Series("Series3").IsValueShownAsLabel = False
                End If

                chart1.DataSource = ds
                chart1.DataBind()

                sqlcon.Close()
                chart1.Titles("Title1").Text = Session("名稱") & " (均價 均量 黃金交叉次數)"
            ' Case 2 mirrors 計算57 with legends added.
            Case "2"
                Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)

                Dim sqlSea =
                    "SELECT          TOP (100) PERCENT 股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @stockname)"
                Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
                dataadap.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
                dataadap.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

                Dim ds As DataSet = New DataSet
                dataadap.Fill(ds, "名稱")

                chart1.Series("Series1").XValueMember = "X軸"
                chart1.Series("Series1").YValueMembers = "三大法人黃金交叉次數"

                chart1.Series("Series2").XValueMember = "X軸"
                chart1.Series("Series2").YValueMembers = "外資黃金交叉次數"

                chart1.Series("Series3").XValueMember = "X軸"
                chart1.Series("Series3").YValueMembers = "投信黃金交叉次數"

                chart1.Series("Series1").LegendText = "三大法人黃金交叉次數(+8~-8)"
                chart1.Series("Series2").LegendText = "外資黃金交叉次數(+8~-8)"
                chart1.Series("Series3").LegendText = "投信黃金交叉次數(+8~-8)"

                If 不顯示.Checked = True Then
                    chart1.Series("Series1").IsValueShownAsLabel = True
                    chart1.Series("Series2").IsValueShownAsLabel = True
                    chart1.Series("Series3").IsValueShownAsLabel = True
                Else
                    chart1.Series("Series1").IsValueShownAsLabel = False
                    chart1.Series("Series2").IsValueShownAsLabel = False
                    chart1.Series("Series3").IsValueShownAsLabel = False
                End If

                chart1.DataSource = ds
                chart1.DataBind()

                sqlcon.Close()
                chart1.Titles("Title1").Text = Session("名稱") & " (三大法人 外資 投信 黃金交叉次數)"

            ' Case 3 mirrors 計算58 with legends added.
            Case "3"
                Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)

                Dim sqlSea =
                    "SELECT          TOP (100) PERCENT 股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @stockname)"

                Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
                dataadap.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
                dataadap.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

                Dim ds As DataSet = New DataSet
                dataadap.Fill(ds, "名稱")

                chart1.Series("Series1").XValueMember = "X軸"
                chart1.Series("Series1").YValueMembers = "資使用率"

                chart1.Series("Series2").XValueMember = "X軸"
                chart1.Series("Series2").YValueMembers = "券使用率"

                chart1.Series("Series3").XValueMember = "X軸"
                chart1.Series("Series3").YValueMembers = "券資比"

                ' Only this layout's legends carry (%) instead of a range, since it plots the
                ' ratio columns rather than cross counts.
                chart1.Series("Series1").LegendText = "資使用率(%)"
                chart1.Series("Series2").LegendText = "券使用率(%)"
                chart1.Series("Series3").LegendText = "券資比(%)"

                If 不顯示.Checked = True Then
                    chart1.Series("Series1").IsValueShownAsLabel = True
                    chart1.Series("Series2").IsValueShownAsLabel = True
                    chart1.Series("Series3").IsValueShownAsLabel = True
                Else
                    chart1.Series("Series1").IsValueShownAsLabel = False
                    chart1.Series("Series2").IsValueShownAsLabel = False
                    chart1.Series("Series3").IsValueShownAsLabel = False
                End If

                chart1.DataSource = ds
                chart1.DataBind()

                sqlcon.Close()
                chart1.Titles("Title1").Text = Session("名稱") & " (資使用率 券使用率 券資比)"
            ' Case 4 mirrors 計算59 with legends added.
            Case "4"
                Dim sqlstr = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Dim sqlcon As SqlConnection = New SqlConnection(sqlstr)

                Dim sqlSea =
                    "SELECT          TOP (100) PERCENT 股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @stockname)"

                Dim dataadap As New SqlDataAdapter(sqlSea, sqlcon)
                dataadap.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
                dataadap.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

                Dim ds As DataSet = New DataSet
                dataadap.Fill(ds, "名稱")

                chart1.Series("Series1").XValueMember = "X軸"
                chart1.Series("Series1").YValueMembers = "資使用率黃金交叉次數"

                chart1.Series("Series2").XValueMember = "X軸"
                chart1.Series("Series2").YValueMembers = "券使用率黃金交叉次數"

                chart1.Series("Series3").XValueMember = "X軸"
                chart1.Series("Series3").YValueMembers = "券資比黃金交叉次數"

                chart1.Series("Series1").LegendText = "資使用率黃金交叉次數(+8~-8)"
                chart1.Series("Series2").LegendText = "券使用率黃金交叉次數(+8~-8)"
                chart1.Series("Series3").LegendText = "券資比黃金交叉次數(+8~-8)"

                If 不顯示.Checked = True Then
                    chart1.Series("Series1").IsValueShownAsLabel = True
                    chart1.Series("Series2").IsValueShownAsLabel = True
                    chart1.Series("Series3").IsValueShownAsLabel = True
                Else
                    chart1.Series("Series1").IsValueShownAsLabel = False
                    chart1.Series("Series2").IsValueShownAsLabel = False
                    chart1.Series("Series3").IsValueShownAsLabel = False
                End If

                chart1.DataSource = ds
                chart1.DataBind()

                sqlcon.Close()
                ' The title is set after binding, as in the button handlers. After the Select
                ' Case, 表格資料1 refills GridView3 for the newly selected stock, whichever case ran.
                chart1.Titles("Title1").Text = Session("名稱") & " (資使用率 券使用率 券資比 黃金交叉次數)"

        End Select

        表格資料1()

    End Sub

#End Region

End Class
