' Serves a stock-screening page whose handlers query SQL Server views and bind the results to
' grids and a chart. Name searches, industry searches and threshold screens fill GridViewone,
' while the holding-ratio buttons draw chart1 and fill GridView3. Picking a row in GridView2 or
' GridViewone copies its name into TextBox1 and Session and builds the outside links. Later name
' searches and most chart buttons read TextBox1 and 起日, but 秀圖 and 表格資料 read Session("stockname"),
' so a row must be picked first. The class holds no fields; state lives in controls and Session.
' GridView2's page size, set by the paging buttons, bounds how many rows Button126 can save into
' the incomechar tables.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls


Public Class goldencross1
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            ' This runs only on the first request, so later postbacks keep whatever the user typed
            ' into month and season. It reads the first data row; a grid that comes back empty
            ' leaves its box empty.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
        End If


    End Sub

    ''' <summary>
    ''' Copies the current name, month and season boxes into Session under the keys 名稱, 月份 and 季份.
    ''' It copies them exactly as they stand, with no checks, so an empty box stores an empty
    ''' string.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub

    ''' <summary>
    ''' Runs before the grid commits the new selection. It loads the picked stock into TextBox1 and
    ''' Session, then points each hyperlink at that stock's pages on outside chart and report sites.
    ''' Cell 1 holds the name and cell 2 holds the code.
    ''' </summary>
    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        ' Setting SelectedIndex by hand here makes SelectedRow, read below, refer to the newly
        ' clicked row rather than the one selected before.
        GridView2.SelectedIndex = e.NewSelectedIndex
        ' Cell text comes from a BoundField, so it is HTML-encoded, and an empty cell reads as
        ' "&nbsp;".
        Dim st = GridView2.SelectedRow.Cells(1).Text
        TextBox1.Text = st
        ' NewSelectedIndex counts rows on the page now shown, not in the whole result. For
        ' example, the third row on page 2 stores 2.
        Session("selectnumber") = e.NewSelectedIndex

        Dim selno As String = ""
        Dim stockno As String = ""
        ' Only the code is trimmed, because it becomes part of each URL below. The name keeps any
        ' padding and encoding, so it goes into the link text and Session exactly as the cell held
        ' it.
        stockno = Trim(GridView2.SelectedRow.Cells(2).Text)
        selno = GridView2.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text

        '查詢個股名稱會有對應的代號和超連結網址
        HyperLink41.Text = "點我看" + selno + "理財寶線型"
        ' The code is appended to each query string exactly as it stands, with no URL encoding.
        ' For a code of 2330, this link ends in "?s=2330".
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" + stockno
        HyperLink42.Text = "點我看" + selno + "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" + stockno
        HyperLink44.Text = "點我看" + selno + "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" + stockno
        HyperLink45.Text = "點我看" + selno + "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" + stockno + "/technical-chart"
        ' The income and gross3 labels carry the stock name, while eps, eps1, incomes, balance,
        ' gross1 and gross2 carry only a fixed title. All of them share the same stockno
        ' parameter.
        income.Text = "每月營收" + selno
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" + stockno
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" + stockno
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" + stockno
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" + stockno
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" + stockno
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" + stockno
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" + stockno
        gross3.Text = "淨利率" + selno
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" + stockno
        ' These two keys hold the same name and code as stockname and stockno, stored a second
        ' time under different keys.
        Session("incomename") = selno
        Session("incomeno") = stockno


        ' Response.Write sends this text ahead of the rendered page, so it shows at the top,
        ' outside the page layout.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    ''' <summary>
    ''' Saves the name and code of the first topno1 rows of GridView2 into the incomechar table
    ''' chosen in DropDownList2. It writes one row per insert, with no transaction. If an insert
    ''' fails partway, the rows already written stay in the table. Nothing here checks for rows
    ''' already present, so pressing the button twice saves the same stocks twice.
    ''' </summary>
    Protected Sub Button126_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button126.Click

        ' A topno1 of 9 writes rows 0 through 8, nine stocks.
        ' GridView2.Rows holds only the rows of the page now shown. Any count that reaches past
        ' that page stops at its last row, so the page size set by Button87, Button88
        ' or Button93 limits how many rows can be saved. A topno1 that is not a whole number makes
        ' CInt throw before anything is written.
        For s As Integer = 0 To Math.Min(CInt(topno1.Text), GridView2.Rows.Count) - 1

            Dim insertstockname As String = ""
            Dim insertstockid As String = ""
            Dim insertstock As String = ""
            ' Cell 1 holds the stock name and cell 2 holds the code, read through CellValue. These
            ' are the same columns the selection handler uses.
            insertstockname = CellValue(GridView2.Rows(s).Cells(1))
            insertstockid = CellValue(GridView2.Rows(s).Cells(2))
            insertstock = ""

            ' Value "0" picks table incomechar, and "1" to "29" pick incomechar1 to incomechar29.
            ' Any other value matches no case and leaves insertstock empty.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    insertstock = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    insertstock = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    insertstock = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    insertstock = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    insertstock = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    insertstock = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    insertstock = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    insertstock = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    insertstock = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    insertstock = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    insertstock = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    insertstock = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    insertstock = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    insertstock = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    insertstock = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    insertstock = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    insertstock = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    insertstock = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    insertstock = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    insertstock = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    insertstock = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    insertstock = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    insertstock = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    insertstock = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    insertstock = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    insertstock = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    insertstock = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    insertstock = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    insertstock = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    insertstock = "INSERT INTO [incomechar29]([名稱],[代號])"

            End Select


            ' The table clause ends with ")", so the SQL reads "...([名稱],[代號])VALUES (@stockname,
            ' @stockid)". SQL Server accepts this without a space between the two parts.
            insertstock = insertstock + "VALUES (@stockname, @stockid)"

            ' A new SqlDataSource is built for each row, so every row opens its own connection and
            ' runs its own insert. Only the table name is spliced into the SQL text; the cell
            ' values go in as parameters.
            Dim sds2 As New SqlDataSource With
      {.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False",
       .DataSourceMode = SqlDataSourceMode.DataSet,
       .InsertCommand = insertstock}
            sds2.InsertParameters.Add("stockname", insertstockname)
            sds2.InsertParameters.Add("stockid", insertstockid)

            ' Insert runs InsertCommand with the two parameters added above. A failing row throws
            ' and ends the loop, so later rows are not written and the success message is not
            ' shown.
            sds2.Insert()
            sds2.Dispose()


        Next

        ' For a DropDownList, Text returns the selected value, so the message names the list
        ' number, such as "5", rather than its display text.
        Response.Write("整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)

    End Sub
    '全顯示10支
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
        ' Shows ten stocks per page of GridView2. This also caps Button126 at ten rows, since it
        ' only sees the page now shown.
        GridView2.AllowPaging = True
        GridView2.PageSize = 10
        GridView2.AllowPaging = True
        GridView2.PageSize = 10
    End Sub
    '全顯示3000支
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        ' A page size of 3000 lets Button126 save up to 3000 rows from one page, provided topno1
        ' asks for that many.
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
    End Sub
    '顯示TextBox11設定筆數
    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' IsNumeric accepts decimals, which CInt then rounds. "0.4" becomes 0 and exits here,
        ' while "2.6" becomes 3 and sets three rows per page.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub
        GridView2.AllowPaging = True
        ' Text that is not a number of at least 1 leaves the paging as it was.
        GridView2.PageSize = CType(TextBox11.Text, Integer)
        GridView2.AllowPaging = True
        GridView2.PageSize = CType(TextBox11.Text, Integer)
    End Sub

    ''' <summary>
    ''' Charts the three holding-ratio series for the stock saved in Session("stockname") by a grid
    ''' selection, from a fixed start date, and then fills GridView3 with the same rows. An empty
    ''' Session value becomes "" through Convert.ToString, which matches no name, so the chart and
    ''' grid come back empty.
    ''' </summary>
    Sub 秀圖()
        Dim 顯示圖表 As Boolean = True
        chart1.Visible = 顯示圖表
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        ' The two inner joins keep only the dates where all three views have a row for the same
        ' code. ROW_NUMBER numbers those rows from 1, so X軸 is a sequence, not a date. For
        ' example, three matching dates plot at 1, 2 and 3, evenly spaced, whatever the gap
        ' between the dates.
        Dim strsql = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)
        ' The name is matched exactly with "=", unlike the LIKE searches elsewhere on the page, so
        ' it must equal the stored 名稱 in full.
        da.SelectCommand.Parameters.AddWithValue("@stockname", Convert.ToString(Session("stockname")))
        Dim ds As New DataSet()
        ' Fill opens the connection itself when it is closed and closes it again afterwards. The
        ' table inside the DataSet is named 名稱, and both the chart and GridView3 bind to that
        ' table.
        da.Fill(ds, "名稱")
        ' Series1 draws the 1000-lot column, Series2 the 400-lot column and Series3 the 20-lot
        ' column. The column names must match the aliases in the SELECT exactly, or DataBind
        ' fails.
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
        ' 表格資料 runs the same query again on its own connection rather than reusing this DataSet.
        ' The grid therefore shows a second read of the data, made just after the chart's read.
        cnt.Close()
        表格資料()


    End Sub
    ''' <summary>
    ''' Fills GridView3 with the same joined holding-ratio rows that 秀圖 charts, using the fixed
    ''' start date and Session("stockname").
    ''' </summary>
    Sub 表格資料()
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        Dim strsql = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"

        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)
        da.SelectCommand.Parameters.AddWithValue("@stockname", Convert.ToString(Session("stockname")))
        Dim ds As New DataSet()
        da.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Does the same work as 秀圖, but takes the start date from 起日 and the name from TextBox1
    ''' instead of Session. Either a grid selection or typing a name works here.
    ''' </summary>
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        Dim strsql = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >=@startdate) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        ' 起日.Text is passed as a string, so SQL Server converts it to the type of 資料日期 when it
        ' compares them. Text that cannot convert makes Fill throw.
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")          'da 填充數據到數據集,表格名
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
        cnt.Close()
        表格資料1()


    End Sub
    ''' <summary>
    ''' Fills GridView3 with the same rows 計算56 charts, using 起日 and TextBox1. It is the table half
    ''' shared by 計算56 and 計算60.
    ''' </summary>
    Sub 表格資料1()
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        Dim strsql = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >=@startdate) AND (dbo.View_chart20.名稱 = @stockname)"

        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet()
        da.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Charts only the 1000-lot holding ratio from View_equitybig1000, mapped onto Series1. Series2
    ''' and Series3 are not remapped here; they only have their value labels turned off. GridView3
    ''' is left as it was.
    ''' </summary>
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        Dim strsql = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig1000
WHERE          (名稱 = @stockname) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")          'da 填充數據到數據集,表格名
        ' X軸 comes from ROW_NUMBER ordered by 自動編號, while the rows come back ordered by code and
        ' date. The points are plotted by X軸, so their order on the chart follows 自動編號.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = False
        chart1.DataSource = ds
        chart1.DataBind()
        cnt.Close()

    End Sub


    ''' <summary>
    ''' Runs the same three-series chart and table as 計算56, then enlarges the chart.
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click

        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        Dim strsql = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >=@startdate) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")          'da 填充數據到數據集,表格名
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
        cnt.Close()
        表格資料1()
        ' The height is set after DataBind, so it applies to this render only. 計算56 does not set a
        ' height itself, so it does not reset this one.
        chart1.Height = 1500

    End Sub

    ''' <summary>
    ''' Does the same as 計算57, but reads the 400-lot ratio from View_equitybig400 into Series2. Only
    ''' Series2 shows value labels after this runs.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click

        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        Dim strsql = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig400
WHERE          (名稱 = @stockname) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")          'da 填充數據到數據集,表格名
        ' Only Series2's members change here. Series1 and Series3 keep whatever members they were
        ' given before.
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = False
        chart1.DataSource = ds
        chart1.DataBind()
        cnt.Close()

    End Sub

    ''' <summary>
    ''' Does the same as 計算57, but reads View_equity20sum into Series3. Only Series3 shows value
    ''' labels after this runs.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        Dim strsql = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equity20sum
