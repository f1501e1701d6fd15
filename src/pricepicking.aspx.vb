' Serves a stock screening page. Each button handler runs one SQL query or stored procedure, using
' values from text boxes, drop-down lists or session state, and binds the rows to GridViewone,
' GridView3 or chart1. Selecting a row in GridView2 or GridViewone copies that stock's name and
' code into TextBox1 and into session keys, and points a set of hyperlinks at chart and report
' pages for that code. Chart handlers bind chart1's three series to holding-ratio columns and then
' fill GridView3 with the same rows. Button126 and Button144 copy the top rows of a grid page into
' an incomechar table picked in DropDownList2.
Imports System.Web.UI.DataVisualization.Charting
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI

''' <summary>
''' Every handler builds its own connection, adapter and DataSet and lets them go before returning.
''' The class keeps no fields between postbacks, so anything that must outlive one request travels
''' through Session or through the controls' own view state.
''' </summary>
Public Class pricepicking
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' This runs only on the first request. If GridViewincome or GridViewfinance holds no row
        ' here, its box stays empty.
        If Page.IsPostBack = False Then

            ' On each first request the 名稱 session key is reset to a fixed default name. This
            ' replaces whatever Button3 stored earlier in the same session, including after a
            ' plain page reload. Button148 passes this key to its stored procedure and Button137
            ' puts it into its redirect address, so both work on the default until Button3 runs.
            Session("名稱") = "台積電"
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
        End If
    End Sub
    ''' <summary>
    ''' Copies the typed name and the month and season boxes into session state. This is the only
    ''' handler that lets a typed name replace the Page_Load default under 名稱. Selecting a grid row
    ''' also writes the name cell into TextBox1, so clicking this after a selection stores the
    ''' selected name rather than a typed one.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text

        Session("季份") = season.Text


    End Sub
    ''' <summary>
    ''' Runs before GridView2 changes its selection. It reads the clicked row's name and code cells,
    ''' puts the name in TextBox1, saves both to session, and points the link controls at pages
    ''' keyed by the code. 秀圖 and 表格資料 filter on Session("stockname"), so afterwards they work on
    ''' this stock.
    ''' </summary>
    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        Dim name As Object
        ' During SelectedIndexChanging the grid still holds its old SelectedIndex, so the new
        ' index is applied here first. Without it, SelectedRow would return the previously
        ' selected row, or Nothing on the first selection, and every cell read below would use the
        ' wrong row or fail.
        GridView2.SelectedIndex = e.NewSelectedIndex
        name = GridView2.SelectedRow.Cells(1).Text
        TextBox1.Text = CType(name, String)
        ' e.NewSelectedIndex counts rows within the current page only. With a page size of 10, the
        ' first row of page 3 is stored as 0, not 20.
        Session("selectnumber") = e.NewSelectedIndex
        Dim stocknumber As String = ""
        Dim myno As String = ""
        ' Cells(2) holds the code and Cells(1) the name, and only the code is trimmed. A bound
        ' cell that was empty reads as "&nbsp;" rather than an empty string, and Trim leaves that
        ' untouched. Cell text is HTML-encoded, so a name containing & arrives as &amp;.
        myno = Trim(CType(GridView2.SelectedRow.Cells(2).Text, String))
        ' stocknumber takes the name cell and myno the code cell. Every link text below shows
        ' stocknumber, and every link address ends with myno.
        stocknumber = CType(GridView2.SelectedRow.Cells(1).Text, String)
        ' The trimmed code goes to stockno and the untrimmed name to stockname. 秀圖 and 表格資料
        ' compare stockname with the views' 名稱 using =, so the stored text must equal the stored
        ' name character for character for the chart and table to find rows.
        Session("stockno") = CType(Trim(GridView2.SelectedRow.Cells(2).Text), String) '將代號存到session中
        Session("stockname") = CType(GridView2.SelectedRow.Cells(1).Text, String)
        ' Each hyperlink gets a fixed label around the name and an address made by appending the
        ' code to a fixed base. HyperLink44 and HyperLink45 share a base and differ only by the
        ' path segment that HyperLink45 appends after the code.
        HyperLink41.Text = "點我看" & stocknumber & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & myno
        HyperLink42.Text = "點我看" & stocknumber & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & myno
        HyperLink44.Text = "點我看" & stocknumber & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & myno
        HyperLink45.Text = "點我看" & stocknumber & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & myno & "/technical-chart"
        ' The eight report links differ only in the report path that precedes the code. Only
        ' income and gross3 add the name to their label; the others show a fixed label.
        income.Text = "每月營收" & stocknumber
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & myno
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & myno
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & myno
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & myno
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & myno
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & myno
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & myno
        gross3.Text = "淨利率" & stocknumber
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & myno
        ' The same name and code are stored again under incomename and incomeno, alongside
        ' stockname and stockno.
        Session("incomename") = CType(stocknumber, String)
        Session("incomeno") = CType(myno, String)


        ' Response.Write inside a postback event emits its text before the page's rendered markup,
        ' so this message appears at the very top of the returned page.
        Response.Write("上方有超連結可看玩股網線型")

    End Sub

    ''' <summary>
    ''' Copies names and codes from GridView2's current page into the incomechar table chosen in
    ''' DropDownList2, with one insert per row. How many rows are written depends on topno1 and on
    ''' the page size set by Button87, Button88 or Button93.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click
        ' topno1 = 9 writes nine rows, indices 0 to 8. GridView2.Rows holds
        ' only the current page, so a larger value stops at that page's last row. Text CInt cannot
        ' convert throws InvalidCastException.
        For i As Integer = 0 To Math.Min(CInt(topno1.Text), GridView2.Rows.Count) - 1
            ' Cells 1 and 2 are read as name and code, the same positions the selection handler
            ' uses. Each cell goes through CellValue, and the strings it returns are what get
            ' inserted.
            Dim stockname As String = CellValue(GridView2.Rows(i).Cells(1))
            Dim stockno As String = CellValue(GridView2.Rows(i).Cells(2))

            Dim strsql As String = ""
            ' The selected value picks the target table. "0" maps to incomechar, and any other
            ' value n from 1 to 29 maps to incomechar followed by n, so "7" writes to incomechar7.
            ' The case strings here and DropDownList2's item values must stay in step.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    strsql = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    strsql = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    strsql = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    strsql = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    strsql = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    strsql = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    strsql = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    strsql = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    strsql = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    strsql = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    strsql = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    strsql = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    strsql = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    strsql = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    strsql = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    strsql = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    strsql = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    strsql = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    strsql = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    strsql = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    strsql = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    strsql = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    strsql = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    strsql = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    strsql = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    strsql = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    strsql = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    strsql = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    strsql = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    strsql = "INSERT INTO [incomechar29]([名稱],[代號])"


            End Select
            ' The column list ends with a closing parenthesis, so VALUES can follow without a
            ' space. For value "3" the full text reads INSERT INTO [incomechar3]([名稱],[代號])VALUES
            ' (@stockname, @stockno).
            strsql = strsql + "VALUES (@stockname, @stockno)"
            ' A new SqlDataSource is built and disposed for every row, each with its own copy of
            ' the connection string. The Connect Timeout of 180 seconds only bounds opening the
            ' connection, not how long the insert itself may run.
            Dim SqlDataSource45 As New SqlDataSource With {
                .ConnectionString = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;" &
        "TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False",
                 .DataSourceMode = SqlDataSourceMode.DataSet,
                 .InsertCommand = strsql
             }
            ' SqlDataSource adds the @ prefix when it creates SqlClient parameters, so these names
            ' bind to @stockname and @stockno in the command text. The cell strings travel as
            ' parameter values and are not spliced into the SQL.
            SqlDataSource45.InsertParameters.Add("stockname", stockname)
            SqlDataSource45.InsertParameters.Add("stockno", stockno)

            ' Each Insert runs on its own, with no surrounding transaction. If the fifth of nine
            ' rows throws, the first four stay in the table and the remaining rows are never
            ' tried.
            SqlDataSource45.Insert()
            SqlDataSource45.Dispose()
        Next
        ' ListControl.Text returns the selected value, so the message ends with a value such as 7,
        ' not the item's display text.
        Response.Write("漲幅加入自選股的整批建檔完成,資料巳寫入自選股" & DropDownList2.Text)
    End Sub

    ''' <summary>
    ''' The 不顯示 check box decides which grid is reshaped: checked applies to GridViewone, unchecked
    ''' to GridView2. A page size of 10 also caps Button126 and Button144 at ten rows, since both
    ''' loop only over the current page.
    ''' </summary>
    Protected Sub Button87_Click(sender As Object, e As EventArgs) Handles Button87.Click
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
    ''' Same switch as Button87, with 3000 rows per page. At that size, a topno1 of 50 lets
    ''' Button126 or Button144 reach 50 rows when the grid holds that many; at a page size of 10
    ''' they stop at 10.
    ''' </summary>
    Protected Sub Button88_Click(sender As Object, e As EventArgs) Handles Button88.Click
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

    ''' <summary>
    ''' Text in TextBox11 that is not a number of at least 1 leaves the paging as it was.
    ''' </summary>
    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' IsNumeric accepts decimals, and CInt rounds halves to the even integer. So 2.5 gives a
        ' page size of 2, 1.5 also gives 2, and 0.5 or 0.4 give 0, which ends the handler here.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub
        If 不顯示.Checked = True Then
            GridViewone.AllowPaging = True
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
    ''' Shows chart1 and fills it with three ratio series for the stock stored in
    ''' Session("stockname"). It then fills GridView3 with the same rows through 表格資料.
    ''' </summary>
    Public Sub 秀圖()
        Dim strconnection As String
        chart1.Visible = True
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' The two INNER JOINs keep a date only when all three views have a row for that code on
        ' that date, so a day missing from View_chart400 drops out of all three series. ROW_NUMBER
        ' numbers the surviving rows in 自動編號 order: 自動編號 17, 42 and 90 become X軸 1, 2 and 3.
        ' Points are therefore evenly spaced regardless of calendar gaps. The start date here is a
        ' fixed literal, while 計算56 takes it from 起日.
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
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        ' If the session key was never set, the cast yields Nothing and the parameter becomes an
        ' empty string. The equality test on 名稱 then matches only rows whose name is empty.
        da.SelectCommand.Parameters.AddWithValue("@stockname", If(CType(Session("stockname"), String), ""))
        Dim ds As New DataSet
        ' Fill opens the connection itself when it is closed and closes it again afterwards, so no
        ' explicit Open call is needed before it.
        da.Fill(ds, "名稱")

        ' Series1 plots the 1000-lots-and-over ratio, Series2 the 400-and-over ratio and Series3
        ' the 20-and-under ratio, all against X軸. These member names must match the AS aliases in
        ' the SELECT character for character, or binding finds no such column.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"
        ' Every point on all three series shows its value as a label. The single-series handlers
        ' 計算57 to 計算59 switch two of these labels off again.
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True

        chart1.DataSource = ds
        ' DataBind copies the rows into series points at this moment, using the member names set
        ' above, so those names must be assigned before this call.
        chart1.DataBind()
        myconnect1.Close()
        表格資料() '畫表格


    End Sub

    ''' <summary>
    ''' Runs the chart query again and binds it to GridView3, so the numbers behind the chart appear
    ''' as a table. It reads Session("stockname") afresh rather than reusing 秀圖's DataSet.
    ''' </summary>
    Sub 表格資料()
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)

        ' The only difference from the chart query is that 自動編號 inside OVER is qualified with
        ' View_chart20. X軸 in the table therefore numbers rows the same way as the chart's points.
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
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@stockname", If(CType(Session("stockname"), String), ""))
        Dim ds As New DataSet
        da.Fill(ds, "名稱")

        GridView3.DataSource = ds
        GridView3.DataBind()
        myconnect1.Close()
        ' GridView3 has already built its rows from the DataSet during DataBind, so disposing the
        ' adapter and DataSet here does not empty the grid.
        da.Dispose()
        ds.Dispose()

    End Sub


    ''' <summary>
    ''' Same three-series chart as 秀圖, but the stock comes from TextBox1 and the start date from 起日,
    ''' so any typed name can be charted. It does not set chart1.Visible, so the chart shows only if
    ''' it is already visible.
    ''' </summary>
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        ' AddWithValue with a String makes @startdate an nvarchar parameter. SQL Server converts
        ' it to 資料日期's type for the >= test, so text it cannot convert to that type makes Fill
        ' throw.
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        ' @name is compared with =, not LIKE, so TextBox1 must hold the exact stored name. A
        ' partial name yields an empty chart and an empty table.
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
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
        myconnect1.Close()
        表格資料1() '畫表格

    End Sub

    ''' <summary>
    ''' Table counterpart of 計算56, with the same query and the same two inputs, bound to GridView3.
    ''' Both methods read 起日 and TextBox1 within one request, so the chart and the table describe
    ''' the same rows.
    ''' </summary>
    Sub 表格資料1()
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Charts only the 1000-and-over holding ratio from View_equitybig1000 on Series1, for the
    ''' typed name from the 起日 start date on. Only Series1's member names are set here. Value labels
    ''' are switched off on Series2 and Series3, leaving Series1 as the only labelled series.
    ''' </summary>
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' TOP (100) PERCENT lets the query carry an ORDER BY, so rows come back ordered by code,
        ' then date. X軸 is numbered separately, by 自動編號, so each point's X value follows 自動編號
        ' order whatever order the rows arrive in.
        Dim strsql = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig1000
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = False

        chart1.DataSource = ds
        chart1.DataBind()
        myconnect1.Close()
    End Sub

  
    ''' <summary>
    ''' Same query, series mapping and GridView3 table as 計算56. It also sets chart1 to 1500 pixels
    ''' high; rendering happens after this handler, so the new height already applies to this
    ''' response.
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        da.Fill(ds, "名稱")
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
        myconnect1.Close()
        表格資料1() '畫表格
        chart1.Height = Unit.Pixel(1500)
    End Sub

    ''' <summary>
    ''' Single-series variant for View_equitybig400, binding and labelling only Series2. The
    ''' parameters are added in a different order than they appear in the SQL text, which SqlClient
    ''' accepts because it binds parameters by name.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig400
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = False

        chart1.DataSource = ds
        chart1.DataBind()
        myconnect1.Close()
    End Sub

    ''' <summary>
    ''' Single-series variant for View_equity20sum, binding and labelling only Series3. Like 計算57
    ''' and 計算58, it does not refill GridView3.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equity20sum
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        da.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = True

        chart1.DataSource = ds
        chart1.DataBind()
        myconnect1.Close()
    End Sub

    ''' <summary>
    ''' Looks up the trend table in the stockchangedate catalog by a name fragment. It shows the
    ''' rise columns for the one, three, five, ten and twenty-day spans in GridViewone and makes the
    ''' grid visible.
    ''' </summary>
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' The pattern is built in SQL around the parameter, so TextBox1 = 電 searches '%電%' and
        ' matches every name containing that character. An empty box gives '%%', which matches
        ' every row whose name is not NULL. A typed _ or % acts as a wildcard, not a literal
        ' character.
        Dim strsql = "SELECT [名稱], [代號], [一日成交價], [一日成交量], [一日漲幅], [三日漲幅], [五日漲幅], [十日漲幅], [二十日漲幅], [產業分類], [交易所分類], [股本億] FROM [trend] where 名稱 like '%' + @name + '%'"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds

        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Mirror of the GridView2 selection handler for GridViewone, writing the same TextBox1 value,
    ''' session keys and links. The cell positions are fixed, but many different queries fill
    ''' GridViewone. The values read here are a name and a code only when the query that last filled
    ''' the grid put those columns in those positions.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        Dim name As Object
        GridViewone.SelectedIndex = e.NewSelectedIndex
        name = GridViewone.SelectedRow.Cells(1).Text
        TextBox1.Text = CType(name, String)
        Session("selectnumber") = e.NewSelectedIndex
        Dim stocknumber As String = ""
        Dim myno As String = ""
        myno = Trim(CType(GridViewone.SelectedRow.Cells(2).Text, String))
        stocknumber = CType(GridViewone.SelectedRow.Cells(1).Text, String)
        Session("stockno") = CType(Trim(GridViewone.SelectedRow.Cells(2).Text), String) '將代號存到session中
        Session("stockname") = CType(GridViewone.SelectedRow.Cells(1).Text, String)
        HyperLink41.Text = "點我看" & stocknumber & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" & myno
        HyperLink42.Text = "點我看" & stocknumber & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & myno
        HyperLink44.Text = "點我看" & stocknumber & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & myno
        HyperLink45.Text = "點我看" & stocknumber & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" & myno & "/technical-chart"
        income.Text = "每月營收" & stocknumber
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & myno
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & myno
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & myno
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & myno
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & myno
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & myno
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & myno
        gross3.Text = "淨利率" & stocknumber
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & myno
        Session("incomename") = CType(stocknumber, String)
        Session("incomeno") = CType(myno, String)


        Response.Write("上方有超連結可看玩股網線型")

    End Sub

    ''' <summary>
    ''' Finds every stock whose View_basicinfo name contains TextBox1. Each result is one wide row
    ''' of price, crossover, KD, MACD, concentration, valuation, trend, DI, holding and margin
    ''' columns drawn from a dozen sources keyed by stock code.
    ''' </summary>
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' avggold is joined INNER to View_value, and the RIGHT OUTER JOIN then keeps every
        ' View_basicinfo row even without a matching avggold row. For such a stock, every later
        ' LEFT JOIN keys on a NULL avggold.股票代號 and finds nothing, so only its View_basicinfo
        ' columns are filled. DISTINCT collapses rows repeated by one-to-many joins only when
        ' every selected column is equal.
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
WHERE          (dbo.View_basicinfo.名稱 like N'%' + @name + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.股本億 DESC, dbo.day1macd.macd DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        ' The N'' literals keep the wildcard pattern Unicode so Chinese names compare correctly.
        ' Rows sort by 均價黃金交叉次數, then 股本億, then macd, all descending. SQL Server orders NULL
        ' lowest, so stocks lacking those values come last.
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Reads the precomputed winnew table, filtered by the classification text in kind. A row
    ''' matches if the text appears in either 產業分類 or 交易所分類. Results are ordered by the price and
    ''' volume crossover counts, then by 站均.
    ''' </summary>
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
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
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        ' With kind = 電子, a row passes when either classification column contains 電子; the OR means
        ' one column is enough. An empty box passes every row where at least one of the two
        ' columns is not NULL.
        da.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True


    End Sub

    ''' <summary>
    ''' Screens all stocks against five thresholds typed into 總量, daymacd, daykd, weekkd and
    ''' monthkd. The results are then ordered by up to three columns the user picks in mysort1 to
    ''' mysort3.
    ''' </summary>
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' Each WHERE test compares a column from a LEFT-joined source. A stock with no day1macd or
        ' day1kd row has NULL there, the comparison is not true, and the row is dropped. This also
        ' removes View_basicinfo rows that the RIGHT OUTER JOIN kept without an avggold match.
        Dim strsql = "SELECT DISTINCT 
                            TOP (100) PERCENT View_basicinfo.名稱 AS 股票名稱, View_basicinfo.代號 AS 股票代號, View_basicinfo.成交價, 
                            View_basicinfo.漲跌, View_basicinfo.漲幅, View_basicinfo.總量, linedaysort.站均, avggold.均價黃金交叉次數, 
                            avggold.均量黃金交叉次數, avggold三大法人.三大法人黃金交叉次數, avggold三大法人.外資黃金交叉次數, 
                            avggold三大法人.投信黃金交叉次數, day1kd.k9, day1kd.d9, day1kd.週k9, day1kd.週d9, day1kd.月k9, day1kd.月d9, 
                            day1macd.macd, View_chips5table.集中度1日, View_chips5table.集中度5日, View_chips5table.集中度10日, 
                            View_chips5table.集中度20日, View_chips5table.集中度60日, todaydi.正DI, todaydi.負DI, todaydi.趨向ADX, 
                            todaydi.正趨百分比, todaydi.負趨百分比, todaydi.正負DI百分比, 主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            主力加法人佔股本比彙總.[主力佔股本比%一天], 主力加法人佔股本比彙總.合計一天, 
                            主力加法人佔股本比彙總.合計三天, 主力加法人佔股本比彙總.合計五天, 主力加法人佔股本比彙總.合計十天, 
                            主力加法人佔股本比彙總.合計二十天, 主力加法人佔股本比彙總.合計預設, View_weekequity.近二期增幅, 
                            View_weekequity.近三期增幅, View_weekequity.近四期增幅, View_weekequity.近五期增幅, 
                            View_weekequity.近六期增幅, View_weekequity.近七期增幅, View_weekequity.最新週, avggold融資券.資使用率, 
                            avggold融資券.資使用率黃金交叉次數, avggold融資券.券使用率, avggold融資券.券使用率黃金交叉次數, 
                            avggold融資券.券資比, avggold融資券.券資比黃金交叉次數, avggold.產業分類, avggold.交易所分類, 
                            avggold.股本億, avggold.日期
FROM              avggold INNER JOIN
                            View_value ON avggold.股票代號 = View_value.代號 LEFT OUTER JOIN
                            View_chips5table ON avggold.股票代號 = View_chips5table.代號 RIGHT OUTER JOIN
                            View_basicinfo ON avggold.股票代號 = View_basicinfo.代號 LEFT OUTER JOIN
                            avggold融資券 ON avggold.股票代號 = avggold融資券.代號 LEFT OUTER JOIN
                            View_weekequity ON avggold.股票代號 = View_weekequity.代號 LEFT OUTER JOIN
                            linedaysort ON avggold.股票代號 = linedaysort.代號 LEFT OUTER JOIN
                            day1macd ON avggold.股票代號 = day1macd.股票代號 LEFT OUTER JOIN
                            day1kd ON avggold.股票代號 = day1kd.股票代號 LEFT OUTER JOIN
                            avggold三大法人 ON avggold.股票代號 = avggold三大法人.股票代號 LEFT OUTER JOIN
                            主力加法人佔股本比彙總 ON avggold.股票代號 = 主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            todaydi ON avggold.股票代號 = todaydi.股票代號 LEFT OUTER JOIN
                            trend ON avggold.股票代號 = trend.代號
WHERE (dbo.View_basicinfo.[總量] >=  @total) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd)
ORDER BY " + DescendingOnce(清單選取值(mysort1), 清單選取值(mysort2), 清單選取值(mysort3))
        ' The ORDER BY text is not a parameter. The selected value of each of mysort1 to mysort3
        ' first passes 清單選取值, which throws unless it is one of that list's own items, before the
        ' three results go to DescendingOnce and the text it returns is appended to the query.
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        ' Every threshold is sent as nvarchar text and converted by SQL Server to the compared
        ' column's type. With 計算66's presets the filter reads 總量 >= 100, macd > 0, k9 > 50, 週k9 >
        ' 0 and 月k9 > 50. Text that cannot be converted makes Fill throw.
        da.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        da.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        da.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        da.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Button141's screen plus minimum counts for price and volume crossovers and for total,
    ''' investment-trust and foreign crossovers, plus lower bounds on chip concentration. Ordering
    ''' comes from the same three sort lists.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' chips1 bounds only 集中度1日. The single value chips60 is the lower bound for the 5, 10, 20
        ' and 60-day columns alike, so with chips60 = 0 a stock passes only if all four columns
        ' are above zero. NULL in any of them drops the row.
        Dim strsql = "SELECT DISTINCT 
                            TOP (100) PERCENT View_basicinfo.名稱 AS 股票名稱, View_basicinfo.代號 AS 股票代號, View_basicinfo.成交價, 
                            View_basicinfo.漲跌, View_basicinfo.漲幅, View_basicinfo.總量, linedaysort.站均, avggold.均價黃金交叉次數, 
                            avggold.均量黃金交叉次數, avggold三大法人.三大法人黃金交叉次數, avggold三大法人.外資黃金交叉次數, 
                            avggold三大法人.投信黃金交叉次數, day1kd.k9, day1kd.d9, day1kd.週k9, day1kd.週d9, day1kd.月k9, day1kd.月d9, 
                            day1macd.macd, View_chips5table.集中度1日, View_chips5table.集中度5日, View_chips5table.集中度10日, 
                            View_chips5table.集中度20日, View_chips5table.集中度60日, todaydi.正DI, todaydi.負DI, todaydi.趨向ADX, 
                            todaydi.正趨百分比, todaydi.負趨百分比, todaydi.正負DI百分比, 主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            主力加法人佔股本比彙總.[主力佔股本比%一天], 主力加法人佔股本比彙總.合計一天, 
                            主力加法人佔股本比彙總.合計三天, 主力加法人佔股本比彙總.合計五天, 主力加法人佔股本比彙總.合計十天, 
                            主力加法人佔股本比彙總.合計二十天, 主力加法人佔股本比彙總.合計預設, View_weekequity.近二期增幅, 
                            View_weekequity.近三期增幅, View_weekequity.近四期增幅, View_weekequity.近五期增幅, 
                            View_weekequity.近六期增幅, View_weekequity.近七期增幅, View_weekequity.最新週, avggold融資券.資使用率, 
                            avggold融資券.資使用率黃金交叉次數, avggold融資券.券使用率, avggold融資券.券使用率黃金交叉次數, 
                            avggold融資券.券資比, avggold融資券.券資比黃金交叉次數, avggold.產業分類, avggold.交易所分類, 
                            avggold.股本億, avggold.日期
