' Backs a stock screening page: query buttons read SQL Server tables and views in the
' stockchangedate database and bind the results to GridViewone. Two selection handlers turn a
' picked row into session values and outbound chart and report links. GridView2 feeds a batch
' save: the paging buttons set how many rows a page holds, and Button126 writes the top rows of
' the current page into one of the incomechar tables chosen in DropDownList2. Every query bound to
' GridViewone lists the name column just before the code column, matching the handler's reading of
' cell 1 as the name and cell 2 as the code. Both selection handlers write the same session keys,
' so the latest selection from either grid wins.
Imports System.Data.SqlClient
Public Class todaydmi
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then

            ' Page_Load reads both report periods from the first row of their grids; an empty grid
            ' leaves its box empty. This runs only on the first request, so values the user types
            ' into month and season survive postbacks.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text

            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text


        End If
    End Sub

    ''' <summary>
    ''' Copies the search box and both report periods into session state under the keys 名稱, 月份 and
    ''' 季份, where later requests in the same session can read them; no code on this page reads those
    ''' keys back.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub

    ''' <summary>
    ''' SelectedIndexChanging runs before the grid applies the new selection, so the handler copies
    ''' e.NewSelectedIndex into SelectedIndex itself. Without that assignment SelectedRow would
    ''' still be the previously selected row, or Nothing on the first selection. The cell reads
    ''' below would then use the wrong row or throw.
    ''' </summary>
    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        GridView2.SelectedIndex = e.NewSelectedIndex
        Dim ss As Object
        ' ss is Object, and assigning it to TextBox1.Text turns it back into a string, so the
        ' search box now holds the selected row's name, ready for the name searches.
        ss = GridView2.SelectedRow.Cells(1).Text
        TextBox1.Text = ss

        ' The stored index counts rows on the current page only, so the first row on page 3 is
        ' stored as 0.
        Session("selectnumber") = e.NewSelectedIndex
        Dim 股票名稱 As String = ""
        Dim no1 As String = ""
        ' The code is trimmed before it goes into session state and URLs, while the name is used
        ' as read. A bound cell with no value reads back as "&nbsp;", which Trim does not remove.
        no1 = Trim(GridView2.SelectedRow.Cells(2).Text)
        股票名稱 = GridView2.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text
        HyperLink41.Text = "點我看" & 股票名稱 & "理財寶線型"
        ' Each link appends the code to a fixed address; for a code of 2330 this link ends in
        ' s=2330, and HyperLink45 below ends in 2330/technical-chart.
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & no1

        HyperLink42.Text = "點我看" & 股票名稱 & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & no1
        HyperLink44.Text = "點我看" & 股票名稱 & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & no1
        HyperLink45.Text = "點我看" & 股票名稱 & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & no1 & "/technical-chart"

        ' The eight report links share one pattern, a report path followed by stockno= and the
        ' code, so adding a report means one more Text and NavigateUrl pair.
        income.Text = "每月營收" & 股票名稱
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & no1

        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & no1

        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & no1

        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & no1

        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & no1

        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & no1

        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & no1
        gross3.Text = "淨利率" & 股票名稱
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & no1

        ' incomename and incomeno receive the same values as stockname and stockno, and both pairs
        ' are set on every selection.
        Session("incomename") = 股票名稱
        Session("incomeno") = no1
        ' Response.Write emits the text ahead of the page markup rather than inside a control, so
        ' it shows at the top of the returned page.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    ''' <summary>
    ''' Saves the first topno1 rows of GridView2's current page into the incomechar table chosen by
    ''' DropDownList2, with one INSERT per row.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click
        Dim n, i As Integer
        ' CInt throws on text that is not a number. A value of 0 or less makes the loop run zero
        ' times, yet the completion message below is still written.
        n = CInt(topno1.Text)
        ' The loop writes n rows: topno1 = 5 saves rows 0 to 4, five stocks. GridView2.Rows holds
        ' only the current page, so a larger n stops at that page's last row. With the 10-row page
        ' size, set a larger page size first for bigger batches.
        For i = 0 To Math.Min(n, GridView2.Rows.Count) - 1
            Dim 股票名稱 As String = CellValue(GridView2.Rows(i).Cells(1))
            Dim 股票代號 As String = CellValue(GridView2.Rows(i).Cells(2))
            Dim sqlstr As String = ""
            ' Values "0" to "29" pick the table: "0" is incomechar, and "7" gives INSERT INTO
            ' [incomechar7]([名稱],[代號]) followed by the VALUES clause below. Any other value leaves
            ' sqlstr empty, so the statement is only the VALUES clause and the insert fails.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    sqlstr = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    sqlstr = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    sqlstr = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    sqlstr = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    sqlstr = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    sqlstr = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    sqlstr = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    sqlstr = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    sqlstr = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    sqlstr = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    sqlstr = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    sqlstr = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    sqlstr = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    sqlstr = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    sqlstr = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    sqlstr = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    sqlstr = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    sqlstr = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    sqlstr = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    sqlstr = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    sqlstr = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    sqlstr = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    sqlstr = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    sqlstr = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    sqlstr = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    sqlstr = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    sqlstr = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    sqlstr = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    sqlstr = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    sqlstr = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select

            ' No space is needed before VALUES because the column list ends in a closing
            ' parenthesis. The name and code go in as parameters, not as text joined into the
            ' statement.
            sqlstr = sqlstr & "VALUES (@name, @no)"
            ' A new SqlDataSource per row makes each row its own insert with no shared
            ' transaction, so an error part way through leaves the earlier rows written. Running
            ' the batch twice inserts the same rows again unless the table itself rejects
            ' duplicates.
            Dim SqlDataSource As New System.Web.UI.WebControls.SqlDataSource()
            ' Connect Timeout=180 allows up to 180 seconds to open the connection, against the
            ' 15-second default.
            SqlDataSource.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=False;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            SqlDataSource.DataSourceMode = System.Web.UI.WebControls.SqlDataSourceMode.DataSet
            SqlDataSource.InsertCommand = sqlstr
            SqlDataSource.InsertParameters.Add("name", 股票名稱)
            SqlDataSource.InsertParameters.Add("no", 股票代號)
            SqlDataSource.Insert()
            SqlDataSource.Dispose()
        Next
        ' DropDownList.Text returns the selected value, so the message shows the number, such as
        ' 7, not the item's display text.
        Response.Write("整批建檔完成," & "資料巳寫入自選股" & DropDownList2.Text)

    End Sub

    ''' <summary>
    ''' Button87, Button88 and Button93 all turn paging on and differ only in the page size they
    ''' set; this one restores 10 rows.
    ''' </summary>
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
        GridView2.AllowPaging = True
        GridView2.PageSize = 10
        GridView2.AllowPaging = True
        GridView2.PageSize = 10
    End Sub

    ''' <summary>
    ''' A 3000-row page puts up to 3000 rows on one page, so Button126 can reach well past the tenth
    ''' row.
    ''' </summary>
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
    End Sub

    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' IsNumeric accepts decimals and huge values. "2.5" passes and CInt rounds it to 2 by
        ' banker's rounding. "0.6" rounds to 1 and passes, while "0.5" rounds to 0 and exits. A
        ' value above Integer.MaxValue passes IsNumeric but makes CInt throw an overflow here in
        ' the test itself.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub
        GridView2.AllowPaging = True
        ' Text that is not a number of at least 1 leaves the paging as it was.
        GridView2.PageSize = CInt(TextBox11.Text)
        GridView2.AllowPaging = True
        GridView2.PageSize = CInt(TextBox11.Text)
    End Sub

    ''' <summary>
    ''' Finds stocks whose name contains the search text and ranks them by 正負DI百分比, then 均價黃金交叉次數,
    ''' then 三大法人黃金交叉次數, all descending.
    ''' </summary>
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click
        Dim ConnetionString As String
        Dim cnn As SqlConnection
        Dim SQLstr As String
        Dim da2 As SqlDataAdapter
        Dim ds2 As DataSet


        ' Each query button builds its own connection from this same string, signing in with
        ' Windows integrated security.
        ConnetionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        cnn = New SqlConnection(ConnetionString)
        ' Both joins are inner, so a stock appears only when avggold, avggold三大法人 and
        ' todaydmistep1 all hold a row for its code. The name filter runs on the avggold三大法人
        ' column.
        SQLstr = "SELECT          TOP (100) PERCENT dbo.avggold三大法人.股票名稱, dbo.avggold三大法人.股票代號, dbo.avggold三大法人.漲跌, 
                            dbo.avggold三大法人.漲幅, dbo.avggold三大法人.成交價, dbo.avggold三大法人.總量, 
                            dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, dbo.avggold三大法人.三大法人黃金交叉次數, 
                            dbo.avggold三大法人.外資黃金交叉次數, dbo.avggold三大法人.投信黃金交叉次數, dbo.todaydmistep1.正DI, 
                            dbo.todaydmistep1.負DI, dbo.todaydmistep1.趨向ADX, dbo.todaydmistep1.正趨百分比, 
                            dbo.todaydmistep1.負趨百分比, dbo.todaydmistep1.正負DI百分比, dbo.todaydmistep1.k9, dbo.todaydmistep1.d9, 
                            dbo.todaydmistep1.今日macd, dbo.avggold.產業分類, dbo.avggold.股本億, dbo.avggold.日期