WHERE          (名稱 = @stockname) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")          'da 填充數據到數據集,表格名
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "占集保庫存數總比例"

        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = True

        chart1.DataSource = ds
        chart1.DataBind()
        cnt.Close()


    End Sub


    ''' <summary>
    ''' Lists stocks whose name contains TextBox1, with their combined, foreign and investment-trust
    ''' golden-cross counts, in GridViewone.
    ''' </summary>
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        ' The inner joins drop any stock missing from one of the three count views, and DISTINCT
        ' removes repeated rows that the joins produce. Rows sort by the combined count first,
        ' then the trust count, then the foreign count, all descending.
        Dim strsql = "SELECT DISTINCT 
                            TOP (100) PERCENT dbo.View_avglinethreecount1.股票名稱, dbo.View_avglinethreecount1.股票代號, 
                            dbo.View_avglinethreecount1.漲跌, dbo.View_avglinethreecount1.漲幅, dbo.View_avglinethreecount1.成交價, 
                            dbo.View_avglinethreecount1.總量, dbo.View_avglinethreecount1.三大法人黃金交叉次數, 
                            dbo.View_avglinethree外資count1.外資黃金交叉次數, dbo.View_avglinethree投信count1.投信黃金交叉次數, 
                            dbo.View_avglinethreecount1.產業分類, dbo.View_avglinethreecount1.交易所分類, 
                            dbo.View_avglinethreecount1.股本億
