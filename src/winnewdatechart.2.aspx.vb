' Handles a stock-chart page. Picking a row in GridView2 copies that stock's name and code into
' TextBox1, into session keys and into a set of external report and chart links. It then draws
' chart1 from dbo.winnewdate rows, choosing the columns by Session("yourselect"). Other handlers
' add the top rows of GridView2 to one of thirty incomechar tables picked by DropDownList2, and
' set paging on GridViewone or GridView2. 秀圖 draws chart1 from the stockprice database using the
' name left in Session("stockname") by a row selection. The 不顯示 checkbox is read by both the chart
' code and the paging buttons.
Imports System.IO.File
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class winnewdatechart
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs when a row's select command is clicked, before the selection is committed. It does all
    ''' the page work for the chosen stock and ends by calling 表格資料1.
    ''' </summary>
    Private Sub GridView2_SelectedIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging '點取GRIDVIEW後把資料帶入
        Dim cellText As Object
        Dim key5 As String
        Dim key6 As String
        ' Set first so that SelectedRow below points at the clicked row. Without it, SelectedRow
        ' would still be the previous selection, or Nothing on the first click.
        GridView2.SelectedIndex = e.NewSelectedIndex
        ' Column 1 holds the stock name and column 2 the code. The name goes into TextBox1, which
        ' later filters the chart query as @name.
        cellText = GridView2.SelectedRow.Cells(1).Text
        TextBox1.Text = cellText
        Session("selectnumber") = e.NewSelectedIndex
        key5 = ""
        key6 = ""
        ' Only the code is trimmed, because it ends up in URLs; the name is kept exactly as shown
        ' in the cell.
        key6 = Trim(GridView2.SelectedRow.Cells(2).Text)
        key5 = GridView2.SelectedRow.Cells(1).Text


        ' These session keys outlive the request, and 秀圖 reads stockname back to find its rows.
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text
        HyperLink41.Text = "點我看" + key5 + "理財寶線型"
        ' Each chart link is the trimmed code appended to a fixed address, so a cell holding "
        ' 2330 " ends the query string with "s=2330". The link text carries the name.
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" + key6
        HyperLink42.Text = "點我看" + key5 + "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" + key6

        HyperLink44.Text = "點我看" + key5 + "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" + key6
        HyperLink45.Text = "點我看" + key5 + "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" + key6 + "/technical-chart"


        ' The report links below all pass the same code as their stockno query value; only the
        ' report path and the link text differ.
        income.Text = "每月營收" + key5
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" + key6
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" + key6
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" + key6
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" + key6
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" + key6

        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" + key6
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" + key6
        gross3.Text = "淨利率" + key5
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" + key6


        Session("incomename") = key5
        Session("incomeno") = key6

        ' Response.Write emits this text ahead of the rendered page output rather than into a
        ' control.
        Response.Write("上方有超連結可看玩股網線型")
        ' Session 名稱 is set before the chart code runs because every chart case builds its title
        ' from it.
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text

        ' The values "1" to "4" pick which three columns of the same query are plotted. Any other
        ' value, or no value, skips the chart and only calls 表格資料1.
        Select Case Session("yourselect")
            Case "1"

                Dim stockstring1 As String
                stockstring1 = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Dim sqlcon As SqlConnection
                sqlcon = New SqlConnection(stockstring1)
                ' ROW_NUMBER ordered by 日期 numbers the matching rows 1, 2, 3 and so on. X軸
                ' therefore spaces points evenly even when dates are not consecutive, so rows on
                ' three scattered dates plot at x = 1, 2 and 3.
                Dim sql1 As String = "SELECT          TOP (100) PERCENT 股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @name)"
                Dim sqlda As SqlDataAdapter
                sqlda = New SqlDataAdapter(sql1, sqlcon)
                ' The start date and name reach the query as parameters, not as SQL text; only
                ' rows for that exact name from 起日 onward are returned.
                sqlda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
                sqlda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
                Dim sqlds As DataSet = New DataSet
                ' Fill opens the connection itself when it is closed, and closes it again once the
                ' rows are read.
                sqlda.Fill(sqlds, "名稱")

                ' The X and Y members must be set before DataBind, which reads them to take each
                ' point's values from the bound rows.
                chart1.Series("Series1").XValueMember = "X軸"
                chart1.Series("Series1").YValueMembers = "站均"
                chart1.Series("Series2").XValueMember = "X軸"
                chart1.Series("Series2").YValueMembers = "均價黃金交叉次數"

                chart1.Series("Series3").XValueMember = "X軸"
                chart1.Series("Series3").YValueMembers = "均量黃金交叉次數"


                chart1.Series("Series1").LegendText = "站均(+8~-8)"
                chart1.Series("Series2").LegendText = "均價黃金交叉次數(+8~-8)"
                chart1.Series("Series3").LegendText = "均量黃金交叉次數(+8~-8)"

                ' When 不顯示 is checked, every point carries its value as a label; otherwise labels
                ' are cleared. A change of the checkbox therefore shows on the next row selection.
                If 不顯示.Checked = True Then
                    chart1.Series("Series1").IsValueShownAsLabel = True
                    chart1.Series("Series2").IsValueShownAsLabel = True
                    chart1.Series("Series3").IsValueShownAsLabel = True
                Else
                    chart1.Series("Series1").IsValueShownAsLabel = False
                    chart1.Series("Series2").IsValueShownAsLabel = False
                    chart1.Series("Series3").IsValueShownAsLabel = False
                End If

                chart1.DataSource = sqlds
                chart1.DataBind()
                sqlcon.Close()
                ' The title uses the name saved to the session earlier in this same handler.
                chart1.Titles("Title1").Text = Session("名稱") & " (均價 均量 黃金交叉次數)"
            Case "2"

                Dim stockstring1 As String
                stockstring1 = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Dim sqlcon As SqlConnection
                sqlcon = New SqlConnection(stockstring1)
                Dim sql1 As String = "SELECT          TOP (100) PERCENT 股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @name)"
                Dim sqlda As SqlDataAdapter
                sqlda = New SqlDataAdapter(sql1, sqlcon)
                sqlda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
                sqlda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
                Dim sqlds As DataSet = New DataSet
                sqlda.Fill(sqlds, "名稱")

                chart1.Series("Series1").XValueMember = "X軸"
                ' This runs the same query as case 1; only the three plotted columns, legends and
                ' title differ.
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

                chart1.DataSource = sqlds
                chart1.DataBind()
                sqlcon.Close()
                chart1.Titles("Title1").Text = Session("名稱") & " (三大法人 外資 投信 黃金交叉次數)"
            Case "3"

                Dim stockstring1 As String
                stockstring1 = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Dim sqlcon As SqlConnection
                sqlcon = New SqlConnection(stockstring1)
                Dim sql1 As String = "SELECT          TOP (100) PERCENT 股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @name)"
                Dim sqlda As SqlDataAdapter
                sqlda = New SqlDataAdapter(sql1, sqlcon)
                sqlda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
                sqlda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
                Dim sqlds As DataSet = New DataSet
                sqlda.Fill(sqlds, "名稱")

                chart1.Series("Series1").XValueMember = "X軸"
                ' These three columns are plotted with legends marked as percentages, while the
                ' other cases plot crossing counts.
                chart1.Series("Series1").YValueMembers = "資使用率"
                chart1.Series("Series2").XValueMember = "X軸"
                chart1.Series("Series2").YValueMembers = "券使用率"

                chart1.Series("Series3").XValueMember = "X軸"
                chart1.Series("Series3").YValueMembers = "券資比"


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

                chart1.DataSource = sqlds
                chart1.DataBind()
                sqlcon.Close()
                chart1.Titles("Title1").Text = Session("名稱") & " (資使用率 券使用率 券資比)"
            Case "4"

                Dim stockstring1 As String
                stockstring1 = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
                Dim sqlcon As SqlConnection
                sqlcon = New SqlConnection(stockstring1)
                Dim sql1 As String = "SELECT          TOP (100) PERCENT 股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 
                            外資黃金交叉次數, 投信黃金交叉次數, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 日期, ROW_NUMBER() OVER (ORDER BY 日期) AS X軸
