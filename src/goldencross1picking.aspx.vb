' Runs a stock-picking web page that queries SQL Server views and tables, binds the results to
' grids and a chart, and builds outbound links for a chosen stock. Selecting a row in GridView2 or
' GridViewone puts the stock's name into TextBox1 and its name and code into Session. Later
' handlers read TextBox1 for name searches and the holding-ratio charts, and 秀圖 reads
' Session("stockname"), so a selection normally comes first. The search and filter buttons fill
' GridViewone from the stockchangedate catalog, while the chart handlers read the stockprice
' catalog into chart1 and GridView3. Button126 copies names and codes from GridView2's current
' page into one of thirty tables picked by DropDownList2.
Imports System.Web.UI.DataVisualization.Charting
Imports System.Web.UI.WebControls

''' <summary>
''' Every handler builds and drops its own connection, adapter and DataSet within one request.
''' Nothing from the database is held between postbacks except what Session and the controls
''' themselves keep.
''' </summary>
Public Class goldencross1picking
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills the month and season boxes only on the first request, so postbacks keep what the user
    ''' typed. A grid with no rows leaves its box empty.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Page.IsPostBack = False Then
            If GridViewincome.Rows.Count > 0 Then Me.month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then Me.season.Text = GridViewfinance.Rows(0).Cells(1).Text
        End If

    End Sub

    ''' <summary>
    ''' Copies the name, month and season boxes into Session under the keys 名稱, 月份 and 季份 exactly as
    ''' typed. No check is made, so empty text is stored as an empty string.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = Me.TextBox1.Text
        Session("月份") = Me.month.Text
        Session("季份") = Me.season.Text
    End Sub
    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        ' Setting SelectedIndex before reading SelectedRow is required: during
        ' SelectedIndexChanging the grid still points at the old selection. Without this line
        ' SelectedRow would be the previous row, or Nothing on the first selection, and the Cells
        ' reads below would fail.
        Me.GridView2.SelectedIndex = e.NewSelectedIndex
        ' Cells(1) holds the name and Cells(2) the code. This only holds while the grid's column
        ' order keeps them there. An empty cell comes back as "&nbsp;", not an empty string.
        Dim e2 As Object = Me.GridView2.SelectedRow.Cells(1).Text
        ' The name placed in TextBox1 is the value that the name searches (Button138, Button145,
        ' Button139, Button152) and the chart handlers 計算56 to 計算60 send as @name.
        Me.TextBox1.Text = e2
        ' NewSelectedIndex counts rows within the page now shown, not across all pages. With 10
        ' rows per page and page two showing, picking its third row stores 2.
        Session("selectnumber") = e.NewSelectedIndex

        Dim stockname As String = ""
        Dim no As String = ""
        no = Trim(Me.GridView2.SelectedRow.Cells(2).Text)
        stockname = Me.GridView2.SelectedRow.Cells(1).Text
        ' The code is trimmed before it is stored, but the name is not. Both values are stored
        ' again under incomename and incomeno at the end of the handler.
        Session("stockno") = Trim(Me.GridView2.SelectedRow.Cells(2).Text)

        Session("stockname") = Me.GridView2.SelectedRow.Cells(1).Text
        ' Each link shows the stock name and points at an external chart page, with the code
        ' appended as a query value or path segment. HyperLink44 and HyperLink45 carry the same
        ' text and differ only in the trailing path of their target.
        Me.HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        Me.HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & no
        Me.HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        Me.HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & no
        Me.HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        Me.HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & no
        Me.HyperLink45.Text = "點我看" & stockname & "玩股網線型"
        Me.HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & no & "/technical-chart"

        ' The report links below all take the same code as their stockno query value. Only income
        ' and gross3 add the stock name to their text.
        Me.income.Text = "每月營收" & stockname
        Me.income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & no
        Me.eps.Text = "每股盈餘"
        Me.eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & no
        Me.eps1.Text = "每股淨值"
        Me.eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & no

        Me.incomes.Text = "損益表"
        Me.incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & no
        Me.balance.Text = "資產負債表"
        Me.balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & no

        Me.gross1.Text = "毛利率"
        Me.gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & no
        Me.gross2.Text = "營益率"
        Me.gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & no
        Me.gross3.Text = "淨利率" & stockname
        Me.gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & no

        ' These keys duplicate stockname and stockno under different names, so readers of either
        ' pair see the same selection.
        Session("incomename") = stockname
        Session("incomeno") = no
        ' Response.Write emits the text ahead of the page's rendered HTML, so the note appears at
        ' the top of the response.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    ''' <summary>
    ''' Writes the name and code of the first rows on GridView2's current page into the table chosen
    ''' by DropDownList2. Each row becomes one insert.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click
        Dim no As Integer
        Dim m As Integer

        ' The text is converted implicitly to Integer. Non-numeric text throws before any insert
        ' runs. Zero or a negative number makes the loop run no times, yet the completion message
        ' below is still written.
        no = Me.topno1.Text

        ' The loop runs from 0 to no - 1, so it writes no rows. Entering 5 writes rows 0
        ' to 4, which is five rows. Rows holds only the rows of the current page, so a larger no
        ' stops at the last row shown there.
        For m = 0 To Math.Min(no, GridView2.Rows.Count) - 1
            Dim stockname As String = ""
            Dim no1 As String = ""
            ' The code comes from column 2 and the name from column 1, the same positions the
            ' GridView2 selection handler reads.
            no1 = CellValue(Me.GridView2.Rows(m).Cells(2))
            stockname = CellValue(Me.GridView2.Rows(m).Cells(1))
            Dim sqlinsert As String = ""
            ' The target table depends only on the drop-down value and is the same on every pass.
            ' "0" maps to incomechar with no suffix, and "1" to "29" map to incomechar1 to
            ' incomechar29. Any other value leaves sqlinsert empty, so the command is only the
            ' VALUES clause and Insert throws.
            Select Case Me.DropDownList2.SelectedValue
                Case "0"
                    sqlinsert = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    sqlinsert = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    sqlinsert = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    sqlinsert = "INSERT INTO [incomechar3]([名稱],[代號])"

                Case "4"
                    sqlinsert = "INSERT INTO [incomechar4]([名稱],[代號])"

                Case "5"
                    sqlinsert = "INSERT INTO [incomechar5]([名稱],[代號])"

                Case "6"
                    sqlinsert = "INSERT INTO [incomechar6]([名稱],[代號])"

                Case "7"
                    sqlinsert = "INSERT INTO [incomechar7]([名稱],[代號])"

                Case "8"
                    sqlinsert = "INSERT INTO [incomechar8]([名稱],[代號])"

                Case "9"
                    sqlinsert = "INSERT INTO [incomechar9]([名稱],[代號])"

                Case "10"
                    sqlinsert = "INSERT INTO [incomechar10]([名稱],[代號])"

                Case "11"
                    sqlinsert = "INSERT INTO [incomechar11]([名稱],[代號])"


                Case "12"
                    sqlinsert = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    sqlinsert = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    sqlinsert = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    sqlinsert = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    sqlinsert = "INSERT INTO [incomechar16]([名稱],[代號])"

                Case "17"
                    sqlinsert = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    sqlinsert = "INSERT INTO [incomechar18]([名稱],[代號])"

                Case "19"
                    sqlinsert = "INSERT INTO [incomechar19]([名稱],[代號])"

                Case "20"
                    sqlinsert = "INSERT INTO [incomechar20]([名稱],[代號])"


                Case "21"
                    sqlinsert = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    sqlinsert = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    sqlinsert = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    sqlinsert = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    sqlinsert = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    sqlinsert = "INSERT INTO [incomechar26]([名稱],[代號])"

                Case "27"
                    sqlinsert = "INSERT INTO [incomechar27]([名稱],[代號])"

                Case "28"
                    sqlinsert = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    sqlinsert = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select
            ' VALUES follows the closing parenthesis of the column list directly. The name and
            ' code travel as the @name and @no parameters rather than inside the SQL text.
            sqlinsert = sqlinsert & "VALUES (@name, @no)"
            ' A new SqlDataSource is made for each row, so every row is a separate insert with no
            ' shared transaction. If the insert for row 3 fails, rows 0 to 2 stay written and the
            ' loop stops. Nothing here checks whether a row is already present, so running the
            ' button twice inserts the same rows twice.
            Dim SqlDataSource5 As New System.Web.UI.WebControls.SqlDataSource()
            SqlDataSource5.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=False;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            SqlDataSource5.DataSourceMode = SqlDataSourceMode.DataSet
            SqlDataSource5.InsertCommand = sqlinsert
            SqlDataSource5.InsertParameters.Add("name", stockname)
            SqlDataSource5.InsertParameters.Add("no", no1)
            SqlDataSource5.Insert()
            SqlDataSource5.Dispose()

        Next
        ' DropDownList2.Text returns the selected value, not the item's display text. The message
        ' therefore ends with something like "7".
        Response.Write("整批建檔完成,資料巳寫入自選股" & DropDownList2.Text)
    End Sub

    ''' <summary>
    ''' Ten rows per page also caps Button126 at ten rows, because that loop reads only the current
    ''' page.
    ''' </summary>
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
        Me.GridView2.AllowPaging = True
        Me.GridView2.PageSize = 10
        Me.GridView2.AllowPaging = True
        Me.GridView2.PageSize = 10
    End Sub

    ''' <summary>
    ''' A page size of 3000 lets one page, and so Button126's loop, cover up to 3000 rows.
    ''' </summary>
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        Me.GridView2.AllowPaging = True
        Me.GridView2.PageSize = 3000
        Me.GridView2.AllowPaging = True
        Me.GridView2.PageSize = 3000
    End Sub

    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' IsNumeric accepts decimals and large values. "2.7" passes and CInt rounds it to 3. A
        ' number beyond Integer range passes IsNumeric but makes CInt throw OverflowException.
        If Not IsNumeric(Me.TextBox11.Text) OrElse CInt(Me.TextBox11.Text) < 1 Then Exit Sub
        Me.GridView2.AllowPaging = True
        ' Text that is not a number of at least 1 leaves the paging as it was.
        Me.GridView2.PageSize = Me.TextBox11.Text
        ' The text is converted to Integer again on assignment, so "12" gives 12 rows per page.
        Me.GridView2.AllowPaging = True
        Me.GridView2.PageSize = Me.TextBox11.Text
    End Sub
    ''' <summary>
    ''' Shows the three holding-ratio series on chart1 for the stock in Session("stockname"), then
    ''' fills GridView3 with the same rows through 表格資料. With no prior selection, Convert.ToString
    ''' turns the missing value into an empty string, so only rows whose 名稱 is empty could match.
    ''' </summary>
    Sub 秀圖()

        chart1.Visible = True
        '步驟B:SQL字串--從邏輯資料庫提取所需的欄位資料(一個查詢) 
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        ' The query joins the three views on both 證券代號 and 資料日期. A date appears only if all three
        ' views have a row for it, and 資料日期 has a fixed lower bound here instead of coming from
        ' 起日.
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        Dim SQL As String = "SELECT         " &
            " dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf &
           "                 dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf &
           "                 dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf &
           "                 dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() " &
            "OVER (ORDER BY 自動編號) AS X軸" & vbCrLf &
           "" & vbCrLf &
           "FROM             " &
            " dbo.View_chart20 INNER JOIN" & vbCrLf &
           "                 dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
           "                 dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
           "                 dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
           " dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
           "" & vbCrLf &
           "WHERE         " &
            " (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @name)"

        ' Fill opens the closed connection and closes it again when done, so the later Close call
        ' does not change the result.
        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        ' AddWithValue sends the name as a string, and the query compares it with 名稱 by equality,
        ' so only an exact match is returned.
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Convert.ToString(Session("stockname")))
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")

        ' Series1 plots the 1000 column, Series2 the 400 column and Series3 the 20 column. These
        ' member names must match the bracketed aliases in the query text exactly. X軸 comes from
        ' ROW_NUMBER ordered by 自動編號, so rows with 自動編號 40, 52 and 77 plot at X 1, 2 and 3, evenly
        ' spaced whatever the gaps between their dates.
        Me.chart1.Series("Series1").XValueMember = "X軸"
        Me.chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        Me.chart1.Series("Series2").XValueMember = "X軸"
        Me.chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        Me.chart1.Series("Series3").XValueMember = "X軸"
        Me.chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        Me.chart1.Series("Series1").IsValueShownAsLabel = True
        Me.chart1.Series("Series2").IsValueShownAsLabel = True
        Me.chart1.Series("Series3").IsValueShownAsLabel = True
        ' The chart reads the DataSet only at DataBind, which is why the series members are set
        ' first.
        Me.chart1.DataSource = DataSet
        Me.chart1.DataBind()
        objConnection.Close()
        表格資料()
    End Sub
    ''' <summary>
    ''' Re-runs the same query as 秀圖 with the same Session name and binds the result to GridView3.
    ''' The grid and chart therefore show the same rows, fetched twice.
    ''' </summary>
    Sub 表格資料()

        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"

        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        Dim SQL As String = "SELECT         " &
            "         dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf &
            "                 dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf &
            "                 dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf &
            "                 dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER " &
            "(ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf &
            "" & vbCrLf &
            "FROM             " &
            " dbo.View_chart20 INNER JOIN" & vbCrLf &
            "                 dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
            "                 dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
            "                 dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
            " dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
            "" & vbCrLf &
            "WHERE         " &
            " (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @name)"

        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Convert.ToString(Session("stockname")))
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")

        Me.GridView3.DataSource = DataSet
        Me.GridView3.DataBind()
        objConnection.Close()
        ' The grid has already built its rows from the DataSet during DataBind, so disposing the
        ' adapter and DataSet afterwards does not clear what it shows.
        DataAdapter.Dispose()
        DataSet.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the same three series as 秀圖, but takes the name from TextBox1 and the start from 起日,
    ''' then fills GridView3 through 表格資料1. The chart keeps only dates strictly after 起日.
    ''' </summary>
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            "          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf &
           "                 dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf &
           "                 dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf &
           "                 dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER " &
            "(ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf &
           "" & vbCrLf &
           "FROM             " &
            " dbo.View_chart20 INNER JOIN" & vbCrLf &
           "                 dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
           "                 dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
           "                 dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
           " dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
           "" & vbCrLf &
           "WHERE         " &
            " (dbo.View_chart20.資料日期 > @startdate) AND (dbo.View_chart20.名稱 = @name)"
        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        ' Both values are sent as strings, so how 起日 compares with 資料日期 depends on that column's
        ' type on the server.
        DataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", Me.起日.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        ' The series mapping and labels match 秀圖. Since ROW_NUMBER runs over the filtered rows, X軸
        ' restarts at 1 whatever start date is entered.
        Me.chart1.Series("Series1").XValueMember = "X軸"
        Me.chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        Me.chart1.Series("Series2").XValueMember = "X軸"
        Me.chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        Me.chart1.Series("Series3").XValueMember = "X軸"
        Me.chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        Me.chart1.Series("Series1").IsValueShownAsLabel = True
        Me.chart1.Series("Series2").IsValueShownAsLabel = True
        Me.chart1.Series("Series3").IsValueShownAsLabel = True

        Me.chart1.DataSource = DataSet
        Me.chart1.DataBind()
        objConnection.Close()

        表格資料1()
    End Sub

    ''' <summary>
    ''' Fills GridView3 for the name in TextBox1 from 起日 onward. This query uses &gt;=, so a row
    ''' dated exactly 起日 appears in this grid even when 計算56's chart, which uses &gt;, leaves it
    ''' out.
    ''' </summary>
    Sub 表格資料1()

        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"

        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' The column aliases and joins are the same as in the chart queries, so each grid row
        ' lines up with one chart point.
        Dim SQL As String = "SELECT         " &
            "         dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf &
            "                 dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf &
            "                 dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf &
            "                 dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER " &
            "(ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf &
            "" & vbCrLf &
            "FROM             " &
            " dbo.View_chart20 INNER JOIN" & vbCrLf &
            "                 dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
            "                 dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
            "                 dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
            " dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
            "" & vbCrLf &
            "WHERE         " &
            " (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"

        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", Me.起日.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")

        Me.GridView3.DataSource = DataSet
        Me.GridView3.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
    End Sub

    'equitybig1000 表示有計的開始日
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        ' Plots one series from View_equitybig1000 on Series1. Only Series1's members are set
        ' here; labels on Series2 and Series3 are turned off, and their members are left as they
        ' already are.
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            " TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY " &
            "自動編號) AS X軸" & vbCrLf &
"FROM              dbo.View_equitybig1000" & vbCrLf &
"WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", Me.起日.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        ' X軸 numbers rows by 自動編號, while the query's ORDER BY sorts by 證券代號 and 資料日期. Points are
        ' placed by X軸, so if 自動編號 order differs from date order, the plot follows 自動編號.
        Me.chart1.Series("Series1").XValueMember = "X軸"
        Me.chart1.Series("Series1").YValueMembers = "占集保庫存數總比例"
        Me.chart1.Series("Series1").IsValueShownAsLabel = True
        Me.chart1.Series("Series2").IsValueShownAsLabel = False
        Me.chart1.Series("Series3").IsValueShownAsLabel = False
        Me.chart1.DataSource = DataSet
        Me.chart1.DataBind()
        objConnection.Close()
    End Sub

    ''' <summary>
    ''' Matches 計算56 except that the chart also uses &gt;= on 起日, so the chart and the GridView3
    ''' filled by 表格資料1 cover the same dates.
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            "          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf &
           "                 dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf &
           "                 dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf &
           "                 dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER " &
            "(ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf &
           "" & vbCrLf &
           "FROM             " &
            " dbo.View_chart20 INNER JOIN" & vbCrLf &
           "                 dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf &
           "                 dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf &
           "                 dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf &
           " dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf &
           "" & vbCrLf &
           "WHERE         " &
            " (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"
        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", Me.起日.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.chart1.Series("Series1").XValueMember = "X軸"
        Me.chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        Me.chart1.Series("Series2").XValueMember = "X軸"
        Me.chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        Me.chart1.Series("Series3").XValueMember = "X軸"
        Me.chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        Me.chart1.Series("Series1").IsValueShownAsLabel = True
        Me.chart1.Series("Series2").IsValueShownAsLabel = True
        Me.chart1.Series("Series3").IsValueShownAsLabel = True
        Me.chart1.DataSource = DataSet
        Me.chart1.DataBind()
        objConnection.Close()

        表格資料1()
        ' An Integer assigned to Height converts to a pixel Unit, so the chart becomes 1500 pixels
        ' tall after binding.
        Me.chart1.Height = 1500
    End Sub

    ''' <summary>
    ''' Plots one series from View_equitybig400 on Series2, with labels only on Series2. The Series1
    ''' and Series3 members are not changed here.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            " TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY " &
            "自動編號) AS X軸" & vbCrLf &
"FROM              dbo.View_equitybig400" & vbCrLf &
"WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", Me.起日.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.chart1.Series("Series2").XValueMember = "X軸"
        Me.chart1.Series("Series2").YValueMembers = "占集保庫存數總比例"
        Me.chart1.Series("Series1").IsValueShownAsLabel = False
        Me.chart1.Series("Series2").IsValueShownAsLabel = True
        Me.chart1.Series("Series3").IsValueShownAsLabel = False
        Me.chart1.DataSource = DataSet
        Me.chart1.DataBind()
        objConnection.Close()
    End Sub

    ''' <summary>
    ''' Plots one series from View_equity20sum on Series3, with labels only on Series3. The Series1
    ''' and Series2 members are not changed here.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            " TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY " &
            "自動編號) AS X軸" & vbCrLf &