FROM              avggold INNER JOIN
                            View_value ON avggold.股票代號 = View_value.代號 LEFT OUTER JOIN
                            View_chips5table ON avggold.股票代號 = View_chips5table.代號 RIGHT OUTER JOIN
                            View_basicinfo ON avggold.股票代號 = View_basicinfo.代號 LEFT OUTER JOIN
                            avggold融資券 ON avggold.股票代號 = avggold融資券.代號 LEFT OUTER JOIN
                            View_weekequity ON avggold.股票代號 = View_weekequity.代號 LEFT OUTER JOIN
                            linedaysort ON avggold.股票代號 = linedaysort.代號 LEFT OUTER JOIN
                            day1macd ON avggold.股票代號 = day1macd.股票代號 LEFT OUTER JOIN
                            day1kd ON avggold.股票代號 = day1kd.股票代號 LEFT OUTER JOIN
                            avggold三大法人 ON avggold.股票代號 = avggold三大法人.股票代號 LEFT OUTER JOIN
                            主力加法人佔股本比彙總 ON avggold.股票代號 = 主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            todaydi ON avggold.股票代號 = todaydi.股票代號 LEFT OUTER JOIN
                            trend ON avggold.股票代號 = trend.代號
WHERE (dbo.View_basicinfo.[總量] >=  @total) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)
                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threetrust) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign) AND (dbo.View_chips5table.集中度1日 > @chips1) AND (dbo.View_chips5table.集中度5日  > @chips60) AND (dbo.View_chips5table.集中度10日  > @chips60) AND (dbo.View_chips5table.集中度20日  > @chips60) AND (dbo.View_chips5table.集中度60日  > @chips60)