FROM              dbo.avggold INNER JOIN
                            dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 INNER JOIN
                            dbo.todaydmistep1 ON dbo.avggold.股票代號 = dbo.todaydmistep1.股票代號
where dbo.avggold三大法人.股票名稱 like @name
ORDER BY   dbo.todaydmistep1.正負DI百分比 DESC, dbo.avggold.均價黃金交叉次數 DESC, 
                            dbo.avggold三大法人.三大法人黃金交叉次數 DESC"

        da2 = New SqlDataAdapter(SQLstr, cnn)
        ' The text is wrapped in % on both sides for a contains match, so "台" becomes "%台%". An
        ' empty box gives "%%", which matches every non-null name, and a % or _ typed by the user
        ' still acts as a wildcard.
        da2.SelectCommand.Parameters.AddWithValue("@name", "%" & TextBox1.Text & "%")
        ds2 = New DataSet
        ' Fill opens the closed connection itself and closes it when done, so the later Close
        ' finds it already closed; 名稱 only names the resulting DataTable.
        da2.Fill(ds2, "名稱")
        ' Binding to a DataSet uses its first table, the one Fill just created. The grid builds
        ' its own rows during DataBind, so disposing ds2 afterwards does not empty it.
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        cnn.Close()
        da2.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True


    End Sub

    ''' <summary>
    ''' Same steps as the GridView2 handler, but cells 1 and 2 come from the first two columns of
    ''' whichever query last filled GridViewone.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        GridViewone.SelectedIndex = e.NewSelectedIndex
        Dim ss As Object
        ss = GridViewone.SelectedRow.Cells(1).Text

        TextBox1.Text = ss

        ' This overwrites the same session keys the GridView2 handler sets, so a later selection
        ' in either grid replaces these values.
        Session("selectnumber") = e.NewSelectedIndex
        Dim 股票名稱 As String = ""
        Dim no1 As String = ""
        no1 = Trim(GridViewone.SelectedRow.Cells(2).Text)
        股票名稱 = GridViewone.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridViewone.SelectedRow.Cells(2).Text)
        Session("stockname") = GridViewone.SelectedRow.Cells(1).Text

        HyperLink41.Text = "點我看" & 股票名稱 & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & no1

        HyperLink42.Text = "點我看" & 股票名稱 & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & no1
        HyperLink44.Text = "點我看" & 股票名稱 & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & no1
        HyperLink45.Text = "點我看" & 股票名稱 & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & no1 & "/technical-chart"

        income.Text = "每月營收" & 股票名稱
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & no1

        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & no1

        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & no1

        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & no1

        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & no1

        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & no1

        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & no1
        gross3.Text = "淨利率" & 股票名稱
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & no1

        Session("incomename") = 股票名稱
        Session("incomeno") = no1
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    ''' <summary>
    ''' Same name search as Button138, but over View_stockchange joined to avggold, showing 成交價, 漲幅
    ''' and 總量 beside the two avggold cross counts.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim ConnetionString As String
        Dim cnn As SqlConnection
        Dim SQLstr As String
        Dim da2 As SqlDataAdapter
        Dim ds2 As DataSet


        ConnetionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        cnn = New SqlConnection(ConnetionString)
        ' The filter names 名稱 without a table prefix, so SQL Server accepts it only while that
        ' column exists in just one of the two joined sources. With no ORDER BY, rows come back in
        ' whatever order the server returns.
        SQLstr = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like @name"


        da2 = New SqlDataAdapter(SQLstr, cnn)
        da2.SelectCommand.Parameters.AddWithValue("@name", "%" & TextBox1.Text & "%")
        ds2 = New DataSet
        da2.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        cnn.Close()
        da2.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Widest name search: pulls columns from thirteen joined sources for each stock whose
    ''' View_basicinfo name contains the search text, ordered by 均價黃金交叉次數, 股本億 and macd, all
    ''' descending.
    ''' </summary>
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click
        Dim ConnetionString As String
        Dim cnn As SqlConnection
        Dim SQLstr As String
        Dim da2 As SqlDataAdapter
        Dim ds2 As DataSet


        ConnetionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        cnn = New SqlConnection(ConnetionString)
        ' The RIGHT OUTER JOIN keeps every matching View_basicinfo row even without an avggold and
        ' View_value match. Every later LEFT JOIN is keyed on avggold.股票代號, so such a row gets
        ' NULL in all columns from the other sources. Aliasing 名稱 and 代號 gives the grid the same
        ' first two columns as the other searches. DISTINCT drops only rows identical in every
        ' selected column.
        SQLstr = "SELECT DISTINCT 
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
WHERE          (dbo.View_basicinfo.名稱 like @name)
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.股本億 DESC, dbo.day1macd.macd DESC"


        da2 = New SqlDataAdapter(SQLstr, cnn)
        da2.SelectCommand.Parameters.AddWithValue("@name", "%" & TextBox1.Text & "%")
        ds2 = New DataSet
        da2.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        cnn.Close()
        da2.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Lists rows from winnew whose 產業分類 or 交易所分類 contains the text in kind, ordered by 均價黃金交叉次數
    ''' and then 股本億, both descending.
    ''' </summary>
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click
        Dim ConnetionString As String
        Dim cnn As SqlConnection
        Dim SQLstr As String
        Dim da2 As SqlDataAdapter
        Dim ds2 As DataSet


        ConnetionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        cnn = New SqlConnection(ConnetionString)
        SQLstr = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度一日, 集中度二日, 集中度三日, 集中度四日, 
                            集中度五日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 一日漲幅, 三日漲幅, 五日漲幅, 十日漲幅, 
                            二十日漲幅, 四十日漲幅, 六十日漲幅, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, 
                            [三大法人佔股本比%一天], [主力佔股本比%一天], 合計一天, 法人三天, 主力三天, 合計三天, 法人五天, 主力五天, 
                            合計五天, 法人十天, 主力十天, 合計十天, 法人二十天, 主力二十天, 合計二十天, 法人預設, 主力預設, 合計預設, 
                            一週庫存比率, 二週庫存比率, 三週庫存比率, 四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, 
                            近二期增幅, 近三期增幅, 近四期增幅, 近五期增幅, 近六期增幅, 近七期增幅, 最新週, 資使用率, 
                            資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, 
                            股本億, 日期
FROM              winnew
WHERE          (產業分類 like @kind) or (交易所分類 like @kind)
ORDER BY   均價黃金交叉次數 DESC, 股本億 DESC"

        da2 = New SqlDataAdapter(SQLstr, cnn)
        ' One @kind value serves both LIKE tests, so a row matches when either column contains the
        ' text. An empty kind matches every row with a non-null value in either column.
        da2.SelectCommand.Parameters.AddWithValue("@kind", "%" & kind.Text & "%")
        ds2 = New DataSet
        da2.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        cnn.Close()
        da2.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Same kind filter as Button140, but over View_stockchange joined to avggold, ordered by
    ''' 均價黃金交叉次數 and then 均量黃金交叉次數, both descending.
    ''' </summary>
    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim ConnetionString As String
        Dim cnn As SqlConnection
        Dim SQLstr As String
        Dim da2 As SqlDataAdapter
        Dim ds2 As DataSet

        ConnetionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        cnn = New SqlConnection(ConnetionString)
        SQLstr = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號
WHERE          (dbo.avggold.產業分類 like @kind) or (dbo.avggold.交易所分類 like @kind)
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"

        da2 = New SqlDataAdapter(SQLstr, cnn)
        da2.SelectCommand.Parameters.AddWithValue("@kind", "%" & kind.Text & "%")
        ds2 = New DataSet
        da2.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        cnn.Close()
        da2.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Screens the win table by four thresholds from the text boxes, each compared with a strict
    ''' greater-than.
    ''' </summary>
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click
        Dim ConnetionString As String
        Dim cnn As SqlConnection
        Dim SQLstr As String
        Dim da2 As SqlDataAdapter
        Dim ds2 As DataSet

        ConnetionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        cnn = New SqlConnection(ConnetionString)
        ' A row passes only when all four comparisons hold; a NULL in any compared column makes
        ' that comparison unknown, so the row is left out. Results run from the smallest 日kd黃金交叉
        ' upward, with macd breaking ties.
        SQLstr = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd > @daymacd) AND (日kd黃金交叉  > @daykd) AND (週kd黃金交叉  > @weekkd) AND 
                            (月kd黃金交叉  > @monthkd)
ORDER BY   日kd黃金交叉 ASC, macd ASC"

        da2 = New SqlDataAdapter(SQLstr, cnn)
        ' CDbl throws on an empty or non-numeric box, so every threshold box must hold a number
        ' before the click, and the values reach SQL Server as float parameters. With daykd = 0,
        ' only rows whose 日kd黃金交叉 is above 0 remain, so exactly 0 is excluded.
        da2.SelectCommand.Parameters.AddWithValue("@daymacd", CDbl(daymacd.Text))
        da2.SelectCommand.Parameters.AddWithValue("@daykd", CDbl(daykd.Text))
        da2.SelectCommand.Parameters.AddWithValue("@weekkd", CDbl(weekkd.Text))
        da2.SelectCommand.Parameters.AddWithValue("@monthkd", CDbl(monthkd.Text))
        ds2 = New DataSet
        da2.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        cnn.Close()
        da2.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Widens Button141's screen to nine thresholds and switches every test to greater-or-equal, so
    ''' with daykd = 0 a row whose 日kd黃金交叉 is exactly 0 now passes.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        Dim ConnetionString As String
        Dim cnn As SqlConnection
        Dim SQLstr As String
        Dim da2 As SqlDataAdapter
        Dim ds2 As DataSet

        ConnetionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        cnn = New SqlConnection(ConnetionString)
        SQLstr = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd >= @daymacd) AND (日kd黃金交叉  >= @daykd) AND (週kd黃金交叉  >= @weekkd) AND 
               (月kd黃金交叉  >= @monthkd) AND (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)
                AND (投信黃金交叉次數  >= @threeinv) AND (外資黃金交叉次數  >= @threefor)
