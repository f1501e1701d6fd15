' Serves a stock-screening page backed by SQL Server. Search buttons run parameterized queries and
' bind the results to GridViewone; the chip-distribution handlers fill chart1 and, for the
' three-series charts, GridView3; Button126 copies the top rows of GridView2 into one of thirty
' watch-list tables. Selecting a row in GridView2 or GridViewone ties these together: it puts the
' stock's name into TextBox1, stores its name and code in session, and points the hyperlinks at
' external chart and report pages for that code. The chart handlers then read either TextBox1 with
' 起日 or, for 秀圖, the session name, so a stock has to be selected or typed before charting.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class goldencrosspicking
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Page.IsPostBack = False Then
            ' Only on the first request, so a postback keeps whatever the user typed. A grid with
            ' no row leaves its box empty. The value comes from cell 1, so the grids' column order
            ' matters.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
            '季報最新一季
        End If
    End Sub

    ''' <summary>
    ''' Copies the three boxes into session under 名稱, 月份 and 季份 so they outlive this request. It
    ''' takes the text as it stands at click time, including any edits the user made after Page_Load
    ''' first filled month and season.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub

    ''' <summary>
    ''' Handles a row pick in GridView2: the picked stock becomes the one in TextBox1, its name and
    ''' code go into session, and every link control is retargeted at pages for that code.
    ''' </summary>
    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        ' In the Changing event SelectedIndex still holds the previous value, so it is set first;
        ' without this, SelectedRow would be the previously selected row, or Nothing on the first
        ' pick, and every read below would use the wrong stock or fail.
        GridView2.SelectedIndex = e.NewSelectedIndex
        Dim INCOMENAME
        ' Cell 1 is read as the name and cell 2 as the code, here and in the lines below, so the
        ' grid's column order decides what lands in the box, the session and the links.
        INCOMENAME = CStr((GridView2.SelectedRow.Cells(1).Text))

        TextBox1.Text = INCOMENAME
        '月營收
        Session("selectnumber") = e.NewSelectedIndex
        Dim incomename1 As String = ""
        Dim no As String = ""
        ' The code is trimmed because it is appended as-is to every URL below; stray spaces from
        ' the cell would otherwise end up inside the query strings.
        no = Trim(GridView2.SelectedRow.Cells(2).Text)
        incomename1 = GridView2.SelectedRow.Cells(1).Text
        ' 秀圖 and 表格資料 query by Session("stockname"), so they chart whichever stock was picked last
        ' here or in GridViewone, not what is currently typed in TextBox1.
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text
        ' Four chart links on external sites, each built by appending the trimmed code; for a code
        ' of 1234 the first ends in ?s=1234. HyperLink44 and HyperLink45 get the same label and
        ' differ only in the path suffix.
        HyperLink41.Text = "點我看" + incomename1 + "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" + no
        HyperLink42.Text = "點我看" + incomename1 + "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" + no
        HyperLink44.Text = "點我看" + incomename1 + "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" + no
        HyperLink45.Text = "點我看" + incomename1 + "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" + no + "/technical-chart"


        ' The report links share one URL prefix and differ only in the report key placed before
        ' ?stockno=; only income and gross3 also carry the stock name in their text.
        income.Text = "每月營收" + incomename1
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" + no
        '每股盈餘
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" + no
        '每股淨值
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" + no
        '損益表
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" + no
        '資產負債表
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" + no
        '毛利率
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" + no
        '營益率
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" + no
        '淨利率
        gross3.Text = "淨利率" + incomename1
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" + no
        ' The same name and code are written a second time under incomename and incomeno, so after
        ' a pick both key pairs always hold identical values.
        Session("incomename") = incomename1
        Session("incomeno") = no
        ' Response.Write emits this text before the page's rendered markup, so it shows at the
        ' very top of the response rather than inside any control.
        Response.Write("上方有超連結可看玩股網線型")

    End Sub

    ''' <summary>
    ''' Copies the first topno1 rows shown on the current page of GridView2 into the watch-list
    ''' table picked in DropDownList2, one INSERT per row, with name and code read from cells 1 and
    ''' 2 through CellValue.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click
        Dim topCount As Integer
        ' The Text is converted to Integer on assignment, so topno1 must hold a whole number; text
        ' that cannot convert throws before any row is written.
        topCount = topno1.Text
        Dim iii As Integer = 0
        ' The bound is exclusive, so topno1 = 10 inserts rows 0 to 9, which is 10 stocks. Rows
        ' holds only the rows on the current page, so the loop stops at the last row on that page,
        ' and the page size set by Button87, Button88 or Button93 caps how many rows can be added.
        Do While iii < Math.Min(topCount, GridView2.Rows.Count)
            ' Cells 1 and 2 are the same name and code cells that the selection handler reads, so
            ' both depend on the same column order.
            Dim incomename As String = CellValue(GridView2.Rows(iii).Cells(1))
            Dim incomeno As String = CellValue(GridView2.Rows(iii).Cells(2))
            Dim jj As String = ""
            ' Value 0 maps to the unsuffixed table incomechar and values 1 to 29 to incomechar1
            ' through incomechar29; for example value 3 builds INSERT INTO
            ' [incomechar3]([名稱],[代號]). A table name cannot be passed as a SQL parameter, so it is
            ' taken from these fixed strings.
            Select Case DropDownList2.SelectedValue
                Case "0" '加入incomechar
                    jj = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1" '加入incomechar1
                    jj = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    jj = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    jj = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    jj = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    jj = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    jj = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    jj = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    jj = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    jj = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    jj = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    jj = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    jj = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    jj = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    jj = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    jj = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    jj = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    jj = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    jj = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    jj = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    jj = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    jj = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    jj = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    jj = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    jj = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    jj = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    jj = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    jj = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    jj = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    jj = "INSERT INTO [incomechar29]([名稱],[代號])"

            End Select

            ' Appended right after the closing parenthesis of the column list, so no space is
            ' needed: the finished text reads ([名稱],[代號])VALUES (@name, @no).
            jj = jj + "VALUES (@name, @no)"
            ' A fresh SqlDataSource is built for every row and disposed after its single Insert;
            ' the inserts are independent, so an error on one row stops the loop but leaves the
            ' rows already inserted in place.
            Dim SqlDataSource2 As New SqlDataSource

            SqlDataSource2.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            SqlDataSource2.DataSourceMode = SqlDataSourceMode.DataSet

            SqlDataSource2.InsertCommand = jj
            ' Name and code travel as parameters, so the cell text is sent as values and is never
            ' spliced into the SQL text.
            SqlDataSource2.InsertParameters.Add("name", incomename)
            SqlDataSource2.InsertParameters.Add("no", incomeno)

            ' Insert opens a connection from the connection string, runs the one command and
            ' closes it again, so each row costs its own round trip.
            SqlDataSource2.Insert()

            SqlDataSource2.Dispose()
            iii = iii + 1
        Loop

        ' For a list control, Text returns the selected value, so the message names the target by
        ' its number, such as 3, rather than by the item's display label.
        Response.Write("整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)
    End Sub

    'gridview不顯示全部資料
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
        GridView2.AllowPaging = True
        ' With pages of ten, which ten stocks Button126 copies depends on the page the user is on,
        ' since its loop starts at row 0 of the current page.
        GridView2.PageSize = 10
        GridView2.AllowPaging = True
        GridView2.PageSize = 10
    End Sub

    'gridview顯示全部資料
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        GridView2.AllowPaging = True
        ' A page of 3000 rows shows the whole list at once as long as it has no more than 3000
        ' rows; any rows beyond that move to a second page.
        GridView2.PageSize = 3000
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
    End Sub


    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' OrElse keeps CInt from running on non-numeric text. IsNumeric also accepts decimals: 2.6
        ' passes, CInt rounds it to 3, and the PageSize assignments below convert the same text to
        ' 3.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub

        GridView2.AllowPaging = True
        ' Text that is not a number of at least 1 leaves the paging as it was.
        GridView2.PageSize = TextBox11.Text
        GridView2.AllowPaging = True
        GridView2.PageSize = TextBox11.Text
    End Sub

    '圖2a
    Public Sub 秀圖()
        ' Draws the three holder-share series for the stock in Session("stockname") from a fixed
        ' lower bound on 資料日期, then fills GridView3 with the same rows through 表格資料; unlike 計算56
        ' it ignores both TextBox1 and 起日.
        chart1.Visible = True
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String

        ' The two INNER JOINs keep a row only where View_chart20, View_chart400 and View_chart1000
        ' share the same 證券代號 and 資料日期, so a date missing from any one view drops out of all three
        ' series. ROW_NUMBER gives the chart a gap-free X axis in 自動編號 order: rows with 自動編號 5, 9
        ' and 12 get X軸 1, 2 and 3.
        Sqlstring = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        ' The name comes from session rather than TextBox1, so the chart follows the row picked
        ' last, not later edits to the box.
        dataAdapter.SelectCommand.Parameters.AddWithValue("@stockname", Convert.ToString(Session("stockname")))

        Dim ds As New DataSet
        ' Fill opens the closed connection itself and closes it again when done. The result is the
        ' only table in ds, named 名稱, and it is that first table which chart1 binds to.
        dataAdapter.Fill(ds, "名稱")


        ' Each series takes X軸 as its X member and one aliased percentage column as its Y member;
        ' the Y names must match the AS aliases in the query exactly, or DataBind cannot find the
        ' columns.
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
        ' DataBind pulls every series' points from the bound table at this moment; a query that
        ' returns no rows leaves all three series empty.
        chart1.DataBind()
        connection.Close()
        表格資料()

    End Sub

    '籌碼集中度表格資料
    Sub 表格資料()
        ' Runs the same query as 秀圖 and binds it to GridView3, so the table lists exactly the
        ' points the chart draws; a change to one query has to be copied to the other to keep them
        ' matching.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String
        Sqlstring = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@stockname", Convert.ToString(Session("stockname")))

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")

        GridView3.DataSource = ds
        GridView3.DataBind()
        connection.Close()

        ' DataBind has already built GridView3's rows from the DataSet, so disposing the adapter
        ' and DataSet here does not empty the grid.
        dataAdapter.Dispose()
        ds.Dispose()
    End Sub

    '圖1 1000%+400%+20%合併圖
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        ' Same three-series chart as 秀圖, but the stock comes from TextBox1 and the lower bound on
        ' 資料日期 from 起日, so a name typed by hand works without picking a row.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String

        Sqlstring = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @stockname)"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        ' The WHERE compares 名稱 with = rather than LIKE, so TextBox1 must hold the full name
        ' exactly as stored, unlike the partial-name searches further down.
        dataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")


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
        connection.Close()
        '籌碼集中度表格資料
        表格資料1()
    End Sub

    '籌碼集中度表格資料
    Sub 表格資料1()
        ' Twin of 表格資料 for the box-driven charts: identical query, filtered by TextBox1 and 起日, so
        ' GridView3 matches the chart that 計算56 or 計算60 just drew.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String
        Sqlstring = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @stockname)"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")

        GridView3.DataSource = ds
        GridView3.DataBind()
        connection.Close()

        dataAdapter.Dispose()
        ds.Dispose()
    End Sub


    '圖3 1000%
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        ' Charts a single series from View_equitybig1000 on Series1 and switches off the value
        ' labels of Series2 and Series3; GridView3 is not rebound here.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String

        ' X軸 is numbered in 自動編號 order while the rows come back sorted by 證券代號 and then 資料日期, so X
        ' positions follow 自動編號 even where that order differs from the date order.
        Sqlstring = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig1000