ORDER BY " + DescendingOnce(清單選取值(mysort1), 清單選取值(mysort2), 清單選取值(mysort3))
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        ' Parameters are matched by name, so three投 and three外 feed @threetrust and @threeforeign
        ' regardless of the order in which they are added.
        da.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        da.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        da.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        da.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        da.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        da.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        da.SelectCommand.Parameters.AddWithValue("@threetrust", three投.Text)
        da.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        da.SelectCommand.Parameters.AddWithValue("@chips1", chips1.Text)
        da.SelectCommand.Parameters.AddWithValue("@chips60", chips60.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same as Button142 without the two concentration thresholds. chips1 and chips60 are ignored
    ''' here, so stocks with NULL concentration can still appear, provided their avggold三大法人 row
    ''' exists for the crossover tests.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT DISTINCT 
                            TOP (100) PERCENT View_basicinfo.名稱 AS 股票名稱, View_basicinfo.代號 AS 股票代號, View_basicinfo.成交價, 
                            View_basicinfo.漲跌, View_basicinfo.漲幅, View_basicinfo.總量, linedaysort.站均, avggold.均價黃金交叉次數, 
                            avggold.均量黃金交叉次數, avggold三大法人.三大法人黃金交叉次數, avggold三大法人.外資黃金交叉次數, 
                            avggold三大法人.投信黃金交叉次數, day1kd.k9, day1kd.d9, day1kd.週k9, day1kd.週d9, day1kd.月k9, day1kd.月d9, 
                            day1macd.macd, View_chips5table.集中度1日, View_chips5table.集中度5日, View_chips5table.集中度10日, 
                            View_chips5table.集中度20日, View_chips5table.集中度60日, todaydi.正DI, todaydi.負DI, todaydi.趨向ADX, 
                            todaydi.正趨百分比, todaydi.負趨百分比, todaydi.正負DI百分比, 主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            主力加法人佔股本比彙總.[主力佔股本比%一天], 主力加法人佔股本比彙總.合計一天, 
                            主力加法人佔股本比彙總.合計三天, 主力加法人佔股本比彙總.合計五天, 主力加法人佔股本比彙總.合計十天, 
                            主力加法人佔股本比彙總.合計二十天, 主力加法人佔股本比彙總.合計預設, View_weekequity.近二期增幅, 
                            View_weekequity.近三期增幅, View_weekequity.近四期增幅, View_weekequity.近五期增幅, 
                            View_weekequity.近六期增幅, View_weekequity.近七期增幅, View_weekequity.最新週, avggold融資券.資使用率, 
                            avggold融資券.資使用率黃金交叉次數, avggold融資券.券使用率, avggold融資券.券使用率黃金交叉次數, 
                            avggold融資券.券資比, avggold融資券.券資比黃金交叉次數, avggold.產業分類, avggold.交易所分類, 
                            avggold.股本億, avggold.日期
FROM              avggold INNER JOIN
                            View_value ON avggold.股票代號 = View_value.代號 LEFT OUTER JOIN
                            View_chips5table ON avggold.股票代號 = View_chips5table.代號 RIGHT OUTER JOIN
                            View_basicinfo ON avggold.股票代號 = View_basicinfo.代號 LEFT OUTER JOIN
                            avggold融資券 ON avggold.股票代號 = avggold融資券.代號 LEFT OUTER JOIN
                            View_weekequity ON avggold.股票代號 = View_weekequity.代號 LEFT OUTER JOIN
                            linedaysort ON avggold.股票代號 = linedaysort.代號 LEFT OUTER JOIN
                            day1macd ON avggold.股票代號 = day1macd.股票代號 LEFT OUTER JOIN
                            day1kd ON avggold.股票代號 = day1kd.股票代號 LEFT OUTER JOIN
                            avggold三大法人 ON avggold.股票代號 = avggold三大法人.股票代號 LEFT OUTER JOIN
                            主力加法人佔股本比彙總 ON avggold.股票代號 = 主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            todaydi ON avggold.股票代號 = todaydi.股票代號 LEFT OUTER JOIN
                            trend ON avggold.股票代號 = trend.代號
WHERE (dbo.View_basicinfo.[總量] >=  @total) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)
                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threetrust) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign)