ORDER BY   日kd黃金交叉 ASC, macd ASC"

        da2 = New SqlDataAdapter(SQLstr, cnn)
        da2.SelectCommand.Parameters.AddWithValue("@daymacd", CDbl(daymacd.Text))
        da2.SelectCommand.Parameters.AddWithValue("@daykd", CDbl(daykd.Text))
        da2.SelectCommand.Parameters.AddWithValue("@weekkd", CDbl(weekkd.Text))
        da2.SelectCommand.Parameters.AddWithValue("@monthkd", CDbl(monthkd.Text))
        da2.SelectCommand.Parameters.AddWithValue("@crossprice", CDbl(crossprice.Text))
        da2.SelectCommand.Parameters.AddWithValue("@crossamount", CDbl(crossamount.Text))
        da2.SelectCommand.Parameters.AddWithValue("@three", CDbl(three.Text))
        ' three投 feeds @threeinv, tested against 投信黃金交叉次數, and three外 feeds @threefor, tested
        ' against 外資黃金交叉次數.
        da2.SelectCommand.Parameters.AddWithValue("@threeinv", CDbl(three投.Text))
        da2.SelectCommand.Parameters.AddWithValue("@threefor", CDbl(three外.Text))
        ds2 = New DataSet
        da2.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        cnn.Close()
        da2.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Adds concentration limits to Button143's nine tests and sorts by 均價黃金交叉次數 descending, then
    ''' 日kd黃金交叉 ascending.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        Dim ConnetionString As String
        Dim cnn As SqlConnection
        Dim SQLstr As String
        Dim da2 As SqlDataAdapter
        Dim ds2 As DataSet

        ConnetionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        cnn = New SqlConnection(ConnetionString)
        ' chips1 applies only to 集中度1日, while the single @chips60 value is reused for the 5, 10,
        ' 20 and 60 day columns, and these five tests use a strict greater-than unlike the other
        ' nine. With chips1 = 0 and chips60 = 0, only stocks whose five values are all positive
        ' remain. 集中度120日 and 集中度240日 are shown but not filtered.
        SQLstr = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd >= @daymacd) AND (日kd黃金交叉  >= @daykd) AND (週kd黃金交叉  >= @weekkd) AND 
               (月kd黃金交叉  >= @monthkd) AND (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)
                AND (投信黃金交叉次數  >= @threeinv) AND (外資黃金交叉次數  >= @threefor) AND (集中度1日 > @chips1) AND (集中度5日  > @chips60) AND (集中度10日  > @chips60) AND (集中度20日  > @chips60) AND (集中度60日  > @chips60)
ORDER BY   均價黃金交叉次數 desc, 日kd黃金交叉 ASC"
        da2 = New SqlDataAdapter(SQLstr, cnn)
        da2.SelectCommand.Parameters.AddWithValue("@daymacd", CDbl(daymacd.Text))
        da2.SelectCommand.Parameters.AddWithValue("@daykd", CDbl(daykd.Text))
        da2.SelectCommand.Parameters.AddWithValue("@weekkd", CDbl(weekkd.Text))
        da2.SelectCommand.Parameters.AddWithValue("@monthkd", CDbl(monthkd.Text))
        da2.SelectCommand.Parameters.AddWithValue("@crossprice", CDbl(crossprice.Text))
        da2.SelectCommand.Parameters.AddWithValue("@crossamount", CDbl(crossamount.Text))
        da2.SelectCommand.Parameters.AddWithValue("@three", CDbl(three.Text))
        da2.SelectCommand.Parameters.AddWithValue("@threeinv", CDbl(three投.Text))
        da2.SelectCommand.Parameters.AddWithValue("@threefor", CDbl(three外.Text))
        da2.SelectCommand.Parameters.AddWithValue("@chips1", CDbl(chips1.Text))
        da2.SelectCommand.Parameters.AddWithValue("@chips60", CDbl(chips60.Text))
        ds2 = New DataSet
        da2.Fill(ds2, "名稱")
        GridViewone.DataSource = ds2
        GridViewone.DataBind()
        cnn.Close()
        da2.Dispose()
        ds2.Dispose()
        GridViewone.Visible = True
    End Sub
End Class