"FROM              dbo.View_equity20sum" & vbCrLf &
"WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@startdate", Me.起日.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.chart1.Series("Series3").XValueMember = "X軸"
        Me.chart1.Series("Series3").YValueMembers = "占集保庫存數總比例"
        Me.chart1.Series("Series1").IsValueShownAsLabel = False
        Me.chart1.Series("Series2").IsValueShownAsLabel = False
        Me.chart1.Series("Series3").IsValueShownAsLabel = True
        Me.chart1.DataSource = DataSet
        Me.chart1.DataBind()
        objConnection.Close()
    End Sub

    ''' <summary>
    ''' Finds stocks whose name contains TextBox1's text and lists price, volume, crossover counts,
    ''' KD, MACD and concentration columns. All five sources are joined with INNER JOIN on 股票代號, so
    ''' a stock missing from any one of them is dropped.
    ''' </summary>
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            " TOP (100) PERCENT dbo.View_todaychips5.股票名稱, dbo.View_todaychips5.股票代號, dbo.View_todaychips5.漲幅, " & vbCrLf &
"                             dbo.View_todaychips5.成交價, dbo.View_todaychips5.總量, dbo.avggold.均價黃金交叉次數, " & vbCrLf &
"                             dbo.avggold.均量黃金交叉次數, dbo.avggold三大法人.三大法人黃金交叉次數, " & vbCrLf &
"                             dbo.avggold三大法人.外資黃金交叉次數, dbo.avggold三大法人.投信黃金交叉次數, dbo.day1macd.macd, day1kd.日黃金交叉 as kd日黃金交叉, day1kd.週黃金交叉 as kd週黃金交叉, day1kd.月黃金交叉 as kd月黃金交叉, dbo.View_todaychips5.集中度1日, dbo.View_todaychips5.集中度5日, " & vbCrLf &
"                             dbo.View_todaychips5.集中度10日, dbo.View_todaychips5.集中度20日, dbo.View_todaychips5.集中度60日, " & vbCrLf &
"                             dbo.View_todaychips5.投信, dbo.View_todaychips5.外資, dbo.View_todaychips5.投信10日合計, " & vbCrLf &
"                             dbo.View_todaychips5.外資10日合計, dbo.View_todaychips5.大戶持股週增減, dbo.View_todaychips5.券資比, " & vbCrLf &
"                             dbo.View_todaychips5.年成長最新, dbo.View_todaychips5.累計營收年成長最新, dbo.View_todaychips5.本益比預估, " & vbCrLf &
"                             dbo.avggold.產業分類, dbo.avggold.股本億, dbo.avggold.日期" & vbCrLf &
"FROM              dbo.avggold INNER JOIN" & vbCrLf &
"                             dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 INNER JOIN" & vbCrLf &
"                             dbo.day1kd ON dbo.avggold.股票代號 = dbo.day1kd.股票代號 INNER JOIN" & vbCrLf &
"                             dbo.day1macd ON dbo.avggold.股票代號 = dbo.day1macd.股票代號 INNER JOIN" & vbCrLf &
"                             dbo.View_todaychips5 ON dbo.avggold.股票代號 = dbo.View_todaychips5.股票代號" & vbCrLf &
"where dbo.View_todaychips5.股票名稱 like '%' + @name + '%'" & vbCrLf &
"ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold三大法人.三大法人黃金交叉次數 DESC, " & vbCrLf &
"                             dbo.View_todaychips5.集中度1日 DESC"
        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        ' The name is wrapped in % on both sides for LIKE. An empty box matches every non-null
        ' name, and a % or _ typed by the user acts as a wildcard rather than a literal character.
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        ' Each query that fills GridViewone selects the name first and the code second.
        ' GridViewone_SelectedIndexChanging reads those two values from Cells(1) and Cells(2).
        Me.GridViewone.DataSource = DataSet
        Me.GridViewone.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
        ' The grid is made visible after binding, so it shows after the first search that fills
        ' it.
        Me.GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Does the same work as the GridView2 handler and writes the same TextBox1 text, links and
    ''' Session keys. Whichever grid was selected last decides the current stock.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        ' As in the GridView2 handler, the new index must be applied before SelectedRow is read,
        ' or the old row would be used.
        Me.GridViewone.SelectedIndex = e.NewSelectedIndex
        Dim e2 As Object = Me.GridViewone.SelectedRow.Cells(1).Text
        Me.TextBox1.Text = e2
        Session("selectnumber") = e.NewSelectedIndex

        Dim stockname As String = ""
        Dim no As String = ""
        ' The code is trimmed before it is used in URLs and Session. An empty cell would come back
        ' as "&nbsp;".
        no = Trim(Me.GridViewone.SelectedRow.Cells(2).Text)
        stockname = Me.GridViewone.SelectedRow.Cells(1).Text
        ' The code is trimmed once for the variable and again for Session, and the two reads give
        ' the same value.
        Session("stockno") = Trim(Me.GridViewone.SelectedRow.Cells(2).Text)

        Session("stockname") = Me.GridViewone.SelectedRow.Cells(1).Text
        Me.HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        Me.HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & no
        Me.HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        Me.HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & no
        Me.HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        Me.HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & no
        Me.HyperLink45.Text = "點我看" & stockname & "玩股網線型"
        Me.HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & no & "/technical-chart"

        Me.income.Text = "每月營收" & stockname
        Me.income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & no
        Me.eps.Text = "每股盈餘"
        Me.eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & no
        Me.eps1.Text = "每股淨值"
        Me.eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & no

        Me.incomes.Text = "損益表"
        Me.incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & no
        Me.balance.Text = "資產負債表"
        Me.balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & no

        Me.gross1.Text = "毛利率"
        Me.gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & no
        Me.gross2.Text = "營益率"
        Me.gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & no
        Me.gross3.Text = "淨利率" & stockname
        Me.gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & no

        Session("incomename") = stockname
        Session("incomeno") = no
        ' The note is written ahead of the page output, the same as in the GridView2 handler.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub
    ''' <summary>
    ''' Runs a shorter name search that joins View_stockchange and avggold on the code and returns
    ''' price, change, volume and crossover counts. There is no ORDER BY, so row order is whatever
    ''' the server returns.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            " TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, " & vbCrLf &