FROM              dbo.View_avglinethreecount1 INNER JOIN
                            dbo.View_avglinethree外資count1 ON 
                            dbo.View_avglinethreecount1.股票代號 = dbo.View_avglinethree外資count1.股票代號 INNER JOIN
                            dbo.View_avglinethree投信count1 ON 
                            dbo.View_avglinethree外資count1.股票代號 = dbo.View_avglinethree投信count1.股票代號
where dbo.View_avglinethreecount1.股票名稱 like '%' + @stockname + '%'
ORDER BY   dbo.View_avglinethreecount1.三大法人黃金交叉次數 DESC, 
                            dbo.View_avglinethree投信count1.投信黃金交叉次數 DESC, 
                            dbo.View_avglinethree外資count1.外資黃金交叉次數 DESC"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        ' The name is wrapped as '%' + name + '%'. An empty TextBox1 therefore matches every
        ' non-null name, and a % or _ typed into the box acts as a wildcard.
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")         'da 填充數據到數據集,表格名
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()

        GridViewone.Visible = True


    End Sub

    ''' <summary>
    ''' Does the same as the GridView2 handler, for rows picked in GridViewone. Cell 1 must hold the
    ''' name and cell 2 the code in every query bound to GridViewone, and every query here puts the
    ''' name and code in those first two columns. GridViewone.SelectedIndex is set by hand for the
    ''' same reason.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        GridViewone.SelectedIndex = e.NewSelectedIndex
        Dim st = GridViewone.SelectedRow.Cells(1).Text
        TextBox1.Text = st
        Session("selectnumber") = e.NewSelectedIndex

        Dim selno As String = ""
        Dim stockno As String = ""
        stockno = Trim(GridViewone.SelectedRow.Cells(2).Text)
        selno = GridViewone.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridViewone.SelectedRow.Cells(2).Text)
        Session("stockname") = GridViewone.SelectedRow.Cells(1).Text

        '查詢個股名稱會有對應的代號和超連結網址
        HyperLink41.Text = "點我看" + selno + "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" + stockno
        HyperLink42.Text = "點我看" + selno + "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" + stockno
        HyperLink44.Text = "點我看" + selno + "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" + stockno
        HyperLink45.Text = "點我看" + selno + "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" + stockno + "/technical-chart"
        income.Text = "每月營收" + selno
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" + stockno
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" + stockno
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" + stockno
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" + stockno
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" + stockno
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" + stockno
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" + stockno
        gross3.Text = "淨利率" + selno
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" + stockno
        Session("incomename") = selno
        Session("incomeno") = stockno


        Response.Write("上方有超連結可看玩股網線型")

    End Sub

    ''' <summary>
    ''' Lists stocks whose 名稱 contains TextBox1, joining the latest price data to the average price
    ''' and volume golden-cross counts. The query has no ORDER BY, so the row order is not fixed.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        ' The join matches View_stockchange.代號 to avggold.股票代號. A stock missing from either side
        ' drops out of the result.
        Dim strsql = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like '%' + @stockname + '%'"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")         'da 填充數據到數據集,表格名
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()

        GridViewone.Visible = True


    End Sub

    ''' <summary>
    ''' Builds a wide row per stock, drawing on many indicator tables, for names containing
    ''' TextBox1.
    ''' </summary>
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        ' The RIGHT OUTER JOIN keeps every View_basicinfo row that matches the name, even when
        ' avggold or View_value has no row for it. Every later LEFT JOIN is keyed on avggold.股票代號,
        ' so such a stock shows NULL in all of those columns. SQL Server sorts NULL lowest, so
        ' these stocks come last in the descending sort.
        Dim strsql = "SELECT DISTINCT 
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
WHERE          (dbo.View_basicinfo.名稱 like N'%' + @stockname + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.股本億 DESC, dbo.day1macd.macd DESC"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")         'da 填充數據到數據集,表格名
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()

        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Lists rows of the winnew table whose industry or exchange category contains the text in
    ''' kind, sorted by average-price golden-cross count and then capital, both descending.
    ''' </summary>
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        Dim strsql = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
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
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        ' A single search word is tested against both category columns, so a match in either one
        ' returns the row. An empty kind matches every row whose category columns are not null.
        da.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")         'da 填充數據到數據集,表格名
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Runs the same category search as Button140, but over avggold joined to the latest price
    ''' data. It returns the shorter column set and sorts by the price cross count, then the volume
    ''' cross count.
    ''' </summary>
    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        Dim strsql = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號
WHERE          (dbo.avggold.產業分類 like N'%' + @kind + N'%') or (dbo.avggold.交易所分類 like N'%' + @kind + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        da.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")         'da 填充數據到數據集,表格名
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Screens the win table for stocks whose macd and day, week and month KD cross values are
    ''' strictly greater than the four numbers typed in.
    ''' </summary>
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        ' The comparisons are strict. A daykd of 0, for example, drops every stock whose 日kd黃金交叉
        ' equals 0. Matches then sort by ascending day KD cross value, then ascending macd.
        Dim strsql = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd > @daymacd) AND (日kd黃金交叉  > @daykd) AND (週kd黃金交叉  > @weekkd) AND 
                            (月kd黃金交叉  > @monthkd)
ORDER BY   日kd黃金交叉 ASC, macd ASC"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        ' CDbl throws when a box is empty or not a number. Any bad box stops the handler before
        ' the query runs, and GridViewone keeps its old contents.
        da.SelectCommand.Parameters.AddWithValue("@daymacd", CDbl(daymacd.Text))
        da.SelectCommand.Parameters.AddWithValue("@daykd", CDbl(daykd.Text))
        da.SelectCommand.Parameters.AddWithValue("@weekkd", CDbl(weekkd.Text))
        da.SelectCommand.Parameters.AddWithValue("@monthkd", CDbl(monthkd.Text))
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")         'da 填充數據到數據集,表格名
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()

        GridViewone.Visible = True


    End Sub

    ''' <summary>
    ''' Runs the same screen as Button141, but each test uses &gt;= instead of &gt;. It also adds
    ''' lower bounds on the price and volume cross counts and on the combined, trust and foreign
    ''' cross counts.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        'MACD日KD
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        ' With >=, a bound of 0 keeps stocks whose count is exactly 0, which Button141's strict
        ' test would drop. Rows with a NULL in any tested column never pass.
        Dim strsql = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd >= @daymacd) AND (日kd黃金交叉  >= @daykd) AND (週kd黃金交叉  >= @weekkd) AND 
               (月kd黃金交叉  >= @monthkd) AND (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)
                AND (投信黃金交叉次數  >= @three投) AND (外資黃金交叉次數  >= @three外)
ORDER BY   日kd黃金交叉 ASC, macd ASC"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        da.SelectCommand.Parameters.AddWithValue("@daymacd", CDbl(daymacd.Text))
        da.SelectCommand.Parameters.AddWithValue("@daykd", CDbl(daykd.Text))
        da.SelectCommand.Parameters.AddWithValue("@weekkd", CDbl(weekkd.Text))
        da.SelectCommand.Parameters.AddWithValue("@monthkd", CDbl(monthkd.Text))
        da.SelectCommand.Parameters.AddWithValue("@crossprice", CDbl(crossprice.Text))
        da.SelectCommand.Parameters.AddWithValue("@crossamount", CDbl(crossamount.Text))
        da.SelectCommand.Parameters.AddWithValue("@three", CDbl(three.Text))
        da.SelectCommand.Parameters.AddWithValue("@three投", CDbl(three投.Text))
        da.SelectCommand.Parameters.AddWithValue("@three外", CDbl(three外.Text))
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")         'da 填充數據到數據集,表格名
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()

        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Applies all of Button143's bounds, then adds chip-concentration tests, and sorts by price
    ''' cross count descending, then day KD cross ascending.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        ' @chips1 bounds only 集中度1日, while @chips60 bounds the 5-, 10-, 20- and 60-day columns
        ' together. With chips60 = 0, for example, a stock must be strictly above 0 on all four of
        ' those columns.
        Dim strsql = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd >= @daymacd) AND (日kd黃金交叉  >= @daykd) AND (週kd黃金交叉  >= @weekkd) AND 
               (月kd黃金交叉  >= @monthkd) AND (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)
                AND (投信黃金交叉次數  >= @three投) AND (外資黃金交叉次數  >= @three外) AND (集中度1日 > @chips1) AND (集中度5日  > @chips60) AND (集中度10日  > @chips60) AND (集中度20日  > @chips60) AND (集中度60日  > @chips60)
