Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

''' <summary>
''' Page class whose handlers read stock data from SQL Server catalogs into GridViews and a chart,
''' and write picked stocks into the numbered incomechar tables. The two grid selection handlers
''' publish the chosen stock through TextBox1 and Session. Later handlers read it back:
''' name-filtered queries use TextBox1, 秀圖 and 表格資料 use Session("stockname"), and Button148 uses
''' Session("名稱"). Every query handler builds its own connection and adapter. Nothing is kept in
''' fields, so Session and the controls are the only state carried between requests.
''' </summary>
Public Class pricepicking1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request but acts only on the first one. It seeds Session("名稱") with a fixed
    ''' default stock name, so Button148 has a name to pass before Button3 has ever been clicked.
    ''' Postbacks leave whatever Session already holds untouched.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Page.IsPostBack = False Then
            Session("名稱") = "台積電"
            ' Copies the second cell of the first row of each grid into month and season. The
            ' Rows.Count checks leave the boxes unchanged when a grid has no rows, because
            ' indexing Rows(0) on an empty grid would throw.
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text
        End If
    End Sub

#Region "台積電線型圖"
    ''' <summary>
    ''' Stores the typed stock name and the month and season texts in Session. Session("名稱") is the
    ''' value Button148 sends to its stored procedure, so a name typed in TextBox1 only reaches that
    ''' procedure after this button is clicked.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text
    End Sub

    ''' <summary>
    ''' Handles a row pick in GridView2. It expects the stock name in the second cell and the stock
    ''' code in the third. It pushes them into TextBox1, into Session, and into the captions and
    ''' targets of every link on the page. It also writes a notice into the response.
    ''' </summary>
    Private Sub GridView2_SelectedIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        ' SelectedIndexChanging fires before the grid updates SelectedIndex, so the new index is
        ' assigned here by hand. Without this, SelectedRow would still be the previously selected
        ' row, or Nothing on the first pick, and the cell reads below would return the wrong stock
        ' or throw.
        GridView2.SelectedIndex = e.NewSelectedIndex
        Dim no As Object = GridView2.SelectedRow.Cells(1).Text

        ' TextBox1 receives the stock name. Button138, 計算56, 計算57 and the other name-filtered
        ' queries read it as their @name, so picking a row prepares those queries for that stock.
        TextBox1.Text = no
        ' Stores the index the user clicked. It is an index within the grid's current page, not
        ' within the whole result, so it changes meaning when the page or page size changes.
        Session("selectnumber") = e.NewSelectedIndex
        Dim name1, stockcode As String
        name1 = ""
        stockcode = ""
        ' Trim removes surrounding blanks from the code before it is appended to URLs. For
        ' example, " 1234 " becomes "1234", so the link ends exactly with the code.
        stockcode = Trim(GridView2.SelectedRow.Cells(2).Text)
        name1 = GridView2.SelectedRow.Cells(1).Text
        ' These two Session keys carry the pick into later requests. 秀圖 and 表格資料 filter their
        ' queries on Session("stockname") rather than on TextBox1.
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text
        ' Each chart link gets a caption that embeds the name and a target that ends with the
        ' code, so every link points at the picked stock. HyperLink44 and HyperLink45 share the
        ' same base path and differ only in the suffix after the code.
        HyperLink41.Text = "點我看" & name1 & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" + stockcode
        HyperLink42.Text = "點我看" & name1 & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockcode
        HyperLink44.Text = "點我看" & name1 & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stockcode
        HyperLink45.Text = "點我看" & name1 & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" + stockcode + "/technical-chart"

        ' Each report link passes the code as the stockno query value. Only the income and gross3
        ' captions include the stock name; the other captions are fixed labels.
        income.Text = "每月營收" & name1
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & stockcode
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & stockcode
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & stockcode
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & stockcode
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & stockcode
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & stockcode
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & stockcode
        gross3.Text = "淨利率" + name1
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & stockcode

        ' Keeps the same name and code under a second pair of keys, with the same values as
        ' stockname and stockno.
        Session("incomename") = name1
        Session("incomeno") = stockcode

        ' Response.Write emits the notice into the response ahead of the page's own rendered
        ' markup, so it shows at the top of the output.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub
#End Region
#Region "漲幅加入自選股"
    ''' <summary>
    ''' Inserts the name and code of the first topno1 rows of GridView2 into the incomechar table
    ''' selected in DropDownList2. It issues one INSERT per row.
    ''' </summary>
    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click
        ' The loop count is the smaller of topno1 and the rows on GridView2's current page,
        ' because GridView.Rows holds only that page. For example, topno1 = 5 with 10 rows inserts
        ' rows 0 to 4, and topno1 = 50 with 10 rows inserts rows 0 to 9. A value of 0 or less
        ' inserts nothing. CInt throws when topno1 is not numeric.
        For i As Integer = 0 To Math.Min(CInt(topno1.Text), GridView2.Rows.Count) - 1
            Dim name As String = CellValue(GridView2.Rows(i).Cells(1))
            Dim no As String = CellValue(GridView2.Rows(i).Cells(2))
            Dim addtext1 As String = ""
            ' The value "0" maps to the unsuffixed incomechar table, and "1" through "29" map to
            ' incomechar1 through incomechar29. Only these thirty values choose a target table.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    addtext1 = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    addtext1 = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    addtext1 = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    addtext1 = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    addtext1 = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    addtext1 = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    addtext1 = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    addtext1 = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    addtext1 = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    addtext1 = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    addtext1 = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    addtext1 = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    addtext1 = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    addtext1 = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    addtext1 = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    addtext1 = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    addtext1 = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    addtext1 = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    addtext1 = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    addtext1 = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    addtext1 = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    addtext1 = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    addtext1 = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    addtext1 = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    addtext1 = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    addtext1 = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    addtext1 = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    addtext1 = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    addtext1 = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    addtext1 = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select
            ' The closing parenthesis of the column list lets VALUES follow without a space. Name
            ' and code travel as the @name and @no parameters rather than as spliced text.
            addtext1 = addtext1 + "VALUES (@name, @no)"
            ' A new SqlDataSource is built for each row. Insert opens a connection, runs
            ' InsertCommand with the two InsertParameters, and closes it again. If one insert
            ' throws, the exception leaves the loop: rows already inserted stay written and later
            ' rows are skipped.
            Dim sdtSource As New System.Web.UI.WebControls.SqlDataSource()
            sdtSource.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;" &
                "Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            sdtSource.DataSourceMode = System.Web.UI.WebControls.SqlDataSourceMode.DataSet
            sdtSource.InsertCommand = addtext1
            sdtSource.InsertParameters.Add("name", name)
            sdtSource.InsertParameters.Add("no", no)
            sdtSource.Insert()
            sdtSource.Dispose()
        Next
        ' The message is written only after every row has been inserted. It names the dropdown's
        ' display text rather than its value.
        Response.Write("漲幅加入自選股的整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)
    End Sub
#End Region
    ''' <summary>
    ''' Switches a grid to 10 rows per page. When 不顯示 is checked, the target is GridViewone;
    ''' otherwise it is GridView2. AllowPaging is set together with PageSize so that the size takes
    ''' effect even if paging was off.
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
    ''' Same targeting as Button87, but with 3000 rows per page. This lets Button126 and Button144,
    ''' which walk only the rows of the current page, reach up to 3000 rows in one pass.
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
    Protected Sub Button93_Click(sender As Object, e As EventArgs) Handles Button93.Click
        ' OrElse short-circuits, so text such as "abc" fails IsNumeric and never reaches CInt. The
        ' lower bound of 1 matters because GridView rejects a PageSize below 1.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub
        If 不顯示.Checked = True Then
            GridViewone.AllowPaging = True
            ' The text converts implicitly to Integer on assignment, so "25" gives 25 rows per
            ' page on the grid selected by 不顯示.
            GridViewone.PageSize = TextBox11.Text
            GridViewone.AllowPaging = True
            GridViewone.PageSize = TextBox11.Text
        Else
            GridView2.AllowPaging = True
            GridView2.PageSize = TextBox11.Text
            GridView2.AllowPaging = True
            GridView2.PageSize = TextBox11.Text
        End If
    End Sub
    ''' <summary>
    ''' Charts three holding-bracket ratios for the stock in Session("stockname"), starting from a
    ''' fixed date, then calls 表格資料 to list the same rows in GridView3. No event is wired to it, so
    ''' it runs only when called.
    ''' </summary>
    Public Sub 秀圖()
        chart1.Visible = True
        ' Reads from the stockprice catalog. The grid queries further down use stockchangedate.
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' The three views are joined on both code and data date, so a date appears only when all
        ' three have a row for it. Each view contributes its ratio under an alias naming its
        ' bracket. ROW_NUMBER numbers the rows 1..n, giving an evenly spaced X axis: three
        ' matching dates yield X軸 1, 2, 3 however far apart the dates are.
        Dim SqlStatement As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @name)"

        ' Fill opens the closed connection itself and closes it when done, so no Open call is
        ' needed. The Close call below leaves it closed.
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        ' Appending "" turns a missing Session entry (Nothing) into an empty string, so @name
        ' always has a value. An empty name matches no row, and the chart and table come out
        ' empty.
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", Session("stockname") & "")
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        'chart1開始

        chart1.Series("Series1").XValueMember = "X軸"
        ' XValueMember and YValueMembers must match result column names exactly, including the
        ' bracket aliases. Series1 plots the 1000-and-above bracket, Series2 the 400-and-above
        ' bracket, and Series3 the 20-and-below bracket. Series1 to Series3 must already exist on
        ' chart1.
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"

        ' Shows each point's value as a label on all three series.
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True


        ' DataBind copies the rows into the series points at this step. Anything set on the chart
        ' afterwards, such as the Height in 計算60, affects only rendering.
        chart1.DataSource = ds
        chart1.DataBind()
        myconnCount.Close()
        表格資料()
    End Sub
    ''' <summary>
    ''' Runs 秀圖's exact query, with the same fixed start date and Session name, and binds the result
    ''' to GridView3. The table therefore lists exactly the charted points alongside their X軸
    ''' numbers.
    ''' </summary>
    Public Sub 表格資料()
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @name)"


        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", Session("stockname") & "")
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        myconnCount.Close()
        ' The adapter and DataSet are disposed only after DataBind, once GridView3 has built its
        ' rows from them.
        sqldataadapter.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Works like 秀圖, but takes the start date from 起日 and the name from TextBox1. Any typed or
    ''' picked stock can therefore be charted from any date. It then calls 表格資料1 to fill GridView3
    ''' with the same filter.
    ''' </summary>
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"


        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        ' 起日 is sent as text and compared with 資料日期 on the server. It must be written in the same
        ' form as the stored values; text the server cannot convert makes Fill throw.
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        'chart1開始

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
        myconnCount.Close()
        表格資料1()
    End Sub
    ''' <summary>
    ''' GridView3 counterpart of 計算56 and 計算60. It uses the same 起日 and TextBox1 filter, so its rows
    ''' line up one-to-one with the chart's X軸 numbers.
    ''' </summary>
    Public Sub 表格資料1()
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"


        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridView3.DataSource = ds
        GridView3.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Plots only the 1000-and-above bracket, from View_equitybig1000, for the TextBox1 name from
    ''' 起日 onward. Only Series1's members are assigned here. GridView3 is not refreshed.
    ''' </summary>
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' TOP (100) PERCENT with ORDER BY returns every matching row, sorted by code and then
        ' date. X軸 comes from ROW_NUMBER over 自動編號, independent of that sort. Parameters are
        ' matched by name, so adding @name before @startdate makes no difference.
        Dim SqlStatement As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig1000
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"

        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        'chart1開始

        chart1.Series("Series1").XValueMember = "X軸"
        ' A single view is queried, so the ratio column keeps its plain name rather than a bracket
        ' alias.
        chart1.Series("Series1").YValueMembers = "占集保庫存數總比例"

        chart1.Series("Series1").IsValueShownAsLabel = True
        ' Turning labels off on Series2 and Series3 only hides their values. Their member settings
        ' are not changed here.
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = False

        chart1.DataSource = ds
        chart1.DataBind()
        myconnCount.Close()
    End Sub

    ''' <summary>
    ''' Same chart and GridView3 table as 計算56 for the 起日 and TextBox1 filter, with the chart then
    ''' enlarged.
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, 
                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], 
                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], 
                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸
FROM              dbo.View_chart20 INNER JOIN
                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN
                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND 
                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期
WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"


        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        'chart1開始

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
        myconnCount.Close()
        表格資料1()
        ' Setting Height after DataBind still takes effect, because it changes only the rendered
        ' size. The integer converts implicitly to a pixel Unit.
        chart1.Height = 1500
    End Sub

    ''' <summary>
    ''' Plots only the 400-and-above bracket, from View_equitybig400, onto Series2, and gives only
    ''' Series2 value labels. The filter is the same as in 計算57.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equitybig400
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"

        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        'chart1開始

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "占集保庫存數總比例"

        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = False


        chart1.DataSource = ds
        chart1.DataBind()
        myconnCount.Close()
    End Sub

    ''' <summary>
    ''' Plots only View_equity20sum onto Series3, and gives only Series3 value labels. The filter is
    ''' the same as in 計算57 and 計算58.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸
FROM              dbo.View_equity20sum
WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"

        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        'chart1開始

        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "占集保庫存數總比例"

        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = True


        chart1.DataSource = ds
        chart1.DataBind()
        myconnCount.Close()
    End Sub

    ''' <summary>
    ''' Lists rows of the trend table whose name contains the TextBox1 text, showing price, volume,
    ''' rise percentages and classification in GridViewone.
    ''' </summary>
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' The pattern '%' + @name + '%' is a contains match: "ab" matches any name with "ab"
        ' anywhere in it. An empty TextBox1 gives '%%', which matches every row whose name is not
        ' NULL.
        Dim SqlStatement As String = "SELECT [名稱], [代號], [一日成交價], [一日成交量], [一日漲幅], [三日漲幅], [五日漲幅], [十日漲幅], [二十日漲幅], [產業分類], [交易所分類], [股本億] FROM [trend] where 名稱 like '%' + @name + '%'"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        ' Each GridViewone query handler ends by setting Visible, so the grid shows after any of
        ' them runs.
        GridViewone.Visible = True
    End Sub


    ''' <summary>
    ''' Performs the same steps as the GridView2 handler, for picks in GridViewone. Cells(1) and
    ''' Cells(2) must hold name and code. Every SELECT written in this class for GridViewone puts
    ''' the name first and the code second, which keeps this handler valid after any of those
    ''' queries.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        ' As in the GridView2 handler, SelectedIndex is set first so that SelectedRow returns the
        ' clicked row rather than the previous one.
        GridViewone.SelectedIndex = e.NewSelectedIndex
        Dim no As Object = GridViewone.SelectedRow.Cells(1).Text
        TextBox1.Text = no
        Session("selectnumber") = e.NewSelectedIndex
        Dim name1, stockcode As String
        name1 = ""
        stockcode = ""
        ' Only the code is trimmed. The name is used as the cell text stands, both in captions and
        ' in Session("stockname").
        stockcode = Trim(GridViewone.SelectedRow.Cells(2).Text)
        name1 = GridViewone.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridViewone.SelectedRow.Cells(2).Text)
        Session("stockname") = GridViewone.SelectedRow.Cells(1).Text
        HyperLink41.Text = "點我看" & name1 & "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" + stockcode
        HyperLink42.Text = "點我看" & name1 & "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" & stockcode
        HyperLink44.Text = "點我看" & name1 & "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" & stockcode
        HyperLink45.Text = "點我看" & name1 & "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" + stockcode + "/technical-chart"

        income.Text = "每月營收" & name1
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" & stockcode
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" & stockcode
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" & stockcode
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" & stockcode
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" & stockcode
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" & stockcode
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" & stockcode
        gross3.Text = "淨利率" + name1
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" & stockcode

        Session("incomename") = name1
        Session("incomeno") = stockcode

        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    ''' <summary>
    ''' Builds a wide per-stock sheet for names containing the TextBox1 text. It combines price,
    ''' moving-average and institutional cross counts, KD, MACD, concentration, valuation, rises,
    ''' DI, holder ratios, margin data and classification. Results are sorted by price cross count,
    ''' then share capital, then MACD, all descending.
    ''' </summary>
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' avggold is inner-joined to View_value and left-joined to chips, and the result is then
        ' RIGHT OUTER joined to View_basicinfo. That keeps every View_basicinfo row even without
        ' avggold data. Such rows get NULL in avggold columns, and since the later LEFT JOINs key
        ' on avggold.股票代號, their columns are NULL too. DISTINCT collapses repeats when a joined
        ' view has several rows per code.
        Dim SqlStatement As String = "SELECT DISTINCT 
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
WHERE          (dbo.View_basicinfo.名稱 like N'%' + @name + '%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.股本億 DESC, dbo.day1macd.macd DESC"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Reads the precomputed winnew table. A row qualifies when either its industry or its exchange
    ''' classification contains the kind text. Results are sorted by price cross count, then volume
    ''' cross count, then 站均, all descending.
    ''' </summary>
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 
                            集中度60日, [三大法人佔股本比%一天], [主力佔股本比%一天], 合計一天, 合計三天, 合計五天, 合計十天, 合計二十天, 
                            合計預設, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, 一週庫存比率, 二週庫存比率, 三週庫存比率, 
                            四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, 近二期增幅, 近三期增幅, 近四期增幅, 近五期增幅, 
                            近六期增幅, 近七期增幅, 最新週, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 
                            券資比黃金交叉次數, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 一日漲幅, 三日漲幅, 五日漲幅, 十日漲幅, 
                            二十日漲幅, 四十日漲幅, 六十日漲幅, 產業分類, 交易所分類, 股本億, 日期
FROM              winnew
WHERE          (產業分類 like N'%' + @kind + '%') or (交易所分類 like N'%' + @kind + '%')
ORDER BY 均價黃金交叉次數 desc, 均量黃金交叉次數 desc, 站均 desc"

        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        ' One @kind value feeds both LIKE tests. An empty kind box matches every row where either
        ' column is not NULL.
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Runs the same wide sheet as Button139, limited to stocks at or above a volume floor and
    ''' above MACD and daily, weekly and monthly K thresholds. The sort order comes from the three
    ''' sort dropdowns.
    ''' </summary>
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' day1macd and day1kd are left-joined, but comparing NULL with > is never true, so stocks
        ' with no row in them drop out. Volume uses >= while the indicators use a strict >: with
        ' daykd 50, a k9 of 50.1 passes and a k9 of 50 fails. The ORDER BY text comes from
        ' DescendingOnce, built from the three sort selections.
        Dim SqlStatement As String = "SELECT DISTINCT 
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
WHERE (dbo.View_basicinfo.[總量] >=  @total) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd)
ORDER BY " + DescendingOnce(mysort1.SelectedValue, mysort2.SelectedValue, mysort3.SelectedValue)

        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        ' AddWithValue with a .Text value sends an nvarchar parameter. The server converts it to
        ' the column's type for the comparison, so a box holding non-numeric text makes Fill
        ' throw.
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Applies Button141's filters, plus minimum price, volume, institutional, investment-trust and
    ''' foreign cross counts and floors on chip concentration. Comparisons on avggold三大法人 and
    ''' View_chips5table also drop stocks that have no row there.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' @chips1 bounds only the 1-day concentration. @chips60 is reused as the floor for the 5,
        ' 10, 20 and 60-day columns. For example, chips1 = 0 and chips60 = 2 keep stocks with a
        ' 1-day value above 0 and each longer-period value above 2.
        Dim SqlStatement As String = "SELECT DISTINCT 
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
WHERE (dbo.View_basicinfo.[總量] >=  @total) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)
                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threeinvest) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign) AND (dbo.View_chips5table.集中度1日 > @chips1) AND (dbo.View_chips5table.集中度5日  > @chips60) AND (dbo.View_chips5table.集中度10日  > @chips60) AND (dbo.View_chips5table.集中度20日  > @chips60) AND (dbo.View_chips5table.集中度60日  > @chips60)