WHERE          (名稱 = @stockname) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")


        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        ' Only Series1 is given members here; the other two series only have their labels turned
        ' off so that just the charted values are printed.
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = False

        chart1.DataSource = ds
        chart1.DataBind()
        connection.Close()

    End Sub

    '圖6 1000%+400%+20%合併圖
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        ' Identical to 計算56 in query, series and table, apart from the final line that makes the
        ' chart taller.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String

        Sqlstring = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @stockname)"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")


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
        connection.Close()
        '籌碼集中度表格資料
        表格資料1()
        ' The height is read when the chart renders, so setting it after DataBind still applies to
        ' this response; the Integer converts to a pixel Unit of 1500.
        chart1.Height = 1500
    End Sub

    '圖4 400%
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        ' Same single-series pattern as 計算57 but reading View_equitybig400 onto Series2, with only
        ' Series2 labelled.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String

        Sqlstring = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig400
WHERE          (名稱 = @stockname) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")


        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = False

        chart1.DataSource = ds
        chart1.DataBind()
        connection.Close()
    End Sub

    '圖5 20%
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        ' Same single-series pattern as 計算57 but reading View_equity20sum onto Series3, with only
        ' Series3 labelled.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String

        Sqlstring = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equity20sum
WHERE          (名稱 = @stockname) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")


        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = True

        chart1.DataSource = ds
        chart1.DataBind()
        connection.Close()

    End Sub

    'trendbutton138
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click
        ' Searches by part of a stock name and binds the joined crossing counts, indicators and
        ' holding figures to GridViewone.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String
        ' All six tables are INNER JOINed on the code, so a stock missing from any one of them is
        ' left out. LIKE with % on both sides matches the keyword anywhere in 名稱: a keyword of 電
        ' matches every name containing 電. Rows rank by 均價黃金交叉次數, then 三大法人黃金交叉次數, then 合計一天, all
        ' descending.
        Sqlstring = "SELECT          TOP (100) PERCENT dbo.trend.名稱, dbo.trend.代號, dbo.avggold三大法人.漲幅, dbo.avggold三大法人.成交價, dbo.avggold三大法人.總量, 
                             dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, 
                            dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, 
                            dbo.avggold三大法人.投信黃金交叉次數, dbo.day1macd.macd, day1kd.日黃金交叉 as kd日黃金交叉, day1kd.週黃金交叉 as kd週黃金交叉, day1kd.月黃金交叉 as kd月黃金交叉, 
                            dbo.主力加法人佔股本比彙總.[三大法人佔股本比%一天], dbo.主力加法人佔股本比彙總.[主力佔股本比%一天], 
                            dbo.主力加法人佔股本比彙總.合計一天, dbo.主力加法人佔股本比彙總.法人三天, 
                            dbo.主力加法人佔股本比彙總.主力三天, dbo.主力加法人佔股本比彙總.合計三天, 
                            dbo.主力加法人佔股本比彙總.法人五天, dbo.主力加法人佔股本比彙總.主力五天, 
                            dbo.主力加法人佔股本比彙總.合計五天, dbo.主力加法人佔股本比彙總.法人十天, 
                            dbo.主力加法人佔股本比彙總.主力十天, dbo.主力加法人佔股本比彙總.合計十天, 
                            dbo.主力加法人佔股本比彙總.法人二十天, dbo.主力加法人佔股本比彙總.主力二十天, 
                            dbo.主力加法人佔股本比彙總.合計二十天, dbo.主力加法人佔股本比彙總.法人預設, 
                            dbo.主力加法人佔股本比彙總.主力預設, dbo.主力加法人佔股本比彙總.合計預設, 
                            dbo.avggold.交易所分類, dbo.avggold.股本億, dbo.avggold.日期