ORDER BY " + DescendingOnce(清單選取值(mysort1), 清單選取值(mysort2), 清單選取值(mysort3))
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        da.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        da.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        da.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        da.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        da.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        da.SelectCommand.Parameters.AddWithValue("@threetrust", three投.Text)
        da.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' This works like Button126 but reads GridViewone, whose columns depend on the screen that
    ''' last filled it. Cells 1 and 2 are name and code only for the inline queries in this class.
    ''' The count and the current-page limit apply the same way.
    ''' </summary>
    Protected Sub Button144_Click(sender As Object, e As EventArgs) Handles Button144.Click

        ' topno1 = 4 writes four rows, up to the last row of GridViewone's current page.
        For i As Integer = 0 To Math.Min(CInt(topno1.Text), GridViewone.Rows.Count) - 1
            Dim stockname As String = CellValue(GridViewone.Rows(i).Cells(1))
            Dim stockno As String = CellValue(GridViewone.Rows(i).Cells(2))

            Dim strsql As String = ""
            ' Uses the same value-to-table map as Button126, so both buttons can append into the
            ' same incomechar table. Nothing here checks whether a row is already present, so
            ' running it twice writes each stock twice unless the table itself refuses duplicates.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    strsql = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    strsql = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    strsql = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    strsql = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    strsql = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    strsql = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    strsql = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    strsql = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    strsql = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    strsql = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    strsql = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    strsql = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    strsql = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    strsql = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    strsql = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    strsql = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    strsql = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    strsql = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    strsql = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    strsql = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    strsql = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    strsql = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    strsql = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    strsql = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    strsql = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    strsql = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    strsql = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    strsql = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    strsql = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    strsql = "INSERT INTO [incomechar29]([名稱],[代號])"


            End Select
            strsql = strsql + "VALUES (@stockname, @stockno)"
            Dim SqlDataSource45 As New SqlDataSource With {
                .ConnectionString = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;" &
        "TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False",
                 .DataSourceMode = SqlDataSourceMode.DataSet,
                 .InsertCommand = strsql
             }
            SqlDataSource45.InsertParameters.Add("stockname", stockname)
            SqlDataSource45.InsertParameters.Add("stockno", stockno)

            SqlDataSource45.Insert()
            SqlDataSource45.Dispose()
        Next
        ' Same completion message as Button126 except for its prefix, again ending with
        ' DropDownList2's selected value.
        Response.Write("win加入自選股的整批建檔完成,資料巳寫入自選股" & DropDownList2.Text)
    End Sub

    ''' <summary>
    ''' Name search over View_stockchange joined to avggold. It shows price, change, volume and the
    ''' two crossover counts for every stock code found in both sources.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' The INNER JOIN drops any code that has no avggold row, so a stock present only in
        ' View_stockchange is never listed, even when its name matches.
        Dim strsql = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like '%' + @name + '%'"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Classification search over the same join as Button145. kind is matched against both
    ''' classification columns of avggold, and rows sort by price crossovers, then volume
    ''' crossovers, both descending.
    ''' </summary>
    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號
WHERE          (dbo.avggold.產業分類 like N'%' + @kind + N'%') or (dbo.avggold.交易所分類 like N'%' + @kind + N'%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Runs sp_readwin_only_price with no arguments and shows whatever columns it returns in
    ''' GridViewone.
    ''' </summary>
    Protected Sub Button147_Click(sender As Object, e As EventArgs) Handles Button147.Click
        Dim myproc2 As String
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnection As New SqlConnection(strconnection)
        myproc2 = "sp_readwin_only_price"
        ' The adapter's command type stays Text. A batch whose first statement is a bare procedure
        ' name runs that procedure without EXEC, so the name alone is enough here.
        Dim da As New SqlDataAdapter(myproc2, myconnection)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnection.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button148_Click(sender As Object, e As EventArgs) Handles Button148.Click
        Dim myproc2 As String
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnection As New SqlConnection(strconnection)
        ' The procedure name is followed by @name, which passes the parameter positionally as the
        ' procedure's first argument.
        myproc2 = "sp_readwin_one @name"
        Dim da As New SqlDataAdapter(myproc2, myconnection)
        ' The value comes from Session("名稱"), set by Page_Load's default or by Button3, not from
        ' TextBox1 directly. A missing key becomes an empty string.
        da.SelectCommand.Parameters.AddWithValue("@name", If(CType(Session("名稱"), String), ""))

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnection.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Runs sp_fourseason_oneday1 in the stockchange catalog, not stockchangedate, with three
    ''' literal arguments passed positionally.
    ''' </summary>
    Protected Sub Button149_Click(sender As Object, e As EventArgs) Handles Button149.Click
        Dim myproc2 As String
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchange;Integrated Security=True"
        Dim myconnection As New SqlConnection(strconnection)
        myproc2 = "sp_fourseason_oneday1 0 ,0 ,1000"
        Dim da As New SqlDataAdapter(myproc2, myconnection)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnection.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' For each code in View_line10, averages its 成交價 rows and keeps only codes with fewer than ten
    ''' rows, listing those with the fewest rows first.
    ''' </summary>
    Protected Sub Button150_Click(sender As Object, e As EventArgs) Handles Button150.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' ROUND(SUM / COUNT, 2) is the mean of the rows present. Prices 10, 11 and 12 give 33 / 3
        ' = 11 with 個數 3, and HAVING keeps that code because 3 < 10. A code with ten or more rows
        ' in the view is dropped.
        Dim strsql = "SELECT          名稱, 代號, ROUND(SUM(成交價) / COUNT(代號), 2) AS 十日均線, COUNT(代號) AS 個數
FROM              View_line10
GROUP BY   代號, 名稱
HAVING           (COUNT(代號) < 10)
ORDER BY   個數"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Counts how many rows each stock has in View_計算均價站上個數1 and lists those appearing more than
    ''' once, most frequent first. A stock with a single row is left out.
    ''' </summary>
    Protected Sub Button151_Click(sender As Object, e As EventArgs) Handles Button151.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          股票名稱, 股票代號, COUNT(股票代號) AS 次數
FROM              View_計算均價站上個數1
GROUP BY   股票代號, 股票名稱
HAVING           (COUNT(股票代號) > 1)
ORDER BY   COUNT(股票代號) DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' For names containing TextBox1, compares today's price in linedaytotol with each
    ''' moving-average column, from five days up to two hundred forty days.
    ''' </summary>
    Protected Sub Button152_Click(sender As Object, e As EventArgs) Handles Button152.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' SIGN(ROUND(price - average, 2)) gives 1 when the price is above the average, -1 when
        ' below, and 0 when the gap rounds to zero. Price 50.004 against 50 rounds to 0.00 and
        ' shows 0, price 51 shows 1, and price 49 shows -1. A NULL average gives NULL, not 0.
        Dim strsql = "SELECT DISTINCT 
                            TOP (100) PERCENT 股票名稱, 股票代號, 今日成交價, 五日均線, SIGN(ROUND(今日成交價 - 五日均線, 2)) 
                            AS 站上五日, 十日均線, SIGN(ROUND(今日成交價 - 十日均線, 2)) AS 站上十日, 二十日均線, 
                            SIGN(ROUND(今日成交價 - 二十日均線, 2)) AS 站上二十日, 三十五日均線, SIGN(ROUND(今日成交價 - 三十五日均線, 
                            2)) AS 站上三十五日, 六十日均線, SIGN(ROUND(今日成交價 - 六十日均線, 2)) AS 站上六十日, 一百二十日均線, 
                            SIGN(ROUND(今日成交價 - 一百二十日均線, 2)) AS 站上一百二十日, 二百日均線, 
                            SIGN(ROUND(今日成交價 - 二百日均線, 2)) AS 站上二百日, 二百四十日均線, 
                            SIGN(ROUND(今日成交價 - 二百四十日均線, 2)) AS 站上二百四十日, 日期
FROM              linedaytotol
WHERE          (股票名稱 like N'%' + @name + N'%')"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        ' Here the name is a LIKE fragment, unlike the exact = test in the chart handlers, so a
        ' partial name is enough.
        da.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks winnewdatechange rows with 總量 of at least 1000 by 近4期均價合計, then by 近4期均量合計. Each
    ''' period's average price and volume columns are shown alongside.
    ''' </summary>
    Protected Sub Button153_Click(sender As Object, e As EventArgs) Handles Button153.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' 流水號 comes from its own ROW_NUMBER over 近4期均價合計 alone. Among rows that tie on that sum,
        ' the numbering is not tied to the outer ORDER BY's 近4期均量合計 tiebreak, so it need not run
        ' in sequence down the grid.
        Dim strsql = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均價合計 desc) AS 流水號
FROM              winnewdatechange
WHERE          (總量 >= 1000)
ORDER BY   近4期均價合計 DESC,近4期均量合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Volume-first twin of Button153. Both the ranking and the 流水號 numbering start from 近4期均量合計,
    ''' with 近4期均價合計 as the tiebreak.
    ''' </summary>
    Protected Sub Button154_Click(sender As Object, e As EventArgs) Handles Button154.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均量合計 desc) AS 流水號
FROM              winnewdatechange
WHERE          (總量 >= 1000)
ORDER BY   近4期均量合計 DESC,近4期均價合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks stocks by how their institutional crossover counts changed across five daily snapshot
    ''' views, joined to current price, change and volume.
    ''' </summary>
    Protected Sub Button155_Click(sender As Object, e As EventArgs) Handles Button155.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' Each 近n期 column is the difference between two consecutive snapshots, and each 合計 adds
        ' four of them, which telescopes to day1 minus day5. Counts 9, 7, 6, 6, 2 give 2 + 1 + 0 +
        ' 4 = 7 = 9 - 2. The INNER JOIN chain keeps only codes present in all five snapshots and
        ' in View_stockchange.
        Dim strsql = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
                            dbo.View_day1winnew.股票代號, dbo.View_stockchange.成交價, dbo.View_stockchange.漲幅, 
                            dbo.View_stockchange.總量, 
                            (((dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數) 
                            + (dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數)) 
                            + (dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數)) 
                            + (dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數) 
                            AS 近4期三大法人合計, (((dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數) 
                            + (dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數)) 
                            + (dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數)) 
                            + (dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數) AS 近4期外資合計, 
                            (((dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數) 
                            + (dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數)) 
                            + (dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數)) 
                            + (dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數) AS 近4期投信合計, 
                            dbo.View_day1winnew.產業分類, dbo.View_day1winnew.交易所分類, dbo.View_day1winnew.股本億, 
                            dbo.View_day1winnew.日期, 
                            dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數 AS 近1期三大法人, 
                            dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數 AS 近2期三大法人, 
                            dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數 AS 近3期三大法人, 
                            dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數 AS 近4期三大法人, 
                            dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數 AS 近1期外資, 
                            dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數 AS 近2期外資, 
                            dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數 AS 近3期外資, 
                            dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數 AS 近4期外資, 
                            dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數 AS 近1期投信, 
                            dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數 AS 近2期投信, 
                            dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數 AS 近3期投信, 
                            dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數 AS 近4期投信
FROM              dbo.View_day1winnew INNER JOIN
                            dbo.View_day2winnew ON dbo.View_day1winnew.股票代號 = dbo.View_day2winnew.股票代號 INNER JOIN
                            dbo.View_day3winnew ON dbo.View_day2winnew.股票代號 = dbo.View_day3winnew.股票代號 INNER JOIN
                            dbo.View_day4winnew ON dbo.View_day3winnew.股票代號 = dbo.View_day4winnew.股票代號 INNER JOIN
                            dbo.View_day5winnew ON dbo.View_day4winnew.股票代號 = dbo.View_day5winnew.股票代號 INNER JOIN
                            dbo.View_stockchange ON dbo.View_day1winnew.股票代號 = dbo.View_stockchange.代號
ORDER BY   近4期三大法人合計 DESC, 近4期外資合計 DESC, 近4期投信合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same computation as Button155, ordered by the foreign total first, then the combined total,
    ''' then the investment-trust total.
    ''' </summary>
    Protected Sub Button156_Click(sender As Object, e As EventArgs) Handles Button156.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
                            dbo.View_day1winnew.股票代號, dbo.View_stockchange.成交價, dbo.View_stockchange.漲幅, 
                            dbo.View_stockchange.總量, 
                            (((dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數) 
                            + (dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數)) 
                            + (dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數)) 
                            + (dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數) 
                            AS 近4期三大法人合計, (((dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數) 
                            + (dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數)) 
                            + (dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數)) 
                            + (dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數) AS 近4期外資合計, 
                            (((dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數) 
                            + (dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數)) 
                            + (dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數)) 
                            + (dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數) AS 近4期投信合計, 
                            dbo.View_day1winnew.產業分類, dbo.View_day1winnew.交易所分類, dbo.View_day1winnew.股本億, 
                            dbo.View_day1winnew.日期, 
                            dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數 AS 近1期三大法人, 
                            dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數 AS 近2期三大法人, 
                            dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數 AS 近3期三大法人, 
                            dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數 AS 近4期三大法人, 
                            dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數 AS 近1期外資, 
                            dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數 AS 近2期外資, 
                            dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數 AS 近3期外資, 
                            dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數 AS 近4期外資, 
                            dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數 AS 近1期投信, 
                            dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數 AS 近2期投信, 
                            dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數 AS 近3期投信, 
                            dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數 AS 近4期投信
FROM              dbo.View_day1winnew INNER JOIN
                            dbo.View_day2winnew ON dbo.View_day1winnew.股票代號 = dbo.View_day2winnew.股票代號 INNER JOIN
                            dbo.View_day3winnew ON dbo.View_day2winnew.股票代號 = dbo.View_day3winnew.股票代號 INNER JOIN
                            dbo.View_day4winnew ON dbo.View_day3winnew.股票代號 = dbo.View_day4winnew.股票代號 INNER JOIN
                            dbo.View_day5winnew ON dbo.View_day4winnew.股票代號 = dbo.View_day5winnew.股票代號 INNER JOIN
                            dbo.View_stockchange ON dbo.View_day1winnew.股票代號 = dbo.View_stockchange.代號
ORDER BY   近4期外資合計 DESC, 近4期三大法人合計 DESC,  近4期投信合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same computation again, ordered by the investment-trust total first, then the combined and
    ''' foreign totals.
    ''' </summary>
    Protected Sub Button157_Click(sender As Object, e As EventArgs) Handles Button157.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
                            dbo.View_day1winnew.股票代號, dbo.View_stockchange.成交價, dbo.View_stockchange.漲幅, 
                            dbo.View_stockchange.總量, 
                            (((dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數) 
                            + (dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數)) 
                            + (dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數)) 
                            + (dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數) 
                            AS 近4期三大法人合計, (((dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數) 
                            + (dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數)) 
                            + (dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數)) 
                            + (dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數) AS 近4期外資合計, 
                            (((dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數) 
                            + (dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數)) 
                            + (dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數)) 
                            + (dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數) AS 近4期投信合計, 
                            dbo.View_day1winnew.產業分類, dbo.View_day1winnew.交易所分類, dbo.View_day1winnew.股本億, 
                            dbo.View_day1winnew.日期, 
                            dbo.View_day1winnew.三大法人1黃金交叉次數 - dbo.View_day2winnew.三大法人2黃金交叉次數 AS 近1期三大法人, 
                            dbo.View_day2winnew.三大法人2黃金交叉次數 - dbo.View_day3winnew.三大法人3黃金交叉次數 AS 近2期三大法人, 
                            dbo.View_day3winnew.三大法人3黃金交叉次數 - dbo.View_day4winnew.三大法人4黃金交叉次數 AS 近3期三大法人, 
                            dbo.View_day4winnew.三大法人4黃金交叉次數 - dbo.View_day5winnew.三大法人5黃金交叉次數 AS 近4期三大法人, 
                            dbo.View_day1winnew.外資1黃金交叉次數 - dbo.View_day2winnew.外資2黃金交叉次數 AS 近1期外資, 
                            dbo.View_day2winnew.外資2黃金交叉次數 - dbo.View_day3winnew.外資3黃金交叉次數 AS 近2期外資, 
                            dbo.View_day3winnew.外資3黃金交叉次數 - dbo.View_day4winnew.外資4黃金交叉次數 AS 近3期外資, 
                            dbo.View_day4winnew.外資4黃金交叉次數 - dbo.View_day5winnew.外資5黃金交叉次數 AS 近4期外資, 
                            dbo.View_day1winnew.投信1黃金交叉次數 - dbo.View_day2winnew.投信2黃金交叉次數 AS 近1期投信, 
                            dbo.View_day2winnew.投信2黃金交叉次數 - dbo.View_day3winnew.投信3黃金交叉次數 AS 近2期投信, 
                            dbo.View_day3winnew.投信3黃金交叉次數 - dbo.View_day4winnew.投信4黃金交叉次數 AS 近3期投信, 
                            dbo.View_day4winnew.投信4黃金交叉次數 - dbo.View_day5winnew.投信5黃金交叉次數 AS 近4期投信
FROM              dbo.View_day1winnew INNER JOIN
                            dbo.View_day2winnew ON dbo.View_day1winnew.股票代號 = dbo.View_day2winnew.股票代號 INNER JOIN
                            dbo.View_day3winnew ON dbo.View_day2winnew.股票代號 = dbo.View_day3winnew.股票代號 INNER JOIN
                            dbo.View_day4winnew ON dbo.View_day3winnew.股票代號 = dbo.View_day4winnew.股票代號 INNER JOIN
                            dbo.View_day5winnew ON dbo.View_day4winnew.股票代號 = dbo.View_day5winnew.股票代號 INNER JOIN
                            dbo.View_stockchange ON dbo.View_day1winnew.股票代號 = dbo.View_stockchange.代號
ORDER BY   近4期投信合計 DESC, 近4期三大法人合計 DESC,  近4期外資合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Shows winnew rows only for stocks that appear in the table chosen in DropDownList3, joined
    ''' on code, sorted by the two crossover counts and then macd.
    ''' </summary>
    Protected Sub myselfselect_Click(sender As Object, e As EventArgs) Handles myselfselect.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' A table name cannot be a SQL parameter, so the name is spliced in only after 清單選取值
        ' confirms the value is one of DropDownList3's own items. A value not in the list throws
        ' before any SQL runs. The join is INNER, so a code in the chosen table but missing from
        ' winnew is not shown.
        Dim strsql = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 
                            集中度60日, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, [三大法人佔股本比%一天], 
                            [主力佔股本比%一天], 合計一天, 法人三天, 主力三天, 合計三天, 法人五天, 主力五天, 合計五天, 法人十天, 主力十天, 
                            合計十天, 法人二十天, 主力二十天, 合計二十天, 法人預設, 主力預設, 合計預設, 一週庫存比率, 二週庫存比率, 
                            三週庫存比率, 四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, 近二期增幅, 近三期增幅, 近四期增幅, 
                            近五期增幅, 近六期增幅, 近七期增幅, 最新週, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 
                            券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, 股本億, 日期
FROM              winnew as a1  INNER JOIN " + 清單選取值(DropDownList3) + " as a2 ON a1.股票代號 = a2.代號
ORDER BY   a1.均價黃金交叉次數 DESC, a1.均量黃金交叉次數 DESC, a1.macd DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks winnewdatechange1 by 近5期均價合計, with 近6期均價合計 as the tiebreak. Button158 to Button165
    ''' share this query and differ only in the ranking column and its tiebreak.
    ''' </summary>
    Protected Sub Button158_Click(sender As Object, e As EventArgs) Handles Button158.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' The volume test here is strict (> 1000), unlike the >= 1000 in Button153 and Button154.
        ' A stock with 總量 exactly 1000 appears in those two lists but not in these eight.
        Dim strsql = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近5期均價合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 > 1000)
ORDER BY   近5期均價合計 DESC, 近6期均價合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by 近6期均價合計, with ties broken by 近7期均價合計. 流水號 is numbered on the ranking column alone.
    ''' </summary>
    Protected Sub Button159_Click(sender As Object, e As EventArgs) Handles Button159.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近6期均價合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 > 1000)
