' Code-behind for a stock screening page that runs SQL Server queries from button clicks and shows
' the results in GridViewone, GridView2, GridView3 and a chart. Picking a row in GridView2 or
' GridViewone copies its name and code into TextBox1 and Session, and points a set of hyperlinks
' at outside stock pages for that code. The chart handlers then read TextBox1 and 起日, or
' Session("stockname"). Button148 reads Session("名稱"), which Page_Load defaults and Button3
' overwrites. Two batch handlers copy the name and code from the shown grid page into one of
' thirty numbered watchlist tables chosen in DropDownList2.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' The class declares no fields of its own, so everything kept between requests lives in Session
''' and in the page's controls. Each database call builds, uses and discards its own connection and
''' adapter.
''' </summary>
Public Class kdj
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs only on the first request. It gives Session("名稱") a default so Button148 has a name
    ''' before Button3 is ever clicked. It then copies the second cell of the first row of the
    ''' income and finance grids into the month and season boxes. A grid with no rows at this point
    ''' leaves its box empty, and Cells(1) needs at least two columns.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            Session("名稱") = "台積電"
            If GridViewincome.Rows.Count > 0 Then month.Text = GridViewincome.Rows(0).Cells(1).Text
            If GridViewfinance.Rows.Count > 0 Then season.Text = GridViewfinance.Rows(0).Cells(1).Text

        End If

    End Sub

    ''' <summary>
    ''' Stores the current entries in Session. Button148 sends Session("名稱") to its procedure, so
    ''' after typing a new name the user has to click here first. Until then Button148 keeps
    ''' searching for the name saved earlier, which is the first-load default if this button was
    ''' never clicked.
    ''' </summary>
    Protected Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Session("名稱") = TextBox1.Text
        Session("月份") = month.Text
        Session("季份") = season.Text

    End Sub
    ''' <summary>
    ''' Handles a row pick in GridView2. The row's name goes to TextBox1 and Session, and its code
    ''' goes into Session and into the URL of every link below; then a notice is written to the
    ''' response. Nothing is queried here. The chart and search buttons use these values on later
    ''' clicks.
    ''' </summary>
    Private Sub GridView2_SelectedIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridView2.SelectedIndexChanging
        ' SelectedIndexChanging fires before the grid applies the new index, so without this
        ' assignment SelectedRow would still return the previous row, or Nothing on the first
        ' pick. Setting the index first makes every SelectedRow read below refer to the clicked
        ' row.
        GridView2.SelectedIndex = e.NewSelectedIndex

        '顯示值
        Dim id As Object = GridView2.SelectedRow.Cells(1).Text
        TextBox1.Text = id
        ' NewSelectedIndex counts rows within the current page, not within the whole result. After
        ' paging, the same number points at a different stock.
        Session("selectnumber") = e.NewSelectedIndex

        Dim incometitle As String = ""
        Dim incometitle2 As String = ""
        ' Cell text comes from the rendered grid and is HTML-encoded. An empty cell reads as
        ' &nbsp;, and a name containing & or < reaches the links and session in encoded form.
        incometitle2 = Trim(GridView2.SelectedRow.Cells(2).Text)
        incometitle = GridView2.SelectedRow.Cells(1).Text
        ' 秀圖 and 表格資料 compare Session("stockname") with = against 名稱, so they need the name
        ' exactly as the grid shows it. The LIKE searches elsewhere accept a partial name instead.
        Session("stockno") = Trim(GridView2.SelectedRow.Cells(2).Text)
        Session("stockname") = GridView2.SelectedRow.Cells(1).Text

        ' Only the trimmed code goes into each URL; the name appears only in link text.
        ' HyperLink44 and HyperLink45 get the same label and differ only by the /technical-chart
        ' suffix on the address.
        HyperLink41.Text = "點我看" + incometitle + "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" + incometitle2
        HyperLink42.Text = "點我看" + incometitle + "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" + incometitle2
        HyperLink44.Text = "點我看" + incometitle + "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" + incometitle2
        HyperLink45.Text = "點我看" + incometitle + "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" + incometitle2 + "/technical-chart"
        ' All report links below take the same stockno query value. Only income and gross3 add the
        ' stock name to their visible text; the others keep a fixed label.
        income.Text = "每月營收" + incometitle
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" + incometitle2
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" + incometitle2
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" + incometitle2
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" + incometitle2
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" + incometitle2
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" + incometitle2
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" + incometitle2
        gross3.Text = "淨利率" + incometitle
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" + incometitle2
        ' These two keys hold the same name and trimmed code already stored under stockname and
        ' stockno.
        Session("incomename") = incometitle
        Session("incomeno") = incometitle2
        ' Response.Write inside an event handler emits its text before the page's rendered markup,
        ' so this notice appears at the very top of the response rather than near the links.
        Response.Write("上方有超連結可看玩股網線型")
    End Sub

    Protected Sub Button126_Click(sender As Object, e As EventArgs) Handles Button126.Click
        ' topno1.Text is converted to Integer implicitly, and non-numeric text throws before any
        ' insert. GridView2.Rows holds only the current page, so a larger count stops at its last
        ' row. Button88 puts up to 3000 rows on one page first.
        For rownumber As Integer = 0 To Math.Min(CInt(topno1.Text), GridView2.Rows.Count) - 1
            ' Cells 1 and 2 are taken as name and code, the same positions the selection handlers
            ' use. For example, topno1 = 5 with 10 rows on the page inserts rows 0 to 4, and
            ' topno1 = 0 makes the upper bound −1, so nothing is inserted.
            Dim title As String = CellValue(GridView2.Rows(rownumber).Cells(1))
            Dim title1 As String = CellValue(GridView2.Rows(rownumber).Cells(2))
            Dim strSQL As String = ""
            ' The selected value picks the target table: "0" maps to incomechar, and "1" to "29"
            ' map to incomechar1 to incomechar29. Any other value leaves strSQL empty, so the
            ' command becomes only the VALUES clause, and Insert throws on the first row.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    strSQL = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    strSQL = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    strSQL = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    strSQL = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    strSQL = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    strSQL = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    strSQL = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    strSQL = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    strSQL = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    strSQL = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    strSQL = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    strSQL = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    strSQL = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    strSQL = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    strSQL = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    strSQL = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    strSQL = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    strSQL = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    strSQL = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    strSQL = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    strSQL = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    strSQL = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    strSQL = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    strSQL = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    strSQL = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    strSQL = "INSERT INTO [incomechar25]([名稱],[代號])"

                Case "26"
                    strSQL = "INSERT INTO [incomechar26]([名稱],[代號])"

                Case "27"
                    strSQL = "INSERT INTO [incomechar27]([名稱],[代號])"

                Case "28"
                    strSQL = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    strSQL = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select

            ' No space is needed before VALUES, because the closing parenthesis already ends the
            ' column list. Only the table name comes from the list; name and code travel as
            ' parameters.
            strSQL = strSQL + "VALUES (@name, @code)"

            ' A new data source per row means each insert opens its own connection and commits on
            ' its own. If one row fails, the rows before it stay stored and later rows are not
            ' tried. These two batch handlers are the only places in the class whose connection
            ' string sets Connect Timeout.
            Dim sql75 As New SqlDataSource With {
                .ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=False;ApplicationIntent=ReadWrite;MultiSubnetFailover=False",
                .DataSourceMode = SqlDataSourceMode.DataSet,
                .InsertCommand = strSQL
            }
            ' SqlDataSource adds the @ prefix, so "name" and "code" bind to @name and @code in the
            ' command. Nothing here checks for an existing row, so running the batch twice inserts
            ' each pair again unless the table itself rejects duplicates.
            sql75.InsertParameters.Add("name", title)
            sql75.InsertParameters.Add("code", title1)
            sql75.Insert()
            sql75.Dispose()
        Next
        ' ListControl.Text returns the selected value, so the message names the list number, such
        ' as 3, rather than the item's display text. It is written only after every row inserted
        ' without an exception.
        Response.Write("漲幅加入自選股的整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)
    End Sub

    ''' <summary>
    ''' 不顯示 picks the grid: checked applies the size to GridViewone, unchecked to GridView2. The
    ''' size takes effect when that grid next binds its data. GridViewone is bound only by the query
    ''' handlers below, so its shown rows keep the old paging until one of them runs again.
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
    ''' Same grid choice as Button87 with 3000 rows per page. Because the batch handlers read only
    ''' the rows of the current page, this widens what Button126 and Button144 can insert in one
    ''' click.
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
        ' OrElse stops before CInt when the text is not numeric, so CInt never sees plain words. A
        ' decimal passes and CInt rounds it to even: "2.5" becomes 2 and is accepted, while "0.5"
        ' becomes 0 and exits. A number beyond the Integer range passes IsNumeric but makes CInt
        ' throw OverflowException.
        If Not IsNumeric(TextBox11.Text) OrElse CInt(TextBox11.Text) < 1 Then Exit Sub
        If 不顯示.Checked = True Then
            GridViewone.AllowPaging = True
            ' The string converts to Integer on assignment with the same rounding as the test
            ' above, so the size set here is the value that passed the check.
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
    ''' Shows the chart, binds three series to one query for Session("stockname"), and then fills
    ''' GridView3 with the same rows through 表格資料. A missing session value is sent as an empty
    ''' string, which matches only a stock whose 名稱 is empty.
    ''' </summary>
    Sub 秀圖()
        chart1.Visible = True
        ' Chart and holding-ratio data come from the stockprice catalog. The screening queries
        ' further down use stockchangedate, and Button149 uses stockchange.
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        ' The three views are joined on both 證券代號 and 資料日期, so a row appears only for dates
        ' present in all three. X軸 is a running number in 自動編號 order (1, 2, 3 and so on), so
        ' points are spaced evenly whatever the gaps between dates. The lower bound on 資料日期 is
        ' fixed in the text here, while 計算56 and 計算60 take it from 起日.
        Dim strSQL As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf _
                               & "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf _
                               & "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf _
                               & "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸" & vbCrLf _
                               & "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf _
                               & "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf _
                               & "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf _
                               & "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf _
                               & "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf _
                               & "WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@stockname", If(Session("stockname"), ""))
        Dim mydataset As New DataSet
        ' Fill opens the closed connection itself and closes it again when done, so the later
        ' Close finds nothing open. The one table filled is named "名稱", and the chart binds to the
        ' DataSet that holds only this table.
        myadapter.Fill(mydataset, "名稱")

        ' Series1 draws the 1000張以上 ratio, Series2 the 400張以上 ratio and Series3 the 20張以下 ratio.
        ' Each member name has to match a column alias in the query text character for character.
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "1000張以上占集保庫存數總比例"

        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "400張以上占集保庫存數總比例"

        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "20張以下占集保庫存數總比例"

        ' Value labels are turned on for all three series here. 計算57, 計算58 and 計算59 each switch
        ' them off for the two series they do not rebind.
        chart1.Series("Series1").IsValueShownAsLabel = True
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = True

        ' The chart is bound before 表格資料 runs, so GridView3 is filled by a second, separate read
        ' of the same query.
        chart1.DataSource = mydataset
        chart1.DataBind()
        myconnect.Close()
        表格資料()
    End Sub


    ''' <summary>
    ''' Repeats 秀圖's query and parameter for GridView3. Because it reads the database again instead
    ''' of reusing the chart's DataSet, data that changes between the two reads can make the grid
    ''' and the chart differ.
    ''' </summary>
    Sub 表格資料()
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf _
                               & "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf _
                               & "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf _
                               & "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf _
                               & "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf _
                               & "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf _
                               & "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf _
                               & "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf _
                               & "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf _
                               & "WHERE          (dbo.View_chart20.資料日期 >= 20220301) AND (dbo.View_chart20.名稱 = @stockname)"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@stockname", If(Session("stockname"), ""))
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        ' DataBind copies the rows into the grid, so disposing the adapter and DataSet afterwards
        ' does not empty GridView3 for this response.
        GridView3.DataSource = mydataset
        GridView3.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
    End Sub
    ''' <summary>
    ''' Same chart and grid as 秀圖, but the name comes from TextBox1 and the lower bound on 資料日期 from
    ''' 起日. It therefore works on what is typed rather than on the last grid selection. Unlike 秀圖,
    ''' it leaves chart1.Visible as it is.
    ''' </summary>
    Protected Sub 計算56_Click(sender As Object, e As EventArgs) Handles 計算56.Click
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf _
                               & "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf _
                               & "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf _
                               & "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf _
                               & "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf _
                               & "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf _
                               & "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf _
                               & "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf _
                               & "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf _
                               & "WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        ' Both parameters go to the server as strings, so how 起日 compares with 資料日期 depends on
        ' that column's type on the server.
        myadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")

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
        myconnect.Close()
        表格資料1()
    End Sub

    ''' <summary>
    ''' The grid half of 計算56 and 計算60. It repeats their query and reads 起日 and TextBox1 again
    ''' instead of receiving the values, so GridView3 matches the chart only while those boxes are
    ''' unchanged within the request.
    ''' </summary>
    Sub 表格資料1()
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf _
                               & "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf _
                               & "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf _
                               & "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf _
                               & "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf _
                               & "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf _
                               & "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf _
                               & "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf _
                               & "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf _
                               & "WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridView3.DataSource = mydataset
        GridView3.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
    End Sub

    ''' <summary>
    ''' Charts one holding ratio from View_equitybig1000 into Series1 and turns value labels off on
    ''' the other two series. The rows are sorted by 證券代號 and 資料日期 while X軸 counts in 自動編號 order, so
    ''' the two orders agree only when 自動編號 rises with the date.
    ''' </summary>
    Protected Sub 計算57_Click(sender As Object, e As EventArgs) Handles 計算57.Click
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸" & vbCrLf _
                               & "FROM              dbo.View_equitybig1000" & vbCrLf _
                               & "WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        chart1.Series("Series1").XValueMember = "X軸"
        chart1.Series("Series1").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = True
        ' Only the label flags of Series2 and Series3 change here; their X and Y members are not
        ' set by this handler.
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = False
        chart1.DataSource = mydataset
        chart1.DataBind()
        myconnect.Close()
    End Sub
    ''' <summary>
    ''' Same query, series and GridView3 refresh as 計算56, followed by a taller chart.
    ''' </summary>
    Protected Sub 計算60_Click(sender As Object, e As EventArgs) Handles 計算60.Click
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String = "SELECT          dbo.View_chart20.自動編號, dbo.View_chart20.名稱, dbo.View_chart20.證券代號, " & vbCrLf _
                               & "                            dbo.View_chart20.占集保庫存數總比例 AS [20張以下占集保庫存數總比例], " & vbCrLf _
                               & "                            dbo.View_chart400.占集保庫存數總比例 AS [400張以上占集保庫存數總比例], " & vbCrLf _
                               & "                            dbo.View_chart1000.占集保庫存數總比例 AS [1000張以上占集保庫存數總比例], dbo.View_chart20.資料日期, ROW_NUMBER() OVER (ORDER BY dbo.View_chart20.自動編號) AS X軸" & vbCrLf _
                               & "FROM              dbo.View_chart20 INNER JOIN" & vbCrLf _
                               & "                            dbo.View_chart400 ON dbo.View_chart20.證券代號 = dbo.View_chart400.證券代號 AND " & vbCrLf _
                               & "                            dbo.View_chart20.資料日期 = dbo.View_chart400.資料日期 INNER JOIN" & vbCrLf _
                               & "                            dbo.View_chart1000 ON dbo.View_chart20.證券代號 = dbo.View_chart1000.證券代號 AND " & vbCrLf _
                               & "                            dbo.View_chart20.資料日期 = dbo.View_chart1000.資料日期" & vbCrLf _
                               & "WHERE          (dbo.View_chart20.資料日期 >= @startdate) AND (dbo.View_chart20.名稱 = @name)"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")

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
        myconnect.Close()
        表格資料1()
        ' The Integer widens to a pixel Unit. Setting it after DataBind still applies, because the
        ' chart renders later in the request.
        chart1.Height = 1500
    End Sub
    ''' <summary>
    ''' Works like 計算57, but draws View_equitybig400 into Series2 and leaves labels on only for
    ''' Series2.
    ''' </summary>
    Protected Sub 計算58_Click(sender As Object, e As EventArgs) Handles 計算58.Click
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸" & vbCrLf _
                               & "FROM              dbo.View_equitybig400" & vbCrLf _
                               & "WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        chart1.Series("Series2").XValueMember = "X軸"
        chart1.Series("Series2").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = True
        chart1.Series("Series3").IsValueShownAsLabel = False
        chart1.DataSource = mydataset
        chart1.DataBind()
        myconnect.Close()
    End Sub

    ''' <summary>
    ''' Works like 計算57, but draws View_equity20sum into Series3 and leaves labels on only for
    ''' Series3.
    ''' </summary>
    Protected Sub 計算59_Click(sender As Object, e As EventArgs) Handles 計算59.Click
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockprice;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String = "SELECT          TOP (100) PERCENT 名稱, 證券代號, 占集保庫存數總比例, 資料日期, ROW_NUMBER() OVER (ORDER BY 自動編號) AS X軸" & vbCrLf _
                               & "FROM              dbo.View_equity20sum" & vbCrLf _
                               & "WHERE          (名稱 = @name) and (資料日期 >= @startdate) ORDER BY   證券代號, 資料日期"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@startdate", 起日.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        chart1.Series("Series3").XValueMember = "X軸"
        chart1.Series("Series3").YValueMembers = "占集保庫存數總比例"
        chart1.Series("Series1").IsValueShownAsLabel = False
        chart1.Series("Series2").IsValueShownAsLabel = False
        chart1.Series("Series3").IsValueShownAsLabel = True
        chart1.DataSource = mydataset
        chart1.DataBind()
        myconnect.Close()
    End Sub
    ''' <summary>
    ''' Searches the trend table for names containing TextBox1's text and shows the matches in
    ''' GridViewone. Quotes in the text are data because it is a parameter, but % and _ typed by the
    ''' user still act as LIKE wildcards. An empty box gives '%%', which matches every non-null
    ''' name.
    ''' </summary>
    Protected Sub Button138_Click(sender As Object, e As EventArgs) Handles Button138.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT [名稱], [代號], [一日成交價], [一日成交量], [一日漲幅], [三日漲幅], [五日漲幅], [十日漲幅], [二十日漲幅], [產業分類], [交易所分類], [股本億] FROM [trend] where 名稱 like '%' + @name + '%'"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        ' Makes GridViewone visible whatever its earlier state. Each handler that fills
        ' GridViewone ends the same way.
        GridViewone.Visible = True

    End Sub


    ''' <summary>
    ''' Does for GridViewone what the GridView2 handler does, writing to the same TextBox1, Session
    ''' keys and links, so whichever grid was picked last wins. It relies on the name and code being
    ''' in cells 1 and 2. Each inline query that fills GridViewone lists the name and then the code
    ''' as its first two columns.
    ''' </summary>
    Private Sub GridViewone_SelectedIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles GridViewone.SelectedIndexChanging
        ' Assigned first for the same reason as in the GridView2 handler: during
        ' SelectedIndexChanging, SelectedRow still points at the old row.
        GridViewone.SelectedIndex = e.NewSelectedIndex

        '顯示值
        Dim id As Object = GridViewone.SelectedRow.Cells(1).Text
        TextBox1.Text = id
        Session("selectnumber") = e.NewSelectedIndex

        Dim incometitle As String = ""
        Dim incometitle2 As String = ""
        ' Trim strips padding around the code before it reaches the URLs and Session. The name is
        ' kept exactly as the cell gives it.
        incometitle2 = Trim(GridViewone.SelectedRow.Cells(2).Text)
        incometitle = GridViewone.SelectedRow.Cells(1).Text
        Session("stockno") = Trim(GridViewone.SelectedRow.Cells(2).Text)
        Session("stockname") = GridViewone.SelectedRow.Cells(1).Text

        HyperLink41.Text = "點我看" + incometitle + "理財寶線型"
        HyperLink41.NavigateUrl = "https://www.cmoney.tw/finance/technicalanalysis.aspx?s=" + incometitle2
        HyperLink42.Text = "點我看" + incometitle + "股狗網線型"
        HyperLink42.NavigateUrl = "https://www.stockdog.com.tw/stockdog/index.php?m=overview&sid=" + incometitle2
        HyperLink44.Text = "點我看" + incometitle + "玩股網線型"
        HyperLink44.NavigateUrl = "https://www.wantgoo.com/stock/" + incometitle2
        HyperLink45.Text = "點我看" + incometitle + "玩股網線型"
        HyperLink45.NavigateUrl = "https://www.wantgoo.com/stock/" + incometitle2 + "/technical-chart"
        income.Text = "每月營收" + incometitle
        income.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_mr?stockno=" + incometitle2
        eps.Text = "每股盈餘"
        eps.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_eps?stockno=" + incometitle2
        eps1.Text = "每股淨值"
        eps1.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bvps?stockno=" + incometitle2
        incomes.Text = "損益表"
        incomes.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_is?stockno=" + incometitle2
        balance.Text = "資產負債表"
        balance.NavigateUrl = "https://www.wantgoo.com/stock/report/basic_bs?stockno=" + incometitle2
        gross1.Text = "毛利率"
        gross1.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_gp?stockno=" + incometitle2
        gross2.Text = "營益率"
        gross2.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_oigr?stockno=" + incometitle2
        gross3.Text = "淨利率" + incometitle
        gross3.NavigateUrl = "https://www.wantgoo.com/stock/report/growth_nigr?stockno=" + incometitle2
        Session("incomename") = incometitle
        Session("incomeno") = incometitle2
        Response.Write("上方有超連結可看玩股網線型")
    End Sub
    ''' <summary>
    ''' Builds one wide row per stock from many summary tables, keyed on avggold.股票代號, for names
    ''' containing TextBox1's text. An empty box matches every non-null name.
    ''' </summary>
    Protected Sub Button139_Click(sender As Object, e As EventArgs) Handles Button139.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        ' The RIGHT OUTER JOIN keeps every matching View_basicinfo row even when avggold or
        ' View_value has no entry. For such rows, each LEFT JOIN that follows is keyed on the NULL
        ' avggold code, so their indicator columns come back NULL. DISTINCT collapses identical
        ' rows produced when a joined table holds several rows per code. Because of DISTINCT, SQL
        ' Server requires every ORDER BY column to stay in the select list.
        strSQL = "SELECT DISTINCT " & vbCrLf _
                 & "                            TOP (100) PERCENT dbo.View_basicinfo.名稱 AS 股票名稱, dbo.View_basicinfo.代號 AS 股票代號, " & vbCrLf _
                 & "                            dbo.View_basicinfo.成交價, dbo.View_basicinfo.漲跌, dbo.View_basicinfo.漲幅, dbo.View_basicinfo.總量, " & vbCrLf _
                 & "                            dbo.linedaysort.站均, dbo.avggold.均價黃金交叉次數, dbo.avggold.均量黃金交叉次數, " & vbCrLf _
                 & "                            dbo.avggold三大法人.三大法人黃金交叉次數, dbo.avggold三大法人.外資黃金交叉次數, " & vbCrLf _
                 & "                            dbo.avggold三大法人.投信黃金交叉次數, dbo.day1kd.k9, dbo.day1kd.d9, dbo.day1kd.週k9, dbo.day1kd.週d9, " & vbCrLf _
                 & "                            dbo.day1kd.月k9, dbo.day1kd.月d9, dbo.day1macd.macd, dbo.View_chips5table.集中度1日, " & vbCrLf _
                 & "                            dbo.View_chips5table.集中度5日, dbo.View_chips5table.集中度10日, dbo.View_chips5table.集中度20日, " & vbCrLf _
                 & "                            dbo.View_chips5table.集中度60日, dbo.View_value.本益比預估, dbo.View_value.本益比近四季, " & vbCrLf _
                 & "                            dbo.View_value.股價淨值比, dbo.View_value.現金殖利率, dbo.trend.一日漲幅, dbo.trend.三日漲幅, " & vbCrLf _
                 & "                            dbo.trend.五日漲幅, dbo.trend.十日漲幅, dbo.trend.二十日漲幅, dbo.trend.四十日漲幅, dbo.trend.六十日漲幅, " & vbCrLf _
                 & "                            dbo.todaydi.正DI, dbo.todaydi.負DI, dbo.todaydi.趨向ADX, dbo.todaydi.正趨百分比, dbo.todaydi.負趨百分比, " & vbCrLf _
                 & "                            dbo.todaydi.正負DI百分比, dbo.主力加法人佔股本比彙總.[三大法人佔股本比%一天], " & vbCrLf _
                 & "                            dbo.主力加法人佔股本比彙總.[主力佔股本比%一天], dbo.主力加法人佔股本比彙總.合計一天, " & vbCrLf _
                 & "                            dbo.主力加法人佔股本比彙總.法人三天, dbo.主力加法人佔股本比彙總.主力三天, " & vbCrLf _
                 & "                            dbo.主力加法人佔股本比彙總.合計三天, dbo.主力加法人佔股本比彙總.法人五天, " & vbCrLf _
                 & "                            dbo.主力加法人佔股本比彙總.主力五天, dbo.主力加法人佔股本比彙總.合計五天, " & vbCrLf _
                 & "                            dbo.主力加法人佔股本比彙總.法人十天, dbo.主力加法人佔股本比彙總.主力十天, " & vbCrLf _
                 & "                            dbo.主力加法人佔股本比彙總.合計十天, dbo.主力加法人佔股本比彙總.法人二十天, " & vbCrLf _
                 & "                            dbo.主力加法人佔股本比彙總.主力二十天, dbo.主力加法人佔股本比彙總.合計二十天, " & vbCrLf _
                 & "                            dbo.主力加法人佔股本比彙總.法人預設, dbo.主力加法人佔股本比彙總.主力預設, " & vbCrLf _
                 & "                            dbo.主力加法人佔股本比彙總.合計預設, dbo.View_weekequity.一週庫存比率, dbo.View_weekequity.二週庫存比率, " & vbCrLf _
                 & "                            dbo.View_weekequity.三週庫存比率, dbo.View_weekequity.四週庫存比率, dbo.View_weekequity.五週庫存比率, " & vbCrLf _
                 & "                            dbo.View_weekequity.六週庫存比率, dbo.View_weekequity.七週庫存比率, dbo.View_weekequity.近二期增幅, " & vbCrLf _
                 & "                            dbo.View_weekequity.近三期增幅, dbo.View_weekequity.近四期增幅, dbo.View_weekequity.近五期增幅, " & vbCrLf _
                 & "                            dbo.View_weekequity.近六期增幅, dbo.View_weekequity.近七期增幅, dbo.View_weekequity.最新週, " & vbCrLf _
                 & "                            dbo.avggold融資券.資使用率, dbo.avggold融資券.資使用率黃金交叉次數, dbo.avggold融資券.券使用率, " & vbCrLf _
                 & "                            dbo.avggold融資券.券使用率黃金交叉次數, dbo.avggold融資券.券資比, dbo.avggold融資券.券資比黃金交叉次數, " & vbCrLf _
                 & "                            dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, dbo.avggold.日期" & vbCrLf _
                 & "FROM              dbo.avggold INNER JOIN" & vbCrLf _
                 & "                            dbo.View_value ON dbo.avggold.股票代號 = dbo.View_value.代號 LEFT OUTER JOIN" & vbCrLf _
                 & "                            dbo.View_chips5table ON dbo.avggold.股票代號 = dbo.View_chips5table.代號 RIGHT OUTER JOIN" & vbCrLf _
                 & "                            dbo.View_basicinfo ON dbo.avggold.股票代號 = dbo.View_basicinfo.代號 LEFT OUTER JOIN" & vbCrLf _
                 & "                            dbo.avggold融資券 ON dbo.avggold.股票代號 = dbo.avggold融資券.代號 LEFT OUTER JOIN" & vbCrLf _
                 & "                            dbo.View_weekequity ON dbo.avggold.股票代號 = dbo.View_weekequity.代號 LEFT OUTER JOIN" & vbCrLf _
                 & "                            dbo.linedaysort ON dbo.avggold.股票代號 = dbo.linedaysort.代號 LEFT OUTER JOIN" & vbCrLf _
                 & "                            dbo.day1macd ON dbo.avggold.股票代號 = dbo.day1macd.股票代號 LEFT OUTER JOIN" & vbCrLf _
                 & "                            dbo.day1kd ON dbo.avggold.股票代號 = dbo.day1kd.股票代號 LEFT OUTER JOIN" & vbCrLf _
                 & "                            dbo.avggold三大法人 ON dbo.avggold.股票代號 = dbo.avggold三大法人.股票代號 LEFT OUTER JOIN" & vbCrLf _
                 & "                            dbo.主力加法人佔股本比彙總 ON dbo.avggold.股票代號 = dbo.主力加法人佔股本比彙總.代號 LEFT OUTER JOIN" & vbCrLf _
                 & "                            dbo.todaydi ON dbo.avggold.股票代號 = dbo.todaydi.股票代號 LEFT OUTER JOIN" & vbCrLf _
                 & "                            dbo.trend ON dbo.avggold.股票代號 = dbo.trend.代號" & vbCrLf _
                 & "WHERE          (dbo.View_basicinfo.名稱 like N'%' + @name + N'%')" & vbCrLf _
                 & "ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.股本億 DESC, dbo.day1macd.macd DESC"
        ' NULL sorts lowest in SQL Server, so with DESC ordering the stocks that matched only
        ' through View_basicinfo come last.
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Lists rows of winnew whose 產業分類 or 交易所分類 contains kind.Text, sorted by 均價黃金交叉次數 and then
    ''' 股本億, both highest first. An empty kind matches every row where either column is non-null.
    ''' </summary>
    Protected Sub Button140_Click(sender As Object, e As EventArgs) Handles Button140.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          股票名稱, 股票代號, 站均, 均價黃金交叉次數, 均量黃金交叉次數, 三大法人黃金交叉次數, 外資黃金交叉次數, " & vbCrLf _
                                        & "                            投信黃金交叉次數, k9, d9, 週k9, 週d9, 月k9, 月d9, macd, 集中度一日, 集中度二日, 集中度三日, 集中度四日, " & vbCrLf _
                                        & "                            集中度五日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 一日漲幅, 三日漲幅, 五日漲幅, 十日漲幅, " & vbCrLf _
                                        & "                            二十日漲幅, 四十日漲幅, 六十日漲幅, 正DI, 負DI, 趨向ADX, 正趨百分比, 負趨百分比, 正負DI百分比, " & vbCrLf _
                                        & "                            [三大法人佔股本比%一天], [主力佔股本比%一天], 合計一天, 法人三天, 主力三天, 合計三天, 法人五天, 主力五天, " & vbCrLf _
                                        & "                            合計五天, 法人十天, 主力十天, 合計十天, 法人二十天, 主力二十天, 合計二十天, 法人預設, 主力預設, 合計預設, " & vbCrLf _
                                        & "                            一週庫存比率, 二週庫存比率, 三週庫存比率, 四週庫存比率, 五週庫存比率, 六週庫存比率, 七週庫存比率, " & vbCrLf _
                                        & "                            近二期增幅, 近三期增幅, 近四期增幅, 近五期增幅, 近六期增幅, 近七期增幅, 最新週, 資使用率, " & vbCrLf _
                                        & "                            資使用率黃金交叉次數, 券使用率, 券使用率黃金交叉次數, 券資比, 券資比黃金交叉次數, 產業分類, 交易所分類, " & vbCrLf _
                                        & "                            股本億, 日期" & vbCrLf _
                                        & "FROM              winnew" & vbCrLf _
                                        & "WHERE          (產業分類 like N'%' + @kind + N'%') or (交易所分類 like N'%' + @kind + N'%')" & vbCrLf _
                                        & "ORDER BY   均價黃金交叉次數 DESC, 股本億 DESC"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    Protected Sub Button141_Click(sender As Object, e As EventArgs) Handles Button141.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        ' RSV = (成交價 − 九日內最低價) / (九日內最高價 − 九日內最低價) × 100. K = previous k9 × 2/3 + RSV/3. D =
        ' previous d9 × 2/3 + today's stored k9 / 3. J = 3K − 2D, with each step rounded to 2
        ' places. Example: price 55, low 50 and high 60 give RSV 50. A previous k9 of 40 gives K
        ' 43.33. A previous d9 of 30 and a stored k9 of 45 give D 35. Then J = 130.00 − 70.00 =
        ' 60, J−K = 16.67 and K−D = 8.33.
        strSQL = "SELECT          TOP (100) PERCENT day9max.名稱, day9max.代號, View_basicinfo.成交價, View_basicinfo.漲幅, " & vbCrLf _
                 & "                            View_basicinfo.總量, day9max.九日內最高價, day9min.九日內最低價, todaykd.k9 AS 本日k9, " & vbCrLf _
                 & "                            todaykd.d9 AS 本日d9, today前一天kd.k9 AS 前日k9, today前一天kd.d9 AS 前日d9, " & vbCrLf _
                 & "                            ROUND((View_basicinfo.成交價 - day9min.九日內最低價) / (day9max.九日內最高價 - day9min.九日內最低價) " & vbCrLf _
                 & "                            * 100, 2) AS RSV, ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                 & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) AS 當日K值, " & vbCrLf _
                 & "                            ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2) AS 當日D值, " & vbCrLf _
                 & "                            ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                 & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                 & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) AS 當日J值, " & vbCrLf _
                 & "                            ROUND(ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                 & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                 & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) " & vbCrLf _
                 & "                            - ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                 & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2), 2) AS [當日J值-當日K值], " & vbCrLf _
                 & "                            ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                 & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                 & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) AS [當日K值-當日D值], View_basicinfo.產業分類, " & vbCrLf _
                 & "                            View_basicinfo.交易所分類, View_basicinfo.股本億" & vbCrLf _
                 & "FROM              day9max INNER JOIN" & vbCrLf _
                 & "                            day9min ON day9max.代號 = day9min.代號 INNER JOIN" & vbCrLf _
                 & "                            todaykd ON day9max.代號 = todaykd.股票代號 INNER JOIN" & vbCrLf _
                 & "                            today前一天kd ON day9max.代號 = today前一天kd.股票代號 INNER JOIN" & vbCrLf _
                 & "                            View_basicinfo ON day9max.代號 = View_basicinfo.代號" & vbCrLf _
                 & "WHERE          (todaykd.k9 >= @klow) AND (todaykd.k9 <= @khigh) AND (todaykd.d9 >= @dlow) AND (todaykd.d9 <= @dhigh) AND " & vbCrLf _
                 & "                            (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                 & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                 & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) >= @jlow) AND " & vbCrLf _
                 & "                            (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                 & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                 & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) <= @jhigh) AND " & vbCrLf _
                 & "                            (ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                 & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                 & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) > 0) AND (View_basicinfo.總量 >= @volume)"

        ' The WHERE clause repeats the J and K−D expressions because SQL Server cannot refer to
        ' SELECT aliases there. A row passes when today's stored k9 and d9 sit inside their
        ' bounds, J sits inside [@jlow, @jhigh], K is strictly above D, and 總量 reaches @volume.
        ' With the example above, J bounds of 50 to 70 keep the row and 0 to 50 drop it. There is
        ' no ORDER BY.
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        ' The five sources are inner-joined on the code, so a stock missing from any one of them,
        ' such as one with no row in today前一天kd, never appears. Each bound is passed as the text
        ' box's string.
        myadapter.SelectCommand.Parameters.AddWithValue("@klow", 當日k下限.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@khigh", 當日k上限.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@dlow", 當日d下限.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@dhigh", 當日d上限.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@jlow", 當日j下限.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@jhigh", 當日j上限.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@volume", 總量.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Screens the win table with minimum counts (&gt;=) for five golden-cross columns and strict
    ''' floors (&gt;) on concentration. chips1 applies to 集中度1日, and chips60 applies to 集中度5日,
    ''' 集中度10日, 集中度20日 and 集中度60日 alike. For example, chips60 = 0 keeps a stock only if all four of
    ''' those are above zero. Results sort by 均價黃金交叉次數 descending, then by 日kd黃金交叉 ascending.
    ''' </summary>
    Protected Sub Button142_Click(sender As Object, e As EventArgs) Handles Button142.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, " & vbCrLf _
                  & "                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, " & vbCrLf _
                  & "                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, " & vbCrLf _
                  & "                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億" & vbCrLf _
                  & "FROM              win" & vbCrLf _
                  & "WHERE         (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)" & vbCrLf _
                  & "                AND (投信黃金交叉次數  >= @threetrust) AND (外資黃金交叉次數  >= @threeforeign) AND (集中度1日 > @chips1) AND (集中度5日  > @chips60) AND (集中度10日  > @chips60) AND (集中度20日  > @chips60) AND (集中度60日  > @chips60)" & vbCrLf _
                  & "ORDER BY   均價黃金交叉次數 desc, 日kd黃金交叉 ASC"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@threetrust", three投.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@chips1", chips1.Text)
        ' @chips60 appears four times in the query but is added once; one parameter serves every
        ' reference to it.
        myadapter.SelectCommand.Parameters.AddWithValue("@chips60", chips60.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Uses the same golden-cross minimums as Button142 without the concentration floors. With the
    ''' same inputs, it returns every row Button142 would return, plus rows that fail those floors
    ''' or have NULL concentrations. Results sort by 日kd黃金交叉 and then macd, both ascending.
    ''' </summary>
    Protected Sub Button143_Click(sender As Object, e As EventArgs) Handles Button143.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          股票名稱, 股票代號, [漲幅%], 總量, [週轉率%], 站上均價數, 均價黃金交叉次數, 均量黃金交叉次數, " & vbCrLf _
                 & "                            三大法人黃金交叉次數, 外資黃金交叉次數, 投信黃金交叉次數, macd, 日kd黃金交叉, 週kd黃金交叉, 月kd黃金交叉, " & vbCrLf _
                 & "                            券資比, 資使用率, 券使用率, 集中度1日, 集中度5日, 集中度10日, 集中度20日, 集中度60日, 集中度120日, " & vbCrLf _
                 & "                            集中度240日, 本益比預估, 本益比近四季, 股價淨值比, 現金殖利率, 日期, 產業分類, 交易所分類, 股本億" & vbCrLf _
                 & "FROM              win" & vbCrLf _
                 & "WHERE          (均價黃金交叉次數  >= @crossprice) AND (均量黃金交叉次數  >= @crossamount) AND (三大法人黃金交叉次數  >= @three)" & vbCrLf _
                 & "                AND (投信黃金交叉次數  >= @threetrust) AND (外資黃金交叉次數  >= @threeforeign)" & vbCrLf _
                 & "ORDER BY   日kd黃金交叉 ASC, macd ASC"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@crossprice", crossprice.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@crossamount", crossamount.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@three", three.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@threetrust", three投.Text)
        myadapter.SelectCommand.Parameters.AddWithValue("@threeforeign", three外.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Copies the name and code of every row on GridViewone's current page into the watchlist table
    ''' chosen in DropDownList2. It uses the same table mapping, insert command and per-row data
    ''' source as Button126. There is no count limit, but only rows on the shown page are taken, so
    ''' a larger page size from Button88 or Button93 widens the batch once the grid has been
    ''' rebound.
    ''' </summary>
    Protected Sub Button144_Click(sender As Object, e As EventArgs) Handles Button144.Click
        For Each gvrow As GridViewRow In GridViewone.Rows
            Dim title As String = CellValue(gvrow.Cells(1))
            Dim title1 As String = CellValue(gvrow.Cells(2))
            Dim strSQL As String = ""
            ' As in Button126, a value outside "0" to "29" leaves strSQL empty, and the insert
            ' fails on the first row.
            Select Case DropDownList2.SelectedValue
                Case "0"
                    strSQL = "INSERT INTO [incomechar]([名稱],[代號])"
                Case "1"
                    strSQL = "INSERT INTO [incomechar1]([名稱],[代號])"
                Case "2"
                    strSQL = "INSERT INTO [incomechar2]([名稱],[代號])"
                Case "3"
                    strSQL = "INSERT INTO [incomechar3]([名稱],[代號])"
                Case "4"
                    strSQL = "INSERT INTO [incomechar4]([名稱],[代號])"
                Case "5"
                    strSQL = "INSERT INTO [incomechar5]([名稱],[代號])"
                Case "6"
                    strSQL = "INSERT INTO [incomechar6]([名稱],[代號])"
                Case "7"
                    strSQL = "INSERT INTO [incomechar7]([名稱],[代號])"
                Case "8"
                    strSQL = "INSERT INTO [incomechar8]([名稱],[代號])"
                Case "9"
                    strSQL = "INSERT INTO [incomechar9]([名稱],[代號])"
                Case "10"
                    strSQL = "INSERT INTO [incomechar10]([名稱],[代號])"
                Case "11"
                    strSQL = "INSERT INTO [incomechar11]([名稱],[代號])"
                Case "12"
                    strSQL = "INSERT INTO [incomechar12]([名稱],[代號])"
                Case "13"
                    strSQL = "INSERT INTO [incomechar13]([名稱],[代號])"
                Case "14"
                    strSQL = "INSERT INTO [incomechar14]([名稱],[代號])"
                Case "15"
                    strSQL = "INSERT INTO [incomechar15]([名稱],[代號])"
                Case "16"
                    strSQL = "INSERT INTO [incomechar16]([名稱],[代號])"
                Case "17"
                    strSQL = "INSERT INTO [incomechar17]([名稱],[代號])"
                Case "18"
                    strSQL = "INSERT INTO [incomechar18]([名稱],[代號])"
                Case "19"
                    strSQL = "INSERT INTO [incomechar19]([名稱],[代號])"
                Case "20"
                    strSQL = "INSERT INTO [incomechar20]([名稱],[代號])"
                Case "21"
                    strSQL = "INSERT INTO [incomechar21]([名稱],[代號])"
                Case "22"
                    strSQL = "INSERT INTO [incomechar22]([名稱],[代號])"
                Case "23"
                    strSQL = "INSERT INTO [incomechar23]([名稱],[代號])"
                Case "24"
                    strSQL = "INSERT INTO [incomechar24]([名稱],[代號])"
                Case "25"
                    strSQL = "INSERT INTO [incomechar25]([名稱],[代號])"

                Case "26"
                    strSQL = "INSERT INTO [incomechar26]([名稱],[代號])"

                Case "27"
                    strSQL = "INSERT INTO [incomechar27]([名稱],[代號])"

                Case "28"
                    strSQL = "INSERT INTO [incomechar28]([名稱],[代號])"
                Case "29"
                    strSQL = "INSERT INTO [incomechar29]([名稱],[代號])"
            End Select

            strSQL = strSQL + "VALUES (@name, @code)"

            Dim sql75 As New SqlDataSource With {
                .ConnectionString = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True;Connect Timeout=180;Encrypt=False;TrustServerCertificate=False;ApplicationIntent=ReadWrite;MultiSubnetFailover=False",
                .DataSourceMode = SqlDataSourceMode.DataSet,
                .InsertCommand = strSQL
            }
            sql75.InsertParameters.Add("name", title)
            sql75.InsertParameters.Add("code", title1)
            ' Each row commits on its own. An exception stops the loop with earlier rows already
            ' stored, and the completion message is not written.
            sql75.Insert()
            sql75.Dispose()
        Next
        Response.Write("win加入自選股的整批建檔完成,資料巳寫入自選股" + DropDownList2.Text)
    End Sub
    ''' <summary>
    ''' Joins View_stockchange to avggold on the code and keeps names containing TextBox1's text.
    ''' With no ORDER BY, TOP (100) PERCENT fixes no order, so rows arrive in whatever order the
    ''' server returns them.
    ''' </summary>
    Protected Sub Button145_Click(sender As Object, e As EventArgs) Handles Button145.Click
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, " & vbCrLf _
                            & "                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, " & vbCrLf _
                            & "                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, " & vbCrLf _
                            & "                            dbo.avggold.日期" & vbCrLf _
                            & "FROM              dbo.View_stockchange INNER JOIN" & vbCrLf _
                            & "                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號 where 名稱 like '%' + @name + '%'"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Same join as Button145, filtered by kind.Text against either category column and sorted by
    ''' the two cross counts, highest first. An empty kind matches every row where either category
    ''' is non-null.
    ''' </summary>
    Protected Sub Button146_Click(sender As Object, e As EventArgs) Handles Button146.Click
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          TOP (100) PERCENT dbo.avggold.股票名稱, dbo.avggold.股票代號, dbo.View_stockchange.成交價, " & vbCrLf _
                 & "                            dbo.View_stockchange.漲幅, dbo.View_stockchange.總量, dbo.avggold.均價黃金交叉次數, " & vbCrLf _
                 & "                            dbo.avggold.均量黃金交叉次數, dbo.avggold.產業分類, dbo.avggold.交易所分類, dbo.avggold.股本億, " & vbCrLf _
                 & "                            dbo.avggold.日期" & vbCrLf _
                 & "FROM              dbo.View_stockchange INNER JOIN" & vbCrLf _
                 & "                            dbo.avggold ON dbo.View_stockchange.代號 = dbo.avggold.股票代號" & vbCrLf _
                 & "WHERE          (dbo.avggold.產業分類 like N'%' + @kind + N'%') or (dbo.avggold.交易所分類 like N'%' + @kind + N'%')" & vbCrLf _
                 & "ORDER BY   dbo.avggold.均價黃金交叉次數 DESC, dbo.avggold.均量黃金交叉次數 DESC"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@kind", kind.Text)
        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' The command text is only a procedure name. With the adapter's default Text command type, SQL
    ''' Server runs a procedure named as the first statement of a batch without EXEC. No parameters
    ''' are sent, and the grid shows whatever columns the procedure returns.
    ''' </summary>
    Protected Sub Button147_Click(sender As Object, e As EventArgs) Handles Button147.Click
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "sp_readwin_only_price"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Runs the procedure for Session("名稱"). That value is the first-load default until Button3
    ''' stores TextBox1's text, and a missing session value is sent as an empty string.
    ''' </summary>
    Protected Sub Button148_Click(sender As Object, e As EventArgs) Handles Button148.Click
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        ' EXEC passes @name positionally, so it fills the procedure's first parameter whatever
        ' that parameter is called.
        strSQL = "EXEC sp_readwin_one @name"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", If(Session("名稱"), ""))

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Reads from the stockchange catalog rather than stockchangedate. Its three arguments are
    ''' fixed in the command text, so changing them means editing this string.
    ''' </summary>
    Protected Sub Button149_Click(sender As Object, e As EventArgs) Handles Button149.Click
        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchange;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "sp_fourseason_oneday1 0 ,0 ,1000"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' For each stock in View_line10 with fewer than 10 rows, averages 成交價 as SUM divided by COUNT,
    ''' rounded to 2 places, and reports the row count, fewest rows first. Example: 7 rows summing
    ''' 700.5 give 十日均線 100.07 and 個數 7. A stock with 10 or more rows is left out.
    ''' </summary>
    Protected Sub Button150_Click(sender As Object, e As EventArgs) Handles Button150.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          名稱, 代號, ROUND(SUM(成交價) / COUNT(代號), 2) AS 十日均線, COUNT(代號) AS 個數" & vbCrLf _
                 & "FROM              View_line10" & vbCrLf _
                 & "GROUP BY   代號, 名稱" & vbCrLf _
                 & "HAVING           (COUNT(代號) < 10)" & vbCrLf _
                 & "ORDER BY   個數"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Counts how many rows each stock has in View_計算均價站上個數1, keeps those with more than one, and
    ''' lists the highest counts first.
    ''' </summary>
    Protected Sub Button151_Click(sender As Object, e As EventArgs) Handles Button151.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          股票名稱, 股票代號, COUNT(股票代號) AS 次數" & vbCrLf _
                 & "FROM              View_計算均價站上個數1" & vbCrLf _
                 & "GROUP BY   股票代號, 股票名稱" & vbCrLf _
                 & "HAVING           (COUNT(股票代號) > 1)" & vbCrLf _
                 & "ORDER BY   COUNT(股票代號) DESC"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' For names containing TextBox1's text, SIGN(ROUND(price − average, 2)) turns each gap into 1,
    ''' 0 or −1. For example, 50.004 against 50 rounds to 0.00 and gives 0, 50.01 gives 1, 49.99
    ''' gives −1, and a NULL average gives NULL. DISTINCT drops repeated identical rows.
    ''' </summary>
    Protected Sub Button152_Click(sender As Object, e As EventArgs) Handles Button152.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT DISTINCT " & vbCrLf _
                 & "                            TOP (100) PERCENT 股票名稱, 股票代號, 今日成交價, 五日均線, SIGN(ROUND(今日成交價 - 五日均線, 2)) " & vbCrLf _
                 & "                            AS 站上五日, 十日均線, SIGN(ROUND(今日成交價 - 十日均線, 2)) AS 站上十日, 二十日均線, " & vbCrLf _
                 & "                            SIGN(ROUND(今日成交價 - 二十日均線, 2)) AS 站上二十日, 三十五日均線, SIGN(ROUND(今日成交價 - 三十五日均線, " & vbCrLf _
                 & "                            2)) AS 站上三十五日, 六十日均線, SIGN(ROUND(今日成交價 - 六十日均線, 2)) AS 站上六十日, 一百二十日均線, " & vbCrLf _
                 & "                            SIGN(ROUND(今日成交價 - 一百二十日均線, 2)) AS 站上一百二十日, 二百日均線, " & vbCrLf _
                 & "                            SIGN(ROUND(今日成交價 - 二百日均線, 2)) AS 站上二百日, 二百四十日均線, " & vbCrLf _
                 & "                            SIGN(ROUND(今日成交價 - 二百四十日均線, 2)) AS 站上二百四十日, 日期" & vbCrLf _
                 & "FROM              linedaytotol" & vbCrLf _
                 & "WHERE          (股票名稱 like N'%' + @name + N'%')"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@name", TextBox1.Text)

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    Protected Sub Button153_Click(sender As Object, e As EventArgs) Handles Button153.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          TOP (100) PERCENT day9max.名稱, day9max.代號, View_basicinfo.成交價, View_basicinfo.漲幅, " & vbCrLf _
                               & "                            View_basicinfo.總量, day9max.九日內最高價, day9min.九日內最低價, todaykd.k9 AS 本日k9, " & vbCrLf _
                               & "                            todaykd.d9 AS 本日d9, today前一天kd.k9 AS 前日k9, today前一天kd.d9 AS 前日d9, " & vbCrLf _
                               & "                            ROUND((View_basicinfo.成交價 - day9min.九日內最低價) / (day9max.九日內最高價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            * 100, 2) AS RSV, ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) AS 當日K值, " & vbCrLf _
                               & "                            ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2) AS 當日D值, " & vbCrLf _
                               & "                            ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) AS 當日J值, " & vbCrLf _
                               & "                            ROUND(ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2), 2) AS [當日J值-當日K值], " & vbCrLf _
                               & "                            ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) AS [當日K值-當日D值], View_basicinfo.產業分類, " & vbCrLf _
                               & "                            View_basicinfo.交易所分類, View_basicinfo.股本億" & vbCrLf _
                               & "FROM              day9max INNER JOIN" & vbCrLf _
                               & "                            day9min ON day9max.代號 = day9min.代號 INNER JOIN" & vbCrLf _
                               & "                            todaykd ON day9max.代號 = todaykd.股票代號 INNER JOIN" & vbCrLf _
                               & "                            today前一天kd ON day9max.代號 = today前一天kd.股票代號 INNER JOIN" & vbCrLf _
                               & "                            View_basicinfo ON day9max.代號 = View_basicinfo.代號" & vbCrLf _
                               & "WHERE                      (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) > 0) AND " & vbCrLf _
                               & "                            (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) <= 25) AND " & vbCrLf _
                               & "                            (ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) > 0) AND (View_basicinfo.總量 >= @volume)" & vbCrLf _
                               & "order by  " & vbCrLf _
                               & "                            ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) desc"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        ' @volume is the only bound taken from the page; the J limits are written into the query
        ' text.
        myadapter.SelectCommand.Parameters.AddWithValue("@volume", 總量.Text)

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Second J band, 25 &lt; J &lt;= 50. The K-above-D condition, the volume floor and the sort
    ''' match Button153.
    ''' </summary>
    Protected Sub Button154_Click(sender As Object, e As EventArgs) Handles Button154.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          TOP (100) PERCENT day9max.名稱, day9max.代號, View_basicinfo.成交價, View_basicinfo.漲幅, " & vbCrLf _
                               & "                            View_basicinfo.總量, day9max.九日內最高價, day9min.九日內最低價, todaykd.k9 AS 本日k9, " & vbCrLf _
                               & "                            todaykd.d9 AS 本日d9, today前一天kd.k9 AS 前日k9, today前一天kd.d9 AS 前日d9, " & vbCrLf _
                               & "                            ROUND((View_basicinfo.成交價 - day9min.九日內最低價) / (day9max.九日內最高價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            * 100, 2) AS RSV, ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) AS 當日K值, " & vbCrLf _
                               & "                            ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2) AS 當日D值, " & vbCrLf _
                               & "                            ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) AS 當日J值, " & vbCrLf _
                               & "                            ROUND(ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2), 2) AS [當日J值-當日K值], " & vbCrLf _
                               & "                            ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) AS [當日K值-當日D值], View_basicinfo.產業分類, " & vbCrLf _
                               & "                            View_basicinfo.交易所分類, View_basicinfo.股本億" & vbCrLf _
                               & "FROM              day9max INNER JOIN" & vbCrLf _
                               & "                            day9min ON day9max.代號 = day9min.代號 INNER JOIN" & vbCrLf _
                               & "                            todaykd ON day9max.代號 = todaykd.股票代號 INNER JOIN" & vbCrLf _
                               & "                            today前一天kd ON day9max.代號 = today前一天kd.股票代號 INNER JOIN" & vbCrLf _
                               & "                            View_basicinfo ON day9max.代號 = View_basicinfo.代號" & vbCrLf _
                               & "WHERE                      (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) > 25) AND " & vbCrLf _
                               & "                            (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) <= 50) AND " & vbCrLf _
                               & "                            (ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) > 0) AND (View_basicinfo.總量 >= @volume)" & vbCrLf _
                               & "order by  " & vbCrLf _
                               & "                            ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) desc"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        ' Same volume parameter as Button153. Moving a band edge means editing both the > and <=
        ' literals, so the neighbouring bands stay gap-free.
        myadapter.SelectCommand.Parameters.AddWithValue("@volume", 總量.Text)

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Third J band, 50 &lt; J &lt;= 75. The K-above-D condition, the volume floor and the sort
    ''' match Button153.
    ''' </summary>
    Protected Sub Button155_Click(sender As Object, e As EventArgs) Handles Button155.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          TOP (100) PERCENT day9max.名稱, day9max.代號, View_basicinfo.成交價, View_basicinfo.漲幅, " & vbCrLf _
                               & "                            View_basicinfo.總量, day9max.九日內最高價, day9min.九日內最低價, todaykd.k9 AS 本日k9, " & vbCrLf _
                               & "                            todaykd.d9 AS 本日d9, today前一天kd.k9 AS 前日k9, today前一天kd.d9 AS 前日d9, " & vbCrLf _
                               & "                            ROUND((View_basicinfo.成交價 - day9min.九日內最低價) / (day9max.九日內最高價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            * 100, 2) AS RSV, ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) AS 當日K值, " & vbCrLf _
                               & "                            ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2) AS 當日D值, " & vbCrLf _
                               & "                            ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) AS 當日J值, " & vbCrLf _
                               & "                            ROUND(ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2), 2) AS [當日J值-當日K值], " & vbCrLf _
                               & "                            ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) AS [當日K值-當日D值], View_basicinfo.產業分類, " & vbCrLf _
                               & "                            View_basicinfo.交易所分類, View_basicinfo.股本億" & vbCrLf _
                               & "FROM              day9max INNER JOIN" & vbCrLf _
                               & "                            day9min ON day9max.代號 = day9min.代號 INNER JOIN" & vbCrLf _
                               & "                            todaykd ON day9max.代號 = todaykd.股票代號 INNER JOIN" & vbCrLf _
                               & "                            today前一天kd ON day9max.代號 = today前一天kd.股票代號 INNER JOIN" & vbCrLf _
                               & "                            View_basicinfo ON day9max.代號 = View_basicinfo.代號" & vbCrLf _
                               & "WHERE                      (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) > 50) AND " & vbCrLf _
                               & "                            (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) <= 75) AND " & vbCrLf _
                               & "                            (ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) > 0) AND (View_basicinfo.總量 >= @volume)" & vbCrLf _
                               & "order by  " & vbCrLf _
                               & "                            ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) desc"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@volume", 總量.Text)

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
    ''' <summary>
    ''' Top J band, 75 &lt; J &lt;= 1000, with K strictly above D. A J above 1000 falls outside
    ''' every band.
    ''' </summary>
    Protected Sub Button156_Click(sender As Object, e As EventArgs) Handles Button156.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          TOP (100) PERCENT day9max.名稱, day9max.代號, View_basicinfo.成交價, View_basicinfo.漲幅, " & vbCrLf _
                               & "                            View_basicinfo.總量, day9max.九日內最高價, day9min.九日內最低價, todaykd.k9 AS 本日k9, " & vbCrLf _
                               & "                            todaykd.d9 AS 本日d9, today前一天kd.k9 AS 前日k9, today前一天kd.d9 AS 前日d9, " & vbCrLf _
                               & "                            ROUND((View_basicinfo.成交價 - day9min.九日內最低價) / (day9max.九日內最高價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            * 100, 2) AS RSV, ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) AS 當日K值, " & vbCrLf _
                               & "                            ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2) AS 當日D值, " & vbCrLf _
                               & "                            ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) AS 當日J值, " & vbCrLf _
                               & "                            ROUND(ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2), 2) AS [當日J值-當日K值], " & vbCrLf _
                               & "                            ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) AS [當日K值-當日D值], View_basicinfo.產業分類, " & vbCrLf _
                               & "                            View_basicinfo.交易所分類, View_basicinfo.股本億" & vbCrLf _
                               & "FROM              day9max INNER JOIN" & vbCrLf _
                               & "                            day9min ON day9max.代號 = day9min.代號 INNER JOIN" & vbCrLf _
                               & "                            todaykd ON day9max.代號 = todaykd.股票代號 INNER JOIN" & vbCrLf _
                               & "                            today前一天kd ON day9max.代號 = today前一天kd.股票代號 INNER JOIN" & vbCrLf _
                               & "                            View_basicinfo ON day9max.代號 = View_basicinfo.代號" & vbCrLf _
                               & "WHERE                      (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) > 75) AND " & vbCrLf _
                               & "                            (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) <= 1000) AND " & vbCrLf _
                               & "                            (ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) > 0) AND (View_basicinfo.總量 >= @volume)" & vbCrLf _
                               & "order by  " & vbCrLf _
                               & "                            ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) desc"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@volume", 總量.Text)

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub

    ''' <summary>
    ''' Same J band as Button156, but requires K below D (K − D &lt; 0), so the two handlers never
    ''' share a row. A stock whose rounded K equals its rounded D appears in neither.
    ''' </summary>
    Protected Sub Button157_Click(sender As Object, e As EventArgs) Handles Button157.Click

        Dim connect As String = "Data Source=dbserver.example;Initial Catalog=stockchangedate;Integrated Security=True"
        Dim myconnect As New SqlConnection(connect)
        Dim strSQL As String
        strSQL = "SELECT          TOP (100) PERCENT day9max.名稱, day9max.代號, View_basicinfo.成交價, View_basicinfo.漲幅, " & vbCrLf _
                               & "                            View_basicinfo.總量, day9max.九日內最高價, day9min.九日內最低價, todaykd.k9 AS 本日k9, " & vbCrLf _
                               & "                            todaykd.d9 AS 本日d9, today前一天kd.k9 AS 前日k9, today前一天kd.d9 AS 前日d9, " & vbCrLf _
                               & "                            ROUND((View_basicinfo.成交價 - day9min.九日內最低價) / (day9max.九日內最高價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            * 100, 2) AS RSV, ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) AS 當日K值, " & vbCrLf _
                               & "                            ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2) AS 當日D值, " & vbCrLf _
                               & "                            ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) AS 當日J值, " & vbCrLf _
                               & "                            ROUND(ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2), 2) AS [當日J值-當日K值], " & vbCrLf _
                               & "                            ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) AS [當日K值-當日D值], View_basicinfo.產業分類, " & vbCrLf _
                               & "                            View_basicinfo.交易所分類, View_basicinfo.股本億" & vbCrLf _
                               & "FROM              day9max INNER JOIN" & vbCrLf _
                               & "                            day9min ON day9max.代號 = day9min.代號 INNER JOIN" & vbCrLf _
                               & "                            todaykd ON day9max.代號 = todaykd.股票代號 INNER JOIN" & vbCrLf _
                               & "                            today前一天kd ON day9max.代號 = today前一天kd.股票代號 INNER JOIN" & vbCrLf _
                               & "                            View_basicinfo ON day9max.代號 = View_basicinfo.代號" & vbCrLf _
                               & "WHERE                      (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) > 75) AND " & vbCrLf _
                               & "                            (ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) <= 1000) AND " & vbCrLf _
                               & "                            (ROUND(ROUND(today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3, 2) " & vbCrLf _
                               & "                            - ROUND(today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3, 2), 2) < 0) AND (View_basicinfo.總量 >= @volume) " & vbCrLf _
                               & "order by  " & vbCrLf _
                               & "                            ROUND(ROUND(3 * (today前一天kd.k9 * 2 / 3 + (View_basicinfo.成交價 - day9min.九日內最低價) " & vbCrLf _
                               & "                            / (day9max.九日內最高價 - day9min.九日內最低價) * 100 * 1 / 3), 2) " & vbCrLf _
                               & "                            - ROUND(2 * (today前一天kd.d9 * 2 / 3 + todaykd.k9 * 1 / 3), 2), 2) desc"
        Dim myadapter As New SqlDataAdapter(strSQL, myconnect)
        myadapter.SelectCommand.Parameters.AddWithValue("@volume", 總量.Text)

        Dim mydataset As New DataSet
        myadapter.Fill(mydataset, "名稱")
        GridViewone.DataSource = mydataset
        GridViewone.DataBind()
        myconnect.Close()
        myadapter.Dispose()
        mydataset.Dispose()
        GridViewone.Visible = True
    End Sub
End Class