FROM              dbo.avggold INNER JOIN
                            dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號 INNER JOIN
                            dbo.avggold三大法人 ON dbo.trend.代號 = dbo.avggold三大法人.股票代號 INNER JOIN
                            dbo.day1kd ON dbo.trend.代號 = dbo.day1kd.股票代號 INNER JOIN
                            dbo.day1macd ON dbo.trend.代號 = dbo.day1macd.股票代號 INNER JOIN
                            dbo.主力加法人佔股本比彙總 ON dbo.trend.代號 = dbo.主力加法人佔股本比彙總.代號
where dbo.trend.名稱 like '%' + @keyword + '%'
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold三大法人.三大法人黃金交叉次數 DESC, 
                            dbo.主力加法人佔股本比彙總.合計一天 DESC"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        ' The keyword is a parameter joined to % inside SQL, so a % or _ typed by the user still
        ' acts as a LIKE wildcard.
        dataAdapter.SelectCommand.Parameters.AddWithValue("@keyword", TextBox1.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")

        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()

        dataAdapter.Dispose()
        ds.Dispose()
        ' Each search ends by showing GridViewone, whatever its visibility was before.
        GridViewone.Visible = True

    End Sub
    ''' <summary>
    ''' Same steps as the GridView2 handler for rows picked in GridViewone. Each query bound to
    ''' GridViewone selects the name first and the code second, which is how cells 1 and 2 are read
    ''' here; reordering those columns changes what lands in TextBox1, the session and the links.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        ' Set before SelectedRow is read, for the same reason as in the GridView2 handler.
        GridViewone.SelectedIndex = e.NewSelectedIndex
        Dim INCOMENAME
        INCOMENAME = CStr((GridViewone.SelectedRow.Cells(1).Text))

        TextBox1.Text = INCOMENAME
        '月營收
        Session("selectnumber") = e.NewSelectedIndex
        Dim incomename1 As String = ""
        Dim no As String = ""
        no = Trim(GridViewone.SelectedRow.Cells(2).Text)
        incomename1 = GridViewone.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridViewone.SelectedRow.Cells(2).Text)
        Session("stockname") = GridViewone.SelectedRow.Cells(1).Text
        HyperLink41.Text = "點我看" + incomename1 + "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" + no
        HyperLink42.Text = "點我看" + incomename1 + "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" + no
        HyperLink44.Text = "點我看" + incomename1 + "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" + no
        HyperLink45.Text = "點我看" + incomename1 + "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" + no + "/technical-chart"


        income.Text = "每月營收" + incomename1
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" + no
        '每股盈餘
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" + no
        '每股淨值
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" + no
        '損益表
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" + no
        '資產負債表
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" + no
        '毛利率
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" + no
        '營益率
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" + no
        '淨利率
        gross3.Text = "淨利率" + incomename1
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" + no
        Session("incomename") = incomename1
        Session("incomeno") = no
        Response.Write("上方有超連結可看玩股網線型")

    End Sub

    ''' <summary>
    ''' Lighter name search: only View_stockchange and avggold are joined, on the code. With no
    ''' ORDER BY, the row order is whatever SQL Server returns and may differ between runs.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String
        Sqlstring = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like '%' + @keyword + '%'"
        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@keyword", TextBox1.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")

        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()
        dataAdapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    'basic資料表
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String

        ' The RIGHT OUTER JOIN keeps every View_basicinfo row that passes the WHERE, even with no
        ' avggold and View_value match; such rows show NULL in the avggold columns, and since the
        ' later LEFT JOINs match on avggold.股票代號, which is then NULL, they add only NULLs too.
        ' DISTINCT folds rows that come out identical after all the joins.
        Sqlstring = "SELECT DISTINCT 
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
WHERE          (dbo.View_basicinfo.名稱 like N'%' + @keyword + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.股本億 DESC, dbo.day1macd.macd DESC"
        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        ' AddWithValue creates an nvarchar parameter from a String, matching the N'%' literals
        ' that wrap it in the WHERE.
        dataAdapter.SelectCommand.Parameters.AddWithValue("@keyword", TextBox1.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")

        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()
        dataAdapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    'winnew資料表試算
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click
        ' Filters the winnew table by kind.Text against both classification columns; with OR a row
        ' matches when the text appears in either 產業分類 or 交易所分類. Results rank by 均價黃金交叉次數, then
        ' 股本億, both descending.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String
        Sqlstring = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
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
WHERE          (產業分類 like N'%' + @kind + N'%') or (交易所分類 like N'%' + @kind + N'%')
ORDER BY   均價黃金交叉次數 DESC, 股本億 DESC"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")

        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()
        dataAdapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same kind filter as Button140, applied to avggold joined with View_stockchange and ranked by
    ''' the two crossing counts, both descending.
    ''' </summary>
    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String
        Sqlstring = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號
WHERE          (dbo.avggold.產業分類 like N'%' + @kind + N'%') or (dbo.avggold.交易所分類 like N'%' + @kind + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")

        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()
        dataAdapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    'win資料表試算
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click
        ' Screens the win table on four minimums typed into boxes. Every test is strict, so a row
        ' equal to a threshold is left out: with daymacd at 0, a macd of exactly 0 fails here but
        ' passes in Button143, which uses >= for the same tests.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String
        Sqlstring = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd > @daymacd) AND (日kd黃金交叉  > @daykd) AND (週kd黃金交叉  > @weekkd) AND 
                            (月kd黃金交叉  > @monthkd)
ORDER BY   日kd黃金交叉 ASC, macd ASC"

        ' A NULL in any tested column makes that comparison unknown, so such rows never appear.
        ' SqlClient binds parameters by name, so the order of the AddWithValue calls does not
        ' matter.
        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")

        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()
        dataAdapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True

    End Sub
    'win資料表試算
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        ' Extends Button141 with minimums on the price, volume and institutional crossing counts,
        ' and turns every test into >=, so a value equal to its box still qualifies.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String
        Sqlstring = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd >= @daymacd) AND (日kd黃金交叉  >= @daykd) AND (週kd黃金交叉  >= @weekkd) AND 
               (月kd黃金交叉  >= @monthkd) AND (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)
                AND (投信黃金交叉次數  >= @threetrust) AND (外資黃金交叉次數  >= @threeforeign)
ORDER BY   日kd黃金交叉 ASC, macd ASC"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        ' three投 and three外 feed @threetrust and @threeforeign, which the WHERE applies to
        ' 投信黃金交叉次數 and 外資黃金交叉次數.
        dataAdapter.SelectCommand.Parameters.AddWithValue("@threetrust", three投.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")

        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()
        dataAdapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True

    End Sub

    'win資料表籌碼試算
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        ' Adds chip-concentration tests on top of the Button143 filter and ranks by 均價黃金交叉次數
        ' descending first, then 日kd黃金交叉 ascending.
        Dim connectionStr As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim connection As New SqlConnection(connectionStr)
        Dim Sqlstring As String
        ' @chips1 bounds only 集中度1日, while the single @chips60 is shared by the 5, 10, 20 and 60
        ' day columns: with chips60 at 0 a stock passes only if all four are above 0. These
        ' concentration tests are strict, while the crossing tests before them use >=.
        Sqlstring = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd >= @daymacd) AND (日kd黃金交叉  >= @daykd) AND (週kd黃金交叉  >= @weekkd) AND 
               (月kd黃金交叉  >= @monthkd) AND (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)
                AND (投信黃金交叉次數  >= @threetrust) AND (外資黃金交叉次數  >= @threeforeign) AND (集中度1日 > @chips1) AND (集中度5日  > @chips60) AND (集中度10日  > @chips60) AND (集中度20日  > @chips60) AND (集中度60日  > @chips60)
ORDER BY   均價黃金交叉次數 desc, 日kd黃金交叉 ASC"

        Dim dataAdapter As New SqlClient.SqlDataAdapter(Sqlstring, connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@threetrust", three投.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@chips1", chips1.Text)
        ' chips1 and chips60 are the only boxes added over Button143; the other nine parameters
        ' reuse the same boxes, so one set of inputs drives all three win screens.
        dataAdapter.SelectCommand.Parameters.AddWithValue("@chips60", chips60.Text)

        Dim ds As New DataSet
        dataAdapter.Fill(ds, "名稱")

        GridViewone.DataSource = ds
        GridViewone.DataBind()

        connection.Close()
        dataAdapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub
End Class