ORDER BY   近6期均價合計 DESC, 近7期均價合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by 近7期均價合計, with ties broken by 近8期均價合計.
    ''' </summary>
    Protected Sub Button160_Click(sender As Object, e As EventArgs) Handles Button160.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近7期均價合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 > 1000)
ORDER BY   近7期均價合計 DESC, 近8期均價合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by 近8期均價合計 alone, so rows with equal sums have no defined order among themselves.
    ''' </summary>
    Protected Sub Button161_Click(sender As Object, e As EventArgs) Handles Button161.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近8期均價合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 > 1000)
ORDER BY   近8期均價合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Volume counterpart of Button158: ranks by 近5期均量合計, then 近6期均量合計.
    ''' </summary>
    Protected Sub Button162_Click(sender As Object, e As EventArgs) Handles Button162.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近5期均量合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 > 1000)
ORDER BY   近5期均量合計 DESC, 近6期均量合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by 近6期均量合計, then 近7期均量合計.
    ''' </summary>
    Protected Sub Button163_Click(sender As Object, e As EventArgs) Handles Button163.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近6期均量合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 > 1000)
ORDER BY   近6期均量合計 DESC, 近7期均量合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by 近7期均量合計, then 近8期均量合計.
    ''' </summary>
    Protected Sub Button164_Click(sender As Object, e As EventArgs) Handles Button164.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近7期均量合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 > 1000)
ORDER BY   近7期均量合計 DESC, 近8期均量合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks by 近8期均量合計 alone, so rows with equal sums have no defined order among themselves.
    ''' </summary>
    Protected Sub Button165_Click(sender As Object, e As EventArgs) Handles Button165.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近5期均價合計, 近6期均價合計, 近7期均價合計, 
                            近8期均價合計, 近4期均量合計, 近5期均量合計, 近6期均量合計, 近7期均量合計, 近8期均量合計, 產業分類, 
                            交易所分類, 股本億, 日期, ROW_NUMBER() OVER (ORDER BY 近8期均量合計 desc) AS 流水號
