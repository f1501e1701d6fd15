' Lets a user look up stocks in SQL Server views, list them in GridViewone or GridView2, chart
' holding ratios for one stock in chart1 with the matching rows in GridView3, and copy listed
' stocks into one of the thirty incomechar tables (incomechar, incomechar1 to incomechar29) picked
' in DropDownList2. Selecting a grid row writes the stock's name into TextBox1 and its name and
' code into Session, and repoints the page's hyperlinks at external chart and report pages for
' that code. The chart, search and insert handlers then read TextBox1, Session or the grid rows,
' so a row must be selected or a name typed before they run. Every database call builds its own
' connection and adapter or data source, and the class declares no fields, so state between
' requests lives only in Session and the controls.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.DataVisualization.Charting
Imports System.Web.UI.WebControls

''' <summary>
''' The page class holds no fields; Session keys 名稱, stockname, stockno, incomename, incomeno and
''' selectnumber carry choices from one postback to the next.
''' </summary>
Public Class financingbillscount
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' On postbacks this block is skipped, so the user's edits to month and season and any 名稱
        ' set by Button3 are not overwritten.
        If Not Page.IsPostBack Then
            ' Button148 passes Session("名稱") to sp_readwin_one, so until Button3 is clicked that
            ' call uses this fixed name rather than anything typed in TextBox1.
            Session("名稱") = "台積電"
            ' An empty grid leaves its box empty on the first request. Cell 1 of the first row
            ' becomes the default month and season.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
        End If
    End Sub

    ''' <summary>
    ''' Copies the typed name and the month and season boxes into Session in one step; of these,
    ''' Button148 reads only 名稱, so typing in TextBox1 alone does not change what it queries.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub

    ''' <summary>
    ''' Runs when a GridView2 row's select command fires, before the selection changes; assigning
    ''' SelectedIndex first makes SelectedRow return the newly clicked row instead of the previous
    ''' one, and every read below depends on that. Cell 1 is taken as the name and cell 2 as the
    ''' code, so the grid's column order must keep them in those places.
    ''' </summary>
    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        '選取多行時啟動超連結 

        GridView2.SelectedIndex = e.NewSelectedIndex

        Dim ss As Object
        ' The name goes into TextBox1, where the name-based searches, the chart handlers and
        ' Button3 pick it up.
        ss = GridView2.SelectedRow.Cells(1).Text '只抓  一行 這行 第一個欄位的值
        TextBox1.Text = ss

        ' e.NewSelectedIndex counts rows on the current page only, so with PageSize 10 the third
        ' row of page two is stored as 2, not 12.
        Session("selectnumber") = e.NewSelectedIndex

        Dim stockname As String = ""
        Dim stockno As String = ""
        ' Only the code is trimmed, since it is placed into link addresses; the name is kept as
        ' rendered and used in link texts and, through Session, in the chart query.
        stockno = Trim(GridView2.SelectedRow.Cells(2).Text)
        stockname = GridView2.SelectedRow.Cells(1).Text
        ' 秀圖 and 表格資料 take their name filter from Session("stockname"), so this selection decides
        ' which stock those two methods chart and list; Session("stockno") keeps the trimmed code
        ' alongside it.
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text


        ' HyperLink44 and HyperLink45 get the same text and differ only in their addresses, one
        ' ending at the code and one adding a technical-chart segment after it.
        HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        ' The trimmed code is placed into each address as a query value or path segment, so all
        ' twelve links set in this handler follow the same selected row.
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & stockno

        HyperLink42.Text = "點我看" & stockname & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockno

        HyperLink44.Text = "點我看" & stockname & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno

        HyperLink45.Text = "點我看" & stockname & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & stockno & "/technical-chart"


        ' income through gross3 point at report pages of one site that differ only in the report
        ' path, each passing the code as stockno; only income and gross3 carry the name in their
        ' text.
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
        ' The same name and code are stored again under incomename and incomeno, keys separate
        ' from stockname and stockno.
        Session("incomename") = stockname
        Session("incomeno") = stockno


        ' Response.Write emits this text into the response ahead of the page's rendered markup.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    ''' <summary>
    ''' Copies the first topno1 rows of GridView2's current page into the incomechar table chosen in
    ''' DropDownList2, one INSERT per row, using the same column positions as the selection handler.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click
        Dim stockname As String

        Dim stockno As String

        Dim i As Integer
        Dim topnumber As Integer
        ' The text is converted to Integer implicitly; text that cannot convert raises an
        ' exception before any row is written, and 0 or a negative count makes the loop's upper
        ' bound negative so it runs no times, e.g. topno1 = 0 gives 0 To -1.
        topnumber = topno1.Text
        ' The bound stops one short, so topno1 = 5 inserts rows 0 to 4, five stocks. GridView2.Rows
        ' holds only the rows of the current page, so a larger count stops at its last row.
        For i = 0 To Math.Min(topnumber, GridView2.Rows.Count) - 1

            ' Name comes from cell 1 and code from cell 2, matching the column positions used when
            ' a row is selected.
            stockname = CellValue(GridView2.Rows(i).Cells(1))
            stockno = CellValue(GridView2.Rows(i).Cells(2))


            Dim mystring8 As String
            ' Reset for each row; if the Select Case below matches nothing, it stays empty.
            mystring8 = ""


            Dim ss As String
            ' Values "0" to "29" map to incomechar and incomechar1 to incomechar29, "0" being the
            ' table with no suffix. Any other value leaves mystring8 empty, so the command is only
            ' the VALUES clause and the server rejects it on the first row.
            ss = DropDownList2.SelectedValue
            Select Case ss

                Case "0"
                    mystring8 = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    mystring8 = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    mystring8 = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    mystring8 = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    mystring8 = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    mystring8 = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    mystring8 = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    mystring8 = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    mystring8 = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    mystring8 = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    mystring8 = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    mystring8 = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    mystring8 = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    mystring8 = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    mystring8 = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    mystring8 = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    mystring8 = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    mystring8 = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    mystring8 = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    mystring8 = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    mystring8 = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    mystring8 = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    mystring8 = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    mystring8 = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    mystring8 = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    mystring8 = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    mystring8 = "INSERT INTO [incomechar26]([名稱],[代號])"

                Case "27"
                    mystring8 = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    mystring8 = "INSERT INTO [incomechar28]([名稱],[代號])"

                Case "29"
                    mystring8 = "INSERT INTO [incomechar29]([名稱],[代號])"


            End Select

            ' The INSERT text ends with the closing parenthesis of the column list, and SQL Server
            ' accepts VALUES right after it with no space, e.g. "INSERT INTO
            ' [incomechar3]([名稱],[代號])VALUES (@name, @no)".
            mystring8 = mystring8 & "VALUES (@name, @no)"
            ' 建立資料來源控制項
            Dim sds5 As New SqlDataSource
            ' 設定資料連接字串
            sds5.ConnectionString = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=False;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            sds5.DataSourceMode = SqlDataSourceMode.DataSet

            ' Parameters are added by name without the @; SqlDataSource adds its "@" prefix when
            ' it builds the command, so "name" and "no" fill @name and @no, both as strings.
            sds5.InsertCommand = (mystring8)
            sds5.InsertParameters.Add("name", stockname)
            sds5.InsertParameters.Add("no", stockno)
            ' Each row gets its own data source and its own Insert call with no shared
            ' transaction, so rows written before a failing row stay in the table.
            sds5.Insert()
            sds5.Dispose()

        Next
        ' DropDownList2.Text returns the selected item's value, so the message names the list
        ' value, e.g. "3", not its display text.
        Response.Write("漲幅加入自選股的整批建檔完成,資料巳寫入自選股" & DropDownList2.Text)
    End Sub

    ''' <summary>
    ''' Turns paging on with 10 rows per page; because Button126 and the selection index both work
    ''' on the rows of the current page, this caps Button126 at 10 stocks.
    ''' </summary>
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click

        GridView2.AllowPaging = True
        GridView2.PageSize = 10
        GridView2.AllowPaging = True
        GridView2.PageSize = 10
    End Sub

    ''' <summary>
    ''' 3000 rows per page puts up to 3000 rows on one page, so Button126 can take a top count up to
    ''' that many in one pass.
    ''' </summary>
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
        GridView2.AllowPaging = True
        GridView2.PageSize = 3000
    End Sub

    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' IsNumeric accepts text such as "2.6" and CInt rounds it, so "0.4" (rounding to 0) exits
        ' while "0.7" (rounding to 1) continues; PageSize then gets the same text through implicit
        ' conversion, e.g. "2.6" gives 3.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub

        GridView2.AllowPaging = True
        ' Text that is not a number of at least 1 leaves the paging as it was.
        GridView2.PageSize = TextBox11.Text
        GridView2.AllowPaging = True
        GridView2.PageSize = TextBox11.Text
    End Sub

    ''' <summary>
    ''' Shows chart1 and plots three holding-ratio series for the stock in Session("stockname"), for
    ''' rows whose 資料日期 is at least 20220301, then fills GridView3 from the same query through 表格資料.
    ''' </summary>
    Sub 秀圖()
        chart1.Visible = True

        Dim mystring20, mystring4 As String
        mystring4 = "Data Source=dbhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim mycn4 As SqlConnection = New SqlConnection(mystring4)
        ' The two inner joins match on both 證券代號 and 資料日期, so a row appears only where all three
        ' views have an entry for that stock and 資料日期; X軸 numbers those rows 1, 2, 3 in 自動編號
        ' order, giving evenly spaced x positions whatever gap lies between 資料日期 values.
        mystring20 = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim sds23 As New SqlDataAdapter(mystring20, mycn4)
        ' Appending "" turns a missing session value into a string, so the parameter has a string
        ' value even when no row has been selected yet.
        sds23.SelectCommand.Parameters.AddWithValue("@stockname", Session("stockname") & "")
        Dim myds23 As DataSet = New DataSet

        ' Fill opens the closed connection itself and closes it again when done, so the Close call
        ' below finds it already closed; the rows land in a table named 名稱, the only table in the
        ' DataSet that chart1 is bound to below.
        sds23.Fill(myds23, "名稱")



        '設定圖表資料來源欄位
        chart1.Series("Series1").XValueMember = "X軸"
        ' Series1, Series2 and Series3 take the 1000張以上, 400張以上 and 20張以下 aliases from the query;
        ' renaming an alias in the SQL without changing these strings breaks the binding.
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        '設定圖表資料來源
        chart1.DataSource = myds23

        '繫結資料
        chart1.DataBind()
        mycn4.Close()

        表格資料()
    End Sub
    ''' <summary>
    ''' Runs the same query as 秀圖 a second time, with the ordering column qualified by view, and
    ''' shows the rows in GridView3 so the charted points, X軸 included, can be read as numbers.
    ''' </summary>
    Public Sub 表格資料()

        Dim mystring4 As String
        mystring4 = "Data Source=dbhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim mycn4 As SqlConnection = New SqlConnection(mystring4)
        Dim mystring20 As String

        mystring20 = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"

        Dim sds3 As New SqlDataAdapter(mystring20, mycn4)
        sds3.SelectCommand.Parameters.AddWithValue("@stockname", Session("stockname") & "")
        Dim myds3 As DataSet = New DataSet
        sds3.Fill(myds3, "名稱")

        GridView3.DataSource = myds3
        GridView3.DataBind()
        mycn4.Close()
        ' GridView3 has built its rows during DataBind, so disposing the adapter and DataSet
        ' afterwards does not empty the grid.
        sds3.Dispose()
        myds3.Dispose()
    End Sub

    ''' <summary>
    ''' Same three-series chart as 秀圖, but the name comes from TextBox1 and the lower bound on 資料日期
    ''' from 起日, so it works without a prior row selection; it then fills GridView3 through 表格資料1
    ''' with the same two inputs.
    ''' </summary>
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        Dim mystring20, mystring4 As String
        mystring4 = "Data Source=dbhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim mycn4 As SqlConnection = New SqlConnection(mystring4)
        mystring20 = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim sds23 As New SqlDataAdapter(mystring20, mycn4)
        ' SqlClient binds parameters by name, so their order here need not match their order in
        ' the SQL; 起日.Text is sent as a string and the server converts it to compare with 資料日期.
        sds23.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim myds23 As DataSet = New DataSet

        sds23.Fill(myds23, "名稱")



        '設定圖表資料來源欄位
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        '設定圖表資料來源
        chart1.DataSource = myds23

        '繫結資料
        chart1.DataBind()
        mycn4.Close()
        表格資料1()
    End Sub
    ''' <summary>
    ''' GridView3 counterpart of 計算56's query, reading the same 起日 and TextBox1 boxes within the
    ''' same request, so the table lists the rows the chart plotted.
    ''' </summary>
    Public Sub 表格資料1()

        Dim mystring4 As String
        mystring4 = "Data Source=dbhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim mycn4 As SqlConnection = New SqlConnection(mystring4)
        Dim mystring20 As String

        mystring20 = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @stockname)"

        Dim sds3 As New SqlDataAdapter(mystring20, mycn4)
        sds3.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sds3.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim myds3 As DataSet = New DataSet
        sds3.Fill(myds3, "名稱")

        GridView3.DataSource = myds3
        GridView3.DataBind()
        mycn4.Close()
        sds3.Dispose()
        myds3.Dispose()
    End Sub

    ''' <summary>
    ''' Plots one series from View_equitybig1000 into Series1 only, for the name in TextBox1 from 起日
    ''' on; Series2 and Series3 are not rebound here, only their value labels are turned off.
    ''' </summary>
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        Dim mystring20, mystring4 As String
        mystring4 = "Data Source=dbhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim mycn4 As SqlConnection = New SqlConnection(mystring4)
        ' Rows come back ordered by 證券代號 and 資料日期, while X軸 is numbered by 自動編號, so X軸 follows
        ' 資料日期 only where 自動編號 rises with it.
        mystring20 = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig1000
WHERE          (名稱 = @stockname) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim sds23 As New SqlDataAdapter(mystring20, mycn4)
        sds23.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim myds23 As DataSet = New DataSet

        sds23.Fill(myds23, "名稱")
        '設定圖表資料來源欄位
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = False
        '設定圖表資料來源
        chart1.DataSource = myds23

        '繫結資料
        chart1.DataBind()
        mycn4.Close()
    End Sub

    ''' <summary>
    ''' The same chart and GridView3 fill as 計算56, after which chart1 is made 1500 tall.
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        Dim mystring20, mystring4 As String
        mystring4 = "Data Source=dbhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim mycn4 As SqlConnection = New SqlConnection(mystring4)
        mystring20 = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim sds23 As New SqlDataAdapter(mystring20, mycn4)
        sds23.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        Dim myds23 As DataSet = New DataSet

        sds23.Fill(myds23, "名稱")

        '設定圖表資料來源欄位
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True
        '設定圖表資料來源
        chart1.DataSource = myds23

        '繫結資料
        chart1.DataBind()
        mycn4.Close()
        表格資料1()
        ' An Integer assigned to Height converts to a pixel Unit, so this sets 1500 pixels; it
        ' runs after data binding and takes effect when the chart renders.
        chart1.Height = 1500
    End Sub

    ''' <summary>
    ''' Like 計算57 but reads View_equitybig400 into Series2, with only Series2's value labels on.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        Dim mystring20, mystring4 As String
        mystring4 = "Data Source=dbhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim mycn4 As SqlConnection = New SqlConnection(mystring4)
        mystring20 = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig400
WHERE          (名稱 = @stockname) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim sds23 As New SqlDataAdapter(mystring20, mycn4)
        sds23.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim myds23 As DataSet = New DataSet

        sds23.Fill(myds23, "名稱")
        '設定圖表資料來源欄位
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = False
        '設定圖表資料來源
        chart1.DataSource = myds23

        '繫結資料
        chart1.DataBind()
        mycn4.Close()

    End Sub

    ''' <summary>
    ''' Like 計算57 but reads View_equity20sum into Series3, with only Series3's value labels on.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        Dim mystring20, mystring4 As String
        mystring4 = "Data Source=dbhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim mycn4 As SqlConnection = New SqlConnection(mystring4)
        mystring20 = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equity20sum
WHERE          (名稱 = @stockname) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim sds23 As New SqlDataAdapter(mystring20, mycn4)
        sds23.SelectCommand.Parameters.AddWithValue("@stockname", TextBox1.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim myds23 As DataSet = New DataSet

        sds23.Fill(myds23, "名稱")
        '設定圖表資料來源欄位
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = True
        '設定圖表資料來源
        chart1.DataSource = myds23

        '繫結資料
        chart1.DataBind()
        mycn4.Close()
    End Sub

    ''' <summary>
    ''' Lists in GridViewone the stocks whose 名稱 contains TextBox1's text, with their 資使用率, 券使用率 and
    ''' 券資比 values and cross counts, highest 券資比黃金交叉次數 first.
    ''' </summary>
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click
        Dim mystring20, mystring2 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim mycn22 As SqlConnection = New SqlConnection(mystring2)
        ' Inner joins on 代號 keep only codes present in all four views; because the input sits
        ' between two % wildcards, an empty box matches every non-null name, and % or _ typed by
        ' the user act as wildcards too.
        mystring20 = "SELECT          TOP (100) PERCENT dbo.View_avg資使用率count.自動編號, dbo.View_avg資使用率count.名稱, 
                            dbo.View_avg資使用率count.代號, dbo.View_avg資使用率count.漲跌, dbo.View_avg資使用率count.漲幅, 
                            dbo.View_avg資使用率count.成交價, dbo.View_avg資使用率count.總量, dbo.View_Financingbills.資使用率, 
                            dbo.View_avg資使用率count.資使用率黃金交叉次數, dbo.View_Financingbills.券使用率, 
                            dbo.View_avg券使用率count.券使用率黃金交叉次數, dbo.View_Financingbills.券資比, 
                            dbo.View_avg券資比count.券資比黃金交叉次數, dbo.View_avg資使用率count.產業分類, 
                            dbo.View_avg資使用率count.交易所分類, dbo.View_avg資使用率count.股本億
FROM              dbo.View_avg資使用率count INNER JOIN
                            dbo.View_avg券使用率count ON dbo.View_avg資使用率count.代號 = dbo.View_avg券使用率count.代號 INNER JOIN
                            dbo.View_avg券資比count ON dbo.View_avg資使用率count.代號 = dbo.View_avg券資比count.代號 INNER JOIN
                            dbo.View_Financingbills ON dbo.View_avg資使用率count.代號 = dbo.View_Financingbills.代號
WHERE          (dbo.View_avg資使用率count.名稱 like '%' + @name + '%')
ORDER BY   dbo.View_avg券資比count.券資比黃金交叉次數 DESC"
        Dim sds23 As New SqlDataAdapter(mystring20, mycn22)
        sds23.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim myds23 As DataSet = New DataSet

        sds23.Fill(myds23, "名稱")

        GridViewone.DataSource = myds23
        GridViewone.DataBind()
        mycn22.Close()
        sds23.Dispose()
        myds23.Dispose()
        ' Each search handler sets Visible after binding, so GridViewone shows whichever result
        ' set was bound last.
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Mirrors the GridView2 handler for GridViewone; cells 1 and 2 are read as name and code, but
    ''' the queries that fill this grid do not share one column order, e.g. Button138 starts with
    ''' 自動編號, 名稱, 代號 and Button139 with 股票名稱, 股票代號, so what lands in TextBox1 and the links depends
    ''' on which query filled the grid last.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(ByVal sender As Object, ByVal e As GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        '選取多行時啟動超連結 

        GridViewone.SelectedIndex = e.NewSelectedIndex

        Dim ss As Object
        ss = GridViewone.SelectedRow.Cells(1).Text '只抓  一行 這行 第一個欄位的值
        TextBox1.Text = ss

        ' As in the GridView2 handler, this is the row index on the current page.
        Session("selectnumber") = e.NewSelectedIndex

        Dim stockname As String = ""
        Dim stockno As String = ""
        stockno = Trim(GridViewone.SelectedRow.Cells(2).Text)
        stockname = GridViewone.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridViewone.SelectedRow.Cells(2).Text)
        ' Overwrites the same stockname and stockno keys as a GridView2 selection, so whichever
        ' grid was clicked last decides what 秀圖 and 表格資料 use.
        Session("stockname") = GridViewone.SelectedRow.Cells(1).Text


        HyperLink41.Text = "點我看" & stockname & "理財寶線型"
        ' Same link set as the GridView2 handler; the two blocks must change together for both
        ' grids to produce the same links.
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


        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    ''' <summary>
    ''' Builds a wide result for stocks whose View_basicinfo.名稱 contains TextBox1's text, joining
    ''' thirteen sources by stock code, sorted by 均價黃金交叉次數, then 股本億, then macd, all descending.
    ''' </summary>
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click
        Dim mystring20, mystring2 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim mycn22 As SqlConnection = New SqlConnection(mystring2)
        ' The RIGHT OUTER JOIN keeps every View_basicinfo row, so a stock missing from avggold or
        ' View_value still appears with its basic columns; the later LEFT joins hang off
        ' avggold.股票代號, which is null in such rows, so those rows match none of them. DISTINCT
        ' drops duplicate rows the joins produce, and SQL Server then requires the ORDER BY
        ' columns in the select list, as they are.
        mystring20 = "SELECT DISTINCT 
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
        Dim sds23 As New SqlDataAdapter(mystring20, mycn22)
        sds23.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim myds23 As DataSet = New DataSet

        sds23.Fill(myds23, "名稱")

        GridViewone.DataSource = myds23
        GridViewone.DataBind()
        mycn22.Close()
        sds23.Dispose()
        myds23.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Lists rows of win whose 產業分類 or 交易所分類 contains kind's text, highest 均價黃金交叉次數 first with
    ''' 日kd黃金交叉 breaking ties; the two LIKE tests are ORed, so a match in either column is enough,
    ''' and an empty box matches every row with a non-null value in either.
    ''' </summary>
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click
        Dim mystring20, mystring2 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim mycn22 As SqlConnection = New SqlConnection(mystring2)
        mystring20 = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (產業分類 like N'%' + @kind + N'%') or (交易所分類 like N'%' + @kind + N'%')
ORDER BY   均價黃金交叉次數 DESC, 日kd黃金交叉 DESC"
        Dim sds23 As New SqlDataAdapter(mystring20, mycn22)
        sds23.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim myds23 As DataSet = New DataSet

        sds23.Fill(myds23, "名稱")

        GridViewone.DataSource = myds23
        GridViewone.DataBind()
        mycn22.Close()
        sds23.Dispose()
        myds23.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same kind filter over winnew, which carries a wider column set, sorted by 均價黃金交叉次數 and then
    ''' 股本億, both descending.
    ''' </summary>
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click
        Dim mystring20, mystring2 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim mycn22 As SqlConnection = New SqlConnection(mystring2)
        mystring20 = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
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

        Dim sds23 As New SqlDataAdapter(mystring20, mycn22)
        sds23.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim myds23 As DataSet = New DataSet

        sds23.Fill(myds23, "名稱")

        GridViewone.DataSource = myds23
        GridViewone.DataBind()
        mycn22.Close()
        sds23.Dispose()
        myds23.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Filters the same four-view join as Button138 by thresholds instead of name: chips1 applies
    ''' to both 資使用率 and 券使用率 and chips60 to 券資比, e.g. chips1 = 30 and chips60 = 10 keep stocks with
    ''' both usage values at least 30 and 券資比 at least 10.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        Dim mystring20, mystring2 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim mycn22 As SqlConnection = New SqlConnection(mystring2)
        mystring20 = "SELECT          TOP (100) PERCENT dbo.View_avg資使用率count.自動編號, dbo.View_avg資使用率count.名稱, 
                            dbo.View_avg資使用率count.代號, dbo.View_avg資使用率count.漲跌, dbo.View_avg資使用率count.漲幅, 
                            dbo.View_avg資使用率count.成交價, dbo.View_avg資使用率count.總量, dbo.View_Financingbills.資使用率, 
                            dbo.View_avg資使用率count.資使用率黃金交叉次數, dbo.View_Financingbills.券使用率, 
                            dbo.View_avg券使用率count.券使用率黃金交叉次數, dbo.View_Financingbills.券資比, 
                            dbo.View_avg券資比count.券資比黃金交叉次數, dbo.View_avg資使用率count.產業分類, 
                            dbo.View_avg資使用率count.交易所分類, dbo.View_avg資使用率count.股本億
FROM              dbo.View_avg資使用率count INNER JOIN
                            dbo.View_avg券使用率count ON dbo.View_avg資使用率count.代號 = dbo.View_avg券使用率count.代號 INNER JOIN
                            dbo.View_avg券資比count ON dbo.View_avg資使用率count.代號 = dbo.View_avg券資比count.代號 INNER JOIN
                            dbo.View_Financingbills ON dbo.View_avg資使用率count.代號 = dbo.View_Financingbills.代號
WHERE          (dbo.View_Financingbills.資使用率 >= @chips1) and  (dbo.View_Financingbills.券使用率 >= @chips1) and  (dbo.View_Financingbills.券資比 >= @chips60)
ORDER BY   dbo.View_avg券資比count.券資比黃金交叉次數 DESC"
        Dim sds23 As New SqlDataAdapter(mystring20, mycn22)
        sds23.SelectCommand.Parameters.AddWithValue("@chips1", chips1.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@chips60", chips60.Text)
        Dim myds23 As DataSet = New DataSet

        sds23.Fill(myds23, "名稱")

        GridViewone.DataSource = myds23
        GridViewone.DataBind()
        mycn22.Close()
        sds23.Dispose()
        myds23.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Screens win on nine minimums at once, all ANDed, so a stock must meet every box; results
    ''' come back lowest 日kd黃金交叉 first, then lowest macd.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        Dim mystring20, mystring2 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim mycn22 As SqlConnection = New SqlConnection(mystring2)
        mystring20 = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, 
                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, 
                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, 
                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億