ORDER BY   均價黃金交叉次數 desc, 日kd黃金交叉 ASC"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        da.SelectCommand.Parameters.AddWithValue("@daymacd", CDbl(daymacd.Text))
        da.SelectCommand.Parameters.AddWithValue("@daykd", CDbl(daykd.Text))
        da.SelectCommand.Parameters.AddWithValue("@weekkd", CDbl(weekkd.Text))
        da.SelectCommand.Parameters.AddWithValue("@monthkd", CDbl(monthkd.Text))
        da.SelectCommand.Parameters.AddWithValue("@crossprice", CDbl(crossprice.Text))
        da.SelectCommand.Parameters.AddWithValue("@crossamount", CDbl(crossamount.Text))
        da.SelectCommand.Parameters.AddWithValue("@three", CDbl(three.Text))
        da.SelectCommand.Parameters.AddWithValue("@three投", CDbl(three投.Text))
        da.SelectCommand.Parameters.AddWithValue("@three外", CDbl(three外.Text))
        da.SelectCommand.Parameters.AddWithValue("@chips1", CDbl(chips1.Text))
        ' Eleven boxes are converted here, and every one must hold a number or CDbl throws before
        ' the query runs.
        da.SelectCommand.Parameters.AddWithValue("@chips60", CDbl(chips60.Text))
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")         'da 填充數據到數據集,表格名
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()

        GridViewone.Visible = True
    End Sub


    ''' <summary>
    ''' Lists stocks with fewer than ten rows in View_line10, showing the mean of those rows' prices
    ''' and how many rows there were.
    ''' </summary>
    Protected Sub Button150_Click(sender As Object, e As EventArgs) Handles Button150.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        ' The mean is SUM over COUNT, rounded to 2 places. For example, 8 rows summing to 400 give
        ' 50.00 with 個數 8. A stock with 10 or more rows is left out, and the fewest rows come
        ' first.
        Dim strsql = "SELECT          名稱, 代號, ROUND(SUM(成交價) / COUNT(代號), 2) AS 十日均線, COUNT(代號) AS 個數