FROM              winnewdatechange1
WHERE          (總量 > 1000)
ORDER BY   近8期均量合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Ranks obvdatechange by the four-period OBV total, for stocks whose volume reaches the value
    ''' in the 總量 box, and shows each of the eight periods' OBV.
    ''' </summary>
    Protected Sub 計算61_Click(sender As Object, e As EventArgs) Handles 計算61.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT  名稱, 代號, 成交價, 漲幅, 總量, 近4期obv合計, 產業分類, 交易所分類, 股本億, 日期, 近1期obv, 近2期obv, 
                            近3期obv, 近4期obv, 近5期obv, 近6期obv, 近7期obv, 近8期obv, ROW_NUMBER() OVER (ORDER BY 近4期obv合計 desc) AS 流水號
FROM              obvdatechange

WHERE          (總量 >= @total)
ORDER BY   近4期obv合計 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)
        ' The 總量 box also feeds Button141 and its siblings, so a value set by 計算66 applies here as
        ' well.
        da.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True

    End Sub

    ''' <summary>
    ''' Shows the same wide indicator row as Button139 for every stock with no name filter. It adds
    ''' the MACD bar value and four days of J values from rsvjasc, sorted by the crossover counts
    ''' and then J值過三日高差值.
    ''' </summary>
    Protected Sub Button169_Click(sender As Object, e As EventArgs) Handles Button169.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' rsvjasc and macdchartable are joined INNER before the RIGHT OUTER JOIN, and
        ' macdchartable must also match avggold's 日期. A stock lacking either loses its avggold
        ' side, but its View_basicinfo row is still kept with NULL indicator columns. With no
        ' WHERE, every View_basicinfo row appears.
        Dim strsql = "SELECT DISTINCT 
                            TOP (100) PERCENT View_basicinfo.名稱 AS 股票名稱, View_basicinfo.代號 AS 股票代號, View_basicinfo.成交價, 
                            View_basicinfo.漲跌, View_basicinfo.漲幅, View_basicinfo.總量, linedaysort.站均, avggold.均價黃金交叉次數, 
                            avggold.均量黃金交叉次數, avggold三大法人.三大法人黃金交叉次數, avggold三大法人.外資黃金交叉次數, 
                            avggold三大法人.投信黃金交叉次數, day1kd.k9, day1kd.d9, day1kd.週k9, day1kd.週d9, day1kd.月k9, day1kd.月d9, 
                            day1macd.macd, macdchartable.macd AS macd紅綠棒值, rsvjasc.當日J值一 AS 今日J值, 
                            rsvjasc.當日J值二 AS 前一日J值, rsvjasc.當日J值三 AS 前二日J值, rsvjasc.當日J值四 AS 前三日J值, 
                            rsvjasc.J值過高 AS J值過三日高差值, View_chips5table.集中度1日, View_chips5table.集中度5日, View_chips5table.集中度10日, 
                            View_chips5table.集中度20日, View_chips5table.集中度60日, View_value.本益比預估, View_value.本益比近四季, 
                            View_value.股價淨值比, View_value.現金殖利率, trend.一日漲幅, trend.三日漲幅, trend.五日漲幅, trend.十日漲幅, 
                            trend.二十日漲幅, trend.四十日漲幅, trend.六十日漲幅, todaydi.正DI, todaydi.負DI, todaydi.趨向ADX, 
                            todaydi.正趨百分比, todaydi.負趨百分比, todaydi.正負DI百分比, 主力加法人佔股本比彙總.[三大法人佔股本比%一天], 
                            主力加法人佔股本比彙總.[主力佔股本比%一天], 主力加法人佔股本比彙總.合計一天, 
                            主力加法人佔股本比彙總.法人三天, 主力加法人佔股本比彙總.主力三天, 主力加法人佔股本比彙總.合計三天, 
                            主力加法人佔股本比彙總.法人五天, 主力加法人佔股本比彙總.主力五天, 主力加法人佔股本比彙總.合計五天, 
                            主力加法人佔股本比彙總.法人十天, 主力加法人佔股本比彙總.主力十天, 主力加法人佔股本比彙總.合計十天, 
                            主力加法人佔股本比彙總.法人二十天, 主力加法人佔股本比彙總.主力二十天, 主力加法人佔股本比彙總.合計二十天, 
                            主力加法人佔股本比彙總.法人預設, 主力加法人佔股本比彙總.主力預設, 主力加法人佔股本比彙總.合計預設, 
                            View_weekequity.一週庫存比率, View_weekequity.二週庫存比率, View_weekequity.三週庫存比率, 
                            View_weekequity.四週庫存比率, View_weekequity.五週庫存比率, View_weekequity.六週庫存比率, 
                            View_weekequity.七週庫存比率, View_weekequity.近二期增幅, View_weekequity.近三期增幅, 
                            View_weekequity.近四期增幅, View_weekequity.近五期增幅, View_weekequity.近六期增幅, 
                            View_weekequity.近七期增幅, View_weekequity.最新週, avggold融資券.資使用率, 
                            avggold融資券.資使用率黃金交叉次數, avggold融資券.券使用率, avggold融資券.券使用率黃金交叉次數, 
                            avggold融資券.券資比, avggold融資券.券資比黃金交叉次數, avggold.產業分類, avggold.交易所分類, 
                            avggold.股本億, avggold.日期
FROM              avggold INNER JOIN
                            View_value ON avggold.股票代號 = View_value.代號 INNER JOIN
                            rsvjasc ON avggold.股票代號 = rsvjasc.代號 INNER JOIN
                            macdchartable ON avggold.股票代號 = macdchartable.股票代號 AND 
                            avggold.日期 = macdchartable.日期 LEFT OUTER JOIN
                            View_chips5table ON avggold.股票代號 = View_chips5table.代號 RIGHT OUTER JOIN
                            View_basicinfo ON avggold.股票代號 = View_basicinfo.代號 LEFT OUTER JOIN
                            avggold融資券 ON avggold.股票代號 = avggold融資券.代號 LEFT OUTER JOIN
                            View_weekequity ON avggold.股票代號 = View_weekequity.代號 LEFT OUTER JOIN
                            linedaysort ON avggold.股票代號 = linedaysort.代號 LEFT OUTER JOIN
                            day1macd ON avggold.股票代號 = day1macd.股票代號 LEFT OUTER JOIN
                            day1kd ON avggold.股票代號 = day1kd.股票代號 LEFT OUTER JOIN
                            avggold三大法人 ON avggold.股票代號 = avggold三大法人.股票代號 LEFT OUTER JOIN
                            主力加法人佔股本比彙總 ON avggold.股票代號 = 主力加法人佔股本比彙總.代號 LEFT OUTER JOIN
                            todaydi ON avggold.股票代號 = todaydi.股票代號 LEFT OUTER JOIN
                            trend ON avggold.股票代號 = trend.代號
ORDER BY   avggold.均價黃金交叉次數 DESC, avggold.均量黃金交叉次數 DESC, J值過三日高差值 DESC"
        Dim da As New SqlDataAdapter(strsql, myconnect1)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Fills the five threshold boxes with preset values. It runs no query itself, so the presets
    ''' take effect at the next screening button.
    ''' </summary>
    Protected Sub 計算66_Click(sender As Object, e As EventArgs) Handles 計算66.Click
        總量.Text = CStr(100)
        ' The same five boxes mean different things in different handlers. For 計算65, 計算62 and
        ' 計算64, daymacd and daykd bound macd from below and above, and weekkd and monthkd do the
        ' same for J. These presets therefore select macd between 0 and 50 and J between 0 and 50,
        ' with 總量 at least 100.
        daymacd.Text = CStr(0)
        daykd.Text = CStr(50)
        weekkd.Text = CStr(0)
        monthkd.Text = CStr(50)
    End Sub

    ''' <summary>
    ''' Lists dated K, D, J and MACD bar rows from RSVdate and macdchartable whose values fall
    ''' within the box-defined ranges on recent dates. Only stocks whose rsvjasc J值過高 is above zero
    ''' are kept.
    ''' </summary>
    Protected Sub 計算65_Click(sender As Object, e As EventArgs) Handles 計算65.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        ' The date floor takes the newest basicinfo rows up to the fixed TOP count, finds their
        ' earliest 日期, and returns that same date through TOP (1); rows on or after it pass. A
        ' stock can appear on several dates. Rows come newest date first and, within a date,
        ' smallest macd first.
        Dim strsql = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as J值, dbo.macdchartable.macd as macd紅綠值, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              macdchartable INNER JOIN
                            RSVdate ON macdchartable.股票代號 = RSVdate.代號 AND macdchartable.日期 = RSVdate.日期 INNER JOIN
                            rsvjasc ON macdchartable.股票代號 = rsvjasc.代號