FROM              win
WHERE          (macd >= @daymacd) AND (日kd黃金交叉  >= @daykd) AND (週kd黃金交叉  >= @weekkd) AND 
               (月kd黃金交叉  >= @monthkd) AND (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)
                AND (投信黃金交叉次數  >= @threeinvest) AND (外資黃金交叉次數  >= @threeforeign)
ORDER BY   日kd黃金交叉 ASC, macd ASC"
        Dim sds23 As New SqlDataAdapter(mystring20, mycn22)
        ' Each box's text goes in as a string parameter and the server converts it for the >=
        ' comparison; @threeinvest and @threeforeign take their values from three投 and three外.
        sds23.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@threeinvest", three投.Text)
        sds23.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        Dim myds23 As DataSet = New DataSet

        sds23.Fill(myds23, "名稱")

        GridViewone.DataSource = myds23
        GridViewone.DataBind()
        mycn22.Close()
        sds23.Dispose()
        myds23.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Writes every row on GridViewone's current page into the incomechar table chosen in
    ''' DropDownList2, with no count limit unlike Button126; it takes name and code from cells 1 and
    ''' 2, so it depends on the column order of whichever query last filled the grid.
    ''' </summary>
    Protected Sub Button144_Click(sender As Object, e As EventArgs) Handles Button144.Click
        Dim stockname As String

        Dim stockno As String

        For Each mytable As GridViewRow In GridViewone.Rows

            ' CellValue decodes the rendered cell text, so an empty cell is stored as "".
            stockname = CellValue(mytable.Cells(1))
            stockno = CellValue(mytable.Cells(2))


            Dim mystring5 As String
            mystring5 = ""


            Dim ss As String
            ss = DropDownList2.SelectedValue
            ' Same value-to-table mapping as in Button126: "0" to incomechar, "1" to "29" to the
            ' suffixed tables, and anything else leaves the command as a bare VALUES clause.
            Select Case ss

                Case "0"
                    mystring5 = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    mystring5 = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    mystring5 = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    mystring5 = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    mystring5 = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    mystring5 = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    mystring5 = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    mystring5 = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    mystring5 = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    mystring5 = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    mystring5 = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    mystring5 = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    mystring5 = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    mystring5 = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    mystring5 = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    mystring5 = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    mystring5 = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    mystring5 = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    mystring5 = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    mystring5 = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    mystring5 = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    mystring5 = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    mystring5 = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    mystring5 = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    mystring5 = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    mystring5 = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    mystring5 = "INSERT INTO [incomechar26]([名稱],[代號])"

                Case "27"
                    mystring5 = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    mystring5 = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    mystring5 = "INSERT INTO [incomechar29]([名稱],[代號])"


            End Select


            ' As in Button126, VALUES follows the column list's closing parenthesis directly.
            mystring5 = mystring5 & "VALUES (@name, @no)"

            ' 建立資料來源控制項
            Dim sds5 As New SqlDataSource
            ' 設定資料連接字串
            sds5.ConnectionString = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=False;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            sds5.DataSourceMode = SqlDataSourceMode.DataSet

            sds5.InsertCommand = (mystring5)
            sds5.InsertParameters.Add("name", stockname)
            sds5.InsertParameters.Add("no", stockno)
            ' One Insert per grid row, each on its own connection, with no transaction across
            ' rows.
            sds5.Insert()
            sds5.Dispose()

        Next
        ' As in Button126, DropDownList2.Text gives the selected value, not the display text.
        Response.Write("win加入自選股的整批建檔完成,資料巳寫入自選股" & DropDownList2.Text)
    End Sub

    ''' <summary>
    ''' Lists stocks whose 名稱 contains TextBox1's text from View_stockchange joined to avggold on
    ''' the code; 名稱 is unqualified, so it resolves to whichever joined source has that column, and
    ''' with no ORDER BY the row order is left to the server.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim mystring2, mystring21 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim mycn21 As SqlConnection = New SqlConnection(mystring2)
        mystring21 = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like '%' + @name + '%'"


        Dim sds22 As New SqlDataAdapter(mystring21, mycn21)
        sds22.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim myds22 As DataSet = New DataSet

        sds22.Fill(myds22, "名稱")

        GridViewone.DataSource = myds22
        GridViewone.DataBind()
        mycn21.Close()
        sds22.Dispose()
        myds22.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same join filtered by kind against avggold's 產業分類 or 交易所分類, sorted by the two cross counts,
    ''' both descending.
    ''' </summary>
    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim mystring2, mystring21 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"

        Dim mycn21 As SqlConnection = New SqlConnection(mystring2)
        mystring21 = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號
WHERE          (dbo.avggold.產業分類 like N'%' + @kind + N'%') or (dbo.avggold.交易所分類 like N'%' + @kind + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"


        Dim sds22 As New SqlDataAdapter(mystring21, mycn21)
        sds22.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim myds22 As DataSet = New DataSet

        sds22.Fill(myds22, "名稱")

        GridViewone.DataSource = myds22
        GridViewone.DataBind()
        mycn21.Close()
        sds22.Dispose()
        myds22.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' The command text is only a procedure name; with the adapter's default text command type, SQL
    ''' Server runs a procedure name that starts a batch as an EXEC, here with no arguments.
    ''' </summary>
    Protected Sub Button147_Click(sender As Object, e As EventArgs) Handles Button147.Click
        Dim mystring2, mystring21 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        mystring21 = "sp_readwin_only_price"
        Dim mycn21 As SqlConnection = New SqlConnection(mystring2)


        Dim sds22 As New SqlDataAdapter(mystring21, mycn21)
        Dim myds22 As DataSet = New DataSet

        sds22.Fill(myds22, "名稱")

        GridViewone.DataSource = myds22
        GridViewone.DataBind()
        mycn21.Close()
        sds22.Dispose()
        myds22.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button148_Click(sender As Object, e As EventArgs) Handles Button148.Click
        Dim mystring2, mystring21 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        ' In this batch @name is passed to sp_readwin_one as its first positional argument.
        mystring21 = "sp_readwin_one @name"
        Dim mycn21 As SqlConnection = New SqlConnection(mystring2)


        Dim sds22 As New SqlDataAdapter(mystring21, mycn21)
        ' The value comes from Session("名稱"), which Page_Load sets on the first request and
        ' Button3 replaces with TextBox1's text, not from TextBox1 directly.
        sds22.SelectCommand.Parameters.AddWithValue("@name", Session("名稱") & "")
        Dim myds22 As DataSet = New DataSet

        sds22.Fill(myds22, "名稱")

        GridViewone.DataSource = myds22
        GridViewone.DataBind()
        mycn21.Close()
        sds22.Dispose()
        myds22.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Connects to the stockchange catalog rather than stockchangedate and calls
    ''' sp_fourseason_oneday1 with three fixed arguments written into the command text, so nothing
    ''' on the page affects its result.
    ''' </summary>
    Protected Sub Button149_Click(sender As Object, e As EventArgs) Handles Button149.Click
        Dim mystring2, mystring21 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchange;Integrated Security=True"
        mystring21 = "sp_fourseason_oneday1 0 ,0 ,1000"
        Dim mycn21 As SqlConnection = New SqlConnection(mystring2)


        Dim sds22 As New SqlDataAdapter(mystring21, mycn21)
        Dim myds22 As DataSet = New DataSet

        sds22.Fill(myds22, "名稱")

        GridViewone.DataSource = myds22
        GridViewone.DataBind()
        mycn21.Close()
        sds22.Dispose()
        myds22.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Groups View_line10 by 代號 and 名稱 and computes SUM(成交價) / COUNT(代號) rounded to two places,
    ''' e.g. three rows of 10, 11 and 12 give 33 / 3 = 11 with 個數 3; HAVING keeps only stocks with
    ''' fewer than 10 rows, listed by that count, smallest first.
    ''' </summary>
    Protected Sub Button150_Click(sender As Object, e As EventArgs) Handles Button150.Click
        Dim mystring2, mystring21 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        mystring21 = "SELECT          名稱, 代號, ROUND(SUM(成交價) / COUNT(代號), 2) AS 十日均線, COUNT(代號) AS 個數
FROM              View_line10
GROUP BY   代號, 名稱
HAVING           (COUNT(代號) < 10)
ORDER BY   個數"
        Dim mycn21 As SqlConnection = New SqlConnection(mystring2)

        Dim sds22 As New SqlDataAdapter(mystring21, mycn21)
        Dim myds22 As DataSet = New DataSet

        sds22.Fill(myds22, "名稱")

        GridViewone.DataSource = myds22
        GridViewone.DataBind()
        mycn21.Close()
        sds22.Dispose()
        myds22.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Counts rows per 股票代號 and 股票名稱 in View_計算均價站上個數1, keeps stocks that appear more than once and
    ''' lists them by count, highest first; it takes no input from the page.
    ''' </summary>
    Protected Sub Button151_Click(sender As Object, e As EventArgs) Handles Button151.Click
        Dim mystring2, mystring21 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        mystring21 = "SELECT          股票名稱, 股票代號, COUNT(股票代號) AS 次數
FROM              View_計算均價站上個數1
GROUP BY   股票代號, 股票名稱
HAVING           (COUNT(股票代號) > 1)
ORDER BY   COUNT(股票代號) DESC"
        Dim mycn21 As SqlConnection = New SqlConnection(mystring2)

        Dim sds22 As New SqlDataAdapter(mystring21, mycn21)
        Dim myds22 As DataSet = New DataSet

        sds22.Fill(myds22, "名稱")

        GridViewone.DataSource = myds22
        GridViewone.DataBind()
        mycn21.Close()
        sds22.Dispose()
        myds22.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' For stocks whose 股票名稱 contains TextBox1's text, each 站上 column is SIGN(ROUND(今日成交價 minus
    ''' that average, 2)): 1 above, -1 below, 0 when equal after rounding, e.g. 51 against 50 gives
    ''' 1, while 50.004 against 50 gives ROUND(0.004, 2) = 0 and so 0. DISTINCT drops identical
    ''' rows.
    ''' </summary>
    Protected Sub Button152_Click(sender As Object, e As EventArgs) Handles Button152.Click
        Dim mystring2, mystring21 As String
        mystring2 = "Data Source=dbhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        mystring21 = "SELECT DISTINCT 
                            TOP (100) PERCENT 股票名稱, 股票代號, 今日成交價, 五日均線, SIGN(ROUND(今日成交價 - 五日均線, 2)) 
                            AS 站上五日, 十日均線, SIGN(ROUND(今日成交價 - 十日均線, 2)) AS 站上十日, 二十日均線, 
                            SIGN(ROUND(今日成交價 - 二十日均線, 2)) AS 站上二十日, 三十五日均線, SIGN(ROUND(今日成交價 - 三十五日均線, 
                            2)) AS 站上三十五日, 六十日均線, SIGN(ROUND(今日成交價 - 六十日均線, 2)) AS 站上六十日, 一百二十日均線, 
                            SIGN(ROUND(今日成交價 - 一百二十日均線, 2)) AS 站上一百二十日, 二百日均線, 
                            SIGN(ROUND(今日成交價 - 二百日均線, 2)) AS 站上二百日, 二百四十日均線, 
                            SIGN(ROUND(今日成交價 - 二百四十日均線, 2)) AS 站上二百四十日, 日期
FROM              linedaytotol
WHERE          (股票名稱 like N'%' + @name + N'%')"
        Dim mycn21 As SqlConnection = New SqlConnection(mystring2)

        Dim sds22 As New SqlDataAdapter(mystring21, mycn21)
        sds22.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim myds22 As DataSet = New DataSet

        sds22.Fill(myds22, "名稱")

        GridViewone.DataSource = myds22
        GridViewone.DataBind()
        mycn21.Close()
        sds22.Dispose()
        myds22.Dispose()
        GridViewone.Visible = True
    End Sub
End Class