ORDER BY " + DescendingOnce(mysort1.SelectedValue, mysort2.SelectedValue, mysort3.SelectedValue)

        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@threeinvest", three投.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@chips1", chips1.Text)
        ' This single parameter supplies all four @chips60 occurrences in the statement, because
        ' SQL Server resolves every use of a name to the same value.
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@chips60", chips60.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same as Button142 without the concentration floors. It keeps the volume, MACD, KD and
    ''' cross-count minimums and the same sort source.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT DISTINCT 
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
WHERE (dbo.View_basicinfo.[總量] >=  @total) and (dbo.day1macd.macd > @daymacd) AND (dbo.day1kd.k9  > @daykd) AND (dbo.day1kd.週k9  > @weekkd) AND 
                           (dbo.day1kd.月k9  > @monthkd) AND (dbo.avggold.均價黃金交叉次數  >= @crossprice) AND (dbo.avggold.均量黃金交叉次數  >= @crossamount) AND (dbo.avggold三大法人.三大法人黃金交叉次數  >= @three)
                AND (dbo.avggold三大法人.投信黃金交叉次數  >= @threeinvest) AND (dbo.avggold三大法人.外資黃金交叉次數  >= @threeforeign)
ORDER BY " + DescendingOnce(mysort1.SelectedValue, mysort2.SelectedValue, mysort3.SelectedValue)

        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@daymacd", daymacd.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@daykd", daykd.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@weekkd", weekkd.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@monthkd", monthkd.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@threeinvest", three投.Text)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Inserts the name and code of every row on GridViewone's current page into the incomechar
    ''' table chosen by DropDownList2. It uses the same value-to-table mapping as Button126, but has
    ''' no count limit.
    ''' </summary>
    Protected Sub Button144_Click(sender As Object, e As EventArgs) Handles Button144.Click
        ' GridViewone.Rows contains only the current page. To capture a whole result, Button88
        ' first raises the page size to 3000.
        For Each GridViewRow As GridViewRow In GridViewone.Rows
            Dim name As String = CellValue(GridViewRow.Cells(1))
            Dim no As String = CellValue(GridViewRow.Cells(2))
            Dim addtext1 As String = ""
            Select Case DropDownList2.SelectedValue
                Case "0"
                    addtext1 = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    addtext1 = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    addtext1 = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    addtext1 = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    addtext1 = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    addtext1 = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    addtext1 = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    addtext1 = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    addtext1 = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    addtext1 = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    addtext1 = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    addtext1 = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    addtext1 = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    addtext1 = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    addtext1 = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    addtext1 = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    addtext1 = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    addtext1 = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    addtext1 = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    addtext1 = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    addtext1 = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    addtext1 = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    addtext1 = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    addtext1 = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    addtext1 = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    addtext1 = "INSERT INTO [incomechar25]([名稱],[代號])"
                Case "26"
                    addtext1 = "INSERT INTO [incomechar26]([名稱],[代號])"
                Case "27"
                    addtext1 = "INSERT INTO [incomechar27]([名稱],[代號])"
                Case "28"
                    addtext1 = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    addtext1 = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select
            ' As in Button126, VALUES follows the column list directly, and name and code are
            ' bound as @name and @no.
            addtext1 = addtext1 + "VALUES (@name, @no)"
            ' A new SqlDataSource is built for each row. If one insert throws, the loop stops:
            ' rows before it stay written and later rows are not attempted.
            Dim sdtSource As New System.Web.UI.WebControls.SqlDataSource()
            sdtSource.ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;" &
                "Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=True;ApplicationIntent=ReadWrite;MultiSubnetFailover=False"
            sdtSource.DataSourceMode = System.Web.UI.WebControls.SqlDataSourceMode.DataSet
            sdtSource.InsertCommand = addtext1
            sdtSource.InsertParameters.Add("name", name)
            sdtSource.InsertParameters.Add("no", no)
            sdtSource.Insert()
            sdtSource.Dispose()
        Next
        ' The message is written even when the grid has no rows and nothing was inserted.
        Response.Write("win加入自選股的整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)
    End Sub

    ''' <summary>
    ''' Joins View_stockchange to avggold on the code and lists names containing the TextBox1 text,
    ''' with price, rise, volume and cross counts. The INNER JOIN keeps only codes present in both
    ''' sources.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' No ORDER BY is given, so the server may return the matching rows in any order.
        Dim SqlStatement As String = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like '%' + @name + '%'"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same join as Button145, filtered on kind against either classification column. Results are
    ''' sorted by price cross count, then volume cross count, both descending.
    ''' </summary>
    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, 
                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, 
                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, 
                            dbo.avggold.日期
FROM              dbo.View_stockchange INNER JOIN
                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號
WHERE          (dbo.avggold.產業分類 like N'%' + @kind + '%') or (dbo.avggold.交易所分類 like N'%' + @kind + '%')
ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"

        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Runs a stored procedure with no arguments and shows its rows in GridViewone.
    ''' </summary>
    Protected Sub Button147_Click(sender As Object, e As EventArgs) Handles Button147.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' The command text is only the procedure name. SQL Server runs a batch whose first
        ' statement is a procedure name as an EXEC, so CommandType can stay Text.
        Dim SqlStatement As String = "sp_readwin_only_price"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    Protected Sub Button148_Click(sender As Object, e As EventArgs) Handles Button148.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' @name follows the procedure name as its first positional argument. Its value comes from
        ' Session("名稱"), which is seeded on first load and replaced by Button3.
        Dim SqlStatement As String = "sp_readwin_one @name"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        ' Appending "" turns a missing Session entry into an empty string, so the parameter always
        ' has a value.
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", Session("名稱") & "")
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Runs a procedure in the stockchange catalog. Unlike the other grid queries, this one does
    ''' not use stockchangedate.
    ''' </summary>
    Protected Sub Button149_Click(sender As Object, e As EventArgs) Handles Button149.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchange;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' The three arguments are fixed in the command text, so the result changes only with the
        ' data.
        Dim SqlStatement As String = "sp_fourseason_oneday1 0 ,0 ,1000"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Groups View_line10 by stock and computes each stock's average price and row count, keeping
    ''' only stocks with fewer than 10 rows. Fewest rows are listed first.
    ''' </summary>
    Protected Sub Button150_Click(sender As Object, e As EventArgs) Handles Button150.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' SUM divided by COUNT is the mean, rounded to 2 places. For example, 7 rows whose prices
        ' sum to 700 give 十日均線 100 and 個數 7. HAVING drops any stock with 10 or more rows.
        Dim SqlStatement As String = "SELECT          名稱, 代號, ROUND(SUM(成交價) / COUNT(代號), 2) AS 十日均線, COUNT(代號) AS 個數
FROM              View_line10
GROUP BY   代號, 名稱
HAVING           (COUNT(代號) < 10)
ORDER BY   個數"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Counts rows per stock in View_計算均價站上個數1 and keeps stocks appearing more than once. A stock
    ''' with 3 rows shows 次數 3, and higher counts are listed first.
    ''' </summary>
    Protected Sub Button151_Click(sender As Object, e As EventArgs) Handles Button151.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          股票名稱, 股票代號, COUNT(股票代號) AS 次數
FROM              View_計算均價站上個數1
GROUP BY   股票代號, 股票名稱
HAVING           (COUNT(股票代號) > 1)
ORDER BY   COUNT(股票代號) DESC"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' For names containing the TextBox1 text, shows today's price beside each moving average and
    ''' flags whether the price is above it.
    ''' </summary>
    Protected Sub Button152_Click(sender As Object, e As EventArgs) Handles Button152.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' SIGN(ROUND(price - average, 2)) gives 1 when the price is above the average, -1 when
        ' below, and 0 when they match to two decimals. For example, 98 against 100 gives -1,
        ' while 100.004 against 100 rounds to 0 and gives 0.
        Dim SqlStatement As String = "SELECT DISTINCT 
                            TOP (100) PERCENT 股票名稱, 股票代號, 今日成交價, 五日均線, SIGN(ROUND(今日成交價 - 五日均線, 2)) 
                            AS 站上五日, 十日均線, SIGN(ROUND(今日成交價 - 十日均線, 2)) AS 站上十日, 二十日均線, 
                            SIGN(ROUND(今日成交價 - 二十日均線, 2)) AS 站上二十日, 三十五日均線, SIGN(ROUND(今日成交價 - 三十五日均線, 
                            2)) AS 站上三十五日, 六十日均線, SIGN(ROUND(今日成交價 - 六十日均線, 2)) AS 站上六十日, 一百二十日均線, 
                            SIGN(ROUND(今日成交價 - 一百二十日均線, 2)) AS 站上一百二十日, 二百日均線, 
                            SIGN(ROUND(今日成交價 - 二百日均線, 2)) AS 站上二百日, 二百四十日均線, 
                            SIGN(ROUND(今日成交價 - 二百四十日均線, 2)) AS 站上二百四十日, 日期
FROM              linedaytotol
WHERE          (股票名稱 like N'%' + @name + '%')"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Lists winnewdatechange rows at or above the volume floor, ranked by the four-period price
    ''' sum, highest first.
    ''' </summary>
    Protected Sub Button155_Click(sender As Object, e As EventArgs) Handles Button155.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' ROW_NUMBER uses the same ordering as ORDER BY, so 流水號 is the rank, with 1 for the
        ' largest sum. WHERE is applied before numbering, so ranks run 1..n without gaps among the
        ' kept rows. Ties receive distinct numbers in no fixed order.
        Dim SqlStatement As String = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均價合計 desc) AS 流水號
FROM              winnewdatechange
WHERE          (總量 >= @total)
ORDER BY   近4期均價合計 DESC"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same as Button155, but both the ranking and the row order follow the four-period volume sum
    ''' instead of the price sum.
    ''' </summary>
    Protected Sub Button156_Click(sender As Object, e As EventArgs) Handles Button156.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          股票名稱, 股票代號, 成交價, 漲幅, 總量, 近4期均價合計, 近4期均量合計, 產業分類, 交易所分類, 股本億, 
                            日期, 近1期均價, 近2期均價, 近3期均價, 近4期均價, 近1期均量, 近2期均量, 近3期均量, 近4期均量, ROW_NUMBER() OVER (ORDER BY 近4期均量合計 desc) AS 流水號
FROM              winnewdatechange
WHERE          (總量 >= @total)
ORDER BY   近4期均量合計 DESC"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        sqldataadapter.SelectCommand.Parameters.AddWithValue("@total", 總量.Text)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' For stocks present in all five day views and in View_stockchange, computes the change in
    ''' institutional, foreign and investment-trust cross counts across four periods. Results are
    ''' ordered by the institutional total first.
    ''' </summary>
    Protected Sub Button157_Click(sender As Object, e As EventArgs) Handles Button157.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' Each total adds consecutive differences, which telescope to day1 minus day5. For
        ' example, counts 10, 8, 7, 7, 4 give periods 2, 1, 0, 3 and a total of 6, which equals 10
        ' - 4. A NULL in any term makes the total NULL, and SQL Server sorts NULLs last under
        ' DESC.
        Dim SqlStatement As String = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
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
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same columns and joins as Button157, ordered by the foreign total first, then the
    ''' institutional total, then the investment-trust total.
    ''' </summary>
    Protected Sub Button158_Click(sender As Object, e As EventArgs) Handles Button158.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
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
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same columns and joins as Button157, ordered by the investment-trust total first, then the
    ''' institutional total, then the foreign total.
    ''' </summary>
    Protected Sub Button159_Click(sender As Object, e As EventArgs) Handles Button159.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        Dim SqlStatement As String = "SELECT          TOP (100) PERCENT dbo.View_day1winnew.股票名稱, 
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
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Lists winnew rows for only the stocks whose code appears in the table chosen in
    ''' DropDownList3. Results are sorted by price cross count, volume cross count and MACD, all
    ''' descending.
    ''' </summary>
    Protected Sub myselfselect_Click(sender As Object, e As EventArgs) Handles myselfselect.Click
        Dim connstrCount As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnCount As SqlConnection = New SqlConnection(connstrCount)
        ' The selected value is pasted into FROM as a table name, because SQL parameters cannot
        ' stand for table names. That table must have a 代號 column, as the incomechar tables
        ' written by Button126 and Button144 do. Several rows with one code repeat that stock in
        ' the result.
        Dim SqlStatement As String = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, 
                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 
                            集中度60日, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, [三大法人佔股本比%一天], 
                            [主力佔股本比%一天], 合計一天, 法人三天, 主力三天, 合計三天, 法人五天, 主力五天, 合計五天, 法人十天, 主力十天, 
                            合計十天, 法人二十天, 主力二十天, 合計二十天, 法人預設, 主力預設, 合計預設, 一週庫存比率, 二週庫存比率, 
                            三週庫存比率, 四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, 近二期增幅, 近三期增幅, 近四期增幅, 
                            近五期增幅, 近六期增幅, 近七期增幅, 最新週, 資使用率, 資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 
                            券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, 股本億, 日期
FROM              winnew as a1  INNER JOIN " + DropDownList3.SelectedValue + " as a2 ON a1.股票代號 = a2.代號
ORDER BY   a1.均價黃金交叉次數 DESC, a1.均量黃金交叉次數 DESC, a1.macd DESC"
        Dim sqldataadapter As New SqlDataAdapter(SqlStatement, myconnCount)
        Dim ds As New DataSet
        sqldataadapter.Fill(ds, "名稱")
        GridViewone.DataSource = ds
        GridViewone.DataBind()
        myconnCount.Close()
        sqldataadapter.Dispose()
        ds.Dispose()
        GridViewone.Visible = True
    End Sub
End Class