WHERE          (dbo.RSVdate.總量 >= @total) and ((dbo.macdchartable.macd >= @daymacd) AND (dbo.macdchartable.macd <= @daykd) AND (dbo.RSVdate.當日J值 >= @weekkd) AND 
                            (dbo.RSVdate.當日J值 <= @monthkd) and (dbo.macdchartable.日期 >= (SELECT          TOP (1) 日期
FROM              dbo.basicinfo
WHERE          (日期 =
                                (SELECT          MIN(日期) AS firstday
                                  FROM               (SELECT          TOP (4560) 日期
                                                               FROM               dbo.basicinfo AS basicinfo_1
                                                               ORDER BY    日期 DESC) AS line5))
ORDER BY   代號 DESC, 日期 DESC)))  AND (rsvjasc.J值過高 > 0)
ORDER BY   dbo.macdchartable.日期 desc,dbo.macdchartable.macd asc"

        Dim da As New SqlDataAdapter(strsql, myconnect1)
        ' @daymacd and @daykd are the lower and upper macd bounds here, and @weekkd and @monthkd
        ' the lower and upper J bounds. With daymacd = 0 and daykd = -5 the macd range is empty
        ' and the grid shows no rows.
        da.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        da.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        da.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        da.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True


    End Sub

    ''' <summary>
    ''' Same range screen as 計算65 without rsvjasc, so no J值過高 condition applies and stocks missing
    ''' from rsvjasc are still listed.
    ''' </summary>
    Protected Sub 計算62_Click(sender As Object, e As EventArgs) Handles 計算62.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as J值, dbo.macdchartable.macd as macd紅綠值, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              dbo.macdchartable INNER JOIN
                            dbo.RSVdate ON dbo.macdchartable.股票代號 = dbo.RSVdate.代號 AND 
                            dbo.macdchartable.日期 = dbo.RSVdate.日期

