' Runs a stock-screening page. Selecting a row in GridView2 or GridViewone copies that stock's
' name into TextBox1 and Session, and points a set of hyperlinks at outside chart and report pages
' for the stock's code. TextBox1 and 起日 then drive the chart handlers, which query views in the
' stockprice database, bind chart1's three series and often refill GridView3 with the same rows.
' Button138 searches the latest rows of linedaytotoldate by name. Button126 copies the top rows of
' GridView2 into one of thirty incomechar tables in stockchangedate, and the paging buttons size
' GridView2's pages, which limits how many rows that batch save can reach. Each handler builds its
' own connection per click, and only Session and control state carry values from one request to
' the next.
Imports System.Data.SqlClient
Imports System.Web.UI.DataVisualization.Charting
Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Public Class goldcrosspickinginfo
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            ' Month and season are pre-filled from the first row of the income and finance grids
            ' only on the first request, so postbacks keep what the user typed. A grid with no row
            ' leaves its box empty.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
        End If
    End Sub


    ''' <summary>
    ''' Copies the current name, month and season boxes into Session under fixed keys; Session holds
    ''' what was typed at the moment of this click, so later edits reach it only if the button is
    ''' clicked again.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub

    ''' <summary>
    ''' During SelectedIndexChanging the grid's SelectedIndex still points at the old row, so it is
    ''' set to e.NewSelectedIndex first; without that, SelectedRow would be the previous row, or
    ''' Nothing on the first selection, and the reads below would take the wrong stock or throw.
    ''' </summary>
    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        GridView2.SelectedIndex = e.NewSelectedIndex

        ' Cell 1 is read as the stock name and cell 2 as the stock code throughout this handler,
        ' so reordering the grid's columns changes both the links and every Session value set
        ' here.
        Dim stockna = GridView2.SelectedRow.Cells(1).Text
        TextBox1.Text = stockna
        Session("selectnumber") = e.NewSelectedIndex
        Dim stockname As String = ""

        Dim stocknumber As String = ""
        ' The grid renders an empty cell as "&nbsp;", which Trim keeps, so that text would go into
        ' the links.
        stocknumber = Trim(GridView2.SelectedRow.Cells(2).Text)
        stockname = GridView2.SelectedRow.Cells(1).Text
        ' Session("stockname") is what 秀圖 and 表格資料 pass as @name, so the row selected here decides
        ' which stock those methods chart and list.
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text
        HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        ' Each link target is a fixed prefix followed by the trimmed code; a code of 1234 gives a
        ' target ending in s=1234.
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stocknumber
        HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stocknumber

        HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stocknumber
        HyperLink45.Text = "點我看" & stockname & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & stocknumber & "/technical-chart"

        ' Only income and gross3 append the stock name to their text; the other report links keep
        ' a fixed label.
        income.Text = "每月營收" & stockname
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & stocknumber
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & stocknumber
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & stocknumber
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & stocknumber
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & stocknumber

        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & stocknumber
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & stocknumber
        gross3.Text = "淨利率" & stockname
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & stocknumber
        ' incomename and incomeno repeat the stockname and stockno values under a second pair of
        ' Session keys.
        Session("incomename") = stockname
        Session("incomeno") = stocknumber
        ' Response.Write puts this text straight into the response ahead of the rendered page
        ' markup, not into any control.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click
        ' The bounds are read once: an entry of 5 saves rows 0 through 4, which is five stocks.
        ' GridView2.Rows holds only the rows of the current page, so a larger entry stops at that
        ' page's last row. Non-numeric text throws before any insert. A negative
        ' number saves nothing, but the message is still written.
        For i = 0 To Math.Min(CInt(topno1.Text), GridView2.Rows.Count) - 1
            Dim stockname, stocknumber, insertCMD As String
            stockname = CellValue(GridView2.Rows(i).Cells(1))
            stocknumber = CellValue(GridView2.Rows(i).Cells(2))
            insertCMD = ""
            ' Value "0" maps to [incomechar], and "1" through "29" map to the table with that
            ' number as a suffix; for example "7" gives INSERT INTO [incomechar7]([名稱],[代號]),
            ' which the next step completes with the VALUES clause.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    insertCMD = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    insertCMD = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    insertCMD = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    insertCMD = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    insertCMD = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    insertCMD = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    insertCMD = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    insertCMD = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    insertCMD = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    insertCMD = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    insertCMD = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    insertCMD = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    insertCMD = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    insertCMD = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    insertCMD = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    insertCMD = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    insertCMD = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    insertCMD = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    insertCMD = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    insertCMD = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    insertCMD = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    insertCMD = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    insertCMD = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    insertCMD = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    insertCMD = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    insertCMD = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    insertCMD = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    insertCMD = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    insertCMD = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    insertCMD = "INSERT INTO [incomechar29]([名稱],[代號])"

            End Select
            ' Name and code are sent as the parameters @stockname and @stocknumber rather than
            ' being spliced into the command text.
            insertCMD = insertCMD + "VALUES (@stockname, @stocknumber)"
            ' A new SqlDataSource is built, used for one Insert and disposed for each row, so
            ' every row is a separate insert: if row 2 of 5 fails, rows 0 and 1 stay written and
            ' the exception ends the loop.
            Dim sds2 As SqlDataSource
            sds2 = New SqlDataSource
            ' Writes go to the stockchangedate catalog, the same one Button138 reads from; the
            ' chart handlers use stockprice instead.
            sds2.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=False;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            sds2.DataSourceMode = SqlDataSourceMode.DataSet
            sds2.InsertCommand = insertCMD ' 加入查詢
            sds2.InsertParameters.Add("stockname", stockname)
            sds2.InsertParameters.Add("stocknumber", stocknumber)
            sds2.Insert()
            sds2.Dispose()
        Next

        ' For a DropDownList, Text returns the selected value, so the message shows the value
        ' string such as "7" rather than the item's display text.
        Response.Write("整批建檔完成,資料巳寫入自選股" & DropDownList2.Text)
    End Sub

    ''' <summary>
    ''' Sets GridView2 to ten rows per page; because Button126_Click only reaches rows of the page
    ''' on screen, one batch save is then capped at ten stocks.
    ''' </summary>
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
        GridView2.AllowPaging = True
        GridView2.PageSize = 10
        GridView2.AllowPaging = True
        GridView2.PageSize = 10
    End Sub

    ''' <summary>
    ''' A page size of 3000 puts up to 3000 rows on one page, so a Button126 entry larger than ten
    ''' can reach rows past the first ten.
    ''' </summary>
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
    End Sub

    ''' <summary>
    ''' IsNumeric accepts decimals, and CInt rounds them to the nearest integer with ties going to
    ''' even: "2.5" becomes 2, and "0.6" becomes 1 and passes the check. "0.4" becomes 0 and leaves
    ''' the paging unchanged.
    ''' </summary>
    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub
        GridView2.AllowPaging = True
        ' Text that is not a number of at least 1 leaves the paging as it was.
        GridView2.PageSize = CInt(TextBox11.Text)
        GridView2.AllowPaging = True
        GridView2.PageSize = CInt(TextBox11.Text)
    End Sub

    ''' <summary>
    ''' Turns chart1 on and plots, for the stock named in Session("stockname"), one series per
    ''' joined view, then fills GridView3 with the same rows through 表格資料. Appending "" turns a
    ''' missing Session value into an empty string instead of Nothing.
    ''' </summary>
    Sub 秀圖()
        chart1.Visible = True
        Dim con As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim conn As SqlConnection = New SqlConnection(con)
        ' The inner joins keep only the 資料日期 values where all three views have a row for the same
        ' 證券代號. ROW_NUMBER numbers those rows 1, 2, 3 and so on in 自動編號 order, so the x positions
        ' are evenly spaced whatever gaps lie between the dates. The start date is fixed here,
        ' whereas 計算56 reads it from 起日.
        Dim str As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @name)"
        Dim sda As SqlDataAdapter = New SqlDataAdapter(str, conn)
        sda.SelectCommand.Parameters.AddWithValue("@name", Session("stockname") & "")
        Dim ds As DataSet = New DataSet
        ' Fill opens the connection itself when it is closed and closes it again afterwards, so
        ' the connection is already closed when Close runs below.
        sda.Fill(ds, "名稱")
        ' Series1 takes the View_chart1000 column, Series2 the View_chart400 column and Series3
        ' the View_chart20 column, all against the same X軸, so each x value carries three points.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = ds
        chart1.DataBind()

        conn.Close()
        表格資料()
    End Sub

    ''' <summary>
    ''' Runs the same query as 秀圖 a second time and binds it to GridView3, so the table lists
    ''' exactly the plotted rows; it depends on a row selection having set Session("stockname")
    ''' first.
    ''' </summary>
    Sub 表格資料()
        Dim con As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim conn As SqlConnection = New SqlConnection(con)

        Dim str As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @name)"
        Dim sda As SqlDataAdapter = New SqlDataAdapter(str, conn)
        sda.SelectCommand.Parameters.AddWithValue("@name", Session("stockname") & "")
        Dim ds As DataSet = New DataSet
        sda.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        conn.Close()
        sda.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the same three-series chart as 秀圖, but the name comes from TextBox1 and the lower date
    ''' bound from 起日; a typed name therefore works without any grid selection. 表格資料1 then repeats
    ''' the query for GridView3.
    ''' </summary>
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        Dim con As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim conn As SqlConnection = New SqlConnection(con)


        Dim str As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"

        Dim sda As SqlDataAdapter = New SqlDataAdapter(str, conn)
        ' 起日.Text goes in as a string parameter, so the server decides how it compares with 資料日期;
        ' text that cannot be converted to that column's type makes Fill throw before anything is
        ' bound.
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As DataSet = New DataSet
        sda.Fill(ds, "名稱")
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = ds
        chart1.DataBind()

        conn.Close()

        表格資料1()
    End Sub

    ''' <summary>
    ''' Repeats 計算56's query with the same TextBox1 and 起日 inputs for GridView3; changing the filter
    ''' in only one of the two copies would make the table and the chart disagree.
    ''' </summary>
    Sub 表格資料1()
        Dim con As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim conn As SqlConnection = New SqlConnection(con)

        Dim str As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"
        Dim sda As SqlDataAdapter = New SqlDataAdapter(str, conn)
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As DataSet = New DataSet
        sda.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        conn.Close()
        sda.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Plots only View_equitybig1000, on Series1, and turns off value labels on the other two
    ''' series; unlike 計算56, it does not rebind GridView3.
    ''' </summary>
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        Dim con As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim conn As SqlConnection = New SqlConnection(con)


        ' TOP (100) PERCENT lets the query carry ORDER BY. The rows come back sorted by 證券代號 and
        ' then 資料日期, but X軸 is numbered by 自動編號, so the x positions follow 自動編號 order whether or
        ' not that matches date order.
        Dim str As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig1000
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"


        Dim sda As SqlDataAdapter = New SqlDataAdapter(str, conn)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim ds As DataSet = New DataSet
        sda.Fill(ds, "名稱")
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = False
        chart1.DataSource = ds
        chart1.DataBind()

        conn.Close()

    End Sub

    ''' <summary>
    ''' Works like 計算56, then makes chart1 1500 pixels tall; an integer height converts to a pixel
    ''' unit. The height is set after DataBind and still applies, because the chart renders later in
    ''' the page cycle.
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        Dim con As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim conn As SqlConnection = New SqlConnection(con)


        Dim str As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"

        Dim sda As SqlDataAdapter = New SqlDataAdapter(str, conn)
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As DataSet = New DataSet
        sda.Fill(ds, "名稱")
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = ds
        chart1.DataBind()

        conn.Close()

        表格資料1()
        chart1.Height = 1500
    End Sub

    ''' <summary>
    ''' Plots View_equitybig400 on Series2 alone, with labels shown only there; its columns and
    ''' filters match 計算57, so only the view and the series differ.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        Dim con As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim conn As SqlConnection = New SqlConnection(con)


        Dim str As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig400
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"


        Dim sda As SqlDataAdapter = New SqlDataAdapter(str, conn)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim ds As DataSet = New DataSet
        sda.Fill(ds, "名稱")
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = False
        chart1.DataSource = ds
        chart1.DataBind()

        conn.Close()
    End Sub

    ''' <summary>
    ''' Follows the same pattern with View_equity20sum on Series3; the three single-view handlers
    ''' pair 1000 with Series1, 400 with Series2 and 20 with Series3, matching the series order in
    ''' the combined chart.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        Dim con As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim conn As SqlConnection = New SqlConnection(con)


        Dim str As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equity20sum
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"


        Dim sda As SqlDataAdapter = New SqlDataAdapter(str, conn)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        sda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim ds As DataSet = New DataSet
        sda.Fill(ds, "名稱")
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = ds
        chart1.DataBind()

        conn.Close()
    End Sub

    ''' <summary>
    ''' Searches linedaytotoldate for names containing TextBox1's text, limited to one 日期: the one
    ''' on the basicinfo row with the highest 自動編號. The result goes to GridViewone, which is then
    ''' shown.
    ''' </summary>
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click
        Dim con As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim conn As SqlConnection = New SqlConnection(con)


        ' Each computed column is the difference between one adjacent pair of columns from 今日成交價
        ' through 二百四十日均線, rounded to two places; for example 五日均線 12.30 and 十日均線 12.05 give 五日交叉
        ' 0.25. A positive value means the first column of the pair is higher. A % or _ typed in
        ' TextBox1 acts as a LIKE wildcard, and DISTINCT drops duplicate rows.
        Dim str As String = "SELECT DISTINCT 
                            TOP (100) PERCENT 股票名稱, 股票代號, 今日成交價, 五日均線, 十日均線, 二十日均線, 三十五日均線, 
                            六十日均線, 一百二十日均線, 二百日均線, 二百四十日均線, 站均, 日期, ROUND(今日成交價 - 五日均線, 2) 
                            AS 一日交叉, ROUND(五日均線 - 十日均線, 2) AS 五日交叉, ROUND(十日均線 - 二十日均線, 2) AS 十日交叉, 
                            ROUND(二十日均線 - 三十五日均線, 2) AS 二十日交叉, ROUND(三十五日均線 - 六十日均線, 2) AS 三十五日交叉, 
                            ROUND(六十日均線 - 一百二十日均線, 2) AS 六十日交叉, ROUND(一百二十日均線 - 二百日均線, 2) 
                            AS 一百二十日交叉, ROUND(二百日均線 - 二百四十日均線, 2) AS 二百日交叉
FROM              dbo.linedaytotoldate
WHERE          (日期 =
                                (SELECT          TOP (1) 日期
                                  FROM               dbo.basicinfo
                                  ORDER BY    自動編號 DESC)) and (股票名稱 like '%' + @name + '%')"

        Dim sda As SqlDataAdapter = New SqlDataAdapter(str, conn)
        sda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As DataSet = New DataSet
        sda.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        conn.Close()
        sda.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub


    ''' <summary>
    ''' Mirrors GridView2_SelectedIndexChanging for the search grid: SelectedIndex is set first so
    ''' that SelectedRow is the clicked row. It then rewrites the same Session keys, TextBox1 and
    ''' links, so whichever grid was selected last decides what the chart handlers and 秀圖 show.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        GridViewone.SelectedIndex = e.NewSelectedIndex

        Dim stockna = GridViewone.SelectedRow.Cells(1).Text
        TextBox1.Text = stockna
        ' selectnumber holds the index within the grid's current page, and both grids write this
        ' same key.
        Session("selectnumber") = e.NewSelectedIndex
        Dim stockname As String = ""

        Dim stocknumber As String = ""
        stocknumber = Trim(GridViewone.SelectedRow.Cells(2).Text)
        stockname = GridViewone.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridViewone.SelectedRow.Cells(2).Text)
        Session("stockname") = GridViewone.SelectedRow.Cells(1).Text
        HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stocknumber
        HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stocknumber

        HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stocknumber
        HyperLink45.Text = "點我看" & stockname & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & stocknumber & "/technical-chart"

        income.Text = "每月營收" & stockname
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & stocknumber
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & stocknumber
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & stocknumber
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & stocknumber
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & stocknumber

        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & stocknumber
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & stocknumber
        gross3.Text = "淨利率" & stockname
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & stocknumber
        Session("incomename") = stockname
        Session("incomeno") = stocknumber
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

End Class