"                             dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, " & vbCrLf &
"                             dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, " & vbCrLf &
"                             dbo.avggold.日期" & vbCrLf &
"FROM              dbo.View_stockchange INNER JOIN" & vbCrLf &
"                             dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like " & "'%' + @name + '%'"


        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        ' The filter is the same LIKE pattern as in Button138: an empty box lists every row with a
        ' non-null 名稱.
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.GridViewone.DataSource = DataSet
        Me.GridViewone.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
        Me.GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Builds a wide profile for stocks whose name contains TextBox1's text. Because View_basicinfo
    ''' is reached by RIGHT OUTER JOIN, every matching basic-info row is kept even when avggold has
    ''' no row for it. For such a stock the later LEFT JOINs on avggold.股票代號 find nothing, so every
    ''' column except those taken from View_basicinfo comes back null. DISTINCT removes rows
    ''' repeated by the joins.
    ''' </summary>
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT DISTINCT " & vbCrLf &
            " TOP (100) PERCENT dbo.View_basicinfo.名稱 AS 股票名稱, dbo.View_basicinfo.代號 AS 股票代號, " & vbCrLf &
"                             dbo.View_basicinfo.成交價, dbo.View_basicinfo.漲跌, dbo.View_basicinfo.漲幅, dbo.View_basicinfo.總量, " & vbCrLf &
"                             dbo.linedaysort.站均, dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, " & vbCrLf &
"                             dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, " & vbCrLf &
"                             dbo.avggold三大法人.投信黃金交叉次數, dbo.day1kd.k9, dbo.day1kd.d9, dbo.day1kd.週k9, dbo.day1kd.週d9, " & vbCrLf &
"                             dbo.day1kd.月k9, dbo.day1kd.月d9, dbo.day1macd.macd, dbo.View_chips5table.集中度1日, " & vbCrLf &
"                             dbo.View_chips5table.集中度5日, dbo.View_chips5table.集中度10日, dbo.View_chips5table.集中度20日, " & vbCrLf &
"                             dbo.View_chips5table.集中度60日, dbo.View_value.本益比預估, dbo.View_value.本益比近四季, " & vbCrLf &
"                             dbo.View_value.股價淨值比, dbo.View_value.現金殖利率, dbo.trend.一日漲幅, dbo.trend.三日漲幅, " & vbCrLf &
"                             dbo.trend.五日漲幅, dbo.trend.十日漲幅, dbo.trend.二十日漲幅, dbo.trend.四十日漲幅, dbo.trend.六十日漲幅, " & vbCrLf &
"                             dbo.todaydi.正DI, dbo.todaydi.負DI, dbo.todaydi.趨向ADX, dbo.todaydi.正趨百分比, dbo.todaydi.負趨百分比, " & vbCrLf &
"                             dbo.todaydi.正負DI百分比, dbo.主力加法人佔股本比彙總.[三大法人佔股本比%一天], " & vbCrLf &
"                             dbo.主力加法人佔股本比彙總.[主力佔股本比%一天], dbo.主力加法人佔股本比彙總.合計一天, " & vbCrLf &
"                             dbo.主力加法人佔股本比彙總.法人三天, dbo.主力加法人佔股本比彙總.主力三天, " & vbCrLf &
"                             dbo.主力加法人佔股本比彙總.合計三天, dbo.主力加法人佔股本比彙總.法人五天, " & vbCrLf &
"                             dbo.主力加法人佔股本比彙總.主力五天, dbo.主力加法人佔股本比彙總.合計五天, " & vbCrLf &
"                             dbo.主力加法人佔股本比彙總.法人十天, dbo.主力加法人佔股本比彙總.主力十天, " & vbCrLf &
"                             dbo.主力加法人佔股本比彙總.合計十天, dbo.主力加法人佔股本比彙總.法人二十天, " & vbCrLf &
"                             dbo.主力加法人佔股本比彙總.主力二十天, dbo.主力加法人佔股本比彙總.合計二十天, " & vbCrLf &
"                             dbo.主力加法人佔股本比彙總.法人預設, dbo.主力加法人佔股本比彙總.主力預設, " & vbCrLf &
"                             dbo.主力加法人佔股本比彙總.合計預設, dbo.View_weekequity.一週庫存比率, dbo.View_weekequity.二週庫存比率, " & vbCrLf &
"                             dbo.View_weekequity.三週庫存比率, dbo.View_weekequity.四週庫存比率, dbo.View_weekequity.五週庫存比率, " & vbCrLf &
"                             dbo.View_weekequity.六週庫存比率, dbo.View_weekequity.七週庫存比率, dbo.View_weekequity.近二期增幅, " & vbCrLf &
"                             dbo.View_weekequity.近三期增幅, dbo.View_weekequity.近四期增幅, dbo.View_weekequity.近五期增幅, " & vbCrLf &
"                             dbo.View_weekequity.近六期增幅, dbo.View_weekequity.近七期增幅, dbo.View_weekequity.最新週, " & vbCrLf &
"                             dbo.avggold融資券.資使用率, dbo.avggold融資券.資使用率黃金交叉次數, dbo.avggold融資券.券使用率, " & vbCrLf &
"                             dbo.avggold融資券.券使用率黃金交叉次數, dbo.avggold融資券.券資比, dbo.avggold融資券.券資比黃金交叉次數, " & vbCrLf &
"                             dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, dbo.avggold.日期" & vbCrLf &
"FROM              dbo.avggold INNER JOIN" & vbCrLf &
"                             dbo.View_value ON dbo.avggold.股票代號 = dbo.View_value.代號 LEFT OUTER JOIN" & vbCrLf &
"                             dbo.View_chips5table ON dbo.avggold.股票代號 = dbo.View_chips5table.代號 RIGHT OUTER JOIN" & vbCrLf &
"                             dbo.View_basicinfo ON dbo.avggold.股票代號 = dbo.View_basicinfo.代號 LEFT OUTER JOIN" & vbCrLf &
"                             dbo.avggold融資券 ON dbo.avggold.股票代號 = dbo.avggold融資券.代號 LEFT OUTER JOIN" & vbCrLf &
"                             dbo.View_weekequity ON dbo.avggold.股票代號 = dbo.View_weekequity.代號 LEFT OUTER JOIN" & vbCrLf &
"                             dbo.linedaysort ON dbo.avggold.股票代號 = dbo.linedaysort.代號 LEFT OUTER JOIN" & vbCrLf &
"                             dbo.day1macd ON dbo.avggold.股票代號 = dbo.day1macd.股票代號 LEFT OUTER JOIN" & vbCrLf &
"                             dbo.day1kd ON dbo.avggold.股票代號 = dbo.day1kd.股票代號 LEFT OUTER JOIN" & vbCrLf &
"                             dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 LEFT OUTER JOIN" & vbCrLf &
"                             dbo.主力加法人佔股本比彙總 ON dbo.avggold.股票代號 = dbo.主力加法人佔股本比彙總.代號 LEFT OUTER JOIN" & vbCrLf &
"                             dbo.todaydi ON dbo.avggold.股票代號 = dbo.todaydi.股票代號 LEFT OUTER JOIN" & vbCrLf &
"                             dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號" & vbCrLf &
"WHERE          (dbo.View_basicinfo.名稱 like N'%' + @name + N'%')" & vbCrLf &
"ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.股本億 DESC, dbo.day1macd.macd DESC"

        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        ' The N prefix keeps the wildcard literals Unicode. As in the other searches, an empty box
        ' matches every non-null name.
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        ' Under DESC ordering SQL Server puts nulls last, so stocks with no avggold row sort after
        ' all others.
        Me.GridViewone.DataSource = DataSet
        Me.GridViewone.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Lists rows of winnew whose 產業分類 or 交易所分類 contains the text in the kind box, sorted by
    ''' 均價黃金交叉次數 and then 股本億, both descending. An empty box matches every row with a non-null value
    ''' in either column.
    ''' </summary>
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            "          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, " & vbCrLf &
"                             投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度一日, 集中度二日, 集中度三日, 集中度四日, " & vbCrLf &
"                             集中度五日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 一日漲幅, 三日漲幅, 五日漲幅, 十日漲幅, " & vbCrLf &
"                             二十日漲幅, 四十日漲幅, 六十日漲幅, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, " & vbCrLf &
"                             [三大法人佔股本比%一天], [主力佔股本比%一天], 合計一天, 法人三天, 主力三天, 合計三天, 法人五天, 主力五天, " & vbCrLf &
"                             合計五天, 法人十天, 主力十天, 合計十天, 法人二十天, 主力二十天, 合計二十天, 法人預設, 主力預設, 合計預設, " & vbCrLf &
"                             一週庫存比率, 二週庫存比率, 三週庫存比率, 四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, " & vbCrLf &
"                             近二期增幅, 近三期增幅, 近四期增幅, 近五期增幅, 近六期增幅, 近七期增幅, 最新週, 資使用率, " & vbCrLf &
"                             資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, " & vbCrLf &
"                             股本億, 日期" & vbCrLf &
"FROM              winnew" & vbCrLf &
"WHERE          (產業分類 like N'%' + @kind + N'%') or (交易所分類 like N'%' + @kind + N'%')" & vbCrLf &
"ORDER BY   均價黃金交叉次數 DESC, 股本億 DESC"


        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@kind", Me.kind.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.GridViewone.DataSource = DataSet
        Me.GridViewone.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
        Me.GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Runs the same category filter as Button140, but over View_stockchange joined to avggold. It
    ''' ranks by 均價黃金交叉次數 and then 均量黃金交叉次數, both descending.
    ''' </summary>
    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            " TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, " & vbCrLf &