WHERE          (dbo.RSVdate.總量 >= @total) and ((dbo.macdchartable.macd >= @daymacd) AND (dbo.macdchartable.macd <= @daykd) AND (dbo.RSVdate.當日J值 >= @weekkd) AND 
                            (dbo.RSVdate.當日J值 <= @monthkd) and (dbo.macdchartable.日期 >= (SELECT          TOP (1) 日期
FROM              dbo.basicinfo
WHERE          (日期 =
                                (SELECT          MIN(日期) AS firstday
                                  FROM               (SELECT          TOP (4560) 日期
                                                               FROM               dbo.basicinfo AS basicinfo_1
                                                               ORDER BY    日期 DESC) AS line5))
ORDER BY   代號 DESC, 日期 DESC))
)
ORDER BY   dbo.macdchartable.日期 desc,dbo.macdchartable.macd asc"

        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        da.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        da.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        da.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same as 計算65, but instead of J值過高 it requires J值day1, J值day2 and J值day3 all above zero.
    ''' rsvjasc is joined by code alone, not by the row's 日期, so these tests do not vary with the
    ''' RSVdate row's date.
    ''' </summary>
    Protected Sub 計算64_Click(sender As Object, e As EventArgs) Handles 計算64.Click
        Dim strconnection As String
        strconnection = "Data Source=sqlhost.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect1 As New SqlConnection(strconnection)
        Dim strsql = "SELECT   dbo.RSVdate.名稱, dbo.RSVdate.代號, dbo.RSVdate.成交價 as 成交價, dbo.RSVdate.漲幅, 
                            dbo.RSVdate.總量, dbo.RSVdate.當日K值, dbo.RSVdate.當日D值, dbo.RSVdate.當日J值 as J值, dbo.macdchartable.macd as macd紅綠值, 
                            dbo.RSVdate.產業分類, dbo.RSVdate.交易所分類, dbo.RSVdate.股本億, dbo.RSVdate.日期, ROW_NUMBER() OVER (ORDER BY dbo.RSVdate.日期) AS X軸
FROM              macdchartable INNER JOIN
                            RSVdate ON macdchartable.股票代號 = RSVdate.代號 AND macdchartable.日期 = RSVdate.日期 INNER JOIN
                            rsvjasc ON macdchartable.股票代號 = rsvjasc.代號

WHERE          (dbo.RSVdate.總量 >= @total) and ((dbo.macdchartable.macd >= @daymacd) AND (dbo.macdchartable.macd <= @daykd) AND (dbo.RSVdate.當日J值 >= @weekkd) AND 
                            (dbo.RSVdate.當日J值 <= @monthkd) and (dbo.macdchartable.日期 >= (SELECT          TOP (1) 日期
FROM              dbo.basicinfo
WHERE          (日期 =
                                (SELECT          MIN(日期) AS firstday
                                  FROM               (SELECT          TOP (4560) 日期
                                                               FROM               dbo.basicinfo AS basicinfo_1
                                                               ORDER BY    日期 DESC) AS line5))
ORDER BY   代號 DESC, 日期 DESC))
)  AND (rsvjasc.J值day1 > 0) AND 
                            (rsvjasc.J值day2 > 0) AND (rsvjasc.J值day3 > 0)
ORDER BY   dbo.macdchartable.日期 desc,dbo.macdchartable.macd asc"

        Dim da As New SqlDataAdapter(strsql, myconnect1)
        da.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        da.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        da.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        da.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        da.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)

        Dim ds As New DataSet
        da.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnect1.Close()
        da.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button137_Click(sender As Object, e As EventArgs) Handles Button137.Click
        Dim strurl As String
        ' Session("名稱") is appended as the stockname query value. If the key is missing, & treats
        ' Nothing as an empty string and the value is empty.
        strurl = "http://203.0.113.10:8888/fishnew5/trend.aspx?stockname=" & Session("名稱")
        ' Passing False does not end the response, so the rest of the page lifecycle still runs
        ' after this handler before the redirect reaches the browser.
        Response.Redirect(strurl, False)
    End Sub

    ''' <summary>
    ''' Returns the list's selected value after checking that it is the value of one of the list's
    ''' own items, and throws ArgumentException naming the list's ID otherwise. An empty list, or
    ''' one with no item whose value is empty, makes an empty selection throw. Callers splice the
    ''' result into SQL text, so this check runs before any query is built.
    ''' </summary>
    Private Function 清單選取值(list As DropDownList) As String
        Dim value As String = list.SelectedValue
        If list.Items.FindByValue(value) Is Nothing Then
            Throw New ArgumentException("選取值不在清單中", list.ID)
        End If
        Return value
    End Function
End Class