FROM              dbo.winnewdate

WHERE          (日期 >= @startdate) AND (股票名稱 = @name)"
                Dim sqlda As SqlDataAdapter
                sqlda = New SqlDataAdapter(sql1, sqlcon)
                sqlda.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
                sqlda.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
                Dim sqlds As DataSet = New DataSet
                sqlda.Fill(sqlds, "名稱")

                chart1.Series("Series1").XValueMember = "X軸"
                ' Case 4 plots the crossing counts for the same three ratios that case 3 shows as
                ' percentages.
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
                chart1.DataSource = sqlds
                chart1.DataBind()
                sqlcon.Close()
                chart1.Titles("Title1").Text = Session("名稱") & " (資使用率 券使用率 券資比 黃金交叉次數)"

        End Select
        表格資料1()
    End Sub
    ''' <summary>
    ''' Inserts the name and code of the first topno1 rows of GridView2's current page into the
    ''' table chosen by DropDownList2.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click '漲幅加入自選股
        Dim topno1 As Integer
        Dim key5, key6 As String
        Dim sqlstring As String
        Dim s As Integer
        ' A count of zero or less gives an empty loop, yet the completion message below is still
        ' written.
        topno1 = CInt(Me.topno1.Text)
        ' The loop stops one short of the value, so a value of 5 adds five rows (indexes 0 to 4).
        ' GridView2.Rows holds only the rows of the current page, so a larger value stops at that
        ' page's last row.
        For s = 0 To Math.Min(topno1, GridView2.Rows.Count) - 1
            ' The name and code come from columns 1 and 2 through CellValue, the same columns the
            ' row-selection handler uses.
            key5 = CellValue(GridView2.Rows(s).Cells(1))
            key6 = CellValue(GridView2.Rows(s).Cells(2))
            sqlstring = ""
            ' The value "0" maps to incomechar, and the values "1" to "29" map to incomechar1 to
            ' incomechar29. For example, "3" with a count of 5 puts five rows into incomechar3.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    sqlstring = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    sqlstring = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    sqlstring = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    sqlstring = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    sqlstring = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    sqlstring = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    sqlstring = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    sqlstring = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    sqlstring = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    sqlstring = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    sqlstring = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    sqlstring = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    sqlstring = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    sqlstring = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    sqlstring = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    sqlstring = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    sqlstring = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    sqlstring = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    sqlstring = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    sqlstring = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    sqlstring = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    sqlstring = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    sqlstring = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    sqlstring = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    sqlstring = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    sqlstring = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    sqlstring = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    sqlstring = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    sqlstring = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    sqlstring = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select

            ' SQL accepts ")VALUES" without a space, and both values go in as parameters rather
            ' than as SQL text.
            sqlstring = sqlstring + "VALUES (@name, @code)"

            ' A new SqlDataSource runs one INSERT per row. Nothing here checks for an existing
            ' row, so clicking again adds the same stocks again unless the table itself refuses
            ' them.
            Dim Datasource4 As New SqlDataSource
            With Datasource4
                .ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
                .DataSourceMode = SqlDataSourceMode.DataSet
                .InsertCommand = sqlstring
                .InsertParameters.Add("name", key5)
                .InsertParameters.Add("code", key6)
                .Insert()
                .Dispose()
            End With

        Next
        ' DropDownList2.Text returns the selected value, so the message names the list value, such
        ' as "3", not the item's display text.
        Response.Write("漲幅加入自選股的整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)
    End Sub
    ''' <summary>
    ''' The 不顯示 checkbox decides which grid is paged: GridViewone when checked, GridView2 otherwise.
    ''' The same rule applies in the next two handlers.
    ''' </summary>
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click '每頁顯示10筆資料
        If 不顯示.Checked = True Then
            GridViewone.AllowPaging = True
            GridViewone.PageSize = 10
            GridViewone.AllowPaging = True
            GridViewone.PageSize = 10
        Else
            GridView2.AllowPaging = True
            GridView2.PageSize = 10
            GridView2.AllowPaging = True
            GridView2.PageSize = 10
        End If
    End Sub
    ''' <summary>
    ''' A page size of 3000 keeps paging on but fits up to 3000 rows on one page, so larger results
    ''' still split into pages.
    ''' </summary>
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click '顯示所有所查詢資料
        If 不顯示.Checked = True Then
            GridViewone.AllowPaging = True
            GridViewone.PageSize = 3000
            GridViewone.AllowPaging = True
            GridViewone.PageSize = 3000
        Else
            GridView2.AllowPaging = True
            GridView2.PageSize = 3000
            GridView2.AllowPaging = True
            GridView2.PageSize = 3000
        End If
    End Sub
    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' IsNumeric also accepts decimals, which CInt rounds to even: "12.5" gives 12 and "2.6"
        ' gives 3.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub
        If 不顯示.Checked = True Then
            GridViewone.AllowPaging = True
            ' Text that is not a number of at least 1 leaves the paging as it was.
            GridViewone.PageSize = CInt(TextBox11.Text)
            GridViewone.AllowPaging = True
            GridViewone.PageSize = CInt(TextBox11.Text)
        Else
            GridView2.AllowPaging = True
            GridView2.PageSize = CInt(TextBox11.Text)
            GridView2.AllowPaging = True
            GridView2.PageSize = CInt(TextBox11.Text)
        End If
    End Sub
    ''' <summary>
    ''' Shows chart1 for the stock last selected, plotting three 占集保庫存數總比例 columns from the
    ''' stockprice database, then calls 表格資料.
    ''' </summary>
    Sub 秀圖()

        chart1.Visible = True
        Dim stockstring1 As String
        stockstring1 = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim sqlcon As SqlConnection
        sqlcon = New SqlConnection(stockstring1)
        ' The inner joins on 證券代號 and 資料日期 keep only dates present in all three views. 資料日期 is
        ' also held to a fixed lower bound, and X軸 numbers the rows in 自動編號 order.
        Dim sql1 As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim sqlda As SqlDataAdapter
        sqlda = New SqlDataAdapter(sql1, sqlcon)
        ' Appending "" turns a missing session value into an empty string, so the parameter always
        ' holds a string, even before any row has been selected.
        sqlda.SelectCommand.Parameters.AddWithValue("@stockname", Session("stockname") & "")
        Dim sqlds As DataSet = New DataSet
        sqlda.Fill(sqlds, "名稱")
        ' Series1 to Series3 are the same series the selection handler binds, so whichever runs
        ' last decides what chart1 shows.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"

        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        ' Labels are always on here, whatever the 不顯示 checkbox says.
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = sqlds
        chart1.DataBind()
        sqlcon.Close()
        表格資料()
    End Sub
End Class