"                             dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, " & vbCrLf &
"                             dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, " & vbCrLf &
"                             dbo.avggold.日期" & vbCrLf &
"FROM              dbo.View_stockchange INNER JOIN" & vbCrLf &
"                             dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號" & vbCrLf &
"WHERE          (dbo.avggold.產業分類 like N'%' + @kind + N'%') or (dbo.avggold.交易所分類 like N'%' + @kind + N'%')" & vbCrLf &
"ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"


        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@kind", Me.kind.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.GridViewone.DataSource = DataSet
        Me.GridViewone.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
        Me.GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Lists rows of win whose macd and day, week and month KD crossover values are all strictly
    ''' above the four boxes. With every box at 0, a row with macd 0.5 and KD values of 1 passes,
    ''' while a row with 日kd黃金交叉 0 does not. Results run from the smallest 日kd黃金交叉 and macd upward.
    ''' </summary>
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            " 股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, " & vbCrLf &
"                             三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, " & vbCrLf &
"                             券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, " & vbCrLf &
"                             集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億" & vbCrLf &
"FROM              win" & vbCrLf &
"WHERE          (macd > @daymacd) AND (日kd黃金交叉  > @daykd) AND (週kd黃金交叉  > @weekkd) AND " & vbCrLf &
"                             (月kd黃金交叉  > @monthkd)" & vbCrLf &
"ORDER BY   日kd黃金交叉 ASC, macd ASC"


        ' Each box's text is sent as a string, so the comparisons rely on the server converting it
        ' to the column types.
        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@daymacd", Me.daymacd.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@daykd", Me.daykd.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@weekkd", Me.weekkd.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@monthkd", Me.monthkd.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.GridViewone.DataSource = DataSet
        Me.GridViewone.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Applies the same filter as Button141 but with &gt;= and five more minimums for price,
    ''' volume, institutional, investment-trust and foreign crossover counts. Because the tests are
    ''' inclusive, a daykd of 1 admits rows with 日kd黃金交叉 equal to 1, which Button141 would reject.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            " 股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, " & vbCrLf &
"                             三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, " & vbCrLf &
"                             券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, " & vbCrLf &
"                             集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億" & vbCrLf &
"FROM              win" & vbCrLf &
"WHERE          (macd >= @daymacd) AND (日kd黃金交叉  >= @daykd) AND (週kd黃金交叉  >= @weekkd) AND " & vbCrLf &
"               (月kd黃金交叉  >= @monthkd) AND (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)" & vbCrLf &
"                AND (投信黃金交叉次數  >= @threeinvest) AND (外資黃金交叉次數  >= @threeforeign)" & vbCrLf &
"ORDER BY   日kd黃金交叉 ASC, macd ASC"


        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@daymacd", Me.daymacd.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@daykd", Me.daykd.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@weekkd", Me.weekkd.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@monthkd", Me.monthkd.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@crossprice", Me.crossprice.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@crossamount", Me.crossamount.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@three", Me.three.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@threeinvest", Me.three投.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@threeforeign", Me.three外.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.GridViewone.DataSource = DataSet
        Me.GridViewone.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Adds concentration tests to Button143's inclusive thresholds and ranks by 均價黃金交叉次數
    ''' descending, then 日kd黃金交叉 ascending. The concentration tests are strict, unlike the crossover
    ''' tests.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            " 股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, " & vbCrLf &
"                             三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, " & vbCrLf &
"                             券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, " & vbCrLf &
"                             集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億" & vbCrLf &
"FROM              win" & vbCrLf &
"WHERE          (macd >= @daymacd) AND (日kd黃金交叉  >= @daykd) AND (週kd黃金交叉  >= @weekkd) AND " & vbCrLf &
"               (月kd黃金交叉  >= @monthkd) AND (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)" & vbCrLf &
"                AND (投信黃金交叉次數  >= @threeinvest) AND (外資黃金交叉次數  >= @threeforeign) AND (集中度1日 > @chips1) AND (集中度5日  > @chips60) AND (集中度10日  > @chips60) AND (集中度20日  > @chips60) AND (集中度60日  > @chips60)" & vbCrLf &
"ORDER BY   均價黃金交叉次數 desc, 日kd黃金交叉 ASC"


        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@daymacd", Me.daymacd.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@daykd", Me.daykd.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@weekkd", Me.weekkd.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@monthkd", Me.monthkd.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@crossprice", Me.crossprice.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@crossamount", Me.crossamount.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@three", Me.three.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@threeinvest", Me.three投.Text)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@threeforeign", Me.three外.Text)
        ' @chips1 limits only 集中度1日.
        DataAdapter.SelectCommand.Parameters.AddWithValue("@chips1", Me.chips1.Text)
        ' @chips60 is the single threshold for 集中度5日, 集中度10日, 集中度20日 and 集中度60日, so one box sets
        ' all four minimums.
        DataAdapter.SelectCommand.Parameters.AddWithValue("@chips60", Me.chips60.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.GridViewone.DataSource = DataSet
        Me.GridViewone.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
        Me.GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Groups View_line10 by code and name and averages 成交價 as the sum divided by the row count,
    ''' rounded to two places. A stock with 7 rows whose prices total 700 shows 100.00 and a count
    ''' of 7. HAVING keeps only stocks with fewer than 10 rows, listed from the smallest count. No
    ''' box is read.
    ''' </summary>
    Protected Sub Button150_Click(sender As Object, e As EventArgs) Handles Button150.Click
        '十日估價你所有的自選股看哪一個未站上十日均線,顯示出未站上的股票個數
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            " 名稱, 代號, ROUND(SUM(成交價) / COUNT(代號), 2) AS 十日均線, COUNT(代號) AS 個數" & vbCrLf &
"FROM              View_line10" & vbCrLf &
"GROUP BY   代號, 名稱" & vbCrLf &
"HAVING           (COUNT(代號) < 10)" & vbCrLf &
"ORDER BY   個數"
        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.GridViewone.DataSource = DataSet
        Me.GridViewone.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
        Me.GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Counts the rows each stock has in View_計算均價站上個數1 and keeps stocks that appear more than
    ''' once, most frequent first. No box is read.
    ''' </summary>
    Protected Sub Button151_Click(sender As Object, e As EventArgs) Handles Button151.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT         " &
            " 股票名稱, 股票代號, COUNT(股票代號) AS 次數" & vbCrLf &
"FROM              View_計算均價站上個數1" & vbCrLf &
"GROUP BY   股票代號, 股票名稱" & vbCrLf &
"HAVING           (COUNT(股票代號) > 1)" & vbCrLf &
"ORDER BY   COUNT(股票代號) DESC"


        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.GridViewone.DataSource = DataSet
        Me.GridViewone.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
        Me.GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Compares today's price with each moving average and returns the sign of the rounded
    ''' difference: 1 above, -1 below and 0 for equal. Rounding comes first, so a price of 50.004
    ''' against an average of 50.000 gives a difference that rounds to 0.00 and a sign of 0.
    ''' </summary>
    Protected Sub Button152_Click(sender As Object, e As EventArgs) Handles Button152.Click
        Dim DSN As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim objConnection As New System.Data.SqlClient.SqlConnection(DSN)
        ' 設定SQL語句
        Dim SQL As String = "SELECT DISTINCT " &
            "TOP (100) PERCENT 股票名稱, 股票代號, 今日成交價, 五日均線, SIGN(ROUND(今日成交價 - 五日均線, 2)) " & vbCrLf &
