' Searches stocks by name, then charts and tabulates price bands or holding ratios for the chosen
' stock, and copies rows from GridView2 into a numbered table picked in DropDownList2. Button138
' fills GridViewone with partial-name matches. Selecting a row there stores the name and code in
' TextBox1 and Session, points the link controls at the code, and reruns whichever chart routine
' Session("mykind") names. myprictquery and 表格資料1 both read 起日 and TextBox1, and 起日 is filled by
' 計算日期. 秀圖 and 表格資料 read Session("stockname"), which only the selection handler sets. The paging
' buttons set how many GridView2 rows the copy loop in Button126_Click can reach.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Web.UI.DataVisualization.Charting

Partial Public Class pricepicking4
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Inserts one row per visible GridView2 row, each through its own short-lived SqlDataSource
    ''' that is disposed after its insert. Text in topno1 that is not numeric makes the CType
    ''' conversion throw before any row is written.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click


        ' topno1 = 5 copies five rows (0 to 4); GridView2.Rows holds only the current page, so a
        ' larger topno1 stops at its last row.
        For j = 0 To Math.Min(CType(topno1.Text, Integer), GridView2.Rows.Count) - 1
            '建內容從第一欄到第四欄
            Dim nameme As String
            ' Cell 1 supplies the value for @name and cell 2 the value for @stockno.
            nameme = CellValue(GridView2.Rows(j).Cells(1))
            Dim stockno As String
            stockno = CellValue(GridView2.Rows(j).Cells(2))
            Dim mysqlcomm As String
            mysqlcomm = ""

            '建立資料之選項怎麼放入原來的資料庫+DropDownList2.SelectedValue
            Dim s As String
            s = DropDownList2.SelectedValue

            ' The selected value picks the target table by its number, e.g. "0" gives [incomechar]
            ' and "12" gives [incomechar12].
            Select Case s
                Case "0"
                    mysqlcomm = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    mysqlcomm = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    mysqlcomm = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    mysqlcomm = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    mysqlcomm = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    mysqlcomm = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    mysqlcomm = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    mysqlcomm = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    mysqlcomm = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    mysqlcomm = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    mysqlcomm = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    mysqlcomm = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    mysqlcomm = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    mysqlcomm = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    mysqlcomm = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    mysqlcomm = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    mysqlcomm = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    mysqlcomm = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    mysqlcomm = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    mysqlcomm = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    mysqlcomm = "INSERT INTO [incomechar20]([名稱],[代號])"


                Case "21"
                    mysqlcomm = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    mysqlcomm = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    mysqlcomm = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    mysqlcomm = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    mysqlcomm = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    mysqlcomm = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    mysqlcomm = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    mysqlcomm = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    mysqlcomm = "INSERT INTO [incomechar29]([名稱],[代號])"
                Case Else

            End Select
            ' The closing parenthesis of the column list separates it from VALUES, so no space is
            ' needed between them.
            mysqlcomm = mysqlcomm + "VALUES (@name, @stockno)"

            Dim MyDataSource As New SqlDataSource With {
            .ConnectionString = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False",
            .DataSourceMode = SqlDataSourceMode.DataSet,
            .InsertCommand = mysqlcomm
            }
            ' The names go in without the @ prefix, and SqlDataSource adds it when it builds the
            ' command. The values travel as parameters rather than as part of the SQL text.
            MyDataSource.InsertParameters.Add("name", nameme)
            MyDataSource.InsertParameters.Add("stockno", stockno)
            MyDataSource.Insert()
            MyDataSource.Dispose()
        Next



        ' DropDownList.Text returns the selected value, so the message ends with the table number,
        ' e.g. "12", not with the item's display text.
        Response.Write("漲幅加入自選股的整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)

    End Sub

    ''' <summary>
    ''' Ten rows per page also limits Button126_Click to at most ten rows per run.
    ''' </summary>
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click

        GridView2.AllowPaging = True
        GridView2.PageSize = 10 '每頁10筆




        GridView2.AllowPaging = True
        GridView2.PageSize = 10 '每頁10筆


    End Sub


    ''' <summary>
    ''' With 3000 rows on one page, topno1 in Button126_Click can reach up to 3000 rows in a single
    ''' run.
    ''' </summary>
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click


        GridView2.AllowPaging = True
        GridView2.PageSize = 3000


        GridView2.AllowPaging = True
        GridView2.PageSize = 3000



    End Sub

    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' IsNumeric accepts decimals, and CInt rounds them: "0.4" becomes 0 and exits here, while
        ' "12" gives twelve rows per page.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub

        GridView2.AllowPaging = True
        ' Text that is not a number of at least 1 leaves the paging as it was.
        GridView2.PageSize = CType(TextBox11.Text, Integer)


        GridView2.AllowPaging = True
        GridView2.PageSize = CType(TextBox11.Text, Integer)

    End Sub


    ''' <summary>
    ''' Shows chart1 with three holding-ratio series for the stock in Session("stockname"), then
    ''' calls 表格資料 to list the same rows in GridView3.
    ''' </summary>
    Sub 秀圖()
        chart1.Visible = True
        Dim kind As String
        kind = "Data Source=dbhost.example;Initial Catalog=stockprice;Integrated Security=True" '建構資料連接字串

        Dim conn As New SqlClient.SqlConnection(kind) '開啟資料連線
        Dim mysql As String

        ' The two inner joins keep only the code and date pairs present in all three views. X軸
        ' numbers the surviving rows 1, 2, 3 in 自動編號 order, which gives the chart evenly spaced
        ' points.
        mysql = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @name)"



        '抓資料庫

        Dim myadapter As New SqlClient.SqlDataAdapter(mysql, conn) '資料庫連到資料配接卡（容器）
        ' Before any row is selected, the session value is Nothing and Convert.ToString turns it
        ' into an empty string, so only rows with an empty name would match.
        myadapter.SelectCommand.Parameters.AddWithValue("@name", Convert.ToString(Session("stockname")))

        Dim mydataset As New DataSet() '[定義資料集] 資料集

        ' Fill opens the closed connection itself and closes it again when it finishes.
        myadapter.Fill(mydataset, "名稱") '把資料倒入data set

        ' YValueMembers must match the AS aliases in the query exactly, or binding cannot find the
        ' column.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True

        chart1.DataSource = mydataset

        chart1.DataBind()

        conn.Close()
        表格資料()
    End Sub


    ''' <summary>
    ''' Runs the same query as 秀圖 into GridView3. Because X軸 is numbered the same way, grid row n
    ''' matches chart point n.
    ''' </summary>
    Sub 表格資料()

        Dim kind As String
        kind = "Data Source=dbhost.example;Initial Catalog=stockprice;Integrated Security=True" '建構資料連接字串

        Dim conn As New SqlClient.SqlConnection(kind) '開啟資料連線
        Dim mysql As String

        mysql = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @name)"


        Dim myadapter As New SqlClient.SqlDataAdapter(mysql, conn) '資料庫連到資料配接卡（容器）
        myadapter.SelectCommand.Parameters.AddWithValue("@name", Convert.ToString(Session("stockname")))

        Dim mydataset As New DataSet() '[定義資料集] 資料集

        myadapter.Fill(mydataset, "名稱") '把資料倒入data set
        GridView3.DataSource = mydataset
        GridView3.DataBind()
        conn.Close()
        myadapter.Dispose()
        mydataset.Dispose()

    End Sub

    Sub 計算日期()
        Dim mysql As String = ""
        mysql = "SELECT MIN(時間戳記) AS 三天 FROM(SELECT TOP (105750) 時間戳記 From dbo.View_poem1_stock Order By 識別碼 DESC) As line3"
        Dim MyDataSource As New SqlDataSource With {
            .ConnectionString = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=15;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False",
            .SelectCommand = mysql,
        .DataSourceMode = SqlDataSourceMode.DataSet
        }
        Dim pds As DataView = MyDataSource.Select(New DataSourceSelectArguments)



        ' MIN without GROUP BY returns exactly one row even when the view is empty, so reading
        ' Rows(0) afterwards always finds a row.
        GridView4.DataSource = pds

        GridView4.DataBind()

        MyDataSource.Dispose()
        起日.Text = GridView4.Rows(0).Cells(0).Text

    End Sub

    ''' <summary>
    ''' Session("mykind") is stored so that a later row selection in GridViewone redraws this same
    ''' average-price chart.
    ''' </summary>
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        myprictquery()
        Session("mykind") = "均價"
    End Sub
    ''' <summary>
    ''' Points SqlDataSource1 at price, 50-day average and band columns for the stock in TextBox1
    ''' from 起日 on. It then maps four chart series to those aliases and refreshes GridView3 through
    ''' 表格資料1.
    ''' </summary>
    Sub myprictquery()
        SqlDataSource1.SelectCommand = "SELECT          標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, 
                            標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, 
                            標準差資訊2.五十日均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限, 標準差資訊2.均量下限, 
                            標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸
FROM              標準差資訊2 INNER JOIN
                            basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期
WHERE          (標準差資訊2.日期 >=  @startdate) AND (標準差資訊2.名稱 = @name)
order by X軸 asc"
        ' Clearing first keeps repeated calls from adding a second startdate or name parameter to
        ' the collection.
        SqlDataSource1.SelectParameters.Clear()
        SqlDataSource1.SelectParameters.Add("startdate", 起日.Text)
        ' Names must match TextBox1 exactly here, unlike the partial LIKE match in
        ' Button138_Click.
        SqlDataSource1.SelectParameters.Add("name", TextBox1.Text)


        ' X軸 numbers rows in 日期 order, so the four series plot price, average, upper and lower
        ' band left to right by date.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "成交價"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "均價"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "均價上限"
        chart1.Series("Series4").XValueMember = "X軸"
        chart1.Series("Series4").YValueMembers = "均價下限"
        表格資料1()
        ' Value labels show when 不顯示 is checked and are hidden when it is not.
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
        ' Reads the first row of the GridView3 grid bound just above by 表格資料1, so that call must
        ' stay before this line; with no row the title is left as it was.
        If GridView3.Rows.Count > 0 Then chart1.Titles("Title1").Text = GridView3.Rows(0).Cells(1).Text + "(成交價 標準差1.5倍)"
        ' The string "false" converts to Boolean False. Focus on movetextbox then sets where the
        ' page scrolls after the postback.
        Me.MaintainScrollPositionOnPostBack = "false"
        movetextbox.Focus()
    End Sub

    ''' <summary>
    ''' Runs the same query and parameters as myprictquery through a SqlDataAdapter. A change to one
    ''' query must be made to the other so grid rows keep matching the chart points.
    ''' </summary>
    Sub 表格資料1()

        Dim kind As String
        kind = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True" '建構資料連接字串

        Dim conn As New SqlClient.SqlConnection(kind) '開啟資料連線
        Dim mysql As String

        mysql = "SELECT          標準差資訊2.自動編號, 標準差資訊2.名稱, 標準差資訊2.代號, basicinfo.成交價 as 成交價, basicinfo.總量 as 總量, 
                            標準差資訊2.五十日均價 as 均價, 標準差資訊2.均價STD, 標準差資訊2.均價上限 as 均價上限, 標準差資訊2.均價下限 as 均價下限, 
                            標準差資訊2.五十日均量, 標準差資訊2.均量STD, 標準差資訊2.均量上限, 標準差資訊2.均量下限, 
                            標準差資訊2.日期, ROW_NUMBER() OVER (ORDER BY 標準差資訊2.日期) AS X軸
FROM              標準差資訊2 INNER JOIN
                            basicinfo ON 標準差資訊2.代號 = basicinfo.代號 AND 標準差資訊2.日期 = basicinfo.日期
WHERE          (標準差資訊2.日期 >=  @startdate) AND (標準差資訊2.名稱 = @name)
order by X軸 asc"


        Dim myadapter As New SqlClient.SqlDataAdapter(mysql, conn) '資料庫連到資料配接卡（容器）
        myadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim mydataset As New DataSet() '[定義資料集] 資料集

        myadapter.Fill(mydataset, "名稱") '把資料倒入data set
        GridView3.DataSource = mydataset
        GridView3.DataBind()
        conn.Close()
        myadapter.Dispose()
        mydataset.Dispose()

    End Sub

    ''' <summary>
    ''' Lists every trend row whose name contains TextBox1's text, e.g. one character matches all
    ''' names holding it. Empty text becomes '%%' and matches every non-null name.
    ''' </summary>
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click
        Dim kind As String
        kind = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True" '建構資料連接字串

        Dim conn As New SqlClient.SqlConnection(kind) '開啟資料連線
        Dim mysql As String
        mysql = "SELECT [名稱], [代號], [一日成交價], [一日成交量], [一日漲幅], [三日漲幅], [五日漲幅], [十日漲幅], [二十日漲幅], [產業分類], [交易所分類], [股本億] FROM [trend] where 名稱 like '%' + @name + '%'"
        Dim myadapter As New SqlClient.SqlDataAdapter(mysql, conn) '資料庫連到資料配接卡（容器）
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim mydataset As New DataSet() '[定義資料集] 資料集
        myadapter.Fill(mydataset, "名稱") '把資料倒入data set
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        conn.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Copies the chosen row's name and code into TextBox1, Session and the link controls, then
    ''' reruns the last chart kind.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging

        ' SelectedIndexChanging fires before the grid changes its selection. Without this
        ' assignment, SelectedRow would still be the earlier row, or Nothing on the first pick.
        GridViewone.SelectedIndex = e.NewSelectedIndex  ' 紀錄所「選擇」的索引值

        Dim objectString As Object

        objectString = GridViewone.SelectedRow.Cells(1).Text


        ' TextBox1 is the @name source for myprictquery and 表格資料1, so the rerun below charts this
        ' stock.
        TextBox1.Text = objectString  '作為關鍵字直接變更來源為TEXTBOX值

        Session("selectnumber") = e.NewSelectedIndex '作為下選之座標供貼上之參考

        Dim my12 As String
        Dim intNumber1 As String ' 字串變數

        my12 = ""
        intNumber1 = ""

        intNumber1 = Trim(GridViewone.SelectedRow.Cells(2).Text)
        my12 = GridViewone.SelectedRow.Cells(1).Text
        ' 秀圖 and 表格資料 read these two values, and nothing else shown here sets them.
        Session("stockno") = Trim(GridViewone.SelectedRow.Cells(2).Text)
        Session("stockname") = GridViewone.SelectedRow.Cells(1).Text

        ' Each link appends the trimmed code to an external page's path or query string. Trimming
        ' removes padding the cell text may carry.
        HyperLink41.Text = "點我看" + my12 + "理財寶線型"

        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" + intNumber1


        HyperLink42.Text = "點我看" + my12 + "股狗網線型"

        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" + intNumber1


        HyperLink44.Text = "點我看" + my12 + "玩股網線型"

        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" + intNumber1
        HyperLink45.Text = "點我看" + my12 + "玩股網線型"

        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" + intNumber1 + "/technical-chart"


        income.Text = "每月營收" + my12
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" + intNumber1
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" + intNumber1

        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" + intNumber1

        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" + intNumber1

        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" + intNumber1
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" + intNumber1

        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" + intNumber1

        gross3.Text = "淨利率" + my12
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" + intNumber1


        Session("incomename") = my12
        Session("incomeno") = intNumber1
        Response.Write("上方有超連結可看玩股網線型")

        Me.MaintainScrollPositionOnPostBack = "false"

        '同時自動啟動的幾個程序
        Select Case Session("mykind")
            ' Session("mykind") is set by the click handlers, e.g. 計算56 stores 均價. When nothing is
            ' stored yet, Case Else runs and no chart is redrawn.
            Case "均價"
                myprictquery()
            Case "均量"
                均量()
            Case "myobv"
                obv()
            Case "myobva"
                obva()
            Case "mymacdjchart"

                Macdjchart()
            Case Else

        End Select

        ' Moving focus here scrolls the browser to movetextbox after the postback, since
        ' scroll-position restoring was just turned off.
        movetextbox.Focus()
    End Sub

End Class