FROM              View_line10
GROUP BY   代號, 名稱
HAVING           (COUNT(代號) < 10)
ORDER BY   個數"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")         'da 填充數據到數據集,表格名
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()

        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Lists stocks that appear more than once in View_計算均價站上個數1, most appearances first. A stock
    ''' that appears only once is not shown.
    ''' </summary>
    Protected Sub Button151_Click(sender As Object, e As EventArgs) Handles Button151.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        Dim strsql = "SELECT          股票名稱, 股票代號, COUNT(股票代號) AS 次數
FROM              View_計算均價站上個數1
GROUP BY   股票代號, 股票名稱
HAVING           (COUNT(股票代號) > 1)
ORDER BY   COUNT(股票代號) DESC"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")         'da 填充數據到數據集,表格名
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()

        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Shows, for stocks whose name contains TextBox1, each moving average next to a flag saying
    ''' whether today's price is above it.
    ''' </summary>
    Protected Sub Button152_Click(sender As Object, e As EventArgs) Handles Button152.Click
        Dim strcnt As String
        strcnt = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim cnt As New SqlClient.SqlConnection(strcnt)
        ' Each flag is SIGN of the price minus the average, rounded to 2 places, so it is 1, 0 or
        ' -1. For example, 50.004 against 50 rounds to 0.00 and gives 0, while 49.5 gives -1. A
        ' NULL average gives a NULL flag.
        Dim strsql = "SELECT DISTINCT 
                            TOP (100) PERCENT 股票名稱, 股票代號, 今日成交價, 五日均線, SIGN(ROUND(今日成交價 - 五日均線, 2)) 
                            AS 站上五日, 十日均線, SIGN(ROUND(今日成交價 - 十日均線, 2)) AS 站上十日, 二十日均線, 
                            SIGN(ROUND(今日成交價 - 二十日均線, 2)) AS 站上二十日, 三十五日均線, SIGN(ROUND(今日成交價 - 三十五日均線, 
                            2)) AS 站上三十五日, 六十日均線, SIGN(ROUND(今日成交價 - 六十日均線, 2)) AS 站上六十日, 一百二十日均線, 
                            SIGN(ROUND(今日成交價 - 一百二十日均線, 2)) AS 站上一百二十日, 二百日均線, 
                            SIGN(ROUND(今日成交價 - 二百日均線, 2)) AS 站上二百日, 二百四十日均線, 
                            SIGN(ROUND(今日成交價 - 二百四十日均線, 2)) AS 站上二百四十日, 日期
FROM              linedaytotol
WHERE          (股票名稱 like N'%' + @stockname + N'%')"
        Dim da As New SqlClient.SqlDataAdapter(strsql, cnt)  '傳入查詢字串 和連接對象 
        da.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim ds As New DataSet()       '建立數據集 對象
        da.Fill(ds, "名稱")         'da 填充數據到數據集,表格名
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        cnt.Close()
        da.Dispose()
        ds.Dispose()

        GridViewone.Visible = True

    End Sub


End Class