"                          AS 站上五日, 十日均線, SIGN(ROUND(今日成交價 - 十日均線, 2)) AS 站上十日, 二十日均線, " & vbCrLf &
"                             SIGN(ROUND(今日成交價 - 二十日均線, 2)) AS 站上二十日, 三十五日均線, SIGN(ROUND(今日成交價 - 三十五日均線, " & vbCrLf &
"                             2)) AS 站上三十五日, 六十日均線, SIGN(ROUND(今日成交價 - 六十日均線, 2)) AS 站上六十日, 一百二十日均線, " & vbCrLf &
"                             SIGN(ROUND(今日成交價 - 一百二十日均線, 2)) AS 站上一百二十日, 二百日均線, " & vbCrLf &
"                             SIGN(ROUND(今日成交價 - 二百日均線, 2)) AS 站上二百日, 二百四十日均線, " & vbCrLf &
"                             SIGN(ROUND(今日成交價 - 二百四十日均線, 2)) AS 站上二百四十日, 日期" & vbCrLf &
"FROM              linedaytotol" & vbCrLf &
"WHERE          (股票名稱 like N'%' + @name + N'%')"


        ' The name filter is a contains match as in the other searches, and DISTINCT drops fully
        ' identical rows from linedaytotol.
        Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter(SQL, objConnection)
        DataAdapter.SelectCommand.Parameters.AddWithValue("@name", Me.TextBox1.Text)
        Dim DataSet As New DataSet
        DataAdapter.Fill(DataSet, "名稱")
        Me.GridViewone.DataSource = DataSet
        Me.GridViewone.DataBind()
        objConnection.Close()
        DataAdapter.Dispose()
        DataSet.Dispose()
        Me.GridViewone.Visible = True
    End Sub
End Class
